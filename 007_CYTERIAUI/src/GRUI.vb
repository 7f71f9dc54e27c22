' Lists subscriptions for one school year, period and site set in a grid, and turns the checked
' rows into revenue journal entries that can be previewed, posted, or exported as a report or
' Excel file. Refresh rebuilds the list from the shared filter fields _schoolYear, _period and
' _sites, then rebinds the grid and updates the header button captions. Header button clicks and
' action bar commands both go through RouteCommand, which catches every exception and shows it as
' a message. Commands that act on students call GetSelected first, which stops with a business
' rule error when no row is checked.
Imports CYTERIA.BO
Imports velvatix.Helper
Partial Public Class GRUI
    Inherits UISheet

    ''' <summary>
    ''' Column layout for the grid. The load handler uses it to position columns only when the saved
    ''' layout fails to load, and then decorates the grid with it every time. Each revenue kind (HP,
    ''' TA, TX, OS) has a plan column, a hidden posted column and a yellow difference column, all
    ''' summed in the totals row. The coefficient column shows three decimals.
    ''' </summary>
    Public Shared GridExCol_GR() As GridExDecor.GridExCol = { _
    New GridExDecor.GridExCol("StCode", False), _
    New GridExDecor.GridExCol("StudentName", False), _
    New GridExDecor.GridExCol("StudentFirstName", False), _
    New GridExDecor.GridExCol("SchoolId", False), _
    New GridExDecor.GridExCol("ClassId", False), _
    New GridExDecor.GridExCol("Services", False), _
    New GridExDecor.GridExCol("ToCollectFee", False), _
    New GridExDecor.GridExCol("StartDate", False), _
    New GridExDecor.GridExCol("Coefficent", "", "0.000", Janus.Windows.GridEX.AggregateFunction.None, False), _
    New GridExDecor.GridExCol("PlanHP", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
    New GridExDecor.GridExCol("HP_Posted", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._hide = True}, _
    New GridExDecor.GridExCol("DifHP", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._backColor = Color.LightYellow}, _
    New GridExDecor.GridExCol("PlanTA", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
    New GridExDecor.GridExCol("TA_Posted", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._hide = True}, _
    New GridExDecor.GridExCol("DifTA", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._backColor = Color.LightYellow}, _
    New GridExDecor.GridExCol("PlanTX", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
    New GridExDecor.GridExCol("TX_Posted", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._hide = True}, _
    New GridExDecor.GridExCol("DifTX", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._backColor = Color.LightYellow}, _
    New GridExDecor.GridExCol("PlanOS", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
    New GridExDecor.GridExCol("OS_Posted", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._hide = True}, _
    New GridExDecor.GridExCol("DifOS", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False) With {._backColor = Color.LightYellow}}

    ''' <summary>
    ''' The constructor sets the current period and derives the school year from today's date; the
    ''' selector commands change both.
    ''' </summary>
    Private _period As New SmartPeriod
    Private _schoolYear As String = String.Empty
    ''' <summary>
    ''' Comma-joined school ids chosen with the site button. Refresh overwrites it with the user's
    ''' own school whenever that school is not "00".
    ''' </summary>
    Private _sites As String = "ALL"


    Public Overrides Function GetIdValue() As Object
        Return "GRUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return "Tạo doanh thu dịch vụ"
        End Get
    End Property

    ''' <summary>
    ''' _List is set to an empty list before the designer code runs, so it holds a list object
    ''' before the first Refresh.
    ''' </summary>
    Public Sub New()

        _List = SubscriptionList.EmptyList

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _period.Text = SmartPeriod.CurrentPeriod.Text
        _schoolYear = SYInfoList.Date2FirstSYCode(Today)
        SecurityKey = "psm.BO.LA.GR"
        btnNavPosition.Visible = False
        ' Replaces the header's default buttons so that only site, school year, period and close
        ' appear, in that order.
        Part.ButtonSpecs.Clear()
        Part.ButtonSpecs.Add(btnSite)
        Part.ButtonSpecs.Add(btnSY)
        Part.ButtonSpecs.Add(btnPeriod)
        Part.ButtonSpecs.Add(btnClose)

    End Sub

    ''' <summary>
    ''' These header buttons carry the current filter values in ExtraText, and their clicks reach
    ''' RouteCommand through btnSpec_Click.
    ''' </summary>
    Private WithEvents btnPeriod As New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents btnSY As New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents btnSite As New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

    ''' <summary>
    ''' The action bar commands added here are the names RouteCommand handles. If anything in the
    ''' try block fails, the catch falls back to global grid properties and column positions from
    ''' GridExCol_GR. The decoration steps after the block run in both cases.
    ''' </summary>
    Private Sub GRUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Not DesignMode Then
                ActionBar1.Cmds = New String() {}
                ActionBar1.AddCommand("UpdateStartDate")
                ActionBar1.AddCommand("Update")
                ActionBar1.AddCommand("|")
                ActionBar1.AddCommand("Select")
                ActionBar1.AddCommand("Report")
                ActionBar1.AddCommand("Excel")
                ActionBar1.AddCommand("|")
                ActionBar1.AddCommand("Preview")
                ActionBar1.AddCommand("Post")
                ActionBar1.MakeupMyButtons()
                btnQuery.Visible = True
            End If

            ' Refresh runs before LoadLayout because the layout file name comes from the list that
            ' Refresh builds.
            Refresh()
            CmsGridEx1.LoadLayout(_List.IsolatedFileName)
        Catch ex As Exception
            GridEX1.SetGridGlobalProperties()
            GridEX1.PositioningColumns(GridExCol_GR)
        End Try
        GridEX1.DecorateMeWithLayout(GridExCol_GR)
        GridEX1.AddRowFormat_Base_On_Revenue_Posting_Status()
        GridEX1.ShowSelectColumn()
        GridEX1.SetKryptonThemes()
        GridEX1.RemoveAllFilters()
        GridEX1.SetFirstCurrentCell()
    End Sub
    ''' <summary>
    ''' Reloads the subscription list for the current school year, period and sites. It then rebinds
    ''' the grid and refreshes the captions of the three filter buttons.
    ''' </summary>
    Public Overrides Sub Refresh()
        Cursor = Cursors.WaitCursor
        ' A user whose school id is not "00" is pinned to that school: id "05" makes _sites "05",
        ' whatever was chosen before. Id "00" keeps the current selection.
        If psmContext.SchoolID() <> "00" Then _sites = psmContext.SchoolID()
        ' Without a period nothing is reloaded, and the previously bound list stays in the grid.
        If _period.IsEmpty Then
            SendMsg("Bạn chưa chọn kỳ")
            Return
        End If
        ' The list is reset first so that a failed load leaves the grid bound to an empty list
        ' instead of the previous results.
        _List = SubscriptionList.EmptyList
        Try
            _List = New SubscriptionList(_schoolYear, _period.toSunPeriod, _sites)
        Catch ex As Exception
            SendMsg(ex)
        End Try
        BindBO()
        btnPeriod.Style = ComponentFactory.Krypton.Toolkit.PaletteButtonStyle.Standalone
        btnPeriod.Text = "Kỳ:"
        btnPeriod.ExtraText = _period.Text
        btnSY.Style = ComponentFactory.Krypton.Toolkit.PaletteButtonStyle.Standalone
        btnSY.Text = "Niên khóa:"
        btnSY.ExtraText = _schoolYear
        btnSite.Style = ComponentFactory.Krypton.Toolkit.PaletteButtonStyle.Standalone
        btnSite.Text = "Trường:"
        btnSite.ExtraText = _sites
        ' The grid is reset after rebinding, and the select column is shown again so rows can be
        ' checked.
        GridEX1.UISheet_Reset()
        GridEX1.ShowSelectColumn()
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Builds the input for report code "BangTinhDoanhThu" from the whole list, not just the
    ''' checked rows. The first table is Params, with school year, period and site rows whose from
    ''' and to values are equal. The second table holds one row per subscription. "Report" sends
    ''' both tables to the DGUI sheet; "Excel" writes the file, opens it with the shell, and reports
    ''' its name.
    ''' </summary>
    Private Sub FlexcelOuput(ByVal cmd As String)
        Dim RDcode As String = "BangTinhDoanhThu"
        If String.IsNullOrEmpty(RDcode) Then
            SendMsg("Hủy tác vụ báo cáo")
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim shredder As New ObjectShredder(Of Subscription)
        Dim dt As DataTable = shredder.Shred(CType(_List, SubscriptionList), Nothing, LoadOption.OverwriteChanges)


        Dim dtlist As New List(Of DataTable)
        Dim p As New DataTable("Params")
        p.Columns.Add("Parameter")
        p.Columns.Add("FromValue")
        p.Columns.Add("ToValue")
        p.Rows.Add(New Object() {"NienKhoa", _schoolYear, _schoolYear})
        p.Rows.Add(New Object() {"Period", _period.toSunPeriod, _period.toSunPeriod})
        p.Rows.Add(New Object() {"Site", _sites, _sites})
        dtlist.Add(p)
        dtlist.Add(dt)

        If cmd = "Report" Then
            SendCmd("DGUI", New RD_ParamsBag With {.RdCode = RDcode, .Data = dtlist})
        ElseIf cmd = "Excel" Then
            FlexelReporter.CreateReport(dtlist, RDcode)
            Process.Start(FlexelReporter.GetReportFileName(RDcode))
            Me.SendMsg("Báo cáo đã được ghi vào tệp Excel {0}.xls. Đang mở {0}.xls ...", RDcode)
        End If

    End Sub
    ''' <summary>
    ''' Collects the checked grid rows into a new list that carries this sheet's period text and
    ''' school year. Rows without a DataRow are skipped. With no checked row it throws a business
    ''' rule stop, so the caller's command is abandoned in RouteCommand's catch.
    ''' </summary>
    Private Function GetSelected() As SubscriptionList
        Dim result As SubscriptionList = SubscriptionList.EmptyList
        result._period.Text = _period.Text
        result._schoolYear = _schoolYear
        Dim lSt As Subscription
        For Each R As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
            If Not R.DataRow Is Nothing Then
                lSt = R.DataRow
                result.Add(lSt)
            End If
        Next
        If result.Count <= 0 Then ExceptionThower.BusinessRuleStop("Hãy chọn ít nhất 1 hs để xử lý")
        Return result
    End Function
    ''' <summary>
    ''' Handles every command name and header button UniqueName. Any exception is shown with
    ''' SendMsg, and the cursor is reset to the arrow afterwards.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try

            Select Case cmd
                ' Applies the dialog's template to the checked students. The start date is applied
                ' only when one was entered, and the coefficient only when its text is not empty.
                ' Declining the later-period confirmation exits the whole case, so the coefficient
                ' is not updated either.
                Case "Update"
                    Dim List As SubscriptionList = GetSelected()
                    Dim t As String = String.Empty
                    Using f As New SSUpdateDialog
                        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Dim template As Subscription = f._template
                            If Not template._startDate.IsEmpty Then
                                ' The start date must fall in a school year that contains the
                                ' selected one; otherwise the command stops with a business rule
                                ' error.
                                If Not SYInfoList.Date2SY(template._startDate.Date).Contains(_schoolYear) Then
                                    ExceptionThower.BusinessRuleStop("Ngày bạn chọn không nằm trong niên khóa {0}", _schoolYear)
                                End If
                                ' A start date whose period is after the selected period needs
                                ' confirmation, since such students would drop out of this
                                ' period's revenue.
                                If template._startDate.Date.ToSunPeriod > _period.toSunPeriod Then
                                    If ConfirmDialog.Confirm("Đặt ngày bắt đầu sau tháng {0} sẽ loại trừ hs khỏi kỳ doanh thu {0}. Tiến hành ?", _period.Text) <> Windows.Forms.DialogResult.OK Then Exit Select
                                End If
                                t = String.Format("Tiến hành cập nhật ngày bắt đầu {0} các học sinh:{1}", template.StartDate, String.Join(Environment.NewLine, List.Select(Function(st) st.StCode).ToArray))
                                List.UpdateStartDate(template._startDate.ToSunDate)
                            End If
                            If Not template._coefficentStr.IsEmpty Then
                                t &= Environment.NewLine & String.Format("Tiến hành cập nhật hệ số cho các học sinh:{0}", String.Join(Environment.NewLine, List.Select(Function(st) st.StCode).ToArray))
                                List.UpdateCoefficent(template._coefficentStr.Float)
                            End If
                            Refresh()
                        End If
                    End Using
                ' Same school-year and period checks as Update, but the date comes from a date
                ' selector and an empty result cancels. The start date is written, and the list
                ' reloaded, only after a final confirmation listing the affected student codes.
                Case "UpdateStartDate"
                    Dim List As SubscriptionList = GetSelected()
                    Dim ListStartDate As String = DateSelector.SelectValue("")
                    If Not String.IsNullOrEmpty(ListStartDate) Then
                        Dim startDate As DateTime = SmartDate.Parse(ListStartDate).Date
                        If Not SYInfoList.Date2SY(startDate).Contains(_schoolYear) Then
                            ExceptionThower.BusinessRuleStop("Ngày bạn chọn không nằm trong niên khóa {0}", _schoolYear)
                        End If
                        If startDate.ToSunPeriod > _period.toSunPeriod Then
                            If ConfirmDialog.Confirm("Đặt ngày bắt đầu sau tháng {0} sẽ loại trừ hs khỏi kỳ doanh thu {0}. Tiến hành ?", _period.Text) <> Windows.Forms.DialogResult.OK Then Exit Select
                        End If
                        Dim t As String = String.Format("Tiến hành cập nhật ngày bắt đầu {0} các học sinh:{1}", ListStartDate, String.Join(Environment.NewLine, List.Select(Function(st) st.StCode).ToArray))
                        If ConfirmDialog.Confirm(t) = Windows.Forms.DialogResult.OK Then
                            Dim rv As Integer = List.UpdateStartDate(ListStartDate)
                            Refresh()
                        End If
                        SendMsg(t)
                    End If
                ' Generates a system journal for the current user from the checked students and
                ' shows it read-only, using the journal sheet's column layout. Nothing is posted.
                Case "Preview"
                    Dim mysts As SubscriptionList = GetSelected()
                    Dim anli As CYTERIA.BO.LA.JI = CYTERIA.BO.LA.JI.NewSystemGeneratedJI(Context.velvatixContext.CurrentUserCode)
                    mysts.GenerateJI(anli, False)
                    Using l As New ListSelector
                        l.IconID = "JI"
                        l.ListTitle = "Nhật ký doanh thu cho kỳ  : " & _period.Text
                        l.LayoutCode = "GRUI_JI"
                        l._theList = anli
                        l.GridExCol_Layout = LA.JQUI.GridExCol_JQ
                        l.ShowDialog()
                    End Using
                ' Posting is allowed only at school "00". After the journal dialog returns OK with
                ' at least one line, the user enters a reference of 1 to 10 letters or digits.
                ' That reference is copied to every line, and PostRough returns the journal number
                ' shown to the user.
                Case "GenerateRevenue", "Post"
                    If psmContext.SchoolID() <> "00" Then
                        SendMsg("Lệnh này chỉ chạy ở Trung tâm")
                        Exit Select
                    End If
                    Dim mysts As SubscriptionList = GetSelected()
                    Dim anli As CYTERIA.BO.LA.JI = CYTERIA.BO.LA.JI.NewSystemGeneratedJI(Context.velvatixContext.CurrentUserCode)
                    mysts.GenerateJI(anli, False)
                    Using l As New ListSelector
                        l.IconID = "JI"
                        l.ListTitle = "Ghi sổ nhật ký doanh thu cho kỳ  : " & _period.Text
                        l.LayoutCode = "GRUI_JI"
                        l._theList = anli
                        l.GridExCol_Layout = LA.JQUI.GridExCol_JQ
                        If l.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso anli.Count > 0 Then
                            Dim ti As String = GetUserInputValue.GetStringMatchRegex("[A-Za-z0-9]{1,10}", "", "Nhập số chứng từ tham chiếu:")
                            For Each lL As CYTERIA.BO.LA.JILine In anli
                                lL.Treference = ti
                            Next
                            Dim jno As Integer = anli.PostRough(False, False)
                            ' Reloads the list after posting so the grid reflects the newly posted
                            ' journal.
                            Refresh()
                            SendMsg("Nhật ký số {0} đã được ghi sổ", jno)
                        End If
                    End Using
                Case "Refresh"
                    Refresh()
                ' Only school "00" may change sites. Choosing schools "01" and "03" sets _sites to
                ' "01,03" before reloading; cancelling the selector leaves the selection
                ' unchanged.
                Case btnSite.UniqueName
                    If psmContext.SchoolID() <> "00" Then Exit Select
                    Dim sites = DiscretSelector.SelectList(SCInfoList.GetSCInfoList, "Chọn trường muốn xem")
                    If Not sites Is Nothing Then
                        Dim schoolIds As New List(Of String)
                        For Each s As SCInfo In sites
                            schoolIds.Add(s.SchoolID)
                        Next
                        _sites = String.Join(",", schoolIds.ToArray)
                        btnSite.ExtraText = _sites
                        Refresh()
                    End If
                Case btnPeriod.UniqueName
                    Dim sp As String = ValueSelector.SelectValue("Period", "Chọn kỳ để tạo doanh thu", "")
                    ' Reloads only when a value is chosen and it differs from the current period.
                    If Not String.IsNullOrEmpty(sp) AndAlso Not _period.Equals(sp) Then
                        _period.Text = sp
                        Refresh()
                    End If
                ' The Query and SchoolYear commands and the school-year button share one selector;
                ' an empty choice keeps the current year.
                Case "Query", "SchoolYear", btnSY.UniqueName
                    Dim sch As String = ValueSelector.SelectValue(SYInfoList.GetSYInfoList, "Chọn niên khóa để tạo doanh thu", "")
                    If Not String.IsNullOrEmpty(sch) Then
                        _schoolYear = sch
                        Refresh()
                    End If
                Case "Report", "Excel"
                    FlexcelOuput(cmd)
                ' Commands not handled here go to the base sheet.
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            Me.SendMsg(ex)
        End Try
        Cursor = Cursors.Arrow


    End Sub

    ''' <summary>
    ''' Turns a header button click into its UniqueName, so the buttons take the same path as action
    ''' bar commands.
    ''' </summary>
    Private Sub btnSpec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriod.Click, btnSite.Click, btnSY.Click
        RouteCommand(CType(sender, ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup).UniqueName)
    End Sub
End Class
