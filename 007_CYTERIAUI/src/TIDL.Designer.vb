<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TIDL(Of T As Csla.BusinessBase(Of T))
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
        Me.FootPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btnImport = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.HeadPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.UrlLink1 = New URLLink()
        Me.lbImport = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtImportFile = New System.Windows.Forms.TextBox()
        Me.btnReadClipboard = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnPreview = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.BodyPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CmsGridEx1 = New cmsGridEx(Me.components)
        CType(Me.FootPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FootPanel.SuspendLayout()
        CType(Me.HeadPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeadPanel.SuspendLayout()
        CType(Me.BodyPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BodyPanel.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FootPanel
        '
        Me.FootPanel.Controls.Add(Me.btnImport)
        Me.FootPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FootPanel.Location = New System.Drawing.Point(0, 479)
        Me.FootPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FootPanel.Name = "FootPanel"
        Me.FootPanel.PanelBackStyle = CType(46, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.FootPanel.Size = New System.Drawing.Size(967, 37)
        Me.FootPanel.TabIndex = 0
        '
        'btnImport
        '
        Me.btnImport.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnImport.Location = New System.Drawing.Point(847, 0)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(120, 37)
        Me.btnImport.TabIndex = 5
        Me.btnImport.Text = "&Import"
        Me.btnImport.Values.ExtraText = ""
        Me.btnImport.Values.Image = Nothing
        Me.btnImport.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnImport.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnImport.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnImport.Values.Text = "&Import"
        '
        'HeadPanel
        '
        Me.HeadPanel.Controls.Add(Me.UrlLink1)
        Me.HeadPanel.Controls.Add(Me.btnReadClipboard)
        Me.HeadPanel.Controls.Add(Me.btnPreview)
        Me.HeadPanel.Controls.Add(Me.txtImportFile)
        Me.HeadPanel.Controls.Add(Me.lbImport)
        Me.HeadPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeadPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeadPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.HeadPanel.Name = "HeadPanel"
        Me.HeadPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.HeadPanel.Size = New System.Drawing.Size(967, 98)
        Me.HeadPanel.TabIndex = 1
        '
        'UrlLink1
        '
        Me.UrlLink1.BackColor = System.Drawing.Color.Transparent
        Me.UrlLink1.Extension = "*.*"
        Me.UrlLink1.ExtensionDesc = "All files"
        Me.UrlLink1.LinkLabel = Me.lbImport
        Me.UrlLink1.Location = New System.Drawing.Point(764, 13)
        Me.UrlLink1.Margin = New System.Windows.Forms.Padding(5)
        Me.UrlLink1.Name = "UrlLink1"
        Me.UrlLink1.Size = New System.Drawing.Size(29, 21)
        Me.UrlLink1.TabIndex = 7
        Me.UrlLink1.TabStop = False
        Me.UrlLink1.Title = ""
        Me.UrlLink1.URLTextBox = Me.txtImportFile
        '
        'lbImport
        '
        Me.lbImport.Location = New System.Drawing.Point(13, 14)
        Me.lbImport.Margin = New System.Windows.Forms.Padding(4)
        Me.lbImport.Name = "lbImport"
        Me.lbImport.Size = New System.Drawing.Size(85, 20)
        Me.lbImport.TabIndex = 3
        Me.lbImport.TabStop = False
        Me.lbImport.Text = "Import from"
        Me.lbImport.Values.ExtraText = ""
        Me.lbImport.Values.Image = Nothing
        Me.lbImport.Values.Text = "Import from"
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(152, 13)
        Me.txtImportFile.Margin = New System.Windows.Forms.Padding(4)
        Me.txtImportFile.Multiline = True
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.Size = New System.Drawing.Size(612, 66)
        Me.txtImportFile.TabIndex = 5
        '
        'btnReadClipboard
        '
        Me.btnReadClipboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReadClipboard.Location = New System.Drawing.Point(834, 55)
        Me.btnReadClipboard.Margin = New System.Windows.Forms.Padding(4)
        Me.btnReadClipboard.Name = "btnReadClipboard"
        Me.btnReadClipboard.Size = New System.Drawing.Size(120, 34)
        Me.btnReadClipboard.TabIndex = 6
        Me.btnReadClipboard.Text = "Read Clipboad"
        Me.btnReadClipboard.Values.ExtraText = ""
        Me.btnReadClipboard.Values.Image = Nothing
        Me.btnReadClipboard.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnReadClipboard.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnReadClipboard.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnReadClipboard.Values.Text = "Read Clipboad"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(834, 13)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(120, 34)
        Me.btnPreview.TabIndex = 6
        Me.btnPreview.Text = "&Preview"
        Me.btnPreview.Values.ExtraText = ""
        Me.btnPreview.Values.Image = Nothing
        Me.btnPreview.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnPreview.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnPreview.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnPreview.Values.Text = "&Preview"
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.GridEX1)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(0, 98)
        Me.BodyPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.BodyPanel.Name = "BodyPanel"
        Me.BodyPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.BodyPanel.Size = New System.Drawing.Size(967, 381)
        Me.BodyPanel.TabIndex = 2
        '
        'GridEX1
        '
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.Location = New System.Drawing.Point(0, 0)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(4)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.Size = New System.Drawing.Size(967, 381)
        Me.GridEX1.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.400001!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 516)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(967, 23)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(20, 18)
        Me.StatusLabel.Text = "..."
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'TIDL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 539)
        Me.Controls.Add(Me.BodyPanel)
        Me.Controls.Add(Me.HeadPanel)
        Me.Controls.Add(Me.FootPanel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "TIDL"
        Me.Text = "TIDL"
        CType(Me.FootPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FootPanel.ResumeLayout(False)
        CType(Me.HeadPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeadPanel.ResumeLayout(False)
        Me.HeadPanel.PerformLayout()
        CType(Me.BodyPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BodyPanel.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FootPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeadPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents BodyPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnPreview As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtImportFile As System.Windows.Forms.TextBox
    Friend WithEvents lbImport As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnImport As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents CmsGridEx1 As cmsGridEx
    Friend WithEvents UrlLink1 As URLLink
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnReadClipboard As ComponentFactory.Krypton.Toolkit.KryptonButton
End Class
