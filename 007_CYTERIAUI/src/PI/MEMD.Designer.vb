Namespace PI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MEMD
    Inherits velvatix.UI.UIPart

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
        Me.MBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnStartMovement = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lbMvmntType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbMDDesc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbPeriod = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.PRESET_ANAL_CODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MvmntTypeTextBox = New System.Windows.Forms.TextBox
        Me.PeriodTextBox = New System.Windows.Forms.TextBox
        Me.MDLink = New CYTERIA.UI.QueryLink
        Me.PeriodLink = New CYTERIA.UI.QueryLink
        Me.lbM0 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM0Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM0TextBox = New System.Windows.Forms.TextBox
        Me.M0Link = New CYTERIA.UI.QueryLink
        Me.lbM1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM1Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM1TextBox = New System.Windows.Forms.TextBox
        Me.M1Link = New CYTERIA.UI.QueryLink
        Me.lbM2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM2Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM2TextBox = New System.Windows.Forms.TextBox
        Me.M2Link = New CYTERIA.UI.QueryLink
        Me.lbM3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM3Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM3TextBox = New System.Windows.Forms.TextBox
        Me.M3Link = New CYTERIA.UI.QueryLink
        Me.lbM4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM4Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM4TextBox = New System.Windows.Forms.TextBox
        Me.M4Link = New CYTERIA.UI.QueryLink
        Me.lbM5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM5Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM5TextBox = New System.Windows.Forms.TextBox
        Me.M5Link = New CYTERIA.UI.QueryLink
        Me.lbM6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM6Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM6TextBox = New System.Windows.Forms.TextBox
        Me.M6Link = New CYTERIA.UI.QueryLink
        Me.lbM7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM7Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM7TextBox = New System.Windows.Forms.TextBox
        Me.M7Link = New CYTERIA.UI.QueryLink
        Me.lbM8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM8Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM8TextBox = New System.Windows.Forms.TextBox
        Me.M8Link = New CYTERIA.UI.QueryLink
        Me.lbM9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.lbM9Desc = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.AnalM9TextBox = New System.Windows.Forms.TextBox
        Me.M9Link = New CYTERIA.UI.QueryLink
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.MBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part
        '
        Me.Part.Panel.Controls.Add(Me.btnStartMovement)
        Me.Part.Panel.Controls.Add(Me.lbMvmntType)
        Me.Part.Panel.Controls.Add(Me.lbMDDesc)
        Me.Part.Panel.Controls.Add(Me.lbPeriod)
        Me.Part.Panel.Controls.Add(Me.PRESET_ANAL_CODE)
        Me.Part.Panel.Controls.Add(Me.MvmntTypeTextBox)
        Me.Part.Panel.Controls.Add(Me.PeriodTextBox)
        Me.Part.Panel.Controls.Add(Me.MDLink)
        Me.Part.Panel.Controls.Add(Me.PeriodLink)
        Me.Part.Panel.Controls.Add(Me.lbM0)
        Me.Part.Panel.Controls.Add(Me.lbM0Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM0TextBox)
        Me.Part.Panel.Controls.Add(Me.M0Link)
        Me.Part.Panel.Controls.Add(Me.lbM1)
        Me.Part.Panel.Controls.Add(Me.lbM1Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM1TextBox)
        Me.Part.Panel.Controls.Add(Me.M1Link)
        Me.Part.Panel.Controls.Add(Me.lbM2)
        Me.Part.Panel.Controls.Add(Me.lbM2Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM2TextBox)
        Me.Part.Panel.Controls.Add(Me.M2Link)
        Me.Part.Panel.Controls.Add(Me.lbM3)
        Me.Part.Panel.Controls.Add(Me.lbM3Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM3TextBox)
        Me.Part.Panel.Controls.Add(Me.M3Link)
        Me.Part.Panel.Controls.Add(Me.lbM4)
        Me.Part.Panel.Controls.Add(Me.lbM4Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM4TextBox)
        Me.Part.Panel.Controls.Add(Me.M4Link)
        Me.Part.Panel.Controls.Add(Me.lbM5)
        Me.Part.Panel.Controls.Add(Me.lbM5Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM5TextBox)
        Me.Part.Panel.Controls.Add(Me.M5Link)
        Me.Part.Panel.Controls.Add(Me.lbM6)
        Me.Part.Panel.Controls.Add(Me.lbM6Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM6TextBox)
        Me.Part.Panel.Controls.Add(Me.M6Link)
        Me.Part.Panel.Controls.Add(Me.lbM7)
        Me.Part.Panel.Controls.Add(Me.lbM7Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM7TextBox)
        Me.Part.Panel.Controls.Add(Me.M7Link)
        Me.Part.Panel.Controls.Add(Me.lbM8)
        Me.Part.Panel.Controls.Add(Me.lbM8Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM8TextBox)
        Me.Part.Panel.Controls.Add(Me.M8Link)
        Me.Part.Panel.Controls.Add(Me.lbM9)
        Me.Part.Panel.Controls.Add(Me.lbM9Desc)
        Me.Part.Panel.Controls.Add(Me.AnalM9TextBox)
        Me.Part.Panel.Controls.Add(Me.M9Link)
        '
        'MBindingSource
        '
        Me.MBindingSource.DataSource = GetType(CYTERIA.BO.PI.M)
        Me.lbMvmntType.Location = New System.Drawing.Point(50, 27)
        Me.lbMvmntType.Name = "lbMvmntType"
        Me.lbMvmntType.Values.Text = "Movement Type"
        Me.MvmntTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "MvmntType", True))
        Me.MvmntTypeTextBox.Location = New System.Drawing.Point(210, 27)
        Me.MvmntTypeTextBox.MaxLength = 5
        Me.MvmntTypeTextBox.Name = "MvmntTypeTextBox"
        Me.MvmntTypeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.MvmntTypeTextBox.TabIndex = 0
        Me.MDLink.LinkSourceCode = "MD"
        Me.MDLink.LinkTextBox = Me.MvmntTypeTextBox
        Me.MDLink.DescriptionLabel = Me.lbMDDesc
        Me.MDLink.Location = New System.Drawing.Point(313, 27)
        Me.MDLink.Name = "MDLink"
        Me.MDLink.Size = New System.Drawing.Size(25, 22)
        Me.MDLink.TabStop = False
        Me.lbMDDesc.Location = New System.Drawing.Point(345, 27)
        Me.lbMDDesc.Name = "lbMDDesc"
        Me.lbMDDesc.Values.Text = ""
        Me.lbPeriod.Location = New System.Drawing.Point(50, 53)
        Me.lbPeriod.Name = "lbPeriod"
        Me.lbPeriod.Values.Text = "Period"
        Me.PeriodTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "Period", True))
        Me.PeriodTextBox.Location = New System.Drawing.Point(210, 53)
        Me.PeriodTextBox.Name = "PeriodTextBox"
        Me.PeriodTextBox.Size = New System.Drawing.Size(100, 20)
        Me.PeriodTextBox.TabIndex = 1
        Me.PeriodLink.LinkSourceCode = "Period"
        Me.PeriodLink.LinkTextBox = Me.PeriodTextBox
        Me.PeriodLink.Location = New System.Drawing.Point(313, 53)
        Me.PeriodLink.Name = "PeriodLink"
        Me.PeriodLink.Size = New System.Drawing.Size(25, 22)
        Me.PeriodLink.TabStop = False
        Me.btnStartMovement.Location = New System.Drawing.Point(490, 22)
        Me.btnStartMovement.Name = "btnStartMovement"
        Me.btnStartMovement.Size = New System.Drawing.Size(140, 31)
        Me.btnStartMovement.TabIndex = 12
        Me.btnStartMovement.Values.Text = "&New Movement"
        Me.PRESET_ANAL_CODE.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.PRESET_ANAL_CODE.Location = New System.Drawing.Point(18, 84)
        Me.PRESET_ANAL_CODE.Name = "PRESET_ANAL_CODE"
        Me.PRESET_ANAL_CODE.Values.Text = "Preset Analysis Code"
        Me.lbM0.Location = New System.Drawing.Point(50, 122)
        Me.lbM0.Name = "lbM0"
        Me.lbM0.Values.Text = "Movement Analysis 0"
        Me.AnalM0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM0", True))
        Me.AnalM0TextBox.Location = New System.Drawing.Point(210, 122)
        Me.AnalM0TextBox.MaxLength = 15
        Me.AnalM0TextBox.Name = "AnalM0TextBox"
        Me.AnalM0TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM0TextBox.TabIndex = 2
        Me.M0Link.LinkSourceCode = "M0"
        Me.M0Link.LinkTextBox = Me.AnalM0TextBox
        Me.M0Link.LinkLabel = Me.lbM0
        Me.M0Link.DescriptionLabel = Me.lbM0Desc
        Me.M0Link.Location = New System.Drawing.Point(313, 122)
        Me.M0Link.Name = "M0Link"
        Me.M0Link.Size = New System.Drawing.Size(25, 22)
        Me.M0Link.TabStop = False
        Me.lbM0Desc.Location = New System.Drawing.Point(345, 122)
        Me.lbM0Desc.Name = "lbM0Desc"
        Me.lbM0Desc.Values.Text = ""
        Me.lbM1.Location = New System.Drawing.Point(50, 148)
        Me.lbM1.Name = "lbM1"
        Me.lbM1.Values.Text = "Movement Analysis 1"
        Me.AnalM1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM1", True))
        Me.AnalM1TextBox.Location = New System.Drawing.Point(210, 148)
        Me.AnalM1TextBox.MaxLength = 15
        Me.AnalM1TextBox.Name = "AnalM1TextBox"
        Me.AnalM1TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM1TextBox.TabIndex = 3
        Me.M1Link.LinkSourceCode = "M1"
        Me.M1Link.LinkTextBox = Me.AnalM1TextBox
        Me.M1Link.LinkLabel = Me.lbM1
        Me.M1Link.DescriptionLabel = Me.lbM1Desc
        Me.M1Link.Location = New System.Drawing.Point(313, 148)
        Me.M1Link.Name = "M1Link"
        Me.M1Link.Size = New System.Drawing.Size(25, 22)
        Me.M1Link.TabStop = False
        Me.lbM1Desc.Location = New System.Drawing.Point(345, 148)
        Me.lbM1Desc.Name = "lbM1Desc"
        Me.lbM1Desc.Values.Text = ""
        Me.lbM2.Location = New System.Drawing.Point(50, 174)
        Me.lbM2.Name = "lbM2"
        Me.lbM2.Values.Text = "Movement Analysis 2"
        Me.AnalM2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM2", True))
        Me.AnalM2TextBox.Location = New System.Drawing.Point(210, 174)
        Me.AnalM2TextBox.MaxLength = 15
        Me.AnalM2TextBox.Name = "AnalM2TextBox"
        Me.AnalM2TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM2TextBox.TabIndex = 4
        Me.M2Link.LinkSourceCode = "M2"
        Me.M2Link.LinkTextBox = Me.AnalM2TextBox
        Me.M2Link.LinkLabel = Me.lbM2
        Me.M2Link.DescriptionLabel = Me.lbM2Desc
        Me.M2Link.Location = New System.Drawing.Point(313, 174)
        Me.M2Link.Name = "M2Link"
        Me.M2Link.Size = New System.Drawing.Size(25, 22)
        Me.M2Link.TabStop = False
        Me.lbM2Desc.Location = New System.Drawing.Point(345, 174)
        Me.lbM2Desc.Name = "lbM2Desc"
        Me.lbM2Desc.Values.Text = ""
        Me.lbM3.Location = New System.Drawing.Point(50, 200)
        Me.lbM3.Name = "lbM3"
        Me.lbM3.Values.Text = "Movement Analysis 3"
        Me.AnalM3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM3", True))
        Me.AnalM3TextBox.Location = New System.Drawing.Point(210, 200)
        Me.AnalM3TextBox.MaxLength = 15
        Me.AnalM3TextBox.Name = "AnalM3TextBox"
        Me.AnalM3TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM3TextBox.TabIndex = 5
        Me.M3Link.LinkSourceCode = "M3"
        Me.M3Link.LinkTextBox = Me.AnalM3TextBox
        Me.M3Link.LinkLabel = Me.lbM3
        Me.M3Link.DescriptionLabel = Me.lbM3Desc
        Me.M3Link.Location = New System.Drawing.Point(313, 200)
        Me.M3Link.Name = "M3Link"
        Me.M3Link.Size = New System.Drawing.Size(25, 22)
        Me.M3Link.TabStop = False
        Me.lbM3Desc.Location = New System.Drawing.Point(345, 200)
        Me.lbM3Desc.Name = "lbM3Desc"
        Me.lbM3Desc.Values.Text = ""
        Me.lbM4.Location = New System.Drawing.Point(50, 226)
        Me.lbM4.Name = "lbM4"
        Me.lbM4.Values.Text = "Movement Analysis 4"
        Me.AnalM4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM4", True))
        Me.AnalM4TextBox.Location = New System.Drawing.Point(210, 226)
        Me.AnalM4TextBox.MaxLength = 15
        Me.AnalM4TextBox.Name = "AnalM4TextBox"
        Me.AnalM4TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM4TextBox.TabIndex = 6
        Me.M4Link.LinkSourceCode = "M4"
        Me.M4Link.LinkTextBox = Me.AnalM4TextBox
        Me.M4Link.LinkLabel = Me.lbM4
        Me.M4Link.DescriptionLabel = Me.lbM4Desc
        Me.M4Link.Location = New System.Drawing.Point(313, 226)
        Me.M4Link.Name = "M4Link"
        Me.M4Link.Size = New System.Drawing.Size(25, 22)
        Me.M4Link.TabStop = False
        Me.lbM4Desc.Location = New System.Drawing.Point(345, 226)
        Me.lbM4Desc.Name = "lbM4Desc"
        Me.lbM4Desc.Values.Text = ""
        Me.lbM5.Location = New System.Drawing.Point(50, 252)
        Me.lbM5.Name = "lbM5"
        Me.lbM5.Values.Text = "Movement Analysis 5"
        Me.AnalM5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM5", True))
        Me.AnalM5TextBox.Location = New System.Drawing.Point(210, 252)
        Me.AnalM5TextBox.MaxLength = 15
        Me.AnalM5TextBox.Name = "AnalM5TextBox"
        Me.AnalM5TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM5TextBox.TabIndex = 7
        Me.M5Link.LinkSourceCode = "M5"
        Me.M5Link.LinkTextBox = Me.AnalM5TextBox
        Me.M5Link.LinkLabel = Me.lbM5
        Me.M5Link.DescriptionLabel = Me.lbM5Desc
        Me.M5Link.Location = New System.Drawing.Point(313, 252)
        Me.M5Link.Name = "M5Link"
        Me.M5Link.Size = New System.Drawing.Size(25, 22)
        Me.M5Link.TabStop = False
        Me.lbM5Desc.Location = New System.Drawing.Point(345, 252)
        Me.lbM5Desc.Name = "lbM5Desc"
        Me.lbM5Desc.Values.Text = ""
        Me.lbM6.Location = New System.Drawing.Point(50, 278)
        Me.lbM6.Name = "lbM6"
        Me.lbM6.Values.Text = "Movement Analysis 6"
        Me.AnalM6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM6", True))
        Me.AnalM6TextBox.Location = New System.Drawing.Point(210, 278)
        Me.AnalM6TextBox.MaxLength = 15
        Me.AnalM6TextBox.Name = "AnalM6TextBox"
        Me.AnalM6TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM6TextBox.TabIndex = 8
        Me.M6Link.LinkSourceCode = "M6"
        Me.M6Link.LinkTextBox = Me.AnalM6TextBox
        Me.M6Link.LinkLabel = Me.lbM6
        Me.M6Link.DescriptionLabel = Me.lbM6Desc
        Me.M6Link.Location = New System.Drawing.Point(313, 278)
        Me.M6Link.Name = "M6Link"
        Me.M6Link.Size = New System.Drawing.Size(25, 22)
        Me.M6Link.TabStop = False
        Me.lbM6Desc.Location = New System.Drawing.Point(345, 278)
        Me.lbM6Desc.Name = "lbM6Desc"
        Me.lbM6Desc.Values.Text = ""
        Me.lbM7.Location = New System.Drawing.Point(50, 304)
        Me.lbM7.Name = "lbM7"
        Me.lbM7.Values.Text = "Movement Analysis 7"
        Me.AnalM7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM7", True))
        Me.AnalM7TextBox.Location = New System.Drawing.Point(210, 304)
        Me.AnalM7TextBox.MaxLength = 15
        Me.AnalM7TextBox.Name = "AnalM7TextBox"
        Me.AnalM7TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM7TextBox.TabIndex = 9
        Me.M7Link.LinkSourceCode = "M7"
        Me.M7Link.LinkTextBox = Me.AnalM7TextBox
        Me.M7Link.LinkLabel = Me.lbM7
        Me.M7Link.DescriptionLabel = Me.lbM7Desc
        Me.M7Link.Location = New System.Drawing.Point(313, 304)
        Me.M7Link.Name = "M7Link"
        Me.M7Link.Size = New System.Drawing.Size(25, 22)
        Me.M7Link.TabStop = False
        Me.lbM7Desc.Location = New System.Drawing.Point(345, 304)
        Me.lbM7Desc.Name = "lbM7Desc"
        Me.lbM7Desc.Values.Text = ""
        Me.lbM8.Location = New System.Drawing.Point(50, 330)
        Me.lbM8.Name = "lbM8"
        Me.lbM8.Values.Text = "Movement Analysis 8"
        Me.AnalM8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM8", True))
        Me.AnalM8TextBox.Location = New System.Drawing.Point(210, 330)
        Me.AnalM8TextBox.MaxLength = 15
        Me.AnalM8TextBox.Name = "AnalM8TextBox"
        Me.AnalM8TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM8TextBox.TabIndex = 10
        Me.M8Link.LinkSourceCode = "M8"
        Me.M8Link.LinkTextBox = Me.AnalM8TextBox
        Me.M8Link.LinkLabel = Me.lbM8
        Me.M8Link.DescriptionLabel = Me.lbM8Desc
        Me.M8Link.Location = New System.Drawing.Point(313, 330)
        Me.M8Link.Name = "M8Link"
        Me.M8Link.Size = New System.Drawing.Size(25, 22)
        Me.M8Link.TabStop = False
        Me.lbM8Desc.Location = New System.Drawing.Point(345, 330)
        Me.lbM8Desc.Name = "lbM8Desc"
        Me.lbM8Desc.Values.Text = ""
        Me.lbM9.Location = New System.Drawing.Point(50, 356)
        Me.lbM9.Name = "lbM9"
        Me.lbM9.Values.Text = "Movement Analysis 9"
        Me.AnalM9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MBindingSource, "AnalM9", True))
        Me.AnalM9TextBox.Location = New System.Drawing.Point(210, 356)
        Me.AnalM9TextBox.MaxLength = 15
        Me.AnalM9TextBox.Name = "AnalM9TextBox"
        Me.AnalM9TextBox.Size = New System.Drawing.Size(100, 20)
        Me.AnalM9TextBox.TabIndex = 11
        Me.M9Link.LinkSourceCode = "M9"
        Me.M9Link.LinkTextBox = Me.AnalM9TextBox
        Me.M9Link.LinkLabel = Me.lbM9
        Me.M9Link.DescriptionLabel = Me.lbM9Desc
        Me.M9Link.Location = New System.Drawing.Point(313, 356)
        Me.M9Link.Name = "M9Link"
        Me.M9Link.Size = New System.Drawing.Size(25, 22)
        Me.M9Link.TabStop = False
        Me.lbM9Desc.Location = New System.Drawing.Point(345, 356)
        Me.lbM9Desc.Name = "lbM9Desc"
        Me.lbM9Desc.Values.Text = ""
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.MBindingSource
        '
        'MEMD
        '
        Me.Name = "MEMD"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.MBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnStartMovement As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lbMvmntType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbMDDesc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbPeriod As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PRESET_ANAL_CODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents MvmntTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PeriodTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MDLink As CYTERIA.UI.QueryLink
    Friend WithEvents PeriodLink As CYTERIA.UI.QueryLink
    Friend WithEvents lbM0 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM0Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M0Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM1Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M1Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM2Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M2Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM3Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M3Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM4Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M4Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM5Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M5Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM6Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M6Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM7Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M7Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM8Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M8Link As CYTERIA.UI.QueryLink
    Friend WithEvents lbM9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbM9Desc As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AnalM9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents M9Link As CYTERIA.UI.QueryLink

End Class
End Namespace
