<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AskDataSource
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        StatusStrip1 = New System.Windows.Forms.StatusStrip
        msg = New System.Windows.Forms.ToolStripStatusLabel
        UrlLink1 = New URLLink
        Me.lbImport = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtImportFile = New System.Windows.Forms.TextBox()
        Me.btnReadFile = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnReadClipboard = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        KryptonPanel1.SuspendLayout()
        StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        KryptonPanel1.Controls.Add(StatusStrip1)
        Me.KryptonPanel1.Controls.Add(Me.UrlLink1)
        Me.KryptonPanel1.Controls.Add(Me.txtImportFile)
        Me.KryptonPanel1.Controls.Add(Me.lbImport)
        Me.KryptonPanel1.Controls.Add(Me.btnReadFile)
        Me.KryptonPanel1.Controls.Add(Me.btnReadClipboard)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(16, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(721, 149)
        Me.KryptonPanel1.TabIndex = 0
        '
        'StatusStrip1
        '
        StatusStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.4!)
        StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {msg})
        StatusStrip1.Location = New System.Drawing.Point(0, 126)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.RenderMode = ToolStripRenderMode.ManagerRenderMode
        StatusStrip1.Size = New System.Drawing.Size(721, 23)
        StatusStrip1.TabIndex = 9
        StatusStrip1.Text = "StatusStrip1"
        '
        'msg
        '
        msg.Name = "msg"
        msg.Size = New System.Drawing.Size(20, 18)
        msg.Text = "..."
        '
        'UrlLink1
        '
        UrlLink1.BackColor = System.Drawing.Color.Transparent
        UrlLink1.Extension = "*.*"
        UrlLink1.ExtensionDesc = "All files"
        UrlLink1.LinkLabel = lbImport
        UrlLink1.Location = New System.Drawing.Point(514, 41)
        UrlLink1.Margin = New System.Windows.Forms.Padding(5)
        UrlLink1.Name = "UrlLink1"
        UrlLink1.Size = New System.Drawing.Size(42, 37)
        UrlLink1.TabIndex = 3
        UrlLink1.TabStop = False
        UrlLink1.Title = ""
        UrlLink1.URLTextBox = Me.txtImportFile
        '
        'lbImport
        '
        Me.lbImport.Location = New System.Drawing.Point(13, 13)
        Me.lbImport.Margin = New System.Windows.Forms.Padding(4)
        Me.lbImport.Name = "lbImport"
        Me.lbImport.Size = New System.Drawing.Size(85, 20)
        Me.lbImport.TabIndex = 8
        Me.lbImport.TabStop = False
        Me.lbImport.Text = "Import from"
        Me.lbImport.Values.ExtraText = ""
        Me.lbImport.Values.Image = Nothing
        Me.lbImport.Values.Text = "Import from"
        '
        'txtImportFile
        '
        Me.txtImportFile.Location = New System.Drawing.Point(13, 41)
        Me.txtImportFile.Margin = New System.Windows.Forms.Padding(4)
        Me.txtImportFile.Multiline = True
        Me.txtImportFile.Name = "txtImportFile"
        Me.txtImportFile.Size = New System.Drawing.Size(501, 66)
        Me.txtImportFile.TabIndex = 0
        '
        'btnReadFile
        '
        Me.btnReadFile.Location = New System.Drawing.Point(565, 13)
        Me.btnReadFile.Margin = New System.Windows.Forms.Padding(4)
        Me.btnReadFile.Name = "btnReadFile"
        Me.btnReadFile.Size = New System.Drawing.Size(138, 38)
        Me.btnReadFile.TabIndex = 1
        Me.btnReadFile.Text = "Read File"
        Me.btnReadFile.Values.ExtraText = ""
        Me.btnReadFile.Values.Image = Nothing
        Me.btnReadFile.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnReadFile.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnReadFile.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnReadFile.Values.Text = "Read File"
        '
        'btnReadClipboard
        '
        Me.btnReadClipboard.Location = New System.Drawing.Point(565, 69)
        Me.btnReadClipboard.Margin = New System.Windows.Forms.Padding(4)
        Me.btnReadClipboard.Name = "btnReadClipboard"
        Me.btnReadClipboard.Size = New System.Drawing.Size(138, 38)
        Me.btnReadClipboard.TabIndex = 2
        Me.btnReadClipboard.Text = "Read Clipboard"
        Me.btnReadClipboard.Values.ExtraText = ""
        Me.btnReadClipboard.Values.Image = Nothing
        Me.btnReadClipboard.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnReadClipboard.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnReadClipboard.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnReadClipboard.Values.Text = "Read Clipboard"
        '
        'AskDataSource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 149)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "AskDataSource"
        Me.Text = "Select Data Source"
        CType(KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        KryptonPanel1.ResumeLayout(False)
        KryptonPanel1.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnReadClipboard As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnReadFile As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents UrlLink1 As URLLink
    Friend WithEvents lbImport As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtImportFile As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents msg As System.Windows.Forms.ToolStripStatusLabel
End Class
