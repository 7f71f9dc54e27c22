<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GPUI
    Inherits UIGenPart


    'Part 的 Dispose 覆寫，以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GPBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MySchoolIDTextBox = New System.Windows.Forms.TextBox()
        Me.MyDatabaseTextBox = New System.Windows.Forms.TextBox()
        Me.MyAddressTextBox = New System.Windows.Forms.TextBox()
        Me.SchoolID = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.DBID = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Address = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.SchoolYearTextBox = New System.Windows.Forms.TextBox()
        Me.SchoolYear = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.QueryLink1 = New CYTERIA.UI.QueryLink()
        Me.WebQueryAddressTextBox = New System.Windows.Forms.TextBox()
        Me.readonly1 = New System.Windows.Forms.Panel()
        Dim WebQueryAddressLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GPBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.readonly1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.readonly1)
        Me.WP.Controls.Add(WebQueryAddressLabel)
        Me.WP.Controls.Add(Me.WebQueryAddressTextBox)
        Me.WP.Controls.Add(Me.QueryLink1)
        Me.WP.Controls.Add(Me.SchoolYearTextBox)
        Me.WP.Controls.Add(Me.SchoolYear)
        Me.WP.Controls.Add(Me.Address)
        Me.WP.Controls.Add(Me.DBID)
        Me.WP.Controls.Add(Me.SchoolID)
        Me.WP.Controls.Add(Me.MyAddressTextBox)
        Me.WP.Controls.Add(Me.MySchoolIDTextBox)
        Me.WP.Size = New System.Drawing.Size(817, 530)
        '
        'Part
        '
        Me.Part.AllowButtonSpecToolTips = True
        Me.Part.Size = New System.Drawing.Size(819, 616)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnFirst
        '
        Me.btnFirst.Edge = Global.ComponentFactory.Krypton.Toolkit.PaletteRelativeEdgeAlign.Inherit
        Me.btnFirst.Type = Global.ComponentFactory.Krypton.Toolkit.PaletteButtonSpecStyle.Generic
        '
        'btnLast
        '
        Me.btnLast.Type = Global.ComponentFactory.Krypton.Toolkit.PaletteButtonSpecStyle.Generic
        '
        'btnQuery
        '
        Me.btnQuery.Type = Global.ComponentFactory.Krypton.Toolkit.PaletteButtonSpecStyle.Generic
        '
        'WebQueryAddressLabel
        '
        WebQueryAddressLabel.Location = New System.Drawing.Point(34, 133)
        WebQueryAddressLabel.Name = "WebQueryAddressLabel"
        WebQueryAddressLabel.Size = New System.Drawing.Size(145, 20)
        WebQueryAddressLabel.TabIndex = 9
        WebQueryAddressLabel.Text = "Web Query Address:"
        WebQueryAddressLabel.Values.ExtraText = ""
        WebQueryAddressLabel.Values.Image = Nothing
        WebQueryAddressLabel.Values.Text = "Web Query Address:"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.GPBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'GPBindingSource
        '
        Me.GPBindingSource.DataSource = GetType(CYTERIA.BO.GP)
        '
        'MySchoolIDTextBox
        '
        Me.MySchoolIDTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.GPBindingSource, "MySchoolID", True))
        Me.MySchoolIDTextBox.Location = New System.Drawing.Point(251, 65)
        Me.MySchoolIDTextBox.Name = "MySchoolIDTextBox"
        Me.MySchoolIDTextBox.Size = New System.Drawing.Size(148, 22)
        Me.MySchoolIDTextBox.TabIndex = 0
        '
        'MyDatabaseTextBox
        '
        Me.MyDatabaseTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.GPBindingSource, "MyDatabase", True))
        Me.MyDatabaseTextBox.Location = New System.Drawing.Point(27, 9)
        Me.MyDatabaseTextBox.Name = "MyDatabaseTextBox"
        Me.MyDatabaseTextBox.Size = New System.Drawing.Size(148, 22)
        Me.MyDatabaseTextBox.TabIndex = 3
        '
        'MyAddressTextBox
        '
        Me.MyAddressTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.GPBindingSource, "MyAddress", True))
        Me.MyAddressTextBox.Location = New System.Drawing.Point(251, 91)
        Me.MyAddressTextBox.Multiline = True
        Me.MyAddressTextBox.Name = "MyAddressTextBox"
        Me.MyAddressTextBox.Size = New System.Drawing.Size(148, 20)
        Me.MyAddressTextBox.TabIndex = 1
        '
        'SchoolID
        '
        Me.SchoolID.Location = New System.Drawing.Point(34, 67)
        Me.SchoolID.Name = "SchoolID"
        Me.SchoolID.Size = New System.Drawing.Size(74, 20)
        Me.SchoolID.TabIndex = 6
        Me.SchoolID.Text = "School ID"
        Me.SchoolID.Values.ExtraText = ""
        Me.SchoolID.Values.Image = Nothing
        Me.SchoolID.Values.Text = "School ID"
        '
        'DBID
        '
        Me.DBID.Location = New System.Drawing.Point(34, 21)
        Me.DBID.Name = "DBID"
        Me.DBID.Size = New System.Drawing.Size(91, 20)
        Me.DBID.TabIndex = 6
        Me.DBID.Text = "Database ID"
        Me.DBID.Values.ExtraText = ""
        Me.DBID.Values.Image = Nothing
        Me.DBID.Values.Text = "Database ID"
        '
        'Address
        '
        Me.Address.Location = New System.Drawing.Point(34, 93)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(64, 20)
        Me.Address.TabIndex = 6
        Me.Address.Text = "Address"
        Me.Address.Values.ExtraText = ""
        Me.Address.Values.Image = Nothing
        Me.Address.Values.Text = "Address"
        '
        'SchoolYearTextBox
        '
        Me.SchoolYearTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.GPBindingSource, "CurrentSchoolYear", True))
        Me.SchoolYearTextBox.Location = New System.Drawing.Point(251, 285)
        Me.SchoolYearTextBox.Name = "SchoolYearTextBox"
        Me.SchoolYearTextBox.Size = New System.Drawing.Size(148, 22)
        Me.SchoolYearTextBox.TabIndex = 4
        '
        'SchoolYear
        '
        Me.SchoolYear.Location = New System.Drawing.Point(34, 287)
        Me.SchoolYear.Name = "SchoolYear"
        Me.SchoolYear.Size = New System.Drawing.Size(90, 20)
        Me.SchoolYear.TabIndex = 6
        Me.SchoolYear.Text = "School Year"
        Me.SchoolYear.Values.ExtraText = ""
        Me.SchoolYear.Values.Image = Nothing
        Me.SchoolYear.Values.Text = "School Year"
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "NA"
        Me.QueryLink1.LinkTextBox = Me.MyAddressTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(405, 89)
        Me.QueryLink1.Margin = New System.Windows.Forms.Padding(4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabIndex = 7
        Me.QueryLink1.TabStop = False
        '
        'WebQueryAddressTextBox
        '
        Me.WebQueryAddressTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.GPBindingSource, "WebQueryAddress", True))
        Me.WebQueryAddressTextBox.Location = New System.Drawing.Point(251, 132)
        Me.WebQueryAddressTextBox.Multiline = True
        Me.WebQueryAddressTextBox.Name = "WebQueryAddressTextBox"
        Me.WebQueryAddressTextBox.Size = New System.Drawing.Size(524, 97)
        Me.WebQueryAddressTextBox.TabIndex = 2
        '
        'readonly1
        '
        Me.readonly1.BackColor = System.Drawing.Color.Transparent
        Me.readonly1.Controls.Add(Me.MyDatabaseTextBox)
        Me.readonly1.Location = New System.Drawing.Point(224, 10)
        Me.readonly1.Name = "readonly1"
        Me.readonly1.Size = New System.Drawing.Size(201, 42)
        Me.readonly1.TabIndex = 10
        '
        'GPUI
        '
        Me.AutoScroll = False
        Me.AutoSize = False
        Me.Name = "GPUI"
        Me.Size = New System.Drawing.Size(819, 616)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GPBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.readonly1.ResumeLayout(False)
        Me.readonly1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Address As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DBID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SchoolID As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents MyAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GPBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MyDatabaseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MySchoolIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchoolYearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchoolYear As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents WebQueryAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents readonly1 As System.Windows.Forms.Panel

End Class
