' Stand-in for FlexCel.Core of the FlexCel spreadsheet library: the workbook, its cell formats and
' worksheet functions, as this program calls them. The file work is handed to NPOI.
Imports System.Globalization
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Formula
Imports NPOI.SS.Formula.Eval
Imports NPOI.SS.Formula.Functions
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel
Imports SS = NPOI.SS.UserModel

Namespace FlexCel.Core

    ''' <summary>
    ''' VeryHidden is missing here, though FlexCel's TXlsSheetVisible also names it. The
    ''' SheetVisible getter therefore reports a very hidden sheet as Hidden.
    ''' </summary>
    Public Enum TXlsSheetVisible
        Hidden
        Visible
    End Enum

    Public Enum TFileFormats
        Text
    End Enum

    Public Enum TUserDefinedFunctionScope
        [Global]
    End Enum

    Public Enum TUserDefinedFunctionLocation
        Internal
    End Enum

    ''' <summary>Excel's own error codes.</summary>
    Public Enum TFlxFormulaErrorValue
        ''' <summary>
        ''' Only ErrValue is named here, while FlexCel's enum names the other Excel errors as well
        ''' (ErrNull, ErrDiv0, ErrRef, ErrName, ErrNum, ErrNA). ReadValue casts any NPOI error code
        ''' into this type, so those errors come back as unnamed values of it.
        ''' </summary>
        ErrValue = 15
    End Enum

    ''' <summary>Numbered as NPOI's BorderStyle.</summary>
    Public Enum TFlxBorderStyle
        Thin = 1
    End Enum

    Public Enum TFlxPatternStyle
        None
        Solid
    End Enum

    <Flags()>
    Public Enum TFlxFontStyles
        None = 0
        Bold = 1
        Italic = 2
    End Enum

    ''' <summary>Numbered as NPOI's HorizontalAlignment.</summary>
    Public Enum THFlxAlignment
        center = 2
    End Enum

    Public Structure TExcelColor
        Friend IsSet As Boolean
        Friend Rgb As Color
        Public Shared ReadOnly Property Automatic As TExcelColor
            Get
                Return New TExcelColor()
            End Get
        End Property
        Public Shared Widening Operator CType(ByVal c As Color) As TExcelColor
            Return New TExcelColor With {.IsSet = True, .Rgb = c}
        End Operator
    End Structure

    ''' <summary>A format: what the caller sets is laid over the style it was read from.</summary>
    Public Class TFlxFormat
        Friend BaseStyle As Short
        Public ReadOnly Font As New TFlxFont
        Public ReadOnly Borders As New TFlxBorders
        Public ReadOnly FillPattern As New TFlxFillPattern
        Public Property HAlignment As THFlxAlignment?
        Public Property WrapText As Boolean?
    End Class

    Public Class TFlxFont
        Public Property Name As String
        Public Property Size20 As Integer?
        Public Property Color As TExcelColor?
        Public Property Style As TFlxFontStyles?
        Public Property Family As Integer?
    End Class

    Public Class TFlxBorders
        Public ReadOnly Left As New TFlxOneBorder
        Public ReadOnly Right As New TFlxOneBorder
        Public ReadOnly Top As New TFlxOneBorder
        Public ReadOnly Bottom As New TFlxOneBorder
    End Class

    Public Class TFlxOneBorder
        Public Property Style As TFlxBorderStyle?
        Public Property Color As TExcelColor?
    End Class

    Public Class TFlxFillPattern
        Public Property Pattern As TFlxPatternStyle?
        Public Property FgColor As TExcelColor?
        Public Property BgColor As TExcelColor?
    End Class

    Public Class TFormula
        Public ReadOnly Property Text As String
        Public ReadOnly Property Result As Object
        Friend Sub New(ByVal text As String, ByVal result As Object)
            Me.Text = text
            Me.Result = result
        End Sub
    End Class

    Public Class TXls3DRange
        Public ReadOnly Property Sheet1 As Integer
        Public ReadOnly Property Top As Integer
        Public ReadOnly Property Left As Integer
        Friend Sub New(ByVal sheet As Integer, ByVal top As Integer, ByVal left As Integer)
            Sheet1 = sheet : Me.Top = top : Me.Left = left
        End Sub
    End Class

    Public Class TXlsNamedRange
        Public ReadOnly Property Name As String
        Public ReadOnly Property RangeFormula As String
        Public Sub New(ByVal name As String, ByVal rangeSheet As Integer, ByVal nameSheetIndex As Integer, ByVal top As Integer, ByVal left As Integer, ByVal bottom As Integer, ByVal right As Integer, ByVal optionFlags As Integer, ByVal rangeFormula As String)
            Me.Name = name
            Me.RangeFormula = rangeFormula
        End Sub
    End Class

    Public Class TUdfEventArgs
        Public ReadOnly Property Xls As ExcelFile
        Friend Sub New(ByVal xls As ExcelFile)
            Me.Xls = xls
        End Sub
    End Class

    ''' <summary>A worksheet function, called when the workbook's formulas are calculated.</summary>
    Public MustInherit Class TUserDefinedFunction
        Public ReadOnly Property Name As String
        Protected Sub New(ByVal name As String)
            Me.Name = name
        End Sub
        Public MustOverride Function Evaluate(ByVal arguments As TUdfEventArgs, ByVal parameters As Object()) As Object

        Protected Function CheckParameters(ByVal parameters As Object(), ByVal expectedCount As Integer, ByRef err As TFlxFormulaErrorValue) As Boolean
            err = TFlxFormulaErrorValue.ErrValue
            Return parameters IsNot Nothing AndAlso parameters.Length = expectedCount
        End Function

        Private Shared Function ValueOf(ByVal xls As ExcelFile, ByVal parameter As Object) As Object
            Dim r As TXls3DRange = TryCast(parameter, TXls3DRange)
            If r IsNot Nothing Then parameter = xls.GetCellValue(r.Sheet1, r.Top, r.Left, 0)
            If TypeOf parameter Is TFormula Then parameter = DirectCast(parameter, TFormula).Result
            Return parameter
        End Function

        Protected Function TryGetString(ByVal xls As ExcelFile, ByVal parameter As Object, ByRef result As String, ByRef err As TFlxFormulaErrorValue) As Boolean
            Dim v As Object = ValueOf(xls, parameter)
            If TypeOf v Is TFlxFormulaErrorValue Then err = DirectCast(v, TFlxFormulaErrorValue) : Return False
            result = Convert.ToString(v, CultureInfo.InvariantCulture)
            Return True
        End Function

        Protected Function TryGetDouble(ByVal xls As ExcelFile, ByVal parameter As Object, ByRef result As Double, ByRef err As TFlxFormulaErrorValue) As Boolean
            Dim v As Object = ValueOf(xls, parameter)
            If TypeOf v Is TFlxFormulaErrorValue Then err = DirectCast(v, TFlxFormulaErrorValue) : Return False
            If v Is Nothing Then result = 0 : Return True
            If TypeOf v Is String AndAlso Not Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.InvariantCulture, result) Then
                err = TFlxFormulaErrorValue.ErrValue
                Return False
            End If
            If Not TypeOf v Is String Then result = Convert.ToDouble(v, CultureInfo.InvariantCulture)
            Return True
        End Function

        Protected Function TryGetCellRange(ByVal parameter As Object, ByRef range As TXls3DRange, ByRef err As TFlxFormulaErrorValue) As Boolean
            range = TryCast(parameter, TXls3DRange)
            If range Is Nothing Then err = TFlxFormulaErrorValue.ErrValue
            Return range IsNot Nothing
        End Function
    End Class

    Public Enum TFormulaToken
        fmFunctionSep = 6
        fmOpenParen = 11
        fmCloseParen = 12
    End Enum

    Public NotInheritable Class TFormulaMessages
        Public Shared Function TokenChar(ByVal token As TFormulaToken) As Char
            Return TokenString(token)(0)
        End Function
        Public Shared Function TokenString(ByVal token As TFormulaToken) As String
            Select Case token
                Case TFormulaToken.fmOpenParen : Return "("
                Case TFormulaToken.fmCloseParen : Return ")"
                Case Else : Return ","
            End Select
        End Function
    End Class

    Public Class TImplementedFunction
        Public ReadOnly Property FunctionName As String
        Public ReadOnly Property MinArgCount As Integer
        Public ReadOnly Property MaxArgCount As Integer
        Friend Sub New(ByVal name As String, ByVal minArgs As Integer, ByVal maxArgs As Integer)
            FunctionName = name : MinArgCount = minArgs : MaxArgCount = maxArgs
        End Sub
    End Class

    ''' <summary>The worksheet functions that the calculation (NPOI's) knows, usable in report conditions.</summary>
    Public Class TImplementedFunctionList
        Inherits Dictionary(Of String, TImplementedFunction)
        Public Sub New()
            For Each name As String In FunctionEval.GetSupportedFunctionNames()
                Dim m As NPOI.SS.Formula.Function.FunctionMetadata = NPOI.SS.Formula.Function.FunctionMetadataRegistry.GetFunctionByName(name)
                If m IsNot Nothing AndAlso Not ContainsKey(name) Then Add(name, New TImplementedFunction(name, m.MinParams, m.MaxParams))
            Next
        End Sub
    End Class

    Public NotInheritable Class FlexCelDataFormats
        Public Const Excel97 As String = "Biff8"
    End Class

    ''' <summary>A workbook held by NPOI. Rows, columns and sheets count from 1.</summary>
    Public MustInherit Class ExcelFile
        Friend Workbook As SS.IWorkbook
        Private _active As Integer = 1
        Private Shared ReadOnly _globalUdfs As New Dictionary(Of String, TUserDefinedFunction)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _dateStyles As New Dictionary(Of Short, SS.ICellStyle)
        Public Property AllowOverwritingFiles As Boolean

        Protected Sub New(ByVal allowOverwritingFiles As Boolean)
            Me.AllowOverwritingFiles = allowOverwritingFiles
        End Sub

