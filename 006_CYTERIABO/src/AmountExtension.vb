''' <summary>
''' Extension methods that round a Decimal to a place count taken from elsewhere: the context's
''' general or business setting, or the DecPlaces of the record found by a conversion code.
''' </summary>
Public Module AmountExtension
    <System.Runtime.CompilerServices.Extension()> _
    Public Function RoundBA(ByVal FloatValue As Decimal) As Decimal
        ' Math.Round on a Decimal rounds midpoints to even, so 2.345 at two places gives 2.34 and
        ' 2.355 gives 2.36.
        Return Math.Round(FloatValue, velvatix.Helper.Context.velvatixContext.DecimalPlaces)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function RoundBV(ByVal FloatValue As Decimal) As Decimal
        Return Math.Round(FloatValue, velvatix.Helper.Context.velvatixContext.DecimalPlaces_Business)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function RoundOA(ByVal FloatValue As Decimal, ByVal ConvCode As String) As Decimal
        Dim cn As CYTERIA.BO.LA.CNInfo = CYTERIA.BO.LA.CNInfoList.GetCNInfo(ConvCode)
        Return Math.Round(FloatValue, cn.DecPlaces)
    End Function
End Module
