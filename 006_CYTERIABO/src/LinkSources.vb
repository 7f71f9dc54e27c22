' Resolves short string source codes to lookup lists for binding, and maps field keys to those
' codes. GetSourceCodeByKey turns a field name such as "AnalT3" or "SchoolCode" into a code.
' DetectInfoListBySourceCode hands that code to DetectLinkSource, which picks the matching info
' list and can invalidate its cache first. The nested LinkCode class holds the codes as constants
' and can list them as Name=Value strings through reflection. The only state kept here is that
' cached list inside LinkCode; the info lists keep their own caches.
Imports velvatix.Helper

Public Module LinkSources

    ''' <summary>
    ''' Sets linksource to the list matching linkSourceCode. ForcedGetList asks for the list's cache
    ''' to be invalidated before it is fetched. The parameter is ByRef, so a code with no Case, an
    ''' empty code or a thrown exception leaves the caller's value exactly as it was passed in,
    ''' including Nothing.
    ''' </summary>
    Public Sub DetectLinkSource(ByVal linkSourceCode As String, ByRef linksource As System.Collections.IEnumerable, Optional ByVal ForcedGetList As Boolean = False)
        'sourceCode 扩展到lookup中
        If String.IsNullOrEmpty(linkSourceCode) Then
            ' An empty or Nothing code returns before any list is touched, so linksource keeps its
            ' incoming value.
            Exit Sub
        End If
        ' Any exception from a list fetch or cache invalidation is caught and dropped. Because the
        ' assignment to linksource is the last step of each branch, a failure leaves the previous
        ' value in place.
        Try

            ' Select Case runs the Case clauses in order and takes the first match. A code listed
            ' in two clauses therefore only ever reaches the earlier one.
            Select Case linkSourceCode

                'Asset Codes and Templates
                Case "LI"
                    ' Here InvalidateCache is called on the type rather than on an instance, so no
                    ' list has to be fetched before invalidating.
                    If ForcedGetList Then CYTERIA.BO.LA.LIInfoList.InvalidateCache()
                    linksource = CYTERIA.BO.LA.LIInfoList.GetLIInfoList
                Case "LIMODULE"
                    ' The module list has no cache step, so ForcedGetList has no effect for this
                    ' code.
                    linksource = SimpleInfoLists.GetModules()
                Case "UTD"
                    If ForcedGetList Then CYTERIA.BO.TM.UTDInfoList.InvalidateCache()
                    linksource = CYTERIA.BO.TM.UTDInfoList.GetUTDInfoList
                Case "AM", "Allocation"
                    ' Each call wraps CommonList.AM in a new BindingList, so callers get a
                    ' separate binding wrapper. ForcedGetList is ignored for both "AM" and
                    ' "Allocation".
                    Dim myLinkSource = New ComponentModel.BindingList(Of SimpleInfo)(CYTERIA.BO.LA.CommonList.AM)
                    linksource = myLinkSource
                Case "Period"
                    Dim myLinkSource = New ComponentModel.BindingList(Of SimpleInfo)(CYTERIA.BO.LA.CommonList.Periods)
                    linksource = myLinkSource

                Case "SY"
                    ' The SY list is fetched with no invalidation step, so ForcedGetList has no
                    ' effect for this code.
                    Dim myLinkSource = SYInfoList.GetSYInfoList()
                    linksource = myLinkSource

                Case "ND"
                    ' The full ND list is fetched only to get an instance for InvalidateCache. It
                    ' is fetched again on the next line, so linksource holds the result of a call
                    ' made after invalidation, not the instance fetched before it.
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                Case "NDT"
                    ' The category variants invalidate through the full ND list but return
                    ' GetNDInfoListByCategory with a single letter. For example, "NDT" yields the
                    ' "T" category.
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("T")
                Case "NDM"
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("M")
                Case "NDA"
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("A")
                Case "NDI"
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("I")
                Case "NDF"
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("F")
                Case "NDC"
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("C")
                Case "NDQ"
                    Dim myLinkSource = CYTERIA.BO.LA.NDInfoList.GetNDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NDInfoList.GetNDInfoListByCategory("Q")
                Case "CA"
                    ' Same pattern as ND: fetch to get an instance, optionally invalidate, then
                    ' fetch again for the value that is returned.
                    Dim myLinkSource = CYTERIA.BO.LA.CAInfoList.GetCAInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.CAInfoList.GetCAInfoList
                Case "T1", "NA"
                    ' "T1" and "NA" share this list, which matches GetSourceCodeByKey mapping
                    ' "AnalT1" and the address keys to "NA".
                    Dim myLinkSource = CYTERIA.BO.LA.NAInfoList.GetNAInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NAInfoList.GetNAInfoList
                Case "T6", "M6", "ST"
                    ' "M6" also appears in the long category Case further down. Because this
                    ' clause comes first, "M6" always resolves to the ST list.
                    Dim myLinkSource = STInfoList.GetSTInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = STInfoList.GetSTInfoList
                Case "T0", "M0", "LO", "SC" 'Warehouse Types
                    ' Four codes, including "LO" and "SC", resolve to the same SC list. This is
                    ' why GetSourceCodeByKey can return either "LO" or "SC" for different keys.
                    Dim myLinkSource = SCInfoList.GetSCInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = SCInfoList.GetSCInfoList
                Case "CL"
                    ' Like LI, CL is invalidated through a shared call on the type before it is
                    ' fetched.
                    If ForcedGetList Then CLInfoList.InvalidateCache()
                    linksource = CLInfoList.GetCLInfoList
                Case "CN"
                    Dim myLinkSource = CYTERIA.BO.LA.CNInfoList.GetCNInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.CNInfoList.GetCNInfoList
                Case "T8", "IR"
                    Dim myLinkSource = CYTERIA.BO.PB.IRInfoList.GetIRInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.PB.IRInfoList.GetIRInfoList
                Case "IB"
                    Dim myLinkSource = CYTERIA.BO.PB.IBInfoList.GetIBInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.PB.IBInfoList.GetIBInfoList
                Case "OD"
                    Dim myLinkSource = velvatix.Security.PS.ODInfoList.GetODInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = velvatix.Security.PS.ODInfoList.GetODInfoList
                Case "OP"
                    Dim myLinkSource = velvatix.Security.PS.OPInfoList.GetOPInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = velvatix.Security.PS.OPInfoList.GetOPInfoList
                Case "OG"
                    Dim myLinkSource = velvatix.Security.PS.OGInfoList.GetOGInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = velvatix.Security.PS.OGInfoList.GetOGInfoList
                Case "DA" 'DataAccessGroup
                    Dim myLinkSource = velvatix.Security.PS.DAInfoList.GetDAInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = velvatix.Security.PS.DAInfoList.GetDAInfoList
                Case "JD"
                    Dim myLinkSource = LA.JDInfoList.GetJDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = LA.JDInfoList.GetJDInfoList
                Case "JDJE"
                    ' JDJE uses the JE-specific JD fetch for both the invalidation instance and
                    ' the returned value. It does not share the plain JD call.
                    Dim myLinkSource = LA.JDInfoList.GetJDInfoListForJE
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = LA.JDInfoList.GetJDInfoListForJE
                Case "JS"
                    Dim myLinkSource = JSInfoList.GetJSInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = JSInfoList.GetJSInfoList
                Case "ITV"
                    Dim myLinkSource = CYTERIA.BO.PB.ITVInfoList.GetITVInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.PB.ITVInfoList.GetITVInfoList
                Case "JP"
                    Dim myLinkSource = LA.JPInfoList.GetJPInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = LA.JPInfoList.GetJPInfoList
                Case "JPL"
                    Dim myLinkSource = LA.JPLInfoList.GetJPLInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = LA.JPLInfoList.GetJPLInfoList

                Case "SQN", "SQ", "SN" 'Sequence Number
                    ' Three spellings share the sequence list, so LinkCode.SequenceNumber ("SN")
                    ' resolves here.
                    Dim myLinkSource = SQNInfoList.GetSQInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = SQNInfoList.GetSQInfoList
                Case "DB"
                    Dim myLinkSource = CYTERIA.BO.PS.DBInfoList.GetDBInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.PS.DBInfoList.GetDBInfoList
                Case "LayoutType"
                    ' The layout type list has no invalidation step, so ForcedGetList is ignored.
                    ' The list is fetched twice and only the second result is kept.
                    Dim myLinkSource = SimpleInfoLists.ReportLayoutsType.GetTypeList
                    linksource = SimpleInfoLists.ReportLayoutsType.GetTypeList
                Case "ID"
                    Dim myLinkSource = CYTERIA.BO.PB.IDInfoList.GetIDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.PB.IDInfoList.GetIDInfoList
                Case "NC"
                    Dim myLinkSource = CYTERIA.BO.LA.NCInfoList.GetNCInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NCInfoList.GetNCInfoList
                Case "MD"
                    Dim myLinkSource = CYTERIA.BO.PI.MDInfoList.GetMDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.PI.MDInfoList.GetMDInfoList
                Case "QD"
                    Dim myLinkSource = velvatix.BO.SQLBuilder.QDInfoList.GetQDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = velvatix.BO.SQLBuilder.QDInfoList.GetQDInfoList
                Case "RD"
                    Dim myLinkSource = RDInfoList.GetRDInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = RDInfoList.GetRDInfoList
                Case "PDX"
                    ' Invalidation is a shared call here, as with LI and CL.
                    If ForcedGetList Then PDXInfoList.InvalidateCache()
                    linksource = PDXInfoList.GetPDXInfoList
                Case "T2", "T3", "T4", "T5", "T7", "T9", "A0", "A1", "A2", "A3",
                    "A4", "A5", "A6", "A7", "A8", "A9", "F0", "F1", "F2", "F3",
                    "F4", "F5", "F6", "F7", "F8", "F9", "I0", "I1", "I2", "I3",
                    "I4", "I5", "I6", "I7", "I8", "I9", "M1", "M2", "M3", "M4",
                    "M5", "M6", "M7", "M8", "M9", "C0", "C1", "C2", "C3", "C4",
                    "C5", "C6", "C7", "C8", "C9", "Q0", "Q1", "Q2", "Q3", "Q4",
                    "Q5", "Q6", "Q7", "Q8", "Q9", "S0", "S1", "S2", "S3", "S4",
                    "S5", "S6", "S7", "S8", "S9"
                    ' The code itself is passed as the category. For example, "A3" returns
                    ' GetNCInfoListByCategory("A3"), and "T2" returns the "T2" category. "M6"
                    ' never reaches this clause because the ST clause above takes it first.
                    Dim myLinkSource = CYTERIA.BO.LA.NCInfoList.GetNCInfoList
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = CYTERIA.BO.LA.NCInfoList.GetNCInfoListByCategory(linkSourceCode)
                Case "SHEMALIST"
                    ' The table list for "SHEMALIST" follows the fetch, optionally invalidate,
                    ' fetch-again pattern.
                    Dim myLinkSource = velvatix.BO.SQLBuilder.TableInfoList.GetTableInfoList()
                    If ForcedGetList Then myLinkSource.InvalidateCache()
                    linksource = velvatix.BO.SQLBuilder.TableInfoList.GetTableInfoList
            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Thin wrapper that never forces a refresh. It returns Nothing for an empty code, an unknown
    ''' code or a failed fetch, because linksource starts as Nothing and DetectLinkSource leaves it
    ''' untouched in those cases.
    ''' </summary>
    Public Function DetectInfoListBySourceCode(ByVal SourceCode As String) As Object
        If String.IsNullOrEmpty(SourceCode) Then Return Nothing
        ' Declared without a type, so it is Object. The ByRef IEnumerable argument is copied back
        ' into it after DetectLinkSource returns.
        Dim linksource = Nothing
        DetectLinkSource(SourceCode, linksource, False)
        Return linksource
    End Function

    ''' <summary>
    ''' Maps a field or column name to a source code that DetectLinkSource understands. An empty
    ''' result means no code was found. Some returned codes, such as "CO", "AR" and "ALD", have no
    ''' Case in DetectLinkSource, so passing them on leaves the link source unchanged.
    ''' </summary>
    Public Function GetSourceCodeByKey(ByVal key As String) As String
        If String.IsNullOrEmpty(key) Then Return String.Empty
        ' A key of one letter and one digit is taken to be a code already. For example, "T3" is
        ' returned through ToUpper as "T3" and skips the name table entirely.
        If key.MatchesRegExp("^[A-Z][0-9]$", False) Then
            Return key.ToUpper
        Else
            ' The key is normalized by PascalConv before matching. The Case lists still carry
            ' several spellings of the same name.
            key = key.PascalConv
            Select Case key
                ' "AnalT6", "AnalT8", "AnalT0" and "AnalT1" are matched here and in the clauses
                ' just below. Because the first matching Case wins, they map to ST, IR, SC and NA
                ' and never reach the generic Anal clause.
                Case "StCode", "StudentID", "AnalT6", "Stcode"
                    Return "ST"
                Case "SchoolYear", "Schoolyear"
                    Return "SY"
                Case "ItemCode", "Item", "AnalT8"
                    Return "IR"
                Case "ClassCode", "ClassID"
                    Return "CL"
                Case "AnalT1"
                    Return "NA"
                Case "SchoolCode", "SchoolID", "AnalT0", "CurrentSchoolId"
                    Return "SC"
                Case "CourseID", "CourseCode"
                    Return "CO"
                Case "AnalT0", "AnalT1", "AnalT2", "AnalT3", "AnalT4",
                    "AnalT5", "AnalT6", "AnalT7", "AnalT8", "AnalT9",
                    "analT0", "analT1", "analT2", "analT3", "analT4",
                    "analT5", "analT6", "analT7", "analT8", "analT9",
                    "AnalA0", "AnalA1", "AnalA2", "AnalA3", "AnalA4",
                    "AnalA5", "AnalA6", "AnalA7", "AnalA8", "AnalA9",
                    "AnalF0", "AnalF1", "AnalF2", "AnalF3", "AnalF4",
                    "AnalF5", "AnalF6", "AnalF7", "AnalF8", "AnalF9",
                    "AnalI0", "AnalI1", "AnalI2", "AnalI3", "AnalI4",
                    "AnalI5", "AnalI6", "AnalI7", "AnalI8", "AnalI9",
                    "AnalC0", "AnalC1", "AnalC2", "AnalC3", "AnalC4",
                    "AnalC5", "AnalC6", "AnalC7", "AnalC8", "AnalC9",
                        "AnalM0", "AnalM1", "AnalM2", "AnalM3", "AnalM4",
                        "AnalM5", "AnalM6", "AnalM7", "AnalM8", "AnalM9",
                        "AnalQ0", "AnalQ1", "AnalQ2", "AnalQ3", "AnalQ4",
                        "AnalQ5", "AnalQ6", "AnalQ7", "AnalQ8", "AnalQ9",
                    "AnalS0", "AnalS1", "AnalS2", "AnalS3", "AnalS4",
                    "AnalS5", "AnalS6", "AnalS7", "AnalS8", "AnalS9"
                    ' Drops the four-character prefix and keeps the two characters from index 4.
                    ' For example, "AnalC5" gives "C5" and "analT3" gives "T3". These codes then
                    ' select the matching category in DetectLinkSource.
                    Return key.Substring(4, 2)
                Case "CATEGORY"
                    Return "ND"
                Case "Account", "AccntCode"
                    Return "CA"
                Case "Asset", "AssetCode"
                    Return "AR"
                Case "AddrCode", "AddCode", "Address"
                    Return "NA"
                Case "JrnalType", "JournalType", "JournalDefinition"
                    Return "JS"
                Case "LOCATION", "Location", "LocationCode"
                    Return "LO"
                Case "MvmntType", "MvmntDefinition"
                    Return "MD"
                Case "Ald", "AldCode"
                    Return "ALD"
                Case "PDX", "Pdx"
                    Return "PDX"
                Case "Period", "PERIOD"
                    Return "Period"
                Case "Allocation"
                    Return "Allocation"
                ' An unrecognized key gives String.Empty, which DetectLinkSource treats as "no
                ' source" and exits on at once.
                Case Else
                    Return String.Empty
            End Select
        End If
    End Function
