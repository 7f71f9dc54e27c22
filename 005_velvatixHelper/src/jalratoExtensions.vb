Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Xml.Linq
Imports velvatix.Helper.Context
Imports velvatix.Helper.Str
Imports VB = Microsoft.VisualBasic
Public Module jalratoExtensions

    Public UsingUnicode As Boolean = False
    Public LockRefRec As Boolean = False
    
    ''' <summary>
    ''' Same patterns as in StrUtilities. Commas inside the classes are literal, so '.', ',', '/'
    ''' and '\' all separate the parts of a node code.
    ''' </summary>
    Public Const Regex_Root As String = "^[^\.,\/,\\]*(?=[\.,\/,\\]|^)"
    Public Const Regex_Leaf As String = "(?<=[\.,\/,\\]|^)[^\.,\/,\\]*$"
    Public Const Regex_Family As String = "[A-Z,a-z,0-9,_,\.,\/,\\]+(?=[\.,\/,\\])"
    Public Const Regex_Child As String = "(?<=[\.,\/,\\])[A-Z,a-z,0-9,_,\/,\\,\.]+"

#Region " Node Ext "
    <Runtime.CompilerServices.Extension()> _
    Public Function Leaf(nodeCode As String) As String
        If String.IsNullOrEmpty(nodeCode) Then Return String.Empty
        ' Returns the part after the last separator, or the whole trimmed code when there is none:
        ' "a.b.c" gives "c", and "abc" gives "abc".
        Return Regex.Match(nodeCode.Trim, Regex_Leaf).ToString
    End Function
    <Runtime.CompilerServices.Extension()> _
    Public Function Root(nodeCode As String) As String
        If String.IsNullOrEmpty(nodeCode) Then Return String.Empty
        ' Returns the part before the first separator. With no separator the lookahead can only
        ' succeed through ^ at position 0, so "abc" gives an empty string while "a.b.c" gives "a".
        Return Regex.Match(nodeCode.Trim, Regex_Root).ToString
    End Function
    <Runtime.CompilerServices.Extension()> _
    Public Function Child(nodeCode As String) As String
        If String.IsNullOrEmpty(nodeCode) Then Return String.Empty
        ' Returns everything after the first separator, e.g. "a.b.c" gives "b.c". The match stops
        ' at any character outside letters, digits, underscore and separators, such as a space.
        Return Regex.Match(nodeCode.Trim, Regex_Child).ToString
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function FormatNode(nodeCode As String) As String
        If String.IsNullOrEmpty(nodeCode) Then Return String.Empty
        ' Any asterisk collapses the whole code to "*".
        If nodeCode.Contains("*") Then Return "*"
        ' Brackets the parent and the leaf, so "a.b.c" gives "[b].[c]". With no parent only
        ' "[abc]" is returned, because BoxBracketWithDot yields an empty string for an empty
        ' parent.
        Return BoxBracketWithDot(Parent(nodeCode)) + BoxBracket(Leaf(nodeCode))
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function Family(nodeCode As String) As String
        If String.IsNullOrEmpty(nodeCode) Then Return String.Empty
        ' The greedy match backtracks to the last separator, so this is everything before it:
        ' "a.b.c" gives "a.b", and a code with no separator gives an empty string.
        Return Regex.Match(nodeCode.Trim, Regex_Family).ToString.Trim
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function hasFamily(action As String) As Boolean
        ' True when Family finds text before a separator, so a code with no separator returns
        ' False.
        Return Not String.IsNullOrEmpty(Family(action))
    End Function


    <Runtime.CompilerServices.Extension()> _
    Public Function Parent(nodeCode As String) As String
        If String.IsNullOrEmpty(nodeCode) Then Return String.Empty
        ' The leaf of the family is the segment just before the last one: "a.b.c" gives family
        ' "a.b" and parent "b".
        Dim ResultFamily = Regex.Match(nodeCode.Trim, Regex_Family).ToString.Trim
        Return Regex.Match(ResultFamily, Regex_Leaf).ToString.Trim
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function BoxBracket(original As String) As String
        ' Null or empty gives an empty string rather than "[]", which lets FormatNode drop a
        ' missing parent.
        If String.IsNullOrEmpty(original) Then Return String.Empty
        Return "[" + original.Trim + "]"
    End Function
    <Runtime.CompilerServices.Extension()> _
    Public Function BoxBracketWithDot(original As String) As String
        If String.IsNullOrEmpty(original) Then Return String.Empty
        Return "[" + original.Trim + "]" + "."
    End Function
