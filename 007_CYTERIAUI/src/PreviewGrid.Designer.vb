<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewGrid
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

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PreviewGrid))
        Me.ListPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.InvalidateCache = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.btnOK = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.CmsGridEx1 = New CYTERIA.UI.cmsGridEx(Me.components)
        CType(Me.ListPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListPanel.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListPanel
        '
        resources.ApplyResources(Me.ListPanel, "ListPanel")
        Me.ListPanel.Controls.Add(Me.InvalidateCache)
        Me.ListPanel.Controls.Add(Me.btnOK)
        Me.ListPanel.Controls.Add(Me.btnCancel)
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.PanelBackStyle = CType(7, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'InvalidateCache
        '
        resources.ApplyResources(Me.InvalidateCache, "InvalidateCache")
        Me.InvalidateCache.Name = "InvalidateCache"
        Me.InvalidateCache.Values.ExtraText = resources.GetString("InvalidateCache.Values.ExtraText")
        Me.InvalidateCache.Values.Image = Nothing
        Me.InvalidateCache.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.InvalidateCache.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.InvalidateCache.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.InvalidateCache.Values.Text = resources.GetString("InvalidateCache.Values.Text")
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Values.ExtraText = resources.GetString("btnCancel.Values.ExtraText")
        Me.btnCancel.Values.Image = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnCancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnCancel.Values.Text = resources.GetString("btnCancel.Values.Text")
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Values.ExtraText = resources.GetString("btnOK.Values.ExtraText")
        Me.btnOK.Values.Image = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnOK.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnOK.Values.Text = resources.GetString("btnOK.Values.Text")
        '
        'GridEX1
        '
        Me.GridEX1.AcceptsEscape = False
        resources.ApplyResources(Me.GridEX1, "GridEX1")
        Me.GridEX1.EnterKeyBehavior = CType(2, Janus.Windows.GridEX.EnterKeyBehavior)
        Me.GridEX1.Name = "GridEX1"
        '
        'CmsGridEx1
        '
        Me.CmsGridEx1.CurrentCol = Nothing
        Me.CmsGridEx1.CurrentRow = Nothing
        Me.CmsGridEx1.TargetGrid = Me.GridEX1
        '
        'PreviewGrid
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.GridEX1)
        Me.Controls.Add(Me.ListPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.Name = "PreviewGrid"
        CType(Me.ListPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListPanel.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents btnCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents btnOK As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents InvalidateCache As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents CmsGridEx1 As cmsGridEx
End Class
