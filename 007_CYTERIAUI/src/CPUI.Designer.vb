<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPUI
    Inherits velvatix.UI.UIPart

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPUI))
        Me.OLDPASS = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NEWPASS1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NEWPASS2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtOldPass = New System.Windows.Forms.TextBox
        Me.txtNewPass = New System.Windows.Forms.TextBox
        Me.txtNewPass2 = New System.Windows.Forms.TextBox
        Me.btnChangePassword = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.btnChangePassword)
        Me.Part.Panel.Controls.Add(Me.txtNewPass2)
        Me.Part.Panel.Controls.Add(Me.txtNewPass)
        Me.Part.Panel.Controls.Add(Me.txtOldPass)
        Me.Part.Panel.Controls.Add(Me.NEWPASS2)
        Me.Part.Panel.Controls.Add(Me.NEWPASS1)
        Me.Part.Panel.Controls.Add(Me.OLDPASS)
        Me.Part.Size = New System.Drawing.Size(448, 317)
        '
        'Part.ValuesPrimary
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        '
        'Part.ValuesSecondary
        '
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnFirst
        '
        Me.btnFirst.Visible = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Visible = False
        '
        'btnLast
        '
        Me.btnLast.Visible = False
        '
        'OLDPASS
        '
        Me.OLDPASS.Location = New System.Drawing.Point(33, 39)
        Me.OLDPASS.Name = "OLDPASS"
        Me.OLDPASS.Size = New System.Drawing.Size(119, 20)
        Me.OLDPASS.TabIndex = 0
        Me.OLDPASS.Text = "My old password"
        Me.OLDPASS.Values.ExtraText = ""
        Me.OLDPASS.Values.Image = Nothing
        Me.OLDPASS.Values.Text = "My old password"
        '
        'NEWPASS1
        '
        Me.NEWPASS1.Location = New System.Drawing.Point(33, 79)
        Me.NEWPASS1.Name = "NEWPASS1"
        Me.NEWPASS1.Size = New System.Drawing.Size(126, 20)
        Me.NEWPASS1.TabIndex = 1
        Me.NEWPASS1.Text = "My new password"
        Me.NEWPASS1.Values.ExtraText = ""
        Me.NEWPASS1.Values.Image = Nothing
        Me.NEWPASS1.Values.Text = "My new password"
        '
        'NEWPASS2
        '
        Me.NEWPASS2.Location = New System.Drawing.Point(33, 116)
        Me.NEWPASS2.Name = "NEWPASS2"
        Me.NEWPASS2.Size = New System.Drawing.Size(163, 20)
        Me.NEWPASS2.TabIndex = 2
        Me.NEWPASS2.Text = "Re-enter new password"
        Me.NEWPASS2.Values.ExtraText = ""
        Me.NEWPASS2.Values.Image = Nothing
        Me.NEWPASS2.Values.Text = "Re-enter new password"
        '
        'txtOldPass
        '
        Me.txtOldPass.Location = New System.Drawing.Point(231, 37)
        Me.txtOldPass.Name = "txtOldPass"
        Me.txtOldPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(88)
        Me.txtOldPass.Size = New System.Drawing.Size(171, 22)
        Me.txtOldPass.TabIndex = 3
        '
        'txtNewPass
        '
        Me.txtNewPass.Location = New System.Drawing.Point(231, 77)
        Me.txtNewPass.Name = "txtNewPass"
        Me.txtNewPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(88)
        Me.txtNewPass.Size = New System.Drawing.Size(171, 22)
        Me.txtNewPass.TabIndex = 4
        '
        'txtNewPass2
        '
        Me.txtNewPass2.Location = New System.Drawing.Point(231, 114)
        Me.txtNewPass2.Name = "txtNewPass2"
        Me.txtNewPass2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(88)
        Me.txtNewPass2.Size = New System.Drawing.Size(171, 22)
        Me.txtNewPass2.TabIndex = 5
        '
        'btnChangePassword
        '
        Me.btnChangePassword.Location = New System.Drawing.Point(272, 173)
        Me.btnChangePassword.Name = "btnChangePassword"
        Me.btnChangePassword.Size = New System.Drawing.Size(130, 25)
        Me.btnChangePassword.TabIndex = 6
        Me.btnChangePassword.Text = "Change Password"
        Me.btnChangePassword.Values.ExtraText = ""
        Me.btnChangePassword.Values.Image = Nothing
        Me.btnChangePassword.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnChangePassword.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnChangePassword.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnChangePassword.Values.Text = "Change Password"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CPUI
        '
        Me.Name = "CPUI"
        Me.Size = New System.Drawing.Size(448, 317)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnChangePassword As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtNewPass2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNewPass As System.Windows.Forms.TextBox
    Friend WithEvents txtOldPass As System.Windows.Forms.TextBox
    Friend WithEvents NEWPASS2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NEWPASS1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OLDPASS As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
