' Stand-in for FlexCel.XlsAdapter of the FlexCel spreadsheet library: the xls and xlsx workbook,
' whose work is done by ExcelFile over NPOI.
Imports FlexCel.Core

Namespace FlexCel.XlsAdapter

    Public Class XlsFile
        Inherits ExcelFile

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Sub New(ByVal allowOverwritingFiles As Boolean)
            MyBase.New(allowOverwritingFiles)
        End Sub
    End Class

End Namespace
