Namespace PS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ODUI
    Inherits UIGenPart

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.key = New System.Windows.Forms.Panel
        Me.ODLink = New CYTERIA.UI.QueryLink
        Me.UserIdTextBox = New System.Windows.Forms.TextBox
        Me.ODBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.PrintDrvTextBox = New System.Windows.Forms.TextBox
        Me.RoleIdTextBox = New System.Windows.Forms.TextBox
        Me.WorkDrvTextBox = New System.Windows.Forms.TextBox
        Me.LangTextBox = New System.Windows.Forms.TextBox
        Me.USERID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ODNAME = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LANG = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ROLEID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PRINTDRV = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TRANSDRV = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.WORKDRV = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TransDrvTextBox = New System.Windows.Forms.TextBox
        Me.OPLink = New CYTERIA.UI.QueryLink
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        Me.key.SuspendLayout()
        CType(Me.ODBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.OPLink)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.PrintDrvTextBox)
        Me.WP.Controls.Add(Me.TransDrvTextBox)
        Me.WP.Controls.Add(Me.WORKDRV)
        Me.WP.Controls.Add(Me.TRANSDRV)
        Me.WP.Controls.Add(Me.PRINTDRV)
        Me.WP.Controls.Add(Me.ROLEID)
        Me.WP.Controls.Add(Me.LANG)
        Me.WP.Controls.Add(Me.ODNAME)
        Me.WP.Controls.Add(Me.USERID)
        Me.WP.Controls.Add(Me.LangTextBox)
        Me.WP.Controls.Add(Me.WorkDrvTextBox)
        Me.WP.Controls.Add(Me.RoleIdTextBox)
        Me.WP.Controls.Add(Me.NameTextBox)
        Me.WP.Size = New System.Drawing.Size(922, 614)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(924, 700)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.ODLink)
        Me.key.Controls.Add(Me.UserIdTextBox)
        Me.key.Location = New System.Drawing.Point(322, 76)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(313, 28)
        Me.key.TabIndex = 1
        '
        'ODLink
        '
        Me.ODLink.AutoSize = True
        Me.ODLink.BackColor = System.Drawing.Color.Transparent
        Me.ODLink.DescriptionLabel = Nothing
        Me.ODLink.LinkLabel = Nothing
        Me.ODLink.LinkSourceCode = "OD"
        Me.ODLink.LinkTextBox = Me.UserIdTextBox
        Me.ODLink.Location = New System.Drawing.Point(104, 5)
        Me.ODLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ODLink.Name = "ODLink"
        Me.ODLink.Prompt = "Select Operator Code"
        Me.ODLink.Size = New System.Drawing.Size(29, 18)
        Me.ODLink.TabIndex = 2
        Me.ODLink.TabStop = False
        '
        'UserIdTextBox
        '
        Me.UserIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UserIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "UserId", True))
        Me.UserIdTextBox.Location = New System.Drawing.Point(4, 3)
        Me.UserIdTextBox.MaxLength = 3
        Me.UserIdTextBox.Name = "UserIdTextBox"
        Me.UserIdTextBox.Size = New System.Drawing.Size(100, 22)
        Me.UserIdTextBox.TabIndex = 1
        '
        'ODBindingSource
        '
        Me.ODBindingSource.DataSource = GetType(velvatix.Security.PS.OD)
        '
        'NameTextBox
        '
        Me.NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "Name", True))
        Me.NameTextBox.Location = New System.Drawing.Point(325, 110)
        Me.NameTextBox.MaxLength = 50
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(310, 22)
        Me.NameTextBox.TabIndex = 2
        '
        'PrintDrvTextBox
        '
        Me.PrintDrvTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "PrintDrv", True))
        Me.PrintDrvTextBox.Location = New System.Drawing.Point(325, 253)
        Me.PrintDrvTextBox.MaxLength = 50
        Me.PrintDrvTextBox.Name = "PrintDrvTextBox"
        Me.PrintDrvTextBox.Size = New System.Drawing.Size(310, 22)
        Me.PrintDrvTextBox.TabIndex = 5
        '
        'RoleIdTextBox
        '
        Me.RoleIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.RoleIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "RoleId", True))
        Me.RoleIdTextBox.Location = New System.Drawing.Point(325, 191)
        Me.RoleIdTextBox.MaxLength = 5
        Me.RoleIdTextBox.Name = "RoleIdTextBox"
        Me.RoleIdTextBox.Size = New System.Drawing.Size(101, 22)
        Me.RoleIdTextBox.TabIndex = 4
        '
        'WorkDrvTextBox
        '
        Me.WorkDrvTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "WorkDrv", True))
        Me.WorkDrvTextBox.Location = New System.Drawing.Point(325, 311)
        Me.WorkDrvTextBox.MaxLength = 50
        Me.WorkDrvTextBox.Name = "WorkDrvTextBox"
        Me.WorkDrvTextBox.Size = New System.Drawing.Size(310, 22)
        Me.WorkDrvTextBox.TabIndex = 7
        '
        'LangTextBox
        '
        Me.LangTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LangTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "Lang", True))
        Me.LangTextBox.Location = New System.Drawing.Point(325, 137)
        Me.LangTextBox.MaxLength = 2
        Me.LangTextBox.Name = "LangTextBox"
        Me.LangTextBox.Size = New System.Drawing.Size(101, 22)
        Me.LangTextBox.TabIndex = 3
        '
        'USERID
        '
        Me.USERID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.USERID.Location = New System.Drawing.Point(27, 85)
        Me.USERID.Name = "USERID"
        Me.USERID.Size = New System.Drawing.Size(80, 20)
        Me.USERID.TabIndex = 0
        Me.USERID.TabStop = False
        Me.USERID.Text = "User Code"
        Me.USERID.Values.ExtraText = ""
        Me.USERID.Values.Image = Nothing
        Me.USERID.Values.Text = "User Code"
        '
        'ODNAME
        '
        Me.ODNAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ODNAME.Location = New System.Drawing.Point(27, 115)
        Me.ODNAME.Name = "ODNAME"
        Me.ODNAME.Size = New System.Drawing.Size(84, 20)
        Me.ODNAME.TabIndex = 0
        Me.ODNAME.TabStop = False
        Me.ODNAME.Text = "User Name"
        Me.ODNAME.Values.ExtraText = ""
        Me.ODNAME.Values.Image = Nothing
        Me.ODNAME.Values.Text = "User Name"
        '
        'LANG
        '
        Me.LANG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LANG.Location = New System.Drawing.Point(27, 142)
        Me.LANG.Name = "LANG"
        Me.LANG.Size = New System.Drawing.Size(75, 20)
        Me.LANG.TabIndex = 0
        Me.LANG.TabStop = False
        Me.LANG.Text = "Language"
        Me.LANG.Values.ExtraText = ""
        Me.LANG.Values.Image = Nothing
        Me.LANG.Values.Text = "Language"
        '
        'ROLEID
        '
        Me.ROLEID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ROLEID.Location = New System.Drawing.Point(27, 196)
        Me.ROLEID.Name = "ROLEID"
        Me.ROLEID.Size = New System.Drawing.Size(86, 20)
        Me.ROLEID.TabIndex = 0
        Me.ROLEID.TabStop = False
        Me.ROLEID.Text = "User Group"
        Me.ROLEID.Values.ExtraText = ""
        Me.ROLEID.Values.Image = Nothing
        Me.ROLEID.Values.Text = "User Group"
        '
        'PRINTDRV
        '
        Me.PRINTDRV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PRINTDRV.Location = New System.Drawing.Point(27, 258)
        Me.PRINTDRV.Name = "PRINTDRV"
        Me.PRINTDRV.Size = New System.Drawing.Size(102, 20)
        Me.PRINTDRV.TabIndex = 0
        Me.PRINTDRV.TabStop = False
        Me.PRINTDRV.Text = "Print Directory"
        Me.PRINTDRV.Values.ExtraText = ""
        Me.PRINTDRV.Values.Image = Nothing
        Me.PRINTDRV.Values.Text = "Print Directory"
        '
        'TRANSDRV
        '
        Me.TRANSDRV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TRANSDRV.Location = New System.Drawing.Point(27, 287)
        Me.TRANSDRV.Name = "TRANSDRV"
        Me.TRANSDRV.Size = New System.Drawing.Size(126, 20)
        Me.TRANSDRV.TabIndex = 0
        Me.TRANSDRV.TabStop = False
        Me.TRANSDRV.Text = "Transfer Directory"
        Me.TRANSDRV.Values.ExtraText = ""
        Me.TRANSDRV.Values.Image = Nothing
        Me.TRANSDRV.Values.Text = "Transfer Directory"
        '
        'WORKDRV
        '
        Me.WORKDRV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WORKDRV.Location = New System.Drawing.Point(27, 316)
        Me.WORKDRV.Name = "WORKDRV"
        Me.WORKDRV.Size = New System.Drawing.Size(126, 20)
        Me.WORKDRV.TabIndex = 0
        Me.WORKDRV.TabStop = False
        Me.WORKDRV.Text = "Working Directory"
        Me.WORKDRV.Values.ExtraText = ""
        Me.WORKDRV.Values.Image = Nothing
        Me.WORKDRV.Values.Text = "Working Directory"
        '
        'TransDrvTextBox
        '
        Me.TransDrvTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ODBindingSource, "TransDrv", True))
        Me.TransDrvTextBox.Location = New System.Drawing.Point(325, 282)
        Me.TransDrvTextBox.Name = "TransDrvTextBox"
        Me.TransDrvTextBox.Size = New System.Drawing.Size(310, 22)
        Me.TransDrvTextBox.TabIndex = 6
        '
        'OPLink
        '
        Me.OPLink.AutoSize = True
        Me.OPLink.BackColor = System.Drawing.Color.Transparent
        Me.OPLink.DescriptionLabel = Nothing
        Me.OPLink.LinkLabel = Nothing
        Me.OPLink.LinkSourceCode = "OG"
        Me.OPLink.LinkTextBox = Me.RoleIdTextBox
        Me.OPLink.Location = New System.Drawing.Point(427, 193)
        Me.OPLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OPLink.Name = "OPLink"
        Me.OPLink.Prompt = "Select Operator Group"
        Me.OPLink.Size = New System.Drawing.Size(29, 18)
        Me.OPLink.TabIndex = 8
        Me.OPLink.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.ODBindingSource
        '
        'ODUI
        '
        Me.Name = "ODUI"
        Me.Size = New System.Drawing.Size(924, 700)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ODBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents UserIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ODBindingSource As BindingSource
    Friend WithEvents PrintDrvTextBox As TextBox
    Friend WithEvents WorkDrvTextBox As TextBox
    Friend WithEvents LangTextBox As TextBox
    Friend WithEvents RoleIdTextBox As TextBox
    Friend WithEvents NameTextBox As TextBox
    Friend WithEvents WORKDRV As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TRANSDRV As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PRINTDRV As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ROLEID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LANG As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ODNAME As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents USERID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TransDrvTextBox As TextBox
    Friend WithEvents OPLink As CYTERIA.UI.QueryLink
    Friend WithEvents ODLink As CYTERIA.UI.QueryLink
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
End Namespace
