Imports QDBO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDXUI
    Inherits CYTERIA.UI.UIGenPart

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
        Me.components = New System.ComponentModel.Container()
        Dim PdxNoLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim SchoolidLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim DescriptnLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim StcodeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim EntryLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim EntryDateLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AprrovedLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ApprDateLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ApprCommentsLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AmountLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PdxTypeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim SchoolYearLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ServiceTypeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PDXBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PdxNoTextBox = New System.Windows.Forms.TextBox
        Me.SchoolidTextBox = New System.Windows.Forms.TextBox
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.StcodeTextBox = New System.Windows.Forms.TextBox
        Me.EntryTextBox = New System.Windows.Forms.TextBox
        Me.EntryDateTextBox = New System.Windows.Forms.TextBox
        Me.AprrovedTextBox = New System.Windows.Forms.TextBox
        Me.ApprDateTextBox = New System.Windows.Forms.TextBox
        Me.ApprCommentsTextBox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.key = New System.Windows.Forms.Panel
        Me.QueryLink3 = New CYTERIA.UI.QueryLink
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.readonly1 = New System.Windows.Forms.Panel
        Me.QueryLink2 = New CYTERIA.UI.QueryLink
        Me.lbStudentName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.AmountTextBox = New System.Windows.Forms.TextBox
        Me.PdxTypeTextBox = New System.Windows.Forms.TextBox
        Me.SchoolYearTextBox = New System.Windows.Forms.TextBox
        Me.ServiceTypeTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink4 = New CYTERIA.UI.QueryLink
        Me.PdxTypesLink = New CYTERIA.UI.QueryLink
        Me.QueryLink6 = New CYTERIA.UI.QueryLink
        PdxNoLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        SchoolidLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        DescriptnLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        StcodeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        EntryLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        EntryDateLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AprrovedLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ApprDateLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ApprCommentsLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AmountLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        PdxTypeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        SchoolYearLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ServiceTypeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.PDXBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.readonly1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.QueryLink6)
        Me.WP.Controls.Add(Me.PdxTypesLink)
        Me.WP.Controls.Add(Me.QueryLink4)
        Me.WP.Controls.Add(ServiceTypeLabel)
        Me.WP.Controls.Add(Me.ServiceTypeTextBox)
        Me.WP.Controls.Add(SchoolYearLabel)
        Me.WP.Controls.Add(Me.SchoolYearTextBox)
        Me.WP.Controls.Add(PdxTypeLabel)
        Me.WP.Controls.Add(Me.PdxTypeTextBox)
        Me.WP.Controls.Add(AmountLabel)
        Me.WP.Controls.Add(Me.AmountTextBox)
        Me.WP.Controls.Add(Me.lbStudentName)
        Me.WP.Controls.Add(Me.QueryLink2)
        Me.WP.Controls.Add(Me.readonly1)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(ApprCommentsLabel)
        Me.WP.Controls.Add(EntryDateLabel)
        Me.WP.Controls.Add(EntryLabel)
        Me.WP.Controls.Add(StcodeLabel)
        Me.WP.Controls.Add(Me.StcodeTextBox)
        Me.WP.Controls.Add(DescriptnLabel)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(SchoolidLabel)
        Me.WP.Controls.Add(PdxNoLabel)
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
        'PdxNoLabel
        '
        PdxNoLabel.Location = New System.Drawing.Point(15, 40)
        PdxNoLabel.Name = "PdxNoLabel"
        PdxNoLabel.Size = New System.Drawing.Size(49, 19)
        PdxNoLabel.TabIndex = 0
        PdxNoLabel.Text = "Pdx No:"
        PdxNoLabel.Values.ExtraText = ""
        PdxNoLabel.Values.Image = Nothing
        PdxNoLabel.Values.Text = "Pdx No:"
        '
        'SchoolidLabel
        '
        SchoolidLabel.Location = New System.Drawing.Point(15, 66)
        SchoolidLabel.Name = "SchoolidLabel"
        SchoolidLabel.Size = New System.Drawing.Size(56, 19)
        SchoolidLabel.TabIndex = 2
        SchoolidLabel.Text = "Schoolid:"
        SchoolidLabel.Values.ExtraText = ""
        SchoolidLabel.Values.Image = Nothing
        SchoolidLabel.Values.Text = "Schoolid:"
        '
        'DescriptnLabel
        '
        DescriptnLabel.Location = New System.Drawing.Point(14, 199)
        DescriptnLabel.Name = "DescriptnLabel"
        DescriptnLabel.Size = New System.Drawing.Size(60, 19)
        DescriptnLabel.TabIndex = 6
        DescriptnLabel.Text = "Descriptn:"
        DescriptnLabel.Values.ExtraText = ""
        DescriptnLabel.Values.Image = Nothing
        DescriptnLabel.Values.Text = "Descriptn:"
        '
        'StcodeLabel
        '
        StcodeLabel.Location = New System.Drawing.Point(438, 40)
        StcodeLabel.Name = "StcodeLabel"
        StcodeLabel.Size = New System.Drawing.Size(47, 19)
        StcodeLabel.TabIndex = 8
        StcodeLabel.Text = "Stcode:"
        StcodeLabel.Values.ExtraText = ""
        StcodeLabel.Values.Image = Nothing
        StcodeLabel.Values.Text = "Stcode:"
        '
        'EntryLabel
        '
        EntryLabel.Location = New System.Drawing.Point(41, 394)
        EntryLabel.Name = "EntryLabel"
        EntryLabel.Size = New System.Drawing.Size(38, 19)
        EntryLabel.TabIndex = 12
        EntryLabel.Text = "Entry:"
        EntryLabel.Values.ExtraText = ""
        EntryLabel.Values.Image = Nothing
        EntryLabel.Values.Text = "Entry:"
        '
        'EntryDateLabel
        '
        EntryDateLabel.Location = New System.Drawing.Point(41, 420)
        EntryDateLabel.Name = "EntryDateLabel"
        EntryDateLabel.Size = New System.Drawing.Size(65, 19)
        EntryDateLabel.TabIndex = 14
        EntryDateLabel.Text = "Entry Date:"
        EntryDateLabel.Values.ExtraText = ""
        EntryDateLabel.Values.Image = Nothing
        EntryDateLabel.Values.Text = "Entry Date:"
        '
        'AprrovedLabel
        '
        AprrovedLabel.Location = New System.Drawing.Point(273, 4)
        AprrovedLabel.Name = "AprrovedLabel"
        AprrovedLabel.Size = New System.Drawing.Size(59, 19)
        AprrovedLabel.TabIndex = 16
        AprrovedLabel.Text = "Aprroved:"
        AprrovedLabel.Values.ExtraText = ""
        AprrovedLabel.Values.Image = Nothing
        AprrovedLabel.Values.Text = "Aprroved:"
        '
        'ApprDateLabel
        '
        ApprDateLabel.Location = New System.Drawing.Point(273, 30)
        ApprDateLabel.Name = "ApprDateLabel"
        ApprDateLabel.Size = New System.Drawing.Size(64, 19)
        ApprDateLabel.TabIndex = 18
        ApprDateLabel.Text = "Appr Date:"
        ApprDateLabel.Values.ExtraText = ""
        ApprDateLabel.Values.Image = Nothing
        ApprDateLabel.Values.Text = "Appr Date:"
        '
        'ApprCommentsLabel
        '
        ApprCommentsLabel.Location = New System.Drawing.Point(41, 446)
        ApprCommentsLabel.Name = "ApprCommentsLabel"
        ApprCommentsLabel.Size = New System.Drawing.Size(94, 19)
        ApprCommentsLabel.TabIndex = 20
        ApprCommentsLabel.Text = "Appr Comments:"
        ApprCommentsLabel.Values.ExtraText = ""
        ApprCommentsLabel.Values.Image = Nothing
        ApprCommentsLabel.Values.Text = "Appr Comments:"
        '
        'AmountLabel
        '
        AmountLabel.Location = New System.Drawing.Point(438, 92)
        AmountLabel.Name = "AmountLabel"
        AmountLabel.Size = New System.Drawing.Size(53, 19)
        AmountLabel.TabIndex = 27
        AmountLabel.Text = "Amount:"
        AmountLabel.Values.ExtraText = ""
        AmountLabel.Values.Image = Nothing
        AmountLabel.Values.Text = "Amount:"
        '
        'PdxTypeLabel
        '
        PdxTypeLabel.Location = New System.Drawing.Point(15, 172)
        PdxTypeLabel.Name = "PdxTypeLabel"
        PdxTypeLabel.Size = New System.Drawing.Size(58, 19)
        PdxTypeLabel.TabIndex = 27
        PdxTypeLabel.Text = "Pdx Type:"
        PdxTypeLabel.Values.ExtraText = ""
        PdxTypeLabel.Values.Image = Nothing
        PdxTypeLabel.Values.Text = "Pdx Type:"
        '
        'SchoolYearLabel
        '
        SchoolYearLabel.Location = New System.Drawing.Point(438, 68)
        SchoolYearLabel.Name = "SchoolYearLabel"
        SchoolYearLabel.Size = New System.Drawing.Size(71, 19)
        SchoolYearLabel.TabIndex = 28
        SchoolYearLabel.Text = "School Year:"
        SchoolYearLabel.Values.ExtraText = ""
        SchoolYearLabel.Values.Image = Nothing
        SchoolYearLabel.Values.Text = "School Year:"
        '
        'ServiceTypeLabel
        '
        ServiceTypeLabel.Location = New System.Drawing.Point(15, 121)
        ServiceTypeLabel.Name = "ServiceTypeLabel"
        ServiceTypeLabel.Size = New System.Drawing.Size(75, 19)
        ServiceTypeLabel.TabIndex = 29
        ServiceTypeLabel.Text = "Service Type:"
        ServiceTypeLabel.Values.ExtraText = ""
        ServiceTypeLabel.Values.Image = Nothing
        ServiceTypeLabel.Values.Text = "Service Type:"
        '
        'PDXBindingSource
        '
        Me.PDXBindingSource.DataSource = GetType(CYTERIA.BO.PDX)
        '
        'PdxNoTextBox
        '
        Me.PdxNoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "PdxNo", True))
        Me.PdxNoTextBox.Location = New System.Drawing.Point(43, 12)
        Me.PdxNoTextBox.Name = "PdxNoTextBox"
        Me.PdxNoTextBox.Size = New System.Drawing.Size(100, 20)
        Me.PdxNoTextBox.TabIndex = 0
        '
        'SchoolidTextBox
        '
        Me.SchoolidTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "Schoolid", True))
        Me.SchoolidTextBox.Location = New System.Drawing.Point(43, 38)
        Me.SchoolidTextBox.Name = "SchoolidTextBox"
        Me.SchoolidTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SchoolidTextBox.TabIndex = 1
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(217, 199)
        Me.DescriptnTextBox.Multiline = True
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(528, 144)
        Me.DescriptnTextBox.TabIndex = 6
        '
        'StcodeTextBox
        '
        Me.StcodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "Stcode", True))
        Me.StcodeTextBox.Location = New System.Drawing.Point(595, 39)
        Me.StcodeTextBox.Name = "StcodeTextBox"
        Me.StcodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.StcodeTextBox.TabIndex = 1
        '
        'EntryTextBox
        '
        Me.EntryTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "Entry", True))
        Me.EntryTextBox.Location = New System.Drawing.Point(29, 3)
        Me.EntryTextBox.Name = "EntryTextBox"
        Me.EntryTextBox.Size = New System.Drawing.Size(100, 20)
        Me.EntryTextBox.TabIndex = 0
        '
        'EntryDateTextBox
        '
        Me.EntryDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "EntryDate", True))
        Me.EntryDateTextBox.Location = New System.Drawing.Point(29, 29)
        Me.EntryDateTextBox.Name = "EntryDateTextBox"
        Me.EntryDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.EntryDateTextBox.TabIndex = 1
        '
        'AprrovedTextBox
        '
        Me.AprrovedTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "Aprroved", True))
        Me.AprrovedTextBox.Location = New System.Drawing.Point(407, 2)
        Me.AprrovedTextBox.Name = "AprrovedTextBox"
        Me.AprrovedTextBox.Size = New System.Drawing.Size(100, 20)
        Me.AprrovedTextBox.TabIndex = 3
        '
        'ApprDateTextBox
        '
        Me.ApprDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "ApprDate", True))
        Me.ApprDateTextBox.Location = New System.Drawing.Point(407, 28)
        Me.ApprDateTextBox.Name = "ApprDateTextBox"
        Me.ApprDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ApprDateTextBox.TabIndex = 4
        '
        'ApprCommentsTextBox
        '
        Me.ApprCommentsTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "ApprComments", True))
        Me.ApprCommentsTextBox.Location = New System.Drawing.Point(29, 55)
        Me.ApprCommentsTextBox.Multiline = True
        Me.ApprCommentsTextBox.Name = "ApprCommentsTextBox"
        Me.ApprCommentsTextBox.Size = New System.Drawing.Size(528, 81)
        Me.ApprCommentsTextBox.TabIndex = 2
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(15, 147)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(600, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge1.TabIndex = 22
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(15, 373)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(600, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge2.TabIndex = 23
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink3)
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.SchoolidTextBox)
        Me.key.Controls.Add(Me.PdxNoTextBox)
        Me.key.Location = New System.Drawing.Point(174, 27)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(213, 75)
        Me.key.TabIndex = 0
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Nothing
        Me.QueryLink3.LinkSourceCode = "PDX"
        Me.QueryLink3.LinkTextBox = Me.PdxNoTextBox
        Me.QueryLink3.Location = New System.Drawing.Point(149, 14)
        Me.QueryLink3.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(20, 19)
        Me.QueryLink3.TabIndex = 26
        Me.QueryLink3.TabStop = False
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "SC"
        Me.QueryLink1.LinkTextBox = Me.SchoolidTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(149, 39)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(20, 19)
        Me.QueryLink1.TabIndex = 26
        Me.QueryLink1.TabStop = False
        '
        'readonly1
        '
        Me.readonly1.BackColor = System.Drawing.Color.Transparent
        Me.readonly1.Controls.Add(Me.ApprCommentsTextBox)
        Me.readonly1.Controls.Add(ApprDateLabel)
        Me.readonly1.Controls.Add(Me.ApprDateTextBox)
        Me.readonly1.Controls.Add(AprrovedLabel)
        Me.readonly1.Controls.Add(Me.AprrovedTextBox)
        Me.readonly1.Controls.Add(Me.EntryDateTextBox)
        Me.readonly1.Controls.Add(Me.EntryTextBox)
        Me.readonly1.Location = New System.Drawing.Point(188, 391)
        Me.readonly1.Name = "readonly1"
        Me.readonly1.Size = New System.Drawing.Size(575, 150)
        Me.readonly1.TabIndex = 7
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Me.lbStudentName
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "ST"
        Me.QueryLink2.LinkTextBox = Me.StcodeTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(701, 40)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(28, 21)
        Me.QueryLink2.TabIndex = 26
        Me.QueryLink2.TabStop = False
        '
        'lbStudentName
        '
        Me.lbStudentName.Location = New System.Drawing.Point(727, 41)
        Me.lbStudentName.Name = "lbStudentName"
        Me.lbStudentName.Size = New System.Drawing.Size(18, 19)
        Me.lbStudentName.TabIndex = 27
        Me.lbStudentName.Text = "..."
        Me.lbStudentName.Values.ExtraText = ""
        Me.lbStudentName.Values.Image = Nothing
        Me.lbStudentName.Values.Text = "..."
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.PDXBindingSource
        '
        'AmountTextBox
        '
        Me.AmountTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "Amount", True))
        Me.AmountTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AmountTextBox.Location = New System.Drawing.Point(595, 91)
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(100, 20)
        Me.AmountTextBox.TabIndex = 3
        Me.AmountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PdxTypeTextBox
        '
        Me.PdxTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "PdxType", True))
        Me.PdxTypeTextBox.Location = New System.Drawing.Point(217, 172)
        Me.PdxTypeTextBox.Name = "PdxTypeTextBox"
        Me.PdxTypeTextBox.Size = New System.Drawing.Size(381, 20)
        Me.PdxTypeTextBox.TabIndex = 5
        '
        'SchoolYearTextBox
        '
        Me.SchoolYearTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "SchoolYear", True))
        Me.SchoolYearTextBox.Location = New System.Drawing.Point(594, 65)
        Me.SchoolYearTextBox.Name = "SchoolYearTextBox"
        Me.SchoolYearTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SchoolYearTextBox.TabIndex = 2
        '
        'ServiceTypeTextBox
        '
        Me.ServiceTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.PDXBindingSource, "ServiceType", True))
        Me.ServiceTypeTextBox.Location = New System.Drawing.Point(217, 121)
        Me.ServiceTypeTextBox.Name = "ServiceTypeTextBox"
        Me.ServiceTypeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ServiceTypeTextBox.TabIndex = 4
        '
        'QueryLink4
        '
        Me.QueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink4.DescriptionLabel = Nothing
        Me.QueryLink4.LinkLabel = ServiceTypeLabel
        Me.QueryLink4.LinkSourceCode = "I3"
        Me.QueryLink4.LinkTextBox = Me.ServiceTypeTextBox
        Me.QueryLink4.Location = New System.Drawing.Point(323, 121)
        Me.QueryLink4.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink4.Name = "QueryLink4"
        Me.QueryLink4.Prompt = ""
        Me.QueryLink4.Size = New System.Drawing.Size(20, 19)
        Me.QueryLink4.TabIndex = 31
        Me.QueryLink4.TabStop = False
        '
        'PdxTypesLink
        '
        Me.PdxTypesLink.BackColor = System.Drawing.Color.Transparent
        Me.PdxTypesLink.DescriptionLabel = Nothing
        Me.PdxTypesLink.LinkLabel = Nothing
        Me.PdxTypesLink.LinkSourceCode = "SC"
        Me.PdxTypesLink.LinkTextBox = Me.PdxTypeTextBox
        Me.PdxTypesLink.Location = New System.Drawing.Point(605, 172)
        Me.PdxTypesLink.Margin = New System.Windows.Forms.Padding(4)
        Me.PdxTypesLink.Name = "PdxTypesLink"
        Me.PdxTypesLink.Prompt = ""
        Me.PdxTypesLink.Size = New System.Drawing.Size(20, 19)
        Me.PdxTypesLink.TabIndex = 31
        Me.PdxTypesLink.TabStop = False
        '
        'QueryLink6
        '
        Me.QueryLink6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink6.DescriptionLabel = Nothing
        Me.QueryLink6.LinkLabel = Nothing
        Me.QueryLink6.LinkSourceCode = "SY"
        Me.QueryLink6.LinkTextBox = Me.SchoolYearTextBox
        Me.QueryLink6.Location = New System.Drawing.Point(701, 65)
        Me.QueryLink6.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink6.Name = "QueryLink6"
        Me.QueryLink6.Prompt = ""
        Me.QueryLink6.Size = New System.Drawing.Size(20, 19)
        Me.QueryLink6.TabIndex = 31
        Me.QueryLink6.TabStop = False
        '
        'PDXUI
        '
        Me.Name = "PDXUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.PDXBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.readonly1.ResumeLayout(False)
        Me.readonly1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PDXBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ApprCommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ApprDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AprrovedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EntryDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EntryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchoolidTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PdxNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents readonly1 As System.Windows.Forms.Panel
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents QueryLink2 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink3 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents lbStudentName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServiceTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchoolYearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PdxTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink6 As CYTERIA.UI.QueryLink
    Friend WithEvents PdxTypesLink As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink4 As CYTERIA.UI.QueryLink

End Class
