' Read-only views of ledger journals. JInfo holds one journal summary row and manages its in-use
' hold. JInfoList caches the journal rows for the current business entity and also exports them,
' reports on them and releases holds. JInfoTable caches a per-user query of journal numbers that
' the navigation helpers step through. JInfoList builds each JInfo from a data reader row through
' the data portal, while JInfoTable takes its table from a saved query definition. Both caches are
' shared and keyed by the current business entity code (JInfoTable also by ledger), so a change of
' entity refetches on next access and InvalidateCache forces a refetch.
Option Explicit On 
Option Strict On


Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Text

Imports Csla
Imports Csla.Data
Imports velvatix.BO.SQLBuilder
Imports velvatix.Helper

Namespace LA
<Serializable()> _
Partial Public Class JInfo
    Inherits ReadOnlyBase(Of JInfo)
    Implements IInfo, ILockable

#Region " Business Methods "
    ''' <summary>
    ''' Period and posting date are read as integers and kept as the text of these helper types, so
    ''' the public properties expose strings rather than numbers.
    ''' </summary>
    Private _period As New SmartPeriod
    Private _jrnalNo As Int32
    Private _lines As Int32
    Private _debit As New SmartFloat
    Private _credit As New SmartFloat
    Private _jrnalType As String = String.Empty
    Private _jrnalSrce As String = String.Empty
    Private _postingDate As New velvatix.Helper.SmartDate
    Private _treference As String = String.Empty
    Private _inUseFlag As String = String.Empty
    Private _holdOpId As String = String.Empty
    ''' <summary>
    ''' Nothing in this class assigns _key, so GetHashCode hashes whatever value the field holds by
    ''' default.
    ''' </summary>
    Private _key As System.Guid

    Public ReadOnly Property Period() As String
        Get
            Return _period.Text
        End Get
    End Property

    Public ReadOnly Property Treference() As String
        Get
            Return _treference
        End Get
    End Property


    ''' <summary>
    ''' The attribute arguments mark the property as a primary key but not an identity for
    ''' data-bound designers; Lines carries the same marking.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JrnalNo() As Int32
        Get
            Return _jrnalNo
        End Get
    End Property

    ''' <summary>
    ''' Exposes the journal number as text for IInfo consumers, for example journal 1234 gives
    ''' "1234".
    ''' </summary>
    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return _jrnalNo.ToString
        End Get
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Lines() As Int32
        Get
            Return _lines
        End Get
    End Property

    Public ReadOnly Property Debit() As String
        Get
            Return _debit.Text
        End Get
    End Property

    Public ReadOnly Property Credit() As String
        Get
            Return _credit.Text
        End Get
    End Property

    ''' <summary>
    ''' For IInfo the journal type serves as the lookup value and the journal source as the
    ''' description.
    ''' </summary>
    Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
        Get
            Return _jrnalType
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return _jrnalSrce
        End Get
    End Property

    Public ReadOnly Property PostingDate() As String
        Get
            Return _postingDate.Text
        End Get
    End Property

    ''' <summary>
    ''' True only when the stored flag is "Y" in either case; an empty or any other value reads as
    ''' not in use.
    ''' </summary>
    Public ReadOnly Property InUseFlag() As Boolean
        Get
            Return _inUseFlag.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Public ReadOnly Property HoldOpId() As String
        Get
            Return _holdOpId
        End Get
    End Property

    ''' <summary>
    ''' The data portal identity is the journal number, so two JInfo objects for the same journal
    ''' share an identity.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _jrnalNo
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return _key.GetHashCode()
    End Function

    ''' <summary>
    ''' Clearing goes to the shared JInfoList cache, so the next GetJInfoList call refetches all
    ''' rows.
    ''' </summary>
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        JInfoList.InvalidateCache()
    End Sub

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Factory used by JInfoList.ExecuteFetch for each reader row; the private constructor keeps
    ''' creation inside the fetch path.
    ''' </summary>
    Friend Shared Function GetJInfo(ByVal dr As SafeDataReader) As JInfo

        Return New JInfo(dr)

    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)

        FetchObject(dr)

    End Sub

    ''' <summary>
    ''' Column names must match the list query. The text columns are trimmed at both ends except
    ''' TREFERENCE, which keeps leading spaces and loses only trailing ones.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        _period.Text = CStr(dr.GetInt32("PERIOD"))
        _jrnalNo = dr.GetInt32("JRNAL_NO")
        _lines = dr.GetInt32("LINES")
        _debit.Float = dr.GetDecimal("DEBIT")
        _credit.Float = dr.GetDecimal("CREDIT")
        _jrnalType = dr.GetString("JRNAL_TYPE").Trim
        _jrnalSrce = dr.GetString("JRNAL_SRCE").Trim
        _treference = dr.GetString("TREFERENCE").TrimEnd

        _postingDate.Text = CStr(dr.GetInt32("POSTING_DATE"))
        _inUseFlag = dr.GetString("IN_USE_FLAG").Trim
        _holdOpId = dr.GetString("HOLD_OP_ID").Trim
    End Sub


#End Region

#Region " Lock / Unlock "

    ''' <summary>
    ''' Check if the Entity is locked by another user
    ''' </summary>
    Public Function isLocked() As Boolean Implements ILockable.isLocked
        ' Not locked when the flag is not "Y" or the holder matches the current user ignoring
        ' case. Example: flag "y", holder "bob", current user "BOB" returns False; holder "ann"
        ' returns True.
        If Not _inUseFlag.Equals("Y", StringComparison.OrdinalIgnoreCase) OrElse isLockedBy.Equals(Context.velvatixContext.CurrentUserCode(), StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If
        '' locked by someone else
        Return True
    End Function

    ''' <summary>
    ''' Returns the user who holds the lock on the Entity
    ''' </summary>
    Public Function isLockedBy() As String Implements ILockable.isLockedBy
        ' Returns the holder read at fetch time or set by LockMe, not a fresh database value.
        Return _holdOpId
    End Function

    ''' <summary>
    ''' A journal has no wider family here, so the family check is the same as the single-row check.
    ''' </summary>
    Public Function isLockedsomeWhereInFamily() As Boolean Implements ILockable.isLockedsomeWhereInFamily
        Return isLocked()
    End Function

    Public Function LockingMessage() As String Implements ILockable.LockingMessage
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns True when this user ends up holding the journal and False when another user holds
    ''' it. The early exit compares the holder with the current user case-sensitively, unlike
    ''' isLocked.
    ''' </summary>
    Public Function LockMe() As Boolean Implements ILockable.LockMe

        'Already locked by this user
        If _holdOpId = Context.velvatixContext.CurrentUserCode() AndAlso _inUseFlag = "Y" Then
            Return True
        End If

        '' lock it to this User
        Dim DBName = String.Format("SA{0}FLDG{1}", "H"c, Context.velvatixContext.CurrentBECode)
        Dim n_script As String
        _inUseFlag = "Y"
        Dim sql As XElement

        '' Check if it is not already locked by someone else
        ' The count and the write run in one transaction holding update locks on the journal rows,
        ' so a second caller waits and then sees this hold.
        sql = <Script>
SET NOCOUNT ON
BEGIN TRAN
DECLARE @held INT
SELECT @held = COUNT(CASE WHEN [IN_USE_FLAG] = 'Y' AND [HOLD_OP_ID] &lt;&gt; '<%= Replace(Context.velvatixContext.CurrentUserCode(), "'", "''") %>' THEN 1 END) FROM  <%= DBName %> WITH (UPDLOCK, HOLDLOCK) WHERE [JRNAL_NO] = <%= _jrnalNo %>
IF @held = 0 UPDATE  <%= DBName %> SET [IN_USE_FLAG] = 'Y',  HOLD_OP_ID = '<%= Replace(Context.velvatixContext.CurrentUserCode(), "'", "''") %>' WHERE [JRNAL_NO] = <%= _jrnalNo %>
COMMIT TRAN
SELECT @held
                           </Script>
        ' .Value returns the script text with &lt;&gt; decoded to <>, so the query counts rows for
        ' this journal that are flagged in use and held by a different user.
        n_script = sql.Value

        ' The script ends by selecting the count of rows held by other users, so any positive
        ' value means someone else holds the journal and nothing was written.
        If velvatix.BO.SQLCommander.GetScalarInteger(n_script, "") > 0 Then
            Return False
        End If

        ' Records the hold locally so isLocked and isLockedBy reflect it without refetching.
        _holdOpId = Context.velvatixContext.CurrentUserCode

        ' Quotes in the user code are doubled so the value stays inside the SQL string literal.
        sql = <Script>
UPDATE  <%= DBName %> SET [IN_USE_FLAG] = 'Y',  HOLD_OP_ID = '<%= Replace(_holdOpId, "'", "''") %>' WHERE [JRNAL_NO] = <%= _jrnalNo %>
                           </Script>
        n_script = sql.Value

        velvatix.BO.SQLCommander.RunInsertUpdate(n_script, "")
        Return True
    End Function

    ''' <summary>
    ''' Locking the family is the same as locking this one journal.
    ''' </summary>
    Public Function LockMyFamily() As Boolean Implements ILockable.LockMyFamily
        Return LockMe()
    End Function

#End Region

End Class


''' <summary>
''' Shared, read-only list of every JInfo for the current business entity, also acting as a query
''' worksheet that can export, report on and release held journals.
''' </summary>
<Serializable()> _
Public Class JInfoList
    Inherits ReadOnlyListBase(Of JInfoList, JInfo)
    Implements IQueryWorkSheet

#Region " Business Methods "
    ''' <summary>
    ''' One list for the whole process, with _DTB recording which business entity it was fetched
    ''' for.
    ''' </summary>
    Private Shared _list As JInfoList
    Private Shared _DTB As String = String.Empty
    Private Shared _LDG As String = String.Empty


    ''' <summary>
    ''' Copies journals whose number lies in the inclusive range into a table and writes it as XML,
    ''' returning the row count. Example: "100" and "200" include journals 100 through 200. The
    ''' range strings go through CDbl, so non-numeric text throws a cast error.
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
        Dim dt As New DataTable(GetType(J).ToString)
        Dim oa As New ObjectAdapter

        For Each item As JInfo In GetJInfoList()
            If item.JrnalNo >= CDbl(Code_From) And item.JrnalNo <= CDbl(Code_To) Then
                oa.Fill(dt, item)
            End If
        Next

        Try
            ' These columns come from the business base properties that the adapter fills. Removal
            ' stops at the first missing column, and the empty Catch ignores that failure, so any
            ' later columns in the list stay in the table.
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")

        Catch ex As Exception
        End Try


        ' Attribute mapping writes each row as a single element whose columns are attributes
        ' instead of child elements.
        For Each col As DataColumn In dt.Columns
            col.ColumnMapping = MappingType.Attribute
        Next

        dt.WriteXml(FileName)
        Return dt.Rows.Count

    End Function

    ''' <summary>
    ''' Builds the same range of journals as TransferOut into a data set and writes the XSL
    ''' transform of it to FileName, replacing any existing file. A stylesheet that fails to load is
    ''' reported with a resource message, and the original exception is not kept.
    ''' </summary>
    Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String, ByVal XslFileName As String)
        Dim xslt As New XslCompiledTransform
        Try
            xslt.Load(XslFileName)
        Catch ex As Exception
            Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
        End Try

        ' The data set name becomes the root element the stylesheet sees, and each row is filled
        ' into a table named after the JInfo type.
        Dim ds As New DataSet("DocumentElement")
        Dim cList As JInfoList = JInfoList.GetJInfoList()
        Dim oa As New ObjectAdapter
        For Each item As JInfo In cList
            If item.JrnalNo >= CDbl(Code_From) And item.JrnalNo <= CDbl(Code_To) Then
                oa.Fill(ds, GetType(JInfo).ToString, item)
            End If
        Next
        ' Tables(0) exists only when a journal falls in the range.
        If ds.Tables.Count > 0 Then
            ds.Tables(0).Columns.Remove("IsNew")
            ds.Tables(0).Columns.Remove("IsValid")
            ds.Tables(0).Columns.Remove("IsSavable")
            ds.Tables(0).Columns.Remove("IsDeleted")
            ds.Tables(0).Columns.Remove("IsDirty")
            ds.Tables(0).Columns.Remove("BrokenRulesCollection")
        End If

        ' XmlDataDocument exposes the data set as an XML document so the compiled transform can
        ' read it.
        Dim xDoc As New System.Xml.XmlDataDocument(ds)
        Using writer As StreamWriter = File.CreateText(FileName)
            xslt.Transform(xDoc, Nothing, writer)
        End Using
    End Sub

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The data portal calls this constructor before the fetch, so it fixes the ledger code "H"
    ''' that ExecuteFetch puts into the query.
    ''' </summary>
    Public Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
        _LDG = "H"

    End Sub

    Public Shared Function GetJInfoList() As JInfoList
        ' Refetches when there is no cached list or the business entity has changed since the last
        ' fetch. Or evaluates both sides, which is harmless here.
        If _list Is Nothing Or Not _DTB = Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of JInfoList)(New FilterCriteria())
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Returns True on the first item whose text equals Code. When nothing matches, the function
    ''' reaches its end and returns the default False.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String) As Boolean

        For Each item As JInfo In GetJInfoList()
            If item.ToString = Code Then
                Return True
            End If
        Next

    End Function

    ''' <summary>
    ''' Validation rule form: reads the named property from the target by late binding, and when no
    ''' journal matches it fills the broken rule description from resource strings.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim Code As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
        If ContainsCode(Code) Then Return True
        e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("JE"), Code)
        Return False
    End Function

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    ''' <summary>
    ''' The list is opened for adding and list change events are suppressed during the load, then
    ''' both are restored so callers get a read-only list.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        IsReadOnly = True
        Me.RaiseListChangedEvents = True

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As FilterCriteria)

        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            Dim n_script As String
            ' The query text is a template. {XXX} takes the business entity code and {LLL} the
            ' ledger code set by the constructor.
            n_script = QDFactory.Ledger.JInfoList(False)
            n_script = n_script.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            n_script = n_script.Replace("{LLL}", _LDG)
            cm.CommandType = CommandType.Text
            cm.CommandText = n_script.Trim

            Using dr As New SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Dim item As JInfo = JInfo.GetJInfo(dr)
                    Me.Add(item)
                End While
            End Using

        End Using
    End Sub
