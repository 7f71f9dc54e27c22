' The school's cash journals as a user works them: a receipt started (CE), entered and posted or
' held (CED), found among the held ones (CH), listed (CJLS, CQ), printed (DGUI) and reversed (CER);
' a student's debts listed (SRQS, SRQ) and received; the service revenue messages to approve
' (SRAPPR); a payment slip (PDX). Each screen is opened by its code in a host as the main window
' opens it, against the SQL Server stand-in.
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO
Imports CYTERIA.Tests.Screens

Namespace Jobs.Cash

    ''' <summary>
    ''' Joining the SqlServer collection makes sure these screen tests never run at the same time as
    ''' the other database tests.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class CashJournalTests
        Implements IDisposable

        ''' <summary>
        ''' Entity CSH keeps the cash data apart from the ABC and REV data of the other database
        ''' classes.
        ''' </summary>
        Private Const Entity As String = "CSH"
        ''' <summary>
        ''' The student every receipt is made for; the constructor creates this student in school 00
        ''' when the record is missing.
        ''' </summary>
        Private Const Student As String = "C0101"
        ''' <summary>
        ''' Field initialisers run before the constructor body, so this holds the CP value from
        ''' before the constructor overwrites it, and Dispose puts that value back.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        ''' <summary>
        ''' Runs before each test: it connects, repairs the objects, logs in afresh, and sets entity
        ''' CSH and period 9 of a twelve-period 2024; then it seeds the sequence, journal type,
        ''' student and fee only when they are absent.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            DBO.VeryfyingAndRepair_All_DBOs()
            ' Logging out first makes the login start with no user, even if an earlier test left
            ' one logged in; Assert.True stops the test at once if the login fails.
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            Csla.ApplicationContext.GlobalContext("CP") = "2024009"
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' A blank general-parameters record, not the stored one, with 00 as the user's own
            ' school; receipts are later fetched with school 00.
            Dim school As GP = CType(GP.BlankGP(), GP)
            school.MySchoolID = "00"
            Csla.ApplicationContext.GlobalContext("SCHOOL") = school
            If Not SQN.Exists("PT") Then
                Dim sequence As SQN = SQN.NewSQN("PT")
                sequence.Description = "Số phiếu thu"
                ' Numbers are formatted as PT followed by five zero-padded digits, so 12 would
                ' show as PT00012.
                sequence.Format = "PT{0:00000}"
                sequence.Save()
            End If
            If Not JS.Exists("PT") Then
                Dim type As JS = JS.NewJS("PT")
                type.JournalName = "Phiếu thu học phí"
                ' Journal type PT takes its numbers from the PT sequence made just above.
                type.SequenceCode = "PT"
                type.Save()
            End If
            If Not ST.Exists(Student) Then
                Dim pupil As ST = ST.NewST(Student)
                pupil.StudentName = "Lê Văn"
                pupil.StudentFirstName = "Cường"
                pupil.CurrentSchoolId = "00"
                pupil.Save()
            End If
            If Not PB.IR.Exists("HP01") Then
                Dim fee As PB.IR = PB.IR.NewIR("HP01")
                fee.Descriptn = "Học phí tháng"
                ' The fee's first base price is 450000, so a line with quantity 2 comes to 900000,
                ' as the first test checks.
                fee.BasePrice1 = 450000D
                fee.Save()
            End If
            ' These info lists are cached, so clearing them lets the screens see rows seeded by
            ' this constructor or an earlier one.
            JSInfoList.InvalidateCache()
            STInfoList.InvalidateCache()
            SQNInfoList.InvalidateCache()
            PB.IRInfoList.InvalidateCache()
        End Sub

        ''' <summary>
        ''' Puts back the captured CP value and logs out, so later tests do not inherit this class's
        ''' period or user.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>CE: the journal type typed and the student chosen, the start button sends the new receipt to CED.</summary>
        Private Shared Function Start(ByVal host As ScreenHost) As velvatixCmdArgs
            ' Setting Text raises no Validated event without a focus change, so the value is
            ' written through the binding, and then the private handler is called by reflection as
            ' leaving the box would call it.
            Dim part As UIPart = host.Open("CE", Nothing)
            Dim type As TextBox = CType(CYTERIAUI.Screens.Member(part, "JrnalTypeTextBox"), TextBox)
            type.Text = "PT"
            type.DataBindings(0).WriteValue()
            part.GetType().GetMethod("JrnalTypeTextBox_Validated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, New Object() {Nothing, Nothing})
            Dim students As BindingSource = CType(CYTERIAUI.Screens.Member(part, "STInfoListBindingSource"), BindingSource)
            ' The position is the student's index in the bound list, so the start button acts on
            ' that student.
            students.Position = students.List.Cast(Of STInfo).ToList.FindIndex(Function(s) s.Stcode = Student)
            CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnStartJournal"), Control))
            Assert.Empty(host.Errors)
            ' CE does not show CED itself; it asks the host to launch it, and the last launch
            ' arguments are what CED has to be opened with.
            Return host.Launched.Last
        End Function

        ''' <summary>CED: one line of the fee typed into the grid's new row, then the command of the action bar.</summary>
        Private Shared Function Enter(ByVal host As ScreenHost, ByVal args As velvatixCmdArgs, ByVal quantity As Decimal, ByVal cmd As String) As CJH
            ' CED is opened with the launch arguments and switched to Amend, so its grid takes
            ' typing.
            Dim part As UIPart = host.Open("CED", args)
            CYTERIAUI.Screens.Route(part, "Amend")
            Dim grid As DataGridView = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), DataGridView)
            ' Each cell goes through select, begin edit, set the editor text, end edit, and then
            ' DoEvents, so handlers queued by the edit run before the next cell is typed.
            For Each cell As String In {"ItemCode=HP01", "Quantity=" & quantity}
                grid.CurrentCell = grid.Rows(0).Cells(cell.Split("="c)(0))
                Assert.True(grid.BeginEdit(True))
                grid.EditingControl.Text = cell.Split("="c)(1)
                Assert.True(grid.EndEdit())
                Application.DoEvents()
            Next
            ' cmd is Post or Hold, and afterwards _CJ is the receipt object the screen worked on.
            CYTERIAUI.Screens.Route(part, cmd)
            Assert.Empty(host.Errors)
            Return CType(CYTERIAUI.Screens.Member(part, "_CJ"), CJH)
        End Function

        ''' <summary>Boxes typed as "Name=value;Name=value", each written to the object as leaving the box writes it.</summary>
        Private Shared Sub TypeIn(ByVal part As UIPart, ByVal typed As String)
            For Each pair As String In typed.Split(";"c)
                ' The name gets TextBox appended to find the box; the value goes through the first
                ' binding only if the box has one and is not read-only, as leaving the box would
                ' do.
                Dim tb As TextBox = CType(CYTERIAUI.Screens.Member(part, pair.Split("="c)(0) & "TextBox"), TextBox)
                tb.Text = pair.Split("="c)(1)
                If tb.DataBindings.Count > 0 AndAlso Not tb.ReadOnly Then tb.DataBindings(0).WriteValue()
            Next
        End Sub

        ''' <summary>The action with every question it asks answered OK, as the user confirms it.</summary>
        Private Shared Sub Confirming(ByVal action As System.Action)
            ' The action's modal loop still pumps messages, so this 200 ms timer ticks while a
            ' dialog is open and sets each modal form's result to OK, which closes it; Using stops
            ' and disposes the timer afterwards.
            Using answer As New Timer With {.Interval = 200}
                AddHandler answer.Tick, Sub()
                                            ' ToList takes a copy first, because closing a dialog
                                            ' changes OpenForms while the loop walks it.
                                            For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
                                                dialog.DialogResult = DialogResult.OK
                                            Next
                                        End Sub
                answer.Start()
                action()
            End Using
        End Sub

        <Fact>
        Public Sub AReceiptStartedForAStudentIsPostedListedPrintedAndReversed()
            Using host As New ScreenHost
                Dim args As velvatixCmdArgs = Start(host)
                ' CE hands the new receipt over to CED.
                Assert.Equal("CED", args.ShortCut)
                Dim receipt As CJH = Enter(host, args, 2D, "Post")
                ' Posting reports one message, and the first run of digits in it is the new
                ' journal number.
                Dim number As Integer = CInt(Text.RegularExpressions.Regex.Match(Assert.Single(host.Messages), "[0-9]+").Value)
                ' The receipt is fetched by its number and school 00, the school set in the
                ' constructor.
                Dim posted As CJH = CJH.GetCJH(number, "00")
                Assert.Equal(Student, posted.Stcode)
                ' Quantity 2 of fee HP01 at 450000 gives 900000 in Value04.
                Assert.Equal(900000D, posted.Lines.Sum(Function(l As CJDLine) l.Value04))

                ' Cleared so the launch from CJLS is the only one left to pick up.
                host.Launched.Clear()
                Dim selection As UIPart = host.Open("CJLS", Nothing)
                ' Extract in the selection screen launches CQ, and CQ opened with those arguments
                ' fills BindingSource1 with a DataTable.
                CYTERIAUI.Screens.Route(selection, "Extract")
                Dim listing As UIPart = host.Open("CQ", Assert.Single(host.Launched))
                Dim rows As DataTable = CType(CType(CYTERIAUI.Screens.Member(listing, "BindingSource1"), BindingSource).DataSource, DataTable)
                ' STCODE is trimmed because it reads back padded.
                Assert.Contains(rows.Rows.Cast(Of DataRow), Function(r) r("STCODE").ToString.Trim = Student)
                Assert.Empty(host.Errors)

                host.Launched.Clear()
                ' DGUI gets PHIEUTHU as the code and the posted receipt as the data; a non-null
                ' _xls member is taken as the sign that the preview was built.
                Dim preview As UIPart = host.Open("DGUI", New velvatixCmdArgs("DGUI", New CYTERIA.UI.RD_ParamsBag With {.RdCode = "PHIEUTHU", .Data = posted}))
                Assert.NotNull(CYTERIAUI.Screens.Member(preview, "_xls"))
                Assert.Empty(host.Errors)

                ' CER's boxes are filled by control name with no binding written, and the start is
                ' clicked inside Confirming so that every question it asks is answered OK.
                Dim reversal As UIPart = host.Open("CER", Nothing)
                For Each box As String In {"txtJrnalType=PT", "txtJrnalNo=" & number, "SchoolIdTextBox=00", "txtTreference=" & posted.Treference}
                    CType(CYTERIAUI.Screens.Member(reversal, box.Split("="c)(0)), TextBox).Text = box.Split("="c)(1)
                Next
                Confirming(Sub() CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(reversal, "btnStartJournal"), Control)))
                Assert.Empty(host.Errors)
                ' The original receipt now has Reversed status, and its reference still exists.
                Assert.Equal("Reversed", CJH.GetCJH(number, "00").Status)
                Assert.True(CJH.ExistsReference(posted.Treference))
            End Using
        End Sub

        <Fact>
        Public Sub AHeldReceiptIsFoundAmongTheHeldOnesAndPostedFromThere()
            Using host As New ScreenHost
                ' The receipt is held, not posted, and quantity 1 makes its held total 450000.
                Enter(host, Start(host), 1D, "Hold")
                host.Launched.Clear()
                Dim held As UIPart = host.Open("CH", Nothing)
                Dim list As CJInfoList = CType(CYTERIAUI.Screens.Member(held, "_List"), CJInfoList)
                ' CH keeps the held receipts in _List, and this student's 450000 receipt must be
                ' among them.
                Assert.Contains(list.Cast(Of CJInfo), Function(j) j.Stcode = Student AndAlso j.Total = 450000D)
                ' Amend on CH launches CED with the held receipt; posting it there must drop it
                ' from the hold list, checked by the number carried in the launch's BO.
                CYTERIAUI.Screens.Route(held, "Amend")
                Dim args As velvatixCmdArgs = Assert.Single(host.Launched)
                Dim editor As UIPart = host.Open("CED", args)
                CYTERIAUI.Screens.Route(editor, "Post")
                Assert.Empty(host.Errors)
                Assert.DoesNotContain(CJInfoList.GetHoldCJInfoList().Cast(Of CJInfo), Function(j) j.JrnalNo = CType(args.BO, CJH).JrnalNo)
            End Using
        End Sub

        <Fact>
        Public Sub ALineRemovedFromAHeldReceiptStaysRemovedWhenItIsHeldAgain()
            Using host As New ScreenHost
                ' The receipt is held through the screens and then changed directly through its
                ' object.
                Dim number As Integer = Enter(host, Start(host), 1D, "Hold").JrnalNo
                Dim held As CJH = CJH.GetHoldCJH(number)
                Dim second As CJDLine = held.Lines.AddNewCJDLine()
                second.ItemCode = "HP01"
                second.Quantity = 1D
                ' Hold saves the added line, and fetching again shows that the store now has two
                ' lines.
                held.Hold()
                held = CJH.GetHoldCJH(number)
                Assert.Equal(2, held.Lines.Count)
                ' Removing index 1 drops the added line, and holding again must delete it from the
                ' store too, so the next fetch finds one line.
                held.Lines.RemoveAt(1)
                held.Hold()
                Assert.Single(CJH.GetHoldCJH(number).Lines)
            End Using
        End Sub

        <Fact>
        Public Sub APrintedReceiptIsMarkedAsPrinted()
            Using host As New ScreenHost
                Enter(host, Start(host), 1D, "Post")
                Dim number As Integer = CInt(Text.RegularExpressions.Regex.Match(Assert.Single(host.Messages), "[0-9]+").Value)
                Dim preview As UIPart = host.Open("DGUI", New velvatixCmdArgs("DGUI", New CYTERIA.UI.RD_ParamsBag With {.RdCode = "PHIEUTHU", .Data = CJH.GetCJH(number, "00")}))
                ' Complete on the preview records the print time on the receipt; only the date is
                ' compared, because the time of day cannot be known in advance.
                CYTERIAUI.Screens.Route(preview, "Complete")
                Assert.Equal(Today, CJH.GetCJH(number, "00").PrintedTime.Date)
            End Using
        End Sub

        ''' <summary>
        ''' CE in a new page of the work space, as the main window adds a screen: its load decorates
        ''' the students' grid while the page is not laid out yet and the grid has no room for a row.
        ''' </summary>
        <Fact>
        Public Sub CEOpensInANewPageOfTheWorkSpaceOnItsFirstStudent()
            ' A second student makes sure the grid has at least two rows, so being on the first
            ' one means something.
            If Not ST.Exists("C0102") Then
                Dim pupil As ST = ST.NewST("C0102")
                pupil.StudentName = "Trần Thị"
                pupil.StudentFirstName = "Bình"
                pupil.CurrentSchoolId = "00"
                pupil.Save()
                STInfoList.InvalidateCache()
            End If
            ' The host is shown at a fixed size with a fill-docked navigator, as the main window
            ' lays out its work space.
            Using host As New ScreenHost, space As New ComponentFactory.Krypton.Navigator.KryptonNavigator With {.Dock = DockStyle.Fill}
                host.Size = New Size(1000, 700)
                host.Controls.Add(space)
                host.Show()
                ' The part is built by the factory and wired to the host directly instead of
                ' through Open, so it sits inside a navigator page before its load runs.
                Dim part As UIPart = CYTERIA.UI.UIPartFactory.GetPart("CE", Nothing)
                part.WireUpTo(host)
                Dim page As New ComponentFactory.Krypton.Navigator.KryptonPage
                page.Controls.Add(part)
                part.Dock = DockStyle.Fill
                ' The load runs as the page is shown; what it throws goes to the message loop's handler.
                Dim failed As Threading.ThreadExceptionEventHandler = Sub(sender, e) host.Errors.Add(e.Exception)
                AddHandler Application.ThreadException, failed
                Try
                    space.Pages.Add(page)
                    space.SelectedPage = page
                    ' DoEvents lets the page show and the load run.
                    Application.DoEvents()
                Finally
                    RemoveHandler Application.ThreadException, failed
                End Try
                Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' At least two rows are loaded, and the current row is row 0, the first student.
                Assert.True(grid.GetDataRows.Length >= 2)
                Assert.Same(grid.GetRow(0).DataRow, grid.GetRow().DataRow)
                Assert.Empty(host.Errors)
            End Using
        End Sub

        <Fact>
        Public Sub AStudentsDebtsListedBySRQSBecomeAReceiptOfThem()
            ' Ledger definition with twelve periods and current period 9 of 2024, matching the CP
            ' the constructor sets.
            If Not CYTERIA.BO.LA.LD.Exists() Then
                Dim definition As CYTERIA.BO.LA.LD = CYTERIA.BO.LA.LD.NewLD()
                definition.MaxPeriod = "12"
                definition.CurrentPeriod = "009/2024"
                definition.Save()
            End If
            ' Accounts 131 and 511, named by their own codes, are created only when missing.
            For Each code As String In {"131", "511"}
                If CYTERIA.BO.LA.CA.KeyDuplicated(code) Then Continue For
                Dim ca As CYTERIA.BO.LA.CA = CYTERIA.BO.LA.CA.NewCA(code)
                ca.AccntName = code
                ca.AccntType = "B"
                ca.BalnceOpn = "O"
                ca.Save()
            Next
            ' Ledger journal type HP is created for the charge posted below.
            If Not CYTERIA.BO.LA.JD.Exists("HP") Then
                Dim jd As CYTERIA.BO.LA.JD = CYTERIA.BO.LA.JD.NewJD("HP")
                jd.JournalName = "Học phí"
                jd.Save()
            End If
            ' A receipt of debts is of the journal type CR.
            If Not JS.Exists("CR") Then
                Dim type As JS = JS.NewJS("CR")
                type.JournalName = "Phiếu thu công nợ"
                type.SequenceCode = "PT"
                type.Save()
                JSInfoList.InvalidateCache()
            End If
            ' Posts a 450000 charge, debit 131 and credit 511, with the student in AnalT6 and the
            ' fee item in AnalT8.
            Dim charge As CYTERIA.BO.LA.J = CYTERIA.BO.LA.J.NewJ("HP")
            For Each side In {"131:D", "511:C"}
                Dim line As CYTERIA.BO.LA.JLine = charge.Lines.AddNew()
                line.AccntCode = side.Split(":"c)(0)
                line.Period = SmartPeriod.CurrentPeriod().Text
                line.TransDate = New SmartDate(Today).Text
                line.Treference = "HP0001"
                line.Descriptn = "Học phí tháng 9"
                ' D_C carries the side letter, D or C, from the same split.
                line.D_C = side.Split(":"c)(1)
                line.AnalT6 = Student
                line.AnalT8 = "HP01"
                If side.EndsWith("D") Then line.Debit = 450000D Else line.Credit = 450000D
            Next
            Dim chargeNo As Integer = charge.Post()
            Using host As New ScreenHost
                ' SRQS's Extract launches SRQ, which is then opened with that single launch's
                ' arguments.
                CYTERIAUI.Screens.Route(host.Open("SRQS", Nothing), "Extract")
                Dim debts As UIPart = host.Open("SRQ", Assert.Single(host.Launched))
                Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(debts, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' Single requires exactly one listed debt row to belong to this charge's journal
                ' number.
                Dim debt As Janus.Windows.GridEX.GridEXRow = grid.GetRows().Single(Function(r) CType(r.DataRow, CYTERIA.BO.LA.LQ).JrnalNo = chargeNo)
                debt.CheckState = Janus.Windows.GridEX.RowCheckState.Checked
                ' Checking a line locks it for this user, as checking them all at once does.
                Assert.Equal("VELVATIX", CType(debt.DataRow, CYTERIA.BO.LA.LQ).isLockedBy)
                ' A manual match of lines that do not net to zero is refused and leaves them as they were.
                CYTERIAUI.Screens.Route(debts, "ManualMatch")
                Assert.False(CType(debt.DataRow, CYTERIA.BO.LA.LQ).IsDirty)
                host.Launched.Clear()
                ' CashJournal launches CJD for the checked debt, and posting there records a
                ' receipt.
                CYTERIAUI.Screens.Route(debts, "CashJournal")
                Dim receipt As velvatixCmdArgs = Assert.Single(host.Launched)
                Assert.Equal("CJD", receipt.ShortCut)
                CYTERIAUI.Screens.Route(host.Open("CJD", receipt), "Post")
                Assert.Empty(host.Errors)
                ' The last message is used, since earlier actions in this test may also have
                ' reported.
                Dim posted As CJH = CJH.GetCJH(CInt(Text.RegularExpressions.Regex.Match(host.Messages.Last, "[0-9]+").Value), "00")
                ' The receipt takes journal type CR and is made for the same student as the debt.
                Assert.Equal({"CR", Student}, {posted.JrnalType, posted.Stcode})
                ' The receipt has one line worth the whole 450000 debt.
                Assert.Equal(450000D, Assert.Single(posted.Lines).Value04)
                ' A match refused while a line holds an unsaved edit leaves the edit in the list.
                Dim edited As CYTERIA.BO.LA.LQ = CType(CYTERIAUI.Screens.Member(debts, "_List"), CYTERIA.BO.LA.LQList).First
                edited.Descriptn = "Sửa"
                CYTERIAUI.Screens.Route(debts, "AutoMatch")
                Assert.Equal("Sửa", CType(CYTERIAUI.Screens.Member(debts, "_List"), CYTERIA.BO.LA.LQList).First.Descriptn)
            End Using
        End Sub

        <Fact>
        Public Sub AServiceRevenueMessageIsListedForApprovalAndCancelled()
            ' A CASHJ message from school 01 to school 00, the user's school set in the
            ' constructor, which SRAPPR is expected to list.
            Dim message As MSG = MSG.NewMSG()
            message.Sender = "01"
            message.Receipient = "00"
            message.Title = "Thu hộ học phí"
            message.Message = "Học sinh " & Student & " nộp 300.000"
            message.MsgType = "CASHJ"
            message = message.Save()
            ' Cleared so SRAPPR's list includes the new message.
            MSGInfoList.InvalidateCache()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("SRAPPR", Nothing)
                ' RefreshUIPart loads the list again after the screen has opened.
                part.RefreshUIPart()
                Assert.Contains(CType(CYTERIAUI.Screens.Member(part, "_List"), MSGInfoList).Cast(Of MSGInfo), Function(m) m.MsgId.ToString = message.MsgId)
                Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX)
                ' The grid's current row is moved to the new message's index, so StudentCancel
                ' acts on that message.
                grid.Row = Array.FindIndex(grid.GetRows(), Function(r) CType(r.DataRow, MSGInfo).MsgId.ToString = message.MsgId)
                Confirming(Sub() CYTERIAUI.Screens.Route(part, "StudentCancel"))
                Assert.Empty(host.Errors)
            End Using
            ' After the cancel is confirmed, the stored message has status RejectionConfirmed.
            Assert.Equal(MSGStatus.RejectionConfirmed, CType(MSG.GetMSG(New Guid(message.MsgId)).Status, MSGStatus))
        End Sub

        <Fact>
        Public Sub AServiceRevenueMessageApprovedAtItsSchoolIsConfirmedTodayAndLeavesTheList()
            ' The user's school becomes 01, the recipient, for this test; the Finally puts back 00
            ' even if an assert fails.
            CType(Csla.ApplicationContext.GlobalContext("SCHOOL"), GP).MySchoolID = "01"
            Dim message As MSG = MSG.NewMSG()
            message.Sender = "00"
            message.Receipient = "01"
            message.Title = "Thu hộ học phí"
            message.MsgType = "CASHJ"
            message = message.Save()
            MSGInfoList.InvalidateCache()
            Try
                Using host As New ScreenHost
                    Dim part As UIPart = host.Open("SRAPPR", Nothing)
                    part.RefreshUIPart()
                    Dim grid As Janus.Windows.GridEX.GridEX = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), Janus.Windows.GridEX.GridEX)
                    grid.Row = Array.FindIndex(grid.GetRows(), Function(r) CType(r.DataRow, MSGInfo).MsgId.ToString = message.MsgId)
                    ' Approval must leave no errors and drop the message from the list; the stored
                    ' copy is then checked for AnswerConfirmed and today's response date.
                    CYTERIAUI.Screens.Route(part, "Approval")
                    Assert.Empty(host.Errors)
                    Assert.DoesNotContain(CType(CYTERIAUI.Screens.Member(part, "_List"), MSGInfoList).Cast(Of MSGInfo), Function(m) m.MsgId.ToString = message.MsgId)
                End Using
            Finally
                CType(Csla.ApplicationContext.GlobalContext("SCHOOL"), GP).MySchoolID = "00"
            End Try
            Dim stored As MSG = MSG.GetMSG(New Guid(message.MsgId))
            Assert.Equal(MSGStatus.AnswerConfirmed, CType(stored.Status, MSGStatus))
            Assert.Equal(Today, New SmartDate(stored.ResponseDate).Date)
        End Sub

        <Fact>
        Public Sub APaymentSlipIsSavedFoundAgainAndPrinted()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("PDX", Nothing)
                ' After Create, the key fields are typed and F7 is handed to KeyDownHandler as a
                ' key press, then the rest is typed and F7 pressed again; the part must end at the
                ' Ready stage.
                CYTERIAUI.Screens.Route(part, "Create")
                TypeIn(part, "PdxNo=PD001;Schoolid=00")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                TypeIn(part, "Stcode=" & Student & ";Amount=300000;Descriptn=Đề xuất miễn giảm;PdxType=MG;ServiceType=HP")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Equal(PartStages.Ready, CYTERIAUI.Screens.Stage(part))
            End Using
            ' A new host and part, so the slip must come from the store and not from the first
            ' screen's memory.
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("PDX", Nothing)
                ' Examine with the same key fields and F7 loads the saved slip, whose description
                ' then shows in its box.
                CYTERIAUI.Screens.Route(part, "Examine")
                TypeIn(part, "PdxNo=PD001;Schoolid=00")
                part.KeyDownHandler(part, New KeyEventArgs(Keys.F7))
                Assert.Equal("Đề xuất miễn giảm", CType(CYTERIAUI.Screens.Member(part, "DescriptnTextBox"), TextBox).Text)
                ' Print launches DGUI, which is opened with that single launch's arguments.
                CYTERIAUI.Screens.Route(part, "Print")
                Assert.NotNull(CYTERIAUI.Screens.Member(host.Open("DGUI", Assert.Single(host.Launched)), "_xls"))
                Assert.Empty(host.Errors)
            End Using
        End Sub

        ''' <summary>CH on first use, with no grid layout saved: the student of a held receipt can still be changed.</summary>
        <Fact>
        Public Sub TheHeldListOffersChangeStudentBeforeAnyLayoutIsSaved()
            ' Any saved grid layout of the held list is removed, so CH opens as it would on first
            ' use.
            CYTERIA.UI.cmsGridEx.ResetLayout(CJInfoList.GetHoldCJInfoList().IsolatedFileName)
            Using host As New ScreenHost
                Dim held As UIPart = host.Open("CH", Nothing)
                ' ChangeStudent must be among the action bar's commands even with no saved layout.
                Assert.Contains("ChangeStudent", CType(CYTERIAUI.Screens.Member(held, "ActionBar1"), ActionBar).Cmds)
            End Using
        End Sub
    End Class

End Namespace
