' Keeps in shared state the analysis column (T0 to T9) that holds the correspondent account, and
' fills that column on journal lines with the account code of the opposite side. The shared
' constructor loads the saved holder from the repository into both shared fields. The
' AccountHolder setter checks and stores a pending value, JCAChanges reports whether it differs
' from the saved one, and Save writes it and makes it current. Processing reads only the saved
' holder, so a change takes effect only after Save. ProcessJE, ProcessJI and ProcessLQ (reached
' through ProcessRange) run the same per-period matching, with SetJCA writing the column and
' setting _Touched to mark a line as assigned.
Imports CYTERIA.BO.LA
Imports velvatix.Helper

Namespace LA

    ''' <summary>
    ''' All members except AccountHolder are Shared, and AccountHolder itself reads and writes the
    ''' shared fields, so every instance sees and changes the same holder.
    ''' </summary>
    Public Class JCA

#Region "Declarations"
        ''' <summary>
        ''' Saved holder, loaded once in the shared constructor and replaced only by Save. SetJCA
        ''' and NeedJCAProcessing read this field, never the pending one. It stays String.Empty if
        ''' loading throws.
        ''' </summary>
        Private Shared _accountHolder As String = String.Empty
        ''' <summary>
        ''' Pending holder accepted by the AccountHolder setter; equal to _accountHolder until a
        ''' different valid value is set.
        ''' </summary>
        Private Shared _newAccountHolder As String = String.Empty
#End Region

#Region "New AccountHolder Property"
        Public Shared ReadOnly Property OldHolder As String
            Get
                Return _accountHolder
            End Get
        End Property
        Public Shared ReadOnly Property NewHolder As String
            Get
                Return _newAccountHolder
            End Get
        End Property
        ''' <summary>
        ''' Get returns the saved holder, not the pending one, so reading the property right after a
        ''' Set still shows the old value until Save runs.
        ''' </summary>
        Public Property AccountHolder() As String
            Get
                Return _accountHolder
            End Get
            Set(ByVal value As String)
                value = Nz(value, String.Empty)
                ' The comparison ignores case, so setting "t3" while "T3" is pending changes
                ' nothing and raises no error.
                If Not _newAccountHolder.Equals(value, StringComparison.OrdinalIgnoreCase) Then
                    ' Accepts T followed by exactly one digit, or an empty or whitespace-only
                    ' text; "T10" and "T" both fail. A blank value is stored as given, without
                    ' trimming.
                    If value.MatchesRegExp("^T[0-9]$|^\s*$", False) Then
                        _newAccountHolder = value
                    Else
                        ' A rejected value leaves the pending holder unchanged.
                        ExceptionThower.BusinessRuleStop("Holder for correspondent account must be in range T0->T9")
                    End If
                End If
            End Set
        End Property
#End Region


#Region "Constructor"
        ''' <summary>
        ''' Runs once, before the class is first used. Both fields start equal, so JCAChanges is
        ''' False until the setter accepts a different value. On failure the exception is only
        ''' logged, and both fields stay String.Empty, which makes NeedJCAProcessing False.
        ''' </summary>
        Shared Sub New()
            Try
                Dim repo As New RFMSCRepository
                ' Trim removes surrounding spaces from the stored text, so " T2 " loads as "T2"
                ' and matches a branch in SetJCA.
                _accountHolder = repo.LoadFromRepository("JCA_AccountHolder", False).Trim
                _newAccountHolder = _accountHolder
            Catch ex As Exception
                TextLogger.Log(ex)
            End Try
        End Sub
