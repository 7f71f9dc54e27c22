Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LIUI
    Inherits UIGenPart

    'Component overrides dispose to clean up the component list. 
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer 
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer 
    'It can be modified using the Component Designer.  Do not modify it 
    'using the code editor. 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim LiCodeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Interface_FromLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim DescriptnLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim UpdatedLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LIBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LiCodeTextBox = New System.Windows.Forms.TextBox()
        Me.LookUpTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptnTextBox = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.UpdatedTextBox = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.key = New System.Windows.Forms.Panel()
        Me.QueryLink1 = New QueryLink()
        Me.readonly1 = New System.Windows.Forms.Panel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.QueryLink2 = New QueryLink()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.CmsGridEx1 = New cmsGridEx(Me.components)
        LiCodeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Interface_FromLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        DescriptnLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        UpdatedLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.LIBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.readonly1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.KryptonPanel2)
        Me.WP.Controls.Add(Me.KryptonPanel1)
        Me.WP.TabIndex = 0
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'LiCodeLabel
        '
        LiCodeLabel.Location = New System.Drawing.Point(41, 44)
        LiCodeLabel.Name = "LiCodeLabel"
        LiCodeLabel.Size = New System.Drawing.Size(50, 19)
        LiCodeLabel.TabIndex = 0
        LiCodeLabel.Text = "Li Code:"
        LiCodeLabel.Values.ExtraText = ""
        LiCodeLabel.Values.Image = Nothing
        LiCodeLabel.Values.Text = "Li Code:"
        '
        'Interface_FromLabel
        '
        Interface_FromLabel.Location = New System.Drawing.Point(41, 87)
        Interface_FromLabel.Name = "Interface_FromLabel"
        Interface_FromLabel.Size = New System.Drawing.Size(83, 19)
        Interface_FromLabel.TabIndex = 2
        Interface_FromLabel.Text = "Interface From"
        Interface_FromLabel.Values.ExtraText = ""
        Interface_FromLabel.Values.Image = Nothing
        Interface_FromLabel.Values.Text = "Interface From"
        '
        'DescriptnLabel
        '
        DescriptnLabel.Location = New System.Drawing.Point(41, 129)
        DescriptnLabel.Name = "DescriptnLabel"
        DescriptnLabel.Size = New System.Drawing.Size(60, 19)
        DescriptnLabel.TabIndex = 4
        DescriptnLabel.Text = "Descriptn:"
        DescriptnLabel.Values.ExtraText = ""
        DescriptnLabel.Values.Image = Nothing
        DescriptnLabel.Values.Text = "Descriptn:"
        '
        'UpdatedLabel
        '
        UpdatedLabel.Location = New System.Drawing.Point(3, 15)
        UpdatedLabel.Name = "UpdatedLabel"
        UpdatedLabel.Size = New System.Drawing.Size(56, 19)
        UpdatedLabel.TabIndex = 6
        UpdatedLabel.Text = "Updated:"
        UpdatedLabel.Values.ExtraText = ""
        UpdatedLabel.Values.Image = Nothing
        UpdatedLabel.Values.Text = "Updated:"
        '
        'LIBindingSource
        '
        Me.LIBindingSource.DataSource = GetType(CYTERIA.BO.LA.LI)
        '
        'LiCodeTextBox
        '
        Me.LiCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LiCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LIBindingSource, "LiCode", True))
        Me.LiCodeTextBox.Location = New System.Drawing.Point(98, 12)
        Me.LiCodeTextBox.MaxLength = 5
        Me.LiCodeTextBox.Name = "LiCodeTextBox"
        Me.LiCodeTextBox.Size = New System.Drawing.Size(100, 22)
        Me.LiCodeTextBox.TabIndex = 1
        '
        'LookUpTextBox
        '
        Me.LookUpTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LIBindingSource, "LookUp", True))
        Me.LookUpTextBox.Location = New System.Drawing.Point(325, 84)
        Me.LookUpTextBox.Name = "LookUpTextBox"
        Me.LookUpTextBox.Size = New System.Drawing.Size(100, 22)
        Me.LookUpTextBox.TabIndex = 2
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LIBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(325, 129)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(581, 22)
        Me.DescriptnTextBox.TabIndex = 3
        '
        'UpdatedTextBox
        '
        Me.UpdatedTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LIBindingSource, "Updated", True))
        Me.UpdatedTextBox.Location = New System.Drawing.Point(87, 12)
        Me.UpdatedTextBox.Name = "UpdatedTextBox"
        Me.UpdatedTextBox.Size = New System.Drawing.Size(100, 22)
        Me.UpdatedTextBox.TabIndex = 7
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.LiCodeTextBox)
        Me.key.Location = New System.Drawing.Point(227, 29)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(340, 40)
        Me.key.TabIndex = 1
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "LI"
        Me.QueryLink1.LinkTextBox = Me.LiCodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(204, 12)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabIndex = 2
        Me.QueryLink1.TabStop = False
        '
        'readonly1
        '
        Me.readonly1.BackColor = System.Drawing.Color.Transparent
        Me.readonly1.Controls.Add(Me.UpdatedTextBox)
        Me.readonly1.Controls.Add(UpdatedLabel)
        Me.readonly1.Location = New System.Drawing.Point(716, 30)
        Me.readonly1.Name = "readonly1"
        Me.readonly1.Size = New System.Drawing.Size(190, 39)
        Me.readonly1.TabIndex = 9
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.LIBindingSource
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.QueryLink2)
        Me.KryptonPanel1.Controls.Add(Me.key)
        Me.KryptonPanel1.Controls.Add(Me.readonly1)
        Me.KryptonPanel1.Controls.Add(LiCodeLabel)
        Me.KryptonPanel1.Controls.Add(Me.LookUpTextBox)
        Me.KryptonPanel1.Controls.Add(DescriptnLabel)
        Me.KryptonPanel1.Controls.Add(Interface_FromLabel)
        Me.KryptonPanel1.Controls.Add(Me.DescriptnTextBox)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(958, 184)
        Me.KryptonPanel1.TabIndex = 10
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "LIMODULE"
        Me.QueryLink2.LinkTextBox = Me.LookUpTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(431, 84)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink2.TabIndex = 2
        Me.QueryLink2.TabStop = False
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonPanel2.Controls.Add(Me.GridEX1)
        Me.KryptonPanel2.Location = New System.Drawing.Point(18, 204)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel2.Size = New System.Drawing.Size(914, 342)
        Me.KryptonPanel2.TabIndex = 11
        '
        'GridEX1
        '
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.Location = New System.Drawing.Point(0, 0)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(914, 342)
        Me.GridEX1.TabIndex = 0
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'LIUI
        '
        Me.Name = "LIUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.LIBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.readonly1.ResumeLayout(False)
        Me.readonly1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LiCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LIBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents UpdatedTextBox As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents DescriptnTextBox As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents LookUpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents readonly1 As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents QueryLink2 As QueryLink
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents CmsGridEx1 As cmsGridEx
End Class
End Namespace