#Region "Source Codes"
    ''' <summary>
    ''' Holds the source codes as named constants, so callers can refer to codes by name instead of
    ''' by literal.
    ''' </summary>
    Public Class LinkCode
        ''' <summary>
        ''' Builds, on first call, a list of "Name=Value" strings for every public constant, for
        ''' example "OperatorDefinition=OD". The list is stored in _theConst and the same instance
        ''' is returned on later calls.
        ''' </summary>
        Public Shared Function GetMyConst() As List(Of String)
            If _theConst Is Nothing Then
                ' GetFields with no binding flags returns only public fields. The IsLiteral filter
                ' then keeps only the Const members, so the private backing constants such as _ND
                ' never appear. CallByName reads each constant's value late-bound through a
                ' throwaway instance.
                _theConst = (From finfo As System.Reflection.FieldInfo In GetType(LinkCode).GetFields
                 Where finfo.IsLiteral AndAlso finfo.IsPublic
                 Select String.Format("{0}={1}", finfo.Name, CallByName(New LinkCode(), finfo.Name, CallType.Get))).ToList
            End If
            Return _theConst
        End Function
        ''' <summary>
        ''' Private constants like this one back the public names below. They are left out of
        ''' GetMyConst because the reflection query keeps only public fields.
        ''' </summary>
        Const _DUMMY = "00"
        ''' <summary>
        ''' Dummy has the value "00" and has no Case in DetectLinkSource.
        ''' </summary>
        Public Const Dummy As String = _DUMMY
        Public Const OperatorDefinition As String = "OD"
        Public Const OperatorPermission As String = "OP"
        Public Const OperatorGroup As String = "OG"

        Public Const DAG As String = "DA" 'Data Access Groups
        Public Const BOM As String = "BOM" 'BOM
        Public Const Employee As String = "EMP" 'Employee

        Public Const AccountType As String = "AT"
        Public Const PaymtTerms As String = "PaymtTerms"

        Public Const Allocation As String = "Allocation"
        Public Const RDLayout As String = "LayoutType"

        ''' <summary>
        ''' Private backing constant for Period. Its value "Period" is the same string
        ''' DetectLinkSource and GetSourceCodeByKey use for the period list.
        ''' </summary>
        Const _Period As String = "Period"
        Public Const Period As String = _Period

        ''' <summary>
        ''' The ND family of backing constants. Each letter suffix matches a category Case in
        ''' DetectLinkSource, except "NDD", which has no Case there.
        ''' </summary>
        Const _ND As String = "ND" 'Analysis Definition
        Const _NDA As String = "NDA" 'Analysis Definition
        Const _NDT As String = "NDT" 'Analysis Definition
        Const _NDF As String = "NDF" 'Analysis Definition
        Const _NDI As String = "NDI" 'Analysis Definition
        Const _NDM As String = "NDM" 'Analysis Definition
        Const _NDC As String = "NDC" 'Analysis Definition

        Const _NDQ As String = "NDQ" 'Analysis Definition
        Const _NDD As String = "NDD" 'Analysis Definition

        ''' <summary>
        ''' Public names for the ND codes. Each returns the backing constant above, so changing a
        ''' backing value changes both the public constant and what GetMyConst reports.
        ''' </summary>
        Public Const AnalysisDefinition As String = _ND
        Public Const A_Categories As String = _NDA
        Public Const T_Categories As String = _NDT
        Public Const F_Categories As String = _NDF
        Public Const I_Categories As String = _NDI
        Public Const M_Categories As String = _NDM
        Public Const C_Categories As String = _NDC

        Public Const Q_Categories As String = _NDQ
        Public Const D_Categories As String = _NDD

        ''' <summary>
        ''' "CA", "NA" and "CN" match DetectLinkSource Cases directly. GetSourceCodeByKey also
        ''' returns "CA" and "NA" for account and address keys.
        ''' </summary>
        Public Const ChartOfAccounts As String = "CA"
        Public Const NameAddress As String = "NA"
        Public Const Conversion As String = "CN"

        ''' <summary>
        ''' "IR" and "IB" have Cases in DetectLinkSource. "IRT" and "ITS" do not, so passing them
        ''' there leaves the link source unchanged.
        ''' </summary>
        Public Const ItemCode As String = "IR"
        Public Const ItemTemplate As String = "IRT"
        Public Const ItemSupplier As String = "ITS"
        Public Const ItemBalance As String = "IB"

        Const _LedgerInterface = "LI"
        Public Const LedgerInterface As String = _LedgerInterface
        Const _LI_SourceType = "LIMODULE"
        Public Const LI_SourceType As String = _LI_SourceType

        ''' <summary>
        ''' "JD" and "JDJE" select different JD fetches in DetectLinkSource. "JDAA" has no Case
        ''' there.
        ''' </summary>
        Const _JD = "JD"
        Public Const JrnalType As String = _JD
        Const _JD4JE = "JDJE"
        Public Const JrnalType4JE As String = _JD4JE
        Const _JD4AA = "JDAA"
        Public Const JrnalType4AA As String = _JD4AA

        Const _JP = "JP"
        Public Const JrnalPreset As String = _JP
        Const _JPL = "JPL"
        Public Const JrnalPresetLine As String = _JPL
        Const _BK = "BK"
        Public Const BankDetails As String = _BK

        ''' <summary>
        ''' SequenceNumber is "SN", one of the three codes that DetectLinkSource routes to the
        ''' sequence list.
        ''' </summary>
        Const _SN = "SN"
        Public Const SequenceNumber As String = _SN
        Const _BD = "BD"
        Public Const BudgetDef As String = _BD

        Const _DB = "DB"
        Public Const Database As String = _DB

        ''' <summary>
        ''' GetSourceCodeByKey returns "AR" for asset keys. None of these asset codes has a Case in
        ''' DetectLinkSource.
        ''' </summary>
        Public Const AssetCode As String = "AR"
        Public Const AssetTemplate As String = "ART"
        Public Const AssetBudget As String = "AB"
        Public Const AssetDetail As String = "AD"
        Public Const SpreadRatio As String = "SR"


        Public Const ItemDesc As String = "ID"
        Public Const AnalCode As String = "NC"
        Public Const PurchDef As String = "PD"
        Public Const SalesDef As String = "SD"

        Public Const MvmntDef As String = "MD"
        Public Const QueryDef As String = "QD"
        Public Const ReportDef As String = "RD"
        Public Const Document As String = "DOC"
        Public Const DocLink As String = "DOL"

        ''' <summary>
        ''' "SC", "CL", "ST" and "SY" are the codes GetSourceCodeByKey returns for school, class,
        ''' student and school-year keys.
        ''' </summary>
        Public Const School As String = "SC"
        Public Const ClassCode As String = "CL"
        Public Const Student As String = "ST"
        Public Const SchoolYear As String = "SY"
        Public Const ClassGroup As String = "CLG"

        Public Const PDX As String = "PDX"
        Public Const UserTableDef As String = "UTD"
        ''' <summary>
        ''' Cache for GetMyConst. It stays Nothing until the first call and is never cleared
        ''' afterwards.
        ''' </summary>
        Private Shared _theConst As List(Of String) = Nothing

    End Class
#End Region

End Module
