Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CAUI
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CAUI))
        Me.key = New System.Windows.Forms.Panel
        Me.CALink = New CYTERIA.UI.QueryLink
        Me.AccntCodeTextBox = New System.Windows.Forms.TextBox
        Me.CABindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AccntNameTextBox = New System.Windows.Forms.TextBox
        Me.AccntTypeTextBox = New System.Windows.Forms.TextBox
        Me.BalnceOpnTextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.AnalA0TextBox = New System.Windows.Forms.TextBox
        Me.AnalA1TextBox = New System.Windows.Forms.TextBox
        Me.AnalA2TextBox = New System.Windows.Forms.TextBox
        Me.AnalA3TextBox = New System.Windows.Forms.TextBox
        Me.AnalA4TextBox = New System.Windows.Forms.TextBox
        Me.AnalA5TextBox = New System.Windows.Forms.TextBox
        Me.AnalA6TextBox = New System.Windows.Forms.TextBox
        Me.AnalA7TextBox = New System.Windows.Forms.TextBox
        Me.AnalA8TextBox = New System.Windows.Forms.TextBox
        Me.AnalA9TextBox = New System.Windows.Forms.TextBox
        Me.DataAccessGroupTextBox = New System.Windows.Forms.TextBox
        Me.EnterAnalTextBox = New System.Windows.Forms.TextBox
        Me.ConvCodeTextBox = New System.Windows.Forms.TextBox
        Me.LookupTextBox1 = New System.Windows.Forms.TextBox
        Me.CommentsTextBox = New System.Windows.Forms.TextBox
        Me.SuspendTextBox = New System.Windows.Forms.TextBox
        Me.AccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookUp = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.STATUS = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BalnceOpn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.COMMENTS = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ConvCntrl = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DAG = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ConvCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.EnterAnal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.A0Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AccntAnal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.A1Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A2Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A4Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A3Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A9Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A8Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A7Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A6Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.A5Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbLastTrans = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TransPres = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntOptions = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalOptions = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.A0LookUp = New CYTERIA.UI.QueryLink
        Me.A1LookUp = New CYTERIA.UI.QueryLink
        Me.A2LookUp = New CYTERIA.UI.QueryLink
        Me.A3LookUp = New CYTERIA.UI.QueryLink
        Me.A4LookUp = New CYTERIA.UI.QueryLink
        Me.A5LookUp = New CYTERIA.UI.QueryLink
        Me.A6LookUp = New CYTERIA.UI.QueryLink
        Me.A7LookUp = New CYTERIA.UI.QueryLink
        Me.A8LookUp = New CYTERIA.UI.QueryLink
        Me.A9LookUp = New CYTERIA.UI.QueryLink
        Me.ConvLookUp = New CYTERIA.UI.QueryLink
        Me.DALookUp = New CYTERIA.UI.QueryLink
        Me.txtADDCODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.AddCodeTextBox = New System.Windows.Forms.TextBox
        Me.PaymntTrmTextBox = New System.Windows.Forms.TextBox
        Me.PaymntDayTextBox = New System.Windows.Forms.TextBox
        Me.PaymntTrm = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PaymntDay = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.AddCode = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.AddressPanel = New System.Windows.Forms.Panel
        Me.chkConvCntrl = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        Me.key.SuspendLayout()
        CType(Me.CABindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AddressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.chkConvCntrl)
        Me.WP.Controls.Add(Me.A5LookUp)
        Me.WP.Controls.Add(Me.DALookUp)
        Me.WP.Controls.Add(Me.ConvLookUp)
        Me.WP.Controls.Add(Me.A9LookUp)
        Me.WP.Controls.Add(Me.A4LookUp)
        Me.WP.Controls.Add(Me.A8LookUp)
        Me.WP.Controls.Add(Me.A3LookUp)
        Me.WP.Controls.Add(Me.A7LookUp)
        Me.WP.Controls.Add(Me.A2LookUp)
        Me.WP.Controls.Add(Me.A6LookUp)
        Me.WP.Controls.Add(Me.A1LookUp)
        Me.WP.Controls.Add(Me.A0LookUp)
        Me.WP.Controls.Add(Me.TransPres)
        Me.WP.Controls.Add(Me.lbLastTrans)
        Me.WP.Controls.Add(Me.A9Link)
        Me.WP.Controls.Add(Me.A8Link)
        Me.WP.Controls.Add(Me.A7Link)
        Me.WP.Controls.Add(Me.A6Link)
        Me.WP.Controls.Add(Me.A5Link)
        Me.WP.Controls.Add(Me.A4Link)
        Me.WP.Controls.Add(Me.A3Link)
        Me.WP.Controls.Add(Me.A2Link)
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.EnterAnal)
        Me.WP.Controls.Add(Me.A1Link)
        Me.WP.Controls.Add(Me.AccntAnal)
        Me.WP.Controls.Add(Me.A0Link)
        Me.WP.Controls.Add(Me.KryptonBorderEdge3)
        Me.WP.Controls.Add(Me.COMMENTS)
        Me.WP.Controls.Add(Me.DAG)
        Me.WP.Controls.Add(Me.ConvCntrl)
        Me.WP.Controls.Add(Me.ConvCode)
        Me.WP.Controls.Add(Me.LookUp)
        Me.WP.Controls.Add(Me.AccntName)
        Me.WP.Controls.Add(Me.STATUS)
        Me.WP.Controls.Add(Me.BalnceOpn)
        Me.WP.Controls.Add(Me.AccntType)
        Me.WP.Controls.Add(Me.AccntCode)
        Me.WP.Controls.Add(Me.CommentsTextBox)
        Me.WP.Controls.Add(Me.LookupTextBox1)
        Me.WP.Controls.Add(Me.SuspendTextBox)
        Me.WP.Controls.Add(Me.AnalA0TextBox)
        Me.WP.Controls.Add(Me.EnterAnalTextBox)
        Me.WP.Controls.Add(Me.ConvCodeTextBox)
        Me.WP.Controls.Add(Me.DataAccessGroupTextBox)
        Me.WP.Controls.Add(Me.BalnceOpnTextBox)
        Me.WP.Controls.Add(Me.AnalA1TextBox)
        Me.WP.Controls.Add(Me.AnalA2TextBox)
        Me.WP.Controls.Add(Me.AnalA3TextBox)
        Me.WP.Controls.Add(Me.AccntNameTextBox)
        Me.WP.Controls.Add(Me.AccntTypeTextBox)
        Me.WP.Controls.Add(Me.AnalA9TextBox)
        Me.WP.Controls.Add(Me.AnalA4TextBox)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.AnalA5TextBox)
        Me.WP.Controls.Add(Me.AnalA7TextBox)
        Me.WP.Controls.Add(Me.AnalA6TextBox)
        Me.WP.Controls.Add(Me.AnalA8TextBox)
        Me.WP.Controls.Add(Me.AccntOptions)
        Me.WP.Controls.Add(Me.AnalOptions)
        Me.WP.Controls.Add(Me.AddressPanel)
        Me.WP.Size = New System.Drawing.Size(917, 571)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(919, 655)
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
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.CALink)
        Me.key.Controls.Add(Me.AccntCodeTextBox)
        Me.key.Location = New System.Drawing.Point(168, 19)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(365, 29)
        Me.key.TabIndex = 1
        '
        'CALink
        '
        Me.CALink.AutoSize = True
        Me.CALink.BackColor = System.Drawing.Color.Transparent
        Me.CALink.DescriptionLabel = Nothing
        Me.CALink.LinkLabel = Nothing
        Me.CALink.LinkSourceCode = "CA"
        Me.CALink.LinkTextBox = Me.AccntCodeTextBox
        Me.CALink.Location = New System.Drawing.Point(106, 2)
        Me.CALink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CALink.Name = "CALink"
        Me.CALink.Prompt = "Select Account Code"
        Me.CALink.Size = New System.Drawing.Size(29, 26)
        Me.CALink.TabIndex = 2
        Me.CALink.TabStop = False
        '
        'AccntCodeTextBox
        '
        Me.AccntCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AccntCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AccntCode", True))
        Me.AccntCodeTextBox.Location = New System.Drawing.Point(3, 3)
        Me.AccntCodeTextBox.MaxLength = 10
        Me.AccntCodeTextBox.Name = "AccntCodeTextBox"
        Me.AccntCodeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.AccntCodeTextBox.TabIndex = 1
        '
        'CABindingSource
        '
        Me.CABindingSource.AllowNew = True
        Me.CABindingSource.DataSource = GetType(CYTERIA.BO.LA.CA)
        '
        'AccntNameTextBox
        '
        Me.AccntNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AccntName", True))
        Me.AccntNameTextBox.Location = New System.Drawing.Point(171, 54)
        Me.AccntNameTextBox.MaxLength = 30
        Me.AccntNameTextBox.Name = "AccntNameTextBox"
        Me.AccntNameTextBox.Size = New System.Drawing.Size(282, 22)
        Me.AccntNameTextBox.TabIndex = 2
        '
        'AccntTypeTextBox
        '
        Me.AccntTypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AccntTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AccntType", True))
        Me.AccntTypeTextBox.Location = New System.Drawing.Point(246, 154)
        Me.AccntTypeTextBox.MaxLength = 1
        Me.AccntTypeTextBox.Name = "AccntTypeTextBox"
        Me.AccntTypeTextBox.Size = New System.Drawing.Size(25, 22)
        Me.AccntTypeTextBox.TabIndex = 5
        '
        'BalnceOpnTextBox
        '
        Me.BalnceOpnTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BalnceOpnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "BalnceOpn", True))
        Me.BalnceOpnTextBox.Location = New System.Drawing.Point(246, 180)
        Me.BalnceOpnTextBox.MaxLength = 1
        Me.BalnceOpnTextBox.Name = "BalnceOpnTextBox"
        Me.BalnceOpnTextBox.Size = New System.Drawing.Size(25, 22)
        Me.BalnceOpnTextBox.TabIndex = 6
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.CABindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'AnalA0TextBox
        '
        Me.AnalA0TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA0", True))
        Me.AnalA0TextBox.Location = New System.Drawing.Point(237, 324)
        Me.AnalA0TextBox.MaxLength = 15
        Me.AnalA0TextBox.Name = "AnalA0TextBox"
        Me.AnalA0TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA0TextBox.TabIndex = 12
        '
        'AnalA1TextBox
        '
        Me.AnalA1TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA1", True))
        Me.AnalA1TextBox.Location = New System.Drawing.Point(237, 344)
        Me.AnalA1TextBox.MaxLength = 15
        Me.AnalA1TextBox.Name = "AnalA1TextBox"
        Me.AnalA1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA1TextBox.TabIndex = 13
        '
        'AnalA2TextBox
        '
        Me.AnalA2TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA2", True))
        Me.AnalA2TextBox.Location = New System.Drawing.Point(237, 364)
        Me.AnalA2TextBox.MaxLength = 15
        Me.AnalA2TextBox.Name = "AnalA2TextBox"
        Me.AnalA2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA2TextBox.TabIndex = 14
        '
        'AnalA3TextBox
        '
        Me.AnalA3TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA3", True))
        Me.AnalA3TextBox.Location = New System.Drawing.Point(237, 384)
        Me.AnalA3TextBox.MaxLength = 15
        Me.AnalA3TextBox.Name = "AnalA3TextBox"
        Me.AnalA3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA3TextBox.TabIndex = 15
        '
        'AnalA4TextBox
        '
        Me.AnalA4TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA4", True))
        Me.AnalA4TextBox.Location = New System.Drawing.Point(237, 404)
        Me.AnalA4TextBox.MaxLength = 15
        Me.AnalA4TextBox.Name = "AnalA4TextBox"
        Me.AnalA4TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA4TextBox.TabIndex = 16
        '
        'AnalA5TextBox
        '
        Me.AnalA5TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA5", True))
        Me.AnalA5TextBox.Location = New System.Drawing.Point(237, 424)
        Me.AnalA5TextBox.MaxLength = 15
        Me.AnalA5TextBox.Name = "AnalA5TextBox"
        Me.AnalA5TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA5TextBox.TabIndex = 17
        '
        'AnalA6TextBox
        '
        Me.AnalA6TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA6", True))
        Me.AnalA6TextBox.Location = New System.Drawing.Point(237, 444)
        Me.AnalA6TextBox.MaxLength = 15
        Me.AnalA6TextBox.Name = "AnalA6TextBox"
        Me.AnalA6TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA6TextBox.TabIndex = 18
        '
        'AnalA7TextBox
        '
        Me.AnalA7TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA7", True))
        Me.AnalA7TextBox.Location = New System.Drawing.Point(237, 464)
        Me.AnalA7TextBox.MaxLength = 15
        Me.AnalA7TextBox.Name = "AnalA7TextBox"
        Me.AnalA7TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA7TextBox.TabIndex = 19
        '
        'AnalA8TextBox
        '
        Me.AnalA8TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA8", True))
        Me.AnalA8TextBox.Location = New System.Drawing.Point(237, 484)
        Me.AnalA8TextBox.MaxLength = 15
        Me.AnalA8TextBox.Name = "AnalA8TextBox"
        Me.AnalA8TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA8TextBox.TabIndex = 20
        '
        'AnalA9TextBox
        '
        Me.AnalA9TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AnalA9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AnalA9", True))
        Me.AnalA9TextBox.Location = New System.Drawing.Point(237, 504)
        Me.AnalA9TextBox.MaxLength = 15
        Me.AnalA9TextBox.Name = "AnalA9TextBox"
        Me.AnalA9TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalA9TextBox.TabIndex = 21
        '
        'DataAccessGroupTextBox
        '
        Me.DataAccessGroupTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DataAccessGroupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "DataAccessGroup", True))
        Me.DataAccessGroupTextBox.Location = New System.Drawing.Point(615, 203)
        Me.DataAccessGroupTextBox.MaxLength = 5
        Me.DataAccessGroupTextBox.Name = "DataAccessGroupTextBox"
        Me.DataAccessGroupTextBox.Size = New System.Drawing.Size(100, 22)
        Me.DataAccessGroupTextBox.TabIndex = 10
        '
        'EnterAnalTextBox
        '
        Me.EnterAnalTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EnterAnalTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "EnterAnal", True))
        Me.EnterAnalTextBox.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnterAnalTextBox.Location = New System.Drawing.Point(237, 270)
        Me.EnterAnalTextBox.MaxLength = 10
        Me.EnterAnalTextBox.Name = "EnterAnalTextBox"
        Me.EnterAnalTextBox.Size = New System.Drawing.Size(109, 30)
        Me.EnterAnalTextBox.TabIndex = 11
        '
        'ConvCodeTextBox
        '
        Me.ConvCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ConvCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "ConvCode", True))
        Me.ConvCodeTextBox.Location = New System.Drawing.Point(615, 177)
        Me.ConvCodeTextBox.MaxLength = 3
        Me.ConvCodeTextBox.Name = "ConvCodeTextBox"
        Me.ConvCodeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.ConvCodeTextBox.TabIndex = 9
        '
        'LookupTextBox1
        '
        Me.LookupTextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LookupTextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "Lookup", True))
        Me.LookupTextBox1.Location = New System.Drawing.Point(171, 81)
        Me.LookupTextBox1.MaxLength = 10
        Me.LookupTextBox1.Name = "LookupTextBox1"
        Me.LookupTextBox1.Size = New System.Drawing.Size(100, 22)
        Me.LookupTextBox1.TabIndex = 3
        '
        'CommentsTextBox
        '
        Me.CommentsTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "Comments", True))
        Me.CommentsTextBox.Location = New System.Drawing.Point(615, 81)
        Me.CommentsTextBox.MaxLength = 20
        Me.CommentsTextBox.Name = "CommentsTextBox"
        Me.CommentsTextBox.Size = New System.Drawing.Size(195, 22)
        Me.CommentsTextBox.TabIndex = 4
        '
        'SuspendTextBox
        '
        Me.SuspendTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SuspendTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "Suspend", True))
        Me.SuspendTextBox.Location = New System.Drawing.Point(246, 206)
        Me.SuspendTextBox.MaxLength = 1
        Me.SuspendTextBox.Name = "SuspendTextBox"
        Me.SuspendTextBox.Size = New System.Drawing.Size(25, 22)
        Me.SuspendTextBox.TabIndex = 7
        '
        'AccntCode
        '
        Me.AccntCode.Location = New System.Drawing.Point(12, 25)
        Me.AccntCode.Name = "AccntCode"
        Me.AccntCode.Size = New System.Drawing.Size(102, 20)
        Me.AccntCode.TabIndex = 45
        Me.AccntCode.TabStop = False
        Me.AccntCode.Text = "Account Code"
        Me.AccntCode.Values.ExtraText = ""
        Me.AccntCode.Values.Image = Nothing
        Me.AccntCode.Values.Text = "Account Code"
        '
        'AccntName
        '
        Me.AccntName.Location = New System.Drawing.Point(12, 57)
        Me.AccntName.Name = "AccntName"
        Me.AccntName.Size = New System.Drawing.Size(106, 20)
        Me.AccntName.TabIndex = 46
        Me.AccntName.TabStop = False
        Me.AccntName.Text = "Account Name"
        Me.AccntName.Values.ExtraText = ""
        Me.AccntName.Values.Image = Nothing
        Me.AccntName.Values.Text = "Account Name"
        '
        'LookUp
        '
        Me.LookUp.Location = New System.Drawing.Point(12, 81)
        Me.LookUp.Name = "LookUp"
        Me.LookUp.Size = New System.Drawing.Size(62, 20)
        Me.LookUp.TabIndex = 47
        Me.LookUp.TabStop = False
        Me.LookUp.Text = "Look up"
        Me.LookUp.Values.ExtraText = ""
        Me.LookUp.Values.Image = Nothing
        Me.LookUp.Values.Text = "Look up"
        '
        'STATUS
        '
        Me.STATUS.Location = New System.Drawing.Point(12, 206)
        Me.STATUS.Name = "STATUS"
        Me.STATUS.Size = New System.Drawing.Size(90, 20)
        Me.STATUS.TabIndex = 50
        Me.STATUS.TabStop = False
        Me.STATUS.Text = "Status"
        Me.STATUS.Values.ExtraText = " /S/C"
        Me.STATUS.Values.Image = Nothing
        Me.STATUS.Values.Text = "Status"
        '
        'BalnceOpn
        '
        Me.BalnceOpn.Location = New System.Drawing.Point(12, 180)
        Me.BalnceOpn.Name = "BalnceOpn"
        Me.BalnceOpn.Size = New System.Drawing.Size(141, 20)
        Me.BalnceOpn.TabIndex = 49
        Me.BalnceOpn.TabStop = False
        Me.BalnceOpn.Text = "Balance Option"
        Me.BalnceOpn.Values.ExtraText = "B/O"
        Me.BalnceOpn.Values.Image = Nothing
        Me.BalnceOpn.Values.Text = "Balance Option"
        '
        'AccntType
        '
        Me.AccntType.Location = New System.Drawing.Point(12, 154)
        Me.AccntType.Name = "AccntType"
        Me.AccntType.Size = New System.Drawing.Size(186, 20)
        Me.AccntType.TabIndex = 48
        Me.AccntType.TabStop = False
        Me.AccntType.Text = "Account Type"
        Me.AccntType.Values.ExtraText = "B/P/D/C/T/M"
        Me.AccntType.Values.Image = Nothing
        Me.AccntType.Values.Text = "Account Type"
        '
        'COMMENTS
        '
        Me.COMMENTS.Location = New System.Drawing.Point(466, 81)
        Me.COMMENTS.Name = "COMMENTS"
        Me.COMMENTS.Size = New System.Drawing.Size(81, 20)
        Me.COMMENTS.TabIndex = 51
        Me.COMMENTS.TabStop = False
        Me.COMMENTS.Text = "Comments"
        Me.COMMENTS.Values.ExtraText = ""
        Me.COMMENTS.Values.Image = Nothing
        Me.COMMENTS.Values.Text = "Comments"
        '
        'ConvCntrl
        '
        Me.ConvCntrl.Location = New System.Drawing.Point(466, 154)
        Me.ConvCntrl.Name = "ConvCntrl"
        Me.ConvCntrl.Size = New System.Drawing.Size(135, 20)
        Me.ConvCntrl.TabIndex = 52
        Me.ConvCntrl.TabStop = False
        Me.ConvCntrl.Text = "Conversion Control"
        Me.ConvCntrl.Values.ExtraText = ""
        Me.ConvCntrl.Values.Image = Nothing
        Me.ConvCntrl.Values.Text = "Conversion Control"
        '
        'DAG
        '
        Me.DAG.Location = New System.Drawing.Point(466, 206)
        Me.DAG.Name = "DAG"
        Me.DAG.Size = New System.Drawing.Size(136, 20)
        Me.DAG.TabIndex = 54
        Me.DAG.TabStop = False
        Me.DAG.Text = "Data Access Group"
        Me.DAG.Values.ExtraText = ""
        Me.DAG.Values.Image = Nothing
        Me.DAG.Values.Text = "Data Access Group"
        '
        'ConvCode
        '
        Me.ConvCode.Location = New System.Drawing.Point(466, 180)
        Me.ConvCode.Name = "ConvCode"
        Me.ConvCode.Size = New System.Drawing.Size(87, 20)
        Me.ConvCode.TabIndex = 53
        Me.ConvCode.TabStop = False
        Me.ConvCode.Text = "Conv. Code"
        Me.ConvCode.Values.ExtraText = ""
        Me.ConvCode.Values.Image = Nothing
        Me.ConvCode.Values.Text = "Conv. Code"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(18, 138)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(852, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 0.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge2.TabIndex = 0
        Me.KryptonBorderEdge2.TabStop = False
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(18, 257)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(400, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAlign = ComponentFactory.Krypton.Toolkit.PaletteRectangleAlign.Control
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 0.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge3.TabIndex = 0
        Me.KryptonBorderEdge3.TabStop = False
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge3"
        '
        'EnterAnal
        '
        Me.EnterAnal.Location = New System.Drawing.Point(12, 270)
        Me.EnterAnal.Name = "EnterAnal"
        Me.EnterAnal.Size = New System.Drawing.Size(201, 20)
        Me.EnterAnal.TabIndex = 57
        Me.EnterAnal.TabStop = False
        Me.EnterAnal.Text = "Transaction Analysis required"
        Me.EnterAnal.Values.ExtraText = ""
        Me.EnterAnal.Values.Image = Nothing
        Me.EnterAnal.Values.Text = "Transaction Analysis required"
        '
        'A0Link
        '
        Me.A0Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A0Link.Location = New System.Drawing.Point(39, 327)
        Me.A0Link.Name = "A0Link"
        Me.A0Link.Size = New System.Drawing.Size(29, 20)
        Me.A0Link.TabIndex = 0
        Me.A0Link.TabStop = False
        Me.A0Link.Text = "A0"
        Me.A0Link.UseMnemonic = False
        Me.A0Link.Values.ExtraText = ""
        Me.A0Link.Values.Image = Nothing
        Me.A0Link.Values.Text = "A0"
        '
        'AccntAnal
        '
        Me.AccntAnal.Location = New System.Drawing.Point(18, 304)
        Me.AccntAnal.Name = "AccntAnal"
        Me.AccntAnal.Size = New System.Drawing.Size(129, 20)
        Me.AccntAnal.TabIndex = 59
        Me.AccntAnal.TabStop = False
        Me.AccntAnal.Text = "Account Analysis :"
        Me.AccntAnal.Values.ExtraText = ""
        Me.AccntAnal.Values.Image = Nothing
        Me.AccntAnal.Values.Text = "Account Analysis :"
        '
        'A1Link
        '
        Me.A1Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A1Link.Location = New System.Drawing.Point(39, 346)
        Me.A1Link.Name = "A1Link"
        Me.A1Link.Size = New System.Drawing.Size(29, 20)
        Me.A1Link.TabIndex = 0
        Me.A1Link.TabStop = False
        Me.A1Link.Text = "A1"
        Me.A1Link.UseMnemonic = False
        Me.A1Link.Values.ExtraText = ""
        Me.A1Link.Values.Image = Nothing
        Me.A1Link.Values.Text = "A1"
        '
        'A2Link
        '
        Me.A2Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A2Link.Location = New System.Drawing.Point(39, 365)
        Me.A2Link.Name = "A2Link"
        Me.A2Link.Size = New System.Drawing.Size(29, 20)
        Me.A2Link.TabIndex = 0
        Me.A2Link.TabStop = False
        Me.A2Link.Text = "A2"
        Me.A2Link.UseMnemonic = False
        Me.A2Link.Values.ExtraText = ""
        Me.A2Link.Values.Image = Nothing
        Me.A2Link.Values.Text = "A2"
        '
        'A4Link
        '
        Me.A4Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A4Link.Location = New System.Drawing.Point(39, 403)
        Me.A4Link.Name = "A4Link"
        Me.A4Link.Size = New System.Drawing.Size(29, 20)
        Me.A4Link.TabIndex = 0
        Me.A4Link.TabStop = False
        Me.A4Link.Text = "A4"
        Me.A4Link.UseMnemonic = False
        Me.A4Link.Values.ExtraText = ""
        Me.A4Link.Values.Image = Nothing
        Me.A4Link.Values.Text = "A4"
        '
        'A3Link
        '
        Me.A3Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A3Link.Location = New System.Drawing.Point(39, 384)
        Me.A3Link.Name = "A3Link"
        Me.A3Link.Size = New System.Drawing.Size(29, 20)
        Me.A3Link.TabIndex = 0
        Me.A3Link.TabStop = False
        Me.A3Link.Text = "A3"
        Me.A3Link.UseMnemonic = False
        Me.A3Link.Values.ExtraText = ""
        Me.A3Link.Values.Image = Nothing
        Me.A3Link.Values.Text = "A3"
        '
        'A9Link
        '
        Me.A9Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A9Link.Location = New System.Drawing.Point(39, 503)
        Me.A9Link.Name = "A9Link"
        Me.A9Link.Size = New System.Drawing.Size(29, 20)
        Me.A9Link.TabIndex = 0
        Me.A9Link.TabStop = False
        Me.A9Link.Text = "A9"
        Me.A9Link.UseMnemonic = False
        Me.A9Link.Values.ExtraText = ""
        Me.A9Link.Values.Image = Nothing
        Me.A9Link.Values.Text = "A9"
        '
        'A8Link
        '
        Me.A8Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A8Link.Location = New System.Drawing.Point(39, 484)
        Me.A8Link.Name = "A8Link"
        Me.A8Link.Size = New System.Drawing.Size(29, 20)
        Me.A8Link.TabIndex = 0
        Me.A8Link.TabStop = False
        Me.A8Link.Text = "A8"
        Me.A8Link.UseMnemonic = False
        Me.A8Link.Values.ExtraText = ""
        Me.A8Link.Values.Image = Nothing
        Me.A8Link.Values.Text = "A8"
        '
        'A7Link
        '
        Me.A7Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A7Link.Location = New System.Drawing.Point(39, 465)
        Me.A7Link.Name = "A7Link"
        Me.A7Link.Size = New System.Drawing.Size(29, 20)
        Me.A7Link.TabIndex = 0
        Me.A7Link.TabStop = False
        Me.A7Link.Text = "A7"
        Me.A7Link.UseMnemonic = False
        Me.A7Link.Values.ExtraText = ""
        Me.A7Link.Values.Image = Nothing
        Me.A7Link.Values.Text = "A7"
        '
        'A6Link
        '
        Me.A6Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A6Link.Location = New System.Drawing.Point(39, 446)
        Me.A6Link.Name = "A6Link"
        Me.A6Link.Size = New System.Drawing.Size(29, 20)
        Me.A6Link.TabIndex = 0
        Me.A6Link.TabStop = False
        Me.A6Link.Text = "A6"
        Me.A6Link.UseMnemonic = False
        Me.A6Link.Values.ExtraText = ""
        Me.A6Link.Values.Image = Nothing
        Me.A6Link.Values.Text = "A6"
        '
        'A5Link
        '
        Me.A5Link.LinkBehavior = ComponentFactory.Krypton.Toolkit.KryptonLinkBehavior.HoverUnderline
        Me.A5Link.Location = New System.Drawing.Point(39, 427)
        Me.A5Link.Name = "A5Link"
        Me.A5Link.Size = New System.Drawing.Size(29, 20)
        Me.A5Link.TabIndex = 64
        Me.A5Link.TabStop = False
        Me.A5Link.Text = "A5"
        Me.A5Link.UseMnemonic = False
        Me.A5Link.Values.ExtraText = ""
        Me.A5Link.Values.Image = Nothing
        Me.A5Link.Values.Text = "A5"
        '
        'lbLastTrans
        '
        Me.lbLastTrans.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "LastTrans", True))
        Me.lbLastTrans.Location = New System.Drawing.Point(764, 25)
        Me.lbLastTrans.Name = "lbLastTrans"
        Me.lbLastTrans.Size = New System.Drawing.Size(152, 20)
        Me.lbLastTrans.TabIndex = 69
        Me.lbLastTrans.TabStop = False
        Me.lbLastTrans.Text = "Last Transaction Date"
        Me.lbLastTrans.Values.ExtraText = ""
        Me.lbLastTrans.Values.Image = Nothing
        Me.lbLastTrans.Values.Text = "Last Transaction Date"
        '
        'TransPres
        '
        Me.TransPres.Location = New System.Drawing.Point(651, 25)
        Me.TransPres.Name = "TransPres"
        Me.TransPres.Size = New System.Drawing.Size(140, 20)
        Me.TransPres.TabIndex = 70
        Me.TransPres.TabStop = False
        Me.TransPres.Text = "Transaction Present"
        Me.TransPres.Values.ExtraText = ""
        Me.TransPres.Values.Image = Nothing
        Me.TransPres.Values.Text = "Transaction Present"
        '
        'AccntOptions
        '
        Me.AccntOptions.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.AccntOptions.Location = New System.Drawing.Point(12, 111)
        Me.AccntOptions.Name = "AccntOptions"
        Me.AccntOptions.Size = New System.Drawing.Size(182, 30)
        Me.AccntOptions.TabIndex = 0
        Me.AccntOptions.TabStop = False
        Me.AccntOptions.Text = "Account Options"
        Me.AccntOptions.Values.ExtraText = ""
        Me.AccntOptions.Values.Image = Nothing
        Me.AccntOptions.Values.Text = "Account Options"
        '
        'AnalOptions
        '
        Me.AnalOptions.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.AnalOptions.Location = New System.Drawing.Point(12, 229)
        Me.AnalOptions.Name = "AnalOptions"
        Me.AnalOptions.Size = New System.Drawing.Size(186, 30)
        Me.AnalOptions.TabIndex = 71
        Me.AnalOptions.TabStop = False
        Me.AnalOptions.Text = "Analysis Options"
        Me.AnalOptions.Values.ExtraText = ""
        Me.AnalOptions.Values.Image = Nothing
        Me.AnalOptions.Values.Text = "Analysis Options"
        '
        'A0LookUp
        '
        Me.A0LookUp.AutoSize = True
        Me.A0LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A0LookUp.DescriptionLabel = Nothing
        Me.A0LookUp.LinkLabel = Me.A0Link
        Me.A0LookUp.LinkSourceCode = "A0"
        Me.A0LookUp.LinkTextBox = Me.AnalA0TextBox
        Me.A0LookUp.Location = New System.Drawing.Point(338, 320)
        Me.A0LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A0LookUp.Name = "A0LookUp"
        Me.A0LookUp.Prompt = "Select A- Analysis Code"
        Me.A0LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A0LookUp.TabIndex = 72
        Me.A0LookUp.TabStop = False
        '
        'A1LookUp
        '
        Me.A1LookUp.AutoSize = True
        Me.A1LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A1LookUp.DescriptionLabel = Nothing
        Me.A1LookUp.LinkLabel = Me.A1Link
        Me.A1LookUp.LinkSourceCode = "A1"
        Me.A1LookUp.LinkTextBox = Me.AnalA1TextBox
        Me.A1LookUp.Location = New System.Drawing.Point(338, 339)
        Me.A1LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A1LookUp.Name = "A1LookUp"
        Me.A1LookUp.Prompt = "Select A- Analysis Code"
        Me.A1LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A1LookUp.TabIndex = 72
        Me.A1LookUp.TabStop = False
        '
        'A2LookUp
        '
        Me.A2LookUp.AutoSize = True
        Me.A2LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A2LookUp.DescriptionLabel = Nothing
        Me.A2LookUp.LinkLabel = Me.A2Link
        Me.A2LookUp.LinkSourceCode = "A2"
        Me.A2LookUp.LinkTextBox = Me.AnalA2TextBox
        Me.A2LookUp.Location = New System.Drawing.Point(338, 359)
        Me.A2LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A2LookUp.Name = "A2LookUp"
        Me.A2LookUp.Prompt = "Select A- Analysis Code"
        Me.A2LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A2LookUp.TabIndex = 72
        Me.A2LookUp.TabStop = False
        '
        'A3LookUp
        '
        Me.A3LookUp.AutoSize = True
        Me.A3LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A3LookUp.DescriptionLabel = Nothing
        Me.A3LookUp.LinkLabel = Me.A3Link
        Me.A3LookUp.LinkSourceCode = "A3"
        Me.A3LookUp.LinkTextBox = Me.AnalA3TextBox
        Me.A3LookUp.Location = New System.Drawing.Point(338, 379)
        Me.A3LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A3LookUp.Name = "A3LookUp"
        Me.A3LookUp.Prompt = "Select A- Analysis Code"
        Me.A3LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A3LookUp.TabIndex = 72
        Me.A3LookUp.TabStop = False
        '
        'A4LookUp
        '
        Me.A4LookUp.AutoSize = True
        Me.A4LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A4LookUp.DescriptionLabel = Nothing
        Me.A4LookUp.LinkLabel = Me.A4Link
        Me.A4LookUp.LinkSourceCode = "A4"
        Me.A4LookUp.LinkTextBox = Me.AnalA4TextBox
        Me.A4LookUp.Location = New System.Drawing.Point(338, 399)
        Me.A4LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A4LookUp.Name = "A4LookUp"
        Me.A4LookUp.Prompt = "Select A- Analysis Code"
        Me.A4LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A4LookUp.TabIndex = 72
        Me.A4LookUp.TabStop = False
        '
        'A5LookUp
        '
        Me.A5LookUp.AutoSize = True
        Me.A5LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A5LookUp.DescriptionLabel = Nothing
        Me.A5LookUp.LinkLabel = Me.A5Link
        Me.A5LookUp.LinkSourceCode = "A5"
        Me.A5LookUp.LinkTextBox = Me.AnalA5TextBox
        Me.A5LookUp.Location = New System.Drawing.Point(338, 419)
        Me.A5LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A5LookUp.Name = "A5LookUp"
        Me.A5LookUp.Prompt = "Select A- Analysis Code"
        Me.A5LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A5LookUp.TabIndex = 72
        Me.A5LookUp.TabStop = False
        '
        'A6LookUp
        '
        Me.A6LookUp.AutoSize = True
        Me.A6LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A6LookUp.DescriptionLabel = Nothing
        Me.A6LookUp.LinkLabel = Me.A6Link
        Me.A6LookUp.LinkSourceCode = "A6"
        Me.A6LookUp.LinkTextBox = Me.AnalA6TextBox
        Me.A6LookUp.Location = New System.Drawing.Point(338, 440)
        Me.A6LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A6LookUp.Name = "A6LookUp"
        Me.A6LookUp.Prompt = "Select A- Analysis Code"
        Me.A6LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A6LookUp.TabIndex = 72
        Me.A6LookUp.TabStop = False
        '
        'A7LookUp
        '
        Me.A7LookUp.AutoSize = True
        Me.A7LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A7LookUp.DescriptionLabel = Nothing
        Me.A7LookUp.LinkLabel = Me.A7Link
        Me.A7LookUp.LinkSourceCode = "A7"
        Me.A7LookUp.LinkTextBox = Me.AnalA7TextBox
        Me.A7LookUp.Location = New System.Drawing.Point(338, 460)
        Me.A7LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A7LookUp.Name = "A7LookUp"
        Me.A7LookUp.Prompt = "Select A- Analysis Code"
        Me.A7LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A7LookUp.TabIndex = 72
        Me.A7LookUp.TabStop = False
        '
        'A8LookUp
        '
        Me.A8LookUp.AutoSize = True
        Me.A8LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A8LookUp.DescriptionLabel = Nothing
        Me.A8LookUp.LinkLabel = Me.A8Link
        Me.A8LookUp.LinkSourceCode = "A8"
        Me.A8LookUp.LinkTextBox = Me.AnalA8TextBox
        Me.A8LookUp.Location = New System.Drawing.Point(338, 479)
        Me.A8LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A8LookUp.Name = "A8LookUp"
        Me.A8LookUp.Prompt = "Select A- Analysis Code"
        Me.A8LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A8LookUp.TabIndex = 72
        Me.A8LookUp.TabStop = False
        '
        'A9LookUp
        '
        Me.A9LookUp.AutoSize = True
        Me.A9LookUp.BackColor = System.Drawing.Color.Transparent
        Me.A9LookUp.DescriptionLabel = Nothing
        Me.A9LookUp.LinkLabel = Me.A9Link
        Me.A9LookUp.LinkSourceCode = "A9"
        Me.A9LookUp.LinkTextBox = Me.AnalA9TextBox
        Me.A9LookUp.Location = New System.Drawing.Point(338, 500)
        Me.A9LookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.A9LookUp.Name = "A9LookUp"
        Me.A9LookUp.Prompt = "Select A- Analysis Code"
        Me.A9LookUp.Size = New System.Drawing.Size(29, 26)
        Me.A9LookUp.TabIndex = 72
        Me.A9LookUp.TabStop = False
        '
        'ConvLookUp
        '
        Me.ConvLookUp.AutoSize = True
        Me.ConvLookUp.BackColor = System.Drawing.Color.Transparent
        Me.ConvLookUp.DescriptionLabel = Nothing
        Me.ConvLookUp.LinkLabel = Nothing
        Me.ConvLookUp.LinkSourceCode = "CN"
        Me.ConvLookUp.LinkTextBox = Me.ConvCodeTextBox
        Me.ConvLookUp.Location = New System.Drawing.Point(715, 177)
        Me.ConvLookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ConvLookUp.Name = "ConvLookUp"
        Me.ConvLookUp.Prompt = "Select Conversion Code"
        Me.ConvLookUp.Size = New System.Drawing.Size(29, 26)
        Me.ConvLookUp.TabIndex = 73
        Me.ConvLookUp.TabStop = False
        '
        'DALookUp
        '
        Me.DALookUp.AutoSize = True
        Me.DALookUp.BackColor = System.Drawing.Color.Transparent
        Me.DALookUp.DescriptionLabel = Nothing
        Me.DALookUp.LinkLabel = Nothing
        Me.DALookUp.LinkSourceCode = "DA"
        Me.DALookUp.LinkTextBox = Me.DataAccessGroupTextBox
        Me.DALookUp.Location = New System.Drawing.Point(716, 204)
        Me.DALookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DALookUp.Name = "DALookUp"
        Me.DALookUp.Prompt = "Select Data Access Group"
        Me.DALookUp.Size = New System.Drawing.Size(29, 26)
        Me.DALookUp.TabIndex = 73
        Me.DALookUp.TabStop = False
        '
        'txtADDCODE
        '
        Me.txtADDCODE.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.txtADDCODE.Location = New System.Drawing.Point(12, 3)
        Me.txtADDCODE.Name = "txtADDCODE"
        Me.txtADDCODE.Size = New System.Drawing.Size(98, 30)
        Me.txtADDCODE.TabIndex = 71
        Me.txtADDCODE.TabStop = False
        Me.txtADDCODE.Text = "Address"
        Me.txtADDCODE.Values.ExtraText = ""
        Me.txtADDCODE.Values.Image = Nothing
        Me.txtADDCODE.Values.Text = "Address"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(12, 26)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(400, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAlign = ComponentFactory.Krypton.Toolkit.PaletteRectangleAlign.Control
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 0.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge1.TabIndex = 0
        Me.KryptonBorderEdge1.TabStop = False
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge3"
        '
        'AddCodeTextBox
        '
        Me.AddCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "AddCode", True))
        Me.AddCodeTextBox.Location = New System.Drawing.Point(161, 45)
        Me.AddCodeTextBox.Name = "AddCodeTextBox"
        Me.AddCodeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.AddCodeTextBox.TabIndex = 74
        '
        'PaymntTrmTextBox
        '
        Me.PaymntTrmTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "PaymntTrm", True))
        Me.PaymntTrmTextBox.Location = New System.Drawing.Point(161, 71)
        Me.PaymntTrmTextBox.Name = "PaymntTrmTextBox"
        Me.PaymntTrmTextBox.Size = New System.Drawing.Size(100, 22)
        Me.PaymntTrmTextBox.TabIndex = 75
        '
        'PaymntDayTextBox
        '
        Me.PaymntDayTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CABindingSource, "PaymntDay", True))
        Me.PaymntDayTextBox.Location = New System.Drawing.Point(161, 97)
        Me.PaymntDayTextBox.Name = "PaymntDayTextBox"
        Me.PaymntDayTextBox.Size = New System.Drawing.Size(100, 22)
        Me.PaymntDayTextBox.TabIndex = 76
        '
        'PaymntTrm
        '
        Me.PaymntTrm.Location = New System.Drawing.Point(18, 72)
        Me.PaymntTrm.Name = "PaymntTrm"
        Me.PaymntTrm.Size = New System.Drawing.Size(113, 20)
        Me.PaymntTrm.TabIndex = 53
        Me.PaymntTrm.TabStop = False
        Me.PaymntTrm.Text = "Payment Terms"
        Me.PaymntTrm.Values.ExtraText = ""
        Me.PaymntTrm.Values.Image = Nothing
        Me.PaymntTrm.Values.Text = "Payment Terms"
        '
        'PaymntDay
        '
        Me.PaymntDay.Location = New System.Drawing.Point(18, 98)
        Me.PaymntDay.Name = "PaymntDay"
        Me.PaymntDay.Size = New System.Drawing.Size(98, 20)
        Me.PaymntDay.TabIndex = 54
        Me.PaymntDay.TabStop = False
        Me.PaymntDay.Text = "Payment Day"
        Me.PaymntDay.Values.ExtraText = ""
        Me.PaymntDay.Values.Image = Nothing
        Me.PaymntDay.Values.Text = "Payment Day"
        '
        'QueryLink1
        '
        Me.QueryLink1.AutoSize = True
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Me.AddCode
        Me.QueryLink1.LinkSourceCode = "NA"
        Me.QueryLink1.LinkTextBox = Me.AddCodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(262, 41)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = "Select Address Code"
        Me.QueryLink1.Size = New System.Drawing.Size(29, 26)
        Me.QueryLink1.TabIndex = 73
        Me.QueryLink1.TabStop = False
        '
        'AddCode
        '
        Me.AddCode.Location = New System.Drawing.Point(18, 46)
        Me.AddCode.Name = "AddCode"
        Me.AddCode.Size = New System.Drawing.Size(102, 20)
        Me.AddCode.TabIndex = 77
        Me.AddCode.Text = "Address Code"
        Me.AddCode.Values.ExtraText = ""
        Me.AddCode.Values.Image = Nothing
        Me.AddCode.Values.Text = "Address Code"
        '
        'AddressPanel
        '
        Me.AddressPanel.BackColor = System.Drawing.Color.Transparent
        Me.AddressPanel.Controls.Add(Me.KryptonBorderEdge1)
        Me.AddressPanel.Controls.Add(Me.AddCode)
        Me.AddressPanel.Controls.Add(Me.PaymntDayTextBox)
        Me.AddressPanel.Controls.Add(Me.PaymntTrmTextBox)
        Me.AddressPanel.Controls.Add(Me.AddCodeTextBox)
        Me.AddressPanel.Controls.Add(Me.QueryLink1)
        Me.AddressPanel.Controls.Add(Me.PaymntDay)
        Me.AddressPanel.Controls.Add(Me.PaymntTrm)
        Me.AddressPanel.Controls.Add(Me.txtADDCODE)
        Me.AddressPanel.Location = New System.Drawing.Point(454, 231)
        Me.AddressPanel.Name = "AddressPanel"
        Me.AddressPanel.Size = New System.Drawing.Size(417, 196)
        Me.AddressPanel.TabIndex = 78
        '
        'chkConvCntrl
        '
        Me.chkConvCntrl.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CABindingSource, "ConvCntrl", True))
        Me.chkConvCntrl.Location = New System.Drawing.Point(615, 154)
        Me.chkConvCntrl.Name = "chkConvCntrl"
        Me.chkConvCntrl.Size = New System.Drawing.Size(32, 20)
        Me.chkConvCntrl.TabIndex = 8
        Me.chkConvCntrl.Text = "_"
        Me.chkConvCntrl.Values.ExtraText = ""
        Me.chkConvCntrl.Values.Image = Nothing
        Me.chkConvCntrl.Values.Text = "_"
        '
        'CAUI
        '
        Me.Name = "CAUI"
        Me.Size = New System.Drawing.Size(919, 655)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.CABindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AddressPanel.ResumeLayout(False)
        Me.AddressPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AccntCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CABindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents BalnceOpnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccntTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccntNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents AnalA9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalA0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataAccessGroupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EnterAnalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookupTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ConvCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SuspendTextBox As System.Windows.Forms.TextBox
    Friend WithEvents STATUS As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BalnceOpn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookUp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DAG As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ConvCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ConvCntrl As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents COMMENTS As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents EnterAnal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents A0Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A9Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A8Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A7Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A6Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A5Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A4Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A3Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A2Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents A1Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents AccntAnal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbLastTrans As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TransPres As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntOptions As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalOptions As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CALink As CYTERIA.UI.QueryLink
    Friend WithEvents A0LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A4LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A3LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A2LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A1LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A9LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A8LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A7LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A6LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents A5LookUp As CYTERIA.UI.QueryLink
    Friend WithEvents ConvLookUp As CYTERIA.UI.QueryLink
    Friend WithEvents DALookUp As CYTERIA.UI.QueryLink
    Friend WithEvents AddCode As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents PaymntDayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PaymntTrmTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents PaymntDay As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PaymntTrm As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtADDCODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AddressPanel As System.Windows.Forms.Panel
    Friend WithEvents chkConvCntrl As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
End Namespace
