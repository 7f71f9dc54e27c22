Namespace TM
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UTDUI
    Inherits UIGenPart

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
        Me.components = New System.ComponentModel.Container
        Dim UtdCodeLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim ImportQdIdLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim DAGLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim UtdSchemaLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim labAllowInsert As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim labAllowDelete As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.UTDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UtdCodeKryptonTextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.DescriptnKryptonTextBox = New System.Windows.Forms.TextBox
        Me.ImportQdIdKryptonTextBox = New System.Windows.Forms.TextBox
        Me.DAGKryptonTextBox = New System.Windows.Forms.TextBox
        Me.UtdSchemaKryptonTextBox = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
        Me.key = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.DeleteKryptonCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.AllowInsertKryptonCheckBox = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.lnkConn = New QueryLink
        Me.DALookUp = New QueryLink
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        UtdCodeLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        ImportQdIdLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        DAGLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        UtdSchemaLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        labAllowInsert = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        labAllowDelete = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.UTDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.KryptonPanel1)
        Me.WP.Controls.Add(Me.Panel1)
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = Nothing
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'UtdCodeLabel
        '
        UtdCodeLabel.Location = New System.Drawing.Point(19, 22)
        UtdCodeLabel.Name = "UtdCodeLabel"
        UtdCodeLabel.Size = New System.Drawing.Size(76, 20)
        UtdCodeLabel.TabIndex = 0
        UtdCodeLabel.Text = "Utd Code:"
        UtdCodeLabel.Values.ExtraText = ""
        UtdCodeLabel.Values.Image = Nothing
        UtdCodeLabel.Values.Text = "Utd Code:"
        '
        'ImportQdIdLabel
        '
        ImportQdIdLabel.Location = New System.Drawing.Point(19, 68)
        ImportQdIdLabel.Name = "ImportQdIdLabel"
        ImportQdIdLabel.Size = New System.Drawing.Size(95, 20)
        ImportQdIdLabel.TabIndex = 3
        ImportQdIdLabel.Text = "Import Qd Id:"
        ImportQdIdLabel.Values.ExtraText = ""
        ImportQdIdLabel.Values.Image = Nothing
        ImportQdIdLabel.Values.Text = "Import Qd Id:"
        '
        'DAGLabel
        '
        DAGLabel.Location = New System.Drawing.Point(591, 67)
        DAGLabel.Name = "DAGLabel"
        DAGLabel.Size = New System.Drawing.Size(46, 20)
        DAGLabel.TabIndex = 5
        DAGLabel.Text = "DAG:"
        DAGLabel.Values.ExtraText = ""
        DAGLabel.Values.Image = Nothing
        DAGLabel.Values.Text = "DAG:"
        '
        'UtdSchemaLabel
        '
        UtdSchemaLabel.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalPanel
        UtdSchemaLabel.Location = New System.Drawing.Point(19, 150)
        UtdSchemaLabel.Name = "UtdSchemaLabel"
        UtdSchemaLabel.Size = New System.Drawing.Size(146, 30)
        UtdSchemaLabel.TabIndex = 7
        UtdSchemaLabel.Text = "Utd Schema:"
        UtdSchemaLabel.Values.ExtraText = ""
        UtdSchemaLabel.Values.Image = Nothing
        UtdSchemaLabel.Values.Text = "Utd Schema:"
        '
        'KryptonLabel2
        '
        KryptonLabel2.AutoSize = False
        KryptonLabel2.Location = New System.Drawing.Point(337, 71)
        KryptonLabel2.Name = "KryptonLabel1"
        KryptonLabel2.Size = New System.Drawing.Size(248, 20)
        KryptonLabel2.TabIndex = 75
        KryptonLabel2.Text = "..."
        KryptonLabel2.Values.ExtraText = ""
        KryptonLabel2.Values.Image = Nothing
        KryptonLabel2.Values.Text = "..."
        '
        'UTDBindingSource
        '
        Me.UTDBindingSource.DataSource = GetType(CYTERIA.BO.TM.UTD)
        '
        'UtdCodeKryptonTextBox
        '
        Me.UtdCodeKryptonTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UtdCodeKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.UTDBindingSource, "UtdCode", True))
        Me.UtdCodeKryptonTextBox.Location = New System.Drawing.Point(22, 6)
        Me.UtdCodeKryptonTextBox.MaxLength = 15
        Me.UtdCodeKryptonTextBox.Name = "UtdCodeKryptonTextBox"
        Me.UtdCodeKryptonTextBox.Size = New System.Drawing.Size(100, 23)
        Me.UtdCodeKryptonTextBox.TabIndex = 0
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.UTDBindingSource
        '
        'DescriptnKryptonTextBox
        '
        Me.DescriptnKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.UTDBindingSource, "Descriptn", True))
        Me.DescriptnKryptonTextBox.Location = New System.Drawing.Point(318, 22)
        Me.DescriptnKryptonTextBox.MaxLength = 50
        Me.DescriptnKryptonTextBox.Name = "DescriptnKryptonTextBox"
        Me.DescriptnKryptonTextBox.Size = New System.Drawing.Size(520, 23)
        Me.DescriptnKryptonTextBox.TabIndex = 1
        '
        'ImportQdIdKryptonTextBox
        '
        Me.ImportQdIdKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.UTDBindingSource, "ImportQdId", True))
        Me.ImportQdIdKryptonTextBox.Location = New System.Drawing.Point(203, 68)
        Me.ImportQdIdKryptonTextBox.MaxLength = 15
        Me.ImportQdIdKryptonTextBox.Name = "ImportQdIdKryptonTextBox"
        Me.ImportQdIdKryptonTextBox.Size = New System.Drawing.Size(100, 23)
        Me.ImportQdIdKryptonTextBox.TabIndex = 2
        '
        'DAGKryptonTextBox
        '
        Me.DAGKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.UTDBindingSource, "DAG", True))
        Me.DAGKryptonTextBox.Location = New System.Drawing.Point(738, 68)
        Me.DAGKryptonTextBox.MaxLength = 5
        Me.DAGKryptonTextBox.Name = "DAGKryptonTextBox"
        Me.DAGKryptonTextBox.Size = New System.Drawing.Size(100, 23)
        Me.DAGKryptonTextBox.TabIndex = 3
        '
        'UtdSchemaKryptonTextBox
        '
        Me.UtdSchemaKryptonTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UtdSchemaKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.UTDBindingSource, "UtdSchema", True))
        Me.UtdSchemaKryptonTextBox.Location = New System.Drawing.Point(15, 12)
        Me.UtdSchemaKryptonTextBox.Name = "UtdSchemaKryptonTextBox"
        Me.UtdSchemaKryptonTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Both
        Me.UtdSchemaKryptonTextBox.Size = New System.Drawing.Size(930, 344)
        Me.UtdSchemaKryptonTextBox.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.UtdSchemaKryptonTextBox.StateCommon.Border.Rounding = 5
        Me.UtdSchemaKryptonTextBox.StateCommon.Border.Width = 2
        Me.UtdSchemaKryptonTextBox.TabIndex = 0
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.UtdCodeKryptonTextBox)
        Me.key.Location = New System.Drawing.Point(181, 16)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(130, 39)
        Me.key.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.DeleteKryptonCheckBox)
        Me.Panel1.Controls.Add(Me.AllowInsertKryptonCheckBox)
        Me.Panel1.Controls.Add(Me.lnkConn)
        Me.Panel1.Controls.Add(KryptonLabel2)
        Me.Panel1.Controls.Add(Me.DALookUp)
        Me.Panel1.Controls.Add(Me.key)
        Me.Panel1.Controls.Add(UtdSchemaLabel)
        Me.Panel1.Controls.Add(DAGLabel)
        Me.Panel1.Controls.Add(Me.DAGKryptonTextBox)
        Me.Panel1.Controls.Add(labAllowDelete)
        Me.Panel1.Controls.Add(labAllowInsert)
        Me.Panel1.Controls.Add(ImportQdIdLabel)
        Me.Panel1.Controls.Add(Me.ImportQdIdKryptonTextBox)
        Me.Panel1.Controls.Add(Me.DescriptnKryptonTextBox)
        Me.Panel1.Controls.Add(UtdCodeLabel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(958, 200)
        Me.Panel1.TabIndex = 0
        '
        'DeleteKryptonCheckBox
        '
        Me.DeleteKryptonCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.UTDBindingSource, "AllowDelete", True))
        Me.DeleteKryptonCheckBox.Location = New System.Drawing.Point(738, 113)
        Me.DeleteKryptonCheckBox.Name = "DeleteKryptonCheckBox"
        Me.DeleteKryptonCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.DeleteKryptonCheckBox.TabIndex = 5
        Me.DeleteKryptonCheckBox.Text = "_"
        Me.DeleteKryptonCheckBox.Values.ExtraText = ""
        Me.DeleteKryptonCheckBox.Values.Image = Nothing
        Me.DeleteKryptonCheckBox.Values.Text = "_"
        '
        'AllowInsertKryptonCheckBox
        '
        Me.AllowInsertKryptonCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("CheckState", Me.UTDBindingSource, "AllowInsert", True))
        Me.AllowInsertKryptonCheckBox.Location = New System.Drawing.Point(203, 113)
        Me.AllowInsertKryptonCheckBox.Name = "AllowInsertKryptonCheckBox"
        Me.AllowInsertKryptonCheckBox.Size = New System.Drawing.Size(32, 20)
        Me.AllowInsertKryptonCheckBox.TabIndex = 4
        Me.AllowInsertKryptonCheckBox.Text = "_"
        Me.AllowInsertKryptonCheckBox.Values.ExtraText = ""
        Me.AllowInsertKryptonCheckBox.Values.Image = Nothing
        Me.AllowInsertKryptonCheckBox.Values.Text = "_"
        '
        'lnkConn
        '
        Me.lnkConn.BackColor = System.Drawing.Color.Transparent
        Me.lnkConn.DescriptionLabel = KryptonLabel2
        Me.lnkConn.LinkLabel = Nothing
        Me.lnkConn.LinkSourceCode = "QD"
        Me.lnkConn.LinkTextBox = Me.ImportQdIdKryptonTextBox
        Me.lnkConn.Location = New System.Drawing.Point(308, 71)
        Me.lnkConn.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lnkConn.Name = "lnkConn"
        Me.lnkConn.Prompt = ""
        Me.lnkConn.Size = New System.Drawing.Size(27, 20)
        Me.lnkConn.TabIndex = 76
        Me.lnkConn.TabStop = False
        '
        'DALookUp
        '
        Me.DALookUp.AutoSize = True
        Me.DALookUp.BackColor = System.Drawing.Color.Transparent
        Me.DALookUp.DescriptionLabel = Nothing
        Me.DALookUp.LinkLabel = Nothing
        Me.DALookUp.LinkSourceCode = "DA"
        Me.DALookUp.LinkTextBox = Me.DAGKryptonTextBox
        Me.DALookUp.Location = New System.Drawing.Point(840, 67)
        Me.DALookUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DALookUp.Name = "DALookUp"
        Me.DALookUp.Prompt = "Select Data Access Group"
        Me.DALookUp.Size = New System.Drawing.Size(29, 26)
        Me.DALookUp.TabIndex = 74
        Me.DALookUp.TabStop = False
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.UtdSchemaKryptonTextBox)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 200)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackCustom3
        Me.KryptonPanel1.Size = New System.Drawing.Size(958, 366)
        Me.KryptonPanel1.TabIndex = 1
        '
        'labAllowInsert
        '
        labAllowInsert.Location = New System.Drawing.Point(19, 113)
        labAllowInsert.Name = "labAllowInsert"
        labAllowInsert.Size = New System.Drawing.Size(86, 20)
        labAllowInsert.TabIndex = 3
        labAllowInsert.Text = "Allow Insert"
        labAllowInsert.Values.ExtraText = ""
        labAllowInsert.Values.Image = Nothing
        labAllowInsert.Values.Text = "Allow Insert"
        '
        'labAllowDelete
        '
        labAllowDelete.Location = New System.Drawing.Point(591, 113)
        labAllowDelete.Name = "labAllowDelete"
        labAllowDelete.Size = New System.Drawing.Size(91, 20)
        labAllowDelete.TabIndex = 3
        labAllowDelete.Text = "Allow Delete"
        labAllowDelete.Values.ExtraText = ""
        labAllowDelete.Values.Image = Nothing
        labAllowDelete.Values.Text = "Allow Delete"
        '
        'UTDUI
        '
        Me.Name = "UTDUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.UTDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UtdCodeKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UTDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents UtdSchemaKryptonTextBox As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
    Friend WithEvents DAGKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImportQdIdKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DALookUp As QueryLink
    Friend WithEvents lnkConn As QueryLink
    Friend WithEvents DeleteKryptonCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents AllowInsertKryptonCheckBox As ComponentFactory.Krypton.Toolkit.KryptonCheckBox

End Class
End Namespace
