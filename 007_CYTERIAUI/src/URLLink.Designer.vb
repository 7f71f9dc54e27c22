<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class URLLink
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.URLLinkLable = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.SuspendLayout()
        '
        'URLLinkLable
        '
        Me.URLLinkLable.AutoSize = False
        Me.URLLinkLable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.URLLinkLable.Location = New System.Drawing.Point(0, 0)
        Me.URLLinkLable.Margin = New System.Windows.Forms.Padding(4)
        Me.URLLinkLable.Name = "URLLinkLable"
        Me.URLLinkLable.Size = New System.Drawing.Size(24, 23)
        Me.URLLinkLable.TabIndex = 0
        Me.URLLinkLable.Text = "..."
        Me.URLLinkLable.UseMnemonic = False
        Me.URLLinkLable.Values.ExtraText = ""
        Me.URLLinkLable.Values.Image = Nothing
        Me.URLLinkLable.Values.Text = "..."
        '
        'URLLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.URLLinkLable)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "URLLink"
        Me.Size = New System.Drawing.Size(24, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents URLLinkLable As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel

End Class
