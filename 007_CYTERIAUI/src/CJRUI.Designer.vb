<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CJRUI
    Inherits velvatix.UI.UIPart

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CJRUI))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtJrnalNo = New System.Windows.Forms.TextBox
        Me.JrnalNo = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Treference = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.txtTreference = New System.Windows.Forms.TextBox
        Me.txtJrnalType = New System.Windows.Forms.TextBox
        Me.JrnalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.btnStartJournal = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.SchoolIdTextBox = New System.Windows.Forms.TextBox
        Me.SchoolIdLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.btnStartJournal)
        Me.Part.Panel.Controls.Add(Me.JrnalType)
        Me.Part.Panel.Controls.Add(Me.Treference)
        Me.Part.Panel.Controls.Add(Me.SchoolIdLabel)
        Me.Part.Panel.Controls.Add(Me.JrnalNo)
        Me.Part.Panel.Controls.Add(Me.txtJrnalType)
        Me.Part.Panel.Controls.Add(Me.txtTreference)
        Me.Part.Panel.Controls.Add(Me.SchoolIdTextBox)
        Me.Part.Panel.Controls.Add(Me.txtJrnalNo)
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
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.RightToLeft = True
        '
        'txtJrnalNo
        '
        Me.txtJrnalNo.Location = New System.Drawing.Point(369, 155)
        Me.txtJrnalNo.Name = "txtJrnalNo"
        Me.txtJrnalNo.Size = New System.Drawing.Size(100, 22)
        Me.txtJrnalNo.TabIndex = 1
        '
        'JrnalNo
        '
        Me.JrnalNo.Location = New System.Drawing.Point(179, 156)
        Me.JrnalNo.Name = "JrnalNo"
        Me.JrnalNo.Size = New System.Drawing.Size(114, 20)
        Me.JrnalNo.TabIndex = 1
        Me.JrnalNo.Text = "Journal Number"
        Me.JrnalNo.Values.ExtraText = ""
        Me.JrnalNo.Values.Image = Nothing
        Me.JrnalNo.Values.Text = "Journal Number"
        '
        'Treference
        '
        Me.Treference.Location = New System.Drawing.Point(179, 232)
        Me.Treference.Name = "Treference"
        Me.Treference.Size = New System.Drawing.Size(157, 20)
        Me.Treference.TabIndex = 1
        Me.Treference.Text = "Transaction Reference"
        Me.Treference.Values.ExtraText = ""
        Me.Treference.Values.Image = Nothing
        Me.Treference.Values.Text = "Transaction Reference"
        '
        'txtTreference
        '
        Me.txtTreference.Location = New System.Drawing.Point(369, 232)
        Me.txtTreference.Name = "txtTreference"
        Me.txtTreference.Size = New System.Drawing.Size(100, 22)
        Me.txtTreference.TabIndex = 3
        '
        'txtJrnalType
        '
        Me.txtJrnalType.Location = New System.Drawing.Point(369, 115)
        Me.txtJrnalType.Name = "txtJrnalType"
        Me.txtJrnalType.Size = New System.Drawing.Size(100, 22)
        Me.txtJrnalType.TabIndex = 0
        '
        'JrnalType
        '
        Me.JrnalType.Location = New System.Drawing.Point(179, 115)
        Me.JrnalType.Name = "JrnalType"
        Me.JrnalType.Size = New System.Drawing.Size(94, 20)
        Me.JrnalType.TabIndex = 1
        Me.JrnalType.Text = "Journal Type"
        Me.JrnalType.Values.ExtraText = ""
        Me.JrnalType.Values.Image = Nothing
        Me.JrnalType.Values.Text = "Journal Type"
        '
        'btnStartJournal
        '
        Me.btnStartJournal.Location = New System.Drawing.Point(619, 109)
        Me.btnStartJournal.Name = "btnStartJournal"
        Me.btnStartJournal.Size = New System.Drawing.Size(182, 25)
        Me.btnStartJournal.TabIndex = 4
        Me.btnStartJournal.Text = "Create Reversal Journal"
        Me.btnStartJournal.Values.ExtraText = ""
        Me.btnStartJournal.Values.Image = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnStartJournal.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnStartJournal.Values.Text = "Create Reversal Journal"
        '
        'SchoolIdTextBox
        '
        Me.SchoolIdTextBox.Location = New System.Drawing.Point(369, 192)
        Me.SchoolIdTextBox.Name = "SchoolIdTextBox"
        Me.SchoolIdTextBox.Size = New System.Drawing.Size(100, 22)
        Me.SchoolIdTextBox.TabIndex = 2
        '
        'SchoolIdLabel
        '
        Me.SchoolIdLabel.Location = New System.Drawing.Point(179, 193)
        Me.SchoolIdLabel.Name = "SchoolIdLabel"
        Me.SchoolIdLabel.Size = New System.Drawing.Size(55, 20)
        Me.SchoolIdLabel.TabIndex = 1
        Me.SchoolIdLabel.Text = "School"
        Me.SchoolIdLabel.Values.ExtraText = ""
        Me.SchoolIdLabel.Values.Image = Nothing
        Me.SchoolIdLabel.Values.Text = "School"
        '
        'CJRUI
        '
        Me.Name = "CJRUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnStartJournal As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents JrnalType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Treference As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JrnalNo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtJrnalType As System.Windows.Forms.TextBox
    Friend WithEvents txtTreference As System.Windows.Forms.TextBox
    Friend WithEvents txtJrnalNo As System.Windows.Forms.TextBox
    Friend WithEvents SchoolIdLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SchoolIdTextBox As System.Windows.Forms.TextBox

End Class
