<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CJUI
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
    Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CJUI))
    Me.ActionBar1 = New velvatix.UI.ActionBar
    Me.WP = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.GridEX1 = New Janus.Windows.GridEX.GridEX
    Me.CJDLinesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.labAddress = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labGender = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labStudent = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labClass = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labSchool = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.readonly4 = New System.Windows.Forms.Panel
    Me.txtReturn = New System.Windows.Forms.TextBox
    Me.CJHBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.readonly3 = New System.Windows.Forms.Panel
    Me.txtTotal = New System.Windows.Forms.TextBox
    Me.txtReceiving = New System.Windows.Forms.TextBox
    Me.labReturn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labAmountReceiving = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labTotal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
    Me.Descriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.TransDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labPrinted = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.labStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.Treference = New ComponentFactory.Krypton.Toolkit.KryptonLabel
    Me.readonly2 = New System.Windows.Forms.Panel
    Me.StatusTextBox = New System.Windows.Forms.TextBox
    Me.PrintedTimeStringTextBox = New System.Windows.Forms.TextBox
    Me.DescriptnTextBox = New System.Windows.Forms.TextBox
    Me.TransDateTextBox = New System.Windows.Forms.TextBox
    Me.TreferenceTextBox = New System.Windows.Forms.TextBox
    Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
    Me.STInfoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.CmsGridEx1 = New CYTERIA.UI.cmsGridEx(Me.components)
    Me.CalendarLink2 = New velvatix.UI.CalendarLink
    CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Part.Panel.SuspendLayout()
    Me.Part.SuspendLayout()
    CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.WP.SuspendLayout()
    CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.CJDLinesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel2.SuspendLayout()
    Me.readonly4.SuspendLayout()
    CType(Me.CJHBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.readonly3.SuspendLayout()
    CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel1.SuspendLayout()
    Me.readonly2.SuspendLayout()
    CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.STInfoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Part.Panel
    '
    Me.Part.Panel.Controls.Add(Me.WP)
    Me.Part.Panel.Controls.Add(Me.ActionBar1)
    '
    'Part.ValuesPrimary
    '
    Me.Part.ValuesPrimary.Description = ""
    Me.Part.ValuesPrimary.Heading = "Heading"
    Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
    Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
    '
    'Part.ValuesSecondary
    '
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
    'ActionBar1
    '
    Me.ActionBar1.AutoSize = True
    Me.ActionBar1.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.ActionBar1.Cmds = New String(-1) {}
    Me.ActionBar1.Dock = System.Windows.Forms.DockStyle.Top
    Me.ActionBar1.Location = New System.Drawing.Point(0, 0)
    Me.ActionBar1.Margin = New System.Windows.Forms.Padding(4)
    Me.ActionBar1.Name = "ActionBar1"
    Me.ActionBar1.Size = New System.Drawing.Size(898, 25)
    Me.ActionBar1.TabIndex = 0
    '
    'WP
    '
    Me.WP.AutoScroll = True
    Me.WP.AutoSize = True
    Me.WP.Controls.Add(Me.GridEX1)
    Me.WP.Controls.Add(Me.KryptonPanel2)
    Me.WP.Controls.Add(Me.KryptonPanel1)
    Me.WP.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WP.Location = New System.Drawing.Point(0, 25)
    Me.WP.Name = "WP"
    Me.WP.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
    Me.WP.Size = New System.Drawing.Size(898, 642)
    Me.WP.TabIndex = 1
    '
    'GridEX1
    '
    Me.GridEX1.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.GridEX1.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.GridEX1.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.GridEX1.ColumnAutoResize = True
    Me.GridEX1.DataSource = Me.CJDLinesBindingSource
    GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
    Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
    Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GridEX1.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabNextColumnCell
    Me.GridEX1.GroupByBoxVisible = False
    Me.GridEX1.Location = New System.Drawing.Point(0, 121)
    Me.GridEX1.Name = "GridEX1"
    Me.GridEX1.NewRowEnterKeyBehavior = Janus.Windows.GridEX.NewRowEnterKeyBehavior.MoveToNewRowCell
    Me.GridEX1.NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow
    Me.GridEX1.Size = New System.Drawing.Size(898, 315)
    Me.GridEX1.TabIndex = 1
    '
    'CJDLinesBindingSource
    '
    Me.CJDLinesBindingSource.AllowNew = True
    Me.CJDLinesBindingSource.DataSource = GetType(CYTERIA.BO.CJDLine)
    Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.CJDLinesBindingSource, False)
    '
    'KryptonPanel2
    '
    Me.KryptonPanel2.Controls.Add(Me.labAddress)
    Me.KryptonPanel2.Controls.Add(Me.labGender)
    Me.KryptonPanel2.Controls.Add(Me.labStudent)
    Me.KryptonPanel2.Controls.Add(Me.labClass)
    Me.KryptonPanel2.Controls.Add(Me.labSchool)
    Me.KryptonPanel2.Controls.Add(Me.readonly4)
    Me.KryptonPanel2.Controls.Add(Me.readonly3)
    Me.KryptonPanel2.Controls.Add(Me.txtReceiving)
    Me.KryptonPanel2.Controls.Add(Me.labReturn)
    Me.KryptonPanel2.Controls.Add(Me.labAmountReceiving)
    Me.KryptonPanel2.Controls.Add(Me.labTotal)
    Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.KryptonPanel2.Location = New System.Drawing.Point(0, 436)
    Me.KryptonPanel2.Name = "KryptonPanel2"
    Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandardList
    Me.KryptonPanel2.Size = New System.Drawing.Size(898, 206)
    Me.KryptonPanel2.TabIndex = 2
    '
    'labAddress
    '
    Me.labAddress.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labAddress.Location = New System.Drawing.Point(33, 148)
    Me.labAddress.Name = "labAddress"
    Me.labAddress.Size = New System.Drawing.Size(330, 30)
    Me.labAddress.TabIndex = 36
    Me.labAddress.Text = "Address"
    Me.labAddress.Values.ExtraText = "________________________"
    Me.labAddress.Values.Image = Nothing
    Me.labAddress.Values.Text = "Address"
    '
    'labGender
    '
    Me.labGender.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labGender.Location = New System.Drawing.Point(33, 111)
    Me.labGender.Name = "labGender"
    Me.labGender.Size = New System.Drawing.Size(329, 30)
    Me.labGender.TabIndex = 36
    Me.labGender.Text = "Nam/Nữ"
    Me.labGender.Values.ExtraText = "________________________"
    Me.labGender.Values.Image = Nothing
    Me.labGender.Values.Text = "Nam/Nữ"
    '
    'labStudent
    '
    Me.labStudent.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labStudent.Location = New System.Drawing.Point(33, 75)
    Me.labStudent.Name = "labStudent"
    Me.labStudent.Size = New System.Drawing.Size(325, 30)
    Me.labStudent.TabIndex = 36
    Me.labStudent.Text = "Student"
    Me.labStudent.Values.ExtraText = "________________________"
    Me.labStudent.Values.Image = Nothing
    Me.labStudent.Values.Text = "Student"
    '
    'labClass
    '
    Me.labClass.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labClass.Location = New System.Drawing.Point(33, 42)
    Me.labClass.Name = "labClass"
    Me.labClass.Size = New System.Drawing.Size(303, 30)
    Me.labClass.TabIndex = 36
    Me.labClass.Text = "Class"
    Me.labClass.Values.ExtraText = "________________________"
    Me.labClass.Values.Image = Nothing
    Me.labClass.Values.Text = "Class"
    '
    'labSchool
    '
    Me.labSchool.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labSchool.Location = New System.Drawing.Point(33, 14)
    Me.labSchool.Name = "labSchool"
    Me.labSchool.Size = New System.Drawing.Size(316, 30)
    Me.labSchool.TabIndex = 36
    Me.labSchool.Text = "School "
    Me.labSchool.Values.ExtraText = "________________________"
    Me.labSchool.Values.Image = Nothing
    Me.labSchool.Values.Text = "School "
    '
    'readonly4
    '
    Me.readonly4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.readonly4.BackColor = System.Drawing.Color.Transparent
    Me.readonly4.Controls.Add(Me.txtReturn)
    Me.readonly4.Location = New System.Drawing.Point(695, 75)
    Me.readonly4.Name = "readonly4"
    Me.readonly4.Size = New System.Drawing.Size(173, 40)
    Me.readonly4.TabIndex = 3
    '
    'txtReturn
    '
    Me.txtReturn.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "ReturnAmount", True))
    Me.txtReturn.Location = New System.Drawing.Point(13, 9)
    Me.txtReturn.Name = "txtReturn"
    Me.txtReturn.Size = New System.Drawing.Size(150, 22)
    Me.txtReturn.TabIndex = 1
    Me.txtReturn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'CJHBindingSource
    '
    Me.CJHBindingSource.DataSource = GetType(CYTERIA.BO.CJH)
    Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.CJHBindingSource, True)
    '
    'readonly3
    '
    Me.readonly3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.readonly3.BackColor = System.Drawing.Color.Transparent
    Me.readonly3.Controls.Add(Me.txtTotal)
    Me.readonly3.Location = New System.Drawing.Point(697, 9)
    Me.readonly3.Name = "readonly3"
    Me.readonly3.Size = New System.Drawing.Size(170, 33)
    Me.readonly3.TabIndex = 2
    '
    'txtTotal
    '
    Me.txtTotal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "TotalCJ", True))
    Me.txtTotal.Location = New System.Drawing.Point(11, 6)
    Me.txtTotal.Name = "txtTotal"
    Me.txtTotal.Size = New System.Drawing.Size(150, 22)
    Me.txtTotal.TabIndex = 0
    Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtReceiving
    '
    Me.txtReceiving.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtReceiving.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "Receiving", True))
    Me.txtReceiving.Location = New System.Drawing.Point(708, 48)
    Me.txtReceiving.Name = "txtReceiving"
    Me.txtReceiving.Size = New System.Drawing.Size(150, 22)
    Me.txtReceiving.TabIndex = 0
    Me.txtReceiving.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'labReturn
    '
    Me.labReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.labReturn.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labReturn.Location = New System.Drawing.Point(570, 83)
    Me.labReturn.Name = "labReturn"
    Me.labReturn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.labReturn.Size = New System.Drawing.Size(83, 30)
    Me.labReturn.TabIndex = 0
    Me.labReturn.Text = "Return"
    Me.labReturn.Values.ExtraText = ""
    Me.labReturn.Values.Image = Nothing
    Me.labReturn.Values.Text = "Return"
    '
    'labAmountReceiving
    '
    Me.labAmountReceiving.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.labAmountReceiving.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labAmountReceiving.Location = New System.Drawing.Point(455, 48)
    Me.labAmountReceiving.Name = "labAmountReceiving"
    Me.labAmountReceiving.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.labAmountReceiving.Size = New System.Drawing.Size(198, 30)
    Me.labAmountReceiving.TabIndex = 0
    Me.labAmountReceiving.Target = Me.txtReceiving
    Me.labAmountReceiving.Text = "Amount  receiving"
    Me.labAmountReceiving.Values.ExtraText = ""
    Me.labAmountReceiving.Values.Image = Nothing
    Me.labAmountReceiving.Values.Text = "Amount  receiving"
    '
    'labTotal
    '
    Me.labTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.labTotal.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
    Me.labTotal.Location = New System.Drawing.Point(499, 14)
    Me.labTotal.Name = "labTotal"
    Me.labTotal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.labTotal.Size = New System.Drawing.Size(154, 30)
    Me.labTotal.TabIndex = 0
    Me.labTotal.Text = " Total  receipt"
    Me.labTotal.Values.ExtraText = ""
    Me.labTotal.Values.Image = Nothing
    Me.labTotal.Values.Text = " Total  receipt"
    '
    'KryptonPanel1
    '
    Me.KryptonPanel1.AutoScroll = True
    Me.KryptonPanel1.Controls.Add(Me.CalendarLink2)
    Me.KryptonPanel1.Controls.Add(Me.Descriptn)
    Me.KryptonPanel1.Controls.Add(Me.TransDate)
    Me.KryptonPanel1.Controls.Add(Me.labPrinted)
    Me.KryptonPanel1.Controls.Add(Me.labStatus)
    Me.KryptonPanel1.Controls.Add(Me.Treference)
    Me.KryptonPanel1.Controls.Add(Me.readonly2)
    Me.KryptonPanel1.Controls.Add(Me.DescriptnTextBox)
    Me.KryptonPanel1.Controls.Add(Me.TransDateTextBox)
    Me.KryptonPanel1.Controls.Add(Me.TreferenceTextBox)
    Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
    Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
    Me.KryptonPanel1.Name = "KryptonPanel1"
    Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelHeaderGroup
    Me.KryptonPanel1.Size = New System.Drawing.Size(898, 121)
    Me.KryptonPanel1.TabIndex = 0
    '
    'Descriptn
    '
    Me.Descriptn.Location = New System.Drawing.Point(25, 90)
    Me.Descriptn.Name = "Descriptn"
    Me.Descriptn.Size = New System.Drawing.Size(83, 20)
    Me.Descriptn.TabIndex = 36
    Me.Descriptn.Text = "Description"
    Me.Descriptn.Values.ExtraText = ""
    Me.Descriptn.Values.Image = Nothing
    Me.Descriptn.Values.Text = "Description"
    '
    'TransDate
    '
    Me.TransDate.Location = New System.Drawing.Point(25, 53)
    Me.TransDate.Name = "TransDate"
    Me.TransDate.Size = New System.Drawing.Size(121, 20)
    Me.TransDate.TabIndex = 36
    Me.TransDate.Text = "Transaction Date"
    Me.TransDate.Values.ExtraText = ""
    Me.TransDate.Values.Image = Nothing
    Me.TransDate.Values.Text = "Transaction Date"
    '
    'labPrinted
    '
    Me.labPrinted.Location = New System.Drawing.Point(614, 52)
    Me.labPrinted.Name = "labPrinted"
    Me.labPrinted.Size = New System.Drawing.Size(77, 20)
    Me.labPrinted.TabIndex = 36
    Me.labPrinted.Text = "Printed on"
    Me.labPrinted.Values.ExtraText = ""
    Me.labPrinted.Values.Image = Nothing
    Me.labPrinted.Values.Text = "Printed on"
    '
    'labStatus
    '
    Me.labStatus.Location = New System.Drawing.Point(613, 25)
    Me.labStatus.Name = "labStatus"
    Me.labStatus.Size = New System.Drawing.Size(52, 20)
    Me.labStatus.TabIndex = 36
    Me.labStatus.Text = "Status"
    Me.labStatus.Values.ExtraText = ""
    Me.labStatus.Values.Image = Nothing
    Me.labStatus.Values.Text = "Status"
    '
    'Treference
    '
    Me.Treference.Location = New System.Drawing.Point(25, 24)
    Me.Treference.Name = "Treference"
    Me.Treference.Size = New System.Drawing.Size(157, 20)
    Me.Treference.TabIndex = 36
    Me.Treference.Text = "Transaction Reference"
    Me.Treference.Values.ExtraText = ""
    Me.Treference.Values.Image = Nothing
    Me.Treference.Values.Text = "Transaction Reference"
    '
    'readonly2
    '
    Me.readonly2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.readonly2.BackColor = System.Drawing.Color.Transparent
    Me.readonly2.Controls.Add(Me.StatusTextBox)
    Me.readonly2.Controls.Add(Me.PrintedTimeStringTextBox)
    Me.readonly2.Location = New System.Drawing.Point(724, 16)
    Me.readonly2.Name = "readonly2"
    Me.readonly2.Size = New System.Drawing.Size(143, 64)
    Me.readonly2.TabIndex = 35
    '
    'StatusTextBox
    '
    Me.StatusTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.StatusTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "Status", True))
    Me.StatusTextBox.Location = New System.Drawing.Point(12, 6)
    Me.StatusTextBox.Name = "StatusTextBox"
    Me.StatusTextBox.Size = New System.Drawing.Size(120, 22)
    Me.StatusTextBox.TabIndex = 32
    '
    'PrintedTimeStringTextBox
    '
    Me.PrintedTimeStringTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PrintedTimeStringTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "PrintedTimeString", True))
    Me.PrintedTimeStringTextBox.Location = New System.Drawing.Point(12, 32)
    Me.PrintedTimeStringTextBox.Name = "PrintedTimeStringTextBox"
    Me.PrintedTimeStringTextBox.Size = New System.Drawing.Size(120, 22)
    Me.PrintedTimeStringTextBox.TabIndex = 31
    '
    'DescriptnTextBox
    '
    Me.DescriptnTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "Descriptn", True))
    Me.DescriptnTextBox.Location = New System.Drawing.Point(226, 89)
    Me.DescriptnTextBox.Name = "DescriptnTextBox"
    Me.DescriptnTextBox.Size = New System.Drawing.Size(630, 22)
    Me.DescriptnTextBox.TabIndex = 3
    '
    'TransDateTextBox
    '
    Me.TransDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "TransDate", True))
    Me.TransDateTextBox.Location = New System.Drawing.Point(226, 48)
    Me.TransDateTextBox.Name = "TransDateTextBox"
    Me.TransDateTextBox.Size = New System.Drawing.Size(100, 22)
    Me.TransDateTextBox.TabIndex = 2
    '
    'TreferenceTextBox
    '
    Me.TreferenceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CJHBindingSource, "Treference", True))
    Me.TreferenceTextBox.Location = New System.Drawing.Point(226, 22)
    Me.TreferenceTextBox.Name = "TreferenceTextBox"
    Me.TreferenceTextBox.Size = New System.Drawing.Size(100, 22)
    Me.TreferenceTextBox.TabIndex = 1
    '
    'ErrorProvider1
    '
    Me.ErrorProvider1.ContainerControl = Me
    Me.ErrorProvider1.DataSource = Me.CJHBindingSource
    Me.ErrorProvider1.RightToLeft = True
    '
    'STInfoBindingSource
    '
    Me.STInfoBindingSource.DataSource = GetType(CYTERIA.BO.STInfo)
    Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.STInfoBindingSource, False)
    '
    'CmsGridEx1
    '
    'PSM.UI.cmsGridEx
    Me.CmsGridEx1.CurrentCol = Nothing
    Me.CmsGridEx1.CurrentRow = Nothing
    Me.CmsGridEx1.TargetGrid = Me.GridEX1
    '
    'CalendarLink2
    '
    Me.CalendarLink2.BackColor = System.Drawing.Color.Transparent
    Me.CalendarLink2.DateTextBox = Me.TransDateTextBox
    Me.CalendarLink2.LinkLabel = Nothing
    Me.CalendarLink2.Location = New System.Drawing.Point(327, 48)
    Me.CalendarLink2.Margin = New System.Windows.Forms.Padding(4)
    Me.CalendarLink2.Name = "CalendarLink2"
    Me.CalendarLink2.Size = New System.Drawing.Size(22, 19)
    Me.CalendarLink2.TabIndex = 37
    Me.CalendarLink2.TabStop = False
    '
    'CJUI
    '
    Me.Name = "CJUI"
    CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Part.Panel.ResumeLayout(False)
    Me.Part.Panel.PerformLayout()
    CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Part.ResumeLayout(False)
    CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
    Me.WP.ResumeLayout(False)
    CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.CJDLinesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel2.ResumeLayout(False)
    Me.KryptonPanel2.PerformLayout()
    Me.readonly4.ResumeLayout(False)
    Me.readonly4.PerformLayout()
    CType(Me.CJHBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    Me.readonly3.ResumeLayout(False)
    Me.readonly3.PerformLayout()
    CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel1.ResumeLayout(False)
    Me.KryptonPanel1.PerformLayout()
    Me.readonly2.ResumeLayout(False)
    Me.readonly2.PerformLayout()
    CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.STInfoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ActionBar1 As velvatix.UI.ActionBar
  Public WithEvents WP As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents STInfoBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents CJHBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents CJDLinesBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
  Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
  Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox
  Friend WithEvents PrintedTimeStringTextBox As System.Windows.Forms.TextBox
  Friend WithEvents TransDateTextBox As System.Windows.Forms.TextBox
  Friend WithEvents TreferenceTextBox As System.Windows.Forms.TextBox
  Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents labTotal As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents readonly2 As System.Windows.Forms.Panel
  Friend WithEvents txtTotal As System.Windows.Forms.TextBox
  Friend WithEvents txtReturn As System.Windows.Forms.TextBox
  Friend WithEvents txtReceiving As System.Windows.Forms.TextBox
  Friend WithEvents labReturn As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labAmountReceiving As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents readonly3 As System.Windows.Forms.Panel
  Friend WithEvents readonly4 As System.Windows.Forms.Panel
  Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
  Friend WithEvents CmsGridEx1 As CYTERIA.UI.cmsGridEx
  Friend WithEvents BindingSourceRefresh1 As Csla.Windows.BindingSourceRefresh
  Friend WithEvents labStudent As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labClass As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labSchool As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labAddress As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents Descriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents TransDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labPrinted As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents Treference As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents labGender As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents CalendarLink2 As velvatix.UI.CalendarLink
End Class
