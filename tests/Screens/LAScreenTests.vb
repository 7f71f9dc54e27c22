' The ledger screens JS, JD, JP, NC, LIL, JQ, PCJQ and CJLS, opened by their codes in a host as the
' main window opens them, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO

Namespace Screens

    ''' <summary>The main window as a host: it opens a screen by its code and keeps what the screen sends.</summary>
    Public Class ScreenHost
        Inherits Form
        Implements IPartHost

        ''' <summary>
        ''' Command arguments that screens sent through LaunchCmd, in order; a test opens the
        ''' follow-up screen with the last one.
        ''' </summary>
        Public ReadOnly Launched As New List(Of velvatixCmdArgs)
        ''' <summary>
        ''' Texts the screens displayed, which the tests match against resource strings.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' Exceptions the screens reported; most tests assert that this list stays empty.
        ''' </summary>
        Public ReadOnly Errors As New List(Of Exception)
        Public ReadOnly Closed As New List(Of UIPart)
        ''' <summary>
        ''' Every part ever opened, kept so that Dispose can release them all, including those Open
        ''' already took off the form.
        ''' </summary>
        Private ReadOnly _parts As New List(Of UIPart)

        ''' <summary>
        ''' The part is built by the factory from its code and wired to this host, so its messages,
        ''' errors and launches land in the lists above. It then replaces whichever screen was shown
        ''' before.
        ''' </summary>
        Public Function Open(ByVal code As String, ByVal args As velvatixCmdArgs) As UIPart
            Dim part As UIPart = CYTERIA.UI.UIPartFactory.GetPart(code, args)
            _parts.Add(part)
            part.WireUpTo(Me)
            part.Dock = DockStyle.Fill
            ' A fixed size is set before Show so that the docked screen lays out at a usable size.
            Size = New Size(1000, 700)
            ' The screen opened before goes as the main window's closed pages go, not left to the finalizer.
            For Each before As Control In Controls.Cast(Of Control)().ToList()
                before.Dispose()
            Next
            Controls.Add(part)
            Show()
            ' Pending window messages are pumped so that the screen's load and first paint run
            ' before the test drives it.
            Application.DoEvents()
            Return part
        End Function

        Public Sub LaunchCmd(ByVal cmdShortCut As String, ByVal cmdArgs As velvatixCmdArgs) Implements IPartHost.LaunchCmd
            ' When a screen launches a command with no arguments, arguments made from the shortcut
            ' alone are recorded, so Launched.Last() can always be passed to Open.
            Launched.Add(If(cmdArgs, New velvatixCmdArgs(cmdShortCut)))
        End Sub

        Public Sub DisplayMsg(ByVal msg As String) Implements IPartHost.DisplayMsg
            Messages.Add(msg)
        End Sub

        Public Sub DisplayException(ByVal ex As Exception) Implements IPartHost.DisplayException
            Errors.Add(ex)
        End Sub

        Public Sub PartClose(ByVal part As UIPart) Implements IPartHost.PartClose
            Closed.Add(part)
        End Sub

        ''' <summary>
        ''' Context menus have no part in these tests and are ignored.
        ''' </summary>
        Public Sub PartContextMenu() Implements IPartHost.PartContextMenu
        End Sub

        ''' <summary>Every screen opened goes with the host, as one left to Mono's finalizer ends the run.</summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _parts.ForEach(Sub(p) p.Dispose())
            MyBase.Dispose(disposing)
        End Sub
    End Class

    <Collection("SqlServer")>
    Public Class LAScreenTests
        Implements IDisposable

        ''' <summary>
        ''' The entity every test here works in; the constructor installs its tables.
        ''' </summary>
        Private Const Entity As String = "ABC"

        ''' <summary>
        ''' The repository is registered first so that every later call reaches the fixture's
        ''' database. Then the shared objects are verified, a fresh superuser login is made and
        ''' asserted, and the entity, ledger A, the entity's tables and its global parameters are
        ''' set up.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("LDG") = "A"
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            CD.SetGlobalParameters(Entity)
            ' A blank GP with school id 00 goes into the context under SCHOOL for the screens that
            ' read it.
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Logging out here means no principal is left behind for whatever runs next.
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>What the user types into a box of the screen, written to the object as leaving the box writes it.</summary>
        Private Shared Sub Type(ByVal part As UIPart, ByVal box As String, ByVal text As String)
            ' The box is found by the field name plus the TextBox suffix.
            Dim tb As TextBox = CType(CYTERIAUI.Screens.Member(part, box & "TextBox"), TextBox)
            tb.Text = text
            ' Setting Text alone only changes the screen. Writing the first binding pushes the
            ' value into the bound object at once, as leaving the box would. Unbound or read-only
            ' boxes keep the text on screen only.
            If tb.DataBindings.Count > 0 AndAlso Not tb.ReadOnly Then tb.DataBindings(0).WriteValue()
        End Sub

        ''' <summary>A command of the action bar with the keys typed and confirmed (F7), as an editor takes them.</summary>
        Private Shared Sub Run(ByVal part As UIPart, ByVal cmd As String, ByVal typed As String)
            ' The command is routed first, so the keys go into the editor that this command
            ' prepares.
            CYTERIAUI.Screens.Route(part, cmd)
            ' Pairs are split at ';' and each pair at '=', keeping only the text up to any second
            ' '='. Key values here can therefore hold neither sign; values such as ='111' go in
            ' through Type instead.
            For Each key As String In typed.Split(";"c)
                Type(part, key.Split("="c)(0), key.Split("="c)(1))
            Next
            ' F7 confirms the keys; the tests press it again later to save the record.
            part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
        End Sub

        ''' <summary>The records the editors hang on: the analysis dimension of NC and the interface of LIL.</summary>
        Private Shared Sub Prerequisites()
            ' Each record is created only when absent, so repeated runs and other tests reuse the
            ' same records.
            If Not CYTERIA.BO.LA.ND.Exists("T0", "") Then
                Dim nd As CYTERIA.BO.LA.ND = CYTERIA.BO.LA.ND.NewND("T0", "")
                nd.Description = "Cơ sở"
                nd.ShortDesc = "CS"
                nd.Save()
            End If
            ' The cached lists are cleared even when nothing was created, so the editors look the
            ' records up afresh.
            CYTERIA.BO.LA.NDInfoList.InvalidateCache()
            If Not CYTERIA.BO.LA.LI.Exists("LI1") Then
                Dim li As CYTERIA.BO.LA.LI = CYTERIA.BO.LA.LI.NewLI("LI1")
                li.LookUp = "CJH"
                li.Save()
            End If
            CYTERIA.BO.LA.LIInfoList.InvalidateCache()
        End Sub

        ''' <summary>
        ''' Each row gives a screen code, its key boxes, one more box and its value. NC needs
        ''' category T0 and LIL needs interface LI1, both made by Prerequisites. LIL's formula value
        ''' goes in whole through Type.
        ''' </summary>
        <Theory>
        <InlineData("NC", "Category=T0;Code=S01", "Name", "Cơ sở 1")>
        <InlineData("JS", "JournalType=JS1", "JournalName", "Thu học phí")>
        <InlineData("JD", "JournalType=JD1", "JournalName", "Phiếu chi")>
        <InlineData("JP", "JrnalType=JD1;LineNo=1", "Descriptn", "Chi lương")>
        <InlineData("LIL", "LiCode=LI1;LineNo=1", "AccntCode", "='111'")>
        <InlineData("ND", "Category=T1", "ShortDesc", "KL")>
        <InlineData("NA", "AddCode=KH001", "Address1", "12 Lê Lợi")>
        <InlineData("LI", "LiCode=LI2", "LookUp", "CJH")>
        Public Sub AnEditorCreatesARecordUnderTheKeysTypedAndExaminesItAgain(ByVal code As String, ByVal typed As String, ByVal field As String, ByVal value As String)
            Prerequisites()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open(code, Nothing)
                ' The record is created under the keys, the extra box is typed and F7 saves it.
                ' The screen must then be back in Ready with no error.
                Run(part, "Create", typed)
                Type(part, field, value)
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Empty(host.Errors)
                Assert.Equal(PartStages.Ready, CYTERIAUI.Screens.Stage(part))
            End Using
            ' A second host opens a fresh screen, so the value examined comes from what was saved,
            ' not from the first screen's object.
            Using host As New ScreenHost
                Dim part As UIPart = host.Open(code, Nothing)
                Run(part, "Examine", typed)
                Assert.Equal(value, CType(CYTERIAUI.Screens.Member(part, field & "TextBox"), TextBox).Text)
            End Using
        End Sub

        <Fact>
        Public Sub AnAccountIsMadeWithItsTypeAndBalanceAndExaminedAgain()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("CA", Nothing)
                ' Account 112 is created, then its name, type B and balance O are typed one by one
                ' before the saving F7.
                Run(part, "Create", "AccntCode=112")
                For Each box As String In {"AccntName=Tiền gửi", "AccntType=B", "BalnceOpn=O"}
                    Type(part, box.Split("="c)(0), box.Split("="c)(1))
                Next
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Empty(host.Errors)
            End Using
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("CA", Nothing)
                Run(part, "Examine", "AccntCode=112")
                Assert.Equal("Tiền gửi", CType(CYTERIAUI.Screens.Member(part, "AccntNameTextBox"), TextBox).Text)
                Assert.Equal("B", CType(CYTERIAUI.Screens.Member(part, "AccntTypeTextBox"), TextBox).Text)
            End Using
        End Sub

        <Fact>
        Public Sub TheAnalysisCodeAndTheInterfaceLineOpenOnTheIdsTheirCallersSend()
            Prerequisites()
            ' An analysis code and an interface line are made through the objects, each only if it
            ' is absent.
            If Not CYTERIA.BO.LA.NC.Exists("T0", "S02") Then
                Dim nc As CYTERIA.BO.LA.NC = CYTERIA.BO.LA.NC.NewNC("T0", "S02")
                nc.Name = "Cơ sở 2"
                nc.Save()
            End If
            If Not CYTERIA.BO.LA.LILine.KeyDuplicated("LI1", "2") Then
                Dim line As CYTERIA.BO.LA.LILine = CYTERIA.BO.LA.LILine.NewLILine("LI1", "2")
                line.Descriptn = "='Thu'"
                line.Save()
            End If
            Using host As New ScreenHost
                ' The id in the arguments is the record's keys joined by ':' (category T0, code
                ' S02). The screen opens straight on that record with no Examine.
                Dim part As UIPart = host.Open("NC", New velvatixCmdArgs("NC", "T0:S02"))
                Assert.Equal("Cơ sở 2", CType(CYTERIAUI.Screens.Member(part, "NameTextBox"), TextBox).Text)
                ' Opening LIL disposes the NC screen, so part is reassigned before it is used
                ' again.
                part = host.Open("LIL", New velvatixCmdArgs("LIL", "LI1:2"))
                Assert.Equal("='Thu'", CType(CYTERIAUI.Screens.Member(part, "DescriptnTextBox"), TextBox).Text)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        ''' <summary>A journal of two lines posted as JE posts it: a petty cash journal type's goes to ledger C.</summary>
        Private Shared Function PostJournal(ByVal type As String, ByVal amount As Decimal) As Integer
            ' The ledger definition, accounts and journal type are made first, since the lines
            ' post into them.
            Books(type)
            Dim journal As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.NewJ(type)
            ' Two lines of the same amount keep the journal balanced. With amount 70, account 111
            ' gets Debit 70 and account 131 gets Credit 70.
            For Each side In {"111:D", "131:C"}
                Dim line As CYTERIA.BO.LA.JLine = journal.Lines.AddNew()
                line.AccntCode = side.Split(":"c)(0)
                line.Period = SmartPeriod.CurrentPeriod().Text
                line.TransDate = New SmartDate(Today).Text
                line.Treference = "PT0001"
                line.Descriptn = "Thu học phí"
                line.D_C = side.Split(":"c)(1)
                If side.EndsWith("D") Then line.Debit = amount Else line.Credit = amount
            Next
            ' Post returns the number of the journal it wrote, which the tests use to open the
            ' query screens.
            Return journal.Post()
        End Function

        ''' <summary>The accounts 111 and 131, the journal type and the ledger's open periods that a journal posts into.</summary>
        Private Shared Sub Books(ByVal type As String)
            ' The current period, which the program reads from the ledger definition at its start.
            Csla.ApplicationContext.GlobalContext("CP") = String.Format("{0:yyyy}0{0:MM}", Today)
            ' CP above is the year, a 0 and the two-digit month, so month 05 of 2015 gives
            ' 2015005. The ledger definition is made only once, with 12 periods and its current
            ' period taken from SmartPeriod.
            If Not CYTERIA.BO.LA.LD.Exists() Then
                Dim definition As CYTERIA.BO.LA.LD = CYTERIA.BO.LA.LD.NewLD()
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = SmartPeriod.CurrentPeriod().Text
                definition.Save()
            End If
            ' Both accounts are given type B and balance O. Existing codes are skipped, so calls
            ' from several tests do not collide.
            For Each code As String In {"111", "131"}
                If CYTERIA.BO.LA.CA.KeyDuplicated(code) Then Continue For
                Dim ca As CYTERIA.BO.LA.CA = CYTERIA.BO.LA.CA.NewCA(code)
                ca.AccntName = code
                ca.AccntType = "B"
                ca.BalnceOpn = "O"
                ca.Save()
            Next
            If Not CYTERIA.BO.LA.JD.Exists(type) Then
                Dim jd As CYTERIA.BO.LA.JD = CYTERIA.BO.LA.JD.NewJD(type)
                jd.JournalName = type
                ' Only type PC is marked as a petty cash journal type; every other type is
                ' ordinary.
                jd.PettyCashJournal = (type = "PC")
                jd.Save()
            End If
        End Sub

        ''' <summary>A line of the journal on the screen: Create, its boxes typed as a user types them, OK.</summary>
        Private Shared Sub EnterLine(ByVal part As UIPart, ByVal account As String, ByVal side As String)
            ' Create prepares a new line. The seven boxes are typed in turn and the line is
            ' accepted with the OK button, not F7.
            CYTERIAUI.Screens.Route(part, "Create")
            ' Both lines carry 300000, so one debit line and one credit line balance the journal.
            For Each box As String In {"Treference=PT0009", "Period=" & SmartPeriod.CurrentPeriod().Text, "TransDate=" & New SmartDate(Today).Text,
                                       "Descriptn=Thu học phí", "AccntCode=" & account, "Amount=300000", "DebitCredit=" & side}
                Type(part, box.Split("="c)(0), box.Split("="c)(1))
            Next
            CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnOK"), Control))
        End Sub

        ''' <summary>The journal that JE starts for the type typed, entered on JED with two balanced lines.</summary>
        Private Shared Function EnterJournal(ByVal host As ScreenHost) As UIPart
            ' JE takes the journal type and, on F7, launches JED through the host, so the
            ' arguments it sent are the last ones in Launched.
            Books("PT")
            Dim entry As UIPart = host.Open("JE", Nothing)
            Type(entry, "JournalType", "PT")
            entry.KeyDownHandler(entry, New KeyEventArgs(Keys.F7))
            ' Opening JED disposes the JE screen, so only the returned part is used afterwards.
            Dim part As UIPart = host.Open("JED", host.Launched.Last())
            EnterLine(part, "111", "D")
            EnterLine(part, "131", "C")
            Return part
        End Function

        <Fact>
        Public Sub AJournalOfTwoLinesEnteredOnTheScreenIsPostedAndTheQueryListsBoth()
            Using host As New ScreenHost
                ' Post on JED writes the journal, and the highest journal number is then taken as
                ' that journal.
                CYTERIAUI.Screens.Route(EnterJournal(host), "Post")
                Assert.Empty(host.Errors)
                Dim part As UIPart = host.Open("JQ", New velvatixCmdArgs("JQ", CYTERIA.BO.LA.JInfoTable.HighestJournal.ToString))
                Dim lines As CYTERIA.BO.LA.LQList = CType(CYTERIAUI.Screens.Member(part, "_List"), CYTERIA.BO.LA.LQList)
                ' The lines come back in entry order: 111 then 131, debit then credit.
                Assert.Equal({"111", "131"}, lines.Select(Function(l As CYTERIA.BO.LA.LQ) l.AccntCode.Trim).ToArray)
                Assert.Equal({"D", "C"}, lines.Select(Function(l As CYTERIA.BO.LA.LQ) l.D_C).ToArray)
            End Using
        End Sub

        <Fact>
        Public Sub AJournalTransferredOutIsImportedFromItsFileAndPosted()
            Books("PT")
            ' This journal is built like the one in PostJournal, but its amount is given as text
            ' in Amount, and it is exported to a file instead of being posted.
            Dim journal As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.NewJ("PT")
            For Each side In {"111:D", "131:C"}
                Dim line As CYTERIA.BO.LA.JLine = journal.Lines.AddNew()
                line.AccntCode = side.Split(":"c)(0)
                line.Period = SmartPeriod.CurrentPeriod().Text
                line.TransDate = New SmartDate(Today).Text
                line.Treference = "PT0010"
                line.D_C = side.Split(":"c)(1)
                line.Amount = "80000"
            Next
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "LAScreenTests.JI.xml")
            journal.Export(file)
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("JI", Nothing)
                ' WhenOpen handles the data source dialog that Import opens: it puts in the file
                ' path and reads the file. The list must then hold both lines.
                CYTERIAUI.SelectorTests.WhenOpen(Of CYTERIA.UI.AskDataSource)(
                    Sub(dlg)
                        CType(dlg.Controls.Find("txtImportFile", True).Single(), TextBox).Text = file
                        CType(dlg.Controls.Find("btnReadFile", True).Single(), Button).PerformClick()
                    End Sub, Sub() CYTERIAUI.Screens.Route(part, "Import"))
                Assert.Equal(2, CType(CYTERIAUI.Screens.Member(part, "_List"), CYTERIA.BO.LA.JI).Count)
                CYTERIAUI.Screens.Route(part, "Post")
                Assert.Empty(host.Errors)
                ' The posted journal is the highest one in ledger A, and both of its lines keep
                ' reference PT0010 from the file.
                Dim posted As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.GetJ(CYTERIA.BO.LA.JInfoTable.HighestJournal, "A"c)
                Assert.Equal({"PT0010", "PT0010"}, posted.Lines.Select(Function(l As CYTERIA.BO.LA.JLine) l.Treference.Trim).ToArray)
            End Using
        End Sub

        ''' <summary>A receipt of two months' fee, posted, whose journal settings name the accounting rule LIC.</summary>
        Private Shared Function PostReceipt() As CJH
            ' The sequence, the journal type pointing at rule LIC, the student and the fee item
            ' are each created only if absent. The caches are cleared afterwards so that the
            ' receipt finds them.
            If Not SQN.Exists("PT") Then
                Dim sequence As SQN = SQN.NewSQN("PT")
                sequence.Description = "Số phiếu thu"
                sequence.Format = "PT{0:00000}"
                sequence.Save()
            End If
            If Not JS.Exists("PT") Then
                Dim type As JS = JS.NewJS("PT")
                type.JournalName = "Phiếu thu học phí"
                type.SequenceCode = "PT"
                type.GlInterface = "LIC"
                type.Save()
            End If
            If Not ST.Exists("HS0201") Then
                Dim pupil As ST = ST.NewST("HS0201")
                pupil.StudentName = "Trần Thị"
                pupil.StudentFirstName = "Mai"
                pupil.Save()
            End If
            If Not PB.IR.Exists("HP01") Then
                Dim fee As PB.IR = PB.IR.NewIR("HP01")
                fee.Descriptn = "Học phí tháng"
                fee.BasePrice1 = 450000D
                fee.Save()
            End If
            JSInfoList.InvalidateCache()
            STInfoList.InvalidateCache()
            SQNInfoList.InvalidateCache()
            PB.IRInfoList.InvalidateCache()
            Dim receipt As CJH = CJH.NewCJH()
            receipt.JrnalType = "PT"
            receipt.Stcode = "HS0201"
            ' The reference is PT plus the first six characters of the receipt object's hash code,
            ' formatted to at least eight digits, so it follows the object instead of staying
            ' fixed.
            receipt.Treference = "PT" & receipt.GetHashCode().ToString("00000000").Substring(0, 6)
            receipt.TransDate = New SmartDate(Today).Text
            Dim line As CJDLine = receipt.Lines.AddNew()
            line.ItemCode = "HP01"
            ' Two units of the item priced 450000: the test on this receipt expects a debit of
            ' 900000, which is 2 × 450000.
            line.Quantity = 2D
            ' Post returns the posted receipt, whose JrnalNo finds it in the interface list.
            Return receipt.Post()
        End Function

        <Fact>
        Public Sub AReceiptIsPostedToTheLedgerByItsAccountingRuleAndLeavesTheInterface()
            Books("PT")
            ' Rule LIC and its two lines are made together, only when the header is absent. Values
            ' starting with '=' are constants and the others are paths into the receipt, such as
            ' CJH\PERIOD. Rule 1 debits 111 and rule 2 credits 131, both taking CJH\CJD\VALUE_04
            ' as the amount.
            If Not CYTERIA.BO.LA.LI.Exists("LIC") Then
                Dim li As CYTERIA.BO.LA.LI = CYTERIA.BO.LA.LI.NewLI("LIC")
                li.LookUp = "CJH"
                li.Save()
                CYTERIA.BO.LA.LIInfoList.InvalidateCache()
                For Each side In {"1:111:D", "2:131:C"}
                    Dim rule As CYTERIA.BO.LA.LILine = CYTERIA.BO.LA.LILine.NewLILine("LIC", side.Split(":"c)(0))
                    rule.JrnalType = "='PT'"
                    rule.Period = "CJH\PERIOD"
                    rule.TransDate = "CJH\TRANS_DATE"
                    rule.Treference = "CJH\TREFERENCE"
                    rule.Descriptn = "='Thu học phí'"
                    rule.AccntCode = "='" & side.Split(":"c)(1) & "'"
                    rule.Amount = "CJH\CJD\VALUE_04"
                    rule.D_C = "='" & side.Split(":"c)(2) & "'"
                    rule.Save()
                Next
            End If
            Dim receipt As CJH = PostReceipt()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("CJ2LA", Nothing)
                ' Refresh loads the receipts waiting for the ledger into _List.
                part.RefreshUIPart()
                Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' The grid's current row is set to the receipt's index in _List so that Post works
                ' on it; FindIndex gives -1 when the receipt is not listed.
                grid.Row = CType(CYTERIAUI.Screens.Member(part, "_List"), CJInfoList).Cast(Of CJInfo).ToList.FindIndex(Function(i) i.JrnalNo = receipt.JrnalNo)
                ' Post opens a selector. WhenOpen clicks its OK as it appears, while the Post
                ' route runs.
                CYTERIAUI.SelectorTests.WhenOpen(Of CYTERIA.UI.ListSelector)(Sub(dlg) CType(dlg.Controls.Find("btnOK", True).Single(), Button).PerformClick(),
                                                                        Sub() CYTERIAUI.Screens.Route(part, "Post"))
                Assert.Empty(host.Errors)
                Dim posted As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.GetJ(CYTERIA.BO.LA.JInfoTable.HighestJournal, "A"c)
                Assert.Equal({"111", "131"}, posted.Lines.Select(Function(l As CYTERIA.BO.LA.JLine) l.AccntCode.Trim).ToArray)
                Assert.Equal(900000D, posted.Lines(0).Debit)
                ' Once posted, the receipt no longer appears in the interface list.
                Assert.DoesNotContain(CType(CYTERIAUI.Screens.Member(part, "_List"), CJInfoList).Cast(Of CJInfo), Function(i) i.JrnalNo = receipt.JrnalNo)
            End Using
        End Sub

        <Fact>
        Public Sub AStockReceiptIsPostedToTheLedgerByItsAccountingRuleAndLeavesTheInterface()
            Books("PT")
            If Not CYTERIA.BO.LA.LI.Exists("LIS") Then
                Dim li As CYTERIA.BO.LA.LI = CYTERIA.BO.LA.LI.NewLI("LIS")
                ' Rule LIS reads stock movements (_ME) instead of receipts, and none of its lines
                ' sets a description.
                li.LookUp = "_ME"
                li.Save()
                CYTERIA.BO.LA.LIInfoList.InvalidateCache()
                For Each side In {"1:111:D", "2:131:C"}
                    Dim rule As CYTERIA.BO.LA.LILine = CYTERIA.BO.LA.LILine.NewLILine("LIS", side.Split(":"c)(0))
                    rule.JrnalType = "='PT'"
                    rule.Period = "_ME\PERIOD"
                    rule.TransDate = "_ME\MVMNT_DATE"
                    rule.Treference = "_ME\MVMNT_REF"
                    rule.AccntCode = "='" & side.Split(":"c)(1) & "'"
                    rule.Amount = "_ME\LAT_VALUE"
                    rule.D_C = "='" & side.Split(":"c)(2) & "'"
                    rule.Save()
                Next
            End If
            ' The stock receipt is made by the query designer tests' helper, which returns the
            ' batch number as text.
            Dim batch As String = QueryDesigner.QDDictionaryTests.PostReceipt("NKS", "IT9", "LIS")
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("IC2LA", Nothing)
                part.RefreshUIPart()
                Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' Batch numbers are compared as integers, so texts that differ only in leading
                ' zeros or spaces still match.
                grid.Row = CType(CYTERIAUI.Screens.Member(part, "_List"), PI.MInfoList).Cast(Of PI.MInfo).ToList.FindIndex(Function(i) CInt(i.BatchNo) = CInt(batch))
                CYTERIAUI.SelectorTests.WhenOpen(Of CYTERIA.UI.ListSelector)(Sub(dlg) CType(dlg.Controls.Find("btnOK", True).Single(), Button).PerformClick(),
                                                                        Sub() CYTERIAUI.Screens.Route(part, "Post"))
                Assert.Empty(host.Errors)
                Dim posted As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.GetJ(CYTERIA.BO.LA.JInfoTable.HighestJournal, "A"c)
                ' The debits on account 111, summed over all of its lines, must come to 50.
                Assert.Equal(50D, posted.Lines.Where(Function(l As CYTERIA.BO.LA.JLine) l.AccntCode.Trim = "111").Sum(Function(l As CYTERIA.BO.LA.JLine) l.Debit))
                Assert.DoesNotContain(CType(CYTERIAUI.Screens.Member(part, "_List"), PI.MInfoList).Cast(Of PI.MInfo), Function(i) CInt(i.BatchNo) = CInt(batch))
            End Using
        End Sub

        <Fact>
        Public Sub AHeldJournalIsListedOpenedAgainWithItsLinesAndPosted()
            Using host As New ScreenHost
                ' Hold keeps the journal entered on JED without posting it. JH lists held
                ' journals, and its Amend launches JEHOLD with that journal's arguments.
                CYTERIAUI.Screens.Route(EnterJournal(host), "Hold")
                Dim list As UIPart = host.Open("JH", Nothing)
                list.RefreshUIPart()
                CYTERIAUI.Screens.Route(list, "Amend")
                Dim part As UIPart = host.Open("JEHOLD", host.Launched.Last())
                ' The reopened journal holds both of the lines entered.
                Assert.Equal(2, CType(CYTERIAUI.Screens.Member(part, "_journal"), CYTERIA.BO.LA.J).Lines.Count)
                CYTERIAUI.Screens.Route(part, "Post")
                Assert.Empty(host.Errors)
                list = host.Open("JH", Nothing)
                list.RefreshUIPart()
                ' After posting, no held journal is listed, and the newest posted journal in
                ' ledger A has two lines.
                Assert.Empty(CType(CYTERIAUI.Screens.Member(list, "_List"), CYTERIA.BO.LA.JInfoList))
                Assert.Equal(2, CYTERIA.BO.LA.J.GetJ(CYTERIA.BO.LA.JInfoTable.HighestJournal, "A"c).Lines.Count)
            End Using
        End Sub

        <Fact>
        Public Sub TheJournalQueryListsTheLinesOfTheJournalDrilledToAndStepsToTheNext()
            ' Two journals are posted one after the other, and Next on the query must step from
            ' the first to the second.
            Dim first As Integer = PostJournal("PT", 250D)
            Dim second As Integer = PostJournal("PT", 100D)
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("JQ", New velvatixCmdArgs("JQ", first.ToString))
                Dim lines As CYTERIA.BO.LA.LQList = CType(CYTERIAUI.Screens.Member(part, "_List"), CYTERIA.BO.LA.LQList)
                Assert.Equal(2, lines.Count)
                Assert.True(lines.All(Function(l As CYTERIA.BO.LA.LQ) l.JrnalNo = first))
                ' The grid shows one row for each of the journal's two lines.
                Assert.Equal(2, CType(CYTERIAUI.Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX).GetRows().Length)
                Assert.Empty(host.Errors)

                ' Next reloads _List, so the list is read again from the screen.
                CYTERIAUI.Screens.Route(part, "Next")
                lines = CType(CYTERIAUI.Screens.Member(part, "_List"), CYTERIA.BO.LA.LQList)
                Assert.True(lines.All(Function(l As CYTERIA.BO.LA.LQ) l.JrnalNo = second))
            End Using
        End Sub

        <Fact>
        Public Sub ThePettyCashJournalQueryListsTheJournalPostedToLedgerC()
            ' Ledger C's tables come with the entity's install, as A's and H's do.
            Dim number As Integer = PostJournal("PC", 40D)
            ' Type PC is a petty cash type, so its journal is read through PCJQ, and both of its
            ' lines carry type PC.
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("PCJQ", New velvatixCmdArgs("PCJQ", number.ToString))
                Dim lines As CYTERIA.BO.LA.LQList = CType(CYTERIAUI.Screens.Member(part, "_List"), CYTERIA.BO.LA.LQList)
                Assert.Equal(2, lines.Count)
                Assert.True(lines.All(Function(l As CYTERIA.BO.LA.LQ) l.JrnalNo = number AndAlso l.JrnalType = "PC"))
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub TheCashJournalSelectionOpensTheListingOnItsJournals()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("CJLS", Nothing)
                ' Extract launches exactly one command; Assert.Single returns it, and the listing
                ' screen CQ is opened with it.
                CYTERIAUI.Screens.Route(part, "Extract")
                Assert.Empty(host.Errors)
                Dim listing As UIPart = host.Open("CQ", Assert.Single(host.Launched))
                ' The listing's binding source is fed a DataTable.
                Assert.IsType(Of DataTable)(CType(CYTERIAUI.Screens.Member(listing, "BindingSource1"), BindingSource).DataSource)
                Assert.Empty(host.Errors)
            End Using
        End Sub
    End Class

End Namespace
