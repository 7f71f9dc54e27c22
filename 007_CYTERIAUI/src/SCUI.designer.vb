<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SCUI
    Inherits CYTERIA.UI.UIGenPart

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SCUI))
        Me.SCBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SchoolIDTextBox = New System.Windows.Forms.TextBox
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.AddressTextBox = New System.Windows.Forms.TextBox
        Me.key = New System.Windows.Forms.Panel
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.SchoolID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookUp = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Description = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Address = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.SCBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.Address)
        Me.WP.Controls.Add(Me.Description)
        Me.WP.Controls.Add(Me.LookUp)
        Me.WP.Controls.Add(Me.SchoolID)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.AddressTextBox)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.LookupTextBox)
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
        'SCBindingSource
        '
        Me.SCBindingSource.DataSource = GetType(CYTERIA.BO.SC)
        '
        'SchoolIDTextBox
        '
        Me.SchoolIDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SchoolIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SCBindingSource, "SchoolID", True))
        Me.SchoolIDTextBox.Location = New System.Drawing.Point(6, 7)
        Me.SchoolIDTextBox.MaxLength = 15
        Me.SchoolIDTextBox.Name = "SchoolIDTextBox"
        Me.SchoolIDTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SchoolIDTextBox.TabIndex = 1
        '
        'LookupTextBox
        '
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SCBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(280, 99)
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(100, 20)
        Me.LookupTextBox.TabIndex = 1
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SCBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(280, 125)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(462, 20)
        Me.DescriptnTextBox.TabIndex = 2
        '
        'AddressTextBox
        '
        Me.AddressTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SCBindingSource, "Address", True))
        Me.AddressTextBox.Location = New System.Drawing.Point(280, 151)
        Me.AddressTextBox.Multiline = True
        Me.AddressTextBox.Name = "AddressTextBox"
        Me.AddressTextBox.Size = New System.Drawing.Size(462, 112)
        Me.AddressTextBox.TabIndex = 3
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.SchoolIDTextBox)
        Me.key.Location = New System.Drawing.Point(274, 47)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(468, 35)
        Me.key.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "SC"
        Me.QueryLink1.LinkTextBox = Me.SchoolIDTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(112, 7)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabIndex = 2
        Me.QueryLink1.TabStop = False
        '
        'SchoolID
        '
        Me.SchoolID.Location = New System.Drawing.Point(52, 55)
        Me.SchoolID.Name = "SchoolID"
        Me.SchoolID.Size = New System.Drawing.Size(73, 19)
        Me.SchoolID.TabIndex = 9
        Me.SchoolID.Text = "School Code"
        Me.SchoolID.Values.ExtraText = ""
        Me.SchoolID.Values.Image = Nothing
        Me.SchoolID.Values.Text = "School Code"
        '
        'LookUp
        '
        Me.LookUp.Location = New System.Drawing.Point(52, 100)
        Me.LookUp.Name = "LookUp"
        Me.LookUp.Size = New System.Drawing.Size(52, 19)
        Me.LookUp.TabIndex = 9
        Me.LookUp.Text = "Look Up"
        Me.LookUp.Values.ExtraText = ""
        Me.LookUp.Values.Image = Nothing
        Me.LookUp.Values.Text = "Look Up"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(52, 126)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(67, 19)
        Me.Description.TabIndex = 9
        Me.Description.Text = "Description"
        Me.Description.Values.ExtraText = ""
        Me.Description.Values.Image = Nothing
        Me.Description.Values.Text = "Description"
        '
        'Address
        '
        Me.Address.Location = New System.Drawing.Point(52, 151)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(86, 19)
        Me.Address.TabIndex = 9
        Me.Address.Text = "School Address"
        Me.Address.Values.ExtraText = ""
        Me.Address.Values.Image = Nothing
        Me.Address.Values.Text = "School Address"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.SCBindingSource
        '
        'SCUI
        '
        Me.Name = "SCUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.SCBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SchoolIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SCBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Address As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Description As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookUp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SchoolID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
End Class
