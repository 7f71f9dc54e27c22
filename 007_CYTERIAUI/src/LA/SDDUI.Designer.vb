Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SDDUI
    Inherits UIGenPart

    'UserControl overrides dispose to clean up the component list.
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
        Dim SdCodeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Desc1Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Regex1Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Desc2Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Regex2Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Desc3Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Regex3Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Desc4Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Regex4Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Desc5Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Regex5Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Desc6Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim Regex6Label As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim lbExample As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SDDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SdCodeKryptonTextBox = New System.Windows.Forms.TextBox
        Me.Desc1KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Sample1KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Regex1KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Desc2KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Sample2KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Regex2KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Desc3KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Sample3KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Regex3KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Desc4KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Sample4KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Regex4KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Desc5KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Sample5KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Regex5KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Desc6KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Sample6KryptonTextBox = New System.Windows.Forms.TextBox
        Me.Regex6KryptonTextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.sdCodeLink = New QueryLink
        Me.lbUpdated = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge4 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonBorderEdge5 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Desc1Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Regex1Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Desc2Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Regex2Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Desc3Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Regex3Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Desc4Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Regex4Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Desc5Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Regex5Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Desc6Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Regex6Label = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        lbExample = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.SDDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.KryptonBorderEdge5)
        Me.WP.Controls.Add(Me.KryptonBorderEdge4)
        Me.WP.Controls.Add(Me.KryptonBorderEdge3)
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(Me.lbUpdated)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Regex6Label)
        Me.WP.Controls.Add(Me.Regex6KryptonTextBox)
        Me.WP.Controls.Add(Me.Sample6KryptonTextBox)
        Me.WP.Controls.Add(Desc6Label)
        Me.WP.Controls.Add(Me.Desc6KryptonTextBox)
        Me.WP.Controls.Add(Regex5Label)
        Me.WP.Controls.Add(Me.Regex5KryptonTextBox)
        Me.WP.Controls.Add(Me.Sample5KryptonTextBox)
        Me.WP.Controls.Add(Desc5Label)
        Me.WP.Controls.Add(Me.Desc5KryptonTextBox)
        Me.WP.Controls.Add(Regex4Label)
        Me.WP.Controls.Add(Me.Regex4KryptonTextBox)
        Me.WP.Controls.Add(Me.Sample4KryptonTextBox)
        Me.WP.Controls.Add(Desc4Label)
        Me.WP.Controls.Add(Me.Desc4KryptonTextBox)
        Me.WP.Controls.Add(Regex3Label)
        Me.WP.Controls.Add(Me.Regex3KryptonTextBox)
        Me.WP.Controls.Add(Me.Sample3KryptonTextBox)
        Me.WP.Controls.Add(Desc3Label)
        Me.WP.Controls.Add(Me.Desc3KryptonTextBox)
        Me.WP.Controls.Add(Regex2Label)
        Me.WP.Controls.Add(Me.Regex2KryptonTextBox)
        Me.WP.Controls.Add(Me.Sample2KryptonTextBox)
        Me.WP.Controls.Add(Desc2Label)
        Me.WP.Controls.Add(Me.Desc2KryptonTextBox)
        Me.WP.Controls.Add(Regex1Label)
        Me.WP.Controls.Add(Me.Regex1KryptonTextBox)
        Me.WP.Controls.Add(Me.Sample1KryptonTextBox)
        Me.WP.Controls.Add(lbExample)
        Me.WP.Controls.Add(Desc1Label)
        Me.WP.Controls.Add(Me.Desc1KryptonTextBox)
        Me.WP.Controls.Add(SdCodeLabel)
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
        'SdCodeLabel
        '
        SdCodeLabel.Location = New System.Drawing.Point(39, 34)
        SdCodeLabel.Name = "SdCodeLabel"
        SdCodeLabel.Size = New System.Drawing.Size(55, 19)
        SdCodeLabel.TabIndex = 0
        SdCodeLabel.Text = "Sd Code:"
        SdCodeLabel.Values.ExtraText = ""
        SdCodeLabel.Values.Image = Nothing
        SdCodeLabel.Values.Text = "Sd Code:"
        '
        'Desc1Label
        '
        Desc1Label.Location = New System.Drawing.Point(39, 104)
        Desc1Label.Name = "Desc1Label"
        Desc1Label.Size = New System.Drawing.Size(43, 19)
        Desc1Label.TabIndex = 4
        Desc1Label.Text = "Desc1:"
        Desc1Label.Values.ExtraText = ""
        Desc1Label.Values.Image = Nothing
        Desc1Label.Values.Text = "Desc1:"
        '
        'Regex1Label
        '
        Regex1Label.Location = New System.Drawing.Point(39, 132)
        Regex1Label.Name = "Regex1Label"
        Regex1Label.Size = New System.Drawing.Size(49, 19)
        Regex1Label.TabIndex = 8
        Regex1Label.Text = "Regex1:"
        Regex1Label.Values.ExtraText = ""
        Regex1Label.Values.Image = Nothing
        Regex1Label.Values.Text = "Regex1:"
        '
        'Desc2Label
        '
        Desc2Label.Location = New System.Drawing.Point(39, 176)
        Desc2Label.Name = "Desc2Label"
        Desc2Label.Size = New System.Drawing.Size(43, 19)
        Desc2Label.TabIndex = 9
        Desc2Label.Text = "Desc2:"
        Desc2Label.Values.ExtraText = ""
        Desc2Label.Values.Image = Nothing
        Desc2Label.Values.Text = "Desc2:"
        '
        'Regex2Label
        '
        Regex2Label.Location = New System.Drawing.Point(39, 204)
        Regex2Label.Name = "Regex2Label"
        Regex2Label.Size = New System.Drawing.Size(49, 19)
        Regex2Label.TabIndex = 12
        Regex2Label.Text = "Regex2:"
        Regex2Label.Values.ExtraText = ""
        Regex2Label.Values.Image = Nothing
        Regex2Label.Values.Text = "Regex2:"
        '
        'Desc3Label
        '
        Desc3Label.Location = New System.Drawing.Point(39, 250)
        Desc3Label.Name = "Desc3Label"
        Desc3Label.Size = New System.Drawing.Size(43, 19)
        Desc3Label.TabIndex = 14
        Desc3Label.Text = "Desc3:"
        Desc3Label.Values.ExtraText = ""
        Desc3Label.Values.Image = Nothing
        Desc3Label.Values.Text = "Desc3:"
        '
        'Regex3Label
        '
        Regex3Label.Location = New System.Drawing.Point(39, 278)
        Regex3Label.Name = "Regex3Label"
        Regex3Label.Size = New System.Drawing.Size(49, 19)
        Regex3Label.TabIndex = 18
        Regex3Label.Text = "Regex3:"
        Regex3Label.Values.ExtraText = ""
        Regex3Label.Values.Image = Nothing
        Regex3Label.Values.Text = "Regex3:"
        '
        'Desc4Label
        '
        Desc4Label.Location = New System.Drawing.Point(39, 321)
        Desc4Label.Name = "Desc4Label"
        Desc4Label.Size = New System.Drawing.Size(43, 19)
        Desc4Label.TabIndex = 20
        Desc4Label.Text = "Desc4:"
        Desc4Label.Values.ExtraText = ""
        Desc4Label.Values.Image = Nothing
        Desc4Label.Values.Text = "Desc4:"
        '
        'Regex4Label
        '
        Regex4Label.Location = New System.Drawing.Point(39, 349)
        Regex4Label.Name = "Regex4Label"
        Regex4Label.Size = New System.Drawing.Size(49, 19)
        Regex4Label.TabIndex = 24
        Regex4Label.Text = "Regex4:"
        Regex4Label.Values.ExtraText = ""
        Regex4Label.Values.Image = Nothing
        Regex4Label.Values.Text = "Regex4:"
        '
        'Desc5Label
        '
        Desc5Label.Location = New System.Drawing.Point(39, 395)
        Desc5Label.Name = "Desc5Label"
        Desc5Label.Size = New System.Drawing.Size(43, 19)
        Desc5Label.TabIndex = 26
        Desc5Label.Text = "Desc5:"
        Desc5Label.Values.ExtraText = ""
        Desc5Label.Values.Image = Nothing
        Desc5Label.Values.Text = "Desc5:"
        '
        'Regex5Label
        '
        Regex5Label.Location = New System.Drawing.Point(39, 423)
        Regex5Label.Name = "Regex5Label"
        Regex5Label.Size = New System.Drawing.Size(49, 19)
        Regex5Label.TabIndex = 30
        Regex5Label.Text = "Regex5:"
        Regex5Label.Values.ExtraText = ""
        Regex5Label.Values.Image = Nothing
        Regex5Label.Values.Text = "Regex5:"
        '
        'Desc6Label
        '
        Desc6Label.Location = New System.Drawing.Point(39, 465)
        Desc6Label.Name = "Desc6Label"
        Desc6Label.Size = New System.Drawing.Size(43, 19)
        Desc6Label.TabIndex = 32
        Desc6Label.Text = "Desc6:"
        Desc6Label.Values.ExtraText = ""
        Desc6Label.Values.Image = Nothing
        Desc6Label.Values.Text = "Desc6:"
        '
        'Regex6Label
        '
        Regex6Label.Location = New System.Drawing.Point(39, 493)
        Regex6Label.Name = "Regex6Label"
        Regex6Label.Size = New System.Drawing.Size(49, 19)
        Regex6Label.TabIndex = 36
        Regex6Label.Text = "Regex6:"
        Regex6Label.Values.ExtraText = ""
        Regex6Label.Values.Image = Nothing
        Regex6Label.Values.Text = "Regex6:"
        '
        'SDDBindingSource
        '
        Me.SDDBindingSource.DataSource = GetType(CYTERIA.BO.LA.SDD)
        '
        'SdCodeKryptonTextBox
        '
        Me.SdCodeKryptonTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SdCodeKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "SdCode", True))
        Me.SdCodeKryptonTextBox.Location = New System.Drawing.Point(24, 19)
        Me.SdCodeKryptonTextBox.MaxLength = 15
        Me.SdCodeKryptonTextBox.Name = "SdCodeKryptonTextBox"
        Me.SdCodeKryptonTextBox.Size = New System.Drawing.Size(100, 22)
        Me.SdCodeKryptonTextBox.TabIndex = 1
        '
        'Desc1KryptonTextBox
        '
        Me.Desc1KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Desc1", True))
        Me.Desc1KryptonTextBox.Location = New System.Drawing.Point(258, 104)
        Me.Desc1KryptonTextBox.Name = "Desc1KryptonTextBox"
        Me.Desc1KryptonTextBox.Size = New System.Drawing.Size(332, 22)
        Me.Desc1KryptonTextBox.TabIndex = 2
        '
        'Sample1KryptonTextBox
        '
        Me.Sample1KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Sample1", True))
        Me.Sample1KryptonTextBox.Location = New System.Drawing.Point(610, 104)
        Me.Sample1KryptonTextBox.Name = "Sample1KryptonTextBox"
        Me.Sample1KryptonTextBox.Size = New System.Drawing.Size(170, 22)
        Me.Sample1KryptonTextBox.TabIndex = 3
        '
        'Regex1KryptonTextBox
        '
        Me.Regex1KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Regex1", True))
        Me.Regex1KryptonTextBox.Location = New System.Drawing.Point(258, 132)
        Me.Regex1KryptonTextBox.Name = "Regex1KryptonTextBox"
        Me.Regex1KryptonTextBox.Size = New System.Drawing.Size(522, 22)
        Me.Regex1KryptonTextBox.TabIndex = 4
        '
        'Desc2KryptonTextBox
        '
        Me.Desc2KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Desc2", True))
        Me.Desc2KryptonTextBox.Location = New System.Drawing.Point(258, 176)
        Me.Desc2KryptonTextBox.Name = "Desc2KryptonTextBox"
        Me.Desc2KryptonTextBox.Size = New System.Drawing.Size(332, 22)
        Me.Desc2KryptonTextBox.TabIndex = 5
        '
        'Sample2KryptonTextBox
        '
        Me.Sample2KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Sample2", True))
        Me.Sample2KryptonTextBox.Location = New System.Drawing.Point(610, 176)
        Me.Sample2KryptonTextBox.Name = "Sample2KryptonTextBox"
        Me.Sample2KryptonTextBox.Size = New System.Drawing.Size(170, 22)
        Me.Sample2KryptonTextBox.TabIndex = 6
        '
        'Regex2KryptonTextBox
        '
        Me.Regex2KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Regex2", True))
        Me.Regex2KryptonTextBox.Location = New System.Drawing.Point(258, 204)
        Me.Regex2KryptonTextBox.Name = "Regex2KryptonTextBox"
        Me.Regex2KryptonTextBox.Size = New System.Drawing.Size(522, 22)
        Me.Regex2KryptonTextBox.TabIndex = 7
        '
        'Desc3KryptonTextBox
        '
        Me.Desc3KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Desc3", True))
        Me.Desc3KryptonTextBox.Location = New System.Drawing.Point(258, 250)
        Me.Desc3KryptonTextBox.Name = "Desc3KryptonTextBox"
        Me.Desc3KryptonTextBox.Size = New System.Drawing.Size(332, 22)
        Me.Desc3KryptonTextBox.TabIndex = 8
        '
        'Sample3KryptonTextBox
        '
        Me.Sample3KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Sample3", True))
        Me.Sample3KryptonTextBox.Location = New System.Drawing.Point(610, 250)
        Me.Sample3KryptonTextBox.Name = "Sample3KryptonTextBox"
        Me.Sample3KryptonTextBox.Size = New System.Drawing.Size(170, 22)
        Me.Sample3KryptonTextBox.TabIndex = 9
        '
        'Regex3KryptonTextBox
        '
        Me.Regex3KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Regex3", True))
        Me.Regex3KryptonTextBox.Location = New System.Drawing.Point(258, 278)
        Me.Regex3KryptonTextBox.Name = "Regex3KryptonTextBox"
        Me.Regex3KryptonTextBox.Size = New System.Drawing.Size(522, 22)
        Me.Regex3KryptonTextBox.TabIndex = 10
        '
        'Desc4KryptonTextBox
        '
        Me.Desc4KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Desc4", True))
        Me.Desc4KryptonTextBox.Location = New System.Drawing.Point(258, 321)
        Me.Desc4KryptonTextBox.Name = "Desc4KryptonTextBox"
        Me.Desc4KryptonTextBox.Size = New System.Drawing.Size(332, 22)
        Me.Desc4KryptonTextBox.TabIndex = 11
        '
        'Sample4KryptonTextBox
        '
        Me.Sample4KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Sample4", True))
        Me.Sample4KryptonTextBox.Location = New System.Drawing.Point(610, 321)
        Me.Sample4KryptonTextBox.Name = "Sample4KryptonTextBox"
        Me.Sample4KryptonTextBox.Size = New System.Drawing.Size(170, 22)
        Me.Sample4KryptonTextBox.TabIndex = 12
        '
        'Regex4KryptonTextBox
        '
        Me.Regex4KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Regex4", True))
        Me.Regex4KryptonTextBox.Location = New System.Drawing.Point(258, 349)
        Me.Regex4KryptonTextBox.Name = "Regex4KryptonTextBox"
        Me.Regex4KryptonTextBox.Size = New System.Drawing.Size(522, 22)
        Me.Regex4KryptonTextBox.TabIndex = 13
        '
        'Desc5KryptonTextBox
        '
        Me.Desc5KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Desc5", True))
        Me.Desc5KryptonTextBox.Location = New System.Drawing.Point(258, 395)
        Me.Desc5KryptonTextBox.Name = "Desc5KryptonTextBox"
        Me.Desc5KryptonTextBox.Size = New System.Drawing.Size(332, 22)
        Me.Desc5KryptonTextBox.TabIndex = 14
        '
        'Sample5KryptonTextBox
        '
        Me.Sample5KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Sample5", True))
        Me.Sample5KryptonTextBox.Location = New System.Drawing.Point(610, 395)
        Me.Sample5KryptonTextBox.Name = "Sample5KryptonTextBox"
        Me.Sample5KryptonTextBox.Size = New System.Drawing.Size(170, 22)
        Me.Sample5KryptonTextBox.TabIndex = 15
        '
        'Regex5KryptonTextBox
        '
        Me.Regex5KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Regex5", True))
        Me.Regex5KryptonTextBox.Location = New System.Drawing.Point(258, 423)
        Me.Regex5KryptonTextBox.Name = "Regex5KryptonTextBox"
        Me.Regex5KryptonTextBox.Size = New System.Drawing.Size(522, 22)
        Me.Regex5KryptonTextBox.TabIndex = 16
        '
        'Desc6KryptonTextBox
        '
        Me.Desc6KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Desc6", True))
        Me.Desc6KryptonTextBox.Location = New System.Drawing.Point(258, 465)
        Me.Desc6KryptonTextBox.Name = "Desc6KryptonTextBox"
        Me.Desc6KryptonTextBox.Size = New System.Drawing.Size(332, 22)
        Me.Desc6KryptonTextBox.TabIndex = 17
        '
        'Sample6KryptonTextBox
        '
        Me.Sample6KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Sample6", True))
        Me.Sample6KryptonTextBox.Location = New System.Drawing.Point(610, 465)
        Me.Sample6KryptonTextBox.Name = "Sample6KryptonTextBox"
        Me.Sample6KryptonTextBox.Size = New System.Drawing.Size(170, 22)
        Me.Sample6KryptonTextBox.TabIndex = 18
        '
        'Regex6KryptonTextBox
        '
        Me.Regex6KryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SDDBindingSource, "Regex6", True))
        Me.Regex6KryptonTextBox.Location = New System.Drawing.Point(258, 493)
        Me.Regex6KryptonTextBox.Name = "Regex6KryptonTextBox"
        Me.Regex6KryptonTextBox.Size = New System.Drawing.Size(522, 22)
        Me.Regex6KryptonTextBox.TabIndex = 19
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.SDDBindingSource
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.sdCodeLink)
        Me.key.Controls.Add(Me.SdCodeKryptonTextBox)
        Me.key.Location = New System.Drawing.Point(234, 15)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(183, 56)
        Me.key.TabIndex = 0
        '
        'sdCodeLink
        '
        Me.sdCodeLink.BackColor = System.Drawing.Color.Transparent
        Me.sdCodeLink.DescriptionLabel = Nothing
        Me.sdCodeLink.LinkLabel = Nothing
        Me.sdCodeLink.LinkSourceCode = "SDD"
        Me.sdCodeLink.LinkTextBox = Me.SdCodeKryptonTextBox
        Me.sdCodeLink.Location = New System.Drawing.Point(130, 19)
        Me.sdCodeLink.Name = "sdCodeLink"
        Me.sdCodeLink.Prompt = ""
        Me.sdCodeLink.Size = New System.Drawing.Size(25, 22)
        Me.sdCodeLink.TabIndex = 39
        '
        'lbUpdated
        '
        Me.lbUpdated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbUpdated.Location = New System.Drawing.Point(786, 15)
        Me.lbUpdated.Name = "lbUpdated"
        Me.lbUpdated.Size = New System.Drawing.Size(72, 19)
        Me.lbUpdated.TabIndex = 37
        Me.lbUpdated.Text = "Updated : "
        Me.lbUpdated.Values.ExtraText = "..."
        Me.lbUpdated.Values.Image = Nothing
        Me.lbUpdated.Values.Text = "Updated : "
        '
        'lbExample
        '
        lbExample.Location = New System.Drawing.Point(610, 79)
        lbExample.Name = "lbExample"
        lbExample.Size = New System.Drawing.Size(52, 19)
        lbExample.TabIndex = 4
        lbExample.Text = "Example"
        lbExample.Values.ExtraText = ""
        lbExample.Values.Image = Nothing
        lbExample.Values.Text = "Example"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(45, 160)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(840, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge1.TabIndex = 38
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(45, 232)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(840, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge2.TabIndex = 39
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(39, 306)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(840, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge3.TabIndex = 40
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge3"
        '
        'KryptonBorderEdge4
        '
        Me.KryptonBorderEdge4.Location = New System.Drawing.Point(30, 377)
        Me.KryptonBorderEdge4.Name = "KryptonBorderEdge4"
        Me.KryptonBorderEdge4.Size = New System.Drawing.Size(840, 1)
        Me.KryptonBorderEdge4.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge4.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge4.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge4.TabIndex = 41
        Me.KryptonBorderEdge4.Text = "KryptonBorderEdge4"
        '
        'KryptonBorderEdge5
        '
        Me.KryptonBorderEdge5.Location = New System.Drawing.Point(39, 451)
        Me.KryptonBorderEdge5.Name = "KryptonBorderEdge5"
        Me.KryptonBorderEdge5.Size = New System.Drawing.Size(840, 1)
        Me.KryptonBorderEdge5.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge5.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge5.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge5.TabIndex = 42
        Me.KryptonBorderEdge5.Text = "KryptonBorderEdge5"
        '
        'SDDUI
        '
        Me.Name = "SDDUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.SDDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SdCodeKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SDDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Regex5KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sample5KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Desc5KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Regex4KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sample4KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Desc4KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Regex3KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sample3KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Desc3KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Regex2KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sample2KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Desc2KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Regex1KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sample1KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Desc1KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Regex6KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sample6KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Desc6KryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents sdCodeLink As QueryLink
    Friend WithEvents lbUpdated As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge5 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge4 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge

End Class
End Namespace
