' Keeps string values as files under the user's Documents folder, in a subfolder named by
' ProductCode, with the key as the file name. SaveToRepository creates that subfolder when needed
' and overwrites the file, either as text or as the bytes from StrUtilities.EncryptStr.
' LoadFromRepository reads the file back, and a value saved encrypted must be loaded with Decrypt
' set so StrUtilities.DecryptBytes reverses it. Both methods log errors through TextLogger instead
' of throwing, so a load returns an empty string whether the file is missing or the read failed.
Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Read file repository from user file
''' </summary>
''' <remarks></remarks>
Public Class FileRepository
    Implements IRepository
    Private _defaultFolder As String = My.Computer.FileSystem.CurrentDirectory
    ''' <summary>
    ''' Default subfolder name under Documents; changing ProductCode sends every later load and save
    ''' to a different folder.
    ''' </summary>
    Private _product As String = "Lanletec"

    Property ProductCode() As String Implements IRepository.ProductCode
        Get
            Return _product
        End Get
        Set(ByVal value As String)
            _product = value
        End Set
    End Property
    ''' <summary>
    ''' Main folder for help
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property DefaultFolder() As String
        Get
            Return _defaultFolder
        End Get
        Set(ByVal value As String)
            _defaultFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the same Documents\ProductCode\key path that LoadFromRepository and SaveToRepository
    ''' use, so callers can locate a stored file.
    ''' </summary>
    Public Function FullFileName(ByVal key As String) As String
        Dim sFileName As String = key
        With My.Computer.FileSystem
            sFileName = .CombinePath(.SpecialDirectories.MyDocuments, ProductCode)
            sFileName = .CombinePath(sFileName, key)
        End With
        Return sFileName
    End Function

    Public Function LoadFromRepository(ByVal key As String, Optional Decrypt As Boolean = False) As String Implements IRepository.LoadFromRepository
        Try
            Dim sXmlReader As String
            Dim sFolderName As String
            Dim sFileName As String
            With My.Computer.FileSystem
                sFolderName = .CombinePath(.SpecialDirectories.MyDocuments, ProductCode)
                sFileName = .CombinePath(sFolderName, key)

                If Not .FileExists(sFileName) Then Return String.Empty

                If Decrypt Then Return StrUtilities.DecryptBytes(.ReadAllBytes(sFileName))
                sXmlReader = .ReadAllText(sFileName)
            End With
            Return sXmlReader
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
        Return String.Empty
    End Function

    Public Sub SaveToRepository(ByVal Key As String, ByVal value As String, Optional ByVal Encrypt As Boolean = False) Implements IRepository.SaveToRepository
        Try

            With My.Computer.FileSystem
                Dim sFolderName = .CombinePath(.SpecialDirectories.MyDocuments, ProductCode)
                If Not .DirectoryExists(sFolderName) Then
                    .CreateDirectory(sFolderName)
                End If
                Dim sFileName = .CombinePath(sFolderName, Key)
                If Encrypt Then
                    ' Append is False here and in the text branch, so the file is replaced and a
                    ' key holds only its latest value.
                    .WriteAllBytes(sFileName, StrUtilities.EncryptStr(value), False)
                Else
                    .WriteAllText(sFileName, value.ToString, False)
                End If
            End With
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

End Class
