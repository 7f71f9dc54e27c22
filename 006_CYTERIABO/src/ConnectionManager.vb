Imports System.Data.SqlClient
''' <summary>
''' An open connection to the program's database (Database.LanletecConnection), for the length of
''' a Using block.
''' </summary>
Public NotInheritable Class ConnectionManager
    Implements IDisposable

    Private ReadOnly _connection As SqlConnection

    Private Sub New()
        _connection = New SqlConnection(velvatix.Helper.Database.LanletecConnection)
        _connection.Open()
    End Sub

    Public Shared Function GetManager() As ConnectionManager
        Return New ConnectionManager
    End Function

    Public ReadOnly Property Connection() As SqlConnection
        Get
            Return _connection
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _connection.Dispose()
    End Sub

End Class
