' Provides a generic maintenance screen that drives create, amend, examine, copy, delete, browse,
' report and transfer commands against one business object held in _obj. Commands arrive from
' toolbar buttons, from short codes typed into actTextBox, or from keys, and all pass through
' RouteCommand, which either acts at once or puts WP into key-entry mode; Execute then branches on
' whether the keyed record exists. Each visible stage is set by walking WP's control tree
' recursively: ResetControl locks everything, DefineCriteria opens only key fields, and Amend
' opens data fields. _obj must be set before the Load event outside design mode, because Load,
' PartTitle and most commands dereference it. Navigation keeps a 1-based _currentPos and a
' _totalPos from myQueryList and shows them as "pos/total" on btnNavPosition.
Imports System.Xml.Linq
Imports CYTERIA.BO
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Security
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports ComponentFactory.Krypton.Toolkit

Public Class UIGenPart
    Inherits velvatix.UI.UIPart
    ''' <summary>
    ''' Tracks which input stage the part is in; UIReset sets Ready, UIDefineCriteria sets
    ''' KeysAccept and UIAmend sets DataAccept.
    ''' </summary>
    Protected _state As State
    ''' <summary>
    ''' The business object being shown or edited; ShowBO replaces it with the instance returned by
    ''' getBO, so every later command works on the loaded record.
    ''' </summary>
    Protected _obj As IGenPartObject

    Protected Enum State
        Ready
        KeysAccept
        DataAccept
    End Enum

#Region "Part Security Property"
    <Browsable(False), Bindable(False), [ReadOnly](False), DesignOnly(False), Category("Part Security Key"), Description("If don set. get from the name of underlying class name")> _
    Public Overrides Property SecurityKey() As String
        Get
            ' With no explicit key, the key follows the object's full name, so permission checks
            ' change with whatever _obj currently holds; "UIGenPart" is used only while _obj is
            ' Nothing.
            If String.IsNullOrEmpty(MyBase.SecurityKey) Then
                Return If(_obj Is Nothing, "UIGenPart", _obj.myFullName())
            Else
                Return MyBase.SecurityKey
            End If
        End Get
        Set(ByVal value As String)
            ' Empty or null assignments are ignored, so a key once set cannot be reset to the
            ' name-based fallback through this setter.
            If Not String.IsNullOrEmpty(value) Then
                MyBase.SecurityKey = value
            End If
        End Set
    End Property
    Public Overrides Function isPermited() As Boolean
        Return Permission.isPermited(SecurityKey)
    End Function
#End Region

#Region "Title and Action Bar"
    Public Overrides Function GetIdValue() As Object
        ' Falls back to the fixed "UIGenPart" when no object is attached, matching SecurityKey's
        ' fallback.
        Return If(_obj Is Nothing, "UIGenPart", _obj.myName())
    End Function
    Public Overrides ReadOnly Property PartTitle As String
        Get
            ' Localises the last segment returned by Leaf on the full type name; throws if _obj is
            ' Nothing.
            Return ResStr(_obj.GetType().ToString().Leaf())
        End Get
    End Property
#Region "Face UI Stage and Event"
    ''' <summary>
    ''' 1-based index of the shown record within myQueryList; 0 until a navigation or selection sets
    ''' it.
    ''' </summary>
    Protected _currentPos As Integer = 0
    ''' <summary>
    ''' Count of myQueryList captured at the same moment as _currentPos, so the "pos/total" text can
    ''' go stale if the list changes later.
    ''' </summary>
    Protected _totalPos As Integer = 0

    Private Sub UIGenPart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode Then Exit Sub

        Me.Cursor = Cursors.Arrow
        actTextBox.CharacterCasing = CharacterCasing.Upper

        ' Requires _obj to be set here; a Nothing command list leaves the toolbar without the
        ' Refresh button, the paging setup and the shortcut map.
        If _obj.myCommands() Is Nothing Then Exit Sub

        For Each cmd As String In _obj.myCommands
            ' A "|" entry in the command list becomes a separator rather than a button.
            If cmd = "|" Then
                ToolStrip1.Items.Add(New ToolStripSeparator())
            Else
                ' Commands the user lacks permission for get no button at all, rather than a
                ' disabled one.
                If IsExecutable(cmd) Then
                    Dim btn As New ToolStripButton(cmd, ResImg(cmd), AddressOf ToolStripButtons_Click)
                    ' The button name is the raw command, so ToolStripButtons_Click can recover it
                    ' from Name and route it unchanged.
                    btn.Name = cmd
                    btn.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    btn.ImageScaling = ToolStripItemImageScaling.None
                    btn.TextImageRelation = TextImageRelation.ImageAboveText

                    btn.Text = ResStr(cmd)
                    btn.Image = ResImg(cmd)
                    ToolStrip1.Items.Add(btn)
                End If
            End If

        Next
        ' Refresh is always added, right-aligned and image-only, whatever myCommands contains and
        ' without a permission check, since IsExecutable always allows it.
        Dim refreshbtn As New ToolStripButton("Refresh", ResImg("Refresh"), AddressOf ToolStripButtons_Click)
        refreshbtn.Name = "Refresh"
        refreshbtn.DisplayStyle = ToolStripItemDisplayStyle.Image
        refreshbtn.ImageScaling = ToolStripItemImageScaling.None
        refreshbtn.TextImageRelation = TextImageRelation.ImageAboveText
        refreshbtn.Alignment = ToolStripItemAlignment.Right
        refreshbtn.Text = ResStr("Refresh")
        refreshbtn.Image = ResImg("Refresh")
        ToolStrip1.Items.Add(refreshbtn)

        Dim showPaging As Boolean

        ' Paging and query buttons only make sense when the object supplies a query list; the
        ' position label starts as "__/__" until a record is picked.
        showPaging = myQueryList() IsNot Nothing
        btnFirst.Visible = showPaging
        btnLast.Visible = showPaging
        btnNext.Visible = showPaging
        btnPrevious.Visible = showPaging
        btnQuery.Visible = showPaging
        btnNavPosition.Visible = showPaging
        btnNavPosition.ExtraText = "__/__"

        DisplayOtherInfo_Of_CurrentRecord()

        ResizeActionBar()

        ' Loads the built-in shortcut table; assigning ShortCmdMap rebuilds the lookup dictionary
        ' from scratch.
        ShortCmdMap = DefaultShortCmdMap
    End Sub
    Private Sub ResizeActionBar()
        ' Applies the user's action bar size preference by clicking the matching BarMenu button,
        ' which reuses that button's own handler.
        If Context.velvatixContext.UseMiniActionBar Then
            BarMenu.cmSmallButton.PerformClick()
        Else
            BarMenu.cmLargeButton.PerformClick()
        End If
    End Sub
