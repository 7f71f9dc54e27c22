<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReversalPeriod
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.txtPeriod = New System.Windows.Forms.TextBox
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.labCustomPeriod = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.lbCurrentPeriod = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.labOriginalPeriod = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.QueryLink1)
        Me.KryptonPanel.Controls.Add(Me.txtPeriod)
        Me.KryptonPanel.Controls.Add(Me.btnCancel)
        Me.KryptonPanel.Controls.Add(Me.btnOK)
        Me.KryptonPanel.Controls.Add(Me.labCustomPeriod)
        Me.KryptonPanel.Controls.Add(Me.lbCurrentPeriod)
        Me.KryptonPanel.Controls.Add(Me.labOriginalPeriod)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(31, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(836, 228)
        Me.KryptonPanel.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "Period"
        Me.QueryLink1.LinkTextBox = Me.txtPeriod
        Me.QueryLink1.Location = New System.Drawing.Point(456, 146)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = "Select Period"
        Me.QueryLink1.Size = New System.Drawing.Size(29, 23)
        Me.QueryLink1.TabIndex = 28
        Me.QueryLink1.TabStop = False
        '
        'txtPeriod
        '
        Me.txtPeriod.Location = New System.Drawing.Point(271, 143)
        Me.txtPeriod.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPeriod.MaxLength = 9
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(176, 22)
        Me.txtPeriod.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(607, 127)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(176, 39)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Values.ExtraText = ""
        Me.btnCancel.Values.Image = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnCancel.Values.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(607, 41)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(175, 39)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'labCustomPeriod
        '
        Me.labCustomPeriod.Location = New System.Drawing.Point(72, 146)
        Me.labCustomPeriod.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.labCustomPeriod.Name = "labCustomPeriod"
        Me.labCustomPeriod.Size = New System.Drawing.Size(118, 20)
        Me.labCustomPeriod.TabIndex = 1
        Me.labCustomPeriod.Text = "Custom Period"
        Me.labCustomPeriod.Values.ExtraText = ""
        Me.labCustomPeriod.Values.Image = Nothing
        Me.labCustomPeriod.Values.Text = "Custom Period"
        '
        'lbCurrentPeriod
        '
        Me.lbCurrentPeriod.Location = New System.Drawing.Point(72, 91)
        Me.lbCurrentPeriod.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lbCurrentPeriod.Name = "lbCurrentPeriod"
        Me.lbCurrentPeriod.Size = New System.Drawing.Size(117, 20)
        Me.lbCurrentPeriod.TabIndex = 1
        Me.lbCurrentPeriod.Text = "Current Period"
        Me.lbCurrentPeriod.Values.ExtraText = ""
        Me.lbCurrentPeriod.Values.Image = Nothing
        Me.lbCurrentPeriod.Values.Text = "Current Period"
        '
        'labOriginalPeriod
        '
        Me.labOriginalPeriod.Location = New System.Drawing.Point(72, 41)
        Me.labOriginalPeriod.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.labOriginalPeriod.Name = "labOriginalPeriod"
        Me.labOriginalPeriod.Size = New System.Drawing.Size(119, 20)
        Me.labOriginalPeriod.TabIndex = 0
        Me.labOriginalPeriod.Text = "Original Period"
        Me.labOriginalPeriod.Values.ExtraText = ""
        Me.labOriginalPeriod.Values.Image = Nothing
        Me.labOriginalPeriod.Values.Text = "Original Period"
        '
        'ReversalPeriod
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(836, 228)
        Me.Controls.Add(Me.KryptonPanel)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "ReversalPeriod"
        Me.Text = "ReversalPeriod"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lbCurrentPeriod As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents labOriginalPeriod As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents labCustomPeriod As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
End Class
