' Stores string values as files in the user- and assembly-scoped isolated store, one entry per
' key, through the IRepository load and save calls. Both methods log any exception through
' TextLogger instead of throwing, and a failed load returns an empty string.
Imports System.IO
Imports System.IO.Compression
Imports System.IO.IsolatedStorage

''' <summary>
''' Read file repositroy from user file
''' </summary>
''' <remarks></remarks>
Public Class IsolatedRepository
    Implements IRepository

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
        Try
            Dim isf As IsolatedStorageFile
            isf = IsolatedStorageFile.GetStore(IsolatedStorageScope.User Or IsolatedStorageScope.Assembly, Nothing, Nothing)
            ' FileMode.Open throws when the key has no entry, so a missing value reaches the catch
            ' and comes back as an empty string.
            Dim isfs As New IsolatedStorageFileStream(key, FileMode.Open, isf)
            Using sr = New StreamReader(isfs)
                Return sr.ReadToEnd
            End Using

        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
        Return String.Empty
    End Function

    Public Sub SaveToRepository(ByVal Key As String, ByVal value As String, Optional ByVal Encrypt As Boolean = False) Implements IRepository.SaveToRepository
        Try
            Dim isf As IsolatedStorageFile
            isf = IsolatedStorageFile.GetStore(IsolatedStorageScope.User Or IsolatedStorageScope.Assembly, Nothing, Nothing)
            ' FileMode.Create truncates an existing entry.
            Dim isfs As New IsolatedStorageFileStream(Key, FileMode.Create, FileAccess.Write, isf)
            ' Disposing the writer flushes it and closes the underlying isolated storage stream.
            Using sw = New StreamWriter(isfs)
                sw.Write(value)
            End Using

        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

End Class
