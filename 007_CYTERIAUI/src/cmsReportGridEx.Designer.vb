<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cmsReportGridEx
    Inherits System.ComponentModel.Component

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the component designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.CMS1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnPaper = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnShowHiddenColumn = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnHide_Column = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnCollapseGroups = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnExpandGroups = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.CMS1.SuspendLayout()
        '
        'CMS1
        '
        Me.CMS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnPrint, Me.cmnPaper, Me.ToolStripSeparator2, Me.cmnFilter, Me.cmnShowHiddenColumn, Me.cmnHide_Column, Me.ToolStripSeparator1, Me.cmnCollapseGroups, Me.cmnExpandGroups, Me.ToolStripSeparator3, Me.cmnProperties})
        Me.CMS1.Name = "CMS1"
        Me.CMS1.Size = New System.Drawing.Size(169, 198)
        '
        'cmnPrint
        '
        Me.cmnPrint.Name = "cmnPrint"
        Me.cmnPrint.Size = New System.Drawing.Size(168, 22)
        Me.cmnPrint.Text = "Print"
        '
        'cmnPaper
        '
        Me.cmnPaper.Name = "cmnPaper"
        Me.cmnPaper.Size = New System.Drawing.Size(168, 22)
        Me.cmnPaper.Text = "Paper setup"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(165, 6)
        '
        'cmnFilter
        '
        Me.cmnFilter.Name = "cmnFilter"
        Me.cmnFilter.Size = New System.Drawing.Size(168, 22)
        Me.cmnFilter.Text = "Filter"
        '
        'cmnShowHiddenColumn
        '
        Me.cmnShowHiddenColumn.Name = "cmnShowHiddenColumn"
        Me.cmnShowHiddenColumn.Size = New System.Drawing.Size(168, 22)
        Me.cmnShowHiddenColumn.Text = "ShowHiddenColumn"
        '
        'cmnHide_Column
        '
        Me.cmnHide_Column.Name = "cmnHide_Column"
        Me.cmnHide_Column.Size = New System.Drawing.Size(168, 22)
        Me.cmnHide_Column.Text = "HideColumn"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(165, 6)
        '
        'cmnCollapseGroups
        '
        Me.cmnCollapseGroups.Name = "cmnCollapseGroups"
        Me.cmnCollapseGroups.Size = New System.Drawing.Size(168, 22)
        Me.cmnCollapseGroups.Text = "CollapseGroups"
        '
        'cmnExpandGroups
        '
        Me.cmnExpandGroups.Name = "cmnExpandGroups"
        Me.cmnExpandGroups.Size = New System.Drawing.Size(168, 22)
        Me.cmnExpandGroups.Text = "ExpandGroups"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(165, 6)
        '
        'cmnProperties
        '
        Me.cmnProperties.Name = "cmnProperties"
        Me.cmnProperties.Size = New System.Drawing.Size(168, 22)
        Me.cmnProperties.Text = "Properties"
        Me.CMS1.ResumeLayout(False)

    End Sub
    Friend WithEvents CMS1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnPaper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnShowHiddenColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnHide_Column As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnCollapseGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnExpandGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnFilter As System.Windows.Forms.ToolStripMenuItem

End Class
