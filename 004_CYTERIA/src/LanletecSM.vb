' Main window of a desktop application. On load it sets culture and skin, checks that the server
' answers and the database opens, asks the user to log in, copies settings into shared context,
' and builds a left navigator whose pages hold command trees pruned by permission. Tree nodes,
' menu items and keys all lead to RouteCommand or LaunchCmd. LaunchCmd either handles a built-in
' command or gets a UIPart from UIPartFactory and shows it as a WorkSpaceNavigator page named by
' the part's ID, normally one page per ID. Parts report back through the IPartHost members, and
' the navigator mode, width, skin and dialog sizes are kept in My.Settings.
Imports System.IO
Imports velvatix.Helper
Imports System.Data.SqlClient
Imports velvatix.UI
Imports ComponentFactory.Krypton.Navigator


Public Class LanletecSM
    Implements velvatix.UI.IPartHost

    ''' <summary>
    ''' Code of the module last selected by SwitchNavigatorToModule. It starts empty, so the first
    ''' switch never matches the early-exit check.
    ''' </summary>
    Dim _currentModule As String = String.Empty
    ''' <summary>
    ''' Cached part of the selected workspace page. WorkSpaceNavigator_SelectedPageChanged sets it,
    ''' and CurrentPart fills it lazily when it is still Nothing.
    ''' </summary>
    Dim _CurrentPart As UIPart = Nothing


    ''' <summary>
    ''' Clears any existing principal before showing the login dialog, so a user from a previous
    ''' session is never reused. Returns False when the dialog is cancelled.
    ''' </summary>
    Friend Shared Function DoLogin() As Boolean
        velvatix.Security.velvatixPrincipal.Logout()
        Using ALanletecLoginForm As New UI.LoginForm
            ALanletecLoginForm.ShowDialog()
            If ALanletecLoginForm.DialogResult = Windows.Forms.DialogResult.Cancel Then Return False
        End Using
        ' When the dialog was not cancelled but the identity is not authenticated, the function
        ' runs past its end and returns the Boolean default, False, so Load closes the form.
        If Csla.ApplicationContext.User.Identity.IsAuthenticated Then Return True
    End Function

   
    ''' <summary>
    ''' Ends the whole application through Application.Exit; it performs no separate logout step.
    ''' </summary>
    Friend Sub LogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 
        Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Navigator width last set by the splitter, starting at 220. SaveSettingsBeforeExit writes it
    ''' back, and NavigatorDefaultWith uses it as the full-mode width.
    ''' </summary>
    Dim _width As Integer = 220
#Region "xu ly Khoi tao ung dung"
    ''' <summary>
    ''' Startup runs in a fixed order: culture and skin first, then the server, database and login
    ''' checks, then settings, database switch, integrity processing and UI construction.
    ''' </summary>
    Private Sub Lanletec_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        DetectCulture()
        LoadDefaultSkin()

        ' A failed check closes the form and stops Load, so none of the later setup steps run.
        If Not isServerOnline() Then
            Me.Close()
            Exit Sub
        End If
        If Not isDatabaseConnectable() Then
            Me.Close()
            Exit Sub
        End If
        If Not DoLogin() Then
            Me.Close()
            Exit Sub
        End If
        TextLogger.Log("{0} đã đăng nhập", Context.velvatixContext.CurrentUserCode)

        ' When the setting is on, every DBO is verified and repaired before the context is set. A
        ' non-empty result is shown in the status bar.
        If UI.SettingsProvider._Check_Integrity_On_Start Then
            Dim msg = BO.DBO.VeryfyingAndRepair_All_DBOs()
            If Not String.IsNullOrEmpty(msg) Then DisplayMsg(msg)
        End If
        ' SetLocalContext must run before ConnectToDefaultDatabase, because that method reads the
        ' object stored under "SCHOOL" here.
        SetLocalContext()
        ConnectToDefaultDatabase()
        BO.IntegrityProcessing.Process(Context.velvatixContext.CurrentBECode())
        ' The pages are built here so that MakeUpLanletec, through MakeUpNavigator, can fill them
        ' with trees. Reversing these two calls leaves the navigator empty.
        BuildUp_Menu_And_NavigatorPage_For_Accessible_Module()
        MakeUpLanletec()

    End Sub

    ''' <summary>
    ''' Returns True without a ping when this machine's name equals the configured host name,
    ''' ignoring case. Otherwise the result of pinging the host is returned.
    ''' </summary>
    Private Shared Function isServerOnline() As Boolean
        Dim b = False
        Dim ServerName As String = Context.velvatixContext.HostName
        If My.Computer.Name.Equals(ServerName, StringComparison.OrdinalIgnoreCase) Then Return True
        Try
            b = My.Computer.Network.Ping(ServerName)
            ' The failure message names ServerName, while the ping itself went to HostName.
            If Not b Then ConfirmDialog.Confirm(ResStr("Cannot reach server: {0}, Check your network connection to {0}"), Context.velvatixContext.ServerName())
        Catch ex As Exception
            ' A ping that throws shows the dumped exception text, logs the exception and returns
            ' False, the value b still holds.
            Dim msg As String = String.Empty
            ex.Dump(msg)
            ConfirmDialog.Confirm(ResStr("Ping server {0} failed.{2}Error :{2} {1}"), ServerName, msg, vbNewLine)
            TextLogger.Log(ex)
        End Try
        Return b
    End Function
    ''' <summary>
    ''' Opens and disposes a connection only to test it. On failure it shows the server and database
    ''' names, logs the error, asks the application to exit and returns False.
    ''' </summary>
    Private Shared Function isDatabaseConnectable() As Boolean
        Using _conn As New SqlConnection(Database.LanletecConnection)
            Try
                _conn.Open()
                Return True
            Catch ex As Exception
                ConfirmDialog.Confirm(ResStr("Server {0} is online,{2}But connection to Database {1} failed.{2}Check your connection string"), _
                                      Context.velvatixContext.ServerName(), Context.velvatixContext.SQLDatabase(), vbNewLine)
                TextLogger.Log(ex)
                Windows.Forms.Application.Exit()
            End Try
            Return False
        End Using
    End Function

    ''' <summary>
    ''' Copies user settings into shared statics of other classes and into Csla LocalContext and
    ''' GlobalContext keys. Other code reads those keys later, so renaming a key breaks those
    ''' readers.
    ''' </summary>
    Private Sub SetLocalContext()
        BO.FlexelReporter._XLSX = My.MySettings.Default.XLSX
        Csla.ApplicationContext.LocalContext("HelpFile") = My.MySettings.Default.Help_File_Name
        UI.GridEXExporter._Open_Html_With = My.MySettings.Default.Open_Htm_With
        Csla.ApplicationContext.LocalContext("TextBoxFont") = My.MySettings.Default.TextBoxFont
        Csla.ApplicationContext.LocalContext("StatusFont") = My.MySettings.Default.StatusFont
        Csla.ApplicationContext.LocalContext("V2U") = My.MySettings.Default.Auto_Convert_VNI_2_Unicode
        Csla.ApplicationContext.LocalContext("STAT") = txtStatus
        BO.FlexelReporter._formular2Value = My.MySettings.Default.Convert_Formula_To_Value
        velvatix.Helper.LockRefRec = My.MySettings.Default.LockRefRec

        ' A zero width or height in the saved dialog size falls back to a default. For example, a
        ' saved 0x0 gives W=850 and H=500, while 900x0 gives W=900 and H=500.
        Csla.ApplicationContext.LocalContext("W") = IIf(My.MySettings.Default.DialogSize.Width = 0, 850, My.MySettings.Default.DialogSize.Width)
        Csla.ApplicationContext.LocalContext("H") = IIf(My.MySettings.Default.DialogSize.Height = 0, 500, My.MySettings.Default.DialogSize.Height)

        UI.GridEXDecor.KM = KryptonManager1

        Dim oGP = BO.GP.GetGP()
       
        ' Stored in GlobalContext under "SCHOOL"; ConnectToDefaultDatabase casts it back to BO.GP.
        Csla.ApplicationContext.GlobalContext("SCHOOL") = oGP
        Try
            ' If reading the serial from the registry throws, SerialInfo is set to Nothing and
            ' startup continues.
            Csla.ApplicationContext.LocalContext("SerialInfo") = velvatix.Security.LanletecSerialInfo.FetchSerialFromRegistry()
        Catch ex As Exception
            Csla.ApplicationContext.LocalContext("SerialInfo") = Nothing
        End Try


        'System dates and periods()
        If My.MySettings.Default.AutoPeriod Then
            ' With AutoPeriod on, the current period "CP" comes from today's date. Otherwise it
            ' comes from BO.LA.LDInfo.CurrentPeriod, and AUTOPERIOD is left empty.
            Csla.ApplicationContext.LocalContext("AUTOPERIOD") = "1"
            Csla.ApplicationContext.GlobalContext("CP") = BO.psmExtensions.ToSunPeriod(Today)
        Else
            Csla.ApplicationContext.LocalContext("AUTOPERIOD") = "" ' KHONG QUAN TAM DEN PERIOD THAY DOI
            Csla.ApplicationContext.GlobalContext("CP") = BO.LA.LDInfo.CurrentPeriod.toSunPeriod
        End If

    End Sub


    ''' <summary>
    ''' Switches to the database named in the GP object when that name is non-empty and reports it
    ''' in the status bar. Any error, including a missing "SCHOOL" entry, is only shown as a status
    ''' message.
    ''' </summary>
    Private Sub ConnectToDefaultDatabase()
        Try
            Dim oGP = CType(Csla.ApplicationContext.GlobalContext("SCHOOL"), BO.GP)
            If Not String.IsNullOrEmpty(oGP.MyDatabase) Then
                BO.CD.ChangeDB(oGP.MyDatabase)
                DisplayMsg(String.Format("CSDL hiện tại là :{0}", oGP.MyDatabase))
            End If

        Catch ex As Exception
            DisplayMsg(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes current UI sizes, fonts and flags back into My.MySettings.Default. Only the exit path
    ''' of RouteCommand calls this.
    ''' </summary>
    Private Sub SaveSettingsBeforeExit()

        My.MySettings.Default.Help_Size = New Drawing.Size(UI.HelpViewer.MyWidth, UI.HelpViewer.MyHeight)
        ' If "MiniActionBar" was never set, CBool(Nothing) stores False.
        My.MySettings.Default.MiniActionBar = CBool(Csla.ApplicationContext.LocalContext("MiniActionBar"))
        My.MySettings.Default.TextBoxFont = CType(Csla.ApplicationContext.LocalContext("TextBoxFont"), System.Drawing.Font)
        My.MySettings.Default.StatusFont = txtStatus.Font
      
        My.MySettings.Default.DialogSize = New Drawing.Size(UI.ValueSelector.MyWidth, UI.ValueSelector.MyHeight)
        My.MySettings.Default.Convert_Formula_To_Value = BO.FlexelReporter._formular2Value
        ' Only the width comes from _width; the stored navigator height is kept as it was.
        My.MySettings.Default.NavigatorSize = New Drawing.Size(_width, My.MySettings.Default.NavigatorSize.Height)

    End Sub

    ''' <summary>
    ''' Builds one navigator page per permitted module and shows only the system menu items for
    ''' those modules. The module list is fixed to CC, IC and PS.
    ''' </summary>
    Private Sub BuildUp_Menu_And_NavigatorPage_For_Accessible_Module()
        Dim Installation_Info = CType(Context.velvatixContext.MySerialInfo, velvatix.Security.LanletecSerialInfo)
        ' When the context has no serial info, it is only fetched from the registry into this
        ' local variable. No pages are built and no menu items change.
        If Installation_Info Is Nothing Then
            Installation_Info = velvatix.Security.LanletecSerialInfo.FetchSerialFromRegistry()
        Else
            Dim Permited_Modules As New List(Of String)
            Permited_Modules.Add("CC")
            Permited_Modules.Add("IC")
            Permited_Modules.Add("PS")
            ' Clearing first means a second call replaces the pages instead of adding duplicates.
            Navigator.Pages.Clear()
            For Each MODCODE As String In Permited_Modules
                AddNewNavigatorModule(MODCODE)
            Next

            'Bỏ các ITEM không được ban quyền
            For Each mnuItem As ToolStripItem In MnuSystems.DropDownItems
                ' A menu item is visible when its name without "mnu" is a permitted code. For
                ' example, "mnuIC" becomes "IC" and is shown, while "mnuSO" becomes "SO" and is
                ' hidden.
                If Permited_Modules.Contains(mnuItem.Name.Replace("mnu", String.Empty)) Then

                    mnuItem.Visible = True

                Else
                    mnuItem.Visible = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A custom skin is imported first, which already applies the custom mode. Then
    ''' Set_Current_Skin applies the saved mode and refreshes the skin menu checks.
    ''' </summary>
    Private Sub LoadDefaultSkin()
        If My.MySettings.Default.Current_Skin_Mode = MnuSkinCustom.Name Then Import_Skin(My.MySettings.Default.Custom_Skin_File)
        Set_Current_Skin(My.MySettings.Default.Current_Skin_Mode)

    End Sub
    ''' <summary>
    ''' Also run again by the Reload command and after a language change. The first exception stops
    ''' the remaining steps and is reported in the status bar.
    ''' </summary>
    Private Sub MakeUpLanletec()
        Try
            MakeUpLanletecHeader()
            MakeUpMenu()
            MakeUpNavigator()
            MakeUpWorkSpaceNavigator()
            MakeUpStatusBar()
            Me.WindowState = FormWindowState.Maximized
            MakeUpSpliter()
        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub
    Private Sub MakeUpLanletecHeader()
        Me.Icon = velvatix.Helper.ResIco("Lanletec")
        MyBase.Text = "Lanletec School Management 2010"
        ' HEADER_CONTEXT is a resource format string that receives the current BE code and LDG as
        ' {0} and {1}.
        TextExtra = String.Format(ResStr("HEADER_CONTEXT"), Context.velvatixContext.CurrentBECode(), Context.velvatixContext.CurrentLDG())
    End Sub
    Private Sub MakeUpMenu()
        Localization.LocalizeMenuStrip(LanletecMenu)
    End Sub

    ''' <summary>
    ''' Shows user, default database, login time and current period in the status strip. The saved
    ''' status font is applied when one was stored in LocalContext.
    ''' </summary>
    Private Sub MakeUpStatusBar()
        Dim LD = SmartPeriod.CurrentPeriod.Text
        txtUserInfo.Text = String.Format(" {0}@{1}|Login since: {2}|Current Period: {3} ", _
                                         Context.velvatixContext.CurrentUserCode(), _
                                         Database.DefaultDB, _
                                         New SmartDate(Now).Text, _
                                         SmartPeriod.CurrentPeriod.Text)
        txtUserInfo.Image = velvatix.Helper.ResImg("imgUser")
        If Csla.ApplicationContext.LocalContext("StatusFont") IsNot Nothing Then txtStatus.Font = CType(Csla.ApplicationContext.LocalContext("StatusFont"), System.Drawing.Font)

    End Sub
    ''' <summary>
    ''' In full mode the splitter is moved to the saved navigator width, unless the saved size is
    ''' empty. In mini mode ToggleNavigator has already set the width.
    ''' </summary>
    Private Sub MakeUpSpliter()
        LanletecGround.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        If Navigator.NavigatorMode = NavigatorMode.OutlookFull Then
            Dim navigatorSize = My.MySettings.Default.NavigatorSize
            If Not navigatorSize.IsEmpty Then
                LanletecGround.SplitterDistance = navigatorSize.Width
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches the three tree handlers that AddNewNavigatorModule attaches. An error on one page
    ''' is reported and the loop goes on to the next page.
    ''' </summary>
    Private Sub RemoveTreeViewHandlers()
        For Each KP As KryptonPage In Me.Navigator.Pages
            Try
                If KP.Controls.Count > 0 AndAlso TypeOf (KP.Controls(0)) Is TreeView Then
                    Dim oTreeView As TreeView = CType(KP.Controls(0), TreeView)
                    RemoveHandler oTreeView.NodeMouseDoubleClick, AddressOf TreeNodeClickHandler
                    RemoveHandler oTreeView.KeyDown, AddressOf TreeView_KeyDown
                    RemoveHandler oTreeView.NodeMouseHover, AddressOf TreeView_NodeMouseHover
                End If
            Catch ex As Exception
                DisplayException(ex)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' In mini mode every page gets at least 230 by 400, taken from the saved navigator size. For
    ''' example, a saved 200x600 gives 230x600. In full mode the minimum is 50x50.
    ''' </summary>
    Private Sub SetMinimumSize()
        If Navigator.NavigatorMode = NavigatorMode.OutlookMini Then

            For Each KP As KryptonPage In Me.Navigator.Pages
                Dim sz As New Drawing.Size(Math.Max(My.MySettings.Default.NavigatorSize.Width, 230), Math.Max(My.MySettings.Default.NavigatorSize.Height, 400))
                KP.MinimumSize = sz
            Next
        Else
            For Each KP As KryptonPage In Me.Navigator.Pages
                KP.MinimumSize = New Drawing.Size(50, 50)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sets up the navigator buttons and mode, then fills each page's tree from a resource named by
    ''' the module code and prunes nodes the user may not use. Finally it selects the CC module.
    ''' </summary>
    Private Sub MakeUpNavigator()
        Navigator.Button.CloseButtonAction = ComponentFactory.Krypton.Navigator.CloseButtonAction.None
        Navigator.Header.HeaderValuesPrimary.MapHeading = MapKryptonPageText.Text
        Navigator.Button.CloseButtonDisplay = ButtonDisplay.ShowEnabled

        ' Brings the navigator into the mode saved in settings. ToggleNavigator flips between the
        ' two modes, so one call is enough.
        If Not Navigator.NavigatorMode = NavigatorDefaultMode Then ToggleNavigator()

        Navigator.Group.GroupBorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.GroupToolItemRibbonNC

        Dim InstallationInfo = CType(Context.velvatixContext.MySerialInfo, velvatix.Security.LanletecSerialInfo)
        If InstallationInfo Is Nothing Then
            DisplayMsg("Serialization Info is empty")
        Else
            For Each kd As KryptonPage In Navigator.Pages
                ' The module code comes from the page name. For example, "modCC" gives "CC", which
                ' is used as the image key, the text key and the name of the tree XML resource.
                Dim Code = kd.Name.Replace("mod", String.Empty).ToUpper
                Try
                    If 1 = 1 Then
                        kd.ImageSmall = ResImg(Code)
                        kd.Text = ResStr(Code)
                        If kd.Controls.Count > 0 AndAlso TypeOf (kd.Controls(0)) Is TreeView Then
                            Dim atv = CType(kd.Controls(0), TreeView)
                            Tree.LoadTreeXMLText(atv, My.Resources.ResourceManager.GetString(Code))
                            AuthorizeTreeNodes(atv)
                        End If
                    Else
                        kd.Visible = False
                        kd.Enabled = False

                    End If

                Catch ex As Exception
                    ' The page is hidden and disabled, then the error is rethrown with the module
                    ' code. It reaches the catch in MakeUpLanletec, so the remaining pages and
                    ' later layout steps are skipped.
                    Dim Msg = String.Empty
                    Context.velvatixContext.FillExceptionMsg(ex, Msg)
                    kd.Visible = False
                    kd.Enabled = False
                    Throw New Exception(String.Format("Error Loading module {0} - {1}", Code, Msg))
                End Try
            Next
            ' SwitchNavigatorToModule skips the selection when CC is already the current module,
            ' so on a reload the page selected at that moment stays selected.
            SwitchNavigatorToModule("CC")
        End If

    End Sub
    ''' <summary>
    ''' Creates a page named "mod" plus the module code, holding one docked TreeView.
    ''' MakeUpNavigator fills that tree later and relies on it being the first control.
    ''' </summary>
    Private Sub AddNewNavigatorModule(ByVal ModuleCode As String)
        Dim kPage As New KryptonPage()
        kPage.Name = "mod" & ModuleCode
        kPage.Text = ResStr(ModuleCode)
        kPage.Controls.Clear()
        Dim atv As New TreeView
        kPage.Controls.Add(atv)
        atv.Dock = DockStyle.Fill
        AddHandler atv.NodeMouseDoubleClick, AddressOf TreeNodeClickHandler
        AddHandler atv.KeyDown, AddressOf TreeView_KeyDown
        AddHandler atv.NodeMouseHover, AddressOf TreeView_NodeMouseHover
        Navigator.Pages.Add(kPage)
    End Sub

    ''' <summary>
    ''' Prunes a tree in two passes. First it removes leaves whose Tag the user is not permitted.
    ''' Then it removes header nodes left with no children and no command name.
    ''' </summary>
    Private Sub AuthorizeTreeNodes(ByRef aTreeView As TreeView)
        Dim ListOfNodeToBeRemoved As New List(Of TreeNode)
        ' Nodes are collected first and removed afterwards, because removing a node while
        ' enumerating its Nodes collection would disturb the enumeration.
        For Each n As TreeNode In aTreeView.Nodes
            FillListWithUnAuthorizedNodes(n, ListOfNodeToBeRemoved)
        Next
        For Each n As TreeNode In ListOfNodeToBeRemoved
            If n.Nodes.Count = 0 Then n.Remove()
        Next

        ListOfNodeToBeRemoved.Clear()
        'Remove Heading Node Unless it has at lease 1 child
        For Each n As TreeNode In aTreeView.Nodes
            FillListWithEmptyHeaderNode(n, ListOfNodeToBeRemoved)
        Next
        For Each n As TreeNode In ListOfNodeToBeRemoved
            n.Remove()
        Next
    End Sub

    Private Sub FillListWithEmptyHeaderNode(ByVal n As TreeNode, ByRef RemoveList As List(Of TreeNode))
        ' A node counts as an empty header when its Tag is empty or "Heading" and it has no
        ' children and no command. A command's node without a Tag stays as pass one judged it: its
        ' screen checks no key of its own, only the role's default permission.
        If (String.IsNullOrEmpty(n.Tag) OrElse n.Tag = "Heading") AndAlso n.Nodes.Count = 0 AndAlso String.IsNullOrEmpty(n.Name) Then
            RemoveList.Add(n)
        Else
            For Each cn As TreeNode In n.Nodes
                FillListWithEmptyHeaderNode(cn, RemoveList)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Recurses down to leaves; a node with children is never collected itself. A leaf whose Tag
    ''' Permission.isPermited rejects is added to the removal list.
    ''' </summary>
    Private Sub FillListWithUnAuthorizedNodes(ByVal n As TreeNode, ByRef RemoveList As List(Of TreeNode))
        If n.Nodes.Count > 0 Then
            For Each cn As TreeNode In n.Nodes
                FillListWithUnAuthorizedNodes(cn, RemoveList)
            Next
        Else
            If velvatix.Security.Permission.isPermited(n.Tag) Then
            Else ' Neu Bi tu choi thi Remove
                RemoveList.Add(n)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Selects the navigator page of a module and remembers it. A code equal to the current module,
    ''' ignoring case, returns at once.
    ''' </summary>
    Private Sub SwitchNavigatorToModule(ByVal ModuleShortCode As String)
        If _currentModule.Equals(ModuleShortCode, StringComparison.OrdinalIgnoreCase) Then
            Exit Sub
        End If
        For Each KP As KryptonPage In Navigator.Pages
            Try
                ' A page matches by its exact name or by "mod" plus the code. For example, "PS"
                ' selects page "modPS". These comparisons are case-sensitive.
                If KP.Name.Equals(ModuleShortCode) OrElse KP.Name.Equals("mod" & ModuleShortCode) Then
                    Navigator.SelectedPage = KP
                    _currentModule = ModuleShortCode
                    Exit Sub
                End If
            Catch ex As Exception
                DisplayException(ex)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Localizes each top-level control of every workspace page and then applies the workspace
    ''' style. It also resets the navigator heading mapping.
    ''' </summary>
    Private Sub MakeUpWorkSpaceNavigator()
        Navigator.Header.HeaderValuesPrimary.MapHeading = MapKryptonPageText.Text
        For Each KP As KryptonPage In Me.WorkSpaceNavigator.Pages
            For Each ctl As Control In KP.Controls
                velvatix.UI.Localization.Localize(ctl)
            Next
        Next
        KryptonNavigatorProxy.SetWorkSpaceStyle(WorkSpaceNavigator)
    End Sub

#Region "Xu ly Lanletec UI"
    ''' <summary>
    ''' Logs the full exception and shows only its message in the status bar.
    ''' </summary>
    Public Sub DisplayException(ByVal ex As Exception) Implements velvatix.UI.IPartHost.DisplayException
        TextLogger.Log(ex)
        DisplayMsg(ex.Message)
    End Sub
    ''' <summary>
    ''' The status bar shows only the first line, framed. The whole message is kept in txtStatus.Tag
    ''' for the click handler.
    ''' </summary>
    Public Sub DisplayMsg(ByVal msg As String) Implements velvatix.UI.IPartHost.DisplayMsg
        For Each Status As String In msg.Split(vbCr)
            txtStatus.Text = String.Format(".::| {0} |::.", Status)
            Exit For
        Next
        txtStatus.Tag = msg
        ' A message with more than one CR-separated line shows a balloon hint for 3000 ms. For
        ' example, "Saved" plus CR plus "2 rows" splits into 2 lines, so the hint appears.
        Dim lns = msg.Split(vbCr.ToCharArray)
        If lns.Length > 1 Then
            Dim tp As New ToolTip
            Dim pt As New Point(StatusStrip1.Left + 15, StatusStrip1.Bottom - 24)
            tp.IsBalloon = True
            tp.Show(ResStr("Click here for more details"), Me, pt, 3000)
        End If
    End Sub
    ''' <summary>
    ''' Dispatches a command shortcut. Built-in names are handled here, and every other shortcut is
    ''' passed to UIPartFactory; a Nothing result is reported as an unavailable command. Any
    ''' exception ends in the status bar.
    ''' </summary>
    Public Sub LaunchCmd(ByVal cmdShortCut As String, ByVal cmdArgs As velvatixCmdArgs) Implements velvatix.UI.IPartHost.LaunchCmd
        Try
            Select Case cmdShortCut
                      
                Case "Help"
                    UI.HelpViewer.ShowTopic(cmdArgs.ID)
                Case "HelpWriter"
                    If UI.HelpWriter.isPermited Then
                        UI.HelpWriter.ShowTopic(cmdArgs.ID)
                    Else
                        DisplayMsg("Bạn không được ban quyền sửa đổi nội dung trợ giúp")
                        UI.HelpViewer.ShowTopic(cmdArgs.ID)
                    End If
                Case "ChangeNavigatorStyle"
                    KryptonNavigatorProxy.SetNextWorkSpaceStyle(WorkSpaceNavigator)

                ' Module codes switch the left navigator instead of opening a part.
                Case "SS", "PS", "CC", "IC"
                    SwitchNavigatorToModule(cmdShortCut)
                Case "Reload", "RELOAD"
                    MakeUpLanletec()
                Case "CloseUIPart", "CLOSEUI", "CLOSEPART"
                    CloseUIPart(cmdArgs.ID)
                Case "REFRESH", "Refresh", "Reset"
                    MakeUpWorkSpaceNavigator()
                Case Else
                    Dim UIPart As UIPart = UI.UIPartFactory.GetPart(cmdShortCut, cmdArgs)
                    If UIPart Is Nothing Then
                        DisplayMsg(String.Format(velvatix.Helper.ResStr("CommandIsnotAvailable"), cmdShortCut))
                    Else
                        DisplayUIPart(UIPart)
                    End If
            End Select
        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the context action of the workspace navigator; errors are shown in the status bar.
    ''' </summary>
    Public Sub PartContextMenu() Implements velvatix.UI.IPartHost.PartContextMenu
        Try
            WorkSpaceNavigator.PerformContextAction()
        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the part's key handler from the form, then removes and disposes the first workspace
    ''' page whose name equals the part's ID, together with the part.
    ''' </summary>
    Public Sub PartClose(ByVal part As velvatix.UI.UIPart) Implements velvatix.UI.IPartHost.PartClose
        If part Is Nothing Then Exit Sub
        RemoveHandler KeyDown, AddressOf part.KeyDownHandler
        For Each c As ComponentFactory.Krypton.Navigator.KryptonPage In WorkSpaceNavigator.Pages
            If c.Name.Equals(part.GetIdValue.ToString) Then
                WorkSpaceNavigator.Pages.Remove(c)
                part.Dispose()
                c.Dispose()
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Refuses parts without permission. If a page with the same ID exists, it is selected and the
    ''' new part is disposed. Otherwise the part is added as a new page.
    ''' </summary>
    Private Sub DisplayUIPart(ByVal part As UIPart)
        If Not part.isPermited() Then
            DisplayMsg("Function is protected")
            Exit Sub
        End If
        Try
            For Each kp As KryptonPage In WorkSpaceNavigator.Pages
                If kp.Name.Equals(part.GetIdValue) Then
                    ' A "JI" part never reuses its page: the old one is closed and a new one
                    ' added. The loop exits right after the close, so the changed Pages collection
                    ' is not enumerated further.
                    If part.GetIdValue.Equals("JI") Then 'Always creat a new Journal entry Window
                        CloseUIPart(part.GetIdValue)
                        Exit For
                    End If
                    WorkSpaceNavigator.SelectedPage = kp
                    ' The freshly created duplicate is disposed because the existing page is
                    ' reused.
                    part.Dispose()
                    Exit Sub
                End If
            Next
            AddUIPart(part)
            DisplayMsg(ResStr("READY"))
        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Wires the part to this host and wraps it in a new selected page. The page name is the part
    ''' ID, which every later lookup by ID matches against.
    ''' </summary>
    Private Sub AddUIPart(ByVal part As UIPart)
        If part Is Nothing Then Exit Sub
        part.WireUpTo(Me)
        Dim kp As New ComponentFactory.Krypton.Navigator.KryptonPage
        kp.Controls.Add(part)
        kp.Name = part.GetIdValue.ToString
        kp.TextTitle = part.PartTitle
        kp.Text = kp.TextTitle
        kp.ImageSmall = part.Image
        part.Dock = DockStyle.Fill
        WorkSpaceNavigator.Pages.Add(kp)
        WorkSpaceNavigator.SelectedPage = kp
    End Sub

    ''' <summary>
    ''' Selects the page whose name equals the part's ID; nothing happens when there is none.
    ''' </summary>
    Private Sub ShowUIPart(ByVal part As UIPart)
        For Each kp As KryptonPage In WorkSpaceNavigator.Pages
            If kp.Name.Equals(part.GetIdValue) Then
                WorkSpaceNavigator.SelectedPage = kp
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Refreshes the part on the page named by the ID, if its first control is a UIPart.
    ''' </summary>
    Private Sub RefreshUIPart(ByVal UIPartID As String)


        For Each kp As KryptonPage In WorkSpaceNavigator.Pages
            If kp.Name = UIPartID AndAlso kp.Controls.Count > 0 AndAlso TypeOf (kp.Controls(0)) Is UIPart Then
                Dim part As UIPart = CType(kp.Controls(0), UIPart)
                part.RefreshUIPart()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds the part on the page named by the ID and closes it through PartClose. An unknown ID,
    ''' or a page without a UIPart first control, does nothing.
    ''' </summary>
    Private Sub CloseUIPart(ByVal UIPartID As String)
        Dim part As UIPart = Nothing
        For Each kp As KryptonPage In WorkSpaceNavigator.Pages
            If kp.Name = UIPartID Then
                If kp.Controls.Count > 0 AndAlso TypeOf (kp.Controls(0)) Is UIPart Then
                    part = CType(kp.Controls(0), UIPart)
                    Exit For
                End If
            End If
        Next
        If part Is Nothing Then Exit Sub
        PartClose(part)
    End Sub

    ''' <summary>
    ''' Shows the selected page in the window title and refreshes its part each time the selection
    ''' changes, caching the part for key routing.
    ''' </summary>
    Private Sub WorkSpaceNavigator_SelectedPageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkSpaceNavigator.SelectedPageChanged
        If WorkSpaceNavigator.SelectedPage Is Nothing Then Exit Sub
        MyBase.Text = ResStr("Lanletec") & ":" & WorkSpaceNavigator.SelectedPage.Text
        If WorkSpaceNavigator.SelectedPage IsNot Nothing AndAlso WorkSpaceNavigator.SelectedPage.Controls.Count() > 0 Then
            _CurrentPart = CType(WorkSpaceNavigator.SelectedPage.Controls(0), UIPart)
            _CurrentPart.RefreshUIPart()
        End If
    End Sub

    Private Sub Navigator_SelectedPageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Navigator.SelectedPageChanged
        If Navigator.SelectedPage Is Nothing Then Exit Sub
        ' While the current BE code is "***", selecting a navigator page other than the PS module's ("modPS") launches
        ' "CD" with no arguments.
        If Context.velvatixContext.CurrentBECode = "***" AndAlso Not Navigator.SelectedPage.Name = "modPS" Then LaunchCmd("CD", Nothing)
    End Sub

    ''' <summary>
    ''' Returns the cached part, or else the first UIPart on the selected page, caching it. Returns
    ''' Nothing when no page is selected or no UIPart is found.
    ''' </summary>
    Private ReadOnly Property CurrentPart() As UIPart
        Get
            If _CurrentPart Is Nothing AndAlso WorkSpaceNavigator.SelectedPage IsNot Nothing Then
                For Each ctl As Control In WorkSpaceNavigator.SelectedPage.Controls
                    If TypeOf ctl Is UIPart Then
                        _CurrentPart = CType(ctl, UIPart)
                        Exit For
                    End If
                Next
            End If
            Return _CurrentPart
        End Get
    End Property
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' A tree node's Name is the command shortcut passed to LaunchCmd.
    ''' </summary>
    Private Sub TreeNodeClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Me.LaunchCmd(e.Node.Name, Nothing)
    End Sub

    ''' <summary>
    ''' Selecting the node under the mouse means Enter in TreeView_KeyDown acts on the hovered node.
    ''' </summary>
    Private Sub TreeView_NodeMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseHoverEventArgs)
        Dim atv As TreeView = TryCast(sender, TreeView)
        If atv Is Nothing Then Exit Sub
        atv.SelectedNode = e.Node
    End Sub
    Private Sub TreeView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim atv As TreeView = TryCast(sender, TreeView)
        If atv Is Nothing Then Exit Sub
        If e.KeyCode = Keys.Enter And atv.SelectedNode IsNot Nothing Then Me.LaunchCmd(atv.SelectedNode.Name, Nothing)
    End Sub


    ''' <summary>
    ''' F3 toggles the navigator, F9 shows the info dialog and F4 focuses the navigator. Every other
    ''' key goes to the current part's handler.
    ''' </summary>
    Private Sub Lanletec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.F3
                    Me.RouteCommand("ToggleNavigator")
                Case Keys.F9
                    Me.RouteCommand("Info")
                Case Keys.F4
                    Me.Navigator.Select()
                Case Else
                    If CurrentPart IsNot Nothing Then
                        CurrentPart.KeyDownHandler(sender, e)
                    End If
            End Select

        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sender's Name is the command key, so renaming a menu item changes the command it routes.
    ''' </summary>
    Private Sub MenuItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PS.Click, MnuSkinCustom.Click, MnuSkinSparklePurple.Click, MnuSkinSparkleOrange.Click, MnuSkinSparkleBlue.Click, mnuParameters.Click, MnuSkinVistaGray.Click, MnuSkinVistaBlue.Click, MnuSkinVistaBlack.Click, MnuSkinSystem.Click, MnuSkinOffice2003.Click, SO.Click, PO.Click, mnuFlagVI.Click, mnuFlagEN.Click, mnuCP.Click, MnuImportSkin.Click, LA.Click, IC.Click, FA.Click, Exiting.Click
        RouteCommand(CStr(sender.Name))

    End Sub

    ''' <summary>
    ''' Shows the full text of the last status message, kept in Tag by DisplayMsg.
    ''' </summary>
    Private Sub txtStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStatus.Click
        If txtStatus.Tag IsNot Nothing Then
            ConfirmDialog.Confirm(ResStr("Status details {0}{1}"), Environment.NewLine, txtStatus.Tag.ToString)
        End If
    End Sub

    ''' <summary>
    ''' The navigator's close button is set to take no close action, so clicking it only toggles
    ''' between full and mini mode.
    ''' </summary>
    Private Sub Navigator_CloseAction(ByVal sender As System.Object, ByVal e As ComponentFactory.Krypton.Navigator.CloseActionEventArgs) Handles Navigator.CloseAction
        ToggleNavigator()
    End Sub
