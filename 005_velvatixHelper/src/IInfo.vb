''' <summary>
''' Read-only code, lookup and description text, plus a call to discard cached data.
''' </summary>
Public Interface IInfo
    ReadOnly Property Code() As String
    ReadOnly Property LookUp() As String
    ReadOnly Property Description() As String
    Sub InvalidateCache()
End Interface
