' Builds the predefined query definitions and raw SQL text used for ledger, movement and inventory
' lookups. The QD builders share one pattern: create an instance with SysNewQD and a system
' identifier, let a MakeUp helper set its description, its AnalQ0 root and the selected columns,
' then attach filter Fields whose FilterFrom/FilterTo carry preset or caller-supplied bounds. The
' string builders return SQL templates. Some of them substitute the {XXX} and {LLL} placeholders
' from velvatixContext themselves. Others return them untouched, and the caller must then replace
' {XXX} and any {@...} tokens before running the text.
Namespace SQLBuilder

''' <summary>
''' Holds only Shared members and nested classes, so it keeps no state between calls. Every builder
''' returns a fresh QD, so callers can change the result without affecting later calls.
''' </summary>
Public Class QDFactory
    ''' <summary>
    ''' Turns an existing QD into a ledger query that selects "*" rather than a column list. It is
    ''' shared by the journal, ledger and single-value ledger builders. A Nothing argument is
    ''' ignored silently rather than raising an error.
    ''' </summary>
    Public Shared Sub MakeUp_LedgerQuery(ByRef _QD As velvatix.BO.SQLBuilder.QD)
        If _QD Is Nothing Then Exit Sub
        With _QD
            .Descriptn = "System Query - Ledger"
            .AnalQ0 = "LA"
            .Share = False
            ' Every field path in the ledger builders starts with "LA\", which matches the AnalQ0
            ' value set just above. The empty first, third and fourth Field arguments leave those
            ' settings blank for this column.
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "*", "", "", False))
        End With
    End Sub

    ''' <summary>
    ''' Same header as MakeUp_LedgerQuery, but it lists the ledger columns one by one instead of
    ''' using "*". Being Private, its only caller in this class is BuildAccountInquiry. Callers that
    ''' need every column should use MakeUp_LedgerQuery instead.
    ''' </summary>
    Private Shared Sub MakeUp_LABase(ByRef _QD As velvatix.BO.SQLBuilder.QD)
        If _QD Is Nothing Then Exit Sub
        With _QD
            .Descriptn = "System Query - Ledger"
            .AnalQ0 = "LA"
            .Share = False
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "LA\ACCNT_CODE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\PERIOD", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\TRANS_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\JRNAL_NO", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\JRNAL_LINE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\AMOUNT", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\D_C", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ALLOCATION", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\JRNAL_TYPE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\JRNAL_SRCE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\TREFERENCE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\DESCRIPTN", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ENTRY_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ENTRY_PRD", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\DUE_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ALLOC_REF", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ALLOC_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ALLOC_PERIOD", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ASSET_IND", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ASSET_CODE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ASSET_SUB", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\CONV_CODE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\CONV_RATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\OTHER_AMT", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\OTHER_DP", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\CLEARDOWN", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\REVERSAL", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\LOSS_GAIN", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ROUGH_FLAG", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\IN_USE_FLAG", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T0", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T1", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T2", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T3", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T4", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T5", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T6", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T7", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T8", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ANAL_T9", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\POSTING_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", " LA\ALLOC_IN_PROGRESS", "", "", False))
        End With
    End Sub

    ''' <summary>
    ''' Prepares a QD over the movement root "_ME" with an explicit column list. It is called by
    ''' BuildMovementInquiry, BuildInventoryInquiry, BuildItemInquiry and MakeUp_ICReportBase.
    ''' Changing the columns here therefore changes all four results at once.
    ''' </summary>
    Public Shared Sub MakeUp_MovementQD(ByRef _QD As velvatix.BO.SQLBuilder.QD)
        If _QD Is Nothing Then Exit Sub
        With _QD
            .Descriptn = "System Query - Movements"
            .AnalQ0 = "_ME"
            .Share = False

            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\MM_KEY_ID", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\SEQUENCE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\SERIAL_IDX", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\LINKED_TEXT", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_REF", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_LINE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\LOCATION", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ITEM_CODE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\STATUS", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\RI_IND", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\BATCH_NO", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\BATCH_LINE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\RECPT_REF", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\QUANTITY", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\STD_VALUE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\LAT_VALUE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\AVE_VALUE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\PERIOD", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\UNITS", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_TYPE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\UPDTE_PHYS", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\UPDTE_ORDR", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ALLOC_REF", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\AUDIT_DATE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ID_ENTERED", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ID_ALLOC", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ACCNT_CODE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ASSET_CODE", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ASSET_SUB", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M0", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M1", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M2", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M3", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M4", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M5", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M6", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M7", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M8", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ANAL_M9", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ORIG_LINE_NO", "", "", False))
            .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\PO_VALUE", "", "", False))

        End With
    End Sub

    ''' <summary>
    ''' Account inquiry built on the explicit ledger column list. It has four filters, added in this
    ''' order: PERIOD, ACCNT_CODE, JRNAL_TYPE and JRNAL_SRCE. Each filter is added as the result of
    ''' CloneFilter on a locally built Field, so the local variable is not the object stored in
    ''' Filters.
    ''' </summary>
    Public Shared Function BuildAccountInquiry() As velvatix.BO.SQLBuilder.QD
        Dim QD_AQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSAQ")
        QDFactory.MakeUp_LABase(QD_AQ)
        Dim fP As velvatix.BO.SQLBuilder.Field
        ' The fourth Field argument "SP" and the bounds "C"/"+1" are passed through unchanged.
        ' They are read elsewhere, not in this class.
        fP = New velvatix.BO.SQLBuilder.Field("", "LA\PERIOD", "", "SP", False)
        fP.FilterFrom = "C"
        fP.FilterTo = "+1"
        ' The "0"/"z" bounds on the three filters below are the preset ranges the query starts
        ' with. None of them comes from a caller.
        QD_AQ.Filters.AddField(fP.CloneFilter)

        Dim fA As velvatix.BO.SQLBuilder.Field
        fA = New velvatix.BO.SQLBuilder.Field("", "LA\ACCNT_CODE", "", "", False)
        fA.FilterFrom = "0"
        fA.FilterTo = "z"
        QD_AQ.Filters.AddField(fA.CloneFilter)

        Dim fTy As velvatix.BO.SQLBuilder.Field
        fTy = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_TYPE", "", "", False)
        fTy.FilterFrom = "0"
        fTy.FilterTo = "z"
        QD_AQ.Filters.AddField(fTy.CloneFilter)
        Dim fSr As velvatix.BO.SQLBuilder.Field
        fSr = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_SRCE", "", "", False)
        fSr.FilterFrom = "0"
        fSr.FilterTo = "z"
        QD_AQ.Filters.AddField(fSr.CloneFilter)
        Return QD_AQ
    End Function

    ''' <summary>
    ''' Journal inquiry over all ledger columns (via "*"). It adds PERIOD, TRANS_DATE, JRNAL_NO,
    ''' JRNAL_TYPE and JRNAL_SRCE filters, in that order.
    ''' </summary>
    Public Shared Function BuildJournalInquiry() As velvatix.BO.SQLBuilder.QD
        Dim QD_JQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSJQ")
        QDFactory.MakeUp_LedgerQuery(QD_JQ)

        Dim fP As velvatix.BO.SQLBuilder.Field
        fP = New velvatix.BO.SQLBuilder.Field("", "LA\PERIOD", "", "SP", False)
        fP.FilterFrom = "C"
        fP.FilterTo = "+1"
        QD_JQ.Filters.AddField(fP.CloneFilter)

        Dim TD As velvatix.BO.SQLBuilder.Field
        ' TRANS_DATE is created with the fourth argument "SD" and the bounds "T"/"T".
        ' BuildLedgerInquiry uses the same "SD" argument on this column but with the bounds
        ' "1"/"30".
        TD = New velvatix.BO.SQLBuilder.Field("", "LA\TRANS_DATE", "", "SD", False)
        TD.FilterFrom = "T"
        TD.FilterTo = "T"
        QD_JQ.Filters.AddField(TD.CloneFilter)

        ' The journal number range is preset to "0"–"999999". The bounds are strings, so no
        ' numeric check happens here.
        Dim fAN As velvatix.BO.SQLBuilder.Field
        fAN = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_NO", "", "", False)
        fAN.FilterFrom = "0"
        fAN.FilterTo = "999999"
        QD_JQ.Filters.AddField(fAN.CloneFilter)

        Dim fTy As velvatix.BO.SQLBuilder.Field
        fTy = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_TYPE", "", "", False)
        fTy.FilterFrom = "0"
        fTy.FilterTo = "z"
        QD_JQ.Filters.AddField(fTy.CloneFilter)
        Dim fSr As velvatix.BO.SQLBuilder.Field
        fSr = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_SRCE", "", "", False)
        fSr.FilterFrom = "0"
        fSr.FilterTo = "z"
        QD_JQ.Filters.AddField(fSr.CloneFilter)
        Return QD_JQ
    End Function

    ''' <summary>
    ''' Ledger inquiry that differs from BuildJournalInquiry in two ways. It has no JRNAL_NO filter,
    ''' and its TRANS_DATE bounds are "1"/"30". It reuses the "SYSLQ" identifier, which
    ''' BuildLQByAccount also passes to SysNewQD.
    ''' </summary>
    Public Shared Function BuildLedgerInquiry() As velvatix.BO.SQLBuilder.QD
        Dim QD_LQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSLQ")
        QDFactory.MakeUp_LedgerQuery(QD_LQ)
        Dim fP As velvatix.BO.SQLBuilder.Field
        fP = New velvatix.BO.SQLBuilder.Field("", "LA\PERIOD", "", "SP", False)
        fP.FilterFrom = "C"
        fP.FilterTo = "+1"
        QD_LQ.Filters.AddField(fP.CloneFilter)

        Dim TD As velvatix.BO.SQLBuilder.Field
        ' These bounds are literal strings handed to the Field. Nothing in this class converts
        ' them to days or dates.
        TD = New velvatix.BO.SQLBuilder.Field("", "LA\TRANS_DATE", "", "SD", False)
        TD.FilterFrom = "1"
        TD.FilterTo = "30"
        QD_LQ.Filters.AddField(TD.CloneFilter)

        Dim fTy As velvatix.BO.SQLBuilder.Field
        fTy = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_TYPE", "", "", False)
        fTy.FilterFrom = "0"
        fTy.FilterTo = "z"
        QD_LQ.Filters.AddField(fTy.CloneFilter)
        Dim fSr As velvatix.BO.SQLBuilder.Field
        fSr = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_SRCE", "", "", False)
        fSr.FilterFrom = "0"
        fSr.FilterTo = "z"
        QD_LQ.Filters.AddField(fSr.CloneFilter)
        Return QD_LQ
    End Function

    ''' <summary>
    ''' Ledger query limited to one account code. Only FilterFrom carries the caller's value;
    ''' FilterTo is set to String.Empty.
    ''' </summary>
    Public Shared Function BuildLQByAccount(ByVal AccountCode As String) As velvatix.BO.SQLBuilder.QD
        Dim QD_LQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSLQ")
        MakeUp_LedgerQuery(QD_LQ)


        Dim fA As velvatix.BO.SQLBuilder.Field
        fA = New velvatix.BO.SQLBuilder.Field("", "LA\ACCNT_CODE", "", "", False)
        ' AccountCode is assigned as given, including Nothing. No null check or trimming happens
        ' here.
        fA.FilterFrom = AccountCode
        fA.FilterTo = String.Empty
        ' Unlike the inquiry builders, this passes the Field itself to QD.AddFilter instead of
        ' adding the result of CloneFilter to Filters.
        QD_LQ.AddFilter(fA)

        Return QD_LQ
    End Function

    ''' <summary>
    ''' Ledger query for one asset code. It also adds an ASSET_IND filter with the preset bounds
    ''' "1"/"z". Both filters go through AddFilter.
    ''' </summary>
    Public Shared Function BuildLQByAsset(ByVal AssetCode As String) As velvatix.BO.SQLBuilder.QD
        Dim QD_AQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSSQ")
        MakeUp_LedgerQuery(QD_AQ)


        Dim fA As velvatix.BO.SQLBuilder.Field
        fA = New velvatix.BO.SQLBuilder.Field("", "LA\ASSET_CODE", "", "", False)
        fA.FilterFrom = AssetCode
        fA.FilterTo = String.Empty
        QD_AQ.AddFilter(fA)

        Dim fP As velvatix.BO.SQLBuilder.Field
        ' The variable name fP is reused here for the ASSET_IND filter, not for a period filter.
        fP = New velvatix.BO.SQLBuilder.Field("", "LA\ASSET_IND", "", "", False)
        fP.FilterFrom = "1"
        fP.FilterTo = "z"
        QD_AQ.AddFilter(fP)
        Return QD_AQ
    End Function

    ''' <summary>
    ''' Journal query for one journal number. The value goes into FilterFrom as a string, and
    ''' FilterTo is empty. This builder adds a CloneFilter copy to Filters rather than calling
    ''' AddFilter.
    ''' </summary>
    Public Shared Function BuildLQByJrnalNo(ByVal JrnalNo As String) As velvatix.BO.SQLBuilder.QD
        Dim QD_JQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSJQ")
        MakeUp_LedgerQuery(QD_JQ)

        Dim fAN As velvatix.BO.SQLBuilder.Field
        fAN = New velvatix.BO.SQLBuilder.Field("", "LA\JRNAL_NO", "", "", False)
        fAN.FilterFrom = JrnalNo
        fAN.FilterTo = String.Empty
        QD_JQ.Filters.AddField(fAN.CloneFilter)

        Return QD_JQ
    End Function

    ''' <summary>
    ''' Ledger query for one transaction reference, created under the identifier "SYSLA". Like
    ''' BuildLQByJrnalNo, it adds the filter through Filters.AddField and CloneFilter.
    ''' </summary>
    Public Shared Function BuildLQByTReference(ByVal Treference As String) As velvatix.BO.SQLBuilder.QD
        Dim QD_LQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSLA")
        MakeUp_LedgerQuery(QD_LQ)

        Dim fAN As velvatix.BO.SQLBuilder.Field
        fAN = New velvatix.BO.SQLBuilder.Field("", "LA\TREFERENCE", "", "", False)
        fAN.FilterFrom = Treference
        fAN.FilterTo = String.Empty
        QD_LQ.Filters.AddField(fAN.CloneFilter)

        Return QD_LQ
    End Function

    ''' <summary>
    ''' Returns SQL that sums AMOUNT for each account and period from the ledger table named by the
    ''' SA{LLL}FLDG{XXX} template. For example, rows (X, 1, 50), (X, 1, -20) and (X, 2, 10) produce
    ''' (X, 1, 30) and (X, 2, 10), ordered by account and then period.
    ''' </summary>
    Public Shared Function BuildAccountBalance(Optional ByVal DecoratedWithContext As Boolean = True) As String
        Dim script As String = "SELECT ACCNT_CODE, PERIOD, SUM(AMOUNT) AS [AMOUNT] " & _
               "FROM SA{LLL}FLDG{XXX} GROUP BY ACCNT_CODE, PERIOD ORDER BY ACCNT_CODE, PERIOD"
        ' Substitution is on by default here. JInfoList defaults to off. With False, both
        ' placeholders stay in the string, and the caller must replace them before execution.
        If DecoratedWithContext Then
            script = script.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode())
            ' Every "A" in CurrentLDG becomes "L", not just the first one. For example, a ledger
            ' code "A" with business-entity code "B1" gives the table name SALFLDGB1.
            script = script.Replace("{LLL}", velvatix.Helper.Context.velvatixContext.CurrentLDG.Replace("A", "L"))
        End If

        Return script
    End Function

    ''' <summary>
    ''' Builds movement and inventory queries under the "_ME" root. It also returns SQL templates
    ''' for batch numbers, held movements and movement lines. Members that return raw SQL leave
    ''' {XXX} for the caller to fill, except DeleteHoldMovement_SqlText, which fills it itself.
    ''' </summary>
    Public Class Movement
        ''' <summary>
        ''' Reads the highest batch number stored in the SMMFMSC row whose D_BASE equals {XXX}. The
        ''' caller must replace {XXX}. BuildSQL_UpdateNewBatchNumber writes that same row, so the
        ''' two are used as a read-then-write pair. MAX returns NULL when no matching row exists.
        ''' </summary>
        Public Shared Function BuildSQLHighestBatchNo() As String
            Return _
               "SELECT MAX(HIGH_BATCH) FROM SMMFMSC WHERE ([D_BASE] = '{XXX}')"
        End Function
        ''' <summary>
        ''' Movement inquiry with the column list from MakeUp_MovementQD. Four filters are added in
        ''' this order: MVMNT_TYPE, MVMNT_DATE ("SD", "1"–"31"), MVMNT_REF and BATCH_NO
        ''' ("0"–"99999").
        ''' </summary>
        Public Shared Function BuildMovementInquiry() As velvatix.BO.SQLBuilder.QD
            Dim QD_AQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSIQ")
            QDFactory.MakeUp_MovementQD(QD_AQ)

            Dim fty As velvatix.BO.SQLBuilder.Field
            fty = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_TYPE", "", "", False)
            fty.FilterFrom = "0"
            fty.FilterTo = "z"
            QD_AQ.Filters.AddField(fty.CloneFilter)

            Dim fp As velvatix.BO.SQLBuilder.Field
            fp = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_DATE", "", "SD", False)
            fp.FilterFrom = "1"
            fp.FilterTo = "31"
            QD_AQ.Filters.AddField(fp.CloneFilter)

            Dim fdt As velvatix.BO.SQLBuilder.Field
            fdt = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_REF", "", "", False)
            fdt.FilterFrom = "0"
            fdt.FilterTo = "z"
            QD_AQ.Filters.AddField(fdt.CloneFilter)

            Dim fBN As velvatix.BO.SQLBuilder.Field
            fBN = New velvatix.BO.SQLBuilder.Field("", "_ME\BATCH_NO", "", "", False)
            fBN.FilterFrom = "0"
            fBN.FilterTo = "99999"
            QD_AQ.Filters.AddField(fBN.CloneFilter)
            Return QD_AQ
        End Function

        ''' <summary>
        ''' Same four filters as BuildMovementInquiry. The column set is wider because
        ''' MakeUp_ICReportBase adds the lookup columns after the base movement columns.
        ''' </summary>
        Public Shared Function BuildMovementListing() As velvatix.BO.SQLBuilder.QD
            Dim QD_MQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSMQ")
            ' Called without a qualifier because the method is a Private member of this nested
            ' class.
            MakeUp_ICReportBase(QD_MQ)

            Dim fty As velvatix.BO.SQLBuilder.Field
            fty = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_TYPE", "", "", False)
            fty.FilterFrom = "0"
            fty.FilterTo = "z"
            QD_MQ.Filters.AddField(fty.CloneFilter)

            Dim fp As velvatix.BO.SQLBuilder.Field
            fp = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_DATE", "", "SD", False)
            fp.FilterFrom = "1"
            fp.FilterTo = "31"
            QD_MQ.Filters.AddField(fp.CloneFilter)

            Dim fdt As velvatix.BO.SQLBuilder.Field
            fdt = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_REF", "", "", False)
            fdt.FilterFrom = "0"
            fdt.FilterTo = "z"
            QD_MQ.Filters.AddField(fdt.CloneFilter)

            Dim fBN As velvatix.BO.SQLBuilder.Field
            fBN = New velvatix.BO.SQLBuilder.Field("", "_ME\BATCH_NO", "", "", False)
            fBN.FilterFrom = "0"
            fBN.FilterTo = "99999"
            QD_MQ.Filters.AddField(fBN.CloneFilter)
            Return QD_MQ
        End Function
        ''' <summary>
        ''' Builds the base movement QD first and then appends the extra columns. Because of that
        ''' order, the base columns come first in Selected. Each extra column has a third Field
        ''' argument that supplies a distinct name for the result column.
        ''' </summary>
        Private Shared Sub MakeUp_ICReportBase(ByRef _QD As velvatix.BO.SQLBuilder.QD)
            If _QD Is Nothing Then Exit Sub
            ' The null guard must come before this call, because the With block below would
            ' otherwise dereference Nothing.
            QDFactory.MakeUp_MovementQD(_QD)
            With _QD
                ' Deeper paths such as "_ME\MD\Descriptn" and "_ME\IR\..." go through further
                ' segments below the "_ME" root. The segments are named as they stand.
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\MD\Descriptn", "MVMNT_TYPE_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\DESCRIPTN", "IR_DESCRIPTN", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\DEF_PURCH_PRICE", "IR_DEF_PURCH_PRICE", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\BASE_PRICE1", "IR_BASE_PRICE1", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\BASE_PRICE2", "IR_BASE_PRICE2", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\BASE_PRICE3", "IR_BASE_PRICE3", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\BASE_PRICE4", "IR_BASE_PRICE4", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\UNIT_SALE", "IR_UNIT_SALE", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\UNIT_STOCK", "IR_UNIT_STOCK", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\STD_COST", "IR_STD_COST", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\LAT_COST", "IR_LAT_COST", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\AVE_COST", "IR_AVE_COST", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\DESCRIPTN", "IR_", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I0", "IR_ANAL_I0", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I1", "IR_ANAL_I1", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I2", "IR_ANAL_I2", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I3", "IR_ANAL_I3", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I4", "IR_ANAL_I4", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I5", "IR_ANAL_I5", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I6", "IR_ANAL_I6", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I7", "IR_ANAL_I7", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I8", "IR_ANAL_I8", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\ANAL_I9", "IR_ANAL_I9", "", False))
                ' These ten paths go one segment deeper than the ANAL_I columns above
                ' ("_ME\IR\I0\NAME", and so on). Each gets a name ending in _DESC.
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I0\NAME", "IR_ANAL_I0_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I1\NAME", "IR_ANAL_I1_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I2\NAME", "IR_ANAL_I2_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I3\NAME", "IR_ANAL_I3_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I4\NAME", "IR_ANAL_I4_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I5\NAME", "IR_ANAL_I5_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I6\NAME", "IR_ANAL_I6_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I7\NAME", "IR_ANAL_I7_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I8\NAME", "IR_ANAL_I8_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\IR\I9\NAME", "IR_ANAL_I9_DESC", "", False))
                ' The same pattern for the movement's own ANAL_M0–ANAL_M9 values, reached through
                ' the segments M0–M9.
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M0\NAME", "ANAL_M0_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M1\NAME", "ANAL_M1_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M2\NAME", "ANAL_M2_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M3\NAME", "ANAL_M3_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M4\NAME", "ANAL_M4_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M5\NAME", "ANAL_M5_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M6\NAME", "ANAL_M6_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M7\NAME", "ANAL_M7_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M8\NAME", "ANAL_M8_DESC", "", False))
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\M9\NAME", "ANAL_M9_DESC", "", False))
            End With
        End Sub

        ''' <summary>
        ''' Inventory inquiry with an extra ITEM_CODE filter ("0"–"z"), placed second. The other
        ''' filters match BuildMovementInquiry and are added in the same order after it.
        ''' </summary>
        Public Shared Function BuildInventoryInquiry() As velvatix.BO.SQLBuilder.QD
            Dim QD_NQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSNQ")
            QDFactory.MakeUp_MovementQD(QD_NQ)
            Dim fty As velvatix.BO.SQLBuilder.Field
            fty = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_TYPE", "", "", False)
            fty.FilterFrom = "0"
            fty.FilterTo = "z"
            QD_NQ.Filters.AddField(fty.CloneFilter)

            Dim fA As velvatix.BO.SQLBuilder.Field
            fA = New velvatix.BO.SQLBuilder.Field("", "_ME\ITEM_CODE", "", "", False)
            fA.FilterFrom = "0"
            fA.FilterTo = "z"
            QD_NQ.Filters.AddField(fA.CloneFilter)

            Dim fP As velvatix.BO.SQLBuilder.Field
            fP = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_DATE", "", "SD", False)
            fP.FilterFrom = "1"
            fP.FilterTo = "31"
            QD_NQ.Filters.AddField(fP.CloneFilter)
            Dim fdt As velvatix.BO.SQLBuilder.Field
            fdt = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_REF", "", "", False)
            fdt.FilterFrom = "0"
            fdt.FilterTo = "z"
            QD_NQ.Filters.AddField(fdt.CloneFilter)

            Dim fBN As velvatix.BO.SQLBuilder.Field
            fBN = New velvatix.BO.SQLBuilder.Field("", "_ME\BATCH_NO", "", "", False)
            fBN.FilterFrom = "0"
            fBN.FilterTo = "99999"
            QD_NQ.Filters.AddField(fBN.CloneFilter)
            Return QD_NQ
        End Function

        ''' <summary>
        ''' Highest BATCH_NO in the SMMFMOH{XXX} table, which is the same table
        ''' DeleteHoldMovement_SqlText deletes from. The caller replaces {XXX}. On an empty table,
        ''' MAX returns NULL.
        ''' </summary>
        Public Shared Function BuildSQLHighestInventoryHoldNo() As String
            Return _
               "SELECT MAX(BATCH_NO) FROM SMMFMOH{XXX}"
        End Function

        Public Shared Function BuildSQL_LastMvmntLineByReference() As String
            Return _
               "SELECT MAX([MVMNT_LINE]) FROM SMMFMOV{XXX} WHERE [MVMNT_REF] = '{@MVMNT_REF}' AND [MVMNT_LINE] < '5000' "
        End Function

        Public Shared Function BuildSQL_UpdateNewBatchNumber() As String
            Return _
               String.Concat(" IF EXISTS (SELECT [D_BASE] FROM [SMMFMSC] WHERE [D_BASE] = '{XXX}') ", Environment.NewLine, _
              "BEGIN ", Environment.NewLine, _
"   Update [SMMFMSC] ", Environment.NewLine, _
"   SET  [HIGH_BATCH] = '{@BN}'", Environment.NewLine, _
"   WHERE ([D_BASE] = '{XXX}')", Environment.NewLine, _
"END ", Environment.NewLine, _
"ELSE ", Environment.NewLine, _
"BEGIN ", Environment.NewLine, _
"   INSERT INTO [SMMFMSC] ", Environment.NewLine, _
"   ([D_BASE],[VERSION],[HIGH_BATCH],[HIGH_USAGE],[LANGUAGE_CODE] ) ", Environment.NewLine, _
"   VALUES ('{XXX}', 420, '{@BN}', 00000,'') ", Environment.NewLine, _
"END")
        End Function


        ''' <summary>
        ''' Private counterpart of MakeUp_LedgerQuery for movements: "_ME" root and all columns via
        ''' "*". In this class, only BuildIAByItem calls it.
        ''' </summary>
        Private Shared Sub MakeUp_MOV_Query(ByRef _QD As velvatix.BO.SQLBuilder.QD)
            If _QD Is Nothing Then Exit Sub

            With _QD
                .Descriptn = "System Query - Movements"
                .AnalQ0 = "_ME"
                .Share = False
                .Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "*", "", "", False))
            End With
        End Sub

        ''' <summary>
        ''' Item inquiry with five filters: PERIOD ("SP", "C"–"+1"), ITEM_CODE, MVMNT_TYPE, LOCATION
        ''' and MVMNT_REF. It passes the same "SYSIQ" identifier to SysNewQD as
        ''' BuildMovementInquiry.
        ''' </summary>
        Public Shared Function BuildItemInquiry() As velvatix.BO.SQLBuilder.QD
            Dim QD_AQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSIQ")
            QDFactory.MakeUp_MovementQD(QD_AQ)
            Dim fp As velvatix.BO.SQLBuilder.Field
            fp = New velvatix.BO.SQLBuilder.Field("", "_ME\PERIOD", "", "SP", False)
            fp.FilterFrom = "C"
            fp.FilterTo = "+1"
            QD_AQ.Filters.AddField(fp.CloneFilter)

            Dim fc As velvatix.BO.SQLBuilder.Field
            fc = New velvatix.BO.SQLBuilder.Field("", "_ME\ITEM_CODE", "", "", False)
            fc.FilterFrom = "0"
            fc.FilterTo = "z"
            QD_AQ.Filters.AddField(fc.CloneFilter)

            Dim ft As velvatix.BO.SQLBuilder.Field
            ft = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_TYPE", "", "", False)
            ft.FilterFrom = "0"
            ft.FilterTo = "z"
            QD_AQ.Filters.AddField(ft.CloneFilter)

            Dim fL As velvatix.BO.SQLBuilder.Field
            fL = New velvatix.BO.SQLBuilder.Field("", "_ME\LOCATION", "", "", False)
            fL.FilterFrom = "0"
            fL.FilterTo = "z"
            QD_AQ.Filters.AddField(fL.CloneFilter)

            Dim fR As velvatix.BO.SQLBuilder.Field
            fR = New velvatix.BO.SQLBuilder.Field("", "_ME\MVMNT_REF", "", "", False)
            fR.FilterFrom = "0"
            fR.FilterTo = "z"
            QD_AQ.Filters.AddField(fR.CloneFilter)
            Return QD_AQ
        End Function

        ''' <summary>
        ''' Sets up its header inline instead of calling a MakeUp helper. It selects only LOCATION,
        ''' ITEM_CODE and QUANTITY, plus one UPDTE_PHYS filter.
        ''' </summary>
        Public Shared Function SelectPhysicalIB() As velvatix.BO.SQLBuilder.QD
            Dim QD_AQ As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSIB")
            QD_AQ.Descriptn = "Item Balance - Movements"
            QD_AQ.AnalQ0 = "_ME"
            QD_AQ.Share = False
            QD_AQ.Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\LOCATION", "", "", False))
            QD_AQ.Selected.AddField(New velvatix.BO.SQLBuilder.Field("", "_ME\ITEM_CODE", "", "", False))
            ' QUANTITY is the only field in this class whose first Field argument is "SUM". Every
            ' other field passes an empty string there.
            QD_AQ.Selected.AddField(New velvatix.BO.SQLBuilder.Field("SUM", "_ME\QUANTITY", "", "", False))

            Dim fA As velvatix.BO.SQLBuilder.Field
            ' The filter takes "Y" as FilterFrom and an empty FilterTo, the same single-value
            ' shape the by-value builders use.
            fA = New velvatix.BO.SQLBuilder.Field("", "_ME\UPDTE_PHYS", "", "", False)
            fA.FilterFrom = "Y"
            fA.FilterTo = ""
            QD_AQ.Filters.AddField(fA.CloneFilter)

            Return QD_AQ

        End Function


        ''' <summary>
        ''' All movement columns for one item code. As in BuildLQByAccount, the Field goes straight
        ''' to AddFilter, with FilterTo empty.
        ''' </summary>
        Public Shared Function BuildIAByItem(ByVal ItemCode As String) As velvatix.BO.SQLBuilder.QD
            Dim QD_IA As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD("SYSIA")
            MakeUp_MOV_Query(QD_IA)

            Dim fA As velvatix.BO.SQLBuilder.Field
            fA = New velvatix.BO.SQLBuilder.Field("", "_ME\ITEM_CODE", "", "", False)
            fA.FilterFrom = ItemCode
            fA.FilterTo = String.Empty
            QD_IA.AddFilter(fA)

            Return QD_IA
        End Function

        ''' <summary>
        ''' Returns finished DELETE text for one held batch, with both placeholders already filled.
        ''' It needs no further substitution.
        ''' </summary>
        Public Shared Function DeleteHoldMovement_SqlText(ByVal HoldNumber As String) As String
            Dim scriptString As String
            Dim script = <Script>
                                             DELETE FROM SMMFMOH{XXX} WHERE [BATCH_NO] = '{@BATCH_NO}'
                                         </Script>
            ' XElement.Value returns the text inside the literal, including the surrounding line
            ' breaks and indentation. SQL Server ignores that whitespace.
            scriptString = script.Value
            ' {XXX} is filled before the caller's value goes in. A hold number that contains the
            ' text "{XXX}" therefore stays literal and is not replaced.
            scriptString = scriptString.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
            ' A Nothing hold number becomes an empty string. Each single quote is doubled to keep
            ' the value inside the SQL literal. For example, a'b becomes a''b, so the result reads
            ' '...a''b...'.
            scriptString = scriptString.Replace("{@BATCH_NO}", If(HoldNumber, String.Empty).Replace("'", "''"))
            Return scriptString
        End Function
    End Class


    ''' <summary>
    ''' Holds SQL text for ledger journal summaries.
    ''' </summary>
    Public Class Ledger
        ''' <summary>
        ''' Returns one row per combination of journal number, period, posting date, type, source,
        ''' reference, in-use flag and HOLD_OP_ID. A journal whose lines differ in any of these
        ''' columns therefore appears on more than one row.
        ''' </summary>
        Public Shared Function JInfoList(Optional ByVal DecoratedWithContext As Boolean = False) As String
            Dim scriptString As String
            Dim script = <Script>
