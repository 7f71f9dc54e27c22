Namespace PS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DAUI
    Inherits UIGenPart

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DAUI))
        Me.DABindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DagIdTextBox = New System.Windows.Forms.TextBox
        Me.EiTextBox = New System.Windows.Forms.TextBox
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.key = New System.Windows.Forms.Panel
        Me.QueryLink1 = New QueryLink
        Me.DAG = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DESCRIPTN = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.IE = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.btnRemove = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonDataGridView1 = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.RoleIdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OgBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.DABindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OgBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.TableLayoutPanel1)
        Me.WP.Size = New System.Drawing.Size(790, 488)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(792, 570)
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
        'DABindingSource
        '
        Me.DABindingSource.DataSource = GetType(velvatix.Security.PS.DA)
        '
        'DagIdTextBox
        '
        Me.DagIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DagIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DABindingSource, "DagId", True))
        Me.DagIdTextBox.Location = New System.Drawing.Point(3, 2)
        Me.DagIdTextBox.MaxLength = 5
        Me.DagIdTextBox.Name = "DagIdTextBox"
        Me.DagIdTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DagIdTextBox.TabIndex = 1
        '
        'EiTextBox
        '
        Me.EiTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DABindingSource, "Ei", True))
        Me.EiTextBox.Location = New System.Drawing.Point(220, 73)
        Me.EiTextBox.MaxLength = 1
        Me.EiTextBox.Name = "EiTextBox"
        Me.EiTextBox.Size = New System.Drawing.Size(48, 20)
        Me.EiTextBox.TabIndex = 3
        '
        'NameTextBox
        '
        Me.NameTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DABindingSource, "Name", True))
        Me.NameTextBox.Location = New System.Drawing.Point(220, 46)
        Me.NameTextBox.MaxLength = 30
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(391, 20)
        Me.NameTextBox.TabIndex = 2
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.DagIdTextBox)
        Me.key.Location = New System.Drawing.Point(217, 13)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(391, 27)
        Me.key.TabIndex = 0
        '
        'QueryLink1
        '
        Me.QueryLink1.AutoSize = True
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "DA"
        Me.QueryLink1.LinkTextBox = Me.DagIdTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(106, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(25, 18)
        Me.QueryLink1.TabIndex = 2
        Me.QueryLink1.TabStop = False
        '
        'DAG
        '
        Me.DAG.Location = New System.Drawing.Point(47, 13)
        Me.DAG.Name = "DAG"
        Me.DAG.Size = New System.Drawing.Size(63, 19)
        Me.DAG.TabIndex = 0
        Me.DAG.TabStop = False
        Me.DAG.Text = "DAG Code"
        Me.DAG.Values.ExtraText = ""
        Me.DAG.Values.Image = Nothing
        Me.DAG.Values.Text = "DAG Code"
        '
        'DESCRIPTN
        '
        Me.DESCRIPTN.Location = New System.Drawing.Point(47, 43)
        Me.DESCRIPTN.Name = "DESCRIPTN"
        Me.DESCRIPTN.Size = New System.Drawing.Size(93, 19)
        Me.DESCRIPTN.TabIndex = 0
        Me.DESCRIPTN.TabStop = False
        Me.DESCRIPTN.Text = "DAG Description"
        Me.DESCRIPTN.Values.ExtraText = ""
        Me.DESCRIPTN.Values.Image = Nothing
        Me.DESCRIPTN.Values.Text = "DAG Description"
        '
        'IE
        '
        Me.IE.Location = New System.Drawing.Point(47, 75)
        Me.IE.Name = "IE"
        Me.IE.Size = New System.Drawing.Size(101, 19)
        Me.IE.TabIndex = 0
        Me.IE.TabStop = False
        Me.IE.Text = "&Include or &Exclude"
        Me.IE.Values.ExtraText = ""
        Me.IE.Values.Image = Nothing
        Me.IE.Values.Text = "&Include or &Exclude"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.DABindingSource
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.36998!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 74.63002!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(790, 488)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.AutoScroll = True
        Me.KryptonPanel1.Controls.Add(Me.key)
        Me.KryptonPanel1.Controls.Add(Me.IE)
        Me.KryptonPanel1.Controls.Add(Me.NameTextBox)
        Me.KryptonPanel1.Controls.Add(Me.DAG)
        Me.KryptonPanel1.Controls.Add(Me.DESCRIPTN)
        Me.KryptonPanel1.Controls.Add(Me.EiTextBox)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(3, 3)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.Control3DLowLight
        Me.KryptonPanel1.Size = New System.Drawing.Size(784, 117)
        Me.KryptonPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonPanel2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonDataGridView1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 126)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(784, 359)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.btnRemove)
        Me.KryptonPanel2.Controls.Add(Me.btnAdd)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(637, 3)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.Control3D
        Me.KryptonPanel2.Size = New System.Drawing.Size(144, 353)
        Me.KryptonPanel2.TabIndex = 2
        '
        'btnRemove
        '
        Me.btnRemove.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnRemove.Location = New System.Drawing.Point(0, 50)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(144, 50)
        Me.btnRemove.TabIndex = 6
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.Values.ExtraText = ""
        Me.btnRemove.Values.Image = Nothing
        Me.btnRemove.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnRemove.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnRemove.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnRemove.Values.Text = "Remove"
        '
        'btnAdd
        '
        Me.btnAdd.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAdd.Location = New System.Drawing.Point(0, 0)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(144, 50)
        Me.btnAdd.TabIndex = 5
        Me.btnAdd.Text = "Add"
        Me.btnAdd.Values.ExtraText = ""
        Me.btnAdd.Values.Image = Nothing
        Me.btnAdd.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnAdd.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnAdd.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnAdd.Values.Text = "Add"
        '
        'KryptonDataGridView1
        '
        Me.KryptonDataGridView1.AllowUserToAddRows = False
        Me.KryptonDataGridView1.AllowUserToDeleteRows = False
        Me.KryptonDataGridView1.AutoGenerateColumns = False
        Me.KryptonDataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.KryptonDataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KryptonDataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RoleIdDataGridViewTextBoxColumn, Me.DescriptionDataGridViewTextBoxColumn})
        Me.KryptonDataGridView1.DataSource = Me.OgBindingSource
        Me.KryptonDataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonDataGridView1.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.KryptonDataGridView1.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.InputControlStandalone
        Me.KryptonDataGridView1.GridStyles.StyleDataCells = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.KryptonDataGridView1.GridStyles.StyleRow = ComponentFactory.Krypton.Toolkit.GridStyle.Sheet
        Me.KryptonDataGridView1.HideOuterBorders = True
        Me.KryptonDataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.KryptonDataGridView1.Name = "KryptonDataGridView1"
        Me.KryptonDataGridView1.ReadOnly = True
        Me.KryptonDataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.KryptonDataGridView1.Size = New System.Drawing.Size(628, 353)
        Me.KryptonDataGridView1.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.InputControlStandalone
        Me.KryptonDataGridView1.TabIndex = 3
        '
        'RoleIdDataGridViewTextBoxColumn
        '
        Me.RoleIdDataGridViewTextBoxColumn.DataPropertyName = "RoleId"
        Me.RoleIdDataGridViewTextBoxColumn.HeaderText = "RoleId"
        Me.RoleIdDataGridViewTextBoxColumn.Name = "RoleIdDataGridViewTextBoxColumn"
        Me.RoleIdDataGridViewTextBoxColumn.ReadOnly = True
        Me.RoleIdDataGridViewTextBoxColumn.Width = 66
        '
        'DescriptionDataGridViewTextBoxColumn
        '
        Me.DescriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescriptionDataGridViewTextBoxColumn.DataPropertyName = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.HeaderText = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.Name = "DescriptionDataGridViewTextBoxColumn"
        Me.DescriptionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'OgBindingSource
        '
        Me.OgBindingSource.AllowNew = False
        Me.OgBindingSource.DataSource = GetType(velvatix.Security.PS.DAOG)
        '
        'DAUI
        '
        Me.Name = "DAUI"
        Me.Size = New System.Drawing.Size(792, 570)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.DABindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OgBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DABindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DagIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EiTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IE As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DESCRIPTN As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DAG As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents OgBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnRemove As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnAdd As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents QueryLink1 As QueryLink
    Friend WithEvents KryptonDataGridView1 As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents RoleIdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
