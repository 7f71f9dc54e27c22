''' <summary>
''' The clipboard as a table, as a spreadsheet copies its cells: one line a row, cells split by
''' tabs; the first line names the columns.
''' </summary>
Public Module MyClipboard
    Public Function ReadClipboard() As DataTable
        Dim dt As New DataTable("Clipboard")
        For Each line As String In Clipboard.GetText().Replace(vbCr, String.Empty).Split(ControlChars.Lf)
            If line.Trim.Length = 0 Then Continue For
            Dim cells() As String = line.Split(ControlChars.Tab)
            If dt.Columns.Count = 0 Then
                For Each cell As String In cells
                    dt.Columns.Add(cell.Trim)
                Next
            Else
                dt.Rows.Add(cells.Take(dt.Columns.Count).ToArray())
            End If
        Next
        Return dt
    End Function
End Module
