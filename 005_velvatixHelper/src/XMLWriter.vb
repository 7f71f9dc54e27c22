Imports System.Data
Imports System.Xml
Public Class XMLWriter
    Const STR_StartElement = "velvatixData",
    STR_Row = "row"

    ''' <summary>
    ''' Writes one "row" element per data row under a "velvatixData" root, one attribute per column;
    ''' throws if the table is Nothing or the file name is empty.
    ''' </summary>
    Shared Sub WriteTable2XMLFile(ByVal table As DataTable, ByVal Xfile As String, Optional ByVal WriteEmptyColumns As Boolean = True)

        If table Is Nothing Then
            Throw New Exception(SatResourceProxy.ResStr("NoExportingData"))
        End If
        If String.IsNullOrEmpty(Xfile) Then
            Throw New Exception(SatResourceProxy.ResStr("XfileNameIsEmpty"))
        End If

        ' A Nothing encoding makes the writer emit UTF-8 with no encoding declaration; an existing
        ' file at Xfile is overwritten.
        Dim xmlTextWriter As New XmlTextWriter(Xfile, Nothing)

        With xmlTextWriter
          Try
            .Formatting = Formatting.Indented
            .WriteStartDocument(False)
            ' The DOCTYPE takes the table's TableName, so rename the table to change it.
            .WriteDocType(table.TableName, Nothing, Nothing, Nothing)
            .WriteStartElement(STR_StartElement)


            ' A table with no rows still yields a file holding only the empty root element.
            For Each r As DataRow In table.Rows
                .WriteStartElement(STR_Row, Nothing)

                For C As Integer = 0 To table.Columns.Count - 1
                    ' Write everything if WriteEmptyColumns is true
                    If WriteEmptyColumns = True Then
                        ' DBNull.ToString returns an empty string, so null cells become empty
                        ' attributes here.
                        .WriteAttributeString(table.Columns(C).ColumnName, r(C).ToString())
                    Else
                        ' Write the column only if it is not empty
                        If Not (String.IsNullOrEmpty(r(C).ToString())) Then

                            ' Reached only when ToString is non-empty, so DBNull never reaches
                            ' this call.
                            .WriteAttributeString(table.Columns(C).ColumnName, r(C).ToString())

                        End If
                    End If


                Next
                'end for each column
                .WriteEndElement()
            Next
            'end For each r is table rows
            .WriteEndElement()
            ' Close releases the file handle; without it the file stays locked.
            .Flush()
          Finally
            .Close()
          End Try
        End With


    End Sub
End Class
