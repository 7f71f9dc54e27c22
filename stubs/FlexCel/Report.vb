' Stand-in for FlexCel.Report of the FlexCel spreadsheet library: the template report as this
' program calls it. A template's tags are replaced by values, table fields and user functions, the
' rows of a table's named range repeated once per data row; the file work is done by NPOI.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports FlexCel.Core
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace FlexCel.Report

    ''' <summary>
    ''' FlexCel also offers DisposeAfterRun. Here only DoNotDispose exists and AddTable ignores the
    ''' mode, so a run never disposes a table.
    ''' </summary>
    Public Enum TDisposeMode
        DoNotDispose
    End Enum

    Public MustInherit Class TFlexCelUserFunction
        Public MustOverride Function Evaluate(ByVal parameters As Object()) As Object
    End Class

    Public Class UserTableEventArgs
        Inherits EventArgs
        Public ReadOnly Property TableName As String
        Public ReadOnly Property Parameters As String
        Friend Sub New(ByVal tableName As String, ByVal parameters As String)
            Me.TableName = tableName
            Me.Parameters = parameters
        End Sub
    End Class

    Public Class GetImageDataEventArgs
        Inherits EventArgs
        Public Property ImageData As Byte()
    End Class

    Public Delegate Sub UserTableEventHandler(ByVal sender As Object, ByVal e As UserTableEventArgs)
    Public Delegate Sub GetImageDataEventHandler(ByVal sender As Object, ByVal e As GetImageDataEventArgs)

    ''' <summary>
    ''' Runs a template. The sheet named &lt;#Config&gt; defines, from row 10: tables (A name, B source:
    ''' a table added here or USER TABLE(parameters), C filter, D sort), formats (H name, I the
    ''' formatted cell), expressions (M name, N text); it is left out of the result. A name
    ''' __table__ over rows repeats them once per row of the table.
    ''' </summary>
    Public Class FlexCelReport
        Public Event UserTable As UserTableEventHandler
        ''' <summary>Never raised: images in templates are not filled.</summary>
        Public Event GetImageData As GetImageDataEventHandler
        Friend ReadOnly Tables As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Functions As New Dictionary(Of String, TFlexCelUserFunction)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _allowOverwritingFiles As Boolean

        Public Sub New(ByVal allowOverwritingFiles As Boolean)
            _allowOverwritingFiles = allowOverwritingFiles
        End Sub

        Public Sub AddTable(ByVal tableName As String, ByVal table As DataTable, ByVal disposeMode As TDisposeMode)
            Tables(tableName) = table
        End Sub

        Public Sub SetValue(ByVal name As String, ByVal value As Object)
            Values(name) = value
        End Sub

        Public Sub SetUserFunction(ByVal name As String, ByVal userFunction As TFlexCelUserFunction)
            Functions(name) = userFunction
        End Sub

        Public Sub Run(ByVal templateFileName As String, ByVal outFileName As String)
            Dim xls As New XlsAdapter.XlsFile(_allowOverwritingFiles)
            xls.Open(templateFileName)
            Run(xls)
            xls.Save(outFileName)
        End Sub

        Public Sub Run(ByVal workbook As ExcelFile)
            Call New ReportRun(Me, workbook).Execute()
        End Sub

        Friend Sub OnUserTable(ByVal e As UserTableEventArgs)
            RaiseEvent UserTable(Me, e)
        End Sub
    End Class

    ''' <summary>One run of a template over one workbook.</summary>
    Friend Class ReportRun
        Private Class FormatDef
            Public Style As SS.ICellStyle
            Public Parts As String()
        End Class

        Private ReadOnly _report As FlexCelReport
        Private ReadOnly _xls As ExcelFile
        Private ReadOnly _wb As SS.IWorkbook
        Private ReadOnly _formats As New Dictionary(Of String, FormatDef)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _expressions As New Dictionary(Of String, KeyValuePair(Of String, Integer))(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _styles As New Dictionary(Of String, SS.ICellStyle)
        Private ReadOnly _evaluator As SS.IFormulaEvaluator
        ' Where the run stands: sheet, cell (0-based), table row of a range, and how far the cell
        ' stands from where its references were written.
        Private _sheet As SS.ISheet
        Private _cell As SS.ICell
        Private _table As DataTable
        Private _dataRow As Integer
        Private _shift As Integer
        Private _cellFormats As List(Of FormatDef)
        Private _autofitColumns As HashSet(Of Integer)
        Private Shared ReadOnly RefPattern As New Regex("""[^""]*""|(?<![A-Za-z0-9_$.!])(\$?)([A-Za-z]{1,3})(\$?)([0-9]+)(?![0-9A-Za-z_(!])")

        Public Sub New(ByVal report As FlexCelReport, ByVal xls As ExcelFile)
            _report = report
            _xls = xls
            _wb = xls.Workbook
            _evaluator = _wb.GetCreationHelper().CreateFormulaEvaluator()
        End Sub

        Public Sub Execute()
            Dim config As Integer = _wb.GetSheetIndex(ReportTag.StrOpen & ReportTag.StrConfigSheet & ReportTag.StrClose)
            If config >= 0 Then ReadConfig(_wb.GetSheetAt(config))
            For i As Integer = 0 To _wb.NumberOfSheets - 1
                If i <> config Then RunSheet(_wb.GetSheetAt(i))
            Next
            If config >= 0 Then
                _wb.RemoveSheetAt(config)
                For i As Integer = 1 To _xls.SheetCount
                    _xls.ActiveSheet = i
                    If _xls.SheetVisible = TXlsSheetVisible.Visible Then Exit For
                Next
            End If
        End Sub

#Region "Config sheet"
        Private Shared Function Text(ByVal sh As SS.ISheet, ByVal row As Integer, ByVal col As Integer) As String
            Return Convert.ToString(ExcelFile.ReadCell(sh.GetRow(row)?.GetCell(col)), CultureInfo.InvariantCulture).Trim()
        End Function

        Private Sub ReadConfig(ByVal sh As SS.ISheet)
            For r As Integer = 9 To sh.LastRowNum
                Dim tableName As String = Text(sh, r, 0)
                Dim source As String = Text(sh, r, 1)
                If tableName.Length > 0 AndAlso source.Length > 0 AndAlso Not tableName.Equals(ReportTag.ConfigTag(ConfigTagEnum.Comment), StringComparison.OrdinalIgnoreCase) Then
                    AddConfigTable(tableName, source, Text(sh, r, 2), Text(sh, r, 3))
                End If
                Dim formatName As String = Text(sh, r, 7)
                If formatName.Length > 0 Then
                    Dim m As Match = Regex.Match(formatName, "^([^(]*)(?:\((.*)\))?$")
                    Dim formatCell As SS.ICell = sh.GetRow(r).GetCell(8)
                    _formats(m.Groups(1).Value.Trim()) = New FormatDef With {
                        .Style = If(formatCell Is Nothing, _wb.GetCellStyleAt(0), formatCell.CellStyle),
                        .Parts = m.Groups(2).Value.ToLowerInvariant().Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(p) p.Trim()).ToArray()}
                End If
                Dim expressionName As String = Text(sh, r, 12)
                If expressionName.Length > 0 Then _expressions(expressionName) = New KeyValuePair(Of String, Integer)(Text(sh, r, 13), r)
            Next
        End Sub

        Private Sub AddConfigTable(ByVal tableName As String, ByVal source As String, ByVal filter As String, ByVal sort As String)
            Dim m As Match = Regex.Match(source, "^" & ReportTag.ConfigTag(ConfigTagEnum.UserTable) & "\s*\((.*)\)$", RegexOptions.IgnoreCase)
            If m.Success Then
                _report.OnUserTable(New UserTableEventArgs(tableName, m.Groups(1).Value.Trim()))
                source = tableName
            End If
            Dim t As DataTable = FindTable(source)
            If filter.Length > 0 OrElse sort.Length > 0 Then
                Dim v As New DataView(t, filter, sort, DataViewRowState.CurrentRows)
                t = v.ToTable(tableName)
            End If
            _report.Tables(tableName) = t
        End Sub

        Private Function FindTable(ByVal name As String) As DataTable
            Dim t As DataTable = Nothing
            If Not _report.Tables.TryGetValue(name, t) Then Throw New ArgumentException("Table """ & name & """ is not defined in the report.")
            Return t
        End Function
#End Region

#Region "Sheets and ranges"
        Private Sub RunSheet(ByVal sh As SS.ISheet)
            _sheet = sh
            _autofitColumns = New HashSet(Of Integer)
            ExpandAllFields()
            Dim ranges As New List(Of Tuple(Of Integer, Integer, String))
            For Each n As SS.IName In _wb.GetAllNames()
                Dim m As Match = Regex.Match(n.NameName, "^" & ReportTag.RowFull1 & "(.+?)" & ReportTag.RowFull2)
                If Not m.Success Then Continue For
                Dim area As AreaReference
                Try
                    area = New AreaReference(n.RefersToFormula, _wb.SpreadsheetVersion)
                Catch ex As Exception
                    Continue For
                End Try
                If String.Equals(area.FirstCell.SheetName, sh.SheetName, StringComparison.OrdinalIgnoreCase) Then
                    ranges.Add(Tuple.Create(area.FirstCell.Row, area.LastCell.Row, m.Groups(1).Value))
                End If
            Next
            For r As Integer = 0 To sh.LastRowNum
                If Not ranges.Any(Function(x) r >= x.Item1 AndAlso r <= x.Item2) Then ProcessRow(r)
            Next
            For Each range In ranges.OrderByDescending(Function(x) x.Item1)
                ExpandRange(range.Item1, range.Item2, FindTable(range.Item3))
            Next
            For Each c As Integer In _autofitColumns
                Try
                    sh.AutoSizeColumn(c)
                Catch ex As Exception
                End Try
            Next
        End Sub

        ''' <summary>&lt;#t.*&gt; becomes one cell a column of t, &lt;#t.**&gt; one caption a column, rightwards.</summary>
        Private Sub ExpandAllFields()
            Dim pattern As New Regex(Regex.Escape(ReportTag.StrOpen) & "([^<>]+?)" & Regex.Escape(ReportTag.DbSeparator) & "(\*\*?)" & Regex.Escape(ReportTag.StrClose))
            For Each c As SS.ICell In AllCells(_sheet).Where(Function(x) x.CellType = SS.CellType.String AndAlso pattern.IsMatch(x.StringCellValue)).ToList()
                Dim m As Match = pattern.Match(c.StringCellValue)
                Dim t As DataTable = FindTable(m.Groups(1).Value)
                Dim template As String = c.StringCellValue
                c.SetBlank()
                For j As Integer = 0 To t.Columns.Count - 1
                    Dim col As DataColumn = t.Columns(j)
                    Dim target As SS.ICell = If(c.Row.GetCell(c.ColumnIndex + j), c.Row.CreateCell(c.ColumnIndex + j))
                    target.CellStyle = c.CellStyle
                    target.SetCellValue(template.Replace(m.Value, If(m.Groups(2).Value = ReportTag.StrFullDsCaptions, col.Caption,
                        ReportTag.StrOpen & m.Groups(1).Value & ReportTag.DbSeparator & col.ColumnName & ReportTag.StrClose)))
                Next
            Next
        End Sub

        Private Shared Function AllCells(ByVal sh As SS.ISheet) As IEnumerable(Of SS.ICell)
            Dim cells As New List(Of SS.ICell)
            For Each r As SS.IRow In sh
                cells.AddRange(r.Cells)
            Next
            Return cells
        End Function

        ''' <summary>The rows top..bottom are copied once per data row, each copy filled from its row.</summary>
        Private Sub ExpandRange(ByVal top As Integer, ByVal bottom As Integer, ByVal t As DataTable)
            Dim height As Integer = bottom - top + 1
            Dim n As Integer = t.Rows.Count
            If n = 0 Then
                For r As Integer = top To bottom
                    If _sheet.GetRow(r) IsNot Nothing Then _sheet.RemoveRow(_sheet.GetRow(r))
                Next
                If bottom < _sheet.LastRowNum Then _sheet.ShiftRows(bottom + 1, _sheet.LastRowNum, -height)
                Return
            End If
            If n > 1 AndAlso bottom < _sheet.LastRowNum Then _sheet.ShiftRows(bottom + 1, _sheet.LastRowNum, (n - 1) * height)
            For k As Integer = 1 To n - 1
                For r As Integer = top To bottom
                    ' An xls keeps the emptied rows, and NPOI would shift rows onto a row that exists.
                    If _sheet.GetRow(r + k * height) IsNot Nothing Then _sheet.RemoveRow(_sheet.GetRow(r + k * height))
                    If _sheet.GetRow(r) IsNot Nothing Then _sheet.CopyRow(r, r + k * height)
                Next
            Next
            _table = t
            For k As Integer = 0 To n - 1
                _dataRow = k
                _shift = k * height
                For r As Integer = top + k * height To bottom + k * height
                    ProcessRow(r)
                Next
            Next
            _table = Nothing
            _dataRow = 0
            _shift = 0
        End Sub

        Private Sub ProcessRow(ByVal r As Integer)
            Dim row As SS.IRow = _sheet.GetRow(r)
            If row Is Nothing Then Return
            For Each c As SS.ICell In row.Cells.ToList()
                If c.CellType = SS.CellType.String AndAlso c.StringCellValue.Contains(ReportTag.StrOpen) Then ProcessCell(c)
            Next
        End Sub

        Private Sub ProcessCell(ByVal c As SS.ICell)
            _cell = c
            _cellFormats = New List(Of FormatDef)
            Dim value As Object = EvalText(c.StringCellValue)
            _xls.WriteCell(c, value)
            For Each f As FormatDef In _cellFormats
                ApplyFormat(c, f)
            Next
        End Sub
#End Region

#Region "Tags"
        ''' <summary>A text with tags: one tag alone keeps its value's type, else the pieces are joined as text.</summary>
        Private Function EvalText(ByVal s As String) As Object
            Dim parts As New List(Of Object)
            Dim i As Integer = 0
            While i < s.Length
                Dim k As Integer = s.IndexOf(ReportTag.StrOpen, i, StringComparison.Ordinal)
                If k < 0 Then k = s.Length
                If k > i Then parts.Add(s.Substring(i, k - i))
                If k = s.Length Then Exit While
                Dim e As Integer = TagEnd(s, k)
                Dim v As Object = EvalTag(s.Substring(k + 2, e - k - 2).Trim())
                If v IsNot Nothing AndAlso Not IsDBNull(v) Then parts.Add(v)
                i = e + 1
            End While
            If parts.Count = 0 Then Return Nothing
            If parts.Count = 1 Then Return parts(0)
            Return String.Concat(parts)
        End Function

        ''' <summary>Where the tag opened at start closes, past nested tags, quotes and parentheses.</summary>
        Private Shared Function TagEnd(ByVal s As String, ByVal start As Integer) As Integer
            Dim depth As Integer = 0
            Dim i As Integer = start + 2
            While i < s.Length
                If String.CompareOrdinal(s, i, ReportTag.StrOpen, 0, 2) = 0 Then
                    i = TagEnd(s, i)
                ElseIf s(i) = """"c Then
                    i = s.IndexOf(""""c, i + 1)
                    If i < 0 Then Exit While
                ElseIf s(i) = ReportTag.StrOpenParen Then
                    depth += 1
                ElseIf s(i) = ReportTag.StrCloseParen Then
                    depth -= 1
                ElseIf s(i) = ReportTag.StrClose(0) AndAlso depth = 0 Then
                    Return i
                End If
                i += 1
            End While
            Throw New FormatException("Tag not closed in """ & s & """.")
        End Function

        ''' <summary>The arguments between a tag's parentheses, split at the top level.</summary>
        Private Shared Function SplitArgs(ByVal s As String) As List(Of String)
            Dim args As New List(Of String)
            Dim depth As Integer = 0
            Dim start As Integer = 0
            Dim i As Integer = 0
            While i < s.Length
                If String.CompareOrdinal(s, i, ReportTag.StrOpen, 0, 2) = 0 Then
                    i = TagEnd(s, i)
                ElseIf s(i) = """"c Then
                    i = Math.Max(s.IndexOf(""""c, i + 1), i)
                ElseIf s(i) = ReportTag.StrOpenParen Then
                    depth += 1
                ElseIf s(i) = ReportTag.StrCloseParen Then
                    depth -= 1
                ElseIf s(i) = ReportTag.ParamDelim AndAlso depth = 0 Then
                    args.Add(s.Substring(start, i - start))
                    start = i + 1
                End If
                i += 1
            End While
            args.Add(s.Substring(start))
            Return args
        End Function

        Private Function EvalTag(ByVal content As String) As Object
            Dim p As Integer = content.IndexOf(ReportTag.StrOpenParen)
            If p > 0 AndAlso content.EndsWith(ReportTag.StrCloseParen) Then
                Dim name As String = content.Substring(0, p).Trim()
                Dim args As List(Of String) = SplitArgs(content.Substring(p + 1, content.Length - p - 2))
                Select Case name.ToLowerInvariant()
                    Case "if"
                        If EvalCondition(args(0)) Then Return EvalArg(args(1))
                        Return If(args.Count > 2, EvalArg(args(2)), Nothing)
                    Case "format cell"
                        _cellFormats.Add(FindFormat(args(0)))
                        Return Nothing
                    Case "format range"
                        Dim range As CellRangeAddress = CellRangeAddress.ValueOf(ShiftRefs(args(0).Trim(), _shift))
                        Dim f As FormatDef = FindFormat(args(1))
                        For r As Integer = range.FirstRow To range.LastRow
                            Dim row As SS.IRow = If(_sheet.GetRow(r), _sheet.CreateRow(r))
                            For c As Integer = range.FirstColumn To range.LastColumn
                                ApplyFormat(If(row.GetCell(c), row.CreateCell(c)), f)
                            Next
                        Next
                        Return Nothing
                    Case "row height"
                        ' Setting the height to -1 makes NPOI fall back to the sheet's default row
                        ' height, so autofit here does not measure the cell contents as FlexCel's
                        ' autofit does. Any argument other than autofit does nothing.
                        If IsAutofit(args(0)) Then _cell.Row.Height = -1
                        Return Nothing
                    Case "column width"
                        If IsAutofit(args(0)) Then _autofitColumns.Add(_cell.ColumnIndex)
                        Return Nothing
                End Select
                Dim fn As TFlexCelUserFunction = Nothing
                If Not _report.Functions.TryGetValue(name, fn) Then Throw New ArgumentException("Unknown function in tag " & Tag(content) & ".")
                Return fn.Evaluate(args.Select(Function(a) EvalArg(a)).ToArray())
            End If
            Dim dot As Integer = content.IndexOf(ReportTag.DbSeparator, StringComparison.Ordinal)
            If dot > 0 Then Return FieldValue(content.Substring(0, dot), content.Substring(dot + 1))
            Dim v As Object = Nothing
            If _report.Values.TryGetValue(content, v) Then Return v
            Dim expression As KeyValuePair(Of String, Integer)
            If _expressions.TryGetValue(content, expression) Then
                ' An expression's references stand as if it were written in the cell that uses it.
                Dim keep As Integer = _shift
                _shift = _cell.RowIndex - expression.Value
                Try
                    Return EvalText(expression.Key)
                Finally
                    _shift = keep
                End Try
            End If
            Throw New ArgumentException("Unknown tag " & Tag(content) & ".")
        End Function

        Private Shared Function Tag(ByVal content As String) As String
            Return ReportTag.StrOpen & content & ReportTag.StrClose
        End Function

        Private Shared Function IsAutofit(ByVal arg As String) As Boolean
            Return arg.Trim().Equals("autofit", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function FieldValue(ByVal tableName As String, ByVal field As String) As Object
            Dim t As DataTable = FindTable(tableName)
            Dim row As Integer = If(t Is _table, _dataRow, 0)
            If field.Equals(ReportTag.StrRowCountColumn, StringComparison.OrdinalIgnoreCase) Then Return t.Rows.Count
            If field.Equals(ReportTag.StrRowPosColumn, StringComparison.OrdinalIgnoreCase) Then Return row
            Dim col As DataColumn = t.Columns(field)
            If col Is Nothing Then Throw New ArgumentException("Column """ & field & """ is not in table """ & tableName & """.")
            If row >= t.Rows.Count Then Return Nothing
            Dim v As Object = t.Rows(row)(col)
            Return If(TypeOf v Is Byte(), Nothing, v)
        End Function

        ''' <summary>An argument: "quoted" text, a text with tags, a number, or else plain text.</summary>
        Private Function EvalArg(ByVal arg As String) As Object
            Dim a As String = arg.Trim()
            If a.Length >= 2 AndAlso a.StartsWith("""") AndAlso a.EndsWith("""") Then Return a.Substring(1, a.Length - 2).Replace("""""", """")
            If a.Contains(ReportTag.StrOpen) Then Return EvalText(a)
            Dim d As Double
            If Double.TryParse(a, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Return a
        End Function

        ''' <summary>A condition is a worksheet formula, its tags put in as literals, calculated in the current cell.</summary>
        Private Function EvalCondition(ByVal condition As String) As Boolean
            Dim s As String = condition.Trim()
            Dim sb As New System.Text.StringBuilder
            Dim i As Integer = 0
            While i < s.Length
                Dim k As Integer = s.IndexOf(ReportTag.StrOpen, i, StringComparison.Ordinal)
                If k < 0 Then sb.Append(ShiftRefs(s.Substring(i), _shift)) : Exit While
                sb.Append(ShiftRefs(s.Substring(i, k - i), _shift))
                Dim e As Integer = TagEnd(s, k)
                sb.Append(Literal(EvalTag(s.Substring(k + 2, e - k - 2).Trim())))
                i = e + 1
            End While
            Dim formula As String = sb.ToString()
            _cell.SetCellFormula(formula)
            _evaluator.ClearAllCachedResultValues()
            Dim v As SS.CellValue = _evaluator.Evaluate(_cell)
            _cell.SetBlank()
            Select Case v.CellType
                Case SS.CellType.Boolean : Return v.BooleanValue
                Case SS.CellType.Numeric : Return v.NumberValue <> 0
                Case Else : Throw New ArgumentException("Condition """ & condition & """ does not give TRUE or FALSE.")
            End Select
        End Function

        Private Shared Function Literal(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return """"""
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Boolean : Return If(CBool(v), "TRUE", "FALSE")
                Case TypeCode.DateTime : Return CDate(v).ToOADate().ToString(CultureInfo.InvariantCulture)
                Case TypeCode.SByte To TypeCode.Decimal : Return Convert.ToString(v, CultureInfo.InvariantCulture)
                Case Else : Return """" & v.ToString().Replace("""", """""") & """"
            End Select
        End Function

        ''' <summary>Moves the relative rows of the A1 references in s by delta, as Excel does on a copy.</summary>
        Private Shared Function ShiftRefs(ByVal s As String, ByVal delta As Integer) As String
            If delta = 0 Then Return s
            Return RefPattern.Replace(s, Function(m As Match)
                                             If Not m.Groups(4).Success OrElse m.Groups(3).Value = "$" Then Return m.Value
                                             Return m.Groups(1).Value & m.Groups(2).Value & (CInt(m.Groups(4).Value) + delta).ToString(CultureInfo.InvariantCulture)
                                         End Function)
        End Function
#End Region

#Region "Formats"
        Private Function FindFormat(ByVal name As String) As FormatDef
            Dim f As FormatDef = Nothing
            If Not _formats.TryGetValue(name.Trim(), f) Then Throw New ArgumentException("Format """ & name.Trim() & """ is not defined in the config sheet.")
            Return f
        End Function

        ''' <summary>The whole format, or where its name lists parts (background, font, border, numberformat, alignment) only those.</summary>
        Private Sub ApplyFormat(ByVal c As SS.ICell, ByVal f As FormatDef)
            If f.Parts.Length = 0 Then c.CellStyle = f.Style : Return
            Dim key As String = c.CellStyle.Index & "|" & f.Style.Index & "|" & String.Join(";", f.Parts)
            Dim st As SS.ICellStyle = Nothing
            If Not _styles.TryGetValue(key, st) Then
                st = _wb.CreateCellStyle()
                st.CloneStyleFrom(c.CellStyle)
                Dim src As SS.ICellStyle = f.Style
                Dim xs As XSSFCellStyle = TryCast(src, XSSFCellStyle), xd As XSSFCellStyle = TryCast(st, XSSFCellStyle)
                For Each part As String In f.Parts
                    Select Case part
                        Case "background"
                            st.FillPattern = src.FillPattern
                            st.FillForegroundColor = src.FillForegroundColor
                            st.FillBackgroundColor = src.FillBackgroundColor
                            If xd IsNot Nothing Then
                                xd.SetFillForegroundColor(xs.FillForegroundXSSFColor)
                                xd.SetFillBackgroundColor(xs.FillBackgroundXSSFColor)
                            End If
                        Case "font"
                            st.SetFont(src.GetFont(_wb))
                        Case "border", "borders"
                            st.BorderLeft = src.BorderLeft : st.BorderRight = src.BorderRight
                            st.BorderTop = src.BorderTop : st.BorderBottom = src.BorderBottom
                            st.LeftBorderColor = src.LeftBorderColor : st.RightBorderColor = src.RightBorderColor
                            st.TopBorderColor = src.TopBorderColor : st.BottomBorderColor = src.BottomBorderColor
                            If xd IsNot Nothing Then
                                xd.SetLeftBorderColor(xs.LeftBorderXSSFColor) : xd.SetRightBorderColor(xs.RightBorderXSSFColor)
                                xd.SetTopBorderColor(xs.TopBorderXSSFColor) : xd.SetBottomBorderColor(xs.BottomBorderXSSFColor)
                            End If
                        Case "numberformat"
                            st.DataFormat = src.DataFormat
                        Case "alignment"
                            st.Alignment = src.Alignment : st.VerticalAlignment = src.VerticalAlignment : st.WrapText = src.WrapText
                    End Select
                Next
                _styles(key) = st
            End If
            c.CellStyle = st
        End Sub
#End Region

    End Class

    ''' <summary>The words of the template language, as the report designer offers them.</summary>
    Public NotInheritable Class ReportTag
        Public Const StrOpen As String = "<#"
        Public Const StrClose As String = ">"
        Public Const DbSeparator As String = "."
        Public Const StrOpenParen As Char = "("c
        Public Const StrCloseParen As Char = ")"c
        Public Const ParamDelim As Char = ";"c
        Public Const StrFullDs As String = "*"
        Public Const StrFullDsCaptions As String = "**"
        Public Const StrRowCountColumn As String = "#RowCount"
        Public Const StrRowPosColumn As String = "#RowPos"
        Public Const RowFull1 As String = "__"
        Public Const RowFull2 As String = "__"
        Public Const StrConfigSheet As String = "Config"

        ''' <summary>
        ''' Only these five tags are listed, and EvalTag decides by its own Select Case rather than
        ''' by this table. Other FlexCel tags, such as delete row or include, fail in a template
        ''' here as an unknown function or an unknown tag.
        ''' </summary>
        Private Shared ReadOnly Tags As New Dictionary(Of String, KeyValuePair(Of TValueType, Integer))(StringComparer.OrdinalIgnoreCase) From {
            {"if", New KeyValuePair(Of TValueType, Integer)(TValueType.IF, 3)},
            {"format cell", New KeyValuePair(Of TValueType, Integer)(TValueType.FormatCell, 1)},
            {"format range", New KeyValuePair(Of TValueType, Integer)(TValueType.FormatRange, 2)},
            {"row height", New KeyValuePair(Of TValueType, Integer)(TValueType.RowHeight, 1)},
            {"column width", New KeyValuePair(Of TValueType, Integer)(TValueType.ColumnWidth, 1)}}

        Public Shared ReadOnly Property TagTableKeys As IEnumerable(Of String)
            Get
                Return Tags.Keys
            End Get
        End Property

        Public Shared Function TryGetTag(ByVal key As String, ByRef valueType As TValueType) As Boolean
            Dim t As KeyValuePair(Of TValueType, Integer)
            If Not Tags.TryGetValue(key, t) Then Return False
            valueType = t.Key
            Return True
        End Function

        Public Shared Function TryGetTagParams(ByVal key As String, ByRef paramCount As Integer) As Boolean
            Dim t As KeyValuePair(Of TValueType, Integer)
            If Not Tags.TryGetValue(key, t) Then Return False
            paramCount = t.Value
            Return True
        End Function

        Public Shared Function ConfigTag(ByVal tag As ConfigTagEnum) As String
            Return If(tag = ConfigTagEnum.UserTable, "USER TABLE", "COMMENT")
        End Function

        Public Shared Function ConfigTagParams(ByVal tag As ConfigTagEnum) As String
            Return If(tag = ConfigTagEnum.UserTable, "(parameters)", String.Empty)
        End Function
    End Class

    ''' <summary>What the config sheet's table list takes: a comment row, and a table the program makes on demand.</summary>
    Public Enum ConfigTagEnum
        Comment = 1
        UserTable = 5
    End Enum

    Public Enum TValueType
        [IF] = 5
        FormatRange = 12
        FormatCell = 13
        RowHeight = 14
        ColumnWidth = 15
    End Enum

End Namespace
