<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RDUI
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
        Me.RDBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbReportDefinition = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ReportDefinitionTextBox = New System.Windows.Forms.TextBox
        Me.lbDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.lbLayoutType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LayoutTypeTextBox = New System.Windows.Forms.TextBox
        Me.lbLayout = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LayoutTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.LayoutTypeLink = New CYTERIA.UI.QueryLink
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.RDBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbReportDefinition)
        Me.WP.Controls.Add(Me.lbDescriptn)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.lbLayoutType)
        Me.WP.Controls.Add(Me.LayoutTypeTextBox)
        Me.WP.Controls.Add(Me.lbLayout)
        Me.WP.Controls.Add(Me.LayoutTextBox)
        Me.WP.Controls.Add(Me.LayoutTypeLink)
        '
        'RDBindingSource
        '
        Me.RDBindingSource.DataSource = GetType(CYTERIA.BO.RD)
        '
        'key
        '
        Me.key.Controls.Add(Me.ReportDefinitionTextBox)
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(200, 26)
        Me.lbReportDefinition.Location = New System.Drawing.Point(12, 8)
        Me.lbReportDefinition.Name = "lbReportDefinition"
        Me.lbReportDefinition.Values.Text = "Report Definition"
        Me.ReportDefinitionTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ReportDefinitionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.RDBindingSource, "ReportDefinition", True))
        Me.ReportDefinitionTextBox.Location = New System.Drawing.Point(0, 0)
        Me.ReportDefinitionTextBox.Name = "ReportDefinitionTextBox"
        Me.ReportDefinitionTextBox.Size = New System.Drawing.Size(130, 20)
        Me.ReportDefinitionTextBox.TabIndex = 1
        Me.lbDescriptn.Location = New System.Drawing.Point(12, 48)
        Me.lbDescriptn.Name = "lbDescriptn"
        Me.lbDescriptn.Values.Text = "Description"
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.RDBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(150, 48)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(400, 20)
        Me.DescriptnTextBox.TabIndex = 2
        Me.lbLayoutType.Location = New System.Drawing.Point(12, 72)
        Me.lbLayoutType.Name = "lbLayoutType"
        Me.lbLayoutType.Values.Text = "Layout Type"
        Me.LayoutTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.RDBindingSource, "LayoutType", True))
        Me.LayoutTypeTextBox.Location = New System.Drawing.Point(150, 72)
        Me.LayoutTypeTextBox.Name = "LayoutTypeTextBox"
        Me.LayoutTypeTextBox.Size = New System.Drawing.Size(130, 20)
        Me.LayoutTypeTextBox.TabIndex = 3
        Me.lbLayout.Location = New System.Drawing.Point(12, 96)
        Me.lbLayout.Name = "lbLayout"
        Me.lbLayout.Values.Text = "Layout"
        Me.LayoutTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.RDBindingSource, "Layout", True))
        Me.LayoutTextBox.Location = New System.Drawing.Point(150, 96)
        Me.LayoutTextBox.Multiline = True
        Me.LayoutTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.LayoutTextBox.Name = "LayoutTextBox"
        Me.LayoutTextBox.Size = New System.Drawing.Size(600, 260)
        Me.LayoutTextBox.TabIndex = 4
        Me.QueryLink1.LinkSourceCode = "RD"
        Me.QueryLink1.LinkTextBox = Me.ReportDefinitionTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(136, 0)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabStop = False
        Me.LayoutTypeLink.LinkSourceCode = "LayoutType"
        Me.LayoutTypeLink.LinkTextBox = Me.LayoutTypeTextBox
        Me.LayoutTypeLink.Location = New System.Drawing.Point(284, 72)
        Me.LayoutTypeLink.Name = "LayoutTypeLink"
        Me.LayoutTypeLink.Size = New System.Drawing.Size(25, 22)
        Me.LayoutTypeLink.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.RDBindingSource
        '
        'RDUI
        '
        Me.Name = "RDUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.RDBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RDBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbReportDefinition As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ReportDefinitionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLayoutType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LayoutTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLayout As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LayoutTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents LayoutTypeLink As CYTERIA.UI.QueryLink
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
