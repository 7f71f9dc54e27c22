Imports System.Text
Imports System.Data
Imports System.IO
Imports velvatix.Helper.Context

''' <summary>
''' Accumulates timestamped lines in one shared buffer and appends them to a daily file. Most Log
''' overloads flush at once, while Log(dictionary), Debug(dictionary) and the formatted Debug only
''' buffer until the next flush.
''' </summary>
Public Class TextLogger

    Private Shared _content As StringBuilder = Nothing
    Private Shared _fileName As String = "Log.txt"

    ''' <summary>
    ''' Creates the shared buffer lazily, so callers never see Nothing.
    ''' </summary>
    Private Shared Function Content() As StringBuilder
        If _content Is Nothing Then _content = New StringBuilder
        Return _content
    End Function

    ''' <summary>
    ''' Appends the buffer to MyDocuments\&lt;ProductCode&gt;\Log\&lt;yyyyMMdd&gt;_Log.txt, creating
    ''' the folder when it is missing. It then starts a fresh buffer so each line is written only
    ''' once. An empty ProductCode falls back to the default.
    ''' </summary>
    Public Shared Sub Flush(Optional ByVal ProductCode As String = "LanletecCSM")
        If String.IsNullOrEmpty(ProductCode) Then ProductCode = "LanletecCSM"
        Dim myFileSys = My.Computer.FileSystem
        Dim logDIR = myFileSys.CombinePath(myFileSys.SpecialDirectories.MyDocuments, ProductCode & "\Log")
        If Not myFileSys.DirectoryExists(logDIR) Then myFileSys.CreateDirectory(logDIR)
        logDIR = myFileSys.CombinePath(logDIR, Today.ToSunDate & "_" & _fileName)
        myFileSys.WriteAllText(logDIR, Content.ToString, True)
        myFileSys = Nothing
        _content = New StringBuilder
    End Sub

    Public Shared Function Text() As String
        Return Content.ToString
    End Function

    Public Shared Sub Log(ByVal msg As String)
        Content.AppendLine(Now.ToString & ": " & msg)
        Flush()
    End Sub

    Public Shared Sub Log(ByVal format As String, ByVal ParamArray params() As Object)
        Content.AppendLine(Now.ToString & ": " & String.Format(format, params))
        Flush()
    End Sub

    Public Shared Sub Log(ByVal ex As Exception)
        ' Only the outer exception's message and stack trace are logged; inner exceptions are not
        ' walked.
        Content.AppendLine(Now.ToString & ": " & ex.Message)
        Content.AppendLine(Now.ToString & ": " & ex.StackTrace)
        Flush()
    End Sub

    Public Shared Sub Log(ByVal table As DataTable)
        Try
            ' Each Log call inside this method flushes by itself. The Finally flush covers
            ' exceptions and early exits; for a Nothing table it runs after "No Data" is already
            ' written and so appends nothing.
            If table Is Nothing Then
                Log("No Data")
                Exit Sub
            End If

            Dim colCount As Integer = table.Columns.Count
            Log("Start Table {0}:", New Object() {table.TableName})
            Log(String.Join(" | ", (From col As DataColumn In table.Columns Select col.ColumnName).ToArray))

            For Each row As DataRow In table.Rows
                Dim record As New List(Of String)
                For i As Integer = 0 To colCount - 1
                    ' DBNull and Nothing cells become empty strings, so each row keeps one field
                    ' per column.
                    record.Add(DNz(row(i), String.Empty))
                Next
                Log(String.Join(" | ", record.ToArray))
            Next
            Log("End Table")
        Finally


            Flush()
        End Try
    End Sub

    Public Shared Sub Log(ByVal dic As Dictionary(Of String, String))
        ' Only buffered; the text reaches the file at the next Flush, whether called directly or
        ' by another Log overload.
        Content.AppendLine(Now.ToString & ": " & dic.DumpToString)
    End Sub


    Public Shared Sub Debug(ByVal format As String, ByVal ParamArray params() As Object)
        ' Unlike the Debug overloads taking a string or a table, this one only buffers.
        If velvatixContext.DebugMode Then Content.AppendLine(Now.ToString & ": " & String.Format(format, params))
    End Sub
    Public Shared Sub Debug(ByVal dic As Dictionary(Of String, String))
        If velvatixContext.DebugMode Then Log(dic)
    End Sub

    Public Shared Sub Debug(ByVal msg As String)
        If velvatixContext.DebugMode Then Log(msg)
    End Sub


    Public Shared Sub Debug(ByVal table As DataTable)
        If velvatixContext.DebugMode Then Log(table)
    End Sub


End Class
