Imports System.Data.SqlClient
''' <summary>
''' A LINQ to SQL data context of type T on the program's database (Database.LanletecConnection),
''' for the length of a Using block.
''' </summary>
Public NotInheritable Class ContextManager(Of T As System.Data.Linq.DataContext)
    Implements IDisposable

    Private ReadOnly _dataContext As T

    Private Sub New()
        _dataContext = CType(Activator.CreateInstance(GetType(T), New SqlConnection(velvatix.Helper.Database.LanletecConnection)), T)
    End Sub

    Public Shared Function GetDataContext() As ContextManager(Of T)
        Return New ContextManager(Of T)
    End Function

    Public ReadOnly Property DataContext() As T
        Get
            Return _dataContext
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _dataContext.Connection.Dispose()
        _dataContext.Dispose()
    End Sub

End Class