#End Region


    ''' <summary>
    ''' Returns True for every command, so the guard in RouteCommand never stops one.
    ''' </summary>
    Private Function isExecutable(ByVal cmd As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Handles commands from menu items, keys and form close. Module menu items are forwarded to
    ''' LaunchCmd, and CP is launched from mnuCP.
    ''' </summary>
    Private Sub RouteCommand(ByVal cmd As String)

        If Not isExecutable(cmd) Then Exit Sub
        Select Case cmd
            Case Exiting.Name, "FormClose"
                Try
                    ' Confirmation is asked only while workspace pages are open; cancelling keeps
                    ' the application running.
                    If WorkSpaceNavigator IsNot Nothing AndAlso WorkSpaceNavigator.Pages.Count > 0 Then
                        If ConfirmDialog.Confirm(ResStr("Exiting") & " Lanletec ?") <> DialogResult.OK Then
                            Exit Sub
                        End If
                    End If

                    ' Parts are collected into a list before any is closed, so the Pages
                    ' collection is not enumerated while parts close.
                    Dim List_Of_UIPart As New List(Of UIPart)

                    If WorkSpaceNavigator IsNot Nothing AndAlso WorkSpaceNavigator.Pages.Count > 0 Then
                        For Each kp As KryptonPage In WorkSpaceNavigator.Pages
                            For Each ctl In kp.Controls
                                If TypeOf ctl Is UIPart Then
                                    List_Of_UIPart.Add(CType(ctl, UIPart))
                                End If
                            Next
                        Next
                    End If
                    If List_Of_UIPart.Count > 0 Then
                        For Each part As UIPart In List_Of_UIPart
                            part.Close()
                        Next
                    End If

                    ' Settings are saved and the application exits only when no workspace page
                    ' remains after the close calls.
                    If WorkSpaceNavigator IsNot Nothing AndAlso WorkSpaceNavigator.Pages.Count = 0 Then
                        SaveSettingsBeforeExit()
                        Windows.Forms.Application.Exit()
                    End If
                Catch ex As Exception
                    DisplayException(ex)
                    Windows.Forms.Application.Exit()
                End Try
          
            ' An empty culture name selects the invariant culture. The whole UI is rebuilt so that
            ' resource texts are reloaded.
            Case mnuFlagEN.Name
                ChangeCulture("", "")
                MakeUpLanletec()
            Case mnuFlagVI.Name
                ChangeCulture("vi-VN", "vi")
                MakeUpLanletec()
            Case "Info"
                Dim infoDialog As New velvatix.UI.infoDialog()
                infoDialog.ShowDialog()
            Case "ToggleNavigator"
                ToggleNavigator()
            Case mnuParameters.Name
                ' Shows the settings object in a property dialog. Afterwards only the XLSX flag is
                ' copied back to FlexelReporter; other changed values are read where they are next
                ' used.
                Dim obj As Object = My.Settings
                velvatix.UI.PropertiesDialog.ShowPropertiesOf(obj, "Lanletec Parameters")
                BO.FlexelReporter._XLSX = My.MySettings.Default.XLSX
            Case MnuSkinSystem.Name, MnuSkinOffice2003.Name, MnuSkinVistaBlack.Name, MnuSkinVistaBlue.Name, MnuSkinVistaGray.Name, MnuSkinCustom.Name, MnuSkinSparkleBlue.Name, MnuSkinSparkleOrange.Name, MnuSkinSparklePurple.Name
                Try
                    Set_Current_Skin(cmd)
                Catch ex As Exception
                    DisplayException(ex)
                End Try
            Case MnuImportSkin.Name
                Import_Skin()
            Case LA.Name, IC.Name, FA.Name, PS.Name, SO.Name, PO.Name
                LaunchCmd(cmd, Nothing)
            Case mnuCP.Name
                LaunchCmd("CP", Nothing)

        End Select
    End Sub

    ''' <summary>
    ''' Sets the thread culture and UI culture, stores the UI culture name as the default language,
    ''' and forces "." as decimal and "," as group separator whatever the culture.
    ''' </summary>
    Private Shared Sub ChangeCulture(ByVal cultureName As String, ByVal cultureUIName As String)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(cultureName) ' writable, as the separators below need (mono's ChangeCulture gives a read-only one)
        My.Application.ChangeUICulture(cultureUIName)
        My.Settings.DefaultLanguage = cultureUIName
        My.Application.Culture.NumberFormat.NumberDecimalSeparator = "."
        My.Application.Culture.NumberFormat.NumberGroupSeparator = ","

    End Sub

    ''' <summary>
    ''' "VI" or "vi" selects Vietnamese; any other saved language selects the invariant culture.
    ''' </summary>
    Private Shared Sub DetectCulture()
        Select Case My.Settings.DefaultLanguage.ToString
            Case "VI", "vi"
                ChangeCulture("vi-VN", "vi")
            Case Else
                ChangeCulture("", "")
        End Select
    End Sub

    ''' <summary>
    ''' Maps the boolean setting NavigatorFull to a mode. The setter stores False only for
    ''' OutlookMini and True for any other mode.
    ''' </summary>
    Public Shared Property NavigatorDefaultMode() As NavigatorMode
        Get
            Return IIf(My.Settings.NavigatorFull, NavigatorMode.OutlookFull, NavigatorMode.OutlookMini)
        End Get
        Set(ByVal value As NavigatorMode)
            If value = NavigatorMode.OutlookMini Then
                My.Settings.NavigatorFull = False
            Else
                My.Settings.NavigatorFull = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Keeps the dragged splitter width in the settings and in _width.
    ''' </summary>
    Private Sub LanletecGround_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles LanletecGround.SplitterMoved
        My.Settings.NavigatorSize = New Size(LanletecGround.SplitterDistance, My.Settings.NavigatorSize.Height)
        _width = LanletecGround.SplitterDistance
    End Sub
    ''' <summary>
    ''' Gives the full-mode width, never below 220. For example, _width 180 gives 220, while 300
    ''' gives 300.
    ''' </summary>
    Public Function NavigatorDefaultWith() As Integer
        Return Math.Max(220, _width)
    End Function

    ''' <summary>
    ''' Flips between full and mini navigator with layout suspended. The new mode is saved as the
    ''' default and the page minimum sizes are updated.
    ''' </summary>
    Private Sub ToggleNavigator()
        Me.SuspendLayout()

        If Me.Navigator.NavigatorMode = NavigatorMode.OutlookFull Then
            LanletecGround.FixedPanel = FixedPanel.Panel1
            LanletecGround.IsSplitterFixed = True
            Me.Navigator.NavigatorMode = NavigatorMode.OutlookMini
            ' The mini navigator's preferred width becomes both the panel's minimum and the
            ' splitter distance, and the splitter is locked.
            Dim pw As Integer = Me.Navigator.PreferredSize.Width
            LanletecGround.Panel1MinSize = pw
            LanletecGround.SplitterDistance = pw
        Else
            LanletecGround.FixedPanel = FixedPanel.None
            LanletecGround.IsSplitterFixed = False
            Me.Navigator.NavigatorMode = NavigatorMode.OutlookFull
            Me.Navigator.Select()
            ' Leaving mini mode restores the saved width, never below 220.
            LanletecGround.SplitterDistance = NavigatorDefaultWith()
        End If
        NavigatorDefaultMode = Me.Navigator.NavigatorMode
        SetMinimumSize()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Maps a menu item name to a Krypton palette mode. The custom mode uses KryptonPalette1, which
    ''' Import_Skin fills. An empty name changes nothing.
    ''' </summary>
    Private Sub Set_Current_Skin(ByVal mode As String)

        If Not String.IsNullOrEmpty(mode) Then
            Me.LanletecGround.SuspendLayout()
            Select Case mode
                Case MnuSkinSystem.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalSystem
                Case MnuSkinOffice2003.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.ProfessionalOffice2003
                Case MnuSkinVistaBlack.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Black
                Case MnuSkinVistaBlue.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
                Case MnuSkinVistaGray.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Silver
                Case MnuSkinSparkleBlue.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparkleBlue
                Case MnuSkinSparkleOrange.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparkleOrange
                Case MnuSkinSparklePurple.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.SparklePurple
                Case MnuSkinCustom.Name
                    KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Custom
                    KryptonManager1.GlobalPalette = KryptonPalette1
            End Select
            Me.LanletecGround.ResumeLayout()
            ' The mode is saved even when it matched no case, and the skin menu checks follow the
            ' saved value.
            My.MySettings.Default.Current_Skin_Mode = mode
            Reset_Skin_Menu()
        End If
    End Sub

    ''' <summary>
    ''' Checks the skin menu item whose name equals the saved mode and unchecks every other
    ''' ToolStripMenuItem.
    ''' </summary>
    Private Sub Reset_Skin_Menu()
        For Each mnu As ToolStripItem In mnuSkins.DropDownItems
            If mnu.Name = My.MySettings.Default.Current_Skin_Mode Then
                CType(mnu, ToolStripMenuItem).Checked = True
            ElseIf TypeOf (mnu) Is ToolStripMenuItem Then
                CType(mnu, ToolStripMenuItem).Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets the custom palette, loads the file, remembers its path and switches to the custom
    ''' skin. On failure only a status message appears and the saved file path is left unchanged.
    ''' </summary>
    Private Sub Import_Skin(ByVal IFileName As String)
        Try
            KryptonPalette1.ResetToDefaults(True)
            KryptonPalette1.Import(IFileName)
            My.MySettings.Default.Custom_Skin_File = IFileName
            Set_Current_Skin(MnuSkinCustom.Name)
        Catch ex As Exception
            DisplayMsg(ResStr("SKIN_FAIL"))
        End Try
    End Sub
    ''' <summary>
    ''' Asks the user for a .skin or .XML file; an empty answer, such as a cancelled dialog, imports
    ''' nothing.
    ''' </summary>
    Private Sub Import_Skin()
        Dim IFileName = velvatix.Helper.FileName.AskImportFileName("Lanletec Skin File", "*.skin;*.XML", _
                                                     "Select the file you want to import from", "")
        If Not String.IsNullOrEmpty(IFileName) Then Import_Skin(IFileName)
    End Sub

    ''' <summary>
    ''' Builds the version and contact text from the application version and shows it in a confirm
    ''' dialog.
    ''' </summary>
    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About.Click
        Dim sVersion As New System.Text.StringBuilder
        sVersion.AppendFormat("PSM 2010 v.{0}", My.Application.Info.Version.ToString)
        sVersion.AppendLine()
        sVersion.AppendLine("-------------------------------------------------------")
        sVersion.AppendLine("Example Software Co.")
        sVersion.AppendLine(" Copyright 2008-2010")
        sVersion.AppendLine("  100 Example Street, Example City")
        sVersion.AppendLine("  http://www.example-soft.example")
        sVersion.AppendLine("  contact@example-soft.example")
        sVersion.AppendLine("-------------------------------------------------------")
        velvatix.Helper.ConfirmDialog.Confirm(sVersion.ToString)
    End Sub

    Private Sub MnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSettings.Click

    End Sub
End Class