#End Region

        Public Shared Function JCAChanges() As Boolean
            ' True when the setter has accepted a value different from the saved one and Save has
            ' not run since; this comparison is ordinal and case-sensitive.
            Return Not _accountHolder.Equals(_newAccountHolder)
        End Function
        Public Shared Sub Save()
            Dim repo As New RFMSCRepository
            ' The repository write happens before the field is updated, so if it throws, the saved
            ' holder and JCAChanges stay as they were.
            repo.SaveToRepository("JCA_AccountHolder", _newAccountHolder, False)
            _accountHolder = _newAccountHolder
            ALOG.Log(String.Format("Setting new Corresponding Account : {0} ", _accountHolder), "Update")
        End Sub
        Public Shared Function NeedJCAProcessing() As Boolean
            ' Reads the saved holder, so a pending change has no effect here until Save. A blank
            ' or whitespace-only holder, which the setter allows, makes this False and turns all
            ' processing off.
            Return Not String.IsNullOrEmpty(_accountHolder) AndAlso _accountHolder.ToUpper.MatchesRegExp("^T[0-9]$", False)
        End Function

        '''''''''''''''''''''''''''''''''''''''''''''
        '---Setup Correspondent Account on Lines--
        '''''''''''''''''''''''''''''''''''''''''''''
#Region "Correspondent Account Setting"
        ''' <summary>
        ''' Writes Value into the AnalTn property named by the saved holder; for example, holder
        ''' "T4" writes AnalT4. Without ClearOldValue, an existing non-empty value is kept, which is
        ''' how later passes avoid overwriting earlier assignments. With an empty holder no branch
        ''' matches and nothing is written.
        ''' </summary>
        Private Shared Sub SetJCA(ByVal Line As JLine,
                                  ByVal Value As String,
                                  Optional ByVal ClearOldValue As Boolean = False)

            If Line Is Nothing Then Return
            Value = Nz(Value, String.Empty)
            Select Case _accountHolder
                Case "T0" : If String.IsNullOrEmpty(Line.AnalT0) OrElse ClearOldValue Then Line.AnalT0 = Value
                Case "T1" : If String.IsNullOrEmpty(Line.AnalT1) OrElse ClearOldValue Then Line.AnalT1 = Value
                Case "T2" : If String.IsNullOrEmpty(Line.AnalT2) OrElse ClearOldValue Then Line.AnalT2 = Value
                Case "T3" : If String.IsNullOrEmpty(Line.AnalT3) OrElse ClearOldValue Then Line.AnalT3 = Value
                Case "T4" : If String.IsNullOrEmpty(Line.AnalT4) OrElse ClearOldValue Then Line.AnalT4 = Value
                Case "T5" : If String.IsNullOrEmpty(Line.AnalT5) OrElse ClearOldValue Then Line.AnalT5 = Value
                Case "T6" : If String.IsNullOrEmpty(Line.AnalT6) OrElse ClearOldValue Then Line.AnalT6 = Value
                Case "T7" : If String.IsNullOrEmpty(Line.AnalT7) OrElse ClearOldValue Then Line.AnalT7 = Value
                Case "T8" : If String.IsNullOrEmpty(Line.AnalT8) OrElse ClearOldValue Then Line.AnalT8 = Value
                Case "T9" : If String.IsNullOrEmpty(Line.AnalT9) OrElse ClearOldValue Then Line.AnalT9 = Value
            End Select
            ' Set even when nothing was written. The matching passes treat a touched line as
            ' already assigned, so a line whose column was already filled is left out of later
            ' pairing.
            Line._Touched = True
        End Sub
        ''' <summary>
        ''' Same rules as the JLine overload, applied to a JILine.
        ''' </summary>
        Private Shared Sub SetJCA(ByVal Line As JILine,
                                ByVal Value As String,
                                Optional ByVal ClearOldValue As Boolean = False)

            If Line Is Nothing Then Return
            Value = Nz(Value, String.Empty)
            Select Case _accountHolder
                Case "T0" : If String.IsNullOrEmpty(Line.AnalT0) OrElse ClearOldValue Then Line.AnalT0 = Value
                Case "T1" : If String.IsNullOrEmpty(Line.AnalT1) OrElse ClearOldValue Then Line.AnalT1 = Value
                Case "T2" : If String.IsNullOrEmpty(Line.AnalT2) OrElse ClearOldValue Then Line.AnalT2 = Value
                Case "T3" : If String.IsNullOrEmpty(Line.AnalT3) OrElse ClearOldValue Then Line.AnalT3 = Value
                Case "T4" : If String.IsNullOrEmpty(Line.AnalT4) OrElse ClearOldValue Then Line.AnalT4 = Value
                Case "T5" : If String.IsNullOrEmpty(Line.AnalT5) OrElse ClearOldValue Then Line.AnalT5 = Value
                Case "T6" : If String.IsNullOrEmpty(Line.AnalT6) OrElse ClearOldValue Then Line.AnalT6 = Value
                Case "T7" : If String.IsNullOrEmpty(Line.AnalT7) OrElse ClearOldValue Then Line.AnalT7 = Value
                Case "T8" : If String.IsNullOrEmpty(Line.AnalT8) OrElse ClearOldValue Then Line.AnalT8 = Value
                Case "T9" : If String.IsNullOrEmpty(Line.AnalT9) OrElse ClearOldValue Then Line.AnalT9 = Value
            End Select
            Line._Touched = True
        End Sub
        ''' <summary>
        ''' Same rules as the JLine overload, applied to an LQ line.
        ''' </summary>
        Private Shared Sub SetJCA(ByVal Line As LQ,
                                  ByVal Value As String,
                                  Optional ByVal ClearOldValue As Boolean = False)

            If Line Is Nothing Then Return
            Value = Nz(Value, String.Empty)
            Select Case _accountHolder
                Case "T0" : If String.IsNullOrEmpty(Line.AnalT0) OrElse ClearOldValue Then Line.AnalT0 = Value
                Case "T1" : If String.IsNullOrEmpty(Line.AnalT1) OrElse ClearOldValue Then Line.AnalT1 = Value
                Case "T2" : If String.IsNullOrEmpty(Line.AnalT2) OrElse ClearOldValue Then Line.AnalT2 = Value
                Case "T3" : If String.IsNullOrEmpty(Line.AnalT3) OrElse ClearOldValue Then Line.AnalT3 = Value
                Case "T4" : If String.IsNullOrEmpty(Line.AnalT4) OrElse ClearOldValue Then Line.AnalT4 = Value
                Case "T5" : If String.IsNullOrEmpty(Line.AnalT5) OrElse ClearOldValue Then Line.AnalT5 = Value
                Case "T6" : If String.IsNullOrEmpty(Line.AnalT6) OrElse ClearOldValue Then Line.AnalT6 = Value
                Case "T7" : If String.IsNullOrEmpty(Line.AnalT7) OrElse ClearOldValue Then Line.AnalT7 = Value
                Case "T8" : If String.IsNullOrEmpty(Line.AnalT8) OrElse ClearOldValue Then Line.AnalT8 = Value
                Case "T9" : If String.IsNullOrEmpty(Line.AnalT9) OrElse ClearOldValue Then Line.AnalT9 = Value
            End Select
            Line._Touched = True
        End Sub

