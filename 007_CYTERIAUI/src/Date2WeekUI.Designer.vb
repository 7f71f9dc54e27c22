<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Date2WeekUI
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Date2WeekUI))
        Me.KryptonDataGridView1 = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.KeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Date2WeekBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FromTextBox = New System.Windows.Forms.TextBox()
        Me.ToTextBox = New System.Windows.Forms.TextBox()
        Me.labDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.WeekTextBox = New System.Windows.Forms.TextBox()
        Me.labWeek = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btnSave = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.CalendarRange1 = New CYTERIA.UI.CalendarRange()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.KryptonDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Date2WeekBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part
        '
        Me.Part.Panel.Controls.Add(Me.CalendarRange1)
        Me.Part.Panel.Controls.Add(Me.btnSave)
        Me.Part.Panel.Controls.Add(Me.labWeek)
        Me.Part.Panel.Controls.Add(Me.labDate)
        Me.Part.Panel.Controls.Add(Me.ToTextBox)
        Me.Part.Panel.Controls.Add(Me.WeekTextBox)
        Me.Part.Panel.Controls.Add(Me.FromTextBox)
        Me.Part.Panel.Controls.Add(Me.KryptonDataGridView1)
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
        'KryptonDataGridView1
        '
        Me.KryptonDataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.KryptonDataGridView1.AutoGenerateColumns = False
        Me.KryptonDataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KryptonDataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KeyDataGridViewTextBoxColumn, Me.ValueDataGridViewTextBoxColumn})
        Me.KryptonDataGridView1.DataSource = Me.Date2WeekBindingSource
        Me.KryptonDataGridView1.Location = New System.Drawing.Point(23, 19)
        Me.KryptonDataGridView1.Name = "KryptonDataGridView1"
        Me.KryptonDataGridView1.Size = New System.Drawing.Size(260, 625)
        Me.KryptonDataGridView1.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.KryptonDataGridView1.TabIndex = 0
        '
        'KeyDataGridViewTextBoxColumn
        '
        Me.KeyDataGridViewTextBoxColumn.DataPropertyName = "Key"
        Me.KeyDataGridViewTextBoxColumn.HeaderText = "Date"
        Me.KeyDataGridViewTextBoxColumn.Name = "KeyDataGridViewTextBoxColumn"
        Me.KeyDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ValueDataGridViewTextBoxColumn
        '
        Me.ValueDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ValueDataGridViewTextBoxColumn.DataPropertyName = "Value"
        Me.ValueDataGridViewTextBoxColumn.HeaderText = "Week"
        Me.ValueDataGridViewTextBoxColumn.Name = "ValueDataGridViewTextBoxColumn"
        '
        'Date2WeekBindingSource
        '
        Me.Date2WeekBindingSource.DataSource = GetType(Csla.NameValueListBase(Of String, Integer).NameValuePair)
        '
        'FromTextBox
        '
        Me.FromTextBox.Location = New System.Drawing.Point(508, 86)
        Me.FromTextBox.Name = "FromTextBox"
        Me.FromTextBox.Size = New System.Drawing.Size(100, 20)
        Me.FromTextBox.TabIndex = 0
        '
        'ToTextBox
        '
        Me.ToTextBox.Location = New System.Drawing.Point(614, 86)
        Me.ToTextBox.Name = "ToTextBox"
        Me.ToTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ToTextBox.TabIndex = 1
        '
        'labDate
        '
        Me.labDate.Location = New System.Drawing.Point(345, 87)
        Me.labDate.Name = "labDate"
        Me.labDate.Size = New System.Drawing.Size(68, 19)
        Me.labDate.TabIndex = 2
        Me.labDate.Text = "Date Range"
        Me.labDate.Values.ExtraText = ""
        Me.labDate.Values.Image = Nothing
        Me.labDate.Values.Text = "Date Range"
        '
        'WeekTextBox
        '
        Me.WeekTextBox.Location = New System.Drawing.Point(508, 145)
        Me.WeekTextBox.Name = "WeekTextBox"
        Me.WeekTextBox.Size = New System.Drawing.Size(100, 20)
        Me.WeekTextBox.TabIndex = 2
        '
        'labWeek
        '
        Me.labWeek.Location = New System.Drawing.Point(345, 146)
        Me.labWeek.Name = "labWeek"
        Me.labWeek.Size = New System.Drawing.Size(91, 19)
        Me.labWeek.TabIndex = 2
        Me.labWeek.Text = "Week Value"
        Me.labWeek.Values.ExtraText = "1-4"
        Me.labWeek.Values.Image = Nothing
        Me.labWeek.Values.Text = "Week Value"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(614, 193)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 25)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.Values.ExtraText = ""
        Me.btnSave.Values.Image = Nothing
        Me.btnSave.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnSave.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnSave.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnSave.Values.Text = "Save"
        '
        'CalendarRange1
        '
        Me.CalendarRange1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarRange1.FromDateTextBox = Me.FromTextBox
        Me.CalendarRange1.LinkLabel = Me.labDate
        Me.CalendarRange1.Location = New System.Drawing.Point(720, 87)
        Me.CalendarRange1.Name = "CalendarRange1"
        Me.CalendarRange1.Size = New System.Drawing.Size(22, 19)
        Me.CalendarRange1.TabIndex = 9
        Me.CalendarRange1.TabStop = False
        Me.CalendarRange1.ToDateTextBox = Me.ToTextBox
        '
        'Date2WeekUI
        '
        Me.Name = "Date2WeekUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.KryptonDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Date2WeekBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KryptonDataGridView1 As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents KeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Date2WeekBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents labDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ToTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FromTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents labWeek As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents WeekTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CalendarRange1 As CYTERIA.UI.CalendarRange
End Class
