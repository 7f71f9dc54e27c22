<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LDUI
    Inherits UIGenPart

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the component designer
    ' It can be modified using the component designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LDUI))
        Dim PcT1Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT2Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT3Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT4Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT5Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT6Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT7Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT8Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PcT9Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CurrentPeriodTextBox = New System.Windows.Forms.TextBox()
        Me.LDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FromPeriodTextBox = New System.Windows.Forms.TextBox()
        Me.ToPeriodTextBox = New System.Windows.Forms.TextBox()
        Me.FromDateTextBox = New System.Windows.Forms.TextBox()
        Me.ToDateTextBox = New System.Windows.Forms.TextBox()
        Me.SequenceNDTextBox = New System.Windows.Forms.TextBox()
        Me.DayBookNDTextBox = New System.Windows.Forms.TextBox()
        Me.DiscountNDTextBox = New System.Windows.Forms.TextBox()
        Me.PaymentTermNDTextBox = New System.Windows.Forms.TextBox()
        Me.TaxNDTextBox = New System.Windows.Forms.TextBox()
        Me.ConvToleranceTextBox = New System.Windows.Forms.TextBox()
        Me.BaseAmountCodeTextBox = New System.Windows.Forms.TextBox()
        Me.JLFormatTextBox = New System.Windows.Forms.TextBox()
        Me.MaxPeriodTextBox = New System.Windows.Forms.TextBox()
        Me.ConsolidateRateTextBox = New System.Windows.Forms.TextBox()
        Me.BalanceByTextBox = New System.Windows.Forms.TextBox()
        Me.DTBNameTextBox = New System.Windows.Forms.TextBox()
        Me.DTB = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.BASEAMOUNT = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.CURRENTPERIOD = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.MAXPERIOD = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FROMPERIOD = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.TOPERIOD = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FROMDATE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.TODATE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.JLFORMAT = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FORCEJL = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FORCEJS = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.CONVTOLERANCE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.CONSOLIDATERATE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.BALANCEBY = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.SEQUENCEND = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DAYBOOKND = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.TAXND = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.PAYMENTTERMND = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DISCOUNTND = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.PERIOD_DATE_CONTROL = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.LISTINGREPORT = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.MULTICURRENCY = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge4 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.USING_ANAL = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.key = New System.Windows.Forms.Panel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.KryptonBorderEdge5 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.SYSNUMBERING = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.NextAllocationReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.NEXTALLOCATIONREFERENCE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.CNLink = New QueryLink()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonCheckBox1 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonCheckBox2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.QueryLink1 = New QueryLink()
        Me.RoughModeTextBox = New System.Windows.Forms.TextBox()
        Me.RoughMode = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.LDNavigator = New ComponentFactory.Krypton.Navigator.KryptonNavigator()
        Me.navGeneral = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.navCashLedger = New ComponentFactory.Krypton.Navigator.KryptonPage()
        Me.PcT9KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT8KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT7KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT6KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT5KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT4KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT3KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT2KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.PcT1KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        PcT1Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT2Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT3Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT4Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT5Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT6Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT7Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT8Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        PcT9Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.LDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LDNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LDNavigator.SuspendLayout()
        CType(Me.navGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navGeneral.SuspendLayout()
        CType(Me.navCashLedger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navCashLedger.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.LDNavigator)
        Me.WP.Controls.Add(Me.KryptonPanel1)
        resources.ApplyResources(Me.WP, "WP")
        '
        'Part
        '
        Me.Part.AllowButtonSpecToolTips = True
        resources.ApplyResources(Me.Part, "Part")
        Me.Part.ValuesPrimary.Description = resources.GetString("Part.ValuesPrimary.Description")
        Me.Part.ValuesPrimary.Heading = resources.GetString("Part.ValuesPrimary.Heading")
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = CType(resources.GetObject("Part.ValuesPrimary.ImageTransparentColor"), System.Drawing.Color)
        Me.Part.ValuesSecondary.Description = resources.GetString("Part.ValuesSecondary.Description")
        Me.Part.ValuesSecondary.Heading = resources.GetString("Part.ValuesSecondary.Heading")
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnFirst
        '
        resources.ApplyResources(Me.btnFirst, "btnFirst")
        '
        'btnPrevious
        '
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        '
        'btnLast
        '
        resources.ApplyResources(Me.btnLast, "btnLast")
        '
        'btnQuery
        '
        resources.ApplyResources(Me.btnQuery, "btnQuery")
        '
        'PcT1Label
        '
        resources.ApplyResources(PcT1Label, "PcT1Label")
        PcT1Label.Name = "PcT1Label"
        PcT1Label.Values.ExtraText = resources.GetString("PcT1Label.Values.ExtraText")
        PcT1Label.Values.Image = Nothing
        PcT1Label.Values.Text = resources.GetString("PcT1Label.Values.Text")
        '
        'PcT2Label
        '
        resources.ApplyResources(PcT2Label, "PcT2Label")
        PcT2Label.Name = "PcT2Label"
        PcT2Label.Values.ExtraText = resources.GetString("PcT2Label.Values.ExtraText")
        PcT2Label.Values.Image = Nothing
        PcT2Label.Values.Text = resources.GetString("PcT2Label.Values.Text")
        '
        'PcT3Label
        '
        resources.ApplyResources(PcT3Label, "PcT3Label")
        PcT3Label.Name = "PcT3Label"
        PcT3Label.Values.ExtraText = resources.GetString("PcT3Label.Values.ExtraText")
        PcT3Label.Values.Image = Nothing
        PcT3Label.Values.Text = resources.GetString("PcT3Label.Values.Text")
        '
        'PcT4Label
        '
        resources.ApplyResources(PcT4Label, "PcT4Label")
        PcT4Label.Name = "PcT4Label"
        PcT4Label.Values.ExtraText = resources.GetString("PcT4Label.Values.ExtraText")
        PcT4Label.Values.Image = Nothing
        PcT4Label.Values.Text = resources.GetString("PcT4Label.Values.Text")
        '
        'PcT5Label
        '
        resources.ApplyResources(PcT5Label, "PcT5Label")
        PcT5Label.Name = "PcT5Label"
        PcT5Label.Values.ExtraText = resources.GetString("PcT5Label.Values.ExtraText")
        PcT5Label.Values.Image = Nothing
        PcT5Label.Values.Text = resources.GetString("PcT5Label.Values.Text")
        '
        'PcT6Label
        '
        resources.ApplyResources(PcT6Label, "PcT6Label")
        PcT6Label.Name = "PcT6Label"
        PcT6Label.Values.ExtraText = resources.GetString("PcT6Label.Values.ExtraText")
        PcT6Label.Values.Image = Nothing
        PcT6Label.Values.Text = resources.GetString("PcT6Label.Values.Text")
        '
        'PcT7Label
        '
        resources.ApplyResources(PcT7Label, "PcT7Label")
        PcT7Label.Name = "PcT7Label"
        PcT7Label.Values.ExtraText = resources.GetString("PcT7Label.Values.ExtraText")
        PcT7Label.Values.Image = Nothing
        PcT7Label.Values.Text = resources.GetString("PcT7Label.Values.Text")
        '
        'PcT8Label
        '
        resources.ApplyResources(PcT8Label, "PcT8Label")
        PcT8Label.Name = "PcT8Label"
        PcT8Label.Values.ExtraText = resources.GetString("PcT8Label.Values.ExtraText")
        PcT8Label.Values.Image = Nothing
        PcT8Label.Values.Text = resources.GetString("PcT8Label.Values.Text")
        '
        'PcT9Label
        '
        resources.ApplyResources(PcT9Label, "PcT9Label")
        PcT9Label.Name = "PcT9Label"
        PcT9Label.Values.ExtraText = resources.GetString("PcT9Label.Values.ExtraText")
        PcT9Label.Values.Image = Nothing
        PcT9Label.Values.Text = resources.GetString("PcT9Label.Values.Text")
        '
        'CurrentPeriodTextBox
        '
        Me.CurrentPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "CurrentPeriod", True))
        resources.ApplyResources(Me.CurrentPeriodTextBox, "CurrentPeriodTextBox")
        Me.CurrentPeriodTextBox.Name = "CurrentPeriodTextBox"
        '
        'LDBindingSource
        '
        Me.LDBindingSource.AllowNew = True
        Me.LDBindingSource.DataSource = GetType(CYTERIA.BO.LA.LD)
        '
        'FromPeriodTextBox
        '
        Me.FromPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "FromPeriod", True))
        resources.ApplyResources(Me.FromPeriodTextBox, "FromPeriodTextBox")
        Me.FromPeriodTextBox.Name = "FromPeriodTextBox"
        Me.ToolTip1.SetToolTip(Me.FromPeriodTextBox, resources.GetString("FromPeriodTextBox.ToolTip"))
        '
        'ToPeriodTextBox
        '
        Me.ToPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "ToPeriod", True))
        resources.ApplyResources(Me.ToPeriodTextBox, "ToPeriodTextBox")
        Me.ToPeriodTextBox.Name = "ToPeriodTextBox"
        '
        'FromDateTextBox
        '
        Me.FromDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "FromDate", True))
        resources.ApplyResources(Me.FromDateTextBox, "FromDateTextBox")
        Me.FromDateTextBox.Name = "FromDateTextBox"
        '
        'ToDateTextBox
        '
        Me.ToDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "ToDate", True))
        resources.ApplyResources(Me.ToDateTextBox, "ToDateTextBox")
        Me.ToDateTextBox.Name = "ToDateTextBox"
        '
        'SequenceNDTextBox
        '
        Me.SequenceNDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SequenceNDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "SequenceND", True))
        resources.ApplyResources(Me.SequenceNDTextBox, "SequenceNDTextBox")
        Me.SequenceNDTextBox.Name = "SequenceNDTextBox"
        '
        'DayBookNDTextBox
        '
        Me.DayBookNDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DayBookNDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "DayBookND", True))
        resources.ApplyResources(Me.DayBookNDTextBox, "DayBookNDTextBox")
        Me.DayBookNDTextBox.Name = "DayBookNDTextBox"
        '
        'DiscountNDTextBox
        '
        Me.DiscountNDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DiscountNDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "DiscountND", True))
        resources.ApplyResources(Me.DiscountNDTextBox, "DiscountNDTextBox")
        Me.DiscountNDTextBox.Name = "DiscountNDTextBox"
        '
        'PaymentTermNDTextBox
        '
        Me.PaymentTermNDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PaymentTermNDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PaymentTermND", True))
        resources.ApplyResources(Me.PaymentTermNDTextBox, "PaymentTermNDTextBox")
        Me.PaymentTermNDTextBox.Name = "PaymentTermNDTextBox"
        '
        'TaxNDTextBox
        '
        Me.TaxNDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TaxNDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "TaxND", True))
        resources.ApplyResources(Me.TaxNDTextBox, "TaxNDTextBox")
        Me.TaxNDTextBox.Name = "TaxNDTextBox"
        '
        'ConvToleranceTextBox
        '
        Me.ConvToleranceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "ConvTolerance", True))
        resources.ApplyResources(Me.ConvToleranceTextBox, "ConvToleranceTextBox")
        Me.ConvToleranceTextBox.Name = "ConvToleranceTextBox"
        '
        'BaseAmountCodeTextBox
        '
        Me.BaseAmountCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BaseAmountCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "BaseAmountCode", True))
        resources.ApplyResources(Me.BaseAmountCodeTextBox, "BaseAmountCodeTextBox")
        Me.BaseAmountCodeTextBox.Name = "BaseAmountCodeTextBox"
        '
        'JLFormatTextBox
        '
        Me.JLFormatTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "JLFormat", True))
        resources.ApplyResources(Me.JLFormatTextBox, "JLFormatTextBox")
        Me.JLFormatTextBox.Name = "JLFormatTextBox"
        '
        'MaxPeriodTextBox
        '
        Me.MaxPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "MaxPeriod", True))
        resources.ApplyResources(Me.MaxPeriodTextBox, "MaxPeriodTextBox")
        Me.MaxPeriodTextBox.Name = "MaxPeriodTextBox"
        '
        'ConsolidateRateTextBox
        '
        Me.ConsolidateRateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "ConsolidateRate", True))
        resources.ApplyResources(Me.ConsolidateRateTextBox, "ConsolidateRateTextBox")
        Me.ConsolidateRateTextBox.Name = "ConsolidateRateTextBox"
        '
        'BalanceByTextBox
        '
        Me.BalanceByTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BalanceByTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "BalanceBy", True))
        resources.ApplyResources(Me.BalanceByTextBox, "BalanceByTextBox")
        Me.BalanceByTextBox.Name = "BalanceByTextBox"
        '
        'DTBNameTextBox
        '
        Me.DTBNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "DTBName", True))
        resources.ApplyResources(Me.DTBNameTextBox, "DTBNameTextBox")
        Me.DTBNameTextBox.Name = "DTBNameTextBox"
        Me.DTBNameTextBox.TabStop = False
        '
        'DTB
        '
        resources.ApplyResources(Me.DTB, "DTB")
        Me.DTB.Name = "DTB"
        Me.DTB.TabStop = False
        Me.DTB.Values.ExtraText = resources.GetString("DTB.Values.ExtraText")
        Me.DTB.Values.Image = Nothing
        Me.DTB.Values.Text = resources.GetString("DTB.Values.Text")
        '
        'BASEAMOUNT
        '
        resources.ApplyResources(Me.BASEAMOUNT, "BASEAMOUNT")
        Me.BASEAMOUNT.Name = "BASEAMOUNT"
        Me.BASEAMOUNT.TabStop = False
        Me.BASEAMOUNT.Values.ExtraText = resources.GetString("BASEAMOUNT.Values.ExtraText")
        Me.BASEAMOUNT.Values.Image = Nothing
        Me.BASEAMOUNT.Values.Text = resources.GetString("BASEAMOUNT.Values.Text")
        '
        'CURRENTPERIOD
        '
        resources.ApplyResources(Me.CURRENTPERIOD, "CURRENTPERIOD")
        Me.CURRENTPERIOD.Name = "CURRENTPERIOD"
        Me.CURRENTPERIOD.TabStop = False
        Me.CURRENTPERIOD.Values.ExtraText = resources.GetString("CURRENTPERIOD.Values.ExtraText")
        Me.CURRENTPERIOD.Values.Image = Nothing
        Me.CURRENTPERIOD.Values.Text = resources.GetString("CURRENTPERIOD.Values.Text")
        '
        'MAXPERIOD
        '
        resources.ApplyResources(Me.MAXPERIOD, "MAXPERIOD")
        Me.MAXPERIOD.Name = "MAXPERIOD"
        Me.MAXPERIOD.TabStop = False
        Me.MAXPERIOD.Values.ExtraText = resources.GetString("MAXPERIOD.Values.ExtraText")
        Me.MAXPERIOD.Values.Image = Nothing
        Me.MAXPERIOD.Values.Text = resources.GetString("MAXPERIOD.Values.Text")
        '
        'FROMPERIOD
        '
        resources.ApplyResources(Me.FROMPERIOD, "FROMPERIOD")
        Me.FROMPERIOD.Name = "FROMPERIOD"
        Me.FROMPERIOD.TabStop = False
        Me.FROMPERIOD.Values.ExtraText = resources.GetString("FROMPERIOD.Values.ExtraText")
        Me.FROMPERIOD.Values.Image = Nothing
        Me.FROMPERIOD.Values.Text = resources.GetString("FROMPERIOD.Values.Text")
        '
        'TOPERIOD
        '
        resources.ApplyResources(Me.TOPERIOD, "TOPERIOD")
        Me.TOPERIOD.Name = "TOPERIOD"
        Me.TOPERIOD.TabStop = False
        Me.TOPERIOD.Values.ExtraText = resources.GetString("TOPERIOD.Values.ExtraText")
        Me.TOPERIOD.Values.Image = Nothing
        Me.TOPERIOD.Values.Text = resources.GetString("TOPERIOD.Values.Text")
        '
        'FROMDATE
        '
        resources.ApplyResources(Me.FROMDATE, "FROMDATE")
        Me.FROMDATE.Name = "FROMDATE"
        Me.FROMDATE.TabStop = False
        Me.FROMDATE.Values.ExtraText = resources.GetString("FROMDATE.Values.ExtraText")
        Me.FROMDATE.Values.Image = Nothing
        Me.FROMDATE.Values.Text = resources.GetString("FROMDATE.Values.Text")
        '
        'TODATE
        '
        resources.ApplyResources(Me.TODATE, "TODATE")
        Me.TODATE.Name = "TODATE"
        Me.TODATE.TabStop = False
        Me.TODATE.Values.ExtraText = resources.GetString("TODATE.Values.ExtraText")
        Me.TODATE.Values.Image = Nothing
        Me.TODATE.Values.Text = resources.GetString("TODATE.Values.Text")
        '
        'JLFORMAT
        '
        resources.ApplyResources(Me.JLFORMAT, "JLFORMAT")
        Me.JLFORMAT.Name = "JLFORMAT"
        Me.JLFORMAT.TabStop = False
        Me.JLFORMAT.Values.ExtraText = resources.GetString("JLFORMAT.Values.ExtraText")
        Me.JLFORMAT.Values.Image = Nothing
        Me.JLFORMAT.Values.Text = resources.GetString("JLFORMAT.Values.Text")
        '
        'FORCEJL
        '
        resources.ApplyResources(Me.FORCEJL, "FORCEJL")
        Me.FORCEJL.Name = "FORCEJL"
        Me.FORCEJL.TabStop = False
        Me.FORCEJL.Values.ExtraText = resources.GetString("FORCEJL.Values.ExtraText")
        Me.FORCEJL.Values.Image = Nothing
        Me.FORCEJL.Values.Text = resources.GetString("FORCEJL.Values.Text")
        '
        'FORCEJS
        '
        resources.ApplyResources(Me.FORCEJS, "FORCEJS")
        Me.FORCEJS.Name = "FORCEJS"
        Me.FORCEJS.TabStop = False
        Me.FORCEJS.Values.ExtraText = resources.GetString("FORCEJS.Values.ExtraText")
        Me.FORCEJS.Values.Image = Nothing
        Me.FORCEJS.Values.Text = resources.GetString("FORCEJS.Values.Text")
        '
        'CONVTOLERANCE
        '
        resources.ApplyResources(Me.CONVTOLERANCE, "CONVTOLERANCE")
        Me.CONVTOLERANCE.Name = "CONVTOLERANCE"
        Me.CONVTOLERANCE.TabStop = False
        Me.CONVTOLERANCE.Values.ExtraText = resources.GetString("CONVTOLERANCE.Values.ExtraText")
        Me.CONVTOLERANCE.Values.Image = Nothing
        Me.CONVTOLERANCE.Values.Text = resources.GetString("CONVTOLERANCE.Values.Text")
        '
        'CONSOLIDATERATE
        '
        resources.ApplyResources(Me.CONSOLIDATERATE, "CONSOLIDATERATE")
        Me.CONSOLIDATERATE.Name = "CONSOLIDATERATE"
        Me.CONSOLIDATERATE.TabStop = False
        Me.CONSOLIDATERATE.Values.ExtraText = resources.GetString("CONSOLIDATERATE.Values.ExtraText")
        Me.CONSOLIDATERATE.Values.Image = Nothing
        Me.CONSOLIDATERATE.Values.Text = resources.GetString("CONSOLIDATERATE.Values.Text")
        '
        'BALANCEBY
        '
        resources.ApplyResources(Me.BALANCEBY, "BALANCEBY")
        Me.BALANCEBY.Name = "BALANCEBY"
        Me.BALANCEBY.TabStop = False
        Me.BALANCEBY.Values.ExtraText = resources.GetString("BALANCEBY.Values.ExtraText")
        Me.BALANCEBY.Values.Image = Nothing
        Me.BALANCEBY.Values.Text = resources.GetString("BALANCEBY.Values.Text")
        '
        'SEQUENCEND
        '
        resources.ApplyResources(Me.SEQUENCEND, "SEQUENCEND")
        Me.SEQUENCEND.Name = "SEQUENCEND"
        Me.SEQUENCEND.TabStop = False
        Me.SEQUENCEND.Values.ExtraText = resources.GetString("SEQUENCEND.Values.ExtraText")
        Me.SEQUENCEND.Values.Image = Nothing
        Me.SEQUENCEND.Values.Text = resources.GetString("SEQUENCEND.Values.Text")
        '
        'DAYBOOKND
        '
        resources.ApplyResources(Me.DAYBOOKND, "DAYBOOKND")
        Me.DAYBOOKND.Name = "DAYBOOKND"
        Me.DAYBOOKND.TabStop = False
        Me.DAYBOOKND.Values.ExtraText = resources.GetString("DAYBOOKND.Values.ExtraText")
        Me.DAYBOOKND.Values.Image = Nothing
        Me.DAYBOOKND.Values.Text = resources.GetString("DAYBOOKND.Values.Text")
        '
        'TAXND
        '
        resources.ApplyResources(Me.TAXND, "TAXND")
        Me.TAXND.Name = "TAXND"
        Me.TAXND.TabStop = False
        Me.TAXND.Values.ExtraText = resources.GetString("TAXND.Values.ExtraText")
        Me.TAXND.Values.Image = Nothing
        Me.TAXND.Values.Text = resources.GetString("TAXND.Values.Text")
        '
        'PAYMENTTERMND
        '
        resources.ApplyResources(Me.PAYMENTTERMND, "PAYMENTTERMND")
        Me.PAYMENTTERMND.Name = "PAYMENTTERMND"
        Me.PAYMENTTERMND.TabStop = False
        Me.PAYMENTTERMND.Values.ExtraText = resources.GetString("PAYMENTTERMND.Values.ExtraText")
        Me.PAYMENTTERMND.Values.Image = Nothing
        Me.PAYMENTTERMND.Values.Text = resources.GetString("PAYMENTTERMND.Values.Text")
        '
        'DISCOUNTND
        '
        resources.ApplyResources(Me.DISCOUNTND, "DISCOUNTND")
        Me.DISCOUNTND.Name = "DISCOUNTND"
        Me.DISCOUNTND.TabStop = False
        Me.DISCOUNTND.Values.ExtraText = resources.GetString("DISCOUNTND.Values.ExtraText")
        Me.DISCOUNTND.Values.Image = Nothing
        Me.DISCOUNTND.Values.Text = resources.GetString("DISCOUNTND.Values.Text")
        '
        'KryptonBorderEdge3
        '
        resources.ApplyResources(Me.KryptonBorderEdge3, "KryptonBorderEdge3")
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge3.TabStop = False
        '
        'PERIOD_DATE_CONTROL
        '
        Me.PERIOD_DATE_CONTROL.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        resources.ApplyResources(Me.PERIOD_DATE_CONTROL, "PERIOD_DATE_CONTROL")
        Me.PERIOD_DATE_CONTROL.Name = "PERIOD_DATE_CONTROL"
        Me.PERIOD_DATE_CONTROL.TabStop = False
        Me.PERIOD_DATE_CONTROL.Values.ExtraText = resources.GetString("PERIOD_DATE_CONTROL.Values.ExtraText")
        Me.PERIOD_DATE_CONTROL.Values.Image = Nothing
        Me.PERIOD_DATE_CONTROL.Values.Text = resources.GetString("PERIOD_DATE_CONTROL.Values.Text")
        '
        'KryptonBorderEdge1
        '
        resources.ApplyResources(Me.KryptonBorderEdge1, "KryptonBorderEdge1")
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge1.TabStop = False
        '
        'LISTINGREPORT
        '
        Me.LISTINGREPORT.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        resources.ApplyResources(Me.LISTINGREPORT, "LISTINGREPORT")
        Me.LISTINGREPORT.Name = "LISTINGREPORT"
        Me.LISTINGREPORT.TabStop = False
        Me.LISTINGREPORT.Values.ExtraText = resources.GetString("LISTINGREPORT.Values.ExtraText")
        Me.LISTINGREPORT.Values.Image = Nothing
        Me.LISTINGREPORT.Values.Text = resources.GetString("LISTINGREPORT.Values.Text")
        '
        'KryptonBorderEdge2
        '
        resources.ApplyResources(Me.KryptonBorderEdge2, "KryptonBorderEdge2")
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge2.TabStop = False
        '
        'MULTICURRENCY
        '
        Me.MULTICURRENCY.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        resources.ApplyResources(Me.MULTICURRENCY, "MULTICURRENCY")
        Me.MULTICURRENCY.Name = "MULTICURRENCY"
        Me.MULTICURRENCY.TabStop = False
        Me.MULTICURRENCY.Values.ExtraText = resources.GetString("MULTICURRENCY.Values.ExtraText")
        Me.MULTICURRENCY.Values.Image = Nothing
        Me.MULTICURRENCY.Values.Text = resources.GetString("MULTICURRENCY.Values.Text")
        '
        'KryptonBorderEdge4
        '
        resources.ApplyResources(Me.KryptonBorderEdge4, "KryptonBorderEdge4")
        Me.KryptonBorderEdge4.Name = "KryptonBorderEdge4"
        Me.KryptonBorderEdge4.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge4.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge4.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge4.TabStop = False
        '
        'USING_ANAL
        '
        Me.USING_ANAL.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        resources.ApplyResources(Me.USING_ANAL, "USING_ANAL")
        Me.USING_ANAL.Name = "USING_ANAL"
        Me.USING_ANAL.TabStop = False
        Me.USING_ANAL.Values.ExtraText = resources.GetString("USING_ANAL.Values.ExtraText")
        Me.USING_ANAL.Values.Image = Nothing
        Me.USING_ANAL.Values.Text = resources.GetString("USING_ANAL.Values.Text")
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.key, "key")
        Me.key.Name = "key"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.LDBindingSource
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'KryptonBorderEdge5
        '
        resources.ApplyResources(Me.KryptonBorderEdge5, "KryptonBorderEdge5")
        Me.KryptonBorderEdge5.Name = "KryptonBorderEdge5"
        Me.KryptonBorderEdge5.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge5.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge5.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge5.TabStop = False
        '
        'SYSNUMBERING
        '
        Me.SYSNUMBERING.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        resources.ApplyResources(Me.SYSNUMBERING, "SYSNUMBERING")
        Me.SYSNUMBERING.Name = "SYSNUMBERING"
        Me.SYSNUMBERING.TabStop = False
        Me.SYSNUMBERING.Values.ExtraText = resources.GetString("SYSNUMBERING.Values.ExtraText")
        Me.SYSNUMBERING.Values.Image = Nothing
        Me.SYSNUMBERING.Values.Text = resources.GetString("SYSNUMBERING.Values.Text")
        '
        'NextAllocationReferenceTextBox
        '
        Me.NextAllocationReferenceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "NextAllocationReference", True))
        resources.ApplyResources(Me.NextAllocationReferenceTextBox, "NextAllocationReferenceTextBox")
        Me.NextAllocationReferenceTextBox.Name = "NextAllocationReferenceTextBox"
        '
        'NEXTALLOCATIONREFERENCE
        '
        resources.ApplyResources(Me.NEXTALLOCATIONREFERENCE, "NEXTALLOCATIONREFERENCE")
        Me.NEXTALLOCATIONREFERENCE.Name = "NEXTALLOCATIONREFERENCE"
        Me.NEXTALLOCATIONREFERENCE.TabStop = False
        Me.NEXTALLOCATIONREFERENCE.Values.ExtraText = resources.GetString("NEXTALLOCATIONREFERENCE.Values.ExtraText")
        Me.NEXTALLOCATIONREFERENCE.Values.Image = Nothing
        Me.NEXTALLOCATIONREFERENCE.Values.Text = resources.GetString("NEXTALLOCATIONREFERENCE.Values.Text")
        '
        'CNLink
        '
        resources.ApplyResources(Me.CNLink, "CNLink")
        Me.CNLink.BackColor = System.Drawing.Color.Transparent
        Me.CNLink.DescriptionLabel = Nothing
        Me.CNLink.LinkLabel = Nothing
        Me.CNLink.LinkSourceCode = "CN"
        Me.CNLink.LinkTextBox = Me.BaseAmountCodeTextBox
        Me.CNLink.Name = "CNLink"
        Me.CNLink.Prompt = ""
        Me.CNLink.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'KryptonCheckBox1
        '
        Me.KryptonCheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.LDBindingSource, "ForceJL", True))
        resources.ApplyResources(Me.KryptonCheckBox1, "KryptonCheckBox1")
        Me.KryptonCheckBox1.Name = "KryptonCheckBox1"
        Me.KryptonCheckBox1.Values.ExtraText = resources.GetString("KryptonCheckBox1.Values.ExtraText")
        Me.KryptonCheckBox1.Values.Image = Nothing
        Me.KryptonCheckBox1.Values.Text = resources.GetString("KryptonCheckBox1.Values.Text")
        '
        'KryptonCheckBox2
        '
        Me.KryptonCheckBox2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.LDBindingSource, "ForceJS", True))
        resources.ApplyResources(Me.KryptonCheckBox2, "KryptonCheckBox2")
        Me.KryptonCheckBox2.Name = "KryptonCheckBox2"
        Me.KryptonCheckBox2.Values.ExtraText = resources.GetString("KryptonCheckBox2.Values.ExtraText")
        Me.KryptonCheckBox2.Values.Image = Nothing
        Me.KryptonCheckBox2.Values.Text = resources.GetString("KryptonCheckBox2.Values.Text")
        '
        'QueryLink1
        '
        resources.ApplyResources(Me.QueryLink1, "QueryLink1")
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "RD"
        Me.QueryLink1.LinkTextBox = Me.JLFormatTextBox
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.TabStop = False
        '
        'RoughModeTextBox
        '
        Me.RoughModeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "RoughMode", True))
        resources.ApplyResources(Me.RoughModeTextBox, "RoughModeTextBox")
        Me.RoughModeTextBox.Name = "RoughModeTextBox"
        '
        'RoughMode
        '
        resources.ApplyResources(Me.RoughMode, "RoughMode")
        Me.RoughMode.Name = "RoughMode"
        Me.RoughMode.TabStop = False
        Me.RoughMode.Values.ExtraText = resources.GetString("RoughMode.Values.ExtraText")
        Me.RoughMode.Values.Image = Nothing
        Me.RoughMode.Values.Text = resources.GetString("RoughMode.Values.Text")
        '
        'LDNavigator
        '
        Me.LDNavigator.Bar.BarOrientation = ComponentFactory.Krypton.Toolkit.VisualOrientation.Bottom
        Me.LDNavigator.Bar.TabBorderStyle = CType(19, ComponentFactory.Krypton.Toolkit.TabBorderStyle)
        Me.LDNavigator.Button.ButtonDisplayLogic = ComponentFactory.Krypton.Navigator.ButtonDisplayLogic.None
        Me.LDNavigator.Button.CloseButton.ExtraText = resources.GetString("LDNavigator.Button.CloseButton.ExtraText")
        Me.LDNavigator.Button.CloseButton.Image = Nothing
        Me.LDNavigator.Button.CloseButton.Text = resources.GetString("LDNavigator.Button.CloseButton.Text")
        Me.LDNavigator.Button.CloseButton.UniqueName = "8959611083D7425A8959611083D7425A"
        Me.LDNavigator.Button.CloseButtonAction = ComponentFactory.Krypton.Navigator.CloseButtonAction.None
        Me.LDNavigator.Button.CloseButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Logic
        Me.LDNavigator.Button.ContextButton.ExtraText = resources.GetString("LDNavigator.Button.ContextButton.ExtraText")
        Me.LDNavigator.Button.ContextButton.Image = Nothing
        Me.LDNavigator.Button.ContextButton.Text = resources.GetString("LDNavigator.Button.ContextButton.Text")
        Me.LDNavigator.Button.ContextButton.UniqueName = "C171343FB6DC49ABC171343FB6DC49AB"
        Me.LDNavigator.Button.NextButton.ExtraText = resources.GetString("LDNavigator.Button.NextButton.ExtraText")
        Me.LDNavigator.Button.NextButton.Image = Nothing
        Me.LDNavigator.Button.NextButton.Text = resources.GetString("LDNavigator.Button.NextButton.Text")
        Me.LDNavigator.Button.NextButton.UniqueName = "6FED189F95044F0E6FED189F95044F0E"
        Me.LDNavigator.Button.PreviousButton.ExtraText = resources.GetString("LDNavigator.Button.PreviousButton.ExtraText")
        Me.LDNavigator.Button.PreviousButton.Image = Nothing
        Me.LDNavigator.Button.PreviousButton.Text = resources.GetString("LDNavigator.Button.PreviousButton.Text")
        Me.LDNavigator.Button.PreviousButton.UniqueName = "56338381715C4F4256338381715C4F42"
        resources.ApplyResources(Me.LDNavigator, "LDNavigator")
        Me.LDNavigator.Group.GroupBorderStyle = CType(53, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.LDNavigator.Header.HeaderValuesPrimary.Description = resources.GetString("LDNavigator.Header.HeaderValuesPrimary.Description")
        Me.LDNavigator.Header.HeaderValuesPrimary.Heading = resources.GetString("LDNavigator.Header.HeaderValuesPrimary.Heading")
        Me.LDNavigator.Header.HeaderValuesPrimary.Image = Nothing
        Me.LDNavigator.Header.HeaderValuesSecondary.Description = resources.GetString("LDNavigator.Header.HeaderValuesSecondary.Description")
        Me.LDNavigator.Header.HeaderValuesSecondary.Heading = resources.GetString("LDNavigator.Header.HeaderValuesSecondary.Heading")
        Me.LDNavigator.Header.HeaderValuesSecondary.Image = Nothing
        Me.LDNavigator.Name = "LDNavigator"
        Me.LDNavigator.NavigatorMode = CType(5, ComponentFactory.Krypton.Navigator.NavigatorMode)
        Me.LDNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.LDNavigator.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.navGeneral, Me.navCashLedger})
        Me.LDNavigator.SelectedIndex = 1
        Me.LDNavigator.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.LDNavigator.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.LDNavigator.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.LDNavigator.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.LDNavigator.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.LDNavigator.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.LDNavigator.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.LDNavigator.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.LDNavigator.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.LDNavigator.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.LDNavigator.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'navGeneral
        '
        Me.navGeneral.Controls.Add(Me.LISTINGREPORT)
        Me.navGeneral.Controls.Add(Me.SequenceNDTextBox)
        Me.navGeneral.Controls.Add(Me.KryptonCheckBox2)
        Me.navGeneral.Controls.Add(Me.DayBookNDTextBox)
        Me.navGeneral.Controls.Add(Me.KryptonCheckBox1)
        Me.navGeneral.Controls.Add(Me.DiscountNDTextBox)
        Me.navGeneral.Controls.Add(Me.QueryLink1)
        Me.navGeneral.Controls.Add(Me.PaymentTermNDTextBox)
        Me.navGeneral.Controls.Add(Me.TaxNDTextBox)
        Me.navGeneral.Controls.Add(Me.NextAllocationReferenceTextBox)
        Me.navGeneral.Controls.Add(Me.JLFormatTextBox)
        Me.navGeneral.Controls.Add(Me.KryptonBorderEdge5)
        Me.navGeneral.Controls.Add(Me.JLFORMAT)
        Me.navGeneral.Controls.Add(Me.SYSNUMBERING)
        Me.navGeneral.Controls.Add(Me.NEXTALLOCATIONREFERENCE)
        Me.navGeneral.Controls.Add(Me.FORCEJL)
        Me.navGeneral.Controls.Add(Me.KryptonBorderEdge4)
        Me.navGeneral.Controls.Add(Me.FORCEJS)
        Me.navGeneral.Controls.Add(Me.USING_ANAL)
        Me.navGeneral.Controls.Add(Me.SEQUENCEND)
        Me.navGeneral.Controls.Add(Me.DAYBOOKND)
        Me.navGeneral.Controls.Add(Me.TAXND)
        Me.navGeneral.Controls.Add(Me.KryptonBorderEdge1)
        Me.navGeneral.Controls.Add(Me.PAYMENTTERMND)
        Me.navGeneral.Controls.Add(Me.DISCOUNTND)
        Me.navGeneral.MinimumSize = New System.Drawing.Size(50, 50)
        Me.navGeneral.Name = "navGeneral"
        Me.navGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.navGeneral, "navGeneral")
        Me.navGeneral.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navGeneral.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navGeneral.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navGeneral.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navGeneral.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navGeneral.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navGeneral.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navGeneral.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navGeneral.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navGeneral.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navGeneral.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navGeneral.UniqueName = "B9AF73736E534A49B9AF73736E534A49"
        '
        'navCashLedger
        '
        Me.navCashLedger.Controls.Add(PcT9Label)
        Me.navCashLedger.Controls.Add(Me.PcT9KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT8Label)
        Me.navCashLedger.Controls.Add(Me.PcT8KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT7Label)
        Me.navCashLedger.Controls.Add(Me.PcT7KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT6Label)
        Me.navCashLedger.Controls.Add(Me.PcT6KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT5Label)
        Me.navCashLedger.Controls.Add(Me.PcT5KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT4Label)
        Me.navCashLedger.Controls.Add(Me.PcT4KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT3Label)
        Me.navCashLedger.Controls.Add(Me.PcT3KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT2Label)
        Me.navCashLedger.Controls.Add(Me.PcT2KryptonTextBox)
        Me.navCashLedger.Controls.Add(PcT1Label)
        Me.navCashLedger.Controls.Add(Me.PcT1KryptonTextBox)
        Me.navCashLedger.MinimumSize = New System.Drawing.Size(50, 50)
        Me.navCashLedger.Name = "navCashLedger"
        Me.navCashLedger.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.navCashLedger, "navCashLedger")
        Me.navCashLedger.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navCashLedger.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navCashLedger.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navCashLedger.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navCashLedger.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navCashLedger.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.navCashLedger.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.navCashLedger.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.navCashLedger.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.navCashLedger.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.navCashLedger.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.navCashLedger.UniqueName = "39C81F6DDB39449F39C81F6DDB39449F"
        '
        'PcT9KryptonTextBox
        '
        Me.PcT9KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT9", True))
        resources.ApplyResources(Me.PcT9KryptonTextBox, "PcT9KryptonTextBox")
        Me.PcT9KryptonTextBox.Name = "PcT9KryptonTextBox"
        '
        'PcT8KryptonTextBox
        '
        Me.PcT8KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT8", True))
        resources.ApplyResources(Me.PcT8KryptonTextBox, "PcT8KryptonTextBox")
        Me.PcT8KryptonTextBox.Name = "PcT8KryptonTextBox"
        '
        'PcT7KryptonTextBox
        '
        Me.PcT7KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT7", True))
        resources.ApplyResources(Me.PcT7KryptonTextBox, "PcT7KryptonTextBox")
        Me.PcT7KryptonTextBox.Name = "PcT7KryptonTextBox"
        '
        'PcT6KryptonTextBox
        '
        Me.PcT6KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT6", True))
        resources.ApplyResources(Me.PcT6KryptonTextBox, "PcT6KryptonTextBox")
        Me.PcT6KryptonTextBox.Name = "PcT6KryptonTextBox"
        '
        'PcT5KryptonTextBox
        '
        Me.PcT5KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT5", True))
        resources.ApplyResources(Me.PcT5KryptonTextBox, "PcT5KryptonTextBox")
        Me.PcT5KryptonTextBox.Name = "PcT5KryptonTextBox"
        '
        'PcT4KryptonTextBox
        '
        Me.PcT4KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT4", True))
        resources.ApplyResources(Me.PcT4KryptonTextBox, "PcT4KryptonTextBox")
        Me.PcT4KryptonTextBox.Name = "PcT4KryptonTextBox"
        '
        'PcT3KryptonTextBox
        '
        Me.PcT3KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT3", True))
        resources.ApplyResources(Me.PcT3KryptonTextBox, "PcT3KryptonTextBox")
        Me.PcT3KryptonTextBox.Name = "PcT3KryptonTextBox"
        '
        'PcT2KryptonTextBox
        '
        Me.PcT2KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT2", True))
        resources.ApplyResources(Me.PcT2KryptonTextBox, "PcT2KryptonTextBox")
        Me.PcT2KryptonTextBox.Name = "PcT2KryptonTextBox"
        '
        'PcT1KryptonTextBox
        '
        Me.PcT1KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LDBindingSource, "PcT1", True))
        resources.ApplyResources(Me.PcT1KryptonTextBox, "PcT1KryptonTextBox")
        Me.PcT1KryptonTextBox.Name = "PcT1KryptonTextBox"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.RoughModeTextBox)
        Me.KryptonPanel1.Controls.Add(Me.CNLink)
        Me.KryptonPanel1.Controls.Add(Me.key)
        Me.KryptonPanel1.Controls.Add(Me.KryptonBorderEdge2)
        Me.KryptonPanel1.Controls.Add(Me.MULTICURRENCY)
        Me.KryptonPanel1.Controls.Add(Me.KryptonBorderEdge3)
        Me.KryptonPanel1.Controls.Add(Me.PERIOD_DATE_CONTROL)
        Me.KryptonPanel1.Controls.Add(Me.RoughMode)
        Me.KryptonPanel1.Controls.Add(Me.BALANCEBY)
        Me.KryptonPanel1.Controls.Add(Me.CONSOLIDATERATE)
        Me.KryptonPanel1.Controls.Add(Me.CONVTOLERANCE)
        Me.KryptonPanel1.Controls.Add(Me.TODATE)
        Me.KryptonPanel1.Controls.Add(Me.FROMDATE)
        Me.KryptonPanel1.Controls.Add(Me.TOPERIOD)
        Me.KryptonPanel1.Controls.Add(Me.FROMPERIOD)
        Me.KryptonPanel1.Controls.Add(Me.MAXPERIOD)
        Me.KryptonPanel1.Controls.Add(Me.CURRENTPERIOD)
        Me.KryptonPanel1.Controls.Add(Me.BASEAMOUNT)
        Me.KryptonPanel1.Controls.Add(Me.DTB)
        Me.KryptonPanel1.Controls.Add(Me.DTBNameTextBox)
        Me.KryptonPanel1.Controls.Add(Me.BalanceByTextBox)
        Me.KryptonPanel1.Controls.Add(Me.ConsolidateRateTextBox)
        Me.KryptonPanel1.Controls.Add(Me.MaxPeriodTextBox)
        Me.KryptonPanel1.Controls.Add(Me.BaseAmountCodeTextBox)
        Me.KryptonPanel1.Controls.Add(Me.ConvToleranceTextBox)
        Me.KryptonPanel1.Controls.Add(Me.ToDateTextBox)
        Me.KryptonPanel1.Controls.Add(Me.FromDateTextBox)
        Me.KryptonPanel1.Controls.Add(Me.ToPeriodTextBox)
        Me.KryptonPanel1.Controls.Add(Me.FromPeriodTextBox)
        Me.KryptonPanel1.Controls.Add(Me.CurrentPeriodTextBox)
        resources.ApplyResources(Me.KryptonPanel1, "KryptonPanel1")
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'LDUI
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "LDUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.LDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LDNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LDNavigator.ResumeLayout(False)
        CType(Me.navGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navGeneral.ResumeLayout(False)
        Me.navGeneral.PerformLayout()
        CType(Me.navCashLedger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navCashLedger.ResumeLayout(False)
        Me.navCashLedger.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CurrentPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ToDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FromDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FromPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DiscountNDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DayBookNDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SequenceNDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BaseAmountCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConvToleranceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TaxNDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PaymentTermNDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MaxPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents JLFormatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BalanceByTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConsolidateRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DTBNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DISCOUNTND As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PAYMENTTERMND As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TAXND As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DAYBOOKND As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SEQUENCEND As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BALANCEBY As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CONSOLIDATERATE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CONVTOLERANCE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FORCEJS As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FORCEJL As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JLFORMAT As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TODATE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FROMDATE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TOPERIOD As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FROMPERIOD As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents MAXPERIOD As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CURRENTPERIOD As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BASEAMOUNT As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DTB As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents PERIOD_DATE_CONTROL As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge4 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents USING_ANAL As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents MULTICURRENCY As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents LISTINGREPORT As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents KryptonBorderEdge5 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents SYSNUMBERING As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NextAllocationReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NEXTALLOCATIONREFERENCE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CNLink As QueryLink
    Friend WithEvents KryptonCheckBox2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents RoughModeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RoughMode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LDNavigator As ComponentFactory.Krypton.Navigator.KryptonNavigator
    Friend WithEvents navGeneral As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents navCashLedger As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PcT9KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT8KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT7KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT6KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT5KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT4KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT3KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT2KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PcT1KryptonTextBox As System.Windows.Forms.TextBox
End Class
