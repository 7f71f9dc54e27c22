Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices
Imports velvatix.Helper.StrUtilities
Imports velvatix.Helper.Context

Public Module Str

    <Runtime.CompilerServices.Extension()> _
    Public Sub Fill(ByRef DB_Str As String, StartFillingAt As Integer, FillingLen As Integer, DataStr As String, Optional ByVal filler As Char = " "c)
        If FillingLen = 0 Then Exit Sub
        ' StartFillingAt is 1-based. The string is first padded with spaces, not with filler, so
        ' the whole field lies inside it. For example, with "ABCDEF", start 3, length 2 and data
        ' "X": padLen = max(4, 6) = 6, so no padding is added. Removing 2 characters at index 2
        ' gives "ABEF", and inserting "X " gives "ABX EF".
        Dim padLen As Integer = Math.Max(StartFillingAt + FillingLen - 1, DB_Str.Length)
        DB_Str = DB_Str.PadRight(padLen)
        Dim FillingLenActual As Integer = Math.Min(DB_Str.Length - StartFillingAt + 1, FillingLen)
        DB_Str = DB_Str.Remove(StartFillingAt - 1, FillingLenActual)
        ' Null or empty data fills the field entirely with filler, and data longer than the field
        ' is cut to its length.
        DB_Str = DB_Str.Insert(StartFillingAt - 1, Fit(Nz(DataStr, String.Empty), FillingLenActual, filler))

    End Sub
    'July 23, 2007
    Private Function Fit(Str As String, len As Integer, Optional ByVal filler As Char = " "c) As String
        Return Str.PadRight(len, filler).Substring(0, len)
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function FitRight(Str As String, len As Integer, Optional ByVal filler As Char = " "c) As String
        ' Left-aligns in a fixed width: pads on the right, then keeps the first len characters.
        Return Str.PadRight(len, filler).Substring(0, len)
    End Function
    <Runtime.CompilerServices.Extension()>
    Public Function FitLeft(Str As String, len As Integer, Optional ByVal filler As Char = " "c) As String
        ' Right-aligns by padding on the left, but an over-long value still keeps its leftmost len
        ' characters, e.g. "12345" at width 3 gives "123".
        Return Str.PadLeft(len, filler).Substring(0, len)
    End Function

    ' 0..01: 23rd; 23rd1; DTL001; IMG01
    ' 0..01: DTL1, IMG1
    <Runtime.CompilerServices.Extension()> _
    Public Function GuessNextString(CurrentStr As String) As String
        ' RightToLeft makes this the last run of digits, so in "23rd1" only the final 1 is
        ' incremented.
        Dim MatchedStr As Match = Regex.Match(CurrentStr, "[0-9]+", RegexOptions.RightToLeft)
        If MatchedStr.Success Then
            Dim value As Decimal = CDec(MatchedStr.Value) + 1D
            ' Keeps the original width with leading zeros and widens only on carry. "DTL009" gives
            ' 10 at width 3, format "000", result "DTL010", while "IMG99" gives "IMG100". Decimal
            ' lets digit runs longer than Integer allows be incremented.
            Dim toLen As Integer = Math.Max(MatchedStr.Value.Length, value.ToString.Length)
            Dim nextStr As String = String.Format("{0:" & "0".FitLeft(toLen, "0"c) & "}", value)
            Return CurrentStr.Remove(MatchedStr.Index, MatchedStr.Length).Insert(MatchedStr.Index, nextStr)
        Else
            ' With no digits a 1 is appended, so "DTL" becomes "DTL1".
            Return CurrentStr + "1"
        End If
    End Function
    'Add 2009Oct14
    Public Function getDCFormat() As String
        ' Three-section format: positive values get a D suffix, negative values a C suffix without
        ' a minus, and zero shows "-". The number of decimals follows DecimalPlaces on each call.
        Return "#,###." & "".PadRight(velvatixContext.DecimalPlaces, "0"c) & "D;#,###." & "".PadRight(velvatixContext.DecimalPlaces, "0"c) & "C;-"
    End Function

End Module
