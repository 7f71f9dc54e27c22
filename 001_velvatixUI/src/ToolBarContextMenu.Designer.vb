<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolBarContextMenu
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmLargeButton = New System.Windows.Forms.ToolStripMenuItem
        Me.cmSmallButton = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.CMS.SuspendLayout()
        '
        'CMS
        '
        Me.CMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmLargeButton, Me.cmSmallButton, Me.ToolStripSeparator1, Me.cmProperties})
        Me.CMS.Name = "cmsToolBar"
        Me.CMS.Size = New System.Drawing.Size(124, 76)
        '
        'cmLargeButton
        '
        Me.cmLargeButton.Name = "cmLargeButton"
        Me.cmLargeButton.Size = New System.Drawing.Size(123, 22)
        Me.cmLargeButton.Text = "Large"
        '
        'cmSmallButton
        '
        Me.cmSmallButton.Name = "cmSmallButton"
        Me.cmSmallButton.Size = New System.Drawing.Size(123, 22)
        Me.cmSmallButton.Text = "Small"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(120, 6)
        '
        'cmProperties
        '
        Me.cmProperties.Name = "cmProperties"
        Me.cmProperties.Size = New System.Drawing.Size(123, 22)
        Me.cmProperties.Text = "Properties"
        Me.cmProperties.Visible = False
        Me.CMS.ResumeLayout(False)

    End Sub
    Public WithEvents cmLargeButton As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmSmallButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMS As System.Windows.Forms.ContextMenuStrip

End Class
