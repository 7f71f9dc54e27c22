' Supplies the custom functions that FlexCel spreadsheet report templates call. Classes derived
' from TFlexCelUserFunction are report tags: they receive plain parameter values and, on failure,
' return the exception message or an empty string as the cell text. Classes derived from
' TUserDefinedFunction are worksheet formula functions carrying the name passed to the base
' constructor; they read their arguments through the workbook in TUdfEventArgs and report bad
' input as a formula error value. Most of them parse input with SmartDate, SmartFloat or
' SmartPeriod and format the result. The TT_XLB_EB pair builds and runs a query from a text
' definition plus numbered parameters.
Imports FlexCel
Imports FlexCel.Report
Imports FlexCel.Core
Imports FlexCel.XlsAdapter
Imports velvatix
Imports velvatix.Helper
Imports velvatix.BO
Imports velvatix.BO.SQLBuilder

Public Class STR2VAL_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    ''' <summary>
    ''' Converts the single parameter's text through SmartFloat and returns its Float. A wrong
    ''' parameter count is thrown and then caught, so the message text becomes the tag result in
    ''' place of a number.
    ''' </summary>
    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length <> 1 Then
                Throw New ArgumentException("STR2VAL tag accept only one parameter")
            Else
                Dim v As New SmartFloat(parameters(0).ToString())
                Return v.Float

            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

Public Class SUNDATE2DATE
    Inherits TUserDefinedFunction

    Public Sub New()
        MyBase.New("SUNDATE2DATE")
    End Sub

    ''' <summary>
    ''' Returns the SmartDate parse of the one argument as a Date. A wrong argument count, an
    ''' argument TryGetString cannot read, or text SmartDate rejects each yields FormulaError rather
    ''' than an exception.
    ''' </summary>
    Public Overrides Function Evaluate(ByVal arguments As TUdfEventArgs, ByVal parameters() As Object) As Object
        Dim FormulaError As TFlxFormulaErrorValue
        If parameters.Count <> 1 Then Return FormulaError

        Dim s As String = String.Empty
        ' On failure, whatever TryGetString left in FormulaError is passed back unchanged.
        If Not TryGetString(arguments.Xls, parameters(0), s, FormulaError) Then
            Return FormulaError
        End If

        Try
            Dim v As New SmartDate(s)
            Return v.Date
        Catch ex As Exception
            Return FormulaError
        End Try

    End Function
End Class

Public Class SUNDATE2DATE_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction


    ''' <summary>
    ''' Report-tag twin of SUNDATE2DATE: the same SmartDate parse, but it takes the raw value's
    ''' ToString and returns the exception message on failure in place of a formula error.
    ''' </summary>
    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length <> 1 Then
                Throw New ArgumentException("SUNDATE2DATE Accept only one parameter")
            Else
                Dim v As New SmartDate(parameters(0).ToString())
                Return v.Date
            End If

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

Public Class SDATE_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction


    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            ' Only more than two parameters is rejected here. An empty array passes this check,
            ' the parameters(0) access then throws, and the Catch turns that into its message.
            If parameters Is Nothing OrElse parameters.Length > 2 Then
                Throw New ArgumentException("SDATE (smartdate Accept one or two parameter. the second is date format")
            End If

            Dim v As New SmartDate(parameters(0).ToString())
            Dim d = v.Date

            If parameters.Length = 2 Then
                Dim s As String = parameters(1).ToString()
                ' The second parameter is spliced into a composite format, so "dd/MM/yyyy" becomes
                ' "{0:dd/MM/yyyy}". A format text containing braces makes String.Format throw, and
                ' the message is returned.
                Return String.Format("{0:" + s + "}", d)
            Else
                Return String.Format("{0:yyyy-MM-dd}", d)
            End If

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class


Public Class DATEOFFSET_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction


    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try


            If parameters Is Nothing OrElse parameters.Length <> 2 Then
                Throw New ArgumentException("DATEOFFSET accept two parameters. Base date and offset value")
            End If

            Dim v As New SmartDate(parameters(0).ToString())
            Dim d = v.Date
            ' The offset text becomes a Double through implicit conversion, so fractions are
            ' allowed: "-1.5" moves the date back a day and a half. Text that is not a number
            ' throws into the Catch.
            Dim offset As Double = parameters(1).ToString()
            d = d.AddDays(offset)


            ' The yyyy-MM-dd output keeps only the date part, so a fractional offset shows only
            ' through any day boundary it crosses.
            Return String.Format("{0:yyyy-MM-dd}", d)

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class

