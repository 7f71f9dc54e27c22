<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UISheet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UISheet))
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.QueryWorkSheetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CmsGridEx1 = New cmsGridEx(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ActionBar1 = New velvatix.UI.ActionBar
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QueryWorkSheetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.Panel1)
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
        'GridEX1
        '
        Me.GridEX1.DataSource = Me.QueryWorkSheetBindingSource
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.Location = New System.Drawing.Point(0, 0)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(898, 642)
        Me.GridEX1.TabIndex = 1
        '
        'QueryWorkSheetBindingSource
        '
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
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
        Me.ActionBar1.SpecCmd1 = "btnPrint"
        Me.ActionBar1.SpecCmd2 = "btnRefresh"
        Me.ActionBar1.SpecCmd3 = "btnNoFilter"
        Me.ActionBar1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GridEX1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(898, 642)
        Me.Panel1.TabIndex = 3
        '
        'UISheet
        '
        Me.Name = "UISheet"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QueryWorkSheetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents QueryWorkSheetBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CmsGridEx1 As cmsGridEx
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ActionBar1 As velvatix.UI.ActionBar
    Public WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
End Class