#End Region

#Region " Detail Report Command "

    ''' <summary>
    ''' Worksheet support members give fixed values here: no extended description, a set icon and
    ''' file name, four command entries, and a PostRevision result of 0.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return Action.CommandOf(shortcut)
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return ""
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "JHUI"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "HeldJournals"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        Return New String() {"Amend", "Clear", "|", "Report"}
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        Return 0
    End Function
#End Region


    ''' <summary>
    ''' Clears the in-use, allocation and holder columns on every row the current user holds,
    ''' whatever the flags currently say.
    ''' </summary>
    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
        Dim DBName = String.Format("SA{0}FLDG{1}", "H"c, Context.velvatixContext.CurrentBECode)
        Dim n_script As String
        Dim sql As XElement
        sql = <Script>
UPDATE  <%= DBName %> SET [ALLOC_IN_PROGRESS] = '', [IN_USE_FLAG] = '',   HOLD_OP_ID = '' 
WHERE [HOLD_OP_ID] = '<%= Replace(Context.velvatixContext.CurrentUserCode(), "'", "''") %>'
                   </Script>
        n_script = sql.Value
        velvatix.BO.SQLCommander.RunInsertUpdate(n_script, "")
    End Sub

    ''' <summary>
    ''' Releases holds for any given user, but only on rows where at least one of the two flags is
    ''' "Y".
    ''' </summary>
    Public Shared Sub UnlockTransForUser(ByVal UserID As String)
        Dim DBName = String.Format("SA{0}FLDG{1}", "H"c, Context.velvatixContext.CurrentBECode)
        Dim n_script As String
        Dim sql As XElement
        sql = <Script>
        UPDATE  <%= DBName %> SET [ALLOC_IN_PROGRESS] = '',[IN_USE_FLAG] = '',  HOLD_OP_ID = '' 
        WHERE ([HOLD_OP_ID] = '<%= Replace(UserID, "'", "''") %>') AND ([ALLOC_IN_PROGRESS] = 'Y' OR [IN_USE_FLAG] = 'Y')
                          </Script>
        n_script = sql.Value
        velvatix.BO.SQLCommander.RunInsertUpdate(n_script, "")
    End Sub

    ''' <summary>
    ''' Returns one entry per holder with the number of rows flagged in use or allocation in
    ''' progress. The code is the holder id and the description is the count as text, for example
    ''' "ann" and "3".
    ''' </summary>
    Public Shared Function GetUsersWhoLockingLedger() As List(Of SimpleInfo)
        Dim DBName = String.Format("SA{0}FLDG{1}", "H"c, Context.velvatixContext.CurrentBECode)
        Dim n_script As String
        Dim sql As XElement
        sql = <Script>
