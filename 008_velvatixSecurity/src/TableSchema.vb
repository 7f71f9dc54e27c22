Imports System.Collections.ObjectModel

''' <summary>
''' The field layouts of the fixed-width records kept in SUN_DATA. A schema is a string resource
''' of the part that uses it (schemaOD here, SCHEMACD in CYTERIA.BO ...): an XML list of
''' field elements with id, type, start (1-based), len, required and regex.
''' </summary>
Public Class TableSchema

    Private Shared ReadOnly _schemas As New Dictionary(Of String, Collection(Of Field))

    Public Shared Function GetTableSchema(ByVal schemaName As String) As Collection(Of Field)
        SyncLock _schemas
            If Not _schemas.ContainsKey(schemaName) Then
                Dim fields As New Collection(Of Field)
                Using dr As New Xml.XmlTextReader(New IO.StringReader(SchemaXml(schemaName)))
                    While dr.Read
                        If dr.NodeType = Xml.XmlNodeType.Element AndAlso dr.Name = "field" Then fields.Add(Field.GetField(dr))
                    End While
                End Using
                _schemas(schemaName) = fields
            End If
            Return _schemas(schemaName)
        End SyncLock
    End Function

    Public Shared Function FieldStart(ByVal schemaName As String, ByVal fieldId As String) As Integer
        Return GetField(schemaName, fieldId).Start
    End Function

    Public Shared Function GetSubData(ByVal schemaName As String, ByVal fieldId As String, ByVal data As String) As String
        Dim f As Field = GetField(schemaName, fieldId)
        Return Mid(Helper.StrUtilities.Nz(data, String.Empty), f.Start, f.Len).TrimEnd
    End Function

    Public Shared Sub SetSubData(ByVal schemaName As String, ByVal fieldId As String, ByVal value As String, ByRef data As String)
        Dim f As Field = GetField(schemaName, fieldId)
        Helper.Str.Fill(data, f.Start, f.Len, value, " "c)
    End Sub

    Private Shared Function GetField(ByVal schemaName As String, ByVal fieldId As String) As Field
        For Each f As Field In GetTableSchema(schemaName)
            If f.FieldID = fieldId Then Return f
        Next
        Throw New ArgumentException(String.Format("{0} has no field {1}", schemaName, fieldId))
    End Function

    ''' <summary>The schema resource of that name, in whichever loaded part holds it.</summary>
    Private Shared Function SchemaXml(ByVal schemaName As String) As String
        For Each asm As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
            If asm.IsDynamic Then Continue For
            For Each res As String In asm.GetManifestResourceNames()
                If res.EndsWith(".Resources.resources") Then
                    Dim xml As String = New Resources.ResourceManager(res.Substring(0, res.Length - ".resources".Length), asm).GetString(schemaName)
                    If xml IsNot Nothing Then Return xml
                End If
            Next
        Next
        Throw New ArgumentException(String.Format("No schema resource {0}", schemaName))
    End Function

End Class
