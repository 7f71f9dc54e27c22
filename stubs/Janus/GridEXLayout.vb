' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX): layouts kept as XML text and the
' print document. Written from the program's callers.
Imports System.Drawing.Printing
Imports System.Xml.Linq

Namespace Janus.Windows.GridEX

    ''' <summary>
    ''' A grid layout as text: the root table's key and caption, its columns with their settings
    ''' and the grid's total row and filter mode, in a GridEXLayoutData element.
    ''' </summary>
    Public Class GridEXLayout
        Public Property LayoutString As String = String.Empty

        ''' <summary>
        ''' Writes only the root table's key and caption, the listed column settings, TotalRow and
        ''' FilterMode. Format conditions, styles, groups and column sets are left out, whereas a
        ''' Janus layout stores the grid's whole design.
        ''' </summary>
        Friend Shared Function Write(ByVal grid As GridEX) As String
            Dim t As GridEXTable = grid.RootTable
            Dim root As New XElement("RootTable")
            If t IsNot Nothing Then
                root.Add(New XElement("Key", t.Key), New XElement("Caption", t.Caption),
                         New XElement("Columns", t.Columns.Order.Select(Function(c) New XElement("Column",
                            New XAttribute("Key", c.Key), New XAttribute("DataMember", c.DataMember),
                            New XAttribute("Caption", c.Caption), New XAttribute("Width", c.Width),
                            New XAttribute("Visible", c.Visible), New XAttribute("FormatString", c.FormatString),
                            New XAttribute("TotalFormatString", c.TotalFormatString), New XAttribute("TextAlignment", c.TextAlignment),
                            New XAttribute("AggregateFunction", c.AggregateFunction), New XAttribute("EditType", c.EditType),
                            New XAttribute("ActAsSelector", c.ActAsSelector)))))
            End If
            Return New XElement("GridEXLayoutData", root,
                                New XElement("TotalRow", grid.TotalRow),
                                New XElement("FilterMode", grid.FilterMode)).ToString()
        End Function

        ''' <summary>Lays a layout over the grid: known columns take the saved settings and order.</summary>
        Friend Shared Sub Read(ByVal grid As GridEX, ByVal text As String)
            Dim x As XElement = XElement.Parse(text)
            Dim rt As XElement = x.Element("RootTable")
            If x.Name.LocalName <> "GridEXLayoutData" OrElse rt Is Nothing Then Throw New FormatException("The text is not a grid layout.")
            If grid.RootTable Is Nothing Then grid.SetRoot(New GridEXTable(grid))
            Dim t As GridEXTable = grid.RootTable
            If rt.Element("Key") IsNot Nothing Then t.Key = rt.Element("Key").Value
            If rt.Element("Caption") IsNot Nothing Then t.Caption = rt.Element("Caption").Value
            Dim position As Integer = 0
            For Each ce As XElement In rt.Elements("Columns").Elements("Column")
                Dim key As String = CStr(ce.Attribute("Key"))
                Dim c As GridEXColumn = t.Columns(key)
                If c Is Nothing Then
                    c = t.Columns.Add(key)
                    c.DataMember = CStr(ce.Attribute("DataMember"))
                End If
                c.Caption = CStr(ce.Attribute("Caption"))
                c.Width = CInt(ce.Attribute("Width"))
                c.Visible = CBool(ce.Attribute("Visible"))
                c.FormatString = CStr(ce.Attribute("FormatString"))
                c.TotalFormatString = CStr(ce.Attribute("TotalFormatString"))
                c.TextAlignment = CType([Enum].Parse(GetType(TextAlignment), CStr(ce.Attribute("TextAlignment"))), TextAlignment)
                c.AggregateFunction = CType([Enum].Parse(GetType(AggregateFunction), CStr(ce.Attribute("AggregateFunction"))), AggregateFunction)
                c.EditType = CType([Enum].Parse(GetType(EditType), CStr(ce.Attribute("EditType"))), EditType)
                If ce.Attribute("ActAsSelector") IsNot Nothing Then c.ActAsSelector = CBool(ce.Attribute("ActAsSelector"))
                c.Position = position
                position += 1
            Next
            If x.Element("TotalRow") IsNot Nothing Then grid.TotalRow = CType([Enum].Parse(GetType(InheritableBoolean), x.Element("TotalRow").Value), InheritableBoolean)
            If x.Element("FilterMode") IsNot Nothing Then grid.FilterMode = CType([Enum].Parse(GetType(FilterMode), x.Element("FilterMode").Value), FilterMode)
            grid.Refetch()
        End Sub
    End Class

    ''' <summary>Prints the grid's visible columns and rows (records, then the total row) as a table.</summary>
    Public Class GridEXPrintDocument
        Inherits PrintDocument

        Private _rows As New List(Of GridEXRow)
        Private _next As Integer

        Public Property GridEX As GridEX
        ''' <summary>
        ''' This stub never reads this property, so every row that GetRows returns prints whatever
        ''' its value. In Janus it decides whether rows under collapsed groups or parent rows are
        ''' printed.
        ''' </summary>
        Public Property PrintCollapsedRows As Boolean = True

        ''' <summary>Takes the rows to print from the grid as it is now.</summary>
        Public Sub PrepareDocument()
            _rows = New List(Of GridEXRow)
            If GridEX Is Nothing OrElse GridEX.RootTable Is Nothing Then Return
            _rows.AddRange(GridEX.GetRows())
            If GridEX.TotalRow = InheritableBoolean.True Then _rows.Add(New GridEXRow(GridEX.RootTable, RowType.TotalRow, Nothing, -1))
        End Sub

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _next = 0
        End Sub

        ''' <summary>
        ''' Each page prints plain black text in gray-bordered cells, with column widths scaled to
        ''' the margin width. The grid's format styles and conditions do not print, unlike Janus,
        ''' which prints the grid's own look.
        ''' </summary>
        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If GridEX Is Nothing OrElse GridEX.RootTable Is Nothing Then Return
            Dim cols As List(Of GridEXColumn) = GridEX.RootTable.Columns.Order.Where(Function(c) c.Visible).ToList()
            Dim area As Rectangle = e.MarginBounds
            Dim scale As Single = CSng(area.Width / Math.Max(1, cols.Sum(Function(c) c.Width)))
            Using font As New Font(GridEX.Font.FontFamily, GridEX.Font.Size), bold As New Font(font, FontStyle.Bold)
                Dim h As Single = font.GetHeight(e.Graphics) + 4
                Dim y As Single = area.Top
                PrintLine(e.Graphics, cols, scale, area.Left, y, h, bold, Function(c) c.Caption)
                y += h
                While _next < _rows.Count AndAlso y + h <= area.Bottom
                    Dim r As GridEXRow = _rows(_next)
                    PrintLine(e.Graphics, cols, scale, area.Left, y, h, If(r.RowType = RowType.TotalRow, bold, font), Function(c) CellText(r, c))
                    y += h
                    _next += 1
                End While
            End Using
            e.HasMorePages = _next < _rows.Count
        End Sub

        ''' <summary>A cell as printed; check boxes print as X when checked.</summary>
        Private Shared Function CellText(ByVal r As GridEXRow, ByVal c As GridEXColumn) As String
            If Not GridEX.IsCheckColumn(c) Then Return r.Cells(c).Text
            Return If(r.RowType = RowType.Record AndAlso GridEX.ToBoolean(r.Cells(c).Value), "X", String.Empty)
        End Function

        Private Shared Sub PrintLine(ByVal g As Graphics, ByVal cols As List(Of GridEXColumn), ByVal scale As Single, ByVal x As Single, ByVal y As Single, ByVal h As Single, ByVal font As Font, ByVal text As Func(Of GridEXColumn, String))
            For Each c As GridEXColumn In cols
                Dim cell As New RectangleF(x, y, c.Width * scale, h)
                Using f As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap, .LineAlignment = StringAlignment.Center,
                                                 .Alignment = If(c.TextAlignment = TextAlignment.Far, StringAlignment.Far, If(c.TextAlignment = TextAlignment.Center, StringAlignment.Center, StringAlignment.Near))}
                    g.DrawString(text(c), font, Brushes.Black, RectangleF.Inflate(cell, -2, 0), f)
                End Using
                g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height)
                x += cell.Width
            Next
        End Sub
    End Class

End Namespace
