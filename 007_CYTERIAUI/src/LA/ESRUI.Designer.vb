Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ESRUI
    Inherits UIGenPart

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
        Me.components = New System.ComponentModel.Container()
        Dim JrnalNoLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim JrnalLineLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim AccntCodeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim TreferenceLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ExtDescriptn1Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ExtDescriptn2Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ExtDescriptn3Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ExtDescriptn4Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ExtDescriptn5Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ExtDescriptn6Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ESRBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.JrnalNoKryptonTextBox = New System.Windows.Forms.TextBox()
        Me.JrnalLineKryptonTextBox = New System.Windows.Forms.TextBox()
        Me.AccntCodeKryptonTextBox = New System.Windows.Forms.TextBox()
        Me.TreferenceKryptonTextBox = New System.Windows.Forms.TextBox()
        Me.ExtDescriptn1KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.ExtDescriptn2KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.ExtDescriptn3KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.ExtDescriptn4KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.ExtDescriptn5KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.ExtDescriptn6KryptonTextBox = New System.Windows.Forms.TextBox()
        Me.key = New System.Windows.Forms.Panel()
        Me.QueryLink1 = New QueryLink()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        JrnalNoLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        JrnalLineLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        AccntCodeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        TreferenceLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        ExtDescriptn1Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        ExtDescriptn2Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        ExtDescriptn3Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        ExtDescriptn4Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        ExtDescriptn5Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        ExtDescriptn6Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ESRBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.KryptonLabel1)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(ExtDescriptn6Label)
        Me.WP.Controls.Add(Me.ExtDescriptn6KryptonTextBox)
        Me.WP.Controls.Add(ExtDescriptn5Label)
        Me.WP.Controls.Add(Me.ExtDescriptn5KryptonTextBox)
        Me.WP.Controls.Add(ExtDescriptn4Label)
        Me.WP.Controls.Add(Me.ExtDescriptn4KryptonTextBox)
        Me.WP.Controls.Add(ExtDescriptn3Label)
        Me.WP.Controls.Add(Me.ExtDescriptn3KryptonTextBox)
        Me.WP.Controls.Add(ExtDescriptn2Label)
        Me.WP.Controls.Add(Me.ExtDescriptn2KryptonTextBox)
        Me.WP.Controls.Add(ExtDescriptn1Label)
        Me.WP.Controls.Add(Me.ExtDescriptn1KryptonTextBox)
        Me.WP.Controls.Add(TreferenceLabel)
        Me.WP.Controls.Add(AccntCodeLabel)
        Me.WP.Controls.Add(JrnalLineLabel)
        Me.WP.Controls.Add(JrnalNoLabel)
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
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ESRBindingSource
        '
        Me.ESRBindingSource.DataSource = GetType(CYTERIA.BO.LA.ESR)
        '
        'JrnalNoLabel
        '
        JrnalNoLabel.AutoSize = True
        JrnalNoLabel.Location = New System.Drawing.Point(66, 77)
        JrnalNoLabel.Name = "JrnalNoLabel"
        JrnalNoLabel.Size = New System.Drawing.Size(49, 13)
        JrnalNoLabel.TabIndex = 0
        JrnalNoLabel.Text = "Jrnal No:"
        '
        'JrnalNoKryptonTextBox
        '
        Me.JrnalNoKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "JrnalNo", True))
        Me.JrnalNoKryptonTextBox.Location = New System.Drawing.Point(36, 43)
        Me.JrnalNoKryptonTextBox.Name = "JrnalNoKryptonTextBox"
        Me.JrnalNoKryptonTextBox.Size = New System.Drawing.Size(100, 22)
        Me.JrnalNoKryptonTextBox.TabIndex = 1
        '
        'JrnalLineLabel
        '
        JrnalLineLabel.AutoSize = True
        JrnalLineLabel.Location = New System.Drawing.Point(66, 105)
        JrnalLineLabel.Name = "JrnalLineLabel"
        JrnalLineLabel.Size = New System.Drawing.Size(55, 13)
        JrnalLineLabel.TabIndex = 2
        JrnalLineLabel.Text = "Jrnal Line:"
        '
        'JrnalLineKryptonTextBox
        '
        Me.JrnalLineKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "JrnalLine", True))
        Me.JrnalLineKryptonTextBox.Location = New System.Drawing.Point(36, 71)
        Me.JrnalLineKryptonTextBox.Name = "JrnalLineKryptonTextBox"
        Me.JrnalLineKryptonTextBox.Size = New System.Drawing.Size(100, 22)
        Me.JrnalLineKryptonTextBox.TabIndex = 2
        '
        'AccntCodeLabel
        '
        AccntCodeLabel.AutoSize = True
        AccntCodeLabel.Location = New System.Drawing.Point(66, 49)
        AccntCodeLabel.Name = "AccntCodeLabel"
        AccntCodeLabel.Size = New System.Drawing.Size(66, 13)
        AccntCodeLabel.TabIndex = 4
        AccntCodeLabel.Text = "Accnt Code:"
        '
        'AccntCodeKryptonTextBox
        '
        Me.AccntCodeKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "AccntCode", True))
        Me.AccntCodeKryptonTextBox.Location = New System.Drawing.Point(36, 15)
        Me.AccntCodeKryptonTextBox.Name = "AccntCodeKryptonTextBox"
        Me.AccntCodeKryptonTextBox.Size = New System.Drawing.Size(100, 22)
        Me.AccntCodeKryptonTextBox.TabIndex = 0
        '
        'TreferenceLabel
        '
        TreferenceLabel.AutoSize = True
        TreferenceLabel.Location = New System.Drawing.Point(66, 133)
        TreferenceLabel.Name = "TreferenceLabel"
        TreferenceLabel.Size = New System.Drawing.Size(62, 13)
        TreferenceLabel.TabIndex = 6
        TreferenceLabel.Text = "Treference:"
        '
        'TreferenceKryptonTextBox
        '
        Me.TreferenceKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "Treference", True))
        Me.TreferenceKryptonTextBox.Location = New System.Drawing.Point(36, 99)
        Me.TreferenceKryptonTextBox.Name = "TreferenceKryptonTextBox"
        Me.TreferenceKryptonTextBox.Size = New System.Drawing.Size(100, 22)
        Me.TreferenceKryptonTextBox.TabIndex = 3
        '
        'ExtDescriptn1Label
        '
        ExtDescriptn1Label.AutoSize = True
        ExtDescriptn1Label.Location = New System.Drawing.Point(66, 202)
        ExtDescriptn1Label.Name = "ExtDescriptn1Label"
        ExtDescriptn1Label.Size = New System.Drawing.Size(79, 13)
        ExtDescriptn1Label.TabIndex = 8
        ExtDescriptn1Label.Text = "Ext Descriptn1:"
        '
        'ExtDescriptn1KryptonTextBox
        '
        Me.ExtDescriptn1KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "ExtDescriptn1", True))
        Me.ExtDescriptn1KryptonTextBox.Location = New System.Drawing.Point(261, 193)
        Me.ExtDescriptn1KryptonTextBox.Name = "ExtDescriptn1KryptonTextBox"
        Me.ExtDescriptn1KryptonTextBox.Size = New System.Drawing.Size(496, 22)
        Me.ExtDescriptn1KryptonTextBox.TabIndex = 1
        '
        'ExtDescriptn2Label
        '
        ExtDescriptn2Label.AutoSize = True
        ExtDescriptn2Label.Location = New System.Drawing.Point(66, 230)
        ExtDescriptn2Label.Name = "ExtDescriptn2Label"
        ExtDescriptn2Label.Size = New System.Drawing.Size(79, 13)
        ExtDescriptn2Label.TabIndex = 10
        ExtDescriptn2Label.Text = "Ext Descriptn2:"
        '
        'ExtDescriptn2KryptonTextBox
        '
        Me.ExtDescriptn2KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "ExtDescriptn2", True))
        Me.ExtDescriptn2KryptonTextBox.Location = New System.Drawing.Point(261, 221)
        Me.ExtDescriptn2KryptonTextBox.Name = "ExtDescriptn2KryptonTextBox"
        Me.ExtDescriptn2KryptonTextBox.Size = New System.Drawing.Size(496, 22)
        Me.ExtDescriptn2KryptonTextBox.TabIndex = 2
        '
        'ExtDescriptn3Label
        '
        ExtDescriptn3Label.AutoSize = True
        ExtDescriptn3Label.Location = New System.Drawing.Point(66, 258)
        ExtDescriptn3Label.Name = "ExtDescriptn3Label"
        ExtDescriptn3Label.Size = New System.Drawing.Size(79, 13)
        ExtDescriptn3Label.TabIndex = 12
        ExtDescriptn3Label.Text = "Ext Descriptn3:"
        '
        'ExtDescriptn3KryptonTextBox
        '
        Me.ExtDescriptn3KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "ExtDescriptn3", True))
        Me.ExtDescriptn3KryptonTextBox.Location = New System.Drawing.Point(261, 249)
        Me.ExtDescriptn3KryptonTextBox.Name = "ExtDescriptn3KryptonTextBox"
        Me.ExtDescriptn3KryptonTextBox.Size = New System.Drawing.Size(496, 22)
        Me.ExtDescriptn3KryptonTextBox.TabIndex = 3
        '
        'ExtDescriptn4Label
        '
        ExtDescriptn4Label.AutoSize = True
        ExtDescriptn4Label.Location = New System.Drawing.Point(66, 286)
        ExtDescriptn4Label.Name = "ExtDescriptn4Label"
        ExtDescriptn4Label.Size = New System.Drawing.Size(79, 13)
        ExtDescriptn4Label.TabIndex = 14
        ExtDescriptn4Label.Text = "Ext Descriptn4:"
        '
        'ExtDescriptn4KryptonTextBox
        '
        Me.ExtDescriptn4KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "ExtDescriptn4", True))
        Me.ExtDescriptn4KryptonTextBox.Location = New System.Drawing.Point(261, 277)
        Me.ExtDescriptn4KryptonTextBox.Name = "ExtDescriptn4KryptonTextBox"
        Me.ExtDescriptn4KryptonTextBox.Size = New System.Drawing.Size(496, 22)
        Me.ExtDescriptn4KryptonTextBox.TabIndex = 4
        '
        'ExtDescriptn5Label
        '
        ExtDescriptn5Label.AutoSize = True
        ExtDescriptn5Label.Location = New System.Drawing.Point(66, 314)
        ExtDescriptn5Label.Name = "ExtDescriptn5Label"
        ExtDescriptn5Label.Size = New System.Drawing.Size(79, 13)
        ExtDescriptn5Label.TabIndex = 16
        ExtDescriptn5Label.Text = "Ext Descriptn5:"
        '
        'ExtDescriptn5KryptonTextBox
        '
        Me.ExtDescriptn5KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "ExtDescriptn5", True))
        Me.ExtDescriptn5KryptonTextBox.Location = New System.Drawing.Point(261, 305)
        Me.ExtDescriptn5KryptonTextBox.Name = "ExtDescriptn5KryptonTextBox"
        Me.ExtDescriptn5KryptonTextBox.Size = New System.Drawing.Size(496, 22)
        Me.ExtDescriptn5KryptonTextBox.TabIndex = 5
        '
        'ExtDescriptn6Label
        '
        ExtDescriptn6Label.AutoSize = True
        ExtDescriptn6Label.Location = New System.Drawing.Point(66, 342)
        ExtDescriptn6Label.Name = "ExtDescriptn6Label"
        ExtDescriptn6Label.Size = New System.Drawing.Size(79, 13)
        ExtDescriptn6Label.TabIndex = 18
        ExtDescriptn6Label.Text = "Ext Descriptn6:"
        '
        'ExtDescriptn6KryptonTextBox
        '
        Me.ExtDescriptn6KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ESRBindingSource, "ExtDescriptn6", True))
        Me.ExtDescriptn6KryptonTextBox.Location = New System.Drawing.Point(261, 333)
        Me.ExtDescriptn6KryptonTextBox.Name = "ExtDescriptn6KryptonTextBox"
        Me.ExtDescriptn6KryptonTextBox.Size = New System.Drawing.Size(496, 22)
        Me.ExtDescriptn6KryptonTextBox.TabIndex = 6
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.TreferenceKryptonTextBox)
        Me.key.Controls.Add(Me.AccntCodeKryptonTextBox)
        Me.key.Controls.Add(Me.JrnalLineKryptonTextBox)
        Me.key.Controls.Add(Me.JrnalNoKryptonTextBox)
        Me.key.Location = New System.Drawing.Point(225, 25)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(171, 144)
        Me.key.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Me.KryptonLabel1
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "CA"
        Me.QueryLink1.LinkTextBox = Me.AccntCodeKryptonTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(142, 15)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(21, 26)
        Me.QueryLink1.TabIndex = 8
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(420, 43)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(18, 19)
        Me.KryptonLabel1.TabIndex = 21
        Me.KryptonLabel1.Text = "..."
        Me.KryptonLabel1.UseMnemonic = False
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "..."
        '
        'ESRUI
        '
        Me.Name = "ESRUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ESRBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents AccntCodeKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ESRBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents JrnalLineKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents JrnalNoKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtDescriptn6KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtDescriptn5KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtDescriptn4KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtDescriptn3KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtDescriptn2KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExtDescriptn1KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TreferenceKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
End Namespace
