' Holds one read-only preset line of a journal preset, keyed by journal type and line number and
' loaded from a data reader row, and copies its preset values onto a new JLine. ApplyPreset is the
' entry point. It skips suppressed or existing lines, then fills period, transaction date,
' description, account, asset and conversion fields, debit/credit, analysis codes, other amount,
' amount and due date in a fixed order. Each preset value is text in a small pattern language:
' ".." for a dot, "-" to blank a field, "@n" for another line of the same reference, a leading "="
' for a formula, and "%" or "R" for shares of a base line's amount. The instance's Evaluator gets
' the target line's environment functions at the start of ApplyPreset and loses them at the end,
' and ratio totals are read from all preset lines of the same journal type through JPLInfoList.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports velvatix.Helper
Imports velvatix.Helper.jalratoExtensions
Imports velvatix.Helper.TextLogger
Imports velvatix.Helper.StrUtilities
Imports velvatix.Helper.Evaluator

Namespace LA

    <Serializable()> _
    Partial Public Class JPLInfo
        Inherits Csla.ReadOnlyBase(Of JPLInfo)
        Implements velvatix.Helper.IInfo, IComparable
#Region "Regex Strings"
        ''' <summary>
        ''' Presets that begin with this are formulas; Regex.Replace removes only that leading "="
        ''' and the remainder is handed to the evaluator.
        ''' </summary>
        Private Const regexFormular As String = "^\=" ' Find '='
        ''' <summary>
        ''' An "@" followed by digits names another line number within the same transaction
        ''' reference. The pattern is unanchored, so it matches anywhere in the preset.
        ''' </summary>
        Private Const regexLinkLine As String = "@[0-9]+"
        ''' <summary>
        ''' A ratio such as "2R" or "1.5r": a run of digits and separators followed by R. It is
        ''' unanchored, so surrounding text is allowed.
        ''' </summary>
        Private Const regexRatio As String = "[0-9,\.,\.]+[R,r]"
        ''' <summary>
        ''' Pulls the first run of digits and separators out of a ratio or percent preset, for
        ''' example "25" from "25%".
        ''' </summary>
        Private Const regexDecimalPart As String = "[0-9,\.,\.]+"
        ''' <summary>
        ''' A percentage such as "12.5%"; its numeric part is taken as a percent of the base line's
        ''' amount.
        ''' </summary>
        Private Const regexPercent As String = "[0-9,\.,\,]+\%"
        ''' <summary>
        ''' The whole preset is only digits and separators, so it is copied to the line as a literal
        ''' amount.
        ''' </summary>
        Private Const regexDecimalNumber As String = "^[0-9,\.,\,]+$"
#End Region

