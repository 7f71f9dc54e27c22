' Moves journal rows that are staged in a per-user pair of tables (a main table and an _EXT table)
' into the matching ledger tables, whose names come from the ledger code and the current business
' entity code. CheckTemporaryTable stops with a business-rule error while either staging table
' still holds rows. CommitInsert appends every staged row, and CommitInsertUpdate updates rows
' whose journal number and line already exist and inserts the rest. Both commit methods run on the
' caller's connection, write the main table before the extension table, empty each staging table
' in the same batch that reads it, and return only the main batch's count.
Imports velvatix.BO
Imports velvatix.Helper
Imports System.Xml.Linq

Namespace LA
Public Class LedgerPosting

    ''' <summary>
    ''' There is one staging table per user: user code "AB" gives velvatix_TEMPLDGAB, and the extension
    ''' table adds _EXT.
    ''' </summary>
    Private Shared Function GetTemporaryTableName() As String
        Return String.Format("velvatix_TEMPLDG{0}", velvatix.Helper.Context.velvatixContext.CurrentUserCode)
    End Function

    ''' <summary>
    ''' This is the extension-table partner of GetTemporaryTableName, and it is derived from the
    ''' same current user code, so both names always belong to the same user.
    ''' </summary>
    Private Shared Function GetTemporaryExtTableName() As String
        Return String.Format("velvatix_TEMPLDG{0}_EXT", velvatix.Helper.Context.velvatixContext.CurrentUserCode)
    End Function

    ''' <summary>
    ''' Adds the row counts of the main and extension staging tables; any nonzero total means rows
    ''' are still waiting to be posted.
    ''' </summary>
    Private Shared Function TransactionsInProgress() As Integer
        Dim linq As XElement
        Dim checkin As String
        Dim checkinExt As String

        Dim TblName As String = GetTemporaryTableName()
        ' The XML literal serves as a multi-line string. Value returns its text with the table
        ' name already substituted.
        linq = <script> select count(*) FROM <%= TblName %></script>
        checkin = linq.Value

        TblName = GetTemporaryExtTableName()
        linq = <script> select count(*) FROM <%= TblName %></script>
        checkinExt = linq.Value
        Return SQLCommander.GetScalarInteger(checkin, "") + SQLCommander.GetScalarInteger(checkinExt, "")
    End Function

    ''' <summary>
    ''' Returns every row of the main staging table only; the extension table is not read here.
    ''' </summary>
    Shared Function GetTemporaryTable() As DataTable
        Dim linq As XElement
        Dim script As String
        Dim dr As DataTable

        linq = <script>SELECT * FROM <%= GetTemporaryTableName() %></script>
        script = linq.Value
        dr = SQLCommander.Extract(script, "")
        ' The table name is set so that the result carries a readable title wherever it is shown.
        dr.TableName = "Temporary Table for Ledger Posting"
        Return dr

    End Function

    Shared Function ClearAllocationTemporaryTable() As Integer
        Dim linq As XElement
        Dim script As String
        ' Both tables are emptied in one batch, with the extension table first.
        linq = <script> DELETE FROM <%= GetTemporaryExtTableName() %>
                                   DELETE FROM <%= GetTemporaryTableName() %></script>
        script = linq.Value
        Return SQLCommander.RunInsertUpdate(script, "")
    End Function
    Public Shared Sub CheckTemporaryTable()
        Dim t As Integer = TransactionsInProgress()
        ' The resource string is formatted with the pending row total, so a count of 3 reads
        ' "There is 3 transaction(s)...".
        If t <> 0 Then ExceptionThower.BusinessRuleStop(velvatix.Helper.SatResourceProxy.ResStr("There is {0} transaction(s) still in posting process. Please contact your admin"), t)
    End Sub
    Friend Shared Function CommitInsert(ByVal toEntity As String, toLedger As String, ByVal cn As Data.SqlClient.SqlConnection) As Integer
        ' Every "A" in the ledger code becomes "L" before it is placed between "SA" and "FLDG",
        ' followed by the business entity code. With entity code XYZ, ledger "A" gives SALFLDGXYZ
        ' and ledger "C" gives SACFLDGXYZ.
        Dim ledgerQ As String = String.Format("SA{0}FLDG{1}", toLedger.Replace("A", "L"), velvatix.Helper.Context.velvatixContext.CurrentBECode())
        Dim ledgerQExt As String
        Dim temp As String = GetTemporaryTableName()
        Dim recCount As Integer = 0
        Using cmd = cn.CreateCommand
            Dim linq As XElement
            Dim script As String

            ' SELECT IU.* maps columns by position, so the staging table must hold exactly these
            ' columns in exactly this order. The DELETE afterwards empties the staging table, so
            ' the same rows cannot be posted twice.
            linq = <script>

-- INSERT
INSERT INTO <%= ledgerQ %> (
	[ACCNT_CODE],
	[PERIOD],
	[TRANS_DATE],
	[JRNAL_NO],
	[JRNAL_LINE],
	[AMOUNT],
	[D_C],
	[ALLOCATION],
	[JRNAL_TYPE],
	[JRNAL_SRCE],
	[TREFERENCE],
	[DESCRIPTN],
	[ENTRY_DATE],
	[ENTRY_PRD],
	[DUE_DATE],
	[ALLOC_REF],
	[ALLOC_DATE],
	[ALLOC_PERIOD],
	[ASSET_IND],
	[ASSET_CODE],
	[ASSET_SUB],
	[CONV_CODE],
	[CONV_RATE],
	[OTHER_AMT],
	[OTHER_DP],
	[CLEARDOWN],
	[REVERSAL],
	[LOSS_GAIN],
	[ROUGH_FLAG],
	[IN_USE_FLAG],
	[ANAL_T0],
	[ANAL_T1],
	[ANAL_T2],
	[ANAL_T3],
	[ANAL_T4],
	[ANAL_T5],
	[ANAL_T6],
	[ANAL_T7],
	[ANAL_T8],
	[ANAL_T9],
	[POSTING_DATE],
	[ALLOC_IN_PROGRESS],
	[HOLD_REF],
	[HOLD_OP_ID])
SELECT IU.*
FROM  <%= temp %> IU
	
--clear temporary table
DELETE FROM <%= temp %>
                 </script>
            script = linq.Value
            cmd.CommandType = CommandType.Text
            ' Trim removes the blank lines that the literal's layout leaves at both ends of the
            ' batch text.
            cmd.CommandText = script.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            ' The count is what ExecuteNonQuery reports for the whole batch, and that batch
            ' includes the DELETE as well as the INSERT.
            recCount = cmd.ExecuteNonQuery()
        End Using

        ' This is the same name as the main ledger table with _EXT appended, so ledger "A" with
        ' entity XYZ gives SALFLDGXYZ_EXT.
        ledgerQExt = String.Format("SA{0}FLDG{1}_EXT", toLedger.Replace("A", "L"), velvatix.Helper.Context.velvatixContext.CurrentBECode())
        Dim tempExt As String = GetTemporaryExtTableName()
        Using cmd = cn.CreateCommand
            Dim linq As XElement
            Dim script As String

            ' This batch follows the same positional SELECT IU.* rule as the main insert, against
            ' this list of extension columns, and it also clears its staging table afterwards.
            linq = <script>

-- INSERT
INSERT INTO <%= ledgerQExt %> (
	[ACCNT_CODE],
	[PERIOD],
	[TRANS_DATE],
	[JRNAL_NO],
	[JRNAL_LINE],
	[REPORT_RATE],
	[REPORT_OPERATOR],
	[REPORT_AMT],
	[MEMO_AMT],
	[CV4_AMT],
	[CV4_CONV_RATE],
	[CV4_OPERATOR],
	[CV4_DP],
	[CV5_CONV_CODE],
	[CV5_AMT],
	[CV5_CONV_RATE],
	[CV5_OPERATOR],
	[CV5_DP],
	[SPLIT_ORIG_LINE],
	[VCHR_NUM],
	[ALLOC_ID],
	[DOC_1_DATETIME],
	[DOC_2_DATETIME],
	[DOC_3_DATETIME],
	[DOC_4_DATETIME],
	[DOC_NUM_PREF_1],
	[DOC_NUMBER_1],
	[DOC_NUM_PREF_2],
	[DOC_NUMBER_2],
	[DOC_NUM_PREF_3],
	[DOC_NUMBER_3],
	[DOC_NUM_PREF_4],
	[DOC_NUMBER_4],
	[EXT_DESC0],
	[EXT_DESC1],
	[EXT_DESC2],
	[EXT_DESC3],
	[EXT_DESC4],
	[EXT_DATE0],
	[EXT_DATE1],
	[EXT_DATE2],
	[EXT_DATE3],
	[EXT_DATE4],
	[LAST_CHANGE_DATETIME],
	[ORIGINATED_DATETIME])
SELECT IU.*
FROM  <%= tempExt %> IU
	
--clear temporary table
DELETE FROM <%= tempExt %>
                 </script>
            script = linq.Value
            cmd.CommandType = CommandType.Text
            cmd.CommandText = script.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            ' The extension batch's row count is not kept; the caller only receives the main
            ' table's count.
            cmd.ExecuteNonQuery()
        End Using
        Return recCount
    End Function

    ''' <summary>
    ''' Takes the same table names and returns the same kind of count as CommitInsert. The
    ''' difference is that staged rows whose key already exists in the ledger overwrite those rows
    ''' instead of being added again.
    ''' </summary>
    Friend Shared Function CommitInsertUpdate(ByVal toEntity As String, toLedger As String, ByVal cn As Data.SqlClient.SqlConnection) As Integer
        Dim ledgerQ As String = String.Format("SA{0}FLDG{1}", toLedger.Replace("A", "L"), velvatix.Helper.Context.velvatixContext.CurrentBECode())
        Dim ledgerQExt As String
        Dim temp As String = GetTemporaryTableName()
        Dim recCount As Integer = 0
        Using cmd = cn.CreateCommand
            Dim linq As XElement
            Dim script As String

            ' The UPDATE runs before the INSERT. The LEFT JOIN with a non-null D.JRNAL_NO acts as
            ' an inner join, so only rows already in the ledger are overwritten. The INSERT then
            ' takes only staged rows that have no match. Because of this order, each staged row is
            ' either updated or inserted, never both. Staged rows that share an unmatched key are
            ' all inserted.
            linq = <script>

