' The school's students through the year as a user works them: taken in (SMIN), listed (STMQUI),
' subscribed to a service (SSE, STSSUI), taken out (SMOUT), moved to another school (SMTRN) and
' approved there (SMAPPR), put in a class and posted (ER), registered fast (SFR), each screen opened
' by its code in a host as the main window opens it, against the SQL Server stand-in.
Imports Xunit
Imports Janus.Windows.GridEX
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports CYTERIA.BO
Imports CYTERIA.Tests.Screens

Namespace Jobs.School

    <Collection("SqlServer")>
    Public Class SchoolYearTests
        Implements IDisposable

        ' The student movements are kept in the school's entity, REV (SM reads psmSTMOVREV).
        Private Const Entity As String = "REV"
        ''' <summary>
        ''' The two-digit start and end years of the current school year. For example, 2025 gives
        ''' "25-26", and 2099 gives "99-00" through Mod 100. The field is Shared, so it is computed
        ''' once per run, and every test and seed record uses the same text.
        ''' </summary>
        Private Shared ReadOnly Year As String = String.Format("{0:00}-{1:00}", Today.Year Mod 100, (Today.Year + 1) Mod 100)
        ''' <summary>
        ''' Field initialisers run before the rest of the constructor body, so this holds the "CP"
        ''' value from before the constructor overwrites it. Dispose puts that value back.
        ''' </summary>
        Private ReadOnly _cp As Object = Csla.ApplicationContext.GlobalContext("CP")

        Public Sub New(ByVal server As SqlServerFixture)
            ' The repository entry "C1PSM" is written with the fixture's connection before any of
            ' the database work below.
            Call New RegRepository With {.ProductCode = "Lanletec"}.SaveToRepository("C1PSM", server.ConnectionString, True)
            ' The shared database objects are checked and repaired first. Those of the entity are
            ' installed further down, once "DTB" names it.
            DBO.VeryfyingAndRepair_All_DBOs()
            ' Logging out first clears any principal left by an earlier test, so the login
            ' assertion starts from the same state every time.
            velvatixPrincipal.Logout()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = Entity
            ' The current period is written as a four-digit year and a three-digit month. For
            ' example, March 2025 gives "2025003".
            Csla.ApplicationContext.GlobalContext("CP") = String.Format("{0:0000}{1:000}", Today.Year, Today.Month)
            Csla.ApplicationContext.GlobalContext("MNP") = 12
            DBO.Install_Entity_DBOs_If_Needed(Entity)
            ' Seeding runs at school "01". Every test starts there, and the Finally blocks below
            ' return to it.
            AtSchool("01")
            ' Each seed is created only when absent, so reruns against the same database reuse it.
            ' With Year "25-26" this record spans "001/2025" to "012/2026".
            If Not SY.Exists(Year) Then
                Dim schoolYear As SY = SY.NewSY(Year)
                schoolYear.Descriptn = "Năm học " & Year
                schoolYear.StartPeriod = "001/" & Today.Year
                schoolYear.EndPeriod = "012/" & (Today.Year + 1)
                schoolYear.Save()
            End If
            For Each school As String In {"01", "02"}
                If SC.Exists(school) Then Continue For
                Dim record As SC = SC.NewSC(school)
                record.Descriptn = "Trường " & school
                record.Save()
            Next
            ' Class "1B" belongs to school "01" and is the code the class-enrolment test picks.
            If Not CL.Exists("1B") Then
                Dim group As CL = CL.NewCL("1B")
                group.Descriptn = "Lớp 1B"
                group.SchoolID = "01"
                group.Save()
            End If
            ' Each test works its own student (HS9001 taken in and out, HS9002 moved, HS9003 put
            ' in a class, HS9005 declined), so their movements never mix.
            For Each code As String In {"HS9001", "HS9002", "HS9003", "HS9005"}
                If ST.Exists(code) Then Continue For
                Dim pupil As ST = ST.NewST(code)
                pupil.StudentName = "Phạm Thị"
                pupil.StudentFirstName = "Hoa " & code
                pupil.Save()
            Next
            ' "HP91" is saved with IsService set and is the code the subscription test picks.
            If Not PB.IR.Exists("HP91") Then
                Dim fee As PB.IR = PB.IR.NewIR("HP91")
                fee.Descriptn = "Học phí bán trú"
                fee.IsService = True
                fee.Save()
            End If
            ' The info lists are invalidated after seeding, so lists read later by screens and
            ' pickers can include the records just saved.
            SYInfoList.InvalidateCache()
            SCInfoList.InvalidateCache()
            CLInfoList.InvalidateCache()
            STInfoList.InvalidateCache()
            PB.IRInfoList.InvalidateCache()
            ' A user's saved layouts of older runs are laid aside, as Reset Layout does.
            For Each layout As String In {"SMIN", "SMOUT", "SMTRN", "STSubInfoSelector", "STSelector"}
                CYTERIA.UI.cmsGridEx.ResetLayout(layout)
            Next
        End Sub

        ''' <summary>
        ''' Only "CP" is restored and the user logged out. The next constructor sets the other
        ''' context entries again.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.GlobalContext("CP") = _cp
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>The school of the general parameters that the program works at.</summary>
        Private Shared Sub AtSchool(ByVal school As String)
            ' The result holds only the school and Year set here. It replaces whatever was stored
            ' under "SCHOOL", so the last AtSchool call wins.
            Dim gp As GP = CType(GP.BlankGP(), GP)
            gp.MySchoolID = school
            gp.CurrentSchoolYear = Year
            Csla.ApplicationContext.GlobalContext("SCHOOL") = gp
        End Sub

        ''' <summary>A click on the selector cell of the student's row, as the user checks it.</summary>
        Private Shared Sub Tick(ByVal part As UIPart, ByVal student As String)
            Dim grid As GridEX = CType(CYTERIAUI.Screens.Member(part, "GridEX1"), GridEX)
            ' The student's row is made current by matching Stcode trimmed, so padded values still
            ' match. If no row matches, FindIndex gives -1.
            grid.Row = Array.FindIndex(grid.GetRows(), Function(r) CStr(CallByName(r.DataRow, "Stcode", CallType.Get)).Trim = student)
            ' This builds a single left click on the Selector column of the current row.
            ' CurrentCellAddress.Y is the row just set through grid.Row.
            Dim e As New DataGridViewCellMouseEventArgs(CType(grid, DataGridView).Columns("Selector").Index, grid.CurrentCellAddress.Y, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            ' OnCellMouseClick is protected on DataGridView, so reflection calls it to run the
            ' grid's own click handling as a real click on the check cell would.
            GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, New Object() {e})
        End Sub

        ''' <summary>A sheet opened by its code and refreshed, as the main window refreshes the page it selects.</summary>
        Private Shared Function Show(ByVal host As ScreenHost, ByVal code As String, ByVal args As velvatixCmdArgs) As UIPart
            ' Open alone does not refresh, so Show adds RefreshUIPart before rows are read or
            ' ticked. SMIN, SMOUT, SMTRN and SFR are opened without it.
            Dim part As UIPart = host.Open(code, args)
            part.RefreshUIPart()
            Return part
        End Function

        Private Shared Sub ClickOK(ByVal part As UIPart)
            CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnOK"), Control))
        End Sub

        ''' <summary>Runs a step while each dialog it opens gets the next answer in turn.</summary>
        Friend Shared Sub Answering(ByVal stepToRun As System.Action, ByVal ParamArray answers() As System.Action(Of Form))
            ' Holds the dialogs already answered, in order. Its count is also the index of the
            ' next answer to give.
            Dim answered As New List(Of Form)
            ' A Windows Forms timer ticks on the UI thread's message loop, so it fires only while
            ' stepToRun pumps messages, as inside a modal dialog's loop. Every 200 ms it looks for
            ' a new dialog.
            Dim tm As New Timer With {.Interval = 200}
            AddHandler tm.Tick, Sub()
                                    ' The last open modal form is taken as the newest dialog.
                                    Dim dlg As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                    ' A tick does nothing when no dialog is up, when the dialog
                                    ' already got its answer, or when every answer is used. So
                                    ' each dialog gets one answer, in turn.
                                    If dlg Is Nothing OrElse answered.Contains(dlg) OrElse answered.Count >= answers.Length Then Return
                                    answered.Add(dlg)
                                    ' For example, with Pick("HP91") and OK, the first dialog gets
                                    ' the pick and the second gets OK.
                                    answers(answered.Count - 1)(dlg)
                                End Sub
            tm.Start()
            Try
                stepToRun()
            Finally
                ' Stopped in Finally, so no tick can reach a later step even if this one throws.
                tm.Stop()
            End Try
            ' answered.Count never exceeds answers.Length, so this fails when fewer dialogs
            ' appeared than answers were given.
            Assert.Equal(answers.Length, answered.Count)
        End Sub

        ''' <summary>
        ''' Setting DialogResult on a modal form closes it, and the code that showed it receives OK.
        ''' </summary>
        Friend Shared ReadOnly OK As System.Action(Of Form) = Sub(dlg) dlg.DialogResult = DialogResult.OK

        ''' <summary>The code picked in a selector's list and taken with its OK button.</summary>
        Private Shared Function Pick(ByVal code As String) As System.Action(Of Form)
            Return Sub(dlg)
                       ' Find searches nested controls too, and Single requires exactly one
                       ' "GridEX1" in the dialog.
                       Dim grid As GridEX = CType(dlg.Controls.Find("GridEX1", True).Single(), GridEX)
                       grid.Row = Array.FindIndex(grid.GetRows(), Function(r) CStr(CallByName(r.DataRow, "Code", CallType.Get)).Trim = code)
                       ' The row is marked selected as well as current before OK is pressed.
                       grid.Rows(grid.CurrentCellAddress.Y).Selected = True
                       CType(dlg.Controls.Find("btnOK", True).Single(), Button).PerformClick()
                   End Sub
        End Function

        ''' <summary>
        ''' The tests sum Qty over these movements. A taking-in counts 1, and a taking-out or move
        ''' from the school brings the sum back to 0.
        ''' </summary>
        Private Shared Function Movements(ByVal student As String) As List(Of SM)
            Return SMList.GetSMList(student).Cast(Of SM).ToList
        End Function

        <Fact>
        Public Sub AStudentTakenInIsListedSubscribedAndTakenOut()
            Using host As New ScreenHost
                ' The first close keeps the sheet's layout, which the next opening lays on its grid.
                CYTERIAUI.Screens.Route(host.Open("SMIN", Nothing), "Exit")
                ' This second opening, made after the close above, is the one the test works.
                Dim taking As UIPart = host.Open("SMIN", Nothing)
                Tick(taking, "HS9001")
                ClickOK(taking)
                ' The host's Errors must stay empty after each step for the step to count as done.
                Assert.Empty(host.Errors)
                ' Taking in must leave an "I" movement of Qty 1 in the current Year.
                Assert.Contains(Movements("HS9001"), Function(m) m.MvmntType = "I" AndAlso m.Qty = 1 AndAlso m.SchoolYear.Trim = Year)

                ' STMQUI, opened with the student as argument, must hold that student's movement
                ' in its _List.
                Dim sheet As UIPart = Show(host, "STMQUI", New velvatixCmdArgs("STMQUI", "HS9001"))
                Assert.Contains(CType(CYTERIAUI.Screens.Member(sheet, "_List"), SMList).Cast(Of SM), Function(m) m.Stcode.Trim = "HS9001")

                ' AddService opens two dialogs: a picker answered with "HP91", then a confirmation
                ' answered OK.
                Dim subscribing As UIPart = Show(host, "SSE", Nothing)
                Tick(subscribing, "HS9001")
                Answering(Sub() CYTERIAUI.Screens.Route(subscribing, "AddService"), Pick("HP91"), OK)
                Assert.Empty(host.Errors)
                ' The subscription must show in STSSUI for the student, whose Services text
                ' contains "HP91".
                Dim services As UIPart = Show(host, "STSSUI", New velvatixCmdArgs("STSSUI", "HS9001"))
                Assert.Contains(CType(CYTERIAUI.Screens.Member(services, "_List"), STSubInfoList).Cast(Of STSubInfo), Function(s) s.Services.Contains("HP91"))

                ' Taking out asks one confirmation. Afterwards the in and out movements net to Qty
                ' 0.
                Dim leaving As UIPart = host.Open("SMOUT", Nothing)
                Tick(leaving, "HS9001")
                Answering(Sub() ClickOK(leaving), OK)
                Assert.Empty(host.Errors)
                Assert.Equal(0, Movements("HS9001").Sum(Function(m) m.Qty))
            End Using
        End Sub

        <Fact>
        Public Sub AStudentMovedToAnotherSchoolIsApprovedThere()
            ' The student is taken in at "01" directly, without the SMIN screen.
            SM.StudentIn("HS9002", New SmartDate(Today), New SmartDate(Today), Year, "Nhập học", 1)
            Using host As New ScreenHost
                Dim moving As UIPart = host.Open("SMTRN", Nothing)
                ' Setting Text raises no Validated event, so the handler is invoked by reflection
                ' to apply destination "02".
                Dim destination As TextBox = CType(CYTERIAUI.Screens.Member(moving, "txtDestinationSchool"), TextBox)
                destination.Text = "02"
                moving.GetType().GetMethod("txtDestinationSchool_Validated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(moving, New Object() {Nothing, Nothing})
                Tick(moving, "HS9002")
                ' The move asks two questions, both answered OK. Seen from "01", the student's
                ' movements then sum to 0.
                Answering(Sub() ClickOK(moving), OK, OK)
                Assert.Empty(host.Errors)
                Assert.Equal(0, Movements("HS9002").Sum(Function(m) m.Qty))
            End Using

            ' Approval happens at the destination. Finally returns to "01" even when an assertion
            ' fails.
            AtSchool("02")
            Try
                Using host As New ScreenHost
                    Dim approving As UIPart = Show(host, "SMAPPR", Nothing)
                    Dim grid As GridEX = CType(CYTERIAUI.Screens.Member(approving, "GridEX1"), GridEX)
                    ' The moved student must be waiting in the approval grid. A result of -1 would
                    ' mean the row is missing.
                    Dim waiting As Integer = Array.FindIndex(grid.GetRows(), Function(r) CType(r.DataRow, SM).Stcode.Trim = "HS9002")
                    Assert.True(waiting >= 0)
                    grid.Row = waiting
                    Answering(Sub() CYTERIAUI.Screens.Route(approving, "Approval"), OK)
                    Assert.Empty(host.Errors)
                    ' Once approved, the movement leaves the waiting list, the Qty sum is back to
                    ' 1, and the student's current school is "02".
                    Assert.DoesNotContain(CType(CYTERIAUI.Screens.Member(approving, "_List"), SMList).Cast(Of SM), Function(m) m.Stcode.Trim = "HS9002")
                    Assert.Equal(1, Movements("HS9002").Sum(Function(m) m.Qty))
                    Assert.Equal("02", ST.GetST("HS9002").CurrentSchoolId)
                End Using
            Finally
                AtSchool("01")
            End Try
        End Sub

        <Fact>
        Public Sub AnApprovalDeclinedForAStudentRegisteredThereKeepsTheRegistration()
            ' The registration at "02" is made only if none exists for Year, so reruns keep one.
            AtSchool("02")
            Try
                If Not SM.Exists("HS9005", Year) Then SM.StudentIn("HS9005", New SmartDate(Today), New SmartDate(Today), Year, "Nhập học", 1)
            Finally
                AtSchool("01")
            End Try
            ' Made at "01", the move carries its origin in the description "(FROM:01)".
            SM.StudentMove("HS9005", "02", Year, New SmartDate(Today), "(FROM:01)Chuyển")
            AtSchool("02")
            Try
                Using host As New ScreenHost
                    Dim approving As UIPart = Show(host, "SMAPPR", Nothing)
                    Dim grid As GridEX = CType(CYTERIAUI.Screens.Member(approving, "GridEX1"), GridEX)
                    grid.Row = Array.FindIndex(grid.GetRows(), Function(r) CType(r.DataRow, SM).Stcode.Trim = "HS9005")
                    ' The first dialog is confirmed and the second cancelled. The Qty 1
                    ' registration at "02" must then still be there.
                    Answering(Sub() CYTERIAUI.Screens.Route(approving, "Approval"), OK, Sub(dlg) dlg.DialogResult = DialogResult.Cancel)
                    Assert.Empty(host.Errors)
                    Assert.Contains(Movements("HS9005"), Function(m) m.Qty = 1 AndAlso m.Descriptn.Trim = "Nhập học")
                End Using
            Finally
                AtSchool("01")
            End Try
        End Sub

        <Fact>
        Public Sub AMovementCheckedAfterAQueryIsSent()
            If Not SM.Exists("HS9006", Year) Then SM.StudentIn("HS9006", New SmartDate(Today), New SmartDate(Today), Year, "Nhập học", 1)
            Using host As New ScreenHost
                Dim sheet As UIPart = Show(host, "SMT", Nothing)
                Tick(sheet, "HS9006")
                ' SendData must report one movement sent from school "01" in a message the host
                ' collects.
                CYTERIAUI.Screens.Route(sheet, "SendData")
                Assert.Empty(host.Errors)
                Assert.Contains("1 lưu chuyển hs của trường ,01 được gửi đi", host.Messages)
            End Using
        End Sub

        <Fact>
        Public Sub AStudentPutInAClassInTheSelectorIsPosted()
            Using host As New ScreenHost
                Dim selector As UIPart = Show(host, "ER", Nothing)
                Tick(selector, "HS9003")
                ' EnrollToClass opens one picker, answered with "1B". PostRevision then needs no
                ' dialog, and the student's class must be "1B".
                Answering(Sub() CYTERIAUI.Screens.Route(selector, "EnrollToClass"), Pick("1B"))
                CYTERIAUI.Screens.Route(selector, "PostRevision")
                Assert.Empty(host.Errors)
                Assert.Equal("1B", ST.GetST("HS9003").CurrentClassId)
            End Using
        End Sub

        <Fact>
        Public Sub AFastRegistrationGivesTheStudentTheNextCodeOfItsClassAndYear()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("SFR", Nothing)
                CType(CYTERIAUI.Screens.Member(part, "ClassLevelTextBox"), TextBox).Text = "03"
                ' Setting Text does not raise Validated, so reflection runs the handler for level
                ' "03" before btnGenerate fills STCodeTextBox.
                part.GetType().GetMethod("ClassLevelTextBox_Validated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, New Object() {Nothing, Nothing})
                CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnGenerate"), Control))
                Dim code As String = CType(CYTERIAUI.Screens.Member(part, "STCodeTextBox"), TextBox).Text
                ' The generated code must be "C" followed by nine digits.
                Assert.Matches("^C[0-9]{9}$", code)
                Dim name As TextBox = CType(CYTERIAUI.Screens.Member(part, "StudentNameTextBox"), TextBox)
                name.Text = "Võ Minh"
                ' WriteValue pushes the text into the bound object now, since no focus change
                ' happens here to do it.
                name.DataBindings(0).WriteValue()
                Dim firstName As TextBox = CType(CYTERIAUI.Screens.Member(part, "StudentFirstNameTextBox"), TextBox)
                firstName.Text = "Khang"
                firstName.DataBindings(0).WriteValue()
                CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnSave"), Control))
                Assert.Empty(host.Errors)
                Assert.Equal("Võ Minh", ST.GetST(code).StudentName)
            End Using
        End Sub

        <Fact>
        Public Sub AFastRegistrationWithACashJournalStartsOnTheStartingDate()
            Using host As New ScreenHost
                Dim part As UIPart = host.Open("SFR", Nothing)
                CType(CYTERIAUI.Screens.Member(part, "ClassLevelTextBox"), TextBox).Text = "04"
                ' Level "04" is applied the same way before a code is generated.
                part.GetType().GetMethod("ClassLevelTextBox_Validated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(part, New Object() {Nothing, Nothing})
                CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "btnGenerate"), Control))
                For Each box As String In {"StudentNameTextBox", "StudentFirstNameTextBox"}
                    Dim name As TextBox = CType(CYTERIAUI.Screens.Member(part, box), TextBox)
                    name.Text = "Lê Anh"
                    name.DataBindings(0).WriteValue()
                Next
                ' A week ahead, in SmartDate's own text form, so it compares equal to the
                ' StartDate string read back.
                Dim starting As String = New SmartDate(Today.AddDays(7)).Text
                CType(CYTERIAUI.Screens.Member(part, "StartingDate"), TextBox).Text = starting
                CYTERIAUI.Screens.Click(CType(CYTERIAUI.Screens.Member(part, "SaveAndStartCJ"), Control))
                Assert.Empty(host.Errors)
                ' SaveAndStartCJ must launch a "CED" screen whose SM_CR_Bag carries a movement
                ' starting on the date entered.
                Assert.Equal(starting, CType(host.Launched.Single(Function(a) a.ShortCut = "CED").BO, CYTERIA.UI.SM_CR_Bag)._SM.StartDate)
            End Using
        End Sub

        <Fact>
        Public Sub AtTheHeadOfficeTheMovementsUpToADayAreThoseOfEverySchool()
            ' The movement is registered today at school "01".
            SM.StudentIn("HS9004", New SmartDate(Today), New SmartDate(Today), Year, "Nhập học", 1)
            ' At "00", the list by registration date must include the movement registered at "01".
            AtSchool("00")
            Try
                Assert.Contains(SMList.GetSMListByRegDate(New SmartDate(Today)).Cast(Of SM), Function(m) m.Stcode.Trim = "HS9004")
            Finally
                AtSchool("01")
            End Try
        End Sub
    End Class

End Namespace