Public Class PERIOD2STR_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length <> 1 Then
                Throw New ArgumentException("PERIOD2STR Accept only one parameter")
            Else
                ' The raw parameter object, not its text, goes to the SmartPeriod constructor, and
                ' the result is its Text form.
                Return New SmartPeriod(parameters(0)).Text
            End If

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

Public Class TT_XLB_EB
    Inherits TUserDefinedFunction

    Public Sub New()
        MyBase.New("TT_XLB_EB")
    End Sub

    Public Overrides Function Evaluate(ByVal arguments As TUdfEventArgs, ByVal parameters() As Object) As Object

        Dim FormulaError As TFlxFormulaErrorValue

        ' parameters(0) is the query text and parameters(1) is never read; only indexes 2 and up
        ' become query parameters.
        If parameters.Count < 2 Then Return FormulaError
        Try
            Dim qdtext As String = String.Empty
            If Not TryGetString(arguments.Xls, parameters(0), qdtext, FormulaError) Then
                Return FormulaError
            End If

            ' u collects the query text and the numbered parameters, then builds and runs the
            ' query in the steps below.
            Dim u As New XLF2QD(qdtext)

            For i As Integer = 2 To parameters.Count - 1
                Dim param As String = String.Empty

                Dim r As TXls3DRange = Nothing
                ' Each parameter from index 2 is taken as a cell reference, and only the top-left
                ' cell of that range is read.
                TryGetCellRange(parameters(i), r, FormulaError)

                Dim sheetindex As Integer = 0
                Dim cellvalue As Object = arguments.Xls.GetCellValue(r.Sheet1, r.Top, r.Left, sheetindex)
                ' An error value in any referenced cell stops the whole call with FormulaError.
                If TypeOf cellvalue Is TFlxFormulaErrorValue Then
                    Return FormulaError
                End If

                If cellvalue Is Nothing Then
                    param = String.Empty
                ElseIf TypeOf cellvalue Is Double Then
                    Dim usesmartdate As Boolean
                    Dim usesundate As Boolean
                    If usesmartdate OrElse usesundate Then
                        param = Date.FromOADate(cellvalue).ToSunDate
                    Else
                        param = cellvalue.ToString
                    End If
                Else
                    param = cellvalue.ToString
                End If
                ' Query parameter numbering starts at 1: parameters(2) becomes parameter 1,
                ' parameters(3) becomes parameter 2, and so on.
                u.AddParameter(i - 1, param)

            Next

            Dim qd As QD = u.BuildQD
            Try
                ' With several selected items the first result row is split. Column 0 is the
                ' function result, and each other column is written into a cell named by the
                ' trailing parameters, counted from the end.
                If qd.Selected.Count > 1 Then
                    Dim datatable As DataTable = u.Extract()
                    Dim c As Integer = datatable.Columns.Count
                    ' For c = 3 columns, i = 1 writes column 2 into the range of parameters(Count
                    ' - 1) and i = 2 writes column 1 into parameters(Count - 2). Those trailing
                    ' cells were also read as query parameters above, so they serve as both inputs
                    ' and outputs.
                    For i As Integer = 1 To c - 1
                        Dim r2 As TXls3DRange = Nothing
                        TryGetCellRange(parameters(parameters.Count - i), r2, FormulaError)
                        arguments.Xls.SetCellValue(r2.Sheet1, r2.Top, r2.Left, datatable.Rows(0)(c - i), -1)
                    Next
                    ' An empty result table makes Rows(0) throw, which the inner Catch turns into
                    ' FormulaError after logging the query.
                    Return DNz(datatable.Rows(0)(0), String.Empty)

                ElseIf qd.Selected.Count = 1 Then
                    ' A SUM or COUNT aggregate returns the scalar query result directly.
                    If qd.Selected(0).Agregate.MatchesRegExp("SUM|COUNT", False) Then
                        Return u.ExtractScalar()
                    End If

                    ' With no aggregate, the first column of every row is trimmed at the end and
                    ' joined with "||", skipping blanks and keeping only the first occurrence of
                    ' each value. Rows "A", "B ", "A" and "" give "A||B".
                    If String.IsNullOrEmpty(qd.Selected(0).Agregate) Then
                        Dim dt As DataTable = u.Extract()
                        Dim l As New List(Of String)
                        For Each dr As Object In dt.Rows
                            Dim sIdKey As String = DNz(dr(0), String.Empty).TrimEnd()
                            If Not String.IsNullOrEmpty(sIdKey) AndAlso Not l.Contains(sIdKey) Then
                                l.Add(sIdKey)
                            End If
                        Next

                        Return String.Join("||", l.ToArray)
                    End If

                    ' Trường hợp lấy 1 dòng dữ liệu cụ thể
                    Dim _dtt As DataTable = u.Extract()
                    ' Any other aggregate returns only the first row's first column, trimmed at
                    ' the end.
                    Return DNz(_dtt.Rows(0)(0), String.Empty).TrimEnd()

                Else
                    ' A query with no selected item is treated as an error.
                    Return FormulaError

                End If
            Catch ex As Exception
                ' The generated query text is logged before the error is returned, so a failing
                ' query can be inspected. Failures before the query is built fall to the outer
                ' Catch and are not logged.
                TextLogger.Log(qd.GetMySQLText(True))
                Return FormulaError


            End Try

        Catch ex As Exception
            Return FormulaError
        End Try
    End Function


