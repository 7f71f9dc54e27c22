Imports System.IO
Imports System.IO.Compression
Imports System.Text

''' <summary>
''' Compresses text with GZip and carries it as Base64 text, the form Compressor hands on.
''' </summary>
Public NotInheritable Class GZip
    Public Shared Function Compress(ByVal Str As String) As String
        Using mem As New MemoryStream
            ' The GZip stream must be closed before mem.ToArray, because closing it writes the
            ' final compressed block. MemoryStream.ToArray still works after the stream is closed.
            Using zip As New GZipStream(mem, CompressionMode.Compress)
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(StrUtilities.Nz(Str, String.Empty))
                zip.Write(bytes, 0, bytes.Length)
            End Using
            Return Convert.ToBase64String(mem.ToArray)
        End Using
    End Function

    Public Shared Function DeCompress(ByVal Base64Str As String) As String
        ' An empty or Nothing input gives an empty string without any decoding.
        If String.IsNullOrEmpty(Base64Str) Then Return String.Empty
        ' The input must be the Base64 of UTF-8 GZip data, as Compress writes it.
        Using zip As New GZipStream(New MemoryStream(Convert.FromBase64String(Base64Str)), CompressionMode.Decompress)
            Using reader As New StreamReader(zip, Encoding.UTF8)
                Return reader.ReadToEnd
            End Using
        End Using
    End Function
End Class
