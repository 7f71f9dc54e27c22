Namespace Global.CYTERIA.BO

''' <summary>
''' Turns a list of objects into a DataTable for reports and exports: a column for each public
''' property, a row for each object. Callers in CYTERIA.BO and CYTERIA.UI name it there; it stands
''' here because velvatix.BO's QDAInfoList uses it too.
''' </summary>
Public Class ObjectShredder(Of T)

  Public Function Shred(ByVal source As IEnumerable(Of T), ByVal table As DataTable, ByVal options As LoadOption) As DataTable
    If table Is Nothing Then table = New DataTable(GetType(T).Name)
    Call New Csla.Data.ObjectAdapter().Fill(table, source)
    Return table
  End Function

  ''' <summary>One object as a one-row table.</summary>
  Public Function ShredSingle(ByVal item As T, ByVal table As DataTable, ByVal options As LoadOption) As DataTable
    Return Shred(New T() {item}, table, options)
  End Function

End Class

End Namespace