End Class

Public Class TT_XLB_EB_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    ''' <summary>
    ''' Report-tag counterpart of TT_XLB_EB. It takes parameter values directly rather than cell
    ''' references, and it only accepts a query with a single selected item.
    ''' </summary>
    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            ' A Nothing parameters array throws here inside the Try and ends as an empty string
            ' through the Catch.
            If parameters.Count < 2 Then
                Return "TT_XLB_EB needs atleast 2 parameters"
            End If
            Dim qdtext As String = parameters(0).ToString()
            Dim u As New XLF2QD(qdtext)

            For i As Integer = 2 To parameters.Count - 1
                Dim param As String = parameters(i).ToString()
                ' A blank or whitespace-only value is replaced by "!" before it reaches
                ' AddParameter, whereas the worksheet version passes an empty string.
                If String.IsNullOrEmpty(param) OrElse String.IsNullOrEmpty(param.Trim) Then
                    param = "!"
                End If


                u.AddParameter(i - 1, param)
            Next

            Dim qd As QD = u.BuildQD


            ' The branches follow the single-item path of TT_XLB_EB. SUM or COUNT gives a scalar,
            ' no aggregate gives a distinct "||" list, and anything else gives the first cell of
            ' the first row.
            If qd.Selected.Count = 1 Then
                If qd.Selected(0).Agregate.MatchesRegExp("SUM|COUNT", False) Then
                    Return u.ExtractScalar()
                End If


                If String.IsNullOrEmpty(qd.Selected(0).Agregate) Then
                    Dim dt As DataTable = u.Extract()
                    Dim l As New List(Of String)
                    For Each dr As Object In dt.Rows
                        Dim sIdKey As String = DNz(dr(0), String.Empty).TrimEnd()
                        If Not String.IsNullOrEmpty(sIdKey) AndAlso Not l.Contains(sIdKey) Then
                            l.Add(sIdKey)
                        End If
                    Next

                    Return String.Join("||", l.ToArray)
                Else

                    Dim _dtt As DataTable = u.Extract()
                    Return DNz(_dtt.Rows(0)(0), String.Empty).TrimEnd()
                End If
            Else
                Return "tag can output only one selected item"

            End If

        Catch ex As Exception
            ' Exceptions, including the one from an empty result table, are logged and produce an
            ' empty cell rather than the message text.
            TextLogger.Log(ex)
            Return String.Empty
        End Try
    End Function


End Class

