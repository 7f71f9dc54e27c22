Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TODL
    Inherits KryptonForm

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
        Me.BodyPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FileLookup = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FromTextBox = New System.Windows.Forms.TextBox()
        Me.ToTextBox = New System.Windows.Forms.TextBox()
        Me.FileTextBox = New System.Windows.Forms.TextBox()
        Me.ConfirmPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.CloseButton = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ExportButton = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.BodyPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyPanel.SuspendLayout()
        CType(Me.ConfirmPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConfirmPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.FileLookup)
        Me.BodyPanel.Controls.Add(Me.KryptonLabel3)
        Me.BodyPanel.Controls.Add(Me.KryptonLabel2)
        Me.BodyPanel.Controls.Add(Me.KryptonLabel1)
        Me.BodyPanel.Controls.Add(Me.FromTextBox)
        Me.BodyPanel.Controls.Add(Me.ToTextBox)
        Me.BodyPanel.Controls.Add(Me.FileTextBox)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(0, 0)
        Me.BodyPanel.Name = "BodyPanel"
        Me.BodyPanel.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.BodyPanel.Size = New System.Drawing.Size(589, 231)
        Me.BodyPanel.TabIndex = 0
        '
        'FileLookup
        '
        Me.FileLookup.Location = New System.Drawing.Point(516, 30)
        Me.FileLookup.Name = "FileLookup"
        Me.FileLookup.Size = New System.Drawing.Size(18, 19)
        Me.FileLookup.TabIndex = 7
        Me.FileLookup.TabStop = False
        Me.FileLookup.Text = "..."
        Me.FileLookup.Values.ExtraText = ""
        Me.FileLookup.Values.Image = Nothing
        Me.FileLookup.Values.Text = "..."
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(25, 31)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(95, 19)
        Me.KryptonLabel3.TabIndex = 6
        Me.KryptonLabel3.TabStop = False
        Me.KryptonLabel3.Text = "Export File Name"
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "Export File Name"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(25, 103)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(23, 19)
        Me.KryptonLabel2.TabIndex = 5
        Me.KryptonLabel2.TabStop = False
        Me.KryptonLabel2.Text = "To"
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "To"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(25, 77)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(65, 19)
        Me.KryptonLabel1.TabIndex = 4
        Me.KryptonLabel1.TabStop = False
        Me.KryptonLabel1.Text = "Code From"
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "Code From"
        '
        'FromTextBox
        '
        Me.FromTextBox.Location = New System.Drawing.Point(155, 75)
        Me.FromTextBox.Name = "FromTextBox"
        Me.FromTextBox.Size = New System.Drawing.Size(97, 20)
        Me.FromTextBox.TabIndex = 2
        Me.FromTextBox.Text = "0"
        '
        'ToTextBox
        '
        Me.ToTextBox.Location = New System.Drawing.Point(155, 101)
        Me.ToTextBox.Name = "ToTextBox"
        Me.ToTextBox.Size = New System.Drawing.Size(97, 20)
        Me.ToTextBox.TabIndex = 3
        Me.ToTextBox.Text = "z"
        '
        'FileTextBox
        '
        Me.FileTextBox.Location = New System.Drawing.Point(155, 30)
        Me.FileTextBox.Name = "FileTextBox"
        Me.FileTextBox.Size = New System.Drawing.Size(358, 20)
        Me.FileTextBox.TabIndex = 1
        '
        'ConfirmPanel
        '
        Me.ConfirmPanel.Controls.Add(Me.CloseButton)
        Me.ConfirmPanel.Controls.Add(Me.ExportButton)
        Me.ConfirmPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ConfirmPanel.Location = New System.Drawing.Point(0, 182)
        Me.ConfirmPanel.Name = "ConfirmPanel"
        Me.ConfirmPanel.PanelBackStyle = CType(7, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.ConfirmPanel.Size = New System.Drawing.Size(589, 49)
        Me.ConfirmPanel.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(487, 12)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(90, 25)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "Close"
        Me.CloseButton.Values.ExtraText = ""
        Me.CloseButton.Values.Image = Nothing
        Me.CloseButton.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.CloseButton.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.CloseButton.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.CloseButton.Values.Text = "Close"
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.Location = New System.Drawing.Point(376, 12)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(90, 25)
        Me.ExportButton.TabIndex = 4
        Me.ExportButton.Text = "Export"
        Me.ExportButton.Values.ExtraText = ""
        Me.ExportButton.Values.Image = Nothing
        Me.ExportButton.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.ExportButton.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.ExportButton.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.ExportButton.Values.Text = "Export"
        '
        'TODL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 231)
        Me.Controls.Add(Me.ConfirmPanel)
        Me.Controls.Add(Me.BodyPanel)
        Me.KeyPreview = True
        Me.Name = "TODL"
        Me.Text = "Export to file"
        CType(Me.BodyPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        CType(Me.ConfirmPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConfirmPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BodyPanel As KryptonPanel
    Friend WithEvents ConfirmPanel As KryptonPanel
    Friend WithEvents CloseButton As KryptonButton
    Friend WithEvents ExportButton As KryptonButton
    Friend WithEvents FileLookup As KryptonLinkLabel
    Friend WithEvents KryptonLabel3 As KryptonLabel
    Friend WithEvents KryptonLabel2 As KryptonLabel
    Friend WithEvents KryptonLabel1 As KryptonLabel
    Friend WithEvents FromTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ToTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FileTextBox As System.Windows.Forms.TextBox
End Class
