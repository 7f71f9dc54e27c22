Imports Xunit
Imports velvatix.Helper

Namespace Helper

    Public Class CompressorTests

        <Fact>
        Public Sub ALayoutReadsBackAsItWasStored()
            Dim layout As String = "<GridEXLayoutData><Caption>Số phiếu</Caption></GridEXLayoutData>"
            ' The stored form must contain no "<", and decompressing it must return the exact
            ' original, including the non-ASCII caption.
            Dim stored As String = Compressor.Compress(layout)
            Assert.DoesNotContain("<", stored)
            Assert.Equal(layout, Compressor.Decompress(stored))
        End Sub
    End Class

End Namespace