#End Region

    Private Sub DisplayOtherInfo_Of_CurrentRecord()

    End Sub

    ''' <summary>
    ''' Short codes typed into actTextBox map to bar commands by exact match after upper-casing, so
    ''' "XL" resolves to Excel and not to Exit ("X").
    ''' </summary>
    Public Shared DefaultShortCmdMap As XElement = <maps partID='UIGenPart'>
                                                       <map shortCmd="C" barCmd="Create"/>
                                                       <map shortCmd="A" barCmd="Amend"/>
                                                       <map shortCmd="D" barCmd="Delete"/>
                                                       <map shortCmd="O" barCmd="Copy"/>
                                                       <map shortCmd="V" barCmd="Query"/>
                                                       <map shortCmd="F" barCmd="First"/>
                                                       <map shortCmd="N" barCmd="Next"/>
                                                       <map shortCmd="B" barCmd="Previous"/>
                                                       <map shortCmd="L" barCmd="Last"/>
                                                       <map shortCmd="H" barCmd="Hold"/>
                                                       <map shortCmd="R" barCmd="Report"/>
                                                       <map shortCmd="I" barCmd="Print"/>
                                                       <map shortCmd="X" barCmd="Exit"/>
                                                       <map shortCmd="S" barCmd="Select"/>
                                                       <map shortCmd="XL" barCmd="Excel"/>
                                                       <map shortCmd="XLF" barCmd="ExcelF"/>
                                                       <map shortCmd="RAU" barCmd="ReportAudit"/>
                                                       <map shortCmd="ZC" barCmd="ClearDown"/>
                                                   </maps>

    Protected Sub ShowBO(ByVal ID As String)
        Try
            ' The ID is resolved by the current object's getBO, and the result replaces _obj
            ' before the controls are rebound and reset.
            _obj = _obj.getBO(ID)
            BindBO()
            UIReset()
            ' Shows the position set by the caller beforehand; ShowBO itself does not compute it.
            btnNavPosition.ExtraText = String.Format("{0}/{1}", _currentPos, _totalPos)
            DisplayInfo(_obj)
            DisplayOtherInfo_Of_CurrentRecord()
        Catch ex As Exception
            ' Wraps any failure with the object's name and the requested ID; callers such as the
            ' Go methods then report it through SendMsg.
            Throw New Exception("Cannot Get " & _obj.myFullName() & " with ID = " & ID, ex)
        End Try
    End Sub

    Protected Overridable Sub DisplayInfo(ByVal info As Object, Optional ByVal suffix As String = "")
        ' IInfo items show as "Code-Description.suffix", e.g. code 001, description "Main  " and
        ' suffix "End" give "001-Main.End"; other objects use ToString instead of code and
        ' description.
        If TypeOf info Is IInfo Then
            Dim ifo As IInfo = CType(info, IInfo)
            SendMsg("{0}-{1}.{2}", ifo.Code, ifo.Description.Trim, suffix)
            ifo = Nothing
        Else
            SendMsg("{0}.{1}", info.ToString(), suffix)
        End If
    End Sub
#End Region

