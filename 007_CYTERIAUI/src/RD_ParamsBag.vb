''' <summary>
''' What a screen hands to DGUI (SendCmd "DGUI") to preview a report: the code of the report
''' definition and its data (a list of tables, a table, a journal, a list of lines or a query).
''' </summary>
Public Class RD_ParamsBag
    Public Property RdCode As String
    Public Property Data As Object
End Class
