' Keeps running debit and credit totals for base amounts and other amounts, and reports whether a
' set of entries is balanced. Callers feed entries in with Accumulate and take them out with
' Decummulate, using either the LQ or the JLine overload. Balance is judged by whether debit plus
' credit sums to zero. ResetCummulativeSummary zeroes all four totals and then notifies listeners
' through the ResetCummulator event.
Imports velvatix.Helper

Namespace LA
<System.Serializable()> Public Class Cummulator
    ''' <summary>
    ''' Four running totals, one per side (debit, credit) for each of the base amount and the other
    ''' amount; every public figure is derived from these.
    ''' </summary>
    Private _sumDebitAmount As New SmartFloat(0D)
    Private _sumCreditAmount As New SmartFloat(0D)
    Private _sumDebitOtherAmt As New SmartFloat(0D)
    Private _sumCreditOtherAmt As New SmartFloat(0D)

    ReadOnly Property SumDebitAmount() As String
        Get
            Return _sumDebitAmount.Text
        End Get
    End Property
    ReadOnly Property SumCreditAmount() As String
        Get
            Return _sumCreditAmount.Text
        End Get
    End Property
    ReadOnly Property SumDebitOtherAmt() As String
        Get
            Return _sumDebitOtherAmt.Text
        End Get
    End Property
    ReadOnly Property SumCreditOtherAmt() As String
        Get
            Return _sumCreditOtherAmt.Text
        End Get
    End Property
    'Base Amount
    ReadOnly Property SumAmount() As String
        Get
            Return (_sumDebitAmount + _sumCreditAmount.Float).Text
        End Get
    End Property
    ReadOnly Property SumAmountDec() As Decimal
        Get
            Return _sumDebitAmount.Float + _sumCreditAmount.Float
        End Get
    End Property
    ReadOnly Property SumOtherAmt() As String
        Get
            Return (_sumDebitOtherAmt + _sumCreditOtherAmt.Float).Text
        End Get
    End Property

    ''' <summary>
    ''' The base-amount sum goes through RoundBA before the zero test, whereas isBalanceByOA
    ''' compares its unrounded sum with zero directly.
    ''' </summary>
    ReadOnly Property isBalanceByBA() As Boolean
        Get
            Return (_sumDebitAmount + _sumCreditAmount.Float).Float.RoundBA() = 0
        End Get
    End Property
    ReadOnly Property isBalanceByOA() As Boolean
        Get
            Return (_sumDebitOtherAmt + _sumCreditOtherAmt.Float).Float = 0
        End Get
    End Property

    ''' <summary>
    ''' A Nothing entry is ignored, so totals are unchanged.
    ''' </summary>
    Public Sub Accumulate(ByRef _LQ As LQ)
        If _LQ Is Nothing Then
            Return
        End If
        _sumDebitAmount.Float += _LQ.Debit
        _sumCreditAmount.Float += _LQ.Credit
        _sumDebitOtherAmt.Float += _LQ.oDebit
        _sumCreditOtherAmt.Float += _LQ.oCredit
    End Sub
    ''' <summary>
    ''' Exact inverse of the LQ Accumulate; removing an entry that was never added pushes the totals
    ''' away from their true values.
    ''' </summary>
    Public Sub Decummulate(ByRef _LQ As LQ)
        If _LQ Is Nothing Then
            Return
        End If
        _sumDebitAmount.Float -= _LQ.Debit
        _sumCreditAmount.Float -= _LQ.Credit
        _sumDebitOtherAmt.Float -= _LQ.oDebit
        _sumCreditOtherAmt.Float -= _LQ.oCredit
    End Sub
    Public Sub Accumulate(ByRef _JLine As JLine)
        If _JLine Is Nothing Then
            Return
        End If
        ' Lines whose account type is "M" are left out of every total, and Decummulate applies the
        ' same test, so a line must keep its account type between being added and being removed.
        If _JLine.AccntInfo.AccntType <> "M" Then
            _sumDebitAmount.Float += _JLine.Debit
            _sumCreditAmount.Float += _JLine.Credit
            _sumDebitOtherAmt.Float += _JLine.oDebit
            _sumCreditOtherAmt.Float += _JLine.oCredit
        End If
    End Sub
    Public Sub Decummulate(ByRef _JLine As JLine)
        If _JLine Is Nothing Then
            Return
        End If
        If _JLine.AccntInfo.AccntType <> "M" Then
            _sumDebitAmount.Float -= _JLine.Debit
            _sumCreditAmount.Float -= _JLine.Credit
            _sumDebitOtherAmt.Float -= _JLine.oDebit
            _sumCreditOtherAmt.Float -= _JLine.oCredit
        End If
    End Sub
    Public Sub ResetCummulativeSummary()
        _sumDebitAmount.Float = 0
        _sumCreditAmount.Float = 0
        _sumDebitOtherAmt.Float = 0
        _sumCreditOtherAmt.Float = 0
        ' Raised after zeroing, so handlers read totals of zero.
        RaiseEvent ResetCummulator()
    End Sub

    Public Event ResetCummulator()

    Public Function BalanceStatus() As String
        Dim L1, part1, L2, part2 As String
        L1 = SatResourceProxy.ResStr("TotalBaseAmount")
        L2 = SatResourceProxy.ResStr("TotalTransactionAmount")
        ' Yields "label=sum, Debit=d, Credit=c", followed by the same layout for other amounts
        ' after " | ".
        part1 = String.Format("{0}={1}, {2}={3}, {4}={5}", L1, SumAmount, SatResourceProxy.ResStr("Debit"), SumDebitAmount, SatResourceProxy.ResStr("Credit"), SumCreditAmount)
        part2 = String.Format("{0}={1}, {2}={3}, {4}={5}", L2, SumOtherAmt, SatResourceProxy.ResStr("Debit"), SumDebitOtherAmt, SatResourceProxy.ResStr("Credit"), SumCreditOtherAmt)
        Return part1 & " | " & part2
    End Function
End Class
End Namespace
