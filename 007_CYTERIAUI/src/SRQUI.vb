' Shows a list of lines loaded from query text in a Janus grid and runs commands on them: split,
' allocation edits, automatic and manual matching, posting, cash journals and sending data. A
' shared constructor fills the column definitions once. The instance constructors choose the list
' and create the running-total helper. Load then builds the action bar and grid layout. Each
' action-bar command reaches RouteCommand by name, and most end by reloading the list through
' RefetchData with the stored query text. RowCheckHandler keeps the totals of checked rows in step
' with the grid.
Imports velvatix.Helper
Imports CYTERIA.BO.LA
Public Class SRQUI
    Inherits UISheet

    ''' <summary>
    ''' Stored only by the constructor that takes arguments, so every RefetchData call repeats the
    ''' query that opened the sheet.
    ''' </summary>
    Private _sqlText As String = String.Empty
    ''' <summary>
    ''' Running sums for checked rows, kept by RowCheckHandler. Both constructors create it after
    ''' InitializeComponent.
    ''' </summary>
    Private _cummulator As Cummulator
    ''' <summary>
    ''' Runs once, before the type is first used, so GridExCol_SRQ is filled before any Load handler
    ''' reads it.
    ''' </summary>
    Shared Sub New()
        ' In the Amount format, the first section is for positives, the second for negatives and
        ' the third for zero, so 1500 shows as "-1,500", -1500 as "1,500" and 0 as "-".
        GridExCol_SRQ = { _
           New GridExCol("Site", "SC", False), _
           New GridExCol("JrnalNo", False), _
           New GridExCol("AnalT6", "ST", False), _
           New GridExCol("StudentName", False), _
           New GridExCol("StudentFirstName", False), _
           New GridExCol("CurrentSchoolId", False), _
           New GridExCol("Descriptn", True), _
           New GridExCol("AnalT8", "IR", True), _
           New GridExCol("TransDate", String.Empty, Context.velvatixContext.FormatStr_Date, False), _
           New GridExCol("Allocation", False), _
           New GridExCol("Debit", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
           New GridExCol("Credit", String.Empty, Context.velvatixContext.FormatStr_FinanceAmount, Janus.Windows.GridEX.AggregateFunction.Sum, False), _
           New GridExCol("Amount", String.Empty, "-#,###;#,###;-", Janus.Windows.GridEX.AggregateFunction.Sum, False), _
           New GridExCol("Treference", False), _
           New GridExCol("Period", False), _
           New GridExCol("JrnalType", False), _
           New GridExCol("AnalT2", "T2", True), _
           New GridExCol("AnalT3", "T3", True), _
           New GridExCol("AnalT4", "T4", True), _
           New GridExCol("AnalT5", "T5", True), _
           New GridExCol("AnalT7", "T7", True), _
           New GridExCol("AnalT9", "T9", True)}
    End Sub

    ''' <summary>
    ''' Every instance returns the same identifier, whatever query it loaded.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return "SRQ"
    End Function

    Public Sub New()

        'This call is required by the Windows Form Designer.
        ' Add any initialization after the InitializeComponent() call.
        SecurityKey = "CYTERIA.BO.LQList"
        ' Without arguments the list starts empty and _sqlText keeps its initial value.
        _List = LQList.EmptyLQList
        InitializeComponent()
        _cummulator = New Cummulator
    End Sub

    Public Sub New(ByVal args As velvatixCmdArgs)
        SecurityKey = "CYTERIA.BO.LQList"

        ' A missing args or ID falls back to an empty list. Otherwise ID is used as query text and
        ' stored for later reloads.
        If args IsNot Nothing AndAlso args.ID IsNot Nothing Then
            _sqlText = args.ID
            _List = LQList.GetBySQLText(_sqlText)
        Else
            _List = LQList.EmptyLQList
        End If

        InitializeComponent()

        _cummulator = New Cummulator
    End Sub


    Private Sub SRQUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Keeps the action-bar setup out of the designer. The layout code below runs in both
        ' cases.
        If Not Me.DesignMode Then

            ' Replacing Cmds with an empty array clears earlier entries. The names added must
            ' match the Case labels in RouteCommand. ClearDown, Refresh and zPost are also handled
            ' there but are not added to this bar.
            ActionBar1.Cmds = New String() {}
            ActionBar1.AddCommand("Split")
            ActionBar1.AddCommand("Amend")  'Check_CanProcessBusinessTransactions
            ActionBar1.AddCommand("AmendAllocation") 'Check_CanProcessBusinessTransactions
            ActionBar1.AddCommand("PostRevision") 'Check_CanProcessBusinessTransactions
            ActionBar1.AddCommand("|")
            ActionBar1.AddCommand("SendData")
            ActionBar1.AddCommand("CashJournal")
            ActionBar1.AddCommand("|")
            ActionBar1.AddCommand("AutoMatch") 'Check_CanProcessBusinessTransactions
            ActionBar1.AddCommand("AutoSplitAndMatch") 'Check_CanProcessBusinessTransactions
            ActionBar1.AddCommand("ManualMatch") 'Check_CanProcessBusinessTransactions


            ActionBar1.MakeupMyButtons()
        End If 'end of DesignMode condition

        ' First tries the layout saved under the list's file name. If that throws, it falls back
        ' to the global grid properties and column positions from GridExCol_SRQ.
        ' DecorateMeWithLayout runs on both paths.
        Try
            CmsGridEx1.LoadLayout(Me._List.IsolatedFileName)
            DecorateMeWithLayout(GridEX1, GridExCol_SRQ)
            SetFirstCurrentCell(GridEX1)
        Catch ex As Exception
            SetGridGlobalProperties(GridEX1)
            DecorateMeWithLayout(GridEX1, GridExCol_SRQ)
            PositioningColumns(GridEX1, GridExCol_SRQ)
        End Try

        SetFirstCurrentCell(GridEX1)
        SetKryptonThemes(GridEX1)

    End Sub

    ''' <summary>
    ''' Filled by the shared constructor and shared by every instance of the sheet.
    ''' </summary>
    Public Shared GridExCol_SRQ() As GridExCol


    ''' <summary>
    ''' Turns the grid into allocation-edit mode. Editing is allowed at grid level, but only the
    ''' Allocation column gets an editor. A Nothing grid does nothing. An exception, such as a
    ''' missing Allocation column, ends the method and keeps the settings already made.
    ''' </summary>
    Public Sub LQGridAAUIMode(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub
        Try
            With GridEx1
                .AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
                .AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True

                ' Every column is locked before Allocation is reopened. Doing it the other way
                ' round would lock Allocation too.
                For Each Column As Janus.Windows.GridEX.GridEXColumn In .RootTable.Columns
                    Column.EditType = Janus.Windows.GridEX.EditType.NoEdit
                Next Column

                With .RootTable.Columns("Allocation")
                    If Not .Visible Then .Visible = True
                    .EditType = Janus.Windows.GridEX.EditType.TextBox
                    .HeaderImage = SatResourceProxy.ResImg("miniEdit")
                    .CellStyle.BackColor = Color.White
                End With

            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs before commands that change or post lines. If CheckTemporaryTable throws, the exception
    ''' reaches RouteCommand's Catch and the command stops.
    ''' </summary>
    Private Sub Check_CanProcessBusinessTransactions()
        LedgerPosting.CheckTemporaryTable()
    End Sub

    ''' <summary>
    ''' Builds a fresh list from the checked rows and skips rows without a DataRow. With zero
    ''' checked lines it calls BusinessRuleStop before returning.
    ''' </summary>
    Private Function GetSelectedLQLine() As LQList
        Dim returnValue As LQList = LQList.EmptyLQList
        For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows()
            If row Is Nothing OrElse row.DataRow Is Nothing Then Continue For
            returnValue.Add(row.DataRow)
        Next row
        If returnValue.Count = 0 Then ExceptionThower.BusinessRuleStop("Chọn dòng nhật ký để xử lý")
        Return returnValue
    End Function

    ''' <summary>
    ''' All cases share one Try. Any exception is reported, and the list is reloaded when it is not
    ''' dirty. The cursor is reset after the Try on both paths, including Exit Try.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            Select Case cmd
                Case "ClearDown"
                    If ConfirmDialog.Confirm("Bảng chứa các nghiệp vụ so khớp của {0} đang có dữ liệu chưa hoàn tất. {1}Bạn chắc rằng không có ai khác sử dụng tên đăng nhập {0} ?", Context.velvatixContext.CurrentUserCode, vbCrLf) = DialogResult.OK Then
                        ' After the user confirms, clears the temporary allocation table. The
                        ' action box regains focus whether or not the user confirmed.
                        Dim returnValue As Int32 = LedgerPosting.ClearAllocationTemporaryTable()
                        SendMsg("Bảng  chứa các nghiệp vụ so khớp đã được định dạng lại.")
                    End If
                    Me.ActionBar1.FocusActionBox(True)
                Case "Amend"
                    Check_CanProcessBusinessTransactions()
                    MyBase.RouteCommand(cmd)
                Case "Refresh"
                    Me.Cursor = Cursors.WaitCursor
                    RefetchData()
                    SetFirstCurrentCell(Me.GridEX1)
                ' Only opens the Allocation column for editing. Edited lines become dirty and are
                ' saved later by PostRevision.
                Case "AmendAllocation"
                    Check_CanProcessBusinessTransactions()
                    LQGridAAUIMode(GridEX1)
                Case "Split"
                    ' Split, AutoSplitAndMatch and SendData run only when SchoolID is "00". Any
                    ' other value only shows a message.
                    If CYTERIA.BO.psmContext.SchoolID = "00" Then
                        Check_CanProcessBusinessTransactions()
                        ' Works on the grid's current row, not the checked rows. With no current
                        ' line, Exit Try skips to the cursor reset.
                        If GridEX1.CurrentRow Is Nothing OrElse GridEX1.CurrentRow.DataRow Is Nothing Then Exit Try
                        Dim theLQLine As LQ = GridEX1.CurrentRow.DataRow
                        ' The amount is taken before the dialog because the dialog may change the
                        ' line. For example, 1000 split to 400 reports both 1000 and 400.
                        Dim sourceAmount As Decimal = theLQLine.Amount
                        Using theDialog As New LQSplitDialog(theLQLine)
                            If theDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                                SendMsg(String.Format("Đã tách {0} thành {1} ", sourceAmount, theLQLine.Amount))
                            End If
                        End Using
                    Else
                        SendMsg("Tác vụ này chỉ có thể thực hiện ở Trung tâm")
                    End If
                Case "AutoSplitAndMatch"
                    If CYTERIA.BO.psmContext.SchoolID = "00" Then
                        Me.Cursor = Cursors.WaitCursor
                        Check_CanProcessBusinessTransactions()
                        ' Refuses to run on a dirty list, so automatic matching never mixes with
                        ' unsaved edits. BindBO then rebinds the same list without reloading it.
                        If CType(Me._List, LQList).IsDirty Then ExceptionThower.BusinessRuleStop("Bạn phải lưu thay đổi hoặc refresh trước khi thực hiện so khớp")
                        CType(_List, LQList).AutoSplitAndMatch(Nothing, "Y")
                        BindBO()
                    Else
                        SendMsg("Tác vụ này chỉ có thể thực hiện ở Trung tâm")
                    End If
                ' Same dirty-list rule as AutoSplitAndMatch, but with no SchoolID check.
                Case "AutoMatch"
                    Me.Cursor = Cursors.WaitCursor
                    Check_CanProcessBusinessTransactions()
                    If CType(Me._List, LQList).IsDirty Then ExceptionThower.BusinessRuleStop("Bạn phải lưu thay đổi hoặc refresh trước khi thực hiện so khớp")
                    CType(_List, LQList).AutoMatch(Nothing, "Y")
                    BindBO()
                Case "ManualMatch"
                    Check_CanProcessBusinessTransactions()
                    If CType(Me._List, LQList).IsDirty Then ExceptionThower.BusinessRuleStop("Bạn phải lưu thay đổi hoặc refresh trước khi thực hiện so khớp")
                    Dim lq_bag As LQList = LQList.EmptyLQList
                    For Each lq As LQ In GetSelectedLQLine()
                        ' Lines whose allocation already matches this pattern are left out. Only
                        ' the others are counted in the balance and student checks, and set to "Y"
                        ' once both pass.
                        If lq.Allocation.MatchesRegExp("[A,P,R,Y]", False) = False Then
                            lq_bag.Add(lq)
                        End If
                    Next
                    ' If every selected line is left out by the filter, the bag is empty: the
                    ' total is 0 and the student count is 0, so the last branch runs with nothing
                    ' to set.
                    Dim total = lq_bag.Sum(Function(_lq As LQ) _lq.Amount)
                    ' Two lines with different AnalT6 values are rejected even when their amounts
                    ' balance.
                    Dim distinctStudentCount = lq_bag.Select(Function(_lq As LQ) _lq.AnalT6).Distinct
                    ' When a check fails the lines are left unchanged. Example: +500 and -500
                    ' total 0 and pass; +500 and -300 total 200 and are rejected.
                    If total <> 0 Then
                        SendMsg("Các dòng muốn so khớp phải có tổng = 0 (balance)")
                    ElseIf distinctStudentCount.Count > 1 Then
                        SendMsg("So khớp thủ công chỉ có thể thực hiện cho từng học sinh. Đừng chọn nhiều học sinh cùng lúc")
                    Else
                        For Each lq As LQ In lq_bag
                            lq.Allocation = "Y"
                        Next
                        ' Reuses the PostRevision case, which posts all dirty lines of the list,
                        ' not only this bag.
                        RouteCommand("PostRevision")
                    End If

                Case "CashJournal"
                    ' Checked lines whose Allocation matches the pattern, or that are dirty, are
                    ' unchecked and skipped. The others are marked "1". Because "1" is in the
                    ' pattern, running the command again skips lines already taken.
                    If CType(Me._List, LQList).IsDirty Then ExceptionThower.BusinessRuleStop("Bạn phải lưu thay đổi hoặc refresh trước khi tạo phiếu thu chi")
                    Dim jnls4CJ As LQList = LQList.EmptyLQList
                    For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                        If row.DataRow IsNot Nothing Then
                            Dim line As LQ = row.DataRow
                            If line.Allocation.MatchesRegExp("[A,P,R,Y,1]", False) OrElse line.IsDirty Then
                                row.CheckState = Janus.Windows.GridEX.RowCheckState.Unchecked
                                Continue For
                            End If
                            jnls4CJ.Add(line)
                        End If
                    Next
                    If jnls4CJ.Count > 0 Then
                        jnls4CJ.ManualSettingAllocationMarker("1")
                        ' Passes the selected lines and a CJH built from them to the "CJD"
                        ' command, then reloads the list.
                        SendCmd("CJD", New LQ_CR_Bag With {._CJH = CYTERIA.BO.CJH.BuildCJHFromListOfLQ(jnls4CJ), ._LQList = jnls4CJ})
                        RefetchData()
                    Else
                        SendMsg("Chỉ những nghiệp vụ đã lưu và chưa xử lý mới có thể tạo phiếu thu chi")
                    End If
                Case "PostRevision"
                    Check_CanProcessBusinessTransactions()
                    Me.Cursor = Cursors.WaitCursor
                    ' Dirty lines are grouped by AnalT6, and each group is posted as its own list.
                    ' For example, three dirty lines with two AnalT6 values make two PostRevision
                    ' calls, and the returned counts are added into i.
                    Dim LQ_EachStudent = (From line In CType(_List, LQList) _
                                          Where line.IsDirty _
                                          Order By line.AnalT6 _
                                          Group By line.AnalT6 Into studentTrans = Group)
                    Dim i As Integer = 0
                    For Each GroupofStudentTrans In LQ_EachStudent
                        Dim lqBag As LQList = LQList.EmptyLQList
                        For Each studentTrans In GroupofStudentTrans.studentTrans
                            lqBag.Add(studentTrans)
                        Next
                        i += lqBag.PostRevision
                    Next
                    SendMsg("Đã lưu sổ {0} dòng nk", i)
                    RefetchData()
                ' Same grouping as PostRevision, but each group goes through ZPostRevision.
                Case "zPost"
                    Check_CanProcessBusinessTransactions()
                    Me.Cursor = Cursors.WaitCursor
                    Dim LQ_EachStudent = (From line In CType(_List, LQList) _
                                          Where line.IsDirty _
                                          Order By line.AnalT6 _
                                          Group By line.AnalT6 Into studentTrans = Group)
                    Dim i As Integer = 0
                    For Each GroupofStudentTrans In LQ_EachStudent
                        Dim lqBag As LQList = LQList.EmptyLQList
                        For Each studentTrans In GroupofStudentTrans.studentTrans
                            lqBag.Add(studentTrans)
                        Next
                        i += lqBag.ZPostRevision
                    Next
                    SendMsg("Đã lưu sổ {0} dòng nk", i)
                    RefetchData()
                Case "SendData"
                    If CYTERIA.BO.psmContext.SchoolID = "00" Then
                        Me.Cursor = Cursors.WaitCursor
                        Dim sendCount As Int32 = 0
                        ' Counts only the checked lines whose SendStudentReceivableData returns
                        ' more than zero. It then calls RefreshUIPart, not RefetchData.
                        For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                            If row.DataRow IsNot Nothing Then
                                Dim line As LQ = row.DataRow
                                If line.SendStudentReceivableData > 0 Then sendCount += 1
                            End If
                        Next
                        SendMsg("{0} nghiệp vụ của trường {1} được gửi đi", sendCount, CYTERIA.BO.psmContext.SchoolID)
                        RefreshUIPart()
                    Else
                        SendMsg("Tác vụ này chỉ có thể thực hiện ở Trung tâm")
                    End If
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            SendMsg(ex)
            ' The list is reloaded only when it holds no unsaved edits, so a stopped command loses none.
            If Not CType(_List, LQList).IsDirty Then RefetchData()
        End Try

        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' A Nothing row rebuilds the sums from all checked rows. A single row is added or removed,
    ''' which relies on Decummulate undoing Accumulate for the same row.
    ''' </summary>
    Protected Overrides Sub RowCheckHandler(ByVal e As Janus.Windows.GridEX.RowCheckStateChangeEventArgs)
        If e.Row Is Nothing Then
            _cummulator.ResetCummulativeSummary()
            For Each row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
                If row.DataRow IsNot Nothing Then
                    _cummulator.Accumulate(row.DataRow)
                End If
            Next row
        Else
            If e.Row.CheckState = Janus.Windows.GridEX.RowCheckState.Checked Then
                _cummulator.Accumulate(e.Row.DataRow)
            Else
                _cummulator.Decummulate(e.Row.DataRow)
            End If
        End If
        ' Shows the total, debit and credit sums after each change to the checked rows.
        SendMsg(String.Format("{0}={1}, {2}={3}, {4}={5}", SatResourceProxy.ResStr("Total"), _cummulator.SumAmount, SatResourceProxy.ResStr("Debit"), _cummulator.SumDebitAmount, SatResourceProxy.ResStr("Credit"), _cummulator.SumCreditAmount))
    End Sub

    ''' <summary>
    ''' Replaces _List with a fresh load of the stored query, then rebinds and resets the UI.
    ''' Exceptions are reported here and not rethrown, so commands that call it still reach the
    ''' cursor reset.
    ''' </summary>
    Private Sub RefetchData()
        Try
            _List = LQList.GetBySQLText(_sqlText)
            Me.BindBO()
            Me.UIReset()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub


End Class