#Region " AR Business Properties "
        ''' <summary>
        ''' Every preset column is kept as the trimmed text read from the database. Interpretation
        ''' happens only when a preset is applied to a line.
        ''' </summary>
        Private _jrnalType As String = String.Empty
        ''' <summary>
        ''' SmartInt32 supplies the line number both as text (Code) and as an integer (LineNo).
        ''' </summary>
        Private _lineNo As New SmartInt32
        Private _lookup, _updated, _linePrompt, _baseLineNo, _period, _transDate, _descriptn, _accntCode As String
        Private _assetCode, _subCode, _convCode, _otherAmt, _amount, _force, _onlineAlloc, _dueDate As String
        Private _accntType1, _accntType2, _vID, _convRate, _dc, _analT0, _analT1, _analT2, _analT3 As String
        Private _analT4, _analT5, _analT6, _analT7, _analT8, _analT9 As String
        ''' <summary>
        ''' JrnalType and LineNo are both flagged as key fields for data binding, and together they
        ''' form the object id built in GetIdValue.
        ''' </summary>
        <DataObjectField(True, False)> _
        Public ReadOnly Property JrnalType() As String
            Get
                Return _jrnalType
            End Get
        End Property

        ''' <summary>
        ''' The IInfo code is the line number in text form, as it was read.
        ''' </summary>
        Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
            Get
                Return _lineNo.Text
            End Get
        End Property

        <DataObjectField(True, False)> _
        Public ReadOnly Property LineNo() As Int32
            Get
                Return _lineNo.Int
            End Get
        End Property

        Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
            Get
                Return _lookup
            End Get
        End Property

        Public ReadOnly Property LinePrompt() As String
            Get
                Return _linePrompt
            End Get
        End Property

        ''' <summary>
        ''' Nz substitutes "0" when the column is null, and the text is converted implicitly to
        ''' Integer. A result of 0 means no base line, so the period-offset, D/C, percent and ratio
        ''' presets return without changing the line.
        ''' </summary>
        Public ReadOnly Property BaseLineNo() As Integer
            Get
                Return Nz(_baseLineNo, "0")
            End Get
        End Property

        Public ReadOnly Property Period() As String
            Get
                Return _period
            End Get
        End Property

        Public ReadOnly Property TransDate() As String
            Get
                ' This is the only getter that checks CSLA read authorization. With True it throws
                ' instead of returning False when reading is not allowed.
                CanReadProperty("TransDate", True)
                Return _transDate
            End Get
        End Property

        ''' <summary>
        ''' The IInfo description is the line prompt. The preset for the line's own description is
        ''' exposed separately as LineDescription.
        ''' </summary>
        Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
            Get
                Return _linePrompt
            End Get
        End Property

        Public ReadOnly Property LineDescription() As String
            Get
                Return _descriptn
            End Get
        End Property

        Public ReadOnly Property AccntCode() As String
            Get
                Return _accntCode
            End Get
        End Property

        Public ReadOnly Property AssetCode() As String
            Get
                Return _assetCode
            End Get
        End Property

        Public ReadOnly Property SubCode() As String
            Get
                Return _subCode
            End Get
        End Property

        Public ReadOnly Property ConvCode() As String
            Get
                Return _convCode
            End Get
        End Property

        Public ReadOnly Property OtherAmt() As String
            Get
                Return _otherAmt
            End Get
        End Property

        Public ReadOnly Property Amount() As String
            Get
                Return _amount
            End Get
        End Property

        ''' <summary>
        ''' Only "Y" in either case, ignoring surrounding spaces, counts as forced.
        ''' </summary>
        Public ReadOnly Property Force() As Boolean
            Get
                Return _force.Trim.ToUpper = "Y"
            End Get
        End Property

        Public ReadOnly Property OnlineAlloc() As String
            Get
                Return _onlineAlloc
            End Get
        End Property

        Public ReadOnly Property DueDate() As String
            Get
                Return _dueDate
            End Get
        End Property

        Public ReadOnly Property AccntType1() As String
            Get
                Return _accntType1
            End Get
        End Property

        Public ReadOnly Property AccntType2() As String
            Get
                Return _accntType2
            End Get
        End Property

        Public ReadOnly Property VID() As String
            Get
                Return _vID
            End Get
        End Property

        Public ReadOnly Property ConvRate() As String
            Get
                Return _convRate
            End Get
        End Property

        ''' <summary>
        ''' Values used by ApplyDCPreset: "D" or "C" literally, "S" to copy the base line, "R" to
        ''' reverse it.
        ''' </summary>
        Public ReadOnly Property D_C() As String
            Get
                Return _dc
            End Get
        End Property

        Public ReadOnly Property AnalT0() As String
            Get
                Return _analT0
            End Get
        End Property

        Public ReadOnly Property AnalT1() As String
            Get
                Return _analT1
            End Get
        End Property

        Public ReadOnly Property AnalT2() As String
            Get
                Return _analT2
            End Get
        End Property

        Public ReadOnly Property AnalT3() As String
            Get
                Return _analT3
            End Get
        End Property

        Public ReadOnly Property AnalT4() As String
            Get
                Return _analT4
            End Get
        End Property

        Public ReadOnly Property AnalT5() As String
            Get
                Return _analT5
            End Get
        End Property

        Public ReadOnly Property AnalT6() As String
            Get
                Return _analT6
            End Get
        End Property

        Public ReadOnly Property AnalT7() As String
            Get
                Return _analT7
            End Get
        End Property

        Public ReadOnly Property AnalT8() As String
            Get
                Return _analT8
            End Get
        End Property

        Public ReadOnly Property AnalT9() As String
            Get
                Return _analT9
            End Get
        End Property
#End Region

