' The query designer's dictionary (velvatixBO's SCHEMALIST, _ALIAS, _JOINS and each table's fields)
' under the queries that the program builds on it, through its own classes against the SQL Server
' stand-in: the ledger and movement listings that the reports take, a query a user puts together
' from the dictionary, and the interface that reads a stock batch by its key.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.BO.SQLBuilder
Imports CYTERIA.BO

Namespace QueryDesigner

    ''' <summary>
    ''' Shares the "SqlServer" collection and its fixture with the school tests.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class QDDictionaryTests
        Implements IDisposable
        ''' <summary>
        ''' Every test here works in entity "QDT", and every receipt goes to store "KHO1".
        ''' </summary>
        Private Const Entity As String = "QDT"
        Private Const Store As String = "KHO1"

        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("LDG") = "A"
            ' Date text is read day first, as in every date string below. For example,
            ' "20/08/2024" is 20 August. Dispose removes the setting.
            Csla.ApplicationContext.LocalContext("velvatixDF") = "dd/MM/yyyy"
            DBO.VeryfyingAndRepair_All_DBOs()
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' The head office ("00") may choose a movement's location.
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            ' Loaded or created, then saved only if a value changed. It covers periods 001 to 012
            ' of 2024, with "003/2024" current, where the journals fall.
            Dim definition As LA.LD = If(LA.LD.Exists(), LA.LD.GetLD(), LA.LD.NewLD())
            definition.MaxPeriod = "12"
            definition.CurrentPeriod = "003/2024"
            definition.FromPeriod = "001/2024"
            definition.ToPeriod = "012/2024"
            definition.FromDate = "01/01/2024"
            definition.ToDate = "31/12/2024"
            If definition.IsDirty Then definition.Save()
            ' Each entry is a code and a name split at ":". For example, "111:Tiền mặt" gives
            ' account 111. Existing codes are skipped.
            For Each account In {"111:Tiền mặt", "131:Phải thu"}
                If LA.CA.KeyDuplicated(account.Split(":"c)(0)) Then Continue For
                Dim ca As LA.CA = LA.CA.NewCA(account.Split(":"c)(0))
                ca.AccntName = account.Split(":"c)(1)
                ca.AccntType = "B"
                ca.BalnceOpn = "O"
                ca.Save()
            Next
            ' Journal type "PT" is the one NewJournal builds on.
            If Not LA.JD.Exists("PT") Then
                Dim jd As LA.JD = LA.JD.NewJD("PT")
                jd.JournalName = "Phiếu thu"
                jd.Save()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.LocalContext.Remove("velvatixDF")
        End Sub

        Private Shared Function PostJournal(ByVal amount As Decimal) As Integer
            Return NewJournal(amount).Post()
        End Function

        Private Shared Function NewJournal(ByVal amount As Decimal) As LA.J
            Dim journal As LA.J = LA.J.NewJ("PT")
            ' Two lines of the same amount, 111 debit and 131 credit, so the journal balances. For
            ' example, 250 gives a 250 debit and a 250 credit.
            For Each side In {"111:D", "131:C"}
                Dim line As LA.JLine = journal.Lines.AddNew()
                line.AccntCode = side.Split(":"c)(0)
                line.Period = "003/2024"
                line.TransDate = New SmartDate(New Date(2024, 3, 15)).Text
                line.Treference = "PT0001"
                line.Descriptn = "Thu học phí"
                If side.EndsWith("D") Then line.Debit = amount Else line.Credit = amount
            Next
            Return journal
        End Function

        ''' <summary>A receipt of two lines of an item, its type sending it to the interface given.</summary>
        Friend Shared Function PostReceipt(ByVal type As String, ByVal item As String, ByVal glInterface As String) As String
            ' Each setup record is created only if absent, so a movement type saved earlier keeps
            ' its first GlInterface.
            If Not PI.BD.Exists() Then
                Dim definition As PI.BD = PI.BD.NewBD()
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = "001/2024"
                definition.Save()
            End If
            If Not PI.MV.Exists() Then
                Dim values As PI.MV = PI.MV.NewMV()
                values.Value1 = "STD"
                values.Value2 = "C1"
                values.Value3 = "AVE"
                values.Save()
            End If
            If Not PI.MD.Exists(type) Then
                Dim md As PI.MD = PI.MD.NewMD(type)
                md.Descriptn = "Nhập kho " & type
                ' The on-screen movement report test expects a type set up like this to show
                ' UPDTE_PHYS "Y".
                md.Rit = "R"
                md.PhBalance = True
                md.Cost1Ctrl = "Y"
                md.GlInterface = glInterface
                md.Save()
            End If
            If Not PB.LO.Exists(Store) Then
                Dim lo As PB.LO = PB.LO.NewLO(Store)
                lo.Descriptn = "Kho chính"
                lo.Save()
            End If
            If Not PB.IRInfoList.ContainsCode(item, Nothing) Then
                Dim ir As PB.IR = PB.IR.NewIR(item)
                ir.Descriptn = "Sách " & item
                ir.Save()
            End If
            Dim movement As PI.M = PI.M.NewM(type)
            movement.Period = "001/2024"
            movement.MvmntDate = New SmartDate(New Date(2024, 1, 15)).Text
            ' The reference is the type followed by the item. For example, "NK" and "IT1" give
            ' "NKIT1", the key the movement report reads.
            movement.MvmntRef = type & item
            movement.Location = Store
            ' Two lines of 4 and 6 at cost 5 give quantity 10 and value 4×5 + 6×5 = 50.
            For Each quantity In {4D, 6D}
                movement.AddSelectedItems({item})
                Dim line As PI.MLine = movement.Mlines(movement.Mlines.Count - 1)
                ' Written in invariant form, so no locale separator enters the quantity text.
                line.Quantity = quantity.ToString(Globalization.CultureInfo.InvariantCulture)
                line.Cost1 = 5D
            Next
            Return movement.Post()
        End Function

        <Fact>
        Public Sub TheJournalReportListsAPostedJournalsLinesWithTheirAccounts()
            Dim number As Integer = PostJournal(250D)

            Dim data As DataTable = DataSetFactory.GetJQDataset(number)(0)

            ' Sorting makes the check independent of line order, and each line's account supplies
            ' the name.
            Assert.Equal({"Phải thu", "Tiền mặt"}, data.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ACCNT_NAME")).Trim).OrderBy(Function(n) n))
            Assert.All(data.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(number, CInt(r("JRNAL_NO"))))
            Assert.True(data.Columns.Contains("REPORT_RATE"))
        End Sub

        <Fact>
        Public Sub TheReportOfAJournalOnScreenTakesEachLinesAllocationPeriod()
            ' The unsaved journal goes straight to the report, so each line's AllocPeriod
            ' "002/2024" must come back as 2024002, year then period.
            Dim journal As LA.J = NewJournal(60D)
            For Each line As LA.JLine In journal.Lines
                line.AllocPeriod = "002/2024"
            Next

            Dim data As DataTable = DataSetFactory.GetJQDataset(journal)(0)

            Assert.Equal(2, data.Rows.Count)
            Assert.All(data.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(2024002, CInt(r("ALLOC_PERIOD"))))
        End Sub

        <Fact>
        Public Sub TheMovementReportListsAReceiptsLinesWithTheirItemAndType()
            PostReceipt("NK", "IT1", String.Empty)

            ' Read by the reference built in PostReceipt. The two lines carry the item and type
            ' descriptions and total 4 + 6 = 10.
            Dim data As DataTable = DataSetFactory.GetMQDataset("NKIT1")(0)

            Assert.Equal(2, data.Rows.Count)
            Assert.All(data.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("Sách IT1", CStr(r("IR_DESCRIPTN")).Trim))
            Assert.All(data.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("Nhập kho NK", CStr(r("MVMNT_TYPE_DESC")).Trim))
            Assert.Equal(10D, data.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("QUANTITY"))))
        End Sub

        <Fact>
        Public Sub TheReportOfAMovementOnScreenTakesTheOrderFlagOfItsType()
            PostReceipt("NK", "IT3", String.Empty)
            ' Built after PostReceipt ensures type NK and item IT3, and never posted. Its single
            ' line of 3 must take type NK's flags.
            Dim movement As PI.M = PI.M.NewM("NK")
            movement.Period = "001/2024"
            movement.MvmntDate = New SmartDate(New Date(2024, 1, 16)).Text
            movement.MvmntRef = "NKOR"
            movement.Location = Store
            movement.AddSelectedItems({"IT3"})
            movement.Mlines(0).Quantity = "3"

            Dim row As DataRow = Assert.Single(DataSetFactory.GetMQDataset(movement)(0).Rows.Cast(Of DataRow))

            Assert.Equal("Y", CStr(row("UPDTE_PHYS")).Trim)
            Assert.Equal(String.Empty, CStr(row("UPDTE_ORDR")).Trim)
        End Sub

        <Fact>
        Public Sub AQueryMadeFromTheDictionarySumsTheLedgerByAccountAndRunsAgainOnceSaved()
            Dim number As Integer = PostJournal(40D)
            Assert.True(TableInfoList.ContainsCode("LA"))
            Dim fields As List(Of Field) = SelectionList.GetSelectionList("LA")
            ' The query code carries the journal number, so each run saves a new query.
            Dim query As QD = QD.NewQD("QDU" & number)
            query.Descriptn = "Sổ theo tài khoản"
            query.AnalQ0 = "LA"
            ' Field codes are paths. For example, "LA\CA\ACCNT_NAME" reaches the account name from
            ' the ledger table through its account.
            query.AddSelectedField(fields.Single(Function(f) f.Code = "LA\CA\ACCNT_NAME"))
            query.AddSelectedField(fields.Single(Function(f) f.Code = "LA\AMOUNT"))
            ' A cloned JRNAL_NO filter set to this journal's number keeps other runs' lines out.
            Dim journal As Field = fields.Single(Function(f) f.Code = "LA\JRNAL_NO").CloneFilter()
            journal.FilterFrom = number.ToString
            query.AddFilter(journal)
            query.Save()

            ' The saved query is loaded again before Extract. ToDictionary throws on a repeated
            ' name, so each account must come back as one row. Abs drops the sign, whichever side
            ' it is on.
            Dim sums = QD.GetQD("QDU" & number).Extract().Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("ACCNT_NAME")).Trim, Function(r) Math.Abs(CDec(r("AMOUNT"))))
            Assert.Equal(New Dictionary(Of String, Decimal) From {{"Tiền mặt", 40D}, {"Phải thu", 40D}}, sums)

            ' A table that the dictionary does not hold is refused.
            query = QD.NewQD("QDX" & number)
            query.Descriptn = "?"
            query.AnalQ0 = "XX"
            ' "XX" is not in the dictionary, so the query must be invalid.
            Assert.False(query.IsValid)
        End Sub

        <Fact>
        Public Sub TheStudentFlowReportCountsAClassesStudentsBeforeInOutAndAtTheEnd()
            ' A principal with no roles is set as the Csla user for the saves below.
            Csla.ApplicationContext.User = New System.Security.Principal.GenericPrincipal(New System.Security.Principal.GenericIdentity("VELVATIX"), New String() {})
            If Not CL.Exists("1A") Then
                Dim grade As CL = CL.NewCL("1A")
                grade.Descriptn = "Lớp 1A"
                grade.SchoolID = "00"
                grade.MasterClass = "K1"
                grade.Save()
            End If
            For Each code In {"S101", "S102"}
                If ST.Exists(code) Then Continue For
                Dim student As ST = ST.NewST(code)
                student.StudentName = "Nguyễn"
                student.StudentFirstName = code
                student.CurrentClassId = "1A"
                student.Save()
            Next
            ' Each move is a student, type, date and quantity split at ":". For example,
            ' "S101:O:20/09/2024:-1" takes S101 out on 20 September.
            For Each move In {"S101:I:20/08/2024:1", "S102:I:10/09/2024:1", "S101:O:20/09/2024:-1"}
                Dim sm As SM = SM.NewSM()
                sm.Stcode = move.Split(":"c)(0)
                sm.MvmntType = move.Split(":"c)(1)
                sm.SchoolYear = "2024"
                sm.RegDate = move.Split(":"c)(2)
                sm.StartDate = move.Split(":"c)(2)
                sm.Qty = CInt(move.Split(":"c)(3))
                sm.Descriptn = "Lưu chuyển"
                sm.Save()
            Next

            ' For the window from 1 to 30 September 2024: S101 is present before (1), S102 comes
            ' in (1) and S101 goes out (1), leaving 1 + 1 − 1 = 1 at the end.
            Dim byRegistration As DataTable = SMList.BaoCaoLuuChuyenHocSinh_Dataset("01/09/2024", "30/09/2024", "2024").Single(Function(t) t.TableName = "NDK_TH")

            Dim row As DataRow = Assert.Single(byRegistration.Rows.Cast(Of DataRow))
            Assert.Equal("K1", CStr(row("MasterClass")).Trim)
            Assert.Equal({1D, 1D, 1D, 1D}, {"ST_LP", "ST_IN", "ST_OUT", "ST_BP"}.Select(Function(c) CDec(row(c))))
        End Sub

        <Fact>
        Public Sub TheInventoryInterfaceReadsABatchByItsKeyAndMapsItsFields()
            ' Interface "LIM" is defined once, with one line mapping account "='111'", an amount
            ' and a description from paths starting at "_ME".
            If Not LA.LI.Exists("LIM") Then
                Dim li As LA.LI = LA.LI.NewLI("LIM")
                li.LookUp = "_ME"
                li.Save()
                Dim line As LA.LILine = LA.LILine.NewLILine("LIM", "1")
                line.AccntCode = "='111'"
                line.Amount = "_ME\LAT_VALUE"
                line.Descriptn = "_ME\IR\DESCRIPTN"
                line.Save()
            End If
            ' Receipt type "NKL" is tied to interface "LIM".
            Dim batch As String = PostReceipt("NKL", "IT2", "LIM")

            ' The key of the batch as the interface screen lists it.
            Dim key As String = PI.MInfoList.GetInterfaceableMovements().Cast(Of PI.MInfo).Single(Function(i) CInt(i.BatchNo) = CInt(batch)).Code

            ' The key was matched by batch number compared as integers, so padding in either text
            ' does not matter.
            Dim journal As LA.JI = LA.LI.IC2LA({key})

            ' One journal line per receipt line, each with the item's description, with absolute
            ' amounts totalling 4×5 + 6×5 = 50.
            Assert.Equal(2, journal.Count)
            Assert.All(journal, Sub(l As LA.JILine) Assert.Equal("Sách IT2", l.Descriptn))
            Assert.Equal(50D, journal.Sum(Function(l As LA.JILine) Math.Abs(l.SAmount())))
        End Sub
    End Class

End Namespace
