<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QueryLink
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Link = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel()
        Me.SuspendLayout()
        '
        'Link
        '
        Me.Link.AutoSize = False
        Me.Link.Dock = System.Windows.Forms.DockStyle.Left
        Me.Link.Location = New System.Drawing.Point(0, 0)
        Me.Link.Name = "Link"
        Me.Link.Size = New System.Drawing.Size(22, 22)
        Me.Link.TabIndex = 0
        Me.Link.TabStop = False
        Me.Link.Text = "..."
        Me.Link.UseMnemonic = False
        Me.Link.Values.ExtraText = ""
        Me.Link.Values.Image = Nothing
        Me.Link.Values.Text = "..."
        '
        'QueryLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Link)
        Me.Name = "QueryLink"
        Me.Size = New System.Drawing.Size(25, 22)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Link As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel

End Class
