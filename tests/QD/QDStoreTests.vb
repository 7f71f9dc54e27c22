Imports Xunit
Imports velvatix.Helper
Imports velvatix.BO
Imports velvatix.BO.SQLBuilder

Namespace QueryDesigner

    ''' <summary>
    ''' A saved query stored and read back by the QD procedures of DBO.xml on the SQL Server
    ''' stand-in: its fields and filters come back in their places.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class QDStoreTests

        ''' <summary>
        ''' Each test here points the repository at the fixture's database, works in entity T2 and
        ''' installs the QD schema table, the QD tables and their select, save and delete procedures
        ''' before it runs.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = "T2"
            DboScripts.Install("velvatix_QD_SCHEMA", "velvatix_QD", "velvatix_QDD", "velvatix_QD_Select", "velvatix_QD_InsertUpdate", "velvatix_QDD_InsertUpdate", "velvatix_QDD_Delete")
        End Sub

        <Fact>
        Public Sub ASavedQueryComesBackWithItsFieldsAndFilters()
            ' The script deletes T2's schema rows and then inserts the PAY row, cut at GO_Splitter
            ' into separate batches, so the test always starts from the same one table definition.
            SQLCommander.RunInsertUpdate("DELETE FROM velvatix_QD_SCHEMA WHERE DTB = 'T2'" & vbCrLf & "GO_Splitter" & vbCrLf &
                                         "INSERT INTO velvatix_QD_SCHEMA VALUES ('T2', 'PAY', '', 'Payments', '<Schema table=""T_PAY""><row table=""PAY"" node=""NAME"" name=""Name"" type="""" /><row table=""PAY"" node=""AMOUNT"" name=""Amount"" type=""N"" /></Schema>', '<Source><row fromcode=""PAY"" lookup=""[T_PAY]"" /></Source>', '', 'Y', 0, '', '')", "")
            ' The schema list is cached, and clearing it lets the query find the PAY row just
            ' inserted.
            QDAInfoList.InvalidateCache()
            Dim q As QD = QD.NewQD("QP1")
            q.Descriptn = "Payments by name"
            q.AnalQ0 = "PAY"
            q.AddSelectedField("PAY\NAME")
            q.AddSelectedAgregatedField("SUM", "PAY\AMOUNT")
            q.AddFilter("PAY\NAME", "", "A", "M")
            ' The SQL is built before Save so that the reloaded query can be held to exactly the
            ' same text.
            Dim sql As String = q.BuildSQL()
            q.Save()

            ' Read back from the database rather than the object in memory: two selected fields
            ' (NAME and the SUM of AMOUNT), one filter and identical SQL.
            Dim back As QD = QD.GetQD("QP1")
            Assert.Equal("Payments by name", back.Descriptn)
            Assert.Equal(2, back.Selected.Count)
            Assert.Equal(1, back.Filters.Count)
            Assert.Equal(sql, back.BuildSQL())
        End Sub
    End Class

End Namespace
