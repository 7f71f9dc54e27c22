' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX): the table a grid shows, its columns,
' groups and column sets. Written from the program's callers.
Imports System.ComponentModel

Namespace Janus.Windows.GridEX

    Public Class GridEXTable

        Friend Sub New(ByVal grid As GridEX)
            GridEX = grid
            Columns = New GridEXColumnCollection(Me)
            FormatConditions = New GridEXFormatConditionCollection(Me)
        End Sub

        Public ReadOnly Property GridEX As GridEX
        Public Property Key As String = String.Empty
        Public Property Caption As String = String.Empty
        Public ReadOnly Property Columns As GridEXColumnCollection
        Public ReadOnly Property FormatConditions As GridEXFormatConditionCollection
        Public ReadOnly Property StoredFilters As New GridEXStoredFilterCollection
        ''' <summary>Groups of this table. Nothing in the program adds one, so it stays empty.</summary>
        Public ReadOnly Property Groups As New ObjectModel.Collection(Of GridEXGroup)
        Public ReadOnly Property ColumnSets As New GridEXColumnSetCollection
        Public Property CellLayoutMode As CellLayoutMode = CellLayoutMode.DefaultLayout
        Public Property ColumnSetRowCount As Integer = 1
        Public Property RowHeight As Integer = -1
        Public Property HeaderLines As Integer = 1
        Public Property HierarchicalMode As HierarchicalMode = HierarchicalMode.None
        Public ReadOnly Property SelfReferencingSettings As New GridEXSelfReferencingSettings
        Public ReadOnly Property HeaderFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property RowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property GroupRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property GroupTotalRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TotalRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property PreviewRowFormatStyle As New GridEXFormatStyle

        ''' <summary>Keeps only the records that pass the condition (Nothing or an empty one shows all).</summary>
        Public Sub ApplyFilter(ByVal condition As GridEXFilterCondition)
            Filter = condition
            If GridEX IsNot Nothing Then GridEX.Refetch()
        End Sub

        ''' <summary>The filter in force: the applied one together with the filter row's entries.</summary>
        Public ReadOnly Property FilterApplied As GridEXFilterCondition
            Get
                Dim parts As New List(Of GridEXFilterCondition)
                If Filter IsNot Nothing Then parts.Add(Filter)
                If GridEX IsNot Nothing Then parts.AddRange(GridEX.FilterRowConditions())
                If parts.Count = 0 Then Return Nothing
                Dim all As New GridEXFilterCondition
                For Each p As GridEXFilterCondition In parts
                    all.AddCondition(LogicalOperator.And, p.Clone())
                Next
                Return all
            End Get
        End Property

        Friend Property Filter As GridEXFilterCondition

        Friend Sub Repaint()
            If GridEX IsNot Nothing Then GridEX.Invalidate()
        End Sub

        Friend Sub ColumnsChanged()
            If GridEX IsNot Nothing Then GridEX.ColumnsChanged()
        End Sub
    End Class

    Public Class GridEXSelfReferencingSettings
        Public Property ParentDataMember As String = String.Empty
        Public Property ChildDataMember As String = String.Empty
        Public Property TreatOrphanRowsAsRoot As Boolean
        Public Property AutoSizeColumnOnExpand As Boolean
    End Class

    Public Class GridEXGroup
        Public Property Column As GridEXColumn
        Public Property HeaderCaption As String = String.Empty
        Public ReadOnly Property Table As GridEXTable
            Get
                Return If(Column Is Nothing, Nothing, Column.Table)
            End Get
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return If(Table Is Nothing, -1, Table.Groups.IndexOf(Me))
            End Get
        End Property
    End Class

    ''' <summary>A block of columns in a custom cell layout; no layout in the program defines one.</summary>
    Public Class GridEXColumnSet
        Public Property Caption As String = String.Empty
        Public Property Visible As Boolean = True
        Public Property Position As Integer
        Public Property Table As GridEXTable
        Public Property HeaderAlignment As TextAlignment = TextAlignment.Default
        Public ReadOnly Property HeaderStyle As New GridEXFormatStyle
        Public ReadOnly Property Columns As New List(Of GridEXColumn)
        Public ReadOnly Property ColumnCount As Integer
            Get
                Return Columns.Count
            End Get
        End Property
        ''' <summary>The column at a slot: its row in the set and its place in that row.</summary>
        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal column As Integer) As GridEXColumn
            Get
                Return Columns.Where(Function(c) c.ColumnSetRow = row).ElementAtOrDefault(column)
            End Get
        End Property
    End Class

    Public Class GridEXColumnSetCollection
        Inherits ObjectModel.Collection(Of GridEXColumnSet)

        Public Function GetColumnSetInPosition(ByVal position As Integer) As GridEXColumnSet
            Return Me.FirstOrDefault(Function(s) s.Position = position)
        End Function
    End Class

    ''' <summary>
    ''' The columns of a table, found by key (any case) or index. Columns also keep a display
    ''' order, read and set through each column's Position.
    ''' </summary>
    Public Class GridEXColumnCollection
        Inherits ObjectModel.Collection(Of GridEXColumn)

        Private ReadOnly _table As GridEXTable
        Friend ReadOnly Order As New List(Of GridEXColumn)

        Friend Sub New(ByVal table As GridEXTable)
            _table = table
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As GridEXColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Overloads Function Contains(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function

        Public Overloads Function Add(ByVal key As String) As GridEXColumn
            Dim c As New GridEXColumn With {.Key = key, .Caption = key}
            Add(c)
            Return c
        End Function

        Public Function GetColumnInPosition(ByVal position As Integer) As GridEXColumn
            If position < 0 OrElse position >= Order.Count Then Return Nothing
            Return Order(position)
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridEXColumn)
            MyBase.InsertItem(index, item)
            item.Table = _table
            Order.Add(item)
            _table.ColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Order.Remove(Me(index))
            MyBase.RemoveItem(index)
            _table.ColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            Order.Clear()
            MyBase.ClearItems()
            _table.ColumnsChanged()
        End Sub
    End Class

    ''' <summary>One column of a table: what it shows, how, and what its total row holds.</summary>
    Public Class GridEXColumn
        Private _caption As String = String.Empty
        Private _width As Integer = 100
        Private _visible As Boolean = True
        Private _formatString As String = String.Empty
        Private _totalFormatString As String = String.Empty
        Private _editType As EditType = EditType.TextBox
        Private _textAlignment As TextAlignment = TextAlignment.Default
        Private _aggregate As AggregateFunction = AggregateFunction.None
        Private _headerToolTip As String
        Private _actAsSelector As Boolean

        Public Property Key As String = String.Empty
        Public Property DataMember As String = String.Empty
        <Browsable(False)> Public Property Table As GridEXTable
        <Browsable(False)> Public ReadOnly Property GridEX As GridEX
            Get
                Return If(Table Is Nothing, Nothing, Table.GridEX)
            End Get
        End Property
        ''' <summary>The type of the values; Object for unbound columns.</summary>
        <Browsable(False)> Public Property Type As System.Type = GetType(Object)
        Public ReadOnly Property DataTypeCode As TypeCode
            Get
                Return System.Type.GetTypeCode(If(Nullable.GetUnderlyingType(Type), Type))
            End Get
        End Property
        <Browsable(False)> Public Property Tag As Object
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value : Changed()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value : Changed()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value : Changed()
            End Set
        End Property
        ''' <summary>Place in the table's display order; setting it moves the column there.</summary>
        Public Property Position As Integer
            Get
                Return If(Table Is Nothing, -1, Table.Columns.Order.IndexOf(Me))
            End Get
            Set(ByVal value As Integer)
                If Table Is Nothing Then Return
                Dim order As List(Of GridEXColumn) = Table.Columns.Order
                order.Remove(Me)
                order.Insert(Math.Max(0, Math.Min(value, order.Count)), Me)
                Changed()
            End Set
        End Property
        Public Property FormatString As String
            Get
                Return _formatString
            End Get
            Set(ByVal value As String)
                _formatString = If(value, String.Empty) : Changed()
            End Set
        End Property
        Public Property TotalFormatString As String
            Get
                Return _totalFormatString
            End Get
            Set(ByVal value As String)
                _totalFormatString = If(value, String.Empty) : Changed()
            End Set
        End Property
        Public Property EditType As EditType
            Get
                Return _editType
            End Get
            Set(ByVal value As EditType)
                _editType = value : Changed()
            End Set
        End Property
        Public Property TextAlignment As TextAlignment
            Get
                Return _textAlignment
            End Get
            Set(ByVal value As TextAlignment)
                _textAlignment = value : Changed()
            End Set
        End Property
        Public Property AggregateFunction As AggregateFunction
            Get
                Return _aggregate
            End Get
            Set(ByVal value As AggregateFunction)
                _aggregate = value : Changed()
            End Set
        End Property
        Public Property HeaderToolTip As String
            Get
                Return _headerToolTip
            End Get
            Set(ByVal value As String)
                _headerToolTip = value : Changed()
            End Set
        End Property
        ''' <summary>A check box column that checks rows (see GridEX.GetCheckedRows) instead of holding data.</summary>
        Public Property ActAsSelector As Boolean
            Get
                Return _actAsSelector
            End Get
            Set(ByVal value As Boolean)
                _actAsSelector = value : Changed()
            End Set
        End Property
        Public Property HeaderImage As Image
        Public Property HeaderAlignment As TextAlignment = TextAlignment.Default
        Public Property ShowInFieldChooser As Boolean = True
        Public Property InvalidValueAction As InvalidValueAction = InvalidValueAction.DiscardChanges
        Public Property FilterEditType As FilterEditType = FilterEditType.TextBox
        Public Property FilterRowButtonStyle As FilterRowButtonStyle = FilterRowButtonStyle.None
        ''' <summary>How the filter row compares this column's values with what is typed there.</summary>
        Public Property FilterRowComparison As ConditionOperator = ConditionOperator.Contains
        Public Property HideWhenGrouped As InheritableBoolean = InheritableBoolean.Default
        Public Property WordWrap As Boolean
        Public Property MaxLines As Integer = 1
        Public Property LimitToList As Boolean = True
        Public Property ColSpan As Integer = -1
        Public Property RowSpan As Integer = -1
        Public Property ColumnSetRow As Integer
        Public ReadOnly Property CellStyle As New GridEXFormatStyle
        Public ReadOnly Property HeaderStyle As New GridEXFormatStyle
        Public ReadOnly Property GroupRowStyle As New GridEXFormatStyle

        Public Overrides Function ToString() As String
            Return Key
        End Function

        ''' <summary>Takes the width the user dragged the column to, without rebuilding the grid's columns.</summary>
        Friend Sub KeepWidth(ByVal value As Integer)
            _width = value
        End Sub

        Private Sub Changed()
            If Table IsNot Nothing Then Table.ColumnsChanged()
        End Sub
    End Class

End Namespace
