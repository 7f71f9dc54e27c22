Namespace PS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OGUI
    Inherits UIGenPart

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OGUI))
        Me.key = New System.Windows.Forms.Panel()
        Me.QueryLink1 = New QueryLink()
        Me.RoleIdTextBox = New System.Windows.Forms.TextBox()
        Me.OGBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RoleNameTextBox = New System.Windows.Forms.TextBox()
        Me.PassLenTextBox = New System.Windows.Forms.TextBox()
        Me.PasIntervalTextBox = New System.Windows.Forms.TextBox()
        Me.RoleId = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.RoleName = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.PassLen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.PassInterval = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        Me.key.SuspendLayout()
        CType(Me.OGBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.PassInterval)
        Me.WP.Controls.Add(Me.PassLen)
        Me.WP.Controls.Add(Me.RoleName)
        Me.WP.Controls.Add(Me.RoleId)
        Me.WP.Controls.Add(Me.PasIntervalTextBox)
        Me.WP.Controls.Add(Me.PassLenTextBox)
        Me.WP.Controls.Add(Me.RoleNameTextBox)
        Me.WP.Controls.Add(Me.key)
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        '
        'btnNext
        '
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        '
        'btnQuery
        '
        Me.btnQuery.Image = CType(resources.GetObject("btnQuery.Image"), System.Drawing.Image)
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.RoleIdTextBox)
        Me.key.Location = New System.Drawing.Point(357, 29)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(379, 27)
        Me.key.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.AutoSize = True
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "OG"
        Me.QueryLink1.LinkTextBox = Me.RoleIdTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(110, 4)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(29, 18)
        Me.QueryLink1.TabIndex = 3
        Me.QueryLink1.TabStop = False
        '
        'RoleIdTextBox
        '
        Me.RoleIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.RoleIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OGBindingSource, "RoleId", True))
        Me.RoleIdTextBox.Location = New System.Drawing.Point(3, 3)
        Me.RoleIdTextBox.MaxLength = 5
        Me.RoleIdTextBox.Name = "RoleIdTextBox"
        Me.RoleIdTextBox.Size = New System.Drawing.Size(100, 22)
        Me.RoleIdTextBox.TabIndex = 0
        '
        'OGBindingSource
        '
        Me.OGBindingSource.DataSource = GetType(velvatix.Security.PS.OG)
        '
        'RoleNameTextBox
        '
        Me.RoleNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OGBindingSource, "RoleName", True))
        Me.RoleNameTextBox.Location = New System.Drawing.Point(360, 62)
        Me.RoleNameTextBox.Name = "RoleNameTextBox"
        Me.RoleNameTextBox.Size = New System.Drawing.Size(376, 22)
        Me.RoleNameTextBox.TabIndex = 1
        '
        'PassLenTextBox
        '
        Me.PassLenTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OGBindingSource, "PassLen", True))
        Me.PassLenTextBox.Location = New System.Drawing.Point(360, 108)
        Me.PassLenTextBox.Name = "PassLenTextBox"
        Me.PassLenTextBox.Size = New System.Drawing.Size(44, 22)
        Me.PassLenTextBox.TabIndex = 2
        '
        'PasIntervalTextBox
        '
        Me.PasIntervalTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OGBindingSource, "PasInterval", True))
        Me.PasIntervalTextBox.Location = New System.Drawing.Point(360, 134)
        Me.PasIntervalTextBox.Name = "PasIntervalTextBox"
        Me.PasIntervalTextBox.Size = New System.Drawing.Size(44, 22)
        Me.PasIntervalTextBox.TabIndex = 3
        '
        'RoleId
        '
        Me.RoleId.Location = New System.Drawing.Point(20, 34)
        Me.RoleId.Name = "RoleId"
        Me.RoleId.Size = New System.Drawing.Size(112, 20)
        Me.RoleId.TabIndex = 9
        Me.RoleId.TabStop = False
        Me.RoleId.Text = "Operator Group"
        Me.RoleId.Values.ExtraText = ""
        Me.RoleId.Values.Image = Nothing
        Me.RoleId.Values.Text = "Operator Group"
        '
        'RoleName
        '
        Me.RoleName.Location = New System.Drawing.Point(20, 64)
        Me.RoleName.Name = "RoleName"
        Me.RoleName.Size = New System.Drawing.Size(112, 20)
        Me.RoleName.TabIndex = 9
        Me.RoleName.TabStop = False
        Me.RoleName.Text = "Operator Group"
        Me.RoleName.Values.ExtraText = ""
        Me.RoleName.Values.Image = Nothing
        Me.RoleName.Values.Text = "Operator Group"
        '
        'PassLen
        '
        Me.PassLen.Location = New System.Drawing.Point(20, 110)
        Me.PassLen.Name = "PassLen"
        Me.PassLen.Size = New System.Drawing.Size(180, 20)
        Me.PassLen.TabIndex = 10
        Me.PassLen.TabStop = False
        Me.PassLen.Text = "Password Minimum lenght"
        Me.PassLen.Values.ExtraText = ""
        Me.PassLen.Values.Image = Nothing
        Me.PassLen.Values.Text = "Password Minimum lenght"
        '
        'PassInterval
        '
        Me.PassInterval.Location = New System.Drawing.Point(20, 136)
        Me.PassInterval.Name = "PassInterval"
        Me.PassInterval.Size = New System.Drawing.Size(149, 20)
        Me.PassInterval.TabIndex = 10
        Me.PassInterval.TabStop = False
        Me.PassInterval.Text = "Password valid within"
        Me.PassInterval.Values.ExtraText = ""
        Me.PassInterval.Values.Image = Nothing
        Me.PassInterval.Values.Text = "Password valid within"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.OGBindingSource
        '
        'OGUI
        '
        Me.Name = "OGUI"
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
        CType(Me.OGBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents PassInterval As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PassLen As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents RoleName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents RoleId As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PasIntervalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OGBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents PassLenTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RoleNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RoleIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents QueryLink1 As QueryLink

End Class
End Namespace