SELECT     HOLD_OP_ID, COUNT(*) AS LOCKED_TRANS
FROM    <%= DBName %>
WHERE     (IN_USE_FLAG = 'Y') OR (ALLOC_IN_PROGRESS = 'Y')
GROUP BY HOLD_OP_ID
                          </Script>
        n_script = sql.Value
        Dim dt As DataTable = velvatix.BO.SQLCommander.Extract(n_script, "")
        '' We have Users and # of transactions locked
        Dim l As New List(Of SimpleInfo)

        For Each item As DataRow In dt.Rows
            l.Add(New SimpleInfo With {._Code = item(0).ToString, ._Description = item(1).ToString})
        Next
        Return l
    End Function

End Class

''' <summary>
''' Cached DataTable of journal numbers for the current user, business entity and ledger, used to
''' find the first, last, next and previous journal.
''' </summary>
<Serializable()> _
Public Class JInfoTable
    Inherits ReadOnlyBase(Of JInfoTable)

#Region " Business Methods "
    Public Const QD_JQ As String = "JQ"
    Private Shared _list As DataTable
    Private Shared _DTB As String = String.Empty
    Private Shared _LDG As String = String.Empty

    Protected Overrides Function GetIdValue() As Object
        ' The identity is the shared entity and ledger pair, for example "ABC:H".
        Return String.Format("{0}:{1}", _DTB, _LDG)
    End Function

    ''' <summary>
    ''' Sorts journal numbers in descending order and takes the first, or returns 0 when the table
    ''' is empty. With journals 5, 9 and 12 this gives 12, and LowestJournal gives 5.
    ''' </summary>
    Public Shared Function HighestJournal() As Int32
        Dim Sel = From r As DataRow In GetJInfoTable().AsEnumerable Order By r.Field(Of Int32)("JRNAL_NO") Descending Take 1
        If Sel.Count > 0 Then
            Return Sel.Single.Field(Of Int32)("JRNAL_NO")
        Else
            Return 0
        End If
    End Function

    Public Shared Function LowestJournal() As Int32
        Dim Sel = From r As DataRow In GetJInfoTable().AsEnumerable Order By r.Field(Of Int32)("JRNAL_NO") Take 1
        If Sel.Count > 0 Then
            Return Sel.Single.Field(Of Int32)("JRNAL_NO")
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the smallest number above the current one; with 5, 9 and 12, NextJournal(9) gives
    ''' 12. NextJournal(12) has no match and calls the business rule stop.
    ''' </summary>
    Public Shared Function NextJournal(ByVal currentJournalNo As Int32) As Int32
        Dim Sel = From r As DataRow In GetJInfoTable().AsEnumerable Where r.Field(Of Int32)("JRNAL_NO") > currentJournalNo Order By r.Field(Of Int32)("JRNAL_NO") Take 1
        If Sel.Count > 0 Then
            Return Sel.Single.Field(Of Int32)("JRNAL_NO")
        Else
            ExceptionThower.BusinessRuleStop("This is the last journal")
        End If
    End Function

    ''' <summary>
    ''' Mirror of NextJournal: the largest number below the current one, so PreviousJournal(9) gives
    ''' 5 and PreviousJournal(5) calls the stop.
    ''' </summary>
    Public Shared Function PreviousJournal(ByVal currentJournalNo As Int32) As Int32
        Dim Sel = From r As DataRow In GetJInfoTable().AsEnumerable Where r.Field(Of Int32)("JRNAL_NO") < currentJournalNo Order By r.Field(Of Int32)("JRNAL_NO") Descending Take 1
        If Sel.Count > 0 Then
            Return Sel.Single.Field(Of Int32)("JRNAL_NO")
        Else
            ExceptionThower.BusinessRuleStop("This is the first journal")
        End If
    End Function

