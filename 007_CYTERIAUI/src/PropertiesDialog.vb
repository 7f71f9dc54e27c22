''' <summary>
''' Shows any non-null object in a modal property grid with every item collapsed, titled with Header
''' or "Properties". A null object opens no dialog.
''' </summary>
Public Class PropertiesDialog

    Public Shared Sub ShowPropertiesOf(ByRef _object As Object)
        ShowPropertiesOf(_object, "Properties")
    End Sub

    Public Shared Sub ShowPropertiesOf(ByRef _object As Object, ByVal Header As String)
        If _object Is Nothing Then Exit Sub
        Using frm As New PropertiesDialog

            frm.Text = Header
            frm.PropertyGrid1.SelectedObject = _object
            frm.PropertyGrid1.CollapseAllGridItems()
            frm.ShowDialog()
        End Using
    End Sub


End Class
