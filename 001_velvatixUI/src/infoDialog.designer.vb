<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class infoDialog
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
      Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
      Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
      Me.lbHeader = New ComponentFactory.Krypton.Toolkit.KryptonLabel
      Me.txtEnviromentInfo = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
      Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
      Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
      Me.btnUpdate = New ComponentFactory.Krypton.Toolkit.KryptonButton
      Me.rtbUpdate = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
      Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny
      CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.KryptonPanel1.SuspendLayout()
      CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.KryptonPanel3.SuspendLayout()
      CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.KryptonPanel2.SuspendLayout()
      CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.KryptonPanel4.SuspendLayout()
      Me.SuspendLayout()
      '
      'KryptonPanel1
      '
      Me.KryptonPanel1.Controls.Add(Me.KryptonPanel3)
      Me.KryptonPanel1.Controls.Add(Me.KryptonPanel2)
      Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
      Me.KryptonPanel1.Name = "KryptonPanel1"
      Me.KryptonPanel1.Size = New System.Drawing.Size(660, 315)
      Me.KryptonPanel1.TabIndex = 2
      '
      'KryptonPanel3
      '
      Me.KryptonPanel3.Controls.Add(Me.lbHeader)
      Me.KryptonPanel3.Controls.Add(Me.txtEnviromentInfo)
      Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
      Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
      Me.KryptonPanel3.Name = "KryptonPanel3"
      Me.KryptonPanel3.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ButtonForm
      Me.KryptonPanel3.Size = New System.Drawing.Size(660, 259)
      Me.KryptonPanel3.TabIndex = 4
      '
      'lbHeader
      '
      Me.lbHeader.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.AlternateBold8
      Me.lbHeader.Location = New System.Drawing.Point(14, 12)
      Me.lbHeader.Name = "lbHeader"
      Me.lbHeader.Size = New System.Drawing.Size(293, 35)
      Me.lbHeader.TabIndex = 3
      Me.lbHeader.Text = "Lanletec Management Suite"
      Me.lbHeader.Values.ExtraText = ""
      Me.lbHeader.Values.Image = My.Resources.Resources.ico_Jalrato
      Me.lbHeader.Values.ImageTransparentColor = System.Drawing.Color.White
      Me.lbHeader.Values.Text = "Lanletec Management Suite"
      '
      'txtEnviromentInfo
      '
      Me.txtEnviromentInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtEnviromentInfo.Location = New System.Drawing.Point(14, 63)
      Me.txtEnviromentInfo.Multiline = True
      Me.txtEnviromentInfo.Name = "txtEnviromentInfo"
      Me.txtEnviromentInfo.ReadOnly = True
      Me.txtEnviromentInfo.Size = New System.Drawing.Size(636, 178)
      Me.txtEnviromentInfo.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                  Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                  Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
      Me.txtEnviromentInfo.StateCommon.Border.Rounding = 5
      Me.txtEnviromentInfo.TabIndex = 2
      Me.txtEnviromentInfo.TabStop = False
      '
      'KryptonPanel2
      '
      Me.KryptonPanel2.Controls.Add(Me.KryptonPanel4)
      Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.KryptonPanel2.Location = New System.Drawing.Point(0, 259)
      Me.KryptonPanel2.Name = "KryptonPanel2"
      Me.KryptonPanel2.Size = New System.Drawing.Size(660, 56)
      Me.KryptonPanel2.TabIndex = 3
      '
      'KryptonPanel4
      '
      Me.KryptonPanel4.Controls.Add(Me.btnUpdate)
      Me.KryptonPanel4.Controls.Add(Me.rtbUpdate)
      Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
      Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
      Me.KryptonPanel4.Name = "KryptonPanel4"
      Me.KryptonPanel4.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.Control
      Me.KryptonPanel4.Size = New System.Drawing.Size(660, 56)
      Me.KryptonPanel4.TabIndex = 2
      '
      'btnUpdate
      '
      Me.btnUpdate.Location = New System.Drawing.Point(548, 10)
      Me.btnUpdate.Name = "btnUpdate"
      Me.btnUpdate.Size = New System.Drawing.Size(100, 34)
      Me.btnUpdate.TabIndex = 1
      Me.btnUpdate.Text = "Update Now"
      Me.btnUpdate.Values.ExtraText = ""
      Me.btnUpdate.Values.Image = Nothing
      Me.btnUpdate.Values.ImageStates.ImageCheckedNormal = Nothing
      Me.btnUpdate.Values.ImageStates.ImageCheckedPressed = Nothing
      Me.btnUpdate.Values.ImageStates.ImageCheckedTracking = Nothing
      Me.btnUpdate.Values.Text = "Update Now"
      '
      'rtbUpdate
      '
      Me.rtbUpdate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.rtbUpdate.Location = New System.Drawing.Point(12, 10)
      Me.rtbUpdate.Name = "rtbUpdate"
      Me.rtbUpdate.ReadOnly = True
      Me.rtbUpdate.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Both
      Me.rtbUpdate.Size = New System.Drawing.Size(530, 34)
      Me.rtbUpdate.StateCommon.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                  Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
                  Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
      Me.rtbUpdate.StateCommon.Border.Rounding = 5
      Me.rtbUpdate.TabIndex = 0
      Me.rtbUpdate.TabStop = False
      Me.rtbUpdate.Text = "Checking for new version ..."
      '
      'ButtonSpecAny1
      '
      Me.ButtonSpecAny1.ExtraText = ""
      Me.ButtonSpecAny1.Image = Nothing
      Me.ButtonSpecAny1.Text = ""
      Me.ButtonSpecAny1.Type = ComponentFactory.Krypton.Toolkit.PaletteButtonSpecStyle.Close
      Me.ButtonSpecAny1.UniqueName = "DA098DD83F8542A7DA098DD83F8542A7"
      '
      'infoDialog
      '
      Me.AllowButtonSpecToolTips = True
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.ButtonSpecAny1})
      Me.ClientSize = New System.Drawing.Size(660, 315)
      Me.ControlBox = False
      Me.Controls.Add(Me.KryptonPanel1)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.HelpButton = True
      Me.KeyPreview = True
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "infoDialog"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "About"
      Me.TopMost = True
      CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.KryptonPanel1.ResumeLayout(False)
      CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
      Me.KryptonPanel3.ResumeLayout(False)
      Me.KryptonPanel3.PerformLayout()
      CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
      Me.KryptonPanel2.ResumeLayout(False)
      CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
      Me.KryptonPanel4.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
   Friend WithEvents txtEnviromentInfo As ComponentFactory.Krypton.Toolkit.KryptonTextBox
   Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
   Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
   Friend WithEvents rtbUpdate As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
   Friend WithEvents btnUpdate As ComponentFactory.Krypton.Toolkit.KryptonButton
   Friend WithEvents KryptonPanel4 As ComponentFactory.Krypton.Toolkit.KryptonPanel
   Friend WithEvents lbHeader As ComponentFactory.Krypton.Toolkit.KryptonLabel
   Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