--UPDATED ROWS
UPDATE <%= ledgerQ %> 
SET 
	[ACCNT_CODE] = 	IU.[ACCNT_CODE],
	[PERIOD] = 	IU.[PERIOD],
	[TRANS_DATE] = 	IU.[TRANS_DATE],
	[JRNAL_NO] = 	IU.[JRNAL_NO],
	[JRNAL_LINE] = 	IU.[JRNAL_LINE],
	[AMOUNT] =	IU.[AMOUNT],
	[D_C] =		IU.[D_C],
	[ALLOCATION] =	IU.[ALLOCATION],
	[JRNAL_TYPE] =	IU.[JRNAL_TYPE],
	[JRNAL_SRCE] =	IU.[JRNAL_SRCE],
	[TREFERENCE] =	IU.[TREFERENCE],
	[DESCRIPTN] =	IU.[DESCRIPTN],
	[ENTRY_DATE] =	IU.[ENTRY_DATE],
	[ENTRY_PRD] =	IU.[ENTRY_PRD],
	[DUE_DATE] =	IU.[DUE_DATE],
	[ALLOC_REF] =	IU.[ALLOC_REF],
	[ALLOC_DATE] =	IU.[ALLOC_DATE],
	[ALLOC_PERIOD]= IU.[ALLOC_PERIOD],
	[ASSET_IND] =	IU.[ASSET_IND],
	[ASSET_CODE] =	IU.[ASSET_CODE],
	[ASSET_SUB] =	IU.[ASSET_SUB],
	[CONV_CODE] =	IU.[CONV_CODE],
	[CONV_RATE] =	IU.[CONV_RATE],
	[OTHER_AMT] =	IU.[OTHER_AMT],
	[OTHER_DP] =	IU.[OTHER_DP],
	[CLEARDOWN] =	IU.[CLEARDOWN],
	[REVERSAL] =	IU.[REVERSAL],
	[LOSS_GAIN] =	IU.[LOSS_GAIN],
	[ROUGH_FLAG] =	IU.[ROUGH_FLAG],
	[IN_USE_FLAG] =	IU.[IN_USE_FLAG],
	[ANAL_T0] =	IU.[ANAL_T0],
	[ANAL_T1] =	IU.[ANAL_T1],
	[ANAL_T2] =	IU.[ANAL_T2],
	[ANAL_T3] =	IU.[ANAL_T3],
	[ANAL_T4] =	IU.[ANAL_T4],
	[ANAL_T5] =	IU.[ANAL_T5],
	[ANAL_T6] =	IU.[ANAL_T6],
	[ANAL_T7] =	IU.[ANAL_T7],
	[ANAL_T8] =	IU.[ANAL_T8],
	[ANAL_T9] =	IU.[ANAL_T9],
	[POSTING_DATE] = IU.[POSTING_DATE],
	[ALLOC_IN_PROGRESS] =	IU.[ALLOC_IN_PROGRESS],
	[HOLD_REF] =	IU.[HOLD_REF],
	[HOLD_OP_ID] =	IU.[HOLD_OP_ID]
