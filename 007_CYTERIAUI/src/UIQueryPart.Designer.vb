<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UIQueryPart
    Inherits velvatix.UI.UIPart

    'Component overrides dispose to clean up the component list.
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
        Me.ActionBar1 = New velvatix.UI.ActionBar
        Me.FiltersGrid = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.MyCodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FilterFromDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FilterToDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FiltersBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UserQueriesGrid = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.QDInfoListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.labMyQueries = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Splitter = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.DescriptionDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Owner = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Share = New System.Windows.Forms.DataGridViewCheckBoxColumn
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.FiltersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FiltersBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserQueriesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QDInfoListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel1.SuspendLayout()
        CType(Me.Splitter.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel2.SuspendLayout()
        Me.Splitter.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.Splitter)
        Me.Part.Panel.Controls.Add(Me.ActionBar1)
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
        'ActionBar1
        '
        Me.ActionBar1.AutoSize = True
        Me.ActionBar1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ActionBar1.Cmds = New String() {"Extract", "Report", "Excel", "|", "Create", "Delete"}
        Me.ActionBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionBar1.Location = New System.Drawing.Point(0, 0)
        Me.ActionBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionBar1.Name = "ActionBar1"
        Me.ActionBar1.Size = New System.Drawing.Size(898, 25)
        Me.ActionBar1.SpecCmd1 = "SaveQD"
        Me.ActionBar1.SpecCmd2 = "Reset"
        Me.ActionBar1.TabIndex = 0
        '
        'FiltersGrid
        '
        Me.FiltersGrid.AutoGenerateColumns = False
        Me.FiltersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FiltersGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MyCodeDataGridViewTextBoxColumn, Me.DescriptionDataGridViewTextBoxColumn, Me.FilterFromDataGridViewTextBoxColumn, Me.FilterToDataGridViewTextBoxColumn})
        Me.FiltersGrid.DataSource = Me.FiltersBindingSource
        Me.FiltersGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiltersGrid.GridStyles.Style = CType(3, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.FiltersGrid.GridStyles.StyleBackground = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.FiltersGrid.Location = New System.Drawing.Point(0, 0)
        Me.FiltersGrid.Name = "FiltersGrid"
        Me.FiltersGrid.RowTemplate.Height = 24
        Me.FiltersGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FiltersGrid.Size = New System.Drawing.Size(898, 210)
        Me.FiltersGrid.StateCommon.BackStyle = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.FiltersGrid.TabIndex = 2
        '
        'MyCodeDataGridViewTextBoxColumn
        '
        Me.MyCodeDataGridViewTextBoxColumn.DataPropertyName = "MyCode"
        Me.MyCodeDataGridViewTextBoxColumn.HeaderText = "MyCode"
        Me.MyCodeDataGridViewTextBoxColumn.Name = "MyCodeDataGridViewTextBoxColumn"
        Me.MyCodeDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DescriptionDataGridViewTextBoxColumn
        '
        Me.DescriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescriptionDataGridViewTextBoxColumn.DataPropertyName = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.HeaderText = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.Name = "DescriptionDataGridViewTextBoxColumn"
        Me.DescriptionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'FilterFromDataGridViewTextBoxColumn
        '
        Me.FilterFromDataGridViewTextBoxColumn.DataPropertyName = "FilterFrom"
        Me.FilterFromDataGridViewTextBoxColumn.HeaderText = "FilterFrom"
        Me.FilterFromDataGridViewTextBoxColumn.Name = "FilterFromDataGridViewTextBoxColumn"
        Me.FilterFromDataGridViewTextBoxColumn.Width = 150
        '
        'FilterToDataGridViewTextBoxColumn
        '
        Me.FilterToDataGridViewTextBoxColumn.DataPropertyName = "FilterTo"
        Me.FilterToDataGridViewTextBoxColumn.HeaderText = "FilterTo"
        Me.FilterToDataGridViewTextBoxColumn.Name = "FilterToDataGridViewTextBoxColumn"
        Me.FilterToDataGridViewTextBoxColumn.Width = 150
        '
        'FiltersBindingSource
        '
        Me.FiltersBindingSource.DataSource = GetType(velvatix.BO.SQLBuilder.Field)
        '
        'UserQueriesGrid
        '
        Me.UserQueriesGrid.AllowUserToAddRows = False
        Me.UserQueriesGrid.AllowUserToDeleteRows = False
        Me.UserQueriesGrid.AutoGenerateColumns = False
        Me.UserQueriesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.UserQueriesGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescriptionDataGridViewTextBoxColumn1, Me.Owner, Me.Share})
        Me.UserQueriesGrid.DataSource = Me.QDInfoListBindingSource
        Me.UserQueriesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserQueriesGrid.GridStyles.Style = CType(3, ComponentFactory.Krypton.Toolkit.DataGridViewStyle)
        Me.UserQueriesGrid.GridStyles.StyleBackground = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.UserQueriesGrid.Location = New System.Drawing.Point(0, 30)
        Me.UserQueriesGrid.Name = "UserQueriesGrid"
        Me.UserQueriesGrid.ReadOnly = True
        Me.UserQueriesGrid.RowTemplate.Height = 24
        Me.UserQueriesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UserQueriesGrid.Size = New System.Drawing.Size(898, 397)
        Me.UserQueriesGrid.StateCommon.BackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.UserQueriesGrid.TabIndex = 3
        '
        'QDInfoListBindingSource
        '
        Me.QDInfoListBindingSource.DataSource = GetType(velvatix.BO.SQLBuilder.QDInfoList)
        '
        'labMyQueries
        '
        Me.labMyQueries.Dock = System.Windows.Forms.DockStyle.Top
        Me.labMyQueries.LabelStyle = CType(3, ComponentFactory.Krypton.Toolkit.LabelStyle)
        Me.labMyQueries.Location = New System.Drawing.Point(0, 0)
        Me.labMyQueries.Name = "labMyQueries"
        Me.labMyQueries.Size = New System.Drawing.Size(898, 30)
        Me.labMyQueries.TabIndex = 4
        Me.labMyQueries.Text = "My Queries:"
        Me.labMyQueries.Values.ExtraText = ""
        Me.labMyQueries.Values.Image = Nothing
        Me.labMyQueries.Values.Text = "My Queries:"
        '
        'Splitter
        '
        Me.Splitter.ContainerBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Splitter.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter.Location = New System.Drawing.Point(0, 25)
        Me.Splitter.Name = "Splitter"
        Me.Splitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter.Panel1
        '
        Me.Splitter.Panel1.Controls.Add(Me.FiltersGrid)
        Me.Splitter.Panel1.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'Splitter.Panel2
        '
        Me.Splitter.Panel2.Controls.Add(Me.UserQueriesGrid)
        Me.Splitter.Panel2.Controls.Add(Me.labMyQueries)
        Me.Splitter.SeparatorStyle = CType(1, ComponentFactory.Krypton.Toolkit.SeparatorStyle)
        Me.Splitter.Size = New System.Drawing.Size(898, 642)
        Me.Splitter.SplitterDistance = 210
        Me.Splitter.TabIndex = 5
        '
        'DescriptionDataGridViewTextBoxColumn1
        '
        Me.DescriptionDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescriptionDataGridViewTextBoxColumn1.DataPropertyName = "Description"
        Me.DescriptionDataGridViewTextBoxColumn1.HeaderText = "Description"
        Me.DescriptionDataGridViewTextBoxColumn1.Name = "DescriptionDataGridViewTextBoxColumn1"
        Me.DescriptionDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Owner
        '
        Me.Owner.DataPropertyName = "Owner"
        Me.Owner.HeaderText = "Owner"
        Me.Owner.Name = "Owner"
        Me.Owner.ReadOnly = True
        '
        'Share
        '
        Me.Share.DataPropertyName = "Share"
        Me.Share.HeaderText = "Share"
        Me.Share.Name = "Share"
        Me.Share.ReadOnly = True
        '
        'UIQueryPart
        '
        Me.Name = "UIQueryPart"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.FiltersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FiltersBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserQueriesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QDInfoListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Splitter.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.Panel1.ResumeLayout(False)
        CType(Me.Splitter.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.Panel2.ResumeLayout(False)
        Me.Splitter.Panel2.PerformLayout()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ActionBar1 As velvatix.UI.ActionBar
    Friend WithEvents MyCodeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterFromDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterToDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    Friend WithEvents UserQueriesGrid As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents labMyQueries As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Splitter As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Protected WithEvents FiltersGrid As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Protected WithEvents FiltersBindingSource As System.Windows.Forms.BindingSource
    Protected WithEvents QDInfoListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DescriptionDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Owner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Share As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