#End Region

    <Runtime.CompilerServices.Extension()> _
    Public Function MatchesRegExp(ByVal the_string As String, ByVal regular_expression As String, Optional ByVal ignoreCase As Boolean = False) As Boolean
        ' A new Regex is built on each call. Any exception, including an invalid pattern or
        ' Nothing input, is reported as False, so a bad pattern cannot be told apart from a
        ' non-match.
        Try
            Dim pattern As Regex
            If ignoreCase Then
                pattern = New Regex(regular_expression, RegexOptions.IgnoreCase)
            Else
                pattern = New Regex(regular_expression)
            End If
            Return pattern.IsMatch(the_string)
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region " Dump Exceptions "
    <Runtime.CompilerServices.Extension()> _
    Public Sub Dump(ByVal ex As Exception, ByRef msg As String)
        ' Appends each message on its own line, outermost first, recursing through InnerException
        ' until it reaches Nothing. msg is ByRef, so the text accumulates onto whatever the caller
        ' passed in.
        If ex IsNot Nothing Then
            msg &= ex.Message & Environment.NewLine
        Else
            Return
        End If
        Dump(ex.InnerException, msg)
    End Sub
#End Region


#Region " Format Ext "
    <Runtime.CompilerServices.Extension()> _
    Public Function ToSunDate(_Date As DateTime) As String
        ' Zero-padded digits only, in year-month-day order, so the results sort chronologically as
        ' text; TextLogger uses this in its log file names.
        Return String.Format("{0:0000}{1:00}{2:00}", _Date.Year, _Date.Month, _Date.Day)
    End Function
    <Runtime.CompilerServices.Extension()> _
    Public Function ToDateTimeString(_Date As DateTime) As String
        ' Adds hours, minutes and seconds; Hour runs from 0 to 23, so the time is in 24-hour form.
        Return String.Format("{0:0000}{1:00}{2:00}{3:00}{4:00}{5:00}", _Date.Year, _Date.Month, _Date.Day, _Date.Hour, _Date.Minute, _Date.Second)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function ToFinancialAmountStr(dec As Decimal) As String
        ' The format string is read from velvatixContext on each call, so changing it there
        ' affects all later output.
        Return String.Format("{0:" & velvatixContext.FormatStr_FinanceAmount() & "}", dec)
    End Function
    <Runtime.CompilerServices.Extension()> _
    Public Function ToBusinessAmountStr(dec As Decimal) As String
        Return String.Format("{0:" & velvatixContext.FormatStr_BusinessValue() & "}", dec)
    End Function


    <Runtime.CompilerServices.Extension()> _
    Public Function ToDecimal5(dec As Decimal) As String
        ' Up to five decimals, with no trailing zeros and no forced leading digit: 1234.5 gives
        ' "1,234.5" and 0.5 gives ".5".
        Return String.Format("{0:#,###.#####;-#,###.#####;}", dec)
    End Function


    <Runtime.CompilerServices.Extension()> _
    Public Function ToFinancialAmountWithDC(dec As Decimal) As String
        ' The sign is shown as a suffix instead of a minus: 1234.5 gives "1,234.50D", -1234.5
        ' gives "1,234.50C", and zero gives "-". Decimals are fixed at two, unlike getDCFormat,
        ' which reads DecimalPlaces.
        Return String.Format("{0:#,###.00D;#,###.00C;-}", dec)
    End Function

