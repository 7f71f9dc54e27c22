' Converts decimal amounts to words and defines an argument type for command events. ToWord_VN
' slices a fixed-format 15-character digit string into five 3-character groups and builds each
' group's words from two fixed-width lookup strings. The English entry points all delegate to SAY,
' which names the integer part three digits at a time through GetHundreds, GetTens and GetDigit
' and names the two-digit fraction through GetTens. Both paths append the caller's unit and
' sub-unit names. velvatixCmdArgs is a serializable EventArgs carrying a shortcut string plus an
' optional ID, object and preset key/value pairs.
Imports ZaltaVan

Public Module Number2Word
    Public Function ToWord_VN(ByVal SOTIEN As Decimal, ByVal unit As String, subcur As String) As String
        Dim Wrd As String

        Try
            Dim j, k As Integer
            Dim mc As String
            Dim zero As String
            Dim tp As String
            Dim ch As String
            Dim t As Double
            Dim flg As String
            Dim tensDigit As String
            Dim unitDigit As String
            Dim tr As String
            Dim pri As String
            Dim gh As String
            Dim words As String
            Dim h As Integer
            Dim bi As Double

            words = String.Empty
            ' The unit is padded or cut to exactly 5 characters so that, with a trailing space, it
            ' fills one 6-character field of mc.
            zero = Left(unit & "     ", 5)

            If SOTIEN = 0 Then
                words = "Khoâng " & zero

            ElseIf Math.Abs(SOTIEN) > 999999999999.99 Then
                words = "Soá quaù lôùn"

            Else
                If SOTIEN < 0 Then
                    words = "AÂm "
                Else
                    words = ""
                End If
                ' For example, 1234.5 becomes "000000001234.50": groups k=1..4 are "000", "000",
                ' "001" and "234", and group k=5 is ".50", the fraction.
                tr = String.Format("{0:000000000000.00}", Math.Abs(SOTIEN))

                tr = Microsoft.VisualBasic.Right(tr.PadLeft(15, CType(" ", Char)), 15)
                ' Five groups of three 6-character fields: field j of group k starts at
                ' (k-1)*18+j*6-5. The third field is the label written after a group, and for
                ' group 4 it is the padded unit; group 5 is only 12 characters, so its third field
                ' reads as "".
                mc = "Traêm Möôi  Tyû   Traêm Möôi  TrieäuTraêm Möôi  Ngaøn Traêm Möôi  " & zero & " Traêm Möôi  "
                ' Nine 5-character words for digits 1 to 9, picked at offset t*5-4.
                pri = "Moät Hai  Ba   Boán Naêm Saùu Baûy Taùm Chín "
                For k = 1 To 5
                    tp = Mid(tr, k * 3 - 2, 3)
                    If tp <> "   " Then
                        ch = ""
                        Select Case tp
                            Case "000"
                                ' An all-zero group adds nothing, except group 4, which still
                                ' emits the unit so the unit appears even when the last three
                                ' integer digits are zero.
                                If k = 4 Then
                                    ch = " " & zero & " "
                                Else
                                    ch = ""
                                End If
                            Case ".00"
                                ch = "chaün"
                            Case Else
                                flg = Left(tp, 1)
                                tensDigit = Mid(tp, 2, 1)
                                unitDigit = Right(tp, 1)
                                ' bi is the whole integer part; at 99 or below, a leading zero
                                ' hundreds digit contributes nothing.
                                bi = Val(Left(tr, 12))
                                ch = " "
                                For j = 1 To 3
                                    gh = ""
                                    t = Val(Mid(tp, j, 1))
                                    If t > 0 Then
                                        ' A non-zero digit gives its digit word followed by the
                                        ' field for its position in the group.
                                        gh = Trim(Mid(pri, t * 5 - 4, 5)) & " " & Trim(Mid(mc, (k - 1) * 18 + j * 6 - 5, 6)) & " "
                                        ' Each Case expression is a bitwise And of j with Boolean
                                        ' comparisons (True is -1), so it equals j only when every
                                        ' comparison holds and equals 0 otherwise; it works as a
                                        ' combined "j = n and condition" test.
                                        Select Case j
                                            Case 2 And t = 1
                                                gh = " Möôøi "
                                            Case 3 And t = 5 And tensDigit <> " " And tensDigit <> "0"
                                                gh = "l" & Mid(gh, 2)
                                        End Select
                                    Else
                                        Select Case j
                                            Case 1 And t = 0 And bi <= 99
                                                gh = ""
                                            Case 1 And t = 0 And tensDigit <> "0" And k = 4
                                                gh = " khoâng " & Trim(Mid(mc, (k - 1) * 18 + j * 6 - 5, 6)) & " "
                                            Case 1 And t = 0 And tp <> "0  " And unitDigit <> "0"
                                                ' Both sides of this Or reduce to k = 4, so the
                                                ' replacement text applies only in the units group.
                                                If (tensDigit <> "0" And k = 4) Or tensDigit = "0" And k = 4 Then gh = " khoâng " & Trim(Mid(mc, (k - 1) * 18 + j * 6 - 5, 6)) & " "
                                            Case 2 And t = 0 And unitDigit <> "0"
                                                If (flg >= "1" And flg <= "9") Or flg = "0" And k = 4 Then gh = " leû "
                                            Case 3 And t = 0 And tp <> "  0"
                                                gh = Trim(Mid(mc, (k - 1) * 18 + j * 6 - 5, 6)) & " "
                                        End Select
                                    End If
                                    ch = ch & gh
                                Next j
                                ' flg is "." only for group 5, so the sub-currency name follows
                                ' the fraction words.
                                If flg = "." Then ch &= subcur
                        End Select
                        ' The comparison ignores case, and the Mid statement overwrites only the
                        ' first match with text of the same length (9 characters), so the rest of
                        ' the string does not shift.
                        h = InStr(1, ch, "Möôi moät", CompareMethod.Text)
                        If h > 0 Then
                            Mid(ch, h, 9) = "Möôi moát"
                        End If
                        words &= ch
                    End If
                Next k
            End If
            ' Capitalises only the first character of the trimmed result.
            Wrd = UCase(Left(words.Trim, 1)) & Mid(words.Trim, 2)
        Catch ex As Exception

            ' Any exception during the conversion yields this fallback text with the amount
            ' instead of throwing.
            Wrd = "Cannot evaluate " & SOTIEN

        End Try
        Return Wrd
    End Function

    Public Function ToWord_EN(ByVal number As Decimal, unit As String, subcur As String) As String
        Return SAY(number, unit, subcur, False)
    End Function

    Public Function ToWordUSD_EN(ByVal number As Decimal) As String
        Return SAY(number, "Dollar", "Cent", False)
    End Function

    Public Function ToWordVND_EN(ByVal number As Decimal) As String
        Return SAY(number, "Dong", "Xu", True)
    End Function

    Private Function SAY(ByVal Number As Decimal, ByVal Unit As String, ByVal SubUnit As String, NoFlural As Boolean) As String
        Dim fixedLenNumber As String
        Dim Result As String
        Dim decimnumeric As String
        Dim decimpoint As Integer
        Dim Pointer As Integer

        Result = String.Empty
        decimnumeric = String.Empty
        ' Slots 2 to 5 are named, while slot 1 stays Nothing, which concatenates as "", so the
        ' lowest three digits get no group suffix.
        Dim NumGroupNaming(9) As String 'Array for number triads in thousands, millions, etc.

        NumGroupNaming(2) = " " & "Thousand" & " "
        NumGroupNaming(3) = " " & "Million" & " "
        NumGroupNaming(4) = " " & "Billion" & " "
        NumGroupNaming(5) = " " & "Trillion" & " "

        ' "#.##" rounds to two decimals and drops trailing zeros, e.g. 1234.5 gives "1234.5".
        fixedLenNumber = String.Format("{0:#.##}", Math.Abs(Number))
        decimpoint = InStr(fixedLenNumber, ".")
        If decimpoint > 0 Then
            ' The fraction is padded to two digits, so "5" becomes "50" and GetTens gives "Fifty
            ' ".
            decimnumeric = GetTens(Left((Mid$(fixedLenNumber, decimpoint + 1)) & "00", 2))
            fixedLenNumber = Trim(Left(fixedLenNumber, decimpoint - 1))
        End If

        Dim holder As String

        Pointer = 1

        ' Takes three digits at a time from the right. For 1234, "234" gives "Two Hundred Thirty
        ' Four" with no suffix, then "1" gives "One" plus " Thousand ", prepended in front.
        Do While fixedLenNumber <> ""
            holder = GetHundreds(Microsoft.VisualBasic.Right(fixedLenNumber, 3))
            ' A zero group returns "" from GetHundreds, so it is skipped along with its group
            ' name.
            If holder <> "" Then Result = holder & NumGroupNaming(Pointer) & Result
            If Microsoft.VisualBasic.Len(fixedLenNumber) > 3 Then
                fixedLenNumber = Microsoft.VisualBasic.Left(fixedLenNumber, Microsoft.VisualBasic.Len(fixedLenNumber) - 3)
            Else
                fixedLenNumber = ""
            End If
            Pointer = Pointer + 1
        Loop

        Select Case Result
            Case ""

                Result = ""
            ' An integer part of exactly one keeps the singular unit and no plural suffix.
            Case "One"

                Result = "One " & Unit
            Case Else

                ' Keeps the first letter, lowercases the rest and appends the unit, e.g. "One
                ' thousand two hundred thirty four Dollar"; the "s" is added unless NoFlural is
                ' set.
                Result = Microsoft.VisualBasic.Mid(Result, 1, 1) & Microsoft.VisualBasic.LCase(Microsoft.VisualBasic.Mid(Result, 2, Microsoft.VisualBasic.Len(Result) - 1)) + " " + Unit
                If Not NoFlural Then Result = Result + "s"
        End Select

        ' No fraction just closes the sentence with "."; exactly one sub-unit is singular and gets
        ' " and " only when an integer part exists.
        Select Case decimnumeric
            Case ""

                decimnumeric = "."
            Case "One"

                decimnumeric = If(Result = "", "", " and ") + "One " + SubUnit + "."
            Case Else

                ' With no integer part, the fraction is capitalised and the sub-unit stays
                ' singular. Otherwise it is lowercased after " and " and made plural unless
                ' NoFlural, e.g. " and fifty  Cents." for 1234.5.
                If Result = "" Then
                    decimnumeric = Microsoft.VisualBasic.Mid(decimnumeric, 1, 1) & Microsoft.VisualBasic.LCase(Microsoft.VisualBasic.Mid(decimnumeric, 2, Microsoft.VisualBasic.Len(decimnumeric) - 1)) & " " + SubUnit + "."
                Else
                    decimnumeric = " and " & Microsoft.VisualBasic.LCase(decimnumeric) & " " & SubUnit
                    decimnumeric = decimnumeric & If(NoFlural, ".", "s.")
                End If
        End Select

        ' The sign comes from the original Number because only its absolute value was formatted.
        If Number < 0 Then Return "Minus " & Result & decimnumeric
        Return Result & decimnumeric

    End Function

    Private Function GetHundreds(ByVal MyNumber As String) As String
        Dim Result As String
        Result = String.Empty

        ' A zero group returns "", which lets SAY omit its group name.
        If Microsoft.VisualBasic.Val(MyNumber) = 0 Then Return Result

        ' Left-pads short leftmost groups, e.g. "1" becomes "001".
        MyNumber = Microsoft.VisualBasic.Right("000" & MyNumber, 3)

        If Microsoft.VisualBasic.Mid(MyNumber, 1, 1) <> "0" Then
            Result = GetDigit(Microsoft.VisualBasic.Mid(MyNumber, 1, 1)) & " Hundred "
        End If

        ' A non-zero tens digit sends both last digits to GetTens, which also covers ten to
        ' nineteen; otherwise only the units digit is named.
        If Microsoft.VisualBasic.Mid(MyNumber, 2, 1) <> "0" Then
            Result = Result & GetTens(Microsoft.VisualBasic.Mid(MyNumber, 2))
        Else

            Result = Result & GetDigit(Microsoft.VisualBasic.Mid(MyNumber, 3))

        End If
        GetHundreds = Result
    End Function

    Private Function GetTens(ByVal TensText As String) As String
        Dim Result As String
        Result = String.Empty

        Result = ""

        ' A leading 1 selects a teen word from the whole two-digit value. Otherwise a tens word
        ' with a trailing space is followed by the units digit, e.g. "45" gives "Forty Five" and
        ' "05" gives "Five".
        If Microsoft.VisualBasic.Val(Microsoft.VisualBasic.Left(TensText, 1)) = 1 Then

            Select Case Microsoft.VisualBasic.Val(TensText)
                Case 10
                    Result = "Ten"
                Case 11
                    Result = "Eleven"
                Case 12
                    Result = "Twelve"
                Case 13
                    Result = "Thirteen"
                Case 14
                    Result = "Fourteen"
                Case 15
                    Result = "Fifteen"
                Case 16
                    Result = "Sixteen"
                Case 17
                    Result = "Seventeen"
                Case 18
                    Result = "Eighteen"
                Case 19
                    Result = "Nineteen"
                Case Else

            End Select
        Else

            Select Case Microsoft.VisualBasic.Val(Microsoft.VisualBasic.Left(TensText, 1))
                Case 2

                    Result = "Twenty "

                Case 3

                    Result = "Thirty "

                Case 4

                    Result = "Forty "

                Case 5

                    Result = "Fifty "

                Case 6

                    Result = "Sixty "

                Case 7

                    Result = "Seventy "

                Case 8

                    Result = "Eighty "

                Case 9

                    Result = "Ninety "

                Case Else

            End Select
            Result = Result & GetDigit _
                   (Microsoft.VisualBasic.Right(TensText, 1))


        End If
        GetTens = Result
    End Function

    Private Function GetDigit(ByVal Digit As String) As String
        ' Digits 1 to 9 map to words; "0" or anything else gives "", so zeros add no text.
        Select Case Microsoft.VisualBasic.Val(Digit)
            Case 1
                Return "One"
            Case 2
                Return "Two"
            Case 3
                Return "Three"
            Case 4
                Return "Four"
            Case 5
                Return "Five"
            Case 6
                Return "Six"
            Case 7
                Return "Seven"
            Case 8
                Return "Eight"
            Case 9
                Return "Nine"
            Case Else
                Return ""
        End Select
    End Function
