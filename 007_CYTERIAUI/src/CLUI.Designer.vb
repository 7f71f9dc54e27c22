<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CLUI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CLUI))
        Dim MasterClassLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CLBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ClassIDTextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.LookUpTextBox = New System.Windows.Forms.TextBox
        Me.SchoolIDTextBox = New System.Windows.Forms.TextBox
        Me.TeacherIDTextBox = New System.Windows.Forms.TextBox
        Me.ClassID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookUp = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Description = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Teacher = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SchoolID = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink2 = New CYTERIA.UI.QueryLink
        Me.QueryLink3 = New CYTERIA.UI.QueryLink
        Me.MasterClassTextBox = New System.Windows.Forms.TextBox
        MasterClassLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.CLBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(MasterClassLabel)
        Me.WP.Controls.Add(Me.MasterClassTextBox)
        Me.WP.Controls.Add(Me.QueryLink3)
        Me.WP.Controls.Add(Me.QueryLink2)
        Me.WP.Controls.Add(Me.SchoolID)
        Me.WP.Controls.Add(Me.Teacher)
        Me.WP.Controls.Add(Me.Description)
        Me.WP.Controls.Add(Me.LookUp)
        Me.WP.Controls.Add(Me.ClassID)
        Me.WP.Controls.Add(Me.TeacherIDTextBox)
        Me.WP.Controls.Add(Me.SchoolIDTextBox)
        Me.WP.Controls.Add(Me.LookUpTextBox)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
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
        'MasterClassLabel
        '
        MasterClassLabel.Location = New System.Drawing.Point(49, 85)
        MasterClassLabel.Name = "MasterClassLabel"
        MasterClassLabel.Size = New System.Drawing.Size(44, 20)
        MasterClassLabel.TabIndex = 12
        MasterClassLabel.Text = "Khoi:"
        MasterClassLabel.Values.ExtraText = ""
        MasterClassLabel.Values.Image = Nothing
        MasterClassLabel.Values.Text = "Khoi:"
        '
        'CLBindingSource
        '
        Me.CLBindingSource.DataSource = GetType(CYTERIA.BO.CL)
        '
        'ClassIDTextBox
        '
        Me.ClassIDTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ClassIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CLBindingSource, "ClassID", True))
        Me.ClassIDTextBox.Location = New System.Drawing.Point(6, 9)
        Me.ClassIDTextBox.MaxLength = 15
        Me.ClassIDTextBox.Name = "ClassIDTextBox"
        Me.ClassIDTextBox.Size = New System.Drawing.Size(100, 22)
        Me.ClassIDTextBox.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.CLBindingSource
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.ClassIDTextBox)
        Me.key.Location = New System.Drawing.Point(241, 27)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(272, 39)
        Me.key.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "CL"
        Me.QueryLink1.LinkTextBox = Me.ClassIDTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(112, 9)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabIndex = 2
        Me.QueryLink1.TabStop = False
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CLBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(247, 178)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(412, 22)
        Me.DescriptnTextBox.TabIndex = 3
        '
        'LookUpTextBox
        '
        Me.LookUpTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CLBindingSource, "LookUp", True))
        Me.LookUpTextBox.Location = New System.Drawing.Point(247, 152)
        Me.LookUpTextBox.Name = "LookUpTextBox"
        Me.LookUpTextBox.Size = New System.Drawing.Size(100, 22)
        Me.LookUpTextBox.TabIndex = 2
        '
        'SchoolIDTextBox
        '
        Me.SchoolIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CLBindingSource, "SchoolID", True))
        Me.SchoolIDTextBox.Location = New System.Drawing.Point(247, 245)
        Me.SchoolIDTextBox.Name = "SchoolIDTextBox"
        Me.SchoolIDTextBox.Size = New System.Drawing.Size(100, 22)
        Me.SchoolIDTextBox.TabIndex = 5
        '
        'TeacherIDTextBox
        '
        Me.TeacherIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CLBindingSource, "TeacherID", True))
        Me.TeacherIDTextBox.Location = New System.Drawing.Point(247, 219)
        Me.TeacherIDTextBox.Name = "TeacherIDTextBox"
        Me.TeacherIDTextBox.Size = New System.Drawing.Size(100, 22)
        Me.TeacherIDTextBox.TabIndex = 4
        '
        'ClassID
        '
        Me.ClassID.Location = New System.Drawing.Point(49, 36)
        Me.ClassID.Name = "ClassID"
        Me.ClassID.Size = New System.Drawing.Size(86, 20)
        Me.ClassID.TabIndex = 12
        Me.ClassID.Text = "Class Code"
        Me.ClassID.Values.ExtraText = ""
        Me.ClassID.Values.Image = Nothing
        Me.ClassID.Values.Text = "Class Code"
        '
        'LookUp
        '
        Me.LookUp.Location = New System.Drawing.Point(49, 153)
        Me.LookUp.Name = "LookUp"
        Me.LookUp.Size = New System.Drawing.Size(62, 20)
        Me.LookUp.TabIndex = 12
        Me.LookUp.Text = "Look up"
        Me.LookUp.Values.ExtraText = ""
        Me.LookUp.Values.Image = Nothing
        Me.LookUp.Values.Text = "Look up"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(49, 179)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(83, 20)
        Me.Description.TabIndex = 12
        Me.Description.Text = "Description"
        Me.Description.Values.ExtraText = ""
        Me.Description.Values.Image = Nothing
        Me.Description.Values.Text = "Description"
        '
        'Teacher
        '
        Me.Teacher.Location = New System.Drawing.Point(49, 220)
        Me.Teacher.Name = "Teacher"
        Me.Teacher.Size = New System.Drawing.Size(64, 20)
        Me.Teacher.TabIndex = 12
        Me.Teacher.Text = "Teacher"
        Me.Teacher.Values.ExtraText = ""
        Me.Teacher.Values.Image = Nothing
        Me.Teacher.Values.Text = "Teacher"
        '
        'SchoolID
        '
        Me.SchoolID.Location = New System.Drawing.Point(49, 246)
        Me.SchoolID.Name = "SchoolID"
        Me.SchoolID.Size = New System.Drawing.Size(55, 20)
        Me.SchoolID.TabIndex = 12
        Me.SchoolID.Text = "School"
        Me.SchoolID.Values.ExtraText = ""
        Me.SchoolID.Values.Image = Nothing
        Me.SchoolID.Values.Text = "School"
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "NA"
        Me.QueryLink2.LinkTextBox = Me.TeacherIDTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(353, 220)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink2.TabIndex = 2
        Me.QueryLink2.TabStop = False
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Nothing
        Me.QueryLink3.LinkSourceCode = "SC"
        Me.QueryLink3.LinkTextBox = Me.SchoolIDTextBox
        Me.QueryLink3.Location = New System.Drawing.Point(353, 245)
        Me.QueryLink3.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink3.TabIndex = 2
        Me.QueryLink3.TabStop = False
        '
        'MasterClassTextBox
        '
        Me.MasterClassTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CLBindingSource, "MasterClass", True))
        Me.MasterClassTextBox.Location = New System.Drawing.Point(247, 85)
        Me.MasterClassTextBox.Name = "MasterClassTextBox"
        Me.MasterClassTextBox.Size = New System.Drawing.Size(100, 22)
        Me.MasterClassTextBox.TabIndex = 1
        '
        'CLUI
        '
        Me.Name = "CLUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.CLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ClassIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CLBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents SchoolID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Teacher As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Description As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookUp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ClassID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TeacherIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchoolIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookUpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink3 As CYTERIA.UI.QueryLink
    Friend WithEvents QueryLink2 As CYTERIA.UI.QueryLink
    Friend WithEvents MasterClassTextBox As System.Windows.Forms.TextBox

End Class
