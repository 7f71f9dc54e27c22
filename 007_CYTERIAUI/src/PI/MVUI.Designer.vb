Namespace PI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MVUI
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
        Me.Value1NameTextBox = New System.Windows.Forms.TextBox()
        Me.MVBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Value2NameTextBox = New System.Windows.Forms.TextBox()
        Me.Value3NameTextBox = New System.Windows.Forms.TextBox()
        Me.Value1TextBox = New System.Windows.Forms.TextBox()
        Me.Value2TextBox = New System.Windows.Forms.TextBox()
        Me.Value3TextBox = New System.Windows.Forms.TextBox()
        Me.MvmntValues = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Value1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Value2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Value3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ValueNames = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Values = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PurchasingCostTextBox = New System.Windows.Forms.TextBox()
        Me.PurchasingCostLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.MVBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.PurchasingCostLabel)
        Me.WP.Controls.Add(Me.Value3)
        Me.WP.Controls.Add(Me.Value2)
        Me.WP.Controls.Add(Me.Value1)
        Me.WP.Controls.Add(Me.Values)
        Me.WP.Controls.Add(Me.ValueNames)
        Me.WP.Controls.Add(Me.MvmntValues)
        Me.WP.Controls.Add(Me.Value3TextBox)
        Me.WP.Controls.Add(Me.Value2TextBox)
        Me.WP.Controls.Add(Me.Value1TextBox)
        Me.WP.Controls.Add(Me.PurchasingCostTextBox)
        Me.WP.Controls.Add(Me.Value3NameTextBox)
        Me.WP.Controls.Add(Me.Value2NameTextBox)
        Me.WP.Controls.Add(Me.Value1NameTextBox)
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
        'Value1NameTextBox
        '
        Me.Value1NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "Value1Name", True))
        Me.Value1NameTextBox.Location = New System.Drawing.Point(247, 145)
        Me.Value1NameTextBox.Name = "Value1NameTextBox"
        Me.Value1NameTextBox.Size = New System.Drawing.Size(303, 22)
        Me.Value1NameTextBox.TabIndex = 0
        '
        'MVBindingSource
        '
        Me.MVBindingSource.DataSource = GetType(CYTERIA.BO.PI.MV)
        '
        'Value2NameTextBox
        '
        Me.Value2NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "Value2Name", True))
        Me.Value2NameTextBox.Location = New System.Drawing.Point(247, 171)
        Me.Value2NameTextBox.Name = "Value2NameTextBox"
        Me.Value2NameTextBox.Size = New System.Drawing.Size(303, 22)
        Me.Value2NameTextBox.TabIndex = 2
        '
        'Value3NameTextBox
        '
        Me.Value3NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "Value3Name", True))
        Me.Value3NameTextBox.Location = New System.Drawing.Point(247, 197)
        Me.Value3NameTextBox.Name = "Value3NameTextBox"
        Me.Value3NameTextBox.Size = New System.Drawing.Size(303, 22)
        Me.Value3NameTextBox.TabIndex = 4
        '
        'Value1TextBox
        '
        Me.Value1TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Value1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "Value1", True))
        Me.Value1TextBox.Location = New System.Drawing.Point(566, 145)
        Me.Value1TextBox.MaxLength = 3
        Me.Value1TextBox.Name = "Value1TextBox"
        Me.Value1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.Value1TextBox.TabIndex = 1
        '
        'Value2TextBox
        '
        Me.Value2TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Value2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "Value2", True))
        Me.Value2TextBox.Location = New System.Drawing.Point(566, 171)
        Me.Value2TextBox.MaxLength = 3
        Me.Value2TextBox.Name = "Value2TextBox"
        Me.Value2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.Value2TextBox.TabIndex = 3
        '
        'Value3TextBox
        '
        Me.Value3TextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Value3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "Value3", True))
        Me.Value3TextBox.Location = New System.Drawing.Point(566, 197)
        Me.Value3TextBox.MaxLength = 3
        Me.Value3TextBox.Name = "Value3TextBox"
        Me.Value3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.Value3TextBox.TabIndex = 5
        '
        'MvmntValues
        '
        Me.MvmntValues.Location = New System.Drawing.Point(68, 102)
        Me.MvmntValues.Name = "MvmntValues"
        Me.MvmntValues.Size = New System.Drawing.Size(126, 20)
        Me.MvmntValues.TabIndex = 12
        Me.MvmntValues.Text = "Movement Values"
        Me.MvmntValues.Values.ExtraText = ""
        Me.MvmntValues.Values.Image = Nothing
        Me.MvmntValues.Values.Text = "Movement Values"
        '
        'Value1
        '
        Me.Value1.Location = New System.Drawing.Point(68, 145)
        Me.Value1.Name = "Value1"
        Me.Value1.Size = New System.Drawing.Size(60, 20)
        Me.Value1.TabIndex = 13
        Me.Value1.Text = "Value 1"
        Me.Value1.Values.ExtraText = ""
        Me.Value1.Values.Image = Nothing
        Me.Value1.Values.Text = "Value 1"
        '
        'Value2
        '
        Me.Value2.Location = New System.Drawing.Point(68, 171)
        Me.Value2.Name = "Value2"
        Me.Value2.Size = New System.Drawing.Size(60, 20)
        Me.Value2.TabIndex = 13
        Me.Value2.Text = "Value 2"
        Me.Value2.Values.ExtraText = ""
        Me.Value2.Values.Image = Nothing
        Me.Value2.Values.Text = "Value 2"
        '
        'Value3
        '
        Me.Value3.Location = New System.Drawing.Point(68, 197)
        Me.Value3.Name = "Value3"
        Me.Value3.Size = New System.Drawing.Size(60, 20)
        Me.Value3.TabIndex = 13
        Me.Value3.Text = "Value 3"
        Me.Value3.Values.ExtraText = ""
        Me.Value3.Values.Image = Nothing
        Me.Value3.Values.Text = "Value 3"
        '
        'ValueNames
        '
        Me.ValueNames.Location = New System.Drawing.Point(247, 102)
        Me.ValueNames.Name = "ValueNames"
        Me.ValueNames.Size = New System.Drawing.Size(97, 20)
        Me.ValueNames.TabIndex = 12
        Me.ValueNames.Text = "Report Name"
        Me.ValueNames.Values.ExtraText = ""
        Me.ValueNames.Values.Image = Nothing
        Me.ValueNames.Values.Text = "Report Name"
        '
        'Values
        '
        Me.Values.Location = New System.Drawing.Point(566, 102)
        Me.Values.Name = "Values"
        Me.Values.Size = New System.Drawing.Size(214, 20)
        Me.Values.TabIndex = 12
        Me.Values.Text = "Value"
        Me.Values.Values.ExtraText = "STD/LAT/AVE/C1/C2/C3"
        Me.Values.Values.Image = Nothing
        Me.Values.Values.Text = "Value"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.MVBindingSource
        '
        'PurchasingCostTextBox
        '
        Me.PurchasingCostTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PurchasingCostTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MVBindingSource, "PurchasingCost", True))
        Me.PurchasingCostTextBox.Location = New System.Drawing.Point(566, 241)
        Me.PurchasingCostTextBox.MaxLength = 3
        Me.PurchasingCostTextBox.Name = "PurchasingCostTextBox"
        Me.PurchasingCostTextBox.Size = New System.Drawing.Size(100, 22)
        Me.PurchasingCostTextBox.TabIndex = 6
        '
        'PurchasingCostLabel
        '
        Me.PurchasingCostLabel.Location = New System.Drawing.Point(68, 255)
        Me.PurchasingCostLabel.Name = "PurchasingCostLabel"
        Me.PurchasingCostLabel.Size = New System.Drawing.Size(264, 20)
        Me.PurchasingCostLabel.TabIndex = 13
        Me.PurchasingCostLabel.Text = "Purchasing Cost"
        Me.PurchasingCostLabel.Values.ExtraText = "(STD/LAT/AVE/IR1-4)"
        Me.PurchasingCostLabel.Values.Image = Nothing
        Me.PurchasingCostLabel.Values.Text = "Purchasing Cost"
        '
        'MVUI
        '
        Me.Name = "MVUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.MVBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Value1NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MVBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Value3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Value2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Value1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Value3NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Value2NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Value3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ValueNames As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents MvmntValues As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Values As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PurchasingCostLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PurchasingCostTextBox As System.Windows.Forms.TextBox

End Class
End Namespace
