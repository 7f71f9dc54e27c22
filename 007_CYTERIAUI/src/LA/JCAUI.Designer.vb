Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCAUI
    Inherits velvatix.UI.UIPart

    'UserControl overrides Dispose to clean up the component list.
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
        Dim AccountHolderLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JCAUI))
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.JCABindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AccountHolderKryptonTextBox = New System.Windows.Forms.TextBox
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.btnRun = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        AccountHolderLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JCABindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.KryptonPanel1)
        Me.Part.Panel.Controls.Add(Me.QueryLink1)
        Me.Part.Panel.Controls.Add(AccountHolderLabel)
        Me.Part.Panel.Controls.Add(Me.AccountHolderKryptonTextBox)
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
        'AccountHolderLabel
        '
        AccountHolderLabel.Location = New System.Drawing.Point(94, 81)
        AccountHolderLabel.Name = "AccountHolderLabel"
        AccountHolderLabel.Size = New System.Drawing.Size(91, 19)
        AccountHolderLabel.TabIndex = 0
        AccountHolderLabel.Text = "Account Holder:"
        AccountHolderLabel.Values.ExtraText = ""
        AccountHolderLabel.Values.Image = Nothing
        AccountHolderLabel.Values.Text = "Account Holder:"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.JCABindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'JCABindingSource
        '
        Me.JCABindingSource.DataSource = GetType(CYTERIA.BO.LA.JCA)
        '
        'AccountHolderKryptonTextBox
        '
        Me.AccountHolderKryptonTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AccountHolderKryptonTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JCABindingSource, "AccountHolder", True))
        Me.AccountHolderKryptonTextBox.Location = New System.Drawing.Point(342, 78)
        Me.AccountHolderKryptonTextBox.MaxLength = 2
        Me.AccountHolderKryptonTextBox.Name = "AccountHolderKryptonTextBox"
        Me.AccountHolderKryptonTextBox.Size = New System.Drawing.Size(100, 22)
        Me.AccountHolderKryptonTextBox.TabIndex = 0
        Me.AccountHolderKryptonTextBox.WordWrap = False
        '
        'QueryLink1
        '
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.DescriptionLabel = Nothing
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "NDT"
        Me.QueryLink1.LinkTextBox = Me.AccountHolderKryptonTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(448, 81)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(19, 19)
        Me.QueryLink1.TabIndex = 2
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btnRun)
        Me.KryptonPanel1.Controls.Add(Me.btnOK)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 630)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundList
        Me.KryptonPanel1.Size = New System.Drawing.Size(898, 40)
        Me.KryptonPanel1.TabIndex = 3
        '
        'btnRun
        '
        Me.btnRun.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnRun.Location = New System.Drawing.Point(0, 0)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(128, 40)
        Me.btnRun.TabIndex = 4
        Me.btnRun.Text = "Run"
        Me.btnRun.Values.ExtraText = ""
        Me.btnRun.Values.Image = Nothing
        Me.btnRun.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnRun.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnRun.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnRun.Values.Text = "Run"
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.Location = New System.Drawing.Point(765, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(133, 40)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'JCAUI
        '
        Me.Name = "JCAUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JCABindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents AccountHolderKryptonTextBox As System.Windows.Forms.TextBox
    Friend WithEvents JCABindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnRun As ComponentFactory.Krypton.Toolkit.KryptonButton

End Class
End Namespace
