' Stand-in for Csla: Csla.Data (null-safe data reader, object-to-table adapter, property mapper).
Namespace Csla.Data

  ''' <summary>Reads columns by name; a NULL reads as the empty value of the column's type.</summary>
  Public Class SafeDataReader
    Implements IDisposable

    Private ReadOnly _reader As IDataReader

    Public Sub New(ByVal dataReader As IDataReader)
      _reader = dataReader
    End Sub

    Private Function ValueOf(ByVal name As String) As Object
      Dim value As Object = _reader.GetValue(_reader.GetOrdinal(name))
      Return If(TypeOf value Is DBNull, Nothing, value)
    End Function

    Public Function Read() As Boolean
      Return _reader.Read()
    End Function

    Public Function NextResult() As Boolean
      Return _reader.NextResult()
    End Function

    Public Function GetString(ByVal name As String) As String
      Return If(Convert.ToString(ValueOf(name)), String.Empty)
    End Function

    Public Function GetInt32(ByVal name As String) As Integer
      Return Convert.ToInt32(ValueOf(name))
    End Function

    Public Function GetInt16(ByVal name As String) As Short
      Return Convert.ToInt16(ValueOf(name))
    End Function

    Public Function GetDecimal(ByVal name As String) As Decimal
      Return Convert.ToDecimal(ValueOf(name))
    End Function

    Public Function GetBoolean(ByVal name As String) As Boolean
      Return Convert.ToBoolean(ValueOf(name))
    End Function

    Public Function GetDateTime(ByVal name As String) As Date
      Return Convert.ToDateTime(ValueOf(name))
    End Function

    Public Function GetGuid(ByVal name As String) As Guid
      Dim value As Object = ValueOf(name)
      Return If(value Is Nothing, Guid.Empty, If(TypeOf value Is Guid, DirectCast(value, Guid), New Guid(value.ToString())))
    End Function

    Public Function GetSmartDate(ByVal name As String) As SmartDate
      Return GetSmartDate(name, True)
    End Function

    ''' <summary>A NULL gives an empty date, the smallest or the largest by minIsEmpty.</summary>
    Public Function GetSmartDate(ByVal name As String, ByVal minIsEmpty As Boolean) As SmartDate
      Dim value As Object = ValueOf(name)
      If value Is Nothing Then Return New SmartDate(minIsEmpty)
      Return New SmartDate(Convert.ToDateTime(value), minIsEmpty)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
      _reader.Dispose()
    End Sub

  End Class

  ''' <summary>Copies business objects into a DataTable: one column a public property, one row an object.</summary>
  Public Class ObjectAdapter

    Public Sub Fill(ByVal dataSet As DataSet, ByVal tableName As String, ByVal source As Object)
      If Not dataSet.Tables.Contains(tableName) Then dataSet.Tables.Add(tableName)
      Fill(dataSet.Tables(tableName), source)
    End Sub

    ''' <summary>Adds a row for the object, or one for each item of a list, and any missing column.</summary>
    Public Sub Fill(ByVal table As DataTable, ByVal source As Object)
      If source Is Nothing Then Return
      Dim items As IEnumerable = If(TypeOf source Is IEnumerable AndAlso Not TypeOf source Is String, DirectCast(source, IEnumerable), New Object() {source})
      For Each item As Object In items
        Dim row As DataRow = table.NewRow()
        For Each p In item.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
          If Not p.CanRead OrElse p.GetIndexParameters().Length > 0 Then Continue For
          If Not table.Columns.Contains(p.Name) Then table.Columns.Add(p.Name, ColumnType(p.PropertyType))
          Dim value As Object = p.GetValue(item, Nothing)
          Dim column As DataColumn = table.Columns(p.Name)
          If value Is Nothing Then
            row(column) = DBNull.Value
          ElseIf column.DataType Is GetType(String) Then
            row(column) = value.ToString()
          Else
            row(column) = value
          End If
        Next
        table.Rows.Add(row)
      Next
    End Sub

    ''' <summary>Simple values keep their type; any other value is shown as its text.</summary>
    Private Shared Function ColumnType(ByVal propertyType As Type) As Type
      Dim t As Type = If(Nullable.GetUnderlyingType(propertyType), propertyType)
      If t.IsEnum Then t = [Enum].GetUnderlyingType(t)
      If t.IsPrimitive OrElse t Is GetType(Decimal) OrElse t Is GetType(Date) OrElse t Is GetType(Guid) Then Return t
      Return GetType(String)
    End Function

  End Class

  Public NotInheritable Class DataMapper

    Private Sub New()
    End Sub

    ''' <summary>Sets a public property by name, converting the value to the property's type.</summary>
    Public Shared Sub SetPropertyValue(ByVal target As Object, ByVal propertyName As String, ByVal value As Object)
      Dim p As PropertyInfo = target.GetType().GetProperty(propertyName, BindingFlags.Public Or BindingFlags.Instance)
      If p Is Nothing Then Throw New ArgumentException(propertyName & " is not a property of " & target.GetType().Name)
      Dim t As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
      If value Is Nothing OrElse TypeOf value Is DBNull Then
        value = Nothing
      ElseIf t.IsEnum Then
        value = [Enum].Parse(t, value.ToString())
      ElseIf Not t.IsInstanceOfType(value) Then
        value = Convert.ChangeType(value, t)
      End If
      p.SetValue(target, value, Nothing)
    End Sub

  End Class

End Namespace
