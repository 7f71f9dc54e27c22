' Lists the students who are not yet enrolled in a school year as of a registration date, and
' enrolls the students checked in the grid. The constructor sets both dates to today and derives
' the school year code from the date. Load binds the grid to _UnRegStudents, restores the saved
' layout and then runs the school year validator, which calls RefreshUIPart. RefreshUIPart
' rebuilds the per-student balances and the unregistered list from SMList. The "StudentIn" command
' uses those balances to skip enrolled students, checks ErrorProvider1 for validation errors
' first, and refreshes the grid afterwards.
Imports CYTERIA.UI.SMQUI
Imports velvatix.UI.CslaDataSource
Imports CYTERIA.BO

Public Class SMINUI
    Inherits velvatix.UI.UIPart
    Private _selectedDate As velvatix.Helper.SmartDate
    Private _startDate As velvatix.Helper.SmartDate
    Private _SYCode As String
    Private _theList As SMList
    ''' <summary>
    ''' This list instance stays bound to GridEX1; RefreshUIPart clears it, refills it and rebinds
    ''' it.
    ''' </summary>
    Private _UnRegStudents As List(Of STInfo)
    ''' <summary>
    ''' Maps each student code to the summed Qty of its SMList entries for _SYCode as of
    ''' _selectedDate, and is rebuilt on every refresh; a student with no entry counts as a balance
    ''' of 0 in StudentIn.
    ''' </summary>
    Private _stBalanceList As New Dictionary(Of String, Int32)

#Region "Common UI Part Pattern"
    Public Overrides Function GetIdValue() As Object
        Return "SMINUI" 'IsolatedStorage key에 사용됨.수정불가. 코드안에 사용된 모양이 동일해야한다.
    End Function
#End Region
    ''' <summary>
    ''' Names the layout file that LoadLayout, SaveLayoutToFile and ResetLayout share.
    ''' </summary>
    Private IsolatedFileName As String = "SMIN"
    ''' <summary>
    ''' cmnResetLayout clears this flag so closing does not write the current layout back over the
    ''' reset one.
    ''' </summary>
    Private _SaveLayoutOnClose As Boolean = True

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return velvatix.Helper.SatResourceProxy.ResStr("StudentIn")
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("StudentIn")
        End Get
    End Property

    Public Sub New()
        Me.SecurityKey = String.Format("{0}.{1}", GetType(CYTERIA.BO.SMList).ToString(), "StudentIn") 'Security 설정을 위해서

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
        _selectedDate.Date = Today
        _startDate.Date = Today
        ' The initial school year is the first code that Date2FirstSYCode returns for today.
        _SYCode = SYInfoList.Date2FirstSYCode(_selectedDate.Date)
        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하세요.
        _UnRegStudents = New List(Of STInfo)
    End Sub

    Private Sub SMINUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnFirst.Visible = False
        btnNext.Visible = False
        btnPrevious.Visible = False
        btnLast.Visible = False
        btnNavPosition.Visible = False
        txtRegDate.Text = _selectedDate.Text

        txtStartDate.Text = _startDate.Text
        txtSchoolYear.Text = _SYCode

        ' The list is bound before RetrieveStructure so that the grid columns come from the STInfo
        ' members.
        GridEX1.DataSource = _UnRegStudents
        GridEX1.RetrieveStructure()
        Try
            ' When the saved layout cannot be loaded, the grid falls back to the global properties
            ' and default column positions.
            CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            GridExDecor.SetGridGlobalProperties(GridEX1)
            GridExDecor.PositioningColumns(GridEX1, GridExCol_SMQ)
        End Try
        velvatix.UI.Localization.Localize(GridEX1)
        GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_SMQ)
        GridExDecor.SetKryptonThemes(GridEX1)

        ' This direct call runs the first RefreshUIPart, but only if the school year text matches
        ' the NN-NN pattern.
        txtSchoolYear_Validated(Nothing, Nothing)
    End Sub

    Private Sub txtRegDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegDate.Validated
        Try
            _selectedDate.Text = txtRegDate.Text.Trim
            txtRegDate.Text = _selectedDate.Text
            ' Each accepted registration date resets the school year to the first code for that
            ' date, which replaces any school year typed by hand.
            _SYCode = SYInfoList.Date2FirstSYCode(_selectedDate.Date)
            txtSchoolYear.Text = _SYCode
            ErrorProvider1.SetError(txtRegDate, "")
            ' The list is refreshed only after the date parses; a parse error leaves the error
            ' text set, and that text blocks StudentIn.
            Me.RefreshUIPart()
        Catch ex As Exception
            ErrorProvider1.SetError(txtRegDate, ex.Message)
        End Try
    End Sub

    Private Sub txtSchoolYear_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSchoolYear.Validated
        Dim m As System.Text.RegularExpressions.Match
        ' The pattern is anchored, so only two digits, a dash and two digits pass.
        m = System.Text.RegularExpressions.Regex.Match(txtSchoolYear.Text.Trim, "^[0-9]{2}-[0-9]{2}$")
        If m.Success Then
            ErrorProvider1.SetError(txtSchoolYear, "")
            ' On a mismatch, _SYCode keeps its previous value while the error text blocks
            ' registration.
            _SYCode = txtSchoolYear.Text.Trim
            txtSchoolYear.Text = _SYCode
            Me.RefreshUIPart()
        Else
            ErrorProvider1.SetError(txtSchoolYear, "Niên khóa phải nhập theo dạng NN-NN. ví dụ 08-08, 08-09")
        End If
    End Sub

    Private Sub txtStartDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartDate.Validated
        Try
            ' The start date is only used when enrolling, so changing it does not refresh the
            ' list.
            _startDate.Text = velvatix.Helper.SmartDate.Parse(txtStartDate.Text.Trim).Text
            txtStartDate.Text = _startDate.Text
            ErrorProvider1.SetError(txtStartDate, "")
        Catch ex As Exception
            ErrorProvider1.SetError(txtStartDate, ex.Message)
        End Try
    End Sub

    Public Overrides Sub RefreshUIPart()
        ' An empty registration date leaves the current list unchanged.
        If txtRegDate.Text.Trim = "" Then Exit Sub
        lbListName.Values.Text = String.Format("Danh sách học sinh chưa đăng ký trong niên khóa {0} tại thời điểm ngày:", _SYCode)
        lbListName.Values.ExtraText = _selectedDate.Text
        ' The cache is cleared so that GetSTInfoList below reloads the students.
        STInfoList.InvalidateCache()

        _theList = SMList.GetSMListByRegDate(_selectedDate)
        ' Quantities are summed per student code for the chosen year; for example, entries of +1
        ' and -1 give 0, so the student is listed again, while a single +1 gives 1 and the student
        ' is left out.
        Dim _stList = From _sm In _theList _
                      Where _sm.SchoolYear = _SYCode.Trim _
                      Group By Code = _sm.Stcode Into StQty = Sum(_sm.Qty) _
                      Select Code, StQty

        ' Only students with a positive balance count as enrolled.
        Dim _newStList = (From _newSt In _stList _
                          Where _newSt.StQty > 0 _
                          Select _newSt.Code).ToList
        _stBalanceList.Clear()
        For Each st In _stList
            ' Add cannot hit a duplicate key here, because Group By yields each code only once.
            _stBalanceList.Add(st.Code, st.StQty)
        Next

        _UnRegStudents.Clear()
        For Each iSTInfo As STInfo In STInfoList.GetSTInfoList
            If Not _newStList.Contains(iSTInfo.Stcode) Then
                _UnRegStudents.Add(iSTInfo)
            End If
        Next
        Try
            ' Setting the source to Nothing and then back makes the grid read the refilled list
            ' again; any binding exception is ignored.
            GridEX1.DataSource = Nothing
            GridEX1.DataSource = _UnRegStudents
        Catch ex As Exception

        End Try

        ' The select column is shown so that the user can check rows for StudentIn.
        GridExDecor.ShowSelectColumn(GridEX1)
        GridExDecor.SetFirstCurrentCell(GridEX1)
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Escape", "Exit"
                    If _SaveLayoutOnClose Then
                        CmsGridEx1.SaveLayoutToFile(Me.IsolatedFileName)
                    End If
                    Me.Close()
                Case "cmnSaveLayout"
                    CmsGridEx1.SaveLayoutToFile(Me.IsolatedFileName)

                Case "cmnResetLayout"
                    Call cmsGridEx.ResetLayout(Me.IsolatedFileName)
                    _SaveLayoutOnClose = False ' Me.Closing 때 레이아웃 저장 끔.

                Case "StudentIn"
                    Dim msg As New System.Text.StringBuilder
                    ' Registration is refused while the reg date, school year or start date still
                    ' shows a validation error.
                    If Me.ErrorProvider1.GetError(Me.txtRegDate) <> "" Then
                        Me.SendMsg(Me.ErrorProvider1.GetError(Me.txtRegDate))
                        Exit Sub
                    End If
                    If Me.ErrorProvider1.GetError(Me.txtSchoolYear) <> "" Then
                        Me.SendMsg(Me.ErrorProvider1.GetError(Me.txtSchoolYear))
                        Exit Sub
                    End If
                    If Me.ErrorProvider1.GetError(Me.txtStartDate) <> "" Then
                        Me.SendMsg(Me.ErrorProvider1.GetError(Me.txtStartDate))
                        Exit Sub
                    End If
                    ' Only checked rows backed by an STInfo are processed; other rows are skipped
                    ' silently.
                    For Each gridRow As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                        If Not gridRow.DataRow Is Nothing AndAlso TypeOf gridRow.DataRow Is STInfo Then
                            Dim st As STInfo = gridRow.DataRow
                            ' Each student has its own Try, so one failure is written into msg and
                            ' the loop continues with the remaining students.
                            Try
                                Dim BalanceQty As Int32 = 0
                                If _stBalanceList.ContainsKey(st.Stcode) Then
                                    BalanceQty = _stBalanceList.Item(st.Stcode)
                                End If
                                ' A positive balance means the student is already enrolled as of
                                ' the registration date, so no new record is written for that
                                ' student.
                                If BalanceQty > 0 Then
                                    msg.AppendFormat("Hoc sinh {0} dang hoc trong truong cho toi ngay {1}", st.Stcode, _selectedDate.Text)
                                Else
                                    ' The school year is taken from the text box, which matches
                                    ' _SYCode after a successful validation, and the student is
                                    ' recorded with a quantity of 1.
                                    SM.StudentIn(st.Stcode, _selectedDate, _startDate, txtSchoolYear.Text, txtDescription.Text, 1)
                                    msg.AppendFormat("Hoc sinh {0} da duoc dang ky ngay {1}", st.Stcode, _selectedDate.Text)
                                    msg.AppendLine()
                                End If
                            Catch ex As Exception
                                msg.AppendFormat("Tang hoc sinh {0} khong thuc hien duoc", st.Stcode)
                                msg.AppendLine()
                                msg.AppendLine(ex.Message)
                                msg.AppendLine()
                            End Try
                        End If
                    Next
                    ' All the results go out as one message, and the refresh then drops the newly
                    ' enrolled students from the list.
                    Me.SendMsg(msg.ToString)
                    Me.RefreshUIPart()
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Any exception not caught per student, such as one from saving the layout, is
            ' reported instead of being thrown.
            Me.SendMsg(ex)
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.RouteCommand("StudentIn")
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            ' Layout commands from the grid menu are handled here; every other command is
            ' forwarded with the sender's text.
            Case "cmnResetLayout", "cmnSaveLayout"
                Me.RouteCommand(cmd)
            Case Else
                Me.SendCmd(cmd, sender.ToString)
        End Select

    End Sub

    Private Sub lbMvmntRef_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub
End Class
