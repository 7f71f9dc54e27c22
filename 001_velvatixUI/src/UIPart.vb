' A Windows Forms base control for parts that live inside a host. The part knows its host only
' through IPartHost, which WireUpTo sets, and every outward action goes to that host: commands,
' messages, closing and the context menu. Each of these is dropped while no host is wired. Keys,
' header buttons and the close button all lead into RouteCommand, which closes the part on "Exit"
' and passes other commands on to the host. Identity, equality, hashing, text, title and image all
' come from GetIdValue, and on load, outside the designer, the bindings are adjusted recursively
' before the header images and localization are applied.
Imports System.Windows.Forms
Imports velvatix.Helper

Partial Public Class UIPart
    Inherits UserControl

    ''' <summary>
    ''' Stays Nothing until WireUpTo receives a non-null host, so every use of it is guarded.
    ''' </summary>
    Private _host As IPartHost
    Private _securityKey As String = String.Empty
    ''' <summary>
    ''' UIReset sets this back to Ready; subclasses may read or change it.
    ''' </summary>
    Protected _uiStage As PartStages = PartStages.Ready
    Private _dialogMode As Boolean = False

    Public Property IsInDialogMode() As Boolean
        Get
            Return _dialogMode
        End Get
        Set(ByVal value As Boolean)
            _dialogMode = value
        End Set
    End Property

    ''' <summary>
    ''' The base returns a constant, so two base instances compare equal; subclasses override it to
    ''' give distinct identity, help keys and resource names.
    ''' </summary>
    Public Overridable Function GetIdValue() As Object
        Return "UIPart"
    End Function

    ''' <summary>
    ''' The designer is always permitted so the part can be edited; otherwise the check uses
    ''' SecurityKey, which stays empty unless it is set.
    ''' </summary>
    Public Overridable Function isPermited() As Boolean
        If Me.DesignMode Then
            Return True
        End If
        Return velvatix.Security.Permission.isPermited(SecurityKey)
    End Function

    Public Overridable Property SecurityKey() As String
        Get
            Return _securityKey
        End Get
        Set(ByVal value As String)
            _securityKey = value
        End Set
    End Property

    ''' <summary>
    ''' Parts are equal when they have the same runtime type and equal id values, so a subclass and
    ''' its base never match even with the same id; the designer falls back to the base comparison.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If (Me.DesignMode) Then
            Return MyBase.Equals(obj)
        End If
        Dim id As Object = GetIdValue()
        ' The exact type match guarantees that the CType below succeeds.
        If Not obj Is Nothing AndAlso Me.GetType.Equals(obj.GetType) AndAlso Not id Is Nothing Then
            Return CType(obj, UIPart).GetIdValue().Equals(id)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Hashes the same id that Equals compares, so equal parts hash alike.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hash As Object = GetIdValue()
        If hash Is Nothing Then
            Return MyBase.GetHashCode()
        End If
        Return hash.GetHashCode
    End Function

    Public Overrides Function ToString() As String
        Dim id As Object = GetIdValue()
        If id Is Nothing Then
            Return MyBase.ToString()
        End If
        Return id.ToString
    End Function

    ''' <summary>
    ''' F1 sends "&lt;id&gt;.&lt;key&gt;" as the help topic, e.g. id "Customer" with focus on a box
    ''' named "txtName" gives "Customer.txtName"; Ctrl+F1 sends the same topic to HelpWriter
    ''' instead.
    ''' </summary>
    Overridable Sub KeyDownHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F1
                Dim key As String = String.Empty
                If Not Me.ActiveControl Is Nothing Then
                    Dim tmpCtl As Control = Me.ActiveControl
                    ' For the grid control the current column's key is preferred, so help can
                    ' differ per column; otherwise the grid's name is used.
                    If TypeOf (tmpCtl) Is Janus.Windows.GridEX.GridEX Then
                        Dim grd As Janus.Windows.GridEX.GridEX = CType(tmpCtl, Janus.Windows.GridEX.GridEX)
                        If Not grd.CurrentColumn Is Nothing AndAlso Not String.IsNullOrEmpty(grd.CurrentColumn.Key) Then
                            key = grd.CurrentColumn.Key
                        Else
                            key = grd.Name
                        End If
                    Else
                        ' An unnamed control borrows its parent's name; with no parent the key
                        ' stays empty and the topic becomes "Customer.".
                        If String.IsNullOrEmpty(tmpCtl.Name) Then
                            If Not tmpCtl.Parent Is Nothing Then
                                key = tmpCtl.Parent.Name
                            End If
                        Else
                            key = tmpCtl.Name
                        End If
                    End If
                End If
                If e.Control Then
                    SendCmd("HelpWriter", String.Format("{0}.{1}", GetIdValue(), key))
                Else
                    SendCmd("Help", String.Format("{0}.{1}", GetIdValue(), key))
                End If
            Case Keys.BrowserBack
                RouteCommand("Previous")
            Case Keys.BrowserForward
                RouteCommand("Next")
            Case Keys.Escape
                RouteCommand("Escape")
            Case Keys.Enter
                ' Enter moves focus forward through tab stops, including nested controls, and
                ' wraps at the end.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

        End Select
    End Sub

    ''' <summary>
    ''' Does not dispose anything; it only asks the host to close this part and does nothing when no
    ''' host is wired.
    ''' </summary>
    Overridable Sub Close()
        If Not _host Is Nothing Then
            _host.PartClose(Me)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        RouteCommand("Exit")
    End Sub

    Private Sub HeaderSpecsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnFirst.Click, btnPrevious.Click, btnNext.Click, btnLast.Click, btnNavPosition.Click, btnQuery.Click

        ' The sender's UniqueName property is read late-bound, and the command is that name
        ' without its first three characters, e.g. "btnNext" gives "Next"; a name of three or
        ' fewer characters yields an empty command.
        Dim uname As String = CallByName(sender, "UniqueName", CallType.Get).ToString
        uname = uname.PadRight(5)
        uname = Mid(uname, 4).Trim
        RouteCommand(uname)

    End Sub

    Private Sub btnChoosePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoosePart.Click
        If Not _host Is Nothing Then
            _host.PartContextMenu()
        End If
    End Sub

    ''' <summary>
    ''' Subclasses override this to intercept commands; here "cmnSaveLayout" never reaches the host,
    ''' "Exit" closes the part, and anything else is sent as a command.
    ''' </summary>
    Protected Overridable Sub RouteCommand(ByVal cmd As String)
        Select Case cmd
            Case "cmnSaveLayout"

            Case "Exit"
                Me.Close()
            Case Else
                SendCmd(cmd)
        End Select
    End Sub

    Sub SendMsg(ByVal txt As String)
        If Not _host Is Nothing Then
            _host.DisplayMsg(txt)
        End If
    End Sub
    Sub SendMsg(ByVal ex As Exception)
        If Not _host Is Nothing Then
            _host.DisplayException(ex)
        End If
    End Sub
    ''' <summary>
    ''' String.Format throws when the format refers to more arguments than are given.
    ''' </summary>
    Sub SendMsg(ByVal format As String, ByVal ParamArray params() As Object)
        SendMsg(String.Format(format, params))
    End Sub

    ''' <summary>
    ''' Currently behaves exactly like SendMsg.
    ''' </summary>
    Protected Sub WaitMsg(ByVal txt As String)
        SendMsg(txt)
    End Sub

    ''' <summary>
    ''' With no payload, the host gets Nothing as the arguments; the other overloads wrap the
    ''' payload in an args object that also carries the shortcut.
    ''' </summary>
    Protected Overloads Sub SendCmd(ByVal CmdShortCut As String)
        If Not _host Is Nothing Then
            _host.LaunchCmd(CmdShortCut, Nothing)
        End If
    End Sub

    Protected Overloads Sub SendCmd(ByVal CmdShortCut As String, ByVal ID As String)
        If Not _host Is Nothing Then
            _host.LaunchCmd(CmdShortCut, New Helper.velvatixCmdArgs(CmdShortCut, ID))
        End If
    End Sub

    Protected Overloads Sub SendCmd(ByVal CmdShortCut As String, ByVal BO As Object)
        If Not _host Is Nothing Then
            _host.LaunchCmd(CmdShortCut, New Helper.velvatixCmdArgs(CmdShortCut, BO))
        End If
    End Sub

    ''' <summary>
    ''' Assumes cmdArg is not Nothing whenever a host is wired, since its ShortCut is read.
    ''' </summary>
    Protected Overloads Sub SendCmd(ByVal cmdArg As Helper.velvatixCmdArgs)
        If Not _host Is Nothing Then
            _host.LaunchCmd(cmdArg.ShortCut, cmdArg)
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing is ignored, so a wired host cannot be unwired this way.
    ''' </summary>
    Sub WireUpTo(ByVal host As IPartHost)
        If host Is Nothing Then
            Exit Sub
        End If
        _host = host
    End Sub

    ''' <summary>
    ''' The base refresh only resets the stage through UIReset.
    ''' </summary>
    Overridable Sub RefreshUIPart()
        UIReset()
    End Sub

    Private Sub Part_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles Part.MouseDoubleClick
        ' A right-button double click on the header asks the host to switch the navigator style.
        If e.Button = MouseButtons.Right Then
            SendCmd("ChangeNavigatorStyle")
        End If
    End Sub

    Protected Overridable Sub UIReset()
        _uiStage = PartStages.Ready
    End Sub

    ''' <summary>
    ''' The check-state handlers are attached before HandOnBindingContext starts the bindings, so
    ''' the first value pushed into a box is already converted.
    ''' </summary>
    Private Sub UIPart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ConvertCheckStates(Me)
            HandOnBindingContext(Me)
            ReadBackOnItemChange(Me)
            Me.btnFirst.Image = Helper.SatResourceProxy.ResImg("btnFirst")
            Me.btnLast.Image = Helper.SatResourceProxy.ResImg("btnLast")
            Me.btnNext.Image = Helper.SatResourceProxy.ResImg("btnNext")
            Me.btnPrevious.Image = Helper.SatResourceProxy.ResImg("btnPrevious")
            Me.btnQuery.Image = Helper.SatResourceProxy.ResImg("btnSearch")

            Me.btnNavPosition.Visible = False

            ' A part whose ImeMode is Off is left unlocalized.
            If Me.ImeMode <> ImeMode.Off Then
                Localization.Localize(Me)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mono hands a binding context on only to the children that a control holds when it gets one,
    ''' and a designer that sets its error provider's data source gives the part its context before
    ''' it fills the panels: the controls whose bindings found no context get it here, so that their
    ''' bindings start, with the formatting that the designer asked for and Mono's constructor drops.
    ''' </summary>
    Private Shared Sub HandOnBindingContext(ByVal parent As Control)
        For Each child As Control In parent.Controls
            ' Only the first binding is tested to decide whether the control's bindings lack a
            ' context.
            If child.DataBindings.Count > 0 AndAlso child.DataBindings(0).BindingManagerBase Is Nothing Then
                For Each b As Binding In child.DataBindings
                    b.FormattingEnabled = True
                Next
                child.BindingContext = parent.BindingContext
            End If
            HandOnBindingContext(child)
        Next
    End Sub

    ''' <summary>
    ''' A check box may bind its CheckState to a Boolean property: Windows Forms on .NET converts
    ''' between the two, Mono's binding does not, so both ways are given here to every such box.
    ''' </summary>
    Private Shared Sub ConvertCheckStates(ByVal parent As Control)
        For Each child As Control In parent.Controls
            Dim b As Binding = child.DataBindings("CheckState")
            If b IsNot Nothing Then
                ' True shows as Checked and False as Unchecked; on the way back only Checked
                ' parses to True, so Indeterminate becomes False.
                AddHandler b.Format, Sub(s, e) If TypeOf e.Value Is Boolean Then e.Value = If(CBool(e.Value), CheckState.Checked, CheckState.Unchecked)
                AddHandler b.Parse, Sub(s, e) If TypeOf e.Value Is CheckState Then e.Value = (CType(e.Value, CheckState) = CheckState.Checked)
            End If
            ConvertCheckStates(child)
        Next
    End Sub

    ''' <summary>
    ''' Windows Forms on .NET shows a list's current item anew in every box when the item tells of a
    ''' change; Mono's currency manager does not, so a box showing a value that another field
    ''' computes kept its old text, and wrote it back when left: each box bound to a list reads its
    ''' value again here when an item of that list changes.
    ''' </summary>
    Private Shared Sub ReadBackOnItemChange(ByVal parent As Control)
        For Each child As Control In parent.Controls
            For Each b As Binding In child.DataBindings
                Dim list As System.ComponentModel.IBindingList = TryCast(b.DataSource, System.ComponentModel.IBindingList)
                ' The IsBinding test skips bindings that are not active, so an inactive box is not
                ' read.
                If list IsNot Nothing Then AddHandler list.ListChanged, Sub(s, e) If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged AndAlso b.IsBinding Then b.ReadValue()
            Next
            ReadBackOnItemChange(child)
        Next
    End Sub

    ''' <summary>
    ''' Fills the header from PartTitle, Image and ExtendedDescriptn; Load does not call it, so
    ''' subclasses or the host must.
    ''' </summary>
    Overridable Sub MakeUpHeaders()
        If Me.DesignMode Then
            Return
        End If
        Me.Part.ValuesPrimary.Heading = PartTitle
        Me.Part.ValuesPrimary.Image = Image
        Me.Part.ValuesPrimary.Description = ExtendedDescriptn
    End Sub

    Overridable ReadOnly Property PartTitle() As String
        Get
            ' The title is the resource string keyed by the id, e.g. "Customer".
            Return If(Me.DesignMode, "PartTitle", Helper.SatResourceProxy.ResStr(GetIdValue().ToString))
        End Get
    End Property

    Overridable ReadOnly Property ExtendedDescriptn() As String
        Get
            Return If(Me.DesignMode, "ExtendedDescriptn", String.Empty)
        End Get
    End Property

    Overridable ReadOnly Property Image() As System.Drawing.Image
        Get
            ' The header image is the resource image keyed by the id; the designer gets none.
            Return If(Me.DesignMode, Nothing, Helper.SatResourceProxy.ResImg(GetIdValue().ToString))
        End Get
    End Property

End Class

''' <summary>
''' The contract a part needs from whatever hosts it: running commands, showing messages and errors,
''' closing a part and opening the part menu.
''' </summary>
Public Interface IPartHost
    Sub LaunchCmd(ByVal cmdShortCut As String, ByVal cmdArgs As velvatixCmdArgs)
    Sub DisplayMsg(ByVal msg As String)
    Sub DisplayException(ByVal ex As System.Exception)
    Sub PartClose(ByVal part As UIPart)
    Sub PartContextMenu()
End Interface

''' <summary>
''' Ready is 0, so an unset PartStages value means Ready.
''' </summary>
Public Enum PartStages As Integer
    KeyEntry = 1
    Amend = 2
    Ready = 0
End Enum
