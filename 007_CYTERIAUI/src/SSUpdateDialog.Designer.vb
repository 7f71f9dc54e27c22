<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSUpdateDialog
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
        Dim CoefficentLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Dim StartDateLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.CalendarLink1 = New velvatix.UI.CalendarLink()
        Me.StartDateTextBox = New System.Windows.Forms.TextBox()
        Me.SubscriptionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton1 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.CoefficentTextBox = New System.Windows.Forms.TextBox()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.BindingSourceRefresh1 = New Csla.Windows.BindingSourceRefresh(Me.components)
        CoefficentLabel = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        StartDateLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.SubscriptionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CoefficentLabel
        '
        CoefficentLabel.Location = New System.Drawing.Point(32, 74)
        CoefficentLabel.Name = "CoefficentLabel"
        CoefficentLabel.Size = New System.Drawing.Size(95, 20)
        CoefficentLabel.TabIndex = 2
        CoefficentLabel.Text = "Hệ số tiền xe"
        CoefficentLabel.Values.ExtraText = ""
        CoefficentLabel.Values.Image = Nothing
        CoefficentLabel.Values.Text = "Hệ số tiền xe"
        '
        'StartDateLabel1
        '
        StartDateLabel1.Location = New System.Drawing.Point(32, 30)
        StartDateLabel1.Name = "StartDateLabel1"
        StartDateLabel1.Size = New System.Drawing.Size(97, 20)
        StartDateLabel1.TabIndex = 4
        StartDateLabel1.Text = "Ngày bắt đầu"
        StartDateLabel1.Values.ExtraText = ""
        StartDateLabel1.Values.Image = Nothing
        StartDateLabel1.Values.Text = "Ngày bắt đầu"
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.CalendarLink1)
        Me.KryptonPanel.Controls.Add(Me.btnOK)
        Me.KryptonPanel.Controls.Add(Me.KryptonButton1)
        Me.KryptonPanel.Controls.Add(StartDateLabel1)
        Me.KryptonPanel.Controls.Add(Me.StartDateTextBox)
        Me.KryptonPanel.Controls.Add(CoefficentLabel)
        Me.KryptonPanel.Controls.Add(Me.CoefficentTextBox)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel.Size = New System.Drawing.Size(413, 177)
        Me.KryptonPanel.TabIndex = 0
        '
        'CalendarLink1
        '
        Me.CalendarLink1.BackColor = System.Drawing.Color.Transparent
        Me.CalendarLink1.DateTextBox = Me.StartDateTextBox
        Me.CalendarLink1.LinkLabel = Nothing
        Me.CalendarLink1.Location = New System.Drawing.Point(365, 23)
        Me.CalendarLink1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CalendarLink1.Name = "CalendarLink1"
        Me.CalendarLink1.Size = New System.Drawing.Size(28, 29)
        Me.CalendarLink1.TabIndex = 54
        Me.CalendarLink1.TabStop = False
        '
        'StartDateTextBox
        '
        Me.StartDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SubscriptionBindingSource, "StartDate", True))
        Me.StartDateTextBox.Location = New System.Drawing.Point(261, 25)
        Me.StartDateTextBox.Name = "StartDateTextBox"
        Me.StartDateTextBox.Size = New System.Drawing.Size(100, 22)
        Me.StartDateTextBox.TabIndex = 0
        '
        'SubscriptionBindingSource
        '
        Me.SubscriptionBindingSource.DataSource = GetType(CYTERIA.BO.Subscription)
        Me.BindingSourceRefresh1.SetReadValuesOnChange(Me.SubscriptionBindingSource, True)
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(165, 127)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(103, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "OK"
        '
        'KryptonButton1
        '
        Me.KryptonButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.KryptonButton1.Location = New System.Drawing.Point(289, 127)
        Me.KryptonButton1.Name = "KryptonButton1"
        Me.KryptonButton1.Size = New System.Drawing.Size(103, 32)
        Me.KryptonButton1.TabIndex = 3
        Me.KryptonButton1.Text = "Cancel"
        Me.KryptonButton1.Values.ExtraText = ""
        Me.KryptonButton1.Values.Image = Nothing
        Me.KryptonButton1.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.KryptonButton1.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.KryptonButton1.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.KryptonButton1.Values.Text = "Cancel"
        '
        'CoefficentTextBox
        '
        Me.CoefficentTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.SubscriptionBindingSource, "CoefficentStr", True))
        Me.CoefficentTextBox.Location = New System.Drawing.Point(261, 67)
        Me.CoefficentTextBox.Name = "CoefficentTextBox"
        Me.CoefficentTextBox.Size = New System.Drawing.Size(100, 22)
        Me.CoefficentTextBox.TabIndex = 1
        '
        'BindingSourceRefresh1
        '
        '
        'SSUpdateDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 177)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SSUpdateDialog"
        Me.Text = "Cập nhật giá trị"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.SubscriptionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents StartDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubscriptionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CoefficentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CalendarLink1 As velvatix.UI.CalendarLink
    Friend WithEvents BindingSourceRefresh1 As Csla.Windows.BindingSourceRefresh
End Class
