' Assembles lists of DataTables, with one Get...Dataset entry point per kind of listing. Each
' entry point does one of two things. Most run a listing from CYTERIA.BO.QDFactory, or a QD the
' caller passes in, through FlexelReporter.QD2Datatable and QD2Parameters. For a J or M object,
' they query only to get the column layout, then fill rows from the object's lines with
' Fill_DT_From_J or Fill_DT_From_M. The private builders qdBK, qdAR, qdIR and qdID assemble fixed
' field selections; their Extract results become named lookup tables, filtered by copying code
' filters from the main query, while clones cut down to one key field supply header tables. Each
' method puts its tables in a different order, so callers must read each list by the order that
' method uses.
Imports velvatix.Helper
Imports velvatix.BO.SQLBuilder
''' <summary>
''' Every member is Shared and the class keeps no fields, so calls share nothing through it.
''' </summary>
Public Class DataSetFactory
       ''' <summary>
       ''' Returns a QD named qdBK with AnalQ0 "BK" and a fixed selection of 14 BK fields, and adds
       ''' no filters itself; GetAQDataset and GetALDataset add their own BANK_CODE range before
       ''' calling Extract.
       ''' </summary>
       Private Shared Function qdBK() As QD
        Dim _qd As QD = QD.NewQD("qdBK")

        _qd.AnalQ0 = "BK" : _qd.Descriptn = "System" : _qd.Share = False

        _qd.AddSelectedField("BK\BANK_CODE")

        _qd.AddSelectedField("BK\BANK_SEQUENCE")

        _qd.AddSelectedField("BK\LOOKUP")

        _qd.AddSelectedField("BK\UPDATED")

        _qd.AddSelectedField("BK\BANK")

        _qd.AddSelectedField("BK\BRANCH")

        _qd.AddSelectedField("BK\SORT_CODE")

        _qd.AddSelectedField("BK\ACC_NAME")

        _qd.AddSelectedField("BK\ACC_NUM")

        _qd.AddSelectedField("BK\TRANS_LIMIT")

        _qd.AddSelectedField("BK\TRANS_REF")

        _qd.AddSelectedField("BK\FIRST_PAYMENT")

        _qd.AddSelectedField("BK\COMMENTS")

        _qd.AddSelectedField("BK\ADDRESS_CODE")

        qdBK = _qd
    End Function

    ''' <summary>
    ''' Returns three tables in this order: the account listing rows named "data", its parameters
    ''' table, and the BK rows named "BANK_CODE". An omitted or empty to-code narrows the range to a
    ''' single code, so GetAQDataset("A100") filters both queries from "A100" to "A100".
    ''' </summary>
    Public Shared Function GetAQDataset(ByVal _accntCode As String, Optional ByVal _toAccntCode As String = "") As List(Of DataTable)
        ' An empty or Nothing from-code is handed to ExceptionThower.BusinessRuleStop with a
        ' message before any query is built.
        If String.IsNullOrEmpty(_accntCode) Then
            ExceptionThower.BusinessRuleStop("Querying Account Code is empty")
        End If
        If (String.IsNullOrEmpty(_toAccntCode)) Then
            _toAccntCode = _accntCode
        End If

        Dim _qd As QD
        _qd = qdBK()
        ' Only the from value is trimmed, so a defaulted to-code keeps the caller's trailing
        ' spaces: "A100  " yields from "A100" and to "A100  ". The same range filters BK\BANK_CODE
        ' here and LA\ACCNT_CODE below.
        _qd.AddFilter("BK\BANK_CODE", "", _accntCode.TrimEnd, _toAccntCode)
        Dim _dt1 As DataTable = _qd.Extract
        _dt1.TableName = "BANK_CODE"

        Dim _qd2 As QD = CYTERIA.BO.QDFactory.BuildAccountListing
        ' Filters already on the built account listing are cleared so that only the requested code
        ' range applies.
        _qd2.Filters.Clear()
        _qd2.AddFilter("LA\ACCNT_CODE", "", _accntCode.TrimEnd, _toAccntCode)
        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_qd2)
        _dtm.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_qd2)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtp)
        _returnValue.Add(_dt1)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Runs the caller's QD as the main table and adds matching BK rows. Each filter whose MyCode
    ''' is "ACCNT_CODE" is copied onto BK\BANK_CODE by its from and to DB values; other filters are
    ''' ignored, and with no ACCNT_CODE filter the BK query is extracted with no filter added here.
    ''' Order: data, parameters, BANK_CODE.
    ''' </summary>
    Public Shared Function GetALDataset(ByRef _LA As QD) As List(Of DataTable)
        Dim _qd As QD = qdBK()

        For Each _f In _LA.Filters
            Select Case _f.MyCode
                Case "ACCNT_CODE"
                    _qd.AddFilter("BK\BANK_CODE", "", _f.FilterFromDBValue, _f.FilterToDBValue)
            End Select
        Next
        Dim _bankInfo = _qd.Extract
        _bankInfo.TableName = "BANK_CODE"

        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_LA)
        _dtm.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_LA)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtp)
        _returnValue.Add(_bankInfo)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Integer.MaxValue marks an omitted upper bound and is replaced by the lower one.
    ''' GetJQDataset(42) covers journal 42 to 42, GetJQDataset(10, 20) covers 10 to 20, and passing
    ''' Integer.MaxValue explicitly also narrows to the single journal. Returns data, then the
    ''' JRNAL_NO header table, then parameters.
    ''' </summary>
    Public Shared Function GetJQDataset(ByVal _jrnalNo As Integer, Optional ByVal _toJrnalNo As Integer = Integer.MaxValue) As List(Of DataTable)
        If (_toJrnalNo = Int32.MaxValue) Then
            _toJrnalNo = _jrnalNo
        End If
        Dim _qd As QD = CYTERIA.BO.QDFactory.BuildJournalListing
        ' The built journal listing's own filters are dropped so that only the journal range
        ' applies.
        _qd.Filters.Clear()
        _qd.AddFilter("LA\JRNAL_NO", "N", _jrnalNo, _toJrnalNo)
        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_qd)
        _dtm.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_qd)
        ' The data and parameter tables are already taken from _qd, so the selection changes on
        ' the clone below cannot alter them; the clone is cut down to JRNAL_NO plus a LEDGER field
        ' to form the header table.
        Dim _qdpf = _qd.CloneQD("JRNAL_NO")
        _qdpf.Selected.Clear()
        _qdpf.AddSelectedField("LA\JRNAL_NO")
        Dim _sf As New Field("", "LEDGER")
        ' LEDGER has no source path; its expression is the current ledger from
        ' Context.velvatixContext.CurrentLDG wrapped in single quotes, the same form the J
        ' overload uses for myLDG.
        _sf.Expression = String.Format("'{0}'", Context.velvatixContext.CurrentLDG)
        _qdpf.AddSelectedField(_sf)
        Dim _dth = FlexelReporter.QD2Datatable(_qdpf)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dth)
        _returnValue.Add(_dtp)
        Return _returnValue
    End Function


    ''' <summary>
    ''' Builds the same three tables for an in-memory J instead of stored journals. A query supplies
    ''' the journal listing's columns, the rows come from the journal's lines, and the header and
    ''' parameter tables come from a JRNAL_NO clone filtered on pJ.JrnalNo.
    ''' </summary>
    Public Shared Function GetJQDataset(ByVal pJ As CYTERIA.BO.LA.J) As List(Of DataTable)
        Dim _qd As QD = CYTERIA.BO.QDFactory.BuildJournalListing

        _qd.Filters.Clear()

        ' The -1 to -1 journal range only provides the listing's columns; Fill_DT_From_J then
        ' clears any rows and adds one per line. If pJ or its Lines is Nothing, the fill returns
        ' early and the table keeps whatever this query returned.
        _qd.AddFilter("LA\JRNAL_NO", "N", -1, -1)

        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_qd)

        _dtm.TableName = "data"

        ' Passing False makes the fill clear the table before adding lines.
        Fill_DT_From_J(_dtm, pJ, False)

        Dim _qdpf = _qd.CloneQD("JRNAL_NO")
        _qdpf.Filters.Clear()
        ' The to value here is an empty string, unlike the integer overload, which always passes
        ' an explicit upper bound.
        _qdpf.AddFilter("LA\JRNAL_NO", "N", pJ.JrnalNo, "")

        _qdpf.Selected.Clear()

        _qdpf.AddSelectedField("LA\JRNAL_NO")

        Dim _sf As New Field("", "LEDGER")

        ' Held and new journals show their status text in LEDGER instead of a ledger code. Any
        ' other status uses the journal's own myLDG value as a quoted string constant.
        If (pJ._status = CYTERIA.BO.LA.JStatus.Hold) Then
            _sf.Expression = "'HOLD'"
        Else
            If (pJ._status = CYTERIA.BO.LA.JStatus.NewJ) Then
                _sf.Expression = "'NEW,EDITING'"
            Else
                _sf.Expression = String.Format("'{0}'", pJ.myLDG)
            End If
        End If
        _qdpf.AddSelectedField(_sf)

        Dim _dth = FlexelReporter.QD2Datatable(_qdpf)
        ' Parameters come from the JRNAL_NO clone rather than from the placeholder -1 query.
        Dim _dtp = FlexelReporter.QD2Parameters(_qdpf)

        Dim _returnValue As New List(Of DataTable)

        _returnValue.Add(_dtm)


        _returnValue.Add(_dth)

        _returnValue.Add(_dtp)

        Return _returnValue
    End Function
    ''' <summary>
    ''' Adds one row to _ds for each line of _j, copying line fields, looked-up names and address
    ''' details into columns named like the journal listing's, so those columns must exist in _ds.
    ''' AppendExisting False clears existing rows first, and Nothing for _j or its Lines leaves the
    ''' table untouched.
    ''' </summary>
    Private Shared Sub Fill_DT_From_J(ByRef _ds As DataTable, ByVal _j As CYTERIA.BO.LA.J, Optional ByVal AppendExisting As Boolean = False)
        If _j Is Nothing OrElse _j.Lines Is Nothing Then
            Exit Sub
        End If

        ' Skipped when appending, so earlier rows stay and the new lines follow them.
        If Not AppendExisting Then
            _ds.Clear()
        End If

        Dim NewRow As System.Data.DataRow

        ' A row is created for each line even when filling it fails; see the handler below.
        For Each _l As CYTERIA.BO.LA.JLine In _j.Lines

            NewRow = _ds.NewRow

            Try
                With _l
                    ' cai is looked up by the line's account code, and its AddCode then keys the
                    ' address lookup, so both must succeed before any column of this row is set.
                    Dim cai = CYTERIA.BO.LA.CAInfoList.GetCAInfo(.AccntCode)
                    Dim ainfo = CYTERIA.BO.LA.NAInfoList.GetNAInfo(cai.AddCode)

                    NewRow("ACCNT_CODE") = .AccntCode
                    NewRow("PERIOD") = .SPeriod.toSunPeriod
                    NewRow("TRANS_DATE") = .SDate.DBValue
                    NewRow("JRNAL_NO") = _j.JrnalNo
                    NewRow("JRNAL_LINE") = .JrnalLine
                    NewRow("AMOUNT") = .SAmount
                    NewRow("D_C") = .D_C
                    NewRow("ALLOCATION") = .Allocation
                    NewRow("JRNAL_TYPE") = .JrnalType
                    NewRow("JRNAL_SRCE") = .JrnalSrce
                    NewRow("TREFERENCE") = .Treference
                    NewRow("DESCRIPTN") = .Descriptn
                    ' Stored date and period strings are parsed with SmartDate.StringToDate or
                    ' SmartPeriod.StringToPeriod and converted with ToSunDate or toSunPeriod
                    ' before being stored.
                    NewRow("ENTRY_DATE") = velvatix.Helper.SmartDate.StringToDate(.EntryDate).ToSunDate
                    NewRow("ENTRY_PRD") = velvatix.Helper.SmartPeriod.StringToPeriod(.EntryPrd).toSunPeriod
                    NewRow("DUE_DATE") = velvatix.Helper.SmartDate.StringToDate(.DueDate).ToSunDate
                    NewRow("ALLOC_REF") = .AllocRef
                    NewRow("ALLOC_DATE") = velvatix.Helper.SmartDate.StringToDate(.AllocDate).ToSunDate
                    NewRow("ALLOC_PERIOD") = velvatix.Helper.SmartPeriod.StringToPeriod(.AllocPeriod).toSunPeriod
                    NewRow("ASSET_IND") = .AssetInd
                    NewRow("ASSET_CODE") = .AssetCode
                    NewRow("ASSET_SUB") = .AssetSub
                    NewRow("CONV_CODE") = .ConvCode
                    NewRow("CONV_RATE") = .ConvRate
                    NewRow("OTHER_AMT") = .SOtherAmt
                    NewRow("OTHER_DP") = .OtherDp
                    NewRow("CLEARDOWN") = .Cleardown

                    ' Boolean flags become "Y" when True and an empty string when False;
                    ' ROUGH_FLAG below follows the same rule.
                    NewRow("REVERSAL") = If(.Reversal, "Y", "")
                    NewRow("LOSS_GAIN") = .LossGain
                    NewRow("ROUGH_FLAG") = If(.isRough, "Y", "")
                    NewRow("IN_USE_FLAG") = .InUseFlag
                    NewRow("ANAL_T0") = .AnalT0
                    NewRow("ANAL_T1") = .AnalT1
                    NewRow("ANAL_T2") = .AnalT2
                    NewRow("ANAL_T3") = .AnalT3
                    NewRow("ANAL_T4") = .AnalT4
                    NewRow("ANAL_T5") = .AnalT5
                    NewRow("ANAL_T6") = .AnalT6
                    NewRow("ANAL_T7") = .AnalT7
                    NewRow("ANAL_T8") = .AnalT8
                    NewRow("ANAL_T9") = .AnalT9
                    NewRow("POSTING_DATE") = velvatix.Helper.SmartDate.StringToDate(.PostingDate).ToSunDate
                    NewRow("ALLOC_IN_PROGRESS") = .AllocInProgress

                    NewRow("ACCNT_NAME") = .AccntInfo().Description
                    NewRow("JRNAL_NAME") = .JrnalTypeInfo.Description

                    ' The address columns come from ainfo, which was found through cai.AddCode, so
                    ' a line shows the address of its account's address code; ADDRESS_1 holds that
                    ' entry's Description.
                    NewRow("ADD_CODE") = ainfo.Code
                    NewRow("ADDRESS_1") = ainfo.Description
                    NewRow("ADDRESS_2") = ainfo.Address2
                    NewRow("ADDRESS_3") = ainfo.Address3
                    NewRow("ADDRESS_4") = ainfo.Address4
                    NewRow("ADDRESS_5") = ainfo.Address5
                    NewRow("ADDRESS_6") = ainfo.Address6
                    NewRow("TELEPHONE") = ainfo.Telephone
                    NewRow("CONTACT") = ainfo.Contact
                    NewRow("E_MAIL") = ainfo.EMail

                    ' Each ANAL_Tn name is looked up under the matching category code "T0" to "T9"
                    ' with the line's code for that category; for example, AnalT3 is resolved
                    ' under "T3".
                    NewRow("ANAL_T0_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T0", .AnalT0).Description
                    NewRow("ANAL_T1_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T1", .AnalT1).Description
                    NewRow("ANAL_T2_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T2", .AnalT2).Description
                    NewRow("ANAL_T3_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T3", .AnalT3).Description
                    NewRow("ANAL_T4_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T4", .AnalT4).Description
                    NewRow("ANAL_T5_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T5", .AnalT5).Description
                    NewRow("ANAL_T6_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T6", .AnalT6).Description
                    NewRow("ANAL_T7_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T7", .AnalT7).Description
                    NewRow("ANAL_T8_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T8", .AnalT8).Description
                    NewRow("ANAL_T9_NAME") = CYTERIA.BO.LA.NCInfoList.GetNCInfo("T9", .AnalT9).Description
                    ' BANK_CODE is taken from the looked-up cai's AccntCode rather than directly
                    ' from the line.
                    NewRow("BANK_CODE") = cai.AccntCode

                End With
            Catch ex As Exception
                ' A failure in any lookup or assignment is logged and not rethrown, and the loop
                ' goes on. The row is still added below with only the columns set before the
                ' failure; the rest keep their column defaults.
                TextLogger.Log(ex)
            End Try
            _ds.Rows.Add(NewRow)

        Next
    End Sub


    ''' <summary>
    ''' Returns the caller's query as "data", a header table from a clone cut down to LA\JRNAL_NO,
    ''' and the caller's parameters, in that order. The header table keeps whatever name
    ''' QD2Datatable gives it.
    ''' </summary>
    Public Shared Function GetJLDataset(ByRef _LA As QD) As List(Of DataTable)
        Dim _qdpJRNAL_NO = _LA.CloneQD("JRNAL_NO")
        _qdpJRNAL_NO.Selected.Clear()
        _qdpJRNAL_NO.AddSelectedField("LA\JRNAL_NO")
        Dim _dth = FlexelReporter.QD2Datatable(_qdpJRNAL_NO)

        Dim _dt As DataTable = FlexelReporter.QD2Datatable(_LA)
        _dt.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_LA)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dt)
        _returnValue.Add(_dth)
        _returnValue.Add(_dtp)
        Return _returnValue
    End Function


    ''' <summary>
    ''' Returns four tables: the caller's query as "data", an ACCNT_CODE header, a JRNAL_NO header
    ''' and the caller's parameters. Each header comes from its own clone whose selection is cleared
    ''' and replaced with one field, so each header table has a single selected column.
    ''' </summary>
    Public Shared Function GetLQDataset(ByRef _LA As QD) As List(Of DataTable)
        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_LA)
        _dtm.TableName = "data"

        Dim _qdpACODE = _LA.CloneQD("ACCNT_CODE")
        _qdpACODE.Selected.Clear()
        _qdpACODE.AddSelectedField("LA\ACCNT_CODE")
        Dim _dtah = FlexelReporter.QD2Datatable(_qdpACODE)

        Dim _qdpJRNAL_NO = _LA.CloneQD("JRNAL_NO")
        _qdpJRNAL_NO.Selected.Clear()
        _qdpJRNAL_NO.AddSelectedField("LA\JRNAL_NO")
        Dim _dtlh = FlexelReporter.QD2Datatable(_qdpJRNAL_NO)

        ' Parameters are taken from _LA itself after both clones have been built.
        Dim _dtp = FlexelReporter.QD2Parameters(_LA)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtah)
        _returnValue.Add(_dtlh)

        _returnValue.Add(_dtp)

        Return _returnValue
    End Function


    ''' <summary>
    ''' Returns a QD named qdAR with AnalQ0 "AR" and a fixed selection of AR fields, in which each
    ''' ANAL_Fn code is followed by its AR\Fn\NAME path so that codes and names sit side by side.
    ''' GetSQDataset and GetSLDataset add the ASSET_CODE range.
    ''' </summary>
    Private Shared Function qdAR() As QD
        Dim _qd As QD = QD.NewQD("qdAR")

        _qd.AnalQ0 = "AR" : _qd.Descriptn = "System" : _qd.Share = False

        _qd.AddSelectedField("AR\ASSET_CODE")

        _qd.AddSelectedField("AR\LOOKUP")

        _qd.AddSelectedField("AR\UPDATED")

        _qd.AddSelectedField("AR\NAME")

        _qd.AddSelectedField("AR\STATUS")

        _qd.AddSelectedField("AR\START_PERD")

        _qd.AddSelectedField("AR\END_PERD")

        _qd.AddSelectedField("AR\LAST_PERD")

        _qd.AddSelectedField("AR\DISP_PERD")

        _qd.AddSelectedField("AR\BS_AC")

        _qd.AddSelectedField("AR\PL_AC")

        _qd.AddSelectedField("AR\DISPOSED")

        _qd.AddSelectedField("AR\TRANS_PRES")

        _qd.AddSelectedField("AR\LAST_TRANS")

        _qd.AddSelectedField("AR\BASE_GROSS")

        _qd.AddSelectedField("AR\BASE_DEP")

        _qd.AddSelectedField("AR\BASE_NET")

        _qd.AddSelectedField("AR\BASE_METH")

        _qd.AddSelectedField("AR\BASE_PERC")

        _qd.AddSelectedField("AR\BASE_FINAL")

        _qd.AddSelectedField("AR\TABLE_CODE")

        _qd.AddSelectedField("AR\TABLE_COL")

        _qd.AddSelectedField("AR\CONV_CODE")

        _qd.AddSelectedField("AR\OTHER_GROS")

        _qd.AddSelectedField("AR\OTHER_DEP")

        _qd.AddSelectedField("AR\OTHER_NET")

        _qd.AddSelectedField("AR\OTHER_METH")

        _qd.AddSelectedField("AR\OTHER_PERC")

        _qd.AddSelectedField("AR\OTHER_FINL")

        _qd.AddSelectedField("AR\OTHER_CODE")

        _qd.AddSelectedField("AR\OTHER_COL")

        _qd.AddSelectedField("AR\ANAL_F0")

        _qd.AddSelectedField("AR\F0\NAME")

        _qd.AddSelectedField("AR\ANAL_F1")

        _qd.AddSelectedField("AR\F1\NAME")

        _qd.AddSelectedField("AR\ANAL_F2")

        _qd.AddSelectedField("AR\F2\NAME")

        _qd.AddSelectedField("AR\ANAL_F3")

        _qd.AddSelectedField("AR\F3\NAME")

        _qd.AddSelectedField("AR\ANAL_F4")

        _qd.AddSelectedField("AR\F4\NAME")

        _qd.AddSelectedField("AR\ANAL_F5")

        _qd.AddSelectedField("AR\F5\NAME")

        _qd.AddSelectedField("AR\ANAL_F6")

        _qd.AddSelectedField("AR\F6\NAME")

        _qd.AddSelectedField("AR\ANAL_F7")

        _qd.AddSelectedField("AR\F7\NAME")

        _qd.AddSelectedField("AR\ANAL_F8")

        _qd.AddSelectedField("AR\F8\NAME")

        _qd.AddSelectedField("AR\ANAL_F9")

        _qd.AddSelectedField("AR\F9\NAME")

        _qd.AddSelectedField("AR\BASE_DAYS_1ST_PD")

        _qd.AddSelectedField("AR\BASE_ACTIVE_DAYS")

        _qd.AddSelectedField("AR\OTHER_DAYS_1ST_PD")

        _qd.AddSelectedField("AR\OTHER_ACTIVE_DAYS")

        _qd.AddSelectedField("AR\LAST_DEP_AM")

        _qd.AddSelectedField("AR\LAST_DEP_O_AM")

        _qd.AddSelectedField("AR\BASE_POST_FIN_VAL")

        _qd.AddSelectedField("AR\OTHER_POST_FIN_VAL")

        qdAR = _qd
    End Function

    ''' <summary>
    ''' Asset counterpart of GetAQDataset. An empty from-code goes to
    ''' ExceptionThower.BusinessRuleStop, an empty to-code becomes the from-code, and the same range
    ''' filters AR\ASSET_CODE and LA\ASSET_CODE on the asset listing. Order: data, parameters,
    ''' ASSET_CODE. As there, only the from value is trimmed.
    ''' </summary>
    Public Shared Function GetSQDataset(ByVal _assettCode As String, Optional ByVal _toAssetCode As String = "") As List(Of DataTable)
        If String.IsNullOrEmpty(_assettCode) Then
            ExceptionThower.BusinessRuleStop("Querying Asset Code is empty")
        End If
        If (String.IsNullOrEmpty(_toAssetCode)) Then
            _toAssetCode = _assettCode
        End If

        Dim _qd As QD
        _qd = qdAR()
        _qd.AddFilter("AR\ASSET_CODE", "", _assettCode.TrimEnd, _toAssetCode)
        Dim _dt1 As DataTable = _qd.Extract
        _dt1.TableName = "ASSET_CODE"

        Dim _qd2 As QD = CYTERIA.BO.QDFactory.BuildAssetListing
        ' Clearing the built asset listing's filters leaves only the requested range.
        _qd2.Filters.Clear()
        _qd2.AddFilter("LA\ASSET_CODE", "", _assettCode.TrimEnd, _toAssetCode)
        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_qd2)
        _dtm.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_qd2)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtp)
        _returnValue.Add(_dt1)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Asset counterpart of GetALDataset: each filter on the caller's query whose MyCode is
    ''' "ASSET_CODE" is copied onto AR\ASSET_CODE, other filters are skipped, and the tables come
    ''' back as data, parameters, ASSET_CODE.
    ''' </summary>
    Public Shared Function GetSLDataset(ByRef _LA As QD) As List(Of DataTable)
        Dim _qd As QD = qdAR()

        For Each _f In _LA.Filters
            Select Case _f.MyCode
                Case "ASSET_CODE"
                    _qd.AddFilter("AR\ASSET_CODE", "", _f.FilterFromDBValue, _f.FilterToDBValue)
            End Select
        Next
        Dim _assetInfo = _qd.Extract
        _assetInfo.TableName = "ASSET_CODE"

        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_LA)
        _dtm.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_LA)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtp)
        _returnValue.Add(_assetInfo)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Unlike the account and asset versions, the from reference is not checked for emptiness. An
    ''' empty to reference becomes the from reference, so GetMQDataset("M1") filters _ME\MVMNT_REF
    ''' from "M1" to "M1". Returns data, a BATCH_NO header table from a clone of the same query, and
    ''' parameters.
    ''' </summary>
    Public Shared Function GetMQDataset(ByVal _fromMvmntRef As String, Optional ByVal _toMvmntRef As String = "") As List(Of DataTable)
        If String.IsNullOrEmpty(_toMvmntRef) Then
            _toMvmntRef = _fromMvmntRef
        End If
        Dim _qd As QD = CYTERIA.BO.QDFactory.Movement.BuildMovementListing
        _qd.Filters.Clear()
        _qd.AddFilter("_ME\MVMNT_REF", "", _fromMvmntRef, _toMvmntRef)
        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_qd)
        _dtm.TableName = "data"

        Dim _qdpBATCH_NO = _qd.CloneQD("BATCH_NO")
        _qdpBATCH_NO.Selected.Clear()
        _qdpBATCH_NO.AddSelectedField("_ME\BATCH_NO")
        Dim _dtah = FlexelReporter.QD2Datatable(_qdpBATCH_NO)

        ' Parameters come from _qd, the query filtered by reference, not from the BATCH_NO clone.
        Dim _dtp = FlexelReporter.QD2Parameters(_qd)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtah)
        _returnValue.Add(_dtp)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Builds the movement tables from an in-memory M. The "M" to "M" reference filter only
    ''' supplies the listing's columns before Fill_DT_From_M replaces the rows with the movement's
    ''' lines. The header clone is filtered on pM.BatchNo, passed through Nz with 0, and also
    ''' supplies the parameters.
    ''' </summary>
    Public Shared Function GetMQDataset(ByVal pM As CYTERIA.BO.PI.M) As List(Of DataTable)
        Dim _qd As QD = CYTERIA.BO.QDFactory.Movement.BuildMovementListing
        _qd.Filters.Clear()
        _qd.AddFilter("_ME\MVMNT_REF", "", "M", "M")
        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_qd)
        _dtm.TableName = "data"

        ' If pM or its Mlines is Nothing, the fill exits and the table keeps whatever the
        ' placeholder query returned.
        Fill_DT_From_M(_dtm, pM, False)

        Dim _qdpBATCH_NO = _qd.CloneQD("BATCH_NO")
        _qdpBATCH_NO.Filters.Clear()
        _qdpBATCH_NO.AddFilter("_ME\BATCH_NO", "", Nz(pM.BatchNo, 0), "")
        _qdpBATCH_NO.Selected.Clear()
        _qdpBATCH_NO.AddSelectedField("_ME\BATCH_NO")
        Dim _dtah = FlexelReporter.QD2Datatable(_qdpBATCH_NO)

        Dim _dtp = FlexelReporter.QD2Parameters(_qdpBATCH_NO)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_dtah)
        _returnValue.Add(_dtp)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Adds one row per line of the object returned by pM.GetReportableM, clearing existing rows
    ''' first unless AppendExisting is True. The Nothing check applies to pM and pM.Mlines, while
    ''' the rows come from the reportable object's lines.
    ''' </summary>
    Private Shared Sub Fill_DT_From_M(ByRef _ds As DataTable, ByVal pM As CYTERIA.BO.PI.M, Optional ByVal AppendExisting As Boolean = False)
        If pM Is Nothing OrElse pM.Mlines Is Nothing Then
            Exit Sub
        End If

        If Not AppendExisting Then
            _ds.Clear()
        End If

        Dim _rm As CYTERIA.BO.PI.M = pM.GetReportableM
        Dim NewRow As DataRow
        For Each _l As CYTERIA.BO.PI.MLine In _rm.Mlines

            NewRow = _ds.NewRow

            Try
                ' Movement-type and item info are read before any column is set, so if either read
                ' throws, the handler logs it and the row is added with no columns set.
                Dim mmt = _l.MvmntTypeInfo
                Dim iri = _l.ItemInfo

                NewRow("MM_KEY_ID") = _l._mmKeyId
                NewRow("SEQUENCE") = _l._sequence
                NewRow("SERIAL_IDX") = _l._serialIdx
                NewRow("LINKED_TEXT") = _l._linkedText

                NewRow("MVMNT_REF") = _l.MvmntRef

                NewRow("MVMNT_LINE") = _l.MvmntLine

                NewRow("LOCATION") = _l.Location

                NewRow("ITEM_CODE") = _l.ItemCode

                NewRow("MVMNT_DATE") = _l.SDate.Date.ToSunDate

                NewRow("STATUS") = _l._status

                NewRow("RI_IND") = _l._riInd

                ' BATCH_NO, UPDTE_PHYS and UPDTE_ORDR come from the reportable object as a whole,
                ' so the rows of one fill share the same values for them.
                NewRow("BATCH_NO") = _rm.BatchNo

                NewRow("BATCH_LINE") = _l.BatchLine

                NewRow("RECPT_REF") = _l.RecptRef

                NewRow("QUANTITY") = _l.SQuantity

                ' The stored values _dbValue1, _dbValue2 and _dbValue3 fill STD_VALUE, LAT_VALUE
                ' and AVE_VALUE in that order, through their Float property.
                NewRow("STD_VALUE") = _l._dbValue1.Float

                NewRow("LAT_VALUE") = _l._dbValue2.Float

                NewRow("AVE_VALUE") = _l._dbValue3.Float

                NewRow("PERIOD") = _l.SPeriod().toSunPeriod

                NewRow("UNITS") = _l.Units

                NewRow("MVMNT_TYPE") = _l.MvmntType

                NewRow("UPDTE_PHYS") = _rm.MvmntTypeInfo()._phBalance

                NewRow("UPDTE_ORDR") = _rm.MvmntTypeInfo()._orderBalance

                NewRow("ALLOC_REF") = _l.AllocRef

                NewRow("AUDIT_DATE") = _l.AuditDateDBValue

                NewRow("ID_ENTERED") = _l._idEntered

                NewRow("ID_ALLOC") = _l.IdAlloc

                NewRow("ACCNT_CODE") = _l.AccntCode

                NewRow("ASSET_CODE") = _l.AssetCode

                NewRow("ASSET_SUB") = _l.AssetSub

                NewRow("ANAL_M0") = _l.AnalM0

                NewRow("ANAL_M1") = _l.AnalM1

                NewRow("ANAL_M2") = _l.AnalM2

                NewRow("ANAL_M3") = _l.AnalM3

                NewRow("ANAL_M4") = _l.AnalM4

                NewRow("ANAL_M5") = _l.AnalM5

                NewRow("ANAL_M6") = _l.AnalM6

                NewRow("ANAL_M7") = _l.AnalM7

                NewRow("ANAL_M8") = _l.AnalM8

                NewRow("ANAL_M9") = _l.AnalM9

                NewRow("ORIG_LINE_NO") = _l._origLineNo

                NewRow("PO_VALUE") = _l._poValue

                NewRow("MVMNT_TYPE_DESC") = mmt.Description

                NewRow("IR_DESCRIPTN") = iri.Description

                NewRow("IR_DEF_PURCH_PRICE") = iri.DefPurchPrice

                NewRow("IR_BASE_PRICE1") = iri.BasePrice1

                NewRow("IR_BASE_PRICE2") = iri.BasePrice2

                NewRow("IR_BASE_PRICE3") = iri.BasePrice3

                NewRow("IR_BASE_PRICE4") = iri.BasePrice4

                NewRow("IR_UNIT_SALE") = iri.UnitSale

                NewRow("IR_UNIT_STOCK") = iri.UnitStock

                NewRow("IR_STD_COST") = iri.StdCost

                NewRow("IR_LAT_COST") = iri.LatCost

                NewRow("IR_AVE_COST") = iri.AveCost

                NewRow("IR_ANAL_I0") = iri.AnalI0

                NewRow("IR_ANAL_I1") = iri.AnalI1

                NewRow("IR_ANAL_I2") = iri.AnalI2

                NewRow("IR_ANAL_I3") = iri.AnalI3

                NewRow("IR_ANAL_I4") = iri.AnalI4

                NewRow("IR_ANAL_I5") = iri.AnalI5

                NewRow("IR_ANAL_I6") = iri.AnalI6

                NewRow("IR_ANAL_I7") = iri.AnalI7

                NewRow("IR_ANAL_I8") = iri.AnalI8

                NewRow("IR_ANAL_I9") = iri.AnalI9

                ' Item and movement analysis descriptions use NCInfoList.GetDescription with
                ' category codes "I0" to "I9" and "M0" to "M9", whereas the journal fill reads
                ' .Description from GetNCInfo.
                NewRow("IR_ANAL_I0_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I0", iri.AnalI0)

                NewRow("IR_ANAL_I1_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I1", iri.AnalI1)

                NewRow("IR_ANAL_I2_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I2", iri.AnalI2)

                NewRow("IR_ANAL_I3_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I3", iri.AnalI3)

                NewRow("IR_ANAL_I4_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I4", iri.AnalI4)

                NewRow("IR_ANAL_I5_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I5", iri.AnalI5)

                NewRow("IR_ANAL_I6_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I6", iri.AnalI6)

                NewRow("IR_ANAL_I7_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I7", iri.AnalI7)

                NewRow("IR_ANAL_I8_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I8", iri.AnalI8)

                NewRow("IR_ANAL_I9_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("I9", iri.AnalI9)


                NewRow("ANAL_M0_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M0", _l.AnalM0)

                NewRow("ANAL_M1_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M1", _l.AnalM1)

                NewRow("ANAL_M2_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M2", _l.AnalM2)

                NewRow("ANAL_M3_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M3", _l.AnalM3)

                NewRow("ANAL_M4_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M4", _l.AnalM4)

                NewRow("ANAL_M5_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M5", _l.AnalM5)

                NewRow("ANAL_M6_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M6", _l.AnalM6)

                NewRow("ANAL_M7_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M7", _l.AnalM7)

                NewRow("ANAL_M8_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M8", _l.AnalM8)

                NewRow("ANAL_M9_DESC") = CYTERIA.BO.LA.NCInfoList.GetDescription("M9", _l.AnalM9)

                ' ASSET_NAME is set to an empty string; no asset lookup is made for movement
                ' lines.
                NewRow("ASSET_NAME") = String.Empty


            Catch ex As Exception
                ' As in the journal fill, errors are logged and not rethrown, and the partly
                ' filled row is still added below.
                TextLogger.Log(ex)
            End Try
            _ds.Rows.Add(NewRow)

        Next
    End Sub


    ''' <summary>
    ''' Returns a QD named qdIR with AnalQ0 "IR" and a fixed selection of IR fields; GetILDataset
    ''' adds the ITEM_CODE range and extracts it as the ITEM_CODE table.
    ''' </summary>
    Private Shared Function qdIR() As QD
        Dim _qd As QD = QD.NewQD("qdIR")

        _qd.AnalQ0 = "IR" : _qd.Descriptn = "System" : _qd.Share = False

        _qd.AddSelectedField("IR\ITEM_CODE")

        _qd.AddSelectedField("IR\LOOKUP")

        _qd.AddSelectedField("IR\UPDATED")

        _qd.AddSelectedField("IR\DESCRIPTN")

        _qd.AddSelectedField("IR\UNIT_STOCK")

        _qd.AddSelectedField("IR\UNIT_SALE")

        _qd.AddSelectedField("IR\BASE_PRICE1")

        _qd.AddSelectedField("IR\BASE_PRICE2")

        _qd.AddSelectedField("IR\BASE_PRICE3")

        _qd.AddSelectedField("IR\BASE_PRICE4")

        _qd.AddSelectedField("IR\NEXT_PRICE1")

        _qd.AddSelectedField("IR\NEXT_PRICE2")

        _qd.AddSelectedField("IR\NEXT_PRICE3")

        _qd.AddSelectedField("IR\NEXT_PRICE4")

        _qd.AddSelectedField("IR\NEXT_DATE1")

        _qd.AddSelectedField("IR\NEXT_DATE2")

        _qd.AddSelectedField("IR\NEXT_DATE3")

        _qd.AddSelectedField("IR\NEXT_DATE4")

        _qd.AddSelectedField("IR\UNIT_WGHT")

        _qd.AddSelectedField("IR\STD_COST")

        _qd.AddSelectedField("IR\LAT_COST")

        _qd.AddSelectedField("IR\AVE_COST")

        _qd.AddSelectedField("IR\WHOLE_UNIT")

        _qd.AddSelectedField("IR\WHOLE_UNIT_SALE")

        _qd.AddSelectedField("IR\ALLOC_METH")

        _qd.AddSelectedField("IR\ITEM_PROC")

        _qd.AddSelectedField("IR\SUPP_CNTRL")

        _qd.AddSelectedField("IR\CUST_CNTRL")

        _qd.AddSelectedField("IR\COMMENTS")

        _qd.AddSelectedField("IR\SALES_ACC")

        _qd.AddSelectedField("IR\PURCH_ACC")

        _qd.AddSelectedField("IR\ST_FREQ")

        _qd.AddSelectedField("IR\ALT_ITEM_CODE")

        _qd.AddSelectedField("IR\ANAL_I0")

        _qd.AddSelectedField("IR\ANAL_I1")

        _qd.AddSelectedField("IR\ANAL_I2")

        _qd.AddSelectedField("IR\ANAL_I3")

        _qd.AddSelectedField("IR\ANAL_I4")

        _qd.AddSelectedField("IR\ANAL_I5")

        _qd.AddSelectedField("IR\ANAL_I6")

        _qd.AddSelectedField("IR\ANAL_I7")

        _qd.AddSelectedField("IR\ANAL_I8")

        _qd.AddSelectedField("IR\ANAL_I9")

        _qd.AddSelectedField("IR\COMM_CODE")

        _qd.AddSelectedField("IR\ASSEMBLY_LEVEL")

        _qd.AddSelectedField("IR\PROCESS_COMP")

        _qd.AddSelectedField("IR\SOP_EXT_DESC")

        _qd.AddSelectedField("IR\POP_EXT_DESC")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_1")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_2")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_3")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_4")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_5")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_6")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_7")

        _qd.AddSelectedField("IR\GLI_ACCOUNT_8")

        _qd.AddSelectedField("IR\UPD_PURCH_PRICE")

        _qd.AddSelectedField("IR\DEF_PURCH_PRICE")

        _qd.AddSelectedField("IR\SET_PURCH_PRICE")

        _qd.AddSelectedField("IR\PICK_BY_X_DATE")

        _qd.AddSelectedField("IR\ITEM_QUANTITY")

        qdIR = _qd
    End Function

    ''' <summary>
    ''' Returns a QD named qdID with AnalQ0 "ID" and 7 ID fields; GetILDataset filters it on the
    ''' same item range as qdIR and extracts it as ITEM_DESCRIPTION.
    ''' </summary>
    Private Shared Function qdID() As QD
        Dim _qd As QD = QD.NewQD("qdID")

        _qd.AnalQ0 = "ID" : _qd.Descriptn = "System" : _qd.Share = False

        _qd.AddSelectedField("ID\ITEM_CODE")

        _qd.AddSelectedField("ID\ADD_CODE")

        _qd.AddSelectedField("ID\ANAL_CAT")

        _qd.AddSelectedField("ID\ANAL_CODE")

        _qd.AddSelectedField("ID\RECORD_NUMBER")

        _qd.AddSelectedField("ID\LOOKUP")

        _qd.AddSelectedField("ID\DESCRIPTN")

        qdID = _qd
    End Function

    ''' <summary>
    ''' Returns the caller's query as "data", a header from a clone cut down to _ME\MVMNT_REF, and
    ''' parameters, in that order. Unlike GetJLDataset, the parameters are taken from the clone, not
    ''' from the caller's query.
    ''' </summary>
    Public Shared Function GetMLDataset(ByRef _MQ As QD) As List(Of DataTable)
        Dim _qdpMVMNT_REF = _MQ.CloneQD("MVMNT_REF")
        _qdpMVMNT_REF.Selected.Clear()
        _qdpMVMNT_REF.AddSelectedField("_ME\MVMNT_REF")
        Dim _dth = FlexelReporter.QD2Datatable(_qdpMVMNT_REF)

        Dim _dt As DataTable = FlexelReporter.QD2Datatable(_MQ)
        _dt.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_qdpMVMNT_REF)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dt)
        _returnValue.Add(_dth)
        _returnValue.Add(_dtp)
        Return _returnValue
    End Function

    ''' <summary>
    ''' Each filter on the caller's query whose MyCode is "ITEM_CODE" is copied onto both
    ''' IR\ITEM_CODE and ID\ITEM_CODE, so both lookup tables cover the same item range; other
    ''' filters are skipped. Returns four tables: data, ITEM_CODE, ITEM_DESCRIPTION, then parameters
    ''' last.
    ''' </summary>
    Public Shared Function GetILDataset(ByRef _IQ As QD) As List(Of DataTable)
        Dim _qdIR As QD = qdIR()
        Dim _qdID As QD = qdID()

        For Each _f In _IQ.Filters
            Select Case _f.MyCode
                Case "ITEM_CODE"
                    _qdIR.AddFilter("IR\ITEM_CODE", "", _f.FilterFromDBValue, _f.FilterToDBValue)
                    _qdID.AddFilter("ID\ITEM_CODE", "", _f.FilterFromDBValue, _f.FilterToDBValue)
            End Select
        Next
        Dim _itemInfo = _qdIR.Extract
        _itemInfo.TableName = "ITEM_CODE"
        Dim _itemDetail = _qdID.Extract
        _itemDetail.TableName = "ITEM_DESCRIPTION"

        Dim _dtm As DataTable = FlexelReporter.QD2Datatable(_IQ)
        _dtm.TableName = "data"
        Dim _dtp = FlexelReporter.QD2Parameters(_IQ)
        Dim _returnValue As New List(Of DataTable)
        _returnValue.Add(_dtm)
        _returnValue.Add(_itemInfo)
        _returnValue.Add(_itemDetail)
        _returnValue.Add(_dtp)
        Return _returnValue
    End Function

End Class
