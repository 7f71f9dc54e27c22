' Represents one ledger transaction line as a CSLA child object. It is loaded from a
' SafeDataReader in two passes, main columns then extension columns, and saved through per-user
' stored procedures that take both column sets. Its owner, an LQList parent, supplies the
' allocation balance, the update mode and the next allocation reference. Changing Allocation
' checks the old and new code pair and moves the line into or out of the parent's balance.
' SplitByBase and SplitByOtherAmt split a clean line in two and add the clone to the parent. Row
' and journal locks are kept in ALLOC_IN_PROGRESS, IN_USE_FLAG and HOLD_OP_ID, in a table whose
' name is built from the current ledger and BE code.
Imports Csla
Imports Csla.Validation
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Security
Imports velvatix.BO

Namespace LA

<Serializable()> _
Partial Public Class LQ
    Inherits BusinessBase(Of LQ)
    Implements iVariableBag, IXML, IDocLink, ILockable

    Public _Touched As Boolean

    Public Property Allocation() As String
        Get
            Return _allocation
        End Get
        Set(ByVal AllocationNew As String)

            ' The True argument makes CSLA throw when the current user may not write this
            ' property, so a denied change stops here before any balance work.
            CanWriteProperty("Allocation", True)
            If AllocationNew Is Nothing Then AllocationNew = String.Empty

            ' Upper-casing and trimming come before the comparison, so assigning " a" to a line
            ' holding "A" counts as no change: no effect lookup and no notification.
            AllocationNew = AllocationNew.ToUpper().Trim
            If Not _allocation.Equals(AllocationNew) Then
                ' The old and new codes are joined into one key, with Nz putting "_" in place of a
                ' missing side. For example, old "A" and new "P" look up "AP". The effect found is
                ' kept in _AllocationChangeType for AllocationChanged to read at save time.
                _AllocationChangeType = NVL_AM_Combination.AM_ChangeEffect(Nz(_allocation, "_") + Nz(AllocationNew, "_"))
                ' Only these three effects act here. Any other effect lets the new code through
                ' with no balance change and leaves the allocation stamp as it is.
                Select Case _AllocationChangeType
                    Case AMPairEffect.Illegal
                        ' The throw comes before the assignment, so an illegal pair leaves
                        ' _allocation, the stored effect's side effects and the parent balance
                        ' untouched. The message is given both codes.
                        Throw New Exception(String.Format(SatResourceProxy.ResStr("AM_PAIR_IS_NOT_ALLOWED"), Nz(_allocation, "_"), Nz(AllocationNew, "_")))
                    Case AMPairEffect.AccumulatToAllocBalance
                        ' Parent must be an LQList. The balance call runs while _allocation still
                        ' holds the old code, because the assignment comes after this Select.
                        CType(Me.Parent, LQList).AllocBalance.Accumulate(Me)
                    Case AMPairEffect.RemoveFromAllocBalance
                        ' Taking the line out of the balance also clears its allocation reference,
                        ' date and period, so the next save writes zeros for them rather than the
                        ' old stamp.
                        CType(Me.Parent, LQList).AllocBalance.Decummulate(Me)
                        _allocRef = 0
                        _allocDate = 0
                        _allocPeriod = 0
                End Select
                _allocation = AllocationNew
                ' Marks the object dirty and runs the rules registered for "Allocation", raising
                ' the change notification.
                PropertyHasChanged("Allocation")
            End If
        End Set

    End Property
    Private _allocation As String = String.Empty
    ''' <summary>
    ''' Set only in FetchObject, this is the code the line had when it was read. AllocationChanged
    ''' compares against it, so it stays empty for lines built in memory.
    ''' </summary>
    Private _oldAllocation As String = String.Empty
    ''' <summary>
    ''' Holds the effect computed by the last real change through the Allocation setter. Lines whose
    ''' code was set directly by the Mark methods or by MakeLQFromJILine keep the enum's default
    ''' here.
    ''' </summary>
    Private _AllocationChangeType As AMPairEffect

    ''' <summary>
    ''' Used by AddInsertParameters to decide whether to stamp the parent's next allocation
    ''' reference. The steps are: no change since load gives False; a current code of "Y" gives
    ''' True; otherwise the answer depends on the last effect. For example, loaded "" and set to "Y"
    ''' gives True. Loaded "A" and set to "P" with an effect other than accumulate or remove gives
    ''' False.
    ''' </summary>
    Public Function AllocationChanged() As Boolean
        If _oldAllocation = _allocation Then Return False
        If _allocation = "Y" Then Return True
        Select Case _AllocationChangeType
            Case AMPairEffect.AccumulatToAllocBalance, AMPairEffect.RemoveFromAllocBalance
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Both flags are Friend and are not set by this class's own code. _noAccountAccess makes
    ''' several getters return "Hidden…" placeholders, and it also makes isLocked, isLockedBy and
    ''' LockingMessage report an access lock. _accountIsLocked reports an account-level lock.
    ''' </summary>
    Friend _accountIsLocked As Boolean
    Friend _noAccountAccess As Boolean
    ''' <summary>
    ''' Cache filled on the first GetMyESR call and never reset, so later changes to the key fields
    ''' do not reload it.
    ''' </summary>
    Private _myESR As ESR
    Const STR_ZeroAmount As String = "-"

    ''' <summary>
    ''' Splits this line by base amount. Afterwards this object carries the requested amount and a
    ''' new clone carries the remainder, with the other amount split in the same proportion. It
    ''' returns Me on a split and Nothing when no split happens.
    ''' </summary>
    Public Function SplitByBase(ByVal splAmount As Decimal) As LQ

        ' Only a line without pending edits may be split. Splitting marks this line dirty and adds
        ' a new line, so unsaved edits would otherwise be mixed into the split.
        If Me.IsDirty Then Throw New System.Security.SecurityException(SatResourceProxy.ResStr("SPLIT_DIRTYLINE_NOT_ALLOWED"))
        ' A zero split gives Nothing. So does a zero base amount, and that check also keeps the
        ' division on the next lines from dividing by zero. `Or` evaluates both sides, which is
        ' harmless here.
        If splAmount = 0 Or _amount.Float = 0 Then Return Nothing
        splAmount = splAmount.RoundBA
        Dim ob As LQ
        ' Debit lines get -1 and all others +1. Both halves are written as absolute values times
        ' this sign, so after a split a debit line's amounts are stored negative whatever their
        ' earlier sign.
        Dim Sign As Integer = IIf(_dc = "D", -1, 1)

        ' The other amount moves in proportion and is rounded for the line's currency. For
        ' example, amount 1000, other 250 and split 400 give 400*250/1000 = 100. The remainders on
        ' the next lines are then 600 and 150.
        Dim SplOthAmount As Decimal = Math.Abs(splAmount * _otherAmt.Float / _amount.Float).RoundOA(ConvCode)

        Dim newba As Decimal = Math.Abs(_amount.Float) - Math.Abs(splAmount)
        Dim newOa As Decimal = Math.Abs(_otherAmt.Float) - SplOthAmount


        ' The base remainder decides the case. Zero means the whole line was requested, so nothing
        ' is split. A negative remainder means the request is larger than the line and throws.
        ' Anything else splits.
        Select Case newba '  = OldBA - oldba*spl/oa
            Case Is = 0
                Return Nothing
            Case Is < 0
                Throw New Exception(SatResourceProxy.ResStr("LQ_SPLIT_AMOUNT_TOO_BIG"))
            Case Else
                ob = Me.Clone
                ob.MarkNew()
                ob._jrnalLine = -_jrnalLine
                ob._amount.Float = newba * Sign
                ob._otherAmt.Float = newOa * Sign
                _amount.Float = Math.Abs(splAmount) * Sign
                _otherAmt.Float = SplOthAmount * Sign
                ' The original is now reduced and must be saved as well, so it is marked dirty
                ' explicitly. Its fields were written directly, not through setters.
                MarkDirty()
                CType(Parent, LQList).Add(ob)

                Return Me

        End Select
    End Function

    ''' <summary>
    ''' Mirrors SplitByBase, but the split is driven by the other amount and the base amount follows
    ''' in proportion. The guards and return values are the same, and the remainder tested is the
    ''' other amount.
    ''' </summary>
    Public Function SplitByOtherAmt(ByVal splOtherAmt As Decimal) As LQ

        If Me.IsDirty Then Throw New System.Security.SecurityException(SatResourceProxy.ResStr("SPLIT_DIRTYLINE_NOT_ALLOWED"))
        If splOtherAmt = 0 Or _otherAmt.Float = 0 Then Return Nothing
        splOtherAmt = splOtherAmt.RoundOA(ConvCode)
        Dim ob As LQ
        Dim Sign As Integer = IIf(_dc = "D", -1, 1)

        ' Worked example: amount 1000, other 250 and split other amount 50 give 50*1000/250 = 200
        ' base. The clone then gets 800 and 200, and this line keeps 200 and 50.
        Dim ba As Decimal = (splOtherAmt * _amount.Float / _otherAmt.Float).RoundBA

        Dim newba As Decimal = Math.Abs(_amount.Float) - Math.Abs(ba)
        Dim newOa As Decimal = Math.Abs(_otherAmt.Float) - Math.Abs(splOtherAmt)


        ' Here the other-amount remainder decides. Zero means the whole line was requested and
        ' nothing changes; negative throws as too big.
        Select Case newOa
            Case Is = 0
                Return Nothing
            Case Is < 0
                Throw New Exception(SatResourceProxy.ResStr("LQ_SPLIT_AMOUNT_TOO_BIG"))
            Case Else
                ob = Me.Clone
                ob.MarkNew()
                ob._jrnalLine = -_jrnalLine
                ob._amount.Float = newba * Sign
                ob._otherAmt.Float = newOa * Sign
                _amount.Float = Math.Abs(ba) * Sign
                _otherAmt.Float = Math.Abs(splOtherAmt) * Sign
                MarkDirty()
                CType(Parent, LQList).Add(ob)

                Return Me
        End Select


    End Function

    ''' <summary>
    ''' Sets the code straight to "P" without using the Allocation setter, so there is no pair check
    ''' and no AllocBalance change. It stamps today's date in ToSunDate form, the current period and
    ''' the given reference. MarkDirty(True) marks the line dirty without raising the
    ''' property-changed event.
    ''' </summary>
    Public Sub MarkAsPaid(ByVal Ref As Integer)
        _allocation = "P"
        _allocDate = ToSunDate(Today)
        _allocPeriod = SmartPeriod.CurrentPeriod.DBValue
        _allocRef = Ref
        MarkDirty(True)
    End Sub

    ''' <summary>
    ''' Same as MarkAsPaid but with code "A". The code is set directly, so _AllocationChangeType
    ''' keeps whatever the setter last stored.
    ''' </summary>
    Public Sub MarkAsAllocated(ByVal Ref As Integer)
        _allocation = "A"
        _allocDate = ToSunDate(Today)
        _allocPeriod = SmartPeriod.CurrentPeriod.DBValue
        _allocRef = Ref
        MarkDirty(True)
    End Sub

    ''' <summary>
    ''' Same as MarkAsPaid but with code "C", stamping today's date, the current period and the
    ''' given reference.
    ''' </summary>
    Public Sub MarkAsCorrected(ByVal Ref As Integer)
        _allocation = "C"
        _allocDate = ToSunDate(Today)
        _allocPeriod = SmartPeriod.CurrentPeriod.DBValue
        _allocRef = Ref
        MarkDirty(True)
    End Sub

    ''' <summary>
    ''' Builds a system-generated JI of type "ALLOC" that spreads BA and OA over span periods
    ''' starting at pPeriod. Each period gets a line on the side opposite to this line, with a clone
    ''' set to PlAccount on this line's own side.
    ''' </summary>
    Public Function GeneratePrepaymentAllocation(ByVal BA As Decimal, ByVal OA As Decimal, ByVal PlAccount As String, ByVal pPeriod As String, ByVal span As Integer, ByVal pdate As String, ByVal pDesc As String) As JI
        If String.IsNullOrEmpty(PlAccount) Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Expenses Account is not defined"))
        If span = 0 Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Number of allocation periods is not defined"))
        ' With no start period given, the current period is used.
        If String.IsNullOrEmpty(pPeriod) Then pPeriod = SmartPeriod.CurrentPeriod.toSunPeriod
        Dim lPeriods As New List(Of String)
        ' Each pass builds a fresh SmartPeriod from the start and shifts it by i. Any result whose
        ' period number is 13 is skipped, so covering span periods may need more than span
        ' offsets. The 1001-pass cap bounds the loop.
        For i As Integer = 0 To 1000
            If lPeriods.Count >= span Then Exit For
            Dim p As New SmartPeriod(pPeriod)
            p.PeriodSpan(i)
            If p.Period <> 13 Then
                lPeriods.Add(p.toSunPeriod)
            End If
        Next

        Dim result As JI = JI.NewSystemGeneratedJI("ALLOC")
        ' The list can be empty here, for example with a negative span, because 0 >= span stops
        ' the loop at once. The JI is then returned with no lines.
        If lPeriods.Count = 0 Then Return result

        ' Every period except the last gets the rounded share. The last gets whatever is left, so
        ' the parts add up to BA and OA exactly. For example, BA 1000 over 3 periods rounded to
        ' two places gives 333.33, 333.33 and 333.34.
        Dim lmtAmount As Decimal = (BA / lPeriods.Count).RoundBA
        Dim lmtOtherAmount As Decimal = (OA / lPeriods.Count).RoundOA(ConvCode)
        Dim lastBA As Decimal = BA - lmtAmount * (lPeriods.Count - 1)
        Dim lastOA As Decimal = OA - lmtOtherAmount * (lPeriods.Count - 1)

        For i As Integer = 0 To lPeriods.Count - 1
            Dim NewLine As JILine = JILine.NewJILine(Me, "SYSTM")
            result.AddLine(NewLine)
            ' Each period line gets its own period, plus the shared transaction date and
            ' description.
            NewLine.Period = lPeriods(i)
            NewLine.TransDate = pdate
            NewLine.Descriptn = pDesc
            'for later ptype calculations we put here period index
            NewLine._importkey = lPeriods(i)
            If i = lPeriods.Count - 1 Then
                NewLine.Amount = lastBA
                NewLine.OtherAmt = lastOA
            Else
                NewLine.Amount = lmtAmount
                NewLine.OtherAmt = lmtOtherAmount
            End If
            ' The period line takes the side opposite this line: a debit line produces credit
            ' period lines, and any other code produces debits.
            If D_C = "D" Then
                NewLine.D_C = "C"
            Else
                NewLine.D_C = "D"
            End If

            ' The clone copies the period line with its amount and period, then takes the expense
            ' account and this line's own D/C, so it is the opposite side of the period line.
            Dim finalLine As JILine = NewLine.CloneLine
            finalLine.AccntCode = PlAccount
            finalLine.Descriptn = pDesc
            finalLine.D_C = D_C
        Next
        Return result
    End Function

    Public Function Get_DOL_Reference() As String Implements IDocLink.Get_DOL_Reference
        Return String.Empty
    End Function

    Public Function Get_TransType() As String Implements IDocLink.Get_TransType
        Return "LDG"
    End Function

    ''' <summary>
    ''' Checks in priority order. No account access always locks. Next, the row counts as locked
    ''' when it is flagged in progress or in use and isLockedBy differs from the current user,
    ''' compared without regard to case. Last comes the account-level flag.
    ''' </summary>
    Public Function isLocked() As Boolean Implements ILockable.isLocked
        If _noAccountAccess Then Return True

        ' isLockedBy returns "DAG" or the account-lock text ahead of the holder. So when
        ' _accountIsLocked is set, this test can be True even if the row holder is the current
        ' user.
        If (_allocInProgress.Equals("Y", StringComparison.OrdinalIgnoreCase) OrElse _
               _inUseFlag.Equals("Y", StringComparison.OrdinalIgnoreCase)) _
           AndAlso Not isLockedBy.Equals(Context.velvatixContext.CurrentUserCode, StringComparison.OrdinalIgnoreCase) Then Return True

        Return _accountIsLocked

    End Function

    ''' <summary>
    ''' Asks the database whether any line of this journal number is held by another user. This
    ''' line's own flags are not consulted.
    ''' </summary>
    Public Function isLockedsomeWhereInFamily() As Boolean Implements ILockable.isLockedsomeWhereInFamily
        Return JournalIsLocked(_jrnalNo)
    End Function

    ''' <summary>
    ''' The access and account placeholders come before the row holder. The holder may be "N/A"
    ''' after a failed LockMe or LQ_PropertyChanged, and that never matches a real user.
    ''' </summary>
    Public Function isLockedBy() As String Implements ILockable.isLockedBy
        If _noAccountAccess Then Return "DAG"
        If _accountIsLocked Then Return "SS Account Allocation"

        Return _holdOpId

    End Function

    ''' <summary>
    ''' Gives text only for the access and account-lock cases. A row held by another user gives an
    ''' empty message.
    ''' </summary>
    Public Function LockingMessage() As String Implements ILockable.LockingMessage
        If _noAccountAccess Then Return SatResourceProxy.ResStr("You don't have access to account, using in this transaction")
        If _accountIsLocked Then Return String.Format(SatResourceProxy.ResStr("Account {0} has been locked by Account Allocation function."), _accntCode)

        Return String.Empty
    End Function

    ''' <summary>
    ''' Tries to take the row lock for this journal line for the current user. It returns True when
    ''' the user already holds it or when the flag is written, and False when another user holds the
    ''' row.
    ''' </summary>
    Public Function LockMe() As Boolean Implements ILockable.LockMe

        Dim myLDG As String = Context.velvatixContext.CurrentLDG()
        ' Petty cash journals use ledger letter "C" instead of the current ledger. The Replace
        ' then maps "A" to "L". For example, ledger "A" and BE "XYZ" give table SALFLDGXYZ, and
        ' petty cash gives SACFLDGXYZ.
        If GetJDInfo.PettyCashJournal Then myLDG = "C"

        ' When the current user already holds the row, no database round trip is made. This
        ' comparison is case-sensitive, unlike the one in isLocked.
        If _holdOpId = Context.velvatixContext.CurrentUserCode() AndAlso (_allocInProgress = "Y" OrElse _inUseFlag = "Y") Then Return True

        Dim _qbstring As String = String.Format("SA{0}FLDG{1}", myLDG.Replace("A", "L"), Context.velvatixContext.CurrentBECode())

        'ko lock duoc ma can kiem tra them
        '------------------------------
        Dim xs As XElement = <Script>
                                 
