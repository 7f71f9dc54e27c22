<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LQSplitDialog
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
        Me.components = New System.ComponentModel.Container
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.OriginalDescription = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OriginalAmount = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.OriginalOtherAmt = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtOtherAmt = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.OriginalDescription)
        Me.KryptonPanel1.Controls.Add(Me.OriginalAmount)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel3)
        Me.KryptonPanel1.Controls.Add(Me.OriginalOtherAmt)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel1.Controls.Add(Me.txtDescription)
        Me.KryptonPanel1.Controls.Add(Me.btnOK)
        Me.KryptonPanel1.Controls.Add(Me.txtAmount)
        Me.KryptonPanel1.Controls.Add(Me.txtOtherAmt)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(574, 119)
        Me.KryptonPanel1.TabIndex = 0
        '
        'OriginalDescription
        '
        Me.OriginalDescription.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.OriginalDescription.Location = New System.Drawing.Point(293, 34)
        Me.OriginalDescription.Name = "OriginalDescription"
        Me.OriginalDescription.Size = New System.Drawing.Size(15, 19)
        Me.OriginalDescription.TabIndex = 4
        Me.OriginalDescription.TabStop = False
        Me.OriginalDescription.Text = "-"
        Me.OriginalDescription.Values.ExtraText = ""
        Me.OriginalDescription.Values.Image = Nothing
        Me.OriginalDescription.Values.Text = "-"
        '
        'OriginalAmount
        '
        Me.OriginalAmount.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.OriginalAmount.Location = New System.Drawing.Point(152, 34)
        Me.OriginalAmount.Name = "OriginalAmount"
        Me.OriginalAmount.Size = New System.Drawing.Size(15, 19)
        Me.OriginalAmount.TabIndex = 4
        Me.OriginalAmount.TabStop = False
        Me.OriginalAmount.Text = "-"
        Me.OriginalAmount.Values.ExtraText = ""
        Me.OriginalAmount.Values.Image = Nothing
        Me.OriginalAmount.Values.Text = "-"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.KryptonLabel3.Location = New System.Drawing.Point(293, 12)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(67, 19)
        Me.KryptonLabel3.TabIndex = 4
        Me.KryptonLabel3.TabStop = False
        Me.KryptonLabel3.Text = "Description"
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "Description"
        '
        'OriginalOtherAmt
        '
        Me.OriginalOtherAmt.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.OriginalOtherAmt.Location = New System.Drawing.Point(12, 34)
        Me.OriginalOtherAmt.Name = "OriginalOtherAmt"
        Me.OriginalOtherAmt.Size = New System.Drawing.Size(15, 19)
        Me.OriginalOtherAmt.TabIndex = 4
        Me.OriginalOtherAmt.TabStop = False
        Me.OriginalOtherAmt.Text = "-"
        Me.OriginalOtherAmt.Values.ExtraText = ""
        Me.OriginalOtherAmt.Values.Image = Nothing
        Me.OriginalOtherAmt.Values.Text = "-"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.KryptonLabel2.Location = New System.Drawing.Point(152, 12)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(76, 19)
        Me.KryptonLabel2.TabIndex = 4
        Me.KryptonLabel2.TabStop = False
        Me.KryptonLabel2.Text = "Split Amount"
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "Split Amount"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.BoldControl
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 12)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(107, 19)
        Me.KryptonLabel1.TabIndex = 4
        Me.KryptonLabel1.TabStop = False
        Me.KryptonLabel1.Text = "Split Other Amount"
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "Split Other Amount"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(293, 59)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(270, 20)
        Me.txtDescription.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(467, 85)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 25)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "&OK"
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = True
        Me.txtAmount.Location = New System.Drawing.Point(152, 59)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(108, 20)
        Me.txtAmount.TabIndex = 2
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOtherAmt
        '
        Me.txtOtherAmt.Location = New System.Drawing.Point(15, 59)
        Me.txtOtherAmt.MaxLength = 18
        Me.txtOtherAmt.Name = "txtOtherAmt"
        Me.txtOtherAmt.Size = New System.Drawing.Size(104, 20)
        Me.txtOtherAmt.TabIndex = 1
        Me.txtOtherAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'LQSplitDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 119)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.KeyPreview = True
        Me.Name = "LQSplitDialog"
        Me.Text = "Transaction Split"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherAmt As System.Windows.Forms.TextBox
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents OriginalDescription As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OriginalAmount As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents OriginalOtherAmt As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
