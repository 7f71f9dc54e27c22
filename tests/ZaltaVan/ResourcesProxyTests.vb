Imports Xunit
Imports velvatix.Helper

Namespace ZaltaVan

    Public Class ResourcesProxyTests

        <Fact>
        Public Sub ResStr_FindsTheUpperCasedKeyWhenTheExactOneIsMissing()
            ' NoSuchItem has no entry of its own; the text comes from its upper-cased key.
            Assert.Equal("{0} {1} does not exist", SatResourceProxy.ResStr("NoSuchItem"))
        End Sub

        <Theory>
        <InlineData("btnSave.Label", "Save")>
        <InlineData("mnuFile", "File")>
        <InlineData("", "")>
        Public Sub ResStr_GivesTheKeyWithoutItsPrefixWhenNothingIsFound(key As String, expected As String)
            Assert.Equal(expected, SatResourceProxy.ResStr(key))
        End Sub

        <Fact>
        Public Sub MissingArtIsABlankPlaceholder()
            ' Missing art still yields an image 16 pixels wide, and a missing icon still yields an
            ' icon.
            Dim img As Image = SatResourceProxy.ResImg("NoSuchPicture")
            Assert.NotNull(img)
            Assert.Equal(16, img.Width)
            Assert.NotNull(SatResourceProxy.ResIco("NoSuchIcon"))
        End Sub
    End Class

End Namespace
