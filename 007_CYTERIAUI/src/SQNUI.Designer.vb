<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQNUI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SQNUI))
        Me.SQBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.LastNumber = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Mode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Descriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SequenceCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.key = New System.Windows.Forms.Panel
        Me.QueryLink2 = New CYTERIA.UI.QueryLink
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.ModeTextBox = New System.Windows.Forms.TextBox
        Me.NextNumberTextBox = New System.Windows.Forms.TextBox
        Me.FormatTextBox = New System.Windows.Forms.TextBox
        Me.RegClassTextBox = New System.Windows.Forms.TextBox
        Me.RegDateTextBox = New System.Windows.Forms.TextBox
        Me.labSQFormat = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.labRegClass = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.labRegDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.SQBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.RegDateTextBox)
        Me.WP.Controls.Add(Me.RegClassTextBox)
        Me.WP.Controls.Add(Me.FormatTextBox)
        Me.WP.Controls.Add(Me.LastNumber)
        Me.WP.Controls.Add(Me.Mode)
        Me.WP.Controls.Add(Me.labRegDate)
        Me.WP.Controls.Add(Me.labRegClass)
        Me.WP.Controls.Add(Me.labSQFormat)
        Me.WP.Controls.Add(Me.Descriptn)
        Me.WP.Controls.Add(Me.SequenceCode)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.DescriptionTextBox)
        Me.WP.Controls.Add(Me.ModeTextBox)
        Me.WP.Controls.Add(Me.NextNumberTextBox)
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
        'SQBindingSource
        '
        Me.SQBindingSource.DataSource = GetType(CYTERIA.BO.SQN)
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.SQBindingSource
        '
        'LastNumber
        '
        Me.LastNumber.Location = New System.Drawing.Point(52, 196)
        Me.LastNumber.Name = "LastNumber"
        Me.LastNumber.Size = New System.Drawing.Size(102, 19)
        Me.LastNumber.TabIndex = 16
        Me.LastNumber.TabStop = False
        Me.LastNumber.Text = "Last Used Number"
        Me.LastNumber.Values.ExtraText = ""
        Me.LastNumber.Values.Image = Nothing
        Me.LastNumber.Values.Text = "Last Used Number"
        '
        'Mode
        '
        Me.Mode.Location = New System.Drawing.Point(52, 171)
        Me.Mode.Name = "Mode"
        Me.Mode.Size = New System.Drawing.Size(221, 19)
        Me.Mode.TabIndex = 17
        Me.Mode.TabStop = False
        Me.Mode.Text = "Mode"
        Me.Mode.Values.ExtraText = "A-Auto/M-Manual/D- Date/E-Entry"
        Me.Mode.Values.Image = Nothing
        Me.Mode.Values.Text = "Mode"
        '
        'Descriptn
        '
        Me.Descriptn.Location = New System.Drawing.Point(52, 81)
        Me.Descriptn.Name = "Descriptn"
        Me.Descriptn.Size = New System.Drawing.Size(67, 19)
        Me.Descriptn.TabIndex = 18
        Me.Descriptn.TabStop = False
        Me.Descriptn.Text = "Description"
        Me.Descriptn.Values.ExtraText = ""
        Me.Descriptn.Values.Image = Nothing
        Me.Descriptn.Values.Text = "Description"
        '
        'SequenceCode
        '
        Me.SequenceCode.Location = New System.Drawing.Point(52, 43)
        Me.SequenceCode.Name = "SequenceCode"
        Me.SequenceCode.Size = New System.Drawing.Size(88, 19)
        Me.SequenceCode.TabIndex = 20
        Me.SequenceCode.TabStop = False
        Me.SequenceCode.Text = "Sequence Code"
        Me.SequenceCode.Values.ExtraText = ""
        Me.SequenceCode.Values.Image = Nothing
        Me.SequenceCode.Values.Text = "Sequence Code"
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink2)
        Me.key.Controls.Add(Me.CodeTextBox)
        Me.key.Location = New System.Drawing.Point(436, 43)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(312, 35)
        Me.key.TabIndex = 0
        '
        'QueryLink2
        '
        Me.QueryLink2.AutoSize = True
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "SN"
        Me.QueryLink2.LinkTextBox = Me.CodeTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(107, 9)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(22, 18)
        Me.QueryLink2.TabIndex = 3
        Me.QueryLink2.TabStop = False
        '
        'CodeTextBox
        '
        Me.CodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "Code", True))
        Me.CodeTextBox.Location = New System.Drawing.Point(3, 6)
        Me.CodeTextBox.MaxLength = 5
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.CodeTextBox.TabIndex = 1
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "Description", True))
        Me.DescriptionTextBox.Location = New System.Drawing.Point(439, 84)
        Me.DescriptionTextBox.MaxLength = 30
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(312, 20)
        Me.DescriptionTextBox.TabIndex = 1
        '
        'ModeTextBox
        '
        Me.ModeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ModeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "Mode", True))
        Me.ModeTextBox.Location = New System.Drawing.Point(439, 169)
        Me.ModeTextBox.MaxLength = 1
        Me.ModeTextBox.Name = "ModeTextBox"
        Me.ModeTextBox.Size = New System.Drawing.Size(51, 20)
        Me.ModeTextBox.TabIndex = 3
        '
        'NextNumberTextBox
        '
        Me.NextNumberTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NextNumberTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "NextNumber", True))
        Me.NextNumberTextBox.Location = New System.Drawing.Point(439, 194)
        Me.NextNumberTextBox.MaxLength = 7
        Me.NextNumberTextBox.Name = "NextNumberTextBox"
        Me.NextNumberTextBox.Size = New System.Drawing.Size(100, 20)
        Me.NextNumberTextBox.TabIndex = 4
        '
        'FormatTextBox
        '
        Me.FormatTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "Format", True))
        Me.FormatTextBox.Location = New System.Drawing.Point(439, 143)
        Me.FormatTextBox.Name = "FormatTextBox"
        Me.FormatTextBox.Size = New System.Drawing.Size(312, 20)
        Me.FormatTextBox.TabIndex = 2
        '
        'RegClassTextBox
        '
        Me.RegClassTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "RegClass", True))
        Me.RegClassTextBox.Location = New System.Drawing.Point(439, 273)
        Me.RegClassTextBox.Name = "RegClassTextBox"
        Me.RegClassTextBox.Size = New System.Drawing.Size(312, 20)
        Me.RegClassTextBox.TabIndex = 5
        '
        'RegDateTextBox
        '
        Me.RegDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SQBindingSource, "RegDate", True))
        Me.RegDateTextBox.Location = New System.Drawing.Point(439, 299)
        Me.RegDateTextBox.Name = "RegDateTextBox"
        Me.RegDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.RegDateTextBox.TabIndex = 6
        '
        'labSQFormat
        '
        Me.labSQFormat.Location = New System.Drawing.Point(52, 143)
        Me.labSQFormat.Name = "labSQFormat"
        Me.labSQFormat.Size = New System.Drawing.Size(90, 19)
        Me.labSQFormat.TabIndex = 18
        Me.labSQFormat.TabStop = False
        Me.labSQFormat.Text = "Number Format"
        Me.labSQFormat.Values.ExtraText = ""
        Me.labSQFormat.Values.Image = Nothing
        Me.labSQFormat.Values.Text = "Number Format"
        '
        'labRegClass
        '
        Me.labRegClass.Location = New System.Drawing.Point(52, 274)
        Me.labRegClass.Name = "labRegClass"
        Me.labRegClass.Size = New System.Drawing.Size(60, 19)
        Me.labRegClass.TabIndex = 18
        Me.labRegClass.TabStop = False
        Me.labRegClass.Text = "Used with"
        Me.labRegClass.Values.ExtraText = ""
        Me.labRegClass.Values.Image = Nothing
        Me.labRegClass.Values.Text = "Used with"
        '
        'labRegDate
        '
        Me.labRegDate.Location = New System.Drawing.Point(52, 299)
        Me.labRegDate.Name = "labRegDate"
        Me.labRegDate.Size = New System.Drawing.Size(97, 19)
        Me.labRegDate.TabIndex = 18
        Me.labRegDate.TabStop = False
        Me.labRegDate.Text = "Registration Date"
        Me.labRegDate.Values.ExtraText = ""
        Me.labRegDate.Values.Image = Nothing
        Me.labRegDate.Values.Text = "Registration Date"
        '
        'SQNUI
        '
        Me.Name = "SQNUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.SQBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SQBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents LastNumber As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Mode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Descriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SequenceCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents QueryLink2 As CYTERIA.UI.QueryLink
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NextNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RegDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RegClassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FormatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents labRegDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents labRegClass As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents labSQFormat As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