SELECT COUNT(*) FROM  <%= _qbstring %> WHERE [JRNAL_NO] = <%= _jrnalNo %> AND [JRNAL_LINE] = <%= _jrnalLine %> AND ([ALLOC_IN_PROGRESS] = 'Y' OR [IN_USE_FLAG] = 'Y') AND [HOLD_OP_ID] &lt;&gt; '<%= Nz(Context.velvatixContext.CurrentUserCode(), String.Empty).Replace("'", "''") %>'
                           </Script>
        ' The XML literal carries the SQL text. Value decodes &lt;&gt; to <>, and the embedded
        ' user code has its single quotes doubled.
        Dim expr As String = xs.Value

        ' When another user holds the row, the in-memory flags change so that isLocked sees in-use
        ' with holder "N/A" and reports locked. The database row is left unchanged.
        If SQLCommander.GetScalarInteger(expr, "") > 0 Then
            _inUseFlag = "Y"
            _holdOpId = "N/A"
            Return False
        End If
        '------------------------------


        _allocInProgress = "Y"
        ' The in-memory flags are set before the UPDATE runs, so the object reports the lock as
        ' held even if the statement affects no rows.
        _holdOpId = Context.velvatixContext.CurrentUserCode()

        xs = <Script>
                                 
UPDATE  <%= _qbstring %> SET [ALLOC_IN_PROGRESS] = 'Y',  HOLD_OP_ID = '<%= Nz(_holdOpId, String.Empty).Replace("'", "''") %>' WHERE [JRNAL_NO] = <%= _jrnalNo %> AND [JRNAL_LINE] = <%= _jrnalLine %>
                           </Script>
        expr = xs.Value

        ' The result of RunInsertUpdate is not checked; the method returns True once the statement
        ' has run.
        SQLCommander.RunInsertUpdate(expr, "")
        Return True


    End Function

    ''' <summary>
    ''' Locks the whole journal this line belongs to, through LockJournal on its journal number.
    ''' </summary>
    Public Function LockMyFamily() As Boolean Implements ILockable.LockMyFamily
        Return LockJournal(_jrnalNo)
    End Function

    ''' <summary>
    ''' Runs only for lines already saved. A dirty, unlocked line tries to take its row lock. When
    ''' LockMe fails, CancelEdit rolls the edit back to the last CSLA BeginEdit snapshot.
    ''' </summary>
    Private Sub LQ_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If IsNew Then Return
        'the ss.Account allocation have to lock all the family
        'Single JI line lock is not needed yet
        If IsDirty AndAlso Not isLocked() Then
            If LockMe() Then Return
            CancelEdit()
            ' Marks the line in progress with holder "N/A". Later isLocked calls then return True,
            ' and the guarded setters exit without applying values.
            _allocInProgress = "Y"
            _holdOpId = "N/A"
        End If
    End Sub

    'Check if the given journal is locked
    Public Shared Function JournalIsLocked(ByVal JournalNumber As Integer) As Boolean
        ' Builds the table name the same way as LockMe, except that there is no petty cash switch
        ' to ledger "C".
        Dim myLDG As String = Context.velvatixContext.CurrentLDG()
        Dim _qbstring As String = String.Format("SA{0}FLDG{1}", myLDG.Replace("A", "L"), Context.velvatixContext.CurrentBECode())
        Dim FieldValue As String
        Dim CurrentUser As String = Context.velvatixContext.CurrentUserCode
        ' Counts lines of the journal flagged in progress or in use whose holder is not the
        ' current user. Lines held by the current user do not count.
        Dim xs As XElement = <Script>
                                 
SELECT COUNT(*) FROM  <%= _qbstring %> WHERE [JRNAL_NO] = <%= JournalNumber %> AND ([ALLOC_IN_PROGRESS] = 'Y' OR [IN_USE_FLAG] = 'Y') AND [HOLD_OP_ID] &lt;&gt; '<%= Nz(CurrentUser, String.Empty).Replace("'", "''") %>'
                          </Script>
        FieldValue = xs.Value
        Return (SQLCommander.GetScalarInteger(FieldValue, "") > 0)
    End Function
    ''' <summary>
    ''' Clears ALLOC_PROG for one account in SSRFACC, limited to the current BE code. Both embedded
    ''' values have their quotes doubled.
    ''' </summary>
    Public Shared Sub UnlockAccount(ByVal pAccountCode As String)
        Dim FieldValue As String
        Dim xs As XElement = <Script>
                                 
UPDATE  SSRFACC SET [ALLOC_PROG] = '' 
WHERE [SUN_DB] = '<%= Nz(Context.velvatixContext.CurrentBECode(), String.Empty).Replace("'", "''") %>' AND [ACCNT_CODE]='<%= Nz(pAccountCode, String.Empty).Replace("'", "''") %>'
                          </Script>
        FieldValue = xs.Value

        SQLCommander.RunInsertUpdate(FieldValue, "")
    End Sub

    ''' <summary>
    ''' Returns False without writing when another user holds any line of the journal. Otherwise it
    ''' sets IN_USE_FLAG and HOLD_OP_ID on every line of that journal in one UPDATE.
    ''' </summary>
    Public Shared Function LockJournal(ByVal JournalNumber As Integer) As Boolean
        If JournalIsLocked(JournalNumber) Then Return False
        Dim myLDG As String = Context.velvatixContext.CurrentLDG()
        Dim _qbstring As String = String.Format("SA{0}FLDG{1}", myLDG.Replace("A", "L"), Context.velvatixContext.CurrentBECode())
        Dim CurrentUser As String = Context.velvatixContext.CurrentUserCode
        Dim FieldValue As String

        Dim xs As XElement = <Script>
                                 
UPDATE  <%= _qbstring %> SET [IN_USE_FLAG] = 'Y',  HOLD_OP_ID = '<%= Nz(CurrentUser, String.Empty).Replace("'", "''") %>' WHERE [JRNAL_NO] = <%= JournalNumber %>
                       </Script>
        FieldValue = xs.Value
        SQLCommander.RunInsertUpdate(FieldValue, "")
        Return True


    End Function

    ''' <summary>
    ''' Builds an in-memory LQ from a JILine. It copies the account, period, dates, amounts,
    ''' analysis codes and currency fields, and sets the journal number to 0. A Nothing input
    ''' returns a blank LQ. Fields are written directly, so no setter logic, balance change or
    ''' validation runs.
    ''' </summary>
    Public Shared Function MakeLQFromJILine(ByVal _JILine As JILine) As LQ
        Dim result As New LQ
        If _JILine Is Nothing Then Return result
        With result
            ._accntCode = _JILine.AccntCode
            ._period = _JILine.SPeriod
            ._transDate.Date = _JILine.SDate.Date
            ._jrnalNo = 0
            ._jrnalLine = _JILine.JrnalLine
            ' SAmount and SOtherAmt are the JILine values copied here. The sign convention is
            ' JILine's.
            ._amount.Float = _JILine.SAmount
            ._dc = _JILine.D_C
            ' The allocation is copied without the setter, so _oldAllocation stays empty and
            ' AllocationChanged would count any non-empty code as changed.
            ._allocation = _JILine.Allocation
            ._jrnalType = _JILine.JrnalType
            ._jrnalSrce = _JILine.JrnalSrce
            ._treference = _JILine.Treference
            ._descriptn = _JILine.Descriptn
            ._dueDate.Text = _JILine.DueDate
            ._assetInd = _JILine.AssetInd
            ._assetCode = _JILine.AssetCode
            ._assetSub = _JILine.AssetSub
            ._convCode = _JILine.ConvCode
            ._convRate = _JILine.ConvRate
            ._otherAmt.Float = _JILine.SOtherAmt
            ._analT0 = _JILine.AnalT0
            ._analT1 = _JILine.AnalT1
            ._analT2 = _JILine.AnalT2
            ._analT3 = _JILine.AnalT3
            ._analT4 = _JILine.AnalT4
            ._analT5 = _JILine.AnalT5
            ._analT6 = _JILine.AnalT6
            ._analT7 = _JILine.AnalT7
            ._analT8 = _JILine.AnalT8
            ._analT9 = _JILine.AnalT9
        End With
        Return result
    End Function


    ''' <summary>
    ''' Loads the ESR once and caches it. It fetches an existing one for the account, reference,
    ''' journal number and line, or else creates a new one. The existence check also takes the BE
    ''' code, but the fetch passes only the ledger.
    ''' </summary>
    Public Function GetMyESR() As ESR

        If _myESR Is Nothing Then
            If ESR.Exists(_accntCode, _treference, _jrnalNo, _jrnalLine, Context.velvatixContext.CurrentBECode, Context.velvatixContext.CurrentLDG) Then
                _myESR = ESR.GetESR(_accntCode, _treference, _jrnalNo, _jrnalLine, Context.velvatixContext.CurrentLDG)
            Else
                _myESR = ESR.NewESR(_accntCode, _treference, _jrnalNo, _jrnalLine)
            End If

        End If
        Return _myESR

    End Function

    ''' <summary>
    ''' The account's ESR template wins when it is non-empty; otherwise the journal type's extended
    ''' description template is used.
    ''' </summary>
    Public Function GetMyESRTemplate() As String
        If Not String.IsNullOrEmpty(GetAccntInfo.EsrTemplate) Then Return GetAccntInfo.EsrTemplate

        Return GetJDInfo.ExtendedDescTemplate
    End Function

    ''' <summary>
    ''' Maps expression variable names, in any case, to values of this line. An unknown name gives
    ''' an empty string variable, not an error. A Nothing name fails on ToUpper.
    ''' </summary>
    Public Function GetVariable(ByVal ContextVariable As String) As iEvalValue Implements iVariableBag.GetVariable
        Select Case ContextVariable.ToUpper
            Case "AC", "ACCOUNT" : Return New EvalVariable(_accntCode, GetType(String))
            ' Amounts go through the Amount and OtherAmt properties, so they keep the stored sign.
            ' The string codes read the stored fields, not the masking getters.
            Case "BA", "AMT", "AMOUNT" : Return New EvalVariable(Amount, GetType(Decimal))
            Case "OA", "OTHER", "OTHERAMOUNT" : Return New EvalVariable(OtherAmt, GetType(Decimal))
            Case "TR", "TREF", "TREFERENCE" : Return New EvalVariable(_treference, GetType(String))
            Case "DESC", "DESCRIPTN" : Return New EvalVariable(_descriptn, GetType(String))
            Case "JT", "JD", "JRNALTYPE" : Return New EvalVariable(_jrnalType, GetType(String))
            Case "PRD", "PERIOD"
                ' The period is given as its integer Sun form converted to text.
                Dim pr As Integer = _period.toSunPeriod
                Return New EvalVariable(pr.ToString, GetType(String))
            Case "T0" : Return New EvalVariable(_analT0, GetType(String))
            Case "T1" : Return New EvalVariable(_analT1, GetType(String))
            Case "T2" : Return New EvalVariable(_analT2, GetType(String))
            Case "T3" : Return New EvalVariable(_analT3, GetType(String))
            Case "T4" : Return New EvalVariable(_analT4, GetType(String))
            Case "T5" : Return New EvalVariable(_analT5, GetType(String))
            Case "T6" : Return New EvalVariable(_analT6, GetType(String))
            Case "T7" : Return New EvalVariable(_analT7, GetType(String))
            Case "T8" : Return New EvalVariable(_analT8, GetType(String))
            Case "T9" : Return New EvalVariable(_analT9, GetType(String))
            ' A0 to A9 come from the account's CAInfo through GetAccntInfo, not from this line.
            Case "A0" : Return New EvalVariable(GetAccntInfo.AnalA0, GetType(String))
            Case "A1" : Return New EvalVariable(GetAccntInfo.AnalA1, GetType(String))
            Case "A2" : Return New EvalVariable(GetAccntInfo.AnalA2, GetType(String))
            Case "A3" : Return New EvalVariable(GetAccntInfo.AnalA3, GetType(String))
            Case "A4" : Return New EvalVariable(GetAccntInfo.AnalA4, GetType(String))
            Case "A5" : Return New EvalVariable(GetAccntInfo.AnalA5, GetType(String))
            Case "A6" : Return New EvalVariable(GetAccntInfo.AnalA6, GetType(String))
            Case "A7" : Return New EvalVariable(GetAccntInfo.AnalA7, GetType(String))
            Case "A8" : Return New EvalVariable(GetAccntInfo.AnalA8, GetType(String))
            Case "A9" : Return New EvalVariable(GetAccntInfo.AnalA9, GetType(String))
            Case Else : Return New EvalVariable(String.Empty, GetType(String))
        End Select


    End Function


    ''' <summary>
    ''' Callers without account access see "Hidden.Acc". Code inside the class reads _accntCode
    ''' directly and is not affected.
    ''' </summary>
    Public ReadOnly Property AccntCode() As String
        Get
            If _noAccountAccess Then Return "Hidden.Acc"
            Return _accntCode
        End Get
    End Property
    Private _accntCode As String = String.Empty
    Public ReadOnly Property Period() As String
        Get
            ' Formatted by SmartPeriod with the "yyyy-ppp" pattern.
            Return _period.ToString("yyyy-ppp")
        End Get
    End Property

    ''' <summary>
    ''' The integer period form used by GetVariable and the extension parameters.
    ''' </summary>
    Public Function SPeriod() As Integer
        Return _period.toSunPeriod
    End Function

    Private _period As New SmartPeriod
    Public ReadOnly Property TransDate() As DateTime
        Get
            Return _transDate.Date
        End Get
    End Property
    Private _transDate As SmartDate
    ''' <summary>
    ''' Marks the journal number as a key field for data-bound designers; JrnalLine carries the same
    ''' attribute. The setter is Friend, so only the assembly can renumber a line.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public Property JrnalNo() As Integer
        Get
            Return _jrnalNo
        End Get
        Friend Set(ByVal value As Integer)
            _jrnalNo = value
        End Set
    End Property
    Private _jrnalNo As Integer
    <System.ComponentModel.DataObjectField(True, False)> _
    Public Property JrnalLine() As Integer
        Get
            Return _jrnalLine
        End Get
        Friend Set(ByVal value As Integer)
            _jrnalLine = value
        End Set
    End Property
    Friend _jrnalLine As Integer
    Public ReadOnly Property Amount() As Decimal
        Get
            Return _amount.Float
        End Get
    End Property
    Private _amount As SmartFloat
    Public ReadOnly Property D_C() As String
        Get
            Return _dc
        End Get
    End Property
    Private _dc As String = String.Empty
    Public ReadOnly Property JrnalType() As String
        Get
            Return _jrnalType
        End Get
    End Property
    Private _jrnalType As String = String.Empty

    ''' <summary>
    ''' Looked up by journal type on each call. LockMe, TValidator and GetMyESRTemplate all go
    ''' through here for the petty cash flag and templates.
    ''' </summary>
    Public Function GetJDInfo() As JDInfo
        Return JDInfoList.GetJDInfo(_jrnalType)
    End Function

    ''' <summary>
    ''' Read by JournalSourceValidator. Equal to the current user, or empty, means the user created
    ''' the journal.
    ''' </summary>
    Public Property JrnalSrce() As String
        Get
            Return _jrnalSrce
        End Get
        Set(ByVal Value As String)
            PropertyHasChanged("JrnalSrce")
        End Set
    End Property
    Private _jrnalSrce As String = String.Empty
    Public ReadOnly Property Treference() As String
        Get
            ' Callers without account access see "Hidden" instead of the reference.
            If _noAccountAccess Then Return "Hidden"
            Return _treference
        End Get
    End Property
    Private _treference As String = String.Empty
    Private _descriptn As String = String.Empty
    Public ReadOnly Property EntryDate() As String
        Get
            Return _entryDate.Text
        End Get
    End Property
    Private _entryDate As SmartDate
    Public ReadOnly Property EntryPrd() As Integer
        Get
            Return _entryPrd
        End Get
    End Property
    Private _entryPrd As Integer
    Private _dueDate As SmartDate
    Private _allocRef As Integer
    Private _allocDate As Integer
    Private _allocPeriod As Integer
    Private _assetInd As String = String.Empty
    Private _assetCode As String = String.Empty
    Private _assetSub As String = String.Empty
    Private _convCode As String = String.Empty
    Private _convRate As Decimal
    Private _otherAmt As SmartFloat
    Private _otherDp As String = String.Empty
    Private _cleardown As String = String.Empty
    Private _reversal As String = String.Empty
    Private _lossGain As String = String.Empty
    Private _roughFlag As String = String.Empty
    Private _inUseFlag As String = String.Empty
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
    Private _postingDate As Integer
    Private _allocInProgress As String = String.Empty
    Private _holdRef As Integer
    Private _holdOpId As String = String.Empty
    Public _isNewEntryLine As Boolean
    Public ReadOnly Property AllocRef() As Integer
        Get
            Return _allocRef
        End Get
    End Property
    ''' <summary>
    ''' The stored integer date is returned converted to its string form.
    ''' </summary>
    Public ReadOnly Property AllocDate() As String
        Get
            Return _allocDate
        End Get
    End Property
    Public ReadOnly Property AllocPeriod() As Integer
        Get
            Return _allocPeriod
        End Get
    End Property
    Public ReadOnly Property AssetInd() As String
        Get
            Return _assetInd
        End Get
    End Property
    Public ReadOnly Property AssetCode() As String
        Get
            Return _assetCode
        End Get
    End Property
    Public ReadOnly Property AssetSub() As String
        Get
            Return _assetSub
        End Get
    End Property
    Public ReadOnly Property ConvCode() As String
        Get
            Return _convCode
        End Get
    End Property
    Public ReadOnly Property ConvRate() As Decimal
        Get
            Return _convRate
        End Get
    End Property
    Public ReadOnly Property OtherAmt() As Decimal
        Get
            Return _otherAmt.Float
        End Get
    End Property
    Public ReadOnly Property RoughFlag() As String
        Get
            Return _roughFlag
        End Get
    End Property
    Public ReadOnly Property PostingDate() As Integer
        Get
            Return _postingDate
        End Get
    End Property
    Public ReadOnly Property AllocInProgress() As String
        Get
            Return _allocInProgress
        End Get
    End Property


    ''' <summary>
    ''' The identity value given to CSLA is journal number, line and T0 joined with colons, such as
    ''' "120:5:S01". Lines that share all three compare as the same object.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}:{2}", _jrnalNo, _jrnalLine, _analT0)

    End Function

    ''' <summary>
    ''' The signature is the account code alone, read from the field, so it is unaffected by
    ''' masking.
    ''' </summary>
    Public Function GetLQSignature() As String
        Return _accntCode
    End Function

    ''' <summary>
    ''' Looks up the account on every call; nothing is cached here.
    ''' </summary>
    Public Function GetAccntInfo() As CAInfo
        Return CAInfoList.GetCAInfo(_accntCode)
    End Function

    Public Function InUseFlag() As String
        Return _inUseFlag
    End Function

#Region "Props with simple set"

#Region "Properties (some) from LDG Typed Dataset"

    ''' <summary>
    ''' Hidden text is returned without account access.
    ''' </summary>
    Public Property Descriptn() As String
        Get
            If _noAccountAccess Then Return "Hidden.Transaction"
            Return _descriptn
        End Get
        Set(ByVal Value As String)
            ' A locked line ignores the new value without raising an error, so callers cannot tell
            ' it was dropped.
            If isLocked() Then Exit Property
            CanWriteProperty("Descriptn")
            If Value Is Nothing Then Value = String.Empty
            If Not _descriptn.Equals(Value) Then
                _descriptn = Value
                PropertyHasChanged("Descriptn")

            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter formats the SmartDate as yyyy/MM/dd. The setter stores the text form, letting
    ''' SmartDate parse it.
    ''' </summary>
    Public Property DueDate() As String
        Get
            Return _dueDate.ToString("yyyy/MM/dd")
        End Get
        Set(ByVal DueDateNew As String)
            If isLocked() Then Exit Property
            CanWriteProperty("DueDate")
            DueDateNew = Nz(DueDateNew, String.Empty)
            If Not _dueDate.Equals(DueDateNew) Then
                _dueDate.Text = DueDateNew
                PropertyHasChanged("DueDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Without account access every AnalT getter returns "Hidden", and TValidator reads values
    ''' through these getters by name.
    ''' </summary>
    Public Property AnalT0() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT0
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' This pattern is shared by AnalT1 to AnalT9: a locked line is skipped silently; a denied
    ''' write throws; Nothing becomes empty. Only a real change calls PropertyHasChanged, which runs
    ''' TValidator for this field and, through the dependency added in AddSharedCommonRules,
    ''' JournalSourceValidator as well.
    ''' </summary>
    Public Property AnalT1() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT1
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT1.Equals(Value) Then
                _analT1 = Value
                PropertyHasChanged("AnalT1")
            End If
        End Set
    End Property
    Public Property AnalT2() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT2
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT2.Equals(Value) Then
                _analT2 = Value
                PropertyHasChanged("AnalT2")
            End If
        End Set
    End Property
    Public Property AnalT3() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT3
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT3.Equals(Value) Then
                _analT3 = Value
                PropertyHasChanged("AnalT3")
            End If
        End Set
    End Property
    Public Property AnalT4() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT4
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT4.Equals(Value) Then
                _analT4 = Value
                PropertyHasChanged("AnalT4")
            End If
        End Set
    End Property
    Public Property AnalT5() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT5
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT5", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT5.Equals(Value) Then
                _analT5 = Value
                PropertyHasChanged("AnalT5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AnalT6 holds the same field that StCode writes. Setting it here runs the AnalT6 rules, while
    ''' StCode raises its own property name instead.
    ''' </summary>
    Public Property AnalT6() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT6
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT6", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT6.Equals(Value) Then
                _analT6 = Value
                PropertyHasChanged("AnalT6")
            End If
        End Set
    End Property
    Public Property AnalT7() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT7
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT7", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT7.Equals(Value) Then
                _analT7 = Value
                PropertyHasChanged("AnalT7")
            End If
        End Set
    End Property
    ''' <summary>
    ''' AnalT8 holds the same field that ItemCode writes.
    ''' </summary>
    Public Property AnalT8() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT8
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT8", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT8.Equals(Value) Then
                _analT8 = Value
                PropertyHasChanged("AnalT8")
            End If
        End Set
    End Property

    Public Property AnalT9() As String
        Get
            If _noAccountAccess Then Return "Hidden"
            Return _analT9
        End Get
        Set(ByVal Value As String)
            If isLocked() Then Exit Property
            CanWriteProperty("AnalT9", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT9.Equals(Value) Then
                _analT9 = Value
                PropertyHasChanged("AnalT9")
            End If
        End Set
    End Property

#End Region

#End Region

#Region "IXML"

    ''' <summary>
    ''' Exports the line as one XML row element. Both amounts are negated on output, so a stored 100
    ''' appears as -100. Period and dates use their database forms. JrnalNo and JrnalLine come
    ''' through the properties and the rest from the fields, so no "Hidden" masking applies.
    ''' </summary>
    Friend Function ToXMLRow() As System.Xml.Linq.XElement Implements IXML.ToXMLRow

        Dim result As XElement = <row
                                     AccntCode=<%= _accntCode %>
                                     Period=<%= _period.DBValue %>
                                     TransDate=<%= _transDate.DBValue %>
                                     JrnalNo=<%= JrnalNo %>
                                     JrnalLine=<%= JrnalLine %>
                                     Amount=<%= _amount.Float * -1 %>
                                     D_C=<%= _dc %>
                                     Allocation=<%= _allocation %>
                                     JrnalType=<%= _jrnalType %>
                                     JrnalSrce=<%= _jrnalSrce %>
                                     Treference=<%= _treference %>
                                     Descriptn=<%= _descriptn %>
                                     EntryDate=<%= _entryDate.DBValue %>
                                     EntryPrd=<%= _entryPrd %>
                                     DueDate=<%= _dueDate.DBValue %>
                                     AssetInd=<%= _assetInd %>
                                     AssetCode=<%= _assetCode %>
                                     AssetSub=<%= _assetSub %>
                                     ConvCode=<%= _convCode %>
                                     ConvRate=<%= ConvRate %>
                                     OtherAmt=<%= OtherAmt * -1 %>
                                     AnalT0=<%= _analT0 %>
                                     AnalT1=<%= _analT1 %>
                                     AnalT2=<%= _analT2 %>
                                     AnalT3=<%= _analT3 %>
                                     AnalT4=<%= _analT4 %>
                                     AnalT5=<%= _analT5 %>
                                     AnalT6=<%= _analT6 %>
                                     AnalT7=<%= _analT7 %>
                                     AnalT8=<%= _analT8 %>
                                     AnalT9=<%= _analT9 %>/>

        Return result

    End Function

    Public ReadOnly Property Debit() As Decimal
        Get

            ' D_C is trimmed and upper-cased before the test. The stored amount is returned as it
            ' is, signed, so a "D" line with 100 gives Debit 100 and Credit 0.
            Return IIf(_dc.Trim.ToUpper = "D", _amount.Float, 0)

        End Get
    End Property

    Public ReadOnly Property Credit() As Decimal
        Get

            Return IIf(_dc.Trim.ToUpper = "C", _amount.Float, 0)

        End Get
    End Property

    Public ReadOnly Property oDebit() As Decimal
        Get

            ' Same split for the other amount: a "D" line's OtherAmt shows as oDebit, a "C" line's
            ' as oCredit, and any other code gives zero for both.
            Return IIf(_dc.Trim.ToUpper = "D", _otherAmt.Float, 0)

        End Get
    End Property

    Public ReadOnly Property oCredit() As Decimal
        Get

            Return IIf(_dc.Trim.ToUpper = "C", _otherAmt.Float, 0)

        End Get
    End Property


#End Region

#Region "Business Methods"

#Region "Validation Rules"
    ''' <summary>
    ''' Decides whether the current user may edit this journal. A SYSTM journal type needs the
    ''' AmendSystemJournal permission. Other journals pass when the source is empty or equals the
    ''' current user; otherwise AmendJournalOfOtherUser is needed. Both type and user comparisons
    ''' are case-sensitive.
    ''' </summary>
    Public Shared Function JournalSourceValidator(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
        Dim myTarget As LQ = CType(Target, LQ)
        If myTarget._jrnalType.Equals("SYSTM") Then
            ' The permission key is the type name of J followed by ".AmendSystemJournal", left in
            ' mixed case.
            If Permission.isPermited(String.Format("{0}.{1}", GetType(J).ToString, "AmendSystemJournal")) Then
                Return True
            Else
                e.Description = SatResourceProxy.ResStr("You don't have permission to edit a SYSTM journal. Check OP - Operator Permission")
                Return False
            End If
        ElseIf myTarget.JrnalSrce.Equals(Context.velvatixContext.CurrentUserCode) OrElse String.IsNullOrEmpty(myTarget.JrnalSrce) Then
            Return True
        ElseIf Permission.isPermited(String.Format("{0}.{1}", GetType(J).ToString, "AmendJournalOfOtherUser")) Then
            Return True
        End If

        ' Reached when a non-system journal has another user as source and the user lacks the
        ' permission.
        e.Description = SatResourceProxy.ResStr("You don't have permission to edit a journal. Created by other user. Check OP - Operator Permission")
        Return False
    End Function
    ''' <summary>
    ''' Checks one analysis field, with the category taken from the rule argument. The value is read
    ''' by name through CallByName, so the masked getter is used. A blank value always passes.
    ''' </summary>
    Private Shared Function TValidator(Of T As LQ, R As AnalRuleArg)(ByVal Target As T, ByVal e As R) As Boolean

        Dim Category As String = e.AnalysisCategory
        Dim Value As String = CallByName(Target, e.PropertyName, CallType.Get)
        If String.IsNullOrEmpty(Value.Trim) Then
            Return True
        Else
            'check if T analysis values are in nc
            Dim tcinfo As NDInfo = Nothing
            Dim rt As Boolean
            ' For petty cash journals with a matching C category ("T3" becomes "C3"), the value is
            ' checked against that category's input pattern. It then passes when the category is
            ' not validated, or else must be a live code under the C category.
            If Target.GetJDInfo.PettyCashJournal AndAlso NDInfoList.ContainsCode(Category.Replace("T", "C"), tcinfo) Then
                If Not String.IsNullOrEmpty(tcinfo.InputRule) AndAlso Not MatchesRegExp(Value, tcinfo.InputRule) Then
                    e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", tcinfo.Sample)
                    rt = False
                ElseIf tcinfo.NonValidated Then
                    rt = True
                Else
                    ' A separate rule argument carries the C category into ContainsLiveCode, and
                    ' its description is copied back so the user sees the failure text.
                    Dim FakeRuleArg As New AnalRuleArg(e.PropertyName, tcinfo.Category)
                    Dim ok As Boolean = NCInfoList.ContainsLiveCode(Target, FakeRuleArg)
                    e.Description = FakeRuleArg.Description
                    rt = ok
                End If
            Else
                ' An analysis category with no definition is not checked at all.
                If Not NDInfoList.ContainsCode(Category, tcinfo) Then Return True
                ' A value that does not fit the category's input pattern fails, with a message
                ' showing the category's sample value.
                If Not String.IsNullOrEmpty(tcinfo.InputRule) AndAlso Not MatchesRegExp(Value, tcinfo.InputRule) Then
                    e.Description = String.Format("Bạn phải nhập giá trị giống như: {0}", tcinfo.Sample)
                    Return False
                End If
                ' Reached only for petty cash journals without a C definition. For T1 the decision
                ' is left to NAInfoList and the live-code check is skipped.
                If Target.GetJDInfo.PettyCashJournal AndAlso Category = "T1" Then
                    Return NAInfoList.ContainsCode(Target, e)
                End If

                If tcinfo.NonValidated Then
                    rt = True
                Else
                    rt = NCInfoList.ContainsLiveCode(Target, e)
                End If

            End If
            Return rt
        End If
    End Function
    ''' <summary>
    ''' Registers JournalSourceValidator on JrnalSrce with priority 1 and TValidator on each of the
    ''' ten analysis fields with its category. The dependencies make any change to an analysis field
    ''' or to Descriptn also rerun the journal source check.
    ''' </summary>
    Private Sub AddSharedCommonRules()

        ValidationRules.AddRule(AddressOf JournalSourceValidator, "JrnalSrce", 1)
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT0", "T0"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT1", "T1"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT2", "T2"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT3", "T3"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT4", "T4"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT5", "T5"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT6", "T6"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT7", "T7"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT8", "T8"))
        ValidationRules.AddRule(Of LQ, AnalRuleArg)(AddressOf TValidator, New AnalRuleArg("AnalT9", "T9"))

        ValidationRules.AddDependantProperty("AnalT0", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT1", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT2", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT3", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT4", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT5", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT6", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT7", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT8", "JrnalSrce")
        ValidationRules.AddDependantProperty("AnalT9", "JrnalSrce")

        ValidationRules.AddDependantProperty("Descriptn", "JrnalSrce")

    End Sub
    ''' <summary>
    ''' The shared rules are added before the base class's rules.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()

    End Sub

    Protected Overrides Sub AddAuthorizationRules()
    End Sub
#End Region

#Region "Custom Factory Methods"
    ''' <summary>
    ''' Each CanAmendT function asks for a permission keyed by LQ's full type name plus an
    ''' upper-cased suffix, such as ".AMENDT0". The keys in JournalSourceValidator keep their mixed
    ''' case.
    ''' </summary>
    Public Shared Function CanAmendT0() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT0".ToUpper))
    End Function
    Public Shared Function CanAmendT1() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT1".ToUpper))
    End Function
    Public Shared Function CanAmendT2() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT2".ToUpper))
    End Function
    Public Shared Function CanAmendT3() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT3".ToUpper))
    End Function
    Public Shared Function CanAmendT4() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT4".ToUpper))
    End Function
    Public Shared Function CanAmendT5() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT5".ToUpper))
    End Function
    Public Shared Function CanAmendT6() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT6".ToUpper))
    End Function
    Public Shared Function CanAmendT7() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT7".ToUpper))
    End Function
    Public Shared Function CanAmendT8() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT8".ToUpper))
    End Function
    Public Shared Function CanAmendT9() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(LQ).ToString, "AmendT9".ToUpper))
    End Function


#End Region

#Region "Factory Methods"

    ''' <summary>
    ''' Lines are built only from a data reader through this factory, as CSLA child objects of their
    ''' list.
    ''' </summary>
    Friend Shared Function GetLQ(ByVal dr As Csla.Data.SafeDataReader) As LQ
        Return New LQ(dr)
    End Function

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Marks the object as a child first, so CSLA expects its parent list to save it, and then
    ''' loads it from the reader.
    ''' </summary>
    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
        MarkAsChild()
        Fetch(dr)
    End Sub

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Main columns are read first, then extension columns, from the same row. MarkOld then clears
    ''' the new and dirty states so the loaded values count as saved.
    ''' </summary>
    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)

        FetchObject(dr)
        FetchObject_Ext(dr)

        MarkOld()
    End Sub
    ''' <summary>
    ''' Codes are fully trimmed while the reference and description keep leading spaces (TrimEnd
    ''' only). ALLOCATION is read twice so that _oldAllocation holds the loaded code for
    ''' AllocationChanged.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        _accntCode = dr.GetString("ACCNT_CODE").Trim()
        ' Integer period and date columns are fed to the SmartPeriod and SmartDate Text setters,
        ' which do the parsing.
        _period.Text = dr.GetInt32("PERIOD")
        _transDate.Text = dr.GetInt32("TRANS_DATE")
        _jrnalNo = dr.GetInt32("JRNAL_NO")
        _jrnalLine = dr.GetInt32("JRNAL_LINE")
        _amount.Float = dr.GetDecimal("AMOUNT")
        _dc = dr.GetString("D_C").Trim()
        _allocation = dr.GetString("ALLOCATION").Trim()
        _oldAllocation = dr.GetString("ALLOCATION").Trim()
        _jrnalType = dr.GetString("JRNAL_TYPE").Trim()
        _jrnalSrce = dr.GetString("JRNAL_SRCE").Trim()
        _treference = dr.GetString("TREFERENCE").TrimEnd()
        _descriptn = dr.GetString("DESCRIPTN").TrimEnd()
        _entryDate.Text = dr.GetInt32("ENTRY_DATE")
        _entryPrd = dr.GetInt32("ENTRY_PRD")
        _dueDate.Text = dr.GetInt32("DUE_DATE")
        _allocRef = dr.GetInt32("ALLOC_REF")
        _allocDate = dr.GetInt32("ALLOC_DATE")
        _allocPeriod = dr.GetInt32("ALLOC_PERIOD")
        _assetInd = dr.GetString("ASSET_IND").Trim()
        _assetCode = dr.GetString("ASSET_CODE").Trim()
        _assetSub = dr.GetString("ASSET_SUB").Trim()
        _convCode = dr.GetString("CONV_CODE").Trim()
        _convRate = dr.GetDecimal("CONV_RATE")
        _otherAmt.Float = dr.GetDecimal("OTHER_AMT")
        _otherDp = dr.GetString("OTHER_DP").Trim()
        _cleardown = dr.GetString("CLEARDOWN").Trim()
        _reversal = dr.GetString("REVERSAL").Trim()
        _lossGain = dr.GetString("LOSS_GAIN").Trim()
        _roughFlag = dr.GetString("ROUGH_FLAG").Trim()
        _inUseFlag = dr.GetString("IN_USE_FLAG").Trim()
        _analT0 = dr.GetString("ANAL_T0").Trim()
        _analT1 = dr.GetString("ANAL_T1").Trim()
        _analT2 = dr.GetString("ANAL_T2").Trim()
        _analT3 = dr.GetString("ANAL_T3").Trim()
        _analT4 = dr.GetString("ANAL_T4").Trim()
        _analT5 = dr.GetString("ANAL_T5").Trim()
        _analT6 = dr.GetString("ANAL_T6").Trim()
        _analT7 = dr.GetString("ANAL_T7").Trim()
        _analT8 = dr.GetString("ANAL_T8").Trim()
        _analT9 = dr.GetString("ANAL_T9").Trim()
        _postingDate = dr.GetInt32("POSTING_DATE")
        _allocInProgress = dr.GetString("ALLOC_IN_PROGRESS").Trim()
        _holdRef = dr.GetInt32("HOLD_REF")
        _holdOpId = dr.GetString("HOLD_OP_ID").Trim()

    End Sub
    ''' <summary>
    ''' The reader must also expose the extension table's columns; CSLA's SafeDataReader turns
    ''' database nulls into empty or zero values. The datetime columns are read as SmartDate and
    ''' only their Date part is kept.
    ''' </summary>
    Private Sub FetchObject_Ext(ByVal dr As Csla.Data.SafeDataReader)
        _reportRate = dr.GetDecimal("REPORT_RATE")
        _reportOperator = dr.GetString("REPORT_OPERATOR").TrimEnd()
        _reportAmt.Text = dr.GetDecimal("REPORT_AMT")
        _memoAmt.Text = dr.GetDecimal("MEMO_AMT")
        _cv4Amt.Text = dr.GetDecimal("CV4_AMT")
        _cv4ConvRate = dr.GetDecimal("CV4_CONV_RATE")
        _cv4Operator = dr.GetString("CV4_OPERATOR").TrimEnd()
        _cv4Dp = dr.GetString("CV4_DP").TrimEnd()
        _cv5ConvCode = dr.GetString("CV5_CONV_CODE").TrimEnd()
        _cv5Amt.Text = dr.GetDecimal("CV5_AMT")
        _cv5ConvRate = dr.GetDecimal("CV5_CONV_RATE")
        _cv5Operator = dr.GetString("CV5_OPERATOR").TrimEnd()
        _cv5Dp = dr.GetString("CV5_DP").TrimEnd()
        _splitOrigLine = dr.GetInt32("SPLIT_ORIG_LINE")
        _vchrNum = dr.GetString("VCHR_NUM").TrimEnd()
        _allocId = dr.GetString("ALLOC_ID").TrimEnd()
        _doc1Datetime.Date = dr.GetSmartDate("DOC_1_DATETIME").Date
        _doc2Datetime.Date = dr.GetSmartDate("DOC_2_DATETIME").Date
        _doc3Datetime.Date = dr.GetSmartDate("DOC_3_DATETIME").Date
        _doc4Datetime.Date = dr.GetSmartDate("DOC_4_DATETIME").Date
        _docNumPref1 = dr.GetString("DOC_NUM_PREF_1").TrimEnd()
        _docNumber1 = dr.GetInt32("DOC_NUMBER_1")
        _docNumPref2 = dr.GetString("DOC_NUM_PREF_2").TrimEnd()
        _docNumber2 = dr.GetInt32("DOC_NUMBER_2")
        _docNumPref3 = dr.GetString("DOC_NUM_PREF_3").TrimEnd()
        _docNumber3 = dr.GetInt32("DOC_NUMBER_3")
        _docNumber4 = dr.GetInt32("DOC_NUMBER_4")
        _extDesc0 = dr.GetString("EXT_DESC0").TrimEnd()
        _extDesc1 = dr.GetString("EXT_DESC1").TrimEnd()
        _extDesc2 = dr.GetString("EXT_DESC2").TrimEnd()
        _extDesc3 = dr.GetString("EXT_DESC3").TrimEnd()
        _extDesc4 = dr.GetString("EXT_DESC4").TrimEnd()
        _extDate0.Text = dr.GetInt32("EXT_DATE0")
        _extDate1.Text = dr.GetInt32("EXT_DATE1")
        _extDate2.Text = dr.GetInt32("EXT_DATE2")
        _extDate3.Text = dr.GetInt32("EXT_DATE3")
        _extDate4.Text = dr.GetInt32("EXT_DATE4")
        _lastChangeDatetime.Date = dr.GetSmartDate("LAST_CHANGE_DATETIME").Date
        _originatedDatetime.Date = dr.GetSmartDate("ORIGINATED_DATETIME").Date
    End Sub
    ''' <summary>
    ''' Clean lines are skipped. A pending "Y" is written as "A". After that, AllocationChanged no
    ''' longer sees "Y" and depends on the load-time code and the last effect.
    ''' </summary>
    Friend Sub Insert(ByVal cn As SqlConnection, ByVal parent As LQList)
        If Not Me.IsDirty Then Return
        If _allocation = "Y" Then _allocation = "A"
        ExecuteInsert(cn, parent)

    End Sub
    ''' <summary>
    ''' Writes through two stored procedures whose names contain the current user code. For user
    ''' "JS" these are velvatix_TEMPLDGJS_Insert and then velvatix_TEMPLDGJS_EXT_Insert, both on the
    ''' caller's connection.
    ''' </summary>
    Private Sub ExecuteInsert(ByVal cn As SqlConnection, ByVal parent As LQList)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = String.Format("velvatix_TEMPLDG{0}_Insert", Context.velvatixContext.CurrentUserCode)

            AddInsertParameters(cm, parent)


            cm.ExecuteNonQuery()
        End Using
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = String.Format("velvatix_TEMPLDG{0}_EXT_Insert", Context.velvatixContext.CurrentUserCode)

            AddInsertExtParameters(cm, parent)


            cm.ExecuteNonQuery()
        End Using

    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal parent As LQList)
        cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode)
        cm.Parameters.AddWithValue("@PERIOD", _period.DBValue)
        cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
        cm.Parameters.AddWithValue("@JRNAL_NO", _jrnalNo)
        cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
        cm.Parameters.AddWithValue("@AMOUNT", _amount.Float)
        cm.Parameters.AddWithValue("@D_C", _dc)
        ' In allocation mode a line whose allocation changed gets the parent's next reference,
        ' today's date and the parent's allocation period. Any other line keeps its own stamp.
        If parent._updateMode = LQList.UpdateMode.Allocation AndAlso AllocationChanged() Then
            cm.Parameters.AddWithValue("@ALLOC_REF", parent._nextAllocRef)
            cm.Parameters.AddWithValue("@ALLOC_DATE", ToSunDate(Today))
            cm.Parameters.AddWithValue("@ALLOC_PERIOD", parent._allocPeriod.DBValue)
        Else
            cm.Parameters.AddWithValue("@ALLOC_REF", _allocRef)
            cm.Parameters.AddWithValue("@ALLOC_DATE", _allocDate)
            cm.Parameters.AddWithValue("@ALLOC_PERIOD", _allocPeriod)
        End If
        cm.Parameters.AddWithValue("@ALLOCATION", _allocation)
        cm.Parameters.AddWithValue("@JRNAL_TYPE", _jrnalType)
        cm.Parameters.AddWithValue("@JRNAL_SRCE", _jrnalSrce)
        cm.Parameters.AddWithValue("@TREFERENCE", _treference)
        cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
        cm.Parameters.AddWithValue("@ENTRY_DATE", _entryDate.DBValue)
        cm.Parameters.AddWithValue("@ENTRY_PRD", _entryPrd)
        cm.Parameters.AddWithValue("@DUE_DATE", _dueDate.DBValue)
        cm.Parameters.AddWithValue("@ASSET_IND", _assetInd)
        cm.Parameters.AddWithValue("@ASSET_CODE", _assetCode)
        cm.Parameters.AddWithValue("@ASSET_SUB", _assetSub)
        cm.Parameters.AddWithValue("@CONV_CODE", _convCode)
        cm.Parameters.AddWithValue("@CONV_RATE", _convRate)
        cm.Parameters.AddWithValue("@OTHER_AMT", _otherAmt.Float)
        cm.Parameters.AddWithValue("@OTHER_DP", _otherDp)
        cm.Parameters.AddWithValue("@CLEARDOWN", _cleardown)
        cm.Parameters.AddWithValue("@REVERSAL", _reversal)
        cm.Parameters.AddWithValue("@LOSS_GAIN", _lossGain)
        cm.Parameters.AddWithValue("@ROUGH_FLAG", _roughFlag)
        cm.Parameters.AddWithValue("@IN_USE_FLAG", _inUseFlag)
        cm.Parameters.AddWithValue("@ANAL_T0", _analT0)
        cm.Parameters.AddWithValue("@ANAL_T1", _analT1)
        cm.Parameters.AddWithValue("@ANAL_T2", _analT2)
        cm.Parameters.AddWithValue("@ANAL_T3", _analT3)
        cm.Parameters.AddWithValue("@ANAL_T4", _analT4)
        cm.Parameters.AddWithValue("@ANAL_T5", _analT5)
        cm.Parameters.AddWithValue("@ANAL_T6", _analT6)
        cm.Parameters.AddWithValue("@ANAL_T7", _analT7)
        cm.Parameters.AddWithValue("@ANAL_T8", _analT8)
        cm.Parameters.AddWithValue("@ANAL_T9", _analT9)
        cm.Parameters.AddWithValue("@POSTING_DATE", _postingDate)
        cm.Parameters.AddWithValue("@ALLOC_IN_PROGRESS", _allocInProgress)
        cm.Parameters.AddWithValue("@HOLD_REF", _holdRef)
        cm.Parameters.AddWithValue("@HOLD_OP_ID", _holdOpId)
    End Sub
    ''' <summary>
    ''' Fills the extension procedure's parameters. The period is passed in its integer Sun form,
    ''' DOC_NUM_PREF_4 gets the T0 code, and both change and origin datetimes are stamped with Now.
    ''' </summary>
    Private Sub AddInsertExtParameters(ByVal cm As SqlCommand, ByVal parent As LQList)
        cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim)
        cm.Parameters.AddWithValue("@PERIOD", _period.toSunPeriod)
        cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
        cm.Parameters.AddWithValue("@JRNAL_NO", _jrnalNo)
        cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
        cm.Parameters.AddWithValue("@REPORT_RATE", _reportRate)
        cm.Parameters.AddWithValue("@REPORT_OPERATOR", _reportOperator.Trim)
        cm.Parameters.AddWithValue("@REPORT_AMT", _reportAmt.Float)
        cm.Parameters.AddWithValue("@MEMO_AMT", _memoAmt.Float)
        cm.Parameters.AddWithValue("@CV4_AMT", _cv4Amt.Float)
        cm.Parameters.AddWithValue("@CV4_CONV_RATE", _cv4ConvRate)
        cm.Parameters.AddWithValue("@CV4_OPERATOR", _cv4Operator.Trim)
        cm.Parameters.AddWithValue("@CV4_DP", _cv4Dp.Trim)
        cm.Parameters.AddWithValue("@CV5_CONV_CODE", _cv5ConvCode.Trim)
        cm.Parameters.AddWithValue("@CV5_AMT", _cv5Amt.Float)
        cm.Parameters.AddWithValue("@CV5_CONV_RATE", _cv5ConvRate)
        cm.Parameters.AddWithValue("@CV5_OPERATOR", _cv5Operator.Trim)
        cm.Parameters.AddWithValue("@CV5_DP", _cv5Dp.Trim)
        cm.Parameters.AddWithValue("@SPLIT_ORIG_LINE", _splitOrigLine)
        cm.Parameters.AddWithValue("@VCHR_NUM", _vchrNum.Trim)
        cm.Parameters.AddWithValue("@ALLOC_ID", _allocId.Trim)
        cm.Parameters.AddWithValue("@DOC_1_DATETIME", _doc1Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_2_DATETIME", _doc2Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_3_DATETIME", _doc3Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_4_DATETIME", _doc4Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_1", _docNumPref1.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_1", _docNumber1)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_2", _docNumPref2.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_2", _docNumber2)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_3", _docNumPref3.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_3", _docNumber3)
        ' Putting T0 in DOC_NUM_PREF_4 is what lets SendCashJournalData find the extension row by
        ' matching that column against T0.
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_4", _analT0.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_4", _docNumber4)
        cm.Parameters.AddWithValue("@EXT_DESC0", _extDesc0.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC1", _extDesc1.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC2", _extDesc2.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC3", _extDesc3.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC4", _extDesc4.Trim)
        cm.Parameters.AddWithValue("@EXT_DATE0", _extDate0.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE1", _extDate1.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE2", _extDate2.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE3", _extDate3.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE4", _extDate4.DBValue)
        cm.Parameters.AddWithValue("@LAST_CHANGE_DATETIME", Now)
        cm.Parameters.AddWithValue("@ORIGINATED_DATETIME", Now)
    End Sub

    ''' <summary>
    ''' Clean lines are skipped. In allocation mode a "Y" line is restamped as "A" with the parent's
    ''' next reference, its period in Sun form and today's date. Every other dirty line goes
    ''' straight to ExecuteUpdate.
    ''' </summary>
    Friend Sub Update(ByVal cn As SqlConnection, ByVal parent As LQList)
        If Not Me.IsDirty Then Return
        If _allocation = "Y" AndAlso parent._updateMode = LQList.UpdateMode.Allocation Then
            _allocation = "A"
            _allocRef = parent._nextAllocRef
            _allocPeriod = parent._allocPeriod.toSunPeriod
            _allocDate = ToSunDate(Today)

            ExecuteUpdate(cn, parent)
        Else
            ExecuteUpdate(cn, parent)
        End If

    End Sub
    ''' <summary>
    ''' Calls the same two per-user procedures as ExecuteInsert. Only the extension parameter set
    ''' differs.
    ''' </summary>
    Private Sub ExecuteUpdate(ByVal cn As SqlConnection, ByVal parent As LQList)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = String.Format("velvatix_TEMPLDG{0}_Insert", Context.velvatixContext.CurrentUserCode)
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = String.Format("velvatix_TEMPLDG{0}_EXT_Insert", Context.velvatixContext.CurrentUserCode)
            AddUpdateExtParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using

    End Sub
    ''' <summary>
    ''' Unlike the insert set, amounts are passed as DBValue rather than Float, and
    ''' ORIGINATED_DATETIME keeps the loaded value while LAST_CHANGE_DATETIME is stamped with Now.
    ''' </summary>
    Private Sub AddUpdateExtParameters(ByVal cm As SqlCommand, ByVal parent As LQList)
        cm.Parameters.AddWithValue("@ACCNT_CODE", _accntCode.Trim)
        cm.Parameters.AddWithValue("@PERIOD", _period.toSunPeriod)
        cm.Parameters.AddWithValue("@TRANS_DATE", _transDate.DBValue)
        cm.Parameters.AddWithValue("@JRNAL_NO", _jrnalNo)
        cm.Parameters.AddWithValue("@JRNAL_LINE", _jrnalLine)
        cm.Parameters.AddWithValue("@REPORT_RATE", _reportRate)
        cm.Parameters.AddWithValue("@REPORT_OPERATOR", _reportOperator.Trim)
        cm.Parameters.AddWithValue("@REPORT_AMT", _reportAmt.DBValue)
        cm.Parameters.AddWithValue("@MEMO_AMT", _memoAmt.DBValue)
        cm.Parameters.AddWithValue("@CV4_AMT", _cv4Amt.DBValue)
        cm.Parameters.AddWithValue("@CV4_CONV_RATE", _cv4ConvRate)
        cm.Parameters.AddWithValue("@CV4_OPERATOR", _cv4Operator.Trim)
        cm.Parameters.AddWithValue("@CV4_DP", _cv4Dp.Trim)
        cm.Parameters.AddWithValue("@CV5_CONV_CODE", _cv5ConvCode.Trim)
        cm.Parameters.AddWithValue("@CV5_AMT", _cv5Amt.DBValue)
        cm.Parameters.AddWithValue("@CV5_CONV_RATE", _cv5ConvRate)
        cm.Parameters.AddWithValue("@CV5_OPERATOR", _cv5Operator.Trim)
        cm.Parameters.AddWithValue("@CV5_DP", _cv5Dp.Trim)
        cm.Parameters.AddWithValue("@SPLIT_ORIG_LINE", _splitOrigLine)
        cm.Parameters.AddWithValue("@VCHR_NUM", _vchrNum.Trim)
        cm.Parameters.AddWithValue("@ALLOC_ID", _allocId.Trim)
        cm.Parameters.AddWithValue("@DOC_1_DATETIME", _doc1Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_2_DATETIME", _doc2Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_3_DATETIME", _doc3Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_4_DATETIME", _doc4Datetime.DBValueTime)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_1", _docNumPref1.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_1", _docNumber1)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_2", _docNumPref2.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_2", _docNumber2)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_3", _docNumPref3.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_3", _docNumber3)
        cm.Parameters.AddWithValue("@DOC_NUM_PREF_4", _analT0.Trim)
        cm.Parameters.AddWithValue("@DOC_NUMBER_4", _docNumber4)
        cm.Parameters.AddWithValue("@EXT_DESC0", _extDesc0.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC1", _extDesc1.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC2", _extDesc2.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC3", _extDesc3.Trim)
        cm.Parameters.AddWithValue("@EXT_DESC4", _extDesc4.Trim)
        cm.Parameters.AddWithValue("@EXT_DATE0", _extDate0.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE1", _extDate1.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE2", _extDate2.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE3", _extDate3.DBValue)
        cm.Parameters.AddWithValue("@EXT_DATE4", _extDate4.DBValue)
        cm.Parameters.AddWithValue("@LAST_CHANGE_DATETIME", Now)
        cm.Parameters.AddWithValue("@ORIGINATED_DATETIME", _originatedDatetime.DBValueTime)
    End Sub
    ''' <summary>
    ''' Only a dirty, already-saved line reaches ExecuteDelete, which raises the "Transactions
    ''' cannot be deleted" business-rule stop through ExceptionThower.
    ''' </summary>
    Friend Sub DeleteSelf(ByVal cn As SqlConnection)

        If Not Me.IsDirty Then Return
        If Me.IsNew Then Return
        ExecuteDelete(cn)
        Me.MarkNew()

    End Sub
    Private Sub ExecuteDelete(ByVal cn As SqlConnection)
        ExceptionThower.BusinessRuleStop("Transactions cannot be deleted")
    End Sub
#End Region

#End Region

#Region "Lower Transaction File"
#Region "Ext Props"
    ''' <summary>
    ''' These fields mirror the extension table's columns. FetchObject_Ext loads them and the two
    ''' extension parameter methods write them back.
    ''' </summary>
    Private _reportRate As Decimal
    Private _reportOperator As String = String.Empty
    Private _reportAmt As SmartFloat
    Private _memoAmt As SmartFloat
    Private _cv4Dp As String = String.Empty
    Private _cv4Amt As SmartFloat
    Private _cv4ConvRate As Decimal
    Private _cv4Operator As String = String.Empty
    Private _cv5ConvCode As String = String.Empty
    Private _cv5Amt As SmartFloat
    Private _cv5ConvRate As Decimal
    Private _cv5Operator As String = String.Empty
    Private _cv5Dp As String = String.Empty
    Private _splitOrigLine As Integer
    Private _vchrNum As String = String.Empty
    Private _allocId As String = String.Empty
    Private _doc1Datetime As SmartDate
    Private _doc2Datetime As SmartDate
    Private _doc3Datetime As SmartDate
    Private _doc4Datetime As SmartDate
    Private _docNumPref1 As String = String.Empty
    Private _docNumber1 As Integer
    Private _docNumPref2 As String = String.Empty
    Private _docNumber2 As Integer
    Private _docNumPref3 As String = String.Empty
    Private _docNumber3 As Integer
    Private _docNumber4 As Integer
    Private _extDesc0 As String = String.Empty
    Private _extDesc1 As String = String.Empty
    Private _extDesc2 As String = String.Empty
    Private _extDesc3 As String = String.Empty
    Private _extDesc4 As String = String.Empty
    Private _extDate0 As SmartDate
    Private _extDate1 As SmartDate
    Private _extDate2 As SmartDate
    Private _extDate3 As SmartDate
    Private _extDate4 As SmartDate
    Private _lastChangeDatetime As SmartDate
    Private _originatedDatetime As SmartDate
#End Region
    Friend ReadOnly Property ReportRate() As Decimal
        Get
            Return _reportRate
        End Get
    End Property
    Friend Function ReportOperator() As String
        Return _reportOperator
    End Function
    Friend ReadOnly Property ReportAmt() As Decimal
        Get
            Return _reportAmt.Float
        End Get
    End Property
    ''' <summary>
    ''' This setter, and the Cv4/Cv5, VchrNum and DocNum setters below, apply no lock or permission
    ''' check before storing and raising the change.
    ''' </summary>
    Public Property MemoAmt() As Decimal
        Get
            Return _memoAmt.Float
        End Get
        Set(ByVal Value As Decimal)
            If Not _memoAmt.Equals(Value) Then
                _memoAmt.Float = Value
                PropertyHasChanged("MemoAmt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Cv4 and Cv5 properties are Friend, so only the assembly can set them. String values get
    ''' Nothing turned into empty first.
    ''' </summary>
    Friend Property Cv4Amt() As Decimal
        Get
            Return _cv4Amt.Float
        End Get
        Set(ByVal Value As Decimal)
            If Not _cv4Amt.Equals(Value) Then
                _cv4Amt.Float = Value
                PropertyHasChanged("Cv4Amt")
            End If
        End Set
    End Property

    Friend Property Cv4ConvRate() As Decimal
        Get
            Return _cv4ConvRate
        End Get
        Set(ByVal Value As Decimal)
            If Not _cv4ConvRate.Equals(Value) Then
                _cv4ConvRate = Value
                PropertyHasChanged("Cv4ConvRate")
            End If
        End Set
    End Property

    Friend Property Cv4Operator() As String
        Get
            Return _cv4Operator
        End Get
        Set(ByVal Value As String)
            Value = Nz(Value, String.Empty)
            If Not _cv4Operator.Equals(Value) Then
                _cv4Operator = Value
                PropertyHasChanged("Cv4Operator")
            End If
        End Set
    End Property

    Friend Property Cv5ConvCode() As String
        Get
            Return _cv5ConvCode
        End Get
        Set(ByVal Value As String)
            Value = Nz(Value, String.Empty)
            If Not _cv5ConvCode.Equals(Value) Then
                _cv5ConvCode = Value
                PropertyHasChanged("Cv5ConvCode")
            End If
        End Set
    End Property

    Friend Property Cv5Amt() As Decimal
        Get
            Return _cv5Amt.Float
        End Get
        Set(ByVal Value As Decimal)
            If Not _cv5Amt.Equals(Value) Then
                _cv5Amt.Float = Value
                PropertyHasChanged("Cv5Amt")
            End If
        End Set
    End Property

    Friend Property Cv5ConvRate() As Decimal
        Get
            Return _cv5ConvRate
        End Get
        Set(ByVal Value As Decimal)
            If Not _cv5ConvRate.Equals(Value) Then
                _cv5ConvRate = Value
                PropertyHasChanged("Cv5ConvRate")
            End If
        End Set
    End Property

    Friend Property Cv5Operator() As String
        Get
            Return _cv5Operator
        End Get
        Set(ByVal Value As String)
            Value = Nz(Value, String.Empty)
            If Not _cv5Operator.Equals(Value) Then
                _cv5Operator = Value
                PropertyHasChanged("Cv5Operator")
            End If
        End Set
    End Property



    Public Property VchrNum() As String
        Get
            Return _vchrNum
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Value = String.Empty
            If Not _vchrNum.Equals(Value) Then
                _vchrNum = Value
                PropertyHasChanged("VchrNum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The four document dates are exposed only as yyyy-MM-dd text.
    ''' </summary>
    Friend ReadOnly Property Doc1Datetime() As String
        Get
            Return _doc1Datetime.ToString("yyyy-MM-dd")
        End Get
    End Property


    Friend ReadOnly Property Doc2Datetime() As String
        Get
            Return _doc2Datetime.ToString("yyyy-MM-dd")
        End Get
    End Property


    Friend ReadOnly Property Doc3Datetime() As String
        Get
            Return _doc3Datetime.ToString("yyyy-MM-dd")
        End Get
    End Property


    Friend ReadOnly Property Doc4Datetime() As String
        Get
            Return _doc4Datetime.ToString("yyyy-MM-dd")
        End Get
    End Property

    Public Property DocNumPref1() As String
        Get
            Return _docNumPref1
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Value = String.Empty
            If Not _docNumPref1.Equals(Value) Then
                _docNumPref1 = Value
                PropertyHasChanged("DocNumPref1")
            End If
        End Set
    End Property
    Public Property DocNumber1() As Integer
        Get
            Return _docNumber1
        End Get
        Set(ByVal Value As Integer)
            If Not _docNumber1.Equals(Value) Then
                _docNumber1 = Value
                PropertyHasChanged("DocNumber1")
            End If
        End Set
    End Property
    Public Property DocNumPref2() As String
        Get
            Return _docNumPref2
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Value = String.Empty
            If Not _docNumPref2.Equals(Value) Then
                _docNumPref2 = Value
                PropertyHasChanged("DocNumPref2")
            End If
        End Set
    End Property
    Public Property DocNumber2() As Integer
        Get
            Return _docNumber2
        End Get
        Set(ByVal Value As Integer)
            If Not _docNumber2.Equals(Value) Then
                _docNumber2 = Value
                PropertyHasChanged("DocNumber2")
            End If
        End Set
    End Property
    Public Property DocNumPref3() As String
        Get
            Return _docNumPref3
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Value = String.Empty
            If Not _docNumPref3.Equals(Value) Then
                _docNumPref3 = Value
                PropertyHasChanged("DocNumPref3")
            End If
        End Set
    End Property
    Public Property DocNumber3() As Integer
        Get
            Return _docNumber3
        End Get
        Set(ByVal Value As Integer)
            If Not _docNumber3.Equals(Value) Then
                _docNumber3 = Value
                PropertyHasChanged("DocNumber3")
            End If
        End Set
    End Property
    Public Property DocNumber4() As Integer
        Get
            Return _docNumber4
        End Get
        Set(ByVal Value As Integer)
            If Not _docNumber4.Equals(Value) Then
                _docNumber4 = Value
                PropertyHasChanged("DocNumber4")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The ExtDesc and ExtDate setters check write permission and throw when denied, but they do
    ''' not check isLocked.
    ''' </summary>
    Public Property ExtDesc0() As String
        Get
            Return _extDesc0
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDesc0", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDesc0.Equals(Value) Then
                _extDesc0 = Value
                PropertyHasChanged("ExtDesc0")
            End If
        End Set
    End Property
    Public Property ExtDesc1() As String
        Get
            Return _extDesc1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDesc1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDesc1.Equals(Value) Then
                _extDesc1 = Value
                PropertyHasChanged("ExtDesc1")
            End If
        End Set
    End Property
    Public Property ExtDesc2() As String
        Get
            Return _extDesc2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDesc2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDesc2.Equals(Value) Then
                _extDesc2 = Value
                PropertyHasChanged("ExtDesc2")
            End If
        End Set
    End Property
    Public Property ExtDesc3() As String
        Get
            Return _extDesc3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDesc3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDesc3.Equals(Value) Then
                _extDesc3 = Value
                PropertyHasChanged("ExtDesc3")
            End If
        End Set
    End Property
    Public Property ExtDesc4() As String
        Get
            Return _extDesc4
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDesc4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDesc4.Equals(Value) Then
                _extDesc4 = Value
                PropertyHasChanged("ExtDesc4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text is handed to SmartDate for parsing; reading returns SmartDate's own text form.
    ''' </summary>
    Public Property ExtDate0() As String
        Get
            Return _extDate0.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDate0", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDate0.Equals(Value) Then
                _extDate0.Text = Value
                PropertyHasChanged("ExtDate0")
            End If
        End Set
    End Property
    Public Property ExtDate1() As String
        Get
            Return _extDate1.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDate1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDate1.Equals(Value) Then
                _extDate1.Text = Value
                PropertyHasChanged("ExtDate1")
            End If
        End Set
    End Property
    Public Property ExtDate2() As String
        Get
            Return _extDate2.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDate2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDate2.Equals(Value) Then
                _extDate2.Text = Value
                PropertyHasChanged("ExtDate2")
            End If
        End Set
    End Property
    Public Property ExtDate3() As String
        Get
            Return _extDate3.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDate3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDate3.Equals(Value) Then
                _extDate3.Text = Value
                PropertyHasChanged("ExtDate3")
            End If
        End Set
    End Property
    Public Property ExtDate4() As String
        Get
            Return _extDate4.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ExtDate4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _extDate4.Equals(Value) Then
                _extDate4.Text = Value
                PropertyHasChanged("ExtDate4")
            End If
        End Set
    End Property

#End Region

#Region "Shared dectionary"
    ''' <summary>
    ''' StCode shares the field with AnalT6. Setting it raises "StCode", so the TValidator rule
    ''' registered on "AnalT6" is not run by this setter.
    ''' </summary>
    Public Property StCode() As String
        Get
            Return _analT6
        End Get
        Friend Set(ByVal Value As String)
            CanWriteProperty("StCode", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _analT6.Equals(Value) Then
                _analT6 = Value
                PropertyHasChanged("StCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The stored text is passed through StrUtilities.VNI2UniCode on every read. No code in this
    ''' class assigns the student and school fields, which are Friend.
    ''' </summary>
    Public ReadOnly Property StudentName() As String
        Get
            Return StrUtilities.VNI2UniCode(_studentName)
        End Get
    End Property
    Friend _studentName As String = String.Empty
    Public ReadOnly Property StudentFirstName() As String
        Get
            Return StrUtilities.VNI2UniCode(_studentFirstName)
        End Get
    End Property
    Friend _studentFirstName As String = String.Empty

    Public ReadOnly Property CurrentSchoolId() As String
        Get
            Return _currentSchoolId
        End Get
    End Property
    Friend _currentSchoolId As String = String.Empty
    Public ReadOnly Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
    End Property
    Friend _itemGroup As String = String.Empty
    ''' <summary>
    ''' Site is a read-only view of the T0 code.
    ''' </summary>
    Public ReadOnly Property Site() As String
        Get
            Return _analT0
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 without touching the database unless T0 equals psmContext.SchoolID. Otherwise it
    ''' runs two UPDATEs, one on the ledger table and one on its _EXT table, matched by journal
    ''' number, line and T0 (or DOC_NUM_PREF_4). Each SET assigns a column to itself, so stored
    ''' values stay as they were, and the statement result is returned.
    ''' </summary>
    Public Function SendCashJournalData() As Integer
        If _analT0 <> psmContext.SchoolID Then Return 0

        Dim xs As XElement = <script>
UPDATE SA<%= Context.velvatixContext.CurrentLDG.Replace("A", "L") %>FLDG<%= Context.velvatixContext.CurrentBECode %>
SET  ANAL_T9 =ANAL_T9 
WHERE  (JRNAL_NO = <%= _jrnalNo %>) AND (JRNAL_LINE = <%= _jrnalLine %>) AND (ANAL_T0 = '<%= Nz(_analT0, String.Empty).Replace("'", "''") %>')

UPDATE SA<%= Context.velvatixContext.CurrentLDG.Replace("A", "L") %>FLDG<%= Context.velvatixContext.CurrentBECode %>_EXT
SET  DOC_NUMBER_1 = DOC_NUMBER_1
WHERE  (JRNAL_NO = <%= _jrnalNo %>) AND (JRNAL_LINE = <%= _jrnalLine %>) AND (DOC_NUM_PREF_4 = '<%= Nz(_analT0, String.Empty).Replace("'", "''") %>')
                      </script>

        Return velvatix.BO.SQLCommander.RunInsertUpdate(xs.Value, "")
    End Function

    ''' <summary>
    ''' Like SendCashJournalData but with no school check. The main table name is fixed to the "L"
    ''' ledger, while the _EXT table follows the current ledger.
    ''' </summary>
    Public Function SendStudentReceivableData() As Integer

        Dim xs As XElement = <script>
UPDATE SALFLDG<%= Context.velvatixContext.CurrentBECode %>
SET  ANAL_T9 =ANAL_T9 
WHERE  (JRNAL_NO = <%= _jrnalNo %>) AND (JRNAL_LINE = <%= _jrnalLine %>) AND (ANAL_T0 = '<%= Nz(_analT0, String.Empty).Replace("'", "''") %>')

UPDATE SA<%= Context.velvatixContext.CurrentLDG.Replace("A", "L") %>FLDG<%= Context.velvatixContext.CurrentBECode %>_EXT
SET  DOC_NUMBER_1 = DOC_NUMBER_1
WHERE  (JRNAL_NO = <%= _jrnalNo %>) AND (JRNAL_LINE = <%= _jrnalLine %>) AND (DOC_NUM_PREF_4 = '<%= Nz(_analT0, String.Empty).Replace("'", "''") %>')
                      </script>

        Return velvatix.BO.SQLCommander.RunInsertUpdate(xs.Value, "")
    End Function

    ''' <summary>
    ''' ItemCode shares the field with AnalT8 and raises its own property name, so the AnalT8 rule
    ''' is not run by this setter.
    ''' </summary>
    Public Property ItemCode() As String
        Get
            Return _analT8
        End Get
        Friend Set(ByVal value As String)
            CanWriteProperty("ItemCode", True)
            If value Is Nothing Then value = String.Empty
            If Not _analT8.Equals(value) Then
                _analT8 = value
                PropertyHasChanged("ItemCode")
            End If
        End Set
    End Property


    Friend ReadOnly Property DCAmount() As Decimal
        Get
            ' Gives a debit as a positive absolute amount and anything else as a negative absolute
            ' amount. For example, a "D" line stored as -100 gives 100, and a "C" line stored as
            ' 100 gives -100.
            Return IIf(_dc = "D", Math.Abs(_amount.Float), Math.Abs(_amount.Float) * -1)
        End Get
    End Property
    Friend ReadOnly Property DCOtherAmt() As Decimal
        Get

            ' No absolute value is taken here. A "D" line keeps the stored other amount's sign and
            ' any other line has it flipped, so -50 on a "D" line stays -50.
            Return IIf(_dc = "D", _otherAmt.Float, _otherAmt.Float * -1)
        End Get
    End Property
    Friend Function isMatchByIndex(ByVal Debit As LQ) As Boolean

        ' The pattern is a character class, so any A, R, P, Y or comma anywhere in the code counts
        ' as already allocated and the lines are not matched.
        If System.Text.RegularExpressions.Regex.IsMatch(Allocation, "[A,R,P,Y]") Then Return False

        If Debit.Allocation.MatchesRegExp("[A,R,P,Y]", False) Then Return False

        Return Amount + Debit.Amount = 0 AndAlso _
        AnalT9 = Debit.ToString

    End Function
    ''' <summary>
    ''' Matches an unallocated pair whose amounts cancel, such as 100 and -100, and whose matching
    ''' keys are equal.
    ''' </summary>
    Friend Function isMatchByMatchingKey(ByVal Debit As LQ) As Boolean
        If System.Text.RegularExpressions.Regex.IsMatch(Allocation, "[A,R,P,Y]") Then Return False

        If System.Text.RegularExpressions.Regex.IsMatch(Debit.Allocation, "[A,R,P,Y]") Then Return False

        Return Amount + Debit.Amount = 0 AndAlso _
        MatchingKey = Debit.MatchingKey
    End Function

    ''' <summary>
    ''' Joins StCode, ItemCode and the masked AccntCode, for example "S1:FEE:1100". Without account
    ''' access the account part becomes "Hidden.Acc".
    ''' </summary>
    Friend ReadOnly Property MatchingKey() As String
        Get
            Return String.Format("{0}:{1}:{2}", StCode, ItemCode, AccntCode)
        End Get
    End Property

    Friend Sub CopyReference(ByVal newRef As String)
    End Sub

#End Region

End Class
End Namespace