#Region "Command Routing"
    ''' <summary>
    ''' Raised by Complete after a command finishes, whether or not the object type is audited.
    ''' </summary>
    Public Event onCommandComplete(ByVal cmd As String)
    ''' <summary>
    ''' Raised by the OK button and by F7; the handler is expected to carry out the pending command.
    ''' </summary>
    Public Event onCommandCommit()

    Private Sub ToolStripButtons_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Reads Name late-bound, so any sender with a Name property works, not only ToolStrip
        ' items.
        Dim cmd As String = CallByName(sender, "Name", CallType.Get).ToString()
        ' Only a leading "btn", "bts" or "mnu" is removed, so btnFirst routes as "First" and
        ' btnNavPosition as "NavPosition", while toolbar buttons built in Load already carry the
        ' bare command.
        cmd = System.Text.RegularExpressions.Regex.Replace(cmd, "^btn|^bts|^mnu", "")
        RouteCommand(cmd)
    End Sub


    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Keys already consumed elsewhere are not processed again.
        If e.Handled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F5
                ' F5 opens the record list only while the action box has focus; elsewhere it is
                ' left unhandled and not passed to the base handler.
                If actTextBox.Focused Then
                    e.Handled = True
                    OpenInfoList()
                End If
            Case Keys.F7
                e.Handled = True
                RaiseEvent onCommandCommit()
            ' PageDown and PageUp have no case in RouteCommand, so they reach MyBase.RouteCommand;
            ' e.Handled is left False.
            Case Keys.PageDown
                RouteCommand("PageDown")
            Case Keys.PageUp
                RouteCommand("PageUp")
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select

    End Sub

    Private Sub ToolStrip1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStrip1.KeyDown
        ' Escape on the toolbar returns the user to an empty action box, mirroring the Escape
        ' handling in actTextBox_KeyPress.
        If e.KeyCode = Keys.Escape Then
            actTextBox.Text = String.Empty
            actTextBox.Focus()
        End If
    End Sub

    Private Sub actTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles actTextBox.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.actTextBox.Text = String.Empty
            Me.actTextBox.Focus()
        ElseIf e.KeyChar = ChrW(Keys.Enter) Then
            ' Input is upper-cased and trimmed, so short codes in the map must be upper case to
            ' ever match.
            Dim textboxKey As String = actTextBox.Text.ToUpper.Trim
            ' With no business object attached, the typed text is forwarded unchanged through
            ' SendCmd.
            If _obj Is Nothing Then    ' -- Base partID command defaultly handled here
                SendCmd(textboxKey)
                Exit Sub
            End If

            Dim cmd As String = String.Empty

            ' The shortcut map takes precedence; only unmapped text is offered to the object's own
            ' CommandOf.
            If _shortCmdMap IsNot Nothing AndAlso _shortCmdMap.ContainsKey(textboxKey) Then
                cmd = _shortCmdMap(textboxKey)
            Else
                cmd = _obj.CommandOf(textboxKey)
            End If

            ' Text that maps to no command is forwarded through SendCmd instead of being rejected;
            ' e.g. typing "a" becomes "A", maps to "Amend", passes IsExecutable and reaches
            ' RouteCommand.
            If String.IsNullOrEmpty(cmd) Then
                SendCmd(textboxKey)
            ElseIf IsExecutable(cmd) Then
                RouteCommand(cmd)
            Else
                SendMsg(String.Format(ResStr("CMDISNOTAVAILABLE"), cmd))
            End If
        End If
    End Sub

    Protected Overridable Function IsExecutable(ByVal cmd As String) As Boolean
        ' Exit Function returns the default False, so no command is executable in the designer and
        ' Load adds no buttons there.
        If Me.DesignMode Then Exit Function

        Select Case cmd
            ' Escape, navigation, query, refresh and select need no permission; every other
            ' command needs the "SecurityKey.cmd" permission, e.g. key "K" and "Delete" check
            ' "K.Delete".
            Case "Escape", "Exit",
                "Query",
                "Refresh",
                "Next", "Previous", "First", "Last",
                "Select"
                Return True
            Case Else
                Return Permission.isPermited(String.Format("{0}.{1}", SecurityKey, cmd))
        End Select

    End Function

