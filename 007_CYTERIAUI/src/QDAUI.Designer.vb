<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QDAUI
    Inherits UIGenPart

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SchemaIdLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim LookUpLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AliveLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QDABindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SchemaIdKryptonTextBox = New System.Windows.Forms.TextBox
        Me.LookUpKryptonTextBox = New System.Windows.Forms.TextBox
        Me.DescriptnKryptonTextBox = New System.Windows.Forms.TextBox
        Me.SchemaStatusKryptonCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.nav = New ComponentFactory.Krypton.Navigator.KryptonNavigator
        Me.btnSelectTable = New ComponentFactory.Krypton.Navigator.ButtonSpecNavigator
        Me.btnSelectView = New ComponentFactory.Krypton.Navigator.ButtonSpecNavigator
        Me.navSelections = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.FieldTextKryptonRichTextBox = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
        Me.navSource = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.FromTextKryptonRichTextBox = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.key = New System.Windows.Forms.Panel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        SchemaIdLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        LookUpLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AliveLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.QDABindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nav, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav.SuspendLayout()
        CType(Me.navSelections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navSelections.SuspendLayout()
        CType(Me.navSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navSource.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.nav)
        Me.WP.Controls.Add(Me.KryptonPanel1)
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'SchemaIdLabel
        '
        SchemaIdLabel.Location = New System.Drawing.Point(32, 15)
        SchemaIdLabel.Name = "SchemaIdLabel"
        SchemaIdLabel.Size = New System.Drawing.Size(84, 20)
        SchemaIdLabel.TabIndex = 0
        SchemaIdLabel.Text = "Schema Id:"
        SchemaIdLabel.Values.ExtraText = ""
        SchemaIdLabel.Values.Image = Nothing
        SchemaIdLabel.Values.Text = "Schema Id:"
        '
        'LookUpLabel
        '
        LookUpLabel.Location = New System.Drawing.Point(32, 54)
        LookUpLabel.Name = "LookUpLabel"
        LookUpLabel.Size = New System.Drawing.Size(69, 20)
        LookUpLabel.TabIndex = 2
        LookUpLabel.Text = "Look Up:"
        LookUpLabel.Values.ExtraText = ""
        LookUpLabel.Values.Image = Nothing
        LookUpLabel.Values.Text = "Look Up:"
        '
        'AliveLabel
        '
        AliveLabel.Location = New System.Drawing.Point(712, 57)
        AliveLabel.Name = "AliveLabel"
        AliveLabel.Size = New System.Drawing.Size(43, 20)
        AliveLabel.TabIndex = 5
        AliveLabel.Text = "Alive"
        AliveLabel.Values.ExtraText = ""
        AliveLabel.Values.Image = Nothing
        AliveLabel.Values.Text = "Alive"
        '
        'QDABindingSource
        '
        Me.QDABindingSource.DataSource = GetType(velvatix.BO.SQLBuilder.QDA)
        '
        'SchemaIdKryptonTextBox
        '
        Me.SchemaIdKryptonTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SchemaIdKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDABindingSource, "SchemaId", True))
        Me.SchemaIdKryptonTextBox.Location = New System.Drawing.Point(29, 7)
        Me.SchemaIdKryptonTextBox.MaxLength = 15
        Me.SchemaIdKryptonTextBox.Name = "SchemaIdKryptonTextBox"
        Me.SchemaIdKryptonTextBox.Size = New System.Drawing.Size(100, 23)
        Me.SchemaIdKryptonTextBox.TabIndex = 0
        '
        'LookUpKryptonTextBox
        '
        Me.LookUpKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDABindingSource, "LookUp", True))
        Me.LookUpKryptonTextBox.Location = New System.Drawing.Point(210, 54)
        Me.LookUpKryptonTextBox.Name = "LookUpKryptonTextBox"
        Me.LookUpKryptonTextBox.Size = New System.Drawing.Size(212, 23)
        Me.LookUpKryptonTextBox.TabIndex = 2
        '
        'DescriptnKryptonTextBox
        '
        Me.DescriptnKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDABindingSource, "Descriptn", True))
        Me.DescriptnKryptonTextBox.Location = New System.Drawing.Point(329, 15)
        Me.DescriptnKryptonTextBox.Name = "DescriptnKryptonTextBox"
        Me.DescriptnKryptonTextBox.Size = New System.Drawing.Size(517, 23)
        Me.DescriptnKryptonTextBox.TabIndex = 1
        '
        'SchemaStatusKryptonCheckBox
        '
        Me.SchemaStatusKryptonCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.QDABindingSource, "SchemaStatus", True))
        Me.SchemaStatusKryptonCheckBox.Location = New System.Drawing.Point(814, 57)
        Me.SchemaStatusKryptonCheckBox.Name = "SchemaStatusKryptonCheckBox"
        Me.SchemaStatusKryptonCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.SchemaStatusKryptonCheckBox.TabIndex = 4
        Me.SchemaStatusKryptonCheckBox.Text = "_"
        Me.SchemaStatusKryptonCheckBox.Values.ExtraText = ""
        Me.SchemaStatusKryptonCheckBox.Values.Image = Nothing
        Me.SchemaStatusKryptonCheckBox.Values.Text = "_"
        '
        'nav
        '
        Me.nav.Bar.BarOrientation = ComponentFactory.Krypton.Toolkit.VisualOrientation.Bottom
        Me.nav.Button.ButtonDisplayLogic = ComponentFactory.Krypton.Navigator.ButtonDisplayLogic.None
        Me.nav.Button.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Navigator.ButtonSpecNavigator() {Me.btnSelectTable, Me.btnSelectView})
        Me.nav.Button.CloseButton.ExtraText = ""
        Me.nav.Button.CloseButton.Image = Nothing
        Me.nav.Button.CloseButton.Text = ""
        Me.nav.Button.CloseButton.UniqueName = "7CB22F49D57343927CB22F49D5734392"
        Me.nav.Button.CloseButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Hide
        Me.nav.Button.ContextButton.ExtraText = ""
        Me.nav.Button.ContextButton.Image = Nothing
        Me.nav.Button.ContextButton.Text = ""
        Me.nav.Button.ContextButton.UniqueName = "57C9D766EC28483957C9D766EC284839"
        Me.nav.Button.NextButton.ExtraText = ""
        Me.nav.Button.NextButton.Image = Nothing
        Me.nav.Button.NextButton.Text = ""
        Me.nav.Button.NextButton.UniqueName = "B1A26B1C85CE4079B1A26B1C85CE4079"
        Me.nav.Button.PreviousButton.ExtraText = ""
        Me.nav.Button.PreviousButton.Image = Nothing
        Me.nav.Button.PreviousButton.Text = ""
        Me.nav.Button.PreviousButton.UniqueName = "D24E93FADCFB459CD24E93FADCFB459C"
        Me.nav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.nav.Group.GroupBackStyle = CType(59, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.nav.Group.GroupBorderStyle = CType(53, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.nav.Header.HeaderValuesPrimary.Description = ""
        Me.nav.Header.HeaderValuesPrimary.Heading = "(Empty)"
        Me.nav.Header.HeaderValuesPrimary.Image = Nothing
        Me.nav.Header.HeaderValuesSecondary.Description = ""
        Me.nav.Header.HeaderValuesSecondary.Heading = " "
        Me.nav.Header.HeaderValuesSecondary.Image = Nothing
        Me.nav.Location = New System.Drawing.Point(0, 110)
        Me.nav.Name = "nav"
        Me.nav.NavigatorMode = ComponentFactory.Krypton.Navigator.NavigatorMode.BarCheckButtonGroupInside
        Me.nav.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.navSelections, Me.navSource})
        Me.nav.SelectedIndex = 0
        Me.nav.Size = New System.Drawing.Size(898, 506)
        Me.nav.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.nav.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.nav.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.nav.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.nav.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.nav.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.nav.TabIndex = 7
        Me.nav.Text = "KryptonNavigator1"
        '
        'btnSelectTable
        '
        Me.btnSelectTable.ExtraText = "..."
        Me.btnSelectTable.Image = Nothing
        Me.btnSelectTable.Style = CType(6, ComponentFactory.Krypton.Toolkit.PaletteButtonStyle)
        Me.btnSelectTable.Text = "Select Table"
        Me.btnSelectTable.UniqueName = "096780BC0B4343B1096780BC0B4343B1"
        '
        'btnSelectView
        '
        Me.btnSelectView.ExtraText = "..."
        Me.btnSelectView.Image = Nothing
        Me.btnSelectView.Style = CType(6, ComponentFactory.Krypton.Toolkit.PaletteButtonStyle)
        Me.btnSelectView.Text = "Select View"
        Me.btnSelectView.UniqueName = "AEBDDF561D334A06AEBDDF561D334A06"
        '
        'navSelections
        '
        Me.navSelections.Controls.Add(Me.FieldTextKryptonRichTextBox)
        Me.navSelections.MinimumSize = New System.Drawing.Size(50, 50)
        Me.navSelections.Name = "navSelections"
        Me.navSelections.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.Size = New System.Drawing.Size(896, 474)
        Me.navSelections.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSelections.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSelections.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSelections.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSelections.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSelections.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSelections.Text = "Selections"
        Me.navSelections.ToolTipTitle = "Page ToolTip"
        Me.navSelections.UniqueName = "08F164FF9D5E423108F164FF9D5E4231"
        '
        'FieldTextKryptonRichTextBox
        '
        Me.FieldTextKryptonRichTextBox.AcceptsTab = True
        Me.FieldTextKryptonRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldTextKryptonRichTextBox.AutoWordSelection = True
        Me.FieldTextKryptonRichTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDABindingSource, "FieldText", True))
        Me.FieldTextKryptonRichTextBox.Location = New System.Drawing.Point(14, 12)
        Me.FieldTextKryptonRichTextBox.Name = "FieldTextKryptonRichTextBox"
        Me.FieldTextKryptonRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Both
        Me.FieldTextKryptonRichTextBox.ShowSelectionMargin = True
        Me.FieldTextKryptonRichTextBox.Size = New System.Drawing.Size(869, 448)
        Me.FieldTextKryptonRichTextBox.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.FieldTextKryptonRichTextBox.StateCommon.Border.Rounding = 6
        Me.FieldTextKryptonRichTextBox.StateCommon.Border.Width = 2
        Me.FieldTextKryptonRichTextBox.TabIndex = 0
        '
        'navSource
        '
        Me.navSource.Controls.Add(Me.FromTextKryptonRichTextBox)
        Me.navSource.MinimumSize = New System.Drawing.Size(50, 50)
        Me.navSource.Name = "navSource"
        Me.navSource.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.Size = New System.Drawing.Size(956, 413)
        Me.navSource.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navSource.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navSource.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navSource.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navSource.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navSource.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navSource.Text = "Source"
        Me.navSource.ToolTipTitle = "Page ToolTip"
        Me.navSource.UniqueName = "E1527736FBDF436BE1527736FBDF436B"
        '
        'FromTextKryptonRichTextBox
        '
        Me.FromTextKryptonRichTextBox.AcceptsTab = True
        Me.FromTextKryptonRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FromTextKryptonRichTextBox.AutoWordSelection = True
        Me.FromTextKryptonRichTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDABindingSource, "FromText", True))
        Me.FromTextKryptonRichTextBox.DetectUrls = False
        Me.FromTextKryptonRichTextBox.Location = New System.Drawing.Point(14, 12)
        Me.FromTextKryptonRichTextBox.Name = "FromTextKryptonRichTextBox"
        Me.FromTextKryptonRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Both
        Me.FromTextKryptonRichTextBox.ShowSelectionMargin = True
        Me.FromTextKryptonRichTextBox.Size = New System.Drawing.Size(930, 389)
        Me.FromTextKryptonRichTextBox.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.FromTextKryptonRichTextBox.StateCommon.Border.Rounding = 6
        Me.FromTextKryptonRichTextBox.StateCommon.Border.Width = 2
        Me.FromTextKryptonRichTextBox.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.key)
        Me.KryptonPanel1.Controls.Add(AliveLabel)
        Me.KryptonPanel1.Controls.Add(Me.SchemaStatusKryptonCheckBox)
        Me.KryptonPanel1.Controls.Add(Me.DescriptnKryptonTextBox)
        Me.KryptonPanel1.Controls.Add(LookUpLabel)
        Me.KryptonPanel1.Controls.Add(Me.LookUpKryptonTextBox)
        Me.KryptonPanel1.Controls.Add(SchemaIdLabel)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(898, 110)
        Me.KryptonPanel1.TabIndex = 0
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.SchemaIdKryptonTextBox)
        Me.key.Location = New System.Drawing.Point(181, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(139, 40)
        Me.key.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.QDABindingSource
        '
        'QDAUI
        '
        Me.Name = "QDAUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.QDABindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav.ResumeLayout(False)
        CType(Me.navSelections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navSelections.ResumeLayout(False)
        CType(Me.navSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navSource.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents QDABindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SchemaStatusKryptonCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents DescriptnKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookUpKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchemaIdKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents nav As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents navSelections As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents navSource As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents FieldTextKryptonRichTextBox As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
    Friend WithEvents FromTextKryptonRichTextBox As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents btnSelectTable As ComponentFactory.Krypton.Navigator.ButtonSpecNavigator
    Friend WithEvents btnSelectView As ComponentFactory.Krypton.Navigator.ButtonSpecNavigator

End Class
