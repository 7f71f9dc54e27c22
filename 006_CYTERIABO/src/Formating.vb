''' <summary>
''' Formats an amount with the format pattern that LA.CNInfo.getFormatString returns for the
''' conversion code.
''' </summary>
Friend Module Formating
    Public Function ToOtherAmountString(ByVal pOtherAmount As Decimal, ByVal pConvCode As String) As String
        Return String.Format("{0:" & LA.CNInfo.getFormatString(pConvCode) & "}", pOtherAmount)
    End Function
End Module
