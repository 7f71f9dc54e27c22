<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SFRUI
    Inherits velvatix.UI.UIPart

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SFRUI))
        Me.SchoolNumberTextBox = New System.Windows.Forms.TextBox
        Me.STBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ClassLevelTextBox = New System.Windows.Forms.TextBox
        Me.STCodeTextBox = New System.Windows.Forms.TextBox
        Me.StudentNameTextBox = New System.Windows.Forms.TextBox
        Me.ClassLevel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.GenSTCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.labName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StudentFirstNameTextBox = New System.Windows.Forms.TextBox
        Me.Telephone = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TelephoneTextbox = New System.Windows.Forms.TextBox
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.Address = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.btnGenerate = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.StartingDate = New System.Windows.Forms.TextBox
        Me.StartingWeek = New System.Windows.Forms.TextBox
        Me.labStartingDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.labStartingWeek = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CalendarLink1 = New velvatix.UI.CalendarLink
        Me.AddressTextBox1 = New System.Windows.Forms.TextBox
        Me.CurrentClassIdTextBox = New System.Windows.Forms.TextBox
        Me.ClassCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.School = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.labRegDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RegistrationWeek = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RegDateTextBox = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.CalendarLink2 = New velvatix.UI.CalendarLink
        Me.KryptonBorderEdge3 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.readonly2 = New System.Windows.Forms.Panel
        Me.QueryLink2 = New CYTERIA.UI.QueryLink
        Me.QueryLink3 = New CYTERIA.UI.QueryLink
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.btnSave = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.SaveAndStartCJ = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.SchoolYearTextBox = New System.Windows.Forms.TextBox
        Me.labSchoolYear = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.QueryLink4 = New CYTERIA.UI.QueryLink
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.STBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.readonly2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.QueryLink4)
        Me.Part.Panel.Controls.Add(Me.SaveAndStartCJ)
        Me.Part.Panel.Controls.Add(Me.btnSave)
        Me.Part.Panel.Controls.Add(Me.readonly2)
        Me.Part.Panel.Controls.Add(Me.ClassCode)
        Me.Part.Panel.Controls.Add(Me.School)
        Me.Part.Panel.Controls.Add(Me.CurrentClassIdTextBox)
        Me.Part.Panel.Controls.Add(Me.AddressTextBox1)
        Me.Part.Panel.Controls.Add(Me.CalendarLink2)
        Me.Part.Panel.Controls.Add(Me.CalendarLink1)
        Me.Part.Panel.Controls.Add(Me.RegDateTextBox)
        Me.Part.Panel.Controls.Add(Me.StartingDate)
        Me.Part.Panel.Controls.Add(Me.QueryLink2)
        Me.Part.Panel.Controls.Add(Me.QueryLink3)
        Me.Part.Panel.Controls.Add(Me.QueryLink1)
        Me.Part.Panel.Controls.Add(Me.btnGenerate)
        Me.Part.Panel.Controls.Add(Me.KryptonBorderEdge3)
        Me.Part.Panel.Controls.Add(Me.KryptonBorderEdge2)
        Me.Part.Panel.Controls.Add(Me.KryptonBorderEdge1)
        Me.Part.Panel.Controls.Add(Me.RegistrationWeek)
        Me.Part.Panel.Controls.Add(Me.GenSTCode)
        Me.Part.Panel.Controls.Add(Me.labRegDate)
        Me.Part.Panel.Controls.Add(Me.labStartingDate)
        Me.Part.Panel.Controls.Add(Me.Telephone)
        Me.Part.Panel.Controls.Add(Me.Address)
        Me.Part.Panel.Controls.Add(Me.labName)
        Me.Part.Panel.Controls.Add(Me.labSchoolYear)
        Me.Part.Panel.Controls.Add(Me.ClassLevel)
        Me.Part.Panel.Controls.Add(Me.StudentFirstNameTextBox)
        Me.Part.Panel.Controls.Add(Me.StudentNameTextBox)
        Me.Part.Panel.Controls.Add(Me.TelephoneTextbox)
        Me.Part.Panel.Controls.Add(Me.STCodeTextBox)
        Me.Part.Panel.Controls.Add(Me.SchoolYearTextBox)
        Me.Part.Panel.Controls.Add(Me.ClassLevelTextBox)
        Me.Part.Panel.Controls.Add(Me.SchoolNumberTextBox)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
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
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Visible = False
        '
        'btnLast
        '
        Me.btnLast.Visible = False
        '
        'btnQuery
        '
        Me.btnQuery.Image = CType(resources.GetObject("btnQuery.Image"), System.Drawing.Image)
        '
        'SchoolNumberTextBox
        '
        Me.SchoolNumberTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "CurrentSchoolId", True))
        Me.SchoolNumberTextBox.Location = New System.Drawing.Point(245, 383)
        Me.SchoolNumberTextBox.Name = "SchoolNumberTextBox"
        Me.SchoolNumberTextBox.Size = New System.Drawing.Size(100, 22)
        Me.SchoolNumberTextBox.TabIndex = 8
        '
        'STBindingSource
        '
        Me.STBindingSource.DataSource = GetType(CYTERIA.BO.ST)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.STBindingSource, True)
        '
        'ClassLevelTextBox
        '
        Me.ClassLevelTextBox.Location = New System.Drawing.Point(245, 62)
        Me.ClassLevelTextBox.Name = "ClassLevelTextBox"
        Me.ClassLevelTextBox.Size = New System.Drawing.Size(100, 22)
        Me.ClassLevelTextBox.TabIndex = 1
        '
        'STCodeTextBox
        '
        Me.STCodeTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STCodeTextBox.Location = New System.Drawing.Point(245, 118)
        Me.STCodeTextBox.Name = "STCodeTextBox"
        Me.STCodeTextBox.Size = New System.Drawing.Size(100, 24)
        Me.STCodeTextBox.TabIndex = 2
        '
        'StudentNameTextBox
        '
        Me.StudentNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "StudentName", True))
        Me.StudentNameTextBox.Location = New System.Drawing.Point(245, 145)
        Me.StudentNameTextBox.Name = "StudentNameTextBox"
        Me.StudentNameTextBox.Size = New System.Drawing.Size(345, 22)
        Me.StudentNameTextBox.TabIndex = 4
        '
        'ClassLevel
        '
        Me.ClassLevel.Location = New System.Drawing.Point(63, 61)
        Me.ClassLevel.Name = "ClassLevel"
        Me.ClassLevel.Size = New System.Drawing.Size(148, 20)
        Me.ClassLevel.TabIndex = 2
        Me.ClassLevel.Text = "Class Level"
        Me.ClassLevel.Values.ExtraText = "01/02 ...."
        Me.ClassLevel.Values.Image = Nothing
        Me.ClassLevel.Values.Text = "Class Level"
        '
        'GenSTCode
        '
        Me.GenSTCode.Location = New System.Drawing.Point(63, 120)
        Me.GenSTCode.Name = "GenSTCode"
        Me.GenSTCode.Size = New System.Drawing.Size(151, 20)
        Me.GenSTCode.TabIndex = 2
        Me.GenSTCode.Text = "Generated Student ID"
        Me.GenSTCode.Values.ExtraText = ""
        Me.GenSTCode.Values.Image = Nothing
        Me.GenSTCode.Values.Text = "Generated Student ID"
        '
        'labName
        '
        Me.labName.Location = New System.Drawing.Point(63, 146)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(50, 20)
        Me.labName.TabIndex = 2
        Me.labName.Text = "Name"
        Me.labName.Values.ExtraText = ""
        Me.labName.Values.Image = Nothing
        Me.labName.Values.Text = "Name"
        '
        'StudentFirstNameTextBox
        '
        Me.StudentFirstNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "StudentFirstName", True))
        Me.StudentFirstNameTextBox.Location = New System.Drawing.Point(596, 145)
        Me.StudentFirstNameTextBox.Name = "StudentFirstNameTextBox"
        Me.StudentFirstNameTextBox.Size = New System.Drawing.Size(137, 22)
        Me.StudentFirstNameTextBox.TabIndex = 5
        '
        'Telephone
        '
        Me.Telephone.Location = New System.Drawing.Point(63, 281)
        Me.Telephone.Name = "Telephone"
        Me.Telephone.Size = New System.Drawing.Size(79, 20)
        Me.Telephone.TabIndex = 2
        Me.Telephone.Text = "Telephone"
        Me.Telephone.Values.ExtraText = ""
        Me.Telephone.Values.Image = Nothing
        Me.Telephone.Values.Text = "Telephone"
        '
        'TelephoneTextbox
        '
        Me.TelephoneTextbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Telephone", True))
        Me.TelephoneTextbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TelephoneTextbox.Location = New System.Drawing.Point(245, 279)
        Me.TelephoneTextbox.Name = "TelephoneTextbox"
        Me.TelephoneTextbox.Size = New System.Drawing.Size(488, 24)
        Me.TelephoneTextbox.TabIndex = 7
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(63, 100)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(693, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge1.TabIndex = 3
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'Address
        '
        Me.Address.Location = New System.Drawing.Point(63, 171)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(64, 20)
        Me.Address.TabIndex = 2
        Me.Address.Text = "Address"
        Me.Address.Values.ExtraText = ""
        Me.Address.Values.Image = Nothing
        Me.Address.Values.Text = "Address"
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(382, 115)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(208, 25)
        Me.btnGenerate.TabIndex = 3
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.Values.ExtraText = ""
        Me.btnGenerate.Values.Image = Nothing
        Me.btnGenerate.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnGenerate.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnGenerate.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnGenerate.Values.Text = "Generate"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.STBindingSource
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(63, 355)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(693, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge2.TabIndex = 3
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge1"
        '
        'StartingDate
        '
        Me.StartingDate.Location = New System.Drawing.Point(630, 483)
        Me.StartingDate.Name = "StartingDate"
        Me.StartingDate.Size = New System.Drawing.Size(100, 22)
        Me.StartingDate.TabIndex = 11
        '
        'StartingWeek
        '
        Me.StartingWeek.Location = New System.Drawing.Point(390, 3)
        Me.StartingWeek.Name = "StartingWeek"
        Me.StartingWeek.Size = New System.Drawing.Size(100, 22)
        Me.StartingWeek.TabIndex = 10
        '
        'labStartingDate
        '
        Me.labStartingDate.Location = New System.Drawing.Point(456, 483)
        Me.labStartingDate.Name = "labStartingDate"
        Me.labStartingDate.Size = New System.Drawing.Size(95, 20)
        Me.labStartingDate.TabIndex = 2
        Me.labStartingDate.Text = "Starting Date"
        Me.labStartingDate.Values.ExtraText = ""
        Me.labStartingDate.Values.Image = Nothing
        Me.labStartingDate.Values.Text = "Starting Date"
        '
        'labStartingWeek
        '
        Me.labStartingWeek.Location = New System.Drawing.Point(216, 3)
        Me.labStartingWeek.Name = "labStartingWeek"
        Me.labStartingWeek.Size = New System.Drawing.Size(129, 20)
        Me.labStartingWeek.TabIndex = 2
        Me.labStartingWeek.Text = "Starting Week"
        Me.labStartingWeek.Values.ExtraText = "1-4"
        Me.labStartingWeek.Values.Image = Nothing
        Me.labStartingWeek.Values.Text = "Starting Week"
        '
        'CalendarLink1
        '
        Me.CalendarLink1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink1.DateTextBox = Me.StartingDate
        Me.CalendarLink1.LinkLabel = Nothing
        Me.CalendarLink1.Location = New System.Drawing.Point(736, 484)
        Me.CalendarLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink1.Name = "CalendarLink1"
        Me.CalendarLink1.Size = New System.Drawing.Size(22, 19)
        Me.CalendarLink1.TabIndex = 11
        Me.CalendarLink1.TabStop = False
        '
        'AddressTextBox1
        '
        Me.AddressTextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Address", True))
        Me.AddressTextBox1.Location = New System.Drawing.Point(245, 170)
        Me.AddressTextBox1.Multiline = True
        Me.AddressTextBox1.Name = "AddressTextBox1"
        Me.AddressTextBox1.Size = New System.Drawing.Size(488, 103)
        Me.AddressTextBox1.TabIndex = 6
        '
        'CurrentClassIdTextBox
        '
        Me.CurrentClassIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "CurrentClassId", True))
        Me.CurrentClassIdTextBox.Location = New System.Drawing.Point(632, 383)
        Me.CurrentClassIdTextBox.Name = "CurrentClassIdTextBox"
        Me.CurrentClassIdTextBox.Size = New System.Drawing.Size(100, 22)
        Me.CurrentClassIdTextBox.TabIndex = 9
        '
        'ClassCode
        '
        Me.ClassCode.Location = New System.Drawing.Point(451, 383)
        Me.ClassCode.Name = "ClassCode"
        Me.ClassCode.Size = New System.Drawing.Size(86, 20)
        Me.ClassCode.TabIndex = 27
        Me.ClassCode.Text = "Class Code"
        Me.ClassCode.Values.ExtraText = ""
        Me.ClassCode.Values.Image = Nothing
        Me.ClassCode.Values.Text = "Class Code"
        '
        'School
        '
        Me.School.Location = New System.Drawing.Point(63, 383)
        Me.School.Name = "School"
        Me.School.Size = New System.Drawing.Size(94, 20)
        Me.School.TabIndex = 26
        Me.School.Text = "School Code"
        Me.School.Values.ExtraText = ""
        Me.School.Values.Image = Nothing
        Me.School.Values.Text = "School Code"
        '
        'labRegDate
        '
        Me.labRegDate.Location = New System.Drawing.Point(60, 484)
        Me.labRegDate.Name = "labRegDate"
        Me.labRegDate.Size = New System.Drawing.Size(123, 20)
        Me.labRegDate.TabIndex = 2
        Me.labRegDate.Text = "Registration Date"
        Me.labRegDate.Values.ExtraText = ""
        Me.labRegDate.Values.Image = Nothing
        Me.labRegDate.Values.Text = "Registration Date"
        '
        'RegistrationWeek
        '
        Me.RegistrationWeek.Location = New System.Drawing.Point(60, 510)
        Me.RegistrationWeek.Name = "RegistrationWeek"
        Me.RegistrationWeek.Size = New System.Drawing.Size(156, 20)
        Me.RegistrationWeek.TabIndex = 2
        Me.RegistrationWeek.Text = "Registration Week"
        Me.RegistrationWeek.Values.ExtraText = "1-4"
        Me.RegistrationWeek.Values.Image = Nothing
        Me.RegistrationWeek.Values.Text = "Registration Week"
        '
        'RegDateTextBox
        '
        Me.RegDateTextBox.Location = New System.Drawing.Point(242, 483)
        Me.RegDateTextBox.Name = "RegDateTextBox"
        Me.RegDateTextBox.Size = New System.Drawing.Size(100, 22)
        Me.RegDateTextBox.TabIndex = 10
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(2, 3)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 22)
        Me.TextBox2.TabIndex = 10
        '
        'CalendarLink2
        '
        Me.CalendarLink2.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink2.DateTextBox = Me.RegDateTextBox
        Me.CalendarLink2.LinkLabel = Nothing
        Me.CalendarLink2.Location = New System.Drawing.Point(348, 484)
        Me.CalendarLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink2.Name = "CalendarLink2"
        Me.CalendarLink2.Size = New System.Drawing.Size(22, 19)
        Me.CalendarLink2.TabIndex = 11
        Me.CalendarLink2.TabStop = False
        '
        'KryptonBorderEdge3
        '
        Me.KryptonBorderEdge3.Location = New System.Drawing.Point(66, 465)
        Me.KryptonBorderEdge3.Name = "KryptonBorderEdge3"
        Me.KryptonBorderEdge3.Size = New System.Drawing.Size(693, 1)
        Me.KryptonBorderEdge3.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge3.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge3.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge3.TabIndex = 3
        Me.KryptonBorderEdge3.Text = "KryptonBorderEdge1"
        '
        'readonly2
        '
        Me.readonly2.BackColor = System.Drawing.Color.Transparent
        Me.readonly2.Controls.Add(Me.TextBox2)
        Me.readonly2.Controls.Add(Me.StartingWeek)
        Me.readonly2.Controls.Add(Me.labStartingWeek)
        Me.readonly2.Location = New System.Drawing.Point(240, 506)
        Me.readonly2.Name = "readonly2"
        Me.readonly2.Size = New System.Drawing.Size(522, 33)
        Me.readonly2.TabIndex = 28
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "ST"
        Me.QueryLink2.LinkTextBox = Me.STCodeTextBox
        Me.QueryLink2.Location = New System.Drawing.Point(351, 118)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink2.TabIndex = 9
        Me.QueryLink2.TabStop = False
        '
        'QueryLink3
        '
        Me.QueryLink3.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink3.DescriptionLabel = Nothing
        Me.QueryLink3.LinkLabel = Nothing
        Me.QueryLink3.LinkSourceCode = "CL"
        Me.QueryLink3.LinkTextBox = Me.CurrentClassIdTextBox
        Me.QueryLink3.Location = New System.Drawing.Point(738, 383)
        Me.QueryLink3.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink3.Name = "QueryLink3"
        Me.QueryLink3.Prompt = ""
        Me.QueryLink3.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink3.TabIndex = 8
        Me.QueryLink3.TabStop = False
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "SC"
        Me.QueryLink1.LinkTextBox = Me.SchoolNumberTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(351, 380)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabIndex = 8
        Me.QueryLink1.TabStop = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(382, 580)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(133, 32)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save"
        Me.btnSave.Values.ExtraText = ""
        Me.btnSave.Values.Image = Nothing
        Me.btnSave.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnSave.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnSave.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnSave.Values.Text = "Save"
        '
        'SaveAndStartCJ
        '
        Me.SaveAndStartCJ.Location = New System.Drawing.Point(533, 580)
        Me.SaveAndStartCJ.Name = "SaveAndStartCJ"
        Me.SaveAndStartCJ.Size = New System.Drawing.Size(200, 32)
        Me.SaveAndStartCJ.TabIndex = 13
        Me.SaveAndStartCJ.Text = "Start Cash Journal"
        Me.SaveAndStartCJ.Values.ExtraText = ""
        Me.SaveAndStartCJ.Values.Image = Nothing
        Me.SaveAndStartCJ.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.SaveAndStartCJ.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.SaveAndStartCJ.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.SaveAndStartCJ.Values.Text = "Start Cash Journal"
        '
        'SchoolYearTextBox
        '
        Me.SchoolYearTextBox.Location = New System.Drawing.Point(245, 27)
        Me.SchoolYearTextBox.Name = "SchoolYearTextBox"
        Me.SchoolYearTextBox.Size = New System.Drawing.Size(100, 22)
        Me.SchoolYearTextBox.TabIndex = 0
        '
        'labSchoolYear
        '
        Me.labSchoolYear.Location = New System.Drawing.Point(63, 28)
        Me.labSchoolYear.Name = "labSchoolYear"
        Me.labSchoolYear.Size = New System.Drawing.Size(149, 20)
        Me.labSchoolYear.TabIndex = 2
        Me.labSchoolYear.Text = "School Year"
        Me.labSchoolYear.Values.ExtraText = "08-09 ..."
        Me.labSchoolYear.Values.Image = Nothing
        Me.labSchoolYear.Values.Text = "School Year"
        '
        'QueryLink4
        '
        Me.QueryLink4.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink4.DescriptionLabel = Nothing
        Me.QueryLink4.LinkLabel = Nothing
        Me.QueryLink4.LinkSourceCode = "SY"
        Me.QueryLink4.LinkTextBox = Me.SchoolYearTextBox
        Me.QueryLink4.Location = New System.Drawing.Point(351, 25)
        Me.QueryLink4.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink4.Name = "QueryLink4"
        Me.QueryLink4.Prompt = ""
        Me.QueryLink4.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink4.TabIndex = 29
        Me.QueryLink4.TabStop = False
        '
        'SFRUI
        '
        Me.Name = "SFRUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.STBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.readonly2.ResumeLayout(False)
        Me.readonly2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GenSTCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents labName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ClassLevel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StudentFirstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StudentNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents STCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClassLevelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchoolNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Telephone As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TelephoneTextbox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents Address As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnGenerate As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents STBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents QueryLink2 As QueryLink
    Friend WithEvents StartingWeek As System.Windows.Forms.TextBox
    Friend WithEvents StartingDate As System.Windows.Forms.TextBox
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents labStartingWeek As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents labStartingDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CalendarLink1 As velvatix.UI.CalendarLink
    Friend WithEvents AddressTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CurrentClassIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink3 As QueryLink
    Friend WithEvents ClassCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents School As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CalendarLink2 As velvatix.UI.CalendarLink
    Friend WithEvents RegDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents RegistrationWeek As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents labRegDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge3 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents readonly2 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents SaveAndStartCJ As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents labSchoolYear As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SchoolYearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink4 As CYTERIA.UI.QueryLink
    Friend WithEvents BindingSourceRefresh1 As Csla.Windows.BindingSourceRefresh
End Class
