Imports Xunit
Imports CYTERIA.BO
Imports CYTERIA.UI
Imports Janus.Windows.GridEX

Namespace CYTERIAUI

    Public Class GridLayoutTests

        <Fact>
        Public Sub AGridsSavedLayoutComesBackUntilItIsReset()
            ' RetrieveStructure builds the grid's columns from the data source's properties, which
            ' gives the "Code" and "Description" columns used below.
            Dim g As New GridEX With {.DataSource = New List(Of SimpleInfo) From {New SimpleInfo With {._Code = "A"}}}
            g.RetrieveStructure()
            Dim menu As New cmsGridEx With {.TargetGrid = g}
            ' This text is the key the layout is saved and loaded under.
            Dim view As String = "CYTERIAUI.GridLayoutTests"
            g.RootTable.Columns("Code").Width = 123
            g.RootTable.Columns("Description").Visible = False
            menu.SaveLayoutToFile(view)

            g.RootTable.Columns("Code").Width = 50
            g.RootTable.Columns("Description").Visible = True
            ' After the columns are changed to 50 and visible, loading restores the saved width of
            ' 123 and the hidden column.
            menu.LoadLayout(view)
            Assert.Equal(123, g.RootTable.Columns("Code").Width)
            Assert.False(g.RootTable.Columns("Description").Visible)

            cmsGridEx.ResetLayout(view)
            ' After ResetLayout, loading the same key is expected to throw an IOException, so
            ' nothing is left to load.
            Assert.ThrowsAny(Of IO.IOException)(Sub() menu.LoadLayout(view))
        End Sub

        <Fact>
        Public Sub ACancelledDeleteFilterPromptKeepsTheStoredFilters()
            Dim g As New GridEX With {.DataSource = New List(Of SimpleInfo) From {New SimpleInfo With {._Code = "A"}}}
            g.RetrieveStructure()
            Dim menu As New cmsGridEx With {.TargetGrid = g}
            g.RootTable.StoredFilters.Add(New GridEXStoredFilter With {.Key = "OnlyA"})
            g.Row = 0
            ' OnOpened is protected on ToolStripDropDown, so it is invoked through reflection to
            ' run the menu's open handling before the item is clicked.
            GetType(ToolStripDropDown).GetMethod("OnOpened", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g.ContextMenuStrip, New Object() {EventArgs.Empty})

            ' The GetUserInput prompt is closed without an answer while the remove-filter item is
            ' clicked, so the single stored filter must remain.
            SelectorTests.WhenOpen(Of GetUserInput)(Sub(dlg) dlg.Close(), Sub() g.ContextMenuStrip.Items("cmnRemoveFilter").PerformClick())
            Assert.Single(g.RootTable.StoredFilters)
        End Sub

        <Fact>
        Public Sub AnInfoGridHidesCodeLookUpAndDescriptionOnlyBesideOtherColumns()
            Dim codes As New GridEX With {.DataSource = New List(Of SimpleInfo) From {New SimpleInfo With {._Code = "1"}}}
            codes.RetrieveStructure()
            GridExDecor.DecorateInfoGrid(codes)
            ' A grid of only code and description keeps Code visible. A grid with another column
            ' ("Name") hides Code and shows Name.
            Assert.True(codes.RootTable.Columns("Code").Visible)

            Dim picks As New GridEX With {.DataSource = New List(Of SelectorTests.Pick) From {New SelectorTests.Pick("1")}}
            picks.RetrieveStructure()
            GridExDecor.DecorateInfoGrid(picks)
            Assert.False(picks.RootTable.Columns("Code").Visible)
            Assert.True(picks.RootTable.Columns("Name").Visible)
        End Sub

        <Fact>
        Public Sub TheUnallocatedFilterKeepsTheLinesWithNoAllocationMarker()
            Dim lines As New DataTable
            lines.Columns.Add("Allocation")
            ' Of the markers "A", "P", "C" and a single space, only the row with the space is
            ' expected to pass the filter.
            For Each marker As String In {"A", "P", "C", " "}
                lines.Rows.Add(marker)
            Next
            Dim g As New GridEX With {.DataSource = lines}
            g.RetrieveStructure()
            GridExDecor.Add_UnAllocatedFilter(g)
            Assert.Single(g.GetDataRows())
        End Sub
    End Class

    ''' <summary>
    ''' The export needs a database connection, so this class joins the "SqlServer" collection.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class GridExportTests

        ' The export reads the company's address from the database.
        Public Sub New(ByVal server As SqlServerFixture)
            Call New velvatix.Helper.RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
        End Sub

        <Fact>
        Public Sub AGridExportedToHtmlHoldsItsTitleAndOneRowARecord()
            Dim g As New GridEX With {.DataSource = New List(Of SimpleInfo) From {
                New SimpleInfo With {._Code = "A1", ._Description = "First"},
                New SimpleInfo With {._Code = "B2", ._Description = "Second"}}}
            g.RetrieveStructure()
            ' A fixed file name in the temp folder is used, and each run overwrites it.
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "CYTERIAUI.GridExportTests.htm")
            Call New GridEXExporter("Codes & names", "", g).ExportToHTML(file, False)

            Dim html As String = IO.File.ReadAllText(file)
            ' The "&" in the title is written as "&amp;", and rows come out in data source order,
            ' with A1 before B2.
            Assert.Contains("<TITLE>Codes &amp; names</TITLE>", html)
            Assert.Contains("Second", html)
            Assert.True(html.IndexOf("A1") < html.IndexOf("B2"))
        End Sub
    End Class

End Namespace
