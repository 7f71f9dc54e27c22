''' <summary>
''' Read file repository from Registry
''' </summary>
''' <remarks></remarks>
Public Class RegRepository
    Implements IRepository

    ''' <summary>
    ''' Relative path under the current user's registry root. ProductCode is appended directly, so
    ''' the trailing backslash separates the two parts.
    ''' </summary>
    Private _regHive As String = "Software\SPC-Technology\"

    Private _product As String = "Lanletec"


    Property ProductCode() As String Implements IRepository.ProductCode
        Get
            Return _product
        End Get
        Set(ByVal value As String)
            _product = value
        End Set
    End Property


    Public Function LoadFromRepository(ByVal key As String, Optional Decrypt As Boolean = False) As String Implements IRepository.LoadFromRepository
        Dim sXmlReader As String = String.Empty
        Try
            ' Opened read-only. When the subkey is missing, OpenSubKey returns Nothing and the
            ' following GetValue call fails into the catch.
            Using reg = My.Computer.Registry.CurrentUser.OpenSubKey(_regHive & ProductCode, False)
            If Decrypt Then
                sXmlReader = StrUtilities.DecryptBytes(reg.GetValue(key))
            Else
                sXmlReader = reg.GetValue(key).ToString
            End If
            End Using
        Catch ex As Exception
            ' Any failure, including a missing subkey or value, is replaced by an exception that
            ' names the key; the original exception is not kept.
            Throw New System.Exception(String.Format("Can not load object by key {0}", key))
        End Try
        Return sXmlReader
    End Function

    ''' <summary>
    ''' CreateSubKey opens the subkey or creates it. A value saved with encrypt=True is stored as
    ''' StrUtilities.EncryptStr output rather than plain text, so load it with Decrypt=True.
    ''' </summary>
    Public Sub SaveToRepository(ByVal Key As String, ByVal value As String, Optional ByVal encrypt As Boolean = False) Implements IRepository.SaveToRepository
        Try
            Dim reg = My.Computer.Registry.CurrentUser.CreateSubKey(_regHive & ProductCode, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
            If encrypt Then
                ' EncryptStr's bytes are stored as a binary registry value, which
                ' LoadFromRepository passes to DecryptBytes.
                reg.SetValue(Key, StrUtilities.EncryptStr(value))
            Else
                reg.SetValue(Key, value.ToString)
            End If
        Catch ex As Exception
            ' Failures are rethrown with a fixed message that does not include the key.
            Throw New System.Exception("Can not save string to registry")
        End Try
    End Sub
End Class
