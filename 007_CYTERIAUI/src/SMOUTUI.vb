' Lists students whose registration quantities for a school year, summed up to a registration
' date, are positive, and records a -1 "out" entry for each student the user checks. Validating
' the date or school year text box calls RefreshUIPart. It filters SMList rows by school year,
' groups them by student code and fills both _stBalanceList and the grid-bound _RegStudents. The
' StudentOut command, from btnOK or RouteCommand, refuses while any text box has an error.
' Otherwise it re-checks each checked student against _stBalanceList, calls BO.SM.StudentOut, then
' shows the collected messages and refreshes. Grid layout is loaded, saved and reset under
' IsolatedFileName.
Imports System.Text.RegularExpressions
Imports velvatix.Helper

Public Class SMOUTUI

    Private _selectedDate As SmartDate
    Private _SYCode As String
    Private _startDate As SmartDate
    Private _theList As BO.SMList
    ''' <summary>
    ''' Stays the same list instance, bound to GridEX1; RefreshUIPart clears and refills it rather
    ''' than replacing it.
    ''' </summary>
    Private _RegStudents As List(Of BO.STInfo)
    ''' <summary>
    ''' Maps each student code to its summed Qty for _SYCode as of _selectedDate, including sums of
    ''' zero or below that never reach the grid; StudentOut reads it to refuse students with no
    ''' positive balance.
    ''' </summary>
    Private _stBalanceList As New Dictionary(Of String, Integer)
    Private IsolatedFileName As String = "SMOUT"
    ''' <summary>
    ''' Cleared after a layout reset so that closing does not write the current layout back over the
    ''' reset one.
    ''' </summary>
    Private _SaveLayoutOnClose As Boolean = True

    Public Overrides Function GetIdValue() As Object
        Return "SMOUTUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("StudentOut")
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("StudentOut")
        End Get
    End Property

    Public Sub New()

        MyBase.New()

        SecurityKey = String.Format("{0}.{1}", GetType(CYTERIA.BO.SMList).ToString, "StudentOut")

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _selectedDate.Date = Today
        ' The school year code is derived from today's date, so the box starts with the first code
        ' matching today.
        _SYCode = CYTERIA.BO.SYInfoList.Date2FirstSYCode(_selectedDate.Date)
        _startDate.Date = Today
        _RegStudents = New List(Of CYTERIA.BO.STInfo)
    End Sub

    Private Sub SMOUTUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnFirst.Visible = False
        Me.btnNext.Visible = False
        Me.btnPrevious.Visible = False
        Me.btnLast.Visible = False
        Me.btnNavPosition.Visible = False

        txtRegDate.Text = _selectedDate.Text
        txtStartDate.Text = _startDate.Text
        txtSchoolYear.Text = _SYCode
        ' Binding the empty list and retrieving its structure creates the columns before a saved
        ' layout is applied to them.
        Me.GridEX1.DataSource = _RegStudents
        GridEX1.RetrieveStructure()
        Try
            ' If loading the saved layout throws, for example when none was saved, default grid
            ' properties and the SMQUI column positions are applied instead.
            CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            GridExDecor.SetGridGlobalProperties(GridEX1)
            GridExDecor.PositioningColumns(GridEX1, SMQUI.GridExCol_SMQ)
        End Try
        velvatix.UI.Localization.Localize(GridEX1)

        GridExDecor.DecorateMeWithLayout(GridEX1, SMQUI.GridExCol_SMQ)
        GridExDecor.SetKryptonThemes(Me.GridEX1)


        ' Runs validation once at load: the start date is normalized, and a school year matching
        ' the pattern triggers RefreshUIPart to fill the grid.
        txtStartDate_Validated(Nothing, Nothing)
        txtSchoolYear_Validated(Nothing, Nothing)
    End Sub

    Private Sub txtRegDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegDate.Validated
        'Check Daydate
        Try
            ' Assigning Text parses the input, and a bad date throws to the Catch; writing Text
            ' back shows the normalized form.
            _selectedDate.Text = txtRegDate.Text.Trim
            txtRegDate.Text = _selectedDate.Text
            ErrorProvider1.SetError(Me.txtRegDate, "")
            RefreshUIPart()
        Catch ex As Exception
            ErrorProvider1.SetError(Me.txtRegDate, ex.Message)
        End Try
    End Sub

    Private Sub txtSchoolYear_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSchoolYear.Validated
        ' The whole trimmed text must be two digits, a dash and either two digits or two letters.
        ' The untrimmed text is stored.
        If Regex.IsMatch(txtSchoolYear.Text.Trim(), "^[0-9]{2}-([0-9]{2}|[A-Za-z]{2})$") Then
            ErrorProvider1.SetError(Me.txtSchoolYear, "")
            ' Stored untrimmed, but the query in RefreshUIPart compares against _SYCode.Trim.
            _SYCode = txtSchoolYear.Text
            RefreshUIPart()
        Else
            ErrorProvider1.SetError(Me.txtSchoolYear, "Niên khóa phải nhập theo dạng NN-NN hoặc NN-LL. ví dụ 08-09, 08-HE")
        End If
    End Sub

    Private Sub txtStartDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartDate.Validated
        'Check Daydate
        Try
            ' Unlike the registration date, a start date change does not refresh the grid, since
            ' the list does not depend on it.
            _startDate.Text = SmartDate.Parse(txtStartDate.Text.Trim).Text
            txtStartDate.Text = _startDate.Text
            ErrorProvider1.SetError(Me.txtStartDate, "")
        Catch ex As Exception
            ErrorProvider1.SetError(Me.txtStartDate, ex.Message)
        End Try
    End Sub


    Overrides Sub RefreshUIPart()
        ' With an empty date the grid and _stBalanceList keep whatever the last refresh left.
        If txtRegDate.Text.Trim = "" Then
            'Do nothing, ,_theList is nothing
        Else
            lbListName.Values.Text = String.Format("Danh sách học sinh đã đăng ký trong niên khóa {0} tại thời điểm ngày:", _SYCode)
            lbListName.Values.ExtraText = _selectedDate.Text
            ' Invalidated so that GetSTInfoList below returns current student data.
            CYTERIA.BO.STInfoList.InvalidateCache()
            _theList = CYTERIA.BO.SMList.GetSMListByRegDate(_selectedDate)

            'Duyệt qua _thelist, tính số lượng mỗi học sinh đã đăng ký học tại thời điểm ngày
            Dim ListDK = From _sm As BO.SM In _theList
                         Where _sm.SchoolYear = _SYCode.Trim
                         Group _sm By Code = _sm.Stcode _
                        Into StQty = Sum(_sm.Qty) _
                        Select Code, StQty

            ' Example: rows for one student in the school year with Qty 1, 1 and -1 give StQty 1,
            ' so the student is listed; rows with 1 and -1 give 0 and are only kept in
            ' _stBalanceList.
            Dim ListStCode = (From Item In ListDK _
                             Where Item.StQty > 0 _
                             Select Item.Code).ToList()

            ' Grouping makes each code unique, so Add does not meet a duplicate key.
            _stBalanceList.Clear()
            For Each i In ListDK
                _stBalanceList.Add(i.Code, i.StQty)
            Next

            _RegStudents.Clear()
            ' Grid order follows GetSTInfoList; a code with a positive sum but no STInfo entry is
            ' not shown.
            For Each st As BO.STInfo In BO.STInfoList.GetSTInfoList
                If ListStCode.Contains(st.Stcode) Then _RegStudents.Add(st)
            Next
            Try
                ' Setting Nothing first forces the grid to rebind, because the same list instance
                ' is assigned again.
                GridEX1.DataSource = Nothing
                GridEX1.DataSource = _RegStudents
            Catch ex As Exception
            End Try
            GridExDecor.ShowSelectColumn(GridEX1)
            GridExDecor.SetFirstCurrentCell(GridEX1)
        End If
    End Sub
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "Escape", "Exit"
                    ' Layout is saved on close only if it was not reset during this session.
                    If _SaveLayoutOnClose Then CmsGridEx1.SaveLayoutToFile(IsolatedFileName)
                    Me.Close()
                Case "cmnSaveLayout"
                    CmsGridEx1.SaveLayoutToFile(IsolatedFileName)
                Case "cmnResetLayout"
                    cmsGridEx.ResetLayout(IsolatedFileName)
                    _SaveLayoutOnClose = False
                Case "StudentOut"
                    Dim msg As New Text.StringBuilder
                    ' Only the first error among the three boxes is reported, and nothing is
                    ' recorded.
                    If (ErrorProvider1.GetError(Me.txtRegDate) <> "") Then
                        SendMsg(ErrorProvider1.GetError(Me.txtRegDate))
                    ElseIf (ErrorProvider1.GetError(Me.txtSchoolYear) <> "") Then
                        SendMsg(ErrorProvider1.GetError(Me.txtSchoolYear))
                    ElseIf (ErrorProvider1.GetError(Me.txtStartDate) <> "") Then
                        SendMsg(ErrorProvider1.GetError(Me.txtStartDate))
                    Else
                        ' Only checked rows backed by an STInfo are processed; the rest are
                        ' skipped silently.
                        For Each selectedRow As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                            If selectedRow.DataRow IsNot Nothing AndAlso _
                                TypeOf selectedRow.DataRow Is BO.STInfo Then
                                Dim selectedST As BO.STInfo = CType(selectedRow.DataRow, BO.STInfo)
                                Try
                                    Dim RegQty As Integer = 0
                                    ' A code missing from the balance counts as 0, so the student
                                    ' gets a not-registered line and no entry is written.
                                    If _stBalanceList.ContainsKey(selectedST.Stcode) Then _
                                        RegQty = _stBalanceList.Item(selectedST.Stcode)
                                    If RegQty <= 0 Then
                                        msg.AppendFormat("Hoc sinh {0} chua dang ky cho toi ngay {1}", _
                                                         selectedST.Stcode, _
                                                         _selectedDate.Text)
                                        msg.AppendLine()
                                        Continue For
                                    End If

                                    ' The -1 quantity is recorded against the school year in the
                                    ' text box. The checks above only stop this when the reg date,
                                    ' school year or start date carries an error.
                                    BO.SM.StudentOut(selectedST.Stcode, _
                                                     _selectedDate, _
                                                     _startDate, _
                                                     txtSchoolYear.Text.Trim(), _
                                                     txtDescription.Text, -1)
                                    msg.AppendFormat("Hoc sinh {0} da dang ky nghi hoc ngay {1}", selectedST.Stcode, _selectedDate.Text)
                                    msg.AppendLine()
                                Catch qdbEx As Exception
                                    msg.AppendFormat("Giam hoc sinh {0} khong thuc hien duoc", selectedST.Stcode)
                                    msg.AppendLine(qdbEx.Message)
                                    msg.AppendLine()
                                End Try
                            End If
                        Next
                        ' The combined message is shown for confirmation and also sent, then the
                        ' list is rebuilt so it reflects the new entries.
                        ConfirmDialog.Confirm(msg.ToString())
                        SendMsg(msg.ToString)
                        RefreshUIPart()
                    End If

                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Any exception escaping a command, including from layout calls or closing, is
            ' reported through SendMsg.
            SendMsg(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The OK button takes the same validated path as the routed StudentOut command.
        RouteCommand("StudentOut")
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            ' Layout commands are handled by this part; every other grid menu command is forwarded
            ' through SendCmd with the sender's text.
            Case "cmnResetLayout", "cmnSaveLayout"
                RouteCommand(cmd)
            Case Else
                SendCmd(cmd, sender.ToString)
        End Select
    End Sub
End Class
