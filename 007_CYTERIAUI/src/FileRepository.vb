''' <summary>
''' Each key is stored as one text file named key plus ".PSMConfig" in the ProductCode folder under
''' DefaultFolder, which is the user's Documents unless set otherwise.
''' </summary>
Friend Class FileRepository

    Private _defaultFolder As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' Profile Name or foldername where settings repositories are created
    ''' </summary>
    Private _product As String = "LanletecCSM"
    Public Property ProductCode() As String
        Get
            Return _product
        End Get
        Set(ByVal value As String)
            _product = value
        End Set
    End Property

    ''' <summary>
    ''' Default folder path for Repository should be C:\Users\{user}\Documents
    ''' </summary>
    Friend Property DefaultFolder() As String
        Get
            Return _defaultFolder
        End Get
        Set(ByVal value As String)
            _defaultFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Returns DefaultFolder\ProductCode\key with no extension added, and creates no folder.
    ''' </summary>
    Friend Function FullFileName(ByVal key As String) As String

        Dim _filename As String = String.Empty
        With My.Computer.FileSystem

            _filename = .CombinePath(DefaultFolder, ProductCode)
            _filename = .CombinePath(_filename, key)
        End With
        Return _filename

    End Function

    ''' <summary>
    ''' Load Repository Item to string from disk
    ''' </summary>
    ''' <param name="key">Will be used as the filename</param>
    ''' <returns>The saved text, or an empty string when there is none</returns>
    Friend Function LoadFromRepository(ByVal key As String, Optional ByVal Decrypt As Boolean = False) As String

        Dim xml, _filename As String
        Try
            With My.Computer.FileSystem

                _filename = .CombinePath(DefaultFolder, ProductCode)
                _filename = .CombinePath(_filename, key) & ".PSMConfig"
                ' A missing file, an empty file and a failed read all return an empty string, so
                ' callers cannot tell them apart.
                If Not .FileExists(_filename) Then Return String.Empty

                xml = .ReadAllText(_filename)
            End With
        Catch ex As Exception
            ' Errors are logged and swallowed, never rethrown.
            velvatix.Helper.TextLogger.Log(ex)
            xml = String.Empty
        End Try
        Return xml

    End Function
    ''' <summary>
    ''' Save String to Repository item on disk.
    ''' Will overwrite existing item saved with same key
    ''' </summary>
    ''' <param name="Key">Used as repository item name when saved</param>
    ''' <param name="value">String to be saved</param>
    Friend Sub SaveToRepository(ByVal Key As String, ByVal value As String, Optional ByVal Encrypt As Boolean = False)


        Dim _filename As String
        Try
            With My.Computer.FileSystem

                _filename = .CombinePath(DefaultFolder, ProductCode)
                ' The product folder is created on the first save. Loading never creates it.
                If Not .DirectoryExists(_filename) Then .CreateDirectory(_filename)
                _filename = .CombinePath(_filename, Key) & ".PSMConfig"
                ' Passing False for append overwrites any earlier value under the same key. A
                ' value of Nothing makes ToString throw, and that error is logged with nothing
                ' written.
                .WriteAllText(_filename, value.ToString, False)
            End With
        Catch ex As Exception
            velvatix.Helper.TextLogger.Log(ex)
        End Try
        Return

    End Sub

End Class
