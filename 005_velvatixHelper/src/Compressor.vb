''' <summary>
''' Forwards strings unchanged to GZip.Compress and GZip.DeCompress, adding no handling of its own.
''' </summary>
Public Module Compressor
    Public Function Compress(ByVal Str As String) As String
        Return GZip.Compress(Str)
    End Function

    Public Function Decompress(ByVal Base64Str As String) _
        As String

        Return GZip.DeCompress(Base64Str)
    End Function

End Module