SELECT  JRNAL_NO, 
		JRNAL_TYPE,
        TREFERENCE, 
		COUNT(JRNAL_LINE) AS LINES, 
		JRNAL_SRCE, 
		PERIOD, 
		IN_USE_FLAG,  
        POSTING_DATE,  
        HOLD_OP_ID,  
		SUM(CASE [D_C] WHEN 'D' THEN AMOUNT ELSE 0 END) AS DEBIT, 
        SUM(CASE [D_C] WHEN 'C' THEN AMOUNT ELSE 0 END) AS CREDIT
FROM
	[dbo].[SA{LLL}FLDG{XXX}]
GROUP BY JRNAL_NO, PERIOD, POSTING_DATE, JRNAL_TYPE, JRNAL_SRCE,TREFERENCE,IN_USE_FLAG,HOLD_OP_ID
                </Script>
            scriptString = script.Value
            ' Off by default, unlike BuildAccountBalance. Callers that pass nothing get the raw
            ' {LLL}/{XXX} template back. The "A" to "L" replacement follows the same rule as in
            ' BuildAccountBalance.
            If DecoratedWithContext Then
                scriptString = scriptString.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
                scriptString = scriptString.Replace("{LLL}", velvatix.Helper.Context.velvatixContext.CurrentLDG.Replace("A", "L"))
            End If
            Return scriptString
        End Function
    End Class


    ''' <summary>
    ''' Holds SQL that picks movement line numbers for split allocations.
    ''' </summary>
    Public Class InventoryAllocation
        Public Shared Function SplitNextLowLineNo(ByVal MvmntRef As String) As String
            Dim scriptString As String
            ' Unlike the XML literal in DeleteHoldMovement_SqlText, this one fills in its values
            ' through embedded expressions as it is built. The business-entity code goes in as is.
            ' The reference is null-coalesced and has its single quotes doubled.
            Dim script = <Script>SELECT MIN(MVMNT_LINE) - 1 FROM SMMFMOV<%= velvatix.Helper.Context.velvatixContext.CurrentBECode %>  WHERE  (MVMNT_LINE > 5000) AND [MVMNT_REF] = '<%= If(MvmntRef, String.Empty).Replace("'", "''") %>'</Script>
            scriptString = script.Value
            Return scriptString
        End Function

    End Class

End Class

End Namespace
