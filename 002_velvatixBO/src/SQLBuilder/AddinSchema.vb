Namespace SQLBuilder

''' <summary>
''' The add-in tables: the live query schemas (QDA) that users define on their own tables, listed
''' beside the program's tables.
''' </summary>
Public Class AddinSchema

  Public Shared Function GetAllAddinTableInfo() As List(Of TableInfo)
    Return (From info As QDAInfo In QDAInfoList.GetQDAInfoList Where info.Live
            Select New TableInfo With {._table = info.Code, ._description = info.Description, ._module = info.LookUp, ._isAddin = True}).ToList
  End Function

End Class

End Namespace
