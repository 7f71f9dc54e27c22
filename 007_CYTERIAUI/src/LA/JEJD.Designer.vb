Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEJD
    Inherits velvatix.UI.UIPart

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
        Me.btnStartJournal = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.JournalTypeTextBox = New System.Windows.Forms.TextBox()
        Me.JBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.JOURNAL_TYPE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.AnalT0TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT1TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT2TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT3TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT4TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT5TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT6TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT7TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT8TextBox = New System.Windows.Forms.TextBox()
        Me.AnalT9TextBox = New System.Windows.Forms.TextBox()
        Me.PRESET_ANAL_CODE = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.lbT0 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT3 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT4 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT5 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT6 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT7 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT8 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.lbT9 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel10 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.T9Link = New CYTERIA.UI.QueryLink()
        Me.T8Link = New CYTERIA.UI.QueryLink()
        Me.T7Link = New CYTERIA.UI.QueryLink()
        Me.T6Link = New CYTERIA.UI.QueryLink()
        Me.T5Link = New CYTERIA.UI.QueryLink()
        Me.T4Link = New CYTERIA.UI.QueryLink()
        Me.T3Link = New CYTERIA.UI.QueryLink()
        Me.T2Link = New CYTERIA.UI.QueryLink()
        Me.T1Link = New CYTERIA.UI.QueryLink()
        Me.T0Link = New CYTERIA.UI.QueryLink()
        Me.JDLink = New CYTERIA.UI.QueryLink()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.JBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part
        '
        Me.Part.Panel.Controls.Add(Me.KryptonLabel10)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel9)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel8)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel7)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel6)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel5)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel4)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel3)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel2)
        Me.Part.Panel.Controls.Add(Me.KryptonLabel1)
        Me.Part.Panel.Controls.Add(Me.lbT9)
        Me.Part.Panel.Controls.Add(Me.lbT8)
        Me.Part.Panel.Controls.Add(Me.lbT7)
        Me.Part.Panel.Controls.Add(Me.lbT6)
        Me.Part.Panel.Controls.Add(Me.lbT5)
        Me.Part.Panel.Controls.Add(Me.lbT4)
        Me.Part.Panel.Controls.Add(Me.lbT3)
        Me.Part.Panel.Controls.Add(Me.lbT2)
        Me.Part.Panel.Controls.Add(Me.lbT1)
        Me.Part.Panel.Controls.Add(Me.lbT0)
        Me.Part.Panel.Controls.Add(Me.T9Link)
        Me.Part.Panel.Controls.Add(Me.T8Link)
        Me.Part.Panel.Controls.Add(Me.T7Link)
        Me.Part.Panel.Controls.Add(Me.T6Link)
        Me.Part.Panel.Controls.Add(Me.T5Link)
        Me.Part.Panel.Controls.Add(Me.T4Link)
        Me.Part.Panel.Controls.Add(Me.T3Link)
        Me.Part.Panel.Controls.Add(Me.T2Link)
        Me.Part.Panel.Controls.Add(Me.T1Link)
        Me.Part.Panel.Controls.Add(Me.T0Link)
        Me.Part.Panel.Controls.Add(Me.JDLink)
        Me.Part.Panel.Controls.Add(Me.KryptonBorderEdge1)
        Me.Part.Panel.Controls.Add(Me.PRESET_ANAL_CODE)
        Me.Part.Panel.Controls.Add(Me.AnalT9TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT8TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT7TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT6TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT5TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT4TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT3TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT2TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT1TextBox)
        Me.Part.Panel.Controls.Add(Me.AnalT0TextBox)
        Me.Part.Panel.Controls.Add(Me.JOURNAL_TYPE)
        Me.Part.Panel.Controls.Add(Me.JournalTypeTextBox)
        Me.Part.Panel.Controls.Add(Me.btnStartJournal)
        Me.Part.Size = New System.Drawing.Size(736, 468)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        Me.btnFirst.Visible = False
        Me.btnLast.Visible = False
        '
        'btnStartJournal
        '
        Me.btnStartJournal.AutoSize = True
        Me.btnStartJournal.Location = New System.Drawing.Point(490, 22)
        Me.btnStartJournal.Name = "btnStartJournal"
        Me.btnStartJournal.Size = New System.Drawing.Size(140, 31)
        Me.btnStartJournal.TabIndex = 11
        Me.btnStartJournal.Text = "&New Journal"
        Me.btnStartJournal.Values.ExtraText = ""
        Me.btnStartJournal.Values.Image = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnStartJournal.Values.Text = "&New Journal"
        '
        'JournalTypeTextBox
        '
        Me.JournalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "JrnalType", true))
        Me.JournalTypeTextBox.Location = New System.Drawing.Point(209, 27)
        Me.JournalTypeTextBox.MaxLength = 5
        Me.JournalTypeTextBox.Name = "JournalTypeTextBox"
        Me.JournalTypeTextBox.Size = New System.Drawing.Size(101, 22)
        Me.JournalTypeTextBox.TabIndex = 0
        '
        'JBindingSource
        '
        Me.JBindingSource.DataSource = GetType(CYTERIA.BO.LA.J)
        '
        'JOURNAL_TYPE
        '
        Me.JOURNAL_TYPE.Location = New System.Drawing.Point(49, 30)
        Me.JOURNAL_TYPE.Name = "JOURNAL_TYPE"
        Me.JOURNAL_TYPE.Size = New System.Drawing.Size(94, 20)
        Me.JOURNAL_TYPE.TabIndex = 4
        Me.JOURNAL_TYPE.Text = "Journal Type"
        Me.JOURNAL_TYPE.Values.ExtraText = ""
        Me.JOURNAL_TYPE.Values.Image = Nothing
        Me.JOURNAL_TYPE.Values.Text = "Journal Type"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.JBindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'AnalT0TextBox
        '
        Me.AnalT0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT0", true))
        Me.AnalT0TextBox.Location = New System.Drawing.Point(210, 122)
        Me.AnalT0TextBox.Name = "AnalT0TextBox"
        Me.AnalT0TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT0TextBox.TabIndex = 1
        '
        'AnalT1TextBox
        '
        Me.AnalT1TextBox.AcceptsReturn = true
        Me.AnalT1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT1", true))
        Me.AnalT1TextBox.Location = New System.Drawing.Point(210, 148)
        Me.AnalT1TextBox.Name = "AnalT1TextBox"
        Me.AnalT1TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT1TextBox.TabIndex = 2
        '
        'AnalT2TextBox
        '
        Me.AnalT2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT2", true))
        Me.AnalT2TextBox.Location = New System.Drawing.Point(210, 174)
        Me.AnalT2TextBox.Name = "AnalT2TextBox"
        Me.AnalT2TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT2TextBox.TabIndex = 3
        '
        'AnalT3TextBox
        '
        Me.AnalT3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT3", true))
        Me.AnalT3TextBox.Location = New System.Drawing.Point(210, 200)
        Me.AnalT3TextBox.Name = "AnalT3TextBox"
        Me.AnalT3TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT3TextBox.TabIndex = 4
        '
        'AnalT4TextBox
        '
        Me.AnalT4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT4", true))
        Me.AnalT4TextBox.Location = New System.Drawing.Point(210, 226)
        Me.AnalT4TextBox.Name = "AnalT4TextBox"
        Me.AnalT4TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT4TextBox.TabIndex = 5
        '
        'AnalT5TextBox
        '
        Me.AnalT5TextBox.AcceptsReturn = true
        Me.AnalT5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT5", true))
        Me.AnalT5TextBox.Location = New System.Drawing.Point(210, 252)
        Me.AnalT5TextBox.Name = "AnalT5TextBox"
        Me.AnalT5TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT5TextBox.TabIndex = 6
        '
        'AnalT6TextBox
        '
        Me.AnalT6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT6", true))
        Me.AnalT6TextBox.Location = New System.Drawing.Point(210, 278)
        Me.AnalT6TextBox.Name = "AnalT6TextBox"
        Me.AnalT6TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT6TextBox.TabIndex = 7
        '
        'AnalT7TextBox
        '
        Me.AnalT7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT7", true))
        Me.AnalT7TextBox.Location = New System.Drawing.Point(210, 304)
        Me.AnalT7TextBox.Name = "AnalT7TextBox"
        Me.AnalT7TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT7TextBox.TabIndex = 8
        '
        'AnalT8TextBox
        '
        Me.AnalT8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT8", true))
        Me.AnalT8TextBox.Location = New System.Drawing.Point(210, 330)
        Me.AnalT8TextBox.Name = "AnalT8TextBox"
        Me.AnalT8TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT8TextBox.TabIndex = 9
        '
        'AnalT9TextBox
        '
        Me.AnalT9TextBox.AcceptsReturn = true
        Me.AnalT9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JBindingSource, "AnalT9", true))
        Me.AnalT9TextBox.Location = New System.Drawing.Point(210, 356)
        Me.AnalT9TextBox.Name = "AnalT9TextBox"
        Me.AnalT9TextBox.Size = New System.Drawing.Size(100, 22)
        Me.AnalT9TextBox.TabIndex = 10
        '
        'PRESET_ANAL_CODE
        '
        Me.PRESET_ANAL_CODE.LabelStyle = CType(1, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.PRESET_ANAL_CODE.Location = New System.Drawing.Point(18, 74)
        Me.PRESET_ANAL_CODE.Name = "PRESET_ANAL_CODE"
        Me.PRESET_ANAL_CODE.Size = New System.Drawing.Size(234, 30)
        Me.PRESET_ANAL_CODE.TabIndex = 8
        Me.PRESET_ANAL_CODE.TabStop = false
        Me.PRESET_ANAL_CODE.Text = "Preset Analysis Code"
        Me.PRESET_ANAL_CODE.Values.ExtraText = ""
        Me.PRESET_ANAL_CODE.Values.Image = Nothing
        Me.PRESET_ANAL_CODE.Values.Text = "Preset Analysis Code"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(25, 103)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(344, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = CType(12, ComponentFactory.Krypton.Toolkit.PaletteColorStyle)
        Me.KryptonBorderEdge1.TabIndex = 9
        Me.KryptonBorderEdge1.TabStop = false
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'lbT0
        '
        Me.lbT0.Location = New System.Drawing.Point(50, 122)
        Me.lbT0.Name = "lbT0"
        Me.lbT0.Size = New System.Drawing.Size(156, 20)
        Me.lbT0.TabIndex = 15
        Me.lbT0.TabStop = false
        Me.lbT0.Text = "Transaction Analysis 0"
        Me.lbT0.Values.ExtraText = ""
        Me.lbT0.Values.Image = Nothing
        Me.lbT0.Values.Text = "Transaction Analysis 0"
        '
        'lbT1
        '
        Me.lbT1.Location = New System.Drawing.Point(50, 149)
        Me.lbT1.Name = "lbT1"
        Me.lbT1.Size = New System.Drawing.Size(156, 20)
        Me.lbT1.TabIndex = 15
        Me.lbT1.TabStop = false
        Me.lbT1.Text = "Transaction Analysis 1"
        Me.lbT1.Values.ExtraText = ""
        Me.lbT1.Values.Image = Nothing
        Me.lbT1.Values.Text = "Transaction Analysis 1"
        '
        'lbT2
        '
        Me.lbT2.Location = New System.Drawing.Point(50, 175)
        Me.lbT2.Name = "lbT2"
        Me.lbT2.Size = New System.Drawing.Size(156, 20)
        Me.lbT2.TabIndex = 15
        Me.lbT2.TabStop = false
        Me.lbT2.Text = "Transaction Analysis 2"
        Me.lbT2.Values.ExtraText = ""
        Me.lbT2.Values.Image = Nothing
        Me.lbT2.Values.Text = "Transaction Analysis 2"
        '
        'lbT3
        '
        Me.lbT3.Location = New System.Drawing.Point(50, 201)
        Me.lbT3.Name = "lbT3"
        Me.lbT3.Size = New System.Drawing.Size(156, 20)
        Me.lbT3.TabIndex = 15
        Me.lbT3.TabStop = false
        Me.lbT3.Text = "Transaction Analysis 3"
        Me.lbT3.Values.ExtraText = ""
        Me.lbT3.Values.Image = Nothing
        Me.lbT3.Values.Text = "Transaction Analysis 3"
        '
        'lbT4
        '
        Me.lbT4.Location = New System.Drawing.Point(50, 227)
        Me.lbT4.Name = "lbT4"
        Me.lbT4.Size = New System.Drawing.Size(156, 20)
        Me.lbT4.TabIndex = 15
        Me.lbT4.TabStop = false
        Me.lbT4.Text = "Transaction Analysis 4"
        Me.lbT4.Values.ExtraText = ""
        Me.lbT4.Values.Image = Nothing
        Me.lbT4.Values.Text = "Transaction Analysis 4"
        '
        'lbT5
        '
        Me.lbT5.Location = New System.Drawing.Point(50, 253)
        Me.lbT5.Name = "lbT5"
        Me.lbT5.Size = New System.Drawing.Size(156, 20)
        Me.lbT5.TabIndex = 15
        Me.lbT5.TabStop = false
        Me.lbT5.Text = "Transaction Analysis 5"
        Me.lbT5.Values.ExtraText = ""
        Me.lbT5.Values.Image = Nothing
        Me.lbT5.Values.Text = "Transaction Analysis 5"
        '
        'lbT6
        '
        Me.lbT6.Location = New System.Drawing.Point(50, 279)
        Me.lbT6.Name = "lbT6"
        Me.lbT6.Size = New System.Drawing.Size(156, 20)
        Me.lbT6.TabIndex = 15
        Me.lbT6.TabStop = false
        Me.lbT6.Text = "Transaction Analysis 6"
        Me.lbT6.Values.ExtraText = ""
        Me.lbT6.Values.Image = Nothing
        Me.lbT6.Values.Text = "Transaction Analysis 6"
        '
        'lbT7
        '
        Me.lbT7.Location = New System.Drawing.Point(50, 305)
        Me.lbT7.Name = "lbT7"
        Me.lbT7.Size = New System.Drawing.Size(156, 20)
        Me.lbT7.TabIndex = 15
        Me.lbT7.TabStop = false
        Me.lbT7.Text = "Transaction Analysis 7"
        Me.lbT7.Values.ExtraText = ""
        Me.lbT7.Values.Image = Nothing
        Me.lbT7.Values.Text = "Transaction Analysis 7"
        '
        'lbT8
        '
        Me.lbT8.Location = New System.Drawing.Point(50, 331)
        Me.lbT8.Name = "lbT8"
        Me.lbT8.Size = New System.Drawing.Size(156, 20)
        Me.lbT8.TabIndex = 15
        Me.lbT8.TabStop = false
        Me.lbT8.Text = "Transaction Analysis 8"
        Me.lbT8.Values.ExtraText = ""
        Me.lbT8.Values.Image = Nothing
        Me.lbT8.Values.Text = "Transaction Analysis 8"
        '
        'lbT9
        '
        Me.lbT9.Location = New System.Drawing.Point(50, 357)
        Me.lbT9.Name = "lbT9"
        Me.lbT9.Size = New System.Drawing.Size(156, 20)
        Me.lbT9.TabIndex = 15
        Me.lbT9.TabStop = false
        Me.lbT9.Text = "Transaction Analysis 9"
        Me.lbT9.Values.ExtraText = ""
        Me.lbT9.Values.Image = Nothing
        Me.lbT9.Values.Text = "Transaction Analysis 9"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(379, 125)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel1.TabIndex = 16
        Me.KryptonLabel1.Text = "..."
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "..."
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(379, 154)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel2.TabIndex = 16
        Me.KryptonLabel2.Text = "..."
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "..."
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(379, 180)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel3.TabIndex = 16
        Me.KryptonLabel3.Text = "..."
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "..."
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(379, 204)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel4.TabIndex = 16
        Me.KryptonLabel4.Text = "..."
        Me.KryptonLabel4.Values.ExtraText = ""
        Me.KryptonLabel4.Values.Image = Nothing
        Me.KryptonLabel4.Values.Text = "..."
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.Location = New System.Drawing.Point(379, 232)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel5.TabIndex = 16
        Me.KryptonLabel5.Text = "..."
        Me.KryptonLabel5.Values.ExtraText = ""
        Me.KryptonLabel5.Values.Image = Nothing
        Me.KryptonLabel5.Values.Text = "..."
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(379, 258)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel6.TabIndex = 16
        Me.KryptonLabel6.Text = "..."
        Me.KryptonLabel6.Values.ExtraText = ""
        Me.KryptonLabel6.Values.Image = Nothing
        Me.KryptonLabel6.Values.Text = "..."
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(379, 284)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel7.TabIndex = 16
        Me.KryptonLabel7.Text = "..."
        Me.KryptonLabel7.Values.ExtraText = ""
        Me.KryptonLabel7.Values.Image = Nothing
        Me.KryptonLabel7.Values.Text = "..."
        '
        'KryptonLabel8
        '
        Me.KryptonLabel8.Location = New System.Drawing.Point(380, 309)
        Me.KryptonLabel8.Name = "KryptonLabel8"
        Me.KryptonLabel8.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel8.TabIndex = 16
        Me.KryptonLabel8.Text = "..."
        Me.KryptonLabel8.Values.ExtraText = ""
        Me.KryptonLabel8.Values.Image = Nothing
        Me.KryptonLabel8.Values.Text = "..."
        '
        'KryptonLabel9
        '
        Me.KryptonLabel9.Location = New System.Drawing.Point(379, 336)
        Me.KryptonLabel9.Name = "KryptonLabel9"
        Me.KryptonLabel9.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel9.TabIndex = 16
        Me.KryptonLabel9.Text = "..."
        Me.KryptonLabel9.Values.ExtraText = ""
        Me.KryptonLabel9.Values.Image = Nothing
        Me.KryptonLabel9.Values.Text = "..."
        '
        'KryptonLabel10
        '
        Me.KryptonLabel10.Location = New System.Drawing.Point(379, 362)
        Me.KryptonLabel10.Name = "KryptonLabel10"
        Me.KryptonLabel10.Size = New System.Drawing.Size(23, 20)
        Me.KryptonLabel10.TabIndex = 16
        Me.KryptonLabel10.Text = "..."
        Me.KryptonLabel10.Values.ExtraText = ""
        Me.KryptonLabel10.Values.Image = Nothing
        Me.KryptonLabel10.Values.Text = "..."
        '
        'T9Link
        '
        Me.T9Link.AutoSize = true
        Me.T9Link.BackColor = System.Drawing.Color.Transparent
        Me.T9Link.DescriptionLabel = Me.KryptonLabel10
        Me.T9Link.LinkLabel = Me.lbT9
        Me.T9Link.LinkSourceCode = "T9"
        Me.T9Link.LinkTextBox = Me.AnalT9TextBox
        Me.T9Link.Location = New System.Drawing.Point(313, 356)
        Me.T9Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T9Link.Name = "T9Link"
        Me.T9Link.Prompt = "Select Analysis Code"
        Me.T9Link.Size = New System.Drawing.Size(29, 26)
        Me.T9Link.TabIndex = 14
        Me.T9Link.TabStop = false
        '
        'T8Link
        '
        Me.T8Link.AutoSize = true
        Me.T8Link.BackColor = System.Drawing.Color.Transparent
        Me.T8Link.DescriptionLabel = Me.KryptonLabel9
        Me.T8Link.LinkLabel = Me.lbT8
        Me.T8Link.LinkSourceCode = "T8"
        Me.T8Link.LinkTextBox = Me.AnalT8TextBox
        Me.T8Link.Location = New System.Drawing.Point(312, 328)
        Me.T8Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T8Link.Name = "T8Link"
        Me.T8Link.Prompt = "Select Analysis Code"
        Me.T8Link.Size = New System.Drawing.Size(29, 26)
        Me.T8Link.TabIndex = 14
        Me.T8Link.TabStop = false
        '
        'T7Link
        '
        Me.T7Link.AutoSize = true
        Me.T7Link.BackColor = System.Drawing.Color.Transparent
        Me.T7Link.DescriptionLabel = Me.KryptonLabel8
        Me.T7Link.LinkLabel = Me.lbT7
        Me.T7Link.LinkSourceCode = "T7"
        Me.T7Link.LinkTextBox = Me.AnalT7TextBox
        Me.T7Link.Location = New System.Drawing.Point(312, 304)
        Me.T7Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T7Link.Name = "T7Link"
        Me.T7Link.Prompt = "Select Analysis Code"
        Me.T7Link.Size = New System.Drawing.Size(29, 26)
        Me.T7Link.TabIndex = 14
        Me.T7Link.TabStop = false
        '
        'T6Link
        '
        Me.T6Link.AutoSize = true
        Me.T6Link.BackColor = System.Drawing.Color.Transparent
        Me.T6Link.DescriptionLabel = Me.KryptonLabel7
        Me.T6Link.LinkLabel = Me.lbT6
        Me.T6Link.LinkSourceCode = "T6"
        Me.T6Link.LinkTextBox = Me.AnalT6TextBox
        Me.T6Link.Location = New System.Drawing.Point(313, 278)
        Me.T6Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T6Link.Name = "T6Link"
        Me.T6Link.Prompt = "Select Analysis Code"
        Me.T6Link.Size = New System.Drawing.Size(29, 26)
        Me.T6Link.TabIndex = 14
        Me.T6Link.TabStop = false
        '
        'T5Link
        '
        Me.T5Link.AutoSize = true
        Me.T5Link.BackColor = System.Drawing.Color.Transparent
        Me.T5Link.DescriptionLabel = Me.KryptonLabel6
        Me.T5Link.LinkLabel = Me.lbT5
        Me.T5Link.LinkSourceCode = "T5"
        Me.T5Link.LinkTextBox = Me.AnalT5TextBox
        Me.T5Link.Location = New System.Drawing.Point(313, 252)
        Me.T5Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T5Link.Name = "T5Link"
        Me.T5Link.Prompt = "Select Analysis Code"
        Me.T5Link.Size = New System.Drawing.Size(29, 26)
        Me.T5Link.TabIndex = 14
        Me.T5Link.TabStop = false
        '
        'T4Link
        '
        Me.T4Link.AutoSize = true
        Me.T4Link.BackColor = System.Drawing.Color.Transparent
        Me.T4Link.DescriptionLabel = Me.KryptonLabel5
        Me.T4Link.LinkLabel = Me.lbT4
        Me.T4Link.LinkSourceCode = "T4"
        Me.T4Link.LinkTextBox = Me.AnalT4TextBox
        Me.T4Link.Location = New System.Drawing.Point(313, 226)
        Me.T4Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T4Link.Name = "T4Link"
        Me.T4Link.Prompt = "Select Analysis Code"
        Me.T4Link.Size = New System.Drawing.Size(29, 26)
        Me.T4Link.TabIndex = 14
        Me.T4Link.TabStop = false
        '
        'T3Link
        '
        Me.T3Link.AutoSize = true
        Me.T3Link.BackColor = System.Drawing.Color.Transparent
        Me.T3Link.DescriptionLabel = Me.KryptonLabel4
        Me.T3Link.LinkLabel = Me.lbT3
        Me.T3Link.LinkSourceCode = "T3"
        Me.T3Link.LinkTextBox = Me.AnalT3TextBox
        Me.T3Link.Location = New System.Drawing.Point(313, 200)
        Me.T3Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T3Link.Name = "T3Link"
        Me.T3Link.Prompt = "Select Analysis Code"
        Me.T3Link.Size = New System.Drawing.Size(29, 26)
        Me.T3Link.TabIndex = 14
        Me.T3Link.TabStop = false
        '
        'T2Link
        '
        Me.T2Link.AutoSize = true
        Me.T2Link.BackColor = System.Drawing.Color.Transparent
        Me.T2Link.DescriptionLabel = Me.KryptonLabel3
        Me.T2Link.LinkLabel = Me.lbT2
        Me.T2Link.LinkSourceCode = "T2"
        Me.T2Link.LinkTextBox = Me.AnalT2TextBox
        Me.T2Link.Location = New System.Drawing.Point(313, 174)
        Me.T2Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T2Link.Name = "T2Link"
        Me.T2Link.Prompt = "Select Analysis Code"
        Me.T2Link.Size = New System.Drawing.Size(29, 26)
        Me.T2Link.TabIndex = 14
        Me.T2Link.TabStop = false
        '
        'T1Link
        '
        Me.T1Link.AutoSize = true
        Me.T1Link.BackColor = System.Drawing.Color.Transparent
        Me.T1Link.DescriptionLabel = Me.KryptonLabel2
        Me.T1Link.LinkLabel = Me.lbT1
        Me.T1Link.LinkSourceCode = "T1"
        Me.T1Link.LinkTextBox = Me.AnalT1TextBox
        Me.T1Link.Location = New System.Drawing.Point(313, 148)
        Me.T1Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T1Link.Name = "T1Link"
        Me.T1Link.Prompt = "Select Analysis Code"
        Me.T1Link.Size = New System.Drawing.Size(29, 26)
        Me.T1Link.TabIndex = 14
        Me.T1Link.TabStop = false
        '
        'T0Link
        '
        Me.T0Link.AutoSize = true
        Me.T0Link.BackColor = System.Drawing.Color.Transparent
        Me.T0Link.DescriptionLabel = Me.KryptonLabel1
        Me.T0Link.LinkLabel = Me.lbT0
        Me.T0Link.LinkSourceCode = "T0"
        Me.T0Link.LinkTextBox = Me.AnalT0TextBox
        Me.T0Link.Location = New System.Drawing.Point(313, 122)
        Me.T0Link.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.T0Link.Name = "T0Link"
        Me.T0Link.Prompt = "Select Analysis Code"
        Me.T0Link.Size = New System.Drawing.Size(29, 26)
        Me.T0Link.TabIndex = 14
        Me.T0Link.TabStop = false
        '
        'JDLink
        '
        Me.JDLink.AutoSize = true
        Me.JDLink.BackColor = System.Drawing.Color.Transparent
        Me.JDLink.DescriptionLabel = Nothing
        Me.JDLink.LinkLabel = Nothing
        Me.JDLink.LinkSourceCode = "JDJE"
        Me.JDLink.LinkTextBox = Me.JournalTypeTextBox
        Me.JDLink.Location = New System.Drawing.Point(311, 27)
        Me.JDLink.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.JDLink.Name = "JDLink"
        Me.JDLink.Prompt = "Select Journal Type"
        Me.JDLink.Size = New System.Drawing.Size(29, 26)
        Me.JDLink.TabIndex = 13
        Me.JDLink.TabStop = false
        '
        'JEJD
        '
        Me.Name = "JEJD"
        Me.Size = New System.Drawing.Size(736, 468)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(false)
        Me.Part.Panel.PerformLayout
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(false)
        CType(Me.JBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnStartJournal As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents JOURNAL_TYPE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents AnalT9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnalT0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents PRESET_ANAL_CODE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T7Link As CYTERIA.UI.QueryLink
    Friend WithEvents T6Link As CYTERIA.UI.QueryLink
    Friend WithEvents T5Link As CYTERIA.UI.QueryLink
    Friend WithEvents T4Link As CYTERIA.UI.QueryLink
    Friend WithEvents T3Link As CYTERIA.UI.QueryLink
    Friend WithEvents T1Link As CYTERIA.UI.QueryLink
    Friend WithEvents T0Link As CYTERIA.UI.QueryLink
    Friend WithEvents JDLink As CYTERIA.UI.QueryLink
    Friend WithEvents T8Link As CYTERIA.UI.QueryLink
    Friend WithEvents T2Link As CYTERIA.UI.QueryLink
    Friend WithEvents T9Link As CYTERIA.UI.QueryLink
    Friend WithEvents JBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents KryptonLabel10 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbT9 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT8 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT7 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT6 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT5 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT4 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT3 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents lbT0 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel

End Class
End Namespace
