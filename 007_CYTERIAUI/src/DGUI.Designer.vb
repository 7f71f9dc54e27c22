<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DGUI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DGUI))
        Me.ActionBar1 = New velvatix.UI.ActionBar()
        Me.FlexCelPrintDocument1 = New FlexCel.Render.FlexCelPrintDocument()
        Me.FlexCelPreview1 = New FlexCel.Winforms.FlexCelPreview()
        Me.FlexCelImgExport1 = New FlexCel.Render.FlexCelImgExport()
        Me.FlexCelPreviewThumbnail = New FlexCel.Winforms.FlexCelPreview()
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        Me.KryptonSplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part
        '
        Me.Part.Panel.Controls.Add(Me.KryptonSplitContainer1)
        Me.Part.Panel.Controls.Add(Me.ActionBar1)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'ActionBar1
        '
        Me.ActionBar1.AutoSize = True
        Me.ActionBar1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ActionBar1.Cmds = New String(-1) {}
        Me.ActionBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionBar1.Location = New System.Drawing.Point(0, 0)
        Me.ActionBar1.Name = "ActionBar1"
        Me.ActionBar1.Size = New System.Drawing.Size(898, 25)
        Me.ActionBar1.TabIndex = 1
        '
        'FlexCelPrintDocument1
        '
        Me.FlexCelPrintDocument1.AllVisibleSheets = True
        Me.FlexCelPrintDocument1.ResetPageNumberOnEachSheet = False
        Me.FlexCelPrintDocument1.Workbook = Nothing
        '
        'FlexCelPreview1
        '
        Me.FlexCelPreview1.AutoScroll = True
        Me.FlexCelPreview1.AutoScrollMinSize = New System.Drawing.Size(20, 10)
        Me.FlexCelPreview1.BackColor = System.Drawing.Color.Gray
        Me.FlexCelPreview1.CacheSize = 64
        Me.FlexCelPreview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexCelPreview1.Document = Me.FlexCelImgExport1
        Me.FlexCelPreview1.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Default
        Me.FlexCelPreview1.Location = New System.Drawing.Point(0, 0)
        Me.FlexCelPreview1.Name = "FlexCelPreview1"
        Me.FlexCelPreview1.PageXSeparation = 10
        Me.FlexCelPreview1.PageYSeparation = 10
        Me.FlexCelPreview1.Size = New System.Drawing.Size(783, 645)
        Me.FlexCelPreview1.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.FlexCelPreview1.StartPage = 1
        Me.FlexCelPreview1.TabIndex = 2
        Me.FlexCelPreview1.ThumbnailLarge = Nothing
        Me.FlexCelPreview1.ThumbnailSmall = Me.FlexCelPreviewThumbnail
        Me.FlexCelPreview1.Zoom = 1.0R
        '
        'FlexCelImgExport1
        '
        Me.FlexCelImgExport1.AllVisibleSheets = False
        Me.FlexCelImgExport1.PageSize = Nothing
        Me.FlexCelImgExport1.ResetPageNumberOnEachSheet = False
        Me.FlexCelImgExport1.Resolution = 96.0R
        Me.FlexCelImgExport1.Workbook = Nothing
        '
        'FlexCelPreviewThumbnail
        '
        Me.FlexCelPreviewThumbnail.AutoScroll = True
        Me.FlexCelPreviewThumbnail.AutoScrollMinSize = New System.Drawing.Size(20, 10)
        Me.FlexCelPreviewThumbnail.BackColor = System.Drawing.Color.Gray
        Me.FlexCelPreviewThumbnail.CacheSize = 64
        Me.FlexCelPreviewThumbnail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexCelPreviewThumbnail.Document = Me.FlexCelImgExport1
        Me.FlexCelPreviewThumbnail.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Default
        Me.FlexCelPreviewThumbnail.Location = New System.Drawing.Point(0, 0)
        Me.FlexCelPreviewThumbnail.Name = "FlexCelPreviewThumbnail"
        Me.FlexCelPreviewThumbnail.PageXSeparation = 10
        Me.FlexCelPreviewThumbnail.PageYSeparation = 10
        Me.FlexCelPreviewThumbnail.Size = New System.Drawing.Size(110, 645)
        Me.FlexCelPreviewThumbnail.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default
        Me.FlexCelPreviewThumbnail.StartPage = 1
        Me.FlexCelPreviewThumbnail.TabIndex = 0
        Me.FlexCelPreviewThumbnail.ThumbnailLarge = Me.FlexCelPreview1
        Me.FlexCelPreviewThumbnail.ThumbnailSmall = Nothing
        Me.FlexCelPreviewThumbnail.Zoom = 0.1F
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        '
        'KryptonSplitContainer1.Panel1
        '
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.FlexCelPreviewThumbnail)
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.FlexCelPreview1)
        Me.KryptonSplitContainer1.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(898, 645)
        Me.KryptonSplitContainer1.SplitterDistance = 110
        Me.KryptonSplitContainer1.TabIndex = 3
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowCurrentPage = True
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.FlexCelPrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'DGUI
        '
        Me.Name = "DGUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ActionBar1 As velvatix.UI.ActionBar
    Friend WithEvents FlexCelPrintDocument1 As FlexCel.Render.FlexCelPrintDocument
    Friend WithEvents FlexCelPreview1 As FlexCel.Winforms.FlexCelPreview
    Friend WithEvents FlexCelImgExport1 As FlexCel.Render.FlexCelImgExport
    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents FlexCelPreviewThumbnail As FlexCel.Winforms.FlexCelPreview
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

End Class
