''' <summary>
''' The permission dictionary: one row per permission key (a type name, or a type name and an
''' action), in the order of the characters that follow the header of a role's permission string.
''' </summary>
Friend Class OPDictionary

    Private Shared _ids As List(Of String)

    Friend Shared ReadOnly Property Dictionary() As String
        Get
            Return My.Resources.OPDictionary
        End Get
    End Property

    ''' <summary>The 0-based place of the key's character in the permission string; -1 for a key the dictionary lacks.</summary>
    Friend Shared Function Position(ByVal action As String) As Integer
        If _ids Is Nothing Then
            _ids = (From row In XElement.Parse(Dictionary).Elements("row") Select row.@id.ToUpper).ToList
        End If
        Dim i As Integer = _ids.IndexOf(action)
        If i < 0 Then Return -1
        Return TableSchema.FieldStart(PS.OP.RES_SchemaOP, "_data") - 1 + i
    End Function

End Class