FROM  <%= temp %> IU
	LEFT OUTER JOIN <%= ledgerQ %> D 
		ON IU.JRNAL_NO = D.JRNAL_NO AND 
		   IU.JRNAL_LINE = D.JRNAL_LINE {T0_CONDITION}
        WHERE(Not D.JRNAL_NO Is NULL)

-- INSERT
INSERT INTO <%= ledgerQ %> (
	[ACCNT_CODE],
	[PERIOD],
	[TRANS_DATE],
	[JRNAL_NO],
	[JRNAL_LINE],
	[AMOUNT],
	[D_C],
	[ALLOCATION],
	[JRNAL_TYPE],
	[JRNAL_SRCE],
	[TREFERENCE],
	[DESCRIPTN],
	[ENTRY_DATE],
	[ENTRY_PRD],
	[DUE_DATE],
	[ALLOC_REF],
	[ALLOC_DATE],
	[ALLOC_PERIOD],
	[ASSET_IND],
	[ASSET_CODE],
	[ASSET_SUB],
	[CONV_CODE],
	[CONV_RATE],
	[OTHER_AMT],
	[OTHER_DP],
	[CLEARDOWN],
	[REVERSAL],
	[LOSS_GAIN],
	[ROUGH_FLAG],
	[IN_USE_FLAG],
	[ANAL_T0],
	[ANAL_T1],
	[ANAL_T2],
	[ANAL_T3],
	[ANAL_T4],
	[ANAL_T5],
	[ANAL_T6],
	[ANAL_T7],
	[ANAL_T8],
	[ANAL_T9],
	[POSTING_DATE],
	[ALLOC_IN_PROGRESS],
	[HOLD_REF],
	[HOLD_OP_ID])
