Namespace PB
''' <summary>
''' Module constants are implicitly Shared, so code importing PB can use them by bare name.
''' </summary>
Public Module Misc
    'IB Price types
    Public Const COST_LAT As String = "LAT"
    Public Const COST_BPC As String = "BPC"
    Public Const COST_IR4 As String = "IR4"
    Public Const COST_IR3 As String = "IR3"
    Public Const COST_IR2 As String = "IR2"
    Public Const COST_IR1 As String = "IR1"
    Public Const COST_AVE As String = "AVE"
    Public Const COST_STD As String = "STD"
    Public Const COST_C1 As String = "C1"
    Public Const COST_C2 As String = "C2"
    Public Const COST_C3 As String = "C3"
    ''' <summary>
    ''' These reuse the STD, AVE and LAT suffixes of the COST_ codes, prefixed with IR.
    ''' </summary>
    Public Const IR_STD As String = "IRSTD"
    Public Const IR_AVE As String = "IRAVE"
    Public Const IR_LAT As String = "IRLAT"

    ''' <summary>
    ''' String codes V1 to V3, separate from the price types.
    ''' </summary>
    Public Const M_VALUE1 As String = "V1"
    Public Const M_VALUE2 As String = "V2"
    Public Const M_VALUE3 As String = "V3"

End Module
End Namespace
