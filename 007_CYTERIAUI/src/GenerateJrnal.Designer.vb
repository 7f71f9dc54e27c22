<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenerateJrnal
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Dim JrnalType As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AnalT9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Period As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim TransDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Treference As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AccntCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Descriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Amount As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim D_C As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnReturnToAllocation = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KQueryLink12 = New CYTERIA.UI.QueryLink
        Me.JrnalTypeKryptonTextBox = New System.Windows.Forms.TextBox
        Me.SimpleLedgerTransBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.KQueryLink11 = New CYTERIA.UI.QueryLink
        Me.AccntCodeKryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink10 = New CYTERIA.UI.QueryLink
        Me.AnalT9KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink9 = New CYTERIA.UI.QueryLink
        Me.AnalT8KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink8 = New CYTERIA.UI.QueryLink
        Me.AnalT7KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink7 = New CYTERIA.UI.QueryLink
        Me.AnalT6KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink6 = New CYTERIA.UI.QueryLink
        Me.AnalT5KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink5 = New CYTERIA.UI.QueryLink
        Me.AnalT4KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink4 = New CYTERIA.UI.QueryLink
        Me.AnalT3KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink3 = New CYTERIA.UI.QueryLink
        Me.AnalT2KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink2 = New CYTERIA.UI.QueryLink
        Me.AnalT1KryptonTextBox = New System.Windows.Forms.TextBox
        Me.KQueryLink1 = New CYTERIA.UI.QueryLink
        Me.AnalT0KryptonTextBox = New System.Windows.Forms.TextBox
        Me.DCKryptonTextBox = New System.Windows.Forms.TextBox
        Me.AmountKryptonTextBox = New System.Windows.Forms.TextBox
        Me.DescriptnKryptonTextBox = New System.Windows.Forms.TextBox
        Me.TreferenceKryptonTextBox = New System.Windows.Forms.TextBox
        Me.TransDateKryptonTextBox = New System.Windows.Forms.TextBox
        Me.PeriodKryptonTextBox = New System.Windows.Forms.TextBox
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        JrnalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Period = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        TransDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Treference = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Descriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Amount = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        D_C = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        AnalT9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SimpleLedgerTransBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'JrnalType
        '
        JrnalType.Location = New System.Drawing.Point(14, 29)
        JrnalType.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        JrnalType.Name = "JrnalType"
        JrnalType.Size = New System.Drawing.Size(82, 20)
        JrnalType.TabIndex = 0
        JrnalType.TabStop = False
        JrnalType.Text = "Jrnal Type:"
        JrnalType.Values.ExtraText = ""
        JrnalType.Values.Image = Nothing
        JrnalType.Values.Text = "Jrnal Type:"
        '
        'Period
        '
        Period.Location = New System.Drawing.Point(14, 141)
        Period.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Period.Name = "Period"
        Period.Size = New System.Drawing.Size(57, 20)
        Period.TabIndex = 2
        Period.TabStop = False
        Period.Text = "Period:"
        Period.Values.ExtraText = ""
        Period.Values.Image = Nothing
        Period.Values.Text = "Period:"
        '
        'TransDate
        '
        TransDate.Location = New System.Drawing.Point(14, 174)
        TransDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        TransDate.Name = "TransDate"
        TransDate.Size = New System.Drawing.Size(86, 20)
        TransDate.TabIndex = 4
        TransDate.TabStop = False
        TransDate.Text = "Trans Date:"
        TransDate.Values.ExtraText = ""
        TransDate.Values.Image = Nothing
        TransDate.Values.Text = "Trans Date:"
        '
        'Treference
        '
        Treference.Location = New System.Drawing.Point(14, 84)
        Treference.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Treference.Name = "Treference"
        Treference.Size = New System.Drawing.Size(85, 20)
        Treference.TabIndex = 6
        Treference.TabStop = False
        Treference.Text = "Treference:"
        Treference.Values.ExtraText = ""
        Treference.Values.Image = Nothing
        Treference.Values.Text = "Treference:"
        '
        'AccntCode
        '
        AccntCode.Location = New System.Drawing.Point(14, 260)
        AccntCode.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AccntCode.Name = "AccntCode"
        AccntCode.Size = New System.Drawing.Size(90, 20)
        AccntCode.TabIndex = 8
        AccntCode.TabStop = False
        AccntCode.Text = "Accnt Code:"
        AccntCode.Values.ExtraText = ""
        AccntCode.Values.Image = Nothing
        AccntCode.Values.Text = "Accnt Code:"
        '
        'Descriptn
        '
        Descriptn.Location = New System.Drawing.Point(14, 227)
        Descriptn.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Descriptn.Name = "Descriptn"
        Descriptn.Size = New System.Drawing.Size(76, 20)
        Descriptn.TabIndex = 10
        Descriptn.TabStop = False
        Descriptn.Text = "Descriptn:"
        Descriptn.Values.ExtraText = ""
        Descriptn.Values.Image = Nothing
        Descriptn.Values.Text = "Descriptn:"
        '
        'Amount
        '
        Amount.Location = New System.Drawing.Point(14, 318)
        Amount.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Amount.Name = "Amount"
        Amount.Size = New System.Drawing.Size(65, 20)
        Amount.TabIndex = 12
        Amount.TabStop = False
        Amount.Text = "Amount:"
        Amount.Values.ExtraText = ""
        Amount.Values.Image = Nothing
        Amount.Values.Text = "Amount:"
        '
        'D_C
        '
        D_C.Location = New System.Drawing.Point(359, 318)
        D_C.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        D_C.Name = "D_C"
        D_C.Size = New System.Drawing.Size(36, 20)
        D_C.TabIndex = 14
        D_C.TabStop = False
        D_C.Text = "DC:"
        D_C.Values.ExtraText = ""
        D_C.Values.Image = Nothing
        D_C.Values.Text = "DC:"
        '
        'AnalT0
        '
        AnalT0.Location = New System.Drawing.Point(633, 29)
        AnalT0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT0.Name = "AnalT0"
        AnalT0.Size = New System.Drawing.Size(65, 20)
        AnalT0.TabIndex = 16
        AnalT0.TabStop = False
        AnalT0.Text = "Anal T0:"
        AnalT0.UseMnemonic = False
        AnalT0.Values.ExtraText = ""
        AnalT0.Values.Image = Nothing
        AnalT0.Values.Text = "Anal T0:"
        '
        'AnalT1
        '
        AnalT1.Location = New System.Drawing.Point(633, 62)
        AnalT1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT1.Name = "AnalT1"
        AnalT1.Size = New System.Drawing.Size(65, 20)
        AnalT1.TabIndex = 18
        AnalT1.TabStop = False
        AnalT1.Text = "Anal T1:"
        AnalT1.UseMnemonic = False
        AnalT1.Values.ExtraText = ""
        AnalT1.Values.Image = Nothing
        AnalT1.Values.Text = "Anal T1:"
        '
        'AnalT3
        '
        AnalT3.Location = New System.Drawing.Point(633, 129)
        AnalT3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT3.Name = "AnalT3"
        AnalT3.Size = New System.Drawing.Size(65, 20)
        AnalT3.TabIndex = 20
        AnalT3.TabStop = False
        AnalT3.Text = "Anal T3:"
        AnalT3.UseMnemonic = False
        AnalT3.Values.ExtraText = ""
        AnalT3.Values.Image = Nothing
        AnalT3.Values.Text = "Anal T3:"
        '
        'AnalT2
        '
        AnalT2.Location = New System.Drawing.Point(633, 96)
        AnalT2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT2.Name = "AnalT2"
        AnalT2.Size = New System.Drawing.Size(65, 20)
        AnalT2.TabIndex = 22
        AnalT2.TabStop = False
        AnalT2.Text = "Anal T2:"
        AnalT2.UseMnemonic = False
        AnalT2.Values.ExtraText = ""
        AnalT2.Values.Image = Nothing
        AnalT2.Values.Text = "Anal T2:"
        '
        'AnalT4
        '
        AnalT4.Location = New System.Drawing.Point(633, 162)
        AnalT4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT4.Name = "AnalT4"
        AnalT4.Size = New System.Drawing.Size(65, 20)
        AnalT4.TabIndex = 24
        AnalT4.TabStop = False
        AnalT4.Text = "Anal T4:"
        AnalT4.UseMnemonic = False
        AnalT4.Values.ExtraText = ""
        AnalT4.Values.Image = Nothing
        AnalT4.Values.Text = "Anal T4:"
        '
        'AnalT5
        '
        AnalT5.Location = New System.Drawing.Point(633, 195)
        AnalT5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT5.Name = "AnalT5"
        AnalT5.Size = New System.Drawing.Size(65, 20)
        AnalT5.TabIndex = 26
        AnalT5.TabStop = False
        AnalT5.Text = "Anal T5:"
        AnalT5.UseMnemonic = False
        AnalT5.Values.ExtraText = ""
        AnalT5.Values.Image = Nothing
        AnalT5.Values.Text = "Anal T5:"
        '
        'AnalT6
        '
        AnalT6.Location = New System.Drawing.Point(633, 228)
        AnalT6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT6.Name = "AnalT6"
        AnalT6.Size = New System.Drawing.Size(65, 20)
        AnalT6.TabIndex = 28
        AnalT6.TabStop = False
        AnalT6.Text = "Anal T6:"
        AnalT6.UseMnemonic = False
        AnalT6.Values.ExtraText = ""
        AnalT6.Values.Image = Nothing
        AnalT6.Values.Text = "Anal T6:"
        '
        'AnalT7
        '
        AnalT7.Location = New System.Drawing.Point(633, 262)
        AnalT7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT7.Name = "AnalT7"
        AnalT7.Size = New System.Drawing.Size(65, 20)
        AnalT7.TabIndex = 30
        AnalT7.TabStop = False
        AnalT7.Text = "Anal T7:"
        AnalT7.UseMnemonic = False
        AnalT7.Values.ExtraText = ""
        AnalT7.Values.Image = Nothing
        AnalT7.Values.Text = "Anal T7:"
        '
        'AnalT8
        '
        AnalT8.Location = New System.Drawing.Point(633, 295)
        AnalT8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT8.Name = "AnalT8"
        AnalT8.Size = New System.Drawing.Size(65, 20)
        AnalT8.TabIndex = 32
        AnalT8.TabStop = False
        AnalT8.Text = "Anal T8:"
        AnalT8.UseMnemonic = False
        AnalT8.Values.ExtraText = ""
        AnalT8.Values.Image = Nothing
        AnalT8.Values.Text = "Anal T8:"
        '
        'AnalT9
        '
        AnalT9.Location = New System.Drawing.Point(633, 328)
        AnalT9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        AnalT9.Name = "AnalT9"
        AnalT9.Size = New System.Drawing.Size(65, 20)
        AnalT9.TabIndex = 34
        AnalT9.TabStop = False
        AnalT9.Text = "Anal T9:"
        AnalT9.UseMnemonic = False
        AnalT9.Values.ExtraText = ""
        AnalT9.Values.Image = Nothing
        AnalT9.Values.Text = "Anal T9:"
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.StatusStrip1)
        Me.KryptonPanel.Controls.Add(Me.btnReturnToAllocation)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink12)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink11)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink10)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink9)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink8)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink7)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink6)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink5)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink4)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink3)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink2)
        Me.KryptonPanel.Controls.Add(Me.KQueryLink1)
        Me.KryptonPanel.Controls.Add(AnalT9)
        Me.KryptonPanel.Controls.Add(Me.AnalT9KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT8)
        Me.KryptonPanel.Controls.Add(Me.AnalT8KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT7)
        Me.KryptonPanel.Controls.Add(Me.AnalT7KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT6)
        Me.KryptonPanel.Controls.Add(Me.AnalT6KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT5)
        Me.KryptonPanel.Controls.Add(Me.AnalT5KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT4)
        Me.KryptonPanel.Controls.Add(Me.AnalT4KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT2)
        Me.KryptonPanel.Controls.Add(Me.AnalT2KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT3)
        Me.KryptonPanel.Controls.Add(Me.AnalT3KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT1)
        Me.KryptonPanel.Controls.Add(Me.AnalT1KryptonTextBox)
        Me.KryptonPanel.Controls.Add(AnalT0)
        Me.KryptonPanel.Controls.Add(Me.AnalT0KryptonTextBox)
        Me.KryptonPanel.Controls.Add(D_C)
        Me.KryptonPanel.Controls.Add(Me.DCKryptonTextBox)
        Me.KryptonPanel.Controls.Add(Amount)
        Me.KryptonPanel.Controls.Add(Me.AmountKryptonTextBox)
        Me.KryptonPanel.Controls.Add(Descriptn)
        Me.KryptonPanel.Controls.Add(Me.DescriptnKryptonTextBox)
        Me.KryptonPanel.Controls.Add(AccntCode)
        Me.KryptonPanel.Controls.Add(Me.AccntCodeKryptonTextBox)
        Me.KryptonPanel.Controls.Add(Treference)
        Me.KryptonPanel.Controls.Add(Me.TreferenceKryptonTextBox)
        Me.KryptonPanel.Controls.Add(TransDate)
        Me.KryptonPanel.Controls.Add(Me.TransDateKryptonTextBox)
        Me.KryptonPanel.Controls.Add(Period)
        Me.KryptonPanel.Controls.Add(Me.PeriodKryptonTextBox)
        Me.KryptonPanel.Controls.Add(KryptonLabel2)
        Me.KryptonPanel.Controls.Add(KryptonLabel1)
        Me.KryptonPanel.Controls.Add(JrnalType)
        Me.KryptonPanel.Controls.Add(Me.JrnalTypeKryptonTextBox)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(916, 467)
        Me.KryptonPanel.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.400001!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 444)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(916, 23)
        Me.StatusStrip1.TabIndex = 40
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(20, 18)
        Me.StatusLabel.Text = "..."
        '
        'btnReturnToAllocation
        '
        Me.btnReturnToAllocation.Location = New System.Drawing.Point(653, 377)
        Me.btnReturnToAllocation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnReturnToAllocation.Name = "btnReturnToAllocation"
        Me.btnReturnToAllocation.Size = New System.Drawing.Size(219, 39)
        Me.btnReturnToAllocation.TabIndex = 18
        Me.btnReturnToAllocation.Text = "Return to Allocation"
        Me.btnReturnToAllocation.Values.ExtraText = ""
        Me.btnReturnToAllocation.Values.Image = Nothing
        Me.btnReturnToAllocation.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnReturnToAllocation.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnReturnToAllocation.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnReturnToAllocation.Values.Text = "Return to Allocation"
        '
        'KQueryLink12
        '
        Me.KQueryLink12.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink12.DescriptionLabel = KryptonLabel1
        Me.KQueryLink12.LinkLabel = JrnalType
        Me.KQueryLink12.LinkSourceCode = "JDAA"
        Me.KQueryLink12.LinkTextBox = Me.JrnalTypeKryptonTextBox
        Me.KQueryLink12.Location = New System.Drawing.Point(272, 31)
        Me.KQueryLink12.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink12.Name = "KQueryLink12"
        Me.KQueryLink12.Prompt = ""
        Me.KQueryLink12.Size = New System.Drawing.Size(26, 27)
        Me.KQueryLink12.TabIndex = 39
        Me.KQueryLink12.TabStop = False
        '
        'JrnalTypeKryptonTextBox
        '
        Me.JrnalTypeKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "JrnalType", True))
        Me.JrnalTypeKryptonTextBox.Location = New System.Drawing.Point(191, 31)
        Me.JrnalTypeKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.JrnalTypeKryptonTextBox.MaxLength = 5
        Me.JrnalTypeKryptonTextBox.Name = "JrnalTypeKryptonTextBox"
        Me.JrnalTypeKryptonTextBox.Size = New System.Drawing.Size(79, 23)
        Me.JrnalTypeKryptonTextBox.TabIndex = 0
        '
        'SimpleLedgerTransBindingSource
        '
        Me.SimpleLedgerTransBindingSource.DataSource = GetType(CYTERIA.BO.LA.SimpleLedgerTrans)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.SimpleLedgerTransBindingSource, True)
        '
        'KQueryLink11
        '
        Me.KQueryLink11.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink11.DescriptionLabel = KryptonLabel2
        Me.KQueryLink11.LinkLabel = AccntCode
        Me.KQueryLink11.LinkSourceCode = "CA"
        Me.KQueryLink11.LinkTextBox = Me.AccntCodeKryptonTextBox
        Me.KQueryLink11.Location = New System.Drawing.Point(324, 260)
        Me.KQueryLink11.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink11.Name = "KQueryLink11"
        Me.KQueryLink11.Prompt = ""
        Me.KQueryLink11.Size = New System.Drawing.Size(24, 27)
        Me.KQueryLink11.TabIndex = 6
        Me.KQueryLink11.TabStop = False
        '
        'AccntCodeKryptonTextBox
        '
        Me.AccntCodeKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AccntCode", True))
        Me.AccntCodeKryptonTextBox.Location = New System.Drawing.Point(191, 260)
        Me.AccntCodeKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AccntCodeKryptonTextBox.MaxLength = 15
        Me.AccntCodeKryptonTextBox.Name = "AccntCodeKryptonTextBox"
        Me.AccntCodeKryptonTextBox.Size = New System.Drawing.Size(131, 23)
        Me.AccntCodeKryptonTextBox.TabIndex = 5
        '
        'KQueryLink10
        '
        Me.KQueryLink10.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink10.DescriptionLabel = Nothing
        Me.KQueryLink10.LinkLabel = AnalT9
        Me.KQueryLink10.LinkSourceCode = "T9"
        Me.KQueryLink10.LinkTextBox = Me.AnalT9KryptonTextBox
        Me.KQueryLink10.Location = New System.Drawing.Point(880, 324)
        Me.KQueryLink10.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink10.Name = "KQueryLink10"
        Me.KQueryLink10.Prompt = ""
        Me.KQueryLink10.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink10.TabIndex = 37
        Me.KQueryLink10.TabStop = False
        '
        'AnalT9KryptonTextBox
        '
        Me.AnalT9KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT9", True))
        Me.AnalT9KryptonTextBox.Location = New System.Drawing.Point(775, 325)
        Me.AnalT9KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT9KryptonTextBox.Name = "AnalT9KryptonTextBox"
        Me.AnalT9KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT9KryptonTextBox.TabIndex = 17
        Me.AnalT9KryptonTextBox.WordWrap = False
        '
        'KQueryLink9
        '
        Me.KQueryLink9.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink9.DescriptionLabel = Nothing
        Me.KQueryLink9.LinkLabel = AnalT8
        Me.KQueryLink9.LinkSourceCode = "T8"
        Me.KQueryLink9.LinkTextBox = Me.AnalT8KryptonTextBox
        Me.KQueryLink9.Location = New System.Drawing.Point(880, 291)
        Me.KQueryLink9.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink9.Name = "KQueryLink9"
        Me.KQueryLink9.Prompt = ""
        Me.KQueryLink9.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink9.TabIndex = 37
        Me.KQueryLink9.TabStop = False
        '
        'AnalT8KryptonTextBox
        '
        Me.AnalT8KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT8", True))
        Me.AnalT8KryptonTextBox.Location = New System.Drawing.Point(775, 292)
        Me.AnalT8KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT8KryptonTextBox.Name = "AnalT8KryptonTextBox"
        Me.AnalT8KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT8KryptonTextBox.TabIndex = 16
        Me.AnalT8KryptonTextBox.WordWrap = False
        '
        'KQueryLink8
        '
        Me.KQueryLink8.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink8.DescriptionLabel = Nothing
        Me.KQueryLink8.LinkLabel = AnalT7
        Me.KQueryLink8.LinkSourceCode = "T7"
        Me.KQueryLink8.LinkTextBox = Me.AnalT7KryptonTextBox
        Me.KQueryLink8.Location = New System.Drawing.Point(880, 257)
        Me.KQueryLink8.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink8.Name = "KQueryLink8"
        Me.KQueryLink8.Prompt = ""
        Me.KQueryLink8.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink8.TabIndex = 37
        Me.KQueryLink8.TabStop = False
        '
        'AnalT7KryptonTextBox
        '
        Me.AnalT7KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT7", True))
        Me.AnalT7KryptonTextBox.Location = New System.Drawing.Point(775, 259)
        Me.AnalT7KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT7KryptonTextBox.Name = "AnalT7KryptonTextBox"
        Me.AnalT7KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT7KryptonTextBox.TabIndex = 15
        Me.AnalT7KryptonTextBox.WordWrap = False
        '
        'KQueryLink7
        '
        Me.KQueryLink7.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink7.DescriptionLabel = Nothing
        Me.KQueryLink7.LinkLabel = AnalT6
        Me.KQueryLink7.LinkSourceCode = "T6"
        Me.KQueryLink7.LinkTextBox = Me.AnalT6KryptonTextBox
        Me.KQueryLink7.Location = New System.Drawing.Point(880, 224)
        Me.KQueryLink7.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink7.Name = "KQueryLink7"
        Me.KQueryLink7.Prompt = ""
        Me.KQueryLink7.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink7.TabIndex = 37
        Me.KQueryLink7.TabStop = False
        '
        'AnalT6KryptonTextBox
        '
        Me.AnalT6KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT6", True))
        Me.AnalT6KryptonTextBox.Location = New System.Drawing.Point(775, 225)
        Me.AnalT6KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT6KryptonTextBox.Name = "AnalT6KryptonTextBox"
        Me.AnalT6KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT6KryptonTextBox.TabIndex = 14
        Me.AnalT6KryptonTextBox.WordWrap = False
        '
        'KQueryLink6
        '
        Me.KQueryLink6.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink6.DescriptionLabel = Nothing
        Me.KQueryLink6.LinkLabel = AnalT5
        Me.KQueryLink6.LinkSourceCode = "T5"
        Me.KQueryLink6.LinkTextBox = Me.AnalT5KryptonTextBox
        Me.KQueryLink6.Location = New System.Drawing.Point(880, 191)
        Me.KQueryLink6.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink6.Name = "KQueryLink6"
        Me.KQueryLink6.Prompt = ""
        Me.KQueryLink6.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink6.TabIndex = 37
        Me.KQueryLink6.TabStop = False
        '
        'AnalT5KryptonTextBox
        '
        Me.AnalT5KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT5", True))
        Me.AnalT5KryptonTextBox.Location = New System.Drawing.Point(775, 192)
        Me.AnalT5KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT5KryptonTextBox.Name = "AnalT5KryptonTextBox"
        Me.AnalT5KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT5KryptonTextBox.TabIndex = 13
        Me.AnalT5KryptonTextBox.WordWrap = False
        '
        'KQueryLink5
        '
        Me.KQueryLink5.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink5.DescriptionLabel = Nothing
        Me.KQueryLink5.LinkLabel = AnalT4
        Me.KQueryLink5.LinkSourceCode = "T4"
        Me.KQueryLink5.LinkTextBox = Me.AnalT4KryptonTextBox
        Me.KQueryLink5.Location = New System.Drawing.Point(880, 158)
        Me.KQueryLink5.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink5.Name = "KQueryLink5"
        Me.KQueryLink5.Prompt = ""
        Me.KQueryLink5.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink5.TabIndex = 37
        Me.KQueryLink5.TabStop = False
        '
        'AnalT4KryptonTextBox
        '
        Me.AnalT4KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT4", True))
        Me.AnalT4KryptonTextBox.Location = New System.Drawing.Point(775, 159)
        Me.AnalT4KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT4KryptonTextBox.Name = "AnalT4KryptonTextBox"
        Me.AnalT4KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT4KryptonTextBox.TabIndex = 12
        Me.AnalT4KryptonTextBox.WordWrap = False
        '
        'KQueryLink4
        '
        Me.KQueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink4.DescriptionLabel = Nothing
        Me.KQueryLink4.LinkLabel = AnalT3
        Me.KQueryLink4.LinkSourceCode = "T3"
        Me.KQueryLink4.LinkTextBox = Me.AnalT3KryptonTextBox
        Me.KQueryLink4.Location = New System.Drawing.Point(880, 125)
        Me.KQueryLink4.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink4.Name = "KQueryLink4"
        Me.KQueryLink4.Prompt = ""
        Me.KQueryLink4.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink4.TabIndex = 37
        Me.KQueryLink4.TabStop = False
        '
        'AnalT3KryptonTextBox
        '
        Me.AnalT3KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT3", True))
        Me.AnalT3KryptonTextBox.Location = New System.Drawing.Point(775, 126)
        Me.AnalT3KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT3KryptonTextBox.Name = "AnalT3KryptonTextBox"
        Me.AnalT3KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT3KryptonTextBox.TabIndex = 11
        Me.AnalT3KryptonTextBox.WordWrap = False
        '
        'KQueryLink3
        '
        Me.KQueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink3.DescriptionLabel = Nothing
        Me.KQueryLink3.LinkLabel = AnalT2
        Me.KQueryLink3.LinkSourceCode = "T2"
        Me.KQueryLink3.LinkTextBox = Me.AnalT2KryptonTextBox
        Me.KQueryLink3.Location = New System.Drawing.Point(880, 91)
        Me.KQueryLink3.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink3.Name = "KQueryLink3"
        Me.KQueryLink3.Prompt = ""
        Me.KQueryLink3.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink3.TabIndex = 37
        Me.KQueryLink3.TabStop = False
        '
        'AnalT2KryptonTextBox
        '
        Me.AnalT2KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT2", True))
        Me.AnalT2KryptonTextBox.Location = New System.Drawing.Point(775, 93)
        Me.AnalT2KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT2KryptonTextBox.Name = "AnalT2KryptonTextBox"
        Me.AnalT2KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT2KryptonTextBox.TabIndex = 10
        Me.AnalT2KryptonTextBox.WordWrap = False
        '
        'KQueryLink2
        '
        Me.KQueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink2.DescriptionLabel = Nothing
        Me.KQueryLink2.LinkLabel = AnalT1
        Me.KQueryLink2.LinkSourceCode = "T1"
        Me.KQueryLink2.LinkTextBox = Me.AnalT1KryptonTextBox
        Me.KQueryLink2.Location = New System.Drawing.Point(880, 61)
        Me.KQueryLink2.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink2.Name = "KQueryLink2"
        Me.KQueryLink2.Prompt = ""
        Me.KQueryLink2.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink2.TabIndex = 37
        Me.KQueryLink2.TabStop = False
        '
        'AnalT1KryptonTextBox
        '
        Me.AnalT1KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT1", True))
        Me.AnalT1KryptonTextBox.Location = New System.Drawing.Point(775, 59)
        Me.AnalT1KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT1KryptonTextBox.Name = "AnalT1KryptonTextBox"
        Me.AnalT1KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT1KryptonTextBox.TabIndex = 9
        Me.AnalT1KryptonTextBox.WordWrap = False
        '
        'KQueryLink1
        '
        Me.KQueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.KQueryLink1.DescriptionLabel = Nothing
        Me.KQueryLink1.LinkLabel = AnalT0
        Me.KQueryLink1.LinkSourceCode = "T0"
        Me.KQueryLink1.LinkTextBox = Me.AnalT0KryptonTextBox
        Me.KQueryLink1.Location = New System.Drawing.Point(880, 26)
        Me.KQueryLink1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.KQueryLink1.Name = "KQueryLink1"
        Me.KQueryLink1.Prompt = ""
        Me.KQueryLink1.Size = New System.Drawing.Size(33, 27)
        Me.KQueryLink1.TabIndex = 37
        Me.KQueryLink1.TabStop = False
        '
        'AnalT0KryptonTextBox
        '
        Me.AnalT0KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "AnalT0", True))
        Me.AnalT0KryptonTextBox.Location = New System.Drawing.Point(775, 26)
        Me.AnalT0KryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AnalT0KryptonTextBox.Name = "AnalT0KryptonTextBox"
        Me.AnalT0KryptonTextBox.Size = New System.Drawing.Size(97, 23)
        Me.AnalT0KryptonTextBox.TabIndex = 8
        Me.AnalT0KryptonTextBox.WordWrap = False
        '
        'DCKryptonTextBox
        '
        Me.DCKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "D_C", True))
        Me.DCKryptonTextBox.Location = New System.Drawing.Point(474, 315)
        Me.DCKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DCKryptonTextBox.MaxLength = 1
        Me.DCKryptonTextBox.Name = "DCKryptonTextBox"
        Me.DCKryptonTextBox.Size = New System.Drawing.Size(55, 23)
        Me.DCKryptonTextBox.TabIndex = 7
        '
        'AmountKryptonTextBox
        '
        Me.AmountKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "Amount", True))
        Me.AmountKryptonTextBox.Location = New System.Drawing.Point(191, 318)
        Me.AmountKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AmountKryptonTextBox.Name = "AmountKryptonTextBox"
        Me.AmountKryptonTextBox.Size = New System.Drawing.Size(131, 23)
        Me.AmountKryptonTextBox.TabIndex = 6
        '
        'DescriptnKryptonTextBox
        '
        Me.DescriptnKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "Descriptn", True))
        Me.DescriptnKryptonTextBox.Location = New System.Drawing.Point(191, 227)
        Me.DescriptnKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DescriptnKryptonTextBox.Name = "DescriptnKryptonTextBox"
        Me.DescriptnKryptonTextBox.Size = New System.Drawing.Size(402, 23)
        Me.DescriptnKryptonTextBox.TabIndex = 4
        '
        'TreferenceKryptonTextBox
        '
        Me.TreferenceKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "Treference", True))
        Me.TreferenceKryptonTextBox.Location = New System.Drawing.Point(191, 84)
        Me.TreferenceKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TreferenceKryptonTextBox.Name = "TreferenceKryptonTextBox"
        Me.TreferenceKryptonTextBox.Size = New System.Drawing.Size(131, 23)
        Me.TreferenceKryptonTextBox.TabIndex = 1
        '
        'TransDateKryptonTextBox
        '
        Me.TransDateKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "TransDate", True))
        Me.TransDateKryptonTextBox.Location = New System.Drawing.Point(191, 174)
        Me.TransDateKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TransDateKryptonTextBox.Name = "TransDateKryptonTextBox"
        Me.TransDateKryptonTextBox.Size = New System.Drawing.Size(131, 23)
        Me.TransDateKryptonTextBox.TabIndex = 3
        '
        'PeriodKryptonTextBox
        '
        Me.PeriodKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SimpleLedgerTransBindingSource, "Period", True))
        Me.PeriodKryptonTextBox.Location = New System.Drawing.Point(191, 141)
        Me.PeriodKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PeriodKryptonTextBox.Name = "PeriodKryptonTextBox"
        Me.PeriodKryptonTextBox.Size = New System.Drawing.Size(131, 23)
        Me.PeriodKryptonTextBox.TabIndex = 2
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.SimpleLedgerTransBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'KryptonLabel1
        '
        KryptonLabel1.Location = New System.Drawing.Point(294, 33)
        KryptonLabel1.Margin = New System.Windows.Forms.Padding(4)
        KryptonLabel1.Name = "KryptonLabel1"
        KryptonLabel1.Size = New System.Drawing.Size(23, 20)
        KryptonLabel1.TabIndex = 0
        KryptonLabel1.TabStop = False
        KryptonLabel1.Text = "..."
        KryptonLabel1.Values.ExtraText = ""
        KryptonLabel1.Values.Image = Nothing
        KryptonLabel1.Values.Text = "..."
        '
        'KryptonLabel2
        '
        KryptonLabel2.AutoSize = False
        KryptonLabel2.Location = New System.Drawing.Point(348, 265)
        KryptonLabel2.Margin = New System.Windows.Forms.Padding(4)
        KryptonLabel2.Name = "KryptonLabel2"
        KryptonLabel2.Size = New System.Drawing.Size(245, 20)
        KryptonLabel2.TabIndex = 0
        KryptonLabel2.TabStop = False
        KryptonLabel2.Text = "..."
        KryptonLabel2.Values.ExtraText = ""
        KryptonLabel2.Values.Image = Nothing
        KryptonLabel2.Values.Text = "..."
        '
        'GenerateJrnal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 467)
        Me.Controls.Add(Me.KryptonPanel)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "GenerateJrnal"
        Me.Text = "Generate Journal"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.SimpleLedgerTransBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents DCKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SimpleLedgerTransBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AmountKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AccntCodeKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TransDateKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PeriodKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents JrnalTypeKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT9KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT8KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT7KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT6KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT5KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT4KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT2KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT3KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT1KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT0KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KQueryLink10 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink9 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink8 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink7 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink6 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink5 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink4 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink3 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink2 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink12 As CYTERIA.UI.QueryLink
    Friend WithEvents KQueryLink11 As CYTERIA.UI.QueryLink
    Friend WithEvents TreferenceKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents BindingSourceRefresh1 As Csla.Windows.BindingSourceRefresh
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnReturnToAllocation As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
