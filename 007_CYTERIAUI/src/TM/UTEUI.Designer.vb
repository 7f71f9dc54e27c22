Namespace TM
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UTEUI
    Inherits UIGenPart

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.key = New System.Windows.Forms.Panel
        Me.UtdCodeTextBox = New System.Windows.Forms.TextBox
        Me.UtdLink = New QueryLink
        Me.lbUtdCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.lbUtdDescription = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        Me.key.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbUtdCode)
        Me.WP.Controls.Add(Me.lbUtdDescription)
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.UtdCodeTextBox)
        Me.key.Controls.Add(Me.UtdLink)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(150, 26)
        Me.key.TabIndex = 0
        '
        'UtdCodeTextBox
        '
        Me.UtdCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UtdCodeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.UtdCodeTextBox.MaxLength = 15
        Me.UtdCodeTextBox.Name = "UtdCodeTextBox"
        Me.UtdCodeTextBox.Size = New System.Drawing.Size(120, 20)
        Me.UtdCodeTextBox.TabIndex = 0
        '
        'UtdLink
        '
        Me.UtdLink.BackColor = System.Drawing.Color.Transparent
        Me.UtdLink.DescriptionLabel = Me.lbUtdDescription
        Me.UtdLink.LinkLabel = Nothing
        Me.UtdLink.LinkSourceCode = "UTD"
        Me.UtdLink.LinkTextBox = Me.UtdCodeTextBox
        Me.UtdLink.Location = New System.Drawing.Point(120, 0)
        Me.UtdLink.Name = "UtdLink"
        Me.UtdLink.Prompt = "Select User Table"
        Me.UtdLink.Size = New System.Drawing.Size(22, 22)
        Me.UtdLink.TabStop = False
        '
        'lbUtdCode
        '
        Me.lbUtdCode.Location = New System.Drawing.Point(12, 8)
        Me.lbUtdCode.Name = "lbUtdCode"
        Me.lbUtdCode.Values.Text = "Utd Code:"
        '
        'lbUtdDescription
        '
        Me.lbUtdDescription.Location = New System.Drawing.Point(310, 8)
        Me.lbUtdDescription.Name = "lbUtdDescription"
        Me.lbUtdDescription.Values.Text = "..."
        '
        'UTEUI
        '
        Me.Name = "UTEUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents UtdCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UtdLink As QueryLink
    Friend WithEvents lbUtdCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lbUtdDescription As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
End Namespace
