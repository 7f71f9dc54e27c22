Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NCUI
    Inherits CYTERIA.UI.UIGenPart

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.NCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbCategory = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CategoryTextBox = New System.Windows.Forms.TextBox
        Me.lbCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.lbLookup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.lbName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.lbProhbPost = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ProhbPostCheckBox = New System.Windows.Forms.CheckBox
        Me.lbBudgetCheck = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BudgetCheckTextBox = New System.Windows.Forms.TextBox
        Me.lbBudgetStop = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.BudgetStopCheckBox = New System.Windows.Forms.CheckBox
        Me.lbDataAccessGroup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DataAccessGroupTextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.NCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbCategory)
        Me.WP.Controls.Add(Me.lbCode)
        Me.WP.Controls.Add(Me.lbLookup)
        Me.WP.Controls.Add(Me.LookupTextBox)
        Me.WP.Controls.Add(Me.lbName)
        Me.WP.Controls.Add(Me.NameTextBox)
        Me.WP.Controls.Add(Me.lbProhbPost)
        Me.WP.Controls.Add(Me.ProhbPostCheckBox)
        Me.WP.Controls.Add(Me.lbBudgetCheck)
        Me.WP.Controls.Add(Me.BudgetCheckTextBox)
        Me.WP.Controls.Add(Me.lbBudgetStop)
        Me.WP.Controls.Add(Me.BudgetStopCheckBox)
        Me.WP.Controls.Add(Me.lbDataAccessGroup)
        Me.WP.Controls.Add(Me.DataAccessGroupTextBox)
        '
        'NCBindingSource
        '
        Me.NCBindingSource.DataSource = GetType(CYTERIA.BO.LA.NC)
        '
        'key
        '
        Me.key.Controls.Add(Me.CategoryTextBox)
        Me.key.Controls.Add(Me.CodeTextBox)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(170, 48)
        Me.lbCategory.Location = New System.Drawing.Point(12, 8)
        Me.lbCategory.Name = "lbCategory"
        Me.lbCategory.Values.Text = "Category"
        Me.CategoryTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CategoryTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NCBindingSource, "Category", True))
        Me.CategoryTextBox.Location = New System.Drawing.Point(0, 0)
        Me.CategoryTextBox.Name = "CategoryTextBox"
        Me.CategoryTextBox.Size = New System.Drawing.Size(160, 20)
        Me.CategoryTextBox.TabIndex = 1
        Me.lbCode.Location = New System.Drawing.Point(12, 32)
        Me.lbCode.Name = "lbCode"
        Me.lbCode.Values.Text = "Code"
        Me.CodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NCBindingSource, "Code", True))
        Me.CodeTextBox.Location = New System.Drawing.Point(0, 24)
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.Size = New System.Drawing.Size(160, 20)
        Me.CodeTextBox.TabIndex = 2
        Me.lbLookup.Location = New System.Drawing.Point(12, 72)
        Me.lbLookup.Name = "lbLookup"
        Me.lbLookup.Values.Text = "Lookup"
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NCBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(150, 72)
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(250, 20)
        Me.LookupTextBox.TabIndex = 3
        Me.lbName.Location = New System.Drawing.Point(12, 96)
        Me.lbName.Name = "lbName"
        Me.lbName.Values.Text = "Name"
        Me.NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NCBindingSource, "Name", True))
        Me.NameTextBox.Location = New System.Drawing.Point(150, 96)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(250, 20)
        Me.NameTextBox.TabIndex = 4
        Me.lbProhbPost.Location = New System.Drawing.Point(12, 120)
        Me.lbProhbPost.Name = "lbProhbPost"
        Me.lbProhbPost.Values.Text = "ProhbPost"
        Me.ProhbPostCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.NCBindingSource, "ProhbPost", True))
        Me.ProhbPostCheckBox.Location = New System.Drawing.Point(150, 120)
        Me.ProhbPostCheckBox.Name = "ProhbPostCheckBox"
        Me.ProhbPostCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.ProhbPostCheckBox.TabIndex = 5
        Me.lbBudgetCheck.Location = New System.Drawing.Point(12, 144)
        Me.lbBudgetCheck.Name = "lbBudgetCheck"
        Me.lbBudgetCheck.Values.Text = "BudgetCheck"
        Me.BudgetCheckTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NCBindingSource, "BudgetCheck", True))
        Me.BudgetCheckTextBox.Location = New System.Drawing.Point(150, 144)
        Me.BudgetCheckTextBox.Name = "BudgetCheckTextBox"
        Me.BudgetCheckTextBox.Size = New System.Drawing.Size(250, 20)
        Me.BudgetCheckTextBox.TabIndex = 6
        Me.lbBudgetStop.Location = New System.Drawing.Point(12, 168)
        Me.lbBudgetStop.Name = "lbBudgetStop"
        Me.lbBudgetStop.Values.Text = "BudgetStop"
        Me.BudgetStopCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.NCBindingSource, "BudgetStop", True))
        Me.BudgetStopCheckBox.Location = New System.Drawing.Point(150, 168)
        Me.BudgetStopCheckBox.Name = "BudgetStopCheckBox"
        Me.BudgetStopCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.BudgetStopCheckBox.TabIndex = 7
        Me.lbDataAccessGroup.Location = New System.Drawing.Point(12, 192)
        Me.lbDataAccessGroup.Name = "lbDataAccessGroup"
        Me.lbDataAccessGroup.Values.Text = "DataAccessGroup"
        Me.DataAccessGroupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NCBindingSource, "DataAccessGroup", True))
        Me.DataAccessGroupTextBox.Location = New System.Drawing.Point(150, 192)
        Me.DataAccessGroupTextBox.Name = "DataAccessGroupTextBox"
        Me.DataAccessGroupTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DataAccessGroupTextBox.TabIndex = 8
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.NCBindingSource
        '
        'NCUI
        '
        Me.Name = "NCUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.NCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NCBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbCategory As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CategoryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLookup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbProhbPost As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ProhbPostCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbBudgetCheck As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BudgetCheckTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbBudgetStop As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents BudgetStopCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbDataAccessGroup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DataAccessGroupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
End Namespace
