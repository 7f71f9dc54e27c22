' Moves registered students from the current school to another school. RefreshUIPart rebuilds the
' grid from SM records up to the selected date, keeps only students whose summed Qty for the
' chosen school year is positive, and caches every student's sum in _stBalanceList. The validators
' for date, school year and destination set the fields the move reads and leave error text in
' ErrorProvider1. The StudentMove command, from the OK button or F7, checks that error text first.
' For each checked student it writes an out record and a move record, updates the student's
' current school and collects a report.
Imports velvatix
Imports velvatix.Helper
Imports velvatix.UI
Imports CYTERIA.BO
Imports Janus.Windows.GridEX
Public Class SMTRNUI


    Inherits UIPart

    Sub New()
        MyBase.New()

        SecurityKey = String.Format("{0}.{1}", GetType(SMList).ToString, "StudentMove")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._selectedDate.Date = Today
        ' The default school year is derived from today's date and filters the list until
        ' txtSchoolYear validates a new code.
        Me._SYCode = SYInfoList.Date2FirstSYCode(Me._selectedDate.Date)
        ' The list is created once and bound to the grid; RefreshUIPart clears and refills this
        ' same instance.
        Me._RegStudents = New List(Of STInfo)
    End Sub
    Public Overrides Function GetIdValue() As Object
        Return "SMTRNUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr("StudentMove")
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("StudentMove")
        End Get
    End Property


    ''' <summary>
    ''' Set only when a destination code passes validation, so it can hold an older valid value
    ''' while the error text blocks the move.
    ''' </summary>
    Dim _destinationSchool As String = String.Empty
    Dim _selectedDate As SmartDate
    Dim _SYCode As String
    Dim _theList As SMList
    Dim _RegStudents As List(Of STInfo)
    ''' <summary>
    ''' Per-student sum of Qty for the selected year up to the date, including zero and negative
    ''' sums; StudentMove reads it to skip students with no positive balance.
    ''' </summary>
    Dim _stBalanceList As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)()

    ''' <summary>
    ''' Layout file name shared by load, save and reset.
    ''' </summary>
    Dim IsolatedFileName As String = "SMTRN"
    ''' <summary>
    ''' Cleared by cmnResetLayout so that closing does not write the current layout back over the
    ''' reset one.
    ''' </summary>
    Dim _SaveLayoutOnClose As Boolean = True

    Private Sub SMTRNUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnFirst.Visible = False
        Me.btnNext.Visible = False
        Me.btnPrevious.Visible = False
        Me.btnLast.Visible = False
        Me.btnNavPosition.Visible = False
        Me.txtRegDate.Text = Me._selectedDate.Text()
        Me.txtSchoolYear.Text = Me._SYCode
        ' Binding the empty list and calling RetrieveStructure creates the columns before a saved
        ' layout is applied.
        Me.GridEX1.DataSource = _RegStudents
        Me.GridEX1.RetrieveStructure()
        ' If loading the saved layout fails for any reason, default grid properties and column
        ' positions are applied instead.
        Try
            Me.CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            GridExDecor.SetGridGlobalProperties(Me.GridEX1)
            GridExDecor.PositioningColumns(Me.GridEX1, SMQUI.GridExCol_SMQ)
        End Try

        Localization.Localize(Me.GridEX1)
        GridExDecor.DecorateMeWithLayout(Me.GridEX1, SMQUI.GridExCol_SMQ)
        GridExDecor.SetKryptonThemes(Me.GridEX1)

        ' The validators run by hand so the error provider reflects the initial destination and
        ' school year, and a valid school year also triggers RefreshUIPart to fill the grid.
        txtDestinationSchool_Validated(Nothing, Nothing)
        txtSchoolYear_Validated(Nothing, Nothing)

    End Sub

    Private Sub txtRegDate_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegDate.Validated
        Try
            ' Text that SmartDate cannot parse throws, and the message lands in the error
            ' provider, which then blocks StudentMove.
            Me._selectedDate.Text = Me.txtRegDate.Text.Trim
            ' Writes the parsed date back so the box shows its normalized form.
            Me.txtRegDate.Text = Me._selectedDate.Text()
            Me.ErrorProvider1.SetError(Me.txtRegDate, "")
            Me.RefreshUIPart()
        Catch ex As Exception
            Me.ErrorProvider1.SetError(Me.txtRegDate, ex.Message)
        End Try
    End Sub

    Private Sub txtSchoolYear_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSchoolYear.Validated
        ' Only two digits, a hyphen and two digits pass, e.g. "08-09"; "8-09" or "2008-09" fails
        ' and keeps the previous _SYCode.
        If System.Text.RegularExpressions.Regex.IsMatch(Me.txtSchoolYear.Text.Trim, "^[0-9]{2}-[0-9]{2}$") Then
            Me.ErrorProvider1.SetError(Me.txtSchoolYear, "")
            ' The text is stored trimmed, so it matches the filter in RefreshUIPart and the
            ' records written by the move.
            Me._SYCode = Me.txtSchoolYear.Text.Trim
            Me.RefreshUIPart()
        Else
            Me.ErrorProvider1.SetError(Me.txtSchoolYear, "Niên khóa phải nhập theo dạng NN-NN. ví dụ 08-08, 08-09")
        End If
    End Sub

    Private Sub txtDestinationSchool_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDestinationSchool.Validated
        Try
            Dim destSchID As String = Me.txtDestinationSchool.Text.Trim

            Dim _SCinfo As SCInfo = Nothing
            ' The code must exist in SCInfoList and differ from the current school; otherwise the
            ' error text is set and the move is refused.
            If SCInfoList.ContainsCode(destSchID, _SCinfo) AndAlso Me.txtDestinationSchool.Text.Trim <> psmContext.SchoolID Then
                Me._destinationSchool = Me.txtDestinationSchool.Text.Trim
                Me.ErrorProvider1.SetError(Me.txtDestinationSchool, "")
            Else
                Me.ErrorProvider1.SetError(Me.txtDestinationSchool, String.Format("Mã trường chuyển đến phải hợp lệ và khác trường chuyển đi ({0})", psmContext.SchoolID))
            End If
        Catch ex As Exception
            Me.ErrorProvider1.SetError(Me.txtDestinationSchool, ex.Message)
        End Try

    End Sub
    Public Overrides Sub RefreshUIPart()
        ' Nothing loads while the date box is empty.
        If Me.txtRegDate.Text.Trim = "" Then Exit Sub

        Me.lbListName.Values.Text = String.Format("Danh sách học sinh đang đăng ký trong niên khóa {0} tại thời điểm ngày:", _SYCode)
        Me.lbListName.Values.ExtraText = Me._selectedDate.Text
        ' The cache is invalidated so GetSTInfoList below returns student data changed by a move.
        STInfoList.InvalidateCache()
        Me._theList = SMList.GetSMListByRegDate(Me._selectedDate)
        ' Records are fetched by date, then filtered in memory by the trimmed school-year code.
        Dim _obj = From _sm1 In Me._theList Where _sm1.SchoolYear = Me._SYCode.Trim
        'kiem ke, chi dem hoc sinh duoc dang ky
        Dim _grpby = From submd As SM In _obj Group submd By Code = submd.Stcode Into StQty = Sum(submd.Qty) Select Code, StQty
        Dim qtyInfo = From _grp In _grpby Where _grp.StQty > 0

        Dim stList As List(Of String) = (From info In qtyInfo Select info.Code).ToList

        ' Rebuilt on each refresh to match the grid; grouping yields each code once, so Add does
        ' not meet a duplicate key.
        _stBalanceList.Clear()
        For Each k In _grpby
            _stBalanceList.Add(k.Code, k.StQty)
        Next

        'Filter st list
        Me._RegStudents.Clear()
        ' Rows follow the order of STInfoList, not of the SM records.
        For Each sti In STInfoList.GetSTInfoList
            If stList.Contains(sti.Stcode) Then
                Me._RegStudents.Add(sti)
            End If
        Next
        Try

            ' Clearing DataSource before reassigning the same list instance makes the grid rebind
            ' to its new contents; binding errors are ignored.
            Me.GridEX1.DataSource = Nothing

            Me.GridEX1.DataSource = Me._RegStudents
        Catch ex As Exception

        End Try
        GridExDecor.ShowSelectColumn(Me.GridEX1)
        GridExDecor.SetFirstCurrentCell(Me.GridEX1)
    End Sub
    Private Function GetCurrentSM() As STInfo
        ' Accepts only a current row backed by STInfo; otherwise a business-rule stop is raised.
        If Not Me.GridEX1.CurrentRow Is Nothing AndAlso Not Me.GridEX1.CurrentRow.DataRow Is Nothing AndAlso TypeOf (Me.GridEX1.CurrentRow.DataRow) Is STInfo Then
            Return DirectCast(Me.GridEX1.CurrentRow.DataRow, STInfo)
        Else
            ExceptionThower.BusinessRuleStop("Hãy chọn một hs đế chuyển đi")
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Any exception from a command is caught at the end and sent as a message.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try


            Select Case cmd
                Case "Escape", "Exit"
                    If Me._SaveLayoutOnClose Then
                        Me.CmsGridEx1.SaveLayoutToFile(Me.IsolatedFileName)
                    End If
                    Me.Close()

                Case "cmnSaveLayout"
                    Me.CmsGridEx1.SaveLayoutToFile(Me.IsolatedFileName)

                Case "cmnResetLayout"
                    cmsGridEx.ResetLayout(Me.IsolatedFileName)
                    Me._SaveLayoutOnClose = False
                Case "StudentMove"
                    'thuc hien lenh
                    Dim msgSB As Text.StringBuilder = New Text.StringBuilder
                    ' Errors are checked in the order date, destination, school year; the first
                    ' non-empty one is sent and the move is aborted.
                    If Me.ErrorProvider1.GetError(Me.txtRegDate) <> "" Then
                        Me.SendMsg(Me.ErrorProvider1.GetError(Me.txtRegDate))
                        Exit Sub
                    ElseIf Me.ErrorProvider1.GetError(Me.txtDestinationSchool) <> "" Then
                        Me.SendMsg(Me.ErrorProvider1.GetError(Me.txtDestinationSchool))
                        Exit Sub
                    ElseIf Me.ErrorProvider1.GetError(Me.txtSchoolYear) <> "" Then
                        Me.SendMsg(Me.ErrorProvider1.GetError(Me.txtSchoolYear))
                        Exit Sub
                    Else
                        Dim _SelectedStudents As List(Of STInfo) = GetSelectedStInfo()

                        If ConfirmDialog.Confirm("Chuyển {0} học sinh được chọn sang trường {1}?", _SelectedStudents.Count, _destinationSchool) = Windows.Forms.DialogResult.OK Then

                            For Each _StInfo As STInfo In _SelectedStudents
                                Dim currDurationDay As Integer = 0
                                ' A student missing from the balance map counts as 0 and is
                                ' skipped with a note, and the loop goes on with the rest.
                                If Me._stBalanceList.ContainsKey(_StInfo.Stcode) Then
                                    currDurationDay = Me._stBalanceList.Item(_StInfo.Stcode)
                                End If
                                If currDurationDay <= 0 Then
                                    msgSB.AppendFormat("Học sinh {0} chưa đăng ký cho tới ngày {1}", _StInfo.Stcode, Me._selectedDate.Text)
                                    msgSB.AppendLine()
                                    Continue For
                                End If
                                ' The out record at this school is tagged with the destination,
                                ' and the move record with the source school, each followed by the
                                ' user's description.
                                SM.StudentOut(_StInfo.Stcode, _selectedDate, _selectedDate, Me._SYCode, String.Format("(TO:{0}){1}", Me._destinationSchool, Me.txtDescription.Text), -1)
                                Dim NewSM As SM = SM.StudentMove(_StInfo.Stcode, Me._destinationSchool, Me._SYCode, Me._selectedDate, String.Format("(FROM:{0}){1}", psmContext.SchoolID, Me.txtDescription.Text))
                                msgSB.AppendFormat("Học sinh {0} chuyển từ trường {1} sang trường {2} ngày {3}", _StInfo.Stcode, psmContext.SchoolID, Me._destinationSchool, Me._selectedDate.Text)
                                msgSB.AppendLine()
                                ' If updating the student's current school fails, the error is
                                ' logged and added to the report, but the records already written
                                ' stay and the loop continues.
                                Try
                                    Dim theSt As ST = ST.GetST(_StInfo.Stcode)
                                    theSt.CurrentSchoolId = Me._destinationSchool
                                    theSt.Save()
                                    msgSB.AppendFormat("HS {0} hiện thuộc trường {1}", _StInfo.Stcode, Me._destinationSchool)
                                    msgSB.AppendLine()
                                Catch ex As Exception
                                    TextLogger.Log(ex)
                                    msgSB.Append(ex.Message)
                                End Try
                            Next

                            ' The same report is shown in a dialog and sent as a message.
                            ConfirmDialog.Confirm(msgSB.ToString)
                            SendMsg(msgSB.ToString)
                        Else
                            SendMsg("Hủy tác vụ chuyển học sinh")
                        End If


                    End If
                    ' Refreshing after a confirmed or cancelled move rebuilds the grid and
                    ' balances, so students whose sum is no longer positive drop out.
                    Me.RefreshUIPart()
                    TextLogger.Flush("LanletecCSM")
                Case Else
                    MyBase.RouteCommand(cmd)


            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.RouteCommand("StudentMove")
    End Sub

    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' F7 runs the same command as the OK button.
        If e.KeyCode = Keys.F7 Then
            Me.RouteCommand("StudentMove")
        Else
            MyBase.KeyDownHandler(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Layout commands are handled here; every other menu command is forwarded with the sender's
    ''' text.
    ''' </summary>
    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            Case "cmnResetLayout", "cmnSaveLayout"
                Me.RouteCommand(cmd)
            Case Else
                Me.SendCmd(cmd, sender.ToString)
        End Select
    End Sub
    ''' <summary>
    ''' Collects the checked rows backed by STInfo; with none checked, a business-rule stop is
    ''' raised before the confirm dialog.
    ''' </summary>
    Private Function GetSelectedStInfo() As List(Of STInfo)
        Dim _result As New List(Of STInfo)
        For Each gRow As GridEXRow In Me.GridEX1.GetCheckedRows
            If Not gRow.DataRow Is Nothing AndAlso TypeOf (gRow.DataRow) Is STInfo Then
                _result.Add(DirectCast(gRow.DataRow, STInfo))
            End If
        Next
        If _result.Count = 0 Then
            ExceptionThower.BusinessRuleStop("Hãy chọn ít nhất 1 học sinh để tiến hành tác vụ")
        End If
        Return _result
    End Function
End Class
