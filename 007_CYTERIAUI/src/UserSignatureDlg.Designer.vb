<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserSignatureDlg
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.PassTextBox = New System.Windows.Forms.TextBox
        Me.PasswordLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ContactLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ReasonLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ContactTextBox = New System.Windows.Forms.TextBox
        Me.ReasonKryptonTextBox = New System.Windows.Forms.TextBox
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.PassTextBox)
        Me.KryptonPanel1.Controls.Add(Me.PasswordLabel)
        Me.KryptonPanel1.Controls.Add(Me.ContactLabel)
        Me.KryptonPanel1.Controls.Add(Me.ReasonLabel)
        Me.KryptonPanel1.Controls.Add(Me.ContactTextBox)
        Me.KryptonPanel1.Controls.Add(Me.ReasonKryptonTextBox)
        Me.KryptonPanel1.Controls.Add(Me.btnCancel)
        Me.KryptonPanel1.Controls.Add(Me.btnOK)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(760, 270)
        Me.KryptonPanel1.TabIndex = 0
        '
        'PassTextBox
        '
        Me.PassTextBox.Location = New System.Drawing.Point(196, 143)
        Me.PassTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PassTextBox.Name = "PassTextBox"
        Me.PassTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.PassTextBox.Size = New System.Drawing.Size(543, 23)
        Me.PassTextBox.TabIndex = 2
        Me.PassTextBox.UseSystemPasswordChar = True
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Location = New System.Drawing.Point(16, 146)
        Me.PasswordLabel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(74, 20)
        Me.PasswordLabel.TabIndex = 5
        Me.PasswordLabel.Text = "Password"
        Me.PasswordLabel.Values.ExtraText = ""
        Me.PasswordLabel.Values.Image = Nothing
        Me.PasswordLabel.Values.Text = "Password"
        '
        'ContactLabel
        '
        Me.ContactLabel.Location = New System.Drawing.Point(16, 91)
        Me.ContactLabel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ContactLabel.Name = "ContactLabel"
        Me.ContactLabel.Size = New System.Drawing.Size(61, 20)
        Me.ContactLabel.TabIndex = 5
        Me.ContactLabel.Text = "Contact"
        Me.ContactLabel.Values.ExtraText = ""
        Me.ContactLabel.Values.Image = Nothing
        Me.ContactLabel.Values.Text = "Contact"
        '
        'ReasonLabel
        '
        Me.ReasonLabel.Location = New System.Drawing.Point(16, 22)
        Me.ReasonLabel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ReasonLabel.Name = "ReasonLabel"
        Me.ReasonLabel.Size = New System.Drawing.Size(61, 20)
        Me.ReasonLabel.TabIndex = 5
        Me.ReasonLabel.Text = "Reason"
        Me.ReasonLabel.Values.ExtraText = ""
        Me.ReasonLabel.Values.Image = Nothing
        Me.ReasonLabel.Values.Text = "Reason"
        '
        'ContactTextBox
        '
        Me.ContactTextBox.Location = New System.Drawing.Point(196, 91)
        Me.ContactTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ContactTextBox.Name = "ContactTextBox"
        Me.ContactTextBox.Size = New System.Drawing.Size(543, 23)
        Me.ContactTextBox.TabIndex = 1
        Me.ContactTextBox.WordWrap = False
        '
        'ReasonKryptonTextBox
        '
        Me.ReasonKryptonTextBox.Location = New System.Drawing.Point(196, 22)
        Me.ReasonKryptonTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ReasonKryptonTextBox.Multiline = True
        Me.ReasonKryptonTextBox.Name = "ReasonKryptonTextBox"
        Me.ReasonKryptonTextBox.Size = New System.Drawing.Size(543, 58)
        Me.ReasonKryptonTextBox.TabIndex = 0
        Me.ReasonKryptonTextBox.WordWrap = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(607, 206)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(132, 43)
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
        Me.btnOK.Location = New System.Drawing.Point(455, 206)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(127, 43)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'UserSignatureDlg
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(760, 270)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "UserSignatureDlg"
        Me.Text = "GetUserInput"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ReasonKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReasonLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ContactLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ContactTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
