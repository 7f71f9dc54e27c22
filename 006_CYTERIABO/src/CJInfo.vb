' Loads cash journal headers from SQL into read-only rows, keeps them in a list, and manages the
' editable child list of detail lines that belongs to a CJH header. Each shared getter on
' CJInfoList builds SQL text, wraps it in a FilterCriteria and calls DataPortal.Fetch. That leads
' to DataPortal_Fetch and ExecuteFetch, which turn each reader row into a CJInfo through its
' private constructor and FetchObject. Table names get the current BE code as a suffix, so every
' query reads that code's tables. CJDLines copies the header's ten analysis codes onto new lines
' and saves deletes before inserts and updates. Its added, changed or deleted items make the
' header recalculate its total.
Imports velvatix.Helper
Imports System.Windows.Forms

#Region "Grid View Class - Read Only"
''' <summary>
''' One journal header row; every field is set once in FetchObject and only exposed read-only
''' afterwards.
''' </summary>
<Serializable()> _
Public Class CJInfo
    Inherits Csla.ReadOnlyBase(Of CJInfo)
    Implements velvatix.Helper.IInfo

    Public Const RES_SchemaCJInfo As String = "SCHEMACJInfo"

#Region "Business Properties"
    Private _DTB As String 'The place where this Journal is saved, i.e. the DTB in the old language
    Private _jrnalNo As Int32
    ''' <summary>
    ''' Marks JrnalNo as the primary key (not identity) for data binding, though object identity
    ''' uses Code, which also includes the site.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JrnalNo() As Int32
        Get
            Return _jrnalNo
        End Get
    End Property
    Private _jrnalType As String
    Public ReadOnly Property JrnalType() As String
        Get
            Return _jrnalType
        End Get
    End Property
    ''' <summary>
    ''' Looks the journal type up in JSInfoList on every call; nothing is cached on this object.
    ''' </summary>
    Public Function GetJSInfo() As JSInfo
        Return JSInfoList.GetJSInfo(_jrnalType)
    End Function

    Private _stcode As String
    Public ReadOnly Property Stcode() As String
        Get
            Return _stcode
        End Get
    End Property
    Public Function GetStInfo() As STInfo
        Return STInfoList.GetSTInfo(_stcode)
    End Function
    ''' <summary>
    ''' StudentName, SchoolID and ClassID each call GetStInfo again, so every read repeats the
    ''' STInfoList lookup, and a Nothing result would make the property access fail.
    ''' </summary>
    Public ReadOnly Property StudentName() As String
        Get
            Return GetStInfo().Description
        End Get
    End Property

    Public ReadOnly Property SchoolID() As String
        Get
            Return GetStInfo().CurrentSchoolId
        End Get
    End Property

    Public ReadOnly Property ClassID() As String
        Get
            Return GetStInfo().CurrentClassId
        End Get
    End Property

    Private _period As New velvatix.Helper.SmartPeriod
    Public ReadOnly Property Period() As String
        Get
            Return _period.Text
        End Get
    End Property
    Private _transDate As velvatix.Helper.SmartDate
    Public ReadOnly Property TransDate() As String
        Get
            Return _transDate.Text
        End Get
    End Property
    Private _treference As String
    Public ReadOnly Property Treference() As String
        Get
            Return _treference
        End Get
    End Property
    Private _descriptn As String
    Public ReadOnly Property Descriptn() As String
        Get
            Return _descriptn
        End Get
    End Property
    Private _status As String
    Public ReadOnly Property Status() As String
        Get
            Return _status
        End Get
    End Property
    Private _entryBy As String
    Public ReadOnly Property EntryBy() As String
        Get
            Return _entryBy
        End Get
    End Property
    Private _interfaced As String
    ''' <summary>
    ''' True only when the fifth character of the raw ENTRY_BY value is Y or y; a value shorter than
    ''' five characters leaves _interfaced empty, which gives False.
    ''' </summary>
    Public ReadOnly Property Interfaced() As Boolean
        Get
            Return _interfaced.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property
    Private _entryDate As velvatix.Helper.SmartDate
    Public ReadOnly Property EntryDate() As String
        Get
            Return _entryDate.Text
        End Get
    End Property
    Private _printedBy As String
    Public ReadOnly Property PrintedBy() As String
        Get
            Return _printedBy
        End Get
    End Property
    Private _printedTime As Csla.SmartDate
    ''' <summary>
    ''' The reader is asked to treat an empty value as the minimum date, so a null PRINTED_TIME
    ''' comes back here as DateTime.MinValue; use GetPrintedTimeString for the text form.
    ''' </summary>
    Public ReadOnly Property PrintedTime() As DateTime
        Get
            Return _printedTime.Date
        End Get
    End Property
    Public Function GetPrintedTimeString() As String
        Return _printedTime.Text
    End Function
    Private _printDocNumber As String
    Public ReadOnly Property PrintDocNumber() As String
        Get
            Return _printDocNumber
        End Get
    End Property
    Private _analT0 As String
    ''' <summary>
    ''' Site and GetAnalT0 return the same field; ANAL_T0 is also the join key to the detail rows
    ''' and the first part of Code.
    ''' </summary>
    Public ReadOnly Property Site() As String
        Get
            Return _analT0
        End Get
    End Property
    Public Function GetAnalT0() As String
        Return _analT0
    End Function
    Private _analT1 As String
    Public Function GetAnalT1() As String
        Return _analT1
    End Function
    Private _analT2 As String
    Public Function GetAnalT2() As String
        Return _analT2
    End Function
    Private _analT3 As String
    Public Function GetAnalT3() As String
        Return _analT3
    End Function
    Private _analT4 As String
    Public Function GetAnalT4() As String
        Return _analT4
    End Function
    Private _analT5 As String
    Public Function GetAnalT5() As String
        Return _analT5
    End Function
    Private _analT6 As String
    Public Function GetAnalT6() As String
        Return _analT6
    End Function
    Private _analT7 As String
    Public Function GetAnalT7() As String
        Return _analT7
    End Function
    Private _analT8 As String
    Public Function GetAnalT8() As String
        Return _analT8
    End Function
    Private _analT9 As String
    Public Function GetAnalT9() As String
        Return _analT9
    End Function
    Private _total As velvatix.Helper.SmartFloat
    Public ReadOnly Property Total() As Decimal
        Get
            Return _total.Float
        End Get
    End Property

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Identity is the composite Code string, so two rows with the same journal number but
    ''' different sites are distinct objects.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return Code
    End Function
    Public Function CompareTo(ByVal ID As String) As Integer
        If Me._jrnalNo < ID Then
            Return -1
        ElseIf Me._jrnalNo > ID Then
            Return 1
        Else
            Return 0
        End If
    End Function
#End Region

#Region "Factory Methods"
    ''' <summary>
    ''' Called by CJInfoList.ExecuteFetch once per row; the reader must already be positioned on
    ''' that row.
    ''' </summary>
    Friend Shared Function GetCJInfo(ByVal dr As Csla.Data.SafeDataReader) As CJInfo
        Return New CJInfo(dr)
    End Function

    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
        Fetch(dr)
    End Sub

#End Region

#Region "Data Access"

    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
        FetchObject(dr)
        FetchChildren(dr)
    End Sub

    ''' <summary>
    ''' Every query fed to CJInfoList must return all of these columns plus TOTAL, or the named
    ''' reads fail.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        _jrnalNo = dr.GetInt32("JRNAL_NO")
        _jrnalType = dr.GetString("JRNAL_TYPE").Trim
        _stcode = dr.GetString("STCODE").Trim
        ' Integer columns are assigned to Text, so they pass through implicit Int32-to-String
        ' conversion and then the helper's own text parsing.
        _period.Text = dr.GetInt32("PERIOD")
        _transDate.Text = dr.GetInt32("TRANS_DATE")
        _treference = dr.GetString("TREFERENCE").Trim
        _descriptn = dr.GetString("DESCRIPTN").Trim
        _status = dr.GetString("STATUS").Trim
        _entryBy = dr.GetString("ENTRY_BY")
        ' ENTRY_BY packs two values: the lookbehind takes the fifth character only, and this must
        ' run before the next line overwrites _entryBy. E.g. "ABCDY" gives "Y" here and "ABCD"
        ' below; "ABC" gives "" and "ABC".
        _interfaced = Text.RegularExpressions.Regex.Match(_entryBy, "(?<=^.{4}).{0,1}").Value
        ' Keeps at most the first four characters; unlike the other strings it is not trimmed, so
        ' trailing spaces inside those four stay.
        _entryBy = Text.RegularExpressions.Regex.Match(_entryBy, "^.{0,4}").Value
        _entryDate.Text = dr.GetInt32("ENTRY_DATE")
        _printedBy = dr.GetString("PRINTED_BY").Trim
        _printedTime = dr.GetSmartDate("PRINTED_TIME", _printedTime.EmptyIsMin)
        _printDocNumber = dr.GetString("PRINT_DOC_NUMBER").Trim
        _analT0 = dr.GetString("ANAL_T0").Trim
        _analT1 = dr.GetString("ANAL_T1").Trim
        _analT2 = dr.GetString("ANAL_T2").Trim
        _analT3 = dr.GetString("ANAL_T3").Trim
        _analT4 = dr.GetString("ANAL_T4").Trim
        _analT5 = dr.GetString("ANAL_T5").Trim
        _analT6 = dr.GetString("ANAL_T6").Trim
        _analT7 = dr.GetString("ANAL_T7").Trim
        _analT8 = dr.GetString("ANAL_T8").Trim
        _analT9 = dr.GetString("ANAL_T9").Trim
        ' TOTAL is a SUM over a left join, so a header with no detail rows yields NULL, which the
        ' safe reader returns as zero.
        _total.Text = dr.GetDecimal("TOTAL")

    End Sub

    Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)
    End Sub


