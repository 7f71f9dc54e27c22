Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Security
Imports velvatix.Helper
Imports velvatix.Security
Imports System.Xml.Linq
Imports System.Drawing

''' <summary>
''' A WinForm tool bar, contains Action buttons and Action text box
''' </summary>
''' <remarks>
''' Action box allow user to use shortcomand to run commands
''' </remarks>
Partial Public Class ActionBar
  Inherits UserControl

  ''' <summary>
  ''' Shared by every ActionBar instance.
  ''' </summary>
  Public Shared _ActionBarMode As String = String.Empty

#Region "Public properties definition"

  ''' <summary>
  ''' Starts as an empty array, so MakeupMyButtons can loop over it before any commands are set.
  ''' </summary>
  Private _cmds() As String = New String() {}
  Private _specCmd1 As String = String.Empty
  Private _specCmd2 As String = String.Empty
  Private _specCmd3 As String = String.Empty
  Private _BOFullName As String = String.Empty

  ''' <summary>
  ''' [Get]Return bizness object full name
  ''' [Set]Set bizness object full name
  ''' </summary>
  ''' <value>BO full name, like "Bond.Fees",using for authorization</value>
  ''' <returns></returns>
  ''' <remarks>
  ''' BO Name is using for authorization
  ''' </remarks>
  <DefaultValue(""), _
  Category("Action Bar"), _
  Bindable(False), _
  Browsable(True), _
  [ReadOnly](False), _
  Description("BO full name, using for authorization"), _
  DesignOnlyAttribute(False)> _
  Public Property BOFullName() As String
    Get
      Return _BOFullName
    End Get
    Set(ByVal value As String)
      ' Permission keys depend on this name, so the buttons are rebuilt as soon as it changes.
      _BOFullName = value
      MakeupMyButtons()
    End Set
  End Property

  ''' <summary>
  ''' [Get]Return command of special button 1
  ''' [Set]Set cammnd of special button 1
  ''' </summary>
  ''' <value>Command in string format</value>
  ''' <returns>Command</returns>
  ''' <remarks>
  ''' Action bar have 3 special buttons.
  ''' They align at right and usually display and run special command like "NEXT","PREVIOUS"
  ''' </remarks>
  <DefaultValue(""), _
  Category("Action Bar"), _
  Bindable(False), _
  Browsable(True), _
  [ReadOnly](False), _
  Description("Right button 1"), _
  DesignOnlyAttribute(False)> _
  Public Property SpecCmd1() As String
    Get
      Return _specCmd1
    End Get
    Set(ByVal value As String)
      ' The change event is raised only when the value really differs.
      If _specCmd1 <> value Then
        _specCmd1 = value
        RaiseEvent CommandListHasChanged(_specCmd1, Nothing)
      End If
    End Set
  End Property

  ''' <summary>
  ''' [Get]Return command of special button 2
  ''' [Set]Set cammnd of special button 2
  ''' </summary>
  ''' <value>Command in string format</value>
  ''' <returns>Command</returns>
  ''' <remarks>
  ''' Action bar have 3 special buttons.
  ''' They align at right and usually display and run special command like "NEXT","PREVIOUS"
  ''' </remarks>
  <DefaultValue(""), _
  Category("Action Bar"), _
  Bindable(False), _
  Browsable(True), _
  [ReadOnly](False), _
  Description("Right button 2"), _
  DesignOnlyAttribute(False)> _
  Public Property SpecCmd2() As String
    Get
      Return _specCmd2
    End Get
    Set(ByVal value As String)
      If _specCmd2 <> value Then
        _specCmd2 = value
        RaiseEvent CommandListHasChanged(_specCmd2, Nothing)
      End If
    End Set
  End Property
  ''' <summary>
  ''' [Get]Return command of special button 3
  ''' [Set]Set cammnd of special button 3
  ''' </summary>
  ''' <value>Command in string format</value>
  ''' <returns>Command</returns>
  ''' <remarks>
  ''' Action bar have 3 special buttons.
  ''' They align at right and usually display and run special command like "NEXT","PREVIOUS"
  ''' </remarks>
  <DefaultValue(""), _
  Category("Action Bar"), _
  Bindable(False), _
  Browsable(True), _
  [ReadOnly](False), _
  Description("Right button 3"), _
  DesignOnlyAttribute(False)> _
  Public Property SpecCmd3() As String
    Get
      Return _specCmd3
    End Get
    Set(ByVal value As String)
      If _specCmd3 <> value Then
        _specCmd3 = value
        RaiseEvent CommandListHasChanged(_specCmd3, Nothing)
      End If
    End Set
  End Property

  ''' <summary>
  ''' [Get]Return Action button list
  ''' [Set]Set Action button list
  ''' </summary>
  ''' <value>Action buttons</value>
  ''' <returns>Action buttons</returns>
  ''' <remarks>
  ''' </remarks>
  <DefaultValue(""), _
  Category("Action Bar"), _
  Bindable(False), _
  Browsable(True), _
  [ReadOnly](False), _
  Description("Action Buttons"), _
  DesignOnlyAttribute(False)> _
  Public Property Cmds() As String()
    Get
      Return _cmds
    End Get
    Set(ByVal value As String())
      ' This setter does not rebuild the buttons itself. MakeupMyButtons or a BOFullName change
      ' applies the new list.
      _cmds = value
      RaiseEvent CommandListHasChanged(Nothing, Nothing)
    End Set
  End Property

  ''' <summary>
  ''' Add command to the action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' Add command to the end of Action button list
  ''' </remarks>
  Public Sub AddCommand(ByVal cmd As String)
    ' Work on a copy and assign it back through Cmds, so the change event is raised. Duplicates
    ' and a bare "|" are not added.
    Dim lCmds As List(Of String) = Cmds.ToList
    If Not lCmds.Contains(cmd) AndAlso cmd <> "|" Then
      lCmds.Add(cmd)
    End If
    Cmds = lCmds.ToArray
  End Sub

  ''' <summary>
  ''' Remove command from action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' Commands are removed from Action button list
  ''' </remarks>
  Public Sub RemoveCommand(ByVal cmd As String)
    ' Matching entries are blanked in place and the array keeps its length. MakeupMyButtons skips
    ' blank entries, and no event is raised here.
    For i As Integer = 0 To Cmds.Length - 1
      If Cmds(i) = cmd Then
        Cmds(i) = String.Empty
      End If
    Next
  End Sub

#End Region

#Region "Public method to manupilate action buttons"

  ''' <summary>
  ''' Enable command in Action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' Action command button has name is same as command
  ''' </remarks>
  Public Sub EnableCommand(ByVal cmd As String)
    For Each item As ToolStripItem In ToolStrip1.Items
      ' Leading "btn", "bts" or "mnu" is stripped from the item name before comparing, so
      ' "btnSave" matches "Save". Only ToolStripButtons are checked, and only the first match
      ' changes.
      If TypeOf item Is ToolStripButton AndAlso Regex.Replace(item.Name, "^btn|^bts|^mnu", String.Empty) = cmd Then
        item.Enabled = True
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Disable command in Action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' Action command button has name is same as command
  ''' </remarks>
  Public Sub DisableCommand(ByVal cmd As String)
    For Each item As ToolStripItem In ToolStrip1.Items
      If TypeOf item Is ToolStripButton AndAlso Regex.Replace(item.Name, "^btn|^bts|^mnu", String.Empty) = cmd Then
        item.Enabled = False
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Display a command in action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' </remarks>
  Public Sub ShowCommand(ByVal cmd As String)
    For Each item As ToolStripItem In ToolStrip1.Items
      If TypeOf item Is ToolStripButton AndAlso Regex.Replace(item.Name, "^btn|^bts|^mnu", String.Empty) = cmd Then
        item.Visible = True
        Exit For
      End If
    Next

  End Sub

  ''' <summary>
  ''' Hide an command in action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' </remarks>
  Public Sub HideCommand(ByVal cmd As String)
    For Each item As ToolStripItem In ToolStrip1.Items
      If TypeOf item Is ToolStripButton AndAlso Regex.Replace(item.Name, "^btn|^bts|^mnu", String.Empty) = cmd Then
        item.Visible = False
        Exit For
      End If
    Next
  End Sub

  ''' <summary>
  ''' Focus to Action box
  ''' </summary>
  ''' <param name="ClearCurrentText"></param>
  ''' <remarks>
  ''' </remarks>
  Public Sub FocusActionBox(Optional ByVal ClearCurrentText As Boolean = False)
    If ClearCurrentText Then
      actTextBox.Text = String.Empty
    End If
    ' The strip is enabled first because a control inside a disabled ToolStrip cannot take focus.
    Me.ToolStrip1.Enabled = True
    Me.actTextBox.Focus()
    Me.actTextBox.SelectAll()
  End Sub

  ''' <summary>
  ''' Check action box control is focused or not
  ''' </summary>
  ''' <returns>Focused is true, otherwise is false</returns>
  ''' <remarks>
  ''' </remarks>
  Public Function ActionBoxInFocus() As Boolean
    Return actTextBox.Focused
  End Function

#End Region

#Region "Public Event defintion"
  ''' <summary>
  ''' </summary>
  ''' <param name="command"></param>
  ''' <remarks>
  ''' Raise this event when user click on Action button
  ''' </remarks>
  Public Event BarCommand(ByVal command As String)

  ''' <summary>
  ''' </summary>
  ''' <param name="ShortCommand"></param>
  ''' <remarks>
  ''' Raise this event when user type something in Action box and hit Enter key.
  ''' If the word in Action box is not short command and must request server to 
  ''' get long command then raise this event, if not raise BarCommand.
  ''' Get Long command and execute.
  ''' </remarks>
  Public Event ActionBoxCommand(ByVal Shortcommand As String)

  ''' <summary>
  ''' Fire when the command list has changed
  ''' </summary>
  Private Event CommandListHasChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Construction"

  ''' <summary>
  ''' Constructor
  ''' </summary>
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.

  End Sub

  ''' <summary>
  ''' Constructor with parameter is command array
  ''' </summary>
  Public Sub New(ByVal cmds() As String)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    _cmds = cmds
  End Sub

  ''' <summary>
  ''' Handle Load event
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks>
  ''' When control is loaded, check design mode then make up
  ''' Action buttons. Avoid to make up action buttons again and again
  ''' </remarks>
  Private Sub ActionBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If Not DesignMode Then
      MakeupMyButtons()
    End If
  End Sub

  ''' <summary>
  ''' Add an button to action bar
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <param name="Aligment"></param>
  ''' <remarks>
  ''' Create instance of ToolStripButton then put it to Action bar
  ''' </remarks>
  Private Sub AddButton(ByVal cmd As String, _
                        Optional ByVal Aligment As ToolStripItemAlignment = ToolStripItemAlignment.Left)
    Dim _cmd As String = cmd
    Dim _button As New ToolStripButton(_cmd, SatResourceProxy.ResImg(_cmd), AddressOf ToolStripButtons_Click)
    _button.Name = _cmd
    _button.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
    _button.ImageScaling = ToolStripItemImageScaling.None
    _button.TextImageRelation = TextImageRelation.ImageAboveText
    _button.Alignment = Aligment

    ' The tooltip shows the first short code mapped to this command. It appears only if
    ' ShortCmdMap was set before the buttons were made.
    If Not _shortCmdMap Is Nothing AndAlso _shortCmdMap.ContainsValue(_cmd) Then
      Dim list = From kv In _shortCmdMap _
                     Where kv.Value.Equals(_cmd) _
                     Select kv.Key Take 1
      If list.Count > 0 Then
        _button.ToolTipText = SatResourceProxy.ResStr("Command: ") & list(0)
      End If
    End If

    ToolStrip1.Items.Add(_button)
  End Sub

#End Region

#Region "User Commands Processing"

  ''' <summary>
  ''' </summary>
  ''' <remarks>
  ''' Create all buttons base on _cmds array
  ''' </remarks>
  Public Sub MakeupMyButtons()
    ' Only buttons and separators are rebuilt. The filler label, action box and trailing label
    ' stay, so new items are added after them.
    If Not DesignMode Then
      ''Only makeup in run time
      Dim lItems As New List(Of ToolStripItem)
      ' Items are collected first and removed in a second loop, because removing from
      ' ToolStrip1.Items while enumerating it would break the enumeration.
      For Each item As ToolStripItem In ToolStrip1.Items
        If TypeOf item Is ToolStripButton OrElse _
           TypeOf item Is ToolStripSeparator Then
          lItems.Add(item)
        End If
      Next

      For Each item As ToolStripItem In lItems
        ToolStrip1.Items.Remove(item)
      Next

      ''Make Action buttons
      For Each cmd As String In _cmds
        If Not String.IsNullOrEmpty(cmd) Then
          ' Any entry containing "Seperator" or "|" becomes a separator, e.g. "|" or "Seperator1".
          If cmd.Contains("Seperator") OrElse cmd.Contains("|") Then
            ToolStrip1.Items.Add(New ToolStripSeparator)
          ElseIf IsExecutable(cmd) Then
            AddButton(cmd)
          End If
        End If
      Next

      ''Make special buttons
      ''Buttons those have right alignment and specific functions 
      If Not String.IsNullOrEmpty(_specCmd1) AndAlso IsExecutable(_specCmd1) Then
        AddButton(_specCmd1, ToolStripItemAlignment.Right)
      End If

      If Not String.IsNullOrEmpty(_specCmd2) AndAlso IsExecutable(_specCmd2) Then
        AddButton(_specCmd2, ToolStripItemAlignment.Right)
      End If

      If Not String.IsNullOrEmpty(_specCmd3) AndAlso IsExecutable(_specCmd3) Then
        AddButton(_specCmd3, ToolStripItemAlignment.Right)
      End If

      ''Changes display text of buttons base on culture resource
      Localization.Localize(Me)

      ''Reset the current configuration of Toolbar
      If Context.velvatixContext.UseMiniActionBar Then
        ' Clicking the menu item reapplies the configured small or large layout to the freshly
        ' created buttons.
        BarMenu.cmSmallButton.PerformClick()
      Else
        BarMenu.cmLargeButton.PerformClick()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Run a Command
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks>
  ''' Public function to manually run a command
  ''' </remarks>
  Public Sub RunCommand(ByVal cmd As String)
    If IsExecutable(cmd) Then
      RaiseEvent BarCommand(cmd)
    End If
  End Sub

  ''' <summary>
  ''' Handle user click some action button
  ''' </summary>
  ''' <param name="sender">Button sender</param>
  ''' <param name="e"></param>
  ''' <remarks>
  ''' Standard handle for click event. Change to BarCommand when a command is available to execute
  ''' </remarks>
  Private Sub ToolStripButtons_Click(ByVal sender As Object, ByVal e As EventArgs)
    ' The name is read late-bound, so any sender exposing Name works. Buttons made by AddButton
    ' carry the bare command as their name.
    Dim cmd As String = CallByName(sender, "Name", CallType.Get).ToString
    cmd = Regex.Replace(cmd, "^btn|^bts|^mnu", String.Empty)
    ' Permission is checked again at click time, and a refused command throws SecurityException
    ' instead of being ignored.
    If IsExecutable(cmd) Then
      RaiseEvent BarCommand(cmd)
    Else
      Throw New SecurityException(String.Format(SatResourceProxy.ResStr("CMDISNOTAVAILABLE"), cmd))
    End If
  End Sub

  ''' <summary>
  ''' Check command is executable
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <returns></returns>
  ''' <remarks>
  ''' Allow/Deny command base on virtual method
  ''' </remarks>
  Protected Overridable Function IsExecutable(ByVal cmd As String) As Boolean
    ' In design mode every command counts as allowed, so the designer never consults permissions.
    If Not DesignMode Then
      Select Case cmd
        ' These navigation and query commands are allowed without any permission check.
        Case "Escape", "Exit", "Query", "Refresh", "Next", "Previous", "First", "Last", "NoFilter"
          Return True
        Case Else
          ''Check permission on command
          Return Permission.isPermited(String.Format("{0}.{1}", _BOFullName, cmd))
      End Select
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' Handle Key Down event for the Action box
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks>
  ''' If the key is "F5" then run "Query".
  ''' </remarks>
  Private Sub actTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles actTextBox.KeyDown
    ' F5 runs Query whatever text is in the box.
    If e.KeyCode = Keys.F5 Then
      If IsExecutable("Query") Then
        RaiseEvent BarCommand("Query")
      End If
    Else

    End If
  End Sub

  ''' <summary>
  ''' Handle text box key press event
  ''' </summary>
  ''' <param name="sender">Action box control</param>
  ''' <param name="e">Key detail</param>
  ''' <remarks>
  ''' Get the Action was typed on the box, if command is available then raise
  ''' BarCommand event, if not then raise ActionBoxCommand event to the container to get
  ''' full command.
  ''' </remarks>
  Private Sub actTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles actTextBox.KeyPress
    If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
      actTextBox.Text = String.Empty
      actTextBox.Focus()
    ElseIf e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
      ' Typed text is trimmed and uppercased. Map keys are only trimmed, so shortCmd values must
      ' be stored in upper case to match.
      Dim shortcmd As String = actTextBox.Text.Trim.ToUpper
      Dim fullcmd As String = String.Empty
      ' The toolbar's own map wins. Action.CommandOf is consulted only for codes the map lacks.
      If _shortCmdMap Is Nothing OrElse Not _shortCmdMap.ContainsKey(shortcmd) Then
        fullcmd = Action.CommandOf(shortcmd)
      Else
        fullcmd = _shortCmdMap(shortcmd)
      End If
      ' With no full command found, the host resolves the code through ActionBoxCommand. A
      ' resolved command the user may not run is dropped without notice.
      If String.IsNullOrEmpty(fullcmd) Then
        RaiseEvent ActionBoxCommand(shortcmd)
      Else
        If IsExecutable(fullcmd) Then
          RaiseEvent BarCommand(fullcmd)
        End If
      End If
    End If
  End Sub

#End Region

#Region "Short cmm to command mpa"

  ''' <summary>
  ''' Dictionary of short cmd to Basic cmd
  ''' </summary>
  ''' <remarks></remarks>
  Private _shortCmdMap As Dictionary(Of String, String)

  ''' <summary>
  ''' Set mapping table to this toolbar
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Public WriteOnly Property ShortCmdMap() As XElement
    Set(ByVal value As XElement)
      ' Each assignment replaces the whole map. Nothing or an empty element leaves an empty map,
      ' not Nothing.
      _shortCmdMap = New Dictionary(Of String, String)
      If value Is Nothing OrElse value.IsEmpty Then
        Exit Property
      Else

        ' Elements at any depth are read. A missing attribute becomes an empty string, e.g. <map
        ' shortCmd="SV" barCmd="Save"/> maps "SV" to "Save".
        Dim lItems = From map In value.Descendants _
                       Select New With {.ShortCmd = Nz(map.@shortCmd, String.Empty), _
                                        .BarCmd = Nz(map.@barCmd, String.Empty)}
        For Each item In lItems
          ' For duplicate short codes, the first one read is kept.
          If Not _shortCmdMap.ContainsKey(item.ShortCmd.Trim) Then
            _shortCmdMap.Add(item.ShortCmd.Trim, item.BarCmd.Trim)
          End If
        Next
      End If
    End Set
  End Property

#End Region

End Class
