<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanletecSM
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanletecSM))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.LanletecGround = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Navigator = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.WorkSpaceNavigator = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.LanletecMenu = New System.Windows.Forms.MenuStrip()
        Me.MnuSystems = New System.Windows.Forms.ToolStripMenuItem()
        Me.LA = New System.Windows.Forms.ToolStripMenuItem()
        Me.FA = New System.Windows.Forms.ToolStripMenuItem()
        Me.IC = New System.Windows.Forms.ToolStripMenuItem()
        Me.SO = New System.Windows.Forms.ToolStripMenuItem()
        Me.PO = New System.Windows.Forms.ToolStripMenuItem()
        Me.PS = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSkins = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinSystem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinOffice2003 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinVistaBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinVistaBlack = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinVistaGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinSparkleBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinSparkleOrange = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSkinSparklePurple = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuSkinCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuImportSkin = New System.Windows.Forms.ToolStripMenuItem()
        Me.Exiting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLANG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFlagEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFlagVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCP = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtUserInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.KryptonManager1 = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.KryptonPalette1 = New ComponentFactory.Krypton.Toolkit.KryptonPalette(Me.components)
        Me.About = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.LanletecGround, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LanletecGround.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LanletecGround.Panel1.SuspendLayout()
        CType(Me.LanletecGround.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LanletecGround.Panel2.SuspendLayout()
        Me.LanletecGround.SuspendLayout()
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WorkSpaceNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WorkSpaceNavigator.SuspendLayout()
        Me.LanletecMenu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.LanletecGround)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(885, 430)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(885, 454)
        Me.ToolStripContainer1.TabIndex = 2
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.LanletecMenu)
        '
        'LanletecGround
        '
        Me.LanletecGround.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanletecGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanletecGround.Location = New System.Drawing.Point(0, 0)
        Me.LanletecGround.Name = "LanletecGround"
        '
        'LanletecGround.Panel1
        '
        Me.LanletecGround.Panel1.Controls.Add(Me.Navigator)
        '
        'LanletecGround.Panel2
        '
        Me.LanletecGround.Panel2.Controls.Add(Me.WorkSpaceNavigator)
        Me.LanletecGround.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.LanletecGround.Size = New System.Drawing.Size(885, 430)
        Me.LanletecGround.SplitterDistance = 149
        Me.LanletecGround.TabIndex = 0
        '
        'Navigator
        '
        Me.Navigator.Button.CloseButton.ExtraText = ""
        Me.Navigator.Button.CloseButton.Image = Nothing
        Me.Navigator.Button.CloseButton.Text = ""
        Me.Navigator.Button.CloseButton.UniqueName = "CDF8EB72FC8247FACDF8EB72FC8247FA"
        Me.Navigator.Button.ContextButton.ExtraText = ""
        Me.Navigator.Button.ContextButton.Image = Nothing
        Me.Navigator.Button.ContextButton.Text = ""
        Me.Navigator.Button.ContextButton.UniqueName = "459E8207782548DF459E8207782548DF"
        Me.Navigator.Button.NextButton.ExtraText = ""
        Me.Navigator.Button.NextButton.Image = Nothing
        Me.Navigator.Button.NextButton.Text = ""
        Me.Navigator.Button.NextButton.UniqueName = "E4BF5BA924AA422FE4BF5BA924AA422F"
        Me.Navigator.Button.PreviousButton.ExtraText = ""
        Me.Navigator.Button.PreviousButton.Image = Nothing
        Me.Navigator.Button.PreviousButton.Text = ""
        Me.Navigator.Button.PreviousButton.UniqueName = "9AFE2F601FC049399AFE2F601FC04939"
        Me.Navigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Navigator.Header.HeaderValuesPrimary.Description = ""
        Me.Navigator.Header.HeaderValuesPrimary.Heading = "(Empty)"
        Me.Navigator.Header.HeaderValuesPrimary.Image = Nothing
        Me.Navigator.Header.HeaderValuesSecondary.Description = ""
        Me.Navigator.Header.HeaderValuesSecondary.Heading = " "
        Me.Navigator.Header.HeaderValuesSecondary.Image = Nothing
        Me.Navigator.Location = New System.Drawing.Point(0, 0)
        Me.Navigator.Name = "Navigator"
        Me.Navigator.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.OutlookFull
        Me.Navigator.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.Size = New System.Drawing.Size(149, 430)
        Me.Navigator.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navigator.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navigator.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navigator.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navigator.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navigator.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navigator.TabIndex = 0
        Me.Navigator.Text = "Navigator"
        '
        'WorkSpaceNavigator
        '
        Me.WorkSpaceNavigator.Button.CloseButton.ExtraText = ""
        Me.WorkSpaceNavigator.Button.CloseButton.Image = Nothing
        Me.WorkSpaceNavigator.Button.CloseButton.Text = ""
        Me.WorkSpaceNavigator.Button.CloseButton.UniqueName = "006461AFC14E4D6D006461AFC14E4D6D"
        Me.WorkSpaceNavigator.Button.ContextButton.ExtraText = ""
        Me.WorkSpaceNavigator.Button.ContextButton.Image = Nothing
        Me.WorkSpaceNavigator.Button.ContextButton.Text = ""
        Me.WorkSpaceNavigator.Button.ContextButton.UniqueName = "69D6605D04A64BED69D6605D04A64BED"
        Me.WorkSpaceNavigator.Button.NextButton.ExtraText = ""
        Me.WorkSpaceNavigator.Button.NextButton.Image = Nothing
        Me.WorkSpaceNavigator.Button.NextButton.Text = ""
        Me.WorkSpaceNavigator.Button.NextButton.UniqueName = "14E3E449CEA849B114E3E449CEA849B1"
        Me.WorkSpaceNavigator.Button.PreviousButton.ExtraText = ""
        Me.WorkSpaceNavigator.Button.PreviousButton.Image = Nothing
        Me.WorkSpaceNavigator.Button.PreviousButton.Text = ""
        Me.WorkSpaceNavigator.Button.PreviousButton.UniqueName = "2AA51AE0D5684AA32AA51AE0D5684AA3"
        Me.WorkSpaceNavigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkSpaceNavigator.Group.GroupBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GroupToolItemRibbonNC
        Me.WorkSpaceNavigator.Group.GroupBorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.GroupToolItemRibbonNC
        Me.WorkSpaceNavigator.Header.HeaderValuesPrimary.Description = ""
        Me.WorkSpaceNavigator.Header.HeaderValuesPrimary.Heading = "(Empty)"
        Me.WorkSpaceNavigator.Header.HeaderValuesPrimary.Image = Nothing
        Me.WorkSpaceNavigator.Header.HeaderValuesSecondary.Description = ""
        Me.WorkSpaceNavigator.Header.HeaderValuesSecondary.Heading = " "
        Me.WorkSpaceNavigator.Header.HeaderValuesSecondary.Image = Nothing
        Me.WorkSpaceNavigator.Location = New System.Drawing.Point(0, 0)
        Me.WorkSpaceNavigator.Name = "WorkSpaceNavigator"
        Me.WorkSpaceNavigator.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.HeaderGroupTab
        Me.WorkSpaceNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.Size = New System.Drawing.Size(731, 430)
        Me.WorkSpaceNavigator.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.WorkSpaceNavigator.TabIndex = 0
        Me.WorkSpaceNavigator.Text = "KryptonNavigator2"
        '
        'LanletecMenu
        '
        Me.LanletecMenu.AllowItemReorder = True
        Me.LanletecMenu.Dock = System.Windows.Forms.DockStyle.None
        Me.LanletecMenu.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LanletecMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.LanletecMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSystems, Me.MnuSettings, Me.Exiting, Me.mnuLANG, Me.mnuCP})
        Me.LanletecMenu.Location = New System.Drawing.Point(0, 0)
        Me.LanletecMenu.Name = "LanletecMenu"
        Me.LanletecMenu.ShowItemToolTips = True
        Me.LanletecMenu.Size = New System.Drawing.Size(885, 24)
        Me.LanletecMenu.TabIndex = 1
        Me.LanletecMenu.TabStop = True
        Me.LanletecMenu.Text = "MenuStrip1"
        '
        'MnuSystems
        '
        Me.MnuSystems.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LA, Me.FA, Me.IC, Me.SO, Me.PO, Me.PS})
        Me.MnuSystems.Name = "MnuSystems"
        Me.MnuSystems.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.MnuSystems.Size = New System.Drawing.Size(62, 20)
        Me.MnuSystems.Text = "&Systems"
        '
        'LA
        '
        Me.LA.Name = "LA"
        Me.LA.Size = New System.Drawing.Size(67, 22)
        '
        'FA
        '
        Me.FA.Name = "FA"
        Me.FA.Size = New System.Drawing.Size(67, 22)
        '
        'IC
        '
        Me.IC.Name = "IC"
        Me.IC.Size = New System.Drawing.Size(67, 22)
        '
        'SO
        '
        Me.SO.Name = "SO"
        Me.SO.Size = New System.Drawing.Size(67, 22)
        '
        'PO
        '
        Me.PO.Name = "PO"
        Me.PO.Size = New System.Drawing.Size(67, 22)
        '
        'PS
        '
        Me.PS.Name = "PS"
        Me.PS.Size = New System.Drawing.Size(67, 22)
        '
        'MnuSettings
        '
        Me.MnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuParameters, Me.mnuSkins})
        Me.MnuSettings.Name = "MnuSettings"
        Me.MnuSettings.ShortcutKeyDisplayString = "Alt+E"
        Me.MnuSettings.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.MnuSettings.Size = New System.Drawing.Size(61, 20)
        Me.MnuSettings.Text = "S&ettings"
        '
        'mnuParameters
        '
        Me.mnuParameters.Image = CType(resources.GetObject("mnuParameters.Image"), System.Drawing.Image)
        Me.mnuParameters.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuParameters.Name = "mnuParameters"
        Me.mnuParameters.Size = New System.Drawing.Size(168, 38)
        Me.mnuParameters.Tag = "PARAMETERS"
        Me.mnuParameters.Text = "Parameters"
        '
        'mnuSkins
        '
        Me.mnuSkins.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSkinSystem, Me.MnuSkinOffice2003, Me.MnuSkinVistaBlue, Me.MnuSkinVistaBlack, Me.MnuSkinVistaGray, Me.MnuSkinSparkleBlue, Me.MnuSkinSparkleOrange, Me.MnuSkinSparklePurple, Me.ToolStripSeparator1, Me.MnuSkinCustom, Me.MnuImportSkin})
        Me.mnuSkins.Image = CType(resources.GetObject("mnuSkins.Image"), System.Drawing.Image)
        Me.mnuSkins.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuSkins.Name = "mnuSkins"
        Me.mnuSkins.Size = New System.Drawing.Size(168, 38)
        Me.mnuSkins.Text = "Skins"
        '
        'MnuSkinSystem
        '
        Me.MnuSkinSystem.Name = "MnuSkinSystem"
        Me.MnuSkinSystem.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinSystem.Text = "mnuSkinSystem"
        '
        'MnuSkinOffice2003
        '
        Me.MnuSkinOffice2003.Name = "MnuSkinOffice2003"
        Me.MnuSkinOffice2003.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinOffice2003.Text = "mnuSkinOffice2003"
        '
        'MnuSkinVistaBlue
        '
        Me.MnuSkinVistaBlue.Name = "MnuSkinVistaBlue"
        Me.MnuSkinVistaBlue.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinVistaBlue.Text = "mnuSkinBlue"
        '
        'MnuSkinVistaBlack
        '
        Me.MnuSkinVistaBlack.Name = "MnuSkinVistaBlack"
        Me.MnuSkinVistaBlack.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinVistaBlack.Text = "mnuSkinBlack"
        '
        'MnuSkinVistaGray
        '
        Me.MnuSkinVistaGray.Name = "MnuSkinVistaGray"
        Me.MnuSkinVistaGray.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinVistaGray.Text = "mnuSkinGray"
        '
        'MnuSkinSparkleBlue
        '
        Me.MnuSkinSparkleBlue.Name = "MnuSkinSparkleBlue"
        Me.MnuSkinSparkleBlue.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinSparkleBlue.Text = "mnuSkinSparkleBlue"
        '
        'MnuSkinSparkleOrange
        '
        Me.MnuSkinSparkleOrange.Name = "MnuSkinSparkleOrange"
        Me.MnuSkinSparkleOrange.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinSparkleOrange.Text = "mnuSkinSparkleOrange"
        '
        'MnuSkinSparklePurple
        '
        Me.MnuSkinSparklePurple.Name = "MnuSkinSparklePurple"
        Me.MnuSkinSparklePurple.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinSparklePurple.Text = "mnuSkinSparklePurple"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(195, 6)
        '
        'MnuSkinCustom
        '
        Me.MnuSkinCustom.Name = "MnuSkinCustom"
        Me.MnuSkinCustom.Size = New System.Drawing.Size(198, 22)
        Me.MnuSkinCustom.Text = "mnuSkinCustom"
        '
        'MnuImportSkin
        '
        Me.MnuImportSkin.Name = "MnuImportSkin"
        Me.MnuImportSkin.Size = New System.Drawing.Size(198, 22)
        Me.MnuImportSkin.Text = "mnuImportSkin"
        '
        'Exiting
        '
        Me.Exiting.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Exiting.Name = "Exiting"
        Me.Exiting.Size = New System.Drawing.Size(54, 20)
        Me.Exiting.Text = "Exiting"
        '
        'mnuLANG
        '
        Me.mnuLANG.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuLANG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFlagEN, Me.mnuFlagVI})
        Me.mnuLANG.Name = "mnuLANG"
        Me.mnuLANG.Size = New System.Drawing.Size(76, 20)
        Me.mnuLANG.Tag = "VI"
        Me.mnuLANG.Text = "Languages"
        '
        'mnuFlagEN
        '
        Me.mnuFlagEN.Image = CType(resources.GetObject("mnuFlagEN.Image"), System.Drawing.Image)
        Me.mnuFlagEN.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuFlagEN.Name = "mnuFlagEN"
        Me.mnuFlagEN.Size = New System.Drawing.Size(143, 38)
        Me.mnuFlagEN.Tag = "EN"
        Me.mnuFlagEN.Text = "English"
        '
        'mnuFlagVI
        '
        Me.mnuFlagVI.Image = CType(resources.GetObject("mnuFlagVI.Image"), System.Drawing.Image)
        Me.mnuFlagVI.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuFlagVI.Name = "mnuFlagVI"
        Me.mnuFlagVI.Size = New System.Drawing.Size(143, 38)
        Me.mnuFlagVI.Text = "Tiếng Việt"
        '
        'mnuCP
        '
        Me.mnuCP.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuCP.Image = CType(resources.GetObject("mnuCP.Image"), System.Drawing.Image)
        Me.mnuCP.Name = "mnuCP"
        Me.mnuCP.Size = New System.Drawing.Size(149, 20)
        Me.mnuCP.Tag = "CP"
        Me.mnuCP.Text = "Change my &Password"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtStatus, Me.ToolStripSplitButton1, Me.ToolStripStatusLabel1, Me.txtUserInfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 454)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(885, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtStatus
        '
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(39, 17)
        Me.txtStatus.Text = "Status"
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(16, 20)
        Me.ToolStripSplitButton1.Text = "ToolStripSplitButton1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(764, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = " "
        '
        'txtUserInfo
        '
        Me.txtUserInfo.Name = "txtUserInfo"
        Me.txtUserInfo.Size = New System.Drawing.Size(51, 17)
        Me.txtUserInfo.Text = "UserInfo"
        '
        'KryptonManager1
        '
        Me.KryptonManager1.GlobalPalette = Me.KryptonPalette1
        Me.KryptonManager1.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Custom
        '
        'KryptonPalette1
        '
        Me.KryptonPalette1.DragDrop.DropDockActive = System.Drawing.Color.Empty
        Me.KryptonPalette1.DragDrop.DropDockBack = System.Drawing.Color.Empty
        Me.KryptonPalette1.DragDrop.DropDockBorder = System.Drawing.Color.Empty
        Me.KryptonPalette1.DragDrop.DropDockInactive = System.Drawing.Color.Empty
        Me.KryptonPalette1.DragDrop.SolidBack = System.Drawing.Color.Empty
        Me.KryptonPalette1.DragDrop.SolidBorder = System.Drawing.Color.Empty
        Me.KryptonPalette1.GridStyles.GridCommon.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPalette1.GridStyles.GridCustom1.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPalette1.GridStyles.GridList.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPalette1.GridStyles.GridSheet.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StatePressed.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StatePressed.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StatePressed.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StatePressed.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StatePressed.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppButton.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocs.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocs.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocs.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocs.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocs.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocsEntry.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuDocsTitle.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuInner.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuInner.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuInner.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuInner.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuInner.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuOuter.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuOuter.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuOuter.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuOuter.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonAppMenuOuter.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBack.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBack.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBack.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBack.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBack.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBorder.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBorder.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBorder.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBorder.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGalleryBorder.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.DisabledDark = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.DisabledLight = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.GroupDialogDark = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.GroupDialogLight = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.GroupSeparatorDark = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.GroupSeparatorLight = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.MinimizeBarDarkColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.MinimizeBarLightColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.QATButtonDarkColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.QATButtonLightColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.TabSeparatorColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGeneral.TabSeparatorContextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCheckedNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCheckedNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCheckedNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCheckedNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCheckedNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateContextCheckedNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateContextCheckedNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateContextCheckedNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateContextCheckedNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupArea.StateContextCheckedNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupButtonText.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupButtonText.StateDisabled.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupButtonText.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCheckBoxText.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCheckBoxText.StateDisabled.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCheckBoxText.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBack.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedBorder.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBack.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedFrameBorder.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedText.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedText.StateContextNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedText.StateContextTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedText.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupCollapsedText.StateTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupLabelText.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupLabelText.StateDisabled.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupLabelText.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalBorder.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateContextTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupNormalTitle.StateTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupRadioButtonText.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupRadioButtonText.StateDisabled.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonGroupRadioButtonText.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATFullbar.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATFullbar.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATFullbar.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATFullbar.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATFullbar.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateActive.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateActive.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateActive.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateActive.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateActive.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateInactive.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateInactive.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateInactive.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateInactive.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATMinibar.StateInactive.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATOverflow.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATOverflow.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATOverflow.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATOverflow.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonQATOverflow.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.OverrideFocus.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.OverrideFocus.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.OverrideFocus.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.OverrideFocus.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.OverrideFocus.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.OverrideFocus.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCheckedTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCommon.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCommon.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCommon.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCommon.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCommon.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateCommon.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextCheckedTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateContextTracking.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateNormal.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateNormal.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateNormal.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateNormal.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateNormal.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateNormal.TextColor = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateTracking.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateTracking.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateTracking.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateTracking.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateTracking.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonPalette1.Ribbon.RibbonTab.StateTracking.TextColor = System.Drawing.Color.Empty
        '
        'About
        '
        Me.About.ExtraText = ""
        Me.About.Image = Nothing
        Me.About.Text = "About"
        Me.About.UniqueName = "F779708CDF7B41EBF779708CDF7B41EB"
        '
        'LanletecSM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.About})
        Me.ClientSize = New System.Drawing.Size(885, 476)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.LanletecMenu
        Me.Name = "LanletecSM"
        Me.Text = "Lanletec"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        CType(Me.LanletecGround.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LanletecGround.Panel1.ResumeLayout(False)
        CType(Me.LanletecGround.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LanletecGround.Panel2.ResumeLayout(False)
        CType(Me.LanletecGround, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LanletecGround.ResumeLayout(False)
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WorkSpaceNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WorkSpaceNavigator.ResumeLayout(False)
        Me.LanletecMenu.ResumeLayout(False)
        Me.LanletecMenu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  
    Friend WithEvents LanletecMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
 
    Friend WithEvents KryptonManager1 As ComponentFactory.Krypton.Toolkit.KryptonManager 
    Friend WithEvents KryptonPalette1 As ComponentFactory.Krypton.Toolkit.KryptonPalette 
    Friend WithEvents MnuSystems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LanletecGround As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Navigator As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents mnuParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSkins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkSpaceNavigator As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents txtStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtUserInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuCP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLANG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlagEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlagVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinOffice2003 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinVistaBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinVistaBlack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinVistaGray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuSkinCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuImportSkin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Exiting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinSparkleBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinSparkleOrange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSkinSparklePurple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents About As ComponentFactory.Krypton.Toolkit.ButtonSpecAny 
     
End Class
