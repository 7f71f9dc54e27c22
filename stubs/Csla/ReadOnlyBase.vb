' Stand-in for Csla: read-only business objects and commands.
Namespace Csla

  ''' <summary>A read-only business object whose identity (GetIdValue) gives ToString and Equals.</summary>
  <Serializable()> _
  Public MustInherit Class ReadOnlyBase(Of T As ReadOnlyBase(Of T))

    Protected Overridable Function GetIdValue() As Object
      Return Nothing
    End Function

    ''' <summary>No caller declares authorization rules, so every property may be read.</summary>
    Public Function CanReadProperty(ByVal propertyName As String, ByVal throwOnFalse As Boolean) As Boolean
      Return True
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing OrElse obj.GetType() IsNot Me.GetType() Then Return False
      Dim id As Object = GetIdValue()
      If id Is Nothing Then Return ReferenceEquals(Me, obj)
      Return id.Equals(DirectCast(obj, ReadOnlyBase(Of T)).GetIdValue())
    End Function

    Public Overrides Function GetHashCode() As Integer
      Dim id As Object = GetIdValue()
      Return If(id Is Nothing, MyBase.GetHashCode(), id.GetHashCode())
    End Function

    Public Overrides Function ToString() As String
      Dim id As Object = GetIdValue()
      Return If(id Is Nothing, MyBase.ToString(), id.ToString())
    End Function

  End Class

  ''' <summary>A unit of work run through DataPortal.Execute, which calls its DataPortal_Execute.</summary>
  <Serializable()> _
  Public MustInherit Class CommandBase

    Protected Overridable Sub DataPortal_Execute()
      Throw New NotSupportedException(Me.GetType().Name & " does not execute.")
    End Sub

  End Class

End Namespace
