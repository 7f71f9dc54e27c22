' Loads alias-to-origin string pairs from an XML resource into a read-only name/value list and
' keeps one shared instance for all callers. GetAliases fills the cache on first use through
' DataPortal, and GetOriginFromAlias looks names up in it. InvalidateCache drops the cache so the
' next call reloads.
Imports System.IO
Imports System.Xml
Imports Csla

Namespace SQLBuilder

<Serializable()> _
Friend Class Aliases
  Inherits NameValueListBase(Of String, String)

#Region "Constant"

  ''' <summary>
  ''' Resource key. It is upper-cased before lookup, so the resource must be stored under the
  ''' upper-case form.
  ''' </summary>
  Const AliasDefinition As String = "_ALIAS"
  Private Const XML_Row As String = "row"
  ' Use to read Alias Definition in Resources    05/12/09

  Private Const XML_Alias As String = "alias"
  Private Const XML_Origin As String = "origin"

#End Region

  Private Sub New()
    ' prevent direct creation of a new Alias list
  End Sub

  ''' <summary>
  ''' Shared cache. Only GetAliases sets it and only InvalidateCache clears it. If a fetch throws,
  ''' it stays Nothing and the next call retries.
  ''' </summary>
  Private Shared _list As Aliases

#Region " Factory Methods "

  ''' <summary>
  ''' The first call fetches through DataPortal. Later calls return the same instance until
  ''' InvalidateCache runs.
  ''' </summary>
  Public Shared Function GetAliases() As Aliases
    If _list Is Nothing Then
      _list = DataPortal.Fetch(Of Aliases)(New Criteria(GetType(Aliases)))
    End If
    Return _list
  End Function

  Public Shared Sub InvalidateCache()
    _list = Nothing
  End Sub

  Friend Shared Function GetOriginFromAlias(ByVal _alias As String) As String
    ' Names that are not aliases pass through unchanged. For example, if the list maps "A" to "B",
    ' then "A" returns "B" and "C" returns "C". Both GetAliases calls return the same cached list.
    Return If(GetAliases().ContainsKey(_alias), GetAliases().Value(_alias), _alias)
  End Function

#End Region

#Region " Data Access "

  <RunLocal()> _
  Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
    ' A read-only list cannot be added to, so it is unlocked and change events are muted while
    ' rows load. Both are then restored in reverse order.
    Me.RaiseListChangedEvents = False
    Me.IsReadOnly = False

    ExecuteFetch(criteria)

    Me.IsReadOnly = True
    Me.RaiseListChangedEvents = True
  End Sub

  'Getting data from .rex 
  Private Sub ExecuteFetch(ByVal criteria As Object)
    Dim FName As String = String.Empty
    Dim FDesc As String = String.Empty
    Try
      Using sr As New IO.StringReader(CStr(My.Resources.ResourceManager.GetObject(AliasDefinition.ToUpper)))
        Using xr As XmlTextReader = New XmlTextReader(sr)
          While xr.Read
            ' Only "row" elements count. A missing alias or origin attribute gives Nothing from
            ' GetAttribute, and that value is added as is.
            If (xr.NodeType = XmlNodeType.Element) And (xr.Name = XML_Row) Then
              FName = xr.GetAttribute(XML_Alias)
              FDesc = xr.GetAttribute(XML_Origin)
              Me.Add(New NameValuePair(FName, FDesc))
            End If
          End While
        End Using
      End Using
    Catch ex As Exception
      ' Any failure, such as a missing resource or malformed XML, surfaces as one exception naming
      ' the upper-cased resource key.
      Throw New Exception("Can not read schema " + AliasDefinition.ToUpper)
    End Try
  End Sub

#End Region

End Class
End Namespace
