' Evaluates formula strings against a line's variables and decides how stock allocation applies to
' a line. getValue feeds a line into one shared Evaluator for the length of a single parse.
' GetStatus derives a status code from two inputs: the allocation rule returned by the IARule
' overloads and the movement type's PrintDoc flag.
Imports velvatix.Helper
Namespace PI
Public Class ICContext
    ''' <summary>
    ''' One evaluator is shared by every call, which is why getValue adds and removes each line's
    ''' functions around its parse.
    ''' </summary>
    Private Shared _ev As New Evaluator(eParserSyntax.MathParser, False)

    Public Shared Function getValue(ByVal ValCode As String, ByRef line As iVariableBag) As Decimal
        Try
            _ev.AddEnvironmentFunctions(line)
            ' Any failure in adding, parsing or converting makes the result 0; the Finally still
            ' removes the line's functions so they do not carry into the next evaluation.
            getValue = CDec(_ev.Parse(ValCode).value)
        Catch ex As Exception
            getValue = 0
        Finally
            _ev.RemoveEnvironmentFunctions(line)
        End Try
    End Function

    Public Shared Function GetStatus(ByRef line As MLine) As String
        ' NoIA with PrintDoc gives "00" and NoIA without it gives "80"; any other rule gives "05"
        ' or "85" in the same way.
        If IARule(line) = CYTERIA.BO.PI.IARule.NoIA Then
            If line.MvmntTypeInfo.PrintDoc Then
                Return "00"
            Else
                Return "80"
            End If
        Else
            If line.MvmntTypeInfo.PrintDoc Then
                Return "05"
            Else
                Return "85"
            End If
        End If
    End Function

    Public Shared Function GetStatus(ByRef line As MILine) As String
        If IARule(line) = CYTERIA.BO.PI.IARule.NoIA Then
            If line.MvmntTypeInfo.PrintDoc Then
                Return "00"
            Else
                Return "80"
            End If
        Else
            If line.MvmntTypeInfo.PrintDoc Then
                Return "05"
            Else
                Return "85"
            End If
        End If
    End Function

    Public Shared Function IARule(ByVal line As PI.MLine) As IARule
        If line Is Nothing Then
            Return CYTERIA.BO.PI.IARule.NoIA
        End If
        ' A line with RiInd "I" whose movement type sets ManualAlloc is manual regardless of the
        ' item's method. Otherwise the item's letter decides, and an unrecognised letter falls
        ' back to the default method from BDInfo.
        If line.RiInd = "I" AndAlso line.MvmntTypeInfo.ManualAlloc Then
            Return CYTERIA.BO.PI.IARule.Manual
        Else
            Select Case line.ItemInfo.AllocMeth.ToUpper()
                Case "F"
                    Return CYTERIA.BO.PI.IARule.FIFO
                Case "L"
                    Return CYTERIA.BO.PI.IARule.LIFO
                Case "X", "E"
                    Return CYTERIA.BO.PI.IARule.FEFO
                Case "M"
                    Return CYTERIA.BO.PI.IARule.Manual
                Case Else
                    Return BDInfo.GetBDInfo.AllocMeth
            End Select
        End If
    End Function

    Public Shared Function IARule(ByVal line As PI.MILine) As IARule
        If line Is Nothing Then
            Return CYTERIA.BO.PI.IARule.NoIA
        End If
        If line.RiInd = "I" AndAlso line.MvmntTypeInfo.ManualAlloc Then
            Return CYTERIA.BO.PI.IARule.Manual
        Else
            ' Unlike the MLine overload, the letter is not upper-cased, so a lowercase "f" takes
            ' the BDInfo default here.
            Select Case line.ItemInfo.AllocMeth
                Case "F"
                    Return CYTERIA.BO.PI.IARule.FIFO
                Case "L"
                    Return CYTERIA.BO.PI.IARule.LIFO
                Case "X", "E"
                    Return CYTERIA.BO.PI.IARule.FEFO
                Case "M"
                    Return CYTERIA.BO.PI.IARule.Manual
                Case Else
                    Return BDInfo.GetBDInfo.AllocMeth
            End Select
        End If
    End Function

    Public Shared Function IARule(ByVal line As PI.IA) As IARule
        If line Is Nothing Then
            Return CYTERIA.BO.PI.IARule.NoIA
        End If
        If line.RiInd = "I" AndAlso line.MvmntTypeInfo.ManualAlloc Then
            Return CYTERIA.BO.PI.IARule.Manual
        Else
            ' The item's method comes from a lookup by item code in IRInfoList rather than from
            ' the line.
            Select Case PB.IRInfoList.GetIRinfo(line.ItemCode).AllocMeth
                Case "F"
                    Return CYTERIA.BO.PI.IARule.FIFO
                Case "L"
                    Return CYTERIA.BO.PI.IARule.LIFO
                Case "X", "E"
                    Return CYTERIA.BO.PI.IARule.FEFO
                Case "M"
                    Return CYTERIA.BO.PI.IARule.Manual
                Case Else
                    Return BDInfo.GetBDInfo.AllocMeth
            End Select
        End If
    End Function
End Class
End Namespace
