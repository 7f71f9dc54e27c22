Imports Xunit
Imports velvatix.Helper
Imports velvatix.BO
Imports velvatix.BO.SQLBuilder

Namespace QueryDesigner

    ''' <summary>
    ''' The query designer on the SQL Server stand-in, over an add-in table (a QDA schema row as the
    ''' QDA screen stores it, in the table of DBO.xml).
    ''' </summary>
    <Collection("SqlServer")>
    Public Class QDTests

        ''' <summary>
        ''' Every test here works in entity T1, and no script is installed up front, so each test
        ''' installs what it reads.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = "T1"
        End Sub

        <Fact>
        Public Sub RunInsertUpdateRunsEachBatchOfAScript()
            ' CREATE PROCEDURE has to open its own batch, so the script is cut at GO_Splitter. The
            ' count of 1 shows that the third batch ran the procedure made by the second.
            SQLCommander.RunInsertUpdate("CREATE TABLE T_GO (A int)" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "CREATE PROCEDURE T_GO_ADD AS INSERT INTO T_GO VALUES (1)" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "EXEC T_GO_ADD", "")
            Assert.Equal(1, SQLCommander.GetScalarInteger("SELECT COUNT(*) FROM T_GO", ""))
        End Sub

        <Fact>
        Public Sub AQueryWithCriteriaAndASumGroupsTheMatchingRows()
            DboScripts.Install("velvatix_QD_SCHEMA")
            ' The script adds four sale rows and a SALE schema row whose XML names table T_SALE
            ' with columns REGION and AMOUNT (type N) and maps the code SALE to [T_SALE].
            SQLCommander.RunInsertUpdate("CREATE TABLE T_SALE (REGION varchar(10), AMOUNT decimal(18,2))" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "INSERT INTO T_SALE VALUES ('N', 1), ('N', 2), ('S', 4), ('W', 8)" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "INSERT INTO velvatix_QD_SCHEMA VALUES ('T1', 'SALE', '', 'Sales', '<Schema table=""T_SALE""><row table=""SALE"" node=""REGION"" name=""Region"" type="""" /><row table=""SALE"" node=""AMOUNT"" name=""Amount"" type=""N"" /></Schema>', '<Source><row fromcode=""SALE"" lookup=""[T_SALE]"" /></Source>', '', 'Y', 0, '', '')", "")
            ' The cached schema list is cleared so the query sees the SALE row.
            QDAInfoList.InvalidateCache()

            Dim q As QD = QD.NewQD("Q1")
            q.Descriptn = "Sales by region"
            q.AnalQ0 = "SALE"
            q.AddSelectedField("SALE\REGION")
            q.AddSelectedAgregatedField("SUM", "SALE\AMOUNT")
            ' A range filter from N to S: rows N (1 and 2) and S (4) pass and W (8) falls outside,
            ' so the grouped sums come to N = 3 and S = 4.
            q.AddFilter("SALE\REGION", "", "N", "S")

            Dim sql As String = q.BuildSQL()
            Assert.Contains("[T_SALE] [SALE]", sql)
            Assert.Contains("([SALE].[REGION] BETWEEN 'N' AND 'S')", sql)
            Assert.Contains("GROUP BY", sql)
            ' Each result row is keyed by its region, with AMOUNT holding that group's sum.
            Dim sums = q.Extract().Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("REGION")), Function(r) CDec(r("AMOUNT")))
            Assert.Equal(New Dictionary(Of String, Decimal) From {{"N", 3D}, {"S", 4D}}, sums)
        End Sub

        ''' <summary>A spreadsheet formula builds its own query even after another formula is read.</summary>
        <Fact>
        Public Sub EachFormulaBuildsItsOwnQuery()
            DboScripts.Install("velvatix_QD_SCHEMA")
            ' The two formulas differ only in their fourth field (SALE, STOCK) and their output
            ' path. Building from the second after the first must not carry the first one's table
            ' over.
            Dim first As New XLF2QD("0,2,T1,SALE,E=1,O=SALE\AMOUNT")
            Dim second As New XLF2QD("0,2,T1,STOCK,E=1,O=STOCK\QTY")
            Assert.Equal("SALE", first.BuildQD().AnalQ0)
            Assert.Equal("STOCK", second.BuildQD().AnalQ0)
        End Sub

        ''' <summary>A query run again keeps the comparison typed into its criterion.</summary>
        <Fact>
        Public Sub ACriterionWithAComparisonKeepsItWhenTheQueryIsBuiltAgain()
            Dim q As QD = QD.NewQD("Q3")
            ' The criterion has its comparison written in the from value and has no to value.
            q.AddFilter("SALE\AMOUNT", "N", ">1")
            Dim clause As String = q.BuildWhere()
            Assert.Contains("([SALE].[AMOUNT] > 1)", clause)
            ' A second BuildWhere on the same query must give the same clause, so building does
            ' not change the stored criterion.
            Assert.Equal(clause, q.BuildWhere())
        End Sub

        ''' <summary>The report of a query with no filters still has the filter list's columns.</summary>
        <Fact>
        Public Sub AQueryWithoutFiltersGivesTheReportAnEmptyParametersTable()
            Dim q As QD = QD.NewQD("Q2")
            q.AddSelectedField("SALE\REGION")
            ' The filter table keeps its name and columns even though the query has no filter rows
            ' to fill it.
            Dim parameters As DataTable = CYTERIA.BO.FlexelReporter.QD2Parameters(q)
            Assert.Equal("Parameters", parameters.TableName)
            Assert.Equal(0, parameters.Rows.Count)
            Assert.True(parameters.Columns.Contains("MyCode") AndAlso parameters.Columns.Contains("FilterTo"))
            Assert.False(parameters.Columns.Contains("IsValid"))
        End Sub
    End Class

End Namespace
