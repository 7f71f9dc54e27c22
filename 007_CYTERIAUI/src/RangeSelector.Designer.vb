<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangeSelector
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.btnRefresh = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.FilterTo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.FilterFrom = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.CmsGridEx1 = New CYTERIA.UI.cmsGridEx(Me.components)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.btnRefresh)
        Me.KryptonPanel1.Controls.Add(Me.btnCancel)
        Me.KryptonPanel1.Controls.Add(Me.btnOK)
        Me.KryptonPanel1.Controls.Add(Me.FilterTo)
        Me.KryptonPanel1.Controls.Add(Me.FilterFrom)
        Me.KryptonPanel1.Controls.Add(Me.txtTo)
        Me.KryptonPanel1.Controls.Add(Me.txtFrom)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.KryptonPanel1.Location = New System.Drawing.Point(749, 0)
        Me.KryptonPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.KryptonPanel1.Size = New System.Drawing.Size(187, 542)
        Me.KryptonPanel1.TabIndex = 0
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(39, 356)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(132, 33)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "&Refresh"
        Me.btnRefresh.Values.ExtraText = ""
        Me.btnRefresh.Values.Image = Nothing
        Me.btnRefresh.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnRefresh.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnRefresh.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnRefresh.Values.Text = "&Refresh"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(39, 282)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(132, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.Values.ExtraText = ""
        Me.btnCancel.Values.Image = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnCancel.Values.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(37, 228)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(133, 36)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.Values.ExtraText = ""
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = "&OK"
        '
        'FilterTo
        '
        Me.FilterTo.Location = New System.Drawing.Point(31, 100)
        Me.FilterTo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FilterTo.Name = "FilterTo"
        Me.FilterTo.Size = New System.Drawing.Size(66, 20)
        Me.FilterTo.TabIndex = 1
        Me.FilterTo.TabStop = False
        Me.FilterTo.Text = "Code To"
        Me.FilterTo.Values.ExtraText = ""
        Me.FilterTo.Values.Image = Nothing
        Me.FilterTo.Values.Text = "Code To"
        '
        'FilterFrom
        '
        Me.FilterFrom.Location = New System.Drawing.Point(27, 33)
        Me.FilterFrom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FilterFrom.Name = "FilterFrom"
        Me.FilterFrom.Size = New System.Drawing.Size(83, 20)
        Me.FilterFrom.TabIndex = 1
        Me.FilterFrom.TabStop = False
        Me.FilterFrom.Text = "Code From "
        Me.FilterFrom.Values.ExtraText = ""
        Me.FilterFrom.Values.Image = Nothing
        Me.FilterFrom.Values.Text = "Code From "
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(37, 130)
        Me.txtTo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(132, 22)
        Me.txtTo.TabIndex = 1
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = True
        Me.txtFrom.Location = New System.Drawing.Point(37, 60)
        Me.txtFrom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(132, 22)
        Me.txtFrom.TabIndex = 0
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.AlternatingColors = True
        Me.GridEX1.ColumnAutoResize = True
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Key>NCInfo</Key><Caption>NCInfo</Caption><GroupCon" & _
            "dition /></RootTable></GridEXLayoutData>"
        Me.GridEX1.DesignTimeLayout = GridEXLayout1
        Me.GridEX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX1.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.GridEX1.Location = New System.Drawing.Point(0, 0)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX1.Size = New System.Drawing.Size(749, 542)
        Me.GridEX1.TabIndex = 1
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'RangeSelector
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(936, 542)
        Me.Controls.Add(Me.GridEX1)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "RangeSelector"
        Me.Text = "SelectAnalCodeDlg"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents FilterTo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FilterFrom As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnRefresh As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents CmsGridEx1 As cmsGridEx
End Class