#End Region


    <Runtime.CompilerServices.Extension()> _
    Public Function ToUnicode(VNIString As String) As String
        ' Always converts, unlike VNI2UniCode, which first checks the context flag.
        Return VniConverter.Convert(VNIString)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function PascalConv(DBColumnName As String) As String
        ' Any lowercase letter means the name is taken as already converted and returned
        ' unchanged.
        If Regex.Matches(DBColumnName, "[a-z]").Count > 0 Then Return DBColumnName
        Dim PascalString As String = DBColumnName.ToLower
        ' Matches come from the original string, but the edits go into the lowered copy. Each
        ' replacement keeps the same length, so the match indexes stay valid: "ORDER_DATE" becomes
        ' "order_date", then "Order_Date", then "OrderDate" once the underscores are removed.
        Dim matches As MatchCollection = Regex.Matches(DBColumnName, "^.{1}|_.{1}")
        For Each m As Match In matches
            PascalString = PascalString.Remove(m.Index, m.Length)
            PascalString = PascalString.Insert(m.Index, m.Value.ToUpper)
        Next
        Return PascalString.Replace("_", String.Empty)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function DBColumnName(PascalString As String) As String
        Dim ovar As String = PascalString
        Dim matches As MatchCollection = Regex.Matches(PascalString, "[A-Z]{1}")
        ' Walks the matches from last to first, so inserting "_" does not shift the indexes of
        ' matches still to be handled: "OrderDate" becomes "Order_Date" and then "ORDER_DATE". The
        ' first letter never gets an underscore, and consecutive capitals each get one, so "ID"
        ' gives "I_D".
        For i As Integer = 1 To matches.Count
            Dim m As Match = matches(matches.Count - i)
            If m.Index = 0 Then 'First char
            Else
                ovar = ovar.Remove(m.Index, 1)
                ovar = ovar.Insert(m.Index, "_" + m.Value)
            End If
        Next
        Return ovar.ToUpper
    End Function

