Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Runs the program's own T-SQL text. The second argument of each call is a connection string;
''' an empty one means the program's database (Database.LanletecConnection).
''' </summary>
Public Class SQLCommander

    Public Shared Function Extract(ByVal sql As String, Optional ByVal conStr As String = "") As DataTable
        Return CType(Execute(sql, conStr, SQLMode.DataTable), DataTable)
    End Function

    ''' <summary>Runs each batch of a script, the batches split on lines GO_Splitter; returns the rows they affected.</summary>
    Public Shared Function RunInsertUpdate(ByVal sql As String, ByVal conStr As String) As Integer
        Return CInt(Execute(sql, conStr, SQLMode.Update))
    End Function

    Public Shared Function GetScalarInteger(ByVal sql As String, ByVal conStr As String) As Integer
        Return CInt(Execute(sql, conStr, SQLMode.Int))
    End Function

    Public Shared Function GetScalarDecimal(ByVal sql As String, ByVal conStr As String) As Decimal
        Return CDec(Execute(sql, conStr, SQLMode.Dec))
    End Function

    Public Shared Function GetScalarString(ByVal sql As String, ByVal conStr As String) As String
        Return CStr(Execute(sql, conStr, SQLMode.Str))
    End Function

    Private Shared Function Execute(ByVal sql As String, ByVal conStr As String, ByVal mode As SQLMode) As Object
        Using cn As New SqlConnection(If(String.IsNullOrEmpty(conStr), Helper.Database.LanletecConnection, conStr))
            cn.Open()
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandText = sql
                Select Case mode
                    Case SQLMode.DataTable
                        Dim table As New DataTable
                        Using da As New SqlDataAdapter(cm)
                            da.Fill(table)
                        End Using
                        Return table
                    Case SQLMode.Update
                        Dim rows As Integer = 0
                        For Each batch As String In Regex.Split(sql, "^\s*GO_Splitter\s*$", RegexOptions.Multiline)
                            If String.IsNullOrEmpty(batch.Trim) Then Continue For
                            cm.CommandText = batch
                            rows += cm.ExecuteNonQuery()
                        Next
                        Return rows
                    Case Else
                        ' A query that finds nothing, or NULL, gives 0, or an empty string.
                        Dim value As Object = cm.ExecuteScalar
                        If value Is Nothing OrElse IsDBNull(value) Then Return If(mode = SQLMode.Str, CObj(String.Empty), 0)
                        Return value
                End Select
            End Using
        End Using
    End Function

End Class
