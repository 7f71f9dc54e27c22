' Keeps one shared table of distinct ANAL_T6 codes from the current BE's ledger rows whose item is
' marked F or whose ANAL_T8 ends in F, and answers whether a student code is in it. The table
' reloads only when empty, when ResetCache is passed, or after InvalidateCache.
Imports QDBO
<Serializable()> _
Public Class StudentListHasFeeCollected
    Private Shared dt As DataTable
    Private Sub New()
        'no one should create an instance of this class
    End Sub
    Private Shared Function GetStudentPaidFee(Optional ByVal ResetCache As Boolean = False) As DataTable
        If dt Is Nothing OrElse ResetCache Then
            Dim script As String = <script>
SELECT DISTINCT [ANAL_T6] AS STCODE 
FROM SALFLDG<%= velvatix.Helper.Context.velvatixContext.CurrentBECode() %> LDG LEFT OUTER JOIN SSRFITM IR ON LDG.ANAL_T8 = IR.ITEM_CODE AND IR.SUN_DB = '<%= velvatix.Helper.Context.velvatixContext.CurrentBECode() %>'
WHERE (IR.PROCESS_COMP = 'F') OR (LDG.ANAL_T8 LIKE '%F')
                                    </script>.Value.Trim
            dt = velvatix.BO.SQLCommander.Extract(script, "")
            dt.PrimaryKey = New DataColumn() {dt.Columns(0)}
        End If
        Return dt
    End Function

    Public Shared Function ContainsStCode(ByVal stCode As String, Optional ByVal ResetCache As Boolean = False) As Boolean
        ' Codes sorting below C10 as strings, such as B99 or C09, count as paid without a query.
        If stCode < "C10" Then Return True
        Return GetStudentPaidFee(ResetCache).Rows.Contains(key:=stCode.Trim)
    End Function
    Public Shared Sub InvalidateCache()
        dt = Nothing
    End Sub
End Class
