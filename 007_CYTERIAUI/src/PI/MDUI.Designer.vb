Namespace PI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDUI
    Inherits CYTERIA.UI.UIGenPart

    'UserControl overrides dispose to clean up the component list.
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
        Dim SequenceCodeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim TransMvmntLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim PurchMvmntLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MovementTypeTextBox = New System.Windows.Forms.TextBox
        Me.MDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.MovementType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RitTextBox = New System.Windows.Forms.TextBox
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.RefDescTextBox = New System.Windows.Forms.TextBox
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
        Me.Cost1TextBox = New System.Windows.Forms.TextBox
        Me.Cost2TextBox = New System.Windows.Forms.TextBox
        Me.Cost3TextBox = New System.Windows.Forms.TextBox
        Me.Cost1CtrlTextBox = New System.Windows.Forms.TextBox
        Me.Cost2CtrlTextBox = New System.Windows.Forms.TextBox
        Me.Cost3CtrlTextBox = New System.Windows.Forms.TextBox
        Me.MoveAnal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.StockBalance = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.MovBehaviors = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge4 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.MovValues = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RIT = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OrderBalance = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PhBalance = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ManualAlloc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost1Ctrl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost2Ctrl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Cost3Ctrl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntPerLine = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AssetCodePerLine = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PrintDoc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PrintFormat = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ReceiptRef = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RefDesc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink2 = New CYTERIA.UI.QueryLink
        Me.QueryLink3 = New CYTERIA.UI.QueryLink
        Me.QueryLink4 = New CYTERIA.UI.QueryLink
        Me.QueryLink5 = New CYTERIA.UI.QueryLink
        Me.QueryLink6 = New CYTERIA.UI.QueryLink
        Me.QueryLink7 = New CYTERIA.UI.QueryLink
        Me.QueryLink8 = New CYTERIA.UI.QueryLink
        Me.QueryLink9 = New CYTERIA.UI.QueryLink
        Me.QueryLink10 = New CYTERIA.UI.QueryLink
        Me.QueryLink12 = New CYTERIA.UI.QueryLink
        Me.AuditDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ExplodeTypeTextBox = New System.Windows.Forms.TextBox
        Me.ExplodeType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink11 = New CYTERIA.UI.QueryLink
        Me.ReportDefinitionTextBox = New System.Windows.Forms.TextBox
        Me.ExplodePosting = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ExplodePostingTextBox = New System.Windows.Forms.TextBox
        Me.AccntPerLineCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.AssetCodePerLineCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.PrintDocCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.ReceiptRefCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.AuditDateCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.OrderBalanceCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.PhBalanceCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.ManualAllocCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lbLedgerInterface = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge5 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.GlInterfaceTextBox = New System.Windows.Forms.TextBox
        Me.GlInterfaceLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink14 = New CYTERIA.UI.QueryLink
        Me.RDQueryLink = New CYTERIA.UI.QueryLink
        Me.SequenceCodeKryptonTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink13 = New CYTERIA.UI.QueryLink
        Me.TransMvmntKryptonCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.PurchMvmntKryptonCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        SequenceCodeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        TransMvmntLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        PurchMvmntLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.MDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(PurchMvmntLabel)
        Me.WP.Controls.Add(Me.PurchMvmntKryptonCheckBox)
        Me.WP.Controls.Add(TransMvmntLabel)
        Me.WP.Controls.Add(Me.TransMvmntKryptonCheckBox)
        Me.WP.Controls.Add(SequenceCodeLabel)
        Me.WP.Controls.Add(Me.SequenceCodeKryptonTextBox)
        Me.WP.Controls.Add(Me.RDQueryLink)
        Me.WP.Controls.Add(Me.GlInterfaceTextBox)
        Me.WP.Controls.Add(Me.AuditDateCheckBox)
        Me.WP.Controls.Add(Me.ReceiptRefCheckBox)
        Me.WP.Controls.Add(Me.PrintDocCheckBox)
        Me.WP.Controls.Add(Me.AssetCodePerLineCheckBox)
        Me.WP.Controls.Add(Me.ManualAllocCheckBox)
        Me.WP.Controls.Add(Me.PhBalanceCheckBox)
        Me.WP.Controls.Add(Me.OrderBalanceCheckBox)
        Me.WP.Controls.Add(Me.AccntPerLineCheckBox)
        Me.WP.Controls.Add(Me.ReportDefinitionTextBox)
        Me.WP.Controls.Add(Me.ExplodePostingTextBox)
        Me.WP.Controls.Add(Me.QueryLink13)
        Me.WP.Controls.Add(Me.QueryLink11)
        Me.WP.Controls.Add(Me.ExplodeTypeTextBox)
        Me.WP.Controls.Add(Me.QueryLink12)
        Me.WP.Controls.Add(Me.QueryLink10)
        Me.WP.Controls.Add(Me.QueryLink9)
        Me.WP.Controls.Add(Me.QueryLink8)
        Me.WP.Controls.Add(Me.QueryLink7)
        Me.WP.Controls.Add(Me.QueryLink6)
        Me.WP.Controls.Add(Me.QueryLink5)
        Me.WP.Controls.Add(Me.QueryLink4)
        Me.WP.Controls.Add(Me.QueryLink3)
        Me.WP.Controls.Add(Me.QueryLink14)
        Me.WP.Controls.Add(Me.QueryLink2)
        Me.WP.Controls.Add(Me.KryptonBorderEdge4)
        Me.WP.Controls.Add(Me.MovValues)
        Me.WP.Controls.Add(Me.KryptonBorderEdge3)
        Me.WP.Controls.Add(Me.MovBehaviors)
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.StockBalance)
        Me.WP.Controls.Add(Me.KryptonBorderEdge5)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(Me.lbLedgerInterface)
        Me.WP.Controls.Add(Me.MoveAnal)
        Me.WP.Controls.Add(Me.Cost3CtrlTextBox)
        Me.WP.Controls.Add(Me.Cost2CtrlTextBox)
        Me.WP.Controls.Add(Me.Cost1CtrlTextBox)
        Me.WP.Controls.Add(Me.Cost3TextBox)
        Me.WP.Controls.Add(Me.Cost2TextBox)
        Me.WP.Controls.Add(Me.Cost1TextBox)
        Me.WP.Controls.Add(Me.AnalM9TextBox)
        Me.WP.Controls.Add(Me.AnalM8TextBox)
        Me.WP.Controls.Add(Me.AnalM7TextBox)
        Me.WP.Controls.Add(Me.AnalM6TextBox)
        Me.WP.Controls.Add(Me.AnalM5TextBox)
        Me.WP.Controls.Add(Me.AnalM4TextBox)
        Me.WP.Controls.Add(Me.AnalM3TextBox)
        Me.WP.Controls.Add(Me.AnalM2TextBox)
        Me.WP.Controls.Add(Me.AnalM1TextBox)
        Me.WP.Controls.Add(Me.AnalM0TextBox)
        Me.WP.Controls.Add(Me.RefDescTextBox)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.RitTextBox)
        Me.WP.Controls.Add(Me.AnalM9)
        Me.WP.Controls.Add(Me.AnalM8)
        Me.WP.Controls.Add(Me.AnalM7)
        Me.WP.Controls.Add(Me.AnalM6)
        Me.WP.Controls.Add(Me.AnalM5)
        Me.WP.Controls.Add(Me.AnalM4)
        Me.WP.Controls.Add(Me.AnalM3)
        Me.WP.Controls.Add(Me.AnalM2)
        Me.WP.Controls.Add(Me.AnalM1)
        Me.WP.Controls.Add(Me.Cost3Ctrl)
        Me.WP.Controls.Add(Me.Cost3)
        Me.WP.Controls.Add(Me.Cost2Ctrl)
        Me.WP.Controls.Add(Me.Cost2)
        Me.WP.Controls.Add(Me.Cost1Ctrl)
        Me.WP.Controls.Add(Me.Cost1)
        Me.WP.Controls.Add(Me.AnalM0)
        Me.WP.Controls.Add(Me.ExplodePosting)
        Me.WP.Controls.Add(Me.ExplodeType)
        Me.WP.Controls.Add(Me.AuditDate)
        Me.WP.Controls.Add(Me.RefDesc)
        Me.WP.Controls.Add(Me.ReceiptRef)
        Me.WP.Controls.Add(Me.PrintFormat)
        Me.WP.Controls.Add(Me.PrintDoc)
        Me.WP.Controls.Add(Me.GlInterfaceLabel)
        Me.WP.Controls.Add(Me.ManualAlloc)
        Me.WP.Controls.Add(Me.AssetCodePerLine)
        Me.WP.Controls.Add(Me.PhBalance)
        Me.WP.Controls.Add(Me.AccntPerLine)
        Me.WP.Controls.Add(Me.OrderBalance)
        Me.WP.Controls.Add(Me.RIT)
        Me.WP.Controls.Add(Me.MovementType)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Size = New System.Drawing.Size(887, 610)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(889, 694)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'MovementTypeTextBox
        '
        Me.MovementTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "MovementType", True))
        Me.MovementTypeTextBox.Location = New System.Drawing.Point(26, 5)
        Me.MovementTypeTextBox.MaxLength = 5
        Me.MovementTypeTextBox.Name = "MovementTypeTextBox"
        Me.MovementTypeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.MovementTypeTextBox.TabIndex = 0
        '
        'MDBindingSource
        '
        Me.MDBindingSource.DataSource = GetType(CYTERIA.BO.PI.MD)
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.MovementTypeTextBox)
        Me.key.Location = New System.Drawing.Point(196, 11)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(135, 33)
        Me.key.TabIndex = 1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.MDBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'MovementType
        '
        Me.MovementType.Location = New System.Drawing.Point(20, 20)
        Me.MovementType.Name = "MovementType"
        Me.MovementType.Size = New System.Drawing.Size(114, 20)
        Me.MovementType.TabIndex = 3
        Me.MovementType.Text = "Movement Type"
        Me.MovementType.Values.ExtraText = ""
        Me.MovementType.Values.Image = Nothing
        Me.MovementType.Values.Text = "Movement Type"
        '
        'RitTextBox
        '
        Me.RitTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Rit", True))
        Me.RitTextBox.Location = New System.Drawing.Point(281, 50)
        Me.RitTextBox.MaxLength = 1
        Me.RitTextBox.Name = "RitTextBox"
        Me.RitTextBox.Size = New System.Drawing.Size(41, 22)
        Me.RitTextBox.TabIndex = 1
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(337, 16)
        Me.DescriptnTextBox.MaxLength = 30
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(469, 22)
        Me.DescriptnTextBox.TabIndex = 0
        '
        'RefDescTextBox
        '
        Me.RefDescTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "RefDesc", True))
        Me.RefDescTextBox.Location = New System.Drawing.Point(712, 251)
        Me.RefDescTextBox.MaxLength = 10
        Me.RefDescTextBox.Name = "RefDescTextBox"
        Me.RefDescTextBox.Size = New System.Drawing.Size(100, 22)
        Me.RefDescTextBox.TabIndex = 21
        '
        'AnalM0TextBox
        '
        Me.AnalM0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM0", True))
        Me.AnalM0TextBox.Location = New System.Drawing.Point(209, 321)
        Me.AnalM0TextBox.MaxLength = 2
        Me.AnalM0TextBox.Name = "AnalM0TextBox"
        Me.AnalM0TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM0TextBox.TabIndex = 6
        '
        'AnalM1TextBox
        '
        Me.AnalM1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM1", True))
        Me.AnalM1TextBox.Location = New System.Drawing.Point(209, 347)
        Me.AnalM1TextBox.MaxLength = 2
        Me.AnalM1TextBox.Name = "AnalM1TextBox"
        Me.AnalM1TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM1TextBox.TabIndex = 7
        '
        'AnalM2TextBox
        '
        Me.AnalM2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM2", True))
        Me.AnalM2TextBox.Location = New System.Drawing.Point(209, 373)
        Me.AnalM2TextBox.MaxLength = 2
        Me.AnalM2TextBox.Name = "AnalM2TextBox"
        Me.AnalM2TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM2TextBox.TabIndex = 8
        '
        'AnalM3TextBox
        '
        Me.AnalM3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM3", True))
        Me.AnalM3TextBox.Location = New System.Drawing.Point(209, 399)
        Me.AnalM3TextBox.MaxLength = 2
        Me.AnalM3TextBox.Name = "AnalM3TextBox"
        Me.AnalM3TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM3TextBox.TabIndex = 9
        '
        'AnalM4TextBox
        '
        Me.AnalM4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM4", True))
        Me.AnalM4TextBox.Location = New System.Drawing.Point(209, 425)
        Me.AnalM4TextBox.MaxLength = 2
        Me.AnalM4TextBox.Name = "AnalM4TextBox"
        Me.AnalM4TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM4TextBox.TabIndex = 10
        '
        'AnalM5TextBox
        '
        Me.AnalM5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM5", True))
        Me.AnalM5TextBox.Location = New System.Drawing.Point(209, 451)
        Me.AnalM5TextBox.MaxLength = 2
        Me.AnalM5TextBox.Name = "AnalM5TextBox"
        Me.AnalM5TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM5TextBox.TabIndex = 11
        '
        'AnalM6TextBox
        '
        Me.AnalM6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM6", True))
        Me.AnalM6TextBox.Location = New System.Drawing.Point(209, 477)
        Me.AnalM6TextBox.MaxLength = 2
        Me.AnalM6TextBox.Name = "AnalM6TextBox"
        Me.AnalM6TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM6TextBox.TabIndex = 12
        '
        'AnalM7TextBox
        '
        Me.AnalM7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM7", True))
        Me.AnalM7TextBox.Location = New System.Drawing.Point(209, 503)
        Me.AnalM7TextBox.MaxLength = 2
        Me.AnalM7TextBox.Name = "AnalM7TextBox"
        Me.AnalM7TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM7TextBox.TabIndex = 13
        '
        'AnalM8TextBox
        '
        Me.AnalM8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM8", True))
        Me.AnalM8TextBox.Location = New System.Drawing.Point(209, 529)
        Me.AnalM8TextBox.MaxLength = 2
        Me.AnalM8TextBox.Name = "AnalM8TextBox"
        Me.AnalM8TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM8TextBox.TabIndex = 14
        '
        'AnalM9TextBox
        '
        Me.AnalM9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "AnalM9", True))
        Me.AnalM9TextBox.Location = New System.Drawing.Point(209, 555)
        Me.AnalM9TextBox.MaxLength = 2
        Me.AnalM9TextBox.Name = "AnalM9TextBox"
        Me.AnalM9TextBox.Size = New System.Drawing.Size(44, 22)
        Me.AnalM9TextBox.TabIndex = 15
        '
        'Cost1TextBox
        '
        Me.Cost1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Cost1", True))
        Me.Cost1TextBox.Location = New System.Drawing.Point(577, 504)
        Me.Cost1TextBox.MaxLength = 15
        Me.Cost1TextBox.Name = "Cost1TextBox"
        Me.Cost1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.Cost1TextBox.TabIndex = 28
        '
        'Cost2TextBox
        '
        Me.Cost2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Cost2", True))
        Me.Cost2TextBox.Location = New System.Drawing.Point(577, 530)
        Me.Cost2TextBox.MaxLength = 15
        Me.Cost2TextBox.Name = "Cost2TextBox"
        Me.Cost2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.Cost2TextBox.TabIndex = 31
        '
        'Cost3TextBox
        '
        Me.Cost3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Cost3", True))
        Me.Cost3TextBox.Location = New System.Drawing.Point(577, 556)
        Me.Cost3TextBox.MaxLength = 15
        Me.Cost3TextBox.Name = "Cost3TextBox"
        Me.Cost3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.Cost3TextBox.TabIndex = 33
        '
        'Cost1CtrlTextBox
        '
        Me.Cost1CtrlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Cost1Ctrl", True))
        Me.Cost1CtrlTextBox.Location = New System.Drawing.Point(695, 504)
        Me.Cost1CtrlTextBox.MaxLength = 1
        Me.Cost1CtrlTextBox.Name = "Cost1CtrlTextBox"
        Me.Cost1CtrlTextBox.Size = New System.Drawing.Size(26, 22)
        Me.Cost1CtrlTextBox.TabIndex = 30
        '
        'Cost2CtrlTextBox
        '
        Me.Cost2CtrlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Cost2Ctrl", True))
        Me.Cost2CtrlTextBox.Location = New System.Drawing.Point(695, 530)
        Me.Cost2CtrlTextBox.MaxLength = 1
        Me.Cost2CtrlTextBox.Name = "Cost2CtrlTextBox"
        Me.Cost2CtrlTextBox.Size = New System.Drawing.Size(26, 22)
        Me.Cost2CtrlTextBox.TabIndex = 32
        '
        'Cost3CtrlTextBox
        '
        Me.Cost3CtrlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "Cost3Ctrl", True))
        Me.Cost3CtrlTextBox.Location = New System.Drawing.Point(695, 556)
        Me.Cost3CtrlTextBox.MaxLength = 1
        Me.Cost3CtrlTextBox.Name = "Cost3CtrlTextBox"
        Me.Cost3CtrlTextBox.Size = New System.Drawing.Size(26, 22)
        Me.Cost3CtrlTextBox.TabIndex = 34
        '
        'MoveAnal
        '
        Me.MoveAnal.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.MoveAnal.Location = New System.Drawing.Point(20, 285)
        Me.MoveAnal.Name = "MoveAnal"
        Me.MoveAnal.Size = New System.Drawing.Size(213, 30)
        Me.MoveAnal.TabIndex = 55
        Me.MoveAnal.Text = "Movement Analysis"
        Me.MoveAnal.Values.ExtraText = ""
        Me.MoveAnal.Values.Image = Nothing
        Me.MoveAnal.Values.Text = "Movement Analysis"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(24, 313)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(397, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 50.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge1.TabIndex = 56
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(24, 109)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(397, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 50.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge2.TabIndex = 58
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'StockBalance
        '
        Me.StockBalance.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.StockBalance.Location = New System.Drawing.Point(20, 81)
        Me.StockBalance.Name = "StockBalance"
        Me.StockBalance.Size = New System.Drawing.Size(161, 30)
        Me.StockBalance.TabIndex = 57
        Me.StockBalance.Text = "Stock Balance"
        Me.StockBalance.Values.ExtraText = ""
        Me.StockBalance.Values.Image = Nothing
        Me.StockBalance.Values.Text = "Stock Balance"
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(441, 109)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(397, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 50.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge3.TabIndex = 60
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge3"
        '
        'MovBehaviors
        '
        Me.MovBehaviors.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.MovBehaviors.Location = New System.Drawing.Point(440, 81)
        Me.MovBehaviors.Name = "MovBehaviors"
        Me.MovBehaviors.Size = New System.Drawing.Size(229, 30)
        Me.MovBehaviors.TabIndex = 59
        Me.MovBehaviors.Text = "Movement Behaviors"
        Me.MovBehaviors.Values.ExtraText = ""
        Me.MovBehaviors.Values.Image = Nothing
        Me.MovBehaviors.Values.Text = "Movement Behaviors"
        '
        'KryptonBorderEdge4
        '
        Me.KryptonBorderEdge4.Location = New System.Drawing.Point(435, 495)
        Me.KryptonBorderEdge4.Name = "KryptonBorderEdge4"
        Me.KryptonBorderEdge4.Size = New System.Drawing.Size(397, 1)
        Me.KryptonBorderEdge4.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge4.StateCommon.ColorAngle = 50.0!
        Me.KryptonBorderEdge4.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge4.TabIndex = 62
        Me.KryptonBorderEdge4.Text = "KryptonBorderEdge4"
        '
        'MovValues
        '
        Me.MovValues.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.MovValues.Location = New System.Drawing.Point(431, 467)
        Me.MovValues.Name = "MovValues"
        Me.MovValues.Size = New System.Drawing.Size(197, 30)
        Me.MovValues.TabIndex = 61
        Me.MovValues.Text = "Movement Values"
        Me.MovValues.Values.ExtraText = ""
        Me.MovValues.Values.Image = Nothing
        Me.MovValues.Values.Text = "Movement Values"
        '
        'RIT
        '
        Me.RIT.Location = New System.Drawing.Point(19, 50)
        Me.RIT.Name = "RIT"
        Me.RIT.Size = New System.Drawing.Size(193, 20)
        Me.RIT.TabIndex = 3
        Me.RIT.Text = "Receipt/Issue/Transfer"
        Me.RIT.Values.ExtraText = "R/I/T"
        Me.RIT.Values.Image = Nothing
        Me.RIT.Values.Text = "Receipt/Issue/Transfer"
        '
        'OrderBalance
        '
        Me.OrderBalance.Location = New System.Drawing.Point(24, 119)
        Me.OrderBalance.Name = "OrderBalance"
        Me.OrderBalance.Size = New System.Drawing.Size(127, 20)
        Me.OrderBalance.TabIndex = 3
        Me.OrderBalance.Text = "On Order Balance"
        Me.OrderBalance.Values.ExtraText = ""
        Me.OrderBalance.Values.Image = Nothing
        Me.OrderBalance.Values.Text = "On Order Balance"
        '
        'PhBalance
        '
        Me.PhBalance.Location = New System.Drawing.Point(24, 149)
        Me.PhBalance.Name = "PhBalance"
        Me.PhBalance.Size = New System.Drawing.Size(121, 20)
        Me.PhBalance.TabIndex = 3
        Me.PhBalance.Text = "Physical Balance"
        Me.PhBalance.Values.ExtraText = ""
        Me.PhBalance.Values.Image = Nothing
        Me.PhBalance.Values.Text = "Physical Balance"
        '
        'ManualAlloc
        '
        Me.ManualAlloc.Location = New System.Drawing.Point(24, 179)
        Me.ManualAlloc.Name = "ManualAlloc"
        Me.ManualAlloc.Size = New System.Drawing.Size(125, 20)
        Me.ManualAlloc.TabIndex = 3
        Me.ManualAlloc.Text = "Manual Allocation"
        Me.ManualAlloc.Values.ExtraText = ""
        Me.ManualAlloc.Values.Image = Nothing
        Me.ManualAlloc.Values.Text = "Manual Allocation"
        '
        'AnalM0
        '
        Me.AnalM0.Location = New System.Drawing.Point(27, 322)
        Me.AnalM0.Name = "AnalM0"
        Me.AnalM0.Size = New System.Drawing.Size(89, 20)
        Me.AnalM0.TabIndex = 3
        Me.AnalM0.Text = "Analysis M0"
        Me.AnalM0.Values.ExtraText = ""
        Me.AnalM0.Values.Image = Nothing
        Me.AnalM0.Values.Text = "Analysis M0"
        '
        'AnalM1
        '
        Me.AnalM1.Location = New System.Drawing.Point(27, 347)
        Me.AnalM1.Name = "AnalM1"
        Me.AnalM1.Size = New System.Drawing.Size(89, 20)
        Me.AnalM1.TabIndex = 3
        Me.AnalM1.Text = "Analysis M1"
        Me.AnalM1.Values.ExtraText = ""
        Me.AnalM1.Values.Image = Nothing
        Me.AnalM1.Values.Text = "Analysis M1"
        '
        'AnalM2
        '
        Me.AnalM2.Location = New System.Drawing.Point(27, 373)
        Me.AnalM2.Name = "AnalM2"
        Me.AnalM2.Size = New System.Drawing.Size(89, 20)
        Me.AnalM2.TabIndex = 3
        Me.AnalM2.Text = "Analysis M2"
        Me.AnalM2.Values.ExtraText = ""
        Me.AnalM2.Values.Image = Nothing
        Me.AnalM2.Values.Text = "Analysis M2"
        '
        'AnalM3
        '
        Me.AnalM3.Location = New System.Drawing.Point(27, 399)
        Me.AnalM3.Name = "AnalM3"
        Me.AnalM3.Size = New System.Drawing.Size(89, 20)
        Me.AnalM3.TabIndex = 3
        Me.AnalM3.Text = "Analysis M3"
        Me.AnalM3.Values.ExtraText = ""
        Me.AnalM3.Values.Image = Nothing
        Me.AnalM3.Values.Text = "Analysis M3"
        '
        'AnalM4
        '
        Me.AnalM4.Location = New System.Drawing.Point(27, 425)
        Me.AnalM4.Name = "AnalM4"
        Me.AnalM4.Size = New System.Drawing.Size(89, 20)
        Me.AnalM4.TabIndex = 3
        Me.AnalM4.Text = "Analysis M4"
        Me.AnalM4.Values.ExtraText = ""
        Me.AnalM4.Values.Image = Nothing
        Me.AnalM4.Values.Text = "Analysis M4"
        '
        'AnalM5
        '
        Me.AnalM5.Location = New System.Drawing.Point(27, 451)
        Me.AnalM5.Name = "AnalM5"
        Me.AnalM5.Size = New System.Drawing.Size(89, 20)
        Me.AnalM5.TabIndex = 3
        Me.AnalM5.Text = "Analysis M5"
        Me.AnalM5.Values.ExtraText = ""
        Me.AnalM5.Values.Image = Nothing
        Me.AnalM5.Values.Text = "Analysis M5"
        '
        'AnalM6
        '
        Me.AnalM6.Location = New System.Drawing.Point(27, 477)
        Me.AnalM6.Name = "AnalM6"
        Me.AnalM6.Size = New System.Drawing.Size(89, 20)
        Me.AnalM6.TabIndex = 3
        Me.AnalM6.Text = "Analysis M6"
        Me.AnalM6.Values.ExtraText = ""
        Me.AnalM6.Values.Image = Nothing
        Me.AnalM6.Values.Text = "Analysis M6"
        '
        'AnalM7
        '
        Me.AnalM7.Location = New System.Drawing.Point(27, 504)
        Me.AnalM7.Name = "AnalM7"
        Me.AnalM7.Size = New System.Drawing.Size(89, 20)
        Me.AnalM7.TabIndex = 3
        Me.AnalM7.Text = "Analysis M7"
        Me.AnalM7.Values.ExtraText = ""
        Me.AnalM7.Values.Image = Nothing
        Me.AnalM7.Values.Text = "Analysis M7"
        '
        'AnalM8
        '
        Me.AnalM8.Location = New System.Drawing.Point(27, 530)
        Me.AnalM8.Name = "AnalM8"
        Me.AnalM8.Size = New System.Drawing.Size(89, 20)
        Me.AnalM8.TabIndex = 3
        Me.AnalM8.Text = "Analysis M8"
        Me.AnalM8.Values.ExtraText = ""
        Me.AnalM8.Values.Image = Nothing
        Me.AnalM8.Values.Text = "Analysis M8"
        '
        'AnalM9
        '
        Me.AnalM9.Location = New System.Drawing.Point(27, 555)
        Me.AnalM9.Name = "AnalM9"
        Me.AnalM9.Size = New System.Drawing.Size(89, 20)
        Me.AnalM9.TabIndex = 3
        Me.AnalM9.Text = "Analysis M9"
        Me.AnalM9.Values.ExtraText = ""
        Me.AnalM9.Values.Image = Nothing
        Me.AnalM9.Values.Text = "Analysis M9"
        '
        'Cost1
        '
        Me.Cost1.Location = New System.Drawing.Point(445, 503)
        Me.Cost1.Name = "Cost1"
        Me.Cost1.Size = New System.Drawing.Size(53, 20)
        Me.Cost1.TabIndex = 3
        Me.Cost1.Text = "Cost 1"
        Me.Cost1.Values.ExtraText = ""
        Me.Cost1.Values.Image = Nothing
        Me.Cost1.Values.Text = "Cost 1"
        '
        'Cost2
        '
        Me.Cost2.Location = New System.Drawing.Point(445, 529)
        Me.Cost2.Name = "Cost2"
        Me.Cost2.Size = New System.Drawing.Size(53, 20)
        Me.Cost2.TabIndex = 3
        Me.Cost2.Text = "Cost 2"
        Me.Cost2.Values.ExtraText = ""
        Me.Cost2.Values.Image = Nothing
        Me.Cost2.Values.Text = "Cost 2"
        '
        'Cost3
        '
        Me.Cost3.Location = New System.Drawing.Point(445, 555)
        Me.Cost3.Name = "Cost3"
        Me.Cost3.Size = New System.Drawing.Size(53, 20)
        Me.Cost3.TabIndex = 3
        Me.Cost3.Text = "Cost 3"
        Me.Cost3.Values.ExtraText = ""
        Me.Cost3.Values.Image = Nothing
        Me.Cost3.Values.Text = "Cost 3"
        '
        'Cost1Ctrl
        '
        Me.Cost1Ctrl.Location = New System.Drawing.Point(727, 509)
        Me.Cost1Ctrl.Name = "Cost1Ctrl"
        Me.Cost1Ctrl.Size = New System.Drawing.Size(121, 20)
        Me.Cost1Ctrl.TabIndex = 3
        Me.Cost1Ctrl.Text = "Cost 1"
        Me.Cost1Ctrl.Values.ExtraText = "Y/L/S/Z/V"
        Me.Cost1Ctrl.Values.Image = Nothing
        Me.Cost1Ctrl.Values.Text = "Cost 1"
        '
        'Cost2Ctrl
        '
        Me.Cost2Ctrl.Location = New System.Drawing.Point(727, 534)
        Me.Cost2Ctrl.Name = "Cost2Ctrl"
        Me.Cost2Ctrl.Size = New System.Drawing.Size(96, 20)
        Me.Cost2Ctrl.TabIndex = 3
        Me.Cost2Ctrl.Text = "Cost 2"
        Me.Cost2Ctrl.Values.ExtraText = "Z/V/C"
        Me.Cost2Ctrl.Values.Image = Nothing
        Me.Cost2Ctrl.Values.Text = "Cost 2"
        '
        'Cost3Ctrl
        '
        Me.Cost3Ctrl.Location = New System.Drawing.Point(727, 558)
        Me.Cost3Ctrl.Name = "Cost3Ctrl"
        Me.Cost3Ctrl.Size = New System.Drawing.Size(82, 20)
        Me.Cost3Ctrl.TabIndex = 3
        Me.Cost3Ctrl.Text = "Cost 3"
        Me.Cost3Ctrl.Values.ExtraText = "Z/V"
        Me.Cost3Ctrl.Values.Image = Nothing
        Me.Cost3Ctrl.Values.Text = "Cost 3"
        '
        'AccntPerLine
        '
        Me.AccntPerLine.Location = New System.Drawing.Point(446, 121)
        Me.AccntPerLine.Name = "AccntPerLine"
        Me.AccntPerLine.Size = New System.Drawing.Size(159, 20)
        Me.AccntPerLine.TabIndex = 3
        Me.AccntPerLine.Target = Me.AccntPerLine
        Me.AccntPerLine.Text = "Account Code Per Line"
        Me.AccntPerLine.Values.ExtraText = ""
        Me.AccntPerLine.Values.Image = Nothing
        Me.AccntPerLine.Values.Text = "Account Code Per Line"
        '
        'AssetCodePerLine
        '
        Me.AssetCodePerLine.Location = New System.Drawing.Point(446, 145)
        Me.AssetCodePerLine.Name = "AssetCodePerLine"
        Me.AssetCodePerLine.Size = New System.Drawing.Size(143, 20)
        Me.AssetCodePerLine.TabIndex = 3
        Me.AssetCodePerLine.Text = "Asset Code Per Line"
        Me.AssetCodePerLine.Values.ExtraText = ""
        Me.AssetCodePerLine.Values.Image = Nothing
        Me.AssetCodePerLine.Values.Text = "Asset Code Per Line"
        '
        'PrintDoc
        '
        Me.PrintDoc.Location = New System.Drawing.Point(446, 169)
        Me.PrintDoc.Name = "PrintDoc"
        Me.PrintDoc.Size = New System.Drawing.Size(110, 20)
        Me.PrintDoc.TabIndex = 3
        Me.PrintDoc.Text = "Print Document"
        Me.PrintDoc.Values.ExtraText = ""
        Me.PrintDoc.Values.Image = Nothing
        Me.PrintDoc.Values.Text = "Print Document"
        '
        'PrintFormat
        '
        Me.PrintFormat.Location = New System.Drawing.Point(446, 195)
        Me.PrintFormat.Name = "PrintFormat"
        Me.PrintFormat.Size = New System.Drawing.Size(160, 20)
        Me.PrintFormat.TabIndex = 3
        Me.PrintFormat.Text = "Print Document Format"
        Me.PrintFormat.Values.ExtraText = ""
        Me.PrintFormat.Values.Image = Nothing
        Me.PrintFormat.Values.Text = "Print Document Format"
        '
        'ReceiptRef
        '
        Me.ReceiptRef.Location = New System.Drawing.Point(446, 229)
        Me.ReceiptRef.Name = "ReceiptRef"
        Me.ReceiptRef.Size = New System.Drawing.Size(130, 20)
        Me.ReceiptRef.TabIndex = 3
        Me.ReceiptRef.Text = "Receipt Reference"
        Me.ReceiptRef.Values.ExtraText = ""
        Me.ReceiptRef.Values.Image = Nothing
        Me.ReceiptRef.Values.Text = "Receipt Reference"
        '
        'RefDesc
        '
        Me.RefDesc.Location = New System.Drawing.Point(446, 251)
        Me.RefDesc.Name = "RefDesc"
        Me.RefDesc.Size = New System.Drawing.Size(154, 20)
        Me.RefDesc.TabIndex = 3
        Me.RefDesc.Text = "Reference Description"
        Me.RefDesc.Values.ExtraText = ""
        Me.RefDesc.Values.Image = Nothing
        Me.RefDesc.Values.Text = "Reference Description"
        '
        'QueryLink2
        '
        Me.QueryLink2.AutoSize = True
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "NDM"
        Me.QueryLink2.LinkTextBox = Me.AnalM0TextBox
        Me.QueryLink2.Location = New System.Drawing.Point(256, 322)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(29, 21)
        Me.QueryLink2.TabIndex = 63
        Me.QueryLink2.TabStop = False
        '
        'QueryLink3
        '
        Me.QueryLink3.AutoSize = True
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Nothing
        Me.QueryLink3.LinkSourceCode = "NDM"
        Me.QueryLink3.LinkTextBox = Me.AnalM1TextBox
        Me.QueryLink3.Location = New System.Drawing.Point(256, 349)
        Me.QueryLink3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(29, 20)
        Me.QueryLink3.TabIndex = 63
        Me.QueryLink3.TabStop = False
        '
        'QueryLink4
        '
        Me.QueryLink4.AutoSize = True
        Me.QueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink4.DescriptionLabel = Nothing
        Me.QueryLink4.LinkLabel = Nothing
        Me.QueryLink4.LinkSourceCode = "NDM"
        Me.QueryLink4.LinkTextBox = Me.AnalM2TextBox
        Me.QueryLink4.Location = New System.Drawing.Point(256, 375)
        Me.QueryLink4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink4.Name = "QueryLink4"
        Me.QueryLink4.Prompt = ""
        Me.QueryLink4.Size = New System.Drawing.Size(29, 20)
        Me.QueryLink4.TabIndex = 63
        Me.QueryLink4.TabStop = False
        '
        'QueryLink5
        '
        Me.QueryLink5.AutoSize = True
        Me.QueryLink5.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink5.DescriptionLabel = Nothing
        Me.QueryLink5.LinkLabel = Nothing
        Me.QueryLink5.LinkSourceCode = "NDM"
        Me.QueryLink5.LinkTextBox = Me.AnalM3TextBox
        Me.QueryLink5.Location = New System.Drawing.Point(256, 401)
        Me.QueryLink5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink5.Name = "QueryLink5"
        Me.QueryLink5.Prompt = ""
        Me.QueryLink5.Size = New System.Drawing.Size(29, 20)
        Me.QueryLink5.TabIndex = 63
        Me.QueryLink5.TabStop = False
        '
        'QueryLink6
        '
        Me.QueryLink6.AutoSize = True
        Me.QueryLink6.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink6.DescriptionLabel = Nothing
        Me.QueryLink6.LinkLabel = Nothing
        Me.QueryLink6.LinkSourceCode = "NDM"
        Me.QueryLink6.LinkTextBox = Me.AnalM4TextBox
        Me.QueryLink6.Location = New System.Drawing.Point(256, 426)
        Me.QueryLink6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink6.Name = "QueryLink6"
        Me.QueryLink6.Prompt = ""
        Me.QueryLink6.Size = New System.Drawing.Size(29, 21)
        Me.QueryLink6.TabIndex = 63
        Me.QueryLink6.TabStop = False
        '
        'QueryLink7
        '
        Me.QueryLink7.AutoSize = True
        Me.QueryLink7.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink7.DescriptionLabel = Nothing
        Me.QueryLink7.LinkLabel = Nothing
        Me.QueryLink7.LinkSourceCode = "NDM"
        Me.QueryLink7.LinkTextBox = Me.AnalM5TextBox
        Me.QueryLink7.Location = New System.Drawing.Point(256, 452)
        Me.QueryLink7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink7.Name = "QueryLink7"
        Me.QueryLink7.Prompt = ""
        Me.QueryLink7.Size = New System.Drawing.Size(29, 21)
        Me.QueryLink7.TabIndex = 63
        Me.QueryLink7.TabStop = False
        '
        'QueryLink8
        '
        Me.QueryLink8.AutoSize = True
        Me.QueryLink8.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink8.DescriptionLabel = Nothing
        Me.QueryLink8.LinkLabel = Nothing
        Me.QueryLink8.LinkSourceCode = "NDM"
        Me.QueryLink8.LinkTextBox = Me.AnalM6TextBox
        Me.QueryLink8.Location = New System.Drawing.Point(256, 478)
        Me.QueryLink8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink8.Name = "QueryLink8"
        Me.QueryLink8.Prompt = ""
        Me.QueryLink8.Size = New System.Drawing.Size(29, 20)
        Me.QueryLink8.TabIndex = 63
        Me.QueryLink8.TabStop = False
        '
        'QueryLink9
        '
        Me.QueryLink9.AutoSize = True
        Me.QueryLink9.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink9.DescriptionLabel = Nothing
        Me.QueryLink9.LinkLabel = Nothing
        Me.QueryLink9.LinkSourceCode = "NDM"
        Me.QueryLink9.LinkTextBox = Me.AnalM7TextBox
        Me.QueryLink9.Location = New System.Drawing.Point(256, 504)
        Me.QueryLink9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink9.Name = "QueryLink9"
        Me.QueryLink9.Prompt = ""
        Me.QueryLink9.Size = New System.Drawing.Size(29, 23)
        Me.QueryLink9.TabIndex = 63
        Me.QueryLink9.TabStop = False
        '
        'QueryLink10
        '
        Me.QueryLink10.AutoSize = True
        Me.QueryLink10.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink10.DescriptionLabel = Nothing
        Me.QueryLink10.LinkLabel = Nothing
        Me.QueryLink10.LinkSourceCode = "NDM"
        Me.QueryLink10.LinkTextBox = Me.AnalM8TextBox
        Me.QueryLink10.Location = New System.Drawing.Point(256, 530)
        Me.QueryLink10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink10.Name = "QueryLink10"
        Me.QueryLink10.Prompt = ""
        Me.QueryLink10.Size = New System.Drawing.Size(29, 21)
        Me.QueryLink10.TabIndex = 63
        Me.QueryLink10.TabStop = False
        '
        'QueryLink12
        '
        Me.QueryLink12.AutoSize = True
        Me.QueryLink12.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink12.DescriptionLabel = Nothing
        Me.QueryLink12.LinkLabel = Nothing
        Me.QueryLink12.LinkSourceCode = "NDM"
        Me.QueryLink12.LinkTextBox = Me.AnalM9TextBox
        Me.QueryLink12.Location = New System.Drawing.Point(256, 555)
        Me.QueryLink12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink12.Name = "QueryLink12"
        Me.QueryLink12.Prompt = ""
        Me.QueryLink12.Size = New System.Drawing.Size(29, 22)
        Me.QueryLink12.TabIndex = 63
        Me.QueryLink12.TabStop = False
        '
        'AuditDate
        '
        Me.AuditDate.Location = New System.Drawing.Point(446, 277)
        Me.AuditDate.Name = "AuditDate"
        Me.AuditDate.Size = New System.Drawing.Size(78, 20)
        Me.AuditDate.TabIndex = 3
        Me.AuditDate.Text = "Audit Date"
        Me.AuditDate.Values.ExtraText = ""
        Me.AuditDate.Values.Image = Nothing
        Me.AuditDate.Values.Text = "Audit Date"
        '
        'ExplodeTypeTextBox
        '
        Me.ExplodeTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "ExplodeType", True))
        Me.ExplodeTypeTextBox.Location = New System.Drawing.Point(712, 309)
        Me.ExplodeTypeTextBox.MaxLength = 5
        Me.ExplodeTypeTextBox.Name = "ExplodeTypeTextBox"
        Me.ExplodeTypeTextBox.Size = New System.Drawing.Size(78, 22)
        Me.ExplodeTypeTextBox.TabIndex = 23
        '
        'ExplodeType
        '
        Me.ExplodeType.Location = New System.Drawing.Point(446, 315)
        Me.ExplodeType.Name = "ExplodeType"
        Me.ExplodeType.Size = New System.Drawing.Size(99, 20)
        Me.ExplodeType.TabIndex = 3
        Me.ExplodeType.Text = "Explode Type"
        Me.ExplodeType.Values.ExtraText = ""
        Me.ExplodeType.Values.Image = Nothing
        Me.ExplodeType.Values.Text = "Explode Type"
        '
        'QueryLink11
        '
        Me.QueryLink11.AutoSize = True
        Me.QueryLink11.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink11.DescriptionLabel = Nothing
        Me.QueryLink11.LinkLabel = Nothing
        Me.QueryLink11.LinkSourceCode = "MD"
        Me.QueryLink11.LinkTextBox = Me.ExplodeTypeTextBox
        Me.QueryLink11.Location = New System.Drawing.Point(793, 310)
        Me.QueryLink11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink11.Name = "QueryLink11"
        Me.QueryLink11.Prompt = ""
        Me.QueryLink11.Size = New System.Drawing.Size(29, 22)
        Me.QueryLink11.TabIndex = 2
        Me.QueryLink11.TabStop = False
        '
        'ReportDefinitionTextBox
        '
        Me.ReportDefinitionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "DocFormat", True))
        Me.ReportDefinitionTextBox.Location = New System.Drawing.Point(712, 194)
        Me.ReportDefinitionTextBox.MaxLength = 10
        Me.ReportDefinitionTextBox.Name = "ReportDefinitionTextBox"
        Me.ReportDefinitionTextBox.Size = New System.Drawing.Size(100, 22)
        Me.ReportDefinitionTextBox.TabIndex = 19
        '
        'ExplodePosting
        '
        Me.ExplodePosting.Location = New System.Drawing.Point(446, 340)
        Me.ExplodePosting.Name = "ExplodePosting"
        Me.ExplodePosting.Size = New System.Drawing.Size(157, 20)
        Me.ExplodePosting.TabIndex = 3
        Me.ExplodePosting.Text = "Posting Exploded"
        Me.ExplodePosting.Values.ExtraText = "H/P/"
        Me.ExplodePosting.Values.Image = Nothing
        Me.ExplodePosting.Values.Text = "Posting Exploded"
        '
        'ExplodePostingTextBox
        '
        Me.ExplodePostingTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "ExplodePosting", True))
        Me.ExplodePostingTextBox.Location = New System.Drawing.Point(712, 335)
        Me.ExplodePostingTextBox.Name = "ExplodePostingTextBox"
        Me.ExplodePostingTextBox.Size = New System.Drawing.Size(78, 22)
        Me.ExplodePostingTextBox.TabIndex = 24
        '
        'AccntPerLineCheckBox
        '
        Me.AccntPerLineCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "AccntPerLine", True))
        Me.AccntPerLineCheckBox.Location = New System.Drawing.Point(712, 119)
        Me.AccntPerLineCheckBox.Name = "AccntPerLineCheckBox"
        Me.AccntPerLineCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.AccntPerLineCheckBox.TabIndex = 16
        Me.AccntPerLineCheckBox.Text = "_"
        Me.AccntPerLineCheckBox.Values.ExtraText = ""
        Me.AccntPerLineCheckBox.Values.Image = Nothing
        Me.AccntPerLineCheckBox.Values.Text = "_"
        '
        'AssetCodePerLineCheckBox
        '
        Me.AssetCodePerLineCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "AssetCodePerLine", True))
        Me.AssetCodePerLineCheckBox.Location = New System.Drawing.Point(712, 144)
        Me.AssetCodePerLineCheckBox.Name = "AssetCodePerLineCheckBox"
        Me.AssetCodePerLineCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.AssetCodePerLineCheckBox.TabIndex = 17
        Me.AssetCodePerLineCheckBox.Text = "_"
        Me.AssetCodePerLineCheckBox.Values.ExtraText = ""
        Me.AssetCodePerLineCheckBox.Values.Image = Nothing
        Me.AssetCodePerLineCheckBox.Values.Text = "_"
        '
        'PrintDocCheckBox
        '
        Me.PrintDocCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "PrintDoc", True))
        Me.PrintDocCheckBox.Location = New System.Drawing.Point(712, 169)
        Me.PrintDocCheckBox.Name = "PrintDocCheckBox"
        Me.PrintDocCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.PrintDocCheckBox.TabIndex = 18
        Me.PrintDocCheckBox.Text = "_"
        Me.PrintDocCheckBox.Values.ExtraText = ""
        Me.PrintDocCheckBox.Values.Image = Nothing
        Me.PrintDocCheckBox.Values.Text = "_"
        '
        'ReceiptRefCheckBox
        '
        Me.ReceiptRefCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "ReceiptRef", True))
        Me.ReceiptRefCheckBox.Location = New System.Drawing.Point(712, 229)
        Me.ReceiptRefCheckBox.Name = "ReceiptRefCheckBox"
        Me.ReceiptRefCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.ReceiptRefCheckBox.TabIndex = 20
        Me.ReceiptRefCheckBox.Text = "_"
        Me.ReceiptRefCheckBox.Values.ExtraText = ""
        Me.ReceiptRefCheckBox.Values.Image = Nothing
        Me.ReceiptRefCheckBox.Values.Text = "_"
        '
        'AuditDateCheckBox
        '
        Me.AuditDateCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "AuditDate", True))
        Me.AuditDateCheckBox.Location = New System.Drawing.Point(712, 277)
        Me.AuditDateCheckBox.Name = "AuditDateCheckBox"
        Me.AuditDateCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.AuditDateCheckBox.TabIndex = 22
        Me.AuditDateCheckBox.Text = "_"
        Me.AuditDateCheckBox.Values.ExtraText = ""
        Me.AuditDateCheckBox.Values.Image = Nothing
        Me.AuditDateCheckBox.Values.Text = "_"
        '
        'OrderBalanceCheckBox
        '
        Me.OrderBalanceCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "OrderBalance", True))
        Me.OrderBalanceCheckBox.Location = New System.Drawing.Point(209, 119)
        Me.OrderBalanceCheckBox.Name = "OrderBalanceCheckBox"
        Me.OrderBalanceCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.OrderBalanceCheckBox.TabIndex = 2
        Me.OrderBalanceCheckBox.Text = "_"
        Me.OrderBalanceCheckBox.Values.ExtraText = ""
        Me.OrderBalanceCheckBox.Values.Image = Nothing
        Me.OrderBalanceCheckBox.Values.Text = "_"
        '
        'PhBalanceCheckBox
        '
        Me.PhBalanceCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "PhBalance", True))
        Me.PhBalanceCheckBox.Location = New System.Drawing.Point(209, 149)
        Me.PhBalanceCheckBox.Name = "PhBalanceCheckBox"
        Me.PhBalanceCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.PhBalanceCheckBox.TabIndex = 3
        Me.PhBalanceCheckBox.Text = "_"
        Me.PhBalanceCheckBox.Values.ExtraText = ""
        Me.PhBalanceCheckBox.Values.Image = Nothing
        Me.PhBalanceCheckBox.Values.Text = "_"
        '
        'ManualAllocCheckBox
        '
        Me.ManualAllocCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.MDBindingSource, "ManualAlloc", True))
        Me.ManualAllocCheckBox.Location = New System.Drawing.Point(209, 179)
        Me.ManualAllocCheckBox.Name = "ManualAllocCheckBox"
        Me.ManualAllocCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.ManualAllocCheckBox.TabIndex = 4
        Me.ManualAllocCheckBox.Text = "_"
        Me.ManualAllocCheckBox.Values.ExtraText = ""
        Me.ManualAllocCheckBox.Values.Image = Nothing
        Me.ManualAllocCheckBox.Values.Text = "_"
        '
        'lbLedgerInterface
        '
        Me.lbLedgerInterface.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.lbLedgerInterface.Location = New System.Drawing.Point(20, 210)
        Me.lbLedgerInterface.Name = "lbLedgerInterface"
        Me.lbLedgerInterface.Size = New System.Drawing.Size(182, 30)
        Me.lbLedgerInterface.TabIndex = 55
        Me.lbLedgerInterface.Text = "Ledger Interface"
        Me.lbLedgerInterface.Values.ExtraText = ""
        Me.lbLedgerInterface.Values.Image = Nothing
        Me.lbLedgerInterface.Values.Text = "Ledger Interface"
        '
        'KryptonBorderEdge5
        '
        Me.KryptonBorderEdge5.Location = New System.Drawing.Point(24, 238)
        Me.KryptonBorderEdge5.Name = "KryptonBorderEdge5"
        Me.KryptonBorderEdge5.Size = New System.Drawing.Size(397, 1)
        Me.KryptonBorderEdge5.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge5.StateCommon.ColorAngle = 50.0!
        Me.KryptonBorderEdge5.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge5.TabIndex = 56
        Me.KryptonBorderEdge5.Text = "KryptonBorderEdge1"
        '
        'GlInterfaceTextBox
        '
        Me.GlInterfaceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "GlInterface", True))
        Me.GlInterfaceTextBox.Location = New System.Drawing.Point(209, 254)
        Me.GlInterfaceTextBox.Name = "GlInterfaceTextBox"
        Me.GlInterfaceTextBox.Size = New System.Drawing.Size(100, 22)
        Me.GlInterfaceTextBox.TabIndex = 5
        '
        'GlInterfaceLabel
        '
        Me.GlInterfaceLabel.Location = New System.Drawing.Point(27, 255)
        Me.GlInterfaceLabel.Name = "GlInterfaceLabel"
        Me.GlInterfaceLabel.Size = New System.Drawing.Size(106, 20)
        Me.GlInterfaceLabel.TabIndex = 3
        Me.GlInterfaceLabel.Text = "Interface Code"
        Me.GlInterfaceLabel.Values.ExtraText = ""
        Me.GlInterfaceLabel.Values.Image = Nothing
        Me.GlInterfaceLabel.Values.Text = "Interface Code"
        '
        'QueryLink14
        '
        Me.QueryLink14.AutoSize = True
        Me.QueryLink14.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink14.DescriptionLabel = Nothing
        Me.QueryLink14.LinkLabel = Nothing
        Me.QueryLink14.LinkSourceCode = "LI"
        Me.QueryLink14.LinkTextBox = Me.GlInterfaceTextBox
        Me.QueryLink14.Location = New System.Drawing.Point(315, 256)
        Me.QueryLink14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink14.Name = "QueryLink14"
        Me.QueryLink14.Prompt = ""
        Me.QueryLink14.Size = New System.Drawing.Size(29, 20)
        Me.QueryLink14.TabIndex = 63
        Me.QueryLink14.TabStop = False
        '
        'RDQueryLink
        '
        Me.RDQueryLink.AutoSize = True
        Me.RDQueryLink.BackColor = System.Drawing.Color.Transparent
        Me.RDQueryLink.DescriptionLabel = Nothing
        Me.RDQueryLink.LinkLabel = Nothing
        Me.RDQueryLink.LinkSourceCode = "RD"
        Me.RDQueryLink.LinkTextBox = Me.ReportDefinitionTextBox
        Me.RDQueryLink.Location = New System.Drawing.Point(815, 196)
        Me.RDQueryLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RDQueryLink.Name = "RDQueryLink"
        Me.RDQueryLink.Prompt = "Select Report Code"
        Me.RDQueryLink.Size = New System.Drawing.Size(29, 20)
        Me.RDQueryLink.TabIndex = 3
        Me.RDQueryLink.TabStop = False
        '
        'SequenceCodeKryptonTextBox
        '
        Me.SequenceCodeKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MDBindingSource, "SequenceCode", True))
        Me.SequenceCodeKryptonTextBox.Location = New System.Drawing.Point(712, 361)
        Me.SequenceCodeKryptonTextBox.Name = "SequenceCodeKryptonTextBox"
        Me.SequenceCodeKryptonTextBox.Size = New System.Drawing.Size(78, 22)
        Me.SequenceCodeKryptonTextBox.TabIndex = 25
        '
        'QueryLink13
        '
        Me.QueryLink13.AutoSize = True
        Me.QueryLink13.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink13.DescriptionLabel = Nothing
        Me.QueryLink13.LinkLabel = Nothing
        Me.QueryLink13.LinkSourceCode = "SN"
        Me.QueryLink13.LinkTextBox = Me.SequenceCodeKryptonTextBox
        Me.QueryLink13.Location = New System.Drawing.Point(793, 363)
        Me.QueryLink13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink13.Name = "QueryLink13"
        Me.QueryLink13.Prompt = ""
        Me.QueryLink13.Size = New System.Drawing.Size(31, 20)
        Me.QueryLink13.TabIndex = 2
        Me.QueryLink13.TabStop = False
        '
        'TransMvmntKryptonCheckBox
        '
        Me.TransMvmntKryptonCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.MDBindingSource, "TransMvmnt", True))
        Me.TransMvmntKryptonCheckBox.Location = New System.Drawing.Point(712, 427)
        Me.TransMvmntKryptonCheckBox.Name = "TransMvmntKryptonCheckBox"
        Me.TransMvmntKryptonCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.TransMvmntKryptonCheckBox.TabIndex = 27
        Me.TransMvmntKryptonCheckBox.Text = "_"
        Me.TransMvmntKryptonCheckBox.Values.ExtraText = ""
        Me.TransMvmntKryptonCheckBox.Values.Image = Nothing
        Me.TransMvmntKryptonCheckBox.Values.Text = "_"
        '
        'PurchMvmntKryptonCheckBox
        '
        Me.PurchMvmntKryptonCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.MDBindingSource, "PurchMvmnt", True))
        Me.PurchMvmntKryptonCheckBox.Location = New System.Drawing.Point(712, 401)
        Me.PurchMvmntKryptonCheckBox.Name = "PurchMvmntKryptonCheckBox"
        Me.PurchMvmntKryptonCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.PurchMvmntKryptonCheckBox.TabIndex = 26
        Me.PurchMvmntKryptonCheckBox.Text = "_"
        Me.PurchMvmntKryptonCheckBox.Values.ExtraText = ""
        Me.PurchMvmntKryptonCheckBox.Values.Image = Nothing
        Me.PurchMvmntKryptonCheckBox.Values.Text = "_"
        '
        'SequenceCodeLabel
        '
        SequenceCodeLabel.Location = New System.Drawing.Point(446, 365)
        SequenceCodeLabel.Name = "SequenceCodeLabel"
        SequenceCodeLabel.Size = New System.Drawing.Size(118, 20)
        SequenceCodeLabel.TabIndex = 86
        SequenceCodeLabel.Text = "Sequence Code:"
        SequenceCodeLabel.Values.ExtraText = ""
        SequenceCodeLabel.Values.Image = Nothing
        SequenceCodeLabel.Values.Text = "Sequence Code:"
        '
        'TransMvmntLabel
        '
        TransMvmntLabel.Location = New System.Drawing.Point(446, 427)
        TransMvmntLabel.Name = "TransMvmntLabel"
        TransMvmntLabel.Size = New System.Drawing.Size(99, 20)
        TransMvmntLabel.TabIndex = 89
        TransMvmntLabel.Text = "Trans Mvmnt:"
        TransMvmntLabel.Values.ExtraText = ""
        TransMvmntLabel.Values.Image = Nothing
        TransMvmntLabel.Values.Text = "Trans Mvmnt:"
        '
        'PurchMvmntLabel
        '
        PurchMvmntLabel.Location = New System.Drawing.Point(446, 401)
        PurchMvmntLabel.Name = "PurchMvmntLabel"
        PurchMvmntLabel.Size = New System.Drawing.Size(100, 20)
        PurchMvmntLabel.TabIndex = 91
        PurchMvmntLabel.Text = "Purch Mvmnt:"
        PurchMvmntLabel.Values.ExtraText = ""
        PurchMvmntLabel.Values.Image = Nothing
        PurchMvmntLabel.Values.Text = "Purch Mvmnt:"
        '
        'MDUI
        '
        Me.Name = "MDUI"
        Me.Size = New System.Drawing.Size(889, 694)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.MDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MovementTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents MovementType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalM0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents RefDescTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents StockBalance As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents MoveAnal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost3CtrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Cost2CtrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Cost1CtrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Cost3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Cost2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Cost1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents MovBehaviors As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge4 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents MovValues As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents RIT As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ManualAlloc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PhBalance As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OrderBalance As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost3Ctrl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost2Ctrl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cost1Ctrl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents RefDesc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ReceiptRef As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PrintFormat As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PrintDoc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AssetCodePerLine As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntPerLine As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents QueryLink12 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink10 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink9 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink8 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink7 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink6 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink5 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink4 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink3 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink2 As CYTERIA.UI.QueryLink
    Friend WithEvents AuditDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents QueryLink11 As CYTERIA.UI.QueryLink
    Friend WithEvents ExplodeTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExplodeType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ExplodePostingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExplodePosting As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ReportDefinitionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccntPerLineCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents PrintDocCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents AssetCodePerLineCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents AuditDateCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ReceiptRefCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ManualAllocCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents PhBalanceCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents OrderBalanceCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonBorderEdge5 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents lbLedgerInterface As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GlInterfaceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink14 As CYTERIA.UI.QueryLink
    Friend WithEvents GlInterfaceLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents RDQueryLink As CYTERIA.UI.QueryLink
    Friend WithEvents SequenceCodeKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink13 As CYTERIA.UI.QueryLink
    Friend WithEvents PurchMvmntKryptonCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents TransMvmntKryptonCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
End Namespace
