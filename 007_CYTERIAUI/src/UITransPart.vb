' A WinForms part that edits a list of business objects through a BindingSource, driven by
' action-bar commands, OK and Cancel buttons and the F7 key. Each command is stored in WP.Tag, and
' CommitEntry later reads that tag to decide how to finish the edit. UIAmend opens the work panel
' and disables the action bar, and UIReset clears the tag, resets the panel and enables the bar
' again. An edit therefore runs as Create or Amend, followed by either CommitEntry or Escape.
' BindingSourceOfList must be set before Create, Delete or a commit, because those paths use it
' directly.
Imports System.ComponentModel
Imports velvatix.Helper

Public Class UITransPart
    Inherits velvatix.UI.UIPart

    ''' <summary>
    ''' Returns a constant, so every instance reports the same id value.
    ''' </summary>
    Public Overrides Function GetIdValue() As Object
        Return "UITransPart"
    End Function


#Region " ActionBar "
    <DefaultValue("")> _
    <Bindable(False), Category("Action Bar"), Description("BO full name, using for authorization"), _
    DesignOnly(False), Browsable(True), _
    [ReadOnly](False)> _
    Public Overloads Property BOFullName() As String
        Get
            ' The value is kept on the action bar; this class also passes it through
            ' SatResourceProxy.ResStr to name the object in its result messages.
            Return ActionBar1.BOFullName
        End Get
        Set(ByVal Value As String)
            ActionBar1.BOFullName = Value
        End Set
    End Property
#End Region

#Region " Contact to DataEntry and Grid "
    ''' <summary>
    ''' Holds the line that was current at the last successful Create or Amend commit, or at a Copy.
    ''' </summary>
    Private _previousLine As Object
    Private _bindingSourceOfList As BindingSource

    'This override the original .BindingSourceOfList, it does not disable Add, not just enable/disable Delete
    <DefaultValue(""), Bindable(False), DesignOnly(False), Browsable(True), Category("Action Bar"), _
    Description("Bindingsource of the list of editable object"), _
    [ReadOnly](False)> _
    Public Property BindingSourceOfList() As BindingSource
        Get
            Return _bindingSourceOfList
        End Get
        Set(ByVal value As BindingSource)
            _bindingSourceOfList = value
            ' AllowNew is forced on so the AddNew call in Create can add lines, whatever the
            ' source allowed before.
            _bindingSourceOfList.AllowNew = True
        End Set
    End Property

#End Region

#Region " events "
    Public Event onCommandComplete(ByVal cmd As String)

#End Region
#Region " Events of Parts and UIs "
    Private Sub UITransPart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Buttons are built only at run time, not while the designer hosts the control.
        If Not Me.DesignMode Then
            Me.ActionBar1.MakeupMyButtons()
        End If
    End Sub

    Private Sub ActionBar1_BarCommand(ByVal command As String) Handles ActionBar1.BarCommand
        Me.WP.Tag = command
        RouteCommand(command)
    End Sub
    ''' <summary>
    ''' Also handles Enter, so tabbing onto OK commits just as a click does.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, btnOK.Enter
        CommitEntry()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Goes through Escape so that a pending edit is cancelled as well as the panel being
        ' reset.
        RouteCommand("Escape")
    End Sub

    Public Overrides Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            ' F7 commits like OK; every other key goes to the base handler.
            Case Keys.F7
                CommitEntry()
            Case Else
                MyBase.KeyDownHandler(sender, e)
        End Select
    End Sub

