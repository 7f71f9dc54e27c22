''' <summary>
''' Asks the user for a file to save into or to import from. A cancelled dialog gives an empty
''' string.
''' </summary>
Public Module FileName
    Public Function AskSaveAsFileName(ByVal fileType As String, ByVal pattern As String, ByVal title As String, ByVal defaultName As String) As String
        Using dlg As New SaveFileDialog
            Return AskFileName(dlg, fileType, pattern, title, defaultName)
        End Using
    End Function

    Public Function AskImportFileName(ByVal fileType As String, ByVal pattern As String, ByVal title As String, ByVal defaultName As String) As String
        Using dlg As New OpenFileDialog
            Return AskFileName(dlg, fileType, pattern, title, defaultName)
        End Using
    End Function

    Private Function AskFileName(ByVal dlg As FileDialog, ByVal fileType As String, ByVal pattern As String, ByVal title As String, ByVal defaultName As String) As String
        dlg.Filter = String.Format("{0} ({1})|{1}", fileType, pattern)
        dlg.Title = title
        dlg.FileName = defaultName
        If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        Return String.Empty
    End Function
End Module
