' Holds a set of ledger transaction lines (LQ) loaded by SQL built from query descriptors, adds
' student, item, account-access and account-lock data to them, and writes edits back. Loading runs
' through the factory methods to GetBySQLText, which calls DataPortal_Fetch and then fills the
' lookup fields. Saving runs through PostRevision, ManualSettingAllocationMarker or Post to Save,
' after which DataPortal_Update deletes, inserts and updates lines on one connection and gives
' unnumbered new lines a fresh journal number. The database code and ledger captured when the list
' is built must still match the current context at posting time. AutoMatch and AutoSplitAndMatch
' pair debit and credit lines by matching key and collect each pair into a list the caller
' supplies.
Imports Csla
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Data.SqlClient
Imports System.Xml.Linq
Imports velvatix.BO.SQLCommander


Namespace LA
''' <summary>
''' Serializable so the list can travel through the CSLA data portal together with its LQ children
''' and the state fields below.
''' </summary>
<Serializable()> _
Public Class LQList
    Inherits BusinessListBase(Of LQList, LQ)
    Implements IQueryWorkSheet

    ''' <summary>
    ''' Next allocation reference for this save, set by Post only when some dirty line carries a
    ''' changed, non-blank allocation; it stays 0 otherwise.
    ''' </summary>
    Friend _nextAllocRef As Integer = 0
    Friend _allocPeriod As New SmartPeriod
    ''' <summary>
    ''' Starts as Revise; Post and ManualSettingAllocationMarker switch it to Allocation before
    ''' saving.
    ''' </summary>
    Friend _updateMode As UpdateMode = UpdateMode.Revise
    Private _allocBalance As New Cummulator
    ''' <summary>
    ''' Database code and ledger captured by the constructor; GetBudgetByQD overwrites the ledger
    ''' with a budget code. Post refuses to run when either no longer equals the current context.
    ''' </summary>
    Private _DTB As String = String.Empty
    Private _LEDGER As String = String.Empty
    ''' <summary>
    ''' Written by GetJournalNumber and then read by UpdateLastJournalNum and the insert loop, so it
    ''' is only valid inside one DataPortal_Update call.
    ''' </summary>
    Private _newJrnalNo As Integer = 0


    Public Function Periods() As System.Collections.Generic.List(Of String)
        ' Each distinct Period value among the loaded lines, in the order the query yields them.
        Dim strings = From itm In Me
                      Select itm.Period Distinct
        Return strings.ToList
    End Function

    Public ReadOnly Property AllocBalance() As Cummulator
        Get
            Return _allocBalance
        End Get
    End Property
    Public Function PostRevision() As Integer
        ' Runs the allocation balance check first, then requires that, for each account, the dirty
        ' lines with changed allocation net to zero in both Amount and OtherAmt. For example,
        ' lines of +500 and -300 on one account leave 200 and stop the post.
        If Not Me._allocBalance.isBalanceByBA Then ExceptionThower.BusinessRuleStop("CANNOT_POST_REVISION")
        Dim SelectedLines = From line In Me
                            Where line.IsDirty AndAlso line.AllocationChanged
                            Group line By line.AccntCode Into gr = Group, AMT = Sum(line.Amount), OTH = Sum(line.OtherAmt)

        For Each sl In SelectedLines
            If sl.AMT <> 0 OrElse sl.OTH <> 0 Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Total Debit and Credit of Account {0} is not balance"), sl.AccntCode)
        Next
        Return Post()
    End Function

    ''' <summary>
    ''' Goes straight to Post and skips both balance checks that PostRevision makes.
    ''' </summary>
    Public Function ZPostRevision() As Integer
        Return Post()
    End Function

    Private Function Post() As Integer
        ' A list loaded under one database or ledger cannot be posted after the user has switched
        ' context, because the comparison is against the values captured when the list was built.
        If Not _DTB = CurrentBECode() Then
            ExceptionThower.BusinessRuleStop("Transaction from database {0} can not be posted to database {1}", _DTB, CurrentBECode)
        End If

        If Not _LEDGER = CurrentLDG() Then
            ExceptionThower.BusinessRuleStop("Transaction from ledger {0} can not be posted to ledger {1}", _LEDGER, CurrentLDG)
        End If

        LedgerPosting.CheckTemporaryTable()

        ' Only dirty lines are copied into a new list, so clean lines are neither saved nor
        ' counted; if none are dirty, nothing is posted and 0 is returned.
        Dim savingList As New LQList
        savingList._LEDGER = _LEDGER

        For Each itm As LQ In Me
            If itm.IsDirty Then savingList.Add(itm)

        Next
        If savingList.Count = 0 Then Return 0

        For Each itm As LQ In savingList
            ' The first non-deleted line with a changed, non-blank allocation puts the whole
            ' saving list into Allocation mode with the current period; the reference counter is
            ' advanced once per post, not once per line.
            If Not itm.IsDeleted AndAlso itm.AllocationChanged AndAlso Not itm.Allocation.Trim = String.Empty Then
                'Auto Matching start from Maximum reference number + 1 
                savingList._nextAllocRef = LD.GetNextAllocationReference()
                savingList._updateMode = UpdateMode.Allocation
                savingList._allocPeriod = SmartPeriod.CurrentPeriod
                LD.SetNextAllocationReference()
                Exit For
            End If
        Next

        ' Gives new lines that already have a journal number descending split-line numbers before
        ' the save inserts them.
        FillLineForSplitedTrans(Me, _LEDGER)

        ' The saved list is returned by Save, so the audit trail is written from that result
        ' rather than from the working copy.
        Dim ret As LQList = savingList.Save

        ret.UpdateAuditTrail()

        ' The result is the number of dirty lines sent to the save, not the number of rows the
        ' database touched.
        Return savingList.Count
    End Function

    Private Sub UpdateAuditTrail()

        ' Audit logging runs only when AudLq is enabled, and any exception it throws is logged and
        ' swallowed so that a posting that already succeeded is not reported as failed.
        Try
            If Not AUDInfo.GetAUDInfo.AudLq Then Exit Sub

            For Each lq As LQ In Me
                ALOG.Log(lq, "Update")
            Next
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    Private Sub FillLineForSplitedTrans(ByVal thelist As IEnumerable(Of LQ), ByVal ledger As String)
        Dim lastLine As Integer = 0
        Dim lastJrnal As Integer = 0

        ' Only new lines with a positive journal number are renumbered; lines with a negative
        ' number get a fresh journal in DataPortal_Update instead. Sorting by journal lets the
        ' loop detect where each journal starts.
        Dim selectedList = From line As LQ In thelist Where line.IsNew AndAlso line.JrnalNo > 0 Order By line.JrnalNo

        For Each line As LQ In selectedList

            ' The first line of each journal starts just below the lowest existing split line, and
            ' each following line takes the previous number minus 1. For example, an existing
            ' minimum of 5000010 gives 5000009, 5000008 and 5000007.
            If line.JrnalNo <> lastJrnal Then
                'First line of a New Jrnal
                lastJrnal = line.JrnalNo
                line._jrnalLine = GetLowestSplitLineOfJrnal(lastJrnal, ledger)
            Else
                line._jrnalLine = lastLine - 1
            End If
            lastLine = line._jrnalLine
        Next
    End Sub

    Private Shared Function GetLowestSplitLineOfJrnal(ByVal JrnalNo As Integer, ByVal ledger As String) As Integer
        Dim ret As Integer
        ' The table name is built from the ledger with every "A" changed to "L" plus the current
        ' database code. Only line numbers above 5000000 are considered.
        Dim sql As String = <script>Select MIN(JRNAL_LINE) FROM SA<%= ledger.Replace("A", "L") %>FLDG<%= CurrentBECode() %> WHERE JRNAL_NO = <%= JrnalNo %> AND JRNAL_LINE > 5000000 </script>.Value
        ret = velvatix.BO.SQLCommander.GetScalarInteger(sql, "")
        ' A result of 0 is taken to mean that the journal has no split lines yet, so numbering
        ' starts at 9999999; otherwise it starts one below the minimum found.
        If ret = 0 Then
            ret = 9999999
        Else
            ret -= 1
        End If
        Return ret
    End Function

    Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
        Dim Ledger As String = CurrentLDG()
        Dim tblName As String = $"SA{Ledger.Replace("A", "L")}FLDG{CurrentBECode()}"
        ' Clears both lock flags and the holder on every row held by the current user, whether or
        ' not the flags are set; the user code has its quotes doubled before it goes into the SQL
        ' text.
        Dim sql As String = <Script>
UPDATE  <%= tblName %> SET [ALLOC_IN_PROGRESS]='', [IN_USE_FLAG]='', HOLD_OP_ID=''
WHERE [HOLD_OP_ID] = '<%= If(CurrentUserCode(), String.Empty).Replace("'", "''") %>'
                   </Script>.Value
        velvatix.BO.SQLCommander.RunInsertUpdate(sql, "")

    End Sub
    Public Shared Sub UnlockTransForUser(ByVal UserID As String)
        Dim Ledger As String = CurrentLDG()
        Dim tblName As String = $"SA{Ledger.Replace("A", "L")}FLDG{CurrentBECode()}"
        ' Unlike UnlockAll, this touches only rows held by the given user that still have one of
        ' the two lock flags set to 'Y'.
        Dim sql As String = <Script>
        UPDATE  <%= tblName %> SET [ALLOC_IN_PROGRESS]='',[IN_USE_FLAG]='',  HOLD_OP_ID='' 
        WHERE ([HOLD_OP_ID] = '<%= If(UserID, String.Empty).Replace("'", "''") %>') AND ([ALLOC_IN_PROGRESS] = 'Y' OR [IN_USE_FLAG] = 'Y')
                          </Script>.Value
        velvatix.BO.SQLCommander.RunInsertUpdate(sql, "")
    End Sub

    Public Shared Function GetUsersWhoLockingLedger() As List(Of SimpleInfo)
        Dim Ledger As String = CurrentLDG()
        Dim tblName As String = $"SA{Ledger.Replace("A", "L")}FLDG{CurrentBECode()}"
        ' One result row per holder, counting every ledger row that has either lock flag set to
        ' 'Y'.
        Dim sql As String = <Script>
SELECT HOLD_OP_ID, COUNT(*) AS LOCKED_TRANS
FROM  <%= tblName %>
WHERE (IN_USE_FLAG = 'Y') OR (ALLOC_IN_PROGRESS = 'Y')
GROUP BY HOLD_OP_ID
                          </Script>.Value
        Dim dt As DataTable = Extract(sql, "")
        Dim ret As New List(Of SimpleInfo)
        For Each r As DataRow In dt.Rows
            Dim lockingOP As String = r(0).ToString.Trim
            ' Code holds the trimmed holder ID, LookUp holds the locked-row count as text, and
            ' Description holds the holder's name looked up by that ID.
            ret.Add(New SimpleInfo With {._Code = lockingOP, ._LookUp = r(1).ToString, ._Description = velvatix.Security.PS.ODInfoList.GetName(lockingOP)})
        Next
        Return ret
    End Function

    Public Function Export(ByVal ExportFileName As String) As Integer
        Dim roots As New XDocument(New XDeclaration("1.0", vbNullString, vbNullString), Nothing)
        With roots
            ' Each line supplies its own XML through ToXMLRow, placed under one root element; the
            ' count returned is the whole list, not a count of written rows.
            .Add(<Lanletec_Ledger><%= From _lq In Me Select _lq.ToXMLRow %></Lanletec_Ledger>)
        End With
        roots.Save(ExportFileName, SaveOptions.None)
        Return Count
    End Function

    ''' <summary>
    ''' Private so that lists are built only through the factory methods; each new list takes the
    ''' database code and ledger that are current at the moment it is created.
    ''' </summary>
    Private Sub New()
        _DTB = CurrentBECode()
        _LEDGER = CurrentLDG()
    End Sub

    Public Shared Function EmptyLQList() As LQList

        Return New LQList
    End Function

    Public Shared Function GetByJournalNo(ByVal JournalNo As String) As LQList

        ' A null or empty key returns an empty list without querying.
        If String.IsNullOrEmpty(JournalNo) Then
            Return LQList.EmptyLQList
        Else
            Return GetByQD(QDFactory.BuildLQByJrnalNo(JournalNo))
        End If
    End Function

    Public Shared Function GetByJournalNoInLedger(ByVal JournalNo As String, ByVal Ledger As String) As LQList

        If String.IsNullOrEmpty(JournalNo) Then
            Return LQList.EmptyLQList
        Else
            ' Despite the name, the Ledger argument is passed on as the budget code, and the list
            ' is then stamped with that ledger.
            Return GetBudgetByQD(QDFactory.BuildLQByJrnalNo(JournalNo), Ledger)
        End If
    End Function

    Public Shared Function GetByTreference(ByVal Treference As String) As LQList

        If String.IsNullOrEmpty(Treference) Then
            Return LQList.EmptyLQList
        Else
            Return GetByQD(QDFactory.BuildLQByTReference(Treference))
        End If
    End Function

    Public Shared Function GetByAccount(ByVal AccntCode As String) As LQList

        If String.IsNullOrEmpty(AccntCode) Then
            Return LQList.EmptyLQList
        Else
            Return GetByQD(QDFactory.BuildLQByAccount(AccntCode))
        End If
    End Function

    Public Shared Function GetByQD(ByVal _QD As velvatix.BO.SQLBuilder.QD) As LQList

        ' Mutates the caller's descriptor: its selected columns are cleared so that
        ' MakeUp_LedgerQuery can set the column list that LQ.GetLQ reads.
        _QD.selected.Clear()
        QDFactory.MakeUp_LedgerQuery(_QD)
        Dim sql As String = _QD.BuildSQL("", "")
        Return GetBySQLText(sql)
    End Function

    Public Shared Function GetBudgetByQD(ByVal _QD As velvatix.BO.SQLBuilder.QD, ByVal BudgetCode As String) As LQList

        _QD.selected.Clear()
        QDFactory.MakeUp_LedgerQuery(_QD)
        Dim sql As String = _QD.BuildSQL(CurrentBECode, BudgetCode)
        Dim lql As LQList = GetBySQLText(sql)
        ' Stamping the list with the budget code means Post will accept it only while that code is
        ' the current ledger.
        lql._LEDGER = BudgetCode

        Return lql
    End Function


    Public Sub EnableDAG()
        'purpose: Used in SearchResults to set _noAccountAccess

        Dim CurrentAccount As CAInfo = CAInfo.EmptyCAInfo("")

        ' Sorting by account means GetAccntInfo is called once per run of equal account codes
        ' instead of once per line.
        For Each lq As LQ In From _lq In Me Order By _lq.AccntCode

            If Not CurrentAccount.AccntCode = lq.AccntCode Then
                CurrentAccount = lq.GetAccntInfo()
            End If

            ' An account whose info comes back with an empty description is treated as not
            ' accessible for that line.
            If CurrentAccount.Description = String.Empty Then lq._noAccountAccess = True
        Next
    End Sub
    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        ' List-changed events are suppressed while lines are added in bulk, and turned back on
        ' once loading ends.
        Me.RaiseListChangedEvents = False
        Using cn As New SqlConnection(Database.LanletecConnection())
            cn.Open()
            Me.ExecuteFetch(cn, criteria)
            ' Must follow ExecuteFetch, since it marks only lines already in the list; both calls
            ' share one open connection.
            PopulateAccountLockingStatus(cn)
        End Using
        Me.RaiseListChangedEvents = True
    End Sub

    Private Sub PopulateAccountLockingStatus(ByVal cn As SqlConnection)
        Dim accountLockings As New List(Of String)
        Dim Sql As String = <Script>
                SELECT [ACCNT_CODE] FROM SSRFACC WHERE [SUN_DB] = @SUN_DB AND [ALLOC_PROG] = 'Y' 
                          </Script>.Value
        Using cmd As SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = Sql.Trim
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            ' A null database code is sent as an empty string, which then matches only rows whose
            ' SUN_DB is empty.
            cmd.Parameters.AddWithValue("@SUN_DB", If(CurrentBECode(), String.Empty))
            Using dr As New Csla.Data.SafeDataReader(cmd.ExecuteReader())
                While dr.Read()
                    accountLockings.Add(dr.GetString("ACCNT_CODE").Trim)
                End While
            End Using
        End Using
        For Each ln As LQ In Me
            ' The codes read from the database are trimmed, but the comparison is exact and
            ' case-sensitive against each line's AccntCode.
            If accountLockings.Contains(ln.AccntCode) Then ln._accountIsLocked = True
        Next
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cmd As SqlCommand = cn.CreateCommand()
            cmd.CommandType = CommandType.Text
            ' The criteria carry the complete SQL text, so the reader columns must be those that
            ' LQ.GetLQ expects.
            cmd.CommandText = criteria._sqlText
            cmd.CommandTimeout = Context.velvatixContext.CommandTimeout
            Using dr As New Csla.Data.SafeDataReader(cmd.ExecuteReader())
                While dr.Read()
                    Dim item As LQ = LQ.GetLQ(dr)
                    Me.Add(item)
                End While
            End Using
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Update()

        Me.RaiseListChangedEvents = False
        Using cn As New SqlConnection(Database.LanletecConnection())
            cn.Open()
            'Peform delete 
            For Each obj As LQ In DeletedList
                obj.DeleteSelf(cn)
            Next
            Me.DeletedList.Clear()

            'Perform Insert and update
            Dim newList As New List(Of LQ)
            'Insert new objects
            For Each lq As LQ In Me
                If lq.IsNew Then
                    ' New lines with a negative journal number are held back to share one journal;
                    ' new lines that already have a number are inserted directly.
                    If lq.JrnalNo < 0 Then
                        newList.Add(lq)
                    Else
                        lq.Insert(cn, Me)
                    End If

                Else
                    lq.Update(cn, Me)
                End If
            Next
            If newList.Count > 0 Then
                GetJournalNumber(cn)
                UpdateLastJournalNum(cn)
                For i As Integer = 0 To newList.Count - 1
                    newList(i).JrnalNo = _newJrnalNo
                    newList(i).JrnalLine = i + 1
                    newList(i).Insert(cn, Me)
                Next
            End If

            ' Runs after every delete, insert and update on the same connection, for the captured
            ' database and ledger.
            LedgerPosting.CommitInsertUpdate(_DTB, _LEDGER, cn)

        End Using

        Me.RaiseListChangedEvents = True


    End Sub
    Private Sub GetJournalNumber(ByVal cn As SqlConnection)
        Dim Sql As String = <Script>SELECT [HIGH_JRNAL]  FROM [SALFMSC] WHERE ([D_BASE] = @DTB)AND([A_B]= @LEDGER)</Script>.Value

        Using cmdGetResult As SqlCommand = cn.CreateCommand
            cmdGetResult.CommandType = CommandType.Text
            cmdGetResult.CommandText = Sql.Trim
            cmdGetResult.Parameters.AddWithValue("@DTB", If(_DTB, String.Empty))
            cmdGetResult.Parameters.AddWithValue("@LEDGER", If(_LEDGER, String.Empty))
            ' The stored high-water mark plus one becomes the new journal, with 0 as the fallback
            ' passed to DNz, so the first journal is 1.
            _newJrnalNo = CInt(DNz(cmdGetResult.ExecuteScalar, 0)) + 1
        End Using
    End Sub
    Private Sub UpdateLastJournalNum(ByVal cn As SqlConnection)

        ' Updates the row for this database and ledger if it exists, otherwise inserts one with
        ' fixed defaults for the other columns.
        Dim Sql As String = <Script>
IF EXISTS (SELECT [D_BASE] FROM [SALFMSC] WHERE ([D_BASE] = @DTB) AND ([A_B] = @LEDGER))
	BEGIN
		UPDATE    SALFMSC
		SET              HIGH_JRNAL = @HIGH_JRNAL
		WHERE     ([D_BASE] =  @DTB) AND ([A_B] = @LEDGER) 
	END
ELSE
	BEGIN
		INSERT INTO [SALFMSC] 
		([D_BASE], [A_B], [HIGH_JRNAL], [HIGH_CLRDN], [VERSION], [LANG_CODE], [FIRST_ROUGH_JNL])
		VALUES
		(@DTB, @LEDGER,  @HIGH_JRNAL, '00000', '420', '01', '')
	END
</Script>.Value
        Using cmdUpdateJRN As SqlCommand = cn.CreateCommand
            cmdUpdateJRN.CommandType = CommandType.Text
            cmdUpdateJRN.CommandText = Sql.Trim
            cmdUpdateJRN.CommandTimeout = Context.velvatixContext.CommandTimeout
            cmdUpdateJRN.Parameters.AddWithValue("@DTB", If(_DTB, String.Empty))
            cmdUpdateJRN.Parameters.AddWithValue("@LEDGER", If(_LEDGER, String.Empty))
            ' The journal number is stored as text padded to seven digits, so 42 becomes 0000042.
            cmdUpdateJRN.Parameters.AddWithValue("@HIGH_JRNAL", String.Format("{0:0000000}", _newJrnalNo))
            cmdUpdateJRN.ExecuteNonQuery()
        End Using
    End Sub

#Region "Implemennt IQueryWorkSheet ====================================================="
    Public Function CommandOf(ByVal shortcut As String) As String Implements IQueryWorkSheet.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
        Return String.Empty
    End Function

    Public Function IconName() As String Implements IQueryWorkSheet.IconName
        Return "LQ"
    End Function

    Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
        Return "LedgerInquiry"
    End Function

    Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
        ' The names are command identifiers offered for this worksheet; the "|" entries sit
        ' between the groups of commands.
        Dim coll() As String = {"AmendDetails", "Split", "AmendAllocation", "PostRevision", "|", "Report", "Document", "|", "Select", "GeneratePayment", "GenerateDebit"}
        Return coll
    End Function

    Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
        Return Me.GetType.ToString
    End Function

    ''' <summary>
    ''' True routes to ZPostRevision without balance checks; otherwise the full checks run. The
    ''' count is returned boxed as Object.
    ''' </summary>
    Public Function PostRevision(Optional ByVal zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
        If zPostOption Then
            Return ZPostRevision()
        End If
        Return PostRevision()
    End Function

    Public Function CanProcessBusinessTransactions() As Boolean
        ' An empty list always answers False. School "00" may process any lines; any other school
        ' only when every line's current school equals its own.
        If Me.Count = 0 Then Return False
        If cyteriaContext.SchoolID = "00" Then Return True
        Dim mySchool As String = cyteriaContext.SchoolID
        Dim selectedLines = From _LQ In Me Where Not _LQ.CurrentSchoolId.Equals(mySchool) Take 1
        Return selectedLines.Count = 0
    End Function
    Public Function MixedSchools() As Boolean
        If Me.Count = 0 Then Return False
        ' True only when the lines span two or more distinct current schools; an empty list gives
        ' False.
        Dim selectedLines = From _LQ In Me Select _LQ.CurrentSchoolId Distinct
        Return selectedLines.Count > 1
    End Function

#End Region

    Public Shared Function GetBySQLText(ByVal _SQLText As String) As LQList
        Dim ret As LQList = DataPortal.Fetch(Of LQList)(New FilterCriteria(_SQLText))
        ' The student cache is invalidated first so that names and schools reflect current data
        ' rather than earlier lookups.
        STInfoList.InvalidateCache()
        Dim dummyStInfo As STInfo = STInfo.EmptySTInfo("")
        ' Lines are sorted by student code so that the previous lookup is reused while Equals
        ' reports a match and a fresh lookup happens only when the code changes.
        For Each _lq As LQ In (From lq In ret Order By lq.StCode)
            If Not dummyStInfo.Equals(_lq.StCode) Then
                dummyStInfo = STInfoList.GetSTInfo(_lq.StCode)
            End If
            _lq._studentName = dummyStInfo.StudentName
            _lq._studentFirstName = dummyStInfo.StudentFirstName
            _lq._currentSchoolId = dummyStInfo.CurrentSchoolId
        Next

        Dim dummyIRInfo As CYTERIA.BO.PB.IRInfo = CYTERIA.BO.PB.IRInfo.EmptyIRInfo("")
        ' The same reuse applies to item codes: the item group is looked up again only when the
        ' code changes in sorted order.
        For Each _lq As LQ In (From lq In ret Order By lq.ItemCode)
            If Not dummyIRInfo.Equals(_lq.ItemCode) Then
                dummyIRInfo = CYTERIA.BO.PB.IRInfoList.GetIRinfo(_lq.ItemCode)
            End If
            _lq._itemGroup = dummyIRInfo.ItemGroup
        Next

        Return ret
    End Function

    Public Shared Function GetByStCode(ByVal StCode As String) As LQList

        If String.IsNullOrEmpty(StCode) Then
            Return LQList.EmptyLQList
        Else
            Return GetBySQLText(QDFactory.Student.StudentLQ(StCode))
        End If
    End Function

    Public Function ManualSettingAllocationMarker(Optional ByVal marker As String = "Y") As LQList
        ' The marker is upper-cased, and when it matches the character class the dirty lines with
        ' changed allocation must net to zero before any marker is applied.
        marker = UCase(marker)
        If Text.RegularExpressions.Regex.IsMatch(marker, "[A,P,R,Y]") Then CheckSumOfAmount()
        For Each item As LQ In Me
            item.Allocation = marker
        Next
        _updateMode = UpdateMode.Allocation
        ' The allocation period is given the text "C" and the list is switched to Allocation mode,
        ' so this save is treated as an allocation rather than a revision.
        _allocPeriod.Text = "C"

        Me.ApplyEdit()
        ' The pending edits are applied and the list is saved; the caller receives the list
        ' returned by Save.
        Return Me.Save()
    End Function

    Private Sub CheckSumOfAmount()
        ' DCAmount is summed over dirty lines with changed allocation only; for example, 300 and
        ' -300 pass, while 300 and -250 stop with a business-rule error.
        Dim sum = (From _LQ In Me Where _LQ.IsDirty AndAlso _LQ.AllocationChanged Select _LQ.DCAmount).Sum
        If sum <> 0 Then
            ExceptionThower.BusinessRuleStop("Tổng nợ và có phải bằng nhau khi bạn thực hiện Phân bổ công nợ")
        End If
    End Sub
    Private Sub CheckSumOfOtherAmount()
        Dim sum = (From _LQ In Me Where _LQ.IsDirty AndAlso _LQ.AllocationChanged Select _LQ.DCOtherAmt).Sum
        If sum <> 0 Then
            ExceptionThower.BusinessRuleStop("TotalOtherAmountDoesNotEqualZero")
        End If
    End Sub

    Private Sub Fill_DebitCreditList_SYSTEM_CASHJ_unAllocatedTrans_ByKey(ByVal key As String, ByRef theCreditSideList As System.Collections.Generic.List(Of LQ), ByRef theDebitSideList As System.Collections.Generic.List(Of LQ), Optional ByVal ExcludeMarkers As String = "[A,R,P,Y]")

        theCreditSideList = New List(Of LQ)
        theDebitSideList = New List(Of LQ)
        ' Each call replaces both ByRef lists. Only lines with the given key, an allocation that
        ' does not match the excluded markers, and a SYSTM or CASHJ journal type are taken. Lines
        ' whose D_C is "C" go to the first list and all others to the second.
        For Each _LQ In From lq In Me Where lq.MatchingKey = key AndAlso Not lq.Allocation.MatchesRegExp(ExcludeMarkers) AndAlso lq.JrnalType.MatchesRegExp("SYSTM|CASHJ") Order By lq.MatchingKey, lq.Treference, lq.Period, lq.TransDate
            If _LQ.D_C = "C" Then
                theCreditSideList.Add(_LQ)
            Else
                theDebitSideList.Add(_LQ)
            End If
        Next

    End Sub

    Private Sub Fill_DebitCreditList_with_unAllocatedTrans_ByKey(ByVal key As String, ByRef theCreditSideList As System.Collections.Generic.List(Of LQ), ByRef theDebitSideList As System.Collections.Generic.List(Of LQ), Optional ByVal ExcludeMarkers As String = "[A,R,P,Y]")

        theCreditSideList = New List(Of LQ)
        theDebitSideList = New List(Of LQ)
        ' Same as the SYSTM/CASHJ variant without the journal-type filter, in the same order of
        ' key, reference, period and date.
        For Each _LQ In From lq In Me Where lq.MatchingKey = key AndAlso Not lq.Allocation.MatchesRegExp(ExcludeMarkers) Order By lq.MatchingKey, lq.Treference, lq.Period, lq.TransDate
            If _LQ.D_C = "C" Then
                theCreditSideList.Add(_LQ)
            Else
                theDebitSideList.Add(_LQ)
            End If
        Next

    End Sub

    Public Sub AutoMatch(ByRef retLQList As LQList, Optional ByVal marker As String = "Y")

        If retLQList Is Nothing Then retLQList = LQList.EmptyLQList
        ' Keys are processed one at a time in ascending order, and both side lists are rebuilt for
        ' each key.
        Dim SortedKeys = From line In Me Select key = line.MatchingKey Distinct Order By key

        Dim DebitSideList As System.Collections.Generic.List(Of LQ) = Nothing
        Dim CreditSideList As System.Collections.Generic.List(Of LQ) = Nothing

        For Each key In SortedKeys

            ' The first pass pairs only SYSTM and CASHJ lines by matching key. Each outer line
            ' stops at its first match, the inner line takes the outer line's Treference, and both
            ' are marked "Y".
            Me.Fill_DebitCreditList_SYSTEM_CASHJ_unAllocatedTrans_ByKey(key, DebitSideList, CreditSideList, "[A,R,P,Y]")


            If DebitSideList.Count <> 0 AndAlso CreditSideList.Count <> 0 Then
                For Each Dr In DebitSideList
                    For Each Cr In CreditSideList
                        If Dr.MatchingKey <> Cr.MatchingKey Then Exit For
                        If Dr.isMatchByMatchingKey(Cr) Then
                            'match
                            Cr.CopyReference(Dr.Treference)
                            Cr.Allocation = "Y"
                            Dr.Allocation = "Y"
                            retLQList.Add(Cr)
                            retLQList.Add(Dr)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Refilling after the first pass drops the lines it marked "Y", because the exclude
            ' pattern filters them out, so the second round sees only lines still open.
            Me.Fill_DebitCreditList_with_unAllocatedTrans_ByKey(key, DebitSideList, CreditSideList, "[A,R,P,Y]")
            If DebitSideList.Count = 0 OrElse CreditSideList.Count = 0 Then
            Else

                For Each Dr In DebitSideList
                    For Each Cr In CreditSideList
                        If Dr.MatchingKey <> Cr.MatchingKey Then Exit For
                        ' Index matching is tried before a second key-matching pass over the same
                        ' two lists.
                        If Dr.isMatchByIndex(Cr) Then
                            'match
                            Cr.CopyReference(Dr.Treference)
                            Cr.Allocation = "Y"
                            Dr.Allocation = "Y"
                            retLQList.Add(Cr)
                            retLQList.Add(Dr)
                            Exit For
                        End If
                    Next
                Next

                For Each Dr In DebitSideList
                    For Each Cr In CreditSideList
                        If Dr.MatchingKey <> Cr.MatchingKey Then Exit For
                        If Dr.isMatchByMatchingKey(Cr) Then
                            'match
                            Cr.CopyReference(Dr.Treference)
                            Cr.Allocation = "Y"
                            Dr.Allocation = "Y"
                            retLQList.Add(Cr)
                            retLQList.Add(Dr)
                            Exit For
                        End If
                    Next
                Next

            End If
        Next

    End Sub

    Public Sub AutoSplitAndMatch(ByRef retLQList As LQList, Optional ByVal marker As String = "Y")
        If retLQList Is Nothing Then retLQList = LQList.EmptyLQList

        Dim SortedKeys = From line In Me Select key = line.MatchingKey Distinct Order By key

        Dim DebitSideList As System.Collections.Generic.List(Of LQ) = Nothing
        Dim CreditSideList As System.Collections.Generic.List(Of LQ) = Nothing

        For Each key In SortedKeys

            ' One refill per key is shared by both passes that follow, so the second pass detects
            ' lines paired by the first only through their Allocation marks.
            Me.Fill_DebitCreditList_with_unAllocatedTrans_ByKey(key, DebitSideList, CreditSideList, "[A,R,P,Y]")
            If DebitSideList.Count = 0 OrElse CreditSideList.Count = 0 Then
            Else
                ' The inner list is re-sorted by key and transaction date, so the earliest
                ' eligible line is paired first.
                Dim SortedCreditList = (From _lq In CreditSideList Order By _lq.MatchingKey, _lq.TransDate)

                For Each Dr In DebitSideList
                    For Each Cr In SortedCreditList
                        If Dr.MatchingKey <> Cr.MatchingKey Then Exit For
                        If Dr.isMatchByMatchingKey(Cr) Then

                            Cr.CopyReference(Dr.Treference)
                            Cr.Allocation = "Y"
                            Dr.Allocation = "Y"
                            retLQList.Add(Cr)
                            retLQList.Add(Dr)
                            Exit For
                        End If
                    Next
                Next

                For Each Dr In DebitSideList
                    ' Only outer lines left unallocated by the key pass are considered for a
                    ' split.
                    If Not Text.RegularExpressions.Regex.IsMatch(Dr.Allocation, "[A,R,P,Y]") Then
                        For Each Cr In SortedCreditList
                            ' The first open inner line with a smaller absolute amount is chosen;
                            ' the outer line is split by that amount through SplitByBase, and both
                            ' lines are marked "Y". For example, outer 1000 against inner -400
                            ' qualifies, since 400 is less than 1000.
                            If System.Math.Abs(Cr.Amount) < System.Math.Abs(Dr.Amount) AndAlso Not Text.RegularExpressions.Regex.IsMatch(Cr.Allocation, "[A,R,P,Y]") AndAlso Dr.MatchingKey = Cr.MatchingKey Then
                                Cr.CopyReference(Dr.Treference)
                                Cr.Allocation = "Y"
                                retLQList.Add(Cr)
                                Dr.SplitByBase(Cr.Amount)
                                Dr.Allocation = "Y"
                                retLQList.Add(Dr)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Carried on the list so the save path can tell an allocation run from an ordinary revision.
    ''' </summary>
    Friend Enum UpdateMode
        Allocation = 0
        Revise = 1
    End Enum
#Region " Criteria "

    ''' <summary>
    ''' Serializable so the SQL text can be carried through the data portal to DataPortal_Fetch.
    ''' </summary>
    <Serializable()> _
    Private Class FilterCriteria

        Public _sqlText As String = String.Empty

        Public Sub New(ByVal sqlText As String)
            _sqlText = sqlText
        End Sub 'New

    End Class 'filterCriteria

#End Region
End Class 'LQList
End Namespace
