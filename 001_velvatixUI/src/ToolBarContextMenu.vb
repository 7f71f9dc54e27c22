' Attaches one context menu to a tool strip and lets the user switch its buttons between
' native-size and fitted images, or open a properties dialog for the strip.
Imports System.Windows.Forms
Public Class ToolBarContextMenu
    Dim _target As ToolStrip
    Public Property Target() As System.Windows.Forms.ToolStrip
        Get
            Return _target
        End Get
        Set(ByVal value As System.Windows.Forms.ToolStrip)
            ' Assigning Nothing is ignored, so the previous target keeps its menu.
            If Not value Is Nothing Then
                _target = value
                _target.ContextMenuStrip = CMS
            End If
        End Set
    End Property

    Private Sub cmLargeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmLargeButton.Click
        If _target Is Nothing Then Exit Sub
        For Each itm As ToolStripItem In _target.Items
            If TypeOf itm Is ToolStripButton Then
                ' None draws each button image at its own size, while the small option below uses
                ' SizeToFit. Only ToolStripButton items are changed.
                CType(itm, ToolStripButton).ImageScaling = ToolStripItemImageScaling.None
            End If
        Next

    End Sub

    Private Sub cmProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmProperties.Click
        PropertiesDialog.ShowPropertiesOf(_target)
    End Sub

    Private Sub cmSmallButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmSmallButton.Click
        If _target Is Nothing Then Exit Sub
        For Each itm As ToolStripItem In _target.Items
            If TypeOf itm Is ToolStripButton Then
                CType(itm, ToolStripButton).ImageScaling = ToolStripItemImageScaling.SizeToFit
            End If
        Next
    End Sub


End Class
