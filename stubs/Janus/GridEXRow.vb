' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX): rows, cells, selected items and the
' event arguments the grid raises. Written from the program's callers.
Imports System.ComponentModel

Namespace Janus.Windows.GridEX

    ''' <summary>
    ''' A row the grid shows: a record (one item of the bound list), the total row, the filter row
    ''' or the new row.
    ''' </summary>
    Public Class GridEXRow
        Private ReadOnly _cells As New Dictionary(Of GridEXColumn, GridEXCell)
        Private _cellCollection As GridEXCellCollection
        Friend Formatted As Boolean

        Friend Sub New(ByVal table As GridEXTable, ByVal type As RowType, ByVal item As Object, ByVal position As Integer)
            Me.Table = table
            RowType = type
            DataRow = item
            Me.Position = position
        End Sub

        Public ReadOnly Property Table As GridEXTable
        Public ReadOnly Property GridEX As GridEX
            Get
                Return Table.GridEX
            End Get
        End Property
        Public ReadOnly Property RowType As RowType
        ''' <summary>The bound item: a business object, or a DataRowView for tables and views.</summary>
        Public ReadOnly Property DataRow As Object
        ''' <summary>Index of the item in the bound list; -1 for rows that are not records.</summary>
        Public ReadOnly Property Position As Integer
        ''' <summary>Index of the row among the grid's rows (GetRow); -1 for the total, filter and new rows.</summary>
        Public Property RowIndex As Integer = -1
        ''' <summary>Style laid over the row; FormattingRow handlers set it.</summary>
        Public Property RowStyle As GridEXFormatStyle
        Public Property GroupCaption As String = String.Empty
        Public ReadOnly Property Group As GridEXGroup
        Public ReadOnly Property GroupValue As Object
        Public ReadOnly Property PreviewRowVisible As Boolean
        Public ReadOnly Property PreviewRowText As String = String.Empty

        Public ReadOnly Property Cells As GridEXCellCollection
            Get
                If _cellCollection Is Nothing Then _cellCollection = New GridEXCellCollection(Me)
                Return _cellCollection
            End Get
        End Property

        Friend Function Cell(ByVal column As GridEXColumn) As GridEXCell
            If column Is Nothing Then Return Nothing
            Dim c As GridEXCell = Nothing
            If Not _cells.TryGetValue(column, c) Then
                c = New GridEXCell(Me, column)
                _cells(column) = c
            End If
            Return c
        End Function

        Public ReadOnly Property Selected As Boolean
            Get
                Return GridEX.IsSelected(Me)
            End Get
        End Property

        ''' <summary>Checked state of a record, set through the selector column or by code.</summary>
        Public Property CheckState As RowCheckState
            Get
                Return If(GridEX.IsChecked(Me), RowCheckState.Checked, RowCheckState.Unchecked)
            End Get
            Set(ByVal value As RowCheckState)
                GridEX.SetChecked(Me, value = RowCheckState.Checked)
            End Set
        End Property

        ''' <summary>Ends the grid's edit of this row's cell, if any, and shows the row's values again.</summary>
        Public Sub EndEdit()
            GridEX.EndRowEdit(Me)
        End Sub
    End Class

    Public Class GridEXCellCollection
        Implements IEnumerable

        Private ReadOnly _row As GridEXRow

        Friend Sub New(ByVal row As GridEXRow)
            _row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As GridEXCell
            Get
                Return _row.Cell(_row.Table.Columns(key))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXCell
            Get
                Return _row.Cell(_row.Table.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As GridEXColumn) As GridEXCell
            Get
                Return _row.Cell(column)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _row.Table.Columns.Select(Function(c) _row.Cell(c)).ToList().GetEnumerator()
        End Function
    End Class

    Public Class GridEXCell
        Private _formatStyle As GridEXFormatStyle

        Friend Sub New(ByVal row As GridEXRow, ByVal column As GridEXColumn)
            Me.Row = row
            Me.Column = column
        End Sub

        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property Column As GridEXColumn

        ''' <summary>
        ''' A record's value read from and written to its item; the total row's value is the
        ''' column's aggregate over the records shown.
        ''' </summary>
        Public Property Value As Object
            Get
                Return Row.GridEX.GetCellValue(Row, Column)
            End Get
            Set(ByVal value As Object)
                Row.GridEX.SetCellValue(Row, Column, value)
            End Set
        End Property

        ''' <summary>The value as shown, formatted with the column's format string.</summary>
        Public ReadOnly Property Text As String
            Get
                Return Row.GridEX.FormatCell(Row, Column, Value)
            End Get
        End Property

        Public Property FormatStyle As GridEXFormatStyle
            Get
                If _formatStyle Is Nothing Then _formatStyle = New GridEXFormatStyle
                Return _formatStyle
            End Get
            Set(ByVal value As GridEXFormatStyle)
                _formatStyle = value
            End Set
        End Property

        Friend ReadOnly Property HasFormatStyle As Boolean
            Get
                Return _formatStyle IsNot Nothing
            End Get
        End Property
    End Class

    Public Class GridEXSelectedItem
        Private ReadOnly _row As GridEXRow

        Friend Sub New(ByVal row As GridEXRow)
            _row = row
        End Sub

        Public Function GetRow() As GridEXRow
            Return _row
        End Function

        ''' <summary>Index of the selected item in the bound list.</summary>
        Public ReadOnly Property Position As Integer
            Get
                Return _row.Position
            End Get
        End Property
    End Class

    Public Class RowLoadEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As GridEXRow
    End Class

    Public Class RowActionEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As GridEXRow
    End Class

    Public Class ColumnActionEventArgs
        Inherits EventArgs
    End Class

    Public Class EditingCellEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class RowCheckStateChangeEventArgs
        Inherits EventArgs
        ''' <summary>Row is Nothing when every record changed at once.</summary>
        Public Sub New(ByVal row As GridEXRow, ByVal checkState As RowCheckState)
            Me.Row = row
            Me.CheckState = checkState
        End Sub
        Public ReadOnly Property Row As GridEXRow
        Public ReadOnly Property CheckState As RowCheckState
    End Class

    Public Class ErrorEventArgs
        Inherits EventArgs
        Public Sub New(ByVal exception As Exception)
            Me.Exception = exception
            ErrorMessage = exception.Message
        End Sub
        Public ReadOnly Property Exception As Exception
        Public Property ErrorMessage As String
        ''' <summary>When left True, the grid shows ErrorMessage in a message box.</summary>
        Public Property DisplayErrorMessage As Boolean = True
    End Class

End Namespace
