' Provides a context menu shared by a ToolStrip. Assigning Target attaches the menu to that strip,
' and the menu's item handlers then resize that strip's button images or open a properties dialog
' for it.
Option Explicit On

Public Class ToolBarContextMenu
     
#Region " Control Declaration "

    Private _target As ToolStrip
#End Region ' Control Declaration 
    Public Property Target() As ToolStrip
        Get
            Return _target
        End Get
        Set(ByVal value As ToolStrip)
            ' Nothing is ignored, so the previous target and its menu link stay in place.
            If value IsNot Nothing Then
                _target = value
                _target.ContextMenuStrip = Me.CMS
            End If
        End Set
    End Property

#Region " Control Event Handler "

    Private Sub cmLargeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmLargeButton.Click
        If _target Is Nothing Then Exit Sub
        For Each item As ToolStripItem In _target.Items
            ' Only ToolStripButton items change; None draws each image at its own size rather than
            ' scaling it.
            If TypeOf item Is ToolStripButton Then
                CType(item, ToolStripButton).ImageScaling = ToolStripItemImageScaling.None
            End If
        Next
    End Sub

    Private Sub cmProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmProperties.Click
        PropertiesDialog.ShowPropertiesOf(_target)
    End Sub

    Private Sub cmSmallButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmSmallButton.Click
        If _target Is Nothing Then Exit Sub
        For Each item As ToolStripItem In _target.Items
            If TypeOf item Is ToolStripButton Then
                ' SizeToFit scales images back to the strip's image scaling size.
                CType(item, ToolStripButton).ImageScaling = ToolStripItemImageScaling.SizeToFit
            End If
        Next
    End Sub

#End Region

    
End Class
