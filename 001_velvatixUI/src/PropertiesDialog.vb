' Shows an object's properties in a modal, collapsed property grid whose caption defaults to
' "Properties".
Imports System.Windows.Forms

Public Class PropertiesDialog
   Public Shared Sub ShowPropertiesOf(ByRef _object As Object)
      ShowPropertiesOf(_object, "Properties")
   End Sub

   Public Shared Sub ShowPropertiesOf(ByRef _object As Object, ByVal Header As String)
      ' A null object opens no dialog.
      If _object Is Nothing Then Exit Sub

      Using frm As New PropertiesDialog
      frm.Text = Header
      frm.PropertyGrid1.SelectedObject = _object
      frm.PropertyGrid1.CollapseAllGridItems()

      frm.ShowDialog()
      End Using

   End Sub
End Class