#Region " Image Converter "
    <Runtime.CompilerServices.Extension()> _
    Public Function ToBase64String(img As Image, format As System.Drawing.Imaging.ImageFormat) As String
        ' Nothing gives an empty string; otherwise the image is saved in the requested format and
        ' those bytes are Base64-encoded.
        If img Is Nothing Then Return String.Empty
        Using memStr As MemoryStream = New MemoryStream()
            img.Save(memStr, format)
            Return Convert.ToBase64String(memStr.ToArray)
        End Using

    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function ToImg(ImageBase64Str As String) As System.Drawing.Image
        Try
            ' The stream is left open because Image.FromStream needs it for the image's lifetime.
            ' Any failure, such as invalid Base64 or bytes that are not an image, returns Nothing.
            Dim memStr As MemoryStream = New MemoryStream(Convert.FromBase64String(ImageBase64Str))
            Return Image.FromStream(memStr)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region " Parsing "

    <Runtime.CompilerServices.Extension()> _
    Public Function isInteger(IntStr As String) As Boolean
        If String.IsNullOrEmpty(IntStr) Then Return False
        ' An optional single leading sign followed by ASCII digits only: no spaces, separators or
        ' decimals.
        Return Regex.IsMatch(IntStr, "^\-[0-9]+$|^\+[0-9]+$|^[0-9]+$")
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function ToInteger(IntStr As String) As Integer
        If String.IsNullOrEmpty(IntStr) Then Return 0
        ' Only strings accepted by isInteger give a value. Otherwise the match is empty and CInt
        ' raises an exception, as it also does for values outside the Integer range.
        Return CInt(Regex.Match(IntStr, "^\-[0-9]+$|^\+[0-9]+$|^[0-9]+$").Value)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function ToClassSchemaName(ClassType As System.Type) As String
        ' Type.ToString gives the full name including the namespace, and every "Info" is removed
        ' wherever it occurs, so Ns.CustomerInfo gives "NS.CUSTOMER".
        Return ClassType.ToString.Replace("Info", String.Empty).ToUpper
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function ToWord(ByVal SOTIEN As Decimal, ByVal unit As String, ByVal subcur As String) As String
        Dim so_chu As String = String.Empty
        ' The unit is padded or cut to exactly five characters so that, with the following space,
        ' it fills one six-character slot of tm.
        Dim thousand As String = VB.Left(unit & "     ", 5)
        ' Zero and magnitudes above 999999999999.99 return fixed text without going through the
        ' block loop.
        If SOTIEN = 0 Then
            so_chu = "Khoâng " & thousand
        ElseIf Math.Abs(SOTIEN) > 999999999999.99 Then
            so_chu = "Soá quaù lôùn"
        Else
            If SOTIEN < 0 Then
                so_chu = "AÂm "
            Else
                so_chu = ""
            End If
            Dim i As Integer
            Dim tm, ts, so, vit, doc As String
            Dim so_block As Integer
            Dim doc_so As Double
            Dim hang_tram As String, hang_chuc As String, hang_dvi As String
            Dim sc As Integer
            Dim m As Double
            Dim cs As String
            ' Produces 15 characters: twelve integer digits, the point and two decimals, so 1234.5
            ' becomes "000000001234.50". Blocks 1 to 4 are the integer triples, and block 5 is the
            ' point plus the two decimal digits.
            so = String.Format("{0:000000000000.00}", Math.Abs(SOTIEN))
            so = VB.Right(so.PadLeft(15, " "c), 15)
            'tm = ty trieäu nghìn hoaëc ñv
            tm = "Traêm Möôi  Tyû   Traêm Möôi  TrieäuTraêm Möôi  Ngaøn Traêm Möôi  " & thousand & " Traêm Möôi  "
            ' ts holds nine five-character slots, one per digit 1 to 9, read with Mid(ts, m*5-4,
            ' 5). tm holds 18 characters per block, made of three six-character slots for the
            ' hundreds, tens and scale positions, read with Mid(tm, (block-1)*18 + i*6-5, 6).
            ts = "Moät Hai  Ba   Boán Naêm Saùu Baûy Taùm Chín "
            For so_block = 1 To 5
                ' Block n covers characters 3n-2 to 3n, so block 4 is characters 10 to 12.
                vit = Mid(so, (so_block * 3 - 2), 3)
                If vit <> "   " Then
                    doc = ""
                    Select Case vit
                        ' An all-zero triple adds nothing, except in block 4, where the unit is
                        ' still written.
                        Case "000"
                            If so_block = 4 Then
                                doc = " " & thousand & " "
                            Else
                                doc = ""
                            End If
                        Case ".00"
                            doc = "chaün"
                        Case Else
                            hang_tram = VB.Left(vit, 1)
                            hang_chuc = Mid(vit, 2, 1)
                            hang_dvi = VB.Right(vit, 1)
                            doc_so = Val(VB.Left(vit, 1))
                            doc = " "
                            For i = 1 To 3
                                cs = ""
                                m = Val(Mid(vit, i, 1))
                                If m > 0 Then
                                    ' A digit word followed by its position word. For example,
                                    ' digit 3 in the tens place of block 2 reads ts from position
                                    ' 11 and tm from (2-1)*18 + 2*6 - 5 = 25.
                                    cs = Trim(Mid(ts, ((m * 5) - 4), 5)) & " " & Trim(Mid(tm, ((so_block - 1) * 18) + i * 6 - 5, 6)) & " "
                                    Select Case i
                                        Case 2 And m = 1
                                            cs = " Möôøi "
                                        Case 3 And m = 5 And hang_chuc <> " " And hang_chuc <> "0"
                                            cs = "l" & Mid(cs, 2)
                                    End Select
                                Else
                                    Select Case i
                                        Case 1 And m = 0 And doc_so <= 99
                                        Case 1 And m = 0 And hang_chuc <> "0" And so_block = 4
                                            cs = " khoâng " & Trim(Mid(tm, ((so_block - 1) * 18) + i * 6 - 5, 6)) & " "
                                        Case 1 And m = 0 And vit <> "0  " And hang_dvi <> "0"
                                            If hang_chuc <> "0" And so_block = 4 Or hang_chuc = "0" And so_block = 4 Then cs = " khoâng " & Trim(Mid(tm, ((so_block - 1) * 18) + i * 6 - 5, 6)) & " "
                                        Case 2 And m = 0 And hang_dvi <> "0"
                                            If hang_tram >= "1" And hang_tram <= "9" Or hang_tram = "0" And so_block = 4 Then cs = " leû "
                                        Case 3 And m = 0 And vit <> "  0"
                                            cs = Trim(Mid(tm, ((so_block - 1) * 18) + i * 6 - 5, 6)) & " "
                                    End Select
                                End If
                                doc = doc & cs
                            Next
                            ' Block 5 starts with the point, so the subunit name follows the
                            ' decimal digits.
                            If hang_tram = "." Then doc = doc & subcur
                    End Select
                    ' Only the first occurrence is replaced, and the replacement text has the same
                    ' nine-character length, so the Mid statement overwrites it in place.
                    sc = InStr(1, doc, "Möôi moät", vbTextCompare)
                    If sc > 0 Then Mid(doc, sc, 9) = "Möôi moát"
                    so_chu = so_chu & doc
                End If
            Next
        End If
        ' Upper-cases only the first character of the result.
        Return UCase(VB.Left(so_chu, 1)) & Mid(so_chu, 2)
    End Function


    <Runtime.CompilerServices.Extension()> _
    Public Function isNumeric(IntStr As String) As Boolean
        If String.IsNullOrEmpty(IntStr) Then Return False
        ' Accepts digits, dots and commas in any order and count, with an optional leading sign,
        ' so "1,2.3.4" and "," also pass.
        Return Regex.IsMatch(IntStr, "^[0-9,\.,\,]+$|^\-[0-9,\.,\,]+$|^\+[0-9,\.,\,]+$")
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function ToDecimal(DecStr As String) As Decimal
        If String.IsNullOrEmpty(DecStr) Then Return 0
        ' Takes the first match, which can be empty at position 0. Text starting with anything
        ' other than a minus, digit, dot or comma, such as "+5" or "abc12", therefore passes an
        ' empty string to SmartFloat.Parse.
        Return SmartFloat.Parse(Regex.Match(DecStr, "[\-]{0,1}[0-9,\.,\,]*").Value).Float

    End Function


