Imports Xunit
Imports velvatix.Helper

Namespace Helper

    ''' <summary>
    ''' Works under a product code of its own, so the program's key is left alone.
    ''' </summary>
    Public Class RegRepositoryTests
        Implements IDisposable

        ''' <summary>
        ''' The registry subkey every test here writes under; Dispose deletes its tree.
        ''' </summary>
        Private Const TestProduct As String = "CYTERIA.Tests"
        ''' <summary>
        ''' xUnit makes a new instance for each test, so each test gets a fresh repository.
        ''' </summary>
        Private ReadOnly _repository As New RegRepository With {.ProductCode = TestProduct}

        <Fact>
        Public Sub AnEncryptedValueReadsBackOnlyWhenDecrypted()
            Const conStr As String = "Data Source=127.0.0.1,14330;Initial Catalog=LANLETEC;User ID=sa;Password=x"
            ' The value is saved encrypted; loading with the flag decrypts it, while a plain load
            ' returns the stored form, which differs from the original.
            _repository.SaveToRepository("C1PSM", conStr, True)
            Assert.Equal(conStr, _repository.LoadFromRepository("C1PSM", True))
            Assert.NotEqual(conStr, _repository.LoadFromRepository("C1PSM"))
        End Sub

        <Fact>
        Public Sub AFileSavedEncryptedIsNoPlainTextAndReadsBackWhenDecrypted()
            ' The file repository keeps the key in a file; the Finally deletes that file's whole
            ' folder whether or not the asserts pass.
            Dim files As New FileRepository With {.ProductCode = TestProduct}
            Try
                files.SaveToRepository("C1PSM", "Password=x", True)
                ' The raw file text must not contain the saved value in plain form.
                Assert.DoesNotContain("Password=x", IO.File.ReadAllText(files.FullFileName("C1PSM")))
                Assert.Equal("Password=x", files.LoadFromRepository("C1PSM", True))
            Finally
                IO.Directory.Delete(IO.Path.GetDirectoryName(files.FullFileName("C1PSM")), True)
            End Try
        End Sub

        <Fact>
        Public Sub AnIsolatedValueReadsBackAsItWasSaved()
            ' The product code itself is used as the key, and the value is stored without
            ' encryption.
            Dim isolated As New IsolatedRepository With {.ProductCode = TestProduct}
            isolated.SaveToRepository(TestProduct, "layout")
            Assert.Equal("layout", isolated.LoadFromRepository(TestProduct))
        End Sub

        <Fact>
        Public Sub AMissingKeyIsAnError()
            ' Loading a key that was never saved throws instead of returning an empty value.
            Assert.ThrowsAny(Of Exception)(Function() _repository.LoadFromRepository("NoSuchKey"))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Passing False means a missing subkey raises no error, for example after a test that
            ' wrote only to a file or isolated storage.
            My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\SPC-Technology\" & TestProduct, False)
        End Sub
    End Class

End Namespace
