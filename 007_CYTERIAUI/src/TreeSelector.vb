Imports ComponentFactory.Krypton.Toolkit
Imports velvatix.BO.SQLBuilder

''' <summary>
''' Picks a field of a query source from the tree that TreeViewLoader builds: a double-click or
''' Enter on a field without sub-fields returns it; Escape returns Nothing.
''' </summary>
Public Class TreeSelector
    Inherits KryptonForm

    Protected WithEvents Tree As New TreeView With {.Dock = DockStyle.Fill}
    Private _field As Field

    ''' <summary>
    ''' Protected, so callers go through SelectField, which disposes the dialog. TreeViewLoader
    ''' fills the tree from the root code before it shows.
    ''' </summary>
    Protected Sub New(ByVal rootCode As String)
        Text = SatResourceProxy.ResStr(rootCode)
        Controls.Add(Tree)
        Size = New Size(ValueSelector.MyWidth \ 2, ValueSelector.MyHeight)
        StartPosition = FormStartPosition.CenterParent
        ' KeyPreview lets the form see Enter and Escape before the tree does.
        KeyPreview = True
        TreeViewLoader.doLoad(Tree, rootCode)
    End Sub

    Public Shared Function SelectField(ByVal pQD As QD) As Field
        ' Uses the query's AnalQ0 as the root code.
        Return SelectField(pQD.AnalQ0)
    End Function

    Public Shared Function SelectField(ByVal rootCode As String) As Field
        Using dlg As New TreeSelector(rootCode)
            ' Any close other than OK, including Escape and the close box, yields Nothing.
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg._field
        End Using
        Return Nothing
    End Function

    Private Sub Tree_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles Tree.NodeMouseDoubleClick
        Pick(e.Node)
    End Sub

    Private Sub TreeSelector_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Pick(Tree.SelectedNode)
            Case Keys.Escape
                DialogResult = DialogResult.Cancel
        End Select
    End Sub

    Protected Overridable Sub Pick(ByVal node As TreeNode)
        ' Branch nodes and nodes whose Tag is not a Field are ignored, so a double-click or Enter
        ' on them leaves the dialog open. Enter with no node selected arrives here as Nothing and
        ' is ignored too.
        If node Is Nothing OrElse node.Nodes.Count > 0 OrElse Not TypeOf node.Tag Is Field Then Return
        _field = DirectCast(node.Tag, Field)
        DialogResult = DialogResult.OK
    End Sub
End Class
