' Models one ledger journal (a header with its lines) as an editable CSLA business object that is
' fetched, held, posted, rough-posted, reversed, imported from XML and exported to XML. Callers
' start from the shared factories NewJ, GetJ, GetHoldJ or Import, edit the properties and Lines,
' then call Hold, Post or PostRough. Those methods run the checks and then Save. Save is the one
' path into MyBase.Save, which dispatches to DataPortal_Insert or DataPortal_Update. Table names
' are built from the ledger letter in _LDG and the database code in _DTB, which are captured from
' the context when the object is constructed. The _status value set just before Save decides cache
' invalidation, sequence numbering, petty-cash handling and the audit lifecycle label.
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports System.ComponentModel
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports QDBO
Imports System.Data.Linq
Imports System.Xml


Namespace LA
<Serializable()> _
Public Class J
    Inherits BusinessBase(Of J)

    ''' <summary>
    ''' STR_A is swapped for "L" when building table names, so ledger "A" reads the same tables as
    ''' ledger "L"; STR_C and STR_D are the allocation and debit/credit markers written during
    ''' reversal.
    ''' </summary>
    Const STR_A As String = "A"
    Const STR_P As String = "P"
    Const STR_C As String = "C"
    Const STR_D As String = "D"

    ''' <summary>
    ''' Database code spliced into every table name, e.g. code "ABC" with ledger "L" gives
    ''' SALFLDGABC; set from the context in the constructor.
    ''' </summary>
    Public _DTB As String = String.Empty
    ''' <summary>
    ''' Ledger letter: "H" for held journals, the context ledger otherwise, and "C" for posted
    ''' petty-cash journals; Save, GetJournalNumber and the ESR save all read it.
    ''' </summary>
    Private _LDG As String = String.Empty
    Function myLDG() As String
        Return _LDG
    End Function

    Private _jrnalNo As Int32 = 0
    Private _jrnalType As String = String.Empty
    Private _period As New SmartPeriod
    Private _transDate As velvatix.Helper.SmartDate
    ''' <summary>
    ''' Defaults to the current user code at construction; ReplaceJournalSource may later overwrite
    ''' the source on the lines.
    ''' </summary>
    Private _jrnalSrce As String = velvatixContext.CurrentUserCode
    Private _treference As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _analT0 As String = String.Empty
    Private _analT1 As String = String.Empty
    Private _analT2 As String = String.Empty
    Private _analT3 As String = String.Empty
    Private _analT4 As String = String.Empty
    Private _analT5 As String = String.Empty
    Private _analT6 As String = String.Empty
    Private _analT7 As String = String.Empty
    Private _analT8 As String = String.Empty
    Private _analT9 As String = String.Empty
    Private _holdOpId As String = String.Empty

    ''' <summary>
    ''' Records how the journal was obtained (held, rough, imported); set by DataPortal_Fetch and
    ''' Import and exposed through MyOrigin.
    ''' </summary>
    Private _origin As JOrigin = JOrigin.NA
    Private _lines As JLines = JLines.NewJLines(Me)

    ''' <summary>
    ''' Lifecycle flag: NewJ on construction, Hold or Rough after a fetch, toHold/toPost/toPostRough
    ''' just before Save; Save, FillSequenceNumber and UpdateAuditTrail branch on it.
    ''' </summary>
    Friend _status As JStatus
     
    ''' <summary>
    ''' Transient totals, filled only by RecalculateBalance and never persisted; the o-prefixed pair
    ''' holds the other-currency amounts.
    ''' </summary>
    Private _debit As Decimal = 0
    Private _credit As Decimal = 0
    Private _oDebit As Decimal = 0
    Private _oCredit As Decimal = 0

#Region " Business Properties and Methods "
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JrnalNo() As Int32
        Get
            CanReadProperty("JrnalNo", True)
            Return _jrnalNo
        End Get
    End Property

    Public Property JrnalType() As String
        Get
            CanReadProperty("JrnalType", True)
            Return _jrnalType
        End Get
        Set(ByVal value As String)
            CanWriteProperty("JrnalType", True)
            ' A null value is treated as empty, and the stored value is trimmed. The change check
            ' compares the untrimmed value, so setting " X" over "X" still raises
            ' PropertyHasChanged.
            If value Is Nothing Then value = String.Empty
            If Not _jrnalType.Equals(value) Then
                _jrnalType = value.Trim
                PropertyHasChanged("JrnalType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Looks up the journal-type definition for the current type code; callers such as Save,
    ''' TakeTreference and PrePostingTask depend on it resolving.
    ''' </summary>
    Function JrnalTypeInfo() As JDInfo
        Return JDInfoList.GetJDInfo(_jrnalType)
    End Function
    Public Property Period() As String
        Get
            CanReadProperty("Period", True)
            Return _period.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Period", True)
            ' Period and TransDate are stored in smart wrappers and exposed as text; the setter
            ' compares the wrapper to the incoming text before assigning.
            If Not _period.Equals(value) Then
                _period.Text = value
                PropertyHasChanged("Period")
            End If
        End Set
    End Property


    Public Property TransDate() As String
        Get
            CanReadProperty("TransDate", True)
            Return _transDate.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("TransDate", True)
            If Not _transDate.Equals(value) Then
                _transDate.Text = value
                PropertyHasChanged("TransDate")
            End If
        End Set
    End Property


    Public Property JrnalSrce() As String
        Get
            CanReadProperty("JrnalSrce", True)
            Return _jrnalSrce
        End Get
        Set(ByVal value As String)
            CanWriteProperty("JrnalSrce", True)
            If value Is Nothing Then value = String.Empty
            If Not _jrnalSrce.Equals(value) Then
                _jrnalSrce = value
                PropertyHasChanged("JrnalSrce")
            End If
        End Set
    End Property


    Public Property Treference() As String
        Get
            CanReadProperty("Treference", True)
            Return _treference
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Treference", True)
            If value Is Nothing Then value = String.Empty
            If Not _treference.Equals(value) Then
                _treference = value
                PropertyHasChanged("Treference")
            End If
        End Set
    End Property


    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Descriptn", True)
            If value Is Nothing Then value = String.Empty
            If Not _descriptn.Equals(value) Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property


    Public Property AnalT0() As String
        Get
            CanReadProperty("AnalT0", True)
            Return _analT0
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT0", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT0.Equals(value) Then
                _analT0 = value
                PropertyHasChanged("AnalT0")
            End If
        End Set
    End Property


    Public Property AnalT1() As String
        Get
            CanReadProperty("AnalT1", True)
            Return _analT1
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT1", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT1.Equals(value) Then
                _analT1 = value
                PropertyHasChanged("AnalT1")
            End If
        End Set
    End Property


    Public Property AnalT2() As String
        Get
            CanReadProperty("AnalT2", True)
            Return _analT2
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT2", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT2.Equals(value) Then
                _analT2 = value
                PropertyHasChanged("AnalT2")
            End If
        End Set
    End Property


    Public Property AnalT3() As String
        Get
            CanReadProperty("AnalT3", True)
            Return _analT3
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT3", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT3.Equals(value) Then
                _analT3 = value
                PropertyHasChanged("AnalT3")
            End If
        End Set
    End Property


    Public Property AnalT4() As String
        Get
            CanReadProperty("AnalT4", True)
            Return _analT4
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT4", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT4.Equals(value) Then
                _analT4 = value
                PropertyHasChanged("AnalT4")
            End If
        End Set
    End Property


    Public Property AnalT5() As String
        Get
            CanReadProperty("AnalT5", True)
            Return _analT5
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT5", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT5.Equals(value) Then
                _analT5 = value
                PropertyHasChanged("AnalT5")
            End If
        End Set
    End Property


    Public Property AnalT6() As String
        Get
            CanReadProperty("AnalT6", True)
            Return _analT6
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT6", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT6.Equals(value) Then
                _analT6 = value
                PropertyHasChanged("AnalT6")
            End If
        End Set
    End Property


    Public Property AnalT7() As String
        Get
            CanReadProperty("AnalT7", True)
            Return _analT7
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT7", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT7.Equals(value) Then
                _analT7 = value
                PropertyHasChanged("AnalT7")
            End If
        End Set
    End Property


    Public Property AnalT8() As String
        Get
            CanReadProperty("AnalT8", True)
            Return _analT8
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT8", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT8.Equals(value) Then
                _analT8 = value
                PropertyHasChanged("AnalT8")
            End If
        End Set
    End Property


    Public Property AnalT9() As String
        Get
            CanReadProperty("AnalT9", True)
            Return _analT9
        End Get
        Set(ByVal value As String)
            CanWriteProperty("AnalT9", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT9.Equals(value) Then
                _analT9 = value
                PropertyHasChanged("AnalT9")
            End If
        End Set
    End Property


    Public Property HoldOpId() As String
        Get
            CanReadProperty("HoldOpId", True)
            Return _holdOpId
        End Get
        Set(ByVal value As String)
            CanWriteProperty("HoldOpId", True)
            If value Is Nothing Then value = String.Empty
            If Not _holdOpId.Equals(value) Then
                _holdOpId = value
                PropertyHasChanged("HoldOpId")
            End If
        End Set
    End Property


    Public ReadOnly Property Lines() As JLines
        Get
            Return _lines
        End Get
    End Property
#End Region

#Region " Validation Rules "
    ''' <summary>
    ''' Set by the caller to request reversing lines in the next period; Post and PostRough read it,
    ''' on the clone when posting from hold.
    ''' </summary>
    Public _ReverseInNextPeriodConfirmed As Boolean = False

    ''' <summary>
    ''' A journal is valid only when the header rules pass and every line passes, so a single bad
    ''' line blocks Save.
    ''' </summary>
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Return MyBase.IsValid AndAlso _lines.IsValid
        End Get
    End Property

    ''' <summary>
    ''' Line edits count as header dirtiness, so editing only lines still makes Save write.
    ''' </summary>
    Public Overrides ReadOnly Property IsDirty() As Boolean
        Get
            Return MyBase.IsDirty OrElse _lines.IsDirty
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _jrnalNo
    End Function

    ''' <summary>
    ''' Type "SYSTM" bypasses the lookup; any other code must exist in JDInfoList.
    ''' </summary>
    Public Shared Function JTypeValidator(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim journal As J = DirectCast(Target, J)
        If journal._jrnalType = "SYSTM" Then Return True
        Return JDInfoList.ContainsCode(Target, e)
    End Function

    Private Sub AddSharedCommonRules()
        ' The required check has priority 0 and the type lookup priority 1, so the lookup is
        ' ordered after the emptiness test.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "JrnalType", 0)
        ValidationRules.AddRule(AddressOf JTypeValidator, "JrnalType", 1)
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub


#End Region


#Region " Constructors "
    ''' <summary>
    ''' Friend so instances come only through the data portal factories; the database and ledger are
    ''' fixed here from the context at that moment.
    ''' </summary>
    Friend Sub New()
        _DTB = velvatixContext.CurrentBECode
        _LDG = velvatixContext.CurrentLDG
        _status = JStatus.NewJ
    End Sub

    Public Shared Function NewJ() As J
        ' The parameterless Criteria has no type, so the StringRequired rule leaves the new
        ' journal invalid until JrnalType is set.
        Return DataPortal.Create(Of J)(New Criteria)
    End Function

    Public Shared Function NewJ(ByVal TransType As String) As J
        Return DataPortal.Create(Of J)(New Criteria(TransType))
    End Function

    Public Shared Function GetHoldJ(ByVal jrnalNo As String) As J
        ' A null or empty-like text number goes through Nz with default 0 before CInt.
        Return GetHoldJ(CInt(Nz(jrnalNo, 0)))
    End Function

    Public Shared Function GetHoldJ(ByVal jrnalNo As Int32) As J
        Return GetJ(jrnalNo, "H"c)
    End Function

    ''' <summary>
    ''' After the fetch, the header reference is taken from the lines when they all share one value.
    ''' For example, references "R1","R1" give "R1", while "R1","R2" give an empty reference. Each
    ''' line then gets its ESR record, loaded by account, line reference, journal number, line
    ''' number and ledger.
    ''' </summary>
    Public Shared Function GetJ(ByVal jrnalNo As Int32, ByVal Ledger As Char) As J
        Dim journal As J = DataPortal.Fetch(Of J)(New Criteria(jrnalNo, Ledger))
        If journal IsNot Nothing AndAlso journal.Lines IsNot Nothing Then
            Dim _treferences As List(Of String) = (From line As JLine In journal.Lines Select line.Treference).Distinct.ToList
            If _treferences.Count = 1 Then
                journal._treference = _treferences.Item(0)
            Else
                journal._treference = String.Empty
            End If
            ' ===========Fetch ESR -START  =================================
            For Each _jLine As JLine In journal.Lines
                _jLine.AssignESR(ESR.GetESR(_jLine.AccntCode, _jLine.Treference, journal._jrnalNo, _jLine._jrnalLine, Ledger))
            Next
            ' ===========Fetch ESR - END   =================================
        End If
        Return journal
    End Function


    Private Shared Sub CheckIfICanDeleteJournalOfOtherUser(ByVal HoldNo As Integer)
        ' A holder of the AmendJournalOfOtherUser permission, keyed by the full type name, skips
        ' the ownership test entirely.
        If velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(J).ToString, "AmendJournalOfOtherUser")) Then
            Exit Sub
        End If
        ' Stops when any listed journal with this number has a non-empty Description that differs
        ' from the current user code; Description is compared as the owning operator.
        If (From info As JInfo In JInfoList.GetJInfoList _
           Where Not String.IsNullOrEmpty(info.Description) AndAlso Not info.Description.Equals(velvatixContext.CurrentUserCode) AndAlso info.JrnalNo.Equals(HoldNo) _
           ).Count > 0 Then
            ExceptionThower.BusinessRuleStop("You don't have permission to edit a journal. Created by other user. Check OP - Operator Permission")
        End If
    End Sub

    ''' <summary>
    ''' The ownership check runs before the hold rows are deleted, and the hold ESR data is removed
    ''' afterwards by journal number.
    ''' </summary>
    Public Shared Sub DeleteHoldJournal(ByVal HoldNo As Integer)
        CheckIfICanDeleteJournalOfOtherUser(HoldNo)
        DataPortal.Delete(New Criteria(HoldNo))
        ' Xoa ESR
        ESR.DeleteHoldESR(HoldNo)
    End Sub

    Public Overrides Function Save() As J
        ' Only line-level broken rules appear in the message; see BrokenRulesMsg.
        If Not IsValid Then
            Throw New ValidationException(BrokenRulesMsg)
        End If

        ' Holding leaves the journal info cache alone; only the two posting statuses invalidate
        ' it.
        If _status = JStatus.toPost OrElse _status = JStatus.toPostRough Then 'dont want to invalidate cache when hold
            JInfoTable.InvalidateCache()
        End If

        LedgerPosting.CheckTemporaryTable()
        ' Sequence numbers and JE processing run before ApplyEdit, so their changes to lines are
        ' part of what gets saved.
        FillSequenceNumber()
        JCA.ProcessJE(Me)
        Me.ApplyEdit()

        ' A petty-cash journal being posted is redirected to ledger "C", and the header and every
        ' line get the current school ID in analysis field 0. This happens after ApplyEdit and
        ' before the base save.
        If (_status = JStatus.toPost OrElse _status = JStatus.toPostRough) And JrnalTypeInfo.PettyCashJournal Then
            _LDG = "C"
            _analT0 = cyteriaContext.SchoolID
            For Each jline As JLine In _lines
                jline.AnalT0 = _analT0
            Next
        End If
        '==== The only place call BASE save
        Dim returnValue As J = MyBase.Save()
        JInfoList.UnlockTransForUser(velvatixContext.CurrentUserCode)

        ' lưu trữ ESR
        For Each _jLine As JLine In returnValue.Lines
            ' ESR rows are saved after the journal rows exist, using the final number and ledger
            ' of the saved copy.
            _jLine.SaveESR(returnValue.JrnalNo, returnValue._LDG)
        Next

        returnValue.UpdateAuditTrail()
        Return returnValue
    End Function

    ''' <summary>
    ''' Writes one audit entry per line when line auditing is enabled. The label is "Hold" for
    ''' ledger "H", "Rough" for rough posting and "Post" otherwise. Any exception is logged and
    ''' swallowed, so auditing never fails a save.
    ''' </summary>
    Private Sub UpdateAuditTrail()
        Try
            If Not AUDInfo.GetAUDInfo.AudJline Then Exit Sub
            Dim Lifecycle As String = String.Empty
            If _LDG.Equals("H") Then
                Lifecycle = "Hold"
            Else
                Lifecycle = If(_status = JStatus.toPostRough, "Rough", "Post")
            End If
            For Each jline As JLine In Lines
                ALOG.Log(jline, Lifecycle)
            Next
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deep copy marked new, lines included, so saving it inserts under a freshly allocated journal
    ''' number instead of updating the source.
    ''' </summary>
    Function CloneJ() As J
        Dim cloned As J = Clone()
        cloned.MarkNew()
        For Each jl As JLine In cloned._lines
            jl.SetAsNew()
        Next
        cloned.ApplyEdit()
        Return cloned
    End Function

    ''' <summary>
    ''' Runs on the client; only copies the journal type and evaluates rules, with no database
    ''' access.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        ' criteria - data used to create the object
        _jrnalType = criteria._jrnalType
        ValidationRules.CheckRules()
    End Sub


#End Region

#Region " Data Access "

    ''' <summary>
    ''' The ledger in the criteria decides the lifecycle: "H" loads as Hold/FromHeld, anything else
    ''' as Rough/FromRough.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        ' criteria - data identifying the object to fetch
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
            If criteria._LDG = "H" Then
                _status = JStatus.Hold
                _origin = JOrigin.FromHeld
            Else
                _status = JStatus.Rough
                _origin = JOrigin.FromRough
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Both queries interpolate the ledger (A read as L), database code and journal number into the
    ''' SQL text. The header query takes the first row. The line query left-joins the _EXT table on
    ''' journal, line and ANAL_T0 = DOC_NUM_PREF_4, ordered by line number.
    ''' </summary>
    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        ' criteria - data identifying the object to fetch
        Dim SQLSelect As String = (<Script>
                                       SELECT TOP 1 * FROM SA<%= criteria._LDG.Replace(STR_A, "L") %>FLDG<%= _DTB %>
                                       WHERE JRNAL_NO = <%= criteria.JrnalNo %>
                                   </Script>).Value

        Dim SQLSelectChildren As String = (<Script>
SELECT l.*,e.* FROM SA<%= criteria._LDG.Replace(STR_A, "L") %>FLDG<%= _DTB %> l LEFT OUTER JOIN SA<%= criteria._LDG.Replace(STR_A, "L") %>FLDG<%= _DTB %>_EXT e ON l.JRNAL_NO = e.JRNAL_NO AND l.JRNAL_LINE = e.JRNAL_LINE AND l.ANAL_T0 = e.DOC_NUM_PREF_4
WHERE l.JRNAL_NO=<%= criteria.JrnalNo %> ORDER BY l.[JRNAL_LINE]
                          </Script>).Value

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            cm.CommandText = SQLSelect.Trim
            ' The header reader must close before the same command is reused for the line query.
            Using dr As New SafeDataReader(cm.ExecuteReader)
                dr.Read()
                FetchObject(dr)

            End Using

            cm.CommandText = SQLSelectChildren.Trim
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchChildren(dr)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Only number, type, source, reference, description and hold operator come from the header
    ''' row. Reference and description are right-trimmed only, so leading spaces survive.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' load the object's state from dr

        _jrnalNo = dr.GetInt32("JRNAL_NO")
        _jrnalType = dr.GetString("JRNAL_TYPE").Trim
        _jrnalSrce = dr.GetString("JRNAL_SRCE").Trim
        _treference = dr.GetString("TREFERENCE").TrimEnd
        _descriptn = dr.GetString("DESCRIPTN").TrimEnd
        _holdOpId = dr.GetString("HOLD_OP_ID").Trim
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        ' load the child collection's state from dr
        _lines = JLines.GetJLines(dr, Me)
    End Sub

    ''' <summary>
    ''' Order matters: a number is allocated and recorded first, then lines are written under that
    ''' number, then the ledger posting commit runs on the same connection.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        ' insert the object in the database

        ' insert child objects
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            GetJournalNumber(cn)
            UpdateLastJournalNum(cn)
            UpdateChildren(cn)
            LedgerPosting.CommitInsert(_DTB, _LDG, cn)
        End Using
    End Sub

    ''' <summary>
    ''' The next number is one above the larger of the stored high-water mark for this database and
    ''' ledger and the table's current maximum. Each is passed through DNz with default 0. For
    ''' example, stored "0000120" and a table maximum of 118 give 121.
    ''' </summary>
    Private Sub GetJournalNumber(ByVal cn As SqlConnection)
        Dim SQLSelect As String = (<Script>SELECT [HIGH_JRNAL]  FROM [SALFMSC] WHERE ([D_BASE] = @D_BASE)AND([A_B]= @A_B)</Script>).Value
        Dim SQLSelectXX As String = (<Script>SELECT MAX(JRNAL_NO) FROM SA<%= _LDG.Replace(STR_A, "L") %>FLDG<%= _DTB %></Script>).Value
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            cm.CommandText = SQLSelect.Trim
            cm.Parameters.AddWithValue("@D_BASE", _DTB)
            cm.Parameters.AddWithValue("@A_B", _LDG)
            cm.CommandTimeout = velvatixContext.CommandTimeout
            Dim _sys As Object = cm.ExecuteScalar()
            cm.CommandText = SQLSelectXX.Trim
            Dim item As Object = cm.ExecuteScalar()
            _jrnalNo = Math.Max(CInt(DNz(_sys, 0)), CInt(DNz(item, 0))) + 1
        End Using
    End Sub


    ''' <summary>
    ''' Upserts the high-water mark for this database and ledger, written as seven zero-padded
    ''' digits (121 becomes "0000121"). When the row is new, it is created with fixed defaults for
    ''' the other columns.
    ''' </summary>
    Private Sub UpdateLastJournalNum(ByVal cn As SqlConnection)
        Dim SQLInsert As String = (<Script>
IF EXISTS (SELECT [D_BASE] FROM [SALFMSC] WHERE ([D_BASE] = @D_BASE) AND ([A_B] = @A_B))
	BEGIN
		UPDATE    SALFMSC
		SET              HIGH_JRNAL = @HIGH_JRNAL
		WHERE     ([D_BASE] =  @D_BASE) AND ([A_B] = @A_B) 
	END
ELSE
	BEGIN
		INSERT INTO [SALFMSC] 
		([D_BASE], [A_B], [HIGH_JRNAL], [HIGH_CLRDN], [VERSION], [LANG_CODE], [FIRST_ROUGH_JNL])
		VALUES
		(@D_BASE, @A_B,  @HIGH_JRNAL, '00000', '420', '01', '')
	END
</Script>).Value
        Using cmd As SqlCommand = cn.CreateCommand()
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQLInsert.Trim
            cmd.Parameters.AddWithValue("@D_BASE", _DTB)
            cmd.Parameters.AddWithValue("@A_B", _LDG)
            cmd.Parameters.AddWithValue("@HIGH_JRNAL", String.Format("{0:0000000}", JrnalNo))
            cmd.CommandTimeout = velvatixContext.CommandTimeout
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Existing journals keep their number; only lines are rewritten and the insert-update commit
    ''' is run.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        ' update the object in the database

        ' update child objects
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            UpdateChildren(cn)
            LedgerPosting.CommitInsertUpdate(_DTB, _LDG, cn)
        End Using
    End Sub

    Private Sub UpdateChildren(ByVal cn As SqlConnection)
        ' update child objects
        _lines.Update(cn, Me)
    End Sub

    ''' <summary>
    ''' Deleting self builds a criteria with the default "H" ledger, so it targets the hold tables.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_jrnalNo))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        ' criteria - data identifying the object to delete
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub

    ''' <summary>
    ''' Only held journals are removed; for any other ledger this returns without touching the
    ''' database. Both the main hold table and its _EXT table are cleared.
    ''' </summary>
    Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
        ' criteria - data identifying the object to delete
        If Not criteria._LDG.Equals("H") Then
            Exit Sub
        End If

        Using cm As SqlCommand = cn.CreateCommand()
            Dim SQLDelete As String = (<Script>DELETE FROM [SA<%= "H"c %>FLDG<%= _DTB %>] WHERE [JRNAL_NO] = <%= criteria.JrnalNo %>
                                  DELETE FROM [SA<%= "H"c %>FLDG<%= _DTB %>_EXT] WHERE [JRNAL_NO] = <%= criteria.JrnalNo %>
                                      </Script>).Value
            cm.CommandType = CommandType.Text
            cm.CommandText = SQLDelete.Trim
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function Exists(ByVal jrnalNo As Integer) As Boolean
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(jrnalNo))
        Return cmd.Exists
    End Function

    ''' <summary>
    ''' Counts rows with the given number in the ledger table for the context's current database and
    ''' ledger, captured when the command is constructed.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase

        Public _DTB As String = String.Empty
        Public _LDG As String = String.Empty
        Public JrnalNo As Integer

        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal jrnalNo As Integer)
            Me.JrnalNo = jrnalNo
            _DTB = velvatixContext.CurrentBECode
            _LDG = velvatixContext.CurrentLDG
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                Using cm As SqlCommand = cn.CreateCommand
                    cm.CommandType = CommandType.Text
                    cm.CommandText = (<Script>SELECT Count(*) FROM SA<%= _LDG.Replace("A", "L") %>FLDG<%= _DTB %> WHERE [JRNAL_NO] = '<%= JrnalNo %>'</Script>).Value.Trim
                    cm.CommandTimeout = velvatixContext.CommandTimeout
                    Dim count As Integer = CType(cm.ExecuteScalar(), Integer)
                    mExists = count > 0
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Ledger defaults to "H", so criteria built from a number alone address held journals.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public _LDG As String = "H"
        Public JrnalNo As Integer = 0
        Public _jrnalType As String = String.Empty

        Public Sub New(ByVal JrnalType As String)
            _jrnalType = JrnalType
        End Sub

        Public Sub New(ByVal jrnalNo As Integer)
            Me.JrnalNo = jrnalNo
        End Sub

        Public Sub New(ByVal jrnalNo As Integer, ByVal Ledger As Char)
            Me.JrnalNo = jrnalNo
            _LDG = Ledger
        End Sub

        Public Sub New()
            ' parameterless constructor automatically called by DataPortal.Update()
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Lists only invalid lines, as a localized heading plus their broken-rule text; header-level
    ''' broken rules are not included.
    ''' </summary>
    Public Function BrokenRulesMsg() As String
        If IsValid Then Return String.Empty
        Dim sb As New StringBuilder
        For Each _line As JLine In Lines
            If Not _line.IsValid Then
                sb.AppendFormat(SatResourceProxy.ResStr("Line {0} contains invalid data :"), _line.JrnalLine)
                sb.AppendLine()
                sb.AppendFormat("---- {0}", _line.BrokenRulesCollection.ToString)
                sb.AppendLine()
            End If
        Next
        Return sb.ToString
    End Function

    Public Function MyOrigin() As JOrigin
        Return _origin
    End Function

    ' ========for transient use only ================
    Public ReadOnly Property Debit() As String
        Get
            Return _debit.ToFinancialAmountStr
        End Get
    End Property

    Public ReadOnly Property Credit() As String
        Get
            Return _credit.ToFinancialAmountStr
        End Get
    End Property

    Public ReadOnly Property UnBalance() As String
        Get
            Return (_debit - _credit).ToFinancialAmountWithDC
        End Get
    End Property

    Public ReadOnly Property oDebit() As String
        Get
            Return _oDebit.ToBusinessAmountStr
        End Get
    End Property

    Public ReadOnly Property oCredit() As String
        Get
            Return _oCredit.ToBusinessAmountStr
        End Get
    End Property
    Public ReadOnly Property oUnBalance() As String
        Get
            Return (_oDebit - _oCredit).ToBusinessAmountStr
        End Get
    End Property

    Public Function IsBalanceByAmount() As Boolean
        Return _debit = _credit
    End Function

    ''' <summary>
    ''' Lines flagged as base lines and lines on type "M" accounts are skipped. Absolute amounts are
    ''' summed by the D/C marker. For example, D 100, C 60 and C 40 give debit 100 and credit 100,
    ''' so IsBalanceByAmount is true.
    ''' </summary>
    Public Sub RecalculateBalance()
        _debit = 0
        _credit = 0
        _oDebit = 0
        _oCredit = 0
        For Each line As JLine In _lines
            If line._isBaseLine Then Continue For
            If line.D_C.Trim.ToUpper = "D" And line.AccntInfo.AccntType <> "M" Then
                _debit += Math.Abs(line.sAmount)
                _oDebit += Math.Abs(line.sOtherAmt)
            ElseIf line.D_C.Trim.ToUpper = "C" And line.AccntInfo.AccntType <> "M" Then
                _credit += Math.Abs(line.sAmount)
                _oCredit += Math.Abs(line.sOtherAmt)
            End If
        Next
        ' Raises change notification for UnBalance so bound displays refresh.
        PropertyHasChanged("UnBalance")
    End Sub
    ' ========for transient use only end ==============

    Function Periods() As List(Of String)
        ' Distinct periods across all lines; an empty journal yields an empty list.
        Dim q = (From Line As JLine _
                In Lines _
                    Select Line.Period).Distinct
        Return q.ToList
    End Function

    Public Shared Function Import(ByVal ImportFileName As String) As J
        If String.IsNullOrEmpty(ImportFileName) Then _
                Throw New Exception(SatResourceProxy.ResStr("IfileNameIsEmpty"))
        Dim journal As J = NewJ()
        journal._origin = JOrigin.Imported

        ' DTD processing is prohibited and no resolver is set. Each "row" element anywhere in the
        ' document becomes one line through JLine.GetJLine.
        Dim settings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing, .IgnoreWhitespace = True}
        Dim doc As XDocument
        Using reader As XmlReader = XmlReader.Create(ImportFileName, settings)
            doc = XDocument.Load(reader)
        End Using
        For Each _objectXElement As XElement In doc.Descendants("row")
            Dim newLine As JLine = JLine.GetJLine(_objectXElement)
            journal.Lines.AddNewLine(newLine)
        Next
        Return journal
    End Function

    Function Export(ByVal ExportFileName As String) As Integer
        ' With no lines no file is written and 0 is returned; otherwise the return value is the
        ' number of rows written under a LedgerJournal root.
        If Lines Is Nothing OrElse Lines.Count = 0 Then
            Return 0
        End If
        Dim XDoc As XDocument = <?xml version="1.0"?>
                                <LedgerJournal><%= From _line As JLine In Lines _
                                                   Select _line.ToXMLRow() %></LedgerJournal>

        XDoc.Save(ExportFileName)
        Return Lines.Count
    End Function

    ''' <summary>
    ''' Applies only when the ledger defines a sequence field and the journal is new and not being
    ''' held. It takes a number with update and stamps it into that field on every line. Failures
    ''' are logged and ignored, so Save continues without the number.
    ''' </summary>
    Private Sub FillSequenceNumber()
        Try
            Dim SequenceTf As String = LDInfo.GetLDInfo.SequenceND
            If String.IsNullOrEmpty(SequenceTf) Then Exit Sub
            If Not (IsNew AndAlso _status <> JStatus.toHold) Then Exit Sub
            Dim SequenceTCode As String = Take_TCode_Sequence(True)
            If Not String.IsNullOrEmpty(SequenceTCode) Then
                For Each jLine As JLine In _lines
                    jLine.Fill_TCode(SequenceTf, SequenceTCode)
                Next
            End If
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Type "SYSTM" or an empty type yields no sequence. Otherwise the type's reference sequence is
    ''' used, falling back to its general sequence code. The number comes from the sequence
    ''' registered for that code and the current ledger, with "#_JP_#" replaced by the type's lookup
    ''' value.
    ''' </summary>
    Function TakeTreference(Optional ByVal DoUpdate As Boolean = True) As String
        Dim Sequence As String = String.Empty
        If String.IsNullOrEmpty(_jrnalType) Then
            Return String.Empty
        End If
        If Not _jrnalType.Equals("SYSTM") Then
            Dim jdinfo As JDInfo = JrnalTypeInfo()
            'DN_REF
            Sequence = jdinfo.TrefSequence
            'JD_SEQUENCE
            If String.IsNullOrEmpty(Sequence) Then
                Sequence = JrnalTypeInfo.SequenceCode
            End If
        End If
        If String.IsNullOrEmpty(Sequence) Then
            Return String.Empty
        End If
        Dim SQNInfo As SQNInfo = Nothing
        If SQNInfoList.ContainsCode(Sequence, _LDG, SQNInfo) Then
            Dim S As String = SQNInfo.TakeNumber(DoUpdate)
            Return S.Replace("#_JP_#", JrnalTypeInfo.LookUp)
        End If
        Return String.Empty
    End Function


    ''' <summary>
    ''' For "SYSTM" the sequence depends on the source: PAYMT and DEPST use the ledger's two
    ''' dedicated sequences, and other sources get no sequence code. Other types use the type's
    ''' sequence code and return empty when it has none.
    ''' </summary>
    Function Take_TCode_Sequence(Optional ByVal DoUpdate As Boolean = True) As String
        Dim Sequence As String = String.Empty
        If String.IsNullOrEmpty(_jrnalType) Then
            If String.IsNullOrEmpty(JrnalTypeInfo.SequenceCode) Then
                Return String.Empty
            End If
        ElseIf _jrnalType.Equals("SYSTM") Then
            Dim Scr As String = _jrnalSrce
            If Scr = "PAYMT" Then
                Sequence = LDInfo.GetLDInfo.GpSequence
            ElseIf Scr = "DEPST" Then
                Sequence = LDInfo.GetLDInfo.GdSequence
            End If
        Else
            If String.IsNullOrEmpty(JrnalTypeInfo.SequenceCode) Then
                Return String.Empty
            End If
            Sequence = JrnalTypeInfo.SequenceCode
        End If
        '=========================
        Dim SQNInfo As SQNInfo = Nothing
        If SQNInfoList.ContainsCode(Sequence, _LDG, SQNInfo) Then
            Return SQNInfo.TakeNumber(DoUpdate)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Lines must exist and all rules are re-run before validity is tested, so stale rule state
    ''' cannot let an invalid journal be held.
    ''' </summary>
    Private Sub CheckBeforeHolding()
        CheckLineExists()
        ValidationRules.CheckRules()
        'Check lines'valid, ....
        If Not Me.IsValid Then Throw New ValidationException(Me.BrokenRulesMsg)

    End Sub

    Function Hold() As Integer
        CheckBeforeHolding()
        ' Only new, already held, or hold-pending journals can be held; a fetched rough journal
        ' throws.
        If Not (_status = JStatus.Hold OrElse _status = JStatus.toHold OrElse _status = JStatus.NewJ) Then
            Throw New Exception(SatResourceProxy.ResStr("NOTHOLDABLE"))
        End If
        _status = JStatus.toHold
        ' Switching to ledger "H" before Save makes insert allocate its number from the hold
        ' tables.
        _LDG = "H"
        Return Save().JrnalNo
    End Function
    Private Sub ClearHoldJournal()
        DeleteHoldJournal(JrnalNo)
    End Sub

    Sub CheckLineExists()
        If Lines.Count = 0 Then
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Journal must has atleast one line to post or hold"))
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the ledger requires balance by reference. Signed line amounts, excluding "M"
    ''' accounts and base lines, are summed per reference. Any non-zero group stops with a message
    ''' listing every reference total; for example, R1 with +100 and -100 passes.
    ''' </summary>
    Private Sub CheckBalanceByReference()
        If Not LDInfo.GetLDInfo.NeedBalanceByRF Then Exit Sub
        Dim q = (From line As JLine In Lines _
                Where Not (line.AccntInfo.AccntType = "M" OrElse line._isBaseLine) _
                Order By line.Treference _
                Group By Treference = line.Treference _
                Into p = Group, refTotal = Sum(line.sAmount) _
                    Select ref = p.First.Treference, total = refTotal)

        Dim _sss As New System.Text.StringBuilder
        For Each refItem In q
            _sss.AppendFormat("{0} - {1}", refItem.ref, refItem.total.ToFinancialAmountWithDC)
            _sss.AppendLine()
        Next

        For Each refItem In q
            If refItem.total <> 0 Then
                ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Journal is not balance by Transaction Reference.{0} {1}"), Environment.NewLine, _sss.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same grouping as by reference but keyed on period, and always enforced: every period's
    ''' signed total must be zero.
    ''' </summary>
    Private Sub CheckBalanceByPeriod()
        Dim q = (From Line As JLine In Lines _
               Where Not (Line.AccntInfo.AccntType = "M" OrElse Line._isBaseLine) _
                         Order By Line.Period _
                         Group By Period = Line.Period _
                Into p = Group, periodTotal = Sum(Line.sAmount) _
                    Select _period = p.First.Period, _periodTotal = periodTotal)

        Dim _sss As New StringBuilder(Environment.NewLine)
        For Each periodItem In q
            _sss.AppendFormat("{0} - {1}", periodItem._period, periodItem._periodTotal.ToFinancialAmountWithDC)
            _sss.AppendLine()
        Next

        For Each periodItem In q
            If periodItem._periodTotal <> 0 Then
                ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Journal is not balance by periods {0}"), _sss.ToString)
            End If
        Next

    End Sub

    Private Sub CheckBalance()
        CheckBalanceByReference()

        CheckBalanceByPeriod()

    End Sub

    ''' <summary>
    ''' The journal must have lines and belong to the current database. It must also belong to the
    ''' current ledger, except petty-cash journals, which may be posted from another ledger.
    ''' </summary>
    Private Sub PrePostingTask()
        'checklines'consistent: MustBalance, MultiplePeriods,MultipleReferences
        CheckLineExists()
        If Not _DTB = velvatixContext.CurrentBECode Then
            ExceptionThower.BusinessRuleStop("Journal create for Database {0}. You can not post it to current Databade {1}", _DTB, velvatixContext.CurrentBECode)
        End If
        If Not JrnalTypeInfo.PettyCashJournal Then 'Petty cash allowed post to current ledger = temp Ledger
            If Not _LDG = velvatixContext.CurrentLDG Then
                ExceptionThower.BusinessRuleStop("Journal create for Ledger {0}. You can not post it to current ledger {1}", _LDG, velvatixContext.CurrentLDG)
            End If
        End If
    End Sub

    Private Sub AfterPostingTask()
    End Sub

    ''' <summary>
    ''' Iterates a snapshot of the lines, so the loop is unaffected by any change the per-line clone
    ''' call makes to _lines.
    ''' </summary>
    Private Sub CreateNextPeriodReverse()
        Dim _zLines As New List(Of JLine)
        For Each _line As JLine In _lines
            _zLines.Add(_line)
        Next
        For Each _line As JLine In _zLines
            _line.CloneReverseLineInNextPeriod()
        Next
    End Sub

    Private Sub ReplaceJournalSource()
        If JrnalType = "SYSTM" Then Exit Sub
        ' When the ledger forces journal source "P" (any case), every line's source becomes the
        ' current user; "SYSTM" journals are left alone.
        If LDInfo.GetLDInfo.ForceJS.Equals("P", StringComparison.OrdinalIgnoreCase) Then
            For Each line As JLine In Lines
                line.JrnalSrce = velvatixContext.CurrentUserCode
            Next
        End If
    End Sub

    ''' <summary>
    ''' Balance checks run first unless overridden. A held journal is not posted in place: a new
    ''' clone is saved under a fresh number and the hold rows are deleted afterwards, so a failed
    ''' save leaves the hold intact. Other journals are saved directly. Returns the posted number.
    ''' </summary>
    Function Post(Optional ByVal overrideBalance As Boolean = False) As Integer
        If Not overrideBalance Then
            CheckBalance()
        End If
        ReplaceJournalSource()
        PrePostingTask()
        If _status = JStatus.Hold Then
            Dim TempJourNal_toPost As J = CloneJ()
            If TempJourNal_toPost._ReverseInNextPeriodConfirmed Then
                TempJourNal_toPost.CreateNextPeriodReverse()
            End If
            TempJourNal_toPost._status = JStatus.toPost
            Dim J As J = TempJourNal_toPost.Save()
            J.AfterPostingTask()
            Post = J.JrnalNo
            ClearHoldJournal()
        Else
            _status = JStatus.toPost
            If _ReverseInNextPeriodConfirmed Then
                CreateNextPeriodReverse()
            End If
            Dim J As J = Save()
            J.AfterPostingTask()
            Post = J.JrnalNo
        End If
    End Function

    ''' <summary>
    ''' Posts without the reference and period balance checks.
    ''' </summary>
    Function zPost() As Integer
        Return Post(True)
    End Function

    Function PostRough(Optional ByVal overrideBalance As Boolean = False) As Integer
        ' With no rough mode configured, rough posting falls back to a normal post with the same
        ' override.
        If String.IsNullOrEmpty(LDInfo.GetLDInfo.RoughMode) Then Return Post(overrideBalance)
        If Not overrideBalance Then
            CheckBalance()
        End If

        ReplaceJournalSource()
        PrePostingTask()

        If _status = JStatus.Hold Then
            Dim TempJourNal_toPost As J = CloneJ()
            If TempJourNal_toPost._ReverseInNextPeriodConfirmed Then
                TempJourNal_toPost.CreateNextPeriodReverse()
            End If
            TempJourNal_toPost._status = JStatus.toPostRough
            Dim J As J = TempJourNal_toPost.Save()
            J.AfterPostingTask()
            PostRough = J.JrnalNo
            ClearHoldJournal()
        Else
            _status = JStatus.toPostRough
            If _ReverseInNextPeriodConfirmed Then
                CreateNextPeriodReverse()
            End If
            Dim J As J = Save()
            J.AfterPostingTask()
            PostRough = J.JrnalNo
        End If
    End Function

    ''' <summary>
    ''' True when at least one line carries the rough flag.
    ''' </summary>
    Private Function hasRoughFlag() As Boolean
        Return (From line As JLine In Lines Where line.isRough).Count > 0
    End Function

    ''' <summary>
    ''' Returns false when any line's allocation contains A, P, C or R; the comma inside the
    ''' character class is matched literally too.
    ''' </summary>
    Public Function CheckReversable() As Boolean
        For Each line As JLine In _lines
            If Regex.IsMatch(line.Allocation, "[A,P,C,R]") Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The string ledger is converted to the Char parameter of GetJ, so only its first character is
    ''' used. An empty journal returns 0, since Nothing converts to 0 for Int32. A linked entry with
    ''' A, P or C allocation aborts the reversal; the rest are marked "C".
    ''' </summary>
    Public Shared Function PostReversalJ(ByVal JrnalNo As Integer, ByVal pPeriod As SmartPeriod, Optional ByVal Ledger As String = "") As Int32
        If String.IsNullOrEmpty(Ledger) Then Ledger = velvatixContext.CurrentLDG
        Dim J As J = J.GetJ(JrnalNo, Ledger)

        If J._lines.Count = 0 Then Return Nothing

        Dim LQList As LQList = LQList.GetByJournalNoInLedger(JrnalNo, Ledger)

        For Each lq As LQ In LQList
            If Regex.IsMatch(lq.Allocation, "[A,P,C]") Then
                Throw New Exception(String.Format(SatResourceProxy.ResStr("CANNOTREVERSEALLOCATED"), J.JrnalNo))
            End If
            lq.Allocation = STR_C
        Next

        Dim _Reverse_J As J = J.CloneJ
        _Reverse_J.JrnalSrce = velvatixContext.CurrentUserCode
        For Each line As JLine In _Reverse_J._lines
            ' Debit becomes credit and any other marker becomes debit; the period is replaced only
            ' when a period above 0 is supplied.
            line.D_C = IIf(line.D_C = STR_D, STR_C, STR_D)
            If (pPeriod IsNot Nothing AndAlso pPeriod.Period > 0) Then line.Period = pPeriod.DBValue
            line.Allocation = STR_C
            line.AllocDate = (New velvatix.Helper.SmartDate(Today)).DBValue
            line.AllocPeriod = SmartPeriod.CurrentPeriod.DBValue
            line.AllocRef = LD.GetNextAllocationReference
        Next

        ' The reversing copy is posted without balance checks, and only afterwards are the linked
        ' entries' revisions posted.
        Dim s As Integer = _Reverse_J.zPost
        LQList.ZPostRevision()
        Return s
    End Function

    ''' <summary>
    ''' Only journals with at least one rough line can be recalled; a journal with none throws.
    ''' </summary>
    Shared Function Recall(ByVal JournalNo As Integer) As J
        Dim jx As J = GetJ(JournalNo, velvatixContext.CurrentLDG)
        If Not jx.hasRoughFlag Then
            Throw New Exception(String.Format(SatResourceProxy.ResStr("CANNOTRECALLHARDPOSTED"), JournalNo))
        End If
        Return jx
    End Function

    ''' <summary>
    ''' Enforced only when the repository built with "VUS" holds a CHECK_PERIOD entry; more than one
    ''' distinct line period stops the journal.
    ''' </summary>
    Public Sub Check_If_Journal_Have_Only_One_Period()
        Dim repo = New RFMSCRepository("VUS")
        If repo.DataExists("CHECK_PERIOD") Then
            Dim _periods = (From line As JLine In Lines Select line.Period).Distinct
            If _periods.Count > 1 Then
                ExceptionThower.BusinessRuleStop("Có một hoặc nhiều dòng nhật ký có kỳ khác nhau")
            End If
        End If
    End Sub

    ''' <summary>
    ''' When CHECK_DATE is present, each line's date must fall in its period's month and year; a
    ''' line dated in month 3 of year Y needs period 3 of year Y.
    ''' </summary>
    Public Sub Check_If_Date_Consistent_With_Period()
        Dim repo = New RFMSCRepository("VUS")
        If repo.DataExists("CHECK_DATE") Then
            ' GD_DATE
            For Each line As JLine In Lines
                If Not (line.SDate().Date.Month = line.SPeriod.Period AndAlso line.SDate().Date.Year = line.SPeriod.Year) Then
                    ExceptionThower.BusinessRuleStop(String.Format("Dòng {0} có ngày không phù hợp với kỳ", line.JrnalLine))
                End If
            Next
        End If

    End Sub

End Class
End Namespace