#Region "Execute Command"

    Protected Sub Complete(ByVal cmd As String)
        ' The part is reset first, which also releases a record lock when LockRefRec is on, before
        ' logging and notifying listeners.
        UIReset()
        ' Audit logging and the result messages happen only for types AUDInfo marks as audited;
        ' unaudited commands still raise onCommandComplete.
        If CYTERIA.BO.AUDInfo.GetAUDInfo().Audit(_obj) Then
            Select Case cmd
                Case "Create"
                    ALOG.Log(_obj, "Insert")
                    SendMsg(String.Format(ResStr("Result_Created"), ResStr(_obj.myName()) & " " & _obj.ToString))
                Case "Amend"
                    ALOG.Log(_obj, "Update")
                    SendMsg(String.Format(ResStr("Result_Saved"), ResStr(_obj.myName()) & " " & _obj.ToString))
                Case "Delete"
                    ALOG.Log(_obj, "Delete")
                    SendMsg(String.Format(ResStr("Result_Deleted"), ResStr(_obj.myName()) & " " & _obj.ToString))
                ' Examine reports a result but writes no audit log entry, unlike the other named
                ' commands.
                Case "Examine"
                    SendMsg(String.Format(ResStr("Result_Examine"), ResStr(_obj.myName()) & " " & _obj.ToString))
                Case "Copy"
                    ALOG.Log(_obj, "Copy")
                    SendMsg(String.Format(ResStr("Result_Copy"), ResStr(_obj.myName()) & " " & _obj.ToString))
                Case Else
                    ' Any other command is logged under its own name, with no message to the user.
                    ALOG.Log(_obj, cmd)
            End Select
        End If

        RaiseEvent onCommandComplete(cmd)
    End Sub

    Protected Overrides Sub RouteCommand(ByVal cmd As String)
        Try
            ' Records the pending command in WP.Tag; UIReset clears it back to empty.
            WP.Tag = cmd
            Select Case cmd

                Case "ClearDown"
                    ' Forces the object's lock off regardless of who holds it.
                    BO.LOCK.ForceUnLockObject(_obj)
                    SendMsg(ResStr("Record unlocked"))

                Case "ReportAudit"

                    ' Returns immediately when no object is attached, so no message is shown.
                    If _obj Is Nothing Then Exit Sub
                    If CYTERIA.BO.AUDInfo.GetAUDInfo().Audit(_obj) = False Then
                        SendMsg(ResStr("System doesn't provide auditing for this type of data"))
                    Else
                        Dim objCat As String = _obj.GetType.ToString
                        ' Audit entries are selected by the object's full type name, which also
                        ' forms the report name "AuditReport_" plus that type name.
                        Dim alogList As CYTERIA.BO.ALOGInfoList = CYTERIA.BO.ALOGInfoList.GetLogForCategory(objCat)
                        Dim rpName As String
                        rpName = String.Format("AuditReport_{0}", objCat)

                        Dim rpDataset As List(Of DataTable) = alogList.GetMyReportDataset()
                        ' The report is written and opened only when the dataset holds more than
                        ' one table; otherwise "No audit data found" is shown.
                        If rpDataset.Count > 1 Then
                            CYTERIA.BO.FlexelReporter.CreateReport(rpDataset, rpName)
                            Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(rpName))
                            SendMsg(ResStr("Audit data has been report to the Excel file {0}.xls. Openning {0}.xls ..."), rpName)
                        Else
                            SendMsg(ResStr("No audit data found"))
                        End If
                    End If
                Case "Document"


                Case "Create"
                    ' Create clears the text inside key containers before opening them, while
                    ' Examine, Copy and Delete keep the current key values for the user to accept
                    ' or change.
                    UIEmptyCriteria()
                    UIDefineCriteria()
                Case "Examine", "Copy", "Delete"
                    UIDefineCriteria()
                Case "Amend"
                    ' Amend skips key entry and acts on the keys already shown.
                    Execute(cmd)
                Case "Print"
                    UIReset()
                    ReportBO()

                Case "Report"
                    UIReset()
                    ReportBO()

                Case "Excel"
                    UIReset()
                    ToExcel()

                Case "TransferIn"
                    ' TransferIn runs before the reset; TransferOut below does the same.
                    TransferIn()
                    UIReset()
                Case "TransferOut"
                    TransferOut()
                    UIReset()

                Case "First" : GoFirst()
                Case "Next" : GoNext()
                Case "Query", "NavPosition" : OpenInfoList()
                Case "Previous" : GoPrevious()
                Case "Last" : GoLast()
                Case "Refresh"
                    ' Reloads the current record through the GetBO override.
                    GetBO()
                    DisplayOtherInfo_Of_CurrentRecord()
                Case "Escape"
                    UIReset()
                    SendMsg(ResStr("Result_ESC"))
                Case Else
                    MyBase.RouteCommand(cmd)
            End Select
        Catch ex As Exception
            ' Any failure in a command is shown as a message instead of propagating to the caller.
            SendMsg(ex)
        End Try
    End Sub

    Protected Overridable Sub Execute(ByVal cmd As String)
        ' Branches on whether the keys currently entered identify an existing record; the default
        ' BOExists returns False, so overrides decide which branch runs.
        If BOExists() Then
            Select Case cmd
                Case "Create", "Copy"
                    ' Creating or copying onto existing keys is refused and the user is returned
                    ' to key entry.
                    SendMsg(String.Format(ResStr("Create_AlreadyExists"), ResStr(_obj.myName())))

                    UIDefineCriteria()
                Case "Amend"
                    Dim lockedBy As String = String.Empty
                    ' The record the keys name is loaded first, as Examine and Delete load it, so
                    ' Amend after Create's "already exists" edits that record.
                    GetBO()
                    ' When record locking is off the record is edited directly; otherwise editing
                    ' starts only if the lock is obtained.
                    If jalratoExtensions.LockRefRec = False Then
                        UIAmend()

                    ElseIf BO.LOCK.LockObject(_obj, lockedBy) Then
                        UIAmend()
                    Else
                        ' lockedBy is passed to LockObject and its value is shown when the lock is
                        ' refused.
                        SendMsg(ResStr("This record is being edited by {0}. Try again later."), lockedBy)
                    End If

                Case "Examine"
                    GetBO()
                    Complete(cmd)

                Case "Delete"
                    ' The record is loaded and deleted only after confirmation; Complete runs only
                    ' when DeleteBO reports success.
                    If ConfirmDialog.Confirm(ResStr("CONFIRM_DELETE")) = DialogResult.OK Then
                        GetBO()
                        If DeleteBO() Then Complete(cmd)
                    End If

            End Select
        Else
            Select Case cmd
                Case "Create"
                    ' A new object is set up and, when NewBO reports success, the data fields open
                    ' for entry.
                    If NewBO() Then UIAmend()

                Case "Copy"
                    Copy()
                    DisplayOtherInfo_Of_CurrentRecord()

                ' These commands need an existing record, so the user is told and sent back to the
                ' first key field.
                Case "Amend", "Examine", "Delete"
                    SendMsg(String.Format(ResStr("NotExists"), ResStr(_obj.myName), cmd))
                    FocusFirstKey()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Also handles Enter, so the commit event fires when the OK button receives focus as well as
    ''' on click.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnOK.Enter
        RaiseEvent onCommandCommit()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel behaves exactly like the Escape command.
        RouteCommand("Escape")
    End Sub

#End Region

#End Region

#Region "UI Reset,Key and Data"

#Region "Find, Query"
    Protected Overridable Function myQueryList() As System.Collections.IList
        ' Overridable source of the records used for navigation, the selector, reports and the
        ' paging buttons' visibility.
        Return If(_obj IsNot Nothing, _obj.myQueryList(), Nothing)
    End Function

    Protected Sub OpenInfoList()
        Dim infoList As System.Collections.IList = myQueryList()
        If infoList Is Nothing Then Exit Sub
        Try

            Dim selector As New ValueSelector(infoList, String.Format("{0} - {1}", PartTitle, ResStr("Selector")), "")

            Try
                ' OK selects a record; Retry invalidates the list's cache late-bound and reopens
                ' the selector with fresh data.
                Select Case selector.ShowDialog()
                    Case Windows.Forms.DialogResult.OK
                        ' RetIndex is used as the 1-based position shown in the "pos/total" text.
                        _currentPos = selector.RetIndex
                        _totalPos = myQueryList.Count
                        ShowBO(selector.ReturnID)
                    Case Windows.Forms.DialogResult.Retry
                        CObj(_obj.myQueryList).InvalidateCache()
                        OpenInfoList()
                End Select

            Finally
                ' The selector is disposed even when ShowBO or the Retry path throws.
                If selector IsNot Nothing Then selector.Dispose()
            End Try

        Catch ex As Exception
            SendMsg(ex)
        End Try
    End Sub

#End Region

#Region "UI State Set"
    'Defaultly set up the keys to NOT Updatable
    Protected Overrides Sub UIReset()
        ' Releases the lock on the current object when record locking is on, pairing with
        ' LockObject taken in Execute for Amend.
        If velvatix.Helper.jalratoExtensions.LockRefRec Then CYTERIA.BO.LOCK.UnLock(_obj)

        _uiStage = velvatix.UI.PartStages.Ready
        ' Gives the override a chance to discard pending edits before the controls are locked.
        CancelEdit()

        WP.Tag = String.Empty
        If DesignMode = False Then
            ' In the designer only the stage and WP.Tag are reset; outside it every control under
            ' WP is locked.
            ResetControl(WP)

            ' Re-enables the toolbar disabled by UIAmend and selects the action box text so the
            ' next typed command replaces it.
            ToolStrip1.Enabled = True
            actTextBox.Focus()
            actTextBox.SelectAll()
            _state = State.Ready
        End If
    End Sub

    Friend Shared Sub ResetControl(ByVal ctr As Control)
        If ctr Is Nothing Then Exit Sub

        ' Every control in the tree loses its tab stop, so only the action box and toolbar remain
        ' reachable.
        ctr.TabStop = False


        If TypeOf ctr Is TextBox Then
            ' Text boxes become read-only rather than disabled, while list, combo, button and
            ' check controls are disabled.
            CType(ctr, TextBox).ReadOnly = True
        ElseIf TypeOf ctr Is ComboBox OrElse
            TypeOf ctr Is ListView OrElse
            TypeOf ctr Is Button OrElse TypeOf ctr Is KryptonButton OrElse
            TypeOf ctr Is KryptonCheckBox OrElse TypeOf ctr Is KryptonRadioButton OrElse TypeOf ctr Is CheckBox Then

            ctr.Enabled = False
        ElseIf TypeOf ctr Is Janus.Windows.GridEX.GridEX Then
            With CType(ctr, Janus.Windows.GridEX.GridEX)
                .AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                .AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                .TabStop = False
            End With

        ElseIf TypeOf ctr Is KryptonDataGridView Then
            With CType(ctr, KryptonDataGridView)
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                ctr.TabStop = False

            End With
        Else
            ctr.TabStop = False
        End If

        ' Recurses into child controls so nested panels and tabs are locked as well.
        If ctr.Controls.Count > 0 Then
            For Each cr As Control In ctr.Controls
                ResetControl(cr)
            Next
        End If

    End Sub

    Private Sub UIEmptyCriteria()
        EmptyCriteria(Me.WP)
    End Sub
    Friend Shared Sub EmptyCriteria(ByVal ctr As Control)
        If ctr Is Nothing Then Exit Sub

        ' Names are matched case-sensitively on "key", so "keyPanel" matches but "pnlKey" does
        ' not.
        If ctr.Name.ToString.Contains("key") Then ctr.Enabled = False
        ' Only direct children of a key-named container have their text cleared; deeper
        ' descendants are judged by their own parent's name.
        If ctr.Parent IsNot Nothing AndAlso ctr.Parent.Name.ToString.Contains("key") Then ctr.Text = String.Empty

        If ctr.Controls.Count > 0 Then
            For Each cr As Control In ctr.Controls
                EmptyCriteria(cr)
            Next
        End If

    End Sub

    'Makesure all Key elements can be inputed
    Protected Overridable Sub UIDefineCriteria()
        ' Marks the part as accepting keys before opening the key controls and focusing the first
        ' one.
        _state = State.KeysAccept
        DefineCriteria(WP)
        FocusFirstKey()
    End Sub
    Friend Shared Sub DefineCriteria(ByVal ctr As Control)
        If ctr Is Nothing Then Exit Sub
        If ctr.Name.ToString.Contains("key") Then ctr.Enabled = True

        If ctr.Parent IsNot Nothing Then
            ' Only the direct children of a key-named container become enabled and, for text
            ' boxes, editable and tabbable.
            If ctr.Parent.Name.ToString.Contains("key") Then
                ctr.Enabled = True
                If TypeOf ctr Is TextBox Then
                    CType(ctr, TextBox).ReadOnly = False

                    ctr.TabStop = True

                End If
                ' Skips the locking branch so key children stay editable, then continues with
                ' their own children.
                GoTo child
            Else
                ' Controls under a non-key parent are locked, matching ResetControl, so only key
                ' fields take input.
                ctr.TabStop = False
                If TypeOf ctr Is TextBox Then
                    CType(ctr, TextBox).ReadOnly = True

                ElseIf TypeOf ctr Is ComboBox OrElse TypeOf ctr Is ListView OrElse
                    TypeOf ctr Is CheckBox Then

                    ctr.Enabled = False

                ElseIf TypeOf ctr Is Janus.Windows.GridEX.GridEX Then
                    With CType(ctr, Janus.Windows.GridEX.GridEX)
                        .AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
                        .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
                        .AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                    End With
                ElseIf TypeOf ctr Is KryptonDataGridView Then
                    With CType(ctr, KryptonDataGridView)
                        .AllowUserToAddRows = False
                        .AllowUserToDeleteRows = False
                        .ReadOnly = True
                    End With
                End If


            End If

        End If

child:
        ' Recurses through the whole tree; each child is again classified by its own parent's
        ' name.
        If ctr.Controls.Count > 0 Then
            For Each cr As Control In ctr.Controls
                DefineCriteria(cr)
            Next
        End If

    End Sub


    'Makesure the data elements can be inputed
    Protected Overridable Sub UIAmend()
        ' Marks the part as amending and accepting data before opening the fields.
        _uiStage = velvatix.UI.PartStages.Amend
        _state = State.DataAccept
        Amend(WP)
        FocusDataFields()
        ' The toolbar stays disabled until UIReset, so no other command can start mid-edit.
        ToolStrip1.Enabled = False
        SendMsg(String.Format(ResStr("AMENDING"), _obj.myName))
    End Sub

    Friend Shared Sub Amend(ByVal ctr As Control)

        If ctr Is Nothing Then Exit Sub

        ' Key-named containers are disabled so the keys of the record being edited cannot change.
        If ctr.Name.ToString.Contains("key") Then ctr.Enabled = False
        If ctr.Parent IsNot Nothing Then

            ' Children of key or "readonly" containers stay read-only and untabbable during
            ' editing.
            If ctr.Parent.Name.ToString.Contains("key") Then

                ctr.TabStop = False
                If TypeOf ctr Is TextBox Then
                    CType(ctr, TextBox).ReadOnly = True
                End If
            ElseIf ctr.Parent.Name.ToString.Contains("readonly") Then
                ctr.TabStop = False
                If TypeOf ctr Is TextBox Then
                    CType(ctr, TextBox).ReadOnly = True
                End If
            Else
                ' All other child controls are enabled, and the type checks below make them
                ' editable and tabbable.
                ctr.Enabled = True


                If TypeOf ctr Is TextBox Then
                    CType(ctr, TextBox).ReadOnly = False
                    ctr.TabStop = True
                ElseIf TypeOf ctr Is ComponentFactory.Krypton.Navigator.KryptonNavigator Then
                    CType(ctr, ComponentFactory.Krypton.Navigator.KryptonNavigator).TabStop = True
                ElseIf TypeOf ctr Is Janus.Windows.GridEX.GridEX Then
                    With CType(ctr, Janus.Windows.GridEX.GridEX)
                        ' Grids allow adding, editing and deleting rows while amending, the
                        ' reverse of ResetControl.
                        .AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
                        .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
                        .AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                        .TabStop = True
                    End With
                ElseIf TypeOf ctr Is KryptonDataGridView Then
                    With CType(ctr, KryptonDataGridView)
                        .AllowUserToAddRows = True
                        .AllowUserToDeleteRows = True
                        .ReadOnly = False
                        ctr.TabStop = True
                    End With

                ElseIf TypeOf ctr Is ComboBox OrElse TypeOf ctr Is ListView OrElse
                    TypeOf ctr Is CheckBox OrElse TypeOf ctr Is RadioButton OrElse
                    TypeOf ctr Is Button OrElse
                    TypeOf ctr Is KryptonButton OrElse TypeOf ctr Is KryptonCheckButton OrElse
                    TypeOf ctr Is KryptonCheckBox OrElse TypeOf ctr Is KryptonRadioButton OrElse
                    TypeOf ctr Is TabControl Then

                    ctr.Enabled = True
                    ctr.TabStop = True

                End If

            End If
        End If

        ' Recurses through the whole tree, so nested data containers open as well.
        If ctr.Controls.Count > 0 Then
            For Each cr As Control In ctr.Controls
                Amend(cr)
            Next
        End If


    End Sub


#End Region

#End Region

#Region "Navigation Command"
    Protected Sub GoFirst()
        ' Navigation needs a query list; without one the user is told and nothing changes.
        If myQueryList() Is Nothing Then
            SendMsg(ResStr("No InfoList available"))
        Else
            Try

                ' An empty list leaves the current record and position unchanged with no message.
                If myQueryList.Count > 0 Then
                    Dim o As Object = myQueryList()(0)
                    _currentPos = 1
                    _totalPos = myQueryList.Count
                    ShowBO(o.ToString)
                    DisplayInfo(o, ResStr("Begin of the list"))
                End If
            Catch ex As Exception
                SendMsg(ex)
            End Try
        End If
    End Sub

    Protected Sub GoNext()
        If myQueryList() Is Nothing Then
            SendMsg(ResStr("No InfoList available"))
        Else
            Try

                ' The current record is found by comparing each list item with _obj's string form,
                ' so the list order and CompareTo define "next".
                Dim curID As String = _obj.ToString
                Dim listCount As Integer = myQueryList.Count
                ' Scans from the start and picks the first item whose CompareTo against the
                ' current ID returns 1; e.g. with items A, B, C, current B and only C returning 1,
                ' the position becomes 3/3.
                For i As Integer = 1 To listCount
                    Dim o As Object = myQueryList()(i - 1)
                    If o.CompareTo(curID) = 1 Then
                        _currentPos = i
                        _totalPos = listCount
                        ShowBO(o.ToString)
                        DisplayInfo(o)
                        Exit Sub
                    End If
                Next
                ' Reached when no item compares as 1, including an empty list.
                SendMsg(ResStr("End of the list, no more record"))

            Catch ex As Exception
                SendMsg(ex)
            End Try
        End If
    End Sub

    Protected Sub GoPrevious()
        If myQueryList() Is Nothing Then
            SendMsg(ResStr("No InfoList available"))
        Else
            Try
                Dim curID As String = _obj.ToString
                Dim listCount As Integer = myQueryList.Count
                ' Scans from the end; for i = 2 in a list of 3 the index is 1 and the shown
                ' position is 2, the first item whose CompareTo returns -1.
                For i As Integer = 1 To listCount
                    Dim o As Object = myQueryList()(listCount - i)
                    If o.CompareTo(curID) = -1 Then
                        _currentPos = listCount - i + 1
                        _totalPos = myQueryList.Count
                        ShowBO(o.ToString)
                        DisplayInfo(o)
                        Exit Sub
                    End If
                Next
                SendMsg(ResStr("Begin of the list, no more record"))
            Catch ex As Exception
                SendMsg(ex)
            End Try
        End If
    End Sub

    Protected Sub GoLast()
        If myQueryList() Is Nothing Then
            SendMsg(ResStr("No InfoList available"))
        Else
            Try

                Dim listCount As Integer = myQueryList.Count
                If listCount > 0 Then
                    ' The last item becomes the shown record, with the position set to the list
                    ' count.
                    Dim o As Object = myQueryList()(listCount - 1)
                    _currentPos = listCount
                    _totalPos = myQueryList.Count
                    ShowBO(o.ToString)
                    DisplayInfo(o, ResStr("End of the list"))
                End If
            Catch ex As Exception
                SendMsg(ex)
            End Try
        End If
    End Sub
#End Region

#Region "Report"
    Protected Overridable Sub ReportBO()
        ' The wait cursor is restored only after the report command has been sent.
        Me.Cursor = Cursors.WaitCursor

        Dim rpDataset As List(Of DataTable) = GetMyReportDataset()
        If rpDataset IsNot Nothing Then
            ' The report code is derived from the object's type through ToClassSchemaName and sent
            ' with the data in the "DGUI" command.
            Dim rdcode As String = _obj.GetType.ToClassSchemaName
            SendCmd("DGUI", New RD_ParamsBag() With {.Data = rpDataset, .RdCode = rdcode})
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub ToExcel()
        Dim rpDataset As List(Of DataTable) = GetMyReportDataset()
        If rpDataset IsNot Nothing Then
            Dim rpName As String = _obj.GetType.ToClassSchemaName
            ' The file name comes from the type's schema name; the report is written and then
            ' opened with the shell.
            CYTERIA.BO.FlexelReporter.CreateReport(rpDataset, rpName)
            SendMsg(ResStr("Your report has been written to the Excel file {0}.xls. Openning {0}.xls ..."), rpName)
            Process.Start(CYTERIA.BO.FlexelReporter.GetReportFileName(rpName))
        End If
    End Sub

    Protected Overridable Function GetMyReportDataset() As List(Of DataTable)
        ' Each query list item is copied into a list of objects and shredded into one DataTable
        ' with OverwriteChanges.
        If myQueryList() Is Nothing = False Then
            Dim ls = New List(Of Object)
            For Each o As Object In myQueryList()
                ls.Add(o)
            Next
            Dim shredder As New ObjectShredder(Of Object)
            Dim dt As DataTable = shredder.Shred(ls, Nothing, LoadOption.OverwriteChanges)
            If dt IsNot Nothing Then
                Dim rpDataset As New List(Of DataTable)
                rpDataset.Add(dt)
                Return rpDataset
            End If
        End If
        ' Nothing is returned when there is no query list or the shredder yields no table, and
        ' callers then do nothing.
        Return Nothing
    End Function
#End Region

#Region "Transfer"
    Protected Overridable Sub TransferOut()
        ' Saves the current date format so the Finally block can restore it, even when the dialog
        ' is cancelled.
        Dim fmt0 As String = Context.velvatixContext.FormatStr_Date
        Try
            Using dlg As New TODL(ResStr("TransferOutPrompt"))
                If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
                ' Dates are written in "yyyy-MM-dd" during the export regardless of the user's
                ' format.
                SmartDate.SetDefaultFormatString("yyyy-MM-dd")


                Dim tr As System.Collections.IList = myQueryList()

                ' Calls TransferOut on the query list only if it implements it, passing the
                ' dialog's code range and file name, and shows the result with the file name.
                SendMsg(String.Format(ResStr("ResultTransferOut"), velvatixMethodCaller.CallMethodIfImplemented(tr, "TransferOut", dlg._codeFrom, dlg._codeTo, dlg._filename), dlg._filename))
            End Using
        Catch ex As Exception
            SendMsg(ex)
        Finally
            SmartDate.SetDefaultFormatString(fmt0)
        End Try
    End Sub

#End Region

#Region "Function Method to be over ride if it has"
    ''' <summary>
    ''' Overrides report whether the keyed record exists; the base shows a message and returns
    ''' False.
    ''' </summary>
    Protected Overridable Function BOExists() As Boolean
        SendMsg("BO Exist Not implemented Yet")
    End Function

    ''' <summary>
    ''' Overrides load the record for the current keys; the base shows a message and returns False.
    ''' </summary>
    Protected Overridable Function GetBO() As Boolean
        SendMsg("not implement Get BO yet")
    End Function

    ''' <summary>
    ''' Execute opens data entry only when this returns True; the base shows a message and returns
    ''' False.
    ''' </summary>
    Protected Overridable Function NewBO() As Boolean
        SendMsg("Get BO Not implemented Yet")
    End Function

    ''' <summary>
    ''' Execute calls Complete only when this returns True; the base shows a message and returns
    ''' False.
    ''' </summary>
    Protected Overridable Function DeleteBO() As Boolean
        SendMsg("Delete Not implemented Yet")
    End Function

    Protected Overridable Sub Copy()
        SendMsg("Copy Not implemented Yet")
    End Sub

    Protected Overridable Sub TransferIn()
        System.Windows.Forms.MessageBox.Show("TRansferIn Not implemented Yet")
    End Sub

    Protected Overridable Sub CancelEdit()
        ' Called by every UIReset, so an override runs on each reset, not only after editing.
        SendMsg("not implement Cancel edit yet")
    End Sub

    Protected Overridable Sub BindBO()
        ' Replaces the part's primary description only when ExtendedDescriptn is non-empty.
        If Not String.IsNullOrEmpty(ExtendedDescriptn) Then Part.ValuesPrimary.Description = ExtendedDescriptn
    End Sub

    Protected Overridable Sub FocusFirstKey()
        SendMsg("Focus First Not implemented Yet")
    End Sub

    Protected Overridable Sub FocusDataFields()
        SendMsg("Focus Data Not implemented Yet")
    End Sub