End Module


''' <summary>
''' ShortCut stays String.Empty when a constructor receives a null or empty shortcut, and ToString
''' returns it.
''' </summary>
<Serializable()> _
Public Class velvatixCmdArgs
    Inherits EventArgs
    Private _ID As String = String.Empty
    Private _shortCut As String = String.Empty
    ''' <summary>
    ''' Starts as an empty dictionary and is replaced only by the last constructor when a non-null
    ''' dictionary is passed.
    ''' </summary>
    Private _presetData As New Dictionary(Of String, String)
    Private _bo As Object = Nothing

    Public ReadOnly Property ShortCut() As String
        Get
            Return _shortCut
        End Get
    End Property

    Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal value As String)
            _ID = StrUtilities.Nz(value, String.Empty)
        End Set
    End Property

    Public ReadOnly Property BO() As Object
        Get
            Return _bo
        End Get
    End Property

    Public ReadOnly Property PresetData() As Dictionary(Of String, String)
        Get
            Return _presetData
        End Get
    End Property

    Public Sub New(ByVal ShortCut As String)
        If Not String.IsNullOrEmpty(ShortCut) Then
            _shortCut = ShortCut
        End If
    End Sub

    Public Sub New(ByVal ShortCut As String, ByVal ID As String)
        If Not String.IsNullOrEmpty(ShortCut) Then
            _shortCut = ShortCut
        End If
        If Not String.IsNullOrEmpty(ID) Then
            _ID = ID
        End If
    End Sub

    ''' <summary>
    ''' The Integer ID is converted implicitly to its string form, e.g. 42 becomes "42".
    ''' </summary>
    Public Sub New(ByVal ShortCut As String, ByVal ID As Integer)
        If Not String.IsNullOrEmpty(ShortCut) Then
            _shortCut = ShortCut
        End If
        _ID = ID
    End Sub


    Public Sub New(ByVal ShortCut As String, ByVal BO As Object)
        If Not String.IsNullOrEmpty(ShortCut) Then
            _shortCut = ShortCut
        End If
        If Not BO Is Nothing Then
            _bo = BO
        End If
    End Sub

    Public Sub New(ByVal ShortCut As String, ByVal ID As String, ByRef PresetDictionary As Dictionary(Of String, String))
        If Not String.IsNullOrEmpty(ShortCut) Then
            _shortCut = ShortCut
        End If
        If Not String.IsNullOrEmpty(ID) Then
            _ID = ID
        End If
        If Not PresetDictionary Is Nothing Then
            ' The caller's dictionary instance is stored, not copied, so later changes by the
            ' caller show through PresetData.
            _presetData = PresetDictionary
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return _shortCut
    End Function
End Class
