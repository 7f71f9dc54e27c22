<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMTRNUI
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
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.QueryLink2 = New QueryLink
        Me.txtSchoolYear = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New QueryLink
        Me.txtDestinationSchool = New System.Windows.Forms.TextBox
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbListName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lbDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbDestinationSchool = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbSchoolYear = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbRegDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtRegDate = New System.Windows.Forms.TextBox
        Me.CalendarLink1 = New velvatix.UI.CalendarLink
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.CmsGridEx1 = New cmsGridEx(Me.components)
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.GridEX1)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel2)
        Me.Part.Panel.Controls.Add(Me.KryptonPanel1)
        '
        'Part.ValuesPrimary
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        '
        'Part.ValuesSecondary
        '
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.QueryLink2)
        Me.KryptonPanel1.Controls.Add(Me.QueryLink1)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel1.Controls.Add(Me.lbListName)
        Me.KryptonPanel1.Controls.Add(Me.txtDescription)
        Me.KryptonPanel1.Controls.Add(Me.txtSchoolYear)
        Me.KryptonPanel1.Controls.Add(Me.lbDescriptn)
        Me.KryptonPanel1.Controls.Add(Me.lbDestinationSchool)
        Me.KryptonPanel1.Controls.Add(Me.txtDestinationSchool)
        Me.KryptonPanel1.Controls.Add(Me.lbSchoolYear)
        Me.KryptonPanel1.Controls.Add(Me.lbRegDate)
        Me.KryptonPanel1.Controls.Add(Me.txtRegDate)
        Me.KryptonPanel1.Controls.Add(Me.CalendarLink1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridHeadingSheet
        Me.KryptonPanel1.Size = New System.Drawing.Size(898, 171)
        Me.KryptonPanel1.TabIndex = 0
        '
        'QueryLink2
        '
        Me.QueryLink2.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink2.DescriptionLabel = Nothing
        Me.QueryLink2.LinkLabel = Nothing
        Me.QueryLink2.LinkSourceCode = "SY"
        Me.QueryLink2.LinkTextBox = Me.txtSchoolYear
        Me.QueryLink2.Location = New System.Drawing.Point(578, 29)
        Me.QueryLink2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink2.Name = "QueryLink2"
        Me.QueryLink2.Prompt = ""
        Me.QueryLink2.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink2.TabIndex = 8
        Me.QueryLink2.TabStop = False
        '
        'txtSchoolYear
        '
        Me.txtSchoolYear.Location = New System.Drawing.Point(474, 31)
        Me.txtSchoolYear.Name = "txtSchoolYear"
        Me.txtSchoolYear.Size = New System.Drawing.Size(100, 22)
        Me.txtSchoolYear.TabIndex = 2
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "SC"
        Me.QueryLink1.LinkTextBox = Me.txtDestinationSchool
        Me.QueryLink1.Location = New System.Drawing.Point(269, 69)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabIndex = 7
        Me.QueryLink1.TabStop = False
        '
        'txtDestinationSchool
        '
        Me.txtDestinationSchool.Location = New System.Drawing.Point(163, 69)
        Me.txtDestinationSchool.Name = "txtDestinationSchool"
        Me.txtDestinationSchool.Size = New System.Drawing.Size(100, 22)
        Me.txtDestinationSchool.TabIndex = 1
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldPanel
        Me.KryptonLabel1.Location = New System.Drawing.Point(27, 140)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(870, 26)
        Me.KryptonLabel1.TabIndex = 6
        Me.KryptonLabel1.TabStop = False
        Me.KryptonLabel1.Text = "Chọn học sinh từ danh sách và bấm nút OK để chuyển trường. (Các đăng ký đã được t" & _
            "hực hiện  sau ngày này (nếu có) sẽ bị  xóa)"
        Me.KryptonLabel1.UseMnemonic = False
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "Chọn học sinh từ danh sách và bấm nút OK để chuyển trường. (Các đăng ký đã được t" & _
            "hực hiện  sau ngày này (nếu có) sẽ bị  xóa)"
        '
        'lbListName
        '
        Me.lbListName.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.lbListName.Location = New System.Drawing.Point(27, 111)
        Me.lbListName.Name = "lbListName"
        Me.lbListName.Size = New System.Drawing.Size(403, 30)
        Me.lbListName.TabIndex = 5
        Me.lbListName.TabStop = False
        Me.lbListName.Text = "Danh sách học sinh đăng ký đến ngày "
        Me.lbListName.UseMnemonic = False
        Me.lbListName.Values.ExtraText = ""
        Me.lbListName.Values.Image = Nothing
        Me.lbListName.Values.Text = "Danh sách học sinh đăng ký đến ngày "
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(474, 69)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(401, 22)
        Me.txtDescription.TabIndex = 3
        '
        'lbDescriptn
        '
        Me.lbDescriptn.Location = New System.Drawing.Point(348, 71)
        Me.lbDescriptn.Name = "lbDescriptn"
        Me.lbDescriptn.Size = New System.Drawing.Size(83, 20)
        Me.lbDescriptn.TabIndex = 3
        Me.lbDescriptn.Text = "Description"
        Me.lbDescriptn.Values.ExtraText = ""
        Me.lbDescriptn.Values.Image = Nothing
        Me.lbDescriptn.Values.Text = "Description"
        '
        'lbDestinationSchool
        '
        Me.lbDestinationSchool.Location = New System.Drawing.Point(27, 70)
        Me.lbDestinationSchool.Name = "lbDestinationSchool"
        Me.lbDestinationSchool.Size = New System.Drawing.Size(125, 20)
        Me.lbDestinationSchool.TabIndex = 3
        Me.lbDestinationSchool.TabStop = False
        Me.lbDestinationSchool.Text = "Chuyển tới trường"
        Me.lbDestinationSchool.UseMnemonic = False
        Me.lbDestinationSchool.Values.ExtraText = ""
        Me.lbDestinationSchool.Values.Image = Nothing
        Me.lbDestinationSchool.Values.Text = "Chuyển tới trường"
        '
        'lbSchoolYear
        '
        Me.lbSchoolYear.Location = New System.Drawing.Point(348, 32)
        Me.lbSchoolYear.Name = "lbSchoolYear"
        Me.lbSchoolYear.Size = New System.Drawing.Size(90, 20)
        Me.lbSchoolYear.TabIndex = 3
        Me.lbSchoolYear.Text = "School Year"
        Me.lbSchoolYear.Values.ExtraText = ""
        Me.lbSchoolYear.Values.Image = Nothing
        Me.lbSchoolYear.Values.Text = "School Year"
        '
        'lbRegDate
        '
        Me.lbRegDate.Location = New System.Drawing.Point(27, 31)
        Me.lbRegDate.Name = "lbRegDate"
        Me.lbRegDate.Size = New System.Drawing.Size(72, 20)
        Me.lbRegDate.TabIndex = 3
        Me.lbRegDate.TabStop = False
        Me.lbRegDate.Text = "Reg Date"
        Me.lbRegDate.Values.ExtraText = ""
        Me.lbRegDate.Values.Image = Nothing
        Me.lbRegDate.Values.Text = "Reg Date"
        '
        'txtRegDate
        '
        Me.txtRegDate.Location = New System.Drawing.Point(163, 30)
        Me.txtRegDate.Name = "txtRegDate"
        Me.txtRegDate.Size = New System.Drawing.Size(100, 22)
        Me.txtRegDate.TabIndex = 0
        '
        'CalendarLink1
        '
        Me.CalendarLink1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink1.DateTextBox = Me.txtRegDate
        Me.CalendarLink1.LinkLabel = Me.lbRegDate
        Me.CalendarLink1.Location = New System.Drawing.Point(269, 31)
        Me.CalendarLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.CalendarLink1.Name = "CalendarLink1"
        Me.CalendarLink1.Size = New System.Drawing.Size(22, 19)
        Me.CalendarLink1.TabIndex = 1
        Me.CalendarLink1.TabStop = False
        '
        'GridEX1
        '
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.Location = New System.Drawing.Point(0, 171)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(898, 466)
        Me.GridEX1.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.btnOK)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 637)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlGroupBox
        Me.KryptonPanel2.Size = New System.Drawing.Size(898, 30)
        Me.KryptonPanel2.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.Location = New System.Drawing.Point(778, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 30)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'SMTRNUI
        '
        Me.Name = "SMTRNUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents CalendarLink1 As velvatix.UI.CalendarLink
    Friend WithEvents lbDestinationSchool As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtDestinationSchool As System.Windows.Forms.TextBox
    Friend WithEvents lbRegDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtRegDate As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtSchoolYear As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbSchoolYear As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents CmsGridEx1 As cmsGridEx
    Friend WithEvents lbListName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents QueryLink2 As QueryLink

End Class