SELECT IU.*
FROM  <%= temp %> IU
	LEFT OUTER JOIN <%= ledgerQ %> D 
		ON IU.JRNAL_NO = D.JRNAL_NO AND 
		   IU.JRNAL_LINE = D.JRNAL_LINE {T0_CONDITION}
WHERE D.JRNAL_NO IS NULL

--clear temporary table
DELETE FROM <%= temp %>
                 </script>
            script = linq.Value
            ' {T0_CONDITION} is plain text inside the literal and is replaced once the string is
            ' built. Only a ledger code of exactly "C" adds ANAL_T0 to the match key; every other
            ' code matches on journal number and line alone.
            If toLedger = "C" Then
                script = script.Replace("{T0_CONDITION}", " AND IU.ANAL_T0 = D.ANAL_T0 ")
            Else
                script = script.Replace("{T0_CONDITION}", String.Empty)
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandText = script.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            recCount = cmd.ExecuteNonQuery()
        End Using

        ' The extension names are built the same way as in CommitInsert, so each main ledger table
        ' is paired with its _EXT table.
        ledgerQExt = String.Format("SA{0}FLDG{1}_EXT", toLedger.Replace("A", "L"), velvatix.Helper.Context.velvatixContext.CurrentBECode())
        Dim tempExt As String = GetTemporaryExtTableName()
        Using cmd = cn.CreateCommand
            Dim linq As XElement
            Dim script As String

            ' This mirrors the main batch: the update of matching extension rows comes first, then
            ' the insert of unmatched ones, then the staging table is emptied.
            linq = <script>

