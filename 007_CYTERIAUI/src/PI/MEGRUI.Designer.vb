Namespace PI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MEGRUI
    Inherits UISheet

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim lbMvmntType As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim lbPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim lbMvmntDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim lbMvmntRef As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim lbLO As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MEGRUI))
        Me.RecptRefLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MovHeadPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.Navi = New ComponentFactory.Krypton.Navigator.KryptonNavigator
        Me.tabHeader = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.MvmntTypeTextBox = New System.Windows.Forms.TextBox
        Me.MBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LocationTextBox = New System.Windows.Forms.TextBox
        Me.PeriodTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New QueryLink
        Me.QueryLink2 = New QueryLink
        Me.MvmntDateTextBox = New System.Windows.Forms.TextBox
        Me.CalendarLink1 = New velvatix.UI.CalendarLink
        Me.MvmntRefTextBox = New System.Windows.Forms.TextBox
        Me.RecptRefTextBox = New System.Windows.Forms.TextBox
        Me.tabAnalysis = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.QueryLinkM9 = New QueryLink
        Me.lbT9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM9TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM8 = New QueryLink
        Me.lbT8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM8TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM5 = New QueryLink
        Me.lbT5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM5TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM7 = New QueryLink
        Me.lbT7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM7TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM6 = New QueryLink
        Me.lbT6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM6TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM2 = New QueryLink
        Me.lbT2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM2TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM4 = New QueryLink
        Me.lbT4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM4TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM3 = New QueryLink
        Me.lbT3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM3TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM1 = New QueryLink
        Me.lbT1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM1TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM0 = New QueryLink
        Me.lbT0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM0 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalM0TextBox = New System.Windows.Forms.TextBox
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.btnCRItems = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnAddItems = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        Me.ErrorProvider2 = New System.Windows.Forms.ErrorProvider(Me.components)
        lbMvmntType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        lbPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        lbMvmntDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        lbMvmntRef = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        lbLO = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.MovHeadPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MovHeadPanel.SuspendLayout()
        CType(Me.Navi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Navi.SuspendLayout()
        CType(Me.tabHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHeader.SuspendLayout()
        CType(Me.MBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAnalysis.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.KryptonPanel1)
        Me.Panel1.Controls.Add(Me.MovHeadPanel)
        Me.Panel1.Controls.SetChildIndex(Me.MovHeadPanel, 0)
        Me.Panel1.Controls.SetChildIndex(Me.KryptonPanel1, 0)
        Me.Panel1.Controls.SetChildIndex(Me.GridEX1, 0)
        '
        'GridEX1
        '
        Me.GridEX1.Location = New System.Drawing.Point(0, 183)
        Me.GridEX1.Size = New System.Drawing.Size(898, 416)
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnFirst
        '
        Me.btnFirst.Visible = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Visible = False
        '
        'btnLast
        '
        Me.btnLast.Visible = False
        '
        'btnQuery
        '
        Me.btnQuery.Visible = False
        '
        'lbMvmntType
        '
        lbMvmntType.Location = New System.Drawing.Point(33, 32)
        lbMvmntType.Name = "MvmntTypeLabel"
        lbMvmntType.Size = New System.Drawing.Size(94, 20)
        lbMvmntType.TabIndex = 0
        lbMvmntType.Text = "Mvmnt Type:"
        lbMvmntType.Values.ExtraText = ""
        lbMvmntType.Values.Image = Nothing
        lbMvmntType.Values.Text = "Mvmnt Type:"
        '
        'lbPeriod
        '
        lbPeriod.Location = New System.Drawing.Point(33, 60)
        lbPeriod.Name = "PeriodLabel"
        lbPeriod.Size = New System.Drawing.Size(57, 20)
        lbPeriod.TabIndex = 2
        lbPeriod.Text = "Period:"
        lbPeriod.Values.ExtraText = ""
        lbPeriod.Values.Image = Nothing
        lbPeriod.Values.Text = "Period:"
        '
        'lbMvmntDate
        '
        lbMvmntDate.Location = New System.Drawing.Point(33, 88)
        lbMvmntDate.Name = "MvmntDateLabel"
        lbMvmntDate.Size = New System.Drawing.Size(93, 20)
        lbMvmntDate.TabIndex = 4
        lbMvmntDate.Text = "Mvmnt Date:"
        lbMvmntDate.Values.ExtraText = ""
        lbMvmntDate.Values.Image = Nothing
        lbMvmntDate.Values.Text = "Mvmnt Date:"
        '
        'lbMvmntRef
        '
        lbMvmntRef.Location = New System.Drawing.Point(466, 33)
        lbMvmntRef.Name = "MvmntRefLabel"
        lbMvmntRef.Size = New System.Drawing.Size(85, 20)
        lbMvmntRef.TabIndex = 6
        lbMvmntRef.Text = "Mvmnt Ref:"
        lbMvmntRef.Values.ExtraText = ""
        lbMvmntRef.Values.Image = Nothing
        lbMvmntRef.Values.Text = "Mvmnt Ref:"
        '
        'lbLO
        '
        lbLO.Location = New System.Drawing.Point(466, 89)
        lbLO.Name = "LocationLabel"
        lbLO.Size = New System.Drawing.Size(70, 20)
        lbLO.TabIndex = 56
        lbLO.Text = "Location:"
        lbLO.Values.ExtraText = ""
        lbLO.Values.Image = Nothing
        lbLO.Values.Text = "Location:"
        '
        'RecptRefLabel
        '
        Me.RecptRefLabel.Location = New System.Drawing.Point(466, 61)
        Me.RecptRefLabel.Name = "RecptRefLabel"
        Me.RecptRefLabel.Size = New System.Drawing.Size(79, 20)
        Me.RecptRefLabel.TabIndex = 8
        Me.RecptRefLabel.Text = "Recpt Ref:"
        Me.RecptRefLabel.Values.ExtraText = ""
        Me.RecptRefLabel.Values.Image = Nothing
        Me.RecptRefLabel.Values.Text = "Recpt Ref:"
        '
        'MovHeadPanel
        '
        Me.MovHeadPanel.Controls.Add(Me.Navi)
        Me.MovHeadPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MovHeadPanel.Location = New System.Drawing.Point(0, 0)
        Me.MovHeadPanel.Name = "MovHeadPanel"
        Me.MovHeadPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.MovHeadPanel.Size = New System.Drawing.Size(898, 183)
        Me.MovHeadPanel.TabIndex = 0
        '
        'Navi
        '
        Me.Navi.Bar.ItemOrientation = ComponentFactory.Krypton.Toolkit.ButtonOrientation.FixedTop
        Me.Navi.Bar.TabBorderStyle = ComponentFactory.Krypton.Toolkit.TabBorderStyle.SlantEqualFar
        Me.Navi.Button.ButtonDisplayLogic = ComponentFactory.Krypton.Navigator.ButtonDisplayLogic.None
        Me.Navi.Button.CloseButton.ExtraText = ""
        Me.Navi.Button.CloseButton.Image = Nothing
        Me.Navi.Button.CloseButton.Text = ""
        Me.Navi.Button.CloseButton.UniqueName = "03F93783F8764C3B03F93783F8764C3B"
        Me.Navi.Button.CloseButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Hide
        Me.Navi.Button.ContextButton.ExtraText = ""
        Me.Navi.Button.ContextButton.Image = Nothing
        Me.Navi.Button.ContextButton.Text = ""
        Me.Navi.Button.ContextButton.UniqueName = "AAA675E6343B4D21AAA675E6343B4D21"
        Me.Navi.Button.NextButton.ExtraText = ""
        Me.Navi.Button.NextButton.Image = Nothing
        Me.Navi.Button.NextButton.Text = ""
        Me.Navi.Button.NextButton.UniqueName = "ED23FF68397F4A9CED23FF68397F4A9C"
        Me.Navi.Button.PreviousButton.ExtraText = ""
        Me.Navi.Button.PreviousButton.Image = Nothing
        Me.Navi.Button.PreviousButton.Text = ""
        Me.Navi.Button.PreviousButton.UniqueName = "219FAEB18FA245A6219FAEB18FA245A6"
        Me.Navi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Navi.Group.GroupBackStyle = CType(59, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Navi.Group.GroupBorderStyle = CType(53, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.Navi.Header.HeaderValuesPrimary.Description = ""
        Me.Navi.Header.HeaderValuesPrimary.Heading = "(Empty)"
        Me.Navi.Header.HeaderValuesPrimary.Image = Nothing
        Me.Navi.Header.HeaderValuesSecondary.Description = ""
        Me.Navi.Header.HeaderValuesSecondary.Heading = " "
        Me.Navi.Header.HeaderValuesSecondary.Image = Nothing
        Me.Navi.Location = New System.Drawing.Point(0, 0)
        Me.Navi.Name = "Navi"
        Me.Navi.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.tabHeader, Me.tabAnalysis})
        Me.Navi.SelectedIndex = 0
        Me.Navi.Size = New System.Drawing.Size(898, 183)
        Me.Navi.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.Navi.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.Navi.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.Navi.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.Navi.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.Navi.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.Navi.TabIndex = 57
        Me.Navi.Text = "KryptonNavigator1"
        '
        'tabHeader
        '
        Me.tabHeader.Controls.Add(lbMvmntType)
        Me.tabHeader.Controls.Add(lbLO)
        Me.tabHeader.Controls.Add(Me.MvmntTypeTextBox)
        Me.tabHeader.Controls.Add(Me.LocationTextBox)
        Me.tabHeader.Controls.Add(Me.PeriodTextBox)
        Me.tabHeader.Controls.Add(Me.QueryLink1)
        Me.tabHeader.Controls.Add(lbPeriod)
        Me.tabHeader.Controls.Add(Me.QueryLink2)
        Me.tabHeader.Controls.Add(Me.MvmntDateTextBox)
        Me.tabHeader.Controls.Add(Me.CalendarLink1)
        Me.tabHeader.Controls.Add(lbMvmntDate)
        Me.tabHeader.Controls.Add(Me.RecptRefLabel)
        Me.tabHeader.Controls.Add(Me.MvmntRefTextBox)
        Me.tabHeader.Controls.Add(Me.RecptRefTextBox)
        Me.tabHeader.Controls.Add(lbMvmntRef)
        Me.tabHeader.MinimumSize = New System.Drawing.Size(50, 50)
        Me.tabHeader.Name = "tabHeader"
        Me.tabHeader.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.Size = New System.Drawing.Size(896, 157)
        Me.tabHeader.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabHeader.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabHeader.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabHeader.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabHeader.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabHeader.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabHeader.Text = "Header"
        Me.tabHeader.ToolTipTitle = "Page ToolTip"
        Me.tabHeader.UniqueName = "2C79E8CCADC4454B2C79E8CCADC4454B"
        '
        'MvmntTypeTextBox
        '
        Me.MvmntTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "MvmntType", True))
        Me.MvmntTypeTextBox.Location = New System.Drawing.Point(213, 30)
        Me.MvmntTypeTextBox.Name = "MvmntTypeTextBox"
        Me.MvmntTypeTextBox.ReadOnly = True
        Me.MvmntTypeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.MvmntTypeTextBox.TabIndex = 0
        '
        'MBindingSource
        '
        Me.MBindingSource.DataSource = GetType(CYTERIA.BO.PI.M)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.MBindingSource, True)
        '
        'LocationTextBox
        '
        Me.LocationTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "Location", True))
        Me.LocationTextBox.Location = New System.Drawing.Point(647, 87)
        Me.LocationTextBox.Name = "LocationTextBox"
        Me.LocationTextBox.Size = New System.Drawing.Size(100, 22)
        Me.LocationTextBox.TabIndex = 5
        '
        'PeriodTextBox
        '
        Me.PeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "Period", True))
        Me.PeriodTextBox.Location = New System.Drawing.Point(213, 58)
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New System.Drawing.Size(100, 22)
        Me.PeriodTextBox.TabIndex = 1
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "Period"
        Me.QueryLink1.LinkTextBox = Me.PeriodTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(314, 57)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = "Select Period"
        Me.QueryLink1.Size = New System.Drawing.Size(23, 22)
        Me.QueryLink1.TabIndex = 56
        Me.QueryLink1.TabStop = False
        '
        'QueryLink2
        '
        Me.QueryLink2.AutoSize = True
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "LO"
        Me.QueryLink2.LinkTextBox = Me.LocationTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(751, 84)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = "Select Journal Type"
        Me.QueryLink2.Size = New System.Drawing.Size(29, 26)
        Me.QueryLink2.TabIndex = 55
        Me.QueryLink2.TabStop = False
        '
        'MvmntDateTextBox
        '
        Me.MvmntDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "MvmntDate", True))
        Me.MvmntDateTextBox.Location = New System.Drawing.Point(213, 86)
        Me.MvmntDateTextBox.Name = "MvmntDateTextBox"
        Me.MvmntDateTextBox.Size = New System.Drawing.Size(100, 22)
        Me.MvmntDateTextBox.TabIndex = 2
        '
        'CalendarLink1
        '
        Me.CalendarLink1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink1.DateTextBox = Me.MvmntDateTextBox
        Me.CalendarLink1.LinkLabel = Nothing
        Me.CalendarLink1.Location = New System.Drawing.Point(315, 89)
        Me.CalendarLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.CalendarLink1.Name = "CalendarLink1"
        Me.CalendarLink1.Size = New System.Drawing.Size(22, 19)
        Me.CalendarLink1.TabIndex = 54
        Me.CalendarLink1.TabStop = False
        '
        'MvmntRefTextBox
        '
        Me.MvmntRefTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "MvmntRef", True))
        Me.MvmntRefTextBox.Location = New System.Drawing.Point(647, 31)
        Me.MvmntRefTextBox.Name = "MvmntRefTextBox"
        Me.MvmntRefTextBox.Size = New System.Drawing.Size(100, 22)
        Me.MvmntRefTextBox.TabIndex = 3
        '
        'RecptRefTextBox
        '
        Me.RecptRefTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "RecptRef", True))
        Me.RecptRefTextBox.Location = New System.Drawing.Point(647, 59)
        Me.RecptRefTextBox.Name = "RecptRefTextBox"
        Me.RecptRefTextBox.Size = New System.Drawing.Size(100, 22)
        Me.RecptRefTextBox.TabIndex = 4
        '
        'tabAnalysis
        '
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM9)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM8)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM5)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM7)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM6)
        Me.tabAnalysis.Controls.Add(Me.lbT9)
        Me.tabAnalysis.Controls.Add(Me.lbT8)
        Me.tabAnalysis.Controls.Add(Me.lbT7)
        Me.tabAnalysis.Controls.Add(Me.lbT6)
        Me.tabAnalysis.Controls.Add(Me.lbT5)
        Me.tabAnalysis.Controls.Add(Me.AnalM9)
        Me.tabAnalysis.Controls.Add(Me.AnalM8)
        Me.tabAnalysis.Controls.Add(Me.AnalM7)
        Me.tabAnalysis.Controls.Add(Me.AnalM6)
        Me.tabAnalysis.Controls.Add(Me.AnalM5)
        Me.tabAnalysis.Controls.Add(Me.AnalM9TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM8TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM7TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM6TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM5TextBox)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM2)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM4)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM3)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM1)
        Me.tabAnalysis.Controls.Add(Me.QueryLinkM0)
        Me.tabAnalysis.Controls.Add(Me.lbT4)
        Me.tabAnalysis.Controls.Add(Me.lbT3)
        Me.tabAnalysis.Controls.Add(Me.lbT2)
        Me.tabAnalysis.Controls.Add(Me.lbT1)
        Me.tabAnalysis.Controls.Add(Me.lbT0)
        Me.tabAnalysis.Controls.Add(Me.AnalM4)
        Me.tabAnalysis.Controls.Add(Me.AnalM3)
        Me.tabAnalysis.Controls.Add(Me.AnalM2)
        Me.tabAnalysis.Controls.Add(Me.AnalM1)
        Me.tabAnalysis.Controls.Add(Me.AnalM0)
        Me.tabAnalysis.Controls.Add(Me.AnalM1TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM4TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM3TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM2TextBox)
        Me.tabAnalysis.Controls.Add(Me.AnalM0TextBox)
        Me.tabAnalysis.MinimumSize = New System.Drawing.Size(50, 50)
        Me.tabAnalysis.Name = "tabAnalysis"
        Me.tabAnalysis.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.Size = New System.Drawing.Size(896, 157)
        Me.tabAnalysis.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAnalysis.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAnalysis.Text = "Analysis"
        Me.tabAnalysis.ToolTipTitle = "Page ToolTip"
        Me.tabAnalysis.UniqueName = "EE83E2E385B04476EE83E2E385B04476"
        '
        'QueryLinkM9
        '
        Me.QueryLinkM9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM9.DescriptionLabel = Me.lbT9
        Me.QueryLinkM9.LinkLabel = Me.AnalM9
        Me.QueryLinkM9.LinkSourceCode = "M9"
        Me.QueryLinkM9.LinkTextBox = Me.AnalM9TextBox
        Me.QueryLinkM9.Location = New System.Drawing.Point(718, 119)
        Me.QueryLinkM9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM9.Name = "QueryLinkM9"
        Me.QueryLinkM9.Prompt = "Select Code"
        Me.QueryLinkM9.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM9.TabIndex = 98
        Me.QueryLinkM9.TabStop = False
        '
        'lbT9
        '
        Me.lbT9.Location = New System.Drawing.Point(746, 116)
        Me.lbT9.Name = "lbT9"
        Me.lbT9.Size = New System.Drawing.Size(23, 20)
        Me.lbT9.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT9.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT9.TabIndex = 93
        Me.lbT9.Text = "..."
        Me.lbT9.UseMnemonic = False
        Me.lbT9.Values.ExtraText = ""
        Me.lbT9.Values.Image = Nothing
        Me.lbT9.Values.Text = "..."
        '
        'AnalM9
        '
        Me.AnalM9.Location = New System.Drawing.Point(473, 119)
        Me.AnalM9.Name = "AnalM9"
        Me.AnalM9.Size = New System.Drawing.Size(54, 20)
        Me.AnalM9.TabIndex = 88
        Me.AnalM9.Text = "Mcode"
        Me.AnalM9.UseMnemonic = False
        Me.AnalM9.Values.ExtraText = ""
        Me.AnalM9.Values.Image = Nothing
        Me.AnalM9.Values.Text = "Mcode"
        '
        'AnalM9TextBox
        '
        Me.AnalM9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM9", True))
        Me.AnalM9TextBox.Location = New System.Drawing.Point(611, 116)
        Me.AnalM9TextBox.MaxLength = 15
        Me.AnalM9TextBox.Name = "AnalM9TextBox"
        Me.AnalM9TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM9TextBox.TabIndex = 86
        '
        'QueryLinkM8
        '
        Me.QueryLinkM8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM8.DescriptionLabel = Me.lbT8
        Me.QueryLinkM8.LinkLabel = Me.AnalM8
        Me.QueryLinkM8.LinkSourceCode = "M8"
        Me.QueryLinkM8.LinkTextBox = Me.AnalM8TextBox
        Me.QueryLinkM8.Location = New System.Drawing.Point(718, 93)
        Me.QueryLinkM8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM8.Name = "QueryLinkM8"
        Me.QueryLinkM8.Prompt = "Select Account Code"
        Me.QueryLinkM8.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM8.TabIndex = 97
        Me.QueryLinkM8.TabStop = False
        '
        'lbT8
        '
        Me.lbT8.Location = New System.Drawing.Point(746, 89)
        Me.lbT8.Name = "lbT8"
        Me.lbT8.Size = New System.Drawing.Size(23, 20)
        Me.lbT8.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT8.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT8.TabIndex = 92
        Me.lbT8.Text = "..."
        Me.lbT8.UseMnemonic = False
        Me.lbT8.Values.ExtraText = ""
        Me.lbT8.Values.Image = Nothing
        Me.lbT8.Values.Text = "..."
        '
        'AnalM8
        '
        Me.AnalM8.Location = New System.Drawing.Point(473, 93)
        Me.AnalM8.Name = "AnalM8"
        Me.AnalM8.Size = New System.Drawing.Size(54, 20)
        Me.AnalM8.TabIndex = 87
        Me.AnalM8.Text = "Mcode"
        Me.AnalM8.UseMnemonic = False
        Me.AnalM8.Values.ExtraText = ""
        Me.AnalM8.Values.Image = Nothing
        Me.AnalM8.Values.Text = "Mcode"
        '
        'AnalM8TextBox
        '
        Me.AnalM8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM8", True))
        Me.AnalM8TextBox.Location = New System.Drawing.Point(611, 90)
        Me.AnalM8TextBox.MaxLength = 15
        Me.AnalM8TextBox.Name = "AnalM8TextBox"
        Me.AnalM8TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM8TextBox.TabIndex = 85
        '
        'QueryLinkM5
        '
        Me.QueryLinkM5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM5.DescriptionLabel = Me.lbT5
        Me.QueryLinkM5.LinkLabel = Me.AnalM5
        Me.QueryLinkM5.LinkSourceCode = "M5"
        Me.QueryLinkM5.LinkTextBox = Me.AnalM5TextBox
        Me.QueryLinkM5.Location = New System.Drawing.Point(718, 15)
        Me.QueryLinkM5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM5.Name = "QueryLinkM5"
        Me.QueryLinkM5.Prompt = "Select Code"
        Me.QueryLinkM5.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM5.TabIndex = 99
        Me.QueryLinkM5.TabStop = False
        '
        'lbT5
        '
        Me.lbT5.Location = New System.Drawing.Point(746, 12)
        Me.lbT5.Name = "lbT5"
        Me.lbT5.Size = New System.Drawing.Size(23, 20)
        Me.lbT5.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT5.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT5.TabIndex = 95
        Me.lbT5.Text = "..."
        Me.lbT5.UseMnemonic = False
        Me.lbT5.Values.ExtraText = ""
        Me.lbT5.Values.Image = Nothing
        Me.lbT5.Values.Text = "..."
        '
        'AnalM5
        '
        Me.AnalM5.Location = New System.Drawing.Point(473, 14)
        Me.AnalM5.Name = "AnalM5"
        Me.AnalM5.Size = New System.Drawing.Size(54, 20)
        Me.AnalM5.TabIndex = 90
        Me.AnalM5.Text = "Mcode"
        Me.AnalM5.UseMnemonic = False
        Me.AnalM5.Values.ExtraText = ""
        Me.AnalM5.Values.Image = Nothing
        Me.AnalM5.Values.Text = "Mcode"
        '
        'AnalM5TextBox
        '
        Me.AnalM5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM5", True))
        Me.AnalM5TextBox.Location = New System.Drawing.Point(611, 12)
        Me.AnalM5TextBox.MaxLength = 15
        Me.AnalM5TextBox.Name = "AnalM5TextBox"
        Me.AnalM5TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM5TextBox.TabIndex = 82
        '
        'QueryLinkM7
        '
        Me.QueryLinkM7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM7.DescriptionLabel = Me.lbT7
        Me.QueryLinkM7.LinkLabel = Me.AnalM7
        Me.QueryLinkM7.LinkSourceCode = "M7"
        Me.QueryLinkM7.LinkTextBox = Me.AnalM7TextBox
        Me.QueryLinkM7.Location = New System.Drawing.Point(718, 67)
        Me.QueryLinkM7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM7.Name = "QueryLinkM7"
        Me.QueryLinkM7.Prompt = "Select Account Code"
        Me.QueryLinkM7.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM7.TabIndex = 101
        Me.QueryLinkM7.TabStop = False
        '
        'lbT7
        '
        Me.lbT7.Location = New System.Drawing.Point(746, 64)
        Me.lbT7.Name = "lbT7"
        Me.lbT7.Size = New System.Drawing.Size(23, 20)
        Me.lbT7.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT7.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT7.TabIndex = 94
        Me.lbT7.Text = "..."
        Me.lbT7.UseMnemonic = False
        Me.lbT7.Values.ExtraText = ""
        Me.lbT7.Values.Image = Nothing
        Me.lbT7.Values.Text = "..."
        '
        'AnalM7
        '
        Me.AnalM7.Location = New System.Drawing.Point(473, 67)
        Me.AnalM7.Name = "AnalM7"
        Me.AnalM7.Size = New System.Drawing.Size(54, 20)
        Me.AnalM7.TabIndex = 89
        Me.AnalM7.Text = "Mcode"
        Me.AnalM7.UseMnemonic = False
        Me.AnalM7.Values.ExtraText = ""
        Me.AnalM7.Values.Image = Nothing
        Me.AnalM7.Values.Text = "Mcode"
        '
        'AnalM7TextBox
        '
        Me.AnalM7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM7", True))
        Me.AnalM7TextBox.Location = New System.Drawing.Point(611, 64)
        Me.AnalM7TextBox.MaxLength = 15
        Me.AnalM7TextBox.Name = "AnalM7TextBox"
        Me.AnalM7TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM7TextBox.TabIndex = 84
        '
        'QueryLinkM6
        '
        Me.QueryLinkM6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM6.DescriptionLabel = Me.lbT6
        Me.QueryLinkM6.LinkLabel = Me.AnalM6
        Me.QueryLinkM6.LinkSourceCode = "M6"
        Me.QueryLinkM6.LinkTextBox = Me.AnalM6TextBox
        Me.QueryLinkM6.Location = New System.Drawing.Point(718, 41)
        Me.QueryLinkM6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM6.Name = "QueryLinkM6"
        Me.QueryLinkM6.Prompt = "Select Account Code"
        Me.QueryLinkM6.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM6.TabIndex = 100
        Me.QueryLinkM6.TabStop = False
        '
        'lbT6
        '
        Me.lbT6.Location = New System.Drawing.Point(746, 38)
        Me.lbT6.Name = "lbT6"
        Me.lbT6.Size = New System.Drawing.Size(23, 20)
        Me.lbT6.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT6.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT6.TabIndex = 96
        Me.lbT6.Text = "..."
        Me.lbT6.UseMnemonic = False
        Me.lbT6.Values.ExtraText = ""
        Me.lbT6.Values.Image = Nothing
        Me.lbT6.Values.Text = "..."
        '
        'AnalM6
        '
        Me.AnalM6.Location = New System.Drawing.Point(473, 41)
        Me.AnalM6.Name = "AnalM6"
        Me.AnalM6.Size = New System.Drawing.Size(54, 20)
        Me.AnalM6.TabIndex = 91
        Me.AnalM6.Text = "Mcode"
        Me.AnalM6.UseMnemonic = False
        Me.AnalM6.Values.ExtraText = ""
        Me.AnalM6.Values.Image = Nothing
        Me.AnalM6.Values.Text = "Mcode"
        '
        'AnalM6TextBox
        '
        Me.AnalM6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM6", True))
        Me.AnalM6TextBox.Location = New System.Drawing.Point(611, 38)
        Me.AnalM6TextBox.MaxLength = 15
        Me.AnalM6TextBox.Name = "AnalM6TextBox"
        Me.AnalM6TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM6TextBox.TabIndex = 83
        '
        'QueryLinkM2
        '
        Me.QueryLinkM2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM2.DescriptionLabel = Me.lbT2
        Me.QueryLinkM2.LinkLabel = Me.AnalM2
        Me.QueryLinkM2.LinkSourceCode = "M2"
        Me.QueryLinkM2.LinkTextBox = Me.AnalM2TextBox
        Me.QueryLinkM2.Location = New System.Drawing.Point(293, 67)
        Me.QueryLinkM2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM2.Name = "QueryLinkM2"
        Me.QueryLinkM2.Prompt = "Select Account Code"
        Me.QueryLinkM2.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM2.TabIndex = 78
        Me.QueryLinkM2.TabStop = False
        '
        'lbT2
        '
        Me.lbT2.AutoSize = False
        Me.lbT2.Location = New System.Drawing.Point(321, 61)
        Me.lbT2.Name = "lbT2"
        Me.lbT2.Size = New System.Drawing.Size(130, 21)
        Me.lbT2.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT2.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT2.TabIndex = 74
        Me.lbT2.Text = "..."
        Me.lbT2.UseMnemonic = False
        Me.lbT2.Values.ExtraText = ""
        Me.lbT2.Values.Image = Nothing
        Me.lbT2.Values.Text = "..."
        '
        'AnalM2
        '
        Me.AnalM2.Location = New System.Drawing.Point(27, 65)
        Me.AnalM2.Name = "AnalM2"
        Me.AnalM2.Size = New System.Drawing.Size(54, 20)
        Me.AnalM2.TabIndex = 69
        Me.AnalM2.Text = "Mcode"
        Me.AnalM2.UseMnemonic = False
        Me.AnalM2.Values.ExtraText = ""
        Me.AnalM2.Values.Image = Nothing
        Me.AnalM2.Values.Text = "Mcode"
        '
        'AnalM2TextBox
        '
        Me.AnalM2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM2", True))
        Me.AnalM2TextBox.Location = New System.Drawing.Point(187, 64)
        Me.AnalM2TextBox.MaxLength = 15
        Me.AnalM2TextBox.Name = "AnalM2TextBox"
        Me.AnalM2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM2TextBox.TabIndex = 64
        '
        'QueryLinkM4
        '
        Me.QueryLinkM4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM4.DescriptionLabel = Me.lbT4
        Me.QueryLinkM4.LinkLabel = Me.AnalM4
        Me.QueryLinkM4.LinkSourceCode = "M4"
        Me.QueryLinkM4.LinkTextBox = Me.AnalM4TextBox
        Me.QueryLinkM4.Location = New System.Drawing.Point(293, 119)
        Me.QueryLinkM4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM4.Name = "QueryLinkM4"
        Me.QueryLinkM4.Prompt = "Select Code"
        Me.QueryLinkM4.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM4.TabIndex = 77
        Me.QueryLinkM4.TabStop = False
        '
        'lbT4
        '
        Me.lbT4.AutoSize = False
        Me.lbT4.Location = New System.Drawing.Point(321, 114)
        Me.lbT4.Name = "lbT4"
        Me.lbT4.Size = New System.Drawing.Size(130, 21)
        Me.lbT4.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT4.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT4.TabIndex = 73
        Me.lbT4.Text = "..."
        Me.lbT4.UseMnemonic = False
        Me.lbT4.Values.ExtraText = ""
        Me.lbT4.Values.Image = Nothing
        Me.lbT4.Values.Text = "..."
        '
        'AnalM4
        '
        Me.AnalM4.Location = New System.Drawing.Point(27, 117)
        Me.AnalM4.Name = "AnalM4"
        Me.AnalM4.Size = New System.Drawing.Size(54, 20)
        Me.AnalM4.TabIndex = 68
        Me.AnalM4.Text = "Mcode"
        Me.AnalM4.UseMnemonic = False
        Me.AnalM4.Values.ExtraText = ""
        Me.AnalM4.Values.Image = Nothing
        Me.AnalM4.Values.Text = "Mcode"
        '
        'AnalM4TextBox
        '
        Me.AnalM4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM4", True))
        Me.AnalM4TextBox.Location = New System.Drawing.Point(187, 116)
        Me.AnalM4TextBox.MaxLength = 15
        Me.AnalM4TextBox.Name = "AnalM4TextBox"
        Me.AnalM4TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM4TextBox.TabIndex = 66
        '
        'QueryLinkM3
        '
        Me.QueryLinkM3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM3.DescriptionLabel = Me.lbT3
        Me.QueryLinkM3.LinkLabel = Me.AnalM3
        Me.QueryLinkM3.LinkSourceCode = "M3"
        Me.QueryLinkM3.LinkTextBox = Me.AnalM3TextBox
        Me.QueryLinkM3.Location = New System.Drawing.Point(293, 93)
        Me.QueryLinkM3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM3.Name = "QueryLinkM3"
        Me.QueryLinkM3.Prompt = "Select Account Code"
        Me.QueryLinkM3.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM3.TabIndex = 79
        Me.QueryLinkM3.TabStop = False
        '
        'lbT3
        '
        Me.lbT3.AutoSize = False
        Me.lbT3.Location = New System.Drawing.Point(321, 90)
        Me.lbT3.Name = "lbT3"
        Me.lbT3.Size = New System.Drawing.Size(130, 21)
        Me.lbT3.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT3.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT3.TabIndex = 72
        Me.lbT3.Text = "..."
        Me.lbT3.UseMnemonic = False
        Me.lbT3.Values.ExtraText = ""
        Me.lbT3.Values.Image = Nothing
        Me.lbT3.Values.Text = "..."
        '
        'AnalM3
        '
        Me.AnalM3.Location = New System.Drawing.Point(27, 91)
        Me.AnalM3.Name = "AnalM3"
        Me.AnalM3.Size = New System.Drawing.Size(54, 20)
        Me.AnalM3.TabIndex = 67
        Me.AnalM3.Text = "Mcode"
        Me.AnalM3.UseMnemonic = False
        Me.AnalM3.Values.ExtraText = ""
        Me.AnalM3.Values.Image = Nothing
        Me.AnalM3.Values.Text = "Mcode"
        '
        'AnalM3TextBox
        '
        Me.AnalM3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM3", True))
        Me.AnalM3TextBox.Location = New System.Drawing.Point(187, 90)
        Me.AnalM3TextBox.MaxLength = 15
        Me.AnalM3TextBox.Name = "AnalM3TextBox"
        Me.AnalM3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM3TextBox.TabIndex = 65
        '
        'QueryLinkM1
        '
        Me.QueryLinkM1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM1.DescriptionLabel = Me.lbT1
        Me.QueryLinkM1.LinkLabel = Me.AnalM1
        Me.QueryLinkM1.LinkSourceCode = "M1"
        Me.QueryLinkM1.LinkTextBox = Me.AnalM1TextBox
        Me.QueryLinkM1.Location = New System.Drawing.Point(293, 41)
        Me.QueryLinkM1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM1.Name = "QueryLinkM1"
        Me.QueryLinkM1.Prompt = "Select Account Code"
        Me.QueryLinkM1.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM1.TabIndex = 81
        Me.QueryLinkM1.TabStop = False
        '
        'lbT1
        '
        Me.lbT1.AutoSize = False
        Me.lbT1.Location = New System.Drawing.Point(321, 37)
        Me.lbT1.Name = "lbT1"
        Me.lbT1.Size = New System.Drawing.Size(130, 21)
        Me.lbT1.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT1.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT1.TabIndex = 76
        Me.lbT1.Text = "..."
        Me.lbT1.UseMnemonic = False
        Me.lbT1.Values.ExtraText = ""
        Me.lbT1.Values.Image = Nothing
        Me.lbT1.Values.Text = "..."
        '
        'AnalM1
        '
        Me.AnalM1.Location = New System.Drawing.Point(27, 39)
        Me.AnalM1.Name = "AnalM1"
        Me.AnalM1.Size = New System.Drawing.Size(54, 20)
        Me.AnalM1.TabIndex = 71
        Me.AnalM1.Text = "Mcode"
        Me.AnalM1.UseMnemonic = False
        Me.AnalM1.Values.ExtraText = ""
        Me.AnalM1.Values.Image = Nothing
        Me.AnalM1.Values.Text = "Mcode"
        '
        'AnalM1TextBox
        '
        Me.AnalM1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM1", True))
        Me.AnalM1TextBox.Location = New System.Drawing.Point(187, 38)
        Me.AnalM1TextBox.MaxLength = 15
        Me.AnalM1TextBox.Name = "AnalM1TextBox"
        Me.AnalM1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM1TextBox.TabIndex = 63
        '
        'QueryLinkM0
        '
        Me.QueryLinkM0.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM0.DescriptionLabel = Me.lbT0
        Me.QueryLinkM0.LinkLabel = Me.AnalM0
        Me.QueryLinkM0.LinkSourceCode = "M0"
        Me.QueryLinkM0.LinkTextBox = Me.AnalM0TextBox
        Me.QueryLinkM0.Location = New System.Drawing.Point(293, 15)
        Me.QueryLinkM0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM0.Name = "QueryLinkM0"
        Me.QueryLinkM0.Prompt = "Select Code"
        Me.QueryLinkM0.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM0.TabIndex = 80
        Me.QueryLinkM0.TabStop = False
        '
        'lbT0
        '
        Me.lbT0.AutoSize = False
        Me.lbT0.Location = New System.Drawing.Point(321, 11)
        Me.lbT0.Name = "lbT0"
        Me.lbT0.Size = New System.Drawing.Size(130, 21)
        Me.lbT0.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT0.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT0.TabIndex = 75
        Me.lbT0.Text = "..."
        Me.lbT0.UseMnemonic = False
        Me.lbT0.Values.ExtraText = ""
        Me.lbT0.Values.Image = Nothing
        Me.lbT0.Values.Text = "..."
        '
        'AnalM0
        '
        Me.AnalM0.Location = New System.Drawing.Point(27, 12)
        Me.AnalM0.Name = "AnalM0"
        Me.AnalM0.Size = New System.Drawing.Size(54, 20)
        Me.AnalM0.TabIndex = 70
        Me.AnalM0.Text = "Mcode"
        Me.AnalM0.UseMnemonic = False
        Me.AnalM0.Values.ExtraText = ""
        Me.AnalM0.Values.Image = Nothing
        Me.AnalM0.Values.Text = "Mcode"
        '
        'AnalM0TextBox
        '
        Me.AnalM0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM0", True))
        Me.AnalM0TextBox.Location = New System.Drawing.Point(187, 12)
        Me.AnalM0TextBox.MaxLength = 15
        Me.AnalM0TextBox.Name = "AnalM0TextBox"
        Me.AnalM0TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM0TextBox.TabIndex = 62
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btnCRItems)
        Me.KryptonPanel1.Controls.Add(Me.btnAddItems)
        Me.KryptonPanel1.Controls.Add(Me.btnCancel)
        Me.KryptonPanel1.Controls.Add(Me.btnOK)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 599)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(0, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(898, 43)
        Me.KryptonPanel1.TabIndex = 2
        '
        'btnCRItems
        '
        Me.btnCRItems.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnCRItems.Location = New System.Drawing.Point(273, 0)
        Me.btnCRItems.Name = "btnCRItems"
        Me.btnCRItems.Size = New System.Drawing.Size(169, 43)
        Me.btnCRItems.TabIndex = 3
        Me.btnCRItems.Text = "Từ phiếu thu"
        Me.btnCRItems.Values.ExtraText = ""
        Me.btnCRItems.Values.Image = Nothing
        Me.btnCRItems.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnCRItems.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnCRItems.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnCRItems.Values.Text = "Từ phiếu thu"
        '
        'btnAddItems
        '
        Me.btnAddItems.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAddItems.Location = New System.Drawing.Point(0, 0)
        Me.btnAddItems.Name = "btnAddItems"
        Me.btnAddItems.Size = New System.Drawing.Size(273, 43)
        Me.btnAddItems.TabIndex = 2
        Me.btnAddItems.Text = "Add"
        Me.btnAddItems.Values.ExtraText = ""
        Me.btnAddItems.Values.Image = Nothing
        Me.btnAddItems.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnAddItems.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnAddItems.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnAddItems.Values.Text = "Add"
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(598, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(150, 43)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Values.ExtraText = ""
        Me.btnCancel.Values.Image = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnCancel.Values.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.Location = New System.Drawing.Point(748, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(150, 43)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'ErrorProvider2
        '
        Me.ErrorProvider2.ContainerControl = Me
        Me.ErrorProvider2.DataSource = Me.MBindingSource
        Me.ErrorProvider2.RightToLeft = True
        '
        'MEGRUI
        '
        Me.Name = "MEGRUI"
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.MovHeadPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MovHeadPanel.ResumeLayout(False)
        CType(Me.Navi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Navi.ResumeLayout(False)
        CType(Me.tabHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHeader.ResumeLayout(False)
        Me.tabHeader.PerformLayout()
        CType(Me.MBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAnalysis.ResumeLayout(False)
        Me.tabAnalysis.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.ErrorProvider2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MovHeadPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MvmntTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MvmntDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RecptRefTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MvmntRefTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CalendarLink1 As velvatix.UI.CalendarLink
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents LocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink2 As QueryLink
    Friend WithEvents BindingSourceRefresh1 As Csla.Windows.BindingSourceRefresh
    Friend WithEvents btnAddItems As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ErrorProvider2 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Navi As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents tabHeader As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents tabAnalysis As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents QueryLinkM2 As QueryLink
    Friend WithEvents lbT2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM4 As QueryLink
    Friend WithEvents lbT4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM3 As QueryLink
    Friend WithEvents lbT3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM1 As QueryLink
    Friend WithEvents lbT1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM0 As QueryLink
    Friend WithEvents lbT0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM0 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM9 As QueryLink
    Friend WithEvents lbT9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM8 As QueryLink
    Friend WithEvents lbT8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM5 As QueryLink
    Friend WithEvents lbT5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM7 As QueryLink
    Friend WithEvents lbT7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLinkM6 As QueryLink
    Friend WithEvents lbT6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AnalM6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnCRItems As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents RecptRefLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
End Namespace
