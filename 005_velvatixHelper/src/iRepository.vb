''' <summary>
''' String store written and read by key, with optional encrypt and decrypt flags and a settable
''' product code.
''' </summary>
Public Interface IRepository
    Property ProductCode() As String
    Sub SaveToRepository(ByVal Key As String, ByVal value As String, Optional ByVal Encypt As Boolean = False)
    Function LoadFromRepository(ByVal key As String, Optional ByVal Decrypt As Boolean = False) As String
End Interface
