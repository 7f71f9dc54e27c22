Namespace SQLBuilder
''' <summary>
''' One join of an addin table, read from a row of its FromText: the code it joins from and the
''' table it looks up.
''' </summary>
<Serializable()> _
Friend Class AddinJoin
  Friend _fromcode As String
  Friend _lookup As String

  Friend ReadOnly Property IsValid() As Boolean
    Get
      Return Not String.IsNullOrEmpty(_fromcode) AndAlso Not String.IsNullOrEmpty(_lookup)
    End Get
  End Property
End Class
End Namespace