#End Region


#Region "Others"
    ''' <summary>
    ''' Site goes through Str.FitRight with width 15 and space fill, then a colon, then the number
    ''' padded to ten digits, e.g. 42 becomes "0000000042".
    ''' </summary>
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return Str.FitRight(Site, 15, " "c) & ":" & String.Format("{0:0000000000}", _jrnalNo)
        End Get
    End Property
    ''' <summary>
    ''' Description carries the student code and LookUp the journal type for the IInfo consumers.
    ''' </summary>
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _stcode
        End Get
    End Property
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
    End Sub
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _jrnalType
        End Get
    End Property

#End Region

End Class
#End Region

#Region "Grid View Class"
''' <summary>
''' Read-only list of CJInfo rows; the IQueryWorkSheet members supply the command names, icon and
''' file name for a worksheet view of held journals.
''' </summary>
<Serializable()> _
Public Class CJInfoList
    Inherits Csla.ReadOnlyListBase(Of CJInfoList, CJInfo)
    Implements IQueryWorkSheet

    Private Sub New()
    End Sub

#Region " Shared Methods "

#Region "Get queued Cash Journals"
    ''' <summary>
    ''' Shared by all callers: every Fetch-based getter overwrites it and returns it, so a later
    ''' call replaces the list an earlier caller saw here.
    ''' </summary>
    Private Shared _list As CJInfoList

    Public Shared Function GetHoldCJInfoList() As CJInfoList
        Dim SQLtext As String
        SQLtext = QDFactory.CashJournals.HoldJournals(True)
        _list = Csla.DataPortal.Fetch(Of CJInfoList)(New FilterCriteria(SQLtext))
        Return _list
    End Function
    Public Shared Function GetCJInfoListByImportKey(ByVal key As String) As CJInfoList
        Dim SqlText As String
        Dim SQLScript As New XElement("scripts")
        ' The key must match ANAL_T0, a colon and the ten-digit zero-padded journal number, e.g.
        ' site S1 and journal 42 give "S1:0000000042".
        SQLScript.Add(<script><![CDATA[
SELECT SUM(D.VALUE_04) AS TOTAL, H.STCODE, H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE AS Expr1, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, 
                      H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, 
                      H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
FROM psmCJH{XXX} H LEFT OUTER JOIN psmCJD{XXX} D ON H.JRNAL_NO = D.JRNAL_NO AND H.ANAL_T0 = D.ANAL_T0
WHERE H.ANAL_T0 + ':' + right('0000000000' + (CONVERT(varchar, H.JRNAL_NO)),10)=']]></script>)
        ' Single quotes are doubled because the key lands inside a SQL string literal, e.g. O'N
        ' becomes O''N.
        SQLScript.Add(Replace(key, "'", "''"))
        SQLScript.Add(<script><![CDATA['
GROUP BY H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, 
                      H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, 
                      H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
ORDER BY H.[ANAL_T0],H.[JRNAL_NO]
]]></script>)
        ' XElement.Value concatenates the text of all child nodes, joining both CDATA pieces and
        ' the key into one statement.
        SqlText = SQLScript.Value
        ' Points psmCJH and psmCJD at the tables of the current BE code.
        SqlText = SqlText.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
        _list = Csla.DataPortal.Fetch(Of CJInfoList)(New FilterCriteria(SqlText))
        Return _list
    End Function

    Public Shared Function GetCJInfoListByStudent(ByVal stcode As String) As CJInfoList
        Dim SqlText As String
        SqlText = QDFactory.CashJournals.ByStudent(stcode, True)
        _list = Csla.DataPortal.Fetch(Of CJInfoList)(New FilterCriteria(SqlText))
        Return _list
    End Function
#End Region 'GetHoldCJInfoList

#Region "Get Non services Items"
    Public Shared Function GetNonServiceItemsByDate(ByVal FromDate As String, ByVal ToDate As String) As List(Of CYTERIA.BO.PI.CRItem)
        ' A missing end date makes the range a single day; both ends are then parsed and rewritten
        ' with ToSunDate.
        If String.IsNullOrEmpty(ToDate) Then ToDate = FromDate
        Dim iFromDate As velvatix.Helper.SmartDate = velvatix.Helper.SmartDate.Parse(FromDate)
        FromDate = iFromDate.ToSunDate
        iFromDate = velvatix.Helper.SmartDate.Parse(ToDate)
        ToDate = iFromDate.ToSunDate
        ' A reversed range collapses to the start date, so the query below never gets an empty
        ' BETWEEN.
        If ToDate < FromDate Then ToDate = FromDate

        'Students in the OLD class do not create shortages on the (temp) new class
        Dim SQLScript As New XElement("Script")
        ' Sums quantities per item, student, class and reference; because the item table is
        ' left-joined, rows with no item record or a null ANAL_I1 are dropped too, since NOT (NULL
        ' = 'Y') is not true.
        SQLScript.Add(<![CDATA[
SELECT d.ITEM_CODE, ir.ANAL_I3, h.STCODE, st.CURRENT_CLASS_ID ,h.TREFERENCE, ir.DESCRIPTN, ir.PROCESS_COMP, SUM(d.QUANTITY) as QTY 
FROM psmCJD]]>.Value)
        ' The BE code is appended right after the table prefix here and reused below as a quoted
        ' value for SUN_DB and PSM_DB.
        SQLScript.Add(Context.velvatixContext.CurrentBECode)
        SQLScript.Add(<![CDATA[ d 
    LEFT OUTER JOIN psmCJH]]>.Value)
        SQLScript.Add(Context.velvatixContext.CurrentBECode)
        SQLScript.Add(<![CDATA[ h ON d.JRNAL_NO = h.JRNAL_NO AND d.ANAL_T0 = h.ANAL_T0
    LEFT OUTER JOIN SSRFITM ir ON d.ITEM_CODE = ir.ITEM_CODE AND ir.SUN_DB = ']]>.Value)
        SQLScript.Add(Context.velvatixContext.CurrentBECode)
        SQLScript.Add(<![CDATA['
    LEFT OUTER JOIN psm_ST st ON h.STCODE = st.STCODE AND st.PSM_DB = ']]>.Value)
        SQLScript.Add(Context.velvatixContext.CurrentBECode)
        SQLScript.Add(<![CDATA['
WHERE  (NOT ir.ANAL_I1 = 'Y') AND (d.ANAL_T0 = ']]>.Value)
        SQLScript.Add(psmContext.SchoolID)
        ' The dates go in unquoted and BETWEEN includes both ends.
        SQLScript.Add("') AND (h.TRANS_DATE BETWEEN ")
        SQLScript.Add(FromDate)
        SQLScript.Add(" AND ")
        SQLScript.Add(ToDate)
        SQLScript.Add(<![CDATA[)
GROUP BY d.ITEM_CODE, ir.ANAL_I3, d.ANAL_T0, h.STCODE,  st.CURRENT_CLASS_ID ,h.TREFERENCE, ir.DESCRIPTN, ir.PROCESS_COMP
HAVING SUM(d.QUANTITY) > 0     
ORDER BY d.ITEM_CODE
                                ]]>.Value)
        ' Trim removes the whitespace the CDATA blocks carry around the statement.
        Dim sqlText As String = SQLScript.Value.Trim
        Dim dt As DataTable
        dt = velvatix.BO.SQLCommander.Extract(sqlText, "")
        ' This local list is separate from the shared _list field, which this method leaves
        ' unchanged.
        Dim _list As List(Of CYTERIA.BO.PI.CRItem)
        _list = DataTableExtensions.Build_CrItems(dt, True)
        'Check all items to find out the process kits, then apply the process kit children
        For Each itm In _list
            ' Only items whose ProcessComp is exactly P get children, with one lookup per such
            ' item.
            If itm.ProcessComp = "P" Then
                itm._children = CYTERIA.BO.PI.ASTInfoList.GetASTChildOfMasterIR(itm.ItemCode)
            End If
        Next
        Return _list
    End Function
#End Region

#Region "Get to be interfaced CJ"

    ''' <summary>
    ''' Selects headers whose fifth ENTRY_BY character is not Y, matching Interfaced being False. A
    ''' shorter value gives an empty substring and is included, while a NULL ENTRY_BY is left out.
    ''' </summary>
    Public Shared Function GetInterfaceableCJ() As CJInfoList
        Dim SqlText As String
        Dim SQLScript As New XElement("scripts")
        SQLScript.Add(<script><![CDATA[
SELECT SUM(D.VALUE_04) AS TOTAL, H.STCODE, H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE AS Expr1, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, 
                      H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, 
                      H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
FROM psmCJH{XXX} H LEFT OUTER JOIN psmCJD{XXX} D ON H.JRNAL_NO = D.JRNAL_NO AND H.ANAL_T0 = D.ANAL_T0
WHERE NOT SUBSTRING(H.ENTRY_BY, 5, 1)='Y'
GROUP BY H.JRNAL_NO, H.JRNAL_TYPE, H.STCODE, H.PERIOD, H.TRANS_DATE, H.TREFERENCE, H.DESCRIPTN, H.STATUS, H.ENTRY_BY, H.ENTRY_DATE, 
                      H.PRINTED_BY, H.PRINTED_TIME, H.PRINT_DOC_NUMBER, H.ANAL_T0, H.ANAL_T1, H.ANAL_T2, H.ANAL_T3, H.ANAL_T4, H.ANAL_T5, H.ANAL_T6, 
                      H.ANAL_T7, H.ANAL_T8, H.ANAL_T9
ORDER BY H.[ANAL_T0],H.[JRNAL_NO]
]]></script>)
        SqlText = SQLScript.Value
        SqlText = SqlText.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
        _list = Csla.DataPortal.Fetch(Of CJInfoList)(New FilterCriteria(SqlText))
        Return _list
    End Function

#End Region


    ''' <summary>
    ''' Returns an empty list without touching the database or the shared _list field.
    ''' </summary>
    Public Shared Function BlankCJInfoList()
        Return New CJInfoList
    End Function
