<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.UsernameTextBox = New System.Windows.Forms.TextBox
        Me.PasswordTextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Cancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.OK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lbPassword = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbUserName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LoginHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.defaultDB = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbServer = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoginHeader.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoginHeader.Panel.SuspendLayout()
        Me.LoginHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'UsernameTextBox
        '
        Me.UsernameTextBox.Location = New System.Drawing.Point(173, 22)
        Me.UsernameTextBox.Name = "UsernameTextBox"
        Me.UsernameTextBox.Size = New System.Drawing.Size(210, 20)
        Me.UsernameTextBox.TabIndex = 1
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(173, 59)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(210, 20)
        Me.PasswordTextBox.TabIndex = 3
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Cancel
        '
        Me.Cancel.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(288, 132)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.Cancel.Size = New System.Drawing.Size(95, 25)
        Me.Cancel.TabIndex = 9
        Me.Cancel.Values.Text = "Cancel"
        '
        'OK
        '
        Me.OK.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.OK.Location = New System.Drawing.Point(173, 132)
        Me.OK.Name = "OK"
        Me.OK.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.OK.Size = New System.Drawing.Size(89, 25)
        Me.OK.TabIndex = 8
        Me.OK.Values.Text = "OK"
        '
        'lbPassword
        '
        Me.lbPassword.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.lbPassword.Location = New System.Drawing.Point(27, 53)
        Me.lbPassword.Name = "lbPassword"
        Me.lbPassword.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.lbPassword.Size = New System.Drawing.Size(57, 19)
        Me.lbPassword.TabIndex = 7
        Me.lbPassword.Values.Text = "Password"
        '
        'lbUserName
        '
        Me.lbUserName.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.lbUserName.Location = New System.Drawing.Point(27, 16)
        Me.lbUserName.Name = "lbUserName"
        Me.lbUserName.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.lbUserName.Size = New System.Drawing.Size(65, 19)
        Me.lbUserName.TabIndex = 6
        Me.lbUserName.Values.Text = "User Name"
        '
        'LoginHeader
        '
        Me.LoginHeader.CollapseTarget = ComponentFactory.Krypton.Toolkit.HeaderGroupCollapsedTarget.CollapsedToPrimary
        Me.LoginHeader.GroupBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.LoginHeader.GroupBorderStyle = CType(58, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.LoginHeader.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.DockActive
        Me.LoginHeader.HeaderStyleSecondary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.LoginHeader.HeaderVisibleSecondary = False
        Me.LoginHeader.Location = New System.Drawing.Point(0, 0)
        Me.LoginHeader.Name = "LoginHeader"
        Me.LoginHeader.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        '
        'LoginHeader.Panel
        '
        Me.LoginHeader.Panel.Controls.Add(Me.KryptonBorderEdge1)
        Me.LoginHeader.Panel.Controls.Add(Me.defaultDB)
        Me.LoginHeader.Panel.Controls.Add(Me.Cancel)
        Me.LoginHeader.Panel.Controls.Add(Me.UsernameTextBox)
        Me.LoginHeader.Panel.Controls.Add(Me.OK)
        Me.LoginHeader.Panel.Controls.Add(Me.PasswordTextBox)
        Me.LoginHeader.Panel.Controls.Add(Me.lbServer)
        Me.LoginHeader.Panel.Controls.Add(Me.lbPassword)
        Me.LoginHeader.Panel.Controls.Add(Me.lbUserName)
        Me.LoginHeader.Size = New System.Drawing.Size(432, 208)
        Me.LoginHeader.StateCommon.HeaderPrimary.Border.Color1 = System.Drawing.Color.MidnightBlue
        Me.LoginHeader.StateCommon.HeaderPrimary.Border.DrawBorders = CType(((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.LoginHeader.StateCommon.HeaderPrimary.Border.ImageStyle = ComponentFactory.Krypton.Toolkit.PaletteImageStyle.Inherit
        Me.LoginHeader.StateCommon.HeaderPrimary.Border.Rounding = 5
        Me.LoginHeader.StateCommon.HeaderPrimary.Border.Width = 1
        Me.LoginHeader.TabIndex = 8
        Me.LoginHeader.ValuesPrimary.Heading = "Login"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.BorderStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBorderStyle)
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(173, 117)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(210, 1)
        Me.KryptonBorderEdge1.TabIndex = 12
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'defaultDB
        '
        Me.defaultDB.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.defaultDB.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.defaultDB.Location = New System.Drawing.Point(168, 97)
        Me.defaultDB.Name = "defaultDB"
        Me.defaultDB.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.defaultDB.Size = New System.Drawing.Size(64, 19)
        Me.defaultDB.TabIndex = 11
        Me.defaultDB.UseMnemonic = False
        Me.defaultDB.Values.Text = "Default DB"
        '
        'lbServer
        '
        Me.lbServer.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.lbServer.Location = New System.Drawing.Point(27, 90)
        Me.lbServer.Name = "lbServer"
        Me.lbServer.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.lbServer.Size = New System.Drawing.Size(41, 19)
        Me.lbServer.TabIndex = 7
        Me.lbServer.Values.Text = "Server"
        '
        'LoginForm
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(432, 208)
        Me.Controls.Add(Me.LoginHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Please Login"
        Me.TransparencyKey = System.Drawing.SystemColors.Control
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoginHeader.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoginHeader.Panel.ResumeLayout(False)
        Me.LoginHeader.Panel.PerformLayout()
        Me.LoginHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lbPassword As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbUserName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Cancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents OK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents LoginHeader As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents defaultDB As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbServer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
End Class
