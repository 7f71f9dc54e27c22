Imports Csla

Namespace SQLBuilder

''' <summary>
''' Where the tables of a query come from: for a table code the text that names its table in the
''' FROM clause, and for a sub-table code under its parent ("PARENT\CODE") the JOIN that brings it
''' in. The program's tables are the rows of the _JOINS resource (code, parent, join); an add-in
''' table (QDA) is its FromText's lookup. In the text {0} stands for the parent's alias and {1}
''' for the table's own alias, its code.
''' </summary>
<Serializable()> _
Friend Class Joins
  Inherits NameValueListBase(Of String, String)

  Private Const JoinDefinition As String = "_JOINS"

  Private Shared _list As Joins

  Private Sub New()
  End Sub

  Public Shared Function GetJoins() As Joins
    If _list Is Nothing Then _list = DataPortal.Fetch(Of Joins)(New Criteria(GetType(Joins)))
    Return _list
  End Function

  Public Shared Sub InvalidateCache()
    _list = Nothing
  End Sub

  Friend Shared Function GetJoinClause(ByVal parent As String, ByVal leaf As String) As String
    Dim key As String = If(String.IsNullOrEmpty(parent), leaf, parent & "\" & leaf)
    If Not GetJoins.ContainsKey(key) Then Throw New ArgumentException(String.Format("No join is defined for {0}", key))
    Return String.Format(GetJoins.Value(key), parent, leaf)
  End Function

  <RunLocal()> _
  Protected Overrides Sub DataPortal_Fetch(ByVal criteria As Object)
    RaiseListChangedEvents = False
    IsReadOnly = False
    For Each row As XElement In XElement.Parse(My.Resources.ResourceManager.GetString(JoinDefinition)).Elements("row")
      Dim key As String = If(String.IsNullOrEmpty(row.@parent), row.@code, row.@parent & "\" & row.@code)
      Add(New NameValuePair(key, row.@join))
    Next
    For Each info As QDAInfo In QDAInfoList.GetQDAInfoList
      For Each join As AddinJoin In info.GetAddinJoins
        If Not ContainsKey(join._fromcode) Then Add(New NameValuePair(join._fromcode, join._lookup & " [{1}]"))
      Next
    Next
    IsReadOnly = True
    RaiseListChangedEvents = True
  End Sub

End Class

End Namespace