Public Class UDFNumber2Word
    Inherits TUserDefinedFunction


    Public Sub New()
        MyBase.New("UDFNumber2Word")
    End Sub

    Public Overrides Function Evaluate(ByVal arguments As TUdfEventArgs, ByVal parameters() As Object) As Object
        ' UDFNumber2Word(amount, currency, subcurrency)
        Dim FormulaError As TFlxFormulaErrorValue
        ' Reads the amount as a double and the two currency words as strings, stopping with the
        ' FormulaError the reading helper leaves at the first failure, then words the amount with
        ' ToWord_EN.
        If Not CheckParameters(parameters, 3, FormulaError) Then Return FormulaError
        Dim dAmount As Double
        If Not TryGetDouble(arguments.Xls, parameters(0), dAmount, FormulaError) Then Return FormulaError
        Dim s As String = String.Empty
        If Not TryGetString(arguments.Xls, parameters(1), s, FormulaError) Then Return FormulaError
        Dim s2 As String = String.Empty
        If Not TryGetString(arguments.Xls, parameters(2), s2, FormulaError) Then Return FormulaError

        ' The Double goes to Decimal without the RoundBV step the report tags apply. There is no
        ' Try here, so an exception from the conversion or the wording reaches the caller.
        Dim _After As Decimal = Convert.ToDecimal(dAmount)
        Return Helper.Number2Word.ToWord_EN(_After, s, s2)
    End Function
End Class

Public Class Read_EN_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length <> 3 Then
                Throw New ArgumentException("Read_EN tag accept 3 parameter.Number, Currency, sub currency")

            Else
                Dim v As New SmartFloat(parameters(0).ToString())
                Dim number As Double = v.Float
                Dim currency As String = parameters(1).ToString
                Dim subcurrency As String = parameters(2).ToString

                ' The amount is rounded by AmountExtension.RoundBV before it is written out in
                ' English words.
                Return Number2Word.ToWord_EN(AmountExtension.RoundBV(number), currency, subcurrency)

            End If

        Catch ex As Exception
            Return ex.Message
        End Try


    End Function

End Class

Public Class Read_VN_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length <> 3 Then
                Throw New ArgumentException("Read_EN tag accept 3 parameter.Number, Currency, sub currency")

            Else
                Dim v As New SmartFloat(parameters(0).ToString())
                Dim number As Double = v.Float
                Dim currency As String = parameters(1).ToString
                Dim subcurrency As String

                subcurrency = parameters(2).ToString

                ' Same flow as Read_EN_Imp; only the wording call, ToWord_VN, differs.
                Return Number2Word.ToWord_VN(AmountExtension.RoundBV(number), currency, subcurrency)

            End If

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class

Public Class Unicode_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length <> 1 Then
                Throw New ArgumentException("Unicode tag accept only one parameter")
            Else


                ' Passes the parameter's text through VniConverter and returns the converted
                ' string.
                Return VniConverter.Convert(parameters(0).ToString())
            End If

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

''' <summary>
''' The period tags of the report templates: each takes a period, the current one when left out,
''' and returns the period that it names, as text. A quarter is three periods from period 1.
''' </summary>
Public MustInherit Class PeriodTag_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            ' No parameters means the current period; otherwise only the first parameter is used,
            ' read as text. An unparseable period throws, and the message becomes the tag text.
            Dim p As SmartPeriod = If(parameters Is Nothing OrElse parameters.Length = 0, SmartPeriod.CurrentPeriod, New SmartPeriod(CStr(parameters(0))))
            Return Named(p).Text
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Each subclass maps the input period to the one its tag names, while Evaluate handles
    ''' parsing, text output and errors.
    ''' </summary>
    Protected MustOverride Function Named(ByVal p As SmartPeriod) As SmartPeriod

    Protected Shared Function Make(ByVal year As Integer, ByVal period As Integer) As SmartPeriod
        ' Sets Year and Period on a new SmartPeriod, using the period number as given.
        Return New SmartPeriod With {.Year = year, .Period = period}
    End Function

    Protected Shared Function QuarterFrom(ByVal p As SmartPeriod) As SmartPeriod
        ' Integer division maps each period to the first of its block of three. Period 5 gives
        ' (5-1)\3 = 1 and 1*3+1 = 4, and period 12 gives 10. The block size stays three whatever
        ' the number of periods in the year.
        Return Make(p.Year, ((p.Period - 1) \ 3) * 3 + 1)
    End Function

End Class

