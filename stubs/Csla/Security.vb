' Stand-in for Csla: Csla.Security, the base of the program's principal.
Imports System.Security.Principal

Namespace Csla.Security

  ''' <summary>A principal around the program's own identity.</summary>
  <Serializable()> _
  Public Class BusinessPrincipalBase
    Implements IPrincipal

    Private ReadOnly _identity As IIdentity

    Protected Sub New(ByVal identity As IIdentity)
      _identity = identity
    End Sub

    Public ReadOnly Property Identity() As IIdentity Implements IPrincipal.Identity
      Get
        Return _identity
      End Get
    End Property

    Public Overridable Function IsInRole(ByVal role As String) As Boolean Implements IPrincipal.IsInRole
      Return False
    End Function

  End Class

End Namespace
