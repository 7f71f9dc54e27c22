Imports System.Configuration
Imports System.Reflection
Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Toolkit
Imports Xunit
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.UI
Imports velvatix.BO

Namespace Start

    ''' <summary>
    ''' The program's start and its main window on the SQL Server stand-in, through LanletecSM's own
    ''' steps: the load with its checks, login and database objects, the navigator trees as a role's
    ''' permissions leave them, and the window's keys, skins, language, parameters and exit.
    ''' </summary>
    <Collection("SqlServer")>
    Public Class StartTests
        Implements IDisposable

        ''' <summary>
        ''' A new form for each test, disposed in Dispose.
        ''' </summary>
        Private ReadOnly _form As New CYTERIA.LanletecSM
        ''' <summary>
        ''' Each dialog the timer answered, in the order met; tests check its count.
        ''' </summary>
        Private ReadOnly _answered As New List(Of Form)
        ''' <summary>
        ''' The cultures in place when the test starts, put back in Dispose because the language
        ''' menu changes them.
        ''' </summary>
        Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Private ReadOnly _uiCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture

        ''' <summary>
        ''' Unlike the other classes, nobody logs in here: the form's start does the login itself.
        ''' </summary>
        Public Sub New(ByVal server As SqlServerFixture)
            Call New RegRepository().SaveToRepository("C1PSM", server.ConnectionString, True)
            velvatixPrincipal.Logout()
        End Sub

        ''' <summary>Calls one of LanletecSM's own members by name.</summary>
        Private Function Run(ByVal name As String, ByVal ParamArray args() As Object) As Object
            ' Picks the method by name and argument count among public and non-public, instance
            ' and static members. Argument types play no part. Single throws when no overload, or
            ' more than one, has that count. Invoke takes _form as the target.
            Return GetType(CYTERIA.LanletecSM).GetMethods(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public) _
                .Single(Function(m) m.Name = name AndAlso m.GetParameters().Length = args.Length).Invoke(_form, args)
        End Function

        Private Function Item(ByVal name As String) As Object
            ' Reads a non-public instance property of the form, such as one of its controls.
            Return GetType(CYTERIA.LanletecSM).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(_form, Nothing)
        End Function

        Private Shared ReadOnly Property Settings As ApplicationSettingsBase
            Get
                ' Reaches My.MySettings.Default of the form's assembly through reflection, because
                ' the My namespace is Friend to that assembly.
                Return CType(GetType(CYTERIA.LanletecSM).Assembly.GetType("CYTERIA.My.MySettings").GetProperty("Default").GetValue(Nothing, Nothing), ApplicationSettingsBase)
            End Get
        End Property

        ''' <summary>
        ''' Runs a step while a timer gives each dialog it opens the next answer, then takes the quit
        ''' message that a step ending the program leaves.
        ''' </summary>
        Private Function Answering(ByVal f As Func(Of Object), ByVal ParamArray answers() As Action(Of Form)) As Object
            ' A WinForms timer ticks on the UI thread, so it still fires while a modal dialog of
            ' the step runs its own message loop, checking every 300 ms.
            Dim tm As New Timer With {.Interval = 300}
            AddHandler tm.Tick, Sub()
                                    Dim dlg = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
                                    ' With no modal form open, or every answer used, the tick does
                                    ' nothing and any further dialog stays open.
                                    If dlg Is Nothing OrElse _answered.Count >= answers.Length Then Return
                                    _answered.Add(dlg)
                                    ' The index is the dialog's position: the first dialog met
                                    ' gets answers(0), the second answers(1).
                                    answers(_answered.Count - 1)(dlg)
                                End Sub
            tm.Start()
            Try
                Return f()
            Finally
                ' The timer stops even when the step throws. DoEvents then handles messages
                ' already posted, so they do not reach a later test.
                tm.Stop()
                Application.DoEvents()
            End Try
        End Function

        ''' <summary>
        ''' The answer fills the login dialog's user and password boxes and clicks OK. Find(...)(0)
        ''' throws if a box is absent.
        ''' </summary>
        Private Shared Function Login(ByVal user As String, ByVal password As String) As Action(Of Form)
            Return Sub(dlg)
                       dlg.Controls.Find("UsernameTextBox", True)(0).Text = user
                       dlg.Controls.Find("PasswordTextBox", True)(0).Text = password
                       CType(dlg.Controls.Find("OK", True)(0), Button).PerformClick()
                   End Sub
        End Function

        ''' <summary>
        ''' Closes whatever dialog it is given, without any input.
        ''' </summary>
        Private Shared ReadOnly Close As Action(Of Form) = Sub(dlg) dlg.Close()

        <Fact>
        Public Sub TheStartLogsInInstallsTheDatabaseObjectsAndOpensTheNavigatorOfEveryModule()
            ' No super user stored, as in a new database; the objects are checked as on a new install.
            SQLCommander.RunInsertUpdate("IF OBJECT_ID('SSINSTAL') IS NOT NULL DELETE FROM SSINSTAL WHERE INS_TB = 'POD' AND INS_KEY = 'VELVATIX'", "")
            ' Makes the form's start run the check of the database objects.
            CYTERIA.UI.SettingsProvider._Check_Integrity_On_Start = True
            ' Showing the form runs its start. The answers are used in turn: a wrong password, the
            ' right one, then closing the third dialog.
            Answering(Function()
                          _form.Show()
                          Return Nothing
                      End Function, Login("VELVATIX", "wrong"), Login("VELVATIX", "SUPERUSER_PASSWORD"), Close)

            Assert.Equal(3, _answered.Count) ' the login twice, then the program's word that it has no serial
            Assert.Equal("VELVATIX", Csla.ApplicationContext.User.Identity.Name)
            ' After the start, the users table exists in sysobjects.
            Assert.Equal(1, SQLCommander.GetScalarInteger("SELECT COUNT(*) FROM sysobjects WHERE name = 'SSINSTAL'", ""))
            Dim navigator = CType(Item("Navigator"), KryptonNavigator)
            ' One page per module, named mod plus the module code, in this order.
            Assert.Equal(New String() {"modCC", "modIC", "modPS"}, navigator.Pages.Select(Function(p) p.Name))
            ' The first control on the first page is its tree. Find with True searches every level
            ' for node CA.
            Dim tree = CType(navigator.Pages(0).Controls(0), TreeView)
            Assert.Equal("Lanletec", tree.Nodes(0).Text)
            Assert.NotEmpty(tree.Nodes.Find("CA", True))
        End Sub

        <Fact>
        Public Sub TheDatabaseCheckFailsOnAPortWhereNoServerListens()
            ' Against the fixture's server, both checks pass.
            Assert.True(CBool(Run("isServerOnline")))
            Assert.True(CBool(Run("isDatabaseConnectable")))
            ' The connection string is held in the private static field _ConStr. Port 1 is used
            ' because no server listens there.
            Dim conStr = GetType(RegRepository).Assembly.GetType("velvatix.Helper.velvatixSettings").GetField("_ConStr", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim saved = conStr.GetValue(Nothing)
            conStr.SetValue(Nothing, "Data Source=127.0.0.1,1;Initial Catalog=Lanletec;User ID=sa;Password=x")
            Try
                ' The check must answer False after showing exactly one dialog, which Close
                ' dismisses.
                Assert.False(CBool(Answering(Function() Run("isDatabaseConnectable"), Close)))
                Assert.Single(_answered)
            Finally
                ' Puts the saved string back even on failure, so later tests reach the server.
                conStr.SetValue(Nothing, saved)
            End Try
        End Sub

        ''' <summary>Every node of a tree, headings and screens.</summary>
        Private Shared Iterator Function AllNodes(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
            ' Depth first: each node comes before its children.
            For Each n As TreeNode In nodes
                Yield n
                For Each c As TreeNode In AllNodes(n.Nodes)
                    Yield c
                Next
            Next
        End Function

        ''' <summary>Stores role R0n with the rows that grant sets, user U0n with it, logs U0n in to ST1 and checks the nodes that the trees show it.</summary>
        Private Sub AsUserOfRole(ByVal n As Integer, ByVal grant As Action(Of PS.OP), ByVal check As Action(Of List(Of TreeNode)))
            ' As super user it prepares ST1: objects checked, entity objects installed, global
            ' parameters set and a blank GP under SCHOOL, all before the role is stored. Each test
            ' passes its own n, so keys never clash: n = 4 gives R04, U04 and pw4.
            CYTERIA.BO.DBO.VeryfyingAndRepair_All_DBOs()
            Assert.True(velvatixPrincipal.Login("VELVATIX", "SUPERUSER_PASSWORD"))
            Csla.ApplicationContext.GlobalContext("DTB") = "ST1"
            CYTERIA.BO.DBO.Install_Entity_DBOs_If_Needed("ST1")
            CYTERIA.BO.CD.SetGlobalParameters("ST1")
            Csla.ApplicationContext.GlobalContext("SCHOOL") = CYTERIA.BO.GP.BlankGP()
            Dim og As PS.OG = PS.OG.NewOG("R0" & n)
            og.RoleName = "Kế toán"
            og.Save()
            PS.OGInfoList.InvalidateCache()
            Dim op As PS.OP = PS.OP.NewOP("R0" & n, "ST1")
            op.DefaultPermission = "Y" ' the screens that check no key of their own
            ' The grant runs after the default is set, so the rows it changes override the
            ' default.
            grant(op)
            op.Save()
            Dim od As PS.OD = PS.OD.NewOD("U0" & n)
            od.Name = "Lê Thị Hoa"
            od.RoleId = "R0" & n
            od.Password = "pw" & n
            od.Save()
            ' Logs out so that the trees are authorized for U0n, not for the super user.
            velvatixPrincipal.Logout()
            Dim shown As New List(Of TreeNode)
            Try
                Assert.True(velvatixPrincipal.Login("U0" & n, "pw" & n))
                ' DTB is set again after the new login and the cache is cleared, so the keys are
                ' looked up for U0n in ST1.
                Csla.ApplicationContext.GlobalContext("DTB") = "ST1"
                Permission.InvalidateCache()
                For Each code As String In {"CC", "IC", "PS"}
                    Dim tv As New TreeView
                    ' Each module tree is loaded from the form assembly's resources, named by the
                    ' module code. AuthorizeTreeNodes then prunes it as the form does.
                    Tree.LoadTreeXMLText(tv, New Resources.ResourceManager("CYTERIA.Resources", GetType(CYTERIA.LanletecSM).Assembly).GetString(code))
                    Run("AuthorizeTreeNodes", tv)
                    ' Nodes with an empty Name are left out. The others' Names are screen codes,
                    ' opened below through GetPart.
                    shown.AddRange(AllNodes(tv.Nodes).Where(Function(t) t.Name <> ""))
                Next
                check(shown)
            Finally
                ' Runs even when a check fails. The POP key is the role padded to five characters
                ' and then ST1: "R04  ST1".
                SQLCommander.RunInsertUpdate("DELETE FROM [SSINSTAL] WHERE [INS_TB] = 'POD' AND [INS_KEY] = 'U0" & n & "' OR [INS_TB] = 'POG' AND [INS_KEY] = 'R0" & n & "' OR [INS_TB] = 'POP' AND [INS_KEY] = 'R0" & n & "  ST1'", "")
            End Try
        End Sub

        <Fact>
        Public Sub TheNavigatorShowsARoleOnlyTheScreensThatOpenForIt()
            AsUserOfRole(4, Sub(op)
                                ' Rows are chosen by index here: 0 and 2.
                                op.OPDList(0).Permission = "Y" ' CYTERIA.BO.LA
                                op.OPDList(2).Permission = "Y" ' CYTERIA.BO.PB
                            End Sub,
                         Sub(shown)
                             For Each n As TreeNode In shown
                                 ' Every node shown must open a permitted screen, and each part is
                                 ' disposed after the check.
                                 Using part As UIPart = CYTERIA.UI.UIPartFactory.GetPart(n.Name, Nothing)
                                     Assert.True(part.isPermited(), n.Name)
                                 End Using
                             Next
                             Assert.Contains("NA", shown.Select(Function(n) n.Name))
                             Assert.Contains("D2W", shown.Select(Function(n) n.Name))
                         End Sub)
        End Sub

        <Fact>
        Public Sub AScreenOutsideTheModuleFamiliesOpensAndShowsItsNodeByItsOwnRowOfTheRole()
            AsUserOfRole(5, Sub(op)
                                For Each row As PS.OPD In op.OPDList
                                    ' Rows are chosen by Id: three grants and one explicit
                                    ' refusal.
                                    If {"CYTERIA.BO.ST", "CYTERIA.BO.GP", "psm.BO.SQLBuilder.QDR"}.Contains(row.Id) Then row.Permission = "Y"
                                    If row.Id = "PSM.BO.CJ" Then row.Permission = "N"
                                Next
                            End Sub,
                         Sub(nodes)
                             Dim shown As List(Of String) = nodes.Select(Function(n) n.Name).ToList
                             ' Each of these screens must both appear in the tree and be
                             ' permitted.
                             For Each code As String In {"ST", "GP", "QDR"}
                                 Assert.Contains(code, shown)
                                 Assert.True(CYTERIA.UI.UIPartFactory.GetPart(code, Nothing).isPermited(), code)
                             Next
                             Assert.DoesNotContain("CE", shown)
                             ' CE is displayed anyway, and the form must refuse it through its
                             ' status tag.
                             Run("DisplayUIPart", CYTERIA.UI.UIPartFactory.GetPart("CE", Nothing))
                             Assert.Equal("Function is protected", CType(Item("txtStatus"), ToolStripItem).Tag)
                         End Sub)
        End Sub

        <Fact>
        Public Sub F3FoldsTheNavigatorAndUnfoldsItAgain()
            Dim navigator = CType(Item("Navigator"), KryptonNavigator)
            ' Each F3 switches between the mini and full modes and stores the result in
            ' NavigatorFull. The test expects the first press to fold the navigator.
            Run("Lanletec_KeyDown", _form, New KeyEventArgs(Keys.F3))
            Assert.Equal(NavigatorMode.OutlookMini, navigator.NavigatorMode)
            Assert.False(CBool(Settings("NavigatorFull")))
            Run("Lanletec_KeyDown", _form, New KeyEventArgs(Keys.F3))
            Assert.Equal(NavigatorMode.OutlookFull, navigator.NavigatorMode)
            Assert.True(CBool(Settings("NavigatorFull")))
        End Sub

        <Fact>
        Public Sub TheSystemsMenusICItemShowsTheInventoryNavigator()
            ' Both modules are added, so the IC item must select its own page, not the first one
            ' added.
            Run("AddNewNavigatorModule", "CC")
            Run("AddNewNavigatorModule", "IC")
            Run("MenuItems_Click", Item("IC"), EventArgs.Empty)
            Assert.Equal("modIC", CType(Item("Navigator"), KryptonNavigator).SelectedPage.Name)
        End Sub

        <Fact>
        Public Sub F9OpensTheInfoDialog()
            ' F9 opens a modal dialog that Close dismisses. Assert.Single returns it so its type
            ' can be checked.
            Answering(Function() Run("Lanletec_KeyDown", _form, New KeyEventArgs(Keys.F9)), Close)
            Assert.IsType(Of infoDialog)(Assert.Single(_answered))
        End Sub

        <Fact>
        Public Sub ASkinIsChosenOrImportedAndKeptAsTheCurrentOne()
            Dim manager = CType(Item("KryptonManager1"), KryptonManager)
            ' Choosing a built-in skin sets the palette mode, stores the item's name and checks
            ' the item.
            Run("MenuItems_Click", Item("MnuSkinVistaBlue"), EventArgs.Empty)
            Assert.Equal(PaletteModeManager.Office2007Blue, manager.GlobalPaletteMode)
            Assert.Equal("MnuSkinVistaBlue", Settings("Current_Skin_Mode"))
            Assert.True(CType(Item("MnuSkinVistaBlue"), ToolStripMenuItem).Checked)

            ' A temporary palette that sets one colour. It is deleted right after the import, so
            ' the import must have read it by then.
            Dim skin = IO.Path.GetTempFileName()
            IO.File.WriteAllText(skin, "<KryptonPalette><Ribbon><RibbonTab><StateCommon BackColor1=""DarkGreen"" /></RibbonTab></Ribbon></KryptonPalette>")
            Try
                Run("Import_Skin", skin)
            Finally
                IO.File.Delete(skin)
            End Try
            ' The import switches to the custom palette, applies the file's colour, stores its
            ' path and unchecks the built-in item.
            Assert.Equal(PaletteModeManager.Custom, manager.GlobalPaletteMode)
            Assert.Equal(Color.DarkGreen, CType(Item("KryptonPalette1"), KryptonPalette).Ribbon.RibbonTab.StateCommon.BackColor1)
            Assert.Equal(skin, Settings("Custom_Skin_File"))
            Assert.False(CType(Item("MnuSkinVistaBlue"), ToolStripMenuItem).Checked)
        End Sub

        <Fact>
        Public Sub TheLanguageMenuSwitchesTheCultureAndKeepsTheNumberSeparators()
            Run("MenuItems_Click", Item("mnuFlagVI"), EventArgs.Empty)
            Assert.Equal("vi", Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName)
            Assert.Equal("vi", Settings("DefaultLanguage"))
            ' The Vietnamese culture normally groups with points and uses a comma for decimals.
            ' The form keeps comma grouping and a decimal point, so 1234.5 gives "1,234.5".
            Assert.Equal("1,234.5", 1234.5.ToString("#,##0.0"))
            Run("MenuItems_Click", Item("mnuFlagEN"), EventArgs.Empty)
            ' English returns to the invariant culture and stores an empty language.
            Assert.Equal(Globalization.CultureInfo.InvariantCulture.Name, Threading.Thread.CurrentThread.CurrentUICulture.Name)
            Assert.Equal("", Settings("DefaultLanguage"))
        End Sub

        <Fact>
        Public Sub AParameterChangedInTheParametersDialogIsTakenUp()
            Answering(Function() Run("MenuItems_Click", Item("mnuParameters"), EventArgs.Empty),
                      Sub(dlg)
                          Dim grid = CType(dlg.Controls.Find("PropertyGrid1", True)(0), PropertyGrid)
                          ' Sets XLSX through the grid object's property descriptor, as an edit in
                          ' the grid would, then closes the dialog.
                          ComponentModel.TypeDescriptor.GetProperties(grid.SelectedObject)("XLSX").SetValue(grid.SelectedObject, False)
                          dlg.Close()
                      End Sub)
            Try
                ' The static flag must follow the setting. Finally restores both the setting and
                ' the flag for the later tests.
                Assert.False(CYTERIA.BO.FlexelReporter._XLSX)
            Finally
                Settings("XLSX") = True
                CYTERIA.BO.FlexelReporter._XLSX = True
            End Try
        End Sub

        <Fact>
        Public Sub ExitKeepsTheNavigatorWidthAndTheDialogSizes()
            ' The height 500 is given so the test can check that exit keeps it.
            Settings("NavigatorSize") = New Size(300, 500)
            Answering(Function() Run("MenuItems_Click", Item("Exiting"), EventArgs.Empty))
            Dim width = GetType(CYTERIA.LanletecSM).GetField("_width", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(_form)
            ' The width must come from the form's private _width field, while the height stays
            ' 500.
            Assert.Equal(New Size(CInt(width), 500), Settings("NavigatorSize"))
            ' DialogSize must take the value selector's static width and height.
            Assert.Equal(New Size(CYTERIA.UI.ValueSelector.MyWidth, CYTERIA.UI.ValueSelector.MyHeight), Settings("DialogSize"))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _form.Dispose()
            ' Reload discards setting values the test changed in memory and reads the stored ones
            ' back.
            Settings.Reload()
            Threading.Thread.CurrentThread.CurrentCulture = _culture
            Threading.Thread.CurrentThread.CurrentUICulture = _uiCulture
            velvatixPrincipal.Logout()
        End Sub
    End Class

End Namespace