--UPDATED ROWS
UPDATE <%= ledgerQExt %> 
SET 
    [ACCNT_CODE]=IU.[ACCNT_CODE],
    [PERIOD]=IU.[PERIOD],
    [TRANS_DATE]=IU.[TRANS_DATE],
    [JRNAL_NO]=IU.[JRNAL_NO],
    [JRNAL_LINE]=IU.[JRNAL_LINE],
    [REPORT_RATE]=IU.[REPORT_RATE],
    [REPORT_OPERATOR]=IU.[REPORT_OPERATOR],
    [REPORT_AMT]=IU.[REPORT_AMT],
    [MEMO_AMT]=IU.[MEMO_AMT],
    [CV4_AMT]=IU.[CV4_AMT],
    [CV4_CONV_RATE]=IU.[CV4_CONV_RATE],
    [CV4_OPERATOR]=IU.[CV4_OPERATOR],
    [CV4_DP]=IU.[CV4_DP],
    [CV5_CONV_CODE]=IU.[CV5_CONV_CODE],
    [CV5_AMT]=IU.[CV5_AMT],
    [CV5_CONV_RATE]=IU.[CV5_CONV_RATE],
    [CV5_OPERATOR]=IU.[CV5_OPERATOR],
    [CV5_DP]=IU.[CV5_DP],
    [SPLIT_ORIG_LINE]=IU.[SPLIT_ORIG_LINE],
    [VCHR_NUM]=IU.[VCHR_NUM],
    [ALLOC_ID]=IU.[ALLOC_ID],
    [DOC_1_DATETIME]=IU.[DOC_1_DATETIME],
    [DOC_2_DATETIME]=IU.[DOC_2_DATETIME],
    [DOC_3_DATETIME]=IU.[DOC_3_DATETIME],
    [DOC_4_DATETIME]=IU.[DOC_4_DATETIME],
    [DOC_NUM_PREF_1]=IU.[DOC_NUM_PREF_1],
    [DOC_NUMBER_1]=IU.[DOC_NUMBER_1],
    [DOC_NUM_PREF_2]=IU.[DOC_NUM_PREF_2],
    [DOC_NUMBER_2]=IU.[DOC_NUMBER_2],
    [DOC_NUM_PREF_3]=IU.[DOC_NUM_PREF_3],
    [DOC_NUMBER_3]=IU.[DOC_NUMBER_3],
    [DOC_NUM_PREF_4]=IU.[DOC_NUM_PREF_4],
    [DOC_NUMBER_4]=IU.[DOC_NUMBER_4],
    [EXT_DESC0]=IU.[EXT_DESC0],
    [EXT_DESC1]=IU.[EXT_DESC1],
    [EXT_DESC2]=IU.[EXT_DESC2],
    [EXT_DESC3]=IU.[EXT_DESC3],
    [EXT_DESC4]=IU.[EXT_DESC4],
    [EXT_DATE0]=IU.[EXT_DATE0],
    [EXT_DATE1]=IU.[EXT_DATE1],
    [EXT_DATE2]=IU.[EXT_DATE2],
    [EXT_DATE3]=IU.[EXT_DATE3],
    [EXT_DATE4]=IU.[EXT_DATE4],
    [LAST_CHANGE_DATETIME]=IU.[LAST_CHANGE_DATETIME],
    [ORIGINATED_DATETIME]=IU.[ORIGINATED_DATETIME]
