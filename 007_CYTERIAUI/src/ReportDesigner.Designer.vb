<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportDesigner
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportDesigner))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btnOpenLocalTemplate = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.tvFields = New System.Windows.Forms.TreeView()
        Me.imageListTree = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyTag = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.btnOpenLocalTemplate)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(241, 37)
        Me.KryptonPanel.TabIndex = 0
        '
        'btnOpenLocalTemplate
        '
        Me.btnOpenLocalTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnOpenLocalTemplate.Location = New System.Drawing.Point(0, 0)
        Me.btnOpenLocalTemplate.Name = "btnOpenLocalTemplate"
        Me.btnOpenLocalTemplate.Size = New System.Drawing.Size(241, 37)
        Me.btnOpenLocalTemplate.TabIndex = 1
        Me.btnOpenLocalTemplate.Text = "Open Local Template"
        Me.btnOpenLocalTemplate.Values.ExtraText = ""
        Me.btnOpenLocalTemplate.Values.Image = Nothing
        Me.btnOpenLocalTemplate.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOpenLocalTemplate.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOpenLocalTemplate.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOpenLocalTemplate.Values.Text = "Open Local Template"
        '
        'tvFields
        '
        Me.tvFields.ContextMenuStrip = Me.ContextMenuStrip1
        Me.tvFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFields.ImageIndex = 0
        Me.tvFields.ImageList = Me.imageListTree
        Me.tvFields.Location = New System.Drawing.Point(0, 37)
        Me.tvFields.Name = "tvFields"
        Me.tvFields.SelectedImageIndex = 0
        Me.tvFields.ShowNodeToolTips = True
        Me.tvFields.Size = New System.Drawing.Size(241, 643)
        Me.tvFields.TabIndex = 0
        '
        'imageListTree
        '
        Me.imageListTree.ImageStream = CType(resources.GetObject("imageListTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageListTree.TransparentColor = System.Drawing.Color.Transparent
        Me.imageListTree.Images.SetKeyName(0, "")
        Me.imageListTree.Images.SetKeyName(1, "")
        Me.imageListTree.Images.SetKeyName(2, "")
        Me.imageListTree.Images.SetKeyName(3, "")
        Me.imageListTree.Images.SetKeyName(4, "")
        Me.imageListTree.Images.SetKeyName(5, "")
        Me.imageListTree.Images.SetKeyName(6, "")
        Me.imageListTree.Images.SetKeyName(7, "")
        Me.imageListTree.Images.SetKeyName(8, "")
        Me.imageListTree.Images.SetKeyName(9, "")
        Me.imageListTree.Images.SetKeyName(10, "")
        Me.imageListTree.Images.SetKeyName(11, "")
        Me.imageListTree.Images.SetKeyName(12, "")
        Me.imageListTree.Images.SetKeyName(13, "")
        Me.imageListTree.Images.SetKeyName(14, "")
        Me.imageListTree.Images.SetKeyName(15, "")
        Me.imageListTree.Images.SetKeyName(16, "")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.400001!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyTag})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 48)
        '
        'mnuCopyTag
        '
        Me.mnuCopyTag.Name = "mnuCopyTag"
        Me.mnuCopyTag.Size = New System.Drawing.Size(152, 22)
        Me.mnuCopyTag.Text = "Copy Tag"
        '
        'ReportDesigner
        '
        Me.AcceptButton = Me.btnOpenLocalTemplate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(241, 680)
        Me.Controls.Add(Me.tvFields)
        Me.Controls.Add(Me.KryptonPanel)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "ReportDesigner"
        Me.ShowIcon = False
        Me.Text = "Report Designer"
        Me.TopMost = True
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents tvFields As System.Windows.Forms.TreeView
    Private WithEvents imageListTree As System.Windows.Forms.ImageList
    Friend WithEvents btnOpenLocalTemplate As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopyTag As System.Windows.Forms.ToolStripMenuItem
End Class
