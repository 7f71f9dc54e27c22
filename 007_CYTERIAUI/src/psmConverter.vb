' Converts images to PNG byte arrays and back, substituting the "DefaultPic" resource image when
' bytes are missing, empty or undecodable.
Imports System.Drawing
Imports System.IO
Imports velvatix.Helper

Public Class psmConverter

    Public Shared Function Img2Bytes(ByVal img As Image) As Byte()

        If img Is Nothing Then
            ' Nothing becomes an empty array rather than Nothing, which Bytes2Img turns back into
            ' the default picture.
            Return New Byte(-1) {}
        Else

            Dim ms As New MemoryStream

            img.Save(ms, Imaging.ImageFormat.Png)

            Return ms.ToArray

        End If

    End Function

    Public Shared Function Bytes2Img(ByVal bytes As Byte()) As Image

        If bytes Is Nothing OrElse bytes.Length = 0 Then
            Return SatResourceProxy.ResImg("DefaultPic")
        Else

            Try
                Dim ms As New MemoryStream(bytes)
                ' The stream is left open, as GDI+ images read from it later.
                Return Image.FromStream(ms)
            Catch ex As Exception
                Return SatResourceProxy.ResImg("DefaultPic")
            End Try

        End If

    End Function

End Class