#Region " Common Interface "

        Protected Overrides Function GetIdValue() As Object
            Return String.Format("{0}:{1}", _jrnalType, String.Format("{0:00000}", LineNo))
        End Function

        ''' <summary>
        ''' Expects an id string in the GetIdValue form. It orders by journal type as a string
        ''' first, then by line number.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer Implements System.IComparable.CompareTo
            ' On "JT:00007" the first match is the text before the first colon ("JT"), taken by
            ' the "^" alternative.
            Dim da As String = Regex.Match(CStr(ID), "(?<=[\:])[^\:]*|^[^\:]*").ToString
            ' NextMatch continues after the first part; the lookbehind then matches the text after
            ' the colon ("00007").
            Dim db As String = Regex.Match(CStr(ID), "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            ' The line part is reduced to its integer value, so "00007" compares as 7.
            db = CInt(Nz(Regex.Match(db, "^[0-9]*$").Value, 0))
            If _jrnalType < da Then
                Return -1
            ElseIf _jrnalType > da Then
                Return 1
            Else
                If _lineNo.Int < db Then
                    Return -1
                ElseIf _lineNo > db Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        End Function

        ''' <summary>
        ''' Delegates to the shared list cache, so invalidating through any item clears the whole
        ''' cached list.
        ''' </summary>
        Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
            JPLInfoList.InvalidateCache()
        End Sub

        ''' <summary>
        ''' After trimming, ".." becomes a single "." and "-" becomes an empty string, which blanks
        ''' the target field. Any other value is returned unchanged and untrimmed.
        ''' </summary>
        Private Function TwoDot2OneDot(ByVal PresetStr As String) As String
            If PresetStr.Trim = ".." Then
                Return "."
            ElseIf PresetStr.Trim = "-" Then
                Return String.Empty
            Else
                Return PresetStr
            End If
        End Function

#End Region

#Region "Apply PreSet - Common Code For All Display Lines (Line By Line)"
        ''' <summary>
        ''' Adds up the numeric part of every ratio preset in the Amount column across all preset
        ''' lines of this journal type, this one included. For example, lines "2R" and "3R" give 5,
        ''' so a "2R" line later receives 2/5 of the base amount. The total always comes from
        ''' Amount, also when it is used for OtherAmt.
        ''' </summary>
        Private Function getTotalR() As Decimal
            Dim l As List(Of JPLInfo)
            l = JPLInfoList.GetJPInfoListByJrnalType(_jrnalType)
            getTotalR = Decimal.Zero
            For Each jpl As JPLInfo In l
                If Regex.IsMatch(jpl.Amount, regexRatio) Then
                    getTotalR = getTotalR + CDec(Regex.Match(jpl.Amount, regexDecimalPart).ToString)
                End If
            Next
        End Function

        ''' <summary>
        ''' Never overwrites a due date already on the line. ".." anywhere gives "."; "TD+n" or
        ''' "TD-n" gives the transaction date shifted by n days; "+n" or "T+n" is stored verbatim;
        ''' any other preset containing "T" gives today's date. Anything else leaves the line
        ''' unchanged.
        ''' </summary>
        Public Sub ApplyDueDatePreset(ByRef line As JLine)
            If String.IsNullOrEmpty(DueDate) Then Exit Sub
            If line Is Nothing Then Exit Sub
            If Not String.IsNullOrEmpty(line.DueDate) Then Exit Sub

            If DueDate.Contains("..") Then
                line.DueDate = "."
            ElseIf Regex.IsMatch(DueDate, "^TD[\+,\-][0-9]+$") Then
                ' A TD offset needs a transaction date on the line. ApplyPreset runs this method
                ' last, after ApplyTransDatePreset has had its chance to fill that date.
                If String.IsNullOrEmpty(line.TransDate) Then Exit Sub
                ' "TD+30" yields "+30", so 30 days are added to line.SDate; "TD-5" subtracts 5
                ' days.
                Dim t As Decimal = CDec(Regex.Match(DueDate, "[\+,\-][0-9]+").ToString)
                ' The shifted date is stored as the text form of the SmartDate's database value.
                line.DueDate = CStr((New SmartDate(line.SDate.Date.AddDays(CDbl(t)))).DBValue)
            ElseIf Regex.IsMatch(DueDate, "^[T]{0,1}[\+,\-][0-9]+$") Then
                line.DueDate = DueDate
            ElseIf Regex.IsMatch(DueDate, "T") Then
                line.DueDate = Today.ToSunDate
            Else

            End If
        End Sub

        ''' <summary>
        ''' Has no null check on the line; its only caller is ApplyPreset, which has already
        ''' rejected Nothing. An existing transaction date is kept.
        ''' </summary>
        Private Sub ApplyTransDatePreset(ByRef line As JLine)
            If String.IsNullOrEmpty(TransDate) Then Exit Sub
            If Not String.IsNullOrEmpty(line.TransDate) Then Exit Sub

            If TransDate.Contains("..") Then
                line.TransDate = "."
            ElseIf Regex.IsMatch(TransDate, "[T]{0,1}[\+,\-][0-9]+") Then
                line.TransDate = Regex.Match(TransDate, "[\+,\-][0-9]+").ToString
            ElseIf Regex.IsMatch(TransDate, "T") Then
                line.TransDate = Today.ToSunDate
            Else
                ' Any other preset, such as a fixed date, is copied as it is.
                line.TransDate = TransDate
            End If

        End Sub

        ''' <summary>
        ''' Unlike the date presets, this one overwrites a period already on the line.
        ''' </summary>
        Private Sub ApplyPeriodPreset(ByRef line As JLine)
            If String.IsNullOrEmpty(Period) Then Exit Sub
            ' DOT
            If Period.Contains("..") Then
                line.Period = "."
                ' Adjustment
            ElseIf Period.MatchesRegExp("^[\+,\-][0-9]+$") Then
                ' A plain "+n" or "-n" shifts the base line's period. Without a configured or
                ' existing base line the period is left alone, and any exception is logged and
                ' swallowed.
                Try
                    If BaseLineNo = 0 Then Exit Sub
                    Dim baseLine As JLine = line.GetBaseLine(line.Treference, BaseLineNo)
                    If baseLine Is Nothing Then Exit Sub
                    Dim p As New SmartPeriod(CStr(baseLine.SPeriod.toSunPeriod))
                    ' The base period goes through SmartPeriod and PeriodSpan(n). A preset of "+2"
                    ' moves it two periods forward before it is written back in Sun period form.
                    line.Period = CStr(p.PeriodSpan(CInt(Period)).toSunPeriod)
                Catch ex As Exception
                    TextLogger.Log(ex)
                End Try

            ElseIf Period.MatchesRegExp("^[C,c][\+,\-][0-9]+$") Then
                Try
                    ' "C+1" or "c-1" is stored as "+1" or "-1", with every C removed.
                    line.Period = Period.Replace("C", String.Empty).Replace("c", String.Empty)
                Catch ex As Exception
                    TextLogger.Log(ex)
                End Try
            ElseIf Not String.IsNullOrEmpty(Period) Then
                line.Period = Period
            Else

            End If
        End Sub

        ''' <summary>
        ''' "D" and "C" apply without a base line. "S" copies the base line's side, and "R" gives
        ''' "C" when the base line is "D" and "D" for anything else, including an empty side. Other
        ''' codes leave the line unchanged.
        ''' </summary>
        Private Sub ApplyDCPreset(ByRef line As JLine)
            If String.IsNullOrEmpty(D_C) Then Exit Sub

            Select Case D_C
                Case "D"
                    line.D_C = "D"
                Case "C"
                    line.D_C = "C"
                Case Else
                    If BaseLineNo = 0 Then Exit Sub
                    Dim baseLine As JLine = line.GetBaseLine(line.Treference, BaseLineNo)
                    If baseLine Is Nothing Then Exit Sub
                    Select Case D_C
                        Case "S"
                            line.D_C = baseLine.D_C
                        Case "R"
                            ' Reverse
                            line.D_C = IIf(baseLine.D_C = "D", "C", "D")
                        Case Else

                    End Select
            End Select
        End Sub

        ''' <summary>
        ''' The checks are tried in order: ".."; a single J, T or P copied with its case; any preset
        ''' containing U stored as "U"; a plain number copied; and only then the forms that need a
        ''' base line (percent, T-column expressions, ratio).
        ''' </summary>
        Private Sub ApplyAmountPreset(ByRef line As JLine)
            If String.IsNullOrEmpty(Amount) Then Exit Sub

            If Amount.Contains("..") Then
                line.Amount = "."
            ElseIf Amount.MatchesRegExp("^[J,j,T,t,P,p]$") Then
                line.Amount = Amount
            ElseIf Amount.MatchesRegExp("[U,u]") Then
                line.Amount = "U"
            ElseIf Regex.IsMatch(Amount, regexDecimalNumber) Then
                line.Amount = Amount
            Else
                ' Every remaining form is derived from the base line's amount, so without a base
                ' line number or base line nothing is set.
                If BaseLineNo = 0 Then Exit Sub
                Dim baseLine As JLine = line.GetBaseLine(line.Treference, BaseLineNo)
                If baseLine Is Nothing Then Exit Sub
                ' Pctg
                If Regex.IsMatch(Amount, regexPercent) Then
                    ' "10%" with a base SAmount of 250 gives 10 * 250 / 100 = 25, rounded by
                    ' RoundBA.
                    Dim pc As Decimal = CDec(Regex.Match(Amount, regexDecimalPart).ToString)
                    ' Round before entering amount field
                    line.Amount = (pc * baseLine.SAmount / 100).RoundBA
                Else
                    ' Total with Other Column First
                    If Regex.IsMatch(Amount, "T[0-9]") Then
                        ' T1 * n =  +/- n% *Tx  =  +/- [({T1/Base Amount) * n % ] * Base Amount
                        Try
                            ' Each "T" plus digit token is evaluated on its own and its value is
                            ' substituted into the preset text. The whole expression is then
                            ' evaluated, and the result is a percentage of the base amount. If T1
                            ' evaluates to 20, "T1*0.5" becomes "20*0.5" = 10, which gives 10% of
                            ' the base amount.
                            Dim mc As MatchCollection = Regex.Matches(Amount, "T[0-9]")
                            Dim expression As String = Amount
                            For Each m As Match In mc
                                Dim t = _ev.Parse(m.Value).value.ToString
                                expression = expression.Replace(m.Value, t)
                            Next
                            Dim value As String = _ev.Parse(expression).value.ToString
                            Dim pc As Decimal = CDec(Nz(value, 0))
                            ' Round before entering amount field
                            line.Amount = (pc * baseLine.SAmount / 100).RoundBA
                            ' Success returns here so the ratio branch below is not reached.
                            Exit Sub
                        Catch ex As Exception
                            ' On failure the amount becomes 0 and execution falls through to the
                            ' ratio check below.
                            line.Amount = 0
                            TextLogger.Log(ex)
                        End Try
                    End If
                    ' A zero ratio total (no ratio presets on this journal type) leaves the amount
                    ' as it is.
                    Dim totR As Decimal = getTotalR()
                    If totR = 0 Then Exit Sub
                    If Regex.IsMatch(Amount, regexRatio) Then
                        ' "2R" with a total of 5 and a base SAmount of 1000 gives 2 * 1000 / 5 =
                        ' 400, rounded by RoundBA.
                        Dim pt As Decimal = CDec(Regex.Match(Amount, regexDecimalPart).ToString)
                        ' Round before enter amount
                        line.Amount = (pt * baseLine.SAmount / totR).RoundBA
                    Else
                        ' Incorrect Format
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Follows the same order and forms as ApplyAmountPreset, but works from the base line's
        ''' SOtherAmt. Results are rounded with RoundOA for the line's ConvCode, which ApplyPreset
        ''' has already set from its preset.
        ''' </summary>
        Private Sub ApplyOtherAmountPreset(ByRef line As JLine)
            If String.IsNullOrEmpty(OtherAmt) Then Exit Sub

            If OtherAmt.Contains("..") Then
                line.OtherAmt = "."
            ElseIf OtherAmt.MatchesRegExp("^[J,j,T,t,P,p]$") Then
                line.OtherAmt = OtherAmt
            ElseIf OtherAmt.MatchesRegExp("[U,u]") Then
                line.OtherAmt = "U"
            ElseIf Regex.IsMatch(OtherAmt, regexDecimalNumber) Then
                line.OtherAmt = OtherAmt
            Else
                If BaseLineNo = 0 Then Exit Sub
                Dim baseLine As JLine = line.GetBaseLine(line.Treference, BaseLineNo)
                If baseLine Is Nothing Then Exit Sub
                If Regex.IsMatch(OtherAmt, regexPercent) Then
                    Dim pc As Decimal = CDec(Regex.Match(OtherAmt, regexDecimalPart).ToString)
                    ' "50%" of a base SOtherAmt of 80 gives 40, rounded for the line's currency
                    ' code.
                    line.OtherAmt = (pc * baseLine.SOtherAmt / 100).RoundOA(line.ConvCode)
                Else
                    If Regex.IsMatch(OtherAmt, "T[0-9]") Then
                        ' T1 * n =  +/- n% *Tx  =  +/- [({T1/Base Amount) * n % ] * Base Amount
                        Try
                            ' Works like the amount T-column expression; the evaluated result is
                            ' treated as a percentage of the base line's other amount.
                            Dim mc As MatchCollection = Regex.Matches(OtherAmt, "T[0-9]")
                            Dim expression As String = OtherAmt
                            For Each m In mc
                                Dim t = _ev.Parse(m.ToString).value.ToString
                                expression = expression.Replace(m.ToString, t)
                            Next
                            Dim value As String = _ev.Parse(expression).value.ToString
                            Dim pc As Decimal = CDec(Nz(value, 0))
                            line.OtherAmt = (pc * baseLine.SOtherAmt / 100).RoundOA(line.ConvCode)
                            Exit Sub
                        Catch ex As Exception
                            ' A failed expression sets the other amount to 0 and falls through to
                            ' the ratio branch.
                            line.OtherAmt = 0
                            TextLogger.Log(ex)
                        End Try
                    End If
                    ' The ratio share is taken against the Amount-column ratio total from
                    ' getTotalR.
                    Dim totR As Decimal = getTotalR()
                    If totR = 0 Then Exit Sub
                    If Regex.IsMatch(OtherAmt, regexRatio) Then
                        Dim pt As Decimal = CDec(Regex.Match(OtherAmt, regexDecimalPart).ToString)
                        line.OtherAmt = (pt * baseLine.SOtherAmt / totR).RoundOA(line.ConvCode)
                    Else
                        ' Incorrect Format
                    End If
                End If
            End If
        End Sub
#End Region

#Region "Apply PreSet - Account Code"
        Private Sub ApplyAccountPreset(ByRef line As JLine)
            If line Is Nothing Then Exit Sub
            If LineNo = 0 Then Exit Sub
            If String.IsNullOrEmpty(AccntCode) Then Exit Sub

            If AccntCode.MatchesRegExp(regexLinkLine) Then
                Dim rl As Integer = Regex.Match(AccntCode, "[0-9]+").ToString
                If rl = 0 Then Exit Sub
                Dim baseLine As JLine = line.GetBaseLine(line.Treference, rl)
                If baseLine Is Nothing Then Exit Sub
                line.AccntCode = baseLine.AccntInfo.LinkAcc
            ElseIf AccntCode.MatchesRegExp(regexFormular) Then
                ' "=expr" becomes "expr", evaluated with the line's environment functions
                ' registered by ApplyPreset.
                Dim PresetStr As String = Regex.Replace(AccntCode, regexFormular, String.Empty)
                line.AccntCode = _ev.Parse(PresetStr).value.ToString
            Else
                If String.IsNullOrEmpty(line.AccntCode) Then
                    line.AccntCode = TwoDot2OneDot(AccntCode)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Only fills a description that is empty or still equal to the journal type's default
        ''' description, so text typed by the user survives.
        ''' </summary>
        Private Sub ApplyDescriptnPreset(ByRef line As JLine)
            If line Is Nothing Then Exit Sub
            If String.IsNullOrEmpty(LineDescription) Then Exit Sub
            If Not (String.IsNullOrEmpty(line.Descriptn) OrElse line.Descriptn = line.JrnalTypeInfo.Description) Then Exit Sub

            ' "@nN" must be tested before the plain link form, because regexLinkLine also matches
            ' "@3N". It takes line n's account description rather than its account code.
            If Regex.IsMatch(LineDescription, "@[0-9]+N") Then
                Dim rl As Integer = Regex.Match(LineDescription, "[0-9]+").ToString
                If rl = 0 Then Exit Sub
                Dim baseLine As JLine = line.GetBaseLine(line.Treference, rl)
                If baseLine Is Nothing Then Exit Sub
                line.Descriptn = baseLine.AccntInfo.Description
            ElseIf Regex.IsMatch(LineDescription, regexLinkLine) Then
                Dim rl As Integer = Regex.Match(LineDescription, "[0-9]+").ToString
                If rl = 0 Then Exit Sub
                Dim baseLine As JLine = line.GetBaseLine(line.Treference, rl)
                If baseLine Is Nothing Then Exit Sub
                line.Descriptn = baseLine.AccntCode
            ElseIf LineDescription.MatchesRegExp(regexFormular) Then
                Dim PresetStr As String = Regex.Replace(LineDescription, regexFormular, String.Empty)
                line.Descriptn = _ev.Parse(PresetStr).value.ToString
            Else
                ' A literal description goes through TwoDot2OneDot, so "-" blanks it and ".."
                ' gives ".".
                line.Descriptn = TwoDot2OneDot(LineDescription)
            End If
        End Sub
#End Region

#Region "Analysis Code"
        ''' <summary>
        ''' Acts only on new lines. A "=" formula always overwrites the analysis code. A literal
        ''' does not replace a value already present when ReferenceLine is 1 or less; on later
        ''' reference lines it overwrites.
        ''' </summary>
        Private Sub ApplyT0Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT0) Then Exit Sub

            If Regex.IsMatch(AnalT0, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT0, regexFormular, String.Empty)
                line.AnalT0 = _ev.Parse(PresetStr).value.ToString
            Else
                ' A literal preset keeps an existing code only on lines whose ReferenceLine is at
                ' most 1.
                If Not String.IsNullOrEmpty(line.AnalT0) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT0 = TwoDot2OneDot(AnalT0)
            End If
        End Sub

        ''' <summary>
        ''' Same rules as ApplyT0Preset, applied to the AnalT1 preset and field; T2 to T9 below
        ''' repeat the pattern for their own columns.
        ''' </summary>
        Private Sub ApplyT1Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT1) Then Exit Sub

            If Regex.IsMatch(AnalT1, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT1, regexFormular, String.Empty)
                line.AnalT1 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT1) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT1 = TwoDot2OneDot(AnalT1)
            End If
        End Sub

        Private Sub ApplyT2Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT2) Then Exit Sub

            If Regex.IsMatch(AnalT2, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT2, regexFormular, String.Empty)
                line.AnalT2 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT2) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT2 = TwoDot2OneDot(AnalT2)
            End If
        End Sub

        Private Sub ApplyT3Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT3) Then Exit Sub

            If Regex.IsMatch(AnalT3, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT3, regexFormular, String.Empty)
                line.AnalT3 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT3) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT3 = TwoDot2OneDot(AnalT3)
            End If
        End Sub

        Private Sub ApplyT4Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT4) Then Exit Sub

            If Regex.IsMatch(AnalT4, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT4, regexFormular, String.Empty)
                line.AnalT4 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT4) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT4 = TwoDot2OneDot(AnalT4)
            End If
        End Sub

        Private Sub ApplyT5Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT5) Then Exit Sub

            If Regex.IsMatch(AnalT5, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT5, regexFormular, String.Empty)
                line.AnalT5 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT5) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT5 = TwoDot2OneDot(AnalT5)
            End If
        End Sub

        Private Sub ApplyT6Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT6) Then Exit Sub

            If Regex.IsMatch(AnalT6, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT6, regexFormular, String.Empty)
                line.AnalT6 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT6) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT6 = TwoDot2OneDot(AnalT6)
            End If
        End Sub

        Private Sub ApplyT7Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT7) Then Exit Sub

            If Regex.IsMatch(AnalT7, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT7, regexFormular, String.Empty)
                line.AnalT7 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT7) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT7 = TwoDot2OneDot(AnalT7)
            End If
        End Sub

        Private Sub ApplyT8Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT8) Then Exit Sub

            If Regex.IsMatch(AnalT8, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT8, regexFormular, String.Empty)
                line.AnalT8 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT8) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT8 = TwoDot2OneDot(AnalT8)
            End If
        End Sub

        Private Sub ApplyT9Preset(ByRef line As JLine)
            If line IsNot Nothing AndAlso line.IsNew = True Then
            Else
                Exit Sub
            End If
            If String.IsNullOrEmpty(AnalT9) Then Exit Sub

            If Regex.IsMatch(AnalT9, regexFormular) Then
                Dim PresetStr As String = Regex.Replace(AnalT9, regexFormular, String.Empty)
                line.AnalT9 = _ev.Parse(PresetStr).value.ToString
            Else
                If Not String.IsNullOrEmpty(line.AnalT9) AndAlso line.ReferenceLine <= 1 Then Exit Sub
                line.AnalT9 = TwoDot2OneDot(AnalT9)
            End If
        End Sub
