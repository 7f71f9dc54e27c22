' Runs a quick registration form that builds a new ST object from a class level and a school year,
' generates its code and saves it. The load handler binds a blank ST, fills in today's defaults
' and runs the school year and class level checks by hand. That way their ErrorProvider messages
' already exist when the generate button reads them. Generate asks STInfo for the next code and
' clones the ST under it, and the code box's validation sets _stCodeValid, which Save_ST checks.
' Buttons and F7 all go through RouteCommand, whose cash journal path also prepares CJH and SM
' records and passes them on with the "CED" command.
Imports velvatix.Helper
Imports CYTERIA.BO
Imports Csla
Imports System.Text.RegularExpressions
Imports Csla.Windows

Public Class SFRUI

    Public Overrides Function GetIdValue() As Object
        Return "SFR"
    End Function

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("ST")
        End Get
    End Property

    ''' <summary>
    ''' Holds the ST being edited; btnGenerate_Click replaces it with a clone, so the binding source
    ''' must be pointed at it again through BindBO.
    ''' </summary>
    Private _ST As ST

    Public Sub New()
        SecurityKey = "PSM.BO.ST.FastRegister"

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ST = ST.BlankST
    End Sub

    Private Sub SFRUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        STBindingSource.DataSource = _ST
        ' The school year box starts with the first code SYInfoList maps today's date to.
        SchoolYearTextBox.Text = SYInfoList.Date2FirstSYCode(Today)
        StartingDate.Text = New SmartDate(Today).Text
        RegDateTextBox.Text = New SmartDate(Today).Text

        UIGenPart.ResetControl(Me)
        UIGenPart.Amend(Me)
        ClassLevelTextBox.Focus()
        ' Handlers are called with Nothing arguments so the ErrorProvider state matches the
        ' default text before the user edits anything.
        SchoolYearTextBox_Validated(Nothing, Nothing)
        ClassLevelTextBox_Validated(Nothing, Nothing)
        ' For any SchoolID other than "00" the school number cannot be edited.
        If psmContext.SchoolID <> "00" Then
            SchoolNumberTextBox.ReadOnly = True
        End If


    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        RouteCommand("Save")
    End Sub

    Private Sub btnSaveAndStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndStartCJ.Click
        RouteCommand("CashJournal")
    End Sub


    Public Overrides Sub KeyDownHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'F7 - save form
        If e.KeyCode = Keys.F7 Then
            RouteCommand("Save")
            Return
        End If
        MyBase.KeyDownHandler(sender, e)
    End Sub

    ''' <summary>
    ''' Returns the result of Save on a clone taken under the typed code, or Nothing if a check
    ''' stops the save.
    ''' </summary>
    Private Function Save_ST() As ST
        Dim savedST As ST = Nothing
        If String.IsNullOrEmpty(_ST.Stcode) Then
            ExceptionThower.BusinessRuleStop("Chưa tạo mã học sinh mới")
        Else
            ' A code already stored is refused, and the message names the ST that holds it.
            If ST.KeyDuplicated(_ST.Stcode) Then
                Dim existingST = ST.GetST(_ST.Stcode)
                ExceptionThower.BusinessRuleStop("Mã học sinh {0} đã được gán cho {1} {2}", _
                                                 _ST.Stcode, existingST.StudentName, existingST.StudentFirstName)
            Else
                If _stCodeValid Then
                    ' The clone takes the trimmed, upper-cased text from the code box, and
                    ' ApplyEdit commits pending edits before Save runs.
                    savedST = _ST.CloneST(STCodeTextBox.Text.Trim.ToUpper)
                    CType(savedST, Core.BusinessBase).ApplyEdit()
                    Return savedST.Save()
                Else
                    Throw New Exception(SatResourceProxy.ResStr("Mã học sinh không hợp lệ"))
                End If
            End If
        End If
        Return Nothing
    End Function
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            ' Any exception thrown while a command runs ends in SendMsg, and the form stays open.
            Select Case cmd
                Case "Escape", "Exit"
                    Me.Close()
                Case "Save"
                    Dim savedST = Save_ST()
                    ' The confirmation message is built from the name box text, not from the saved
                    ' object.
                    SendMsg(String.Format(SatResourceProxy.ResStr("Result_Saved"), SatResourceProxy.ResStr(StudentNameTextBox.Text)))
                    Me.Close()
                    Return
                Case "CashJournal"
                    Dim savedST = Save_ST()

                    ' If the saved ST is empty, the form stays open and no journal is built.
                    If savedST.isEmpty Then Return

                    Dim cashJournal = CJH.NewCJH
                    cashJournal.Stcode = savedST.Stcode
                    cashJournal.JrnalType = "CR"
                    cashJournal.TransDate = "T"
                    ' The sequence number is taken once and copied into both the generated and the
                    ' visible reference.
                    cashJournal._generatedTreference = cashJournal.JrnalTypeInfo.SequenceInfo.TakeNumber(False)
                    cashJournal.Treference = cashJournal._generatedTreference

                    Dim movement = SM.NewSM
                    movement.Stcode = savedST.Stcode
                    ' Both dates are parsed again from the text boxes; a parse failure here is
                    ' caught below after the ST is already saved.
                    movement.RegDate = SmartDate.Parse(RegDateTextBox.Text.Trim).ToSunDate
                    movement.StartDate = SmartDate.Parse(StartingDate.Text.Trim).ToSunDate
                    movement.SchoolYear = SchoolYearTextBox.Text.Trim
                    movement.MvmntType = "I"
                    movement.Qty = 1
                    movement.Descriptn = "Đăng ký nhanh HS"

                    ' "CED" is sent only when the journal got a non-empty code from the saved ST.
                    If Not String.IsNullOrEmpty(cashJournal.Stcode) Then
                        SendCmd("CED", New SM_CR_Bag With {._CJH = cashJournal, ._SM = movement})
                    End If

                    Me.Close()


                Case Else
                    MyBase.RouteCommand(cmd)
            End Select

        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Try

            ' The class check relies on ErrorProvider text set by ClassLevelTextBox_Validated, not
            ' on a fresh test.
            Dim class_ = ClassLevelTextBox.Text.Trim
            If Not String.IsNullOrEmpty(ErrorProvider1.GetError(ClassLevelTextBox)) Then
                SendMsg(ErrorProvider1.GetError(ClassLevelTextBox))
                Return
            End If

            ' Only the first two digits of the year are used, so "08-09" yields "08".
            Dim schoolyear = Regex.Match(SchoolYearTextBox.Text, "^[0-9]{2}").Value
            If Not String.IsNullOrEmpty(ErrorProvider1.GetError(SchoolYearTextBox)) Then
                SendMsg(ErrorProvider1.GetError(SchoolYearTextBox))
                Return
            End If

            ' Both parts are padded to two digits, so class "5" and year "08" are passed as "05"
            ' and "08".
            Dim code = STInfo.NextStudentID(String.Format("{0:00}", CInt(class_)), String.Format("{0:00}", CInt(schoolyear)), "")
            STCodeTextBox.Text = code
            ' The clone keeps the other fields of the previous ST, but names are cleared and
            ' school and class are set from the context and the form.
            _ST = _ST.CloneST(code)
            _ST.StudentName = String.Empty
            _ST.StudentFirstName = String.Empty
            _ST.CurrentSchoolId = psmContext.SchoolID
            _ST.CurrentClassId = class_
            BindBO()
            ' Runs the code check on the new code so _stCodeValid is set before any save.
            STCodeTextBox_Validated(Nothing, Nothing)
            StudentNameTextBox.Select()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Binding is suspended while the data source is swapped, then resumed so controls read the new
    ''' object.
    ''' </summary>
    Public Sub BindBO()
        STBindingSource.SuspendBinding()

        STBindingSource.DataSource = _ST

        STBindingSource.ResumeBinding()
    End Sub


    '' #### VALIDATION EVENTS

    Dim _stCodeValid As Boolean = False
    ''' <summary>
    ''' The format check runs first; a failing code skips the lookup, and a passing code gets its
    ''' flag and error overwritten by the lookup result.
    ''' </summary>
    Private Sub STCodeTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles STCodeTextBox.Validated

        If Not STCodeTextBox.Text.Trim.MatchesRegExp("^C[0-9]{9}$", False) Then
            ErrorProvider1.SetError(STCodeTextBox, SatResourceProxy.ResStr("Mã học sinh phải theo dạng : Cxxxxxxxxx"))
            _stCodeValid = False
            Return
        Else
            ErrorProvider1.SetError(STCodeTextBox, "")
            _stCodeValid = True
        End If
        Dim c = STCodeTextBox.Text.Trim.ToUpper

        Dim si As STInfo = Nothing
        ' A code found in STInfoList is marked invalid even though it matches the format.
        If STInfoList.ContainsCode(c, si) Then
            ErrorProvider1.SetError(STCodeTextBox, SatResourceProxy.ResStr("Mã học sinh đã có trong hệ thống"))
            _stCodeValid = False
        Else
            ErrorProvider1.SetError(STCodeTextBox, "")
            _stCodeValid = True
        End If
    End Sub

    Private Sub SchoolYearTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles SchoolYearTextBox.Validated


        ' Only text like "08-09" reaches the lookup; an undefined or closed year leaves an error
        ' that btnGenerate_Click reports.
        If SchoolYearTextBox.Text.MatchesRegExp("^[0-9]{2}-[0-9]{2}$", False) Then
            If SchoolYearTextBox.Text.MatchesRegExp("^[0-9]{2}-[0-9]{2}$", False) Then
                Dim sy As SYInfo = Nothing
                If SYInfoList.ContainsCode(SchoolYearTextBox.Text, sy) = False Then
                    ErrorProvider1.SetError(SchoolYearTextBox, "Niên khóa chưa được định nghĩa")
                Else
                    If sy.Closed Then
                        ErrorProvider1.SetError(SchoolYearTextBox, "Niên khóa đã bị đóng")
                    Else
                        ErrorProvider1.SetError(SchoolYearTextBox, "")
                    End If
                End If
            Else
                ErrorProvider1.SetError(SchoolYearTextBox, "")
            End If
        Else
            ErrorProvider1.SetError(SchoolYearTextBox, "Niên khóa phải có dạng 00-00. Ví dụ 08-08,08-09")
        End If
    End Sub
    Private Sub ClassLevelTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClassLevelTextBox.Validated


        ' One or two digits pass, so "5" and "05" are accepted and "123" is not.
        If ClassLevelTextBox.Text.MatchesRegExp("^[0-9]{1,2}$", False) Then
            ErrorProvider1.SetError(ClassLevelTextBox, "")
        Else
            ErrorProvider1.SetError(ClassLevelTextBox, "Khối lớp phải theo dạng 00. Ví dụ 01,02 ..")
        End If
    End Sub

    Private Sub RegDateTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegDateTextBox.Validated
        Try
            ' Parsing and writing back the text gives the date its standard display form; on
            ' failure the text is left unchanged and the error is shown.
            RegDateTextBox.Text = SmartDate.Parse(RegDateTextBox.Text).Text
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    Private Sub StartingDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartingDate.Validated
        Try
            StartingDate.Text = SmartDate.Parse(StartingDate.Text).Text
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
    

End Class
