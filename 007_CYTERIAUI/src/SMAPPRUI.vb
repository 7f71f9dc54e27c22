' Screen listing student transfer-in records still waiting for approval, shown in a Janus GridEX.
' On load the action bar commands are adjusted and the grid layout is restored from a saved file,
' or rebuilt from the column table on failure. RouteCommand handles the current grid row. Approval
' checks the school, confirms through SMAPPRDialog, registers or updates the student-in entry, and
' then sets the student's current school. Cancel deletes the movement and its finance data.
' RefreshUIPart reloads the unapproved list and rebinds it after each command.
Imports CYTERIA.BO
Imports velvatix.Helper

Public Partial Class SMAPPRUI: Inherits UISheet
  #Region " Define grid styles "
  ''' <summary>
  ''' Column table keyed by bound field names, used for both positioning and decoration; only LineNo
  ''' carries an aggregate, a Count with format "000", so the grid footer shows the number of
  ''' pending rows.
  ''' </summary>
  Public Shared GridExCol_SMQ As GridExDecor.GridExCol()= { _
                            New GridExDecor.GridExCol("LineNo", "", "000", Janus.Windows.GridEX.AggregateFunction.Count, False), _
                            New GridExDecor.GridExCol("Stcode", "ST", False), _
                            New GridExDecor.GridExCol("StudentName", False), _
                            New GridExDecor.GridExCol("StudentFirstName", False), _
                            New GridExDecor.GridExCol("ClassID", False), _
                            New GridExDecor.GridExCol("RegDate", False), _
                             New GridExDecor.GridExCol("RegWeek", False), _
                            New GridExDecor.GridExCol("StartDate", True), _
                            New GridExDecor.GridExCol("StartWeek", False), _
                            New GridExDecor.GridExCol("TransferInFrom", False), _
                            New GridExDecor.GridExCol("Descriptn", True), _
                            New GridExDecor.GridExCol("isNewStudent", True), _
                            New GridExDecor.GridExCol("MvmntType", False)}

  #End Region
  Public Overrides Function GetIdValue() As Object
    Return "SMAPPR"
  End Function

  Public Overrides ReadOnly Property PartTitle() As String
    Get
      Return "Danh sách học sinh chuyển tới - chờ phê duyệt"
    End Get
  End Property

  Public Overrides ReadOnly Property IsolatedFileName() As String
    Get
      Return "SMAPPRUI"
    End Get
  End Property

  Public Overrides ReadOnly Property Image() As System.Drawing.Image
    Get
      Return velvatix.Helper.SatResourceProxy.ResImg("Approval")
    End Get
  End Property

  Public Sub New()
    ' LDInfo cache is invalidated before the list is built, so the screen is not served stale
    ' cached lookup data.
    BO.LA.LDInfo.InvalidateCache()
    ' Starting list from NewSMList; RefreshUIPart later replaces it with SMList.GetUnApprovedSM.
    _list = SMList.NewSMList
    ' This call is required by the Windows Form Designer.
    Me.InitializeComponent()
    ' Security key is the full type name of SMList, not of this screen.
    SecurityKey = GetType(SMList).ToString
    ' Add any initialization after the InitializeComponent() call.

  End Sub
  Public Overrides ReadOnly Property ExtendedDescriptn() As String
    Get
      Return velvatix.Helper.SmartPeriod.CurrentPeriod.Text
    End Get
  End Property

  Private Sub SMAPPRUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If Not Me.DesignMode Then
      ActionBar1.RemoveCommand("Select")
      ActionBar1.RemoveCommand("GenerateRevenue")
      ActionBar1.RemoveCommand("StudentIn")
      ActionBar1.RemoveCommand("StudentOut")
      ActionBar1.RemoveCommand("StudentMove")
      ' Approval is offered only when the user's school ID is not "00"; StudentCancel is added for
      ' every school.
      If psmContext.SchoolID<>"00" Then  ActionBar1.AddCommand("Approval")
      ActionBar1.AddCommand("StudentCancel")
      ActionBar1.MakeupMyButtons()
    End If
    Try
      ' Any failure loading the saved layout falls back to global grid properties plus column
      ' positions from GridExCol_SMQ; the decoration steps below run in both cases.
      CmsGridEx1.LoadLayout(_List.IsolatedFileName)
    Catch ex As Exception
      GridExDecor.SetGridGlobalProperties(GridEX1)
      GridExDecor.PositioningColumns(GridEX1, GridExCol_SMQ)
    End Try
    GridExDecor.HideSelectColumn(GridEX1)
    GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_SMQ)
    GridExDecor.Add_Highlight_Styles(GridEX1)
    GridExDecor.SetKryptonThemes(GridEX1)
  End Sub

  Private Function GetCurrentSM() As SM
    ' Only a current row whose DataRow is an SM is returned; otherwise BusinessRuleStop is raised
    ' with a "choose a row" message, and Nothing is returned if that call comes back.
    If GridEX1.CurrentRow IsNot Nothing AndAlso GridEX1.CurrentRow.DataRow IsNot Nothing AndAlso TypeOf GridEX1.CurrentRow.DataRow Is SM Then
      Return GridEX1.CurrentRow.DataRow
    End If
    velvatix.Helper.ExceptionThower.BusinessRuleStop("Hãy chọn một dòng chuyển để phê duyệt")
    Return Nothing
  End Function
  Protected Overrides Sub RouteCommand(ByVal cmd As String)
    Try
      Select Case cmd
        Case "Select"
          Using dlg As New SMAPPRDialog(GetCurrentSM)
            dlg.ShowDialog()
          End Using
        Case "Approval"
          Dim s As New Text.StringBuilder
          Dim current As SM = GetCurrentSM()
          ' Prefix match on the record's SchoolID, so a user of school "01" may approve records
          ' whose SchoolID begins with "01" but not "02...".
          If Not current.SchoolID.StartsWith(psmContext.SchoolID) Then
            SendMsg("Học sinh bạn muốn duyệt không chuyển đến trường {0} của bạn", psmContext.SchoolID)
            Exit Sub
          End If
          Using dlg As New SMAPPRDialog(current)
            dlg.Text = "Phê duyệt chuyển học sinh"

            ' Any dialog result other than OK stops here, before any data is changed.
            If dlg.ShowDialog <> Windows.Forms.DialogResult.OK Then
              SendMsg ("Hoãn tác vụ chuyển trường")
              Exit Sub
            End If
          End Using

          Try
            ' A record whose Status holds only blanks, e.g. " ", is left alone; a non-blank Status
            ' deletes the stored SM row first.
            If Not String.IsNullOrEmpty(current.Status) AndAlso Not String.IsNullOrEmpty(current.Status.Trim) Then _
                SM.DeleteSM(current.SchoolID, current.LineNo)

            ' A student already registered for that school year is only updated after the user
            ' confirms; declining leaves the record unchanged and adds no text for this step.
            If SM.Exists(current.Stcode, current.SchoolYear) Then
              If ConfirmDialog.Confirm("Học sinh {0} đã được đăng ký vào trường {1} từ trước. Thay đổi thông tin đăng ký:{2}, +Nội dung: {3}{2} +Ngày : {4}", _
                                    current.Stcode, psmContext.SchoolID, Environment.NewLine, current.Descriptn, current._regDate) = Windows.Forms.DialogResult.OK Then
                SM.UpdateNewStudentInInfo(current.SchoolYear, current.Stcode, current.Descriptn, current._regDate.DBValue.ToString)
                s.AppendFormat("Học sinh {0} được phê duyệt chuyển vào trường ngày {1}", current.Stcode, current.RegDate)
              End If
            Else
              SM.StudentIn(current.Stcode, current._regDate, current._startDate, current.SchoolYear, current.Descriptn, 1)
              s.AppendFormat("Học sinh {0} được phê duyệt chuyển vào trường ngày {1}", current.Stcode, current.RegDate)
              s.AppendLine()
            End If
          Catch ex As Exception
            s.Append(ex.Message)
            s.AppendLine()
          End Try
          Try
            Dim stu As ST = BO.ST.GetST(current.Stcode)
            ' School ID is filled to two characters with '0' by Str.FitRight before saving on the
            ' student.
            stu.CurrentSchoolId = velvatix.Helper.Str.FitRight(current.SchoolID, 2, "0"c)
            stu.Save()
            s.AppendFormat("Hs {0}-{1} {2} hiện thuộc trường {3}", stu.Stcode, stu.StudentName, stu.StudentFirstName, stu.CurrentSchoolId)
          Catch ex As Exception
            s.Append(ex.Message)
            TextLogger.Log(ex)
          End Try
          ' One combined message reports both steps, then the list is reloaded so the handled row
          ' disappears if it is no longer unapproved.
          SendMsg(s.ToString)
          RefreshUIPart()
          TextLogger.Flush("LanletecCSM")
        ' Reject takes the same path; if the user declines, nothing is deleted, but an empty
        ' message is still sent and the list refreshed.
        Case "StudentCancel", "Reject"
          Dim s As New Text.StringBuilder
          Dim current As SM = GetCurrentSM()
          If ConfirmDialog.Confirm("Hủy thông báo chuyển trường của học sinh {0}({1}) ?", current.Stcode, current.StudentInfo.Description) = Windows.Forms.DialogResult.OK Then
            SM.DeleteSM(current.SchoolID, current.LineNo)
            ' Finance data keyed by the same LineNo and SchoolID is removed together with the
            ' movement row.
            SM_FinData.DeleteSM_FinData(current.LineNo, current.SchoolID)
            s.AppendFormat("Học sinh {0} hủy chuyển vào trường {1}", current.Stcode, psmContext.SchoolID)
            s.AppendLine()
          End If
          SendMsg(s.ToString)
          RefreshUIPart()
        Case Else
          MyBase.RouteCommand(cmd)
      End Select
    Catch ex As Exception
      SendMsg(ex)
      TextLogger.Log(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Nạp lại đối tượng mới.
  '''  Nạp lại bộ dữ liệu vào list
  '''  Thực hiện databind trên list
  ''' </summary>
  Public Overrides Sub RefreshUIPart()
    ' Reloads only unapproved entries, then rebinds; the header description is set to the current
    ' period text, the same value ExtendedDescriptn returns.
    _List = SMList.GetUnApprovedSM()
    Me.BindBO()
    Part.ValuesPrimary.Description = SmartPeriod.CurrentPeriod().Text
    GridExDecor.HideSelectColumn(GridEX1)
    GridExDecor.SetFirstCurrentCell(GridEX1)
  End Sub
End Class
