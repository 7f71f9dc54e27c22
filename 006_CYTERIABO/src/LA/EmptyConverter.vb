Namespace LA
''' <summary>
''' Do-nothing ICurrencyConverter. Both conversions, DefaultRate and SpotRate return 0 and
''' CurrencyCode is empty, so 150 converted at rate 1.2 becomes 0 in either direction.
''' </summary>
<Serializable()> Public Class EmptyConverter
    Implements ICurrencyConverter
    ''' <summary>
    ''' Implements the converter contract with fixed results: each method ignores its arguments and
    ''' returns zero or an empty string, so callers get the same answer whatever amounts or rates
    ''' they pass. Only the constructor touches the stored code.
    ''' </summary>
    Private _convCode As String = String.Empty
    Public Function Convert2BaseAmount(ByVal otherAmount As Decimal, ByVal spotRate As Decimal) As Decimal Implements ICurrencyConverter.Convert2BaseAmount
        Return 0
    End Function

    Public Function Convert2OtherAmount(ByVal BaseAmount As Decimal, ByVal spotRate As Decimal) As Decimal Implements ICurrencyConverter.Convert2OtherAmount
        Return 0
    End Function

    Public Function CurrencyCode() As String Implements ICurrencyConverter.CurrencyCode
        Return String.Empty
    End Function

    Public Function DefaultRate() As Decimal Implements ICurrencyConverter.DefaultRate
        Return 0
    End Function

    ''' <summary>
    ''' Returns 0 for any pair, such as 100 and 120, instead of working out a rate from the two
    ''' amounts.
    ''' </summary>
    Public Function SpotRate(ByVal BaseAmount As Decimal, ByVal otherAmount As Decimal) As Decimal Implements ICurrencyConverter.SpotRate
        Return 0
    End Function
    ''' <summary>
    ''' Stores the given code exactly as passed, including Nothing.
    ''' </summary>
    Public Sub New(ByVal convCode As String)
        _convCode = convCode
    End Sub
End Class
End Namespace
