Imports System.Security.Principal
Imports Xunit
Imports velvatix.Helper
Imports velvatix.UI

Namespace UI

    ''' <summary>A host window as the main form is one: it keeps what its parts send.</summary>
    Public Class PartHostForm
        Inherits Form
        Implements IPartHost

        ''' <summary>
        ''' Each routed command in arrival order; when args are given, the entry reads shortcut, a
        ''' colon and the args' ID.
        ''' </summary>
        Public ReadOnly Launched As New List(Of String)
        Public ReadOnly Closed As New List(Of UIPart)

        ''' <summary>
        ''' WireUpTo comes first so the part reports to this host; Show and DoEvents let pending
        ''' window messages run before the test drives the part.
        ''' </summary>
        Public Sub Open(ByVal part As UIPart)
            part.WireUpTo(Me)
            AddHandler KeyDown, AddressOf part.KeyDownHandler
            part.Dock = DockStyle.Fill
            Controls.Add(part)
            Show()
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Calls OnKeyDown directly, which raises KeyDown and reaches the part's handler without
        ''' focus or KeyPreview.
        ''' </summary>
        Public Sub Press(ByVal key As Keys)
            OnKeyDown(New KeyEventArgs(key))
        End Sub

        Public Sub LaunchCmd(ByVal cmdShortCut As String, ByVal cmdArgs As velvatixCmdArgs) Implements IPartHost.LaunchCmd
            Launched.Add(If(cmdArgs Is Nothing, cmdShortCut, cmdShortCut & ":" & cmdArgs.ID))
        End Sub

        ''' <summary>
        ''' Messages, exceptions and context menus are ignored here.
        ''' </summary>
        Public Sub DisplayMsg(ByVal msg As String) Implements IPartHost.DisplayMsg
        End Sub

        Public Sub DisplayException(ByVal ex As Exception) Implements IPartHost.DisplayException
        End Sub

        ''' <summary>
        ''' Unhooking here is what keeps a key pressed after closing from reaching the part; the
        ''' first test checks that.
        ''' </summary>
        Public Sub PartClose(ByVal part As UIPart) Implements IPartHost.PartClose
            RemoveHandler KeyDown, AddressOf part.KeyDownHandler
            Closed.Add(part)
        End Sub

        Public Sub PartContextMenu() Implements IPartHost.PartContextMenu
        End Sub
    End Class

    ''' <summary>A work screen as the screens build one: an action bar whose commands are routed.</summary>
    Public Class ActionPart
        Inherits UIPart

        ''' <summary>
        ''' WithEvents lets the Handles clauses below bind the bar's events.
        ''' </summary>
        Public WithEvents ActionBar1 As New ActionBar
        Public ReadOnly txtName As New TextBox With {.Name = "txtName"}

        ''' <summary>
        ''' The bar is docked on top over txtName, which the F1 help test makes the active control.
        ''' </summary>
        Public Sub New(ByVal boFullName As String, ByVal ParamArray cmds() As String)
            ActionBar1.Cmds = cmds
            ActionBar1.Dock = DockStyle.Top
            Part.Panel.Controls.Add(txtName)
            Part.Panel.Controls.Add(ActionBar1)
            ActionBar1.BOFullName = boFullName
        End Sub

        ''' <summary>
        ''' Bar buttons go through RouteCommand and typed short codes through SendCmd; the host sees
        ''' the result of both.
        ''' </summary>
        Private Sub ActionBar1_BarCommand(ByVal command As String) Handles ActionBar1.BarCommand
            RouteCommand(command)
        End Sub

        Private Sub ActionBar1_ActionBoxCommand(ByVal shortCmd As String) Handles ActionBar1.ActionBoxCommand
            SendCmd(shortCmd)
        End Sub

        ''' <summary>
        ''' The bar's first control is its ToolStrip; the key lookup gives Nothing for an item that
        ''' was not built, which the permission test relies on.
        ''' </summary>
        Public Function Button(ByVal cmd As String) As ToolStripItem
            Return CType(ActionBar1.Controls(0), ToolStrip).Items(cmd)
        End Function
    End Class

    ''' <summary>
    ''' The user and the database code live in the Csla context, which the database tests share, so
    ''' these run in their collection and put both back.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class UIPartTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance per test and disposes it afterwards, so each test's changes
        ''' to the user and DTB are put back.
        ''' </summary>
        Private ReadOnly _user As IPrincipal = Csla.ApplicationContext.User
        Private ReadOnly _dtb As Object = Csla.ApplicationContext.GlobalContext("DTB")

        Public Sub Dispose() Implements IDisposable.Dispose
            Csla.ApplicationContext.User = _user
            Csla.ApplicationContext.GlobalContext("DTB") = _dtb
        End Sub

        <Fact>
        Public Sub APartInAHostRoutesItsCommandsAndKeysThere()
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Using host As New PartHostForm
                Dim part As New ActionPart("LA.JE", "Save")
                host.Open(part)

                ' Expected route: the Save button, btnNext, Escape as a command, then F1 as Help
                ' with the part's type and the active control's name as the ID.
                CType(part.Button("Save"), ToolStripButton).PerformClick()
                part.btnNext.PerformClick()
                host.Press(Keys.Escape)
                part.ActiveControl = part.txtName
                host.Press(Keys.F1)
                Assert.Equal(New String() {"Save", "Next", "Escape", "Help:UIPart.txtName"}, host.Launched)

                ' Closing hands the part to PartClose, which unhooks its key handler, so the later
                ' Escape leaves the count at four.
                part.btnClose.PerformClick()
                Assert.Same(part, Assert.Single(host.Closed))
                host.Press(Keys.Escape)
                Assert.Equal(4, host.Launched.Count)
            End Using
        End Sub

        <Fact>
        Public Sub TheBarShowsOnlyPermittedCommandsAndNavigationAlways()
            ' A database still being set up ("***") permits no command outside the PS module.
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("CLERK"), New String() {})
            Csla.ApplicationContext.GlobalContext("DTB") = "***"
            Using host As New PartHostForm
                ' The "|" is expected to become the one unnamed separator.
                Dim part As New ActionPart("LA.JE", "Save", "|", "Next")
                host.Open(part)

                Assert.Null(part.Button("Save"))
                Assert.NotNull(part.Button("Next"))
                Assert.Single(CType(part.ActionBar1.Controls(0), ToolStrip).Items.OfType(Of ToolStripSeparator)().Where(Function(s) s.Name = ""))
                ' RunCommand of the unpermitted Save launches nothing, while Next goes through.
                part.ActionBar1.RunCommand("Save")
                part.ActionBar1.RunCommand("Next")
                Assert.Equal(New String() {"Next"}, host.Launched)
            End Using
        End Sub

        <Fact>
        Public Sub ATypedCodeRunsTheBarsOwnMapFirstThenTheCommonCodesElseGoesToTheHost()
            Csla.ApplicationContext.User = New GenericPrincipal(New GenericIdentity("VELVATIX"), New String() {})
            Using host As New PartHostForm
                Dim part As New ActionPart("LA.JE", "Save")
                part.ActionBar1.ShortCmdMap = <maps><map shortCmd="N" barCmd="Save"/></maps>
                host.Open(part)
                Dim box As Control = CType(part.Button("actTextBox"), ToolStripTextBox).Control
                ' Lower-case n matches the bar's map entry N and runs Save, b is expected to be a
                ' common code for Previous, and JE, found in neither, goes to the host as typed.
                For Each typed As String In New String() {"n", "b", "JE"}
                    box.Text = typed
                    ' OnKeyPress is protected, so reflection raises an Enter key press on the text
                    ' box hosted in the bar.
                    GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {New KeyPressEventArgs(ChrW(Keys.Enter))})
                Next
                Assert.Equal(New String() {"Save", "Previous", "JE"}, host.Launched)
            End Using
        End Sub

        <Fact>
        Public Sub F5InADateBoxOpensTheCalendarOnItsDateAndEnterPutsThePickBack()
            ' Set by the timer while the calendar is open.
            Dim opened As Date
            Using f As New Form
                ' Entered as yyyy-MM-dd; the pick is expected back in the same form.
                Dim box As New TextBox With {.Text = "2020-02-01"}
                f.Controls.Add(box)
                f.Controls.Add(New CalendarLink With {.DateTextBox = box, .Left = 200})
                f.Show()
                ' F5 is expected not to return until the dialog closes, so the timer ticks inside
                ' its message loop to read the opening date, pick another and press Enter.
                Dim pick As New Timer With {.Interval = 100}
                AddHandler pick.Tick, Sub()
                                          ' Stopped first so the pick runs only once.
                                          pick.Stop()
                                          Dim dlg As DateSelector = Application.OpenForms.OfType(Of DateSelector)().Single()
                                          Dim cal As MonthCalendar = dlg.Controls.OfType(Of MonthCalendar)().Single()
                                          opened = cal.SelectionStart
                                          cal.SetDate(New Date(2021, 3, 4))
                                          PressOn(dlg, Keys.Enter)
                                      End Sub
                pick.Start()
                PressOn(box, Keys.F5)
                Assert.Equal(New Date(2020, 2, 1), opened)
                Assert.Equal("2021-03-04", box.Text)
            End Using
        End Sub

        ''' <summary>
        ''' Raises KeyDown on the control through its protected OnKeyDown, without the control
        ''' needing focus.
        ''' </summary>
        Private Shared Sub PressOn(ByVal ctl As Control, ByVal key As Keys)
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, New Object() {New KeyEventArgs(key)})
        End Sub
    End Class

End Namespace