#Region "Files"
        Private Sub SetWorkbook(ByVal wb As SS.IWorkbook)
            Workbook = wb
            Workbook.AddToolPack(New UdfFinder(Me))
            _dateStyles.Clear()
            _active = Math.Min(Math.Max(1, wb.ActiveSheetIndex + 1), Math.Max(1, wb.NumberOfSheets))
        End Sub

        Public Sub NewFile(ByVal sheetCount As Integer)
            SetWorkbook(New XSSFWorkbook())
            For i As Integer = 1 To sheetCount
                Workbook.CreateSheet("Sheet" & i)
            Next
            _active = 1
        End Sub

        Public Sub Open(ByVal fileName As String)
            Using ms As New MemoryStream(File.ReadAllBytes(fileName))
                Open(ms)
            End Using
        End Sub

        Public Sub Open(ByVal stream As Stream)
            SetWorkbook(SS.WorkbookFactory.Create(stream))
        End Sub

        ''' <summary>Calculates the formulas, then saves as xls when the name ends in .xls, else as xlsx.</summary>
        Public Sub Save(ByVal fileName As String)
            If File.Exists(fileName) AndAlso Not AllowOverwritingFiles Then Throw New IOException("File " & fileName & " already exists.")
            Recalc()
            Dim wb As SS.IWorkbook = WorkbookAs(Path.GetExtension(fileName).Equals(".xls", StringComparison.OrdinalIgnoreCase))
            wb.SetActiveSheet(_active - 1)
            wb.SetSelectedTab(_active - 1)
            Using fs As New FileStream(fileName, FileMode.Create)
                wb.Write(fs)
            End Using
        End Sub

        ''' <summary>Writes the active sheet as delimited text, one line a row.</summary>
        Public Sub Save(ByVal fileName As String, ByVal fileFormat As TFileFormats, ByVal delimiter As Char)
            If File.Exists(fileName) AndAlso Not AllowOverwritingFiles Then Throw New IOException("File " & fileName & " already exists.")
            Recalc()
            File.WriteAllText(fileName, SheetText(delimiter), System.Text.Encoding.UTF8)
        End Sub

        ''' <summary>The active sheet as tab-separated text, and the workbook in Excel 97 form.</summary>
        Public Sub CopyToClipboard(ByVal textData As System.Text.StringBuilder, ByVal nativeData As Stream)
            textData.Append(SheetText(ControlChars.Tab))
            Using ms As New MemoryStream
                WorkbookAs(True).Write(ms)
                Dim bytes As Byte() = ms.ToArray()
                nativeData.Write(bytes, 0, bytes.Length)
            End Using
        End Sub

        Private Function SheetText(ByVal delimiter As Char) As String
            Dim fmt As New SS.DataFormatter(CultureInfo.CurrentCulture)
            Dim ev As SS.IFormulaEvaluator = Workbook.GetCreationHelper().CreateFormulaEvaluator()
            Dim cols As Integer = 0
            For Each r As SS.IRow In Sheet
                cols = Math.Max(cols, r.LastCellNum)
            Next
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To Sheet.LastRowNum
                Dim r As SS.IRow = Sheet.GetRow(i)
                For c As Integer = 0 To cols - 1
                    If c > 0 Then sb.Append(delimiter)
                    Dim s As String = If(r Is Nothing OrElse r.GetCell(c) Is Nothing, String.Empty, fmt.FormatCellValue(r.GetCell(c), ev))
                    If s.IndexOfAny({delimiter, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
                    sb.Append(s)
                Next
                sb.Append(ControlChars.CrLf)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>This workbook in the asked form; the other form gets a copy of the sheets, cells, formats and names.</summary>
        Private Function WorkbookAs(ByVal xls As Boolean) As SS.IWorkbook
            If xls = (TypeOf Workbook Is HSSFWorkbook) Then Return Workbook
            Dim wb As SS.IWorkbook = If(xls, DirectCast(New HSSFWorkbook(), SS.IWorkbook), New XSSFWorkbook())
            wb.AddToolPack(New UdfFinder(Me))
            Dim styles As New Dictionary(Of Short, SS.ICellStyle)
            For i As Integer = 0 To Workbook.NumberOfSheets - 1
                Dim src As SS.ISheet = Workbook.GetSheetAt(i)
                Dim dst As SS.ISheet = wb.CreateSheet(src.SheetName)
                wb.SetSheetHidden(i, If(Workbook.IsSheetHidden(i), SS.SheetState.Hidden, SS.SheetState.Visible))
                Dim cols As Integer = 0
                For Each r As SS.IRow In src
                    Dim nr As SS.IRow = dst.CreateRow(r.RowNum)
                    If r.Height <> src.DefaultRowHeight Then nr.Height = r.Height
                    For Each c As SS.ICell In r.Cells
                        cols = Math.Max(cols, c.ColumnIndex + 1)
                        Dim nc As SS.ICell = nr.CreateCell(c.ColumnIndex)
                        Dim st As SS.ICellStyle = Nothing
                        If Not styles.TryGetValue(c.CellStyle.Index, st) Then
                            st = wb.CreateCellStyle()
                            ApplyFormat(wb, st, FormatOf(Workbook, c.CellStyle))
                            st.DataFormat = wb.CreateDataFormat().GetFormat(c.CellStyle.GetDataFormatString())
                            st.VerticalAlignment = c.CellStyle.VerticalAlignment
                            styles(c.CellStyle.Index) = st
                        End If
                        nc.CellStyle = st
                        If c.CellType = SS.CellType.Formula Then nc.SetCellFormula(c.CellFormula) Else WriteCell(nc, ReadCell(c))
                    Next
                Next
                For c As Integer = 0 To cols - 1
                    dst.SetColumnWidth(c, src.GetColumnWidth(c))
                Next
                For Each m As CellRangeAddress In src.MergedRegions
                    dst.AddMergedRegion(m)
                Next
            Next
            For Each n As SS.IName In Workbook.GetAllNames().Where(Function(x) Not x.NameName.StartsWith("_xlnm.", StringComparison.OrdinalIgnoreCase))
                Dim copy As SS.IName = wb.CreateName()
                copy.NameName = n.NameName
                copy.SheetIndex = n.SheetIndex
                copy.RefersToFormula = n.RefersToFormula
            Next
            Return wb
        End Function

        ''' <summary>Calculates every formula, the worksheet functions added here included.</summary>
        Friend Sub Recalc()
            Dim ev As SS.IFormulaEvaluator = Workbook.GetCreationHelper().CreateFormulaEvaluator()
            Dim keep As Integer = _active
            For i As Integer = 0 To Workbook.NumberOfSheets - 1
                _active = i + 1
                Dim formulas As New List(Of SS.ICell)
                For Each r As SS.IRow In Workbook.GetSheetAt(i)
                    formulas.AddRange(r.Cells.Where(Function(c) c.CellType = SS.CellType.Formula))
                Next
                For Each c As SS.ICell In formulas
                    Try
                        ev.EvaluateFormulaCell(c)
                    Catch ex As Exception
                    End Try
                Next
            Next
            _active = keep
        End Sub
