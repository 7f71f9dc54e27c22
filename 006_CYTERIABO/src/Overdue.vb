' Works out the overdue sanction for one CJD line of a student. The constructor first checks
' whether the student already has a transaction for the item, or for the item code with "F"
' appended. Only when no such transaction exists does it read the overdue count and rate from the
' item's IRInfo and compute a rounded sanction. The public fields then hold the result.
Imports QDBO

Imports velvatix.Helper
Imports velvatix.BO
Imports CYTERIA.BO.PB

Public Class OverDue
    Public _ItemCode As String
    Public _Overdues As Integer
    Public _Sanction As Decimal
    Public _Rate As Decimal
    Private _transactionExist As Boolean

    Private _stCode As String = String.Empty    'Student Code

    Public Sub New(ByVal line As CJDLine, ByVal stCode As String)
        _ItemCode = line.ItemCode
        _stCode = stCode
        ' Must run before CalculateOverdue, because the flag it sets decides whether any sanction
        ' is computed.
        CheckTrans()
        CalculateOverdue(line.Value04)
    End Sub

    Private Sub CheckTrans()
        Try
            Dim xml As XElement = <Script>
SELECT COUNT(*)
FROM  psmCJD{XXX} D LEFT OUTER JOIN psmCJH{XXX} M ON D.JRNAL_NO = M.JRNAL_NO AND D.ANAL_T0 = M.ANAL_T0
WHERE (M.STCODE = '<%= If(_stCode, String.Empty).Replace("'", "''") %>') AND (D.ITEM_CODE = '<%= If(_ItemCode, String.Empty).Replace("'", "''") %>' OR D.ITEM_CODE = '<%= If(_ItemCode, String.Empty).Replace("'", "''") %>F')
                         </Script>
            Dim scpt As String = xml.Value.Trim
            ' "{XXX}" is replaced by the current BE code to select that BE's CJD and CJH tables,
            ' and single quotes in the values are doubled.
            scpt = scpt.Replace("{XXX}", Context.velvatixContext.CurrentBECode)
            _transactionExist = SQLCommander.GetScalarInteger(scpt, "") > 0
        Catch ex As Exception
            TextLogger.Log(ex)
            ' On a query error the transaction is treated as existing, so no sanction is charged.
            _transactionExist = True
        End Try

    End Sub

    Private Sub CalculateOverdue(ByVal LineTotal As Decimal)

        Try
            If _transactionExist Then Exit Sub

            Dim irInfo As IRInfo = CYTERIA.BO.PB.IRInfoList.GetIRinfo(_ItemCode)
            _Overdues = irInfo.OverDue
            _Rate = irInfo.OverDueRate
            If _Overdues > 0 Then
                ' For example, a LineTotal of 200 with 3 overdues at rate 5 gives 200 × 3 × 5 /
                ' 100 = 30 before RoundBA. When there are no overdues, the sanction stays 0.
                _Sanction = LineTotal * _Overdues * _Rate / 100
                _Sanction = _Sanction.RoundBA
            End If
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try

    End Sub

End Class