#End Region 'shared methods

#Region "Data Access"

    ''' <summary>
    ''' Serializable so it can travel through the data portal; it carries complete SQL text, not
    ''' filter values.
    ''' </summary>
    <Serializable()> _
    Private Class FilterCriteria
        Friend _SQLText As String = String.Empty
        Public Sub New(ByVal SQLText As String)
            Me._SQLText = SQLText
        End Sub
    End Class


    ''' <summary>
    ''' Turns off change events and read-only so Add works during loading, then restores both once
    ''' the connection is closed.
    ''' </summary>
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        RaiseListChangedEvents = True
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            cm.CommandText = criteria._SQLText
            ' The safe reader turns null columns into default values; rows are added in query
            ' order.
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                While dr.Read
                    Dim bo As CJInfo
                    bo = CJInfo.GetCJInfo(dr)
                    Me.Add(bo)
                End While
            End Using
        End Using
    End Sub

#End Region

#Region "Others"
    ''' <summary>
    ''' Maps a one-letter shortcut to a command name, and any other value passes through unchanged,
    ''' e.g. "X" returns "X"; "P" maps to Print even though myCommands does not list it.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Select Case shortcut
            Case "A"
                Return "Amend"
            Case "P"
                Return "Print"
            Case "R"
                Return "Release"
            Case "D"
                Return "Delete"
            Case Else
                Return shortcut
        End Select
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "CJHOLD"
    End Function
    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "CJHOLD"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Dim lst(2) As String
        lst(0) = "Amend"
        lst(1) = "Delete"
        lst(2) = "Release"
        Return lst
    End Function

    ''' <summary>
    ''' Returns the type name of the CJH header class, not of this list.
    ''' </summary>
    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return GetType(CJH).ToString
    End Function

    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return Nothing
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
    End Sub