#End Region

#Region "Constructors"
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
        _LDG = Context.velvatixContext.CurrentLDG

    End Sub

    Public Shared Function GetJInfoTable() As DataTable
        ' Unlike JInfoList, this cache is also keyed by the current ledger, so switching ledger
        ' refetches even within the same entity.
        If _list Is Nothing OrElse (Not _DTB = Context.velvatixContext.CurrentBECode) OrElse (Not _LDG = Context.velvatixContext.CurrentLDG) Then
            ' Filled into a local table first, so a failed fill leaves the cache and its keys as
            ' they were.
            Dim newList As DataTable = Nothing
            FillJInfoTable(newList)
            _DTB = Context.velvatixContext.CurrentBECode
            _LDG = Context.velvatixContext.CurrentLDG
            _list = newList
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Uses a per-user query definition named after the user code, for example "ann-JQ". The
    ''' definition is reused when it exists; otherwise it is created, given an owner, area and
    ''' description, and saved before fields are added.
    ''' </summary>
    Private Shared Sub FillJInfoTable(ByRef theList As DataTable)
        theList = New DataTable("JournalTable")
        Dim qd_Name As String = Context.velvatixContext.CurrentUserCode & "-" & QD_JQ
        Dim queryDef As velvatix.BO.SQLBuilder.QD
        Dim queryInfo As velvatix.BO.SQLBuilder.QDinfo = Nothing
        If velvatix.BO.SQLBuilder.QDInfoList.ContainsCode(qd_Name, queryInfo) Then
            queryDef = QD.GetQD(Context.velvatixContext.CurrentUserCode & "-" & QD_JQ)
        Else
            queryDef = QD.NewQD(Context.velvatixContext.CurrentUserCode & "-" & QD_JQ)
            queryDef.Owner = Context.velvatixContext.CurrentUserCode
            queryDef.AnalQ0 = "LA"
            queryDef.Descriptn = "Journal List Table"
            queryDef.Save()
        End If
        '' fill with fields
        Dim tQ As New Field(String.Empty, "LA\JRNAL_NO", String.Empty, String.Empty, False)
        ' The Contains check keeps repeated fills from adding the same field twice to a reused
        ' definition.
        If Not queryDef.Selected.Contains(tQ) Then queryDef.Selected.AddField(tQ)

        tQ = New Field(String.Empty, "LA\TREFERENCE", String.Empty, String.Empty, False)
        If Not queryDef.Selected.Contains(tQ) Then queryDef.Selected.AddField(tQ)

        tQ = New Field(String.Empty, "LA\PERIOD", String.Empty, String.Empty, False)
        If Not queryDef.Selected.Contains(tQ) Then queryDef.Selected.AddField(tQ)

        tQ = New Field(String.Empty, "LA\JRNAL_SRCE", String.Empty, String.Empty, False)
        If Not queryDef.Selected.Contains(tQ) Then queryDef.Selected.AddField(tQ)

        ' The journal type column is selected with the MAX aggregate, unlike the other fields.
        tQ = New Field("MAX", "LA\JRNAL_TYPE", String.Empty, String.Empty, False)
        If Not queryDef.Selected.Contains(tQ) Then queryDef.Selected.AddField(tQ)

        tQ = New Field(String.Empty, "LA\ANAL_T0", String.Empty, String.Empty, False)
        If Not queryDef.Selected.Contains(tQ) Then queryDef.Selected.AddField(tQ)
        ' The extract replaces the empty table created at the start of the method, and the caller
        ' receives it through the ByRef parameter.
        theList = queryDef.Extract

    End Sub

#End Region

End Class


End Namespace
