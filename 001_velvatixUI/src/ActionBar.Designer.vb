<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActionBar
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
    Me.BAR_FILLER = New System.Windows.Forms.ToolStripLabel
    Me.actTextBox = New System.Windows.Forms.ToolStripTextBox
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
    Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
    Me.BarMenu = New ToolBarContextMenu(Me.components)
    Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
    Me.ToolStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BAR_FILLER, Me.actTextBox, Me.ToolStripSeparator2, Me.ToolStripLabel1})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(948, 25)
    Me.ToolStrip1.TabIndex = 1
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'BAR_FILLER
    '
    Me.BAR_FILLER.Name = "BAR_FILLER"
    Me.BAR_FILLER.Size = New System.Drawing.Size(16, 22)
    Me.BAR_FILLER.Text = "  "
    '
    'actTextBox
    '
    Me.actTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.actTextBox.MaxLength = 20
    Me.actTextBox.Name = "actTextBox"
    Me.actTextBox.Size = New System.Drawing.Size(74, 25)
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
    '
    'ToolStripLabel1
    '
    Me.ToolStripLabel1.Name = "ToolStripLabel1"
    Me.ToolStripLabel1.Size = New System.Drawing.Size(40, 22)
    Me.ToolStripLabel1.Text = "        "
    '
    'BarMenu
    '
    Me.BarMenu.Target = Me.ToolStrip1
    '
    'ToolStripTextBox1
    '
    Me.ToolStripTextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.ToolStripTextBox1.MaxLength = 20
    Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
    Me.ToolStripTextBox1.Size = New System.Drawing.Size(60, 25)
    '
    'ActionBar
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoSize = True
    Me.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.Controls.Add(Me.ToolStrip1)
    Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.Name = "ActionBar"
    Me.Size = New System.Drawing.Size(948, 34)
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents actTextBox As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
  Friend WithEvents BarMenu As ToolBarContextMenu
  Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents BAR_FILLER As System.Windows.Forms.ToolStripLabel

End Class
