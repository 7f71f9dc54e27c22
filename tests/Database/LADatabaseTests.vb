' The LA database objects through the program's own classes, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace Database

    ''' <summary>
    ''' Tests in the same xUnit collection never run in parallel, so this class shares the database
    ''' one test at a time with the other SqlServer classes.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class LADatabaseTests
        ''' <summary>
        ''' The entity whose own objects the constructor installs and whose code is put in the DTB
        ''' context slot.
        ''' </summary>
        Private Const Entity As String = "ABC"

        ''' <summary>
        ''' xUnit builds a new instance for each test, so this setup runs before every test; the
        ''' existence checks stop repeated runs from inserting the ledger definition or the category
        ''' twice.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            ' The program reads its connection string from the registry the first time it needs it.
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            ' Both context values are set before anything is installed or saved, so every step
            ' below already runs under entity ABC and ledger A.
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("LDG") = "A"
            ' The general objects are checked and repaired first, and then the objects belonging
            ' to ABC are added when they are absent.
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' Lines post only into the open periods of the ledger definition, and analysis codes
            ' only under a known category.
            If Not LA.LD.Exists() Then
                ' MaxPeriod "12" gives a twelve-period year, and the current period comes from
                ' SmartPeriod, so the lines posted below use that same period.
                Dim definition As LA.LD = LA.LD.NewLD()
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = SmartPeriod.CurrentPeriod().Text
                definition.Save()
            End If
            ' An empty second key checks for category T0 itself; the analysis-code test files S01
            ' under this category.
            If Not LA.ND.KeyDuplicated("T0", String.Empty) Then
                Dim nd As LA.ND = LA.ND.NewND("T0", String.Empty)
                nd.Description = "Cơ sở"
                nd.ShortDesc = "CS"
                nd.Save()
            End If
        End Sub

        ''' <summary>
        ''' Saves an account of type B with opening-balance flag O only when the code is still free,
        ''' so tests that share a code can run in any order and again on the same database.
        ''' </summary>
        Private Shared Sub SaveAccount(ByVal code As String, ByVal name As String)
            If LA.CA.KeyDuplicated(code) Then Return
            Dim ca As LA.CA = LA.CA.NewCA(code)
            ca.AccntName = name
            ca.AccntType = "B"
            ca.BalnceOpn = "O"
            ca.Save()
        End Sub

        <Fact>
        Public Sub AnAccountIsSavedFetchedAndListed()
            SaveAccount("113", "Tiền đang chuyển")

            Assert.Equal("Tiền đang chuyển", LA.CA.GetCA("113").AccntName)
            ' The info list is cached, so it is cleared here to make the next fetch read the
            ' database and include account 113.
            LA.CAInfoList.InvalidateCache()
            Assert.Contains(LA.CAInfoList.GetCAInfoList(), Function(i As LA.CAInfo) i.AccntCode = "113")
        End Sub

        <Fact>
        Public Sub AnAnalysisCodeIsSavedFetchedAndListed()
            ' NewNC takes the category and then the code, and category T0 comes from the
            ' constructor.
            Dim nc As LA.NC = LA.NC.NewNC("T0", "S01")
            nc.Name = "Cơ sở 1"
            nc.Save()

            Assert.Equal("Cơ sở 1", LA.NC.GetNC("T0", "S01").Name)
            ' The cache is cleared again so that listing by category T0 reads the code just saved.
            LA.NCInfoList.InvalidateCache()
            Assert.Contains(LA.NCInfoList.GetNCInfoListByCategory("T0"), Function(i As LA.NCInfo) i.Code = "S01")
        End Sub

        <Fact>
        Public Sub ABalancedJournalIsPostedAndFetched()
            SaveAccount("111", "Tiền mặt")
            SaveAccount("131", "Phải thu")
            ' The PT journal definition is created once, so the journal of type PT below has a
            ' definition to use.
            If Not LA.JD.Exists("PT") Then
                Dim jd As LA.JD = LA.JD.NewJD("PT")
                jd.JournalName = "Phiếu thu"
                jd.Save()
            End If

            Dim journal As LA.J = LA.J.NewJ("PT")
            ' Each entry is "account:side"; the part before the colon gives the account, and the
            ' last letter chooses the column, so 111 takes a 250 debit and 131 a 250 credit, a
            ' balanced pair.
            For Each side In {"111:D", "131:C"}
                Dim line As LA.JLine = journal.Lines.AddNew()
                line.AccntCode = side.Split(":"c)(0)
                line.Period = SmartPeriod.CurrentPeriod().Text
                line.TransDate = New SmartDate(Today).Text
                line.Treference = "PT0001"
                line.Descriptn = "Thu học phí"
                If side.EndsWith("D") Then line.Debit = 250D Else line.Credit = 250D
            Next
            ' Post returns the journal number, which GetJ uses below to read the journal back.
            Dim number As Integer = journal.Post()

            ' The second argument is the letter A, the same value as the LDG context set in the
            ' constructor.
            Dim posted As LA.J = LA.J.GetJ(number, "A"c)
            Assert.Equal(2, posted.Lines.Count)
            Assert.Equal(250D, posted.Lines.Sum(Function(l As LA.JLine) l.Debit))
            Assert.Equal(250D, posted.Lines.Sum(Function(l As LA.JLine) l.Credit))
            ' After posting, the debited account 111 has TransPres set to Y.
            Assert.Equal("Y", LA.CA.GetCA("111").TransPres)
        End Sub
    End Class

End Namespace
