<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SYUI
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
        Me.SYBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.lbCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbLookup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.lbDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.lbStartPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StartPeriodTextBox = New System.Windows.Forms.TextBox
        Me.lbEndPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.EndPeriodTextBox = New System.Windows.Forms.TextBox
        Me.ClosedCheckBox = New System.Windows.Forms.CheckBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.SYBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbCode)
        Me.WP.Controls.Add(Me.lbLookup)
        Me.WP.Controls.Add(Me.LookupTextBox)
        Me.WP.Controls.Add(Me.lbDescriptn)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.lbStartPeriod)
        Me.WP.Controls.Add(Me.StartPeriodTextBox)
        Me.WP.Controls.Add(Me.lbEndPeriod)
        Me.WP.Controls.Add(Me.EndPeriodTextBox)
        Me.WP.Controls.Add(Me.ClosedCheckBox)
        '
        'SYBindingSource
        '
        Me.SYBindingSource.DataSource = GetType(CYTERIA.BO.SY)
        '
        'key
        '
        Me.key.Controls.Add(Me.CodeTextBox)
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(170, 26)
        Me.CodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SYBindingSource, "Code", True))
        Me.CodeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.Size = New System.Drawing.Size(130, 20)
        Me.CodeTextBox.TabIndex = 1
        Me.QueryLink1.LinkSourceCode = "SY"
        Me.QueryLink1.LinkTextBox = Me.CodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(136, 0)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabStop = False
        Me.lbCode.Location = New System.Drawing.Point(12, 8)
        Me.lbCode.Name = "lbCode"
        Me.lbCode.Values.Text = "School Year"
        Me.lbLookup.Location = New System.Drawing.Point(12, 48)
        Me.lbLookup.Name = "lbLookup"
        Me.lbLookup.Values.Text = "Look Up"
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SYBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(150, 48)
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(130, 20)
        Me.LookupTextBox.TabIndex = 2
        Me.lbDescriptn.Location = New System.Drawing.Point(12, 72)
        Me.lbDescriptn.Name = "lbDescriptn"
        Me.lbDescriptn.Values.Text = "Description"
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SYBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(150, 72)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(400, 20)
        Me.DescriptnTextBox.TabIndex = 3
        Me.lbStartPeriod.Location = New System.Drawing.Point(12, 96)
        Me.lbStartPeriod.Name = "lbStartPeriod"
        Me.lbStartPeriod.Values.Text = "Start Period"
        Me.StartPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SYBindingSource, "StartPeriod", True))
        Me.StartPeriodTextBox.Location = New System.Drawing.Point(150, 96)
        Me.StartPeriodTextBox.Name = "StartPeriodTextBox"
        Me.StartPeriodTextBox.Size = New System.Drawing.Size(130, 20)
        Me.StartPeriodTextBox.TabIndex = 4
        Me.lbEndPeriod.Location = New System.Drawing.Point(12, 120)
        Me.lbEndPeriod.Name = "lbEndPeriod"
        Me.lbEndPeriod.Values.Text = "End Period"
        Me.EndPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SYBindingSource, "EndPeriod", True))
        Me.EndPeriodTextBox.Location = New System.Drawing.Point(150, 120)
        Me.EndPeriodTextBox.Name = "EndPeriodTextBox"
        Me.EndPeriodTextBox.Size = New System.Drawing.Size(130, 20)
        Me.EndPeriodTextBox.TabIndex = 5
        Me.ClosedCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.SYBindingSource, "Closed", True))
        Me.ClosedCheckBox.Location = New System.Drawing.Point(150, 144)
        Me.ClosedCheckBox.Name = "ClosedCheckBox"
        Me.ClosedCheckBox.Size = New System.Drawing.Size(130, 20)
        Me.ClosedCheckBox.TabIndex = 6
        Me.ClosedCheckBox.Text = "Closed"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.SYBindingSource
        '
        'SYUI
        '
        Me.Name = "SYUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.SYBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SYBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents lbCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbLookup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStartPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StartPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbEndPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents EndPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClosedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
