' Resets stored "highest number" counters for one entity from the data already in its tables: it
' reads the maximum journal number, student movement line, allocation reference and movement batch
' number from entity-suffixed tables and writes them back, to SALFMSC, SMMFMSC or the LD object.
' Process drives the steps in a fixed order, and each Set_ method has its own Try/Catch that logs
' and swallows errors, so one failed step does not stop the next. Every SQL statement is built by
' adding strings to an XElement and reading back its Value, which joins the text in order. SqlText
' escapes values placed inside quoted literals, while SqlName strips the pieces that are glued
' into table names.
Imports CYTERIA.BO.LA
Imports velvatix.BO
Imports velvatix.Helper

Public Class IntegrityProcessing

    ''' <summary>
    ''' The entity's BD ledgers come first, then the fixed ledgers "A" and "H", student movements,
    ''' allocations and finally movement batches. The outer Catch only sees failures from the BD
    ''' lookup or from logging, because each step catches its own errors.
    ''' </summary>
    Public Shared Sub Process(ByVal EntityCode As String)
        Try
            TextLogger.Log("Initialize Data Integrity for {0}", EntityCode)
            For Each bd As BDInfo In BDInfoList.GetBDInfoListOfEntity(EntityCode)
                IntegrityProcessing.Set_MaxJournalNumber(EntityCode, bd.Code)
            Next
            ' With "A" the table read is SALFLDG plus the entity, since Set_MaxJournalNumber turns
            ' "A" into "L"; with "H" it is SAHFLDG plus the entity.
            IntegrityProcessing.Set_MaxJournalNumber(EntityCode, "A")
            IntegrityProcessing.Set_MaxStudentMomevemntNumber(EntityCode)

            IntegrityProcessing.Set_MaxJournalNumber(EntityCode, "H")
            IntegrityProcessing.Set_MaxAllocationNumber(EntityCode)
            'End of Finance Part
            IntegrityProcessing.Set_MaxBatchNo(EntityCode)
            'End of Stock Part
            TextLogger.Flush("LanletecCSM")
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    Private Shared Function SqlText(ByVal value As String) As String
        ' Doubles single quotes so the value stays inside a '...' literal, for example O'Neil
        ' becomes O''Neil.
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    Private Shared Function SqlName(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        ' Keeps only letters, digits and underscores, because the result is pasted straight into a
        ' table name, for example "ab-1 x" becomes "ab1x".
        Return New String(value.Where(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c).ToArray())
    End Function

    Private Shared Sub Set_MaxJournalNumber(ByVal Entity As String, ByVal Ledger As String)

        Try
            ' The pieces are added with no separators, so "SA", the ledger part, "FLDG" and the
            ' entity join into one table name, for example ledger "B" and entity "X1" read
            ' SABFLDGX1.
            Dim scriptCheck As XElement = New XElement(<Script></Script>)
            scriptCheck.Add("SELECT MAX([JRNAL_NO]) FROM SA")
            ' Replace changes every "A" in the ledger code, not only a code that is exactly "A",
            ' so a code such as "BA" reads from table SABLFLDG.
            scriptCheck.Add(SqlName(Ledger.Replace("A", "L")))
            scriptCheck.Add("FLDG")
            scriptCheck.Add(SqlName(Entity))
            Dim strScript As String = scriptCheck.Value
            Dim jrnalNo As Integer = SQLCommander.GetScalarInteger(strScript, "")

            scriptCheck = New XElement(<Script></Script>)
            ' This is an upsert keyed on D_BASE and A_B. If a row already exists, only HIGH_JRNAL
            ' is updated. Otherwise a row is inserted, and the other columns get the fixed values
            ' shown.
            scriptCheck.Add(vbLf + "IF EXISTS (SELECT [D_BASE] FROM [SALFMSC] WHERE ([D_BASE] = '")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("') AND ([A_B] = '")
            scriptCheck.Add(SqlText(Ledger))
            scriptCheck.Add("'))")
            scriptCheck.Add(vbLf + vbTab + "BEGIN")
            scriptCheck.Add(vbLf + vbTab + vbTab + "UPDATE    SALFMSC")
            scriptCheck.Add(vbLf + vbTab + vbTab + "SET              HIGH_JRNAL = '")
            ' Pads to at least seven digits, for example 42 becomes "0000042". A longer number is
            ' written in full and is not cut.
            scriptCheck.Add(String.Format("{0:0000000}", jrnalNo))
            scriptCheck.Add("'")
            scriptCheck.Add(vbLf + vbTab + vbTab + "WHERE     ([D_BASE] =  '")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("') AND ([A_B] = '")
            scriptCheck.Add(SqlText(Ledger))
            scriptCheck.Add("') ")
            scriptCheck.Add(vbLf + vbTab + "END")
            scriptCheck.Add(vbLf + "ELSE")
            scriptCheck.Add(vbLf + vbTab + "BEGIN")
            scriptCheck.Add(vbLf + vbTab + vbTab + "INSERT INTO [SALFMSC] ")
            scriptCheck.Add(vbLf + vbTab + vbTab + "([D_BASE], [A_B], [HIGH_JRNAL], [HIGH_CLRDN], [VERSION], [LANG_CODE], [FIRST_ROUGH_JNL])")
            scriptCheck.Add(vbLf + vbTab + vbTab + "VALUES")
            scriptCheck.Add(vbLf + vbTab + vbTab + "('")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("','")
            scriptCheck.Add(SqlText(Ledger))
            scriptCheck.Add("',  '")
            scriptCheck.Add(String.Format("{0:0000000}", jrnalNo))
            scriptCheck.Add("', '00000', '420', '01', '')")
            scriptCheck.Add(vbLf + vbTab + "END" + vbLf)
            strScript = scriptCheck.Value
            SQLCommander.RunInsertUpdate(strScript, "")
            ' Reached only when both the read and the write complete without throwing, so a logged
            ' value means the control row was written.
            TextLogger.Log("Set Max Journal Number for Ledger {0} to {1}", Ledger, jrnalNo)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try


    End Sub

    Private Shared Sub Set_MaxStudentMomevemntNumber(ByVal Entity As String)
        Dim strScript As String
        Dim scriptCheck As XElement
        Dim studentMovementNo As Integer
        Try
            scriptCheck = New XElement(<Script></Script>)
            ' Reads the highest LINE_NO in the entity's psmSTMOV table, limited to the current
            ' SchoolID. The result is stored in SALFMSC under ledger code 'S'.
            scriptCheck.Add("SELECT MAX([LINE_NO]) FROM psmSTMOV")
            scriptCheck.Add(SqlName(Entity))
            scriptCheck.Add(" WHERE (SchoolID = '")
            scriptCheck.Add(SqlText(CYTERIA.BO.psmContext.SchoolID()))
            scriptCheck.Add("')")
            strScript = scriptCheck.Value
            studentMovementNo = SQLCommander.GetScalarInteger(strScript, "")

            scriptCheck = New XElement(<Script></Script>)
            scriptCheck.Add(vbLf + "IF EXISTS (SELECT [D_BASE] FROM [SALFMSC] WHERE ([D_BASE] = '")
            scriptCheck.Add(SqlText(Entity))
            ' Uses the same SALFMSC upsert as the journal numbers, with A_B fixed to 'S'.
            scriptCheck.Add("') AND ([A_B] = 'S'))")
            scriptCheck.Add(vbLf + vbTab + "BEGIN")
            scriptCheck.Add(vbLf + vbTab + vbTab + "UPDATE    SALFMSC")
            scriptCheck.Add(vbLf + vbTab + vbTab + "SET              HIGH_JRNAL = '")
            scriptCheck.Add(String.Format("{0:0000000}", studentMovementNo))
            scriptCheck.Add("'")
            scriptCheck.Add(vbLf + vbTab + vbTab + "WHERE     ([D_BASE] =  '")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("') AND ([A_B] = 'S') ")
            scriptCheck.Add(vbLf + vbTab + "END")
            scriptCheck.Add(vbLf + "ELSE")
            scriptCheck.Add(vbLf + vbTab + "BEGIN")
            scriptCheck.Add(vbLf + vbTab + vbTab + "INSERT INTO [SALFMSC] ")
            scriptCheck.Add(vbLf + vbTab + vbTab + "([D_BASE], [A_B], [HIGH_JRNAL], [HIGH_CLRDN], [VERSION], [LANG_CODE], [FIRST_ROUGH_JNL])")
            scriptCheck.Add(vbLf + vbTab + vbTab + "VALUES")
            scriptCheck.Add(vbLf + vbTab + vbTab + "('")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("','S',  '")
            scriptCheck.Add(String.Format("{0:0000000}", studentMovementNo))
            scriptCheck.Add("', '00000', '420', '01', '')")
            scriptCheck.Add(vbLf + vbTab + "END" + vbLf)
            strScript = scriptCheck.Value
            SQLCommander.RunInsertUpdate(strScript, "")
            TextLogger.Log("Set Max student movement Number to {0}", studentMovementNo)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try


    End Sub

    Private Shared Sub Set_MaxAllocationNumber(ByVal Entity As String)
        Dim strScript As String
        Dim scriptCheck As XElement
        Dim allocationNo As Integer
        Try
            scriptCheck = New XElement(<Script></Script>)
            ' Reads SALFLDG plus the entity. Unlike the other steps, the result goes onto the LD
            ' object returned by GetLD and is stored through SaveAllocReference, not through a SQL
            ' upsert here.
            scriptCheck.Add("SELECT MAX([ALLOC_REF]) FROM SALFLDG")
            scriptCheck.Add(SqlName(Entity))
            strScript = scriptCheck.Value
            allocationNo = SQLCommander.GetScalarInteger(strScript, "")
            Dim ledgerDef As LD = CYTERIA.BO.LA.LD.GetLD
            ledgerDef.NextAllocationReference = allocationNo
            ledgerDef.SaveAllocReference()
            TextLogger.Log("Set Max allocation reference to {0}", allocationNo)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try


    End Sub

    Private Shared Sub Set_MaxBatchNo(ByVal Entity As String)
        Dim strScript As String
        Dim scriptCheck As XElement
        Dim batchNo As Integer
        Try
            scriptCheck = New XElement(<Script></Script>)
            scriptCheck.Add("SELECT MAX(BATCH_NO) FROM SMMFMOV")
            scriptCheck.Add(SqlName(Entity))
            strScript = scriptCheck.Value
            batchNo = SQLCommander.GetScalarInteger(strScript, "")
            scriptCheck = New XElement(<Script></Script>)
            ' SMMFMSC is keyed on D_BASE alone, so each entity has a single HIGH_BATCH value.
            scriptCheck.Add(vbLf + "IF EXISTS (SELECT [D_BASE] FROM [SMMFMSC] WHERE [D_BASE] = '")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("')")
            scriptCheck.Add(vbLf + "BEGIN ")
            scriptCheck.Add(vbLf + "   Update [SMMFMSC] ")
            scriptCheck.Add(vbLf + "   SET  [HIGH_BATCH] = '")
            ' Pads to five digits, for example 42 becomes "00042", unlike the seven-digit journal
            ' counters.
            scriptCheck.Add(String.Format("{0:00000}", batchNo))
            scriptCheck.Add("'")
            scriptCheck.Add(vbLf + "   WHERE ([D_BASE] = '")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("')")
            scriptCheck.Add(vbLf + "END ")
            scriptCheck.Add(vbLf + "ELSE")
            scriptCheck.Add(vbLf + "   BEGIN")
            scriptCheck.Add(vbLf + "   INSERT INTO [SMMFMSC]")
            scriptCheck.Add(vbLf + "    ([D_BASE],[VERSION],[HIGH_BATCH],[HIGH_USAGE],[LANGUAGE_CODE] )")
            scriptCheck.Add(vbLf + "   VALUES ('")
            scriptCheck.Add(SqlText(Entity))
            scriptCheck.Add("', 420, '")
            scriptCheck.Add(String.Format("{0:00000}", batchNo))
            scriptCheck.Add("', 00000,'') ")
            scriptCheck.Add(vbLf + "END" + vbLf)
            strScript = scriptCheck.Value
            SQLCommander.RunInsertUpdate(strScript, "")
            TextLogger.Log("Set Max movement batch number for entity {0} to {1}", Entity, batchNo)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

End Class
