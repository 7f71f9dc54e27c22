<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NPUI
    Inherits velvatix.UI.UIPart
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Me.TextNP = New System.Windows.Forms.TextBox
        Me.labNP = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.labCurrentPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TextCP = New System.Windows.Forms.TextBox
        Me.btnNP = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.Warning = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TextWarning = New System.Windows.Forms.TextBox
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.TextWarning)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel3)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel2)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel1)
        '
        'Part
        '
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.btnFirst.Visible = False
        Me.btnPrevious.Visible = False
        Me.btnNext.Visible = False
        Me.btnLast.Visible = False
        Me.btnQuery.Visible = False
        '
        'TextNP
        '
        Me.TextNP.Location = New System.Drawing.Point(235, 84)
        Me.TextNP.Name = "TextNP"
        Me.TextNP.Size = New System.Drawing.Size(100, 20)
        Me.TextNP.TabIndex = 0
        '
        'labNP
        '
        Me.labNP.Location = New System.Drawing.Point(40, 85)
        Me.labNP.Name = "labNP"
        Me.labNP.Size = New System.Drawing.Size(67, 19)
        Me.labNP.TabIndex = 1
        Me.labNP.Values.Text = "New Period"
        '
        'labCurrentPeriod
        '
        Me.labCurrentPeriod.Location = New System.Drawing.Point(40, 44)
        Me.labCurrentPeriod.Name = "labCurrentPeriod"
        Me.labCurrentPeriod.Size = New System.Drawing.Size(67, 19)
        Me.labCurrentPeriod.TabIndex = 1
        Me.labCurrentPeriod.Values.Text = "New Period"
        '
        'TextCP
        '
        Me.TextCP.Location = New System.Drawing.Point(235, 43)
        Me.TextCP.Name = "TextCP"
        Me.TextCP.ReadOnly = True
        Me.TextCP.Size = New System.Drawing.Size(100, 20)
        Me.TextCP.TabIndex = 0
        '
        'btnNP
        '
        Me.btnNP.AutoSize = True
        Me.btnNP.Location = New System.Drawing.Point(458, 79)
        Me.btnNP.Name = "btnNP"
        Me.btnNP.Size = New System.Drawing.Size(135, 25)
        Me.btnNP.TabIndex = 2
        Me.btnNP.Values.Text = "Change Period"
        '
        'Warning
        '
        Me.Warning.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.Warning.Location = New System.Drawing.Point(40, 150)
        Me.Warning.Name = "Warning"
        Me.Warning.Size = New System.Drawing.Size(82, 26)
        Me.Warning.TabIndex = 3
        Me.Warning.Values.Text = "Warning"
        '
        'TextWarning
        '
        Me.TextWarning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextWarning.Location = New System.Drawing.Point(46, 182)
        Me.TextWarning.Multiline = True
        Me.TextWarning.Name = "TextWarning"
        Me.TextWarning.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextWarning.Size = New System.Drawing.Size(806, 489)
        Me.TextWarning.TabIndex = 0
        Me.TextWarning.TabStop = False
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btnNP)
        Me.KryptonPanel1.Controls.Add(Me.labCurrentPeriod)
        Me.KryptonPanel1.Controls.Add(Me.Warning)
        Me.KryptonPanel1.Controls.Add(Me.labNP)
        Me.KryptonPanel1.Controls.Add(Me.TextCP)
        Me.KryptonPanel1.Controls.Add(Me.TextNP)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(898, 182)
        Me.KryptonPanel1.TabIndex = 4
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 182)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(46, 489)
        Me.KryptonPanel2.TabIndex = 5
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.KryptonPanel3.Location = New System.Drawing.Point(852, 182)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel3.Size = New System.Drawing.Size(46, 489)
        Me.KryptonPanel3.TabIndex = 6
        '
        'NPUI
        '
        Me.Name = "NPUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextNP As System.Windows.Forms.TextBox
    Friend WithEvents labCurrentPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents labNP As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TextCP As System.Windows.Forms.TextBox
    Friend WithEvents btnNP As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents TextWarning As System.Windows.Forms.TextBox
    Friend WithEvents Warning As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel

End Class
