Partial Class IRUI
    Inherits CYTERIA.UI.UIGenPart

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim PickByXDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AssemblyLevel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ProcessComp As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim SchoolYearLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ClassGroupLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ItemGroupLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim IsServiceLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim VATRateLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim DueDateLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim OverDueRateLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IRUI))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.KPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.AltItemCodeTextBox = New System.Windows.Forms.TextBox
        Me.IRBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.IRLink = New CYTERIA.UI.QueryLink
        Me.ItemCodeTextBox = New System.Windows.Forms.TextBox
        Me.lnkDescription = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.COMMENTS = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CommCodeTextBox = New System.Windows.Forms.TextBox
        Me.COMMCODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CommentsTextBox = New System.Windows.Forms.TextBox
        Me.ALTITEMCODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LOOKUP = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ITEMCODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonNavigator1 = New ComponentFactory.Krypton.Navigator.KryptonNavigator
        Me.GENERAL = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.OverDueRateTextBox = New System.Windows.Forms.TextBox
        Me.CalendarLink5 = New velvatix.UI.CalendarLink
        Me.DueDateTextBox = New System.Windows.Forms.TextBox
        Me.lbGeneral = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbControl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UnitSaleTextBox = New System.Windows.Forms.TextBox
        Me.lbAssemblyLevel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UnitStockTextBox = New System.Windows.Forms.TextBox
        Me.lbAllocation = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UnitWghtTextBox = New System.Windows.Forms.TextBox
        Me.StFreqTextBox = New System.Windows.Forms.TextBox
        Me.ProcessCompTextBox = New System.Windows.Forms.TextBox
        Me.SuppCntrlTextBox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge7 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.CustCntrlTextBox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge6 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.UNITSALE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge5 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.StFreq = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge4 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.UNITSTOCK = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssemblyLevelTextBox = New System.Windows.Forms.TextBox
        Me.SuppCntrl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PickByXDateCheckBox = New System.Windows.Forms.CheckBox
        Me.UNITWGHT = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AllocMethTextBox = New System.Windows.Forms.TextBox
        Me.AllocMeth = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CustCntrl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.VALUE = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.COSTINGVALUE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CalendarLink4 = New velvatix.UI.CalendarLink
        Me.NextDate4TextBox = New System.Windows.Forms.TextBox
        Me.NEXTDATE4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LatCostTextBox = New System.Windows.Forms.TextBox
        Me.CalendarLink3 = New velvatix.UI.CalendarLink
        Me.NextDate3TextBox = New System.Windows.Forms.TextBox
        Me.NEXTDATE3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AveCostTextBox = New System.Windows.Forms.TextBox
        Me.CalendarLink2 = New velvatix.UI.CalendarLink
        Me.NextDate2TextBox = New System.Windows.Forms.TextBox
        Me.NEXTDATE2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StdCostTextBox = New System.Windows.Forms.TextBox
        Me.CalendarLink1 = New velvatix.UI.CalendarLink
        Me.NextDate1TextBox = New System.Windows.Forms.TextBox
        Me.NEXTDATE1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DefPurchPriceTextBox = New System.Windows.Forms.TextBox
        Me.NEXTPRICE4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UpdPurchPriceTextBox = New System.Windows.Forms.TextBox
        Me.BASEPRICE4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BasePrice1TextBox = New System.Windows.Forms.TextBox
        Me.NEXTPRICE3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BasePrice2TextBox = New System.Windows.Forms.TextBox
        Me.BASEPRICE3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BasePrice3TextBox = New System.Windows.Forms.TextBox
        Me.NEXTPRICE2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BasePrice4TextBox = New System.Windows.Forms.TextBox
        Me.BASEPRICE2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NextPrice1TextBox = New System.Windows.Forms.TextBox
        Me.NextPrice2TextBox = New System.Windows.Forms.TextBox
        Me.NextPrice3TextBox = New System.Windows.Forms.TextBox
        Me.NextPrice4TextBox = New System.Windows.Forms.TextBox
        Me.NEXTPRICE1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BASEPRICE1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UPDPURCHPRICE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AVECOST = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PRICEUPDATEPLANNING = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DEFPURCHPRICE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PURCHASEPRICE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LATCOST = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.STDCOST = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.ANAL_I = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.VATRateTextBox = New System.Windows.Forms.TextBox
        Me.IsServiceKryptonCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.ItemGroupTextBox = New System.Windows.Forms.TextBox
        Me.ClassGroupTextBox = New System.Windows.Forms.TextBox
        Me.SchoolYearTextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkI9 = New CYTERIA.UI.QueryLink
        Me.lbAnalI9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalI9TextBox = New System.Windows.Forms.TextBox
        Me.SYLink = New CYTERIA.UI.QueryLink
        Me.QueryLinkI8 = New CYTERIA.UI.QueryLink
        Me.lbAnalI8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalI8TextBox = New System.Windows.Forms.TextBox
        Me.ItemGroupLink = New CYTERIA.UI.QueryLink
        Me.QueryLinkI7 = New CYTERIA.UI.QueryLink
        Me.lbAnalI7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalI7TextBox = New System.Windows.Forms.TextBox
        Me.ClassGroupLink = New CYTERIA.UI.QueryLink
        Me.AnalI5TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkI6 = New CYTERIA.UI.QueryLink
        Me.lbAnalI6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AnalI6TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkI5 = New CYTERIA.UI.QueryLink
        Me.lbAnalI5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkI0 = New CYTERIA.UI.QueryLink
        Me.GLIACCOUNTS = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.SalesAcc = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkAcc0 = New CYTERIA.UI.QueryLink
        Me.GliAccount8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount8TextBox = New System.Windows.Forms.TextBox
        Me.SalesAccTextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc5 = New CYTERIA.UI.QueryLink
        Me.GliAccount3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount3TextBox = New System.Windows.Forms.TextBox
        Me.PurchAccTextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc9 = New CYTERIA.UI.QueryLink
        Me.GliAccount7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount7TextBox = New System.Windows.Forms.TextBox
        Me.GliAccount1TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc4 = New CYTERIA.UI.QueryLink
        Me.GliAccount2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount2TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc8 = New CYTERIA.UI.QueryLink
        Me.GliAccount6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount6TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc3 = New CYTERIA.UI.QueryLink
        Me.GliAccount1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount4TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc7 = New CYTERIA.UI.QueryLink
        Me.GliAccount5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.GliAccount5TextBox = New System.Windows.Forms.TextBox
        Me.QueryLinkAcc2 = New CYTERIA.UI.QueryLink
        Me.PurchAcc = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkAcc6 = New CYTERIA.UI.QueryLink
        Me.GliAccount4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLinkAcc1 = New CYTERIA.UI.QueryLink
        Me.AST = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        PickByXDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AssemblyLevel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ProcessComp = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        SchoolYearLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ClassGroupLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ItemGroupLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        IsServiceLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        VATRateLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        DueDateLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        OverDueRateLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.KPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KPanel1.SuspendLayout()
        CType(Me.IRBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.KryptonNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonNavigator1.SuspendLayout()
        CType(Me.GENERAL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GENERAL.SuspendLayout()
        CType(Me.VALUE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VALUE.SuspendLayout()
        CType(Me.ANAL_I, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ANAL_I.SuspendLayout()
        CType(Me.GLIACCOUNTS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GLIACCOUNTS.SuspendLayout()
        CType(Me.AST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AST.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.TableLayoutPanel1)
        Me.WP.Size = New System.Drawing.Size(898, 564)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(900, 648)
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
        'PickByXDate
        '
        PickByXDate.Location = New System.Drawing.Point(28, 216)
        PickByXDate.Name = "PickByXDate"
        PickByXDate.Size = New System.Drawing.Size(160, 20)
        PickByXDate.TabIndex = 12
        PickByXDate.TabStop = False
        PickByXDate.Text = "Pick by Expiration Date"
        PickByXDate.Values.ExtraText = ""
        PickByXDate.Values.Image = Nothing
        PickByXDate.Values.Text = "Pick by Expiration Date"
        '
        'AssemblyLevel
        '
        AssemblyLevel.Location = New System.Drawing.Point(443, 227)
        AssemblyLevel.Name = "AssemblyLevel"
        AssemblyLevel.Size = New System.Drawing.Size(139, 20)
        AssemblyLevel.TabIndex = 12
        AssemblyLevel.TabStop = False
        AssemblyLevel.Text = "Assembly Level"
        AssemblyLevel.Values.ExtraText = "0-9"
        AssemblyLevel.Values.Image = Nothing
        AssemblyLevel.Values.Text = "Assembly Level"
        '
        'ProcessComp
        '
        ProcessComp.Location = New System.Drawing.Point(443, 254)
        ProcessComp.Name = "ProcessComp"
        ProcessComp.Size = New System.Drawing.Size(288, 20)
        ProcessComp.TabIndex = 12
        ProcessComp.TabStop = False
        ProcessComp.Text = "Process Comp"
        ProcessComp.Values.ExtraText = "P-Process/D-Display/F-Fee"
        ProcessComp.Values.Image = Nothing
        ProcessComp.Values.Text = "Process Comp"
        '
        'SchoolYearLabel
        '
        SchoolYearLabel.Location = New System.Drawing.Point(21, 148)
        SchoolYearLabel.Name = "SchoolYearLabel"
        SchoolYearLabel.Size = New System.Drawing.Size(122, 20)
        SchoolYearLabel.TabIndex = 16
        SchoolYearLabel.Text = "School Year:"
        SchoolYearLabel.Values.ExtraText = "(I4)"
        SchoolYearLabel.Values.Image = Nothing
        SchoolYearLabel.Values.Text = "School Year:"
        '
        'ClassGroupLabel
        '
        ClassGroupLabel.Location = New System.Drawing.Point(21, 89)
        ClassGroupLabel.Name = "ClassGroupLabel"
        ClassGroupLabel.Size = New System.Drawing.Size(123, 20)
        ClassGroupLabel.TabIndex = 33
        ClassGroupLabel.Text = "Class Group:"
        ClassGroupLabel.Values.ExtraText = "(I2)"
        ClassGroupLabel.Values.Image = Nothing
        ClassGroupLabel.Values.Text = "Class Group:"
        '
        'ItemGroupLabel
        '
        ItemGroupLabel.Location = New System.Drawing.Point(21, 120)
        ItemGroupLabel.Name = "ItemGroupLabel"
        ItemGroupLabel.Size = New System.Drawing.Size(115, 20)
        ItemGroupLabel.TabIndex = 34
        ItemGroupLabel.Text = "Item Group:"
        ItemGroupLabel.Values.ExtraText = "(I3)"
        ItemGroupLabel.Values.Image = Nothing
        ItemGroupLabel.Values.Text = "Item Group:"
        '
        'IsServiceLabel
        '
        IsServiceLabel.Location = New System.Drawing.Point(21, 64)
        IsServiceLabel.Name = "IsServiceLabel"
        IsServiceLabel.Size = New System.Drawing.Size(106, 20)
        IsServiceLabel.TabIndex = 35
        IsServiceLabel.Text = "Is Service:"
        IsServiceLabel.Values.ExtraText = "(I1)"
        IsServiceLabel.Values.Image = Nothing
        IsServiceLabel.Values.Text = "Is Service:"
        '
        'VATRateLabel
        '
        VATRateLabel.Location = New System.Drawing.Point(21, 33)
        VATRateLabel.Name = "VATRateLabel"
        VATRateLabel.Size = New System.Drawing.Size(102, 20)
        VATRateLabel.TabIndex = 36
        VATRateLabel.Text = "VATRate:"
        VATRateLabel.Values.ExtraText = "(I0)"
        VATRateLabel.Values.Image = Nothing
        VATRateLabel.Values.Text = "VATRate:"
        '
        'DueDateLabel
        '
        DueDateLabel.Location = New System.Drawing.Point(450, 127)
        DueDateLabel.Name = "DueDateLabel"
        DueDateLabel.Size = New System.Drawing.Size(76, 20)
        DueDateLabel.TabIndex = 28
        DueDateLabel.Text = "Due Date:"
        DueDateLabel.Values.ExtraText = ""
        DueDateLabel.Values.Image = Nothing
        DueDateLabel.Values.Text = "Due Date:"
        '
        'OverDueRateLabel
        '
        OverDueRateLabel.Location = New System.Drawing.Point(449, 154)
        OverDueRateLabel.Name = "OverDueRateLabel"
        OverDueRateLabel.Size = New System.Drawing.Size(167, 20)
        OverDueRateLabel.TabIndex = 41
        OverDueRateLabel.Text = "Over Due Rate:"
        OverDueRateLabel.Values.ExtraText = "(%/day)"
        OverDueRateLabel.Values.Image = Nothing
        OverDueRateLabel.Values.Text = "Over Due Rate:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonNavigator1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(898, 564)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'KPanel1
        '
        Me.KPanel1.AutoScroll = True
        Me.KPanel1.Controls.Add(Me.QueryLink1)
        Me.KPanel1.Controls.Add(Me.key)
        Me.KPanel1.Controls.Add(Me.lnkDescription)
        Me.KPanel1.Controls.Add(Me.DescriptnTextBox)
        Me.KPanel1.Controls.Add(Me.LookupTextBox)
        Me.KPanel1.Controls.Add(Me.COMMENTS)
        Me.KPanel1.Controls.Add(Me.CommCodeTextBox)
        Me.KPanel1.Controls.Add(Me.COMMCODE)
        Me.KPanel1.Controls.Add(Me.CommentsTextBox)
        Me.KPanel1.Controls.Add(Me.ALTITEMCODE)
        Me.KPanel1.Controls.Add(Me.AltItemCodeTextBox)
        Me.KPanel1.Controls.Add(Me.LOOKUP)
        Me.KPanel1.Controls.Add(Me.ITEMCODE)
        Me.KPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KPanel1.Location = New System.Drawing.Point(3, 3)
        Me.KPanel1.Name = "KPanel1"
        Me.KPanel1.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KPanel1.Size = New System.Drawing.Size(892, 154)
        Me.KPanel1.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "IR"
        Me.QueryLink1.LinkTextBox = Me.AltItemCodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(305, 111)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(27, 22)
        Me.QueryLink1.TabIndex = 16
        Me.QueryLink1.TabStop = False
        '
        'AltItemCodeTextBox
        '
        Me.AltItemCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AltItemCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AltItemCode", True))
        Me.AltItemCodeTextBox.Location = New System.Drawing.Point(162, 112)
        Me.AltItemCodeTextBox.MaxLength = 15
        Me.AltItemCodeTextBox.Name = "AltItemCodeTextBox"
        Me.AltItemCodeTextBox.Size = New System.Drawing.Size(142, 23)
        Me.AltItemCodeTextBox.TabIndex = 5
        '
        'IRBindingSource
        '
        Me.IRBindingSource.AllowNew = True
        Me.IRBindingSource.DataSource = GetType(CYTERIA.BO.PB.IR)
        '
        'BindingSourceRefresh1
        '
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.IRBindingSource, True)
        '
        'key
        '
        Me.key.Controls.Add(Me.IRLink)
        Me.key.Controls.Add(Me.ItemCodeTextBox)
        Me.key.Location = New System.Drawing.Point(144, 19)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(330, 30)
        Me.key.TabIndex = 0
        '
        'IRLink
        '
        Me.IRLink.AutoSize = True
        Me.IRLink.BackColor = System.Drawing.Color.Transparent
        Me.IRLink.DescriptionLabel = Nothing
        Me.IRLink.LinkLabel = Nothing
        Me.IRLink.LinkSourceCode = "IR"
        Me.IRLink.LinkTextBox = Me.ItemCodeTextBox
        Me.IRLink.Location = New System.Drawing.Point(241, 1)
        Me.IRLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.IRLink.Name = "IRLink"
        Me.IRLink.Prompt = "Select Item Code"
        Me.IRLink.Size = New System.Drawing.Size(29, 26)
        Me.IRLink.TabIndex = 2
        Me.IRLink.TabStop = False
        '
        'ItemCodeTextBox
        '
        Me.ItemCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ItemCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "ItemCode", True))
        Me.ItemCodeTextBox.Location = New System.Drawing.Point(19, 5)
        Me.ItemCodeTextBox.MaxLength = 20
        Me.ItemCodeTextBox.Name = "ItemCodeTextBox"
        Me.ItemCodeTextBox.Size = New System.Drawing.Size(215, 23)
        Me.ItemCodeTextBox.TabIndex = 0
        '
        'lnkDescription
        '
        Me.lnkDescription.Location = New System.Drawing.Point(22, 56)
        Me.lnkDescription.Name = "lnkDescription"
        Me.lnkDescription.Size = New System.Drawing.Size(101, 20)
        Me.lnkDescription.TabIndex = 15
        Me.lnkDescription.Text = "Description"
        Me.lnkDescription.Values.ExtraText = "..."
        Me.lnkDescription.Values.Image = Nothing
        Me.lnkDescription.Values.Text = "Description"
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(162, 55)
        Me.DescriptnTextBox.MaxLength = 100
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(666, 23)
        Me.DescriptnTextBox.TabIndex = 2
        '
        'LookupTextBox
        '
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(728, 25)
        Me.LookupTextBox.MaxLength = 10
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(100, 23)
        Me.LookupTextBox.TabIndex = 1
        '
        'COMMENTS
        '
        Me.COMMENTS.Location = New System.Drawing.Point(451, 84)
        Me.COMMENTS.Name = "COMMENTS"
        Me.COMMENTS.Size = New System.Drawing.Size(81, 20)
        Me.COMMENTS.TabIndex = 4
        Me.COMMENTS.TabStop = False
        Me.COMMENTS.Text = "Comments"
        Me.COMMENTS.Values.ExtraText = ""
        Me.COMMENTS.Values.Image = Nothing
        Me.COMMENTS.Values.Text = "Comments"
        '
        'CommCodeTextBox
        '
        Me.CommCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "CommCode", True))
        Me.CommCodeTextBox.Location = New System.Drawing.Point(162, 84)
        Me.CommCodeTextBox.MaxLength = 15
        Me.CommCodeTextBox.Name = "CommCodeTextBox"
        Me.CommCodeTextBox.Size = New System.Drawing.Size(142, 23)
        Me.CommCodeTextBox.TabIndex = 3
        '
        'COMMCODE
        '
        Me.COMMCODE.Location = New System.Drawing.Point(22, 84)
        Me.COMMCODE.Name = "COMMCODE"
        Me.COMMCODE.Size = New System.Drawing.Size(122, 20)
        Me.COMMCODE.TabIndex = 13
        Me.COMMCODE.TabStop = False
        Me.COMMCODE.Text = "Commodity Code"
        Me.COMMCODE.Values.ExtraText = ""
        Me.COMMCODE.Values.Image = Nothing
        Me.COMMCODE.Values.Text = "Commodity Code"
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "Comments", True))
        Me.CommentsTextBox.Location = New System.Drawing.Point(451, 112)
        Me.CommentsTextBox.MaxLength = 20
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(377, 23)
        Me.CommentsTextBox.TabIndex = 6
        '
        'ALTITEMCODE
        '
        Me.ALTITEMCODE.Location = New System.Drawing.Point(22, 111)
        Me.ALTITEMCODE.Name = "ALTITEMCODE"
        Me.ALTITEMCODE.Size = New System.Drawing.Size(101, 20)
        Me.ALTITEMCODE.TabIndex = 13
        Me.ALTITEMCODE.TabStop = False
        Me.ALTITEMCODE.Text = "Alternate Item"
        Me.ALTITEMCODE.Values.ExtraText = ""
        Me.ALTITEMCODE.Values.Image = Nothing
        Me.ALTITEMCODE.Values.Text = "Alternate Item"
        '
        'LOOKUP
        '
        Me.LOOKUP.Location = New System.Drawing.Point(587, 28)
        Me.LOOKUP.Name = "LOOKUP"
        Me.LOOKUP.Size = New System.Drawing.Size(58, 20)
        Me.LOOKUP.TabIndex = 13
        Me.LOOKUP.TabStop = False
        Me.LOOKUP.Text = "Lookup"
        Me.LOOKUP.Values.ExtraText = ""
        Me.LOOKUP.Values.Image = Nothing
        Me.LOOKUP.Values.Text = "Lookup"
        '
        'ITEMCODE
        '
        Me.ITEMCODE.Location = New System.Drawing.Point(22, 26)
        Me.ITEMCODE.Name = "ITEMCODE"
        Me.ITEMCODE.Size = New System.Drawing.Size(78, 20)
        Me.ITEMCODE.TabIndex = 13
        Me.ITEMCODE.TabStop = False
        Me.ITEMCODE.Text = "Item Code"
        Me.ITEMCODE.Values.ExtraText = ""
        Me.ITEMCODE.Values.Image = Nothing
        Me.ITEMCODE.Values.Text = "Item Code"
        '
        'KryptonNavigator1
        '
        Me.KryptonNavigator1.AutoSize = True
        Me.KryptonNavigator1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.KryptonNavigator1.Bar.BarOrientation = ComponentFactory.Krypton.Toolkit.VisualOrientation.Bottom
        Me.KryptonNavigator1.Bar.TabBorderStyle = CType(13, ComponentFactory.Krypton.Toolkit.TabBorderStyle)
        Me.KryptonNavigator1.Button.ButtonDisplayLogic = ComponentFactory.Krypton.Navigator.ButtonDisplayLogic.None
        Me.KryptonNavigator1.Button.CloseButton.ExtraText = ""
        Me.KryptonNavigator1.Button.CloseButton.Image = Nothing
        Me.KryptonNavigator1.Button.CloseButton.Text = ""
        Me.KryptonNavigator1.Button.CloseButton.UniqueName = "9FF562ABB581464B9FF562ABB581464B"
        Me.KryptonNavigator1.Button.CloseButtonAction = ComponentFactory.Krypton.Navigator.CloseButtonAction.None
        Me.KryptonNavigator1.Button.CloseButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Hide
        Me.KryptonNavigator1.Button.ContextButton.ExtraText = ""
        Me.KryptonNavigator1.Button.ContextButton.Image = Nothing
        Me.KryptonNavigator1.Button.ContextButton.Text = ""
        Me.KryptonNavigator1.Button.ContextButton.UniqueName = "998CDC6455964329998CDC6455964329"
        Me.KryptonNavigator1.Button.NextButton.ExtraText = ""
        Me.KryptonNavigator1.Button.NextButton.Image = Nothing
        Me.KryptonNavigator1.Button.NextButton.Text = ""
        Me.KryptonNavigator1.Button.NextButton.UniqueName = "D9147CBED4D24405D9147CBED4D24405"
        Me.KryptonNavigator1.Button.PreviousButton.ExtraText = ""
        Me.KryptonNavigator1.Button.PreviousButton.Image = Nothing
        Me.KryptonNavigator1.Button.PreviousButton.Text = ""
        Me.KryptonNavigator1.Button.PreviousButton.UniqueName = "22576989623E411822576989623E4118"
        Me.KryptonNavigator1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonNavigator1.Group.GroupBackStyle = CType(53, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonNavigator1.Group.GroupBorderStyle = CType(47, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.KryptonNavigator1.Header.HeaderValuesPrimary.Description = ""
        Me.KryptonNavigator1.Header.HeaderValuesPrimary.Heading = "(Empty)"
        Me.KryptonNavigator1.Header.HeaderValuesPrimary.Image = Nothing
        Me.KryptonNavigator1.Header.HeaderValuesSecondary.Description = ""
        Me.KryptonNavigator1.Header.HeaderValuesSecondary.Heading = " "
        Me.KryptonNavigator1.Header.HeaderValuesSecondary.Image = Nothing
        Me.KryptonNavigator1.Location = New System.Drawing.Point(3, 163)
        Me.KryptonNavigator1.Name = "KryptonNavigator1"
        Me.KryptonNavigator1.NavigatorMode = CType(5, ComponentFactory.Krypton.Navigator.NavigatorMode)
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.GENERAL, Me.VALUE, Me.ANAL_I, Me.GLIACCOUNTS, Me.AST})
        Me.KryptonNavigator1.Panel.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonNavigator1.SelectedIndex = 0
        Me.KryptonNavigator1.Size = New System.Drawing.Size(892, 398)
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.TabIndex = 0
        Me.KryptonNavigator1.Text = "KryptonNavigator1"
        '
        'GENERAL
        '
        Me.GENERAL.AutoScroll = True
        Me.GENERAL.Controls.Add(OverDueRateLabel)
        Me.GENERAL.Controls.Add(Me.OverDueRateTextBox)
        Me.GENERAL.Controls.Add(Me.CalendarLink5)
        Me.GENERAL.Controls.Add(DueDateLabel)
        Me.GENERAL.Controls.Add(Me.DueDateTextBox)
        Me.GENERAL.Controls.Add(Me.lbGeneral)
        Me.GENERAL.Controls.Add(Me.lbControl)
        Me.GENERAL.Controls.Add(Me.UnitSaleTextBox)
        Me.GENERAL.Controls.Add(Me.lbAssemblyLevel)
        Me.GENERAL.Controls.Add(Me.UnitStockTextBox)
        Me.GENERAL.Controls.Add(Me.lbAllocation)
        Me.GENERAL.Controls.Add(Me.UnitWghtTextBox)
        Me.GENERAL.Controls.Add(Me.StFreqTextBox)
        Me.GENERAL.Controls.Add(Me.ProcessCompTextBox)
        Me.GENERAL.Controls.Add(Me.SuppCntrlTextBox)
        Me.GENERAL.Controls.Add(Me.KryptonBorderEdge7)
        Me.GENERAL.Controls.Add(Me.CustCntrlTextBox)
        Me.GENERAL.Controls.Add(Me.KryptonBorderEdge6)
        Me.GENERAL.Controls.Add(Me.UNITSALE)
        Me.GENERAL.Controls.Add(Me.KryptonBorderEdge5)
        Me.GENERAL.Controls.Add(Me.StFreq)
        Me.GENERAL.Controls.Add(Me.KryptonBorderEdge4)
        Me.GENERAL.Controls.Add(Me.UNITSTOCK)
        Me.GENERAL.Controls.Add(Me.AssemblyLevelTextBox)
        Me.GENERAL.Controls.Add(Me.SuppCntrl)
        Me.GENERAL.Controls.Add(Me.PickByXDateCheckBox)
        Me.GENERAL.Controls.Add(Me.UNITWGHT)
        Me.GENERAL.Controls.Add(Me.AllocMethTextBox)
        Me.GENERAL.Controls.Add(Me.AllocMeth)
        Me.GENERAL.Controls.Add(Me.CustCntrl)
        Me.GENERAL.Controls.Add(PickByXDate)
        Me.GENERAL.Controls.Add(ProcessComp)
        Me.GENERAL.Controls.Add(AssemblyLevel)
        Me.GENERAL.MinimumSize = New System.Drawing.Size(50, 50)
        Me.GENERAL.Name = "GENERAL"
        Me.GENERAL.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.Size = New System.Drawing.Size(890, 366)
        Me.GENERAL.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GENERAL.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GENERAL.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GENERAL.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GENERAL.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GENERAL.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GENERAL.Text = "GENERAL"
        Me.GENERAL.ToolTipTitle = "Page ToolTip"
        Me.GENERAL.UniqueName = "16F84E0BAF874EA316F84E0BAF874EA3"
        '
        'OverDueRateTextBox
        '
        Me.OverDueRateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "OverDueRate", True))
        Me.OverDueRateTextBox.Location = New System.Drawing.Point(727, 154)
        Me.OverDueRateTextBox.MaxLength = 18
        Me.OverDueRateTextBox.Name = "OverDueRateTextBox"
        Me.OverDueRateTextBox.Size = New System.Drawing.Size(100, 23)
        Me.OverDueRateTextBox.TabIndex = 9
        '
        'CalendarLink5
        '
        Me.CalendarLink5.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink5.DateTextBox = Me.DueDateTextBox
        Me.CalendarLink5.LinkLabel = Nothing
        Me.CalendarLink5.Location = New System.Drawing.Point(829, 127)
        Me.CalendarLink5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink5.Name = "CalendarLink5"
        Me.CalendarLink5.Size = New System.Drawing.Size(23, 20)
        Me.CalendarLink5.TabIndex = 41
        Me.CalendarLink5.TabStop = False
        '
        'DueDateTextBox
        '
        Me.DueDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "DueDate", True))
        Me.DueDateTextBox.Location = New System.Drawing.Point(727, 125)
        Me.DueDateTextBox.Name = "DueDateTextBox"
        Me.DueDateTextBox.Size = New System.Drawing.Size(100, 23)
        Me.DueDateTextBox.TabIndex = 8
        '
        'lbGeneral
        '
        Me.lbGeneral.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lbGeneral.Location = New System.Drawing.Point(31, 3)
        Me.lbGeneral.Name = "lbGeneral"
        Me.lbGeneral.Size = New System.Drawing.Size(96, 30)
        Me.lbGeneral.TabIndex = 24
        Me.lbGeneral.Text = "General"
        Me.lbGeneral.Values.ExtraText = ""
        Me.lbGeneral.Values.Image = Nothing
        Me.lbGeneral.Values.Text = "General"
        '
        'lbControl
        '
        Me.lbControl.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lbControl.Location = New System.Drawing.Point(443, 3)
        Me.lbControl.Name = "lbControl"
        Me.lbControl.Size = New System.Drawing.Size(88, 30)
        Me.lbControl.TabIndex = 24
        Me.lbControl.Text = "Control"
        Me.lbControl.Values.ExtraText = ""
        Me.lbControl.Values.Image = Nothing
        Me.lbControl.Values.Text = "Control"
        '
        'UnitSaleTextBox
        '
        Me.UnitSaleTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "UnitSale", True))
        Me.UnitSaleTextBox.Location = New System.Drawing.Point(265, 40)
        Me.UnitSaleTextBox.Name = "UnitSaleTextBox"
        Me.UnitSaleTextBox.Size = New System.Drawing.Size(100, 23)
        Me.UnitSaleTextBox.TabIndex = 0
        '
        'lbAssemblyLevel
        '
        Me.lbAssemblyLevel.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lbAssemblyLevel.Location = New System.Drawing.Point(443, 186)
        Me.lbAssemblyLevel.Name = "lbAssemblyLevel"
        Me.lbAssemblyLevel.Size = New System.Drawing.Size(113, 30)
        Me.lbAssemblyLevel.TabIndex = 24
        Me.lbAssemblyLevel.Text = "Assembly"
        Me.lbAssemblyLevel.Values.ExtraText = ""
        Me.lbAssemblyLevel.Values.Image = Nothing
        Me.lbAssemblyLevel.Values.Text = "Assembly"
        '
        'UnitStockTextBox
        '
        Me.UnitStockTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "UnitStock", True))
        Me.UnitStockTextBox.Location = New System.Drawing.Point(265, 66)
        Me.UnitStockTextBox.Name = "UnitStockTextBox"
        Me.UnitStockTextBox.Size = New System.Drawing.Size(100, 23)
        Me.UnitStockTextBox.TabIndex = 1
        '
        'lbAllocation
        '
        Me.lbAllocation.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.lbAllocation.Location = New System.Drawing.Point(29, 144)
        Me.lbAllocation.Name = "lbAllocation"
        Me.lbAllocation.Size = New System.Drawing.Size(114, 30)
        Me.lbAllocation.TabIndex = 24
        Me.lbAllocation.Text = "Allocation"
        Me.lbAllocation.Values.ExtraText = ""
        Me.lbAllocation.Values.Image = Nothing
        Me.lbAllocation.Values.Text = "Allocation"
        '
        'UnitWghtTextBox
        '
        Me.UnitWghtTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "UnitWght", True))
        Me.UnitWghtTextBox.Location = New System.Drawing.Point(265, 92)
        Me.UnitWghtTextBox.Name = "UnitWghtTextBox"
        Me.UnitWghtTextBox.Size = New System.Drawing.Size(100, 23)
        Me.UnitWghtTextBox.TabIndex = 2
        '
        'StFreqTextBox
        '
        Me.StFreqTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "StFreq", True))
        Me.StFreqTextBox.Location = New System.Drawing.Point(782, 40)
        Me.StFreqTextBox.MaxLength = 3
        Me.StFreqTextBox.Name = "StFreqTextBox"
        Me.StFreqTextBox.Size = New System.Drawing.Size(45, 23)
        Me.StFreqTextBox.TabIndex = 5
        '
        'ProcessCompTextBox
        '
        Me.ProcessCompTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ProcessCompTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "ProcessComp", True))
        Me.ProcessCompTextBox.Location = New System.Drawing.Point(782, 253)
        Me.ProcessCompTextBox.MaxLength = 1
        Me.ProcessCompTextBox.Name = "ProcessCompTextBox"
        Me.ProcessCompTextBox.Size = New System.Drawing.Size(45, 23)
        Me.ProcessCompTextBox.TabIndex = 11
        '
        'SuppCntrlTextBox
        '
        Me.SuppCntrlTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SuppCntrlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "SuppCntrl", True))
        Me.SuppCntrlTextBox.Location = New System.Drawing.Point(782, 68)
        Me.SuppCntrlTextBox.MaxLength = 1
        Me.SuppCntrlTextBox.Name = "SuppCntrlTextBox"
        Me.SuppCntrlTextBox.Size = New System.Drawing.Size(45, 23)
        Me.SuppCntrlTextBox.TabIndex = 6
        '
        'KryptonBorderEdge7
        '
        Me.KryptonBorderEdge7.Location = New System.Drawing.Point(28, 33)
        Me.KryptonBorderEdge7.Name = "KryptonBorderEdge7"
        Me.KryptonBorderEdge7.Size = New System.Drawing.Size(336, 1)
        Me.KryptonBorderEdge7.TabIndex = 19
        Me.KryptonBorderEdge7.Text = "KryptonBorderEdge5"
        '
        'CustCntrlTextBox
        '
        Me.CustCntrlTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CustCntrlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "CustCntrl", True))
        Me.CustCntrlTextBox.Location = New System.Drawing.Point(782, 96)
        Me.CustCntrlTextBox.MaxLength = 1
        Me.CustCntrlTextBox.Name = "CustCntrlTextBox"
        Me.CustCntrlTextBox.Size = New System.Drawing.Size(45, 23)
        Me.CustCntrlTextBox.TabIndex = 7
        '
        'KryptonBorderEdge6
        '
        Me.KryptonBorderEdge6.Location = New System.Drawing.Point(443, 33)
        Me.KryptonBorderEdge6.Name = "KryptonBorderEdge6"
        Me.KryptonBorderEdge6.Size = New System.Drawing.Size(400, 1)
        Me.KryptonBorderEdge6.TabIndex = 19
        Me.KryptonBorderEdge6.Text = "KryptonBorderEdge5"
        '
        'UNITSALE
        '
        Me.UNITSALE.Location = New System.Drawing.Point(28, 40)
        Me.UNITSALE.Name = "UNITSALE"
        Me.UNITSALE.Size = New System.Drawing.Size(77, 20)
        Me.UNITSALE.TabIndex = 12
        Me.UNITSALE.TabStop = False
        Me.UNITSALE.Text = "Sales Unit"
        Me.UNITSALE.Values.ExtraText = ""
        Me.UNITSALE.Values.Image = Nothing
        Me.UNITSALE.Values.Text = "Sales Unit"
        '
        'KryptonBorderEdge5
        '
        Me.KryptonBorderEdge5.Location = New System.Drawing.Point(443, 218)
        Me.KryptonBorderEdge5.Name = "KryptonBorderEdge5"
        Me.KryptonBorderEdge5.Size = New System.Drawing.Size(400, 1)
        Me.KryptonBorderEdge5.TabIndex = 19
        Me.KryptonBorderEdge5.Text = "KryptonBorderEdge5"
        '
        'StFreq
        '
        Me.StFreq.Location = New System.Drawing.Point(447, 40)
        Me.StFreq.Name = "StFreq"
        Me.StFreq.Size = New System.Drawing.Size(151, 20)
        Me.StFreq.TabIndex = 12
        Me.StFreq.TabStop = False
        Me.StFreq.Text = "StockTake Frequency"
        Me.StFreq.Values.ExtraText = ""
        Me.StFreq.Values.Image = Nothing
        Me.StFreq.Values.Text = "StockTake Frequency"
        '
        'KryptonBorderEdge4
        '
        Me.KryptonBorderEdge4.Location = New System.Drawing.Point(28, 176)
        Me.KryptonBorderEdge4.Name = "KryptonBorderEdge4"
        Me.KryptonBorderEdge4.Size = New System.Drawing.Size(336, 1)
        Me.KryptonBorderEdge4.TabIndex = 18
        Me.KryptonBorderEdge4.Text = "KryptonBorderEdge4"
        '
        'UNITSTOCK
        '
        Me.UNITSTOCK.Location = New System.Drawing.Point(28, 67)
        Me.UNITSTOCK.Name = "UNITSTOCK"
        Me.UNITSTOCK.Size = New System.Drawing.Size(77, 20)
        Me.UNITSTOCK.TabIndex = 12
        Me.UNITSTOCK.TabStop = False
        Me.UNITSTOCK.Text = "Stock Unit"
        Me.UNITSTOCK.Values.ExtraText = ""
        Me.UNITSTOCK.Values.Image = Nothing
        Me.UNITSTOCK.Values.Text = "Stock Unit"
        '
        'AssemblyLevelTextBox
        '
        Me.AssemblyLevelTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AssemblyLevel", True))
        Me.AssemblyLevelTextBox.Location = New System.Drawing.Point(782, 227)
        Me.AssemblyLevelTextBox.MaxLength = 1
        Me.AssemblyLevelTextBox.Name = "AssemblyLevelTextBox"
        Me.AssemblyLevelTextBox.Size = New System.Drawing.Size(45, 23)
        Me.AssemblyLevelTextBox.TabIndex = 10
        '
        'SuppCntrl
        '
        Me.SuppCntrl.Location = New System.Drawing.Point(447, 71)
        Me.SuppCntrl.Name = "SuppCntrl"
        Me.SuppCntrl.Size = New System.Drawing.Size(185, 20)
        Me.SuppCntrl.TabIndex = 12
        Me.SuppCntrl.TabStop = False
        Me.SuppCntrl.Text = "Supplier Control"
        Me.SuppCntrl.Values.ExtraText = "Y/N/Blank"
        Me.SuppCntrl.Values.Image = Nothing
        Me.SuppCntrl.Values.Text = "Supplier Control"
        '
        'PickByXDateCheckBox
        '
        Me.PickByXDateCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PickByXDateCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.IRBindingSource, "PickByXDate", True))
        Me.PickByXDateCheckBox.Location = New System.Drawing.Point(265, 211)
        Me.PickByXDateCheckBox.Name = "PickByXDateCheckBox"
        Me.PickByXDateCheckBox.Size = New System.Drawing.Size(104, 24)
        Me.PickByXDateCheckBox.TabIndex = 4
        Me.PickByXDateCheckBox.UseVisualStyleBackColor = False
        '
        'UNITWGHT
        '
        Me.UNITWGHT.Location = New System.Drawing.Point(28, 92)
        Me.UNITWGHT.Name = "UNITWGHT"
        Me.UNITWGHT.Size = New System.Drawing.Size(86, 20)
        Me.UNITWGHT.TabIndex = 12
        Me.UNITWGHT.TabStop = False
        Me.UNITWGHT.Text = "Unit Weight"
        Me.UNITWGHT.Values.ExtraText = ""
        Me.UNITWGHT.Values.Image = Nothing
        Me.UNITWGHT.Values.Text = "Unit Weight"
        '
        'AllocMethTextBox
        '
        Me.AllocMethTextBox.AutoCompleteCustomSource.AddRange(New String() {"F", "E", "L", "M", "B", "S"})
        Me.AllocMethTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.AllocMethTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.AllocMethTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AllocMethTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AllocMeth", True))
        Me.AllocMethTextBox.Location = New System.Drawing.Point(265, 185)
        Me.AllocMethTextBox.MaxLength = 1
        Me.AllocMethTextBox.Name = "AllocMethTextBox"
        Me.AllocMethTextBox.Size = New System.Drawing.Size(100, 23)
        Me.AllocMethTextBox.TabIndex = 3
        '
        'AllocMeth
        '
        Me.AllocMeth.Location = New System.Drawing.Point(28, 186)
        Me.AllocMeth.Name = "AllocMeth"
        Me.AllocMeth.Size = New System.Drawing.Size(210, 20)
        Me.AllocMeth.TabIndex = 12
        Me.AllocMeth.TabStop = False
        Me.AllocMeth.Text = "Allocation Method"
        Me.AllocMeth.Values.ExtraText = "F/E/L/M/B/S"
        Me.AllocMeth.Values.Image = Nothing
        Me.AllocMeth.Values.Text = "Allocation Method"
        '
        'CustCntrl
        '
        Me.CustCntrl.Location = New System.Drawing.Point(447, 99)
        Me.CustCntrl.Name = "CustCntrl"
        Me.CustCntrl.Size = New System.Drawing.Size(194, 20)
        Me.CustCntrl.TabIndex = 12
        Me.CustCntrl.TabStop = False
        Me.CustCntrl.Text = "Customer Control"
        Me.CustCntrl.Values.ExtraText = "Y/N/Blank"
        Me.CustCntrl.Values.Image = Nothing
        Me.CustCntrl.Values.Text = "Customer Control"
        '
        'VALUE
        '
        Me.VALUE.AutoScroll = True
        Me.VALUE.Controls.Add(Me.COSTINGVALUE)
        Me.VALUE.Controls.Add(Me.CalendarLink4)
        Me.VALUE.Controls.Add(Me.LatCostTextBox)
        Me.VALUE.Controls.Add(Me.CalendarLink3)
        Me.VALUE.Controls.Add(Me.AveCostTextBox)
        Me.VALUE.Controls.Add(Me.CalendarLink2)
        Me.VALUE.Controls.Add(Me.StdCostTextBox)
        Me.VALUE.Controls.Add(Me.CalendarLink1)
        Me.VALUE.Controls.Add(Me.DefPurchPriceTextBox)
        Me.VALUE.Controls.Add(Me.NEXTPRICE4)
        Me.VALUE.Controls.Add(Me.UpdPurchPriceTextBox)
        Me.VALUE.Controls.Add(Me.BASEPRICE4)
        Me.VALUE.Controls.Add(Me.BasePrice1TextBox)
        Me.VALUE.Controls.Add(Me.NEXTPRICE3)
        Me.VALUE.Controls.Add(Me.BasePrice2TextBox)
        Me.VALUE.Controls.Add(Me.BASEPRICE3)
        Me.VALUE.Controls.Add(Me.BasePrice3TextBox)
        Me.VALUE.Controls.Add(Me.NEXTPRICE2)
        Me.VALUE.Controls.Add(Me.BasePrice4TextBox)
        Me.VALUE.Controls.Add(Me.BASEPRICE2)
        Me.VALUE.Controls.Add(Me.NextPrice1TextBox)
        Me.VALUE.Controls.Add(Me.NEXTDATE4)
        Me.VALUE.Controls.Add(Me.NextPrice2TextBox)
        Me.VALUE.Controls.Add(Me.NEXTDATE3)
        Me.VALUE.Controls.Add(Me.NextPrice3TextBox)
        Me.VALUE.Controls.Add(Me.NEXTDATE2)
        Me.VALUE.Controls.Add(Me.NextPrice4TextBox)
        Me.VALUE.Controls.Add(Me.NEXTDATE1)
        Me.VALUE.Controls.Add(Me.NextDate1TextBox)
        Me.VALUE.Controls.Add(Me.NEXTPRICE1)
        Me.VALUE.Controls.Add(Me.NextDate2TextBox)
        Me.VALUE.Controls.Add(Me.BASEPRICE1)
        Me.VALUE.Controls.Add(Me.NextDate3TextBox)
        Me.VALUE.Controls.Add(Me.UPDPURCHPRICE)
        Me.VALUE.Controls.Add(Me.NextDate4TextBox)
        Me.VALUE.Controls.Add(Me.AVECOST)
        Me.VALUE.Controls.Add(Me.PRICEUPDATEPLANNING)
        Me.VALUE.Controls.Add(Me.DEFPURCHPRICE)
        Me.VALUE.Controls.Add(Me.PURCHASEPRICE)
        Me.VALUE.Controls.Add(Me.LATCOST)
        Me.VALUE.Controls.Add(Me.KryptonBorderEdge1)
        Me.VALUE.Controls.Add(Me.STDCOST)
        Me.VALUE.Controls.Add(Me.KryptonBorderEdge2)
        Me.VALUE.Controls.Add(Me.KryptonBorderEdge3)
        Me.VALUE.MinimumSize = New System.Drawing.Size(50, 50)
        Me.VALUE.Name = "VALUE"
        Me.VALUE.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.Size = New System.Drawing.Size(890, 366)
        Me.VALUE.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.VALUE.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.VALUE.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.VALUE.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.VALUE.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.VALUE.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.VALUE.Text = "VALUE"
        Me.VALUE.ToolTipTitle = "Page ToolTip"
        Me.VALUE.UniqueName = "5815A607EDA94A7B5815A607EDA94A7B"
        '
        'COSTINGVALUE
        '
        Me.COSTINGVALUE.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.COSTINGVALUE.Location = New System.Drawing.Point(21, 11)
        Me.COSTINGVALUE.Name = "COSTINGVALUE"
        Me.COSTINGVALUE.Size = New System.Drawing.Size(157, 30)
        Me.COSTINGVALUE.TabIndex = 34
        Me.COSTINGVALUE.TabStop = False
        Me.COSTINGVALUE.Text = "Costing Value"
        Me.COSTINGVALUE.Values.ExtraText = ""
        Me.COSTINGVALUE.Values.Image = Nothing
        Me.COSTINGVALUE.Values.Text = "Costing Value"
        '
        'CalendarLink4
        '
        Me.CalendarLink4.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink4.DateTextBox = Me.NextDate4TextBox
        Me.CalendarLink4.LinkLabel = Me.NEXTDATE4
        Me.CalendarLink4.Location = New System.Drawing.Point(800, 285)
        Me.CalendarLink4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink4.Name = "CalendarLink4"
        Me.CalendarLink4.Size = New System.Drawing.Size(23, 20)
        Me.CalendarLink4.TabIndex = 39
        Me.CalendarLink4.TabStop = False
        '
        'NextDate4TextBox
        '
        Me.NextDate4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextDate4", True))
        Me.NextDate4TextBox.Location = New System.Drawing.Point(715, 283)
        Me.NextDate4TextBox.Name = "NextDate4TextBox"
        Me.NextDate4TextBox.Size = New System.Drawing.Size(79, 23)
        Me.NextDate4TextBox.TabIndex = 17
        '
        'NEXTDATE4
        '
        Me.NEXTDATE4.Location = New System.Drawing.Point(540, 286)
        Me.NEXTDATE4.Name = "NEXTDATE4"
        Me.NEXTDATE4.Size = New System.Drawing.Size(126, 20)
        Me.NEXTDATE4.TabIndex = 38
        Me.NEXTDATE4.TabStop = False
        Me.NEXTDATE4.Text = "Update Price 4 on"
        Me.NEXTDATE4.Values.ExtraText = ""
        Me.NEXTDATE4.Values.Image = Nothing
        Me.NEXTDATE4.Values.Text = "Update Price 4 on"
        '
        'LatCostTextBox
        '
        Me.LatCostTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "LatCost", True))
        Me.LatCostTextBox.Location = New System.Drawing.Point(199, 77)
        Me.LatCostTextBox.Name = "LatCostTextBox"
        Me.LatCostTextBox.Size = New System.Drawing.Size(100, 23)
        Me.LatCostTextBox.TabIndex = 2
        '
        'CalendarLink3
        '
        Me.CalendarLink3.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink3.DateTextBox = Me.NextDate3TextBox
        Me.CalendarLink3.LinkLabel = Me.NEXTDATE3
        Me.CalendarLink3.Location = New System.Drawing.Point(800, 255)
        Me.CalendarLink3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink3.Name = "CalendarLink3"
        Me.CalendarLink3.Size = New System.Drawing.Size(23, 20)
        Me.CalendarLink3.TabIndex = 39
        Me.CalendarLink3.TabStop = False
        '
        'NextDate3TextBox
        '
        Me.NextDate3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextDate3", True))
        Me.NextDate3TextBox.Location = New System.Drawing.Point(715, 255)
        Me.NextDate3TextBox.Name = "NextDate3TextBox"
        Me.NextDate3TextBox.Size = New System.Drawing.Size(79, 23)
        Me.NextDate3TextBox.TabIndex = 16
        '
        'NEXTDATE3
        '
        Me.NEXTDATE3.Location = New System.Drawing.Point(540, 258)
        Me.NEXTDATE3.Name = "NEXTDATE3"
        Me.NEXTDATE3.Size = New System.Drawing.Size(126, 20)
        Me.NEXTDATE3.TabIndex = 38
        Me.NEXTDATE3.TabStop = False
        Me.NEXTDATE3.Text = "Update Price 3 on"
        Me.NEXTDATE3.Values.ExtraText = ""
        Me.NEXTDATE3.Values.Image = Nothing
        Me.NEXTDATE3.Values.Text = "Update Price 3 on"
        '
        'AveCostTextBox
        '
        Me.AveCostTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AveCost", True))
        Me.AveCostTextBox.Location = New System.Drawing.Point(199, 105)
        Me.AveCostTextBox.Name = "AveCostTextBox"
        Me.AveCostTextBox.Size = New System.Drawing.Size(100, 23)
        Me.AveCostTextBox.TabIndex = 3
        '
        'CalendarLink2
        '
        Me.CalendarLink2.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink2.DateTextBox = Me.NextDate2TextBox
        Me.CalendarLink2.LinkLabel = Me.NEXTDATE2
        Me.CalendarLink2.Location = New System.Drawing.Point(800, 225)
        Me.CalendarLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink2.Name = "CalendarLink2"
        Me.CalendarLink2.Size = New System.Drawing.Size(23, 20)
        Me.CalendarLink2.TabIndex = 39
        Me.CalendarLink2.TabStop = False
        '
        'NextDate2TextBox
        '
        Me.NextDate2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextDate2", True))
        Me.NextDate2TextBox.Location = New System.Drawing.Point(715, 227)
        Me.NextDate2TextBox.Name = "NextDate2TextBox"
        Me.NextDate2TextBox.Size = New System.Drawing.Size(79, 23)
        Me.NextDate2TextBox.TabIndex = 15
        '
        'NEXTDATE2
        '
        Me.NEXTDATE2.Location = New System.Drawing.Point(540, 230)
        Me.NEXTDATE2.Name = "NEXTDATE2"
        Me.NEXTDATE2.Size = New System.Drawing.Size(126, 20)
        Me.NEXTDATE2.TabIndex = 38
        Me.NEXTDATE2.TabStop = False
        Me.NEXTDATE2.Text = "Update Price 2 on"
        Me.NEXTDATE2.Values.ExtraText = ""
        Me.NEXTDATE2.Values.Image = Nothing
        Me.NEXTDATE2.Values.Text = "Update Price 2 on"
        '
        'StdCostTextBox
        '
        Me.StdCostTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "StdCost", True))
        Me.StdCostTextBox.Location = New System.Drawing.Point(199, 49)
        Me.StdCostTextBox.Name = "StdCostTextBox"
        Me.StdCostTextBox.Size = New System.Drawing.Size(100, 23)
        Me.StdCostTextBox.TabIndex = 1
        '
        'CalendarLink1
        '
        Me.CalendarLink1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink1.DateTextBox = Me.NextDate1TextBox
        Me.CalendarLink1.LinkLabel = Me.NEXTDATE1
        Me.CalendarLink1.Location = New System.Drawing.Point(800, 199)
        Me.CalendarLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink1.Name = "CalendarLink1"
        Me.CalendarLink1.Size = New System.Drawing.Size(23, 20)
        Me.CalendarLink1.TabIndex = 39
        Me.CalendarLink1.TabStop = False
        '
        'NextDate1TextBox
        '
        Me.NextDate1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextDate1", True))
        Me.NextDate1TextBox.Location = New System.Drawing.Point(715, 199)
        Me.NextDate1TextBox.Name = "NextDate1TextBox"
        Me.NextDate1TextBox.Size = New System.Drawing.Size(79, 23)
        Me.NextDate1TextBox.TabIndex = 14
        '
        'NEXTDATE1
        '
        Me.NEXTDATE1.Location = New System.Drawing.Point(540, 202)
        Me.NEXTDATE1.Name = "NEXTDATE1"
        Me.NEXTDATE1.Size = New System.Drawing.Size(126, 20)
        Me.NEXTDATE1.TabIndex = 38
        Me.NEXTDATE1.TabStop = False
        Me.NEXTDATE1.Text = "Update Price 1 on"
        Me.NEXTDATE1.Values.ExtraText = ""
        Me.NEXTDATE1.Values.Image = Nothing
        Me.NEXTDATE1.Values.Text = "Update Price 1 on"
        '
        'DefPurchPriceTextBox
        '
        Me.DefPurchPriceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "DefPurchPrice", True))
        Me.DefPurchPriceTextBox.Location = New System.Drawing.Point(646, 77)
        Me.DefPurchPriceTextBox.Name = "DefPurchPriceTextBox"
        Me.DefPurchPriceTextBox.Size = New System.Drawing.Size(100, 23)
        Me.DefPurchPriceTextBox.TabIndex = 4
        '
        'NEXTPRICE4
        '
        Me.NEXTPRICE4.Location = New System.Drawing.Point(316, 286)
        Me.NEXTPRICE4.Name = "NEXTPRICE4"
        Me.NEXTPRICE4.Size = New System.Drawing.Size(89, 20)
        Me.NEXTPRICE4.TabIndex = 38
        Me.NEXTPRICE4.TabStop = False
        Me.NEXTPRICE4.Text = "Next Price 4"
        Me.NEXTPRICE4.Values.ExtraText = ""
        Me.NEXTPRICE4.Values.Image = Nothing
        Me.NEXTPRICE4.Values.Text = "Next Price 4"
        '
        'UpdPurchPriceTextBox
        '
        Me.UpdPurchPriceTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UpdPurchPriceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "UpdPurchPrice", True))
        Me.UpdPurchPriceTextBox.Location = New System.Drawing.Point(646, 105)
        Me.UpdPurchPriceTextBox.Name = "UpdPurchPriceTextBox"
        Me.UpdPurchPriceTextBox.Size = New System.Drawing.Size(100, 23)
        Me.UpdPurchPriceTextBox.TabIndex = 5
        '
        'BASEPRICE4
        '
        Me.BASEPRICE4.Location = New System.Drawing.Point(27, 289)
        Me.BASEPRICE4.Name = "BASEPRICE4"
        Me.BASEPRICE4.Size = New System.Drawing.Size(93, 20)
        Me.BASEPRICE4.TabIndex = 38
        Me.BASEPRICE4.TabStop = False
        Me.BASEPRICE4.Text = "Base Price 4"
        Me.BASEPRICE4.Values.ExtraText = ""
        Me.BASEPRICE4.Values.Image = Nothing
        Me.BASEPRICE4.Values.Text = "Base Price 4"
        '
        'BasePrice1TextBox
        '
        Me.BasePrice1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "BasePrice1", True))
        Me.BasePrice1TextBox.Location = New System.Drawing.Point(199, 199)
        Me.BasePrice1TextBox.Name = "BasePrice1TextBox"
        Me.BasePrice1TextBox.Size = New System.Drawing.Size(100, 23)
        Me.BasePrice1TextBox.TabIndex = 6
        '
        'NEXTPRICE3
        '
        Me.NEXTPRICE3.Location = New System.Drawing.Point(315, 258)
        Me.NEXTPRICE3.Name = "NEXTPRICE3"
        Me.NEXTPRICE3.Size = New System.Drawing.Size(89, 20)
        Me.NEXTPRICE3.TabIndex = 38
        Me.NEXTPRICE3.TabStop = False
        Me.NEXTPRICE3.Text = "Next Price 3"
        Me.NEXTPRICE3.Values.ExtraText = ""
        Me.NEXTPRICE3.Values.Image = Nothing
        Me.NEXTPRICE3.Values.Text = "Next Price 3"
        '
        'BasePrice2TextBox
        '
        Me.BasePrice2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "BasePrice2", True))
        Me.BasePrice2TextBox.Location = New System.Drawing.Point(199, 227)
        Me.BasePrice2TextBox.Name = "BasePrice2TextBox"
        Me.BasePrice2TextBox.Size = New System.Drawing.Size(100, 23)
        Me.BasePrice2TextBox.TabIndex = 7
        '
        'BASEPRICE3
        '
        Me.BASEPRICE3.Location = New System.Drawing.Point(26, 261)
        Me.BASEPRICE3.Name = "BASEPRICE3"
        Me.BASEPRICE3.Size = New System.Drawing.Size(93, 20)
        Me.BASEPRICE3.TabIndex = 38
        Me.BASEPRICE3.TabStop = False
        Me.BASEPRICE3.Text = "Base Price 3"
        Me.BASEPRICE3.Values.ExtraText = ""
        Me.BASEPRICE3.Values.Image = Nothing
        Me.BASEPRICE3.Values.Text = "Base Price 3"
        '
        'BasePrice3TextBox
        '
        Me.BasePrice3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "BasePrice3", True))
        Me.BasePrice3TextBox.Location = New System.Drawing.Point(199, 255)
        Me.BasePrice3TextBox.Name = "BasePrice3TextBox"
        Me.BasePrice3TextBox.Size = New System.Drawing.Size(100, 23)
        Me.BasePrice3TextBox.TabIndex = 8
        '
        'NEXTPRICE2
        '
        Me.NEXTPRICE2.Location = New System.Drawing.Point(316, 230)
        Me.NEXTPRICE2.Name = "NEXTPRICE2"
        Me.NEXTPRICE2.Size = New System.Drawing.Size(89, 20)
        Me.NEXTPRICE2.TabIndex = 38
        Me.NEXTPRICE2.TabStop = False
        Me.NEXTPRICE2.Text = "Next Price 2"
        Me.NEXTPRICE2.Values.ExtraText = ""
        Me.NEXTPRICE2.Values.Image = Nothing
        Me.NEXTPRICE2.Values.Text = "Next Price 2"
        '
        'BasePrice4TextBox
        '
        Me.BasePrice4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "BasePrice4", True))
        Me.BasePrice4TextBox.Location = New System.Drawing.Point(199, 283)
        Me.BasePrice4TextBox.Name = "BasePrice4TextBox"
        Me.BasePrice4TextBox.Size = New System.Drawing.Size(100, 23)
        Me.BasePrice4TextBox.TabIndex = 9
        '
        'BASEPRICE2
        '
        Me.BASEPRICE2.Location = New System.Drawing.Point(27, 233)
        Me.BASEPRICE2.Name = "BASEPRICE2"
        Me.BASEPRICE2.Size = New System.Drawing.Size(93, 20)
        Me.BASEPRICE2.TabIndex = 38
        Me.BASEPRICE2.TabStop = False
        Me.BASEPRICE2.Text = "Base Price 2"
        Me.BASEPRICE2.Values.ExtraText = ""
        Me.BASEPRICE2.Values.Image = Nothing
        Me.BASEPRICE2.Values.Text = "Base Price 2"
        '
        'NextPrice1TextBox
        '
        Me.NextPrice1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextPrice1", True))
        Me.NextPrice1TextBox.Location = New System.Drawing.Point(415, 199)
        Me.NextPrice1TextBox.Name = "NextPrice1TextBox"
        Me.NextPrice1TextBox.Size = New System.Drawing.Size(100, 23)
        Me.NextPrice1TextBox.TabIndex = 10
        '
        'NextPrice2TextBox
        '
        Me.NextPrice2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextPrice2", True))
        Me.NextPrice2TextBox.Location = New System.Drawing.Point(415, 227)
        Me.NextPrice2TextBox.Name = "NextPrice2TextBox"
        Me.NextPrice2TextBox.Size = New System.Drawing.Size(100, 23)
        Me.NextPrice2TextBox.TabIndex = 11
        '
        'NextPrice3TextBox
        '
        Me.NextPrice3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextPrice3", True))
        Me.NextPrice3TextBox.Location = New System.Drawing.Point(415, 255)
        Me.NextPrice3TextBox.Name = "NextPrice3TextBox"
        Me.NextPrice3TextBox.Size = New System.Drawing.Size(100, 23)
        Me.NextPrice3TextBox.TabIndex = 12
        '
        'NextPrice4TextBox
        '
        Me.NextPrice4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "NextPrice4", True))
        Me.NextPrice4TextBox.Location = New System.Drawing.Point(415, 283)
        Me.NextPrice4TextBox.Name = "NextPrice4TextBox"
        Me.NextPrice4TextBox.Size = New System.Drawing.Size(100, 23)
        Me.NextPrice4TextBox.TabIndex = 13
        '
        'NEXTPRICE1
        '
        Me.NEXTPRICE1.Location = New System.Drawing.Point(315, 202)
        Me.NEXTPRICE1.Name = "NEXTPRICE1"
        Me.NEXTPRICE1.Size = New System.Drawing.Size(89, 20)
        Me.NEXTPRICE1.TabIndex = 38
        Me.NEXTPRICE1.TabStop = False
        Me.NEXTPRICE1.Text = "Next Price 1"
        Me.NEXTPRICE1.Values.ExtraText = ""
        Me.NEXTPRICE1.Values.Image = Nothing
        Me.NEXTPRICE1.Values.Text = "Next Price 1"
        '
        'BASEPRICE1
        '
        Me.BASEPRICE1.Location = New System.Drawing.Point(26, 205)
        Me.BASEPRICE1.Name = "BASEPRICE1"
        Me.BASEPRICE1.Size = New System.Drawing.Size(93, 20)
        Me.BASEPRICE1.TabIndex = 38
        Me.BASEPRICE1.TabStop = False
        Me.BASEPRICE1.Text = "Base Price 1"
        Me.BASEPRICE1.Values.ExtraText = ""
        Me.BASEPRICE1.Values.Image = Nothing
        Me.BASEPRICE1.Values.Text = "Base Price 1"
        '
        'UPDPURCHPRICE
        '
        Me.UPDPURCHPRICE.Location = New System.Drawing.Point(411, 108)
        Me.UPDPURCHPRICE.Name = "UPDPURCHPRICE"
        Me.UPDPURCHPRICE.Size = New System.Drawing.Size(202, 20)
        Me.UPDPURCHPRICE.TabIndex = 37
        Me.UPDPURCHPRICE.TabStop = False
        Me.UPDPURCHPRICE.Text = "Update Purchase Price"
        Me.UPDPURCHPRICE.Values.ExtraText = "O/I/Y/"
        Me.UPDPURCHPRICE.Values.Image = Nothing
        Me.UPDPURCHPRICE.Values.Text = "Update Purchase Price"
        '
        'AVECOST
        '
        Me.AVECOST.Location = New System.Drawing.Point(26, 111)
        Me.AVECOST.Name = "AVECOST"
        Me.AVECOST.Size = New System.Drawing.Size(65, 20)
        Me.AVECOST.TabIndex = 37
        Me.AVECOST.TabStop = False
        Me.AVECOST.Text = "Average"
        Me.AVECOST.Values.ExtraText = ""
        Me.AVECOST.Values.Image = Nothing
        Me.AVECOST.Values.Text = "Average"
        '
        'PRICEUPDATEPLANNING
        '
        Me.PRICEUPDATEPLANNING.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.PRICEUPDATEPLANNING.Location = New System.Drawing.Point(21, 148)
        Me.PRICEUPDATEPLANNING.Name = "PRICEUPDATEPLANNING"
        Me.PRICEUPDATEPLANNING.Size = New System.Drawing.Size(243, 30)
        Me.PRICEUPDATEPLANNING.TabIndex = 34
        Me.PRICEUPDATEPLANNING.TabStop = False
        Me.PRICEUPDATEPLANNING.Text = "Price Update Planning"
        Me.PRICEUPDATEPLANNING.Values.ExtraText = ""
        Me.PRICEUPDATEPLANNING.Values.Image = Nothing
        Me.PRICEUPDATEPLANNING.Values.Text = "Price Update Planning"
        '
        'DEFPURCHPRICE
        '
        Me.DEFPURCHPRICE.Location = New System.Drawing.Point(411, 80)
        Me.DEFPURCHPRICE.Name = "DEFPURCHPRICE"
        Me.DEFPURCHPRICE.Size = New System.Drawing.Size(158, 20)
        Me.DEFPURCHPRICE.TabIndex = 37
        Me.DEFPURCHPRICE.TabStop = False
        Me.DEFPURCHPRICE.Text = "Default Purchase Price"
        Me.DEFPURCHPRICE.Values.ExtraText = ""
        Me.DEFPURCHPRICE.Values.Image = Nothing
        Me.DEFPURCHPRICE.Values.Text = "Default Purchase Price"
        '
        'PURCHASEPRICE
        '
        Me.PURCHASEPRICE.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.PURCHASEPRICE.Location = New System.Drawing.Point(411, 11)
        Me.PURCHASEPRICE.Name = "PURCHASEPRICE"
        Me.PURCHASEPRICE.Size = New System.Drawing.Size(188, 30)
        Me.PURCHASEPRICE.TabIndex = 34
        Me.PURCHASEPRICE.TabStop = False
        Me.PURCHASEPRICE.Text = "Purchasing Price"
        Me.PURCHASEPRICE.Values.ExtraText = ""
        Me.PURCHASEPRICE.Values.Image = Nothing
        Me.PURCHASEPRICE.Values.Text = "Purchasing Price"
        '
        'LATCOST
        '
        Me.LATCOST.Location = New System.Drawing.Point(26, 83)
        Me.LATCOST.Name = "LATCOST"
        Me.LATCOST.Size = New System.Drawing.Size(50, 20)
        Me.LATCOST.TabIndex = 37
        Me.LATCOST.TabStop = False
        Me.LATCOST.Text = "Latest"
        Me.LATCOST.Values.ExtraText = ""
        Me.LATCOST.Values.Image = Nothing
        Me.LATCOST.Values.Text = "Latest"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(415, 45)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(287, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge1.TabIndex = 35
        Me.KryptonBorderEdge1.TabStop = False
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'STDCOST
        '
        Me.STDCOST.Location = New System.Drawing.Point(26, 55)
        Me.STDCOST.Name = "STDCOST"
        Me.STDCOST.Size = New System.Drawing.Size(70, 20)
        Me.STDCOST.TabIndex = 37
        Me.STDCOST.TabStop = False
        Me.STDCOST.Text = "Standard"
        Me.STDCOST.Values.ExtraText = ""
        Me.STDCOST.Values.Image = Nothing
        Me.STDCOST.Values.Text = "Standard"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(21, 45)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(287, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge2.TabIndex = 36
        Me.KryptonBorderEdge2.TabStop = False
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(21, 182)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(700, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge3.TabIndex = 36
        Me.KryptonBorderEdge3.TabStop = False
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge2"
        '
        'ANAL_I
        '
        Me.ANAL_I.AutoScroll = True
        Me.ANAL_I.Controls.Add(VATRateLabel)
        Me.ANAL_I.Controls.Add(Me.VATRateTextBox)
        Me.ANAL_I.Controls.Add(IsServiceLabel)
        Me.ANAL_I.Controls.Add(Me.IsServiceKryptonCheckBox)
        Me.ANAL_I.Controls.Add(ItemGroupLabel)
        Me.ANAL_I.Controls.Add(Me.ItemGroupTextBox)
        Me.ANAL_I.Controls.Add(ClassGroupLabel)
        Me.ANAL_I.Controls.Add(Me.ClassGroupTextBox)
        Me.ANAL_I.Controls.Add(SchoolYearLabel)
        Me.ANAL_I.Controls.Add(Me.SchoolYearTextBox)
        Me.ANAL_I.Controls.Add(Me.QueryLinkI9)
        Me.ANAL_I.Controls.Add(Me.SYLink)
        Me.ANAL_I.Controls.Add(Me.QueryLinkI8)
        Me.ANAL_I.Controls.Add(Me.ItemGroupLink)
        Me.ANAL_I.Controls.Add(Me.QueryLinkI7)
        Me.ANAL_I.Controls.Add(Me.ClassGroupLink)
        Me.ANAL_I.Controls.Add(Me.AnalI5TextBox)
        Me.ANAL_I.Controls.Add(Me.QueryLinkI6)
        Me.ANAL_I.Controls.Add(Me.AnalI6TextBox)
        Me.ANAL_I.Controls.Add(Me.AnalI7TextBox)
        Me.ANAL_I.Controls.Add(Me.QueryLinkI5)
        Me.ANAL_I.Controls.Add(Me.AnalI8TextBox)
        Me.ANAL_I.Controls.Add(Me.QueryLinkI0)
        Me.ANAL_I.Controls.Add(Me.AnalI9TextBox)
        Me.ANAL_I.Controls.Add(Me.lbAnalI9)
        Me.ANAL_I.Controls.Add(Me.lbAnalI5)
        Me.ANAL_I.Controls.Add(Me.lbAnalI8)
        Me.ANAL_I.Controls.Add(Me.lbAnalI6)
        Me.ANAL_I.Controls.Add(Me.lbAnalI7)
        Me.ANAL_I.MinimumSize = New System.Drawing.Size(50, 50)
        Me.ANAL_I.Name = "ANAL_I"
        Me.ANAL_I.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.Size = New System.Drawing.Size(890, 366)
        Me.ANAL_I.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.ANAL_I.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.ANAL_I.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.ANAL_I.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.ANAL_I.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.ANAL_I.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.ANAL_I.Text = "ANAL_I"
        Me.ANAL_I.ToolTipTitle = "Page ToolTip"
        Me.ANAL_I.UniqueName = "E0EBB2CEF4FA4011E0EBB2CEF4FA4011"
        '
        'VATRateTextBox
        '
        Me.VATRateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "VATRate", True))
        Me.VATRateTextBox.Location = New System.Drawing.Point(223, 30)
        Me.VATRateTextBox.Name = "VATRateTextBox"
        Me.VATRateTextBox.Size = New System.Drawing.Size(100, 23)
        Me.VATRateTextBox.TabIndex = 0
        '
        'IsServiceKryptonCheckBox
        '
        Me.IsServiceKryptonCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.IRBindingSource, "IsService", True))
        Me.IsServiceKryptonCheckBox.Location = New System.Drawing.Point(223, 61)
        Me.IsServiceKryptonCheckBox.Name = "IsServiceKryptonCheckBox"
        Me.IsServiceKryptonCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.IsServiceKryptonCheckBox.TabIndex = 1
        Me.IsServiceKryptonCheckBox.Text = "_"
        Me.IsServiceKryptonCheckBox.Values.ExtraText = ""
        Me.IsServiceKryptonCheckBox.Values.Image = Nothing
        Me.IsServiceKryptonCheckBox.Values.Text = "_"
        '
        'ItemGroupTextBox
        '
        Me.ItemGroupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "ItemGroup", True))
        Me.ItemGroupTextBox.Location = New System.Drawing.Point(223, 116)
        Me.ItemGroupTextBox.Name = "ItemGroupTextBox"
        Me.ItemGroupTextBox.Size = New System.Drawing.Size(100, 23)
        Me.ItemGroupTextBox.TabIndex = 3
        '
        'ClassGroupTextBox
        '
        Me.ClassGroupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "ClassGroup", True))
        Me.ClassGroupTextBox.Location = New System.Drawing.Point(223, 87)
        Me.ClassGroupTextBox.Name = "ClassGroupTextBox"
        Me.ClassGroupTextBox.Size = New System.Drawing.Size(100, 23)
        Me.ClassGroupTextBox.TabIndex = 2
        '
        'SchoolYearTextBox
        '
        Me.SchoolYearTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "SchoolYear", True))
        Me.SchoolYearTextBox.Location = New System.Drawing.Point(223, 145)
        Me.SchoolYearTextBox.Name = "SchoolYearTextBox"
        Me.SchoolYearTextBox.Size = New System.Drawing.Size(100, 23)
        Me.SchoolYearTextBox.TabIndex = 4
        '
        'QueryLinkI9
        '
        Me.QueryLinkI9.AutoSize = True
        Me.QueryLinkI9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkI9.DescriptionLabel = Nothing
        Me.QueryLinkI9.LinkLabel = Me.lbAnalI9
        Me.QueryLinkI9.LinkSourceCode = "I9"
        Me.QueryLinkI9.LinkTextBox = Me.AnalI9TextBox
        Me.QueryLinkI9.Location = New System.Drawing.Point(713, 142)
        Me.QueryLinkI9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkI9.Name = "QueryLinkI9"
        Me.QueryLinkI9.Prompt = "Select I - Analysys Code "
        Me.QueryLinkI9.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkI9.TabIndex = 32
        Me.QueryLinkI9.TabStop = False
        '
        'lbAnalI9
        '
        Me.lbAnalI9.Location = New System.Drawing.Point(466, 148)
        Me.lbAnalI9.Name = "lbAnalI9"
        Me.lbAnalI9.Size = New System.Drawing.Size(23, 20)
        Me.lbAnalI9.TabIndex = 22
        Me.lbAnalI9.TabStop = False
        Me.lbAnalI9.Text = "I9"
        Me.lbAnalI9.UseMnemonic = False
        Me.lbAnalI9.Values.ExtraText = ""
        Me.lbAnalI9.Values.Image = Nothing
        Me.lbAnalI9.Values.Text = "I9"
        '
        'AnalI9TextBox
        '
        Me.AnalI9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AnalI9", True))
        Me.AnalI9TextBox.Location = New System.Drawing.Point(607, 142)
        Me.AnalI9TextBox.Name = "AnalI9TextBox"
        Me.AnalI9TextBox.Size = New System.Drawing.Size(100, 23)
        Me.AnalI9TextBox.TabIndex = 9
        '
        'SYLink
        '
        Me.SYLink.AutoSize = True
        Me.SYLink.BackColor = System.Drawing.Color.Transparent
        Me.SYLink.DescriptionLabel = Nothing
        Me.SYLink.LinkLabel = Nothing
        Me.SYLink.LinkSourceCode = "I4"
        Me.SYLink.LinkTextBox = Me.SchoolYearTextBox
        Me.SYLink.Location = New System.Drawing.Point(324, 142)
        Me.SYLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SYLink.Name = "SYLink"
        Me.SYLink.Prompt = "Select I - Analysys Code "
        Me.SYLink.Size = New System.Drawing.Size(29, 26)
        Me.SYLink.TabIndex = 32
        Me.SYLink.TabStop = False
        '
        'QueryLinkI8
        '
        Me.QueryLinkI8.AutoSize = True
        Me.QueryLinkI8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkI8.DescriptionLabel = Nothing
        Me.QueryLinkI8.LinkLabel = Me.lbAnalI8
        Me.QueryLinkI8.LinkSourceCode = "I8"
        Me.QueryLinkI8.LinkTextBox = Me.AnalI8TextBox
        Me.QueryLinkI8.Location = New System.Drawing.Point(713, 114)
        Me.QueryLinkI8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkI8.Name = "QueryLinkI8"
        Me.QueryLinkI8.Prompt = "Select I - Analysys Code "
        Me.QueryLinkI8.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkI8.TabIndex = 33
        Me.QueryLinkI8.TabStop = False
        '
        'lbAnalI8
        '
        Me.lbAnalI8.Location = New System.Drawing.Point(466, 120)
        Me.lbAnalI8.Name = "lbAnalI8"
        Me.lbAnalI8.Size = New System.Drawing.Size(23, 20)
        Me.lbAnalI8.TabIndex = 22
        Me.lbAnalI8.TabStop = False
        Me.lbAnalI8.Text = "I8"
        Me.lbAnalI8.UseMnemonic = False
        Me.lbAnalI8.Values.ExtraText = ""
        Me.lbAnalI8.Values.Image = Nothing
        Me.lbAnalI8.Values.Text = "I8"
        '
        'AnalI8TextBox
        '
        Me.AnalI8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AnalI8", True))
        Me.AnalI8TextBox.Location = New System.Drawing.Point(607, 114)
        Me.AnalI8TextBox.Name = "AnalI8TextBox"
        Me.AnalI8TextBox.Size = New System.Drawing.Size(100, 23)
        Me.AnalI8TextBox.TabIndex = 8
        '
        'ItemGroupLink
        '
        Me.ItemGroupLink.AutoSize = True
        Me.ItemGroupLink.BackColor = System.Drawing.Color.Transparent
        Me.ItemGroupLink.DescriptionLabel = Nothing
        Me.ItemGroupLink.LinkLabel = Nothing
        Me.ItemGroupLink.LinkSourceCode = "I3"
        Me.ItemGroupLink.LinkTextBox = Me.ItemGroupTextBox
        Me.ItemGroupLink.Location = New System.Drawing.Point(324, 114)
        Me.ItemGroupLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ItemGroupLink.Name = "ItemGroupLink"
        Me.ItemGroupLink.Prompt = "Select I - Analysys Code "
        Me.ItemGroupLink.Size = New System.Drawing.Size(29, 26)
        Me.ItemGroupLink.TabIndex = 33
        Me.ItemGroupLink.TabStop = False
        '
        'QueryLinkI7
        '
        Me.QueryLinkI7.AutoSize = True
        Me.QueryLinkI7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkI7.DescriptionLabel = Nothing
        Me.QueryLinkI7.LinkLabel = Me.lbAnalI7
        Me.QueryLinkI7.LinkSourceCode = "I7"
        Me.QueryLinkI7.LinkTextBox = Me.AnalI7TextBox
        Me.QueryLinkI7.Location = New System.Drawing.Point(713, 86)
        Me.QueryLinkI7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkI7.Name = "QueryLinkI7"
        Me.QueryLinkI7.Prompt = "Select I - Analysys Code "
        Me.QueryLinkI7.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkI7.TabIndex = 31
        Me.QueryLinkI7.TabStop = False
        '
        'lbAnalI7
        '
        Me.lbAnalI7.Location = New System.Drawing.Point(466, 92)
        Me.lbAnalI7.Name = "lbAnalI7"
        Me.lbAnalI7.Size = New System.Drawing.Size(23, 20)
        Me.lbAnalI7.TabIndex = 22
        Me.lbAnalI7.TabStop = False
        Me.lbAnalI7.Text = "I7"
        Me.lbAnalI7.UseMnemonic = False
        Me.lbAnalI7.Values.ExtraText = ""
        Me.lbAnalI7.Values.Image = Nothing
        Me.lbAnalI7.Values.Text = "I7"
        '
        'AnalI7TextBox
        '
        Me.AnalI7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AnalI7", True))
        Me.AnalI7TextBox.Location = New System.Drawing.Point(607, 86)
        Me.AnalI7TextBox.Name = "AnalI7TextBox"
        Me.AnalI7TextBox.Size = New System.Drawing.Size(100, 23)
        Me.AnalI7TextBox.TabIndex = 7
        '
        'ClassGroupLink
        '
        Me.ClassGroupLink.AutoSize = True
        Me.ClassGroupLink.BackColor = System.Drawing.Color.Transparent
        Me.ClassGroupLink.DescriptionLabel = Nothing
        Me.ClassGroupLink.LinkLabel = Nothing
        Me.ClassGroupLink.LinkSourceCode = "I2"
        Me.ClassGroupLink.LinkTextBox = Me.ClassGroupTextBox
        Me.ClassGroupLink.Location = New System.Drawing.Point(325, 84)
        Me.ClassGroupLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ClassGroupLink.Name = "ClassGroupLink"
        Me.ClassGroupLink.Prompt = "Select I - Analysys Code "
        Me.ClassGroupLink.Size = New System.Drawing.Size(29, 26)
        Me.ClassGroupLink.TabIndex = 31
        Me.ClassGroupLink.TabStop = False
        '
        'AnalI5TextBox
        '
        Me.AnalI5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AnalI5", True))
        Me.AnalI5TextBox.Location = New System.Drawing.Point(607, 30)
        Me.AnalI5TextBox.Name = "AnalI5TextBox"
        Me.AnalI5TextBox.Size = New System.Drawing.Size(100, 23)
        Me.AnalI5TextBox.TabIndex = 5
        '
        'QueryLinkI6
        '
        Me.QueryLinkI6.AutoSize = True
        Me.QueryLinkI6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkI6.DescriptionLabel = Nothing
        Me.QueryLinkI6.LinkLabel = Me.lbAnalI6
        Me.QueryLinkI6.LinkSourceCode = "I6"
        Me.QueryLinkI6.LinkTextBox = Me.AnalI6TextBox
        Me.QueryLinkI6.Location = New System.Drawing.Point(713, 57)
        Me.QueryLinkI6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkI6.Name = "QueryLinkI6"
        Me.QueryLinkI6.Prompt = "Select I - Analysys Code "
        Me.QueryLinkI6.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkI6.TabIndex = 29
        Me.QueryLinkI6.TabStop = False
        '
        'lbAnalI6
        '
        Me.lbAnalI6.Location = New System.Drawing.Point(466, 64)
        Me.lbAnalI6.Name = "lbAnalI6"
        Me.lbAnalI6.Size = New System.Drawing.Size(23, 20)
        Me.lbAnalI6.TabIndex = 22
        Me.lbAnalI6.TabStop = False
        Me.lbAnalI6.Text = "I6"
        Me.lbAnalI6.UseMnemonic = False
        Me.lbAnalI6.Values.ExtraText = ""
        Me.lbAnalI6.Values.Image = Nothing
        Me.lbAnalI6.Values.Text = "I6"
        '
        'AnalI6TextBox
        '
        Me.AnalI6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "AnalI6", True))
        Me.AnalI6TextBox.Location = New System.Drawing.Point(607, 58)
        Me.AnalI6TextBox.Name = "AnalI6TextBox"
        Me.AnalI6TextBox.Size = New System.Drawing.Size(100, 23)
        Me.AnalI6TextBox.TabIndex = 6
        '
        'QueryLinkI5
        '
        Me.QueryLinkI5.AutoSize = True
        Me.QueryLinkI5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkI5.DescriptionLabel = Nothing
        Me.QueryLinkI5.LinkLabel = Me.lbAnalI5
        Me.QueryLinkI5.LinkSourceCode = "I5"
        Me.QueryLinkI5.LinkTextBox = Me.AnalI5TextBox
        Me.QueryLinkI5.Location = New System.Drawing.Point(713, 30)
        Me.QueryLinkI5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkI5.Name = "QueryLinkI5"
        Me.QueryLinkI5.Prompt = "Select I - Analysys Code "
        Me.QueryLinkI5.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkI5.TabIndex = 30
        Me.QueryLinkI5.TabStop = False
        '
        'lbAnalI5
        '
        Me.lbAnalI5.Location = New System.Drawing.Point(466, 33)
        Me.lbAnalI5.Name = "lbAnalI5"
        Me.lbAnalI5.Size = New System.Drawing.Size(23, 20)
        Me.lbAnalI5.TabIndex = 22
        Me.lbAnalI5.TabStop = False
        Me.lbAnalI5.Text = "I5"
        Me.lbAnalI5.UseMnemonic = False
        Me.lbAnalI5.Values.ExtraText = ""
        Me.lbAnalI5.Values.Image = Nothing
        Me.lbAnalI5.Values.Text = "I5"
        '
        'QueryLinkI0
        '
        Me.QueryLinkI0.AutoSize = True
        Me.QueryLinkI0.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkI0.DescriptionLabel = Nothing
        Me.QueryLinkI0.LinkLabel = Nothing
        Me.QueryLinkI0.LinkSourceCode = "I0"
        Me.QueryLinkI0.LinkTextBox = Me.VATRateTextBox
        Me.QueryLinkI0.Location = New System.Drawing.Point(330, 27)
        Me.QueryLinkI0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkI0.Name = "QueryLinkI0"
        Me.QueryLinkI0.Prompt = "Select I - Analysys Code "
        Me.QueryLinkI0.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkI0.TabIndex = 30
        Me.QueryLinkI0.TabStop = False
        '
        'GLIACCOUNTS
        '
        Me.GLIACCOUNTS.AutoScroll = True
        Me.GLIACCOUNTS.Controls.Add(Me.SalesAcc)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc0)
        Me.GLIACCOUNTS.Controls.Add(Me.SalesAccTextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc5)
        Me.GLIACCOUNTS.Controls.Add(Me.PurchAccTextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc9)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount1TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc4)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount2TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc8)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount3TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc3)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount4TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc7)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount5TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc2)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount6TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc6)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount7TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.QueryLinkAcc1)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount8TextBox)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount8)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount4)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount3)
        Me.GLIACCOUNTS.Controls.Add(Me.PurchAcc)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount7)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount5)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount2)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount1)
        Me.GLIACCOUNTS.Controls.Add(Me.GliAccount6)
        Me.GLIACCOUNTS.MinimumSize = New System.Drawing.Size(50, 50)
        Me.GLIACCOUNTS.Name = "GLIACCOUNTS"
        Me.GLIACCOUNTS.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.Size = New System.Drawing.Size(890, 336)
        Me.GLIACCOUNTS.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.GLIACCOUNTS.Text = "GLIACCOUNTS"
        Me.GLIACCOUNTS.ToolTipTitle = "Page ToolTip"
        Me.GLIACCOUNTS.UniqueName = "061EE7B17BFF49D7061EE7B17BFF49D7"
        '
        'SalesAcc
        '
        Me.SalesAcc.Location = New System.Drawing.Point(67, 70)
        Me.SalesAcc.Name = "SalesAcc"
        Me.SalesAcc.Size = New System.Drawing.Size(121, 20)
        Me.SalesAcc.TabIndex = 24
        Me.SalesAcc.TabStop = False
        Me.SalesAcc.Text = "Sales Account"
        Me.SalesAcc.Values.ExtraText = "..."
        Me.SalesAcc.Values.Image = Nothing
        Me.SalesAcc.Values.Text = "Sales Account"
        '
        'QueryLinkAcc0
        '
        Me.QueryLinkAcc0.AutoSize = True
        Me.QueryLinkAcc0.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc0.DescriptionLabel = Nothing
        Me.QueryLinkAcc0.LinkLabel = Me.GliAccount8
        Me.QueryLinkAcc0.LinkSourceCode = "CA"
        Me.QueryLinkAcc0.LinkTextBox = Me.GliAccount8TextBox
        Me.QueryLinkAcc0.Location = New System.Drawing.Point(737, 177)
        Me.QueryLinkAcc0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc0.Name = "QueryLinkAcc0"
        Me.QueryLinkAcc0.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc0.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc0.TabIndex = 28
        Me.QueryLinkAcc0.TabStop = False
        '
        'GliAccount8
        '
        Me.GliAccount8.Location = New System.Drawing.Point(479, 185)
        Me.GliAccount8.Name = "GliAccount8"
        Me.GliAccount8.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount8.TabIndex = 26
        Me.GliAccount8.TabStop = False
        Me.GliAccount8.Text = "Account 8"
        Me.GliAccount8.Values.ExtraText = "..."
        Me.GliAccount8.Values.Image = Nothing
        Me.GliAccount8.Values.Text = "Account 8"
        '
        'GliAccount8TextBox
        '
        Me.GliAccount8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount8", True))
        Me.GliAccount8TextBox.Location = New System.Drawing.Point(635, 181)
        Me.GliAccount8TextBox.Name = "GliAccount8TextBox"
        Me.GliAccount8TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount8TextBox.TabIndex = 9
        '
        'SalesAccTextBox
        '
        Me.SalesAccTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "SalesAcc", True))
        Me.SalesAccTextBox.Location = New System.Drawing.Point(232, 69)
        Me.SalesAccTextBox.Name = "SalesAccTextBox"
        Me.SalesAccTextBox.Size = New System.Drawing.Size(100, 23)
        Me.SalesAccTextBox.TabIndex = 0
        '
        'QueryLinkAcc5
        '
        Me.QueryLinkAcc5.AutoSize = True
        Me.QueryLinkAcc5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc5.DescriptionLabel = Nothing
        Me.QueryLinkAcc5.LinkLabel = Me.GliAccount3
        Me.QueryLinkAcc5.LinkSourceCode = "CA"
        Me.QueryLinkAcc5.LinkTextBox = Me.GliAccount3TextBox
        Me.QueryLinkAcc5.Location = New System.Drawing.Point(335, 179)
        Me.QueryLinkAcc5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc5.Name = "QueryLinkAcc5"
        Me.QueryLinkAcc5.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc5.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc5.TabIndex = 28
        Me.QueryLinkAcc5.TabStop = False
        '
        'GliAccount3
        '
        Me.GliAccount3.Location = New System.Drawing.Point(67, 185)
        Me.GliAccount3.Name = "GliAccount3"
        Me.GliAccount3.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount3.TabIndex = 26
        Me.GliAccount3.TabStop = False
        Me.GliAccount3.Text = "Account 3"
        Me.GliAccount3.Values.ExtraText = "..."
        Me.GliAccount3.Values.Image = Nothing
        Me.GliAccount3.Values.Text = "Account 3"
        '
        'GliAccount3TextBox
        '
        Me.GliAccount3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount3", True))
        Me.GliAccount3TextBox.Location = New System.Drawing.Point(232, 181)
        Me.GliAccount3TextBox.Name = "GliAccount3TextBox"
        Me.GliAccount3TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount3TextBox.TabIndex = 4
        '
        'PurchAccTextBox
        '
        Me.PurchAccTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "PurchAcc", True))
        Me.PurchAccTextBox.Location = New System.Drawing.Point(232, 97)
        Me.PurchAccTextBox.Name = "PurchAccTextBox"
        Me.PurchAccTextBox.Size = New System.Drawing.Size(100, 23)
        Me.PurchAccTextBox.TabIndex = 1
        '
        'QueryLinkAcc9
        '
        Me.QueryLinkAcc9.AutoSize = True
        Me.QueryLinkAcc9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc9.DescriptionLabel = Nothing
        Me.QueryLinkAcc9.LinkLabel = Me.GliAccount7
        Me.QueryLinkAcc9.LinkSourceCode = "CA"
        Me.QueryLinkAcc9.LinkTextBox = Me.GliAccount7TextBox
        Me.QueryLinkAcc9.Location = New System.Drawing.Point(737, 149)
        Me.QueryLinkAcc9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc9.Name = "QueryLinkAcc9"
        Me.QueryLinkAcc9.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc9.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc9.TabIndex = 28
        Me.QueryLinkAcc9.TabStop = False
        '
        'GliAccount7
        '
        Me.GliAccount7.Location = New System.Drawing.Point(479, 157)
        Me.GliAccount7.Name = "GliAccount7"
        Me.GliAccount7.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount7.TabIndex = 27
        Me.GliAccount7.TabStop = False
        Me.GliAccount7.Text = "Account 7"
        Me.GliAccount7.Values.ExtraText = "..."
        Me.GliAccount7.Values.Image = Nothing
        Me.GliAccount7.Values.Text = "Account 7"
        '
        'GliAccount7TextBox
        '
        Me.GliAccount7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount7", True))
        Me.GliAccount7TextBox.Location = New System.Drawing.Point(635, 153)
        Me.GliAccount7TextBox.Name = "GliAccount7TextBox"
        Me.GliAccount7TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount7TextBox.TabIndex = 8
        '
        'GliAccount1TextBox
        '
        Me.GliAccount1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount1", True))
        Me.GliAccount1TextBox.Location = New System.Drawing.Point(232, 125)
        Me.GliAccount1TextBox.Name = "GliAccount1TextBox"
        Me.GliAccount1TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount1TextBox.TabIndex = 2
        '
        'QueryLinkAcc4
        '
        Me.QueryLinkAcc4.AutoSize = True
        Me.QueryLinkAcc4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc4.DescriptionLabel = Nothing
        Me.QueryLinkAcc4.LinkLabel = Me.GliAccount2
        Me.QueryLinkAcc4.LinkSourceCode = "CA"
        Me.QueryLinkAcc4.LinkTextBox = Me.GliAccount2TextBox
        Me.QueryLinkAcc4.Location = New System.Drawing.Point(335, 151)
        Me.QueryLinkAcc4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc4.Name = "QueryLinkAcc4"
        Me.QueryLinkAcc4.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc4.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc4.TabIndex = 28
        Me.QueryLinkAcc4.TabStop = False
        '
        'GliAccount2
        '
        Me.GliAccount2.Location = New System.Drawing.Point(67, 157)
        Me.GliAccount2.Name = "GliAccount2"
        Me.GliAccount2.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount2.TabIndex = 27
        Me.GliAccount2.TabStop = False
        Me.GliAccount2.Text = "Account 2"
        Me.GliAccount2.Values.ExtraText = "..."
        Me.GliAccount2.Values.Image = Nothing
        Me.GliAccount2.Values.Text = "Account 2"
        '
        'GliAccount2TextBox
        '
        Me.GliAccount2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount2", True))
        Me.GliAccount2TextBox.Location = New System.Drawing.Point(232, 153)
        Me.GliAccount2TextBox.Name = "GliAccount2TextBox"
        Me.GliAccount2TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount2TextBox.TabIndex = 3
        '
        'QueryLinkAcc8
        '
        Me.QueryLinkAcc8.AutoSize = True
        Me.QueryLinkAcc8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc8.DescriptionLabel = Nothing
        Me.QueryLinkAcc8.LinkLabel = Me.GliAccount6
        Me.QueryLinkAcc8.LinkSourceCode = "CA"
        Me.QueryLinkAcc8.LinkTextBox = Me.GliAccount6TextBox
        Me.QueryLinkAcc8.Location = New System.Drawing.Point(737, 123)
        Me.QueryLinkAcc8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc8.Name = "QueryLinkAcc8"
        Me.QueryLinkAcc8.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc8.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc8.TabIndex = 28
        Me.QueryLinkAcc8.TabStop = False
        '
        'GliAccount6
        '
        Me.GliAccount6.Location = New System.Drawing.Point(479, 129)
        Me.GliAccount6.Name = "GliAccount6"
        Me.GliAccount6.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount6.TabIndex = 25
        Me.GliAccount6.TabStop = False
        Me.GliAccount6.Text = "Account 6"
        Me.GliAccount6.Values.ExtraText = "..."
        Me.GliAccount6.Values.Image = Nothing
        Me.GliAccount6.Values.Text = "Account 6"
        '
        'GliAccount6TextBox
        '
        Me.GliAccount6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount6", True))
        Me.GliAccount6TextBox.Location = New System.Drawing.Point(635, 125)
        Me.GliAccount6TextBox.Name = "GliAccount6TextBox"
        Me.GliAccount6TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount6TextBox.TabIndex = 7
        '
        'QueryLinkAcc3
        '
        Me.QueryLinkAcc3.AutoSize = True
        Me.QueryLinkAcc3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc3.DescriptionLabel = Nothing
        Me.QueryLinkAcc3.LinkLabel = Me.GliAccount1
        Me.QueryLinkAcc3.LinkSourceCode = "CA"
        Me.QueryLinkAcc3.LinkTextBox = Me.GliAccount1TextBox
        Me.QueryLinkAcc3.Location = New System.Drawing.Point(335, 125)
        Me.QueryLinkAcc3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc3.Name = "QueryLinkAcc3"
        Me.QueryLinkAcc3.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc3.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc3.TabIndex = 28
        Me.QueryLinkAcc3.TabStop = False
        '
        'GliAccount1
        '
        Me.GliAccount1.Location = New System.Drawing.Point(67, 129)
        Me.GliAccount1.Name = "GliAccount1"
        Me.GliAccount1.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount1.TabIndex = 25
        Me.GliAccount1.TabStop = False
        Me.GliAccount1.Text = "Account 1"
        Me.GliAccount1.Values.ExtraText = "..."
        Me.GliAccount1.Values.Image = Nothing
        Me.GliAccount1.Values.Text = "Account 1"
        '
        'GliAccount4TextBox
        '
        Me.GliAccount4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount4", True))
        Me.GliAccount4TextBox.Location = New System.Drawing.Point(635, 69)
        Me.GliAccount4TextBox.Name = "GliAccount4TextBox"
        Me.GliAccount4TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount4TextBox.TabIndex = 5
        '
        'QueryLinkAcc7
        '
        Me.QueryLinkAcc7.AutoSize = True
        Me.QueryLinkAcc7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc7.DescriptionLabel = Nothing
        Me.QueryLinkAcc7.LinkLabel = Me.GliAccount5
        Me.QueryLinkAcc7.LinkSourceCode = "CA"
        Me.QueryLinkAcc7.LinkTextBox = Me.GliAccount5TextBox
        Me.QueryLinkAcc7.Location = New System.Drawing.Point(737, 95)
        Me.QueryLinkAcc7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc7.Name = "QueryLinkAcc7"
        Me.QueryLinkAcc7.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc7.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc7.TabIndex = 28
        Me.QueryLinkAcc7.TabStop = False
        '
        'GliAccount5
        '
        Me.GliAccount5.Location = New System.Drawing.Point(479, 101)
        Me.GliAccount5.Name = "GliAccount5"
        Me.GliAccount5.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount5.TabIndex = 23
        Me.GliAccount5.TabStop = False
        Me.GliAccount5.Text = "Account 5"
        Me.GliAccount5.Values.ExtraText = "..."
        Me.GliAccount5.Values.Image = Nothing
        Me.GliAccount5.Values.Text = "Account 5"
        '
        'GliAccount5TextBox
        '
        Me.GliAccount5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.IRBindingSource, "GliAccount5", True))
        Me.GliAccount5TextBox.Location = New System.Drawing.Point(635, 97)
        Me.GliAccount5TextBox.Name = "GliAccount5TextBox"
        Me.GliAccount5TextBox.Size = New System.Drawing.Size(100, 23)
        Me.GliAccount5TextBox.TabIndex = 6
        '
        'QueryLinkAcc2
        '
        Me.QueryLinkAcc2.AutoSize = True
        Me.QueryLinkAcc2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc2.DescriptionLabel = Nothing
        Me.QueryLinkAcc2.LinkLabel = Me.PurchAcc
        Me.QueryLinkAcc2.LinkSourceCode = "CA"
        Me.QueryLinkAcc2.LinkTextBox = Me.PurchAccTextBox
        Me.QueryLinkAcc2.Location = New System.Drawing.Point(335, 97)
        Me.QueryLinkAcc2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc2.Name = "QueryLinkAcc2"
        Me.QueryLinkAcc2.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc2.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc2.TabIndex = 28
        Me.QueryLinkAcc2.TabStop = False
        '
        'PurchAcc
        '
        Me.PurchAcc.Location = New System.Drawing.Point(67, 101)
        Me.PurchAcc.Name = "PurchAcc"
        Me.PurchAcc.Size = New System.Drawing.Size(146, 20)
        Me.PurchAcc.TabIndex = 23
        Me.PurchAcc.TabStop = False
        Me.PurchAcc.Text = "Purchase Account"
        Me.PurchAcc.Values.ExtraText = "..."
        Me.PurchAcc.Values.Image = Nothing
        Me.PurchAcc.Values.Text = "Purchase Account"
        '
        'QueryLinkAcc6
        '
        Me.QueryLinkAcc6.AutoSize = True
        Me.QueryLinkAcc6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc6.DescriptionLabel = Nothing
        Me.QueryLinkAcc6.LinkLabel = Me.GliAccount4
        Me.QueryLinkAcc6.LinkSourceCode = "CA"
        Me.QueryLinkAcc6.LinkTextBox = Me.GliAccount4TextBox
        Me.QueryLinkAcc6.Location = New System.Drawing.Point(737, 65)
        Me.QueryLinkAcc6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc6.Name = "QueryLinkAcc6"
        Me.QueryLinkAcc6.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc6.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc6.TabIndex = 28
        Me.QueryLinkAcc6.TabStop = False
        '
        'GliAccount4
        '
        Me.GliAccount4.Location = New System.Drawing.Point(479, 70)
        Me.GliAccount4.Name = "GliAccount4"
        Me.GliAccount4.Size = New System.Drawing.Size(93, 20)
        Me.GliAccount4.TabIndex = 24
        Me.GliAccount4.TabStop = False
        Me.GliAccount4.Text = "Account 4"
        Me.GliAccount4.Values.ExtraText = "..."
        Me.GliAccount4.Values.Image = Nothing
        Me.GliAccount4.Values.Text = "Account 4"
        '
        'QueryLinkAcc1
        '
        Me.QueryLinkAcc1.AutoSize = True
        Me.QueryLinkAcc1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLinkAcc1.DescriptionLabel = Nothing
        Me.QueryLinkAcc1.LinkLabel = Me.SalesAcc
        Me.QueryLinkAcc1.LinkSourceCode = "CA"
        Me.QueryLinkAcc1.LinkTextBox = Me.SalesAccTextBox
        Me.QueryLinkAcc1.Location = New System.Drawing.Point(335, 66)
        Me.QueryLinkAcc1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLinkAcc1.Name = "QueryLinkAcc1"
        Me.QueryLinkAcc1.Prompt = "Select Sales Account Code "
        Me.QueryLinkAcc1.Size = New System.Drawing.Size(29, 26)
        Me.QueryLinkAcc1.TabIndex = 28
        Me.QueryLinkAcc1.TabStop = False
        '
        'AST
        '
        Me.AST.Controls.Add(Me.TreeView1)
        Me.AST.MinimumSize = New System.Drawing.Size(50, 50)
        Me.AST.Name = "AST"
        Me.AST.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.Size = New System.Drawing.Size(890, 336)
        Me.AST.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.AST.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.AST.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.AST.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.AST.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.AST.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.AST.Text = "AST"
        Me.AST.ToolTipTitle = "Page ToolTip"
        Me.AST.UniqueName = "E1EF2E2DD75246E6E1EF2E2DD75246E6"
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(890, 336)
        Me.TreeView1.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.IRBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'IRUI
        '
        Me.AutoSize = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "IRUI"
        Me.Size = New System.Drawing.Size(900, 648)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.KPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KPanel1.ResumeLayout(False)
        Me.KPanel1.PerformLayout()
        CType(Me.IRBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.KryptonNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonNavigator1.ResumeLayout(False)
        CType(Me.GENERAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GENERAL.ResumeLayout(False)
        Me.GENERAL.PerformLayout()
        CType(Me.VALUE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VALUE.ResumeLayout(False)
        Me.VALUE.PerformLayout()
        CType(Me.ANAL_I, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ANAL_I.ResumeLayout(False)
        Me.ANAL_I.PerformLayout()
        CType(Me.GLIACCOUNTS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GLIACCOUNTS.ResumeLayout(False)
        Me.GLIACCOUNTS.PerformLayout()
        CType(Me.AST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AST.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
