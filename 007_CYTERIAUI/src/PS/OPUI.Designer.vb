Namespace PS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OPUI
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
        Me.OPBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbRoleId = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.RoleIdTextBox = New System.Windows.Forms.TextBox
        Me.lbDtb = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DtbTextBox = New System.Windows.Forms.TextBox
        Me.lbDefaultPermission = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DefaultPermissionTextBox = New System.Windows.Forms.TextBox
        Me.OGLink = New CYTERIA.UI.QueryLink
        Me.DBLink = New CYTERIA.UI.QueryLink
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.OPDGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.OPDListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.velvatixModuleColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.velvatixFunctionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ActionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PermissionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.OPBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbRoleId)
        Me.WP.Controls.Add(Me.lbDtb)
        Me.WP.Controls.Add(Me.lbDefaultPermission)
        Me.WP.Controls.Add(Me.DefaultPermissionTextBox)
        Me.WP.Controls.Add(Me.OPDGridView)
        '
        'OPBindingSource
        '
        Me.OPBindingSource.DataSource = GetType(velvatix.Security.PS.OP)
        '
        'key
        '
        Me.key.Controls.Add(Me.RoleIdTextBox)
        Me.key.Controls.Add(Me.DtbTextBox)
        Me.key.Controls.Add(Me.OGLink)
        Me.key.Controls.Add(Me.DBLink)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(200, 50)
        Me.lbRoleId.Location = New System.Drawing.Point(12, 8)
        Me.lbRoleId.Name = "lbRoleId"
        Me.lbRoleId.Values.Text = "Role"
        Me.RoleIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.RoleIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OPBindingSource, "RoleId", True))
        Me.RoleIdTextBox.Location = New System.Drawing.Point(0, 0)
        Me.RoleIdTextBox.Name = "RoleIdTextBox"
        Me.RoleIdTextBox.Size = New System.Drawing.Size(80, 20)
        Me.RoleIdTextBox.TabIndex = 1
        Me.lbDtb.Location = New System.Drawing.Point(12, 32)
        Me.lbDtb.Name = "lbDtb"
        Me.lbDtb.Values.Text = "Database"
        Me.DtbTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DtbTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OPBindingSource, "Dtb", True))
        Me.DtbTextBox.Location = New System.Drawing.Point(0, 24)
        Me.DtbTextBox.Name = "DtbTextBox"
        Me.DtbTextBox.Size = New System.Drawing.Size(80, 20)
        Me.DtbTextBox.TabIndex = 2
        Me.lbDefaultPermission.Location = New System.Drawing.Point(12, 72)
        Me.lbDefaultPermission.Name = "lbDefaultPermission"
        Me.lbDefaultPermission.Values.Text = "Default Permission"
        Me.DefaultPermissionTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DefaultPermissionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OPBindingSource, "DefaultPermission", True))
        Me.DefaultPermissionTextBox.Location = New System.Drawing.Point(150, 72)
        Me.DefaultPermissionTextBox.Name = "DefaultPermissionTextBox"
        Me.DefaultPermissionTextBox.Size = New System.Drawing.Size(40, 20)
        Me.DefaultPermissionTextBox.TabIndex = 3
        Me.OGLink.LinkSourceCode = "OG"
        Me.OGLink.LinkTextBox = Me.RoleIdTextBox
        Me.OGLink.Location = New System.Drawing.Point(86, 0)
        Me.OGLink.Name = "OGLink"
        Me.OGLink.Size = New System.Drawing.Size(25, 22)
        Me.OGLink.TabStop = False
        Me.DBLink.LinkSourceCode = "DB"
        Me.DBLink.LinkTextBox = Me.DtbTextBox
        Me.DBLink.Location = New System.Drawing.Point(86, 24)
        Me.DBLink.Name = "DBLink"
        Me.DBLink.Size = New System.Drawing.Size(25, 22)
        Me.DBLink.TabStop = False
        '
        'OPDGridView
        '
        Me.OPDGridView.AllowUserToAddRows = False
        Me.OPDGridView.AllowUserToDeleteRows = False
        Me.OPDGridView.AutoGenerateColumns = False
        Me.OPDGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.OPDGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GroupColumn, Me.velvatixModuleColumn, Me.velvatixFunctionColumn, Me.ActionColumn, Me.PermissionColumn})
        Me.OPDListBindingSource.DataSource = GetType(velvatix.Security.PS.OPD)
        Me.OPDGridView.DataSource = Me.OPDListBindingSource
        Me.OPDGridView.Location = New System.Drawing.Point(12, 96)
        Me.OPDGridView.Name = "OPDGridView"
        Me.OPDGridView.ReadOnly = True
        Me.OPDGridView.Size = New System.Drawing.Size(760, 400)
        Me.OPDGridView.TabIndex = 4
        Me.GroupColumn.DataPropertyName = "Group"
        Me.GroupColumn.HeaderText = "Group"
        Me.GroupColumn.Name = "GroupColumn"
        Me.GroupColumn.ReadOnly = True
        Me.velvatixModuleColumn.DataPropertyName = "velvatixModule"
        Me.velvatixModuleColumn.HeaderText = "velvatixModule"
        Me.velvatixModuleColumn.Name = "velvatixModuleColumn"
        Me.velvatixModuleColumn.ReadOnly = True
        Me.velvatixFunctionColumn.DataPropertyName = "velvatixFunction"
        Me.velvatixFunctionColumn.HeaderText = "velvatixFunction"
        Me.velvatixFunctionColumn.Name = "velvatixFunctionColumn"
        Me.velvatixFunctionColumn.ReadOnly = True
        Me.ActionColumn.DataPropertyName = "Action"
        Me.ActionColumn.HeaderText = "Action"
        Me.ActionColumn.Name = "ActionColumn"
        Me.ActionColumn.ReadOnly = True
        Me.PermissionColumn.DataPropertyName = "Permission"
        Me.PermissionColumn.HeaderText = "Permission"
        Me.PermissionColumn.Name = "PermissionColumn"
        Me.PermissionColumn.ReadOnly = False
        Me.PermissionColumn.MaxInputLength = 1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.OPBindingSource
        '
        'OPUI
        '
        Me.Name = "OPUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.OPBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OPBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbRoleId As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents RoleIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDtb As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DtbTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDefaultPermission As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DefaultPermissionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OGLink As CYTERIA.UI.QueryLink
    Friend WithEvents DBLink As CYTERIA.UI.QueryLink
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents OPDGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents OPDListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GroupColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents velvatixModuleColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents velvatixFunctionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ActionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PermissionColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
