' Shows an IQueryWorkSheet list in a Janus GridEX grid through a BindingSource, and sends commands
' from the action bar, context menu, keys and double-clicks through RouteCommand. On load it binds
' the list, builds the grid columns and action-bar buttons, and leaves the grid read-only.
' Checking rows calls LockMe on their ILockable items, and editing a cell is cancelled on a row
' that reports itself locked. The grid layout is saved to a file named by IsolatedFileName.
' Subclasses hook in through the overridable RowCheckHandler, BindBO and grid event handlers.
Imports Janus.Windows.GridEX

Imports velvatix
Imports velvatix.Helper
Imports CYTERIA.BO
Imports velvatix.UI
Imports velvatix.Security

Public Class UISheet
    Inherits UIPart

    ''' <summary>
    ''' The worksheet being shown; Load handles it being Nothing, but PartTitle, Image and
    ''' IsolatedFileName read it directly.
    ''' </summary>
    Protected WithEvents _List As IQueryWorkSheet

    Private _EnableDocLinkTracker As Boolean = False

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            Return SatResourceProxy.ResStr(_List.myFullName.Leaf)
        End Get
    End Property

    Public Overrides ReadOnly Property Image() As System.Drawing.Image
        Get
            Return SatResourceProxy.ResImg(_List.myFullName.Leaf)
        End Get
    End Property

    Public Overridable ReadOnly Property IsolatedFileName() As String
        Get
            ' Without a name from the list, the runtime type name of the list becomes the layout
            ' file name, so each worksheet type keeps its own layout.
            If String.IsNullOrEmpty(_List.IsolatedFileName) Then
                Return _List.GetType.ToString()
            Else
                Return _List.IsolatedFileName
            End If
        End Get
    End Property

    Public Overrides Function isPermited() As Boolean
        Return Permission.isPermited(SecurityKey)
    End Function

    Private Sub UISheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ' SecurityKey, when set, names the action bar's business object, matching the key
            ' isPermited checks; otherwise the list's full name is used, if there is a list.
            If String.IsNullOrEmpty(SecurityKey) Then
                If _List IsNot Nothing Then ActionBar1.BOFullName = _List.myFullName
            Else
                ActionBar1.BOFullName = SecurityKey
            End If
            _EnableDocLinkTracker = Context.velvatixContext.EnableDocLinkTracker

            If _List Is Nothing Then
                SendMsg(SatResourceProxy.ResStr("NoDataFound"))
            Else
                ' The ErrorProvider shares the binding source, so validation errors of the bound
                ' list show against the controls.
                ErrorProvider1.DataSource = QueryWorkSheetBindingSource
                QueryWorkSheetBindingSource.DataSource = _List

                ' RetrieveStructure builds the columns from the bound data, so it must come after
                ' DataSource is set.
                GridEX1.RetrieveStructure()
                GridExDecor.AddSelector(GridEX1)

                ActionBar1.Cmds = _List.myCommands
                ActionBar1.MakeupMyButtons()
            End If

            ' The grid starts read-only; the F5 picker in GridEX1_KeyDown acts only once AllowEdit
            ' is True.
            GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False

            Localization.Localize(Me)
            GridExDecor.Add_Highlight_Styles(GridEX1)
            GridExDecor.AddRowFormat_Base_On_AllocationMarker(GridEX1)
            GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
            CmsGridEx1.cmnDrillDown.Visible = False
        End If

        ' These buttons are hidden on every load, in the designer too.
        btnFirst.Visible = False
        btnLast.Visible = False
        btnNext.Visible = False
        btnPrevious.Visible = False
        btnQuery.Visible = False
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        ' In the designer no command runs.
        If Me.DesignMode Then
            Exit Sub
        End If

        Select Case cmd
            Case Is = "Exit"
                ' Exit saves the layout unless it was reset during this session.
                If _SaveLayoutOnClose Then
                    CmsGridEx1.SaveLayoutToFile(IsolatedFileName)
                End If

                Me.Close()
            Case Is = "NoFilter"
                GridExDecor.RemoveAllFilters(GridEX1)
            Case "cmnSaveLayout"
                CmsGridEx1.SaveLayoutToFile(IsolatedFileName)
            Case "cmnResetLayout"
                cmsGridEx.ResetLayout(IsolatedFileName)
                ' Clearing the flag keeps Exit from writing the current layout back over the reset
                ' one.
                _SaveLayoutOnClose = False
            Case "Print"
                Dim e As New GridEXExporter(Me.PartTitle, Me.ExtendedDescriptn, GridEX1)
                e.ExportToHTML(Nothing, True)
            Case "Refresh"
                Me.RefreshUIPart()
            Case Is = "Amend", "AmendDetails"
                _uiStage = PartStages.Amend
                GridExDecor.UISheet_Amend(GridEX1)
            Case "Select"
                GridExDecor.ShowSelectColumn(Me.GridEX1)
            Case "PostRevision", "Post"
                Try
                    WaitMsg(SatResourceProxy.ResStr("PROCESS_POSTING"))
                    ' The result of PostRevision is shown as a record count. Then the part is
                    ' refreshed and the grid reset; any failure is shown through SendMsg, not
                    ' thrown.
                    Dim n As Integer = CInt(_List.PostRevision(False))
                    SendMsg(SatResourceProxy.ResStr("Result_PostRevision") & n & "- records")
                    Me.RefreshUIPart()
                    GridExDecor.UISheet_Reset(GridEX1)
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            Case "Escape"
                ' Only a Csla BusinessBase list has its edit cancelled, but UIReset runs for any
                ' list.
                If TypeOf _List Is Csla.Core.BusinessBase Then
                    Dim ds As Csla.Core.BusinessBase = CType(_List, Csla.Core.BusinessBase)
                    ds.CancelEdit()
                End If
                UIReset()
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub

    ''' <summary>
    ''' Rebinds the list. Binding is suspended while UnlockAll runs. DataSource goes to Nothing
    ''' before _List, so the source rebinds even when it gets the same object. Any exception is
    ''' shown, not thrown.
    ''' </summary>
    Protected Overridable Sub BindBO()
        Try
            Part.ValuesPrimary.Description = ExtendedDescriptn

            QueryWorkSheetBindingSource.SuspendBinding()
            _List.UnlockAll()
            QueryWorkSheetBindingSource.DataSource = Nothing
            QueryWorkSheetBindingSource.DataSource = _List
            QueryWorkSheetBindingSource.ResumeBinding()
        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

    Protected Overrides Sub UIReset()
        ' Returns the part to the Ready stage and takes focus off the action box.
        GridExDecor.UISheet_Reset(GridEX1)
        _uiStage = PartStages.Ready
        Me.ActionBar1.FocusActionBox(False)
    End Sub

    Private Sub GridEX1_Error(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ErrorEventArgs) Handles GridEX1.Error
        TextLogger.Log(e.Exception)
        SendMsg(e.ErrorMessage)
        ' The error was already logged and shown through SendMsg, so the grid's own message box is
        ' turned off.
        e.DisplayErrorMessage = False
    End Sub

    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            ' Up or Down pressed in the action box moves focus to the grid so that the arrows move
            ' through rows; other keys go to the base handler.
            Case Is = Keys.Up, Keys.Down
                If ActionBar1.ActionBoxInFocus Then
                    GridEX1.Focus()
                End If
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select
    End Sub

    Protected Overridable Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        If e.KeyCode = Keys.F5 Then
            If GridEX1.AllowEdit = InheritableBoolean.True Then
                If GridEX1.CurrentColumn Is Nothing Then Exit Sub
                If GridEX1.CurrentRow Is Nothing Then Exit Sub
                If GridEX1.CurrentRow.DataRow Is Nothing Then Exit Sub

                Dim colKey As String = GridEX1.CurrentColumn.Key
                Dim propertyName As String = colKey
                ' A column Tag, when set, names the property used to find the value source;
                ' otherwise the column key is used. For example, key "CustCode" with Tag
                ' "Customer" looks up the source by "Customer".
                If GridEX1.CurrentColumn.Tag IsNot Nothing Then
                    propertyName = GridEX1.CurrentColumn.Tag.ToString
                End If
                Dim c As GridEXCell = GridEX1.CurrentRow.Cells(colKey)

                ' The picker is chosen by a case-insensitive match on the key: "InvoiceDate" opens
                ' the date selector, "ItemDescriptn" routes ExtendedDescriptn, and any other key
                ' opens the value selector with the cell's value.
                If colKey.ToUpper.Contains("DATE") Then
                    c.Value = DateSelector.SelectValue(c.Value.ToString)
                ElseIf colKey.ToUpper.Contains("DESCRIPTN") Then
                    RouteCommand("ExtendedDescriptn")
                Else
                    c.Value = ValueSelector.SelectValue( _
                    LinkSources.GetSourceCodeByKey(propertyName), _
                    "", c.Value)
                End If
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            ' F2 opens the extended description whether or not the grid allows editing.
            RouteCommand("ExtendedDescriptn")
        End If
    End Sub

    Protected Overridable Sub GridEX1_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX1.FormattingRow
        GridExDecor.GridEX1_GroupHeaderDescription(GridEX1, e)
        GridExDecor.GridEX1_HighlighStyle(GridEX1, e)
    End Sub

    Private Sub GridEX1_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridEX1.EditingCell
        ' Rows with no data item, or whose item is not ILockable, are edited without a lock check.
        If GridEX1.CurrentRow Is Nothing OrElse GridEX1.CurrentRow.DataRow Is Nothing OrElse _
            TypeOf (GridEX1.CurrentRow.DataRow) IsNot ILockable Then

        ElseIf CType(GridEX1.CurrentRow.DataRow, ILockable).isLocked() Then
            Dim rw As ILockable = CType(GridEX1.CurrentRow.DataRow, ILockable)
            ' The row's own LockingMessage takes precedence; otherwise a localized text naming the
            ' locking user is shown.
            If Not String.IsNullOrEmpty(rw.LockingMessage) Then
                SendMsg(rw.LockingMessage)
            Else
                Me.SendMsg(SatResourceProxy.ResStr("Line is locked by user {0}. Please wait until user {0} finished editing"), rw.isLockedBy)
            End If
            ' Cancelling stops the cell from entering edit mode.
            e.Cancel = True
        End If
    End Sub

    Private Sub RowCheckHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowCheckStateChangeEventArgs) Handles GridEX1.RowCheckStateChanged
        ' With a row given, only that row is handled and the method exits; with no row, every
        ' checked row is handled below.
        If e.Row Is Nothing OrElse e.Row.DataRow Is Nothing Then

        Else
            ' Shows the text of the row's data item.
            SendMsg(e.Row.DataRow.ToString)
            If TypeOf e.Row.DataRow Is ILockable Then
                Try
                    Dim lockableItem As ILockable = CType(e.Row.DataRow, ILockable)
                    ' Only a row turning Checked calls LockMe, as the loop below locks every checked row.
                    If e.CheckState = Janus.Windows.GridEX.RowCheckState.Checked Then
                        ' Unchecking a row does not unlock it here.
                        lockableItem.LockMe()
                    End If
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            End If

            'Following code is for control whether event will passed to inheritant class
            RowCheckHandler(e)
            Exit Sub
        End If

        ' A failure on one row is shown and the loop goes on to the next.
        For Each be As Janus.Windows.GridEX.GridEXRow In GridEX1.GetCheckedRows
            If be.DataRow Is Nothing Then Continue For
            If TypeOf be.DataRow Is ILockable Then
                Try
                    Dim c As ILockable = CType(be.DataRow, ILockable)
                    c.LockMe()
                Catch ex As Exception
                    SendMsg(ex)
                End Try
            End If
        Next

        'Following code is for control whether event will passed to inheritant class        
        RowCheckHandler(e)
        Return
    End Sub

    ''' <summary>
    ''' Empty hook for subclasses, called after the locking in both paths of the event handler.
    ''' </summary>
    Protected Overridable Sub RowCheckHandler(ByVal e As Janus.Windows.GridEX.RowCheckStateChangeEventArgs)

    End Sub
    Protected Overridable Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged

    End Sub

    Private Sub ActionBar1_ActionBoxCommand(ByVal Shortcommand As String) Handles ActionBar1.ActionBoxCommand
        Dim cmd As String = String.Empty
        If _List IsNot Nothing Then
            ' The list maps a short command to a full one; an empty result means the list has
            ' none, or there is no list.
            cmd = _List.CommandOf(Shortcommand)
        End If

        If String.IsNullOrEmpty(cmd) Then
            ' Commands the list does not know are passed on through SendCmd instead of being
            ' handled here.
            SendCmd(Shortcommand)
        Else
            RouteCommand(cmd)
        End If
    End Sub

    Private Sub ActionBar1_ActionBarCommand(ByVal cmd As String) Handles ActionBar1.BarCommand
        RouteCommand(cmd)
    End Sub
    Private Sub GridEX1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX1.MouseDoubleClick
        ' A double-click with no list or no current row does nothing; otherwise it shows the
        ' select column.
        If _List Is Nothing OrElse GridEX1.CurrentRow Is Nothing Then Exit Sub

        RouteCommand("Select")
    End Sub

    Private Sub CmsGridEx1_MenuItemSelected(ByVal sender As Object, ByVal cmd As String) Handles CmsGridEx1.MenuItemSelected
        Select Case cmd
            ' Layout commands are handled by this part; any other menu command is passed on with
            ' the sender's text.
            Case "cmnSaveLayout", "cmnResetLayout"
                RouteCommand(cmd)
            Case Else
                SendCmd(cmd, sender.ToString)
        End Select
    End Sub

    ''' <summary>
    ''' Starts True; only cmnResetLayout clears it.
    ''' </summary>
    Protected _SaveLayoutOnClose As Boolean = True

    Dim _currentReference As String = String.Empty

End Class