#End Region

        ''' <summary>
        ''' Loads the LQ lines of journal JNo, assigns the counterpart account period by period,
        ''' then calls PostRevision on the list. It returns before loading anything when processing
        ''' is off or J.Exists is False. With ResetOldValueFirst False, existing column values
        ''' survive, because the later SetJCA calls only fill empty columns.
        ''' </summary>
        Private Shared Sub ProcessLQ(ByVal JNo As Integer, ByVal ResetOldValueFirst As Boolean)

            If Not NeedJCAProcessing() Then Return
            If Not J.Exists(JNo) Then Return

            Dim lqs As LQList = LQList.GetByJournalNo(JNo)
            'Reset OLD GJA
            For Each ln As LQ In lqs
                ' ClearOldValue True blanks the column; SetJCA also marks the line as touched.
                If ResetOldValueFirst Then SetJCA(ln, String.Empty, True)
                ' Must come after the reset: SetJCA has just set _Touched, and leaving it True
                ' would make every line look already matched in the pairing step.
                ln._Touched = False
            Next
            ' Matching is done inside one period, so a debit in one period is never paired with a
            ' credit in another.
            Dim prds As List(Of String) = lqs.Periods
            For Each prd As String In prds
                ' Lines of account type M are left out of both sides. Ordering by Treference and
                ' then JrnalLine decides which credit a debit pairs with when several qualify.
                Dim jsDebit As List(Of LQ) = (From L As LQ In lqs
                                             Where L.Period.Equals(prd) AndAlso
                                                 L.D_C.Equals("D", StringComparison.OrdinalIgnoreCase) AndAlso
                                                 L.GetAccntInfo().AccntType <> "M" Order By L.Treference, L.JrnalLine).ToList
                Dim jsCredit As List(Of LQ) = (From L As LQ In lqs
                                           Where L.Period.Equals(prd) AndAlso
                                               L.D_C.Equals("C", StringComparison.OrdinalIgnoreCase) AndAlso
                                               L.GetAccntInfo().AccntType <> "M" Order By L.Treference, L.JrnalLine).ToList

                ' Distinct account codes per side; their counts choose between the simple case and
                ' the multi-step matching below.
                Dim debitGAcnts As List(Of String) = (From L As LQ In jsDebit Select L.AccntCode).Distinct.ToList
                Dim CreditGAcnts As List(Of String) = (From L As LQ In jsCredit Select L.AccntCode).Distinct.ToList

                ' A period with only debits or only credits has no counterpart, so its lines keep
                ' whatever the reset left.
                If debitGAcnts.Count = 0 OrElse CreditGAcnts.Count = 0 Then Continue For
                ' For example, debits on 6000 and credits on 4010 and 4010 give one distinct code
                ' per side, so every credit line gets 6000 and every debit line gets 4010.
                If debitGAcnts.Count = 1 AndAlso CreditGAcnts.Count = 1 Then
                    'Simple Case. Your partner is the only one
                    For Each li As LQ In jsCredit
                        SetJCA(li, debitGAcnts(0))
                    Next
                    For Each li As LQ In jsDebit
                        SetJCA(li, CreditGAcnts(0))
                    Next
                Else
                    'More complicate case, multiple choice
                    'Step 1   Having exact Treference match, and using exact Amount math (if found)
                    For Each ldebit As LQ In jsDebit
                        Dim refc = ldebit.Treference
                        ' Step 1: for each debit, the first untouched credit with the same
                        ' Treference whose Amount cancels it (for example, debit 100 and credit
                        ' -100) is paired with it. Each line gets the other's account and both
                        ' become touched, so that credit cannot pair again. Exit For limits each
                        ' debit to one partner.
                        For Each lCredit As LQ In (From li As LQ In jsCredit
                                                   Where li.Treference = refc AndAlso Not li._Touched)
                            If (lCredit.Amount + ldebit.Amount) = 0 Then
                                SetJCA(ldebit, lCredit.AccntCode)
                                SetJCA(lCredit, ldebit.AccntCode)
                                Exit For
                            End If
                        Next
                    Next
                    ' Account codes still unassigned after step 1, on the credit side here and the
                    ' debit side next.
                    Dim partnerG_NoAmout_Available As List(Of String) = (From L As LQ In jsCredit
                                                                        Where Not L._Touched
                                                                        Select L.AccntCode).Distinct.ToList

                    Dim G_NoAmout_Available As List(Of String) = (From L As LQ In jsDebit
                                                              Where Not L._Touched
                                                              Select L.AccntCode).Distinct.ToList

                    ' Every line was paired in step 1, so the rest is skipped, including the
                    ' single-account fill below.
                    If partnerG_NoAmout_Available.Count = 0 AndAlso G_NoAmout_Available.Count = 0 Then Continue For
                    ' Step 2: if exactly one code remains on each side, the leftover lines are
                    ' taken as each other's counterpart.
                    If partnerG_NoAmout_Available.Count = 1 AndAlso G_NoAmout_Available.Count = 1 Then
                        'very simple. Good case: only one Choice for both side 
                        For Each l1 As LQ In jsCredit
                            If Not l1._Touched Then
                                SetJCA(l1, G_NoAmout_Available(0))
                            End If
                        Next
                        For Each l1 As LQ In jsDebit
                            If Not l1._Touched Then
                                SetJCA(l1, partnerG_NoAmout_Available(0))
                            End If
                        Next
                    End If

                    ' In this branch at most one side has a single code, because both having one
                    ' was handled by the simple case. Every line of the other side gets that code,
                    ' but SetJCA fills only empty columns, so lines assigned earlier keep their
                    ' value. For example, with all debits on 6000 and unmatched credits on 4010
                    ' and 4020, both credits get 6000.
                    If debitGAcnts.Count = 1 Then
                        For Each ld As LQ In jsCredit
                            SetJCA(ld, debitGAcnts(0))
                        Next
                    End If
                    If CreditGAcnts.Count = 1 Then
                        For Each ld As LQ In jsDebit
                            SetJCA(ld, CreditGAcnts(0))
                        Next
                    End If
                End If
            Next
            ' Reached after all periods, including ones skipped by Continue For.
            lqs.PostRevision()
        End Sub
        ''' <summary>
        ''' Runs the same matching on the lines of a J object in memory, comparing SAmount. Unlike
        ''' ProcessLQ, it always clears the column first, saves nothing itself, and logs any
        ''' exception instead of raising it.
        ''' </summary>
        Friend Shared Sub ProcessJE(ByVal _J As J)
            Try
                If Not NeedJCAProcessing() Then Return
                'Reset OLD GJA
                For Each ln As JLine In _J.Lines
                    SetJCA(ln, String.Empty, True)
                    ln._Touched = False
                Next
                Dim prds As List(Of String) = _J.Periods
                For Each prd As String In prds
                    Dim jsDebit As List(Of JLine) = (From L As JLine In _J.Lines
                                                     Where L.Period.Equals(prd) AndAlso
                                                         L.D_C.Equals("D", StringComparison.OrdinalIgnoreCase) AndAlso
                                                         L.AccntInfo().AccntType <> "M" Order By L.Treference, L.JrnalLine).ToList

                    Dim jsCredit As List(Of JLine) = (From L As JLine In _J.Lines
                                                Where L.Period.Equals(prd) AndAlso
                                                    L.D_C.Equals("C", StringComparison.OrdinalIgnoreCase) AndAlso
                                                     L.AccntInfo().AccntType <> "M" Order By L.Treference, L.JrnalLine).ToList
                    Dim debitGAcnts As List(Of String) = (From L As JLine In jsDebit Select L.AccntCode).Distinct.ToList
                    Dim CreditGAcnts As List(Of String) = (From L As JLine In jsCredit Select L.AccntCode).Distinct.ToList
                    If debitGAcnts.Count = 0 OrElse CreditGAcnts.Count = 0 Then Continue For

                    If debitGAcnts.Count = 1 AndAlso CreditGAcnts.Count = 1 Then
                        'Simple Case. Your partner is the only one
                        For Each li As JLine In jsCredit
                            SetJCA(li, debitGAcnts(0))
                        Next
                        For Each li As JLine In jsDebit
                            SetJCA(li, CreditGAcnts(0))
                        Next

                    Else
                        'More complicate case, multiple choice
                        'Step 1   Having exact Treference match, and using exact Amount math
                        For Each ldebit As JLine In jsDebit
                            Dim refc = ldebit.Treference
                            For Each lCredit As JLine In (From li As JLine In jsCredit
                                                       Where li.Treference = refc AndAlso Not li._Touched)
                                ' Lines pair only when their SAmount values sum to exactly zero,
                                ' so a partial amount never matches in step 1.
                                If (lCredit.SAmount + ldebit.SAmount) = 0 Then
                                    SetJCA(ldebit, lCredit.AccntCode)
                                    SetJCA(lCredit, ldebit.AccntCode)
                                    Exit For
                                End If
                            Next
                        Next
                        ' Step 2  (Prerequisite, everything in the same period)
                        ' Exist on Debit/Credit exact 1 non-match entry the others matched perfectly.
                        ' Check if there is some line where we could assign a not yet matched credit account
                        Dim partnerG_NoAmout_Available As List(Of String) = (From L As JLine In jsCredit
                                                                            Where Not L._Touched
                                                                            Select L.AccntCode).Distinct.ToList

                        Dim G_NoAmout_Available As List(Of String) = (From L As JLine In jsDebit
                                                                  Where Not L._Touched
                                                                  Select L.AccntCode).Distinct.ToList


                        If partnerG_NoAmout_Available.Count = 0 AndAlso G_NoAmout_Available.Count = 0 Then Continue For
                        If partnerG_NoAmout_Available.Count = 1 AndAlso G_NoAmout_Available.Count = 1 Then
                            'very simple. Good case: only one Choice for both side 
                            For Each l1 As JLine In jsCredit
                                If Not l1._Touched Then
                                    SetJCA(l1, G_NoAmout_Available(0))
                                End If
                            Next
                            For Each l1 As JLine In jsDebit
                                If Not l1._Touched Then
                                    SetJCA(l1, partnerG_NoAmout_Available(0))
                                End If
                            Next
                        End If

                        ' Lines already assigned in steps 1 and 2 keep their values here, because
                        ' SetJCA is called without ClearOldValue.
                        If debitGAcnts.Count = 1 Then
                            For Each ld As JLine In jsCredit
                                SetJCA(ld, debitGAcnts(0))
                            Next
                        End If
                        If CreditGAcnts.Count = 1 Then
                            For Each ld As JLine In jsDebit
                                SetJCA(ld, CreditGAcnts(0))
                            Next
                        End If
                    End If
                Next


            Catch ex As Exception
                TextLogger.Log(ex)
            End Try
        End Sub
        ''' <summary>
        ''' Processes journals JFrom to JTo inclusive through ProcessLQ and returns a report with
        ''' one line per journal. JTo 0 means only JFrom. If JFrom is greater than JTo, the loop
        ''' runs zero times and the result is empty.
        ''' </summary>
        Public Shared Function ProcessRange(ByVal JFrom As Integer,
                                            ByVal JTo As Integer,
                                            ByVal ResetOldValueFirst As Boolean) As String
            If JTo = 0 Then JTo = JFrom
            Dim sb As New Text.StringBuilder
            For jNo As Integer = JFrom To JTo
                Try
                    ProcessLQ(jNo, ResetOldValueFirst)
                    ' Also appended when ProcessLQ returned early because processing is off or the
                    ' journal does not exist.
                    sb.AppendFormat("... JCA processed journal {0}", jNo)
                    sb.AppendLine()
                Catch ex As Exception
                    sb.AppendFormat("... JCA processing journal {0} failed", jNo)
                    sb.AppendLine()

                    TextLogger.Log("JCA Processing for journal {0} failed. Detail belows.", jNo)
                    TextLogger.Log(ex)
                End Try


            Next
            Return sb.ToString
        End Function
        ''' <summary>
        ''' Runs the same matching on the lines of a JI, which it enumerates directly. The reset
        ''' runs before the NeedJCAProcessing check; with an empty holder SetJCA writes nothing, so
        ''' the reset only toggles _Touched.
        ''' </summary>
        Friend Shared Sub ProcessJI(ByVal _JI As JI)
            Try
                'Reset OLD GJA
                For Each ln As JILine In _JI
                    SetJCA(ln, String.Empty, True)
                    ln._Touched = False
                Next
                Dim prds As List(Of String) = _JI.Periods
                For Each prd As String In prds
                    ' Checked inside the loop, so when processing is off it ends the whole method
                    ' on the first period; with no periods it is never reached.
                    If Not NeedJCAProcessing() Then Return
                    Dim jsDebit As List(Of JILine) = (From L As JILine In _JI
                                                     Where L.Period.Equals(prd) AndAlso
                                                         L.D_C.Equals("D", StringComparison.OrdinalIgnoreCase) AndAlso
                                                         L.AccntInfo().AccntType <> "M" Order By L.Treference, L.JrnalLine).ToList

                    Dim jsCredit As List(Of JILine) = (From L As JILine In _JI
                                                Where L.Period.Equals(prd) AndAlso
                                                    L.D_C.Equals("C", StringComparison.OrdinalIgnoreCase) AndAlso
                                                     L.AccntInfo().AccntType <> "M" Order By L.Treference, L.JrnalLine).ToList
                    Dim debitGAcnts As List(Of String) = (From L As JILine In jsDebit Select L.AccntCode).Distinct.ToList
                    Dim CreditGAcnts As List(Of String) = (From L As JILine In jsCredit Select L.AccntCode).Distinct.ToList
                    If debitGAcnts.Count = 0 OrElse CreditGAcnts.Count = 0 Then Continue For

                    If debitGAcnts.Count = 1 AndAlso CreditGAcnts.Count = 1 Then
                        'Simple Case. Your partner is the only one
                        For Each li As JILine In jsCredit
                            SetJCA(li, debitGAcnts(0))
                        Next
                        For Each li As JILine In jsDebit
                            SetJCA(li, CreditGAcnts(0))
                        Next

                    Else
                        'More complicate case, multiple choice
                        'Step 1   Having exact Treference match, and using exact Amount math
                        For Each ldebit As JILine In jsDebit
                            Dim refc = ldebit.Treference
                            For Each lCredit As JILine In (From li As JILine In jsCredit
                                                       Where li.Treference = refc AndAlso Not li._Touched)
                                ' As in ProcessJE, the pair must cancel exactly on SAmount.
                                If (lCredit.SAmount + ldebit.SAmount) = 0 Then
                                    SetJCA(ldebit, lCredit.AccntCode)
                                    SetJCA(lCredit, ldebit.AccntCode)
                                    Exit For
                                End If
                            Next
                        Next
                        ' Step 2  (Prerequisite, everything in the same period)
                        ' Exist on Debit/Credit exact 1 non-match entry the others matched perfectly.
                        ' Check if there is some line where we could assign a not yet matched credit account
                        Dim partnerG_NoAmout_Available As List(Of String) = (From L As JILine In jsCredit
                                                                            Where Not L._Touched
                                                                            Select L.AccntCode).Distinct.ToList

                        Dim G_NoAmout_Available As List(Of String) = (From L As JILine In jsDebit
                                                                  Where Not L._Touched
                                                                  Select L.AccntCode).Distinct.ToList

                        If partnerG_NoAmout_Available.Count = 0 AndAlso G_NoAmout_Available.Count = 0 Then Continue For
                        If partnerG_NoAmout_Available.Count = 1 AndAlso G_NoAmout_Available.Count = 1 Then
                            'very simple. Good case: only one Choice for both side 
                            For Each l1 As JILine In jsCredit
                                If Not l1._Touched Then
                                    SetJCA(l1, G_NoAmout_Available(0))
                                End If
                            Next
                            For Each l1 As JILine In jsDebit
                                If Not l1._Touched Then
                                    SetJCA(l1, partnerG_NoAmout_Available(0))
                                End If
                            Next
                        End If

                        ' Fills only the columns still empty, so step 1 and step 2 assignments are
                        ' kept.
                        If debitGAcnts.Count = 1 Then
                            For Each ld As JILine In jsCredit
                                SetJCA(ld, debitGAcnts(0))
                            Next
                        End If
                        If CreditGAcnts.Count = 1 Then
                            For Each ld As JILine In jsDebit
                                SetJCA(ld, CreditGAcnts(0))
                            Next
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Errors are logged, not rethrown, and lines assigned before the failure keep
                ' their values.
                TextLogger.Log(ex)
            End Try
        End Sub
    End Class

End Namespace
