Imports velvatix.Helper
''' <summary>
''' The field layout of a class's packed data columns (SUN_DATA, KEY_FIELDS ...): the resource
''' SCHEMA followed by the class name (SCHEMAMD for MD), a list of field elements read once
''' into ClassField items. A field is found by its id in any case, as VB names are.
''' </summary>
Friend NotInheritable Class ClassSchema(Of T)

    Friend Shared ReadOnly _fieldList As List(Of ClassField) = ReadSchema()

    Private Shared Function ReadSchema() As List(Of ClassField)
        Dim resName As String = "SCHEMA" & GetType(T).Name.ToUpper
        Dim xml As String = My.Resources.ResourceManager.GetString(resName)
        If xml Is Nothing Then Throw New ArgumentException(String.Format("No schema resource {0}", resName))
        Return (From f In XElement.Parse(xml).<field> Select New ClassField(f)).ToList
    End Function

    Public Shared Function GetSubData(ByVal fieldId As String, ByVal data As String) As String
        Dim f As ClassField = GetField(fieldId)
        Return Mid(StrUtilities.Nz(data, String.Empty), f.Start, f.Len)
    End Function

    Public Shared Sub SetSubData(ByVal fieldId As String, ByVal value As String, ByRef data As String)
        Dim f As ClassField = GetField(fieldId)
        If data Is Nothing Then data = String.Empty
        Str.Fill(data, f.Start, f.Len, value, " "c)
    End Sub

    Private Shared Function GetField(ByVal fieldId As String) As ClassField
        For Each f As ClassField In _fieldList
            If f.FieldID.Equals(fieldId, StringComparison.OrdinalIgnoreCase) Then Return f
        Next
        Throw New ArgumentException(String.Format("{0} has no field {1}", GetType(T).Name, fieldId))
    End Function

End Class
