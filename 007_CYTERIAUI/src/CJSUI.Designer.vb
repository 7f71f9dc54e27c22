<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CJSUI
    Inherits velvatix.UI.UIPart

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CJSUI))
        Me.JrnalTypeTextBox = New System.Windows.Forms.TextBox
        Me.CJHBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AnalT0TextBox = New System.Windows.Forms.TextBox
        Me.AnalT1TextBox = New System.Windows.Forms.TextBox
        Me.AnalT2TextBox = New System.Windows.Forms.TextBox
        Me.AnalT3TextBox = New System.Windows.Forms.TextBox
        Me.AnalT4TextBox = New System.Windows.Forms.TextBox
        Me.AnalT5TextBox = New System.Windows.Forms.TextBox
        Me.AnalT6TextBox = New System.Windows.Forms.TextBox
        Me.AnalT7TextBox = New System.Windows.Forms.TextBox
        Me.AnalT8TextBox = New System.Windows.Forms.TextBox
        Me.AnalT9TextBox = New System.Windows.Forms.TextBox
        Me.T0 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.T1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.T2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.T9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnStartJournal = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.PRESET_ANAL_CODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JOURNAL_TYPE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.QueryLink2 = New QueryLink
        Me.QueryLink3 = New QueryLink
        Me.QueryLink4 = New QueryLink
        Me.QueryLink12 = New QueryLink
        Me.QueryLink5 = New QueryLink
        Me.QueryLink11 = New QueryLink
        Me.QueryLink6 = New QueryLink
        Me.QueryLink10 = New QueryLink
        Me.QueryLink7 = New QueryLink
        Me.QueryLink9 = New QueryLink
        Me.QueryLink8 = New QueryLink
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.STInfoListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CmsGridEx1 = New cmsGridEx(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.btnRefresh = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Dim T3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Dim T4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Dim T5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Dim T6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Dim T7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Dim T8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.CJHBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STInfoListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part
        '
        Me.Part.Panel.Controls.Add(Me.GridEX1)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel2)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel1)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        Me.btnFirst.Visible = False
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.Visible = False
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Visible = False
        Me.btnLast.Visible = False
        Me.btnQuery.Image = CType(resources.GetObject("btnQuery.Image"), System.Drawing.Image)
        Me.btnQuery.Visible = False
        '
        'T3
        '
        T3.Location = New System.Drawing.Point(49, 251)
        T3.Name = "T3"
        T3.Size = New System.Drawing.Size(28, 20)
        T3.TabIndex = 47
        T3.Text = "T3"
        T3.UseMnemonic = False
        T3.Values.ExtraText = ""
        T3.Values.Image = Nothing
        T3.Values.Text = "T3"
        '
        'T4
        '
        T4.Location = New System.Drawing.Point(49, 277)
        T4.Name = "T4"
        T4.Size = New System.Drawing.Size(28, 20)
        T4.TabIndex = 47
        T4.Text = "T4"
        T4.UseMnemonic = False
        T4.Values.ExtraText = ""
        T4.Values.Image = Nothing
        T4.Values.Text = "T4"
        '
        'T5
        '
        T5.Location = New System.Drawing.Point(49, 303)
        T5.Name = "T5"
        T5.Size = New System.Drawing.Size(28, 20)
        T5.TabIndex = 47
        T5.Text = "T5"
        T5.UseMnemonic = False
        T5.Values.ExtraText = ""
        T5.Values.Image = Nothing
        T5.Values.Text = "T5"
        '
        'T6
        '
        T6.Location = New System.Drawing.Point(49, 329)
        T6.Name = "T6"
        T6.Size = New System.Drawing.Size(28, 20)
        T6.TabIndex = 47
        T6.Text = "T6"
        T6.UseMnemonic = False
        T6.Values.ExtraText = ""
        T6.Values.Image = Nothing
        T6.Values.Text = "T6"
        '
        'T7
        '
        T7.Location = New System.Drawing.Point(49, 355)
        T7.Name = "T7"
        T7.Size = New System.Drawing.Size(28, 20)
        T7.TabIndex = 47
        T7.Text = "T7"
        T7.UseMnemonic = False
        T7.Values.ExtraText = ""
        T7.Values.Image = Nothing
        T7.Values.Text = "T7"
        '
        'T8
        '
        T8.Location = New System.Drawing.Point(49, 381)
        T8.Name = "T8"
        T8.Size = New System.Drawing.Size(28, 20)
        T8.TabIndex = 47
        T8.Text = "T8"
        T8.UseMnemonic = False
        T8.Values.ExtraText = ""
        T8.Values.Image = Nothing
        T8.Values.Text = "T8"
        '
        'JrnalTypeTextBox
        '
        Me.JrnalTypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.JrnalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "JrnalType", True))
        Me.JrnalTypeTextBox.Location = New System.Drawing.Point(208, 71)
        Me.JrnalTypeTextBox.MaxLength = 5
        Me.JrnalTypeTextBox.Name = "JrnalTypeTextBox"
        Me.JrnalTypeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.JrnalTypeTextBox.TabIndex = 0
        '
        'CJHBindingSource
        '
        Me.CJHBindingSource.DataSource = GetType(CYTERIA.BO.CJH)
        '
        'AnalT0TextBox
        '
        Me.AnalT0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT0", True))
        Me.AnalT0TextBox.Location = New System.Drawing.Point(208, 169)
        Me.AnalT0TextBox.Name = "AnalT0TextBox"
        Me.AnalT0TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT0TextBox.TabIndex = 4
        '
        'AnalT1TextBox
        '
        Me.AnalT1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT1", True))
        Me.AnalT1TextBox.Location = New System.Drawing.Point(208, 195)
        Me.AnalT1TextBox.Name = "AnalT1TextBox"
        Me.AnalT1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT1TextBox.TabIndex = 5
        '
        'AnalT2TextBox
        '
        Me.AnalT2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT2", True))
        Me.AnalT2TextBox.Location = New System.Drawing.Point(208, 221)
        Me.AnalT2TextBox.Name = "AnalT2TextBox"
        Me.AnalT2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT2TextBox.TabIndex = 6
        '
        'AnalT3TextBox
        '
        Me.AnalT3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT3", True))
        Me.AnalT3TextBox.Location = New System.Drawing.Point(208, 247)
        Me.AnalT3TextBox.Name = "AnalT3TextBox"
        Me.AnalT3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT3TextBox.TabIndex = 7
        '
        'AnalT4TextBox
        '
        Me.AnalT4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT4", True))
        Me.AnalT4TextBox.Location = New System.Drawing.Point(208, 273)
        Me.AnalT4TextBox.Name = "AnalT4TextBox"
        Me.AnalT4TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT4TextBox.TabIndex = 8
        '
        'AnalT5TextBox
        '
        Me.AnalT5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT5", True))
        Me.AnalT5TextBox.Location = New System.Drawing.Point(208, 299)
        Me.AnalT5TextBox.Name = "AnalT5TextBox"
        Me.AnalT5TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT5TextBox.TabIndex = 9
        '
        'AnalT6TextBox
        '
        Me.AnalT6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT6", True))
        Me.AnalT6TextBox.Location = New System.Drawing.Point(208, 325)
        Me.AnalT6TextBox.Name = "AnalT6TextBox"
        Me.AnalT6TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT6TextBox.TabIndex = 10
        '
        'AnalT7TextBox
        '
        Me.AnalT7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT7", True))
        Me.AnalT7TextBox.Location = New System.Drawing.Point(208, 351)
        Me.AnalT7TextBox.Name = "AnalT7TextBox"
        Me.AnalT7TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT7TextBox.TabIndex = 11
        '
        'AnalT8TextBox
        '
        Me.AnalT8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT8", True))
        Me.AnalT8TextBox.Location = New System.Drawing.Point(208, 377)
        Me.AnalT8TextBox.Name = "AnalT8TextBox"
        Me.AnalT8TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT8TextBox.TabIndex = 12
        '
        'AnalT9TextBox
        '
        Me.AnalT9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "AnalT9", True))
        Me.AnalT9TextBox.Location = New System.Drawing.Point(208, 403)
        Me.AnalT9TextBox.Name = "AnalT9TextBox"
        Me.AnalT9TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT9TextBox.TabIndex = 13
        '
        'T0
        '
        Me.T0.Location = New System.Drawing.Point(49, 173)
        Me.T0.Name = "T0"
        Me.T0.Size = New System.Drawing.Size(28, 20)
        Me.T0.TabIndex = 47
        Me.T0.Text = "T0"
        Me.T0.UseMnemonic = False
        Me.T0.Values.ExtraText = ""
        Me.T0.Values.Image = Nothing
        Me.T0.Values.Text = "T0"
        '
        'T1
        '
        Me.T1.Location = New System.Drawing.Point(49, 199)
        Me.T1.Name = "T1"
        Me.T1.Size = New System.Drawing.Size(28, 20)
        Me.T1.TabIndex = 47
        Me.T1.Text = "T1"
        Me.T1.UseMnemonic = False
        Me.T1.Values.ExtraText = ""
        Me.T1.Values.Image = Nothing
        Me.T1.Values.Text = "T1"
        '
        'T2
        '
        Me.T2.Location = New System.Drawing.Point(49, 225)
        Me.T2.Name = "T2"
        Me.T2.Size = New System.Drawing.Size(28, 20)
        Me.T2.TabIndex = 47
        Me.T2.Text = "T2"
        Me.T2.UseMnemonic = False
        Me.T2.Values.ExtraText = ""
        Me.T2.Values.Image = Nothing
        Me.T2.Values.Text = "T2"
        '
        'T9
        '
        Me.T9.Location = New System.Drawing.Point(49, 407)
        Me.T9.Name = "T9"
        Me.T9.Size = New System.Drawing.Size(28, 20)
        Me.T9.TabIndex = 47
        Me.T9.Text = "T9"
        Me.T9.UseMnemonic = False
        Me.T9.Values.ExtraText = ""
        Me.T9.Values.Image = Nothing
        Me.T9.Values.Text = "T9"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.CJHBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'btnStartJournal
        '
        Me.btnStartJournal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnStartJournal.Location = New System.Drawing.Point(203, 0)
        Me.btnStartJournal.Name = "btnStartJournal"
        Me.btnStartJournal.Size = New System.Drawing.Size(307, 36)
        Me.btnStartJournal.TabIndex = 2
        Me.btnStartJournal.Text = "Start a new journal"
        Me.btnStartJournal.Values.ExtraText = ""
        Me.btnStartJournal.Values.Image = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnStartJournal.Values.Text = "Start a new journal"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(24, 162)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(344, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.SeparatorDotLight
        Me.KryptonBorderEdge1.TabIndex = 49
        Me.KryptonBorderEdge1.TabStop = False
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'PRESET_ANAL_CODE
        '
        Me.PRESET_ANAL_CODE.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.PRESET_ANAL_CODE.Location = New System.Drawing.Point(17, 132)
        Me.PRESET_ANAL_CODE.Name = "PRESET_ANAL_CODE"
        Me.PRESET_ANAL_CODE.Size = New System.Drawing.Size(234, 30)
        Me.PRESET_ANAL_CODE.TabIndex = 48
        Me.PRESET_ANAL_CODE.TabStop = False
        Me.PRESET_ANAL_CODE.Text = "Preset Analysis Code"
        Me.PRESET_ANAL_CODE.Values.ExtraText = ""
        Me.PRESET_ANAL_CODE.Values.Image = Nothing
        Me.PRESET_ANAL_CODE.Values.Text = "Preset Analysis Code"
        '
        'JOURNAL_TYPE
        '
        Me.JOURNAL_TYPE.Location = New System.Drawing.Point(45, 71)
        Me.JOURNAL_TYPE.Name = "JOURNAL_TYPE"
        Me.JOURNAL_TYPE.Size = New System.Drawing.Size(94, 20)
        Me.JOURNAL_TYPE.TabIndex = 50
        Me.JOURNAL_TYPE.Text = "Journal Type"
        Me.JOURNAL_TYPE.Values.ExtraText = ""
        Me.JOURNAL_TYPE.Values.Image = Nothing
        Me.JOURNAL_TYPE.Values.Text = "Journal Type"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.JOURNAL_TYPE)
        Me.KryptonPanel1.Controls.Add(Me.JrnalTypeTextBox)
        Me.KryptonPanel1.Controls.Add(Me.KryptonBorderEdge1)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink2)
        Me.KryptonPanel1.Controls.Add(Me.PRESET_ANAL_CODE)
        Me.KryptonPanel1.Controls.Add(Me.AnalT0TextBox)
        Me.KryptonPanel1.Controls.Add(Me.AnalT1TextBox)
        Me.KryptonPanel1.Controls.Add(Me.T9)
        Me.KryptonPanel1.Controls.Add(Me.AnalT2TextBox)
        Me.KryptonPanel1.Controls.Add(T7)
        Me.KryptonPanel1.Controls.Add(Me.AnalT3TextBox)
        Me.KryptonPanel1.Controls.Add(T3)
        Me.KryptonPanel1.Controls.Add(Me.AnalT4TextBox)
        Me.KryptonPanel1.Controls.Add(T8)
        Me.KryptonPanel1.Controls.Add(Me.AnalT5TextBox)
        Me.KryptonPanel1.Controls.Add(T6)
        Me.KryptonPanel1.Controls.Add(Me.AnalT6TextBox)
        Me.KryptonPanel1.Controls.Add(Me.T2)
        Me.KryptonPanel1.Controls.Add(Me.AnalT7TextBox)
        Me.KryptonPanel1.Controls.Add(T5)
        Me.KryptonPanel1.Controls.Add(Me.AnalT8TextBox)
        Me.KryptonPanel1.Controls.Add(Me.T1)
        Me.KryptonPanel1.Controls.Add(Me.AnalT9TextBox)
        Me.KryptonPanel1.Controls.Add(T4)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink3)
        Me.KryptonPanel1.Controls.Add(Me.T0)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink4)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink12)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink5)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink11)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink6)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink10)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink7)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink9)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink8)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelSeparator
        Me.KryptonPanel1.Size = New System.Drawing.Size(388, 667)
        Me.KryptonPanel1.TabIndex = 0
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "JS"
        Me.QueryLink2.LinkTextBox = Me.JrnalTypeTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(315, 72)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink2.TabIndex = 33
        Me.QueryLink2.TabStop = False
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Me.T0
        Me.QueryLink3.LinkSourceCode = "T0"
        Me.QueryLink3.LinkTextBox = Me.AnalT0TextBox
        Me.QueryLink3.Location = New System.Drawing.Point(314, 169)
        Me.QueryLink3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink3.TabIndex = 46
        Me.QueryLink3.TabStop = False
        '
        'QueryLink4
        '
        Me.QueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink4.DescriptionLabel = Nothing
        Me.QueryLink4.LinkLabel = Me.T1
        Me.QueryLink4.LinkSourceCode = "T1"
        Me.QueryLink4.LinkTextBox = Me.AnalT1TextBox
        Me.QueryLink4.Location = New System.Drawing.Point(313, 195)
        Me.QueryLink4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink4.Name = "QueryLink4"
        Me.QueryLink4.Prompt = ""
        Me.QueryLink4.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink4.TabIndex = 46
        Me.QueryLink4.TabStop = False
        '
        'QueryLink12
        '
        Me.QueryLink12.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink12.DescriptionLabel = Nothing
        Me.QueryLink12.LinkLabel = Me.T9
        Me.QueryLink12.LinkSourceCode = "T9"
        Me.QueryLink12.LinkTextBox = Me.AnalT9TextBox
        Me.QueryLink12.Location = New System.Drawing.Point(313, 403)
        Me.QueryLink12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink12.Name = "QueryLink12"
        Me.QueryLink12.Prompt = ""
        Me.QueryLink12.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink12.TabIndex = 46
        Me.QueryLink12.TabStop = False
        '
        'QueryLink5
        '
        Me.QueryLink5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink5.DescriptionLabel = Nothing
        Me.QueryLink5.LinkLabel = Me.T2
        Me.QueryLink5.LinkSourceCode = "T2"
        Me.QueryLink5.LinkTextBox = Me.AnalT2TextBox
        Me.QueryLink5.Location = New System.Drawing.Point(313, 221)
        Me.QueryLink5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink5.Name = "QueryLink5"
        Me.QueryLink5.Prompt = ""
        Me.QueryLink5.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink5.TabIndex = 46
        Me.QueryLink5.TabStop = False
        '
        'QueryLink11
        '
        Me.QueryLink11.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink11.DescriptionLabel = Nothing
        Me.QueryLink11.LinkLabel = T8
        Me.QueryLink11.LinkSourceCode = "T8"
        Me.QueryLink11.LinkTextBox = Me.AnalT8TextBox
        Me.QueryLink11.Location = New System.Drawing.Point(315, 375)
        Me.QueryLink11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink11.Name = "QueryLink11"
        Me.QueryLink11.Prompt = ""
        Me.QueryLink11.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink11.TabIndex = 46
        Me.QueryLink11.TabStop = False
        '
        'QueryLink6
        '
        Me.QueryLink6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink6.DescriptionLabel = Nothing
        Me.QueryLink6.LinkLabel = T3
        Me.QueryLink6.LinkSourceCode = "T3"
        Me.QueryLink6.LinkTextBox = Me.AnalT3TextBox
        Me.QueryLink6.Location = New System.Drawing.Point(313, 245)
        Me.QueryLink6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink6.Name = "QueryLink6"
        Me.QueryLink6.Prompt = ""
        Me.QueryLink6.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink6.TabIndex = 46
        Me.QueryLink6.TabStop = False
        '
        'QueryLink10
        '
        Me.QueryLink10.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink10.DescriptionLabel = Nothing
        Me.QueryLink10.LinkLabel = T7
        Me.QueryLink10.LinkSourceCode = "T7"
        Me.QueryLink10.LinkTextBox = Me.AnalT7TextBox
        Me.QueryLink10.Location = New System.Drawing.Point(313, 351)
        Me.QueryLink10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink10.Name = "QueryLink10"
        Me.QueryLink10.Prompt = ""
        Me.QueryLink10.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink10.TabIndex = 46
        Me.QueryLink10.TabStop = False
        '
        'QueryLink7
        '
        Me.QueryLink7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink7.DescriptionLabel = Nothing
        Me.QueryLink7.LinkLabel = T4
        Me.QueryLink7.LinkSourceCode = "T4"
        Me.QueryLink7.LinkTextBox = Me.AnalT4TextBox
        Me.QueryLink7.Location = New System.Drawing.Point(313, 271)
        Me.QueryLink7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink7.Name = "QueryLink7"
        Me.QueryLink7.Prompt = ""
        Me.QueryLink7.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink7.TabIndex = 46
        Me.QueryLink7.TabStop = False
        '
        'QueryLink9
        '
        Me.QueryLink9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink9.DescriptionLabel = Nothing
        Me.QueryLink9.LinkLabel = T6
        Me.QueryLink9.LinkSourceCode = "T6"
        Me.QueryLink9.LinkTextBox = Me.AnalT6TextBox
        Me.QueryLink9.Location = New System.Drawing.Point(313, 323)
        Me.QueryLink9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink9.Name = "QueryLink9"
        Me.QueryLink9.Prompt = ""
        Me.QueryLink9.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink9.TabIndex = 46
        Me.QueryLink9.TabStop = False
        '
        'QueryLink8
        '
        Me.QueryLink8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink8.DescriptionLabel = Nothing
        Me.QueryLink8.LinkLabel = T5
        Me.QueryLink8.LinkSourceCode = "T5"
        Me.QueryLink8.LinkTextBox = Me.AnalT5TextBox
        Me.QueryLink8.Location = New System.Drawing.Point(313, 297)
        Me.QueryLink8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink8.Name = "QueryLink8"
        Me.QueryLink8.Prompt = ""
        Me.QueryLink8.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink8.TabIndex = 46
        Me.QueryLink8.TabStop = False
        '
        'GridEX1
        '
        Me.GridEX1.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX1.DataSource = Me.STInfoListBindingSource
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.Location = New System.Drawing.Point(388, 0)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(510, 631)
        Me.GridEX1.TabIndex = 1
        '
        'STInfoListBindingSource
        '
        Me.STInfoListBindingSource.DataSource = GetType(CYTERIA.BO.STInfo)
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.btnStartJournal)
        Me.KryptonPanel2.Controls.Add(Me.btnRefresh)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel2.Location = New System.Drawing.Point(388, 631)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.Size = New System.Drawing.Size(510, 36)
        Me.KryptonPanel2.TabIndex = 51
        '
        'btnRefresh
        '
        Me.btnRefresh.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnRefresh.Location = New System.Drawing.Point(0, 0)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(203, 36)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.TabStop = False
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.Values.ExtraText = ""
        Me.btnRefresh.Values.Image = Nothing
        Me.btnRefresh.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnRefresh.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnRefresh.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnRefresh.Values.Text = "Refresh"
        '
        'CJSUI
        '
        Me.Name = "CJSUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.CJHBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STInfoListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CJHBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents JrnalTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink2 As QueryLink
    Friend WithEvents QueryLink3 As QueryLink
    Friend WithEvents AnalT9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents T9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents T2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents T1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents T0 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents QueryLink12 As QueryLink
    Friend WithEvents QueryLink11 As QueryLink
    Friend WithEvents QueryLink10 As QueryLink
    Friend WithEvents QueryLink9 As QueryLink
    Friend WithEvents QueryLink8 As QueryLink
    Friend WithEvents QueryLink7 As QueryLink
    Friend WithEvents QueryLink6 As QueryLink
    Friend WithEvents QueryLink5 As QueryLink
    Friend WithEvents QueryLink4 As QueryLink
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnStartJournal As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents PRESET_ANAL_CODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents JOURNAL_TYPE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CmsGridEx1 As cmsGridEx
    Friend WithEvents STInfoListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnRefresh As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
