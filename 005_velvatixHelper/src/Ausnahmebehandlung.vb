Public Class VariableNotFoundException
  Inherits Exception
  Public Sub New(ByVal variableName As String, Optional ByVal innerException As Exception = Nothing)
    ' The looked-up text must keep the {0} placeholder, or the name is dropped.
    MyBase.New(String.Format(ResStr("{0} was not found"), variableName), innerException)
    Me.VariableName = variableName
  End Sub

  ''' <summary>
  ''' Keeps the raw name so handlers can read it without parsing the localized message.
  ''' </summary>
  Public ReadOnly VariableName As String
End Class

''' <summary>
''' Every method always throws and never returns. Permission failures raise SecurityException,
''' Invalid raises the CSLA ValidationException, and the rest raise plain Exception, so callers
''' can catch by type.
''' </summary>
Public Class ExceptionThower
  ''' <summary>
  ''' Sicherheits-Exception werfen - Fehlende Berechtigung
  ''' </summary>
  Public Shared Sub NoAccess(ByVal Action As String)
    Throw New System.Security.SecurityException(String.Format(ResStr("NOACCESS"), ResStr(Leaf(Action))))
  End Sub

  ''' <summary>
  ''' Sicherheits-Exception werfen - Fehlende Berechtigung
  ''' </summary>
  Public Shared Sub NoAdding(ByVal ClassType As String)
    ' The class type is itself looked up, so the message shows its localized name.
    Throw New System.Security.SecurityException(String.Format(ResStr("NOADDING"), ResStr(ClassType)))
  End Sub

  ''' <summary>
  ''' Sicherheits-Exception werfen - Fehlende Berechtigung
  ''' </summary>
  Public Shared Sub NoDelete(ByVal ClassType As String)
    Throw New System.Security.SecurityException(String.Format(ResStr("NODELETING"), ResStr(ClassType)))
  End Sub

  ''' <summary>
  ''' Sicherheits-Exception werfen - Fehlende Berechtigung
  ''' </summary>
  Public Shared Sub NoEdit(ByVal ClassType As String)
    Throw New System.Security.SecurityException(String.Format(ResStr("NOEDITING"), ResStr(ClassType)))
  End Sub

  ''' <summary>
  ''' Sicherheits-Exception werfen
  ''' </summary>
  Public Shared Sub SecurityStop(ByVal ResKey As String)
    Throw New System.Security.SecurityException(ResStr(ResKey))
  End Sub

  ''' <summary>
  ''' Exception werfen - Is nicht dirty
  ''' </summary>
  Public Shared Sub NotDirty(ByVal item As String)
    ' The item goes in as given, without lookup.
    Throw New Exception(String.Format(ResStr("NOTDIRTY"), item))
  End Sub

  ''' <summary>
  ''' Exception werfen - nicht Valid
  ''' </summary>
  Public Shared Sub Invalid(ByVal item As String)
    Throw New Csla.Validation.ValidationException(String.Format(ResStr("INVALID"), item))
  End Sub

  ''' <summary>
  ''' Exception werfen - nicht Valid
  ''' </summary>
  Public Shared Sub Invalid(ByVal format As String, ByVal ParamArray params() As Object)
    ' The format is used as given, without lookup. String.Format throws FormatException if it
    ' names more placeholders than params supplies.
    Throw New Csla.Validation.ValidationException(String.Format(format, params))
  End Sub

  ''' <summary>
  ''' Exception werfen - Businessregel hindert an
  ''' </summary>
  Public Shared Sub BusinessRuleStop(ByVal ResKey As String)
    Throw New Exception(ResStr(ResKey))
  End Sub

  ''' <summary>
  ''' Exception werfen - Businessregel hindert an
  ''' </summary>
  Public Shared Sub BusinessRuleStop(ByVal format As String, ByVal ParamArray params() As Object)
    Throw New Exception(String.Format(format, params))
  End Sub
End Class
