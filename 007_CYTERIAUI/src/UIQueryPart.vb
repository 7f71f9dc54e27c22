' Lets the user edit the filters of a query definition (QD) in a bound grid and route actions on
' it: extract, print or report, export to Excel, save, reset, and pick filter ranges. The QD
' arrives through the command arguments, and Load binds its Filters to FiltersBindingSource. Load
' also keeps a clone in _originalQD so that Reset can restore it. In StandAlone mode a side grid
' lists the user's saved queries that share the current query's id root, and these can be opened,
' deleted or shared. Action-bar shortcuts, key presses and grid events all end in RouteCommand.
Imports velvatix.BO.SQLBuilder
Imports velvatix
Imports velvatix.Helper
Imports CYTERIA.BO
Public Class UIQueryPart
    Inherits velvatix.UI.UIPart

    ''' <summary>
    ''' Building the part with arguments always switches it to HideMyQueries, and only a QD-typed
    ''' business object is accepted. Otherwise _QD stays Nothing and Load closes the part.
    ''' </summary>
    Sub New(ByVal Args As velvatix.Helper.velvatixCmdArgs)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not Args Is Nothing Then
            If Not Args.BO Is Nothing AndAlso TypeOf (Args.BO) Is QD Then
                _QD = Args.BO
            End If
        End If
        _workingMode = WorkingMode.HideMyQueries
    End Sub

    ''' <summary>
    ''' Keeps the StandAlone default for _workingMode and leaves _QD unset.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Overrides Function isPermited() As Boolean
        Return True
    End Function
    Private Sub UI_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Me.DesignMode Then Exit Sub
        ActionBar1.BOFullName = SecurityKey
        ' The part can't work without a query, so it reports no data and closes before binding
        ' anything.
        If _QD Is Nothing Then
            Me.SendMsg(SatResourceProxy.ResStr("NoDataFound"))
            Me.Close()
            Exit Sub
        End If
        FiltersBindingSource.DataSource = _QD.Filters
        ' This snapshot is taken before any edit and is what the Reset command restores.
        _originalQD = _QD.Clone()
        If _workingMode = WorkingMode.StandAlone Then
            LoadUserQDList()
        Else

            ActionBar1.SpecCmd1 = String.Empty
            labMyQueries.Visible = False
            UserQueriesGrid.Visible = False
            Me.Splitter.Panel2Collapsed = True
            ActionBar1.MakeupMyButtons()
        End If
        ' Record navigation and the query button are hidden in both modes.
        Me.btnFirst.Visible = False
        Me.btnLast.Visible = False
        Me.btnNext.Visible = False
        Me.btnPrevious.Visible = False
        Me.btnQuery.Visible = False
    End Sub

    Private _originalQD As QD = Nothing
    Protected _QD As QD = Nothing
    Protected _workingMode As WorkingMode = WorkingMode.StandAlone
    Enum WorkingMode
        StandAlone
        HideMyQueries
    End Enum
    ''' <summary>
    ''' Holds the filtered list of user queries that is bound to QDInfoListBindingSource.
    ''' LoadUserQDList clears and refills it.
    ''' </summary>
    Private _myInfoList As New List(Of QDinfo)
    ''' <summary>
    ''' Maps one-letter action-box shortcuts to bar commands. "S" goes straight to SaveQD, and any
    ''' other letter is forwarded unchanged through SendCmd.
    ''' </summary>
    Private Sub ActionBar1_ActionBoxCommand(Shortcommand As String) Handles ActionBar1.ActionBoxCommand
        Select Case Shortcommand
            Case "C"
                ActionBar1.RunCommand("Create")
            Case "E"
                ActionBar1.RunCommand("Extract")
            Case "P"
                ActionBar1.RunCommand("Print")
            Case "R"
                ActionBar1.RunCommand("Report")
            Case "L"
                ActionBar1.RunCommand("Excel")
            Case "S"
                Me.RouteCommand("SaveQD")
            Case Else
                SendCmd(Shortcommand)
        End Select
    End Sub

    ''' <summary>
    ''' Sends a clone of the query with command "QDEX" only when the query is valid for SQL.
    ''' Otherwise it stops with a business-rule message.
    ''' </summary>
    Protected Overridable Sub ExtractData()


        If _QD.IsValidForSQL Then
            SendCmd("QDEX", _QD.Clone())
        Else
            ExceptionThower.BusinessRuleStop("Tiêu chí chưa được chọn đúng")
        End If
    End Sub

    ''' <summary>
    ''' Central dispatcher for bar commands and the local handlers. Any exception is caught and
    ''' shown as a message. The cursor is reset to Arrow after the Try, so paths such as Excel that
    ''' only set WaitCursor rely on that line.
    ''' </summary>
    Protected Overrides Sub RouteCommand(ByVal cmd As String) Handles ActionBar1.BarCommand
        If Me.DesignMode Then Exit Sub
        Try
            Select Case cmd
                Case "SelectUserQD"
                    ' GetSelectedQD throws a business-rule stop when no row is current, so the
                    ' following steps are skipped.
                    Dim selectedInfo As QDinfo = GetSelectedQD()
                    _QD = QD.GetQD(selectedInfo.QdId)
                    BindQD()
                    ActionBar1.FocusActionBox(False)


                Case "DeleteUserQD"

                    Dim selectedInfo As QDinfo = GetSelectedQD()
                    If ConfirmDialog.Confirm(SatResourceProxy.ResStr("Delete query {0}?"), selectedInfo.Description) = DialogResult.OK Then
                        QD.DeleteQD(selectedInfo.QdId)
                        LoadUserQDList()
                        SendMsg(SatResourceProxy.ResStr("User query has been deleted"))
                    End If
                Case "SaveQD"
                    ' A new query is saved under a name the user types, and an empty entry saves
                    ' nothing. An existing query is saved only when dirty. Both paths reassign _QD
                    ' from the save result and then reload the list.
                    If _QD.IsNew Then
                        Dim Name As String = GetUserInputValue.GetStringMatchRegex(String.Empty, "", SatResourceProxy.ResStr("Enter query description"))
                        If Not String.IsNullOrEmpty(Name) Then
                            _QD = _QD.SaveQD_As_SYSTM(Name)
                            BindQD()
                            RefreshUIPart()
                        End If
                    ElseIf _QD.IsDirty Then
                        _QD = _QD.Save()
                    End If
                    LoadUserQDList()
                Case "Reset"
                    ' Restores a fresh clone, so the snapshot itself stays untouched for later
                    ' resets.
                    If _originalQD IsNot Nothing Then
                        _QD = _originalQD.Clone()
                        BindQD()
                        Me.RefreshUIPart()
                    End If
                Case "Excel"
                    With Me
                        .Cursor = Cursors.WaitCursor
                        Dim xlqd As QD = _QD.Clone()
                        FlexelReporter.CreateReport(xlqd, Nothing)
                        ' Opens the generated report file by the name FlexelReporter derives from
                        ' the clone's id.
                        System.Diagnostics.Process.Start(FlexelReporter.GetReportFileName(xlqd.QdId))

                    End With
                Case "Print", "Report"
                    With Me
                        .Cursor = Cursors.WaitCursor
                        SendCmd("DGUI", _QD.Clone())
                        .Cursor = Cursors.Arrow
                    End With
                Case "Escape"
                    ActionBar1.FocusActionBox(False)
                Case "Create"
                    Dim fld As Field = TreeSelector.SelectField(_QD)
                    If Not fld Is Nothing Then
                        _QD.Filters.AddField(fld.CloneFilter())
                    End If
                Case "Extract"
                    With Me
                        .Cursor = Cursors.WaitCursor
                        ExtractData()
                        .Cursor = Cursors.Arrow
                    End With
                Case "Delete"
                    ' The selected rows are copied first because removing rows while enumerating
                    ' SelectedRows would change that collection mid-loop.
                    Dim dglist As New List(Of DataGridViewRow)
                    For Each dgRow As DataGridViewRow In FiltersGrid.SelectedRows
                        dglist.Add(dgRow)
                    Next
                    For Each dgRow As DataGridViewRow In dglist
                        FiltersGrid.Rows.Remove(dgRow)
                    Next
                Case "FilterSelection"
                    Dim rangeValue As String = String.Empty
                    ' This leaves the method before the cursor reset, which is harmless here
                    ' because this path never changes the cursor.
                    If FiltersGrid.CurrentRow Is Nothing Then Exit Sub
                    Dim filter As Field = FiltersGrid.CurrentRow.DataBoundItem
                    If (filter Is Nothing) Then Exit Sub

                    ' Date types use the date range picker, "SP" and "SPN" use the "Period" key,
                    ' and every other type uses the filter's own MyCode as the lookup key.
                    Select Case filter.FType.ToUpper
                        Case "SD", "SDN", "DATE"
                            RangeSelectorDate.SelectValue(filter.FilterFrom, filter.FilterTo, rangeValue, filter.FilterFrom)
                        Case "SP", "SPN"
                            RangeSelector.SelectValueByKey("Period", filter.FilterFrom, filter.FilterTo, rangeValue, "")
                        Case Else
                            RangeSelector.SelectValueByKey(filter.MyCode, filter.FilterFrom, filter.FilterTo, rangeValue, filter.FilterFrom)
                    End Select
                    ' Refreshes the bound grid so any values the selector set on the filter become
                    ' visible.
                    FiltersBindingSource.ResetBindings(False)
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select


        Catch ex As Exception
            SendMsg(ex)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Up and Down move focus to the filters grid unless the saved-query grid already has it. These
    ''' keys are not passed to the base handler.
    ''' </summary>
    Public Overrides Sub KeyDownHandler(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up, Keys.Down
                If Not UserQueriesGrid.Focused Then FiltersGrid.Focus()

            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select

    End Sub

    Private Sub FiltersGrid_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FiltersGrid.CellDoubleClick
        RouteCommand("FilterSelection")
    End Sub

    ''' <summary>
    ''' Shared by both grids. It shows the binding error and cancels it, so the grid does not raise
    ''' its default error dialog.
    ''' </summary>
    Private Sub FiltersGrid_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles FiltersGrid.DataError, UserQueriesGrid.DataError
        ConfirmDialog.Confirm(e.Exception.Message)
        e.Cancel = True
    End Sub

    Private Sub FiltersGrid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles FiltersGrid.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' The handler ignores its arguments, so passing Nothing is enough to open range
            ' selection with F5.
            FiltersGrid_CellDoubleClick(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Lists the user's queries that share this query's root id, which is the text before the first
    ''' '#'. For example, "ABC#7" gives "ABC", and every user query whose id starts with "ABC" is
    ''' kept. An id without '#' is used whole.
    ''' </summary>
    Protected Sub LoadUserQDList()
        If _QD Is Nothing OrElse String.IsNullOrEmpty(_QD.QdId) Then Exit Sub
        Dim rootId As String = _QD.QdId
        rootId = System.Text.RegularExpressions.Regex.Match(rootId, "^[^\#]*").Value
        _myInfoList.Clear()

        For Each info As QDinfo In QDInfoList.GetQDInfoList_Users()
            If info.QdId.StartsWith(rootId) Then
                _myInfoList.Add(info)
            End If
        Next
        QDInfoListBindingSource.DataSource = _myInfoList
        QDInfoListBindingSource.ResetBindings(False)
    End Sub

    Private Sub UserQueriesGrid_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles UserQueriesGrid.CellContentClick
        Try
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Select Case UserQueriesGrid.Columns(e.ColumnIndex).Name
                Case "Share"
                    Dim info As QDinfo = UserQueriesGrid.Rows(e.RowIndex).DataBoundItem
                    ' Only the owner can toggle sharing, and clicks by anyone else are ignored.
                    If info.Owner = Helper.Context.velvatixContext.CurrentUserCode Then
                        info.MarkingShared(Not info.Share)
                    End If
            End Select
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete removes the selected saved query and Enter opens it. Both go through RouteCommand.
    ''' </summary>
    Private Sub UserQDGrid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles UserQueriesGrid.KeyDown
        If e.KeyCode = Keys.Delete Then
            RouteCommand("DeleteUserQD")
        ElseIf e.KeyCode = Keys.Enter Then
            RouteCommand("SelectUserQD")
        End If
    End Sub

    Private Sub UserQueriesGrid_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles UserQueriesGrid.CellDoubleClick
        RouteCommand("SelectUserQD")
    End Sub

#Region "Tools"
    ''' <summary>
    ''' Rebinds the filters grid to the current _QD and copies its description to the part's title.
    ''' It must run after every reassignment of _QD.
    ''' </summary>
    Private Sub BindQD()
        FiltersBindingSource.DataSource = _QD.Filters
        FiltersBindingSource.ResetBindings(False)
        Part.ValuesPrimary.Description = _QD.Description
    End Sub
    ''' <summary>
    ''' Returns the current saved-query row, or stops with a business-rule exception. The Return
    ''' Nothing after that is not normally reached.
    ''' </summary>
    Private Function GetSelectedQD() As QDinfo
        If UserQueriesGrid.CurrentRow IsNot Nothing AndAlso UserQueriesGrid.CurrentRow.DataBoundItem IsNot Nothing Then
            Return UserQueriesGrid.CurrentRow.DataBoundItem
        Else
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Select a query to delete"))
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same pattern for the filters grid: it returns the current Field or stops with a business
    ''' rule.
    ''' </summary>
    Protected Function GetSelectedFilter() As Field
        If FiltersGrid.CurrentRow IsNot Nothing AndAlso FiltersGrid.CurrentRow.DataBoundItem IsNot Nothing Then
            Return FiltersGrid.CurrentRow.DataBoundItem
        Else
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Select a filter"))
            Return Nothing
        End If
    End Function
#End Region

End Class
