' Stand-in for Csla: the application context (user, context dictionaries, execution location).
Imports System.Collections.Specialized
Imports System.Security.Principal
Imports System.Threading

Namespace Csla

  ''' <summary>
  ''' The current user and the context dictionaries. The program runs the data portal in its own
  ''' process, so one set of dictionaries serves the whole program.
  ''' </summary>
  Public NotInheritable Class ApplicationContext

    Public Enum ExecutionLocations
      Client
      Server
    End Enum

    Private Shared _user As IPrincipal
    Private Shared ReadOnly _local As New HybridDictionary
    Private Shared ReadOnly _global As New HybridDictionary
    Private Shared ReadOnly _client As New HybridDictionary
    <ThreadStatic()> Private Shared _location As ExecutionLocations

    Private Sub New()
    End Sub

    ''' <summary>The logged-in principal; an unauthenticated one until somebody logs in.</summary>
    Public Shared Property User() As IPrincipal
      Get
        If _user Is Nothing Then _user = New GenericPrincipal(New GenericIdentity(String.Empty), New String() {})
        Return _user
      End Get
      Set(ByVal value As IPrincipal)
        _user = value
        Thread.CurrentPrincipal = value
      End Set
    End Property

    Public Shared ReadOnly Property LocalContext() As HybridDictionary
      Get
        Return _local
      End Get
    End Property

    Public Shared ReadOnly Property GlobalContext() As HybridDictionary
      Get
        Return _global
      End Get
    End Property

    Public Shared ReadOnly Property ClientContext() As HybridDictionary
      Get
        Return _client
      End Get
    End Property

    ''' <summary>Server while the data portal runs an object's DataPortal_XYZ methods.</summary>
    Public Shared ReadOnly Property ExecutionLocation() As ExecutionLocations
      Get
        Return _location
      End Get
    End Property

    Friend Shared Sub SetExecutionLocation(ByVal location As ExecutionLocations)
      _location = location
    End Sub

  End Class

End Namespace