#End Region

#Region "Interface"

        ''' <summary>
        ''' One evaluator per preset line, created in the constructor. It sees a target line only
        ''' between AddEnvironmentFunctions and RemoveEnvironmentFunctions in ApplyPreset.
        ''' </summary>
        Private _ev As Evaluator

        ''' <summary>
        ''' Only new lines whose presets are not suppressed are touched. The order matters: ConvCode
        ''' is set before the other amount so RoundOA uses it; the transaction date comes before the
        ''' due date; the analysis codes are set before both amounts.
        ''' </summary>
        Public Sub ApplyPreset(ByRef line As JLine)
            If line Is Nothing OrElse line._SuppressPreset Then
                Exit Sub
            ElseIf line.IsNew = True Then
            Else
                Exit Sub
            End If

            ' A preset with line number 0 stops here, before anything on the line is changed.
            If LineNo = 0 Then Exit Sub
            line.Prompt = LinePrompt
            If String.IsNullOrEmpty(line.Treference) Then
                ' An empty reference becomes "." before any preset that looks up base lines
                ' through line.Treference.
                line.Treference = "."
            End If

            ' The period preset runs before the evaluator receives the line's environment
            ' functions; it uses no formulas.
            ApplyPeriodPreset(line)
            _ev.AddEnvironmentFunctions(line)

            ApplyTransDatePreset(line)

            ApplyDescriptnPreset(line)
            ApplyAccountPreset(line)
            If Not String.IsNullOrEmpty(AssetCode) Then
                line.AssetCode = TwoDot2OneDot(AssetCode)
            End If
            If Not String.IsNullOrEmpty(SubCode) Then
                line.AssetSub = TwoDot2OneDot(SubCode)
            End If
            If Not String.IsNullOrEmpty(VID) Then
                line.AssetInd = TwoDot2OneDot(VID)
            End If
            If Not String.IsNullOrEmpty(ConvCode) Then
                line.ConvCode = TwoDot2OneDot(ConvCode)
            End If

            If Not String.IsNullOrEmpty(ConvRate) Then
                Dim rate As Decimal
                ' The rate is set only when the text parses as a decimal. ".." becomes ".", which
                ' fails to parse, so the line's rate stays as it was.
                If Decimal.TryParse(TwoDot2OneDot(ConvRate), rate) Then line.ConvRate = rate
            End If
            ApplyDCPreset(line)

            ApplyPresetForTCode(line)

            ' Other amount and amount share their percent, expression and ratio logic but read
            ' different base values.
            ApplyOtherAmountPreset(line) ' Must before ApplyAmountPreset  ApplyAmountPreset need check othter amt
            ApplyAmountPreset(line)
            ApplyDueDatePreset(line)

            ' A "*" in the first account type marks the filled line as a base line.
            If AccntType1 = "*" Then
                line._isBaseLine = True
            End If

            ' Removes the environment functions added for this line, so the shared evaluator does
            ' not carry them over to the next line.
            _ev.RemoveEnvironmentFunctions(line)
        End Sub

        ' This Routine Is To Make Sure Code Preset Always Get appied even there are no 
        ' Account Type Or Account Delected
        Public Sub ApplyPresetForTCode(ByRef line As JLine)
            ' Repeats the ApplyPreset guards because it is public and can be called on its own. It
            ' then applies the ten analysis presets in column order.
            If line Is Nothing OrElse line._SuppressPreset Then
                Exit Sub
            ElseIf line.IsNew Then
            Else
                Exit Sub
            End If
            ApplyT0Preset(line)
            ApplyT1Preset(line)
            ApplyT2Preset(line)
            ApplyT3Preset(line)
            ApplyT4Preset(line)
            ApplyT5Preset(line)
            ApplyT6Preset(line)
            ApplyT7Preset(line)
            ApplyT8Preset(line)
            ApplyT9Preset(line)
        End Sub

        ''' <summary>
        ''' Builds one preset line from the reader's current row.
        ''' </summary>
        Friend Shared Function GetJPLInfo(ByVal dr As Csla.Data.SafeDataReader) As JPLInfo
            Return New JPLInfo(dr)
        End Function

        ''' <summary>
        ''' Formulas in the presets read the line they are applied to through the evaluator.
        ''' </summary>
        Private Sub New()
            ' Creates the evaluator in VB syntax; every instance, fetched or empty, gets one.
            _ev = New Evaluator(eParserSyntax.Vb, False)
        End Sub

        Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
            ' Chains to the parameterless constructor so the evaluator exists before the row is
            ' read.
            Me.New()
            Fetch(dr)
        End Sub

        ''' <summary>
        ''' Returns a placeholder that carries only the journal type; every other field keeps its
        ''' default.
        ''' </summary>
        Friend Shared Function EmptyJPInfo(ByVal JPCode As Object) As JPLInfo
            Dim jpl As New JPLInfo
            jpl._jrnalType = CStr(JPCode)
            Return jpl
        End Function

#End Region

#Region " Data Access "

        Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
            FetchObject(dr)
        End Sub

        ''' <summary>
        ''' Reads each column by name and trims it. CSLA's SafeDataReader returns an empty string
        ''' for a database null, so fetched fields are never Nothing.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
            With dr
                _jrnalType = .GetString("JrnalType").Trim
                _lineNo.Text = .GetString("Line_No").Trim
                _lookup = .GetString("LOOKUP").Trim
                _updated = .GetString("UPDATED").Trim
                _linePrompt = .GetString("Line_Prompt").Trim
                ' The base line number stays text here and is converted only when BaseLineNo is
                ' read.
                _baseLineNo = .GetString("Base_Line_No").Trim
                _period = .GetString("Period").Trim
                _transDate = .GetString("TransDate").Trim
                _descriptn = .GetString("Descriptn").Trim
                _accntCode = .GetString("AccntCode").Trim
                _assetCode = .GetString("AssetCode").Trim
                _subCode = .GetString("SubCode").Trim
                _convCode = .GetString("ConvCode").Trim
                _otherAmt = .GetString("OtherAmt").Trim
                _amount = .GetString("Amount").Trim
                _force = .GetString("Force").Trim
                _onlineAlloc = .GetString("Online_Alloc").Trim
                _dueDate = .GetString("DueDate").Trim
                _accntType1 = .GetString("AccntType1").Trim
                _accntType2 = .GetString("AccntType2").Trim
                _vID = .GetString("V_I_D").Trim
                _convRate = .GetString("ConvRate").Trim
                _dc = .GetString("D_C").Trim
                _analT0 = .GetString("AnalT0").Trim
                _analT1 = .GetString("AnalT1").Trim
                _analT2 = .GetString("AnalT2").Trim
                _analT3 = .GetString("AnalT3").Trim
                _analT4 = .GetString("AnalT4").Trim
                _analT5 = .GetString("AnalT5").Trim
                _analT6 = .GetString("AnalT6").Trim
                _analT7 = .GetString("AnalT7").Trim
                _analT8 = .GetString("AnalT8").Trim
                _analT9 = .GetString("AnalT9").Trim
            End With
        End Sub

#End Region

    End Class

End Namespace
