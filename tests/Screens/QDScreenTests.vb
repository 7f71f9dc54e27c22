' The query screens, opened by their codes as the main window opens them, against the SQL Server
' stand-in: an add-in table described (QDADD), a query designed on it and saved (QD), its extract
' (QDEX) and its report (Excel, print preview) exported, and the saved query run from the list of
' saved queries (QDR, QDSUI).
Imports System.IO
Imports NPOI.SS.UserModel
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports velvatix.BO
Imports velvatix.BO.SQLBuilder
Imports CYTERIA.BO

Namespace Screens

    ''' <summary>
    ''' These tests share the SqlServer collection's server and do not run alongside the other tests
    ''' in it. The constructor and Dispose run around each test.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class QDScreenTests
        Implements IDisposable

        ''' <summary>
        ''' Each test works in the entity QDS.
        ''' </summary>
        Private Const Entity As String = "QDS"
        ''' <summary>
        ''' The period that was current before the constructor ran is kept here, so that Dispose can
        ''' put it back.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            ' The period and the periods a year that a report names, as the login leaves them.
            Csla.ApplicationContext.GlobalContext("CP") = "2024003"
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' GO_Splitter divides the text into three batches: create T_FEE if it is absent, empty
            ' it, and insert four rows. Every test therefore starts from A1 100, A1 50, B2 70 and
            ' C3 9.
            SQLCommander.RunInsertUpdate("IF OBJECT_ID('T_FEE') IS NULL CREATE TABLE T_FEE (CLASS varchar(10), AMOUNT decimal(18,2))" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "DELETE FROM T_FEE" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "INSERT INTO T_FEE VALUES ('A1', 100), ('A1', 50), ('B2', 70), ('C3', 9)", "")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>What the user types into a box of the screen, written to the object as leaving the box writes it.</summary>
        Private Shared Sub Enter(ByVal part As UIPart, ByVal box As String, ByVal text As String)
            ' The full control name is given, so this works on the Krypton boxes that Type's
            ' TextBox suffix cannot find.
            Dim c As Control = CType(CYTERIAUI.Screens.Member(part, box), Control)
            c.Text = text
            ' Unlike Type, this writes to the object whether or not the box is read-only, as long
            ' as the box is bound.
            If c.DataBindings.Count > 0 Then c.DataBindings(0).WriteValue()
        End Sub

        Private Shared Sub Confirm(ByVal part As UIPart)
            part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
        End Sub

        ''' <summary>The add-in table FEE over T_FEE, described on the QDADD screen.</summary>
        Private Shared Sub DescribeFees()
            ' Any FEE left by an earlier test is deleted, so Create does not hit a key that
            ' already exists.
            If QDA.Exists("FEE") Then QDA.DeleteQDA("FEE")
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("QDADD", Nothing)
                CYTERIAUI.Screens.Route(part, "Create")
                Enter(part, "SchemaIdKryptonTextBox", "FEE")
                ' This F7 confirms the key alone. The description and the field list are typed
                ' after it.
                Confirm(part)
                Enter(part, "DescriptnKryptonTextBox", "Học phí theo lớp")
                ' Each row maps a column of T_FEE to a name in FEE. Class and Amount are the names
                ' the query tree later shows.
                Enter(part, "FieldTextKryptonRichTextBox", "<Schema table=""T_FEE""><row table=""FEE"" node=""CLASS"" name=""Class"" type="""" /><row table=""FEE"" node=""AMOUNT"" name=""Amount"" type=""N"" /></Schema>")
                ' The source text sits on the second page of the screen, which the user turns to.
                CType(CYTERIAUI.Screens.Member(part, "nav"), ComponentFactory.Krypton.Navigator.KryptonNavigator).SelectedPage = CType(CYTERIAUI.Screens.Member(part, "navSource"), ComponentFactory.Krypton.Navigator.KryptonPage)
                ' The page change is processed before the source box receives its text.
                Application.DoEvents()
                Enter(part, "FromTextKryptonRichTextBox", "<Source><row fromcode=""FEE"" lookup=""[T_FEE]"" /></Source>")
                Confirm(part)
                Assert.Empty(host.Errors)
            End Using
            ' Both caches are cleared after the screen closes, so the QD screen and the lists read
            ' FEE as it is now stored.
            QDAInfoList.InvalidateCache()
            TableInfoList.InvalidateCache()
        End Sub

        <Fact>
        Public Sub AnAddInTableDescribedOnItsScreenIsFoundAgain()
            ' FEE is rebuilt through its screen before it is looked up.
            DescribeFees()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("QDADD", Nothing)
                CYTERIAUI.Screens.Route(part, "Examine")
                Enter(part, "SchemaIdKryptonTextBox", "FEE")
                Confirm(part)
                ' The description is read from the box after Examine confirms the key.
                Assert.Equal("Học phí theo lớp", CType(CYTERIAUI.Screens.Member(part, "DescriptnKryptonTextBox"), Control).Text)
                Assert.Empty(host.Errors)
            End Using
            ' The source text is checked on the stored record, and not on the screen.
            Assert.Contains("lookup=""[T_FEE]""", QDA.GetQDA("FEE").FromText)
        End Sub

        ''' <summary>
        ''' The query QFEE on FEE: the class and the summed amount as its outputs (the fields the user
        ''' double-clicks in the tree), classes A1 to B2 as its filter, saved with F7.
        ''' </summary>
        Private Shared Sub DesignFees()
            ' Any earlier QFEE is removed, and the list cache is cleared, so Create starts from no
            ' record.
            If QD.Exists("QFEE") Then QD.DeleteQD("QFEE")
            QDInfoList.InvalidateCache()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("QD", Nothing)
                CYTERIAUI.Screens.Route(part, "Create")
                Enter(part, "QdIdTextBox", "QFEE")
                Confirm(part)
                Enter(part, "DescriptnTextBox", "Fees by class")
                Enter(part, "AnalQ0TextBox", "FEE")
                ' The private Loadtree is invoked by reflection to fill the tree from the table
                ' typed in AnalQ0, just as the screen fills it.
                part.GetType().GetMethod("Loadtree", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, Nothing)
                Dim tree As TreeView = CType(CYTERIAUI.Screens.Member(part, "TreeView1"), TreeView)
                ' The fields are keyed by node text, which comes from the names in FEE's field
                ' list. Two nodes with the same text would make ToDictionary throw.
                Dim fields As Dictionary(Of String, SQLBuilder.Field) = tree.Nodes.Cast(Of TreeNode).ToDictionary(Function(n) n.Text, Function(n) CType(n.Tag, SQLBuilder.Field))
                ' The fields are added to the screen's own QD, the object that F7 saves.
                Dim q As QD = CType(CYTERIAUI.Screens.Member(part, "_obj"), QD)
                q.AddSelectedField(fields("Class"))
                ' The aggregate is a SUM of the Amount field's code, so the output has two
                ' columns: the class and its sum.
                q.AddSelectedAgregatedField("SUM", fields("Amount").Code)
                ' The filter is a clone of the Class field, so setting its range leaves the output
                ' field unchanged.
                Dim filter As SQLBuilder.Field = fields("Class").CloneFilter
                filter.FilterFrom = "A1"
                filter.FilterTo = "B2"
                q.Filters.AddField(filter)
                Confirm(part)
                Assert.Empty(host.Errors)
                ' The F7 save must leave no error and return the screen to Ready.
                Assert.Equal(PartStages.Ready, CYTERIAUI.Screens.Stage(part))
            End Using
        End Sub

        ''' <summary>The classes and sums an extract of QFEE shows.</summary>
        Private Shared Function Sums(ByVal extract As UIPart) As Dictionary(Of String, Decimal)
            ' The extract's rows are read from the table behind its binding source.
            Dim dt As DataTable = CType(CType(CYTERIAUI.Screens.Member(extract, "BindingSource1"), BindingSource).DataSource, DataTable)
            ' Column 0 is the trimmed class and column 1 is its sum. The classes are grouped, so
            ' each one is a single key.
            Return dt.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)).Trim, Function(r) CDec(r(1)))
        End Function

        <Fact>
        Public Sub AQueryDesignedAndSavedIsExtractedAndExported()
            ' A1 is 100 + 50 = 150 and B2 is 70. C3 falls outside the filter range A1 to B2.
            Dim expected As New Dictionary(Of String, Decimal) From {{"A1", 150D}, {"B2", 70D}}
            DescribeFees()
            DesignFees()
            Dim extractArgs, previewArgs As velvatixCmdArgs
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("QD", Nothing)
                CYTERIAUI.Screens.Route(part, "Examine")
                Enter(part, "QdIdTextBox", "QFEE")
                Confirm(part)
                ' One row per output (the class and the sum) and one filter row are expected.
                Assert.Equal(2, CType(CYTERIAUI.Screens.Member(part, "OutputGrid"), DataGridView).Rows.Count)
                Assert.Equal(1, CType(CYTERIAUI.Screens.Member(part, "FiltersGrid"), DataGridView).Rows.Count)
                CYTERIAUI.Screens.Route(part, "Extract")
                ' The extract's launch arguments are kept, and the extract is opened with them
                ' after this host closes.
                extractArgs = Assert.Single(host.Launched)

                ' Excel: the query's template report, written as xlsx (opening it needs a desktop).
                Dim report As String = FlexelReporter.GetReportFileName("QFEE")
                ' The old file is deleted first, so the workbook read below is the one that the
                ' Excel command writes.
                File.Delete(report)
                CYTERIAUI.Screens.Route(part, "Excel")
                Dim wb As IWorkbook
                Using fs As FileStream = File.OpenRead(report)
                    wb = WorkbookFactory.Create(fs)
                End Using
                ' A sheet of the query's rows under their columns, beside the sheet of its filters.
                Dim sheet As ISheet = wb.GetSheet("QFEE")
                ' NPOI counts rows from 0. Row 2 holds the column heading CLASS, and rows 3 and 4
                ' hold the two classes with their sums.
                Assert.Equal("CLASS", sheet.GetRow(2).GetCell(0).StringCellValue)
                Assert.Equal(expected, Enumerable.Range(3, 2).ToDictionary(Function(i) sheet.GetRow(i).GetCell(0).StringCellValue.Trim, Function(i) CDec(sheet.GetRow(i).GetCell(1).NumericCellValue)))
                ' The filter's starting value appears in the Parameters sheet.
                Assert.Equal("A1", wb.GetSheet("Parameters").GetRow(7).GetCell(2).StringCellValue)

                ' Report: the same report in the print preview.
                host.Launched.Clear()
                CYTERIAUI.Screens.Route(part, "Report")
                previewArgs = Assert.Single(host.Launched)
                Assert.Equal("DGUI", previewArgs.ShortCut)
            End Using
            Using host As New ScreenHost
                Dim xls = CType(CYTERIAUI.Screens.Member(host.Open("DGUI", previewArgs), "_xls"), FlexCel.XlsAdapter.XlsFile)
                xls.ActiveSheetByName = "QFEE"
                ' FlexCel counts from 1, so row 5 and column 1 are the cell that NPOI reads as row
                ' 4 and cell 0: the second class, B2.
                Assert.Equal("B2", CStr(xls.GetCellValue(5, 1)).Trim)
                Assert.Empty(host.Errors)
            End Using
            Using host As New ScreenHost
                Dim extract As UIPart = host.Open("QDEX", extractArgs)
                ' The extract opened from the saved arguments must show the same sums as the
                ' workbook.
                Assert.Equal(expected, Sums(extract))
                ' The extract as the grid's own export writes it.
                Dim page As String = Path.GetTempFileName()
                Try
                    Dim grid = CType(CYTERIAUI.Screens.Member(extract, "GridEX1"), Janus.Windows.GridEX.GridEX)
                    ' The HTML must carry the query's description and the class A1, but not C3,
                    ' which the filter excludes.
                    Call New CYTERIA.UI.GridEXExporter(grid, QD.GetQD("QFEE")).ExportToHTML(page, False)
                    Dim html As String = File.ReadAllText(page)
                    Assert.Contains("Fees by class", html)
                    Assert.Contains(">A1<", html)
                    Assert.DoesNotContain(">C3<", html)
                Finally
                    ' The temporary page is deleted even when an assertion fails.
                    File.Delete(page)
                End Try
                Assert.Empty(host.Errors)
            End Using
        End Sub

        ''' <summary>Runs the action while the file dialog it opens is answered with the file.</summary>
        Private Shared Sub Choosing(ByVal file As String, ByVal action As System.Action)
            ' Tick runs on the UI thread while the dialog's modal loop pumps messages. This lets
            ' it answer the dialog that blocks action().
            Using answer As New Timer With {.Interval = 200}
                AddHandler answer.Tick, Sub()
                                            Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                            ' The timer keeps ticking every 200 ms until a modal
                                            ' form is open.
                                            If dialog Is Nothing Then Return
                                            ' The timer is stopped before the answer is given, so
                                            ' a later tick cannot answer a second time.
                                            answer.Stop()
                                            ' The file goes into the first combo box with empty
                                            ' text, and the Open button is then clicked, as the
                                            ' user would do.
                                            dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "").Text = file
                                            dialog.Controls.OfType(Of Button).First(Function(c) c.Text = "Open").PerformClick()
                                        End Sub
                answer.Start()
                ' action() returns only after the dialog has been answered. The timer is disposed
                ' at End Using.
                action()
            End Using
        End Sub

        <Fact>
        Public Sub AnImportedQueryThatDoesNotSaveLeavesTheQueryItReplacesStored()
            DescribeFees()
            ' A clerk user is added, so the import runs under that user and not under the
            ' superuser.
            Security.SecurityTests.AddUser("Q01", "CLERK", "pw")
            Dim file As String = Path.Combine(Path.GetTempPath(), "QX1.xml")
            Try
                velvatixPrincipal.Logout()
                Assert.True(velvatixPrincipal.Login("Q01", "pw"))
                ' The entity is set again after the second login, as the constructor set it after
                ' the first.
                Csla.ApplicationContext.GlobalContext("DTB") = Entity
                If QD.Exists("QX1") Then QD.DeleteQD("QX1")
                ' The stored QX1 has a description. The import must leave that description in
                ' place.
                Dim kept As QD = QD.NewQD("QX1")
                kept.Descriptn = "Kept"
                kept.AnalQ0 = "FEE"
                kept.Save()
                ' The file's query of the same code has no description, so it does not save.
                System.IO.File.WriteAllText(file, "<QDs><QD Code=""QX1"" Descriptn="""" AnalQ0=""FEE"" /></QDs>")
                Using host As New ScreenHost
                    ' TransferIn opens a file dialog, which Choosing answers with the file written
                    ' above.
                    Choosing(file, Sub() CYTERIAUI.Screens.Route(host.Open("QD", Nothing), "TransferIn"))
                    Assert.Empty(host.Errors)
                    ' The last message must not report an import.
                    Assert.DoesNotContain("has been imported", host.Messages.Last)
                End Using
                ' The stored QX1 still has its earlier description, so the failed import did not
                ' replace it.
                Assert.Equal("Kept", QD.GetQD("QX1").Descriptn)
            Finally
                System.IO.File.Delete(file)
                ' The import file and the SSINSTAL row keyed Q01 under POD are removed even when
                ' an assertion fails.
                SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] = 'Q01'", "")
            End Try
        End Sub

        <Fact>
        Public Sub ASavedQueryRunsFromTheListOfSavedQueries()
            DescribeFees()
            DesignFees()
            Dim run, extractArgs As velvatixCmdArgs
            Using host As New ScreenHost
                Dim list As UIPart = host.Open("QDR", Nothing)
                ' The list is refreshed, so it holds the QFEE that DesignFees has just saved.
                list.RefreshUIPart()
                Dim grid = CType(CYTERIAUI.Screens.Member(list, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' The row whose trimmed QdId is QFEE is selected before Extract, so the command
                ' runs that query.
                grid.Row = grid.GetRows().ToList().FindIndex(Function(r) CType(r.DataRow, QDinfo).QdId.Trim = "QFEE")
                CYTERIAUI.Screens.Route(list, "Extract")
                run = Assert.Single(host.Launched)
                ' Extract from the list opens the run screen QDSUI and not the extract itself.
                Assert.Equal("QDSUI", run.ShortCut)
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("QDSUI", run)
                ' A filter edited after a Reset is undone by the next Reset.
                CYTERIAUI.Screens.Route(part, "Reset")
                ' The filter's start is moved from A1 to B2. If this edit were kept, the extract
                ' would show only B2 at 70.
                CType(CYTERIAUI.Screens.Member(part, "_QD"), QD).Filters(0).FilterFrom = "B2"
                CYTERIAUI.Screens.Route(part, "Reset")
                ' The extract must still show A1 at 150 and B2 at 70, because the second Reset
                ' restored the start of A1.
                CYTERIAUI.Screens.Route(part, "Extract")
                extractArgs = Assert.Single(host.Launched)
            End Using
            Using host As New ScreenHost
                Assert.Equal(New Dictionary(Of String, Decimal) From {{"A1", 150D}, {"B2", 70D}}, Sums(host.Open("QDEX", extractArgs)))
                Assert.Empty(host.Errors)
            End Using
        End Sub
    End Class

End Namespace
