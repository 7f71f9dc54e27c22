Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NDUI
    Inherits CYTERIA.UI.UIGenPart

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CategoryTextBox As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NDUI))
        Me.NDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CategoryTextBox = New System.Windows.Forms.TextBox
        Me.SubCategoryTextBox = New System.Windows.Forms.TextBox
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.MaskTextBox = New System.Windows.Forms.TextBox
        Me.ShortDescTextBox = New System.Windows.Forms.TextBox
        Me.key = New System.Windows.Forms.Panel
        Me.NDLink = New CYTERIA.UI.QueryLink
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ANAL_Category = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Sub_Category = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Mask = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ShortDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Descriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NonValidated = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AmendAllowed = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NonValidatedCheckBox = New System.Windows.Forms.CheckBox
        Me.AmendableCheckBox = New System.Windows.Forms.CheckBox
        Me.InputRuleTextBox = New System.Windows.Forms.TextBox
        Me.InputRuleLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SampleTextBox = New System.Windows.Forms.TextBox
        Me.SampleLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.NDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.AmendableCheckBox)
        Me.WP.Controls.Add(Me.NonValidatedCheckBox)
        Me.WP.Controls.Add(Me.AmendAllowed)
        Me.WP.Controls.Add(Me.NonValidated)
        Me.WP.Controls.Add(Me.Descriptn)
        Me.WP.Controls.Add(Me.SampleLabel)
        Me.WP.Controls.Add(Me.InputRuleLabel)
        Me.WP.Controls.Add(Me.ShortDescriptn)
        Me.WP.Controls.Add(Me.Mask)
        Me.WP.Controls.Add(Me.Sub_Category)
        Me.WP.Controls.Add(Me.ANAL_Category)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.SampleTextBox)
        Me.WP.Controls.Add(Me.InputRuleTextBox)
        Me.WP.Controls.Add(Me.ShortDescTextBox)
        Me.WP.Controls.Add(Me.MaskTextBox)
        Me.WP.Controls.Add(Me.DescriptionTextBox)
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = resources.GetString("Part.ValuesPrimary.Description")
        Me.Part.ValuesPrimary.Heading = resources.GetString("Part.ValuesPrimary.Heading")
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = CType(resources.GetObject("Part.ValuesPrimary.ImageTransparentColor"), System.Drawing.Color)
        Me.Part.ValuesSecondary.Description = resources.GetString("Part.ValuesSecondary.Description")
        Me.Part.ValuesSecondary.Heading = resources.GetString("Part.ValuesSecondary.Heading")
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'NDBindingSource
        '
        Me.NDBindingSource.DataSource = GetType(CYTERIA.BO.LA.ND)
        '
        'CategoryTextBox
        '
        Me.CategoryTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CategoryTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "Category", True))
        resources.ApplyResources(Me.CategoryTextBox, "CategoryTextBox")
        Me.CategoryTextBox.Name = "CategoryTextBox"
        Me.CategoryTextBox.ShortcutsEnabled = False
        '
        'SubCategoryTextBox
        '
        Me.SubCategoryTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SubCategoryTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "SubCategory", True))
        resources.ApplyResources(Me.SubCategoryTextBox, "SubCategoryTextBox")
        Me.SubCategoryTextBox.Name = "SubCategoryTextBox"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "Description", True))
        resources.ApplyResources(Me.DescriptionTextBox, "DescriptionTextBox")
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        '
        'MaskTextBox
        '
        Me.MaskTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MaskTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "Mask", True))
        resources.ApplyResources(Me.MaskTextBox, "MaskTextBox")
        Me.MaskTextBox.Name = "MaskTextBox"
        '
        'ShortDescTextBox
        '
        Me.ShortDescTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "ShortDesc", True))
        resources.ApplyResources(Me.ShortDescTextBox, "ShortDescTextBox")
        Me.ShortDescTextBox.Name = "ShortDescTextBox"
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.NDLink)
        Me.key.Controls.Add(Me.CategoryTextBox)
        Me.key.Controls.Add(Me.SubCategoryTextBox)
        resources.ApplyResources(Me.key, "key")
        Me.key.Name = "key"
        '
        'NDLink
        '
        resources.ApplyResources(Me.NDLink, "NDLink")
        Me.NDLink.BackColor = System.Drawing.Color.Transparent
        Me.NDLink.DescriptionLabel = Nothing
        Me.NDLink.LinkLabel = Nothing
        Me.NDLink.LinkSourceCode = "ND"
        Me.NDLink.LinkTextBox = Me.CategoryTextBox
        Me.NDLink.Name = "NDLink"
        Me.NDLink.Prompt = ""
        Me.NDLink.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.NDBindingSource
        '
        'ANAL_Category
        '
        resources.ApplyResources(Me.ANAL_Category, "ANAL_Category")
        Me.ANAL_Category.Name = "ANAL_Category"
        Me.ANAL_Category.TabStop = False
        Me.ANAL_Category.Values.ExtraText = resources.GetString("ANAL_Category.Values.ExtraText")
        Me.ANAL_Category.Values.Image = Nothing
        Me.ANAL_Category.Values.Text = resources.GetString("ANAL_Category.Values.Text")
        '
        'Sub_Category
        '
        resources.ApplyResources(Me.Sub_Category, "Sub_Category")
        Me.Sub_Category.Name = "Sub_Category"
        Me.Sub_Category.TabStop = False
        Me.Sub_Category.Values.ExtraText = resources.GetString("Sub_Category.Values.ExtraText")
        Me.Sub_Category.Values.Image = Nothing
        Me.Sub_Category.Values.Text = resources.GetString("Sub_Category.Values.Text")
        '
        'Mask
        '
        resources.ApplyResources(Me.Mask, "Mask")
        Me.Mask.Name = "Mask"
        Me.Mask.TabStop = False
        Me.Mask.Values.ExtraText = resources.GetString("Mask.Values.ExtraText")
        Me.Mask.Values.Image = Nothing
        Me.Mask.Values.Text = resources.GetString("Mask.Values.Text")
        '
        'ShortDescriptn
        '
        resources.ApplyResources(Me.ShortDescriptn, "ShortDescriptn")
        Me.ShortDescriptn.Name = "ShortDescriptn"
        Me.ShortDescriptn.TabStop = False
        Me.ShortDescriptn.Values.ExtraText = resources.GetString("ShortDescriptn.Values.ExtraText")
        Me.ShortDescriptn.Values.Image = Nothing
        Me.ShortDescriptn.Values.Text = resources.GetString("ShortDescriptn.Values.Text")
        '
        'Descriptn
        '
        resources.ApplyResources(Me.Descriptn, "Descriptn")
        Me.Descriptn.Name = "Descriptn"
        Me.Descriptn.TabStop = False
        Me.Descriptn.Values.ExtraText = resources.GetString("Descriptn.Values.ExtraText")
        Me.Descriptn.Values.Image = Nothing
        Me.Descriptn.Values.Text = resources.GetString("Descriptn.Values.Text")
        '
        'NonValidated
        '
        resources.ApplyResources(Me.NonValidated, "NonValidated")
        Me.NonValidated.Name = "NonValidated"
        Me.NonValidated.TabStop = False
        Me.NonValidated.Values.ExtraText = resources.GetString("NonValidated.Values.ExtraText")
        Me.NonValidated.Values.Image = Nothing
        Me.NonValidated.Values.Text = resources.GetString("NonValidated.Values.Text")
        '
        'AmendAllowed
        '
        resources.ApplyResources(Me.AmendAllowed, "AmendAllowed")
        Me.AmendAllowed.Name = "AmendAllowed"
        Me.AmendAllowed.TabStop = False
        Me.AmendAllowed.Values.ExtraText = resources.GetString("AmendAllowed.Values.ExtraText")
        Me.AmendAllowed.Values.Image = Nothing
        Me.AmendAllowed.Values.Text = resources.GetString("AmendAllowed.Values.Text")
        '
        'NonValidatedCheckBox
        '
        Me.NonValidatedCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.NonValidatedCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.NDBindingSource, "NonValidated", True))
        resources.ApplyResources(Me.NonValidatedCheckBox, "NonValidatedCheckBox")
        Me.NonValidatedCheckBox.Name = "NonValidatedCheckBox"
        Me.NonValidatedCheckBox.UseVisualStyleBackColor = False
        '
        'AmendableCheckBox
        '
        Me.AmendableCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.AmendableCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.NDBindingSource, "Amendable", True))
        resources.ApplyResources(Me.AmendableCheckBox, "AmendableCheckBox")
        Me.AmendableCheckBox.Name = "AmendableCheckBox"
        Me.AmendableCheckBox.UseVisualStyleBackColor = False
        '
        'InputRuleTextBox
        '
        Me.InputRuleTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "InputRule", True))
        resources.ApplyResources(Me.InputRuleTextBox, "InputRuleTextBox")
        Me.InputRuleTextBox.Name = "InputRuleTextBox"
        '
        'InputRuleLabel
        '
        resources.ApplyResources(Me.InputRuleLabel, "InputRuleLabel")
        Me.InputRuleLabel.Name = "InputRuleLabel"
        Me.InputRuleLabel.TabStop = False
        Me.InputRuleLabel.Values.ExtraText = resources.GetString("InputRuleLabel.Values.ExtraText")
        Me.InputRuleLabel.Values.Image = Nothing
        Me.InputRuleLabel.Values.Text = resources.GetString("InputRuleLabel.Values.Text")
        '
        'SampleTextBox
        '
        Me.SampleTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NDBindingSource, "Sample", True))
        resources.ApplyResources(Me.SampleTextBox, "SampleTextBox")
        Me.SampleTextBox.Name = "SampleTextBox"
        '
        'SampleLabel
        '
        resources.ApplyResources(Me.SampleLabel, "SampleLabel")
        Me.SampleLabel.Name = "SampleLabel"
        Me.SampleLabel.TabStop = False
        Me.SampleLabel.Values.ExtraText = resources.GetString("SampleLabel.Values.ExtraText")
        Me.SampleLabel.Values.Image = Nothing
        Me.SampleLabel.Values.Text = resources.GetString("SampleLabel.Values.Text")
        '
        'NDUI
        '
        Me.Name = "NDUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.NDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ShortDescTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MaskTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubCategoryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Descriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ShortDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Mask As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Sub_Category As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ANAL_Category As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AmendAllowed As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NonValidated As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NonValidatedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NDLink As CYTERIA.UI.QueryLink
    Friend WithEvents AmendableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SampleLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents InputRuleLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SampleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InputRuleTextBox As System.Windows.Forms.TextBox

End Class
End Namespace
