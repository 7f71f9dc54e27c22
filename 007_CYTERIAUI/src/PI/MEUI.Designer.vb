Namespace PI
Partial Class MEUI
    Inherits velvatix.UI.UIPart

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MEUI))
        Me.MlinesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MvmntTypeTextBox = New System.Windows.Forms.TextBox
        Me.PeriodTextBox = New System.Windows.Forms.TextBox
        Me.MvmntRefTextBox = New System.Windows.Forms.TextBox
        Me.MvmntDateTextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeTextBox = New System.Windows.Forms.TextBox
        Me.LocationTextBox = New System.Windows.Forms.TextBox
        Me.QuantityTextBox = New System.Windows.Forms.TextBox
        Me.RecptRefTextBox = New System.Windows.Forms.TextBox
        Me.AuditDateTextBox = New System.Windows.Forms.TextBox
        Me.AssetCodeTextBox = New System.Windows.Forms.TextBox
        Me.AssetSubTextBox = New System.Windows.Forms.TextBox
        Me.Cost1TextBox = New System.Windows.Forms.TextBox
        Me.Cost2TextBox = New System.Windows.Forms.TextBox
        Me.Cost3TextBox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.AccntCodeTextBox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.AnalM0TextBox = New System.Windows.Forms.TextBox
        Me.AnalM1TextBox = New System.Windows.Forms.TextBox
        Me.AnalM2TextBox = New System.Windows.Forms.TextBox
        Me.AnalM3TextBox = New System.Windows.Forms.TextBox
        Me.AnalM4TextBox = New System.Windows.Forms.TextBox
        Me.AnalM5TextBox = New System.Windows.Forms.TextBox
        Me.AnalM6TextBox = New System.Windows.Forms.TextBox
        Me.AnalM7TextBox = New System.Windows.Forms.TextBox
        Me.AnalM8TextBox = New System.Windows.Forms.TextBox
        Me.AnalM9TextBox = New System.Windows.Forms.TextBox
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.WP = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.QueryLinkToM9 = New QueryLink
        Me.lbT9T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM9TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM9 = New QueryLink
        Me.lbT9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM8 = New QueryLink
        Me.lbT8T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM8TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM8 = New QueryLink
        Me.lbT8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM5 = New QueryLink
        Me.lbT5T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM5TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM5 = New QueryLink
        Me.lbT5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM2 = New QueryLink
        Me.lbT2T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM2TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM2 = New QueryLink
        Me.lbT2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM7 = New QueryLink
        Me.lbT7T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM7TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM7 = New QueryLink
        Me.lbT7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM6 = New QueryLink
        Me.lbT6T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM6TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM6 = New QueryLink
        Me.lbT6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM4 = New QueryLink
        Me.lbT4T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM4TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM4 = New QueryLink
        Me.lbT4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM3 = New QueryLink
        Me.lbT3T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM3TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM3 = New QueryLink
        Me.lbT3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM1 = New QueryLink
        Me.lbT1T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM1TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM1 = New QueryLink
        Me.lbT1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkCA = New QueryLink
        Me.AccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkAR = New QueryLink
        Me.AssetCode = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkToM0 = New QueryLink
        Me.lbT0T = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnalM0TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkM0 = New QueryLink
        Me.lbT0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM0 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkIR = New QueryLink
        Me.lbItemCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLinkToLO = New QueryLink
        Me.ToLocationTextBox = New System.Windows.Forms.TextBox
        Me.CALink = New QueryLink
        Me.lbTips = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Value3TextBox = New System.Windows.Forms.TextBox
        Me.Value2TextBox = New System.Windows.Forms.TextBox
        Me.Value1TextBox = New System.Windows.Forms.TextBox
        Me.Cost3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToAnal1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SLineVal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Quantity = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ItemCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MvmntDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetSub = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToLocation = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LocationCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AuditDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RecptRef = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MvmntRef = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CalendarLink2 = New velvatix.UI.CalendarLink
        Me.CalendarLink1 = New velvatix.UI.CalendarLink
        Me.readonly1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.MDLink = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Period = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MvmntType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ActionBar1 = New velvatix.UI.ActionBar
        Me.ConfirmPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.lnkDocumentLink = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.MlinesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.readonly1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.readonly1.SuspendLayout()
        CType(Me.ConfirmPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConfirmPanel.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.WP)
        Me.Part.Panel.Controls.Add(Me.readonly1)
        Me.Part.Panel.Controls.Add(Me.ActionBar1)
        Me.Part.Panel.Controls.Add(Me.ConfirmPanel)
        Me.Part.Size = New System.Drawing.Size(943, 799)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        '
        'btnNext
        '
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        '
        'btnQuery
        '
        Me.btnQuery.Image = CType(resources.GetObject("btnQuery.Image"), System.Drawing.Image)
        '
        'MlinesBindingSource
        '
        Me.MlinesBindingSource.AllowNew = True
        Me.MlinesBindingSource.DataSource = GetType(CYTERIA.BO.PI.MLines)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.MlinesBindingSource, True)
        '
        'MvmntTypeTextBox
        '
        Me.MvmntTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "MvmntType", True))
        Me.MvmntTypeTextBox.Location = New System.Drawing.Point(208, 16)
        Me.MvmntTypeTextBox.MaxLength = 5
        Me.MvmntTypeTextBox.Name = "MvmntTypeTextBox"
        Me.MvmntTypeTextBox.Size = New System.Drawing.Size(116, 22)
        Me.MvmntTypeTextBox.TabIndex = 0
        '
        'PeriodTextBox
        '
        Me.PeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Period", True))
        Me.PeriodTextBox.Location = New System.Drawing.Point(723, 15)
        Me.PeriodTextBox.MaxLength = 10
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New System.Drawing.Size(83, 22)
        Me.PeriodTextBox.TabIndex = 1
        '
        'MvmntRefTextBox
        '
        Me.MvmntRefTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "MvmntRef", True))
        Me.MvmntRefTextBox.Location = New System.Drawing.Point(208, 19)
        Me.MvmntRefTextBox.MaxLength = 10
        Me.MvmntRefTextBox.Name = "MvmntRefTextBox"
        Me.MvmntRefTextBox.Size = New System.Drawing.Size(97, 22)
        Me.MvmntRefTextBox.TabIndex = 0
        '
        'MvmntDateTextBox
        '
        Me.MvmntDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "MvmntDate", True))
        Me.MvmntDateTextBox.Location = New System.Drawing.Point(208, 45)
        Me.MvmntDateTextBox.MaxLength = 20
        Me.MvmntDateTextBox.Name = "MvmntDateTextBox"
        Me.MvmntDateTextBox.Size = New System.Drawing.Size(97, 22)
        Me.MvmntDateTextBox.TabIndex = 1
        '
        'ItemCodeTextBox
        '
        Me.ItemCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ItemCode", True))
        Me.ItemCodeTextBox.Location = New System.Drawing.Point(208, 86)
        Me.ItemCodeTextBox.MaxLength = 20
        Me.ItemCodeTextBox.Name = "ItemCodeTextBox"
        Me.ItemCodeTextBox.Size = New System.Drawing.Size(128, 22)
        Me.ItemCodeTextBox.TabIndex = 2
        '
        'LocationTextBox
        '
        Me.LocationTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Location", True))
        Me.LocationTextBox.Location = New System.Drawing.Point(207, 113)
        Me.LocationTextBox.MaxLength = 5
        Me.LocationTextBox.Name = "LocationTextBox"
        Me.LocationTextBox.Size = New System.Drawing.Size(97, 22)
        Me.LocationTextBox.TabIndex = 3
        '
        'QuantityTextBox
        '
        Me.QuantityTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Quantity", True))
        Me.QuantityTextBox.Location = New System.Drawing.Point(208, 218)
        Me.QuantityTextBox.MaxLength = 18
        Me.QuantityTextBox.Name = "QuantityTextBox"
        Me.QuantityTextBox.Size = New System.Drawing.Size(116, 22)
        Me.QuantityTextBox.TabIndex = 7
        '
        'RecptRefTextBox
        '
        Me.RecptRefTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "RecptRef", True))
        Me.RecptRefTextBox.Location = New System.Drawing.Point(723, 19)
        Me.RecptRefTextBox.MaxLength = 10
        Me.RecptRefTextBox.Name = "RecptRefTextBox"
        Me.RecptRefTextBox.Size = New System.Drawing.Size(94, 22)
        Me.RecptRefTextBox.TabIndex = 5
        '
        'AuditDateTextBox
        '
        Me.AuditDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AuditDate", True))
        Me.AuditDateTextBox.Location = New System.Drawing.Point(723, 45)
        Me.AuditDateTextBox.MaxLength = 10
        Me.AuditDateTextBox.Name = "AuditDateTextBox"
        Me.AuditDateTextBox.Size = New System.Drawing.Size(94, 22)
        Me.AuditDateTextBox.TabIndex = 6
        '
        'AssetCodeTextBox
        '
        Me.AssetCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AssetCode", True))
        Me.AssetCodeTextBox.Location = New System.Drawing.Point(723, 217)
        Me.AssetCodeTextBox.MaxLength = 15
        Me.AssetCodeTextBox.Name = "AssetCodeTextBox"
        Me.AssetCodeTextBox.Size = New System.Drawing.Size(94, 22)
        Me.AssetCodeTextBox.TabIndex = 14
        '
        'AssetSubTextBox
        '
        Me.AssetSubTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AssetSub", True))
        Me.AssetSubTextBox.Location = New System.Drawing.Point(723, 243)
        Me.AssetSubTextBox.MaxLength = 5
        Me.AssetSubTextBox.Name = "AssetSubTextBox"
        Me.AssetSubTextBox.Size = New System.Drawing.Size(94, 22)
        Me.AssetSubTextBox.TabIndex = 15
        '
        'Cost1TextBox
        '
        Me.Cost1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Cost1Str", True))
        Me.Cost1TextBox.Location = New System.Drawing.Point(208, 244)
        Me.Cost1TextBox.Name = "Cost1TextBox"
        Me.Cost1TextBox.Size = New System.Drawing.Size(116, 22)
        Me.Cost1TextBox.TabIndex = 8
        '
        'Cost2TextBox
        '
        Me.Cost2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Cost2Str", True))
        Me.Cost2TextBox.Location = New System.Drawing.Point(208, 270)
        Me.Cost2TextBox.Name = "Cost2TextBox"
        Me.Cost2TextBox.Size = New System.Drawing.Size(116, 22)
        Me.Cost2TextBox.TabIndex = 10
        '
        'Cost3TextBox
        '
        Me.Cost3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Cost3Str", True))
        Me.Cost3TextBox.Location = New System.Drawing.Point(208, 296)
        Me.Cost3TextBox.Name = "Cost3TextBox"
        Me.Cost3TextBox.Size = New System.Drawing.Size(116, 22)
        Me.Cost3TextBox.TabIndex = 12
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(7, 202)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(745, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge1.TabIndex = 29
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'AccntCodeTextBox
        '
        Me.AccntCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AccntCode", True))
        Me.AccntCodeTextBox.Location = New System.Drawing.Point(723, 269)
        Me.AccntCodeTextBox.MaxLength = 10
        Me.AccntCodeTextBox.Name = "AccntCodeTextBox"
        Me.AccntCodeTextBox.Size = New System.Drawing.Size(94, 22)
        Me.AccntCodeTextBox.TabIndex = 16
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(7, 328)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(745, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge3.TabIndex = 29
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge1"
        '
        'AnalM0TextBox
        '
        Me.AnalM0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM0", True))
        Me.AnalM0TextBox.Location = New System.Drawing.Point(207, 358)
        Me.AnalM0TextBox.MaxLength = 15
        Me.AnalM0TextBox.Name = "AnalM0TextBox"
        Me.AnalM0TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM0TextBox.TabIndex = 17
        '
        'AnalM1TextBox
        '
        Me.AnalM1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM1", True))
        Me.AnalM1TextBox.Location = New System.Drawing.Point(207, 384)
        Me.AnalM1TextBox.MaxLength = 15
        Me.AnalM1TextBox.Name = "AnalM1TextBox"
        Me.AnalM1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM1TextBox.TabIndex = 18
        '
        'AnalM2TextBox
        '
        Me.AnalM2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM2", True))
        Me.AnalM2TextBox.Location = New System.Drawing.Point(207, 410)
        Me.AnalM2TextBox.MaxLength = 15
        Me.AnalM2TextBox.Name = "AnalM2TextBox"
        Me.AnalM2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM2TextBox.TabIndex = 19
        '
        'AnalM3TextBox
        '
        Me.AnalM3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM3", True))
        Me.AnalM3TextBox.Location = New System.Drawing.Point(207, 436)
        Me.AnalM3TextBox.MaxLength = 15
        Me.AnalM3TextBox.Name = "AnalM3TextBox"
        Me.AnalM3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM3TextBox.TabIndex = 20
        '
        'AnalM4TextBox
        '
        Me.AnalM4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM4", True))
        Me.AnalM4TextBox.Location = New System.Drawing.Point(207, 462)
        Me.AnalM4TextBox.MaxLength = 15
        Me.AnalM4TextBox.Name = "AnalM4TextBox"
        Me.AnalM4TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM4TextBox.TabIndex = 21
        '
        'AnalM5TextBox
        '
        Me.AnalM5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM5", True))
        Me.AnalM5TextBox.Location = New System.Drawing.Point(206, 488)
        Me.AnalM5TextBox.MaxLength = 15
        Me.AnalM5TextBox.Name = "AnalM5TextBox"
        Me.AnalM5TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM5TextBox.TabIndex = 27
        '
        'AnalM6TextBox
        '
        Me.AnalM6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM6", True))
        Me.AnalM6TextBox.Location = New System.Drawing.Point(206, 514)
        Me.AnalM6TextBox.MaxLength = 15
        Me.AnalM6TextBox.Name = "AnalM6TextBox"
        Me.AnalM6TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM6TextBox.TabIndex = 28
        '
        'AnalM7TextBox
        '
        Me.AnalM7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM7", True))
        Me.AnalM7TextBox.Location = New System.Drawing.Point(206, 540)
        Me.AnalM7TextBox.MaxLength = 15
        Me.AnalM7TextBox.Name = "AnalM7TextBox"
        Me.AnalM7TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM7TextBox.TabIndex = 29
        '
        'AnalM8TextBox
        '
        Me.AnalM8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM8", True))
        Me.AnalM8TextBox.Location = New System.Drawing.Point(206, 566)
        Me.AnalM8TextBox.MaxLength = 15
        Me.AnalM8TextBox.Name = "AnalM8TextBox"
        Me.AnalM8TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM8TextBox.TabIndex = 30
        '
        'AnalM9TextBox
        '
        Me.AnalM9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "AnalM9", True))
        Me.AnalM9TextBox.Location = New System.Drawing.Point(206, 592)
        Me.AnalM9TextBox.MaxLength = 15
        Me.AnalM9TextBox.Name = "AnalM9TextBox"
        Me.AnalM9TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalM9TextBox.TabIndex = 31
        '
        'btnCancel
        '
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Location = New System.Drawing.Point(851, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 35)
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
        Me.btnOK.Location = New System.Drawing.Point(761, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 35)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'WP
        '
        Me.WP.AutoScroll = True
        Me.WP.Controls.Add(Me.QueryLinkToM9)
        Me.WP.Controls.Add(Me.QueryLinkM9)
        Me.WP.Controls.Add(Me.QueryLinkToM8)
        Me.WP.Controls.Add(Me.QueryLinkM8)
        Me.WP.Controls.Add(Me.QueryLinkToM5)
        Me.WP.Controls.Add(Me.QueryLinkM5)
        Me.WP.Controls.Add(Me.QueryLinkToM2)
        Me.WP.Controls.Add(Me.QueryLinkM2)
        Me.WP.Controls.Add(Me.QueryLinkToM7)
        Me.WP.Controls.Add(Me.QueryLinkM7)
        Me.WP.Controls.Add(Me.QueryLinkToM6)
        Me.WP.Controls.Add(Me.QueryLinkM6)
        Me.WP.Controls.Add(Me.QueryLinkToM4)
        Me.WP.Controls.Add(Me.QueryLinkM4)
        Me.WP.Controls.Add(Me.QueryLinkToM3)
        Me.WP.Controls.Add(Me.QueryLinkM3)
        Me.WP.Controls.Add(Me.QueryLinkToM1)
        Me.WP.Controls.Add(Me.QueryLinkM1)
        Me.WP.Controls.Add(Me.QueryLinkCA)
        Me.WP.Controls.Add(Me.QueryLinkAR)
        Me.WP.Controls.Add(Me.QueryLinkToM0)
        Me.WP.Controls.Add(Me.QueryLinkM0)
        Me.WP.Controls.Add(Me.QueryLinkIR)
        Me.WP.Controls.Add(Me.QueryLinkToLO)
        Me.WP.Controls.Add(Me.CALink)
        Me.WP.Controls.Add(Me.lbT9T)
        Me.WP.Controls.Add(Me.lbT8T)
        Me.WP.Controls.Add(Me.lbT7T)
        Me.WP.Controls.Add(Me.lbT6T)
        Me.WP.Controls.Add(Me.lbT5T)
        Me.WP.Controls.Add(Me.lbT4T)
        Me.WP.Controls.Add(Me.lbT3T)
        Me.WP.Controls.Add(Me.lbT2T)
        Me.WP.Controls.Add(Me.lbT1T)
        Me.WP.Controls.Add(Me.lbT0T)
        Me.WP.Controls.Add(Me.lbT9)
        Me.WP.Controls.Add(Me.lbT8)
        Me.WP.Controls.Add(Me.lbT7)
        Me.WP.Controls.Add(Me.lbT6)
        Me.WP.Controls.Add(Me.lbT5)
        Me.WP.Controls.Add(Me.lbT4)
        Me.WP.Controls.Add(Me.lbT3)
        Me.WP.Controls.Add(Me.lbT2)
        Me.WP.Controls.Add(Me.lbT1)
        Me.WP.Controls.Add(Me.lbT0)
        Me.WP.Controls.Add(Me.lbTips)
        Me.WP.Controls.Add(Me.lbItemCode)
        Me.WP.Controls.Add(Me.Value3TextBox)
        Me.WP.Controls.Add(Me.Value2TextBox)
        Me.WP.Controls.Add(Me.Value1TextBox)
        Me.WP.Controls.Add(Me.AccntCode)
        Me.WP.Controls.Add(Me.AssetCode)
        Me.WP.Controls.Add(Me.AnalM9)
        Me.WP.Controls.Add(Me.AnalM4)
        Me.WP.Controls.Add(Me.AnalM8)
        Me.WP.Controls.Add(Me.AnalM3)
        Me.WP.Controls.Add(Me.AnalM7)
        Me.WP.Controls.Add(Me.AnalM2)
        Me.WP.Controls.Add(Me.AnalM6)
        Me.WP.Controls.Add(Me.AnalM1)
        Me.WP.Controls.Add(Me.AnalM5)
        Me.WP.Controls.Add(Me.AnalM0)
        Me.WP.Controls.Add(Me.Cost3)
        Me.WP.Controls.Add(Me.Cost2)
        Me.WP.Controls.Add(Me.Cost1)
        Me.WP.Controls.Add(Me.ToAnal1)
        Me.WP.Controls.Add(Me.SLineVal)
        Me.WP.Controls.Add(Me.Quantity)
        Me.WP.Controls.Add(Me.ItemCode)
        Me.WP.Controls.Add(Me.MvmntDate)
        Me.WP.Controls.Add(Me.AssetSub)
        Me.WP.Controls.Add(Me.ToLocation)
        Me.WP.Controls.Add(Me.LocationCode)
        Me.WP.Controls.Add(Me.AuditDate)
        Me.WP.Controls.Add(Me.RecptRef)
        Me.WP.Controls.Add(Me.MvmntRef)
        Me.WP.Controls.Add(Me.CalendarLink2)
        Me.WP.Controls.Add(Me.CalendarLink1)
        Me.WP.Controls.Add(Me.ToAnalM1TextBox)
        Me.WP.Controls.Add(Me.AnalM1TextBox)
        Me.WP.Controls.Add(Me.ToAnalM9TextBox)
        Me.WP.Controls.Add(Me.AnalM9TextBox)
        Me.WP.Controls.Add(Me.ToAnalM8TextBox)
        Me.WP.Controls.Add(Me.AnalM8TextBox)
        Me.WP.Controls.Add(Me.ToAnalM7TextBox)
        Me.WP.Controls.Add(Me.AnalM7TextBox)
        Me.WP.Controls.Add(Me.ToAnalM6TextBox)
        Me.WP.Controls.Add(Me.AnalM6TextBox)
        Me.WP.Controls.Add(Me.ToAnalM5TextBox)
        Me.WP.Controls.Add(Me.AnalM5TextBox)
        Me.WP.Controls.Add(Me.ToAnalM4TextBox)
        Me.WP.Controls.Add(Me.AnalM4TextBox)
        Me.WP.Controls.Add(Me.ToAnalM3TextBox)
        Me.WP.Controls.Add(Me.AnalM3TextBox)
        Me.WP.Controls.Add(Me.ToAnalM2TextBox)
        Me.WP.Controls.Add(Me.AnalM2TextBox)
        Me.WP.Controls.Add(Me.ToAnalM0TextBox)
        Me.WP.Controls.Add(Me.AnalM0TextBox)
        Me.WP.Controls.Add(Me.AccntCodeTextBox)
        Me.WP.Controls.Add(Me.KryptonBorderEdge3)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(Me.Cost3TextBox)
        Me.WP.Controls.Add(Me.Cost2TextBox)
        Me.WP.Controls.Add(Me.Cost1TextBox)
        Me.WP.Controls.Add(Me.AssetSubTextBox)
        Me.WP.Controls.Add(Me.AssetCodeTextBox)
        Me.WP.Controls.Add(Me.AuditDateTextBox)
        Me.WP.Controls.Add(Me.RecptRefTextBox)
        Me.WP.Controls.Add(Me.QuantityTextBox)
        Me.WP.Controls.Add(Me.ToLocationTextBox)
        Me.WP.Controls.Add(Me.LocationTextBox)
        Me.WP.Controls.Add(Me.ItemCodeTextBox)
        Me.WP.Controls.Add(Me.MvmntDateTextBox)
        Me.WP.Controls.Add(Me.MvmntRefTextBox)
        Me.WP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WP.Location = New System.Drawing.Point(0, 72)
        Me.WP.Name = "WP"
        Me.WP.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.WP.Size = New System.Drawing.Size(941, 659)
        Me.WP.TabIndex = 1
        '
        'QueryLinkToM9
        '
        Me.QueryLinkToM9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM9.DescriptionLabel = Me.lbT9T
        Me.QueryLinkToM9.LinkLabel = Nothing
        Me.QueryLinkToM9.LinkSourceCode = "M9"
        Me.QueryLinkToM9.LinkTextBox = Me.ToAnalM9TextBox
        Me.QueryLinkToM9.Location = New System.Drawing.Point(681, 595)
        Me.QueryLinkToM9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM9.Name = "QueryLinkToM9"
        Me.QueryLinkToM9.Prompt = "Select Account Code"
        Me.QueryLinkToM9.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM9.TabIndex = 61
        Me.QueryLinkToM9.TabStop = False
        '
        'lbT9T
        '
        Me.lbT9T.AutoSize = False
        Me.lbT9T.Location = New System.Drawing.Point(707, 592)
        Me.lbT9T.Name = "lbT9T"
        Me.lbT9T.Size = New System.Drawing.Size(164, 21)
        Me.lbT9T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT9T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT9T.TabIndex = 60
        Me.lbT9T.Text = "..."
        Me.lbT9T.UseMnemonic = False
        Me.lbT9T.Values.ExtraText = ""
        Me.lbT9T.Values.Image = Nothing
        Me.lbT9T.Values.Text = "..."
        '
        'ToAnalM9TextBox
        '
        Me.ToAnalM9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM9", True))
        Me.ToAnalM9TextBox.Location = New System.Drawing.Point(571, 592)
        Me.ToAnalM9TextBox.MaxLength = 15
        Me.ToAnalM9TextBox.Name = "ToAnalM9TextBox"
        Me.ToAnalM9TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM9TextBox.TabIndex = 36
        '
        'QueryLinkM9
        '
        Me.QueryLinkM9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM9.DescriptionLabel = Me.lbT9
        Me.QueryLinkM9.LinkLabel = Me.AnalM9
        Me.QueryLinkM9.LinkSourceCode = "M9"
        Me.QueryLinkM9.LinkTextBox = Me.AnalM9TextBox
        Me.QueryLinkM9.Location = New System.Drawing.Point(313, 595)
        Me.QueryLinkM9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM9.Name = "QueryLinkM9"
        Me.QueryLinkM9.Prompt = "Select Code"
        Me.QueryLinkM9.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM9.TabIndex = 61
        Me.QueryLinkM9.TabStop = False
        '
        'lbT9
        '
        Me.lbT9.AutoSize = False
        Me.lbT9.Location = New System.Drawing.Point(341, 592)
        Me.lbT9.Name = "lbT9"
        Me.lbT9.Size = New System.Drawing.Size(227, 21)
        Me.lbT9.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT9.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT9.TabIndex = 60
        Me.lbT9.Text = "..."
        Me.lbT9.UseMnemonic = False
        Me.lbT9.Values.ExtraText = ""
        Me.lbT9.Values.Image = Nothing
        Me.lbT9.Values.Text = "..."
        '
        'AnalM9
        '
        Me.AnalM9.Location = New System.Drawing.Point(32, 592)
        Me.AnalM9.Name = "AnalM9"
        Me.AnalM9.Size = New System.Drawing.Size(54, 20)
        Me.AnalM9.TabIndex = 58
        Me.AnalM9.Text = "Mcode"
        Me.AnalM9.UseMnemonic = False
        Me.AnalM9.Values.ExtraText = ""
        Me.AnalM9.Values.Image = Nothing
        Me.AnalM9.Values.Text = "Mcode"
        '
        'QueryLinkToM8
        '
        Me.QueryLinkToM8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM8.DescriptionLabel = Me.lbT8T
        Me.QueryLinkToM8.LinkLabel = Nothing
        Me.QueryLinkToM8.LinkSourceCode = "M8"
        Me.QueryLinkToM8.LinkTextBox = Me.ToAnalM8TextBox
        Me.QueryLinkToM8.Location = New System.Drawing.Point(681, 569)
        Me.QueryLinkToM8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM8.Name = "QueryLinkToM8"
        Me.QueryLinkToM8.Prompt = "Select Code"
        Me.QueryLinkToM8.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM8.TabIndex = 61
        Me.QueryLinkToM8.TabStop = False
        '
        'lbT8T
        '
        Me.lbT8T.AutoSize = False
        Me.lbT8T.Location = New System.Drawing.Point(707, 565)
        Me.lbT8T.Name = "lbT8T"
        Me.lbT8T.Size = New System.Drawing.Size(164, 21)
        Me.lbT8T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT8T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT8T.TabIndex = 60
        Me.lbT8T.Text = "..."
        Me.lbT8T.UseMnemonic = False
        Me.lbT8T.Values.ExtraText = ""
        Me.lbT8T.Values.Image = Nothing
        Me.lbT8T.Values.Text = "..."
        '
        'ToAnalM8TextBox
        '
        Me.ToAnalM8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM8", True))
        Me.ToAnalM8TextBox.Location = New System.Drawing.Point(571, 566)
        Me.ToAnalM8TextBox.MaxLength = 15
        Me.ToAnalM8TextBox.Name = "ToAnalM8TextBox"
        Me.ToAnalM8TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM8TextBox.TabIndex = 35
        '
        'QueryLinkM8
        '
        Me.QueryLinkM8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM8.DescriptionLabel = Me.lbT8
        Me.QueryLinkM8.LinkLabel = Me.AnalM8
        Me.QueryLinkM8.LinkSourceCode = "M8"
        Me.QueryLinkM8.LinkTextBox = Me.AnalM8TextBox
        Me.QueryLinkM8.Location = New System.Drawing.Point(313, 569)
        Me.QueryLinkM8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM8.Name = "QueryLinkM8"
        Me.QueryLinkM8.Prompt = "Select Account Code"
        Me.QueryLinkM8.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM8.TabIndex = 61
        Me.QueryLinkM8.TabStop = False
        '
        'lbT8
        '
        Me.lbT8.AutoSize = False
        Me.lbT8.Location = New System.Drawing.Point(341, 565)
        Me.lbT8.Name = "lbT8"
        Me.lbT8.Size = New System.Drawing.Size(227, 21)
        Me.lbT8.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT8.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT8.TabIndex = 60
        Me.lbT8.Text = "..."
        Me.lbT8.UseMnemonic = False
        Me.lbT8.Values.ExtraText = ""
        Me.lbT8.Values.Image = Nothing
        Me.lbT8.Values.Text = "..."
        '
        'AnalM8
        '
        Me.AnalM8.Location = New System.Drawing.Point(32, 566)
        Me.AnalM8.Name = "AnalM8"
        Me.AnalM8.Size = New System.Drawing.Size(54, 20)
        Me.AnalM8.TabIndex = 58
        Me.AnalM8.Text = "Mcode"
        Me.AnalM8.UseMnemonic = False
        Me.AnalM8.Values.ExtraText = ""
        Me.AnalM8.Values.Image = Nothing
        Me.AnalM8.Values.Text = "Mcode"
        '
        'QueryLinkToM5
        '
        Me.QueryLinkToM5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM5.DescriptionLabel = Me.lbT5T
        Me.QueryLinkToM5.LinkLabel = Nothing
        Me.QueryLinkToM5.LinkSourceCode = "M5"
        Me.QueryLinkToM5.LinkTextBox = Me.ToAnalM5TextBox
        Me.QueryLinkToM5.Location = New System.Drawing.Point(681, 491)
        Me.QueryLinkToM5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM5.Name = "QueryLinkToM5"
        Me.QueryLinkToM5.Prompt = "Select Code"
        Me.QueryLinkToM5.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM5.TabIndex = 61
        Me.QueryLinkToM5.TabStop = False
        '
        'lbT5T
        '
        Me.lbT5T.AutoSize = False
        Me.lbT5T.Location = New System.Drawing.Point(707, 488)
        Me.lbT5T.Name = "lbT5T"
        Me.lbT5T.Size = New System.Drawing.Size(164, 21)
        Me.lbT5T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT5T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT5T.TabIndex = 60
        Me.lbT5T.Text = "..."
        Me.lbT5T.UseMnemonic = False
        Me.lbT5T.Values.ExtraText = ""
        Me.lbT5T.Values.Image = Nothing
        Me.lbT5T.Values.Text = "..."
        '
        'ToAnalM5TextBox
        '
        Me.ToAnalM5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM5", True))
        Me.ToAnalM5TextBox.Location = New System.Drawing.Point(571, 488)
        Me.ToAnalM5TextBox.MaxLength = 15
        Me.ToAnalM5TextBox.Name = "ToAnalM5TextBox"
        Me.ToAnalM5TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM5TextBox.TabIndex = 32
        '
        'QueryLinkM5
        '
        Me.QueryLinkM5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM5.DescriptionLabel = Me.lbT5
        Me.QueryLinkM5.LinkLabel = Me.AnalM5
        Me.QueryLinkM5.LinkSourceCode = "M5"
        Me.QueryLinkM5.LinkTextBox = Me.AnalM5TextBox
        Me.QueryLinkM5.Location = New System.Drawing.Point(313, 491)
        Me.QueryLinkM5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM5.Name = "QueryLinkM5"
        Me.QueryLinkM5.Prompt = "Select Code"
        Me.QueryLinkM5.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM5.TabIndex = 61
        Me.QueryLinkM5.TabStop = False
        '
        'lbT5
        '
        Me.lbT5.AutoSize = False
        Me.lbT5.Location = New System.Drawing.Point(341, 488)
        Me.lbT5.Name = "lbT5"
        Me.lbT5.Size = New System.Drawing.Size(227, 21)
        Me.lbT5.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT5.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT5.TabIndex = 60
        Me.lbT5.Text = "..."
        Me.lbT5.UseMnemonic = False
        Me.lbT5.Values.ExtraText = ""
        Me.lbT5.Values.Image = Nothing
        Me.lbT5.Values.Text = "..."
        '
        'AnalM5
        '
        Me.AnalM5.Location = New System.Drawing.Point(32, 487)
        Me.AnalM5.Name = "AnalM5"
        Me.AnalM5.Size = New System.Drawing.Size(54, 20)
        Me.AnalM5.TabIndex = 58
        Me.AnalM5.Text = "Mcode"
        Me.AnalM5.UseMnemonic = False
        Me.AnalM5.Values.ExtraText = ""
        Me.AnalM5.Values.Image = Nothing
        Me.AnalM5.Values.Text = "Mcode"
        '
        'QueryLinkToM2
        '
        Me.QueryLinkToM2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM2.DescriptionLabel = Me.lbT2T
        Me.QueryLinkToM2.LinkLabel = Nothing
        Me.QueryLinkToM2.LinkSourceCode = "M2"
        Me.QueryLinkToM2.LinkTextBox = Me.ToAnalM2TextBox
        Me.QueryLinkToM2.Location = New System.Drawing.Point(681, 413)
        Me.QueryLinkToM2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM2.Name = "QueryLinkToM2"
        Me.QueryLinkToM2.Prompt = "Select Code"
        Me.QueryLinkToM2.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM2.TabIndex = 61
        Me.QueryLinkToM2.TabStop = False
        '
        'lbT2T
        '
        Me.lbT2T.AutoSize = False
        Me.lbT2T.Location = New System.Drawing.Point(707, 410)
        Me.lbT2T.Name = "lbT2T"
        Me.lbT2T.Size = New System.Drawing.Size(164, 21)
        Me.lbT2T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT2T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT2T.TabIndex = 60
        Me.lbT2T.Text = "..."
        Me.lbT2T.UseMnemonic = False
        Me.lbT2T.Values.ExtraText = ""
        Me.lbT2T.Values.Image = Nothing
        Me.lbT2T.Values.Text = "..."
        '
        'ToAnalM2TextBox
        '
        Me.ToAnalM2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM2", True))
        Me.ToAnalM2TextBox.Location = New System.Drawing.Point(571, 410)
        Me.ToAnalM2TextBox.MaxLength = 15
        Me.ToAnalM2TextBox.Name = "ToAnalM2TextBox"
        Me.ToAnalM2TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM2TextBox.TabIndex = 24
        '
        'QueryLinkM2
        '
        Me.QueryLinkM2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM2.DescriptionLabel = Me.lbT2
        Me.QueryLinkM2.LinkLabel = Me.AnalM2
        Me.QueryLinkM2.LinkSourceCode = "M2"
        Me.QueryLinkM2.LinkTextBox = Me.AnalM2TextBox
        Me.QueryLinkM2.Location = New System.Drawing.Point(313, 413)
        Me.QueryLinkM2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM2.Name = "QueryLinkM2"
        Me.QueryLinkM2.Prompt = "Select Account Code"
        Me.QueryLinkM2.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM2.TabIndex = 61
        Me.QueryLinkM2.TabStop = False
        '
        'lbT2
        '
        Me.lbT2.AutoSize = False
        Me.lbT2.Location = New System.Drawing.Point(341, 407)
        Me.lbT2.Name = "lbT2"
        Me.lbT2.Size = New System.Drawing.Size(227, 21)
        Me.lbT2.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT2.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT2.TabIndex = 60
        Me.lbT2.Text = "..."
        Me.lbT2.UseMnemonic = False
        Me.lbT2.Values.ExtraText = ""
        Me.lbT2.Values.Image = Nothing
        Me.lbT2.Values.Text = "..."
        '
        'AnalM2
        '
        Me.AnalM2.Location = New System.Drawing.Point(32, 410)
        Me.AnalM2.Name = "AnalM2"
        Me.AnalM2.Size = New System.Drawing.Size(54, 20)
        Me.AnalM2.TabIndex = 58
        Me.AnalM2.Text = "Mcode"
        Me.AnalM2.UseMnemonic = False
        Me.AnalM2.Values.ExtraText = ""
        Me.AnalM2.Values.Image = Nothing
        Me.AnalM2.Values.Text = "Mcode"
        '
        'QueryLinkToM7
        '
        Me.QueryLinkToM7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM7.DescriptionLabel = Me.lbT7T
        Me.QueryLinkToM7.LinkLabel = Nothing
        Me.QueryLinkToM7.LinkSourceCode = "M7"
        Me.QueryLinkToM7.LinkTextBox = Me.ToAnalM7TextBox
        Me.QueryLinkToM7.Location = New System.Drawing.Point(681, 543)
        Me.QueryLinkToM7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM7.Name = "QueryLinkToM7"
        Me.QueryLinkToM7.Prompt = "Select Account Code"
        Me.QueryLinkToM7.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM7.TabIndex = 61
        Me.QueryLinkToM7.TabStop = False
        '
        'lbT7T
        '
        Me.lbT7T.AutoSize = False
        Me.lbT7T.Location = New System.Drawing.Point(707, 540)
        Me.lbT7T.Name = "lbT7T"
        Me.lbT7T.Size = New System.Drawing.Size(164, 21)
        Me.lbT7T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT7T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT7T.TabIndex = 60
        Me.lbT7T.Text = "..."
        Me.lbT7T.UseMnemonic = False
        Me.lbT7T.Values.ExtraText = ""
        Me.lbT7T.Values.Image = Nothing
        Me.lbT7T.Values.Text = "..."
        '
        'ToAnalM7TextBox
        '
        Me.ToAnalM7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM7", True))
        Me.ToAnalM7TextBox.Location = New System.Drawing.Point(571, 540)
        Me.ToAnalM7TextBox.MaxLength = 15
        Me.ToAnalM7TextBox.Name = "ToAnalM7TextBox"
        Me.ToAnalM7TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM7TextBox.TabIndex = 34
        '
        'QueryLinkM7
        '
        Me.QueryLinkM7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM7.DescriptionLabel = Me.lbT7
        Me.QueryLinkM7.LinkLabel = Me.AnalM7
        Me.QueryLinkM7.LinkSourceCode = "M7"
        Me.QueryLinkM7.LinkTextBox = Me.AnalM7TextBox
        Me.QueryLinkM7.Location = New System.Drawing.Point(313, 543)
        Me.QueryLinkM7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM7.Name = "QueryLinkM7"
        Me.QueryLinkM7.Prompt = "Select Account Code"
        Me.QueryLinkM7.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM7.TabIndex = 61
        Me.QueryLinkM7.TabStop = False
        '
        'lbT7
        '
        Me.lbT7.AutoSize = False
        Me.lbT7.Location = New System.Drawing.Point(341, 540)
        Me.lbT7.Name = "lbT7"
        Me.lbT7.Size = New System.Drawing.Size(227, 21)
        Me.lbT7.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT7.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT7.TabIndex = 60
        Me.lbT7.Text = "..."
        Me.lbT7.UseMnemonic = False
        Me.lbT7.Values.ExtraText = ""
        Me.lbT7.Values.Image = Nothing
        Me.lbT7.Values.Text = "..."
        '
        'AnalM7
        '
        Me.AnalM7.Location = New System.Drawing.Point(32, 540)
        Me.AnalM7.Name = "AnalM7"
        Me.AnalM7.Size = New System.Drawing.Size(54, 20)
        Me.AnalM7.TabIndex = 58
        Me.AnalM7.Text = "Mcode"
        Me.AnalM7.UseMnemonic = False
        Me.AnalM7.Values.ExtraText = ""
        Me.AnalM7.Values.Image = Nothing
        Me.AnalM7.Values.Text = "Mcode"
        '
        'QueryLinkToM6
        '
        Me.QueryLinkToM6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM6.DescriptionLabel = Me.lbT6T
        Me.QueryLinkToM6.LinkLabel = Nothing
        Me.QueryLinkToM6.LinkSourceCode = "M6"
        Me.QueryLinkToM6.LinkTextBox = Me.ToAnalM6TextBox
        Me.QueryLinkToM6.Location = New System.Drawing.Point(681, 517)
        Me.QueryLinkToM6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM6.Name = "QueryLinkToM6"
        Me.QueryLinkToM6.Prompt = "Select Account Code"
        Me.QueryLinkToM6.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM6.TabIndex = 61
        Me.QueryLinkToM6.TabStop = False
        '
        'lbT6T
        '
        Me.lbT6T.AutoSize = False
        Me.lbT6T.Location = New System.Drawing.Point(707, 514)
        Me.lbT6T.Name = "lbT6T"
        Me.lbT6T.Size = New System.Drawing.Size(164, 21)
        Me.lbT6T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT6T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT6T.TabIndex = 60
        Me.lbT6T.Text = "..."
        Me.lbT6T.UseMnemonic = False
        Me.lbT6T.Values.ExtraText = ""
        Me.lbT6T.Values.Image = Nothing
        Me.lbT6T.Values.Text = "..."
        '
        'ToAnalM6TextBox
        '
        Me.ToAnalM6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM6", True))
        Me.ToAnalM6TextBox.Location = New System.Drawing.Point(571, 514)
        Me.ToAnalM6TextBox.MaxLength = 15
        Me.ToAnalM6TextBox.Name = "ToAnalM6TextBox"
        Me.ToAnalM6TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM6TextBox.TabIndex = 33
        '
        'QueryLinkM6
        '
        Me.QueryLinkM6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM6.DescriptionLabel = Me.lbT6
        Me.QueryLinkM6.LinkLabel = Me.AnalM6
        Me.QueryLinkM6.LinkSourceCode = "M6"
        Me.QueryLinkM6.LinkTextBox = Me.AnalM6TextBox
        Me.QueryLinkM6.Location = New System.Drawing.Point(313, 517)
        Me.QueryLinkM6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM6.Name = "QueryLinkM6"
        Me.QueryLinkM6.Prompt = "Select Account Code"
        Me.QueryLinkM6.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM6.TabIndex = 61
        Me.QueryLinkM6.TabStop = False
        '
        'lbT6
        '
        Me.lbT6.AutoSize = False
        Me.lbT6.Location = New System.Drawing.Point(341, 514)
        Me.lbT6.Name = "lbT6"
        Me.lbT6.Size = New System.Drawing.Size(227, 21)
        Me.lbT6.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT6.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT6.TabIndex = 60
        Me.lbT6.Text = "..."
        Me.lbT6.UseMnemonic = False
        Me.lbT6.Values.ExtraText = ""
        Me.lbT6.Values.Image = Nothing
        Me.lbT6.Values.Text = "..."
        '
        'AnalM6
        '
        Me.AnalM6.Location = New System.Drawing.Point(32, 514)
        Me.AnalM6.Name = "AnalM6"
        Me.AnalM6.Size = New System.Drawing.Size(54, 20)
        Me.AnalM6.TabIndex = 58
        Me.AnalM6.Text = "Mcode"
        Me.AnalM6.UseMnemonic = False
        Me.AnalM6.Values.ExtraText = ""
        Me.AnalM6.Values.Image = Nothing
        Me.AnalM6.Values.Text = "Mcode"
        '
        'QueryLinkToM4
        '
        Me.QueryLinkToM4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM4.DescriptionLabel = Me.lbT4T
        Me.QueryLinkToM4.LinkLabel = Nothing
        Me.QueryLinkToM4.LinkSourceCode = "M4"
        Me.QueryLinkToM4.LinkTextBox = Me.ToAnalM4TextBox
        Me.QueryLinkToM4.Location = New System.Drawing.Point(681, 465)
        Me.QueryLinkToM4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM4.Name = "QueryLinkToM4"
        Me.QueryLinkToM4.Prompt = "Select  Code"
        Me.QueryLinkToM4.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM4.TabIndex = 61
        Me.QueryLinkToM4.TabStop = False
        '
        'lbT4T
        '
        Me.lbT4T.AutoSize = False
        Me.lbT4T.Location = New System.Drawing.Point(707, 462)
        Me.lbT4T.Name = "lbT4T"
        Me.lbT4T.Size = New System.Drawing.Size(164, 21)
        Me.lbT4T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT4T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT4T.TabIndex = 60
        Me.lbT4T.Text = "..."
        Me.lbT4T.UseMnemonic = False
        Me.lbT4T.Values.ExtraText = ""
        Me.lbT4T.Values.Image = Nothing
        Me.lbT4T.Values.Text = "..."
        '
        'ToAnalM4TextBox
        '
        Me.ToAnalM4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM4", True))
        Me.ToAnalM4TextBox.Location = New System.Drawing.Point(571, 462)
        Me.ToAnalM4TextBox.MaxLength = 15
        Me.ToAnalM4TextBox.Name = "ToAnalM4TextBox"
        Me.ToAnalM4TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM4TextBox.TabIndex = 26
        '
        'QueryLinkM4
        '
        Me.QueryLinkM4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM4.DescriptionLabel = Me.lbT4
        Me.QueryLinkM4.LinkLabel = Me.AnalM4
        Me.QueryLinkM4.LinkSourceCode = "M4"
        Me.QueryLinkM4.LinkTextBox = Me.AnalM4TextBox
        Me.QueryLinkM4.Location = New System.Drawing.Point(313, 465)
        Me.QueryLinkM4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM4.Name = "QueryLinkM4"
        Me.QueryLinkM4.Prompt = "Select Code"
        Me.QueryLinkM4.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM4.TabIndex = 61
        Me.QueryLinkM4.TabStop = False
        '
        'lbT4
        '
        Me.lbT4.AutoSize = False
        Me.lbT4.Location = New System.Drawing.Point(341, 460)
        Me.lbT4.Name = "lbT4"
        Me.lbT4.Size = New System.Drawing.Size(227, 21)
        Me.lbT4.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT4.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT4.TabIndex = 60
        Me.lbT4.Text = "..."
        Me.lbT4.UseMnemonic = False
        Me.lbT4.Values.ExtraText = ""
        Me.lbT4.Values.Image = Nothing
        Me.lbT4.Values.Text = "..."
        '
        'AnalM4
        '
        Me.AnalM4.Location = New System.Drawing.Point(32, 462)
        Me.AnalM4.Name = "AnalM4"
        Me.AnalM4.Size = New System.Drawing.Size(54, 20)
        Me.AnalM4.TabIndex = 58
        Me.AnalM4.Text = "Mcode"
        Me.AnalM4.UseMnemonic = False
        Me.AnalM4.Values.ExtraText = ""
        Me.AnalM4.Values.Image = Nothing
        Me.AnalM4.Values.Text = "Mcode"
        '
        'QueryLinkToM3
        '
        Me.QueryLinkToM3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM3.DescriptionLabel = Me.lbT3T
        Me.QueryLinkToM3.LinkLabel = Nothing
        Me.QueryLinkToM3.LinkSourceCode = "M3"
        Me.QueryLinkToM3.LinkTextBox = Me.ToAnalM3TextBox
        Me.QueryLinkToM3.Location = New System.Drawing.Point(681, 439)
        Me.QueryLinkToM3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM3.Name = "QueryLinkToM3"
        Me.QueryLinkToM3.Prompt = "Select  Code"
        Me.QueryLinkToM3.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM3.TabIndex = 61
        Me.QueryLinkToM3.TabStop = False
        '
        'lbT3T
        '
        Me.lbT3T.AutoSize = False
        Me.lbT3T.Location = New System.Drawing.Point(707, 435)
        Me.lbT3T.Name = "lbT3T"
        Me.lbT3T.Size = New System.Drawing.Size(164, 21)
        Me.lbT3T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT3T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT3T.TabIndex = 60
        Me.lbT3T.Text = "..."
        Me.lbT3T.UseMnemonic = False
        Me.lbT3T.Values.ExtraText = ""
        Me.lbT3T.Values.Image = Nothing
        Me.lbT3T.Values.Text = "..."
        '
        'ToAnalM3TextBox
        '
        Me.ToAnalM3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM3", True))
        Me.ToAnalM3TextBox.Location = New System.Drawing.Point(571, 436)
        Me.ToAnalM3TextBox.MaxLength = 15
        Me.ToAnalM3TextBox.Name = "ToAnalM3TextBox"
        Me.ToAnalM3TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM3TextBox.TabIndex = 25
        '
        'QueryLinkM3
        '
        Me.QueryLinkM3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM3.DescriptionLabel = Me.lbT3
        Me.QueryLinkM3.LinkLabel = Me.AnalM3
        Me.QueryLinkM3.LinkSourceCode = "M3"
        Me.QueryLinkM3.LinkTextBox = Me.AnalM3TextBox
        Me.QueryLinkM3.Location = New System.Drawing.Point(313, 439)
        Me.QueryLinkM3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM3.Name = "QueryLinkM3"
        Me.QueryLinkM3.Prompt = "Select Account Code"
        Me.QueryLinkM3.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM3.TabIndex = 61
        Me.QueryLinkM3.TabStop = False
        '
        'lbT3
        '
        Me.lbT3.AutoSize = False
        Me.lbT3.Location = New System.Drawing.Point(341, 436)
        Me.lbT3.Name = "lbT3"
        Me.lbT3.Size = New System.Drawing.Size(227, 21)
        Me.lbT3.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT3.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT3.TabIndex = 60
        Me.lbT3.Text = "..."
        Me.lbT3.UseMnemonic = False
        Me.lbT3.Values.ExtraText = ""
        Me.lbT3.Values.Image = Nothing
        Me.lbT3.Values.Text = "..."
        '
        'AnalM3
        '
        Me.AnalM3.Location = New System.Drawing.Point(32, 436)
        Me.AnalM3.Name = "AnalM3"
        Me.AnalM3.Size = New System.Drawing.Size(54, 20)
        Me.AnalM3.TabIndex = 58
        Me.AnalM3.Text = "Mcode"
        Me.AnalM3.UseMnemonic = False
        Me.AnalM3.Values.ExtraText = ""
        Me.AnalM3.Values.Image = Nothing
        Me.AnalM3.Values.Text = "Mcode"
        '
        'QueryLinkToM1
        '
        Me.QueryLinkToM1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM1.DescriptionLabel = Me.lbT1T
        Me.QueryLinkToM1.LinkLabel = Nothing
        Me.QueryLinkToM1.LinkSourceCode = "M1"
        Me.QueryLinkToM1.LinkTextBox = Me.ToAnalM1TextBox
        Me.QueryLinkToM1.Location = New System.Drawing.Point(681, 387)
        Me.QueryLinkToM1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM1.Name = "QueryLinkToM1"
        Me.QueryLinkToM1.Prompt = "Select Account Code"
        Me.QueryLinkToM1.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM1.TabIndex = 61
        Me.QueryLinkToM1.TabStop = False
        '
        'lbT1T
        '
        Me.lbT1T.AutoSize = False
        Me.lbT1T.Location = New System.Drawing.Point(707, 384)
        Me.lbT1T.Name = "lbT1T"
        Me.lbT1T.Size = New System.Drawing.Size(164, 21)
        Me.lbT1T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT1T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT1T.TabIndex = 60
        Me.lbT1T.Text = "..."
        Me.lbT1T.UseMnemonic = False
        Me.lbT1T.Values.ExtraText = ""
        Me.lbT1T.Values.Image = Nothing
        Me.lbT1T.Values.Text = "..."
        '
        'ToAnalM1TextBox
        '
        Me.ToAnalM1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM1", True))
        Me.ToAnalM1TextBox.Location = New System.Drawing.Point(571, 384)
        Me.ToAnalM1TextBox.MaxLength = 15
        Me.ToAnalM1TextBox.Name = "ToAnalM1TextBox"
        Me.ToAnalM1TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM1TextBox.TabIndex = 23
        '
        'QueryLinkM1
        '
        Me.QueryLinkM1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM1.DescriptionLabel = Me.lbT1
        Me.QueryLinkM1.LinkLabel = Me.AnalM1
        Me.QueryLinkM1.LinkSourceCode = "M1"
        Me.QueryLinkM1.LinkTextBox = Me.AnalM1TextBox
        Me.QueryLinkM1.Location = New System.Drawing.Point(313, 387)
        Me.QueryLinkM1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM1.Name = "QueryLinkM1"
        Me.QueryLinkM1.Prompt = "Select Account Code"
        Me.QueryLinkM1.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM1.TabIndex = 61
        Me.QueryLinkM1.TabStop = False
        '
        'lbT1
        '
        Me.lbT1.AutoSize = False
        Me.lbT1.Location = New System.Drawing.Point(341, 383)
        Me.lbT1.Name = "lbT1"
        Me.lbT1.Size = New System.Drawing.Size(227, 21)
        Me.lbT1.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT1.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT1.TabIndex = 60
        Me.lbT1.Text = "..."
        Me.lbT1.UseMnemonic = False
        Me.lbT1.Values.ExtraText = ""
        Me.lbT1.Values.Image = Nothing
        Me.lbT1.Values.Text = "..."
        '
        'AnalM1
        '
        Me.AnalM1.Location = New System.Drawing.Point(32, 384)
        Me.AnalM1.Name = "AnalM1"
        Me.AnalM1.Size = New System.Drawing.Size(54, 20)
        Me.AnalM1.TabIndex = 58
        Me.AnalM1.Text = "Mcode"
        Me.AnalM1.UseMnemonic = False
        Me.AnalM1.Values.ExtraText = ""
        Me.AnalM1.Values.Image = Nothing
        Me.AnalM1.Values.Text = "Mcode"
        '
        'QueryLinkCA
        '
        Me.QueryLinkCA.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkCA.DescriptionLabel = Nothing
        Me.QueryLinkCA.LinkLabel = Me.AccntCode
        Me.QueryLinkCA.LinkSourceCode = "CA"
        Me.QueryLinkCA.LinkTextBox = Me.AccntCodeTextBox
        Me.QueryLinkCA.Location = New System.Drawing.Point(822, 270)
        Me.QueryLinkCA.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkCA.Name = "QueryLinkCA"
        Me.QueryLinkCA.Prompt = "Select Account Code"
        Me.QueryLinkCA.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkCA.TabIndex = 61
        Me.QueryLinkCA.TabStop = False
        '
        'AccntCode
        '
        Me.AccntCode.Location = New System.Drawing.Point(562, 267)
        Me.AccntCode.Name = "AccntCode"
        Me.AccntCode.Size = New System.Drawing.Size(102, 20)
        Me.AccntCode.TabIndex = 59
        Me.AccntCode.Text = "Account Code"
        Me.AccntCode.Values.ExtraText = ""
        Me.AccntCode.Values.Image = Nothing
        Me.AccntCode.Values.Text = "Account Code"
        '
        'QueryLinkAR
        '
        Me.QueryLinkAR.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAR.DescriptionLabel = Nothing
        Me.QueryLinkAR.LinkLabel = Me.AssetCode
        Me.QueryLinkAR.LinkSourceCode = "AR"
        Me.QueryLinkAR.LinkTextBox = Me.AssetCodeTextBox
        Me.QueryLinkAR.Location = New System.Drawing.Point(822, 220)
        Me.QueryLinkAR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAR.Name = "QueryLinkAR"
        Me.QueryLinkAR.Prompt = "Select Account Code"
        Me.QueryLinkAR.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkAR.TabIndex = 61
        Me.QueryLinkAR.TabStop = False
        '
        'AssetCode
        '
        Me.AssetCode.Location = New System.Drawing.Point(562, 218)
        Me.AssetCode.Name = "AssetCode"
        Me.AssetCode.Size = New System.Drawing.Size(86, 20)
        Me.AssetCode.TabIndex = 59
        Me.AssetCode.Text = "Asset Code"
        Me.AssetCode.Values.ExtraText = ""
        Me.AssetCode.Values.Image = Nothing
        Me.AssetCode.Values.Text = "Asset Code"
        '
        'QueryLinkToM0
        '
        Me.QueryLinkToM0.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToM0.DescriptionLabel = Me.lbT0T
        Me.QueryLinkToM0.LinkLabel = Nothing
        Me.QueryLinkToM0.LinkSourceCode = "M0"
        Me.QueryLinkToM0.LinkTextBox = Me.ToAnalM0TextBox
        Me.QueryLinkToM0.Location = New System.Drawing.Point(681, 361)
        Me.QueryLinkToM0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToM0.Name = "QueryLinkToM0"
        Me.QueryLinkToM0.Prompt = "Select Code"
        Me.QueryLinkToM0.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkToM0.TabIndex = 61
        Me.QueryLinkToM0.TabStop = False
        '
        'lbT0T
        '
        Me.lbT0T.AutoSize = False
        Me.lbT0T.Location = New System.Drawing.Point(707, 359)
        Me.lbT0T.Name = "lbT0T"
        Me.lbT0T.Size = New System.Drawing.Size(164, 21)
        Me.lbT0T.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT0T.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT0T.TabIndex = 60
        Me.lbT0T.Text = "..."
        Me.lbT0T.UseMnemonic = False
        Me.lbT0T.Values.ExtraText = ""
        Me.lbT0T.Values.Image = Nothing
        Me.lbT0T.Values.Text = "..."
        '
        'ToAnalM0TextBox
        '
        Me.ToAnalM0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToAnalM0", True))
        Me.ToAnalM0TextBox.Location = New System.Drawing.Point(571, 358)
        Me.ToAnalM0TextBox.MaxLength = 15
        Me.ToAnalM0TextBox.Name = "ToAnalM0TextBox"
        Me.ToAnalM0TextBox.Size = New System.Drawing.Size(104, 22)
        Me.ToAnalM0TextBox.TabIndex = 22
        '
        'QueryLinkM0
        '
        Me.QueryLinkM0.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkM0.DescriptionLabel = Me.lbT0
        Me.QueryLinkM0.LinkLabel = Me.AnalM0
        Me.QueryLinkM0.LinkSourceCode = "M0"
        Me.QueryLinkM0.LinkTextBox = Me.AnalM0TextBox
        Me.QueryLinkM0.Location = New System.Drawing.Point(313, 361)
        Me.QueryLinkM0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkM0.Name = "QueryLinkM0"
        Me.QueryLinkM0.Prompt = "Select Code"
        Me.QueryLinkM0.Size = New System.Drawing.Size(22, 19)
        Me.QueryLinkM0.TabIndex = 61
        Me.QueryLinkM0.TabStop = False
        '
        'lbT0
        '
        Me.lbT0.AutoSize = False
        Me.lbT0.Location = New System.Drawing.Point(341, 357)
        Me.lbT0.Name = "lbT0"
        Me.lbT0.Size = New System.Drawing.Size(227, 21)
        Me.lbT0.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbT0.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbT0.TabIndex = 60
        Me.lbT0.Text = "..."
        Me.lbT0.UseMnemonic = False
        Me.lbT0.Values.ExtraText = ""
        Me.lbT0.Values.Image = Nothing
        Me.lbT0.Values.Text = "..."
        '
        'AnalM0
        '
        Me.AnalM0.Location = New System.Drawing.Point(32, 357)
        Me.AnalM0.Name = "AnalM0"
        Me.AnalM0.Size = New System.Drawing.Size(54, 20)
        Me.AnalM0.TabIndex = 58
        Me.AnalM0.Text = "Mcode"
        Me.AnalM0.UseMnemonic = False
        Me.AnalM0.Values.ExtraText = ""
        Me.AnalM0.Values.Image = Nothing
        Me.AnalM0.Values.Text = "Mcode"
        '
        'QueryLinkIR
        '
        Me.QueryLinkIR.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkIR.DescriptionLabel = Me.lbItemCode
        Me.QueryLinkIR.LinkLabel = Nothing
        Me.QueryLinkIR.LinkSourceCode = "IR"
        Me.QueryLinkIR.LinkTextBox = Me.ItemCodeTextBox
        Me.QueryLinkIR.Location = New System.Drawing.Point(341, 86)
        Me.QueryLinkIR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkIR.Name = "QueryLinkIR"
        Me.QueryLinkIR.Prompt = "Select Account Code"
        Me.QueryLinkIR.Size = New System.Drawing.Size(22, 22)
        Me.QueryLinkIR.TabIndex = 61
        Me.QueryLinkIR.TabStop = False
        '
        'lbItemCode
        '
        Me.lbItemCode.AutoSize = False
        Me.ErrorProvider1.SetIconAlignment(Me.lbItemCode, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.lbItemCode.Location = New System.Drawing.Point(371, 84)
        Me.lbItemCode.Name = "lbItemCode"
        Me.lbItemCode.Size = New System.Drawing.Size(446, 21)
        Me.lbItemCode.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbItemCode.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbItemCode.TabIndex = 60
        Me.lbItemCode.Text = "..."
        Me.lbItemCode.UseMnemonic = False
        Me.lbItemCode.Values.ExtraText = ""
        Me.lbItemCode.Values.Image = Nothing
        Me.lbItemCode.Values.Text = "..."
        '
        'QueryLinkToLO
        '
        Me.QueryLinkToLO.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkToLO.DescriptionLabel = Nothing
        Me.QueryLinkToLO.LinkLabel = Nothing
        Me.QueryLinkToLO.LinkSourceCode = "LO"
        Me.QueryLinkToLO.LinkTextBox = Me.ToLocationTextBox
        Me.QueryLinkToLO.Location = New System.Drawing.Point(306, 141)
        Me.QueryLinkToLO.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkToLO.Name = "QueryLinkToLO"
        Me.QueryLinkToLO.Prompt = "Select Account Code"
        Me.QueryLinkToLO.Size = New System.Drawing.Size(22, 25)
        Me.QueryLinkToLO.TabIndex = 61
        Me.QueryLinkToLO.TabStop = False
        '
        'ToLocationTextBox
        '
        Me.ToLocationTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "ToLocation", True))
        Me.ToLocationTextBox.Location = New System.Drawing.Point(207, 139)
        Me.ToLocationTextBox.MaxLength = 5
        Me.ToLocationTextBox.Name = "ToLocationTextBox"
        Me.ToLocationTextBox.Size = New System.Drawing.Size(97, 22)
        Me.ToLocationTextBox.TabIndex = 4
        '
        'CALink
        '
        Me.CALink.BackColor = System.Drawing.Color.Transparent
        Me.CALink.DescriptionLabel = Nothing
        Me.CALink.LinkLabel = Nothing
        Me.CALink.LinkSourceCode = "LO"
        Me.CALink.LinkTextBox = Me.LocationTextBox
        Me.CALink.Location = New System.Drawing.Point(306, 113)
        Me.CALink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CALink.Name = "CALink"
        Me.CALink.Prompt = "Select Account Code"
        Me.CALink.Size = New System.Drawing.Size(22, 22)
        Me.CALink.TabIndex = 61
        Me.CALink.TabStop = False
        '
        'lbTips
        '
        Me.lbTips.AutoSize = False
        Me.lbTips.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Tips", True))
        Me.lbTips.Location = New System.Drawing.Point(371, 111)
        Me.lbTips.Name = "lbTips"
        Me.lbTips.Size = New System.Drawing.Size(446, 81)
        Me.lbTips.StateCommon.LongText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbTips.StateCommon.ShortText.MultiLine = ComponentFactory.Krypton.Toolkit.InheritBool.[True]
        Me.lbTips.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbTips.StateCommon.ShortText.TextV = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lbTips.TabIndex = 60
        Me.lbTips.UseMnemonic = False
        Me.lbTips.Values.ExtraText = ""
        Me.lbTips.Values.Image = Nothing
        Me.lbTips.Values.Text = ""
        '
        'Value3TextBox
        '
        Me.Value3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Value3Str", True))
        Me.Value3TextBox.Location = New System.Drawing.Point(354, 296)
        Me.Value3TextBox.Name = "Value3TextBox"
        Me.Value3TextBox.Size = New System.Drawing.Size(131, 22)
        Me.Value3TextBox.TabIndex = 13
        '
        'Value2TextBox
        '
        Me.Value2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Value2Str", True))
        Me.Value2TextBox.Location = New System.Drawing.Point(354, 270)
        Me.Value2TextBox.Name = "Value2TextBox"
        Me.Value2TextBox.Size = New System.Drawing.Size(131, 22)
        Me.Value2TextBox.TabIndex = 11
        '
        'Value1TextBox
        '
        Me.Value1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MlinesBindingSource, "Value1Str", True))
        Me.Value1TextBox.Location = New System.Drawing.Point(354, 244)
        Me.Value1TextBox.Name = "Value1TextBox"
        Me.Value1TextBox.Size = New System.Drawing.Size(131, 22)
        Me.Value1TextBox.TabIndex = 9
        '
        'Cost3
        '
        Me.Cost3.Location = New System.Drawing.Point(33, 295)
        Me.Cost3.Name = "Cost3"
        Me.Cost3.Size = New System.Drawing.Size(53, 20)
        Me.Cost3.TabIndex = 57
        Me.Cost3.Text = "Cost 3"
        Me.Cost3.UseMnemonic = False
        Me.Cost3.Values.ExtraText = ""
        Me.Cost3.Values.Image = Nothing
        Me.Cost3.Values.Text = "Cost 3"
        '
        'Cost2
        '
        Me.Cost2.Location = New System.Drawing.Point(33, 269)
        Me.Cost2.Name = "Cost2"
        Me.Cost2.Size = New System.Drawing.Size(53, 20)
        Me.Cost2.TabIndex = 57
        Me.Cost2.Text = "Cost 2"
        Me.Cost2.UseMnemonic = False
        Me.Cost2.Values.ExtraText = ""
        Me.Cost2.Values.Image = Nothing
        Me.Cost2.Values.Text = "Cost 2"
        '
        'Cost1
        '
        Me.Cost1.Location = New System.Drawing.Point(33, 244)
        Me.Cost1.Name = "Cost1"
        Me.Cost1.Size = New System.Drawing.Size(53, 20)
        Me.Cost1.TabIndex = 57
        Me.Cost1.Text = "Cost 1"
        Me.Cost1.UseMnemonic = False
        Me.Cost1.Values.ExtraText = ""
        Me.Cost1.Values.Image = Nothing
        Me.Cost1.Values.Text = "Cost 1"
        '
        'ToAnal1
        '
        Me.ToAnal1.Location = New System.Drawing.Point(572, 335)
        Me.ToAnal1.Name = "ToAnal1"
        Me.ToAnal1.Size = New System.Drawing.Size(28, 20)
        Me.ToAnal1.TabIndex = 56
        Me.ToAnal1.Text = "To"
        Me.ToAnal1.Values.ExtraText = ""
        Me.ToAnal1.Values.Image = Nothing
        Me.ToAnal1.Values.Text = "To"
        '
        'SLineVal
        '
        Me.SLineVal.Location = New System.Drawing.Point(354, 218)
        Me.SLineVal.Name = "SLineVal"
        Me.SLineVal.Size = New System.Drawing.Size(55, 20)
        Me.SLineVal.TabIndex = 56
        Me.SLineVal.Text = "Values"
        Me.SLineVal.Values.ExtraText = ""
        Me.SLineVal.Values.Image = Nothing
        Me.SLineVal.Values.Text = "Values"
        '
        'Quantity
        '
        Me.Quantity.Location = New System.Drawing.Point(33, 218)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Size = New System.Drawing.Size(65, 20)
        Me.Quantity.TabIndex = 56
        Me.Quantity.Text = "Quantity"
        Me.Quantity.Values.ExtraText = ""
        Me.Quantity.Values.Image = Nothing
        Me.Quantity.Values.Text = "Quantity"
        '
        'ItemCode
        '
        Me.ItemCode.Location = New System.Drawing.Point(33, 86)
        Me.ItemCode.Name = "ItemCode"
        Me.ItemCode.Size = New System.Drawing.Size(78, 20)
        Me.ItemCode.TabIndex = 56
        Me.ItemCode.Text = "Item Code"
        Me.ItemCode.Values.ExtraText = ""
        Me.ItemCode.Values.Image = Nothing
        Me.ItemCode.Values.Text = "Item Code"
        '
        'MvmntDate
        '
        Me.MvmntDate.Location = New System.Drawing.Point(33, 44)
        Me.MvmntDate.Name = "MvmntDate"
        Me.MvmntDate.Size = New System.Drawing.Size(113, 20)
        Me.MvmntDate.TabIndex = 55
        Me.MvmntDate.Text = "Movement Date"
        Me.MvmntDate.Values.ExtraText = ""
        Me.MvmntDate.Values.Image = Nothing
        Me.MvmntDate.Values.Text = "Movement Date"
        '
        'AssetSub
        '
        Me.AssetSub.Location = New System.Drawing.Point(562, 243)
        Me.AssetSub.Name = "AssetSub"
        Me.AssetSub.Size = New System.Drawing.Size(115, 20)
        Me.AssetSub.TabIndex = 54
        Me.AssetSub.Text = "Asset Sub Code"
        Me.AssetSub.Values.ExtraText = ""
        Me.AssetSub.Values.Image = Nothing
        Me.AssetSub.Values.Text = "Asset Sub Code"
        '
        'ToLocation
        '
        Me.ToLocation.Location = New System.Drawing.Point(33, 140)
        Me.ToLocation.Name = "ToLocation"
        Me.ToLocation.Size = New System.Drawing.Size(86, 20)
        Me.ToLocation.TabIndex = 54
        Me.ToLocation.Text = "To Location"
        Me.ToLocation.Values.ExtraText = ""
        Me.ToLocation.Values.Image = Nothing
        Me.ToLocation.Values.Text = "To Location"
        '
        'LocationCode
        '
        Me.LocationCode.Location = New System.Drawing.Point(33, 114)
        Me.LocationCode.Name = "LocationCode"
        Me.LocationCode.Size = New System.Drawing.Size(66, 20)
        Me.LocationCode.TabIndex = 54
        Me.LocationCode.Text = "Location"
        Me.LocationCode.Values.ExtraText = ""
        Me.LocationCode.Values.Image = Nothing
        Me.LocationCode.Values.Text = "Location"
        '
        'AuditDate
        '
        Me.AuditDate.Location = New System.Drawing.Point(562, 47)
        Me.AuditDate.Name = "AuditDate"
        Me.AuditDate.Size = New System.Drawing.Size(78, 20)
        Me.AuditDate.TabIndex = 54
        Me.AuditDate.Text = "Audit Date"
        Me.AuditDate.Values.ExtraText = ""
        Me.AuditDate.Values.Image = Nothing
        Me.AuditDate.Values.Text = "Audit Date"
        '
        'RecptRef
        '
        Me.RecptRef.Location = New System.Drawing.Point(562, 20)
        Me.RecptRef.Name = "RecptRef"
        Me.RecptRef.Size = New System.Drawing.Size(130, 20)
        Me.RecptRef.TabIndex = 54
        Me.RecptRef.Text = "Receipt Reference"
        Me.RecptRef.UseMnemonic = False
        Me.RecptRef.Values.ExtraText = ""
        Me.RecptRef.Values.Image = Nothing
        Me.RecptRef.Values.Text = "Receipt Reference"
        '
        'MvmntRef
        '
        Me.MvmntRef.Location = New System.Drawing.Point(33, 19)
        Me.MvmntRef.Name = "MvmntRef"
        Me.MvmntRef.Size = New System.Drawing.Size(149, 20)
        Me.MvmntRef.TabIndex = 54
        Me.MvmntRef.Text = "Movement Reference"
        Me.MvmntRef.Values.ExtraText = ""
        Me.MvmntRef.Values.Image = Nothing
        Me.MvmntRef.Values.Text = "Movement Reference"
        '
        'CalendarLink2
        '
        Me.CalendarLink2.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink2.DateTextBox = Me.AuditDateTextBox
        Me.CalendarLink2.LinkLabel = Nothing
        Me.CalendarLink2.Location = New System.Drawing.Point(822, 46)
        Me.CalendarLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink2.Name = "CalendarLink2"
        Me.CalendarLink2.Size = New System.Drawing.Size(22, 19)
        Me.CalendarLink2.TabIndex = 53
        Me.CalendarLink2.TabStop = False
        '
        'CalendarLink1
        '
        Me.CalendarLink1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink1.DateTextBox = Me.MvmntDateTextBox
        Me.CalendarLink1.LinkLabel = Nothing
        Me.CalendarLink1.Location = New System.Drawing.Point(306, 46)
        Me.CalendarLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink1.Name = "CalendarLink1"
        Me.CalendarLink1.Size = New System.Drawing.Size(22, 19)
        Me.CalendarLink1.TabIndex = 53
        Me.CalendarLink1.TabStop = False
        '
        'readonly1
        '
        Me.readonly1.Controls.Add(Me.MDLink)
        Me.readonly1.Controls.Add(Me.Period)
        Me.readonly1.Controls.Add(Me.MvmntType)
        Me.readonly1.Controls.Add(Me.MvmntTypeTextBox)
        Me.readonly1.Controls.Add(Me.PeriodTextBox)
        Me.readonly1.Dock = System.Windows.Forms.DockStyle.Top
        Me.readonly1.Location = New System.Drawing.Point(0, 25)
        Me.readonly1.Name = "readonly1"
        Me.readonly1.Size = New System.Drawing.Size(941, 47)
        Me.readonly1.TabIndex = 53
        '
        'MDLink
        '
        Me.MDLink.Location = New System.Drawing.Point(329, 18)
        Me.MDLink.Name = "MDLink"
        Me.MDLink.Size = New System.Drawing.Size(23, 20)
        Me.MDLink.TabIndex = 6
        Me.MDLink.Text = "..."
        Me.MDLink.Values.ExtraText = ""
        Me.MDLink.Values.Image = Nothing
        Me.MDLink.Values.Text = "..."
        '
        'Period
        '
        Me.Period.Location = New System.Drawing.Point(562, 15)
        Me.Period.Name = "Period"
        Me.Period.Size = New System.Drawing.Size(53, 20)
        Me.Period.TabIndex = 5
        Me.Period.Text = "Period"
        Me.Period.Values.ExtraText = ""
        Me.Period.Values.Image = Nothing
        Me.Period.Values.Text = "Period"
        '
        'MvmntType
        '
        Me.MvmntType.Location = New System.Drawing.Point(33, 16)
        Me.MvmntType.Name = "MvmntType"
        Me.MvmntType.Size = New System.Drawing.Size(114, 20)
        Me.MvmntType.TabIndex = 4
        Me.MvmntType.Text = "Movement Type"
        Me.MvmntType.Values.ExtraText = ""
        Me.MvmntType.Values.Image = Nothing
        Me.MvmntType.Values.Text = "Movement Type"
        '
        'ActionBar1
        '
        Me.ActionBar1.AutoSize = True
        Me.ActionBar1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ActionBar1.Cmds = New String(-1) {}
        Me.ActionBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionBar1.Location = New System.Drawing.Point(0, 0)
        Me.ActionBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionBar1.Name = "ActionBar1"
        Me.ActionBar1.Size = New System.Drawing.Size(941, 25)
        Me.ActionBar1.TabIndex = 54
        '
        'ConfirmPanel
        '
        Me.ConfirmPanel.Controls.Add(Me.lnkDocumentLink)
        Me.ConfirmPanel.Controls.Add(Me.btnOK)
        Me.ConfirmPanel.Controls.Add(Me.btnCancel)
        Me.ConfirmPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ConfirmPanel.Location = New System.Drawing.Point(0, 731)
        Me.ConfirmPanel.Name = "ConfirmPanel"
        Me.ConfirmPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbon
        Me.ConfirmPanel.Size = New System.Drawing.Size(941, 35)
        Me.ConfirmPanel.TabIndex = 2
        '
        'lnkDocumentLink
        '
        Me.lnkDocumentLink.Dock = System.Windows.Forms.DockStyle.Left
        Me.lnkDocumentLink.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.ItalicControl
        Me.lnkDocumentLink.Location = New System.Drawing.Point(0, 0)
        Me.lnkDocumentLink.Name = "lnkDocumentLink"
        Me.lnkDocumentLink.Size = New System.Drawing.Size(107, 35)
        Me.lnkDocumentLink.TabIndex = 2
        Me.lnkDocumentLink.Text = "Document Link"
        Me.lnkDocumentLink.Values.ExtraText = ""
        Me.lnkDocumentLink.Values.Image = Nothing
        Me.lnkDocumentLink.Values.Text = "Document Link"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.MlinesBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'MEUI
        '
        Me.Name = "MEUI"
        Me.Size = New System.Drawing.Size(943, 799)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.MlinesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.readonly1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.readonly1.ResumeLayout(False)
        Me.readonly1.PerformLayout()
        CType(Me.ConfirmPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConfirmPanel.ResumeLayout(False)
        Me.ConfirmPanel.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
