' Builds query objects and raw T-SQL text for ledger, movement, cash-journal, student and
' parameter lookups. QD-based builders create a QD with QD.SysNewQD or QD.BlankQD and hand it to a
' shared MakeUp_ routine, which sets Descriptn, AnalQ0, Share and the selected field paths. The
' builder then adds Filters and returns either the QD itself or the SQL from qd.BuildSQL. String
' builders return SQL templates whose tokens ({XXX}, {LLL}, {@...}) are filled from
' Context.velvatixContext and psmContext. Some fill them always; others only when a
' DecoratedWithContext or ApplyingContext flag is true, so an undecorated result still carries its
' tokens and the caller must replace them. Caller text placed into these templates is
' quote-doubled before substitution.
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.SatResourceProxy
Imports velvatix.BO
Imports velvatix.BO.SQLBuilder

''' <summary>
''' Holds only Shared members and nested classes, so nothing here keeps per-instance state. Every
''' builder starts from a fresh QD or a fresh string on each call.
''' </summary>
Public Class QDFactory

    ''' <summary>
    ''' Shared setup used by the BuildLQBy* methods and by the Ledger and Student nested classes. It
    ''' changes the passed QD in place and never assigns a new object to _QD, so callers keep using
    ''' their own variable. A Nothing argument returns quietly without any change.
    ''' </summary>
    Public Shared Sub MakeUp_LedgerQuery(ByRef _QD As QD)
        If _QD Is Nothing Then Exit Sub

        ' Descriptn is overwritten only when DAG differs from "SYSTM", so a QD whose DAG is
        ' "SYSTM" keeps its existing description. AnalQ0, Share and the wildcard field below are
        ' set in both cases.
        If _QD.DAG <> "SYSTM" Then _QD.Descriptn = "System Query - Ledger"
        _QD.AnalQ0 = "LA"
        _QD.Share = False
        ' Adds one Field whose path is "*" instead of naming LA columns one by one. This is the
        ' only selected field this routine contributes.
        _QD.Selected.AddField(New Field("", "*", "", "", False))
    End Sub

    'Selection as general ledger reports
    Private Shared Sub MakeUp_LABase(ByRef _QD As QD)

        ' Base for the LA inquiry and listing builders. Unlike MakeUp_LedgerQuery, it sets
        ' Descriptn unconditionally and selects named columns rather than "*".
        If _QD Is Nothing Then Exit Sub

        _QD.Descriptn = "System Query - Ledger"
        _QD.AnalQ0 = "LA"
        _QD.Share = False

        ' The LA columns are added in a fixed sequence. Any code that reads the results by
        ' position depends on this sequence and on the later additions made by
        ' MakeUp_LAReportBase.
        _QD.Selected.AddField(New Field("", "LA\ACCNT_CODE", , , False))
        _QD.Selected.AddField(New Field("", " LA\PERIOD", , , False))
        _QD.Selected.AddField(New Field("", " LA\TRANS_DATE", , , False))
        _QD.Selected.AddField(New Field("", " LA\JRNAL_NO", , , False))
        _QD.Selected.AddField(New Field("", " LA\JRNAL_LINE", , , False))
        _QD.Selected.AddField(New Field("", " LA\AMOUNT", , , False))
        _QD.Selected.AddField(New Field("", " LA\D_C", , , False))
        _QD.Selected.AddField(New Field("", " LA\ALLOCATION", , , False))
        _QD.Selected.AddField(New Field("", " LA\JRNAL_TYPE", , , False))
        _QD.Selected.AddField(New Field("", " LA\JRNAL_SRCE", , , False))
        _QD.Selected.AddField(New Field("", " LA\TREFERENCE", , , False))
        _QD.Selected.AddField(New Field("", " LA\DESCRIPTN", , , False))
        _QD.Selected.AddField(New Field("", " LA\ENTRY_DATE", , , False))
        _QD.Selected.AddField(New Field("", " LA\ENTRY_PRD", , , False))
        _QD.Selected.AddField(New Field("", " LA\DUE_DATE", , , False))
        _QD.Selected.AddField(New Field("", " LA\ALLOC_REF", , , False))
        _QD.Selected.AddField(New Field("", " LA\ALLOC_DATE", , , False))
        _QD.Selected.AddField(New Field("", " LA\ALLOC_PERIOD", , , False))
        _QD.Selected.AddField(New Field("", " LA\ASSET_IND", , , False))
        _QD.Selected.AddField(New Field("", " LA\ASSET_CODE", , , False))
        _QD.Selected.AddField(New Field("", " LA\ASSET_SUB", , , False))
        _QD.Selected.AddField(New Field("", " LA\CONV_CODE", , , False))
        _QD.Selected.AddField(New Field("", " LA\CONV_RATE", , , False))
        _QD.Selected.AddField(New Field("", " LA\OTHER_AMT", , , False))
        _QD.Selected.AddField(New Field("", " LA\OTHER_DP", , , False))
        _QD.Selected.AddField(New Field("", " LA\CLEARDOWN", , , False))
        _QD.Selected.AddField(New Field("", " LA\REVERSAL", , , False))
        _QD.Selected.AddField(New Field("", " LA\LOSS_GAIN", , , False))
        _QD.Selected.AddField(New Field("", " LA\ROUGH_FLAG", , , False))
        _QD.Selected.AddField(New Field("", " LA\IN_USE_FLAG", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T0", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T1", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T2", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T3", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T4", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T5", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T6", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T7", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T8", , , False))
        _QD.Selected.AddField(New Field("", " LA\ANAL_T9", , , False))
        _QD.Selected.AddField(New Field("", " LA\POSTING_DATE", , , False))
        _QD.Selected.AddField(New Field("", " LA\ALLOC_IN_PROGRESS", , , False))
        _QD.Selected.AddField(New Field("", " LA\HOLD_REF", , , False))
        _QD.Selected.AddField(New Field("", " LA\HOLD_OP_ID", , , False))

        ' From here the columns go through _QD.AddSelectedField with a bare path string rather
        ' than Selected.AddField with a new Field. Keep new LA columns consistent with whichever
        ' form their neighbours use.
        _QD.AddSelectedField("LA\REPORT_RATE")
        _QD.AddSelectedField("LA\REPORT_OPERATOR")
        _QD.AddSelectedField("LA\REPORT_AMT")
        _QD.AddSelectedField("LA\MEMO_AMT")
        _QD.AddSelectedField("LA\CV4_AMT")
        _QD.AddSelectedField("LA\CV4_CONV_RATE")
        _QD.AddSelectedField("LA\CV4_OPERATOR")
        _QD.AddSelectedField("LA\CV4_DP")
        _QD.AddSelectedField("LA\CV5_CONV_CODE")
        _QD.AddSelectedField("LA\CV5_AMT")
        _QD.AddSelectedField("LA\CV5_CONV_RATE")
        _QD.AddSelectedField("LA\CV5_OPERATOR")
        _QD.AddSelectedField("LA\CV5_DP")
        _QD.AddSelectedField("LA\SPLIT_ORIG_LINE")
        _QD.AddSelectedField("LA\VCHR_NUM")
        _QD.AddSelectedField("LA\ALLOC_ID")
        _QD.AddSelectedField("LA\DOC_1_DATETIME")
        _QD.AddSelectedField("LA\DOC_2_DATETIME")
        _QD.AddSelectedField("LA\DOC_3_DATETIME")
        _QD.AddSelectedField("LA\DOC_4_DATETIME")
        _QD.AddSelectedField("LA\DOC_NUM_PREF_1")
        _QD.AddSelectedField("LA\DOC_NUMBER_1")
        _QD.AddSelectedField("LA\DOC_NUM_PREF_2")
        _QD.AddSelectedField("LA\DOC_NUMBER_2")
        _QD.AddSelectedField("LA\DOC_NUM_PREF_3")
        _QD.AddSelectedField("LA\DOC_NUMBER_3")
        _QD.AddSelectedField("LA\DOC_NUM_PREF_4")
        _QD.AddSelectedField("LA\DOC_NUMBER_4")
        _QD.AddSelectedField("LA\EXT_DESC0")
        _QD.AddSelectedField("LA\EXT_DESC1")
        _QD.AddSelectedField("LA\EXT_DESC2")
        _QD.AddSelectedField("LA\EXT_DESC3")
        _QD.AddSelectedField("LA\EXT_DESC4")
        _QD.AddSelectedField("LA\EXT_DATE0")
        _QD.AddSelectedField("LA\EXT_DATE1")
        _QD.AddSelectedField("LA\EXT_DATE2")
        _QD.AddSelectedField("LA\EXT_DATE3")
        _QD.AddSelectedField("LA\EXT_DATE4")


    End Sub

    ''' <summary>
    ''' Report variant of the LA base. It runs MakeUp_LABase first, so every base column and the
    ''' Descriptn/AnalQ0/Share settings are in place before the extra account-name path is added.
    ''' </summary>
    Private Shared Sub MakeUp_LAReportBase(ByRef _QD As QD)

        If _QD Is Nothing Then Exit Sub

        MakeUp_LABase(_QD)
        ' The path has three segments (LA, CA, ACCNT_NAME), unlike the two-segment base paths. It
        ' is added after all base columns.
        _QD.Selected.AddField(New Field("", "LA\CA\ACCNT_NAME", , , False))

    End Sub

    ''' <summary>
    ''' Selects the _ME movement columns for BuildMovementInquiry and BuildItemInquiry. Its list
    ''' matches Movement.MakeUp_MovementQD column for column, but the two are separate copies, so a
    ''' column change must be made in both to keep the inquiry and listing queries aligned.
    ''' </summary>
    Private Shared Sub MakeUp_MOVBase(ByRef _QD As QD)

        If _QD Is Nothing Then Exit Sub

        _QD.Descriptn = "System Query - Movements"
        _QD.AnalQ0 = "_ME"
        _QD.Share = False

        ' _ME columns in fixed order, starting with MM_KEY_ID and ending with ORIG_LINE_NO and
        ' PO_VALUE.
        _QD.Selected.AddField(New Field("", "_ME\MM_KEY_ID", , , False))
        _QD.Selected.AddField(New Field("", "_ME\SEQUENCE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\SERIAL_IDX", , , False))
        _QD.Selected.AddField(New Field("", "_ME\LINKED_TEXT", , , False))
        _QD.Selected.AddField(New Field("", "_ME\MVMNT_REF", , , False))
        _QD.Selected.AddField(New Field("", "_ME\MVMNT_LINE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\LOCATION", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ITEM_CODE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\MVMNT_DATE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\STATUS", , , False))
        _QD.Selected.AddField(New Field("", "_ME\RI_IND", , , False))
        _QD.Selected.AddField(New Field("", "_ME\BATCH_NO", , , False))
        _QD.Selected.AddField(New Field("", "_ME\BATCH_LINE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\RECPT_REF", , , False))
        _QD.Selected.AddField(New Field("", "_ME\QUANTITY", , , False))
        _QD.Selected.AddField(New Field("", "_ME\STD_VALUE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\LAT_VALUE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\AVE_VALUE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\PERIOD", , , False))
        _QD.Selected.AddField(New Field("", "_ME\UNITS", , , False))
        _QD.Selected.AddField(New Field("", "_ME\MVMNT_TYPE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\UPDTE_PHYS", , , False))
        _QD.Selected.AddField(New Field("", "_ME\UPDTE_ORDR", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ALLOC_REF", , , False))
        _QD.Selected.AddField(New Field("", "_ME\AUDIT_DATE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ID_ENTERED", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ID_ALLOC", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ACCNT_CODE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ASSET_CODE", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ASSET_SUB", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M0", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M1", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M2", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M3", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M4", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M5", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M6", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M7", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M8", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ANAL_M9", , , False))
        _QD.Selected.AddField(New Field("", "_ME\ORIG_LINE_NO", , , False))
        _QD.Selected.AddField(New Field("", "_ME\PO_VALUE", , , False))

    End Sub

    ''' <summary>
    ''' Nested class that can call the outer class's Private Shared routines, such as
    ''' MakeUp_MOVBase, without qualification. It groups the movement queries and the batch-number
    ''' SQL.
    ''' </summary>
    Public Class Movement
        ''' <summary>
        ''' Returns the template with {XXX} still in place. The caller must replace it with a D_BASE
        ''' value before running the query, because no context substitution happens here.
        ''' </summary>
        Public Shared Function BuildSQLHighestBatchNo() As String
            Return "SELECT MAX(HIGH_BATCH) FROM SMMFMSC WHERE ([D_BASE] = '{XXX}')"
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
        ''' Movement inquiry: the MakeUp_MOVBase columns plus four filters, on MVMNT_TYPE,
        ''' MVMNT_DATE, MVMNT_REF and BATCH_NO, added in that order.
        ''' </summary>
        Public Shared Function BuildMovementInquiry() As QD
            ' The SysNewQD key is CurrentUserCode followed by a fixed suffix, so user code "U1"
            ' gives "U1SYSIQ". Different users therefore get different keys for the same inquiry.
            Dim qd As velvatix.BO.SQLBuilder.QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSIQ")

            MakeUp_MOVBase(qd)
            Dim f As Field

            ' Each filter follows the same pattern: build a Field for the path, set FilterFrom and
            ' FilterTo, then add the result of CloneFilter. What goes into Filters is that
            ' returned value, not the local Field itself.
            Dim f4 As Field = New Field _
                          ("", "_ME\MVMNT_TYPE", , , False)
            f4.FilterFrom = "0"
            f4.FilterTo = "z"
            qd.Filters.AddField(f4.CloneFilter)

            ' The fourth constructor argument "SD" is passed through to Field, and the range is
            ' the strings "1" to "31". The same argument and range appear in BuildMovementListing
            ' and BuildInventoryInquiry.
            Dim f7 As Field = New Field _
                          ("", "_ME\MVMNT_DATE", , "SD", False)
            f7.FilterFrom = "1"
            f7.FilterTo = "31"
            qd.Filters.AddField(f7.CloneFilter)

            f = New Field _
               ("", "_ME\MVMNT_REF", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            ' BATCH_NO uses the numeric-looking bounds "0" to "99999". The text fields use "0" to
            ' "z".
            Dim f5 As Field = New Field _
                          ("", "_ME\BATCH_NO", , , False)
            f5.FilterFrom = "0"
            f5.FilterTo = "99999"
            qd.Filters.AddField(f5.CloneFilter)

            Return qd
        End Function

        ''' <summary>
        ''' Listing counterpart of BuildMovementInquiry. It has the same four filters but takes its
        ''' columns from MakeUp_ICReportBase, which adds joined item and analysis name fields to the
        ''' movement columns.
        ''' </summary>
        Public Shared Function BuildMovementListing() As QD
            ' Unlike the inquiry builders, this key has no user-code prefix, so every user passes
            ' the same "SYSMQ" key.
            Dim qd As velvatix.BO.SQLBuilder.QD = QD.SysNewQD("SYSMQ")

            MakeUp_ICReportBase(qd)

            Dim f As Field

            Dim f4 As Field = New Field _
                          ("", "_ME\MVMNT_TYPE", , , False)
            f4.FilterFrom = "0"
            f4.FilterTo = "z"
            qd.Filters.AddField(f4.CloneFilter)

            Dim f7 As Field = New Field _
                          ("", "_ME\MVMNT_DATE", , "SD", False)
            f7.FilterFrom = "1"
            f7.FilterTo = "31"
            qd.Filters.AddField(f7.CloneFilter)

            f = New Field _
               ("", "_ME\MVMNT_REF", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            Dim f5 As Field = New Field _
                          ("", "_ME\BATCH_NO", , , False)
            f5.FilterFrom = "0"
            f5.FilterTo = "99999"
            qd.Filters.AddField(f5.CloneFilter)

            Return qd
        End Function

        ''' <summary>
        ''' Report base for the movement and item listings. It turns on _Description_As_Output_Alias
        ''' and then adds paths that step through _ME into MD, IR, I0–I9, M0–M9 and AR. Each of
        ''' these joined paths carries its own third-argument string, such as "IR_STD_COST".
        ''' </summary>
        Private Shared Sub MakeUp_ICReportBase(ByRef _QD As QD)

            If _QD Is Nothing Then Exit Sub

            ' The flag is set before any field is added, so it is already on when
            ' MakeUp_MovementQD and the joined fields below are applied.
            _QD._Description_As_Output_Alias = True

            MakeUp_MovementQD(_QD)
            ' MakeUp_MovementQD runs first, so the plain _ME columns come before every joined
            ' field in Selected.
            _QD.Selected.AddField(New Field("", "_ME\MD\Descriptn", "MVMNT_TYPE_DESC", , False))

            _QD.Selected.AddField(New Field("", "_ME\IR\DESCRIPTN", "IR_DESCRIPTN", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\DEF_PURCH_PRICE", "IR_DEF_PURCH_PRICE", , False))

            _QD.Selected.AddField(New Field("", "_ME\IR\BASE_PRICE1", "IR_BASE_PRICE1", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\BASE_PRICE2", "IR_BASE_PRICE2", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\BASE_PRICE3", "IR_BASE_PRICE3", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\BASE_PRICE4", "IR_BASE_PRICE4", , False))

            _QD.Selected.AddField(New Field("", "_ME\IR\UNIT_SALE", "IR_UNIT_SALE", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\UNIT_STOCK", "IR_UNIT_STOCK", , False))

            _QD.Selected.AddField(New Field("", "_ME\IR\STD_COST", "IR_STD_COST", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\LAT_COST", "IR_LAT_COST", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\AVE_COST", "IR_AVE_COST", , False))

            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I0", "IR_ANAL_I0", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I1", "IR_ANAL_I1", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I2", "IR_ANAL_I2", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I3", "IR_ANAL_I3", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I4", "IR_ANAL_I4", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I5", "IR_ANAL_I5", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I6", "IR_ANAL_I6", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I7", "IR_ANAL_I7", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I8", "IR_ANAL_I8", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\ANAL_I9", "IR_ANAL_I9", , False))

            ' These paths have four segments (_ME, IR, I0–I9, NAME), one per analysis slot. Their
            ' third-argument strings (IR_ANAL_I0_DESC … IR_ANAL_I9_DESC) differ from the plain
            ' IR_ANAL_I0 … IR_ANAL_I9 strings above.
            _QD.Selected.AddField(New Field("", "_ME\IR\I0\NAME", "IR_ANAL_I0_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I1\NAME", "IR_ANAL_I1_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I2\NAME", "IR_ANAL_I2_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I3\NAME", "IR_ANAL_I3_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I4\NAME", "IR_ANAL_I4_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I5\NAME", "IR_ANAL_I5_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I6\NAME", "IR_ANAL_I6_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I7\NAME", "IR_ANAL_I7_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I8\NAME", "IR_ANAL_I8_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\IR\I9\NAME", "IR_ANAL_I9_DESC", , False))

            _QD.Selected.AddField(New Field("", "_ME\M0\NAME", "ANAL_M0_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M1\NAME", "ANAL_M1_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M2\NAME", "ANAL_M2_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M3\NAME", "ANAL_M3_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M4\NAME", "ANAL_M4_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M5\NAME", "ANAL_M5_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M6\NAME", "ANAL_M6_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M7\NAME", "ANAL_M7_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M8\NAME", "ANAL_M8_DESC", , False))
            _QD.Selected.AddField(New Field("", "_ME\M9\NAME", "ANAL_M9_DESC", , False))

            _QD.Selected.AddField(New Field("", "_ME\AR\NAME", "ASSET_NAME", , False))

        End Sub

        ''' <summary>
        ''' Public copy of the movement column list, identical to MakeUp_MOVBase.
        ''' BuildInventoryInquiry uses it directly, and MakeUp_ICReportBase uses it indirectly, so
        ''' code outside QDFactory can also prepare a movement QD.
        ''' </summary>
        Public Shared Sub MakeUp_MovementQD(ByRef _QD As QD)

            If _QD Is Nothing Then Exit Sub

            _QD.Descriptn = "System Query - Movements"
            _QD.AnalQ0 = "_ME"
            _QD.Share = False

            _QD.Selected.AddField(New Field("", "_ME\MM_KEY_ID", , , False))
            _QD.Selected.AddField(New Field("", "_ME\SEQUENCE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\SERIAL_IDX", , , False))
            _QD.Selected.AddField(New Field("", "_ME\LINKED_TEXT", , , False))
            _QD.Selected.AddField(New Field("", "_ME\MVMNT_REF", , , False))
            _QD.Selected.AddField(New Field("", "_ME\MVMNT_LINE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\LOCATION", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ITEM_CODE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\MVMNT_DATE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\STATUS", , , False))
            _QD.Selected.AddField(New Field("", "_ME\RI_IND", , , False))
            _QD.Selected.AddField(New Field("", "_ME\BATCH_NO", , , False))
            _QD.Selected.AddField(New Field("", "_ME\BATCH_LINE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\RECPT_REF", , , False))
            _QD.Selected.AddField(New Field("", "_ME\QUANTITY", , , False))
            _QD.Selected.AddField(New Field("", "_ME\STD_VALUE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\LAT_VALUE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\AVE_VALUE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\PERIOD", , , False))
            _QD.Selected.AddField(New Field("", "_ME\UNITS", , , False))
            _QD.Selected.AddField(New Field("", "_ME\MVMNT_TYPE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\UPDTE_PHYS", , , False))
            _QD.Selected.AddField(New Field("", "_ME\UPDTE_ORDR", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ALLOC_REF", , , False))
            _QD.Selected.AddField(New Field("", "_ME\AUDIT_DATE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ID_ENTERED", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ID_ALLOC", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ACCNT_CODE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ASSET_CODE", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ASSET_SUB", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M0", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M1", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M2", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M3", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M4", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M5", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M6", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M7", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M8", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ANAL_M9", , , False))
            _QD.Selected.AddField(New Field("", "_ME\ORIG_LINE_NO", , , False))
            _QD.Selected.AddField(New Field("", "_ME\PO_VALUE", , , False))

        End Sub

        ''' <summary>
        ''' Same as BuildMovementInquiry except that the columns come from MakeUp_MovementQD, an
        ''' ITEM_CODE filter is added second, and the key "SYSNQ" has no user-code prefix.
        ''' </summary>
        Public Shared Function BuildInventoryInquiry() As QD
            Dim qd As QD = QD.SysNewQD("SYSNQ")
            MakeUp_MovementQD(qd)

            Dim f As Field

            Dim f4 As Field = New Field("", "_ME\MVMNT_TYPE", , , False)
            f4.FilterFrom = "0"
            f4.FilterTo = "z"
            qd.Filters.AddField(f4.CloneFilter)

            ' The variable f is reassigned to a new Field before each use. Because only the clone
            ' is stored, reusing the variable does not alter filters added earlier.
            f = New Field("", "_ME\ITEM_CODE", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            Dim f7 As Field = New Field("", "_ME\MVMNT_DATE", , "SD", False)
            f7.FilterFrom = "1"
            f7.FilterTo = "31"
            qd.Filters.AddField(f7.CloneFilter)

            f = New Field("", "_ME\MVMNT_REF", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            Dim f5 As Field = New Field("", "_ME\BATCH_NO", , , False)
            f5.FilterFrom = "0"
            f5.FilterTo = "99999"
            qd.Filters.AddField(f5.CloneFilter)

            Return qd
        End Function

        ''' <summary>
        ''' Movement variant of MakeUp_LedgerQuery: it sets the same description and AnalQ0 as
        ''' MakeUp_MovementQD but selects the single "*" path instead of named columns.
        ''' </summary>
        Private Shared Sub MakeUp_MOV_Query(ByRef _QD As QD)

            If _QD Is Nothing Then Exit Sub

            _QD.Descriptn = "System Query - Movements"
            _QD.AnalQ0 = "_ME"
            _QD.Share = False
            _QD.Selected.AddField(New Field("", "*", , , False))

        End Sub

        ''' <summary>
        ''' Item inquiry: the MakeUp_MOVBase columns filtered by PERIOD, ITEM_CODE, MVMNT_TYPE,
        ''' LOCATION and MVMNT_REF, in that order. It uses the same user-prefixed "SYSMQ" key as
        ''' SelectPhysicalIB.
        ''' </summary>
        Public Shared Function BuildItemInquiry() As QD

            Dim qd As velvatix.BO.SQLBuilder.QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSMQ")

            MakeUp_MOVBase(qd)

            ' The PERIOD filter passes "SP" as the fourth argument with the bounds "C" and "+1".
            ' The asset, account and journal builders below use this same triple.
            Dim f3 As Field = New Field _
                          ("", "_ME\PERIOD", , "SP", False)
            f3.FilterFrom = "C"
            f3.FilterTo = "+1"
            qd.Filters.AddField(f3.CloneFilter)

            Dim f4 As Field = New Field("", "_ME\ITEM_CODE", , , False)
            f4.FilterFrom = "0"
            f4.FilterTo = "z"
            qd.Filters.AddField(f4.CloneFilter)

            Dim f5 As Field = New Field("", "_ME\MVMNT_TYPE", , , False)
            f5.FilterFrom = "0"
            f5.FilterTo = "z"
            qd.Filters.AddField(f5.CloneFilter)

            Dim f6 As Field = New Field("", "_ME\LOCATION", , , False)
            f6.FilterFrom = "0"
            f6.FilterTo = "z"
            qd.Filters.AddField(f6.CloneFilter)

            Dim f As Field = New Field("", "_ME\MVMNT_REF", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            Return qd

        End Function

        ''' <summary>
        ''' Builds a grouped balance query directly rather than through a MakeUp_ routine: two plain
        ''' columns, a QUANTITY field whose first argument is "SUM", and one UPDTE_PHYS filter. Its
        ''' Descriptn differs from the other movement queries.
        ''' </summary>
        Public Shared Function SelectPhysicalIB() As velvatix.BO.SQLBuilder.QD

            Dim _QD As velvatix.BO.SQLBuilder.QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSMQ")

            With _QD
                .Descriptn = "Item Balance - Movements"
                .AnalQ0 = "_ME"
                .Share = False
                .Selected.AddField(New Field("", "_ME\LOCATION"))
                .Selected.AddField(New Field("", "_ME\ITEM_CODE"))
                ' This is the only selected field here with a non-empty first argument. LOCATION
                ' and ITEM_CODE use the shorter Field constructor without the trailing arguments.
                .Selected.AddField(New Field("SUM", "_ME\QUANTITY", "", ""))

                ' FilterFrom is "Y" and FilterTo is left as an empty string, the same single-value
                ' pattern the BuildLQBy* methods use.
                Dim f2 As Field = New Field("", "_ME\UPDTE_PHYS")
                f2.FilterFrom = "Y"
                f2.FilterTo = ""
                .Filters.AddField(f2.CloneFilter)
            End With

            Return _QD

        End Function

        Public Shared Function SelectASTs(Optional ApplyingContext As Boolean = True) As String
            Dim qd As String = ""

            qd = " SELECT * " & _
                 "FROM SSRFAST WHERE (SUN_DB = '{@SUN_DB}')"

            If ApplyingContext Then
                qd = qd.Replace("{@SUN_DB}", Context.velvatixContext.CurrentBECode)
            End If

            Return qd
        End Function

        ''' <summary>
        ''' Item listing: the MakeUp_ICReportBase columns with ITEM_CODE, PERIOD, MVMNT_TYPE,
        ''' LOCATION and MVMNT_REF filters. Its key "SYSIL" has no user-code prefix.
        ''' </summary>
        Public Shared Function BuildItemListing() As QD
            Dim qd As QD = QD.SysNewQD("SYSIL")

            MakeUp_ICReportBase(qd)

            Dim f As Field

            f = New Field("", "_ME\ITEM_CODE", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            Dim f3 As Field = New Field("", "_ME\PERIOD", , "SP", False)
            f3.FilterFrom = "C"
            f3.FilterTo = "+1"
            qd.Filters.AddField(f3.CloneFilter)

            Dim f5 As Field = New Field("", "_ME\MVMNT_TYPE", , , False)
            f5.FilterFrom = "0"
            f5.FilterTo = "z"
            qd.Filters.AddField(f5.CloneFilter)

            Dim f6 As Field = New Field("", "_ME\LOCATION", , , False)
            f6.FilterFrom = "0"
            f6.FilterTo = "z"
            qd.Filters.AddField(f6.CloneFilter)

            f = New Field("", "_ME\MVMNT_REF", , , False)
            f.FilterFrom = "0"
            f.FilterTo = "z"
            qd.Filters.AddField(f.CloneFilter)

            Return qd

        End Function
    End Class

    ''' <summary>
    ''' Asset inquiry over LA: the MakeUp_LABase columns with a PERIOD filter and an ASSET_CODE
    ''' range of "0" to "z". The key is CurrentUserCode followed by "SYSSQ".
    ''' </summary>
    Public Shared Function BuildAssetInquiry() As QD
        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSSQ")

        MakeUp_LABase(qd)

        Dim f3 As Field = New Field _
                      ("", "LA\PERIOD", , "SP", False)
        f3.FilterFrom = "C"
        f3.FilterTo = "+1"
        qd.Filters.AddField(f3.CloneFilter)

        Dim f As Field = New Field("", "LA\ASSET_CODE", , , False)
        f.FilterFrom = "0"
        f.FilterTo = "z"
        qd.Filters.AddField(f.CloneFilter)

        Return qd
    End Function

    ''' <summary>
    ''' Same filters as BuildAssetInquiry, but the columns come from MakeUp_LAReportBase, which
    ''' appends the account-name path. The key suffix "SYSAL" is also used by BuildAccountListing.
    ''' </summary>
    Public Shared Function BuildAssetListing() As QD
        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSAL")

        MakeUp_LAReportBase(qd)

        Dim f3 As Field = New Field("", "LA\PERIOD", , "SP", False)
        f3.FilterFrom = "C"
        f3.FilterTo = "+1"
        qd.Filters.AddField(f3.CloneFilter)

        Dim f As Field = New Field("", "LA\ASSET_CODE", , , False)
        f.FilterFrom = "0"
        f.FilterTo = "z"
        qd.Filters.AddField(f.CloneFilter)

        Return qd
    End Function

    ''' <summary>
    ''' Builds a three-column QD over AR without a MakeUp_ routine and without filters. Share is not
    ''' set here, so it keeps whatever value SysNewQD produced.
    ''' </summary>
    Public Shared Function GetAssetSelectorQD() As QD
        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSASSET")

        qd.Descriptn = "Asset Selector"
        qd.AnalQ0 = "AR"

        qd.AddSelectedField("AR\ASSET_CODE")
        qd.AddSelectedField("AR\NAME")
        qd.AddSelectedField("AR\STATUS")

        Return qd
    End Function

    ''' <summary>
    ''' Account inquiry: the MakeUp_LABase columns with PERIOD, ACCNT_CODE, JRNAL_TYPE and
    ''' JRNAL_SRCE filters. Each text range runs from "0" to "z".
    ''' </summary>
    Public Shared Function BuildAccountInquiry() As QD
        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSAQ")

        MakeUp_LABase(qd)

        Dim f3 As Field = New Field _
                      ("", "LA\PERIOD", , "SP", False)
        f3.FilterFrom = "C"
        f3.FilterTo = "+1"
        qd.Filters.AddField(f3.CloneFilter)

        Dim f4 As Field = New Field _
                      ("", "LA\ACCNT_CODE", , , False)
        f4.FilterFrom = "0"
        f4.FilterTo = "z"
        qd.Filters.AddField(f4.CloneFilter)

        Dim f5 As Field = New Field _
                      ("", "LA\JRNAL_TYPE", , , False)
        f5.FilterFrom = "0"
        f5.FilterTo = "z"
        qd.Filters.AddField(f5.CloneFilter)

        Dim f6 As Field = New Field _
                      ("", "LA\JRNAL_SRCE", , , False)
        f6.FilterFrom = "0"
        f6.FilterTo = "z"
        qd.Filters.AddField(f6.CloneFilter)

        Return qd
    End Function

    ''' <summary>
    ''' Journal inquiry over the report columns (MakeUp_LAReportBase). It has the same filters as
    ''' BuildJournalListing and the same "SYSJL" suffix, so the two methods return equivalent QDs.
    ''' </summary>
    Public Shared Function BuildJournalInquiry() As QD
        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSJL")

        MakeUp_LAReportBase(qd)

        Dim f3 As Field = New Field("", "LA\PERIOD", , "SP", False)
        f3.FilterFrom = "C"
        f3.FilterTo = "+1"
        qd.Filters.AddField(f3.CloneFilter)

        Dim f As Field

        ' TRANS_DATE passes "SD" as the fourth argument with "T" for both bounds. The same pair is
        ' passed to AddFilter in CashJournalListing.
        Dim fx As Field = New Field("", "LA\TRANS_DATE", , "SD", False)
        fx.FilterFrom = "T"
        fx.FilterTo = "T"
        qd.Filters.AddField(fx.CloneFilter)

        ' JRNAL_NO ranges from "0" to "999999", one digit wider than the BATCH_NO bound used in
        ' the movement queries.
        f = New Field("", "LA\JRNAL_NO", , , False)
        f.FilterFrom = "0"
        f.FilterTo = "999999"
        qd.Filters.AddField(f.CloneFilter)

        Dim f5 As Field = New Field("", "LA\JRNAL_TYPE", , , False)
        f5.FilterFrom = "0"
        f5.FilterTo = "z"
        qd.Filters.AddField(f5.CloneFilter)

        Dim f6 As Field = New Field("", "LA\JRNAL_SRCE", , , False)
        f6.FilterFrom = "0"
        f6.FilterTo = "z"
        qd.Filters.AddField(f6.CloneFilter)

        Return qd
    End Function

    ''' <summary>
    ''' Account listing: the MakeUp_LAReportBase columns with the same four filters as
    ''' BuildAccountInquiry.
    ''' </summary>
    Public Shared Function BuildAccountListing() As QD

        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSAL")

        MakeUp_LAReportBase(qd)

        Dim f3 As Field = New Field _
                      ("", "LA\PERIOD", , "SP", False)
        f3.FilterFrom = "C"
        f3.FilterTo = "+1"
        qd.Filters.AddField(f3.CloneFilter)

        Dim f As Field

        f = New Field("", "LA\ACCNT_CODE", , , False)
        f.FilterFrom = "0"
        f.FilterTo = "z"
        qd.Filters.AddField(f.CloneFilter)

        Dim f5 As Field = New Field("", "LA\JRNAL_TYPE", , , False)
        f5.FilterFrom = "0"
        f5.FilterTo = "z"
        qd.Filters.AddField(f5.CloneFilter)

        Dim f6 As Field = New Field("", "LA\JRNAL_SRCE", , , False)
        f6.FilterFrom = "0"
        f6.FilterTo = "z"
        qd.Filters.AddField(f6.CloneFilter)

        Return qd
    End Function

    ''' <summary>
    ''' Journal listing. Apart from the method name, it matches BuildJournalInquiry: same key
    ''' suffix, same column base and same five filters.
    ''' </summary>
    Public Shared Function BuildJournalListing() As QD

        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSJL")

        MakeUp_LAReportBase(qd)

        Dim f3 As Field = New Field("", "LA\PERIOD", , "SP", False)
        f3.FilterFrom = "C"
        f3.FilterTo = "+1"
        qd.Filters.AddField(f3.CloneFilter)

        Dim f As Field

        Dim fx As Field = New Field("", "LA\TRANS_DATE", , "SD", False)
        fx.FilterFrom = "T"
        fx.FilterTo = "T"
        qd.Filters.AddField(fx.CloneFilter)

        f = New Field("", "LA\JRNAL_NO", , , False)
        f.FilterFrom = "0"
        f.FilterTo = "999999"
        qd.Filters.AddField(f.CloneFilter)

        Dim f5 As Field = New Field("", "LA\JRNAL_TYPE", , , False)
        f5.FilterFrom = "0"
        f5.FilterTo = "z"
        qd.Filters.AddField(f5.CloneFilter)

        Dim f6 As Field = New Field("", "LA\JRNAL_SRCE", , , False)
        f6.FilterFrom = "0"
        f6.FilterTo = "z"
        qd.Filters.AddField(f6.CloneFilter)

        Return qd
    End Function

    ''' <summary>
    ''' The BuildLQBy* methods share one shape: the wildcard ledger setup from MakeUp_LedgerQuery
    ''' plus a single filter whose FilterFrom is the caller's value and whose FilterTo is
    ''' String.Empty. Only the filtered LA path differs between them.
    ''' </summary>
    Public Shared Function BuildLQByAccount(ByVal AccountCode As String) As QD

        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSLA")

        MakeUp_LedgerQuery(qd)

        Dim f As Field = New Field("", "LA\ACCNT_CODE")
        ' The account code goes into the filter unchanged. No escaping or trimming is done here,
        ' so an empty or Nothing AccountCode reaches the Field as given.
        f.FilterFrom = AccountCode
        f.FilterTo = String.Empty
        qd.Filters.AddField(f.CloneFilter)

        Return qd

    End Function

    ''' <summary>
    ''' Same shape as BuildLQByAccount, filtering LA\ASSET_CODE with the caller's asset code.
    ''' </summary>
    Public Shared Function BuildLQByAsset(ByVal AssetCode As String) As QD

        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSLA")

        MakeUp_LedgerQuery(qd)

        Dim f As Field = New Field("", "LA\ASSET_CODE")
        f.FilterFrom = AssetCode
        f.FilterTo = String.Empty
        qd.Filters.AddField(f.CloneFilter)

        Return qd

    End Function

    ''' <summary>
    ''' Same shape, filtering LA\JRNAL_NO. The journal number is taken as a String and passed
    ''' through without conversion.
    ''' </summary>
    Public Shared Function BuildLQByJrnalNo(ByVal JrnalNo As String) As QD

        Dim qd As QD = QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSLA")

        MakeUp_LedgerQuery(qd)

        Dim f As Field = New Field("", "LA\JRNAL_NO")
        f.FilterFrom = JrnalNo
        f.FilterTo = String.Empty
        qd.Filters.AddField(f.CloneFilter)

        Return qd

    End Function

    ''' <summary>
    ''' Same shape, filtering LA\TREFERENCE.
    ''' </summary>
    Public Shared Function BuildLQByTReference(ByVal Treference As String) As QD

        ' Unlike the other three BuildLQBy* methods, this key has no CurrentUserCode prefix.
        Dim qd As QD = QD.SysNewQD("SYSLA")

        MakeUp_LedgerQuery(qd)

        Dim f As Field = New Field("", "LA\TREFERENCE")
        f.FilterFrom = Treference
        f.FilterTo = String.Empty
        qd.Filters.AddField(f.CloneFilter)

        Return qd

    End Function

    ''' <summary>
    ''' Nested class with ledger SQL: one QD-based journal query and string templates for the
    ''' SALFMSC journal counter and the SA…FLDG… tables.
    ''' </summary>
    Public Class Ledger
        ''' <summary>
        ''' Returns SQL text, not a QD: it runs the wildcard ledger setup, adds the two filters and
        ''' then calls BuildSQL. DecoratedWithContext is accepted but not read in this body.
        ''' </summary>
        Public Shared Function SelectLedgerJournalOfMySchool(JournalNumber As String, Optional DecoratedWithContext As Boolean = False) As String
            Dim result As String = ""

            ' BlankQD is used here instead of SysNewQD, and the key "SRQAR" is also used by
            ' StudentReceivableAllocatedByTreference and StudentLQ.
            Dim qd As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.BlankQD("SRQAR")
            QDFactory.MakeUp_LedgerQuery(qd)
            qd.AddFilter("LA\JRNAL_NO", , JournalNumber)
            ' Restricts the rows to LA\ANAL_T0 equal to psmContext.SchoolID, read at call time, so
            ' the result depends on which school is current.
            qd.AddFilter("LA\ANAL_T0", , psmContext.SchoolID)

            ' BuildSQL runs after both filters are added. A filter added after this line would not
            ' appear in the returned text.
            result = qd.BuildSQL

            Return result
        End Function


        ''' <summary>
        ''' Reads HIGH_JRNAL for the D_BASE/A_B pair. Only when DecoratedWithContext is True are
        ''' {XXX} and {LLL} replaced from CurrentBECode and CurrentLDG. GetNextSTMOVLineNo issues
        ''' the same query with A_B fixed to "S".
        ''' </summary>
        Public Shared Function LastJrnalNo(Optional DecoratedWithContext As Boolean = False) As String
            Dim result As String = String.Empty

            result = "SELECT [HIGH_JRNAL] FROM [SALFMSC] WHERE ([D_BASE] = '{XXX}') AND ([A_B]='{LLL}')"

            ' CurrentLDG is inserted unchanged here. GetMaxJrnalNoFromLedger and JInfoList, by
            ' contrast, replace "A" with "L" before inserting it.
            If DecoratedWithContext Then
                result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
                result = result.Replace("{LLL}", Context.velvatixContext.CurrentLDG)
            End If

            Return result
        End Function

        Public Shared Function SetLastJrnalNo() As String
            Dim result As String = String.Empty

            ' The script is added to an XElement as text and read back through Value. This keeps
            ' the multi-line literal, indentation included, in the returned string.
            Dim xSql As New XElement("Script")
            xSql.Add("
            IF EXISTS (SELECT [D_BASE] FROM [SALFMSC] WHERE ([D_BASE] = '@SUN_DB') AND ([A_B] = '@LEDGER')) 
              BEGIN 
                UPDATE SALFMSC SET HIGH_JRNAL = '@JN' WHERE ([D_BASE] = '@SUN_DB') AND ([A_B] = '@LEDGER') 
              END 
              ELSE 
              BEGIN 
                INSERT INTO [SALFMSC] ([D_BASE], [A_B], [HIGH_JRNAL], [HIGH_CLRDN], [VERSION], [LANG_CODE], [FIRST_ROUGH_JNL]) 
                VALUES ('@SUN_DB', '@LEDGER', '@JN', 00000, 420, 01, '')
              END 
                      ")
            ' Value concatenates the element's text content, so the result is the script text
            ' itself without any Script tags.
            result = xSql.Value

            Return result
        End Function

        ''' <summary>
        ''' The table name is assembled from tokens, as in JInfoList. When DecoratedWithContext is
        ''' False, both {LLL} and {XXX} stay in the name and the SQL cannot run until the caller
        ''' replaces them.
        ''' </summary>
        Public Shared Function GetMaxJrnalNoFromLedger(Optional DecoratedWithContext As Boolean = False) As String
            Dim result As String = String.Empty

            result = "SELECT MAX([JRNAL_NO]) FROM SA{LLL}FLDG{XXX}"

            If DecoratedWithContext Then
                result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
                ' Every "A" in CurrentLDG becomes "L". For example, CurrentLDG "A" with
                ' CurrentBECode "XYZ" yields the table SALFLDGXYZ.
                result = result.Replace("{LLL}", Context.velvatixContext.CurrentLDG.Replace("A", "L"))
            End If

            Return result
        End Function

        ''' <summary>
        ''' Lists one row per journal, with a line count and separate debit and credit totals from
        ''' SA{LLL}FLDG{XXX}. The token rules match GetMaxJrnalNoFromLedger: CurrentLDG has "A"
        ''' replaced by "L", and nothing is replaced when DecoratedWithContext is False.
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
            ' The VB XML literal's Value keeps the tabs and line breaks inside <Script>, so the
            ' SQL keeps its layout.
            scriptString = script.Value
            If DecoratedWithContext Then
                scriptString = scriptString.Replace("{XXX}", velvatix.Helper.Context.velvatixContext.CurrentBECode)
                scriptString = scriptString.Replace("{LLL}", velvatix.Helper.Context.velvatixContext.CurrentLDG.Replace("A", "L"))
            End If
            Return scriptString
        End Function

    End Class

    ''' <summary>
    ''' Nested class with cash-journal queries. Header tables are psmCJH{XXX}, detail tables
    ''' psmCJD{XXX}, and each pair has a HOLD-suffixed copy.
    ''' </summary>
    Public Class CashJournals

        ''' <summary>
        ''' Lists journals from the HOLD header/detail pair, with TOTAL as the sum of the detail
        ''' VALUE_04 values. Only {XXX} is substituted, and only when DecoratedWithContext is True.
        ''' </summary>
        Public Shared Function HoldJournals(Optional DecoratedWithContext As Boolean = False) As String
            Dim result As String

            Dim xSQL As New XElement("script")
            ' The LEFT OUTER JOIN matches on both JRNAL_NO and ANAL_T0, so a header still appears
            ' when it has no details. In that case SUM over no matching values makes TOTAL NULL
            ' rather than 0.
            xSQL.Add("
            SELECT     SUM(D.VALUE_04) AS TOTAL, H.STCODE, H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE AS Expr1, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, 
                      H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, 
                      H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
            FROM         psmCJH{XXX}HOLD H LEFT OUTER JOIN
                      psmCJD{XXX}HOLD D ON H.JRNAL_NO = D.JRNAL_NO AND H.ANAL_T0 = D.ANAL_T0
            GROUP BY H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, 
                      H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, 
                      H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
                          ")

            result = xSQL.Value

            If DecoratedWithContext Then
                result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Same select as HoldJournals, but against the non-HOLD tables and restricted to one
        ''' STCODE.
        ''' </summary>
        Public Shared Function ByStudent(STCode As String, Optional DecoratedWithContext As Boolean = False) As String
            Dim result As String

            Dim xSQL As New XElement("script")
            xSQL.Add("
            SELECT     SUM(D.VALUE_04) AS TOTAL, H.STCODE, H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE AS Expr1, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, 
                      H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, 
                      H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
            FROM         psmCJH{XXX} H LEFT OUTER JOIN
                      psmCJD{XXX} D ON H.JRNAL_NO = D.JRNAL_NO AND H.ANAL_T0 = D.ANAL_T0
            WHERE     (H.STCODE = '{@STCODE}')
            GROUP BY H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, 
                      H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, 
                      H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
                          ")

            result = xSQL.Value

            If DecoratedWithContext Then
                result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            End If
            ' {@STCODE} is always replaced, whatever the flag. Single quotes are doubled first, so
            ' "a'b" enters the SQL as 'a''b'.
            result = result.Replace("{@STCODE}", Replace(STCode, "'", "''"))
            Return result
        End Function

        ''' <summary>
        ''' Builds a cash-journal QD rooted at CJH, selecting header keys and CJH\CJD detail
        ''' columns. It is restricted by date, TREFERENCE and the current school.
        ''' </summary>
        Public Shared Function CashJournalListing() As QD

            Dim qd As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.SysNewQD(Context.velvatixContext.CurrentUserCode & "SYSCJL")

            qd.Descriptn = "Cash Journal Listing Query"
            qd.AnalQ0 = "CJH"
            qd.Share = False

            qd.AddSelectedField("CJH\JRNAL_NO")
            qd.AddSelectedField("CJH\ANAL_T0")
            qd.AddSelectedField("CJH\CJD\LINE_NO")
            qd.AddSelectedField("CJH\CJD\ITEM_CODE")
            qd.AddSelectedField("CJH\CJD\ITEM_DESCR")
            qd.AddSelectedField("CJH\CJD\QUANTITY")
            qd.AddSelectedField("CJH\CJD\PRICE")
            qd.AddSelectedField("CJH\CJD\VALUE_01")
            qd.AddSelectedField("CJH\CJD\VALUE_02")
            qd.AddSelectedField("CJH\CJD\VALUE_03")
            qd.AddSelectedField("CJH\CJD\VALUE_04")
            qd.AddSelectedField("CJH\CJD\VALUE_05")
            qd.AddSelectedField("CJH\CJD\VALUE_06")
            qd.AddSelectedField("CJH\CJD\VALUE_07")
            qd.AddSelectedField("CJH\CJD\VALUE_08")
            qd.AddSelectedField("CJH\CJD\VALUE_09")
            qd.AddSelectedField("CJH\CJD\VALUE_10")
            qd.AddSelectedField("CJH\CJD\ANAL_T0")
            qd.AddSelectedField("CJH\CJD\ANAL_T1")
            qd.AddSelectedField("CJH\CJD\ANAL_T2")
            qd.AddSelectedField("CJH\CJD\ANAL_T3")
            qd.AddSelectedField("CJH\CJD\ANAL_T4")
            qd.AddSelectedField("CJH\CJD\ANAL_T5")
            qd.AddSelectedField("CJH\CJD\ANAL_T6")
            qd.AddSelectedField("CJH\CJD\ANAL_T7")
            qd.AddSelectedField("CJH\CJD\ANAL_T8")
            qd.AddSelectedField("CJH\CJD\ANAL_T9")

            ' AddFilter takes the path, an optional fourth-argument string, then the From value
            ' and an optional To value. Here "SD" fills the second position and "T" is the only
            ' bound.
            qd.AddFilter("CJH\TRANS_DATE", "SD", "T")
            qd.AddFilter("CJH\TREFERENCE", , "0", "z")
            ' psmContext.SchoolID is read at build time, so a QD built for one school keeps that
            ' school's filter.
            qd.AddFilter("CJH\ANAL_T0", , psmContext.SchoolID)

            Return qd

        End Function

        ''' <summary>
        ''' Adds header columns, CJH\ST student columns and a SUM over CJH\CJD\VALUE_04 to a QD the
        ''' caller supplies. It does not set Descriptn, AnalQ0 or Share, so the caller must prepare
        ''' those. A Nothing argument does nothing.
        ''' </summary>
        Public Overloads Shared Sub CashJournalHeaderListing(ByRef _QD As velvatix.BO.SQLBuilder.QD)

            If _QD Is Nothing Then Exit Sub

            _QD.AddSelectedField("CJH\JRNAL_NO")
            _QD.AddSelectedField("CJH\TREFERENCE")
            _QD.AddSelectedField("CJH\PERIOD")
            _QD.AddSelectedField("CJH\ENTRY_BY")
            _QD.AddSelectedField("CJH\ENTRY_DATE")
            _QD.AddSelectedField("CJH\ANAL_T0")
            _QD.AddSelectedField("CJH\ANAL_T1")
            _QD.AddSelectedField("CJH\TRANS_DATE")
            _QD.AddSelectedField("CJH\DESCRIPTN")
            _QD.AddSelectedField("CJH\STATUS")
            _QD.AddSelectedField("CJH\STCODE")
            _QD.AddSelectedField("CJH\ST\STUDENT_NAME")
            _QD.AddSelectedField("CJH\ST\STUDENT_FIRST_NAME")
            _QD.AddSelectedField("CJH\ST\DOB")
            _QD.AddSelectedField("CJH\ST\GENDER")
            _QD.AddSelectedField("CJH\ST\ADDRESS")
            _QD.AddSelectedField("CJH\ST\CITY")
            _QD.AddSelectedField("CJH\ST\COUNTRY")
            _QD.AddSelectedField("CJH\ST\NATIONALITY")
            _QD.AddSelectedField("CJH\ST\TELEPHONE")
            _QD.AddSelectedField("CJH\ST\CONTACT")
            _QD.AddSelectedField("CJH\ST\E_MAIL")
            _QD.AddSelectedField("CJH\ST\CURRENT_SCHOOL_ID")
            _QD.AddSelectedField("CJH\ST\CURRENT_CLASS_ID")


            _QD.AddSelectedField("CJH\JRNAL_TYPE")

            _QD.AddSelectedField("CJH\PRINTED_BY")
            _QD.AddSelectedField("CJH\PRINTED_TIME")
            _QD.AddSelectedField("CJH\ENTRY_BY")
            _QD.AddSelectedField("CJH\ENTRY_DATE")

            ' The aggregate goes in last, after every plain header and student column.
            ' CJH\ENTRY_BY and CJH\ENTRY_DATE appear twice in the calls above, and how
            ' AddSelectedField treats a repeated path is decided by QD.
            _QD.AddSelectedAgregatedField("SUM", "CJH\CJD\VALUE_04")

        End Sub

        ''' <summary>
        ''' Unlike most templates in this class, DecoratedWithContext defaults to True here, so a
        ''' call without arguments already contains CurrentBECode in the table name.
        ''' </summary>
        Public Shared Function MaxJrnalNo(Optional DecoratedWithContext As Boolean = True) As String
            Dim result As String
            If DecoratedWithContext Then
                result = "Select MAX(JRNAL_NO) FROM psmCJH{XXX}".Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            Else
                result = "Select MAX(JRNAL_NO) FROM psmCJH{XXX}"
            End If
            Return result
        End Function

        ''' <summary>
        ''' HOLD counterpart of MaxJrnalNo, with the same default of True.
        ''' </summary>
        Public Shared Function MaxHoldJrnalNo(Optional DecoratedWithContext As Boolean = True) As String
            Dim result As String
            If DecoratedWithContext Then
                result = "Select MAX(JRNAL_NO) FROM psmCJH{XXX}HOLD".Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            Else
                result = "Select MAX(JRNAL_NO) FROM psmCJH{XXX}HOLD"
            End If
            Return result
        End Function

        ''' <summary>
        ''' Counts rows with the given TREFERENCE across the HOLD and non-HOLD header tables. UNION
        ''' ALL keeps duplicates, so one match in each table gives 2.
        ''' </summary>
        Public Shared Function TreferenceExistsInDB(ByVal Treference As String, Optional DecoratedWithContext As Boolean = True) As String
            Dim result As String
            result = " Select count(*) " & _
            "FROM (select * FROM psmCJH{XXX}HOLD " & _
                 "WHERE [TREFERENCE] = '{@Treference}' " & _
                 "union all " & _
                 "select * FROM psmCJH{XXX} " & _
                 "WHERE [TREFERENCE] = '{@Treference}') C "
            ' TREFERENCE is escaped and substituted before {XXX}. With DecoratedWithContext False,
            ' only the table tokens remain for the caller.
            result = result.Replace("{@Treference}", Replace(Treference, "'", "''"))
            If DecoratedWithContext Then
                result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            End If
            Return result
        End Function

    End Class

    ''' <summary>
    ''' Nested class for student queries. It mixes ledger QDs filtered on account "131", raw SQL
    ''' over psmSTMOV{XXX}, psm_ST and psm_Subscription, and one parameterized upsert.
    ''' </summary>
    Public Class Student

        ''' <summary>
        ''' Returns a QD, not SQL. It starts from the wildcard ledger setup and filters on the
        ''' current school through the LA\ST path, on ANAL_T6 from "C" to "Cz", on ACCNT_CODE "131"
        ''' and on two ALLOCATION conditions.
        ''' </summary>
        Public Shared Function StudentReceivable() As QD
            Dim qd As QD = QD.BlankQD("SRQS")
            MakeUp_LedgerQuery(qd)
            qd.AddFilter("LA\ST\CURRENT_SCHOOL_ID", , psmContext.SchoolID)
            ' The third constructor argument comes from ResStr("StCode"), so the resource lookup
            ' runs each time this method is called.
            Dim f As Field = New Field("", "LA\ANAL_T6", ResStr("StCode"), , False)
            f.FilterFrom = "C"
            f.FilterTo = "Cz"
            qd.Filters.AddField(f.CloneFilter)
            ' ACCNT_CODE is given "131" as both From and To. The single-student queries below use
            ' the same pair.
            qd.AddFilter("LA\ACCNT_CODE", , "131", "131")
            ' Two separate ALLOCATION filters are added, the range " " to "9" and the value "Y".
            ' How they combine is decided when QD builds the SQL.
            qd.AddFilter("LA\ALLOCATION", , " ", "9")
            qd.AddFilter("LA\ALLOCATION", , "Y")
            Return qd
        End Function

        ''' <summary>
        ''' Returns SQL for one student's account-131 ledger rows with an ALLOCATION filter. StCode
        ''' goes in through AddFilter, not string substitution.
        ''' </summary>
        Public Shared Function StudentReceivableUnAllocated(StCode As String) As String
            Dim result As String = ""

            Dim qd As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.BlankQD("SRQUA1")
            QDFactory.MakeUp_LedgerQuery(qd)

            qd.AddFilter("LA\ACCNT_CODE", , "131", "131")
            qd.AddFilter("LA\ANAL_T6", , StCode)
            ' The filter value "*=[^A,P,C]" is passed to AddFilter verbatim. Its interpretation
            ' belongs to the SQL builder.
            qd.AddFilter("LA\ALLOCATION", , "*=[^A,P,C]")

            result = qd.BuildSQL

            Return result
        End Function

        ''' <summary>
        ''' Like StudentReceivableUnAllocated, but ALLOCATION must equal "A" and TREFERENCE must
        ''' match the caller's reference. All filters are added before BuildSQL.
        ''' </summary>
        Public Shared Function StudentReceivableAllocatedByTreference(ByVal StCode As String, ByVal Treference As String) As String
            Dim result As String = ""

            Dim qd As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.BlankQD("SRQAR")
            QDFactory.MakeUp_LedgerQuery(qd)

            qd.AddFilter("LA\ACCNT_CODE", , "131", "131")
            qd.AddFilter("LA\ANAL_T6", , StCode)
            qd.AddFilter("LA\ALLOCATION", , "A")
            qd.AddFilter("LA\TREFERENCE", , Treference)

            result = qd.BuildSQL

            Return result
        End Function

        '2015.02.07
        Public Shared Function StudentLQ(ByVal stCode As String) As String
            ' One student's account-131 ledger SQL with no ALLOCATION condition, so it covers the
            ' rows the two methods above return between them.
            Dim result As String = ""

            Dim qd As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.BlankQD("SRQAR")
            QDFactory.MakeUp_LedgerQuery(qd)

            qd.AddFilter("LA\ACCNT_CODE", , "131", "131")
            qd.AddFilter("LA\ANAL_T6", , stCode)

            result = qd.BuildSQL

            Return result
        End Function

        ''' <summary>
        ''' Returns the latest START_DATE among the student's 'I' movements for one MVMNT_REF.
        ''' Unlike most ledger templates, every token is always substituted, and both caller values
        ''' are quote-doubled.
        ''' </summary>
        Public Shared Function StartingDateinSchoolYear(ByVal pSchoolYear As String, ByVal stCode As String) As String
            Dim result As String = "SELECT MAX([START_DATE]) FROM psmSTMOV{XXX} WHERE STCODE  = '{@STCODE}' AND [MVMNT_TYPE] = 'I' AND [MVMNT_REF] = '{@MVMNT_REF}' "
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            result = result.Replace("{@STCODE}", Replace(stCode, "'", "''"))
            result = result.Replace("{@MVMNT_REF}", Replace(pSchoolYear, "'", "''"))
            Return result
        End Function

        '2015.02.07
        Public Shared Function StudentMovingApproved(ByVal stCode As String) As String
            ' Clears STATUS from 'AWAIT_APPR' to '' for the student's 'I' movements in the current
            ' school. These are the rows GetStudentMovAwaitingApproval lists, and once cleared
            ' they satisfy the STATUS = '' condition used by GetStudentBalanceByMonth_SchoolYear.
            Dim result As String = "UPDATE psmSTMOV{XXX} SET STATUS = '' WHERE ([SchoolID] = '{@SchoolID}') AND ([STCODE] = '{@STCODE}') AND ([STATUS] = 'AWAIT_APPR') AND ([MVMNT_TYPE] = 'I')"
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            result = result.Replace("{@STCODE}", Replace(stCode, "'", "''"))
            result = result.Replace("{@SchoolID}", psmContext.SchoolID)
            Return result
        End Function

        '2015.02.07
        Public Shared Function GetStudentMovAwaitingApproval() As String
            ' Lists every 'I' movement still waiting in the current school, across all students.
            ' It takes no parameters, and both tokens come from context.
            Dim result As String = "SELECT * FROM psmSTMOV{XXX} WHERE ([SchoolID] = '{@SchoolID}') AND ([STATUS] = 'AWAIT_APPR') AND ([MVMNT_TYPE] = 'I')"
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            result = result.Replace("{@SchoolID}", psmContext.SchoolID)
            Return result
        End Function

        ''' <summary>
        ''' Returns, per student, the net QTY of movements up to the end of the given month in one
        ''' school year, joined to psm_ST. Only students with a positive balance are kept. When the
        ''' current school is not "00", the rows are also limited to that school.
        ''' </summary>
        Public Shared Function GetStudentBalanceByMonth_SchoolYear(ByVal SchoolYear As String, ByVal period As Helper.SmartPeriod) As String
            Dim result As String
            Dim xSql As New XElement("script")
            ' Inside the BL subquery, START_DATE is the latest 'I' start date, or '00000000' when
            ' the student has no 'I' row. For example, quantities +1 and -1 sum to 0, so that
            ' student is dropped by HAVING SUM(QTY) > 0.
            xSql.Add("
SELECT * FROM 
    (SELECT STCODE, MAX(CASE WHEN MVMNT_TYPE = 'I' THEN START_DATE ELSE '00000000' END) AS START_DATE, SUM(QTY) AS QTY FROM psmSTMOV{XXX}
     WHERE 
        ([START_DATE] <= '{@START_DATE}') AND ([STATUS] = '') AND ([MVMNT_REF] = '{@SchoolYear}')
     GROUP BY STCODE
     HAVING (SUM(QTY) > 0)) BL
LEFT OUTER JOIN  psm_ST ON BL.STCODE = psm_ST.STCODE AND psm_ST.PSM_DB = '{XXX}'
[SiteBlock]
                             ")
            result = xSql.Value
            ' The [SiteBlock] marker must be replaced before {@Site}, because the WHERE clause
            ' inserted here contains {@Site} and the later Replace fills it.
            If psmContext.SchoolID = "00" Then
                result = result.Replace("[SiteBlock]", String.Empty)
            Else
                result = result.Replace("[SiteBlock]", "WHERE psm_ST.CURRENT_SCHOOL_ID='{@Site}'")
            End If
            ' The date is always the year, a two-digit period and "31". For example, Year 2014 and
            ' Period 9 give "20140931", which START_DATE is compared with as a string.
            result = result.Replace("{@START_DATE}", String.Format("{0:0000}{1:00}31", period.Year, period.Period))
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            result = result.Replace("{@SchoolYear}", Replace(SchoolYear, "'", "''"))
            result = result.Replace("{@Site}", psmContext.SchoolID)

            Return result
        End Function

        ''' <summary>
        ''' Reads HIGH_JRNAL from SALFMSC with A_B fixed to "S" and {XXX} always filled from
        ''' CurrentBECode. It is the same query as LastJrnalNo but with its tokens already
        ''' substituted.
        ''' </summary>
        Public Shared Function GetNextSTMOVLineNo() As String
            Dim result As String = String.Empty
            result = "SELECT [HIGH_JRNAL] FROM [SALFMSC] WHERE ([D_BASE] = '{XXX}') AND ([A_B]='{LLL}')"
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            result = result.Replace("{LLL}", "S")
            Return result
        End Function

        ''' <summary>
        ''' Returns the highest LINE_NO in psmSTMOV{XXX} for the current school.
        ''' </summary>
        Public Shared Function GetMaxLineNoFromSTMOV() As String
            Dim result As String
            Dim xSql As New XElement("script")
            ' The three Add calls join into one text value: the prefix, the school ID and the
            ' closing "')". For school "01", the condition reads (SchoolID = '01').
            xSql.Add("SELECT MAX(LINE_NO) FROM psmSTMOV{XXX} WHERE (SchoolID = '")
            xSql.Add(psmContext.SchoolID)
            xSql.Add("')")
            ' Trim removes any surrounding whitespace before {XXX} is replaced with CurrentBECode.
            result = xSql.Value.Trim
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            Return result
        End Function


        ''' <summary>
        ''' Lists students with a positive QTY total for one school year, with their psm_ST details
        ''' and any matching psm_Subscription rows. The OR … IS NULL conditions keep students whose
        ''' LEFT JOINs found no subscription or no psm_ST row.
        ''' </summary>
        Public Shared Function GetSTSubInfoList(ByVal SchoolYear As String, Optional ByVal Site As String = "") As String
            Dim result As String
            Dim xSql As New XElement("Script")

            ' Grouping runs over every selected student and subscription column. A student with
            ' two subscriptions in the same year therefore gives two rows, and the QTY sum is
            ' computed per row.
            xSql.Add("
SELECT psmSTMOV{XXX}.STCODE, psm_ST.STUDENT_NAME, psm_ST.STUDENT_FIRST_NAME, psm_ST.GENDER, psm_ST.DOB, psm_ST.ADDRESS,
       psm_ST.CURRENT_SCHOOL_ID, psm_ST.CURRENT_CLASS_ID, psm_ST.STATUS, psm_ST.ANAL_S0, psm_ST.ANAL_S1, psm_ST.ANAL_S2, 
       psm_ST.ANAL_S3, psm_ST.ANAL_S4, psm_ST.ANAL_S5, psm_ST.ANAL_S6, psm_ST.ANAL_S7, psm_ST.ANAL_S8, psm_ST.ANAL_S9, psm_Subscription.ITEM_CODE ,psm_Subscription.EFFECTIVE_FROM as SCHOOL_YEAR
FROM   
       psmSTMOV{XXX} LEFT OUTER JOIN psm_Subscription ON (psmSTMOV{XXX}.STCODE = psm_Subscription.STCODE) AND (psm_Subscription.EFFECTIVE_FROM = '{@SchoolYear}')
                     LEFT OUTER JOIN psm_ST ON psmSTMOV{XXX}.STCODE = psm_ST.STCODE  
WHERE
        [One_School_Block]
        (psm_Subscription.PSM_DB = '{XXX}' OR psm_Subscription.PSM_DB IS NULL) 
        AND (psm_ST.PSM_DB = '{XXX}' OR psm_ST.PSM_DB IS NULL) 
        AND (psmSTMOV{XXX}.MVMNT_REF = '{@SchoolYear}')

GROUP BY 
        psmSTMOV{XXX}.STCODE,  psm_ST.STUDENT_NAME, psm_ST.STUDENT_FIRST_NAME, psm_ST.GENDER, psm_ST.DOB, 
        psm_ST.ADDRESS, psm_ST.CURRENT_SCHOOL_ID, psm_ST.CURRENT_CLASS_ID, psm_ST.STATUS, psm_ST.ANAL_S0, psm_ST.ANAL_S1, 
        psm_ST.ANAL_S2, psm_ST.ANAL_S3, psm_ST.ANAL_S4, psm_ST.ANAL_S5, psm_ST.ANAL_S6, psm_ST.ANAL_S7, psm_ST.ANAL_S8, 
        psm_ST.ANAL_S9, psm_Subscription.ITEM_CODE ,psm_Subscription.EFFECTIVE_FROM
HAVING  
        (SUM(psmSTMOV{XXX}.QTY) > 0) 
ORDER BY psmSTMOV{XXX}.STCODE, psm_Subscription.EFFECTIVE_FROM

            ")

            result = xSql.Value

            ' Only the exact value "ALL" drops the school condition. Any other Site value,
            ' including the default "", inserts a filter on psmContext.SchoolID, and the Site
            ' value itself never enters the SQL.
            Select Case Site
                Case "ALL"
                    result = result.Replace("[One_School_Block]", String.Empty)
                Case Else
                    result = result.Replace("[One_School_Block]", "(psm_ST.CURRENT_SCHOOL_ID = '{@SchoolID}') AND ")
            End Select
            ' Tokens are filled after the block swap, so the {@SchoolID} that the school condition
            ' adds is replaced on the next line.
            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            result = result.Replace("{@SchoolID}", psmContext.SchoolID)
            result = result.Replace("{@SchoolYear}", Replace(SchoolYear, "'", "''"))
            Return result
        End Function


        ''' <summary>
        ''' Lists one student's psm_ST details joined to all of their subscriptions, ordered by
        ''' EFFECTIVE_FROM. A student with no subscriptions still yields one row, with NULL
        ''' subscription columns.
        ''' </summary>
        Public Shared Function GetSubInfoListByStudent(ByVal stCode As String) As String
            Dim result As String
            Dim xSql As New XElement("Script")

            xSql.Add("
SELECT psm_ST.STCODE, psm_ST.STUDENT_NAME, psm_ST.STUDENT_FIRST_NAME, psm_ST.GENDER, psm_ST.DOB, psm_ST.ADDRESS,
       psm_ST.CURRENT_SCHOOL_ID, psm_ST.CURRENT_CLASS_ID, psm_ST.STATUS, psm_ST.ANAL_S0, psm_ST.ANAL_S1, psm_ST.ANAL_S2, 
       psm_ST.ANAL_S3, psm_ST.ANAL_S4, psm_ST.ANAL_S5, psm_ST.ANAL_S6, psm_ST.ANAL_S7, psm_ST.ANAL_S8, psm_ST.ANAL_S9, psm_Subscription.ITEM_CODE ,psm_Subscription.EFFECTIVE_FROM as SCHOOL_YEAR
FROM   
       psm_ST LEFT OUTER JOIN psm_Subscription ON (psm_ST.STCODE = psm_Subscription.STCODE)
                    
WHERE   psm_ST.STCODE='{@STCODE}'
        AND (psm_Subscription.PSM_DB = '{XXX}' OR psm_Subscription.PSM_DB IS NULL) 
        AND (psm_ST.PSM_DB = '{XXX}' OR psm_ST.PSM_DB IS NULL) 
ORDER BY psm_Subscription.EFFECTIVE_FROM
                                ")

            result = xSql.Value

            result = result.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            ' The student code is quote-doubled before substitution. {XXX} is filled first, and
            ' both replacements run unconditionally.
            result = result.Replace("{@STCODE}", Replace(stCode, "'", "''"))
            Return result
        End Function

        ''' <summary>
        ''' Returns a parameterized upsert for psm_Subscription keyed on PSM_DB, STCODE and
        ''' ITEM_CODE. Unlike the other templates, its @ names are unquoted, so the executing
        ''' command must supply all nine as parameters; no string substitution happens here.
        ''' </summary>
        Public Shared Function psm_Subscription_InsertUpdate() As String
            Dim result As String
            Dim xSql As New XElement("Script")
            ' When a row with the three key values exists, the six non-key columns are updated.
            ' Otherwise a full row is inserted with all nine values.
            xSql.Add("
IF EXISTS(SELECT [PSM_DB], [STCODE], [ITEM_CODE] FROM [dbo].[psm_Subscription] WHERE [PSM_DB] = @PSM_DB AND [STCODE] = @STCODE AND [ITEM_CODE] = @ITEM_CODE)
BEGIN
	UPDATE [dbo].[psm_Subscription] SET
		[SUBSCRIPTION_DATE] = @SUBSCRIPTION_DATE,
		[ENTER_BY] = @ENTER_BY,
		[ENTER_DATE] = @ENTER_DATE,
		[EFFECTIVE_FROM] = @EFFECTIVE_FROM,
		[EFFECTIVE_TO] = @EFFECTIVE_TO,
		[LIVE] = @LIVE
			WHERE
		[PSM_DB] = @PSM_DB
		AND [STCODE] = @STCODE
		AND [ITEM_CODE] = @ITEM_CODE
END
ELSE
BEGIN
	INSERT INTO [dbo].[psm_Subscription] (
		[PSM_DB],
		[STCODE],
		[ITEM_CODE],
		[SUBSCRIPTION_DATE],
		[ENTER_BY],
		[ENTER_DATE],
		[EFFECTIVE_FROM],
		[EFFECTIVE_TO],
		[LIVE]
	) VALUES (
		@PSM_DB,
		@STCODE,
		@ITEM_CODE,
		@SUBSCRIPTION_DATE,
		@ENTER_BY,
		@ENTER_DATE,
		@EFFECTIVE_FROM,
		@EFFECTIVE_TO,
		@LIVE
	)
END
                              ")
            ' Value is already a String, so ToString returns the same text.
            result = xSql.Value.ToString
            Return result
        End Function

    End Class

    ''' <summary>
    ''' Nested class with parameter-table lookups against SSINSTAL and psm_RFMSC.
    ''' </summary>
    Public Class GlobalParameters

        ''' <summary>
        ''' This is a fixed string with no tokens, so its result does not depend on the current
        ''' context.
        ''' </summary>
        Public Shared Function GetPGP() As String
            Return "SELECT * FROM [SSINSTAL] WHERE [INS_TB] = 'PGP'"
        End Function

        ''' <summary>
        ''' Returns the psm_RFMSC rows for the current PSM_DB whose KEY_FIELDS start with JSCode.
        ''' SUBSTRING takes at most five characters, so a JSCode longer than five characters can
        ''' never match.
        ''' </summary>
        Public Shared Function GetJS(ByVal JSCode As String) As String
            Dim result As String = _
             " SELECT * From psm_RFMSC WHERE (PSM_DB = '{@PSM_DB}') AND (PSM_TB = 'PJS')" & vbTab & _
             "AND SUBSTRING(KEY_FIELDS, 1, 5) =  '{@JSCode}'"
            result = result.Replace("{@PSM_DB}", Context.velvatixContext.CurrentBECode)
            ' The vbTab in the concatenation above only separates the two clauses. The JS code is
            ' quote-doubled before it replaces {@JSCode}.
            Return result.Replace("{@JSCode}", Replace(JSCode, "'", "''"))
        End Function

        ''' <summary>
        ''' Same table and PSM_TB condition as GetJS, without the key restriction, so it returns
        ''' every 'PJS' row for the current PSM_DB.
        ''' </summary>
        Public Shared Function GetJSs() As String
            Dim result As String = _
             " SELECT * From psm_RFMSC WHERE (PSM_DB = '{@PSM_DB}') AND (PSM_TB = 'PJS')"
            result = result.Replace("{@PSM_DB}", Context.velvatixContext.CurrentBECode)
            Return result
        End Function

    End Class

End Class
