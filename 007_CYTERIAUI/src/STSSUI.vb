' Shows one student's service subscriptions in a grid sheet and lets the user change them. The
' constructor takes the student code from the command arguments and starts on a blank list.
' RefreshUIPart reloads the rows for _stCode, rebinds them and sets the part description.
' RouteCommand handles the action-bar commands: Query switches to another student, Update rebuilds
' registrations from cash receipts, and AddService and RemoveService change subscriptions for the
' checked rows. Each command that changes data ends with RefreshUIPart, and any exception raised
' inside a command is caught and passed to SendMsg.
Imports velvatix
Public Class STSSUI
    Inherits UISheet


    Public Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)
        MyBase.New()

        Me.SecurityKey = "PSM.BO.SS"

        ' Null arguments or a null ID leave _stCode empty, so RefreshUIPart keeps the blank list.
        If Args IsNot Nothing AndAlso Args.ID IsNot Nothing Then
            _stCode = Args.ID
        End If

        ' The grid starts on an empty list, and real rows arrive only through RefreshUIPart.
        _List = BO.STSubInfoList.BlankSTSubInfoList
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' This name is also the key passed to LoadLayout for the saved grid layout.
    ''' </summary>
    Public Overrides ReadOnly Property IsolatedFileName As String
        Get
            Return "STSSUI"
        End Get
    End Property

    ''' <summary>
    ''' These columns are positioned only when the saved layout fails to load, but they are
    ''' decorated on every load.
    ''' </summary>
    Public Shared GridExCol_STSub() As GridExDecor.GridExCol = _
      {
       New GridExDecor.GridExCol("StCode", False), _
       New GridExDecor.GridExCol("StudentName", False), _
       New GridExDecor.GridExCol("StudentFirstName", False), _
       New GridExDecor.GridExCol("SchoolId", False), _
       New GridExDecor.GridExCol("ClassId", False), _
       New GridExDecor.GridExCol("ClassGroup", False), _
       New GridExDecor.GridExCol("Services", False)}

    Private Sub STSSUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnQuery.Visible = True
        ' Any failure in this block falls back to default column positions and grid properties.
        ' That includes a failure in AddCommand, which also skips the rest of the block.
        Try
            Me.ActionBar1.AddCommand("|")
            Me.ActionBar1.AddCommand("Update")
            Me.ActionBar1.MakeupMyButtons()
            CmsGridEx1.LoadLayout(Me.IsolatedFileName)
        Catch ex As Exception
            GridExDecor.PositioningColumns(Me.GridEX1, GridExCol_STSub)
            GridExDecor.SetGridGlobalProperties(Me.GridEX1)
        End Try
        ' These styling steps run after either branch, so they apply over both a saved layout and
        ' the default one.
        GridExDecor.DecorateMeWithLayout(Me.GridEX1, GridExCol_STSub)
        GridExDecor.ShowSelectColumn(Me.GridEX1)

        GridExDecor.Add_Highlight_Styles(Me.GridEX1)
        GridExDecor.SetKryptonThemes(Me.GridEX1)
        btnQuery.Visible = True
    End Sub

    Public Overrides Function GetIdValue() As Object
        Return "STSSUI"
    End Function
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Đăng ký dịch vụ"
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return velvatix.Helper.SatResourceProxy.ResImg("CL")
        End Get
    End Property
   
    ''' <summary>
    ''' Both branches invalidate the cache first, so the list is read fresh. An empty code yields
    ''' the blank list.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        If String.IsNullOrEmpty(_stCode) Then
            BO.STSubInfoList.InvalidateCache()
            _List = BO.STSubInfoList.BlankSTSubInfoList
        Else
            BO.STSubInfoList.InvalidateCache()
            _List = BO.STSubInfoList.GetSTSubInfoListByStCode(_stCode)
        End If
        BindBO()

        ' For example, code S01 gives "S01-" followed by its description. An empty code gives a
        ' text that starts with "-".
        Part.ValuesPrimary.Description = String.Format("{0}-{1}", _stCode, BO.STInfoList.GetDescription(_stCode))
    End Sub
    Private _stCode As String = String.Empty

    ''' <summary>
    ''' Collects the checked rows that carry a data row. When none qualify it raises a business-rule
    ''' stop, so callers receive only non-empty lists.
    ''' </summary>
    Private Function GetSelectedSTSubInfos() As List(Of BO.STSubInfo)
        Dim rs As New List(Of BO.STSubInfo)
        For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
            If row.DataRow Is Nothing = False Then
                rs.Add(DirectCast(row.DataRow, BO.STSubInfo))
            End If
        Next
        If rs.Count = 0 Then velvatix.Helper.ExceptionThower.BusinessRuleStop("Hãy chọn ít nhất 1 học sinh để xử lý")
        Return rs

    End Function
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try

            Select Case cmd
                Case "Query"
                    Dim stCode As String = ValueSelector.SelectValue("ST", "Chọn học sinh khác để xem chi tiết", "")
                    ' A reload happens only for a non-empty code that differs from the current
                    ' one. An empty selection or the same student changes nothing.
                    If String.IsNullOrEmpty(stCode) = False AndAlso _stCode <> stCode Then
                        _stCode = stCode
                        RefreshUIPart()
                    End If
                Case "Update"
                    ' Update raises a business-rule stop when the context school ID is "00".
                    If BO.psmContext.SchoolID() = "00" Then
                        velvatix.Helper.ExceptionThower.BusinessRuleStop("Cập nhật danh sách đăng ký học sinh dựa trên phiếu thu chỉ có thể thực hiện được từ các trường")
                    End If
                    ' The update works on the first school year of the period built from "C".
                    Dim sy As String = BO.SYInfoList.Period2FirstSY(New velvatix.Helper.SmartPeriod("C"))
                    Dim rs As New System.Text.StringBuilder
                    ' The builder collects the text that SendMsg shows after the refresh.
                    BO.ST.Updated_STMOV_FromCashReceipts(rs, sy)

                    RefreshUIPart()
                    SendMsg(rs.ToString)

                Case "Refresh"
                    RefreshUIPart()
                Case "AddService"
                    'chọn thêm dịch vụ

                    Dim stInf As BO.STInfo = BO.STInfoList.GetSTInfo(Me._stCode)
                    ' Outside the "00" context, only students whose current school matches the
                    ' context school may be changed. The "00" context skips this check.
                    If BO.psmContext.SchoolID.Equals("00") = False AndAlso stInf.CurrentSchoolId.Equals(BO.psmContext.SchoolID) = False Then
                        velvatix.Helper.ExceptionThower.BusinessRuleStop("Học sinh {0}-{1} hiện là học sinh trường {2}{3}. Bạn chỉ có thể thêm dịch vụ cho học sinh trường mình ({4}).", _stCode, stInf.Description, stInf.CurrentSchoolId, vbCrLf, BO.psmContext.SchoolID)
                    End If

                    Dim sts As New List(Of BO.STSubInfo)
                    For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                        sts.Add(DirectCast(row.DataRow, BO.STSubInfo))
                    Next
                    If sts.Count = 0 Then velvatix.Helper.ExceptionThower.BusinessRuleStop("Chọn dòng trước khi thực hiện thêm dịch vụ")
                    ' Only items flagged IsService are offered for selection.
                    Dim lst As List(Of BO.PB.IRInfo) = BO.PB.IRInfoList.GetIRInfoList.Where(Function(inf) inf.IsService).ToList
                    Dim item As String = ValueSelector.SelectValue(lst, "", "")
                    If String.IsNullOrEmpty(item) = False Then
                        Dim res As String = String.Empty
                        For Each si As BO.STSubInfo In sts
                            ' Each checked row supplies its own school year. A row with no year
                            ' prompts for one, and an empty choice ends the loop, so rows already
                            ' processed stay subscribed.
                            Dim sy As String = si.SchoolYear
                            If String.IsNullOrEmpty(sy) Then
                                sy = ValueSelector.SelectValue(BO.SYInfoList.GetSYInfoList, "Chọn niên khóa để đăng ký dịch vụ", "")
                                If String.IsNullOrEmpty(sy) Then Exit For
                            End If
                            ' Subscribe always receives the sheet's student code _stCode, not a
                            ' code read from the row.
                            BO.SS.Subscribe(sy, New String() {_stCode}, item, res)
                        Next
                        RefreshUIPart()
                        SendMsg(res)
                    End If
                Case "RemoveService"
                    'xóa dịch vụ
                    Dim stInf As BO.STInfo = BO.STInfoList.GetSTInfo(Me._stCode)
                    If BO.psmContext.SchoolID.Equals("00") = False AndAlso stInf.CurrentSchoolId.Equals(BO.psmContext.SchoolID) = False Then
                        velvatix.Helper.ExceptionThower.BusinessRuleStop("Học sinh {0}-{1} hiện là học sinh trường {2}{3}. Bạn chỉ có thể bớt dịch vụ cho học sinh trường mình ({4}).", _stCode, stInf.Description, stInf.CurrentSchoolId, vbCrLf, BO.psmContext.SchoolID)
                    End If
                    Dim sts As List(Of BO.STSubInfo) = Me.GetSelectedSTSubInfos
                    ' Example: rows with Services "A, B" and "B" join to "A, B,B", which becomes
                    ' "A,B,B" and splits to {A, B, B}. Only items whose ItemCode is in that set
                    ' are offered.
                    Dim svstr As String = String.Join(",", (From si As BO.STSubInfo In sts Select si.Services Distinct).ToArray)
                    svstr = svstr.Replace(" ", String.Empty)
                    Dim ds As String() = svstr.Split(","c)
                    Dim item As String = ValueSelector.SelectValue(BO.PB.IRInfoList.GetIRInfoList.Where(Function(inf) ds.Contains(inf.ItemCode)).ToList, "Chọn các dịch vụ bạn muốn hủy đăng ký", "")
                    If String.IsNullOrEmpty(item) = False Then
                        Dim res As String = String.Empty
                        For Each si As BO.STSubInfo In sts
                            ' Rows with no services are skipped. Every other row unsubscribes the
                            ' chosen item in its own school year.
                            If String.IsNullOrEmpty(si.Services) Then
                                Continue For
                            End If
                            BO.SS.UnSubscribe(si.SchoolYear, New String() {_stCode}, item, res)
                        Next
                        RefreshUIPart()
                        SendMsg(res)

                    End If
                Case Else
                    ' Commands not listed here, such as those defined by the base sheet, go to the
                    ' base handler.
                    MyBase.RouteCommand(cmd)

            End Select

        Catch ex As Exception
            ' Business-rule stops and all other exceptions end up here and are shown as a message.
            SendMsg(ex)
        End Try
    End Sub

End Class
