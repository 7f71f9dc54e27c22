<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class STUI
    Inherits CYTERIA.UI.UIGenPart

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.STBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbStcode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StcodeTextBox = New System.Windows.Forms.TextBox
        Me.lbStudentName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StudentNameTextBox = New System.Windows.Forms.TextBox
        Me.lbStudentFirstName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StudentFirstNameTextBox = New System.Windows.Forms.TextBox
        Me.lbDob = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DobTextBox = New System.Windows.Forms.TextBox
        Me.lbGender = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.GenderTextBox = New System.Windows.Forms.TextBox
        Me.lbAddress = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AddressTextBox = New System.Windows.Forms.TextBox
        Me.lbCity = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CityTextBox = New System.Windows.Forms.TextBox
        Me.lbCountry = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CountryTextBox = New System.Windows.Forms.TextBox
        Me.lbNationality = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.NationalityTextBox = New System.Windows.Forms.TextBox
        Me.lbTelephone = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.TelephoneTextBox = New System.Windows.Forms.TextBox
        Me.lbContact = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ContactTextBox = New System.Windows.Forms.TextBox
        Me.lbEMail = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.EMailTextBox = New System.Windows.Forms.TextBox
        Me.lbStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StatusTextBox = New System.Windows.Forms.TextBox
        Me.lbCurrentSchoolId = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CurrentSchoolIdTextBox = New System.Windows.Forms.TextBox
        Me.lbCurrentClassId = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.CurrentClassIdTextBox = New System.Windows.Forms.TextBox
        Me.lbStartRevPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.StartRevPeriodTextBox = New System.Windows.Forms.TextBox
        Me.lbLastRevPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LastRevPeriodTextBox = New System.Windows.Forms.TextBox
        Me.lbAccntCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AccntCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS0TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS1TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS2TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS3TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS4TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS5TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS6TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS7TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS8TextBox = New System.Windows.Forms.TextBox
        Me.lbAnalS9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalS9TextBox = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.SCLink = New CYTERIA.UI.QueryLink
        Me.CALink = New CYTERIA.UI.QueryLink
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.STBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbStcode)
        Me.WP.Controls.Add(Me.lbStudentName)
        Me.WP.Controls.Add(Me.StudentNameTextBox)
        Me.WP.Controls.Add(Me.lbStudentFirstName)
        Me.WP.Controls.Add(Me.StudentFirstNameTextBox)
        Me.WP.Controls.Add(Me.lbDob)
        Me.WP.Controls.Add(Me.DobTextBox)
        Me.WP.Controls.Add(Me.lbGender)
        Me.WP.Controls.Add(Me.GenderTextBox)
        Me.WP.Controls.Add(Me.lbAddress)
        Me.WP.Controls.Add(Me.AddressTextBox)
        Me.WP.Controls.Add(Me.lbCity)
        Me.WP.Controls.Add(Me.CityTextBox)
        Me.WP.Controls.Add(Me.lbCountry)
        Me.WP.Controls.Add(Me.CountryTextBox)
        Me.WP.Controls.Add(Me.lbNationality)
        Me.WP.Controls.Add(Me.NationalityTextBox)
        Me.WP.Controls.Add(Me.lbTelephone)
        Me.WP.Controls.Add(Me.TelephoneTextBox)
        Me.WP.Controls.Add(Me.lbContact)
        Me.WP.Controls.Add(Me.ContactTextBox)
        Me.WP.Controls.Add(Me.lbEMail)
        Me.WP.Controls.Add(Me.EMailTextBox)
        Me.WP.Controls.Add(Me.lbStatus)
        Me.WP.Controls.Add(Me.StatusTextBox)
        Me.WP.Controls.Add(Me.lbCurrentSchoolId)
        Me.WP.Controls.Add(Me.CurrentSchoolIdTextBox)
        Me.WP.Controls.Add(Me.lbCurrentClassId)
        Me.WP.Controls.Add(Me.CurrentClassIdTextBox)
        Me.WP.Controls.Add(Me.lbStartRevPeriod)
        Me.WP.Controls.Add(Me.StartRevPeriodTextBox)
        Me.WP.Controls.Add(Me.lbLastRevPeriod)
        Me.WP.Controls.Add(Me.LastRevPeriodTextBox)
        Me.WP.Controls.Add(Me.lbAccntCode)
        Me.WP.Controls.Add(Me.AccntCodeTextBox)
        Me.WP.Controls.Add(Me.lbAnalS0)
        Me.WP.Controls.Add(Me.AnalS0TextBox)
        Me.WP.Controls.Add(Me.lbAnalS1)
        Me.WP.Controls.Add(Me.AnalS1TextBox)
        Me.WP.Controls.Add(Me.lbAnalS2)
        Me.WP.Controls.Add(Me.AnalS2TextBox)
        Me.WP.Controls.Add(Me.lbAnalS3)
        Me.WP.Controls.Add(Me.AnalS3TextBox)
        Me.WP.Controls.Add(Me.lbAnalS4)
        Me.WP.Controls.Add(Me.AnalS4TextBox)
        Me.WP.Controls.Add(Me.lbAnalS5)
        Me.WP.Controls.Add(Me.AnalS5TextBox)
        Me.WP.Controls.Add(Me.lbAnalS6)
        Me.WP.Controls.Add(Me.AnalS6TextBox)
        Me.WP.Controls.Add(Me.lbAnalS7)
        Me.WP.Controls.Add(Me.AnalS7TextBox)
        Me.WP.Controls.Add(Me.lbAnalS8)
        Me.WP.Controls.Add(Me.AnalS8TextBox)
        Me.WP.Controls.Add(Me.lbAnalS9)
        Me.WP.Controls.Add(Me.AnalS9TextBox)
        Me.WP.Controls.Add(Me.SCLink)
        Me.WP.Controls.Add(Me.CALink)
        '
        'STBindingSource
        '
        Me.STBindingSource.DataSource = GetType(CYTERIA.BO.ST)
        '
        'key
        '
        Me.key.Controls.Add(Me.StcodeTextBox)
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(200, 26)
        Me.lbStcode.Location = New System.Drawing.Point(12, 8)
        Me.lbStcode.Name = "lbStcode"
        Me.lbStcode.Values.Text = "Student Code"
        Me.StcodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.StcodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Stcode", True))
        Me.StcodeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.StcodeTextBox.Name = "StcodeTextBox"
        Me.StcodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.StcodeTextBox.TabIndex = 1
        Me.lbStudentName.Location = New System.Drawing.Point(12, 48)
        Me.lbStudentName.Name = "lbStudentName"
        Me.lbStudentName.Values.Text = "Student Name"
        Me.StudentNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "StudentName", True))
        Me.StudentNameTextBox.Location = New System.Drawing.Point(150, 48)
        Me.StudentNameTextBox.Name = "StudentNameTextBox"
        Me.StudentNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.StudentNameTextBox.TabIndex = 2
        Me.lbStudentFirstName.Location = New System.Drawing.Point(12, 72)
        Me.lbStudentFirstName.Name = "lbStudentFirstName"
        Me.lbStudentFirstName.Values.Text = "First Name"
        Me.StudentFirstNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "StudentFirstName", True))
        Me.StudentFirstNameTextBox.Location = New System.Drawing.Point(150, 72)
        Me.StudentFirstNameTextBox.Name = "StudentFirstNameTextBox"
        Me.StudentFirstNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.StudentFirstNameTextBox.TabIndex = 3
        Me.lbDob.Location = New System.Drawing.Point(12, 96)
        Me.lbDob.Name = "lbDob"
        Me.lbDob.Values.Text = "Date of Birth"
        Me.DobTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Dob", True))
        Me.DobTextBox.Location = New System.Drawing.Point(150, 96)
        Me.DobTextBox.Name = "DobTextBox"
        Me.DobTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DobTextBox.TabIndex = 4
        Me.lbGender.Location = New System.Drawing.Point(12, 120)
        Me.lbGender.Name = "lbGender"
        Me.lbGender.Values.Text = "Gender"
        Me.GenderTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GenderTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Gender", True))
        Me.GenderTextBox.Location = New System.Drawing.Point(150, 120)
        Me.GenderTextBox.Name = "GenderTextBox"
        Me.GenderTextBox.Size = New System.Drawing.Size(40, 20)
        Me.GenderTextBox.TabIndex = 5
        Me.lbAddress.Location = New System.Drawing.Point(12, 144)
        Me.lbAddress.Name = "lbAddress"
        Me.lbAddress.Values.Text = "Address"
        Me.AddressTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Address", True))
        Me.AddressTextBox.Location = New System.Drawing.Point(150, 144)
        Me.AddressTextBox.Name = "AddressTextBox"
        Me.AddressTextBox.Size = New System.Drawing.Size(300, 20)
        Me.AddressTextBox.TabIndex = 6
        Me.lbCity.Location = New System.Drawing.Point(12, 168)
        Me.lbCity.Name = "lbCity"
        Me.lbCity.Values.Text = "City"
        Me.CityTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "City", True))
        Me.CityTextBox.Location = New System.Drawing.Point(150, 168)
        Me.CityTextBox.Name = "CityTextBox"
        Me.CityTextBox.Size = New System.Drawing.Size(200, 20)
        Me.CityTextBox.TabIndex = 7
        Me.lbCountry.Location = New System.Drawing.Point(12, 192)
        Me.lbCountry.Name = "lbCountry"
        Me.lbCountry.Values.Text = "Country"
        Me.CountryTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Country", True))
        Me.CountryTextBox.Location = New System.Drawing.Point(150, 192)
        Me.CountryTextBox.Name = "CountryTextBox"
        Me.CountryTextBox.Size = New System.Drawing.Size(200, 20)
        Me.CountryTextBox.TabIndex = 8
        Me.lbNationality.Location = New System.Drawing.Point(12, 216)
        Me.lbNationality.Name = "lbNationality"
        Me.lbNationality.Values.Text = "Nationality"
        Me.NationalityTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Nationality", True))
        Me.NationalityTextBox.Location = New System.Drawing.Point(150, 216)
        Me.NationalityTextBox.Name = "NationalityTextBox"
        Me.NationalityTextBox.Size = New System.Drawing.Size(200, 20)
        Me.NationalityTextBox.TabIndex = 9
        Me.lbTelephone.Location = New System.Drawing.Point(12, 240)
        Me.lbTelephone.Name = "lbTelephone"
        Me.lbTelephone.Values.Text = "Telephone"
        Me.TelephoneTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Telephone", True))
        Me.TelephoneTextBox.Location = New System.Drawing.Point(150, 240)
        Me.TelephoneTextBox.Name = "TelephoneTextBox"
        Me.TelephoneTextBox.Size = New System.Drawing.Size(200, 20)
        Me.TelephoneTextBox.TabIndex = 10
        Me.lbContact.Location = New System.Drawing.Point(12, 264)
        Me.lbContact.Name = "lbContact"
        Me.lbContact.Values.Text = "Contact"
        Me.ContactTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Contact", True))
        Me.ContactTextBox.Location = New System.Drawing.Point(150, 264)
        Me.ContactTextBox.Name = "ContactTextBox"
        Me.ContactTextBox.Size = New System.Drawing.Size(200, 20)
        Me.ContactTextBox.TabIndex = 11
        Me.lbEMail.Location = New System.Drawing.Point(12, 288)
        Me.lbEMail.Name = "lbEMail"
        Me.lbEMail.Values.Text = "E-Mail"
        Me.EMailTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "EMail", True))
        Me.EMailTextBox.Location = New System.Drawing.Point(150, 288)
        Me.EMailTextBox.Name = "EMailTextBox"
        Me.EMailTextBox.Size = New System.Drawing.Size(200, 20)
        Me.EMailTextBox.TabIndex = 12
        Me.lbStatus.Location = New System.Drawing.Point(12, 312)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Values.Text = "Status"
        Me.StatusTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.StatusTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "Status", True))
        Me.StatusTextBox.Location = New System.Drawing.Point(150, 312)
        Me.StatusTextBox.Name = "StatusTextBox"
        Me.StatusTextBox.Size = New System.Drawing.Size(40, 20)
        Me.StatusTextBox.TabIndex = 13
        Me.lbCurrentSchoolId.Location = New System.Drawing.Point(480, 48)
        Me.lbCurrentSchoolId.Name = "lbCurrentSchoolId"
        Me.lbCurrentSchoolId.Values.Text = "School"
        Me.CurrentSchoolIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CurrentSchoolIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "CurrentSchoolId", True))
        Me.CurrentSchoolIdTextBox.Location = New System.Drawing.Point(610, 48)
        Me.CurrentSchoolIdTextBox.Name = "CurrentSchoolIdTextBox"
        Me.CurrentSchoolIdTextBox.Size = New System.Drawing.Size(60, 20)
        Me.CurrentSchoolIdTextBox.TabIndex = 14
        Me.lbCurrentClassId.Location = New System.Drawing.Point(480, 72)
        Me.lbCurrentClassId.Name = "lbCurrentClassId"
        Me.lbCurrentClassId.Values.Text = "Class"
        Me.CurrentClassIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CurrentClassIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "CurrentClassId", True))
        Me.CurrentClassIdTextBox.Location = New System.Drawing.Point(610, 72)
        Me.CurrentClassIdTextBox.Name = "CurrentClassIdTextBox"
        Me.CurrentClassIdTextBox.Size = New System.Drawing.Size(100, 20)
        Me.CurrentClassIdTextBox.TabIndex = 15
        Me.lbStartRevPeriod.Location = New System.Drawing.Point(480, 96)
        Me.lbStartRevPeriod.Name = "lbStartRevPeriod"
        Me.lbStartRevPeriod.Values.Text = "Start Revenue Period"
        Me.StartRevPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "StartRevPeriod", True))
        Me.StartRevPeriodTextBox.Location = New System.Drawing.Point(610, 96)
        Me.StartRevPeriodTextBox.Name = "StartRevPeriodTextBox"
        Me.StartRevPeriodTextBox.Size = New System.Drawing.Size(100, 20)
        Me.StartRevPeriodTextBox.TabIndex = 16
        Me.lbLastRevPeriod.Location = New System.Drawing.Point(480, 120)
        Me.lbLastRevPeriod.Name = "lbLastRevPeriod"
        Me.lbLastRevPeriod.Values.Text = "Last Revenue Period"
        Me.LastRevPeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "LastRevPeriod", True))
        Me.LastRevPeriodTextBox.Location = New System.Drawing.Point(610, 120)
        Me.LastRevPeriodTextBox.Name = "LastRevPeriodTextBox"
        Me.LastRevPeriodTextBox.Size = New System.Drawing.Size(100, 20)
        Me.LastRevPeriodTextBox.TabIndex = 17
        Me.lbAccntCode.Location = New System.Drawing.Point(480, 144)
        Me.lbAccntCode.Name = "lbAccntCode"
        Me.lbAccntCode.Values.Text = "Account"
        Me.AccntCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AccntCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AccntCode", True))
        Me.AccntCodeTextBox.Location = New System.Drawing.Point(610, 144)
        Me.AccntCodeTextBox.Name = "AccntCodeTextBox"
        Me.AccntCodeTextBox.Size = New System.Drawing.Size(150, 20)
        Me.AccntCodeTextBox.TabIndex = 18
        Me.lbAnalS0.Location = New System.Drawing.Point(480, 168)
        Me.lbAnalS0.Name = "lbAnalS0"
        Me.lbAnalS0.Values.Text = "Analysis S0"
        Me.AnalS0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS0", True))
        Me.AnalS0TextBox.Location = New System.Drawing.Point(610, 168)
        Me.AnalS0TextBox.Name = "AnalS0TextBox"
        Me.AnalS0TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS0TextBox.TabIndex = 19
        Me.lbAnalS1.Location = New System.Drawing.Point(480, 192)
        Me.lbAnalS1.Name = "lbAnalS1"
        Me.lbAnalS1.Values.Text = "Analysis S1"
        Me.AnalS1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS1", True))
        Me.AnalS1TextBox.Location = New System.Drawing.Point(610, 192)
        Me.AnalS1TextBox.Name = "AnalS1TextBox"
        Me.AnalS1TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS1TextBox.TabIndex = 20
        Me.lbAnalS2.Location = New System.Drawing.Point(480, 216)
        Me.lbAnalS2.Name = "lbAnalS2"
        Me.lbAnalS2.Values.Text = "Analysis S2"
        Me.AnalS2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS2", True))
        Me.AnalS2TextBox.Location = New System.Drawing.Point(610, 216)
        Me.AnalS2TextBox.Name = "AnalS2TextBox"
        Me.AnalS2TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS2TextBox.TabIndex = 21
        Me.lbAnalS3.Location = New System.Drawing.Point(480, 240)
        Me.lbAnalS3.Name = "lbAnalS3"
        Me.lbAnalS3.Values.Text = "Analysis S3"
        Me.AnalS3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS3", True))
        Me.AnalS3TextBox.Location = New System.Drawing.Point(610, 240)
        Me.AnalS3TextBox.Name = "AnalS3TextBox"
        Me.AnalS3TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS3TextBox.TabIndex = 22
        Me.lbAnalS4.Location = New System.Drawing.Point(480, 264)
        Me.lbAnalS4.Name = "lbAnalS4"
        Me.lbAnalS4.Values.Text = "Analysis S4"
        Me.AnalS4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS4", True))
        Me.AnalS4TextBox.Location = New System.Drawing.Point(610, 264)
        Me.AnalS4TextBox.Name = "AnalS4TextBox"
        Me.AnalS4TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS4TextBox.TabIndex = 23
        Me.lbAnalS5.Location = New System.Drawing.Point(480, 288)
        Me.lbAnalS5.Name = "lbAnalS5"
        Me.lbAnalS5.Values.Text = "Analysis S5"
        Me.AnalS5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS5", True))
        Me.AnalS5TextBox.Location = New System.Drawing.Point(610, 288)
        Me.AnalS5TextBox.Name = "AnalS5TextBox"
        Me.AnalS5TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS5TextBox.TabIndex = 24
        Me.lbAnalS6.Location = New System.Drawing.Point(480, 312)
        Me.lbAnalS6.Name = "lbAnalS6"
        Me.lbAnalS6.Values.Text = "Analysis S6"
        Me.AnalS6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS6", True))
        Me.AnalS6TextBox.Location = New System.Drawing.Point(610, 312)
        Me.AnalS6TextBox.Name = "AnalS6TextBox"
        Me.AnalS6TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS6TextBox.TabIndex = 25
        Me.lbAnalS7.Location = New System.Drawing.Point(480, 336)
        Me.lbAnalS7.Name = "lbAnalS7"
        Me.lbAnalS7.Values.Text = "Analysis S7"
        Me.AnalS7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS7", True))
        Me.AnalS7TextBox.Location = New System.Drawing.Point(610, 336)
        Me.AnalS7TextBox.Name = "AnalS7TextBox"
        Me.AnalS7TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS7TextBox.TabIndex = 26
        Me.lbAnalS8.Location = New System.Drawing.Point(480, 360)
        Me.lbAnalS8.Name = "lbAnalS8"
        Me.lbAnalS8.Values.Text = "Analysis S8"
        Me.AnalS8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS8", True))
        Me.AnalS8TextBox.Location = New System.Drawing.Point(610, 360)
        Me.AnalS8TextBox.Name = "AnalS8TextBox"
        Me.AnalS8TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS8TextBox.TabIndex = 27
        Me.lbAnalS9.Location = New System.Drawing.Point(480, 384)
        Me.lbAnalS9.Name = "lbAnalS9"
        Me.lbAnalS9.Values.Text = "Analysis S9"
        Me.AnalS9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.STBindingSource, "AnalS9", True))
        Me.AnalS9TextBox.Location = New System.Drawing.Point(610, 384)
        Me.AnalS9TextBox.Name = "AnalS9TextBox"
        Me.AnalS9TextBox.Size = New System.Drawing.Size(150, 20)
        Me.AnalS9TextBox.TabIndex = 28
        Me.QueryLink1.LinkSourceCode = "ST"
        Me.QueryLink1.LinkTextBox = Me.StcodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(106, 0)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabStop = False
        Me.SCLink.LinkSourceCode = "SC"
        Me.SCLink.LinkTextBox = Me.CurrentSchoolIdTextBox
        Me.SCLink.Location = New System.Drawing.Point(674, 48)
        Me.SCLink.Name = "SCLink"
        Me.SCLink.Size = New System.Drawing.Size(25, 22)
        Me.SCLink.TabStop = False
        Me.CALink.LinkSourceCode = "CA"
        Me.CALink.LinkTextBox = Me.AccntCodeTextBox
        Me.CALink.Location = New System.Drawing.Point(764, 144)
        Me.CALink.Name = "CALink"
        Me.CALink.Size = New System.Drawing.Size(25, 22)
        Me.CALink.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.STBindingSource
        '
        'STUI
        '
        Me.Name = "STUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.STBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents STBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbStcode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStudentName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StudentNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStudentFirstName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StudentFirstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDob As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DobTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbGender As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GenderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAddress As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbCity As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbCountry As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbNationality As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents NationalityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbTelephone As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TelephoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbContact As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ContactTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbEMail As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents EMailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbCurrentSchoolId As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CurrentSchoolIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbCurrentClassId As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents CurrentClassIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbStartRevPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents StartRevPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLastRevPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LastRevPeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAccntCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AccntCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbAnalS9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalS9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents SCLink As CYTERIA.UI.QueryLink
    Friend WithEvents CALink As CYTERIA.UI.QueryLink
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