''' <summary>
''' MONTH2PERIOD(month; period): the period of that number in the year of the period, the current
''' one when left out.
''' </summary>
Public Class MONTH2PERIOD_Imp
    Inherits FlexCel.Report.TFlexCelUserFunction

    Public Overrides Function Evaluate(ByVal parameters() As Object) As Object
        Try
            If parameters Is Nothing OrElse parameters.Length = 0 Then Throw New ArgumentException("MONTH2PERIOD needs the month")
            ' The month is parameters(0) and the optional reference period is parameters(1); only
            ' the reference's year is kept.
            Dim p As SmartPeriod = If(parameters.Length = 1, SmartPeriod.CurrentPeriod, New SmartPeriod(CStr(parameters(1))))
            ' CInt of a non-numeric month throws, and the message becomes the result.
            Return New SmartPeriod With {.Year = p.Year, .Period = CInt(parameters(0))}.Text
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

''' <summary>
''' PA: the period itself.
''' </summary>
Public Class PA_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return p
    End Function

End Class

''' <summary>
''' FP: the first period of its year.
''' </summary>
Public Class FP_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return Make(p.Year, 1)
    End Function

End Class

''' <summary>
''' PE: the same period of the year before.
''' </summary>
Public Class PE_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return Make(p.Year - 1, p.Period)
    End Function

End Class

''' <summary>
''' PH: the period before.
''' </summary>
Public Class PH_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return p.PeriodSpan(-1)
    End Function

End Class

''' <summary>
''' PN: the period after.
''' </summary>
Public Class PN_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return p.PeriodSpan(1)
    End Function

End Class

''' <summary>
''' YEF: the first period of the year before.
''' </summary>
Public Class YEF_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return Make(p.Year - 1, 1)
    End Function

End Class

''' <summary>
''' YH: the last period of the year before.
''' </summary>
Public Class YH_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' Stepping back one period from period 1 of the same year, rather than building the year
        ' before directly, leaves the number of the last period to PeriodSpan.
        Return Make(p.Year, 1).PeriodSpan(-1)
    End Function

End Class

''' <summary>
''' QAF: the first period of its quarter.
''' </summary>
Public Class QAF_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        Return QuarterFrom(p)
    End Function

End Class

''' <summary>
''' QAT: the last period of its quarter.
''' </summary>
Public Class QAT_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' From the quarter's first period, two more steps reach its last: period 5 gives 4, then
        ' 6.
        Return QuarterFrom(p).PeriodSpan(2)
    End Function

End Class

''' <summary>
''' QEF: the first period of its quarter a year before.
''' </summary>
Public Class QEF_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' Moves back a year first and then takes the quarter start, so period 8 of one year gives
        ' period 7 of the year before.
        Return QuarterFrom(Make(p.Year - 1, p.Period))
    End Function

End Class

''' <summary>
''' QET: the last period of its quarter a year before.
''' </summary>
Public Class QET_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' Same as QEF_Imp plus two steps, so period 8 of one year gives period 9 of the year
        ' before.
        Return QuarterFrom(Make(p.Year - 1, p.Period)).PeriodSpan(2)
    End Function

End Class

''' <summary>
''' QHF: the first period of the quarter before.
''' </summary>
Public Class QHF_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' Three steps back from the quarter start: period 5 gives 4, then 1.
        Return QuarterFrom(p).PeriodSpan(-3)
    End Function

End Class

''' <summary>
''' QHT: the last period of the quarter before.
''' </summary>
Public Class QHT_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' One step back from the quarter start is the previous quarter's last period: period 5
        ' gives 4, then 3.
        Return QuarterFrom(p).PeriodSpan(-1)
    End Function

End Class

''' <summary>
''' QNF: the first period of the quarter after.
''' </summary>
Public Class QNF_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' Three steps forward from the quarter start: period 5 gives 4, then 7.
        Return QuarterFrom(p).PeriodSpan(3)
    End Function

End Class

''' <summary>
''' QNT: the last period of the quarter after.
''' </summary>
Public Class QNT_Imp
    Inherits PeriodTag_Imp

    Protected Overrides Function Named(ByVal p As SmartPeriod) As SmartPeriod
        ' Five steps from the quarter start pass the next quarter's first period (+3) and reach
        ' its last (+5): period 5 gives 4, then 9.
        Return QuarterFrom(p).PeriodSpan(5)
    End Function

End Class