FROM  <%= tempExt %> IU
	LEFT OUTER JOIN <%= ledgerQExt %> D 
		ON IU.JRNAL_NO = D.JRNAL_NO AND 
		   IU.JRNAL_LINE = D.JRNAL_LINE {T0_CONDITION}
        WHERE(Not D.JRNAL_NO Is NULL)

-- INSERT
INSERT INTO <%= ledgerQExt %> (
	[ACCNT_CODE],
	[PERIOD],
	[TRANS_DATE],
	[JRNAL_NO],
	[JRNAL_LINE],
	[REPORT_RATE],
	[REPORT_OPERATOR],
	[REPORT_AMT],
	[MEMO_AMT],
	[CV4_AMT],
	[CV4_CONV_RATE],
	[CV4_OPERATOR],
	[CV4_DP],
	[CV5_CONV_CODE],
	[CV5_AMT],
	[CV5_CONV_RATE],
	[CV5_OPERATOR],
	[CV5_DP],
	[SPLIT_ORIG_LINE],
	[VCHR_NUM],
	[ALLOC_ID],
	[DOC_1_DATETIME],
	[DOC_2_DATETIME],
	[DOC_3_DATETIME],
	[DOC_4_DATETIME],
	[DOC_NUM_PREF_1],
	[DOC_NUMBER_1],
	[DOC_NUM_PREF_2],
	[DOC_NUMBER_2],
	[DOC_NUM_PREF_3],
	[DOC_NUMBER_3],
	[DOC_NUM_PREF_4],
	[DOC_NUMBER_4],
	[EXT_DESC0],
	[EXT_DESC1],
	[EXT_DESC2],
	[EXT_DESC3],
	[EXT_DESC4],
	[EXT_DATE0],
	[EXT_DATE1],
	[EXT_DATE2],
	[EXT_DATE3],
	[EXT_DATE4],
	[LAST_CHANGE_DATETIME],
	[ORIGINATED_DATETIME])
SELECT IU.*
FROM  <%= tempExt %> IU
	LEFT OUTER JOIN <%= ledgerQExt %> D 
		ON IU.JRNAL_NO = D.JRNAL_NO AND 
		   IU.JRNAL_LINE = D.JRNAL_LINE {T0_CONDITION}
WHERE D.JRNAL_NO IS NULL

--clear temporary table
DELETE FROM <%= tempExt %>
                 </script>
            script = linq.Value
            ' For ledger "C" the extension rows match on DOC_NUM_PREF_4, not ANAL_T0, because the
            ' extension table's column list has no ANAL_T0.
            If toLedger = "C" Then
                script = script.Replace("{T0_CONDITION}", " AND IU.DOC_NUM_PREF_4 = D.DOC_NUM_PREF_4 ")
            Else
                script = script.Replace("{T0_CONDITION}", String.Empty)
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandText = script.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            cmd.ExecuteNonQuery()
        End Using
        ' As in CommitInsert, the result covers the main table's batch only.
        Return recCount
    End Function

End Class
End Namespace