#End Region
#Region "Command Handlers"

    Protected Overloads Overrides Sub RouteCommand(ByVal cmd As String)
        ' The tag stays set after Create or Amend so that CommitEntry knows the mode; UIReset
        ' clears it again.
        Me.WP.Tag = cmd
        Select Case cmd
            Case "Exit"
                Me.Close()
            Case "Escape"
                ' Drops a line added by Create and undoes an unfinished amend.
                If Not IsNothing(_bindingSourceOfList) Then _bindingSourceOfList.CancelEdit()
                UIReset()
            Case "Next"
                If Not IsNothing(_bindingSourceOfList) Then _bindingSourceOfList.MoveNext()
            Case "Previous"
                If Not IsNothing(_bindingSourceOfList) Then _bindingSourceOfList.MovePrevious()
            Case "First"
                If Not IsNothing(_bindingSourceOfList) Then _bindingSourceOfList.MoveFirst()
            Case "Last"
                If Not IsNothing(_bindingSourceOfList) Then _bindingSourceOfList.MoveLast()
            Case "Query"
                OpenQueryList()
            Case "Create"
                'check the current object in _bindingSourceOfList.Current
                Dim crr As Object = _bindingSourceOfList.Current
                If Not IsNothing(crr) Then
                    ' crr is a late-bound Object, so IsValid and BrokenRulesMsg are resolved at
                    ' run time; Create refuses while the current line still breaks rules.
                    If Not crr.IsValid Then
                        Throw New Exception(String.Format(SatResourceProxy.ResStr("RequireFinishCurrentLine"), cmd) + crr.BrokenRulesMsg)
                    End If
                End If
                ' The new line becomes current and stays in edit until EndEdit in CommitEntry or
                ' CancelEdit in Escape.
                Dim lineAddedToList As Object = _bindingSourceOfList.AddNew()
                UIAmend()
            Case "Amend"
                UIAmend()
            Case "Delete"
                Dim crrLine As Object = _bindingSourceOfList.Current
                ' The line is removed at once with no confirmation; CommitEntry then sees the tag
                ' "Delete" and ends the edit, resets and reports.
                _bindingSourceOfList.RemoveCurrent()
                CommitEntry()
            Case Else
                MyBase.RouteCommand(cmd)
        End Select
    End Sub
    Protected Overridable Sub CommitEntry()
        ' Any other tag value, such as the empty tag after a reset or a navigation command, does
        ' nothing.
        Select Case Me.WP.Tag
            Case "Create"
                If _bindingSourceOfList.Current Is Nothing Then Return
                Dim crrCreate As Object = _bindingSourceOfList.Current
                ' When the line is invalid, amend mode stays open with the bar disabled, so the
                ' user can fix the fields and commit again or escape.
                If crrCreate.IsValid Then
                    _bindingSourceOfList.EndEdit()
                    _previousLine = _bindingSourceOfList.Current
                    UIReset()
                    SendMsg(String.Format(SatResourceProxy.ResStr("CreateResult"), _
                                                     SatResourceProxy.ResStr(BOFullName)))
                Else
                    FocusDataFields()
                    SendMsg(SatResourceProxy.ResStr("LineInvalid") + Environment.NewLine + crrCreate.BrokenRulesMsg)
                End If

            Case "Amend"
                If _bindingSourceOfList.Current Is Nothing Then Return
                Dim crr As Object = _bindingSourceOfList.Current
                If crr.IsValid Then
                    _bindingSourceOfList.EndEdit()
                    _previousLine = _bindingSourceOfList.Current
                    UIReset()
                    SendMsg(String.Format(SatResourceProxy.ResStr("AmendResult"), _
                                                     SatResourceProxy.ResStr(BOFullName)))
                Else
                    ' Unlike Create, an invalid amend gives no broken-rules message here.
                    FocusDataFields()
                End If

            Case "Copy"
                If _bindingSourceOfList.Current Is Nothing Then Return
                Dim CrrCopy As Object = _bindingSourceOfList.Current
                ' Copy only records the current line; nothing is duplicated here.
                _previousLine = CrrCopy
                SendMsg(String.Format(SatResourceProxy.ResStr("Result_Copy"), SatResourceProxy.ResStr(BOFullName)))

            Case "Delete"
                _bindingSourceOfList.EndEdit()
                UIReset()
                SendMsg(String.Format(SatResourceProxy.ResStr("Result_Deleted"), SatResourceProxy.ResStr(BOFullName)))

        End Select
    End Sub

    Protected Overrides Sub UIReset()
        Me.WP.Tag = String.Empty
        ' In design mode only the tag is cleared.
        If Not Me.DesignMode Then
            UIGenPart.ResetControl(Me.WP)
            Me.ActionBar1.Enabled = True
            Me.ActionBar1.FocusActionBox(True)
        End If
    End Sub

    Protected Overridable Sub UIAmend()
        UIGenPart.Amend(Me.WP)
        FocusDataFields()
        ' The bar stays disabled during an edit, so no bar command can start another one until
        ' UIReset enables it again.
        Me.ActionBar1.Enabled = False
        SendMsg(String.Format(SatResourceProxy.ResStr("AMENDING"), SatResourceProxy.ResStr(BOFullName)))
    End Sub

    Protected Overridable Sub OpenQueryList()
        Try
            'now only make grid 
            Dim frm As Form
            ' Shows the bound list in a modal grid; any error is reported with SendMsg instead of
            ' being thrown.
            frm = New PreviewGrid(Me.BindingSourceOfList, "", "")
            frm.ShowDialog()
        Catch ex As Exception
            SendMsg(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The base version only sends a message; derived parts override it to focus their own fields,
    ''' which Create, Amend and an invalid commit rely on.
    ''' </summary>
    Protected Overridable Sub FocusDataFields()
        SendMsg("Not Implemented FocusDataFields yet")
    End Sub

    Protected Overridable Sub BindBO()
        SendMsg("Not Implemented BindBO yet")
    End Sub



#End Region

End Class