#End Region

#Region "Sheets"
        Friend ReadOnly Property Sheet As SS.ISheet
            Get
                Return Workbook.GetSheetAt(_active - 1)
            End Get
        End Property

        Public Property ActiveSheet As Integer
            Get
                Return _active
            End Get
            Set(ByVal value As Integer)
                If value < 1 OrElse value > SheetCount Then Throw New ArgumentOutOfRangeException(NameOf(ActiveSheet))
                _active = value
            End Set
        End Property

        Public WriteOnly Property ActiveSheetByName As String
            Set(ByVal value As String)
                Dim i As Integer = Workbook.GetSheetIndex(value)
                If i < 0 Then Throw New ArgumentException("Sheet " & value & " not found.")
                _active = i + 1
            End Set
        End Property

        Public Property SheetName As String
            Get
                Return Workbook.GetSheetName(_active - 1)
            End Get
            Set(ByVal value As String)
                Workbook.SetSheetName(_active - 1, value)
            End Set
        End Property

        Public ReadOnly Property SheetCount As Integer
            Get
                Return Workbook.NumberOfSheets
            End Get
        End Property

        Public Property SheetVisible As TXlsSheetVisible
            Get
                Return If(Workbook.IsSheetHidden(_active - 1) OrElse Workbook.IsSheetVeryHidden(_active - 1), TXlsSheetVisible.Hidden, TXlsSheetVisible.Visible)
            End Get
            Set(ByVal value As TXlsSheetVisible)
                Workbook.SetSheetHidden(_active - 1, If(value = TXlsSheetVisible.Visible, SS.SheetState.Visible, SS.SheetState.Hidden))
            End Set
        End Property

        Friend Function VisibleSheetCount() As Integer
            Return Enumerable.Range(0, SheetCount).Count(Function(i) Not Workbook.IsSheetHidden(i) AndAlso Not Workbook.IsSheetVeryHidden(i))
        End Function

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(Sheet.PhysicalNumberOfRows = 0, 0, Sheet.LastRowNum + 1)
            End Get
        End Property

        Public Sub SetNamedRange(ByVal range As TXlsNamedRange)
            Dim n As SS.IName = Workbook.GetName(range.Name)
            If n Is Nothing Then
                n = Workbook.CreateName()
                n.NameName = range.Name
            End If
            n.RefersToFormula = range.RangeFormula.TrimStart("="c)
        End Sub

        Public Sub SetAutoFilter(ByVal row As Integer, ByVal col1 As Integer, ByVal col2 As Integer)
            Sheet.SetAutoFilter(New CellRangeAddress(row - 1, row - 1, col1 - 1, col2 - 1))
        End Sub

        Public Sub AddUserDefinedFunction(ByVal scope As TUserDefinedFunctionScope, ByVal location As TUserDefinedFunctionLocation, ByVal udf As TUserDefinedFunction)
            SyncLock _globalUdfs
                _globalUdfs(udf.Name) = udf
            End SyncLock
        End Sub
