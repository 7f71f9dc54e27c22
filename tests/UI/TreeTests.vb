Imports Xunit
Imports velvatix.UI

Namespace UI

    Public Class TreeTests

        ''' <summary>
        ''' The load reads cmd, tag, foreColor and backColor; Journal query's backColor is not a
        ''' colour and the Journals node has no cmd.
        ''' </summary>
        Private Const Navigator As String =
            "<tree description=""Ledger"" expand=""True"">" &
            "<node description=""Journals"" expand=""True"">" &
            "<node description=""Journal entry"" cmd=""JE"" tag=""LA.JE"" foreColor=""#FF0000""/>" &
            "<node description=""Journal query"" cmd=""JQ"" backColor=""no colour""/>" &
            "</node>" &
            "<node description=""Accounts"" cmd=""CA""/>" &
            "</tree>"

        <Fact>
        Public Sub ANavigatorTreeShowsItsRootWithOneNodePerCommand()
            Dim tv As New TreeView
            ' Two loads and a Nothing must still leave one root, so each load is expected to
            ' replace the nodes and a Nothing text to leave the tree as it is.
            Tree.LoadTreeXMLText(tv, Navigator)
            Tree.LoadTreeXMLText(tv, Navigator)
            Tree.LoadTreeXMLText(tv, Nothing)

            Dim root As TreeNode = Assert.Single(tv.Nodes.Cast(Of TreeNode))
            Assert.Equal("Ledger", root.Text)
            Assert.Equal(New String() {"Journals", "Accounts"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            ' Find matches on Name through nested nodes, so this checks that cmd became the node's
            ' key.
            Dim je As TreeNode = Assert.Single(tv.Nodes.Find("JE", True))
            Assert.Equal("Journal entry", je.Text)
            Assert.Equal("LA.JE", CStr(je.Tag))
            ' Compared by ARGB because the named Color.Red is not Equal to a colour parsed from
            ' #FF0000.
            Assert.Equal(Color.Red.ToArgb(), je.ForeColor.ToArgb())
            Assert.Equal(Color.Empty, root.Nodes(0).Nodes(1).BackColor)
            ' A node without cmd gets an empty Name.
            Assert.Equal("", root.Nodes(0).Name)
        End Sub
    End Class

    Public Class LocalizationTests

        <Fact>
        Public Sub APartGetsItsTitleAndItsControlsTextsByName()
            Dim part As New UIPart
            Dim btn As New ComponentFactory.Krypton.Toolkit.KryptonButton With {.Name = "btnSave", .Text = "x"}
            Dim lbl As New Label With {.Name = "lbName", .Text = "x"}
            Dim grid As New Janus.Windows.GridEX.GridEX
            grid.RetrieveStructure()
            grid.RootTable.Columns.Add("CustomerName")
            grid.RootTable.Columns.Add("ANAL_T1").Caption = "T1"
            part.Part.Panel.Controls.AddRange(New Control() {btn, lbl, grid})

            ' Expected: the heading comes from the part's type name, the button from its name less
            ' the btn prefix, the label from its full name and each column from its key.
            Localization.Localize(part)

            Assert.Equal(velvatix.Helper.SatResourceProxy.ResStr("UIPart"), part.Part.ValuesPrimary.Heading)
            Assert.Equal(velvatix.Helper.SatResourceProxy.ResStr("Save"), btn.Text)
            Assert.Equal(velvatix.Helper.SatResourceProxy.ResStr("lbName"), lbl.Text)
            Assert.Equal(velvatix.Helper.SatResourceProxy.ResStr("CustomerName"), grid.RootTable.Columns("CustomerName").Caption)
            ' A column whose caption was already set keeps it.
            Assert.Equal("T1", grid.RootTable.Columns("ANAL_T1").Caption)
        End Sub
    End Class

End Namespace
