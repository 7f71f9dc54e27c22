Partial Public Class QDUI
    Inherits UIGenPart

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDUI))
        Me.QDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ShareCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.readonly2 = New System.Windows.Forms.Panel
        Me.OwnerTextBox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.SHARE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OWNER = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DESCRIPTN = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QDID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.key = New System.Windows.Forms.Panel
        Me.QdIdTextBox = New System.Windows.Forms.TextBox
        Me.Anal_Q9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.Anal_Q5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.DATASOURCE = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.QueryLink11 = New QueryLink
        Me.AnalQ9TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink6 = New QueryLink
        Me.AnalQ4TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink10 = New QueryLink
        Me.AnalQ8TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink5 = New QueryLink
        Me.AnalQ3TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink9 = New QueryLink
        Me.AnalQ7TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink4 = New QueryLink
        Me.AnalQ2TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink8 = New QueryLink
        Me.AnalQ6TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink3 = New QueryLink
        Me.AnalQ1TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink7 = New QueryLink
        Me.AnalQ5TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink2 = New QueryLink
        Me.AnalQ0TextBox = New System.Windows.Forms.TextBox
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.SelectionList = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.KryptonSplitContainer2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.Filters = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.FiltersGrid = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.txtDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FilterFrom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FilterTo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FiltersBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.OutputItems = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.btnUDOutput = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.btnUp = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.btnDown = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.OutputGrid = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Agregate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sort = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SelectedBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.sqlText = New System.Windows.Forms.TextBox
        Me.KryptonSplitContainer3 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.HeaderHTML = New System.Windows.Forms.WebBrowser
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LoadHeaderFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HeaderPanel = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.btnOpen = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.btnClear = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.FooterHTML = New System.Windows.Forms.WebBrowser
        Me.FooterPanel = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.btnOpenF = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.btnClearF = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnExtract = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonNavigator1 = New ComponentFactory.Krypton.Navigator.KryptonNavigator
        Me.tabGeneral = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.tabQD = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.tabSQLQuery = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.tabAddInfo = New ComponentFactory.Krypton.Navigator.KryptonPage
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.QDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.readonly2.SuspendLayout()
        Me.key.SuspendLayout()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        Me.KryptonSplitContainer1.SuspendLayout()
        CType(Me.SelectionList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectionList.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectionList.Panel.SuspendLayout()
        Me.SelectionList.SuspendLayout()
        CType(Me.KryptonSplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer2.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer2.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer2.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer2.Panel2.SuspendLayout()
        Me.KryptonSplitContainer2.SuspendLayout()
        CType(Me.Filters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Filters.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Filters.Panel.SuspendLayout()
        Me.Filters.SuspendLayout()
        CType(Me.FiltersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiltersBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OutputItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OutputItems.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OutputItems.Panel.SuspendLayout()
        Me.OutputItems.SuspendLayout()
        CType(Me.OutputGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectedBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer3.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer3.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer3.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer3.Panel2.SuspendLayout()
        Me.KryptonSplitContainer3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonNavigator1.SuspendLayout()
        CType(Me.tabGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGeneral.SuspendLayout()
        CType(Me.tabQD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabQD.SuspendLayout()
        CType(Me.tabSQLQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSQLQuery.SuspendLayout()
        CType(Me.tabAddInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAddInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.KryptonNavigator1)
        Me.WP.Size = New System.Drawing.Size(824, 532)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(826, 616)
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
        'QDBindingSource
        '
        Me.QDBindingSource.DataSource = GetType(velvatix.BO.SQLBuilder.QD)
        '
        'ShareCheckBox
        '
        Me.ShareCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.QDBindingSource, "Share", True))
        Me.ShareCheckBox.Location = New System.Drawing.Point(207, 99)
        Me.ShareCheckBox.Name = "ShareCheckBox"
        Me.ShareCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.ShareCheckBox.TabIndex = 3
        Me.ShareCheckBox.Text = "_"
        Me.ShareCheckBox.Values.ExtraText = ""
        Me.ShareCheckBox.Values.Image = Nothing
        Me.ShareCheckBox.Values.Text = "_"
        '
        'readonly2
        '
        Me.readonly2.BackColor = System.Drawing.Color.Transparent
        Me.readonly2.Controls.Add(Me.OwnerTextBox)
        Me.readonly2.Location = New System.Drawing.Point(207, 69)
        Me.readonly2.Name = "readonly2"
        Me.readonly2.Size = New System.Drawing.Size(146, 24)
        Me.readonly2.TabIndex = 2
        '
        'OwnerTextBox
        '
        Me.OwnerTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "Owner", True))
        Me.OwnerTextBox.Location = New System.Drawing.Point(0, 1)
        Me.OwnerTextBox.Name = "OwnerTextBox"
        Me.OwnerTextBox.Size = New System.Drawing.Size(100, 22)
        Me.OwnerTextBox.TabIndex = 0
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(14, 187)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(650, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge1.TabIndex = 22
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'SHARE
        '
        Me.SHARE.Location = New System.Drawing.Point(25, 99)
        Me.SHARE.Name = "SHARE"
        Me.SHARE.Size = New System.Drawing.Size(148, 20)
        Me.SHARE.TabIndex = 8
        Me.SHARE.Text = "Share with other user"
        Me.SHARE.Values.ExtraText = ""
        Me.SHARE.Values.Image = Nothing
        Me.SHARE.Values.Text = "Share with other user"
        '
        'OWNER
        '
        Me.OWNER.Location = New System.Drawing.Point(25, 73)
        Me.OWNER.Name = "OWNER"
        Me.OWNER.Size = New System.Drawing.Size(54, 20)
        Me.OWNER.TabIndex = 8
        Me.OWNER.Text = "Owner"
        Me.OWNER.Values.ExtraText = ""
        Me.OWNER.Values.Image = Nothing
        Me.OWNER.Values.Text = "Owner"
        '
        'DESCRIPTN
        '
        Me.DESCRIPTN.Location = New System.Drawing.Point(25, 48)
        Me.DESCRIPTN.Name = "DESCRIPTN"
        Me.DESCRIPTN.Size = New System.Drawing.Size(83, 20)
        Me.DESCRIPTN.TabIndex = 8
        Me.DESCRIPTN.Text = "Description"
        Me.DESCRIPTN.Values.ExtraText = ""
        Me.DESCRIPTN.Values.Image = Nothing
        Me.DESCRIPTN.Values.Text = "Description"
        '
        'QDID
        '
        Me.QDID.Location = New System.Drawing.Point(25, 15)
        Me.QDID.Name = "QDID"
        Me.QDID.Size = New System.Drawing.Size(89, 20)
        Me.QDID.TabIndex = 8
        Me.QDID.Text = "Query Code"
        Me.QDID.Values.ExtraText = ""
        Me.QDID.Values.Image = Nothing
        Me.QDID.Values.Text = "Query Code"
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(207, 44)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(365, 22)
        Me.DescriptnTextBox.TabIndex = 1
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QdIdTextBox)
        Me.key.Location = New System.Drawing.Point(207, 15)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(365, 23)
        Me.key.TabIndex = 0
        '
        'QdIdTextBox
        '
        Me.QdIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.QdIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "QdId", True))
        Me.QdIdTextBox.Location = New System.Drawing.Point(0, 0)
        Me.QdIdTextBox.MaxLength = 10
        Me.QdIdTextBox.Name = "QdIdTextBox"
        Me.QdIdTextBox.Size = New System.Drawing.Size(100, 22)
        Me.QdIdTextBox.TabIndex = 0
        '
        'Anal_Q9
        '
        Me.Anal_Q9.Location = New System.Drawing.Point(54, 407)
        Me.Anal_Q9.Name = "Anal_Q9"
        Me.Anal_Q9.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q9.TabIndex = 21
        Me.Anal_Q9.Text = "KryptonLinkLabel1"
        Me.Anal_Q9.UseMnemonic = False
        Me.Anal_Q9.Values.ExtraText = ""
        Me.Anal_Q9.Values.Image = Nothing
        Me.Anal_Q9.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q4
        '
        Me.Anal_Q4.Location = New System.Drawing.Point(55, 278)
        Me.Anal_Q4.Name = "Anal_Q4"
        Me.Anal_Q4.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q4.TabIndex = 21
        Me.Anal_Q4.Text = "KryptonLinkLabel1"
        Me.Anal_Q4.UseMnemonic = False
        Me.Anal_Q4.Values.ExtraText = ""
        Me.Anal_Q4.Values.Image = Nothing
        Me.Anal_Q4.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q8
        '
        Me.Anal_Q8.Location = New System.Drawing.Point(54, 380)
        Me.Anal_Q8.Name = "Anal_Q8"
        Me.Anal_Q8.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q8.TabIndex = 21
        Me.Anal_Q8.Text = "KryptonLinkLabel1"
        Me.Anal_Q8.UseMnemonic = False
        Me.Anal_Q8.Values.ExtraText = ""
        Me.Anal_Q8.Values.Image = Nothing
        Me.Anal_Q8.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q3
        '
        Me.Anal_Q3.Location = New System.Drawing.Point(55, 250)
        Me.Anal_Q3.Name = "Anal_Q3"
        Me.Anal_Q3.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q3.TabIndex = 21
        Me.Anal_Q3.Text = "KryptonLinkLabel1"
        Me.Anal_Q3.UseMnemonic = False
        Me.Anal_Q3.Values.ExtraText = ""
        Me.Anal_Q3.Values.Image = Nothing
        Me.Anal_Q3.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q7
        '
        Me.Anal_Q7.Location = New System.Drawing.Point(54, 355)
        Me.Anal_Q7.Name = "Anal_Q7"
        Me.Anal_Q7.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q7.TabIndex = 21
        Me.Anal_Q7.Text = "KryptonLinkLabel1"
        Me.Anal_Q7.UseMnemonic = False
        Me.Anal_Q7.Values.ExtraText = ""
        Me.Anal_Q7.Values.Image = Nothing
        Me.Anal_Q7.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q2
        '
        Me.Anal_Q2.Location = New System.Drawing.Point(55, 226)
        Me.Anal_Q2.Name = "Anal_Q2"
        Me.Anal_Q2.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q2.TabIndex = 21
        Me.Anal_Q2.Text = "KryptonLinkLabel1"
        Me.Anal_Q2.UseMnemonic = False
        Me.Anal_Q2.Values.ExtraText = ""
        Me.Anal_Q2.Values.Image = Nothing
        Me.Anal_Q2.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q6
        '
        Me.Anal_Q6.Location = New System.Drawing.Point(54, 328)
        Me.Anal_Q6.Name = "Anal_Q6"
        Me.Anal_Q6.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q6.TabIndex = 21
        Me.Anal_Q6.Text = "KryptonLinkLabel1"
        Me.Anal_Q6.UseMnemonic = False
        Me.Anal_Q6.Values.ExtraText = ""
        Me.Anal_Q6.Values.Image = Nothing
        Me.Anal_Q6.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q1
        '
        Me.Anal_Q1.Location = New System.Drawing.Point(55, 199)
        Me.Anal_Q1.Name = "Anal_Q1"
        Me.Anal_Q1.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q1.TabIndex = 21
        Me.Anal_Q1.Text = "KryptonLinkLabel1"
        Me.Anal_Q1.UseMnemonic = False
        Me.Anal_Q1.Values.ExtraText = ""
        Me.Anal_Q1.Values.Image = Nothing
        Me.Anal_Q1.Values.Text = "KryptonLinkLabel1"
        '
        'Anal_Q5
        '
        Me.Anal_Q5.Location = New System.Drawing.Point(54, 303)
        Me.Anal_Q5.Name = "Anal_Q5"
        Me.Anal_Q5.Size = New System.Drawing.Size(131, 20)
        Me.Anal_Q5.TabIndex = 21
        Me.Anal_Q5.Text = "KryptonLinkLabel1"
        Me.Anal_Q5.UseMnemonic = False
        Me.Anal_Q5.Values.ExtraText = ""
        Me.Anal_Q5.Values.Image = Nothing
        Me.Anal_Q5.Values.Text = "KryptonLinkLabel1"
        '
        'DATASOURCE
        '
        Me.DATASOURCE.Location = New System.Drawing.Point(25, 139)
        Me.DATASOURCE.Name = "DATASOURCE"
        Me.DATASOURCE.Size = New System.Drawing.Size(91, 20)
        Me.DATASOURCE.TabIndex = 21
        Me.DATASOURCE.Text = "Data Source"
        Me.DATASOURCE.Values.ExtraText = ""
        Me.DATASOURCE.Values.Image = Nothing
        Me.DATASOURCE.Values.Text = "Data Source"
        '
        'QueryLink11
        '
        Me.QueryLink11.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink11.DescriptionLabel = Nothing
        Me.QueryLink11.LinkLabel = Me.Anal_Q9
        Me.QueryLink11.LinkSourceCode = "Q9"
        Me.QueryLink11.LinkTextBox = Me.AnalQ9TextBox
        Me.QueryLink11.Location = New System.Drawing.Point(313, 409)
        Me.QueryLink11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink11.Name = "QueryLink11"
        Me.QueryLink11.Prompt = ""
        Me.QueryLink11.Size = New System.Drawing.Size(31, 23)
        Me.QueryLink11.TabIndex = 20
        Me.QueryLink11.TabStop = False
        '
        'AnalQ9TextBox
        '
        Me.AnalQ9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ9", True))
        Me.AnalQ9TextBox.Location = New System.Drawing.Point(207, 407)
        Me.AnalQ9TextBox.Name = "AnalQ9TextBox"
        Me.AnalQ9TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ9TextBox.TabIndex = 13
        '
        'QueryLink6
        '
        Me.QueryLink6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink6.DescriptionLabel = Nothing
        Me.QueryLink6.LinkLabel = Me.Anal_Q4
        Me.QueryLink6.LinkSourceCode = "Q4"
        Me.QueryLink6.LinkTextBox = Me.AnalQ4TextBox
        Me.QueryLink6.Location = New System.Drawing.Point(313, 278)
        Me.QueryLink6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink6.Name = "QueryLink6"
        Me.QueryLink6.Prompt = ""
        Me.QueryLink6.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink6.TabIndex = 20
        Me.QueryLink6.TabStop = False
        '
        'AnalQ4TextBox
        '
        Me.AnalQ4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ4", True))
        Me.AnalQ4TextBox.Location = New System.Drawing.Point(207, 277)
        Me.AnalQ4TextBox.Name = "AnalQ4TextBox"
        Me.AnalQ4TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ4TextBox.TabIndex = 8
        '
        'QueryLink10
        '
        Me.QueryLink10.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink10.DescriptionLabel = Nothing
        Me.QueryLink10.LinkLabel = Me.Anal_Q8
        Me.QueryLink10.LinkSourceCode = "Q8"
        Me.QueryLink10.LinkTextBox = Me.AnalQ8TextBox
        Me.QueryLink10.Location = New System.Drawing.Point(313, 382)
        Me.QueryLink10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink10.Name = "QueryLink10"
        Me.QueryLink10.Prompt = ""
        Me.QueryLink10.Size = New System.Drawing.Size(23, 21)
        Me.QueryLink10.TabIndex = 20
        Me.QueryLink10.TabStop = False
        '
        'AnalQ8TextBox
        '
        Me.AnalQ8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ8", True))
        Me.AnalQ8TextBox.Location = New System.Drawing.Point(207, 381)
        Me.AnalQ8TextBox.Name = "AnalQ8TextBox"
        Me.AnalQ8TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ8TextBox.TabIndex = 12
        '
        'QueryLink5
        '
        Me.QueryLink5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink5.DescriptionLabel = Nothing
        Me.QueryLink5.LinkLabel = Me.Anal_Q3
        Me.QueryLink5.LinkSourceCode = "Q3"
        Me.QueryLink5.LinkTextBox = Me.AnalQ3TextBox
        Me.QueryLink5.Location = New System.Drawing.Point(313, 251)
        Me.QueryLink5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink5.Name = "QueryLink5"
        Me.QueryLink5.Prompt = ""
        Me.QueryLink5.Size = New System.Drawing.Size(22, 21)
        Me.QueryLink5.TabIndex = 20
        Me.QueryLink5.TabStop = False
        '
        'AnalQ3TextBox
        '
        Me.AnalQ3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ3", True))
        Me.AnalQ3TextBox.Location = New System.Drawing.Point(207, 251)
        Me.AnalQ3TextBox.Name = "AnalQ3TextBox"
        Me.AnalQ3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ3TextBox.TabIndex = 7
        '
        'QueryLink9
        '
        Me.QueryLink9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink9.DescriptionLabel = Nothing
        Me.QueryLink9.LinkLabel = Me.Anal_Q7
        Me.QueryLink9.LinkSourceCode = "Q7"
        Me.QueryLink9.LinkTextBox = Me.AnalQ7TextBox
        Me.QueryLink9.Location = New System.Drawing.Point(313, 356)
        Me.QueryLink9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink9.Name = "QueryLink9"
        Me.QueryLink9.Prompt = ""
        Me.QueryLink9.Size = New System.Drawing.Size(23, 20)
        Me.QueryLink9.TabIndex = 20
        Me.QueryLink9.TabStop = False
        '
        'AnalQ7TextBox
        '
        Me.AnalQ7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ7", True))
        Me.AnalQ7TextBox.Location = New System.Drawing.Point(207, 355)
        Me.AnalQ7TextBox.Name = "AnalQ7TextBox"
        Me.AnalQ7TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ7TextBox.TabIndex = 11
        '
        'QueryLink4
        '
        Me.QueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink4.DescriptionLabel = Nothing
        Me.QueryLink4.LinkLabel = Me.Anal_Q2
        Me.QueryLink4.LinkSourceCode = "Q2"
        Me.QueryLink4.LinkTextBox = Me.AnalQ2TextBox
        Me.QueryLink4.Location = New System.Drawing.Point(313, 225)
        Me.QueryLink4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink4.Name = "QueryLink4"
        Me.QueryLink4.Prompt = ""
        Me.QueryLink4.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink4.TabIndex = 20
        Me.QueryLink4.TabStop = False
        '
        'AnalQ2TextBox
        '
        Me.AnalQ2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ2", True))
        Me.AnalQ2TextBox.Location = New System.Drawing.Point(207, 225)
        Me.AnalQ2TextBox.Name = "AnalQ2TextBox"
        Me.AnalQ2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ2TextBox.TabIndex = 6
        '
        'QueryLink8
        '
        Me.QueryLink8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink8.DescriptionLabel = Nothing
        Me.QueryLink8.LinkLabel = Me.Anal_Q6
        Me.QueryLink8.LinkSourceCode = "Q6"
        Me.QueryLink8.LinkTextBox = Me.AnalQ6TextBox
        Me.QueryLink8.Location = New System.Drawing.Point(313, 330)
        Me.QueryLink8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink8.Name = "QueryLink8"
        Me.QueryLink8.Prompt = ""
        Me.QueryLink8.Size = New System.Drawing.Size(23, 22)
        Me.QueryLink8.TabIndex = 20
        Me.QueryLink8.TabStop = False
        '
        'AnalQ6TextBox
        '
        Me.AnalQ6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ6", True))
        Me.AnalQ6TextBox.Location = New System.Drawing.Point(207, 329)
        Me.AnalQ6TextBox.Name = "AnalQ6TextBox"
        Me.AnalQ6TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ6TextBox.TabIndex = 10
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Me.Anal_Q1
        Me.QueryLink3.LinkSourceCode = "Q1"
        Me.QueryLink3.LinkTextBox = Me.AnalQ1TextBox
        Me.QueryLink3.Location = New System.Drawing.Point(313, 199)
        Me.QueryLink3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(27, 20)
        Me.QueryLink3.TabIndex = 20
        Me.QueryLink3.TabStop = False
        '
        'AnalQ1TextBox
        '
        Me.AnalQ1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ1", True))
        Me.AnalQ1TextBox.Location = New System.Drawing.Point(207, 199)
        Me.AnalQ1TextBox.Name = "AnalQ1TextBox"
        Me.AnalQ1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ1TextBox.TabIndex = 5
        '
        'QueryLink7
        '
        Me.QueryLink7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink7.DescriptionLabel = Nothing
        Me.QueryLink7.LinkLabel = Me.Anal_Q5
        Me.QueryLink7.LinkSourceCode = "Q5"
        Me.QueryLink7.LinkTextBox = Me.AnalQ5TextBox
        Me.QueryLink7.Location = New System.Drawing.Point(313, 304)
        Me.QueryLink7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink7.Name = "QueryLink7"
        Me.QueryLink7.Prompt = ""
        Me.QueryLink7.Size = New System.Drawing.Size(23, 22)
        Me.QueryLink7.TabIndex = 20
        Me.QueryLink7.TabStop = False
        '
        'AnalQ5TextBox
        '
        Me.AnalQ5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ5", True))
        Me.AnalQ5TextBox.Location = New System.Drawing.Point(207, 303)
        Me.AnalQ5TextBox.Name = "AnalQ5TextBox"
        Me.AnalQ5TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ5TextBox.TabIndex = 9
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Me.DATASOURCE
        Me.QueryLink2.LinkSourceCode = "SHEMALIST"
        Me.QueryLink2.LinkTextBox = Me.AnalQ0TextBox
        Me.QueryLink2.Location = New System.Drawing.Point(314, 140)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = """Select Data Table"""
        Me.QueryLink2.Size = New System.Drawing.Size(22, 22)
        Me.QueryLink2.TabIndex = 20
        Me.QueryLink2.TabStop = False
        '
        'AnalQ0TextBox
        '
        Me.AnalQ0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "AnalQ0", True))
        Me.AnalQ0TextBox.Location = New System.Drawing.Point(207, 140)
        Me.AnalQ0TextBox.Name = "AnalQ0TextBox"
        Me.AnalQ0TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalQ0TextBox.TabIndex = 4
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        '
        'KryptonSplitContainer1.Panel1
        '
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.SelectionList)
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.KryptonSplitContainer2)
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(799, 533)
        Me.KryptonSplitContainer1.SplitterDistance = 245
        Me.KryptonSplitContainer1.TabIndex = 1
        '
        'SelectionList
        '
        Me.SelectionList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectionList.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.SelectionList.HeaderVisibleSecondary = False
        Me.SelectionList.Location = New System.Drawing.Point(0, 0)
        Me.SelectionList.Name = "SelectionList"
        '
        'SelectionList.Panel
        '
        Me.SelectionList.Panel.Controls.Add(Me.TreeView1)
        Me.SelectionList.Size = New System.Drawing.Size(245, 533)
        Me.SelectionList.TabIndex = 4
        Me.SelectionList.Text = "Heading"
        Me.SelectionList.ValuesPrimary.Description = ""
        Me.SelectionList.ValuesPrimary.Heading = "Heading"
        Me.SelectionList.ValuesPrimary.Image = CType(resources.GetObject("SelectionList.ValuesPrimary.Image"), System.Drawing.Image)
        Me.SelectionList.ValuesSecondary.Description = ""
        Me.SelectionList.ValuesSecondary.Heading = "Description"
        Me.SelectionList.ValuesSecondary.Image = Nothing
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(243, 510)
        Me.TreeView1.TabIndex = 0
        '
        'KryptonSplitContainer2
        '
        Me.KryptonSplitContainer2.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer2.Name = "KryptonSplitContainer2"
        Me.KryptonSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'KryptonSplitContainer2.Panel1
        '
        Me.KryptonSplitContainer2.Panel1.Controls.Add(Me.Filters)
        '
        'KryptonSplitContainer2.Panel2
        '
        Me.KryptonSplitContainer2.Panel2.Controls.Add(Me.OutputItems)
        Me.KryptonSplitContainer2.Size = New System.Drawing.Size(549, 533)
        Me.KryptonSplitContainer2.SplitterDistance = 210
        Me.KryptonSplitContainer2.TabIndex = 22
        '
        'Filters
        '
        Me.Filters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Filters.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Filters.HeaderVisibleSecondary = False
        Me.Filters.Location = New System.Drawing.Point(0, 0)
        Me.Filters.Name = "Filters"
        '
        'Filters.Panel
        '
        Me.Filters.Panel.Controls.Add(Me.FiltersGrid)
        Me.Filters.Size = New System.Drawing.Size(549, 210)
        Me.Filters.TabIndex = 1
        Me.Filters.Text = "Heading"
        Me.Filters.ValuesPrimary.Description = ""
        Me.Filters.ValuesPrimary.Heading = "Heading"
        Me.Filters.ValuesPrimary.Image = CType(resources.GetObject("Filters.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Filters.ValuesSecondary.Description = ""
        Me.Filters.ValuesSecondary.Heading = "Description"
        Me.Filters.ValuesSecondary.Image = Nothing
        '
        'FiltersGrid
        '
        Me.FiltersGrid.AllowDrop = True
        Me.FiltersGrid.AllowUserToAddRows = False
        Me.FiltersGrid.AutoGenerateColumns = False
        Me.FiltersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FiltersGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtDescription, Me.FilterFrom, Me.FilterTo})
        Me.FiltersGrid.DataSource = Me.FiltersBindingSource
        Me.FiltersGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiltersGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.FiltersGrid.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.FiltersGrid.GridStyles.StyleBackground = CType(43, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.FiltersGrid.GridStyles.StyleDataCells = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.FiltersGrid.GridStyles.StyleRow = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.FiltersGrid.HideOuterBorders = True
        Me.FiltersGrid.Location = New System.Drawing.Point(0, 0)
        Me.FiltersGrid.MultiSelect = False
        Me.FiltersGrid.Name = "FiltersGrid"
        Me.FiltersGrid.RowHeadersVisible = False
        Me.FiltersGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FiltersGrid.Size = New System.Drawing.Size(547, 187)
        Me.FiltersGrid.StateCommon.BackStyle = CType(43, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.FiltersGrid.TabIndex = 0
        '
        'txtDescription
        '
        Me.txtDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.txtDescription.DataPropertyName = "Description"
        Me.txtDescription.HeaderText = "Description"
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        '
        'FilterFrom
        '
        Me.FilterFrom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FilterFrom.DataPropertyName = "FilterFrom"
        Me.FilterFrom.HeaderText = "FilterFrom"
        Me.FilterFrom.Name = "FilterFrom"
        Me.FilterFrom.Width = 105
        '
        'FilterTo
        '
        Me.FilterTo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FilterTo.DataPropertyName = "FilterTo"
        Me.FilterTo.HeaderText = "FilterTo"
        Me.FilterTo.Name = "FilterTo"
        Me.FilterTo.Width = 87
        '
        'FiltersBindingSource
        '
        Me.FiltersBindingSource.DataMember = "Filters"
        Me.FiltersBindingSource.DataSource = Me.QDBindingSource
        '
        'OutputItems
        '
        Me.OutputItems.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.btnUDOutput, Me.btnUp, Me.btnDown})
        Me.OutputItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutputItems.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.OutputItems.HeaderVisibleSecondary = False
        Me.OutputItems.Location = New System.Drawing.Point(0, 0)
        Me.OutputItems.Name = "OutputItems"
        '
        'OutputItems.Panel
        '
        Me.OutputItems.Panel.Controls.Add(Me.OutputGrid)
        Me.OutputItems.Size = New System.Drawing.Size(549, 318)
        Me.OutputItems.TabIndex = 5
        Me.OutputItems.Text = "Heading"
        Me.OutputItems.ValuesPrimary.Description = ""
        Me.OutputItems.ValuesPrimary.Heading = "Heading"
        Me.OutputItems.ValuesPrimary.Image = CType(resources.GetObject("OutputItems.ValuesPrimary.Image"), System.Drawing.Image)
        Me.OutputItems.ValuesSecondary.Description = ""
        Me.OutputItems.ValuesSecondary.Heading = "Description"
        Me.OutputItems.ValuesSecondary.Image = Nothing
        '
        'btnUDOutput
        '
        Me.btnUDOutput.ExtraText = ""
        Me.btnUDOutput.Image = Nothing
        Me.btnUDOutput.Orientation = CType(1, ComponentFactory.Krypton.Toolkit.PaletteButtonOrientation)
        Me.btnUDOutput.Style = CType(7, ComponentFactory.Krypton.Toolkit.PaletteButtonStyle)
        Me.btnUDOutput.Text = "User Defind Output"
        Me.btnUDOutput.UniqueName = "56C7D7BA45344FA656C7D7BA45344FA6"
        '
        'btnUp
        '
        Me.btnUp.ExtraText = ""
        Me.btnUp.Image = Nothing
        Me.btnUp.Style = CType(7, ComponentFactory.Krypton.Toolkit.PaletteButtonStyle)
        Me.btnUp.Text = "Up"
        Me.btnUp.UniqueName = "8DBADA0511D748328DBADA0511D74832"
        '
        'btnDown
        '
        Me.btnDown.ExtraText = ""
        Me.btnDown.Image = Nothing
        Me.btnDown.Style = CType(7, ComponentFactory.Krypton.Toolkit.PaletteButtonStyle)
        Me.btnDown.Text = "Down"
        Me.btnDown.UniqueName = "9902CE91F20C43249902CE91F20C4324"
        '
        'OutputGrid
        '
        Me.OutputGrid.AllowDrop = True
        Me.OutputGrid.AllowUserToAddRows = False
        Me.OutputGrid.AutoGenerateColumns = False
        Me.OutputGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.OutputGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Description, Me.Agregate, Me.Sort})
        Me.OutputGrid.DataSource = Me.SelectedBindingSource
        Me.OutputGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutputGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.OutputGrid.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.OutputGrid.GridStyles.StyleBackground = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.OutputGrid.GridStyles.StyleDataCells = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.OutputGrid.GridStyles.StyleRow = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.OutputGrid.HideOuterBorders = True
        Me.OutputGrid.Location = New System.Drawing.Point(0, 0)
        Me.OutputGrid.MultiSelect = False
        Me.OutputGrid.Name = "OutputGrid"
        Me.OutputGrid.ReadOnly = True
        Me.OutputGrid.RowHeadersVisible = False
        Me.OutputGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.OutputGrid.Size = New System.Drawing.Size(547, 289)
        Me.OutputGrid.StateCommon.BackStyle = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.OutputGrid.TabIndex = 0
        '
        'Description
        '
        Me.Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Description.DataPropertyName = "Description"
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        '
        'Agregate
        '
        Me.Agregate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Agregate.DataPropertyName = "Agregate"
        Me.Agregate.HeaderText = "Agregate"
        Me.Agregate.Name = "Agregate"
        Me.Agregate.ReadOnly = True
        Me.Agregate.Width = 95
        '
        'Sort
        '
        Me.Sort.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Sort.DataPropertyName = "Sort"
        Me.Sort.HeaderText = "Sort"
        Me.Sort.Name = "Sort"
        Me.Sort.ReadOnly = True
        Me.Sort.Width = 65
        '
        'SelectedBindingSource
        '
        Me.SelectedBindingSource.DataMember = "Selected"
        Me.SelectedBindingSource.DataSource = Me.QDBindingSource
        '
        'sqlText
        '
        Me.sqlText.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.QDBindingSource, "SQLText", True))
        Me.sqlText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sqlText.Location = New System.Drawing.Point(0, 0)
        Me.sqlText.Multiline = True
        Me.sqlText.Name = "sqlText"
        Me.sqlText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.sqlText.Size = New System.Drawing.Size(799, 533)
        Me.sqlText.TabIndex = 0
        '
        'KryptonSplitContainer3
        '
        Me.KryptonSplitContainer3.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer3.Name = "KryptonSplitContainer3"
        Me.KryptonSplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'KryptonSplitContainer3.Panel1
        '
        Me.KryptonSplitContainer3.Panel1.Controls.Add(Me.HeaderHTML)
        Me.KryptonSplitContainer3.Panel1.Controls.Add(Me.HeaderPanel)
        '
        'KryptonSplitContainer3.Panel2
        '
        Me.KryptonSplitContainer3.Panel2.Controls.Add(Me.FooterHTML)
        Me.KryptonSplitContainer3.Panel2.Controls.Add(Me.FooterPanel)
        Me.KryptonSplitContainer3.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.KryptonSplitContainer3.Size = New System.Drawing.Size(799, 533)
        Me.KryptonSplitContainer3.SplitterDistance = 231
        Me.KryptonSplitContainer3.TabIndex = 2
        '
        'HeaderHTML
        '
        Me.HeaderHTML.ContextMenuStrip = Me.ContextMenuStrip1
        Me.HeaderHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderHTML.Location = New System.Drawing.Point(0, 32)
        Me.HeaderHTML.MinimumSize = New System.Drawing.Size(20, 20)
        Me.HeaderHTML.Name = "HeaderHTML"
        Me.HeaderHTML.Size = New System.Drawing.Size(799, 199)
        Me.HeaderHTML.TabIndex = 24
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadHeaderFileToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(139, 26)
        '
        'LoadHeaderFileToolStripMenuItem
        '
        Me.LoadHeaderFileToolStripMenuItem.Name = "LoadHeaderFileToolStripMenuItem"
        Me.LoadHeaderFileToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.LoadHeaderFileToolStripMenuItem.Text = "Load File"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.btnOpen, Me.btnClear})
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(799, 32)
        Me.HeaderPanel.TabIndex = 23
        Me.HeaderPanel.Text = "Header"
        Me.HeaderPanel.Values.Description = ""
        Me.HeaderPanel.Values.Heading = "Header"
        Me.HeaderPanel.Values.Image = Nothing
        '
        'btnOpen
        '
        Me.btnOpen.ExtraText = ""
        Me.btnOpen.Image = Nothing
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UniqueName = "5AC5FF6790DD49B95AC5FF6790DD49B9"
        '
        'btnClear
        '
        Me.btnClear.ExtraText = ""
        Me.btnClear.Image = Nothing
        Me.btnClear.Text = "Clear"
        Me.btnClear.UniqueName = "F3044BA5CE1843E3F3044BA5CE1843E3"
        '
        'FooterHTML
        '
        Me.FooterHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FooterHTML.Location = New System.Drawing.Point(0, 32)
        Me.FooterHTML.MinimumSize = New System.Drawing.Size(20, 20)
        Me.FooterHTML.Name = "FooterHTML"
        Me.FooterHTML.Size = New System.Drawing.Size(799, 265)
        Me.FooterHTML.TabIndex = 24
        '
        'FooterPanel
        '
        Me.FooterPanel.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.btnOpenF, Me.btnClearF})
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FooterPanel.Location = New System.Drawing.Point(0, 0)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(799, 32)
        Me.FooterPanel.TabIndex = 23
        Me.FooterPanel.Text = "Footer"
        Me.FooterPanel.Values.Description = ""
        Me.FooterPanel.Values.Heading = "Footer"
        Me.FooterPanel.Values.Image = Nothing
        '
        'btnOpenF
        '
        Me.btnOpenF.ExtraText = ""
        Me.btnOpenF.Image = Nothing
        Me.btnOpenF.Text = "Open"
        Me.btnOpenF.UniqueName = "BC06BF39E1804318BC06BF39E1804318"
        '
        'btnClearF
        '
        Me.btnClearF.ExtraText = ""
        Me.btnClearF.Image = Nothing
        Me.btnClearF.Text = "Clear"
        Me.btnClearF.UniqueName = "3C3BDC6BE17D477D3C3BDC6BE17D477D"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.QDBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'btnExtract
        '
        Me.btnExtract.Location = New System.Drawing.Point(72, 5)
        Me.btnExtract.Name = "btnExtract"
        Me.btnExtract.Size = New System.Drawing.Size(90, 25)
        Me.btnExtract.TabIndex = 2
        Me.btnExtract.Text = "Extract"
        Me.btnExtract.Values.ExtraText = ""
        Me.btnExtract.Values.Image = Nothing
        Me.btnExtract.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnExtract.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnExtract.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnExtract.Values.Text = "Extract"
        '
        'KryptonNavigator1
        '
        Me.KryptonNavigator1.Bar.BarOrientation = ComponentFactory.Krypton.Toolkit.VisualOrientation.Bottom
        Me.KryptonNavigator1.Bar.TabBorderStyle = CType(0, ComponentFactory.Krypton.Toolkit.TabBorderStyle)
        Me.KryptonNavigator1.Button.ButtonDisplayLogic = CType(0, ComponentFactory.Krypton.Navigator.ButtonDisplayLogic)
        Me.KryptonNavigator1.Button.CloseButton.ExtraText = ""
        Me.KryptonNavigator1.Button.CloseButton.Image = Nothing
        Me.KryptonNavigator1.Button.CloseButton.Text = ""
        Me.KryptonNavigator1.Button.CloseButton.UniqueName = "E2D6D8A6C0FE4599E2D6D8A6C0FE4599"
        Me.KryptonNavigator1.Button.CloseButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Hide
        Me.KryptonNavigator1.Button.ContextButton.ExtraText = ""
        Me.KryptonNavigator1.Button.ContextButton.Image = Nothing
        Me.KryptonNavigator1.Button.ContextButton.Text = ""
        Me.KryptonNavigator1.Button.ContextButton.UniqueName = "1B5AB888793E4DA71B5AB888793E4DA7"
        Me.KryptonNavigator1.Button.NextButton.ExtraText = ""
        Me.KryptonNavigator1.Button.NextButton.Image = Nothing
        Me.KryptonNavigator1.Button.NextButton.Text = ""
        Me.KryptonNavigator1.Button.NextButton.UniqueName = "1B2488021E2D40C31B2488021E2D40C3"
        Me.KryptonNavigator1.Button.PreviousButton.ExtraText = ""
        Me.KryptonNavigator1.Button.PreviousButton.Image = Nothing
        Me.KryptonNavigator1.Button.PreviousButton.Text = ""
        Me.KryptonNavigator1.Button.PreviousButton.UniqueName = "22E3217B446E457122E3217B446E4571"
        Me.KryptonNavigator1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonNavigator1.Group.GroupBackStyle = CType(53, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonNavigator1.Group.GroupBorderStyle = CType(47, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.KryptonNavigator1.Header.HeaderValuesPrimary.Description = ""
        Me.KryptonNavigator1.Header.HeaderValuesPrimary.Heading = "(Empty)"
        Me.KryptonNavigator1.Header.HeaderValuesPrimary.Image = Nothing
        Me.KryptonNavigator1.Header.HeaderValuesSecondary.Description = ""
        Me.KryptonNavigator1.Header.HeaderValuesSecondary.Heading = " "
        Me.KryptonNavigator1.Header.HeaderValuesSecondary.Image = Nothing
        Me.KryptonNavigator1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonNavigator1.Name = "KryptonNavigator1"
        Me.KryptonNavigator1.NavigatorMode = CType(5, ComponentFactory.Krypton.Navigator.NavigatorMode)
        '
        'KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.tabGeneral, Me.tabQD, Me.tabSQLQuery, Me.tabAddInfo})
        Me.KryptonNavigator1.Panel.PanelBackStyle = CType(45, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonNavigator1.SelectedIndex = 0
        Me.KryptonNavigator1.Size = New System.Drawing.Size(824, 532)
        '
        'KryptonNavigator1.StateCommon.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'KryptonNavigator1.StateDisabled.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'KryptonNavigator1.StateNormal.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'KryptonNavigator1.StatePressed.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'KryptonNavigator1.StateSelected.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'KryptonNavigator1.StateTracking.RibbonTab.TabDraw
        '
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.KryptonNavigator1.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.KryptonNavigator1.TabIndex = 1
        Me.KryptonNavigator1.Text = "KryptonNavigator1"
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.ShareCheckBox)
        Me.tabGeneral.Controls.Add(Me.key)
        Me.tabGeneral.Controls.Add(Me.QueryLink2)
        Me.tabGeneral.Controls.Add(Me.AnalQ3TextBox)
        Me.tabGeneral.Controls.Add(Me.Anal_Q4)
        Me.tabGeneral.Controls.Add(Me.AnalQ2TextBox)
        Me.tabGeneral.Controls.Add(Me.Anal_Q8)
        Me.tabGeneral.Controls.Add(Me.readonly2)
        Me.tabGeneral.Controls.Add(Me.AnalQ9TextBox)
        Me.tabGeneral.Controls.Add(Me.QueryLink11)
        Me.tabGeneral.Controls.Add(Me.QueryLink7)
        Me.tabGeneral.Controls.Add(Me.AnalQ0TextBox)
        Me.tabGeneral.Controls.Add(Me.Anal_Q9)
        Me.tabGeneral.Controls.Add(Me.QueryLink6)
        Me.tabGeneral.Controls.Add(Me.Anal_Q3)
        Me.tabGeneral.Controls.Add(Me.KryptonBorderEdge1)
        Me.tabGeneral.Controls.Add(Me.AnalQ8TextBox)
        Me.tabGeneral.Controls.Add(Me.DATASOURCE)
        Me.tabGeneral.Controls.Add(Me.QueryLink3)
        Me.tabGeneral.Controls.Add(Me.AnalQ1TextBox)
        Me.tabGeneral.Controls.Add(Me.Anal_Q7)
        Me.tabGeneral.Controls.Add(Me.QueryLink10)
        Me.tabGeneral.Controls.Add(Me.AnalQ7TextBox)
        Me.tabGeneral.Controls.Add(Me.SHARE)
        Me.tabGeneral.Controls.Add(Me.QueryLink8)
        Me.tabGeneral.Controls.Add(Me.Anal_Q5)
        Me.tabGeneral.Controls.Add(Me.DescriptnTextBox)
        Me.tabGeneral.Controls.Add(Me.QueryLink5)
        Me.tabGeneral.Controls.Add(Me.Anal_Q2)
        Me.tabGeneral.Controls.Add(Me.AnalQ4TextBox)
        Me.tabGeneral.Controls.Add(Me.AnalQ6TextBox)
        Me.tabGeneral.Controls.Add(Me.Anal_Q1)
        Me.tabGeneral.Controls.Add(Me.QueryLink4)
        Me.tabGeneral.Controls.Add(Me.DESCRIPTN)
        Me.tabGeneral.Controls.Add(Me.QDID)
        Me.tabGeneral.Controls.Add(Me.QueryLink9)
        Me.tabGeneral.Controls.Add(Me.Anal_Q6)
        Me.tabGeneral.Controls.Add(Me.AnalQ5TextBox)
        Me.tabGeneral.Controls.Add(Me.OWNER)
        Me.tabGeneral.MinimumSize = New System.Drawing.Size(50, 50)
        Me.tabGeneral.Name = "tabGeneral"
        '
        'tabGeneral.OverrideFocus.RibbonTab.TabDraw
        '
        Me.tabGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabGeneral.Size = New System.Drawing.Size(822, 500)
        '
        'tabGeneral.StateCommon.RibbonTab.TabDraw
        '
        Me.tabGeneral.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabGeneral.StateDisabled.RibbonTab.TabDraw
        '
        Me.tabGeneral.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabGeneral.StateNormal.RibbonTab.TabDraw
        '
        Me.tabGeneral.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabGeneral.StatePressed.RibbonTab.TabDraw
        '
        Me.tabGeneral.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabGeneral.StateSelected.RibbonTab.TabDraw
        '
        Me.tabGeneral.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabGeneral.StateTracking.RibbonTab.TabDraw
        '
        Me.tabGeneral.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabGeneral.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabGeneral.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabGeneral.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabGeneral.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabGeneral.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.ToolTipTitle = "Page ToolTip"
        Me.tabGeneral.UniqueName = "8DA4591629C34D008DA4591629C34D00"
        '
        'tabQD
        '
        Me.tabQD.Controls.Add(Me.KryptonSplitContainer1)
        Me.tabQD.MinimumSize = New System.Drawing.Size(50, 50)
        Me.tabQD.Name = "tabQD"
        '
        'tabQD.OverrideFocus.RibbonTab.TabDraw
        '
        Me.tabQD.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabQD.Size = New System.Drawing.Size(799, 533)
        '
        'tabQD.StateCommon.RibbonTab.TabDraw
        '
        Me.tabQD.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabQD.StateDisabled.RibbonTab.TabDraw
        '
        Me.tabQD.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabQD.StateNormal.RibbonTab.TabDraw
        '
        Me.tabQD.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabQD.StatePressed.RibbonTab.TabDraw
        '
        Me.tabQD.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabQD.StateSelected.RibbonTab.TabDraw
        '
        Me.tabQD.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabQD.StateTracking.RibbonTab.TabDraw
        '
        Me.tabQD.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabQD.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabQD.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabQD.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabQD.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabQD.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabQD.Text = "Query Designer"
        Me.tabQD.ToolTipTitle = "Page ToolTip"
        Me.tabQD.UniqueName = "BD7F085844CC4874BD7F085844CC4874"
        '
        'tabSQLQuery
        '
        Me.tabSQLQuery.Controls.Add(Me.sqlText)
        Me.tabSQLQuery.MinimumSize = New System.Drawing.Size(50, 50)
        Me.tabSQLQuery.Name = "tabSQLQuery"
        '
        'tabSQLQuery.OverrideFocus.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabSQLQuery.Size = New System.Drawing.Size(799, 533)
        '
        'tabSQLQuery.StateCommon.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabSQLQuery.StateDisabled.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabSQLQuery.StateNormal.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabSQLQuery.StatePressed.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabSQLQuery.StateSelected.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabSQLQuery.StateTracking.RibbonTab.TabDraw
        '
        Me.tabSQLQuery.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabSQLQuery.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabSQLQuery.Text = "SQL Query"
        Me.tabSQLQuery.ToolTipTitle = "Page ToolTip"
        Me.tabSQLQuery.UniqueName = "595128BA1F8C453D595128BA1F8C453D"
        '
        'tabAddInfo
        '
        Me.tabAddInfo.Controls.Add(Me.KryptonSplitContainer3)
        Me.tabAddInfo.MinimumSize = New System.Drawing.Size(50, 50)
        Me.tabAddInfo.Name = "tabAddInfo"
        '
        'tabAddInfo.OverrideFocus.RibbonTab.TabDraw
        '
        Me.tabAddInfo.OverrideFocus.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.OverrideFocus.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.OverrideFocus.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.OverrideFocus.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.OverrideFocus.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.OverrideFocus.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAddInfo.Size = New System.Drawing.Size(799, 533)
        '
        'tabAddInfo.StateCommon.RibbonTab.TabDraw
        '
        Me.tabAddInfo.StateCommon.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateCommon.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateCommon.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateCommon.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateCommon.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateCommon.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabAddInfo.StateDisabled.RibbonTab.TabDraw
        '
        Me.tabAddInfo.StateDisabled.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateDisabled.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateDisabled.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateDisabled.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateDisabled.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateDisabled.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabAddInfo.StateNormal.RibbonTab.TabDraw
        '
        Me.tabAddInfo.StateNormal.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateNormal.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateNormal.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateNormal.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateNormal.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateNormal.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabAddInfo.StatePressed.RibbonTab.TabDraw
        '
        Me.tabAddInfo.StatePressed.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.StatePressed.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.StatePressed.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.StatePressed.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.StatePressed.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.StatePressed.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabAddInfo.StateSelected.RibbonTab.TabDraw
        '
        Me.tabAddInfo.StateSelected.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateSelected.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateSelected.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateSelected.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateSelected.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateSelected.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        '
        'tabAddInfo.StateTracking.RibbonTab.TabDraw
        '
        Me.tabAddInfo.StateTracking.RibbonTab.TabDraw.BackColor1 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateTracking.RibbonTab.TabDraw.BackColor2 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateTracking.RibbonTab.TabDraw.BackColor3 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateTracking.RibbonTab.TabDraw.BackColor4 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateTracking.RibbonTab.TabDraw.BackColor5 = System.Drawing.Color.Empty
        Me.tabAddInfo.StateTracking.RibbonTab.TabDraw.TextColor = System.Drawing.Color.Empty
        Me.tabAddInfo.Text = "Additional Info"
        Me.tabAddInfo.ToolTipTitle = "Page ToolTip"
        Me.tabAddInfo.UniqueName = "778864EE786F4E1B778864EE786F4E1B"
        '
        'QDUI
        '
        Me.Name = "QDUI"
        Me.Size = New System.Drawing.Size(826, 616)
        Me.Controls.SetChildIndex(Me.Part, 0)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.QDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.readonly2.ResumeLayout(False)
        Me.readonly2.PerformLayout()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.ResumeLayout(False)
        CType(Me.SelectionList.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectionList.Panel.ResumeLayout(False)
        CType(Me.SelectionList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectionList.ResumeLayout(False)
        CType(Me.KryptonSplitContainer2.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer2.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer2.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer2.ResumeLayout(False)
        CType(Me.Filters.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Filters.Panel.ResumeLayout(False)
        CType(Me.Filters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Filters.ResumeLayout(False)
        CType(Me.FiltersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiltersBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OutputItems.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutputItems.Panel.ResumeLayout(False)
        CType(Me.OutputItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutputItems.ResumeLayout(False)
        CType(Me.OutputGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectedBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonSplitContainer3.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer3.Panel1.ResumeLayout(False)
        Me.KryptonSplitContainer3.Panel1.PerformLayout()
        CType(Me.KryptonSplitContainer3.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer3.Panel2.ResumeLayout(False)
        Me.KryptonSplitContainer3.Panel2.PerformLayout()
        CType(Me.KryptonSplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer3.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonNavigator1.ResumeLayout(False)
        CType(Me.tabGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        CType(Me.tabQD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabQD.ResumeLayout(False)
        CType(Me.tabSQLQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSQLQuery.ResumeLayout(False)
        Me.tabSQLQuery.PerformLayout()
        CType(Me.tabAddInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAddInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
