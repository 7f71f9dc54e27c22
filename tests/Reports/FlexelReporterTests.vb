Imports System.IO
Imports NPOI.SS.UserModel
Imports Xunit
Imports velvatix.Helper

Namespace Reports

    ''' <summary>A report carries the entity's own address (NA 0000000000), so it reads the database.</summary>
    <Collection("SqlServer")>
    Public Class FlexelReporterTests

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = "REV"
            ' The current period and the periods a year that the login puts in the context; the report names them.
            Csla.ApplicationContext.GlobalContext("CP") = "2015005"
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            CYTERIA.BO.DBO.VeryfyingAndRepair_All_DBOs()
            CYTERIA.BO.DBO.Install_Entity_DBOs_If_Needed("REV")
        End Sub

        ''' <summary>
        ''' With no template on disk, FlexelReporter writes one (a header row of captions and a
        ''' repeated row of fields a table), runs it and saves the report as xlsx.
        ''' </summary>
        <Fact>
        Public Sub CreateReport_FromDataTable_ReadBackHoldsRowsAndValues()
            Dim sales As New DataTable("SalesCheck")
            sales.Columns.Add("Code", GetType(String))
            sales.Columns.Add("Amount", GetType(Decimal))
            sales.Rows.Add("A1", 10.5D)
            sales.Rows.Add("B2", 20D)
            Dim templateId As String = "FlexelReporterTest_" & Guid.NewGuid().ToString("N")
            Dim reportFile As String = CYTERIA.BO.FlexelReporter.GetReportFileName(templateId)
            Try
                CYTERIA.BO.FlexelReporter.CreateReport(New List(Of DataTable) From {sales}, templateId)

                Dim wb As IWorkbook
                Using fs As FileStream = File.OpenRead(reportFile)
                    wb = WorkbookFactory.Create(fs)
                End Using
                Dim sheet As ISheet = wb.GetSheet("SalesCheck")
                Assert.Equal("Code", sheet.GetRow(2).GetCell(0).StringCellValue)
                Assert.Equal("Amount", sheet.GetRow(2).GetCell(1).StringCellValue)
                Assert.Equal("A1", sheet.GetRow(3).GetCell(0).StringCellValue)
                Assert.Equal(10.5, sheet.GetRow(3).GetCell(1).NumericCellValue)
                Assert.Equal("B2", sheet.GetRow(4).GetCell(0).StringCellValue)
                Assert.Equal(20.0, sheet.GetRow(4).GetCell(1).NumericCellValue)
                Assert.Equal(-1, wb.GetSheetIndex("<#Config>"))
            Finally
                File.Delete(reportFile)
                File.Delete(CYTERIA.BO.FlexelReporter.GetTemplateName(templateId))
            End Try
        End Sub

        ''' <summary>
        ''' ReportAudit's tables (a Parameters filter list, then the log) run through the reporter's
        ''' own template, which reads Parameters.MyCode, Description, FilterFrom and FilterTo.
        ''' </summary>
        <Fact>
        Public Sub CreateReport_FromAuditLog_ListsTheLoggedRecordAndItsAction()
            Dim source As String = "CYTERIA.BO.LA.CA"
            CYTERIA.BO.ALOG.DeleteALOG(source)
            CYTERIA.BO.ALOG.Log(source, "7100", "7100 Sales", "Insert")
            Dim rpName As String = "AuditReport_" & source
            Dim reportFile As String = CYTERIA.BO.FlexelReporter.GetReportFileName(rpName)
            Try
                CYTERIA.BO.FlexelReporter.CreateReport(CYTERIA.BO.ALOGInfoList.GetLogForCategory(source).GetMyReportDataset(), rpName)

                Dim wb As IWorkbook
                Using fs As FileStream = File.OpenRead(reportFile)
                    wb = WorkbookFactory.Create(fs)
                End Using
                Dim logged = From c As ICell In wb.GetSheet("ALOGInfo").GetRow(3) Select text = c.ToString()
                Assert.Contains("7100", logged)
                Assert.Contains("Insert", logged)
                Assert.Equal(source, wb.GetSheet("Parameters").GetRow(7).GetCell(2).StringCellValue)
            Finally
                File.Delete(reportFile)
                File.Delete(CYTERIA.BO.FlexelReporter.GetTemplateName(rpName))
            End Try
        End Sub

    End Class

End Namespace