#End Region


#Region " XML Extensions "
    ''' <summary>
    ''' Giu nguyen thuoc tinh
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Function InsertUpdate(ParentNode As XElement, ChildNode As XElement) As XElement
        Dim found As Boolean = False
        ' Searches all descendants, not just direct children, and stops at the first element with
        ' the same name in document order.
        For Each node In ParentNode.Descendants
            If node.Name = ChildNode.Name Then
                ' Only ChildNode's text value is copied. The found element keeps its own
                ' attributes, and ChildNode's attributes and child elements are not carried over.
                node.SetValue(ChildNode.Value)
                found = True
                Exit For
            End If
        Next
        ' When nothing matches, ChildNode itself is appended as a direct child; the parent is
        ' returned for chaining.
        If Not found Then ParentNode.Add(ChildNode)
        Return ParentNode
    End Function
#End Region


#Region " Dump Object "
    <Runtime.CompilerServices.Extension()> _
   Public Function DumpToString(theDic As Dictionary(Of String, String)) As String
        ' Nothing gives an empty string; otherwise the result has one "key=..., value=..." line
        ' per pair, in the dictionary's enumeration order.
        If theDic Is Nothing Then Return String.Empty

        Dim result As String = String.Empty
        For Each pair As KeyValuePair(Of String, String) In theDic
            result = result + String.Format("key={0}, value={1}{2}", pair.Key, pair.Value, System.Environment.NewLine)
        Next
        Return result


    End Function

#End Region


End Module
