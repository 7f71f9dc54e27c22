' Shows, for one school year, which services each student is subscribed to, and lets the user
' change those subscriptions. The chosen year lives in _schoolYear. RefreshUIPart reloads the grid
' from that year, and every command that changes data calls it afterwards so the grid matches the
' new state. Update pulls subscriptions from cash receipts. AddService and RemoveService act on
' the checked rows collected by GetSelectedSTSubInfos. Any exception raised while handling a
' command is caught in RouteCommand and reported through SendMsg.
Imports velvatix
Imports velvatix.Helper
Imports CYTERIA.BO
Imports CYTERIA.BO.RS
Imports CYTERIA.BO.PB
Public Class SSUI
    Inherits UISheet

    Public Sub New(ByVal Args As Helper.velvatixCmdArgs)
        SecurityKey = "PSM.BO.SS"
        ' The grid starts with a blank list, so it has something to bind to before any year's data
        ' is loaded.
        _List = STSubInfoList.BlankSTSubInfoList
        InitializeComponent()
        ' VB runs field initializers before the rest of the constructor body, so this value
        ' replaces the String.Empty set on _schoolYear below and becomes the first year shown.
        _schoolYear = SYInfoList.Date2FirstSYCode(Today())
    End Sub
    Private _period As New Helper.SmartPeriod
    Public Overrides Function GetIdValue() As Object
        Return "SSUI"
    End Function
    Private _schoolYear As String = String.Empty
    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Đăng ký dịch vụ"
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg("CL")
        End Get
    End Property
    ''' <summary>
    ''' This column set is the fallback layout when no saved layout can be loaded, and it also
    ''' decorates the grid on every load.
    ''' </summary>
    Public Shared GridExCol_STSub() As GridExDecor.GridExCol = New GridExDecor.GridExCol() { _
    New GridExDecor.GridExCol("StCode", False), _
    New GridExDecor.GridExCol("StudentName", False), _
    New GridExDecor.GridExCol("StudentFirstName", False), _
    New GridExDecor.GridExCol("SchoolId", False), _
    New GridExDecor.GridExCol("ClassId", False), _
    New GridExDecor.GridExCol("ClassGroup", False), _
    New GridExDecor.GridExCol("Services", False) _
    }

    Private Sub SSUI_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        btnQuery.Visible = True
        ' If anything in this block throws, including loading the saved layout, the catch builds
        ' the grid from GridExCol_STSub instead.
        Try
            ActionBar1.AddCommand("|")
            ActionBar1.AddCommand("SchoolYear")
            ActionBar1.AddCommand("Update")
            ActionBar1.MakeupMyButtons()
            CmsGridEx1.LoadLayout(IsolatedFileName)
        Catch ex As Exception
            With GridEX1
                GridExDecor.PositioningColumns(GridEX1, GridExCol_STSub)
                GridExDecor.SetGridGlobalProperties(GridEX1)
            End With
        End Try
        ' These decoration steps run whichever path was taken above.
        With GridEX1
            GridExDecor.DecorateMeWithLayout(GridEX1, GridExCol_STSub)
            GridExDecor.ShowSelectColumn(GridEX1)
            GridExDecor.Add_Highlight_Styles(GridEX1)
            GridExDecor.RemoveAllFilters(GridEX1)
            GridExDecor.SetFirstCurrentCell(GridEX1)
            GridExDecor.SetKryptonThemes(GridEX1)
        End With

    End Sub

    ''' <summary>
    ''' The cached list is invalidated in both branches before data is fetched. An empty year yields
    ''' the blank list instead of a query.
    ''' </summary>
    Public Overrides Sub RefreshUIPart()
        If String.IsNullOrEmpty(_schoolYear) Then
            STSubInfoList.InvalidateCache()
            _List = STSubInfoList.BlankSTSubInfoList
        Else
            STSubInfoList.InvalidateCache()
            _List = STSubInfoList.GetSTSubInfoList(_schoolYear)
        End If
        BindBO()
        Me.Part.ValuesPrimary.Description = String.Format("Danh sách học sinh niên khóa {0}", _schoolYear)
    End Sub
    ''' <summary>
    ''' Rows whose DataRow is Nothing are skipped. An empty result is passed to BusinessRuleStop
    ''' with a prompt to select at least one student.
    ''' </summary>
    Private Function GetSelectedSTSubInfos() As List(Of STSubInfo)
        Dim lst As New List(Of STSubInfo)
        For Each gr As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
            If gr.DataRow Is Nothing = False Then
                lst.Add(CType(gr.DataRow, STSubInfo))
            End If
        Next
        If lst.Count = 0 Then ExceptionThower.BusinessRuleStop("Hãy chọn ít nhất 1 học sinh để xử lý")
        Return lst
    End Function
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                ' Query and SchoolYear share this handler. A cancelled choice, or picking the year
                ' already shown, returns without reloading.
                Case "Query", "SchoolYear"
                    Dim t = ValueSelector.SelectValue(SYInfoList.GetSYInfoList, "Chọn niên khóa để đăng ký dịch vụ")
                    If String.IsNullOrEmpty(t) OrElse _schoolYear = t Then Exit Sub

                    _schoolYear = t
                    RefreshUIPart()
                Case "Update"
                    ' A SchoolID of "00" is refused, since the message says this update can only
                    ' run from a school.
                    If psmContext.SchoolID = "00" Then ExceptionThower.BusinessRuleStop("Cập nhật danh sách đăng ký học sinh dựa trên phiếu thu chỉ có thể thực hiện được từ các trường")
                    If String.IsNullOrEmpty(_schoolYear) Then ExceptionThower.BusinessRuleStop("Hãy họn niên khóa trước")
                    ' cap gathers text from the update, and it is shown after the refresh only if
                    ' it is non-empty once trimmed.
                    Dim cap As New System.Text.StringBuilder
                    ST.Updated_STMOV_FromCashReceipts(cap, _schoolYear)
                    RefreshUIPart()
                    Dim msg = cap.ToString.Trim
                    If String.IsNullOrEmpty(msg) = False Then
                        ConfirmDialog.Confirm(msg)
                        SendMsg(msg)
                    End If
                Case "Refresh"
                    RefreshUIPart()
                Case "AddService"
                    Dim lstSTSubInfo = GetSelectedSTSubInfos()
                    Dim q = IRInfoList.GetIRInfoList
                    ' Only items flagged IsService are offered for subscription.
                    Dim p = From info As IRInfo In q Where info.IsService
                    Dim services = ValueSelector.SelectValue(p.ToList, "")
                    If String.IsNullOrEmpty(services) Then Exit Sub
                    ' Distinct makes sure a student checked in several rows is passed once.
                    Dim stcodes = (From si As STSubInfo In lstSTSubInfo Select si.Stcode).Distinct.ToList
                    Dim msg As String = String.Empty
                    ' msg is handed to SS.Subscribe, then shown and sent even if it is empty.
                    SS.Subscribe(_schoolYear, stcodes, services, msg)
                    RefreshUIPart()
                    ConfirmDialog.Confirm(msg)
                    SendMsg(msg)

                Case "RemoveService"
                    Dim lstSTSubInfo = GetSelectedSTSubInfos()
                    ' Each checked row's Services text is trimmed, and the distinct values are
                    ' joined and re-split on commas. For example, "A,B" and "B,C" become
                    ' {A,B,B,C}. Only whole strings are trimmed, so codes are matched exactly as
                    ' they sit between commas.
                    Dim it() As String = String.Join(",", (From si As STSubInfo In lstSTSubInfo Select Trim(si.Services)).Distinct.ToArray).Split(",")
                    Dim q = IRInfoList.GetIRInfoList
                    ' Only items that at least one selected student already has are offered for
                    ' removal.
                    Dim p = From info As IRInfo In q Where it.Contains(info.ItemCode)
                    Dim services = ValueSelector.SelectValue(p.ToList, "Chọn các dịch vụ bạn muốn hủy đăng ký")
                    ' A cancelled selection skips the unsubscribe and the refresh.
                    If String.IsNullOrEmpty(services) = False Then
                        Dim stcodes = (From si As STSubInfo In lstSTSubInfo Select si.Stcode).Distinct.ToList
                        Dim msg As String = String.Empty
                        SS.UnSubscribe_RunScript(_schoolYear, stcodes, services, msg)
                        RefreshUIPart()
                        ConfirmDialog.Confirm(msg)
                        SendMsg(msg)
                    End If
                Case Else
                    ' Commands not handled here fall through to the base sheet.
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub
End Class
