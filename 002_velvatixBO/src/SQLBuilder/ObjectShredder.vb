Namespace Global.CYTERIA.BO

''' <summary>
''' Turns a list of objects into a DataTable for reports and exports: a column for each public
''' property of T, also for an empty list, and a row for each object. Callers in CYTERIA.BO and
''' CYTERIA.UI name it there; it stands here because velvatix.BO's QDAInfoList uses it too.
''' </summary>
Public Class ObjectShredder(Of T)

  Public Function Shred(ByVal source As IEnumerable(Of T), ByVal table As DataTable, ByVal options As LoadOption) As DataTable
    If table Is Nothing Then table = New DataTable(GetType(T).Name)
    For Each p In GetType(T).GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
      If Not p.CanRead OrElse p.GetIndexParameters().Length > 0 OrElse table.Columns.Contains(p.Name) Then Continue For
      Dim t As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
      If t.IsEnum Then t = [Enum].GetUnderlyingType(t)
      table.Columns.Add(p.Name, If(t.IsPrimitive OrElse t Is GetType(Decimal) OrElse t Is GetType(Date) OrElse t Is GetType(Guid), t, GetType(String)))
    Next
    Call New Csla.Data.ObjectAdapter().Fill(table, source)
    Return table
  End Function

  ''' <summary>One object as a one-row table.</summary>
  Public Function ShredSingle(ByVal item As T, ByVal table As DataTable, ByVal options As LoadOption) As DataTable
    Return Shred(New T() {item}, table, options)
  End Function

End Class

End Namespace
