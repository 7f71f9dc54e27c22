<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASUI
    Inherits UIGenPart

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ASUI))
        Me.ASTBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.PageTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New QueryLink
        Me.ItemCodeTextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL1TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL2TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL3TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL4TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL5TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL6TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL7TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL8TextBox = New System.Windows.Forms.TextBox
        Me.ItemCodeL9TextBox = New System.Windows.Forms.TextBox
        Me.LocationL1TextBox = New System.Windows.Forms.TextBox
        Me.LocationL2TextBox = New System.Windows.Forms.TextBox
        Me.LocationL3TextBox = New System.Windows.Forms.TextBox
        Me.LocationL4TextBox = New System.Windows.Forms.TextBox
        Me.LocationL5TextBox = New System.Windows.Forms.TextBox
        Me.LocationL6TextBox = New System.Windows.Forms.TextBox
        Me.LocationL7TextBox = New System.Windows.Forms.TextBox
        Me.LocationL8TextBox = New System.Windows.Forms.TextBox
        Me.LocationL9TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL1TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL2TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL3TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL4TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL5TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL6TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL7TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL8TextBox = New System.Windows.Forms.TextBox
        Me.QuantityL9TextBox = New System.Windows.Forms.TextBox
        Me.ChildItems = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbLocation = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Quantity = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.ItemCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Page = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink3 = New QueryLink
        Me.QueryLink4 = New QueryLink
        Me.QueryLink5 = New QueryLink
        Me.QueryLink6 = New QueryLink
        Me.QueryLink7 = New QueryLink
        Me.QueryLink8 = New QueryLink
        Me.QueryLink9 = New QueryLink
        Me.QueryLink10 = New QueryLink
        Me.QueryLink11 = New QueryLink
        Me.QueryLink12 = New QueryLink
        Me.QueryLink13 = New QueryLink
        Me.QueryLink14 = New QueryLink
        Me.QueryLink15 = New QueryLink
        Me.QueryLink16 = New QueryLink
        Me.QueryLink17 = New QueryLink
        Me.QueryLink18 = New QueryLink
        Me.QueryLink19 = New QueryLink
        Me.QueryLink20 = New QueryLink
        Me.Item1TextBox = New System.Windows.Forms.TextBox
        Me.Item2TextBox = New System.Windows.Forms.TextBox
        Me.Item3TextBox = New System.Windows.Forms.TextBox
        Me.Item4TextBox = New System.Windows.Forms.TextBox
        Me.Item5TextBox = New System.Windows.Forms.TextBox
        Me.Item6TextBox = New System.Windows.Forms.TextBox
        Me.Item7TextBox = New System.Windows.Forms.TextBox
        Me.Item8TextBox = New System.Windows.Forms.TextBox
        Me.Item9TextBox = New System.Windows.Forms.TextBox
        Me.readonlyPanel = New System.Windows.Forms.Panel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ASTBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.readonlyPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.readonlyPanel)
        Me.WP.Controls.Add(Me.QueryLink20)
        Me.WP.Controls.Add(Me.QueryLink19)
        Me.WP.Controls.Add(Me.QueryLink18)
        Me.WP.Controls.Add(Me.QueryLink17)
        Me.WP.Controls.Add(Me.QueryLink16)
        Me.WP.Controls.Add(Me.QueryLink15)
        Me.WP.Controls.Add(Me.QueryLink14)
        Me.WP.Controls.Add(Me.QueryLink13)
        Me.WP.Controls.Add(Me.QueryLink12)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(Me.QueryLink11)
        Me.WP.Controls.Add(Me.QueryLink10)
        Me.WP.Controls.Add(Me.QueryLink9)
        Me.WP.Controls.Add(Me.QueryLink8)
        Me.WP.Controls.Add(Me.QueryLink7)
        Me.WP.Controls.Add(Me.QueryLink6)
        Me.WP.Controls.Add(Me.QueryLink5)
        Me.WP.Controls.Add(Me.QueryLink4)
        Me.WP.Controls.Add(Me.QueryLink3)
        Me.WP.Controls.Add(Me.Quantity)
        Me.WP.Controls.Add(Me.lbLocation)
        Me.WP.Controls.Add(Me.Page)
        Me.WP.Controls.Add(Me.ItemCode)
        Me.WP.Controls.Add(Me.ChildItems)
        Me.WP.Controls.Add(Me.QuantityL9TextBox)
        Me.WP.Controls.Add(Me.QuantityL8TextBox)
        Me.WP.Controls.Add(Me.QuantityL7TextBox)
        Me.WP.Controls.Add(Me.QuantityL6TextBox)
        Me.WP.Controls.Add(Me.QuantityL5TextBox)
        Me.WP.Controls.Add(Me.QuantityL4TextBox)
        Me.WP.Controls.Add(Me.QuantityL3TextBox)
        Me.WP.Controls.Add(Me.QuantityL2TextBox)
        Me.WP.Controls.Add(Me.QuantityL1TextBox)
        Me.WP.Controls.Add(Me.LocationL9TextBox)
        Me.WP.Controls.Add(Me.LocationL8TextBox)
        Me.WP.Controls.Add(Me.LocationL7TextBox)
        Me.WP.Controls.Add(Me.LocationL6TextBox)
        Me.WP.Controls.Add(Me.LocationL5TextBox)
        Me.WP.Controls.Add(Me.LocationL4TextBox)
        Me.WP.Controls.Add(Me.LocationL3TextBox)
        Me.WP.Controls.Add(Me.LocationL2TextBox)
        Me.WP.Controls.Add(Me.LocationL1TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL9TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL8TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL7TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL6TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL5TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL4TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL3TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL2TextBox)
        Me.WP.Controls.Add(Me.ItemCodeL1TextBox)
        Me.WP.Controls.Add(Me.key)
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
        'ASTBindingSource
        '
        Me.ASTBindingSource.DataSource = GetType(CYTERIA.BO.PI.AST)
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.ASTBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.ItemCodeTextBox)
        Me.key.Controls.Add(Me.PageTextBox)
        Me.key.Location = New System.Drawing.Point(139, 25)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(278, 50)
        Me.key.TabIndex = 0
        '
        'PageTextBox
        '
        Me.PageTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Page", True))
        Me.PageTextBox.Location = New System.Drawing.Point(0, 23)
        Me.PageTextBox.MaxLength = 3
        Me.PageTextBox.Name = "PageTextBox"
        Me.PageTextBox.Size = New System.Drawing.Size(100, 20)
        Me.PageTextBox.TabIndex = 1
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "IR"
        Me.QueryLink1.LinkTextBox = Me.ItemCodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(102, 2)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(23, 22)
        Me.QueryLink1.TabIndex = 50
        Me.QueryLink1.TabStop = False
        '
        'ItemCodeTextBox
        '
        Me.ItemCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ItemCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCode", True))
        Me.ItemCodeTextBox.Location = New System.Drawing.Point(0, 2)
        Me.ItemCodeTextBox.MaxLength = 15
        Me.ItemCodeTextBox.Name = "ItemCodeTextBox"
        Me.ItemCodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeTextBox.TabIndex = 0
        '
        'ItemCodeL1TextBox
        '
        Me.ItemCodeL1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL1", True))
        Me.ItemCodeL1TextBox.Location = New System.Drawing.Point(67, 138)
        Me.ItemCodeL1TextBox.MaxLength = 15
        Me.ItemCodeL1TextBox.Name = "ItemCodeL1TextBox"
        Me.ItemCodeL1TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL1TextBox.TabIndex = 1
        '
        'ItemCodeL2TextBox
        '
        Me.ItemCodeL2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL2", True))
        Me.ItemCodeL2TextBox.Location = New System.Drawing.Point(67, 164)
        Me.ItemCodeL2TextBox.MaxLength = 15
        Me.ItemCodeL2TextBox.Name = "ItemCodeL2TextBox"
        Me.ItemCodeL2TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL2TextBox.TabIndex = 4
        '
        'ItemCodeL3TextBox
        '
        Me.ItemCodeL3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL3", True))
        Me.ItemCodeL3TextBox.Location = New System.Drawing.Point(67, 190)
        Me.ItemCodeL3TextBox.MaxLength = 15
        Me.ItemCodeL3TextBox.Name = "ItemCodeL3TextBox"
        Me.ItemCodeL3TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL3TextBox.TabIndex = 7
        '
        'ItemCodeL4TextBox
        '
        Me.ItemCodeL4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL4", True))
        Me.ItemCodeL4TextBox.Location = New System.Drawing.Point(67, 216)
        Me.ItemCodeL4TextBox.MaxLength = 15
        Me.ItemCodeL4TextBox.Name = "ItemCodeL4TextBox"
        Me.ItemCodeL4TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL4TextBox.TabIndex = 10
        '
        'ItemCodeL5TextBox
        '
        Me.ItemCodeL5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL5", True))
        Me.ItemCodeL5TextBox.Location = New System.Drawing.Point(67, 242)
        Me.ItemCodeL5TextBox.MaxLength = 15
        Me.ItemCodeL5TextBox.Name = "ItemCodeL5TextBox"
        Me.ItemCodeL5TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL5TextBox.TabIndex = 13
        '
        'ItemCodeL6TextBox
        '
        Me.ItemCodeL6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL6", True))
        Me.ItemCodeL6TextBox.Location = New System.Drawing.Point(67, 268)
        Me.ItemCodeL6TextBox.MaxLength = 15
        Me.ItemCodeL6TextBox.Name = "ItemCodeL6TextBox"
        Me.ItemCodeL6TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL6TextBox.TabIndex = 16
        '
        'ItemCodeL7TextBox
        '
        Me.ItemCodeL7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL7", True))
        Me.ItemCodeL7TextBox.Location = New System.Drawing.Point(67, 294)
        Me.ItemCodeL7TextBox.MaxLength = 15
        Me.ItemCodeL7TextBox.Name = "ItemCodeL7TextBox"
        Me.ItemCodeL7TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL7TextBox.TabIndex = 19
        '
        'ItemCodeL8TextBox
        '
        Me.ItemCodeL8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL8", True))
        Me.ItemCodeL8TextBox.Location = New System.Drawing.Point(67, 320)
        Me.ItemCodeL8TextBox.MaxLength = 15
        Me.ItemCodeL8TextBox.Name = "ItemCodeL8TextBox"
        Me.ItemCodeL8TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL8TextBox.TabIndex = 22
        '
        'ItemCodeL9TextBox
        '
        Me.ItemCodeL9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "ItemCodeL9", True))
        Me.ItemCodeL9TextBox.Location = New System.Drawing.Point(67, 346)
        Me.ItemCodeL9TextBox.MaxLength = 15
        Me.ItemCodeL9TextBox.Name = "ItemCodeL9TextBox"
        Me.ItemCodeL9TextBox.Size = New System.Drawing.Size(100, 20)
        Me.ItemCodeL9TextBox.TabIndex = 25
        '
        'LocationL1TextBox
        '
        Me.LocationL1TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL1", True))
        Me.LocationL1TextBox.Location = New System.Drawing.Point(471, 138)
        Me.LocationL1TextBox.MaxLength = 5
        Me.LocationL1TextBox.Name = "LocationL1TextBox"
        Me.LocationL1TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL1TextBox.TabIndex = 2
        '
        'LocationL2TextBox
        '
        Me.LocationL2TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL2", True))
        Me.LocationL2TextBox.Location = New System.Drawing.Point(471, 164)
        Me.LocationL2TextBox.MaxLength = 5
        Me.LocationL2TextBox.Name = "LocationL2TextBox"
        Me.LocationL2TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL2TextBox.TabIndex = 5
        '
        'LocationL3TextBox
        '
        Me.LocationL3TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL3", True))
        Me.LocationL3TextBox.Location = New System.Drawing.Point(471, 190)
        Me.LocationL3TextBox.MaxLength = 5
        Me.LocationL3TextBox.Name = "LocationL3TextBox"
        Me.LocationL3TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL3TextBox.TabIndex = 8
        '
        'LocationL4TextBox
        '
        Me.LocationL4TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL4", True))
        Me.LocationL4TextBox.Location = New System.Drawing.Point(471, 216)
        Me.LocationL4TextBox.MaxLength = 5
        Me.LocationL4TextBox.Name = "LocationL4TextBox"
        Me.LocationL4TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL4TextBox.TabIndex = 11
        '
        'LocationL5TextBox
        '
        Me.LocationL5TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL5", True))
        Me.LocationL5TextBox.Location = New System.Drawing.Point(471, 242)
        Me.LocationL5TextBox.MaxLength = 5
        Me.LocationL5TextBox.Name = "LocationL5TextBox"
        Me.LocationL5TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL5TextBox.TabIndex = 14
        '
        'LocationL6TextBox
        '
        Me.LocationL6TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL6", True))
        Me.LocationL6TextBox.Location = New System.Drawing.Point(471, 268)
        Me.LocationL6TextBox.MaxLength = 5
        Me.LocationL6TextBox.Name = "LocationL6TextBox"
        Me.LocationL6TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL6TextBox.TabIndex = 17
        '
        'LocationL7TextBox
        '
        Me.LocationL7TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL7", True))
        Me.LocationL7TextBox.Location = New System.Drawing.Point(471, 294)
        Me.LocationL7TextBox.MaxLength = 5
        Me.LocationL7TextBox.Name = "LocationL7TextBox"
        Me.LocationL7TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL7TextBox.TabIndex = 20
        '
        'LocationL8TextBox
        '
        Me.LocationL8TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL8", True))
        Me.LocationL8TextBox.Location = New System.Drawing.Point(471, 320)
        Me.LocationL8TextBox.MaxLength = 5
        Me.LocationL8TextBox.Name = "LocationL8TextBox"
        Me.LocationL8TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL8TextBox.TabIndex = 23
        '
        'LocationL9TextBox
        '
        Me.LocationL9TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationL9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "LocationL9", True))
        Me.LocationL9TextBox.Location = New System.Drawing.Point(471, 346)
        Me.LocationL9TextBox.MaxLength = 5
        Me.LocationL9TextBox.Name = "LocationL9TextBox"
        Me.LocationL9TextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationL9TextBox.TabIndex = 26
        '
        'QuantityL1TextBox
        '
        Me.QuantityL1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL1", True))
        Me.QuantityL1TextBox.Location = New System.Drawing.Point(608, 138)
        Me.QuantityL1TextBox.Name = "QuantityL1TextBox"
        Me.QuantityL1TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL1TextBox.TabIndex = 3
        '
        'QuantityL2TextBox
        '
        Me.QuantityL2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL2", True))
        Me.QuantityL2TextBox.Location = New System.Drawing.Point(608, 164)
        Me.QuantityL2TextBox.Name = "QuantityL2TextBox"
        Me.QuantityL2TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL2TextBox.TabIndex = 6
        '
        'QuantityL3TextBox
        '
        Me.QuantityL3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL3", True))
        Me.QuantityL3TextBox.Location = New System.Drawing.Point(608, 190)
        Me.QuantityL3TextBox.Name = "QuantityL3TextBox"
        Me.QuantityL3TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL3TextBox.TabIndex = 9
        '
        'QuantityL4TextBox
        '
        Me.QuantityL4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL4", True))
        Me.QuantityL4TextBox.Location = New System.Drawing.Point(608, 216)
        Me.QuantityL4TextBox.Name = "QuantityL4TextBox"
        Me.QuantityL4TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL4TextBox.TabIndex = 12
        '
        'QuantityL5TextBox
        '
        Me.QuantityL5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL5", True))
        Me.QuantityL5TextBox.Location = New System.Drawing.Point(608, 242)
        Me.QuantityL5TextBox.Name = "QuantityL5TextBox"
        Me.QuantityL5TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL5TextBox.TabIndex = 15
        '
        'QuantityL6TextBox
        '
        Me.QuantityL6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL6", True))
        Me.QuantityL6TextBox.Location = New System.Drawing.Point(608, 268)
        Me.QuantityL6TextBox.Name = "QuantityL6TextBox"
        Me.QuantityL6TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL6TextBox.TabIndex = 18
        '
        'QuantityL7TextBox
        '
        Me.QuantityL7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL7", True))
        Me.QuantityL7TextBox.Location = New System.Drawing.Point(608, 294)
        Me.QuantityL7TextBox.Name = "QuantityL7TextBox"
        Me.QuantityL7TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL7TextBox.TabIndex = 21
        '
        'QuantityL8TextBox
        '
        Me.QuantityL8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL8", True))
        Me.QuantityL8TextBox.Location = New System.Drawing.Point(608, 320)
        Me.QuantityL8TextBox.Name = "QuantityL8TextBox"
        Me.QuantityL8TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL8TextBox.TabIndex = 24
        '
        'QuantityL9TextBox
        '
        Me.QuantityL9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "QuantityL9", True))
        Me.QuantityL9TextBox.Location = New System.Drawing.Point(608, 346)
        Me.QuantityL9TextBox.Name = "QuantityL9TextBox"
        Me.QuantityL9TextBox.Size = New System.Drawing.Size(100, 20)
        Me.QuantityL9TextBox.TabIndex = 27
        '
        'ChildItems
        '
        Me.ChildItems.Location = New System.Drawing.Point(67, 113)
        Me.ChildItems.Name = "ChildItems"
        Me.ChildItems.Size = New System.Drawing.Size(66, 19)
        Me.ChildItems.TabIndex = 48
        Me.ChildItems.Text = "Child Items"
        Me.ChildItems.Values.ExtraText = ""
        Me.ChildItems.Values.Image = Nothing
        Me.ChildItems.Values.Text = "Child Items"
        '
        'lbLocation
        '
        Me.lbLocation.Location = New System.Drawing.Point(471, 113)
        Me.lbLocation.Name = "lbLocation"
        Me.lbLocation.Size = New System.Drawing.Size(53, 19)
        Me.lbLocation.TabIndex = 48
        Me.lbLocation.Text = "Location"
        Me.lbLocation.Values.ExtraText = ""
        Me.lbLocation.Values.Image = Nothing
        Me.lbLocation.Values.Text = "Location"
        '
        'Quantity
        '
        Me.Quantity.Location = New System.Drawing.Point(608, 113)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Size = New System.Drawing.Size(53, 19)
        Me.Quantity.TabIndex = 48
        Me.Quantity.Text = "Quantity"
        Me.Quantity.Values.ExtraText = ""
        Me.Quantity.Values.Image = Nothing
        Me.Quantity.Values.Text = "Quantity"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(33, 103)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(705, 1)
        Me.KryptonBorderEdge1.TabIndex = 49
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'ItemCode
        '
        Me.ItemCode.Location = New System.Drawing.Point(33, 28)
        Me.ItemCode.Name = "ItemCode"
        Me.ItemCode.Size = New System.Drawing.Size(62, 19)
        Me.ItemCode.TabIndex = 48
        Me.ItemCode.Text = "Item Code"
        Me.ItemCode.Values.ExtraText = ""
        Me.ItemCode.Values.Image = Nothing
        Me.ItemCode.Values.Text = "Item Code"
        '
        'Page
        '
        Me.Page.Location = New System.Drawing.Point(33, 49)
        Me.Page.Name = "Page"
        Me.Page.Size = New System.Drawing.Size(76, 19)
        Me.Page.TabIndex = 48
        Me.Page.Text = "Page"
        Me.Page.Values.ExtraText = "(1-999)"
        Me.Page.Values.Image = Nothing
        Me.Page.Values.Text = "Page"
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Nothing
        Me.QueryLink3.LinkSourceCode = "IR"
        Me.QueryLink3.LinkTextBox = Me.ItemCodeL1TextBox
        Me.QueryLink3.Location = New System.Drawing.Point(168, 138)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink3.TabIndex = 50
        Me.QueryLink3.TabStop = False
        '
        'QueryLink4
        '
        Me.QueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink4.DescriptionLabel = Nothing
        Me.QueryLink4.LinkLabel = Nothing
        Me.QueryLink4.LinkSourceCode = "IR"
        Me.QueryLink4.LinkTextBox = Me.ItemCodeL2TextBox
        Me.QueryLink4.Location = New System.Drawing.Point(168, 166)
        Me.QueryLink4.Name = "QueryLink4"
        Me.QueryLink4.Prompt = ""
        Me.QueryLink4.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink4.TabIndex = 50
        Me.QueryLink4.TabStop = False
        '
        'QueryLink5
        '
        Me.QueryLink5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink5.DescriptionLabel = Nothing
        Me.QueryLink5.LinkLabel = Nothing
        Me.QueryLink5.LinkSourceCode = "IR"
        Me.QueryLink5.LinkTextBox = Me.ItemCodeL3TextBox
        Me.QueryLink5.Location = New System.Drawing.Point(168, 192)
        Me.QueryLink5.Name = "QueryLink5"
        Me.QueryLink5.Prompt = ""
        Me.QueryLink5.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink5.TabIndex = 50
        Me.QueryLink5.TabStop = False
        '
        'QueryLink6
        '
        Me.QueryLink6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink6.DescriptionLabel = Nothing
        Me.QueryLink6.LinkLabel = Nothing
        Me.QueryLink6.LinkSourceCode = "IR"
        Me.QueryLink6.LinkTextBox = Me.ItemCodeL4TextBox
        Me.QueryLink6.Location = New System.Drawing.Point(168, 218)
        Me.QueryLink6.Name = "QueryLink6"
        Me.QueryLink6.Prompt = ""
        Me.QueryLink6.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink6.TabIndex = 50
        Me.QueryLink6.TabStop = False
        '
        'QueryLink7
        '
        Me.QueryLink7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink7.DescriptionLabel = Nothing
        Me.QueryLink7.LinkLabel = Nothing
        Me.QueryLink7.LinkSourceCode = "IR"
        Me.QueryLink7.LinkTextBox = Me.ItemCodeL5TextBox
        Me.QueryLink7.Location = New System.Drawing.Point(168, 244)
        Me.QueryLink7.Name = "QueryLink7"
        Me.QueryLink7.Prompt = ""
        Me.QueryLink7.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink7.TabIndex = 50
        Me.QueryLink7.TabStop = False
        '
        'QueryLink8
        '
        Me.QueryLink8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink8.DescriptionLabel = Nothing
        Me.QueryLink8.LinkLabel = Nothing
        Me.QueryLink8.LinkSourceCode = "IR"
        Me.QueryLink8.LinkTextBox = Me.ItemCodeL6TextBox
        Me.QueryLink8.Location = New System.Drawing.Point(168, 267)
        Me.QueryLink8.Name = "QueryLink8"
        Me.QueryLink8.Prompt = ""
        Me.QueryLink8.Size = New System.Drawing.Size(22, 21)
        Me.QueryLink8.TabIndex = 50
        Me.QueryLink8.TabStop = False
        '
        'QueryLink9
        '
        Me.QueryLink9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink9.DescriptionLabel = Nothing
        Me.QueryLink9.LinkLabel = Nothing
        Me.QueryLink9.LinkSourceCode = "IR"
        Me.QueryLink9.LinkTextBox = Me.ItemCodeL7TextBox
        Me.QueryLink9.Location = New System.Drawing.Point(168, 294)
        Me.QueryLink9.Name = "QueryLink9"
        Me.QueryLink9.Prompt = ""
        Me.QueryLink9.Size = New System.Drawing.Size(22, 22)
        Me.QueryLink9.TabIndex = 50
        Me.QueryLink9.TabStop = False
        '
        'QueryLink10
        '
        Me.QueryLink10.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink10.DescriptionLabel = Nothing
        Me.QueryLink10.LinkLabel = Nothing
        Me.QueryLink10.LinkSourceCode = "IR"
        Me.QueryLink10.LinkTextBox = Me.ItemCodeL8TextBox
        Me.QueryLink10.Location = New System.Drawing.Point(168, 322)
        Me.QueryLink10.Name = "QueryLink10"
        Me.QueryLink10.Prompt = ""
        Me.QueryLink10.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink10.TabIndex = 50
        Me.QueryLink10.TabStop = False
        '
        'QueryLink11
        '
        Me.QueryLink11.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink11.DescriptionLabel = Nothing
        Me.QueryLink11.LinkLabel = Nothing
        Me.QueryLink11.LinkSourceCode = "IR"
        Me.QueryLink11.LinkTextBox = Me.ItemCodeL9TextBox
        Me.QueryLink11.Location = New System.Drawing.Point(168, 345)
        Me.QueryLink11.Name = "QueryLink11"
        Me.QueryLink11.Prompt = ""
        Me.QueryLink11.Size = New System.Drawing.Size(22, 21)
        Me.QueryLink11.TabIndex = 50
        Me.QueryLink11.TabStop = False
        '
        'QueryLink12
        '
        Me.QueryLink12.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink12.DescriptionLabel = Nothing
        Me.QueryLink12.LinkLabel = Nothing
        Me.QueryLink12.LinkSourceCode = "LO"
        Me.QueryLink12.LinkTextBox = Me.LocationL1TextBox
        Me.QueryLink12.Location = New System.Drawing.Point(573, 139)
        Me.QueryLink12.Name = "QueryLink12"
        Me.QueryLink12.Prompt = ""
        Me.QueryLink12.Size = New System.Drawing.Size(22, 21)
        Me.QueryLink12.TabIndex = 50
        Me.QueryLink12.TabStop = False
        '
        'QueryLink13
        '
        Me.QueryLink13.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink13.DescriptionLabel = Nothing
        Me.QueryLink13.LinkLabel = Nothing
        Me.QueryLink13.LinkSourceCode = "LO"
        Me.QueryLink13.LinkTextBox = Me.LocationL2TextBox
        Me.QueryLink13.Location = New System.Drawing.Point(573, 166)
        Me.QueryLink13.Name = "QueryLink13"
        Me.QueryLink13.Prompt = ""
        Me.QueryLink13.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink13.TabIndex = 50
        Me.QueryLink13.TabStop = False
        '
        'QueryLink14
        '
        Me.QueryLink14.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink14.DescriptionLabel = Nothing
        Me.QueryLink14.LinkLabel = Nothing
        Me.QueryLink14.LinkSourceCode = "LO"
        Me.QueryLink14.LinkTextBox = Me.LocationL3TextBox
        Me.QueryLink14.Location = New System.Drawing.Point(573, 192)
        Me.QueryLink14.Name = "QueryLink14"
        Me.QueryLink14.Prompt = ""
        Me.QueryLink14.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink14.TabIndex = 50
        Me.QueryLink14.TabStop = False
        '
        'QueryLink15
        '
        Me.QueryLink15.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink15.DescriptionLabel = Nothing
        Me.QueryLink15.LinkLabel = Nothing
        Me.QueryLink15.LinkSourceCode = "LO"
        Me.QueryLink15.LinkTextBox = Me.LocationL4TextBox
        Me.QueryLink15.Location = New System.Drawing.Point(573, 218)
        Me.QueryLink15.Name = "QueryLink15"
        Me.QueryLink15.Prompt = ""
        Me.QueryLink15.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink15.TabIndex = 50
        Me.QueryLink15.TabStop = False
        '
        'QueryLink16
        '
        Me.QueryLink16.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink16.DescriptionLabel = Nothing
        Me.QueryLink16.LinkLabel = Nothing
        Me.QueryLink16.LinkSourceCode = "LO"
        Me.QueryLink16.LinkTextBox = Me.LocationL5TextBox
        Me.QueryLink16.Location = New System.Drawing.Point(573, 244)
        Me.QueryLink16.Name = "QueryLink16"
        Me.QueryLink16.Prompt = ""
        Me.QueryLink16.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink16.TabIndex = 50
        Me.QueryLink16.TabStop = False
        '
        'QueryLink17
        '
        Me.QueryLink17.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink17.DescriptionLabel = Nothing
        Me.QueryLink17.LinkLabel = Nothing
        Me.QueryLink17.LinkSourceCode = "LO"
        Me.QueryLink17.LinkTextBox = Me.LocationL6TextBox
        Me.QueryLink17.Location = New System.Drawing.Point(573, 270)
        Me.QueryLink17.Name = "QueryLink17"
        Me.QueryLink17.Prompt = ""
        Me.QueryLink17.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink17.TabIndex = 50
        Me.QueryLink17.TabStop = False
        '
        'QueryLink18
        '
        Me.QueryLink18.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink18.DescriptionLabel = Nothing
        Me.QueryLink18.LinkLabel = Nothing
        Me.QueryLink18.LinkSourceCode = "LO"
        Me.QueryLink18.LinkTextBox = Me.LocationL7TextBox
        Me.QueryLink18.Location = New System.Drawing.Point(573, 296)
        Me.QueryLink18.Name = "QueryLink18"
        Me.QueryLink18.Prompt = ""
        Me.QueryLink18.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink18.TabIndex = 50
        Me.QueryLink18.TabStop = False
        '
        'QueryLink19
        '
        Me.QueryLink19.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink19.DescriptionLabel = Nothing
        Me.QueryLink19.LinkLabel = Nothing
        Me.QueryLink19.LinkSourceCode = "LO"
        Me.QueryLink19.LinkTextBox = Me.LocationL8TextBox
        Me.QueryLink19.Location = New System.Drawing.Point(573, 322)
        Me.QueryLink19.Name = "QueryLink19"
        Me.QueryLink19.Prompt = ""
        Me.QueryLink19.Size = New System.Drawing.Size(22, 20)
        Me.QueryLink19.TabIndex = 50
        Me.QueryLink19.TabStop = False
        '
        'QueryLink20
        '
        Me.QueryLink20.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink20.DescriptionLabel = Nothing
        Me.QueryLink20.LinkLabel = Nothing
        Me.QueryLink20.LinkSourceCode = "LO"
        Me.QueryLink20.LinkTextBox = Me.LocationL9TextBox
        Me.QueryLink20.Location = New System.Drawing.Point(573, 345)
        Me.QueryLink20.Name = "QueryLink20"
        Me.QueryLink20.Prompt = ""
        Me.QueryLink20.Size = New System.Drawing.Size(22, 21)
        Me.QueryLink20.TabIndex = 50
        Me.QueryLink20.TabStop = False
        '
        'Item1TextBox
        '
        Me.Item1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item1", True))
        Me.Item1TextBox.Location = New System.Drawing.Point(3, 9)
        Me.Item1TextBox.Name = "Item1TextBox"
        Me.Item1TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item1TextBox.TabIndex = 53
        '
        'Item2TextBox
        '
        Me.Item2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item2", True))
        Me.Item2TextBox.Location = New System.Drawing.Point(3, 36)
        Me.Item2TextBox.Name = "Item2TextBox"
        Me.Item2TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item2TextBox.TabIndex = 54
        '
        'Item3TextBox
        '
        Me.Item3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item3", True))
        Me.Item3TextBox.Location = New System.Drawing.Point(3, 62)
        Me.Item3TextBox.Name = "Item3TextBox"
        Me.Item3TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item3TextBox.TabIndex = 56
        '
        'Item4TextBox
        '
        Me.Item4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item4", True))
        Me.Item4TextBox.Location = New System.Drawing.Point(3, 86)
        Me.Item4TextBox.Name = "Item4TextBox"
        Me.Item4TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item4TextBox.TabIndex = 58
        '
        'Item5TextBox
        '
        Me.Item5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item5", True))
        Me.Item5TextBox.Location = New System.Drawing.Point(3, 112)
        Me.Item5TextBox.Name = "Item5TextBox"
        Me.Item5TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item5TextBox.TabIndex = 60
        '
        'Item6TextBox
        '
        Me.Item6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item6", True))
        Me.Item6TextBox.Location = New System.Drawing.Point(3, 138)
        Me.Item6TextBox.Name = "Item6TextBox"
        Me.Item6TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item6TextBox.TabIndex = 62
        '
        'Item7TextBox
        '
        Me.Item7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item7", True))
        Me.Item7TextBox.Location = New System.Drawing.Point(3, 164)
        Me.Item7TextBox.Name = "Item7TextBox"
        Me.Item7TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item7TextBox.TabIndex = 64
        '
        'Item8TextBox
        '
        Me.Item8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item8", True))
        Me.Item8TextBox.Location = New System.Drawing.Point(3, 190)
        Me.Item8TextBox.Name = "Item8TextBox"
        Me.Item8TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item8TextBox.TabIndex = 66
        '
        'Item9TextBox
        '
        Me.Item9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ASTBindingSource, "Item9", True))
        Me.Item9TextBox.Location = New System.Drawing.Point(3, 216)
        Me.Item9TextBox.Name = "Item9TextBox"
        Me.Item9TextBox.Size = New System.Drawing.Size(269, 20)
        Me.Item9TextBox.TabIndex = 68
        '
        'readonlyPanel
        '
        Me.readonlyPanel.BackColor = System.Drawing.Color.Transparent
        Me.readonlyPanel.Controls.Add(Me.Item9TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item8TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item7TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item6TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item5TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item4TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item3TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item2TextBox)
        Me.readonlyPanel.Controls.Add(Me.Item1TextBox)
        Me.readonlyPanel.Location = New System.Drawing.Point(191, 129)
        Me.readonlyPanel.Name = "readonlyPanel"
        Me.readonlyPanel.Size = New System.Drawing.Size(278, 247)
        Me.readonlyPanel.TabIndex = 69
        '
        'ASUI
        '
        Me.Name = "ASUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ASTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.readonlyPanel.ResumeLayout(False)
        Me.readonlyPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ASTBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents Quantity As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbLocation As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Page As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ItemCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ChildItems As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents QuantityL9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityL1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LocationL1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemCodeL1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents PageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents ItemCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink3 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink20 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink19 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink18 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink17 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink16 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink15 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink14 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink13 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink12 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink11 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink10 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink9 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink8 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink7 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink6 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink5 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink4 As CYTERIA.UI.QueryLink
    Friend WithEvents Item9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Item1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents readonlyPanel As System.Windows.Forms.Panel

End Class