#End Region

#Region "Short Cmd Map"

    ''' <summary>
    ''' Short code to bar command lookup built by the ShortCmdMap setter and read by
    ''' actTextBox_KeyPress.
    ''' </summary>
    Private _shortCmdMap As Dictionary(Of String, String)

    Public WriteOnly Property ShortCmdMap() As XElement
        Set(ByVal value As XElement)
            ' Each assignment starts a new dictionary, so earlier mappings are discarded.
            _shortCmdMap = New Dictionary(Of String, String)
            Try
                If value IsNot Nothing AndAlso value.IsEmpty = False Then
                    ' Descendants takes every nested element, not only direct children, as a
                    ' mapping.
                    Dim _bindingMaps = From _map In value.Descendants
                    Select ShortCmd = Nz(_map.@shortCmd, String.Empty),
                           BarCmd = Nz(_map.@barCmd, String.Empty)

                    For Each _x In _bindingMaps
                        ' Keys are trimmed and the first occurrence wins; later duplicates are
                        ' ignored.
                        If _shortCmdMap.ContainsKey(_x.ShortCmd.Trim) = False Then
                            _shortCmdMap.Add(_x.ShortCmd.Trim, _x.BarCmd.Trim)
                        End If
                    Next
                End If
            Catch ex As Exception
                ' A failure is logged and the mappings added before it remain in use.
                velvatix.Helper.TextLogger.Log("Loading XML - part shortcut failed")
            End Try
        End Set
    End Property
#End Region


End Class