#End Region
End Class
#End Region


#Region "Detail Lines Template"


''' <summary>
''' Editable child list of detail lines; MarkAsChild means it is saved only through its parent's
''' call to Update.
''' </summary>
<Serializable()> _
Public Class CJDLines
    Inherits Csla.BusinessListBase(Of CJDLines, CJDLine)

    ''' <summary>
    ''' Back-reference to the owning header, set only by the private constructors; it supplies
    ''' analysis codes and receives total recalculations.
    ''' </summary>
    Friend _CJH As CJH

#Region "New Line support"
    ''' <summary>
    ''' Used when a binding adds a row: an invalid list gets Nothing and no new line, otherwise the
    ''' line starts with quantity 1 and the header's analysis codes.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        If IsValid Then
            Dim LineNo As Int32
            Dim xLn As CJDLine
            LineNo = GetNextLineNumber()

            xLn = CJDLine.NewCJDLine(LineNo)
            xLn.Quantity = 1

            xLn.AnalT0 = _CJH.AnalT0
            xLn.AnalT1 = _CJH.AnalT1
            xLn.AnalT2 = _CJH.AnalT2
            xLn.AnalT3 = _CJH.AnalT3
            xLn.AnalT4 = _CJH.AnalT4
            xLn.AnalT5 = _CJH.AnalT5

            xLn.AnalT6 = _CJH.AnalT6
            xLn.AnalT7 = _CJH.AnalT7
            xLn.AnalT8 = _CJH.AnalT8
            xLn.AnalT9 = _CJH.AnalT9

            Me.Add(xLn)
            Return xLn
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike AddNewCore, this skips the IsValid check and leaves Quantity at the line's default.
    ''' </summary>
    Public Function AddNewCJDLine() As CJDLine
        Return AddNewCJDLine(CJDLine.NewCJDLine(GetNextLineNumber()))
    End Function

    ''' <summary>
    ''' Adds a line made elsewhere, such as the rounding line, with the header's analysis codes.
    ''' </summary>
    Public Function AddNewCJDLine(ByVal xLn As CJDLine) As CJDLine
        'The line needs to be populated with the header fields,
        'and the Anal_T0 field needs to be populated

        xLn.AnalT0 = _CJH.AnalT0
        xLn.AnalT1 = _CJH.AnalT1
        xLn.AnalT2 = _CJH.AnalT2
        xLn.AnalT3 = _CJH.AnalT3
        xLn.AnalT4 = _CJH.AnalT4
        xLn.AnalT5 = _CJH.AnalT5

        xLn.AnalT6 = _CJH.AnalT6
        xLn.AnalT7 = _CJH.AnalT7
        xLn.AnalT8 = _CJH.AnalT8
        xLn.AnalT9 = _CJH.AnalT9
        ' Adding raises ItemAdded, which makes the header recalculate its total when list events
        ' are on.
        Me.Add(xLn)

        Return xLn
    End Function


    Private Function GetNextLineNumber() As Int32
        Dim MaxSoFar As Int32 = 0
        For Each itm As CJDLine In Me
            MaxSoFar = Math.Max(MaxSoFar, itm.LineNo)
        Next
        Return MaxSoFar + 1
    End Function
#End Region

#Region " Factory Methods "

    Friend Shared Function NewCJDLines(ByVal parent As CJH) As CJDLines
        Return New CJDLines(parent)
    End Function

    Friend Shared Function GetCJDLines(ByVal dr As Csla.Data.SafeDataReader, ByVal parent As CJH) As CJDLines
        Return New CJDLines(dr, parent)
    End Function

    Private Sub New(ByVal parent As CJH)
        _CJH = parent
        MarkAsChild()
    End Sub

    Private Sub New(ByVal dr As Csla.Data.SafeDataReader, ByVal parent As CJH)
        _CJH = parent
        MarkAsChild()
        Fetch(dr, parent)
    End Sub

#End Region


#Region " Data Access"

    ''' <summary>
    ''' Reads the reader to its end and keeps only lines whose SchoolId matches the parent's,
    ''' ignoring case. Events are off, so the header total is not recalculated per row.
    ''' </summary>
    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader, ByVal parent As CJH)
        Me.RaiseListChangedEvents = False
        While dr.Read
            Dim xLn As CJDLine = CJDLine.GetCJDLine(dr)
            'implicitly assuming the SchoolId is present 
            If xLn.SchoolId.Equals(parent.SchoolId, StringComparison.OrdinalIgnoreCase) Then
                Me.Add(xLn)
            End If
        End While
        Me.RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Deleted lines are removed and DeletedList cleared before any insert or update runs. Every
    ''' remaining line that is not new gets Update, whether or not it changed.
    ''' </summary>
    Friend Sub Update(ByVal cn As SqlClient.SqlConnection, ByVal parent As CJH)
        RaiseListChangedEvents = False
        'First, delete elements of the DeletedList
        For Each del As CJDLine In DeletedList
            del.DeleteSelf(cn, parent)
        Next
        DeletedList.Clear()
        ' Then we can add/update the non-deleted elements
        For Each old As CJDLine In Me
            If old.IsNew Then
                old.Insert(cn, parent)
            Else
                old.Update(cn, parent)
            End If
        Next
        RaiseListChangedEvents = True
    End Sub

#End Region

#Region "Updating total"
    'When the list of items has been modified, the total value of the header is recalculated

    Protected Overrides Sub OnDeserialized(ByVal context As System.Runtime.Serialization.StreamingContext)
        'Always call the parent function first
        MyBase.OnDeserialized(context)
        'Then add additional code
        AddHandler Me.ListChanged, AddressOf CJDLines_ListChanged
    End Sub

    ''' <summary>
    ''' Only added, changed or deleted items trigger RecalculateTotal, and nothing fires while
    ''' RaiseListChangedEvents is False. Handles wires this at construction; OnDeserialized adds it
    ''' again because deserialization skips the constructor.
    ''' </summary>
    Private Sub CJDLines_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles Me.ListChanged
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded OrElse _
            e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged OrElse _
            e.ListChangedType = System.ComponentModel.ListChangedType.ItemDeleted Then
            If Not _CJH Is Nothing Then
                _CJH.RecalculateTotal()
            End If
        End If
    End Sub

#End Region

End Class

#End Region