#End Region

#Region "Cells"
        Private Function Cell(ByVal sh As SS.ISheet, ByVal row As Integer, ByVal col As Integer, ByVal create As Boolean) As SS.ICell
            Dim r As SS.IRow = sh.GetRow(row - 1)
            If r Is Nothing Then
                If Not create Then Return Nothing
                r = sh.CreateRow(row - 1)
            End If
            Dim c As SS.ICell = r.GetCell(col - 1)
            If c Is Nothing AndAlso create Then c = r.CreateCell(col - 1)
            Return c
        End Function

        Public Function GetCellValue(ByVal row As Integer, ByVal col As Integer) As Object
            Return ReadCell(Cell(Sheet, row, col, False))
        End Function

        ''' <summary>
        ''' XF is never assigned in this stub, so the caller's value comes back unchanged. FlexCel
        ''' returns the cell's format index in it.
        ''' </summary>
        Public Function GetCellValue(ByVal sheet As Integer, ByVal row As Integer, ByVal col As Integer, ByRef XF As Integer) As Object
            Return ReadCell(Cell(Workbook.GetSheetAt(sheet - 1), row, col, False))
        End Function

        Public Sub SetCellValue(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
            WriteCell(Cell(Sheet, row, col, True), value)
        End Sub

        ''' <summary>
        ''' XF is ignored in this stub, and the cell keeps whatever style it had. FlexCel applies
        ''' that format to the cell.
        ''' </summary>
        Public Sub SetCellValue(ByVal sheet As Integer, ByVal row As Integer, ByVal col As Integer, ByVal value As Object, ByVal XF As Integer)
            WriteCell(Cell(Workbook.GetSheetAt(sheet - 1), row, col, True), value)
        End Sub

        Public Function ColCountInRow(ByVal row As Integer) As Integer
            Dim r As SS.IRow = Sheet.GetRow(row - 1)
            Return If(r Is Nothing, 0, r.Cells.Count)
        End Function

        ''' <summary>
        ''' XF is never assigned here either, unlike FlexCel, which returns the cell's format index
        ''' through it.
        ''' </summary>
        Public Function GetCellValueIndexed(ByVal row As Integer, ByVal colIndex As Integer, ByRef XF As Integer) As Object
            Return ReadCell(Sheet.GetRow(row - 1).Cells(colIndex - 1))
        End Function

        Public Function ColFromIndex(ByVal row As Integer, ByVal colIndex As Integer) As Integer
            Return Sheet.GetRow(row - 1).Cells(colIndex - 1).ColumnIndex + 1
        End Function

        Public Sub SetComment(ByVal row As Integer, ByVal col As Integer, ByVal text As String)
            Dim c As SS.ICell = Cell(Sheet, row, col, True)
            If c.CellComment IsNot Nothing Then c.RemoveCellComment()
            Dim helper As SS.ICreationHelper = Workbook.GetCreationHelper()
            Dim anchor As SS.IClientAnchor = helper.CreateClientAnchor()
            anchor.Col1 = col : anchor.Col2 = col + 3 : anchor.Row1 = row - 1 : anchor.Row2 = row + 3
            Dim comment As SS.IComment = If(Sheet.DrawingPatriarch, Sheet.CreateDrawingPatriarch()).CreateCellComment(anchor)
            comment.String = helper.CreateRichTextString(text)
            c.CellComment = comment
        End Sub

        Friend Shared Function ReadCell(ByVal c As SS.ICell) As Object
            If c Is Nothing Then Return Nothing
            If c.CellType = SS.CellType.Formula Then Return New TFormula("=" & c.CellFormula, ReadValue(c, c.CachedFormulaResultType))
            Return ReadValue(c, c.CellType)
        End Function

        Private Shared Function ReadValue(ByVal c As SS.ICell, ByVal type As SS.CellType) As Object
            Select Case type
                Case SS.CellType.Numeric : Return c.NumericCellValue
                Case SS.CellType.String : Return c.StringCellValue
                Case SS.CellType.Boolean : Return c.BooleanCellValue
                Case SS.CellType.Error : Return CType(c.ErrorCellValue, TFlxFormulaErrorValue)
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>Text stays text, numbers become numbers, a date gets a date format where the cell has none.</summary>
        Friend Sub WriteCell(ByVal c As SS.ICell, ByVal value As Object)
            c.SetBlank()
            If value Is Nothing OrElse IsDBNull(value) Then Return
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.String, TypeCode.Char : c.SetCellValue(value.ToString())
                Case TypeCode.Boolean : c.SetCellValue(CBool(value))
                Case TypeCode.DateTime
                    c.SetCellValue(CDate(value))
                    If c.CellStyle.DataFormat = 0 Then c.CellStyle = DateStyle(c.CellStyle)
                Case TypeCode.SByte To TypeCode.Decimal
                    If TypeOf value Is TFlxFormulaErrorValue Then
                        c.SetCellErrorValue(CByte(value))
                    Else
                        c.SetCellValue(Convert.ToDouble(value))
                    End If
                Case Else
                    If TypeOf value Is TFormula Then c.SetCellFormula(DirectCast(value, TFormula).Text.TrimStart("="c)) Else c.SetCellValue(value.ToString())
            End Select
        End Sub

        Private Function DateStyle(ByVal style As SS.ICellStyle) As SS.ICellStyle
            Dim s As SS.ICellStyle = Nothing
            If Not _dateStyles.TryGetValue(style.Index, s) Then
                s = Workbook.CreateCellStyle()
                s.CloneStyleFrom(style)
                s.DataFormat = 14
                _dateStyles(style.Index) = s
            End If
            Return s
        End Function
#End Region

#Region "Formats"
        ''' <summary>
        ''' Only the index of the cell's style is kept, and every font, border, fill, alignment and
        ''' wrap field stays null. FlexCel fills them from the cell's format. AddFormat later lays
        ''' over that style only the fields a caller sets.
        ''' </summary>
        Public Function GetCellVisibleFormatDef(ByVal row As Integer, ByVal col As Integer) As TFlxFormat
            Dim c As SS.ICell = Cell(Sheet, row, col, False)
            Return New TFlxFormat With {.BaseStyle = If(c Is Nothing, 0S, c.CellStyle.Index)}
        End Function

        Public Sub SetCellFormat(ByVal row As Integer, ByVal col As Integer, ByVal XF As Integer)
            Cell(Sheet, row, col, True).CellStyle = Workbook.GetCellStyleAt(XF)
        End Sub

        Public Sub SetCellFormat(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer, ByVal XF As Integer)
            For r As Integer = row1 To row2
                For c As Integer = col1 To col2
                    SetCellFormat(r, c, XF)
                Next
            Next
        End Sub

        ''' <summary>A new style: the one the format was read from, with what the caller set laid over it.</summary>
        Public Function AddFormat(ByVal fmt As TFlxFormat) As Integer
            Dim st As SS.ICellStyle = Workbook.CreateCellStyle()
            st.CloneStyleFrom(Workbook.GetCellStyleAt(fmt.BaseStyle))
            ApplyFormat(Workbook, st, fmt)
            Return st.Index
        End Function

        Private Shared Sub ApplyFormat(ByVal wb As SS.IWorkbook, ByVal st As SS.ICellStyle, ByVal fmt As TFlxFormat)
            With fmt.Font
                If .Name IsNot Nothing OrElse .Size20.HasValue OrElse .Color.HasValue OrElse .Style.HasValue Then
                    Dim old As SS.IFont = st.GetFont(wb)
                    Dim f As SS.IFont = wb.CreateFont()
                    f.FontName = If(.Name, old.FontName)
                    f.FontHeight = If(.Size20, old.FontHeight)
                    f.IsBold = If(.Style.HasValue, (.Style.Value And TFlxFontStyles.Bold) <> 0, old.IsBold)
                    f.IsItalic = If(.Style.HasValue, (.Style.Value And TFlxFontStyles.Italic) <> 0, old.IsItalic)
                    f.Color = old.Color
                    If .Color.HasValue Then SetColor(wb, .Color.Value, If(TypeOf wb Is HSSFWorkbook, CShort(&H7FFF), SS.IndexedColors.Automatic.Index), Sub(i) f.Color = i, Sub(x) DirectCast(f, XSSFFont).SetColor(x))
                    st.SetFont(f)
                End If
            End With
            Dim xs As XSSFCellStyle = TryCast(st, XSSFCellStyle)
            Dim auto As Short = SS.IndexedColors.Automatic.Index
            With fmt.FillPattern
                If .Pattern.HasValue Then st.FillPattern = If(.Pattern.Value = TFlxPatternStyle.Solid, SS.FillPattern.SolidForeground, SS.FillPattern.NoFill)
                If .FgColor.HasValue Then SetColor(wb, .FgColor.Value, auto, Sub(i) st.FillForegroundColor = i, Sub(x) xs.SetFillForegroundColor(x))
                If .BgColor.HasValue Then SetColor(wb, .BgColor.Value, auto, Sub(i) st.FillBackgroundColor = i, Sub(x) xs.SetFillBackgroundColor(x))
            End With
            With fmt.Borders
                If .Left.Style.HasValue Then st.BorderLeft = CType(.Left.Style.Value, SS.BorderStyle)
                If .Right.Style.HasValue Then st.BorderRight = CType(.Right.Style.Value, SS.BorderStyle)
                If .Top.Style.HasValue Then st.BorderTop = CType(.Top.Style.Value, SS.BorderStyle)
                If .Bottom.Style.HasValue Then st.BorderBottom = CType(.Bottom.Style.Value, SS.BorderStyle)
                If .Left.Color.HasValue Then SetColor(wb, .Left.Color.Value, auto, Sub(i) st.LeftBorderColor = i, Sub(x) xs.SetLeftBorderColor(x))
                If .Right.Color.HasValue Then SetColor(wb, .Right.Color.Value, auto, Sub(i) st.RightBorderColor = i, Sub(x) xs.SetRightBorderColor(x))
                If .Top.Color.HasValue Then SetColor(wb, .Top.Color.Value, auto, Sub(i) st.TopBorderColor = i, Sub(x) xs.SetTopBorderColor(x))
                If .Bottom.Color.HasValue Then SetColor(wb, .Bottom.Color.Value, auto, Sub(i) st.BottomBorderColor = i, Sub(x) xs.SetBottomBorderColor(x))
            End With
            If fmt.HAlignment.HasValue Then st.Alignment = CType(fmt.HAlignment.Value, SS.HorizontalAlignment)
            If fmt.WrapText.HasValue Then st.WrapText = fmt.WrapText.Value
        End Sub

        ''' <summary>All of a style that a TFlxFormat holds.</summary>
        Private Shared Function FormatOf(ByVal wb As SS.IWorkbook, ByVal st As SS.ICellStyle) As TFlxFormat
            Dim xs As XSSFCellStyle = TryCast(st, XSSFCellStyle)
            Dim font As SS.IFont = st.GetFont(wb)
            Dim f As New TFlxFormat With {.HAlignment = CType(st.Alignment, THFlxAlignment), .WrapText = st.WrapText}
            f.Font.Name = font.FontName
            f.Font.Size20 = CInt(font.FontHeight)
            f.Font.Style = If(font.IsBold, TFlxFontStyles.Bold, TFlxFontStyles.None) Or If(font.IsItalic, TFlxFontStyles.Italic, TFlxFontStyles.None)
            f.Font.Color = ColorOf(wb, font.Color, TryCast(font, XSSFFont)?.GetXSSFColor())
            f.FillPattern.Pattern = If(st.FillPattern = SS.FillPattern.NoFill, TFlxPatternStyle.None, TFlxPatternStyle.Solid)
            f.FillPattern.FgColor = ColorOf(wb, st.FillForegroundColor, xs?.FillForegroundXSSFColor)
            f.FillPattern.BgColor = ColorOf(wb, st.FillBackgroundColor, xs?.FillBackgroundXSSFColor)
            f.Borders.Left.Style = CType(st.BorderLeft, TFlxBorderStyle)
            f.Borders.Right.Style = CType(st.BorderRight, TFlxBorderStyle)
            f.Borders.Top.Style = CType(st.BorderTop, TFlxBorderStyle)
            f.Borders.Bottom.Style = CType(st.BorderBottom, TFlxBorderStyle)
            f.Borders.Left.Color = ColorOf(wb, st.LeftBorderColor, xs?.LeftBorderXSSFColor)
            f.Borders.Right.Color = ColorOf(wb, st.RightBorderColor, xs?.RightBorderXSSFColor)
            f.Borders.Top.Color = ColorOf(wb, st.TopBorderColor, xs?.TopBorderXSSFColor)
            f.Borders.Bottom.Color = ColorOf(wb, st.BottomBorderColor, xs?.BottomBorderXSSFColor)
            Return f
        End Function

        Private Shared Function ColorOf(ByVal wb As SS.IWorkbook, ByVal index As Short, ByVal xc As XSSFColor) As TExcelColor
            Dim rgb As Byte() = If(xc IsNot Nothing, xc.RGB, TryCast(wb, HSSFWorkbook)?.GetCustomPalette().GetColor(index)?.RGB)
            If rgb Is Nothing Then Return TExcelColor.Automatic
            Return Color.FromArgb(rgb(0), rgb(1), rgb(2))
        End Function

        ''' <summary>An xlsx takes the colour as it is, an xls the nearest colour of its palette.</summary>
        Private Shared Sub SetColor(ByVal wb As SS.IWorkbook, ByVal color As TExcelColor, ByVal automatic As Short, ByVal setIndex As Action(Of Short), ByVal setRgb As Action(Of XSSFColor))
            Dim hssf As HSSFWorkbook = TryCast(wb, HSSFWorkbook)
            If Not color.IsSet Then
                setIndex(automatic)
            ElseIf hssf IsNot Nothing Then
                setIndex(hssf.GetCustomPalette().FindSimilarColor(color.Rgb.R, color.Rgb.G, color.Rgb.B).Indexed)
            Else
                setRgb(New XSSFColor(New Byte() {color.Rgb.R, color.Rgb.G, color.Rgb.B}))
            End If
        End Sub
#End Region


#Region "Worksheet functions"
        ''' <summary>Hands the worksheet functions added here to NPOI's calculation.</summary>
        Private Class UdfFinder
            Inherits NPOI.SS.Formula.UDF.UDFFinder
            Private ReadOnly _xls As ExcelFile
            Public Sub New(ByVal xls As ExcelFile)
                _xls = xls
            End Sub
            Public Overrides Function FindFunction(ByVal name As String) As FreeRefFunction
                Dim f As TUserDefinedFunction = Nothing
                If _globalUdfs.TryGetValue(name, f) Then Return New UdfCall(_xls, f)
                Return Nothing
            End Function
        End Class

        Private Class UdfCall
            Implements FreeRefFunction
            Private ReadOnly _xls As ExcelFile
            Private ReadOnly _udf As TUserDefinedFunction
            Public Sub New(ByVal xls As ExcelFile, ByVal udf As TUserDefinedFunction)
                _xls = xls : _udf = udf
            End Sub

            Public Function Evaluate(ByVal args As ValueEval(), ByVal ec As OperationEvaluationContext) As ValueEval Implements FreeRefFunction.Evaluate
                Dim p(args.Length - 1) As Object
                For i As Integer = 0 To args.Length - 1
                    p(i) = FromEval(args(i), ec.SheetIndex)
                Next
                Dim r As Object = _udf.Evaluate(New TUdfEventArgs(_xls), p)
                If r Is Nothing Then Return BlankEval.instance
                If TypeOf r Is TFlxFormulaErrorValue Then Return ErrorEval.ValueOf(CInt(r))
                Select Case Type.GetTypeCode(r.GetType())
                    Case TypeCode.Boolean : Return BoolEval.ValueOf(CBool(r))
                    Case TypeCode.DateTime : Return New NumberEval(CDate(r).ToOADate())
                    Case TypeCode.SByte To TypeCode.Decimal : Return New NumberEval(Convert.ToDouble(r))
                    Case Else : Return New StringEval(r.ToString())
                End Select
            End Function

            Private Shared Function FromEval(ByVal v As ValueEval, ByVal sheetIndex As Integer) As Object
                If TypeOf v Is RefEval Then
                    Dim r As RefEval = DirectCast(v, RefEval)
                    Return New TXls3DRange(r.FirstSheetIndex + 1, r.Row + 1, r.Column + 1)
                ElseIf TypeOf v Is AreaEval Then
                    Dim a As AreaEval = DirectCast(v, AreaEval)
                    Return New TXls3DRange(sheetIndex + 1, a.FirstRow + 1, a.FirstColumn + 1)
                ElseIf TypeOf v Is NumberEval Then
                    Return DirectCast(v, NumberEval).NumberValue
                ElseIf TypeOf v Is StringEval Then
                    Return DirectCast(v, StringEval).StringValue
                ElseIf TypeOf v Is BoolEval Then
                    Return DirectCast(v, BoolEval).BooleanValue
                ElseIf TypeOf v Is ErrorEval Then
                    Return CType(DirectCast(v, ErrorEval).ErrorCode, TFlxFormulaErrorValue)
                End If
                Return Nothing
            End Function
        End Class
#End Region

    End Class

End Namespace
