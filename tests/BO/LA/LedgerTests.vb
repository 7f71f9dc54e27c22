' The rules that the ledger (LA) jobs rest on, through the program's own classes against the SQL
' Server stand-in: the ledger definition's open periods and dates (LD, LDInfo), the journal's
' balance rules (J), the due date by the account's payment terms (JLine) and the allocation
' reference counter (LD).
Imports Xunit
Imports velvatix.Helper
Imports CYTERIA.BO

Namespace Ledger

    ''' <summary>
    ''' xUnit runs every class in the "SqlServer" collection one at a time and hands the constructor
    ''' the shared SqlServerFixture, so these tests never race each other on the one database they
    ''' all write to.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class LedgerTests
        Implements IDisposable
        ''' <summary>
        ''' Written into GlobalContext("DTB") by the constructor and written back there by the
        ''' entity-switch test when it is done.
        ''' </summary>
        Private Const Entity As String = "LAT"

        ''' <summary>
        ''' xUnit builds a new instance for each fact, so this setup runs before every test; each
        ''' save is guarded by Exists, KeyDuplicated or IsDirty, so later runs against the same
        ''' database reuse the rows instead of adding them again.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("LDG") = "A"
            ' The date strings set below, such as "31/12/2024", are written in this day/month/year
            ' order; Dispose removes the key again.
            Csla.ApplicationContext.LocalContext("velvatixDF") = "dd/MM/yyyy"
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' An existing definition is loaded and its fields set back to known values, so a test
            ' that changed them, and failed before restoring them, still leaves the next test a
            ' 2024 ledger of twelve periods with period 003 current.
            Dim definition As LA.LD = If(LA.LD.Exists(), LA.LD.GetLD(), LA.LD.NewLD())
            definition.MaxPeriod = "12"
            definition.CurrentPeriod = "003/2024"
            definition.FromPeriod = "001/2024"
            definition.ToPeriod = "012/2024"
            definition.FromDate = "01/01/2024"
            definition.ToDate = "31/12/2024"
            ' An empty BalanceBy is the default here; the balance test sets "R", and since this
            ' line runs before every test, the next test starts from empty again even if that test
            ' fails midway.
            definition.BalanceBy = String.Empty
            If definition.IsDirty Then definition.Save()
            ' Terms feed the due-date test: account 111 has none, 131 has "10" and 331 has "30".
            SaveAccount("111", String.Empty)
            SaveAccount("131", "10")
            SaveAccount("331", "30")
            If Not LA.JD.Exists("PT") Then
                Dim jd As LA.JD = LA.JD.NewJD("PT")
                jd.JournalName = "Phiếu thu"
                jd.Save()
            End If
        End Sub

        ''' <summary>
        ''' Returns early when the code exists, so an account keeps whatever terms it was first
        ''' saved with.
        ''' </summary>
        Private Shared Sub SaveAccount(ByVal code As String, ByVal terms As String)
            If LA.CA.KeyDuplicated(code) Then Return
            Dim ca As LA.CA = LA.CA.NewCA(code)
            ca.AccntName = code
            ca.AccntType = "B"
            ca.BalnceOpn = "O"
            ca.PaymntTrm = terms
            ca.Save()
        End Sub

        ''' <summary>A journal of type PT in period 3 of 2024, one line per account and signed amount.</summary>
        Private Shared Function NewJournal(ByVal reference As String, ByVal ParamArray accountAndAmount() As Object) As LA.J
            ' The ParamArray must hold pairs: account code at even positions, amount right after;
            ' with no arguments the journal starts with no lines.
            Dim journal As LA.J = LA.J.NewJ("PT")
            For i As Integer = 0 To accountAndAmount.Length - 1 Step 2
                Dim line As LA.JLine = journal.Lines.AddNew()
                line.AccntCode = CStr(accountAndAmount(i))
                line.Period = "003/2024"
                line.TransDate = New SmartDate(New Date(2024, 3, 15)).Text
                line.Treference = reference
                line.Descriptn = "Thu học phí"
                Dim amount As Decimal = CDec(accountAndAmount(i + 1))
                ' The sign picks the side: -200 becomes Credit 200, while 0 counts as a Debit of
                ' 0.
                If amount >= 0 Then line.Debit = amount Else line.Credit = -amount
            Next
            Return journal
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only the format key is removed; the GlobalContext keys stay set until the next
            ' constructor writes them again.
            Csla.ApplicationContext.LocalContext.Remove("velvatixDF")
        End Sub

        <Fact>
        Public Sub TheLedgerDefinitionOpensItsPeriodsAndDatesAndMovesToANewPeriod()
            LA.LDInfo.InvalidateCache()
            ' The constructor opens 001/2024 to 012/2024; 001/2025 lies outside and is expected to
            ' give False, while 013/2024 exceeds MaxPeriod 12 and is expected to throw instead.
            Assert.True(LA.LDInfo.ContainsValidPeriod(New SmartPeriod("003/2024")))
            Assert.False(LA.LDInfo.ContainsValidPeriod(New SmartPeriod("001/2025")))
            Assert.Throws(Of Exception)(Function() LA.LDInfo.ContainsValidPeriod(New SmartPeriod("013/2024")))
            Assert.True(LA.LDInfo.ContainsValidDate(New SmartDate(New Date(2024, 6, 1))))
            Assert.False(LA.LDInfo.ContainsValidDate(New SmartDate(New Date(2025, 1, 1))))
            Assert.Equal(12, LA.LDInfo.MaxNumOfPeriod)

            LA.LD.NewPeriod("004/2024")
            Assert.Equal("004/2024", LA.LDInfo.CurrentPeriod.Text)
            Assert.Equal("004/2024", SmartPeriod.CurrentPeriod.Text)
            ' Puts the current period back to the 003/2024 that the other tests post their lines
            ' in.
            LA.LD.NewPeriod("003/2024")
        End Sub

        <Fact>
        Public Sub ASavedDefinitionIsReadBackAtOnce()
            ' No InvalidateCache is called here, so the test expects the saved ToPeriod to be read
            ' back at once.
            Dim definition As LA.LD = LA.LD.GetLD()
            definition.ToPeriod = "012/2025"
            definition.Save()
            Try
                Assert.True(LA.LDInfo.ContainsValidPeriod(New SmartPeriod("006/2025")))
            Finally
                ' Restores the 2024 range even when the assertion fails.
                definition = LA.LD.GetLD()
                definition.ToPeriod = "012/2024"
                definition.Save()
            End Try
        End Sub

        <Fact>
        Public Sub AJournalOutOfBalanceIsRefusedAndOneOutOfBalanceByReferenceWhenTheLedgerAsksForIt()
            ' Debit 250 against credit 200 leaves 50 unbalanced, so Post is expected to throw.
            Assert.Throws(Of Exception)(Function() NewJournal("PT1", "111", 250D, "331", -200D).Post())

            Dim definition As LA.LD = LA.LD.GetLD()
            definition.BalanceBy = "R"
            definition.Save()
            Dim byReference As LA.J = NewJournal("PT2", "111", 250D, "331", -250D)
            ' The totals balance, 250 each, but by reference PT2 has only the debit and PT3 only
            ' the credit, so with BalanceBy "R" Post is expected to throw.
            byReference.Lines(1).Treference = "PT3"
            Assert.Throws(Of Exception)(Function() byReference.Post())

            definition = LA.LD.GetLD()
            definition.BalanceBy = String.Empty
            definition.Save()
            ' Once BalanceBy is empty again, the same balanced pair is expected to post and return
            ' a positive number.
            Assert.True(NewJournal("PT4", "111", 250D, "331", -250D).Post() > 0)
        End Sub

        <Fact>
        Public Sub ALinesDueDateFollowsItsAccountsPaymentTerms()
            Dim journal As LA.J = NewJournal("PT5", "131", 100D, "331", -100D, "111", 0D)
            ' 131: 10 days on; 331: 30 days on; 111: no terms.
            Assert.Equal(New SmartDate(New Date(2024, 3, 25)).Text, journal.Lines(0).DueDate)
            ' 15 March plus 30 days: 16 days end March, 14 more give 14 April.
            Assert.Equal(New SmartDate(New Date(2024, 4, 14)).Text, journal.Lines(1).DueDate)
            ' With no terms the due date stays the transaction date.
            Assert.Equal(New SmartDate(New Date(2024, 3, 15)).Text, journal.Lines(2).DueDate)
        End Sub

        <Fact>
        Public Sub APresetLineTakesItsAccountAndAShareOfItsBaseLineOnTheOtherSide()
            ' Only preset 1 is checked, so preset 2 is taken to exist whenever it does.
            If Not LA.JP.Exists("PT", "1") Then
                Dim first As LA.JP = LA.JP.NewJP("PT", "1")
                first.AccntCode = "111"
                first.Save()
                Dim second As LA.JP = LA.JP.NewJP("PT", "2")
                second.AccntCode = "331"
                second.BaseLineNo = "1"
                ' 40% of the base line's 250 debit gives the 100 credit asserted below.
                second.Amount = "40%"
                second.DC = "R"
                second.Save()
            End If
            Dim journal As LA.J = NewJournal("PT6")
            journal.Treference = "PT6"
            ' Lines are added through IBindingList here, whose AddNew returns Object, hence the
            ' CType calls.
            Dim lines As System.ComponentModel.IBindingList = journal.Lines

            Dim baseLine As LA.JLine = CType(lines.AddNew(), LA.JLine)
            LA.JPLInfoList.GetJPLInfo("PT", 1).ApplyPreset(baseLine)
            ' Debit is set before preset 2 is applied, so the test expects the share to be taken
            ' from 250.
            baseLine.Debit = 250D
            Dim line As LA.JLine = CType(lines.AddNew(), LA.JLine)
            LA.JPLInfoList.GetJPLInfo("PT", 2).ApplyPreset(line)

            Assert.Equal("111", baseLine.AccntCode)
            Assert.Equal("331", line.AccntCode)
            Assert.Equal(100D, line.Credit)
        End Sub

        <Fact>
        Public Sub APresetLineWhoseRateIsTheTwoDotMarkerStillTakesItsSide()
            If Not LA.JP.Exists("PT", "3") Then
                Dim third As LA.JP = LA.JP.NewJP("PT", "3")
                third.AccntCode = "331"
                third.ConvRate = ".."
                third.DC = "C"
                third.Save()
            End If
            Dim line As LA.JLine = NewJournal("PT7").Lines.AddNew()
            LA.JPLInfoList.GetJPLInfo("PT", 3).ApplyPreset(line)

            Assert.Equal("331", line.AccntCode)
            Assert.Equal("C", line.D_C)
        End Sub

        <Fact>
        Public Sub ABudgetLedgerIsSavedAndSwitchedToAndATemplateChecksItsDescriptions()
            If Not LA.BD.Exists("B") Then
                Dim budget As LA.BD = LA.BD.NewBD("B")
                budget.Descriptn = "Ngân sách 2024"
                budget.Save()
            End If
            LA.BDInfoList.InvalidateCache()
            LA.BD.SwitchLedger("B")
            Assert.Equal("B", Context.velvatixContext.CurrentLDG)
            Assert.Equal("Ngân sách 2024", LA.BD.GetBD("B").Descriptn)
            LA.BD.SwitchLedger("A")

            If Not LA.SDD.Exists("HD") Then
                Dim template As LA.SDD = LA.SDD.NewSDD("HD")
                template.Desc1 = "Số hóa đơn"
                ' Exactly seven digits: "12A" fails and "0001234" passes.
                template.Regex1 = "^[0-9]{7}$"
                template.Save()
            End If
            Dim info As LA.SDDInfo = Nothing
            Assert.True(LA.SDDInfoList.ContainsCode("HD", info))
            Dim esr As LA.ESR = LA.ESR.BlankESR()
            esr.AssignSDDInfo(info)
            esr.ExtDescriptn1 = "12A"
            Assert.False(esr.IsValid)
            esr.ExtDescriptn1 = "0001234"
            Assert.True(esr.IsValid)
        End Sub

        <Fact>
        Public Sub ALineInACurrencyConvertsItsAmountAtThePeriodsRate()
            ' The PC journal type and the March rate are created only together with the currency,
            ' all under this one guard.
            If Not LA.CN.Exists("USD") Then
                Dim currency As LA.CN = LA.CN.NewCN("USD")
                currency.ConvName = "Đô la"
                currency.CurrName = "USD"
                currency.Save()
                Dim rate As LA.CV = LA.CV.NewCV("USD", "003/2024", String.Empty, String.Empty)
                rate.Name = "Tháng 3"
                rate.Operator = "*"
                rate.Rate = 24000D
                rate.Save()
                Dim jd As LA.JD = LA.JD.NewJD("PC")
                jd.JournalName = "Phiếu chi ngoại tệ"
                jd.Conversion = True
                jd.Save()
            End If
            LA.CNInfoList.InvalidateCache()
            LA.CVInfoList.InvalidateCache()
            Dim journal As LA.J = LA.J.NewJ("PC")
            Dim line As LA.JLine = journal.Lines.AddNew()
            line.AccntCode = "111"
            line.Period = "003/2024"
            line.ConvCode = "USD"
            line.Debit = 2400000D

            ' A Debit of 2,400,000 at the rate of 24,000 is expected to give 100 as SOtherAmt.
            Assert.Equal(24000D, line.ConvRate)
            Assert.Equal(100D, line.SOtherAmt)
        End Sub

        <Fact>
        Public Sub ADailyRateAppliesFromItsDateAndTheLatestOneWins()
            If Not LA.CN.Exists("EUR") Then
                Dim currency As LA.CN = LA.CN.NewCN("EUR")
                currency.ConvName = "Euro"
                currency.CurrName = "EUR"
                currency.UseDaily = True
                currency.DayLimit = 10
                currency.Save()
                LA.CNInfoList.InvalidateCache()
                ' Rates 26001 from 1 March and 26005 from 5 March.
                For Each day As String In {"01", "05"}
                    Dim rate As LA.DC = LA.DC.NewDC("EUR", day & "/03/2024", String.Empty, String.Empty)
                    rate.Operator = "*"
                    rate.Rate = 26000D + CDec(day)
                    rate.Save()
                Next
            End If
            ' 6 March falls after both rates, and the later one, 26005, is expected; 29 February
            ' precedes both, so that lookup is expected to throw.
            Assert.Equal(26005D, LA.DCInfoList.GetConverter("EUR", New SmartDate("06/03/2024"), "111").Rate)
            Assert.Throws(Of Exception)(Function() LA.DCInfoList.GetConverter("EUR", New SmartDate("29/02/2024"), "111"))
        End Sub

        <Fact>
        Public Sub TheJournalTypesForEntryAreTheNewEntitysOnceTheEntityChanges()
            Assert.Contains(LA.JDInfoList.GetJDInfoList().Cast(Of LA.JDInfo), Function(j) j.JournalType = "PT")
            ' No setup ever saves journal type PT under entity "LAU", so PT is expected to be
            ' missing from its list; Finally restores Entity for later tests.
            Csla.ApplicationContext.GlobalContext("DTB") = "LAU"
            Try
                Assert.DoesNotContain(LA.JDInfoList.GetJDInfoListForJE().Cast(Of LA.JDInfo), Function(j) j.JournalType = "PT")
            Finally
                Csla.ApplicationContext.GlobalContext("DTB") = Entity
            End Try
        End Sub

        <Fact>
        Public Sub EachAllocationTakesTheNextReference()
            ' The counter persists across runs, so the test compares with the value read first
            ' rather than a fixed number.
            Dim first As Integer = LA.LD.GetNextAllocationReference()
            LA.LD.SetNextAllocationReference()
            Assert.Equal(first + 1, LA.LD.GetNextAllocationReference())
        End Sub
    End Class

End Namespace
