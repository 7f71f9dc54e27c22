' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX.GridEX), built on DataGridView in
' virtual mode. It binds lists (BindingSource, business object lists, IList, IEnumerable) and
' DataTables/DataViews, builds its table and columns from the bound items, shows a filter row,
' a new row and a total row, applies format conditions and row styles, edits the bound items,
' checks rows through a selector column and saves its layout as XML text. Written from the
' program's callers; members the program does not call are left out.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO

Namespace Janus.Windows.GridEX

    Public Class GridEX
        Inherits DataGridView
        Implements ISupportInitialize

        Private _dataSource As Object
        Private _list As IList
        Private _listChanges As IBindingList
        Private _props As PropertyDescriptorCollection
        Private _manager As CurrencyManager
        Private _root As GridEXTable
        ' The records shown, in order, after the filters and the sort.
        Private ReadOnly _rows As New List(Of GridEXRow)
        Private _totalRow, _filterRow, _newRow As GridEXRow
        Private ReadOnly _checked As New HashSet(Of Object)
        Private ReadOnly _filterTexts As New Dictionary(Of GridEXColumn, String)
        Private ReadOnly _fonts As New Dictionary(Of String, Font)
        Private _sortColumn As GridEXColumn
        Private _sortDescending As Boolean
        Private _initializing, _columnsDirty, _syncPosted, _pushing, _movingCurrent As Boolean
        Private _search As String = String.Empty
        Private _searchTime As Date

        Private _allowAddNew As InheritableBoolean = InheritableBoolean.False
        Private _totalRowSetting As InheritableBoolean = InheritableBoolean.False
        Private _rowHeaders As InheritableBoolean = InheritableBoolean.Default
        Private _filterMode As FilterMode = FilterMode.None
        Private _selectionMode As SelectionMode = SelectionMode.SingleSelection
        Private _editMode As EditMode = EditMode.EditOn
        Private _columnAutoResize As Boolean
        Private _frozenColumns As Integer
        Private _gridLines As GridLines = GridLines.Both
        Private _borderStyle As BorderStyle = BorderStyle.Sunken

        Public Event FormattingRow As EventHandler(Of RowLoadEventArgs)
        Public Event RowDoubleClick As EventHandler(Of RowActionEventArgs)
        Public Event CellUpdated As EventHandler(Of ColumnActionEventArgs)
        Public Event EditingCell As EventHandler(Of EditingCellEventArgs)
        Public Event RowCheckStateChanged As EventHandler(Of RowCheckStateChangeEventArgs)
        Public Event [Error] As EventHandler(Of ErrorEventArgs)

        Public Sub New()
            VirtualMode = True
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            EnableHeadersVisualStyles = False
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            RowHeadersVisible = False
            RowHeadersWidth = 24
            BackgroundColor = SystemColors.Window
            AlternatingRowFormatStyle.BackColor = Color.FromArgb(242, 242, 242)
            TotalRowFormatStyle.FontBold = TriState.True
            TotalRowFormatStyle.BackColor = Color.FromArgb(230, 230, 230)
        End Sub

#Region " Binding "

        ''' <summary>The bound list, table, view or BindingSource.</summary>
        <DefaultValue(CType(Nothing, Object))>
        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                If Not _initializing Then Bind()
            End Set
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Bind()
        End Sub

        Private Sub Bind()
            If _listChanges IsNot Nothing Then RemoveHandler _listChanges.ListChanged, AddressOf List_Changed
            ReadList()
            _listChanges = TryCast(_list, IBindingList)
            If _listChanges IsNot Nothing Then AddHandler _listChanges.ListChanged, AddressOf List_Changed
            HookManager()
            Restructure()
        End Sub

        ''' <summary>The bound list; a source that is only enumerable is read into a list of its items.</summary>
        Private Sub ReadList()
            Dim l As Object = If(_dataSource Is Nothing, Nothing, ListBindingHelper.GetList(_dataSource))
            If TypeOf l Is IList Then
                _list = CType(l, IList)
            ElseIf TypeOf l Is IEnumerable AndAlso Not TypeOf l Is String Then
                _list = New ArrayList(CType(l, IEnumerable).Cast(Of Object)().ToArray())
            Else
                _list = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Reads the item properties again. The columns are built anew when none of them is bound to
        ''' one of these properties (a first binding, or items of another kind); otherwise, and while
        ''' the source has no items' properties at all (its list let go before the next), they stay.
        ''' </summary>
        Private Sub Restructure()
            _props = If(_list Is Nothing, Nothing, ListBindingHelper.GetListItemProperties(_list))
            If _root Is Nothing OrElse (_props IsNot Nothing AndAlso _props.Count > 0 AndAlso Not _root.Columns.Any(Function(c) FindProperty(c) IsNot Nothing)) Then
                RetrieveStructure()
                Return
            End If
            For Each c As GridEXColumn In _root.Columns
                Dim pd As PropertyDescriptor = FindProperty(c)
                If pd IsNot Nothing Then c.Type = pd.PropertyType
            Next
            Refetch()
        End Sub

        Private Sub List_Changed(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                Dim r As GridEXRow = _rows.FirstOrDefault(Function(x) x.Position = e.NewIndex)
                If r IsNot Nothing Then r.Formatted = False
                Invalidate()
            ElseIf _pushing AndAlso IsHandleCreated Then
                BeginInvoke(New MethodInvoker(AddressOf Restructure))
            Else
                Restructure()
            End If
        End Sub

        ''' <summary>Follows the BindingSource's (or form's) current item, and moves it with the grid.</summary>
        Private Sub HookManager()
            Dim m As CurrencyManager = Nothing
            If TypeOf _dataSource Is BindingSource Then
                m = CType(_dataSource, BindingSource).CurrencyManager
            ElseIf _dataSource IsNot Nothing AndAlso BindingContext IsNot Nothing AndAlso _list IsNot Nothing AndAlso _list Is ListBindingHelper.GetList(_dataSource) Then
                m = TryCast(BindingContext(_dataSource), CurrencyManager)
            End If
            If m Is _manager Then Return
            If _manager IsNot Nothing Then RemoveHandler _manager.PositionChanged, AddressOf Manager_PositionChanged
            _manager = m
            If m IsNot Nothing Then AddHandler m.PositionChanged, AddressOf Manager_PositionChanged
        End Sub

        Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
            MyBase.OnBindingContextChanged(e)
            HookManager()
        End Sub

        Private Sub Manager_PositionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _movingCurrent OrElse _manager Is Nothing Then Return
            Dim r As GridEXRow = _rows.FirstOrDefault(Function(x) x.Position = _manager.Position)
            If r IsNot Nothing AndAlso r IsNot CurrentRow Then MoveTo(DisplayIndex(r), CurrentCellAddress.X)
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            Dim r As GridEXRow = CurrentRow
            If _manager Is Nothing OrElse r Is Nothing OrElse r.RowType <> RowType.Record Then Return
            If r.Position < _manager.Count AndAlso _manager.Position <> r.Position Then
                _movingCurrent = True
                Try
                    _manager.Position = r.Position
                Finally
                    _movingCurrent = False
                End Try
            End If
        End Sub

        Friend Function FindProperty(ByVal c As GridEXColumn) As PropertyDescriptor
            If _props Is Nothing OrElse c Is Nothing OrElse String.IsNullOrEmpty(c.DataMember) Then Return Nothing
            Return _props.Find(c.DataMember, True)
        End Function

        ''' <summary>Builds the root table with one column for each property of the bound items.</summary>
        Public Sub RetrieveStructure()
            Dim t As New GridEXTable(Me)
            If _list IsNot Nothing Then
                t.Key = If(TypeOf _list Is DataView, CType(_list, DataView).Table.TableName, ListBindingHelper.GetListName(_list, Nothing))
                t.Caption = t.Key
                _props = ListBindingHelper.GetListItemProperties(_list)
                For Each pd As PropertyDescriptor In _props
                    If GetType(IList).IsAssignableFrom(pd.PropertyType) Then Continue For
                    Dim c As New GridEXColumn With {.Key = pd.Name, .DataMember = pd.Name, .Caption = pd.DisplayName, .Type = pd.PropertyType}
                    ' Money columns come with the currency format, which the screens' decorations look for.
                    If c.DataTypeCode = TypeCode.Decimal Then c.FormatString = "c"
                    t.Columns.Add(c)
                Next
            End If
            _root = t
            _sortColumn = Nothing
            _filterTexts.Clear()
            ColumnsChanged()
            Refetch()
        End Sub

        <Browsable(False)>
        Public ReadOnly Property RootTable As GridEXTable
            Get
                Return _root
            End Get
        End Property

        ''' <summary>Reads the bound list again and shows its items through the filters and the sort.</summary>
        Public Sub Refetch()
            Dim keep As GridEXRow = CurrentRow
            Refetch(If(keep Is Nothing, Nothing, keep.DataRow), keep Is Nothing)
        End Sub

        ''' <summary>Shows the rows again; the item that was current stays current, else a fresh grid starts on its first record.</summary>
        Private Sub Refetch(ByVal keepItem As Object, ByVal fresh As Boolean)
            If TypeOf _list Is ArrayList AndAlso _list IsNot _dataSource Then ReadList()
            _rows.Clear()
            If _root IsNot Nothing AndAlso _list IsNot Nothing Then
                Dim filters As New List(Of GridEXFilterCondition)
                If _root.Filter IsNot Nothing Then filters.Add(_root.Filter)
                filters.AddRange(FilterRowConditions())
                Dim records As New List(Of GridEXRow)
                For i As Integer = 0 To _list.Count - 1
                    Dim r As New GridEXRow(_root, RowType.Record, _list(i), i)
                    If filters.All(Function(f) f.Evaluate(r)) Then records.Add(r)
                Next
                If _sortColumn IsNot Nothing Then
                    Dim sc As GridEXColumn = _sortColumn
                    records = If(_sortDescending,
                                 records.OrderByDescending(Function(r) r.Cells(sc).Value, ValueComparer.Instance),
                                 records.OrderBy(Function(r) r.Cells(sc).Value, ValueComparer.Instance)).ToList()
                End If
                _rows.AddRange(records)
            End If
            For i As Integer = 0 To _rows.Count - 1
                _rows(i).RowIndex = i
            Next
            If _root IsNot Nothing Then
                _totalRow = New GridEXRow(_root, RowType.TotalRow, Nothing, -1)
                _filterRow = New GridEXRow(_root, RowType.FilterRow, Nothing, -1)
                _newRow = New GridEXRow(_root, RowType.NewRecord, Nothing, -1)
            End If
            UpdateRowCount()
            If keepItem IsNot Nothing Then
                Dim r As GridEXRow = _rows.FirstOrDefault(Function(x) x.DataRow Is keepItem)
                If r IsNot Nothing Then MoveTo(DisplayIndex(r), CurrentCellAddress.X)
            ElseIf fresh AndAlso _rows.Count > 0 Then
                MoveTo(DisplayIndex(_rows(0)), 0)
            End If
        End Sub

#End Region

#Region " Rows shown "

        Private ReadOnly Property FilterRowShown As Boolean
            Get
                Return _filterMode = FilterMode.Automatic AndAlso _root IsNot Nothing
            End Get
        End Property

        Private ReadOnly Property NewRowShown As Boolean
            Get
                Return _allowAddNew = InheritableBoolean.True AndAlso _listChanges IsNot Nothing AndAlso _listChanges.AllowNew AndAlso _root IsNot Nothing
            End Get
        End Property

        Private ReadOnly Property TotalRowShown As Boolean
            Get
                Return _totalRowSetting = InheritableBoolean.True AndAlso _root IsNot Nothing
            End Get
        End Property

        ''' <summary>The grid row at a DataGridView row index: filter row, records, new row, total row.</summary>
        Private Function DisplayRow(ByVal index As Integer) As GridEXRow
            If index < 0 OrElse _root Is Nothing Then Return Nothing
            If FilterRowShown Then
                If index = 0 Then Return _filterRow
                index -= 1
            End If
            If index < _rows.Count Then Return _rows(index)
            index -= _rows.Count
            If NewRowShown Then
                If index = 0 Then Return _newRow
                index -= 1
            End If
            If TotalRowShown AndAlso index = 0 Then Return _totalRow
            Return Nothing
        End Function

        Private Function DisplayIndex(ByVal r As GridEXRow) As Integer
            Dim first As Integer = If(FilterRowShown, 1, 0)
            Select Case r.RowType
                Case RowType.FilterRow : Return 0
                Case RowType.Record : Return first + r.RowIndex
                Case RowType.NewRecord : Return first + _rows.Count
                Case Else : Return first + _rows.Count + If(NewRowShown, 1, 0)
            End Select
        End Function

        Private Function ColumnAt(ByVal index As Integer) As GridEXColumn
            If index < 0 OrElse index >= MyBase.Columns.Count Then Return Nothing
            Return TryCast(MyBase.Columns(index).Tag, GridEXColumn)
        End Function

        Private Sub UpdateRowCount()
            EnsureColumns()
            Dim n As Integer = 0
            If MyBase.Columns.Count > 0 AndAlso _root IsNot Nothing Then
                n = _rows.Count + If(FilterRowShown, 1, 0) + If(NewRowShown, 1, 0) + If(TotalRowShown, 1, 0)
            End If
            If MyBase.RowCount <> n Then MyBase.RowCount = n
            Invalidate()
        End Sub

        Private Sub MoveTo(ByVal rowIndex As Integer, ByVal columnIndex As Integer)
            EnsureColumns()
            If rowIndex < 0 OrElse rowIndex >= MyBase.RowCount OrElse MyBase.Columns.Count = 0 Then Return
            Dim col As Integer = Math.Max(0, Math.Min(columnIndex, MyBase.Columns.Count - 1))
            If DisplayedRowCount(False) = 0 Then
                ' Mono's DataGridView fails to scroll to a row while it has no room for one (a page
                ' not laid out yet): the cell becomes current and selected without the scroll.
                If SetCurrentCellAddressCore(col, rowIndex, True, False, False) Then
                    ClearSelection()
                    MyBase.Rows(rowIndex).Selected = True
                End If
                Return
            End If
            CurrentCell = MyBase.Rows(rowIndex).Cells(col)
        End Sub

        ''' <summary>The current row, or Nothing when the grid has none.</summary>
        <Browsable(False)>
        Public Shadows ReadOnly Property CurrentRow As GridEXRow
            Get
                Return DisplayRow(CurrentCellAddress.Y)
            End Get
        End Property

        ''' <summary>Index of the current record among the records (GetRow); -1 on other rows.</summary>
        <Browsable(False)>
        Public Property Row As Integer
            Get
                Dim r As GridEXRow = CurrentRow
                Return If(r IsNot Nothing AndAlso r.RowType = RowType.Record, r.RowIndex, -1)
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= _rows.Count Then Throw New ArgumentOutOfRangeException(NameOf(Row))
                MoveTo(DisplayIndex(_rows(value)), Math.Max(0, CurrentCellAddress.X))
            End Set
        End Property

        ''' <summary>Index of the current column among the columns shown.</summary>
        <Browsable(False)>
        Public Property Col As Integer
            Get
                Return CurrentCellAddress.X
            End Get
            Set(ByVal value As Integer)
                MoveTo(Math.Max(0, CurrentCellAddress.Y), value)
            End Set
        End Property

        <Browsable(False)>
        Public Property CurrentColumn As GridEXColumn
            Get
                Return ColumnAt(CurrentCellAddress.X)
            End Get
            Set(ByVal value As GridEXColumn)
                EnsureColumns()
                For i As Integer = 0 To MyBase.Columns.Count - 1
                    If MyBase.Columns(i).Tag Is value Then MoveTo(Math.Max(0, CurrentCellAddress.Y), i)
                Next
            End Set
        End Property

        ''' <summary>Number of records shown (the total, filter and new rows are not counted).</summary>
        <Browsable(False)>
        Public Shadows ReadOnly Property RowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public Function GetRow() As GridEXRow
            Return CurrentRow
        End Function

        Public Function GetRow(ByVal index As Integer) As GridEXRow
            Return If(index >= 0 AndAlso index < _rows.Count, _rows(index), Nothing)
        End Function

        Public Function GetRows() As GridEXRow()
            Return _rows.ToArray()
        End Function

        Public Function GetDataRows() As GridEXRow()
            Return _rows.Where(Function(r) r.RowType = RowType.Record).ToArray()
        End Function

        ''' <summary>The selected records, top to bottom.</summary>
        <Browsable(False)>
        Public ReadOnly Property SelectedItems As List(Of GridEXSelectedItem)
            Get
                Return (From dr As DataGridViewRow In MyBase.SelectedRows
                        Let r = DisplayRow(dr.Index)
                        Where r IsNot Nothing AndAlso r.RowType = RowType.Record
                        Order By dr.Index
                        Select New GridEXSelectedItem(r)).ToList()
            End Get
        End Property

        Friend Function IsSelected(ByVal r As GridEXRow) As Boolean
            Dim i As Integer = DisplayIndex(r)
            Return i < MyBase.RowCount AndAlso MyBase.Rows(i).Selected
        End Function

#End Region

#Region " Checked rows "

        Friend Function IsChecked(ByVal r As GridEXRow) As Boolean
            Return r.DataRow IsNot Nothing AndAlso _checked.Contains(r.DataRow)
        End Function

        Friend Sub SetChecked(ByVal r As GridEXRow, ByVal value As Boolean)
            If r.DataRow Is Nothing OrElse IsChecked(r) = value Then Return
            If value Then _checked.Add(r.DataRow) Else _checked.Remove(r.DataRow)
            Invalidate()
            RaiseEvent RowCheckStateChanged(Me, New RowCheckStateChangeEventArgs(r, If(value, RowCheckState.Checked, RowCheckState.Unchecked)))
        End Sub

        Public Function GetCheckedRows() As GridEXRow()
            Return _rows.Where(Function(r) IsChecked(r)).ToArray()
        End Function

        Public Sub UnCheckAllRecords()
            _checked.Clear()
            Invalidate()
            RaiseEvent RowCheckStateChanged(Me, New RowCheckStateChangeEventArgs(Nothing, RowCheckState.Unchecked))
        End Sub

#End Region

#Region " Values "

        Friend Function GetCellValue(ByVal r As GridEXRow, ByVal c As GridEXColumn) As Object
            If c Is Nothing Then Return Nothing
            Select Case r.RowType
                Case RowType.Record
                    If c.ActAsSelector Then Return IsChecked(r)
                    Dim pd As PropertyDescriptor = FindProperty(c)
                    If pd Is Nothing Then Return Nothing
                    Try
                        Return pd.GetValue(r.DataRow)
                    Catch ex As Exception
                        Return Nothing
                    End Try
                Case RowType.TotalRow
                    Return Aggregate(c, _rows)
                Case RowType.FilterRow
                    Dim t As String = Nothing
                    _filterTexts.TryGetValue(c, t)
                    Return t
            End Select
            Return Nothing
        End Function

        ''' <summary>The column's aggregate over the given records: a sum, a count or an average.</summary>
        Private Shared Function Aggregate(ByVal c As GridEXColumn, ByVal records As List(Of GridEXRow)) As Object
            If c.AggregateFunction = AggregateFunction.None Then Return Nothing
            If c.AggregateFunction = AggregateFunction.Count Then Return records.Count
            Dim sum As Decimal = 0, n As Integer = 0
            For Each r As GridEXRow In records
                Dim v As Object = r.Cells(c).Value
                If v Is Nothing OrElse IsDBNull(v) OrElse TypeOf v Is Boolean Then Continue For
                Try
                    sum += Convert.ToDecimal(v, CultureInfo.CurrentCulture)
                    n += 1
                Catch ex As Exception
                End Try
            Next
            If c.AggregateFunction = AggregateFunction.Average Then Return If(n = 0, Nothing, CObj(sum / n))
            Return sum
        End Function

        Friend Sub SetCellValue(ByVal r As GridEXRow, ByVal c As GridEXColumn, ByVal value As Object)
            If c Is Nothing OrElse r.RowType <> RowType.Record Then Return
            If c.ActAsSelector Then
                SetChecked(r, ToBoolean(value))
                Return
            End If
            Try
                WriteValue(r.DataRow, c, value)
                r.Formatted = False
                Invalidate()
                RaiseEvent CellUpdated(Me, New ColumnActionEventArgs())
            Catch ex As Exception
                OnError(ex)
            End Try
        End Sub

        Private Sub WriteValue(ByVal item As Object, ByVal c As GridEXColumn, ByVal value As Object)
            Dim pd As PropertyDescriptor = FindProperty(c)
            If pd Is Nothing OrElse pd.IsReadOnly Then Throw New InvalidOperationException(String.Format("Column {0} can not be changed.", c.Key))
            pd.SetValue(item, ConvertValue(value, pd.PropertyType, TypeOf item Is DataRowView))
            If TypeOf item Is DataRowView Then CType(item, DataRowView).EndEdit()
        End Sub

        ''' <summary>Turns an edited value (often the text typed) into the property's type.</summary>
        Private Shared Function ConvertValue(ByVal value As Object, ByVal type As System.Type, ByVal dbNulls As Boolean) As Object
            Dim t As System.Type = If(Nullable.GetUnderlyingType(type), type)
            Dim text As String = TryCast(value, String)
            If t Is GetType(String) Then Return If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
            If value Is Nothing OrElse IsDBNull(value) OrElse (text IsNot Nothing AndAlso text.Trim().Length = 0) Then
                If dbNulls Then Return DBNull.Value
                Return If(t Is type AndAlso t.IsValueType, Activator.CreateInstance(t), Nothing)
            End If
            If t.IsInstanceOfType(value) Then Return value
            If text IsNot Nothing Then
                Select Case System.Type.GetTypeCode(t)
                    Case TypeCode.Double, TypeCode.Single
                        Return Convert.ChangeType(Double.Parse(text, NumberStyles.Any, CultureInfo.CurrentCulture), t)
                    Case TypeCode.Decimal, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte
                        Return Convert.ChangeType(Decimal.Parse(text, NumberStyles.Any, CultureInfo.CurrentCulture), t)
                End Select
                Dim conv As TypeConverter = TypeDescriptor.GetConverter(t)
                If conv.CanConvertFrom(GetType(String)) Then Return conv.ConvertFromString(Nothing, CultureInfo.CurrentCulture, text)
            End If
            Return Convert.ChangeType(value, t, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The text shown for a value: the column's format (the total format on the total row).</summary>
        Friend Function FormatCell(ByVal r As GridEXRow, ByVal c As GridEXColumn, ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return String.Empty
            Dim fmt As String = c.FormatString
            If r.RowType = RowType.TotalRow AndAlso c.TotalFormatString.Length > 0 Then fmt = c.TotalFormatString
            If r.RowType = RowType.TotalRow AndAlso c.AggregateFunction = AggregateFunction.Count Then fmt = c.TotalFormatString
            If fmt.Length > 0 AndAlso TypeOf value Is IFormattable Then
                Return CType(value, IFormattable).ToString(fmt, CultureInfo.CurrentCulture)
            End If
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        Friend Shared Function ToBoolean(ByVal value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            Try
                Return Convert.ToBoolean(value, CultureInfo.CurrentCulture)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Sub OnError(ByVal ex As Exception)
            Dim e As New ErrorEventArgs(ex)
            RaiseEvent [Error](Me, e)
            If e.DisplayErrorMessage Then MessageBox.Show(e.ErrorMessage, Text)
        End Sub

#End Region

#Region " Filters and sort "

        ''' <summary>The filter row's entries, as conditions with each column's FilterRowComparison.</summary>
        Friend Function FilterRowConditions() As List(Of GridEXFilterCondition)
            Dim l As New List(Of GridEXFilterCondition)
            If Not FilterRowShown Then Return l
            For Each kv As KeyValuePair(Of GridEXColumn, String) In _filterTexts
                If String.IsNullOrEmpty(kv.Value) Then Continue For
                Dim op As ConditionOperator = If(IsCheckColumn(kv.Key), ConditionOperator.Equal, kv.Key.FilterRowComparison)
                l.Add(New GridEXFilterCondition(kv.Key, op, kv.Value))
            Next
            Return l
        End Function

        ''' <summary>Clears the applied filter and the filter row.</summary>
        Public Sub RemoveFilters()
            _filterTexts.Clear()
            If _root IsNot Nothing Then _root.Filter = Nothing
            Refetch()
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            Dim c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If c Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            _sortDescending = c Is _sortColumn AndAlso Not _sortDescending
            _sortColumn = c
            ColumnsChanged()
            Refetch()
        End Sub

        Private Class ValueComparer
            Implements IComparer(Of Object)
            Public Shared ReadOnly Instance As New ValueComparer
            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim xn As Boolean = x Is Nothing OrElse IsDBNull(x), yn As Boolean = y Is Nothing OrElse IsDBNull(y)
                If xn OrElse yn Then Return If(xn, 0, 1) - If(yn, 0, 1)
                Return GridEXFilterCondition.Compare(x, y)
            End Function
        End Class

#End Region

#Region " Columns shown "

        Friend Shared Function IsCheckColumn(ByVal c As GridEXColumn) As Boolean
            Return c.ActAsSelector OrElse c.EditType = EditType.CheckBox OrElse c.DataTypeCode = TypeCode.Boolean
        End Function

        ''' <summary>Marks the columns shown as out of date; they are rebuilt before the next use or paint.</summary>
        Friend Sub ColumnsChanged()
            _columnsDirty = True
            If IsHandleCreated AndAlso Not _syncPosted Then
                _syncPosted = True
                BeginInvoke(New MethodInvoker(AddressOf EnsureColumns))
            End If
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            EnsureColumns()
            ' Once shown, the grid starts on its first record rather than on the filter row.
            BeginInvoke(New MethodInvoker(Sub()
                                              If FilterRowShown AndAlso CurrentCellAddress.Y <= 0 AndAlso _rows.Count > 0 AndAlso Not IsCurrentCellInEditMode Then MoveTo(1, Math.Max(0, CurrentCellAddress.X))
                                          End Sub))
        End Sub

        ''' <summary>One DataGridView column for each visible column, in Position order.</summary>
        Private Sub EnsureColumns()
            _syncPosted = False
            If Not _columnsDirty OrElse IsDisposed Then Return
            _columnsDirty = False
            Dim keepRow As Integer = CurrentCellAddress.Y, keepCol As GridEXColumn = CurrentColumn
            MyBase.Columns.Clear()
            If _root IsNot Nothing Then
                For Each c As GridEXColumn In _root.Columns.Order.Where(Function(x) x.Visible)
                    Dim dc As DataGridViewColumn = If(IsCheckColumn(c), CType(New DataGridViewCheckBoxColumn(), DataGridViewColumn), New DataGridViewTextBoxColumn())
                    dc.Tag = c
                    ' The selector is toggled by a click (see OnCellMouseClick), not edited.
                    dc.ReadOnly = c.ActAsSelector
                    dc.Name = c.Key
                    dc.HeaderText = c.Caption
                    dc.ToolTipText = c.HeaderToolTip
                    dc.Width = Math.Max(c.Width, 5)
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    dc.DefaultCellStyle.Alignment = If(c.TextAlignment = TextAlignment.Far, DataGridViewContentAlignment.MiddleRight,
                                                       If(c.TextAlignment = TextAlignment.Center, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleLeft))
                    If c.WordWrap Then dc.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    MyBase.Columns.Add(dc)
                    dc.Frozen = MyBase.Columns.Count <= _frozenColumns
                    If c Is _sortColumn Then dc.HeaderCell.SortGlyphDirection = If(_sortDescending, SortOrder.Descending, SortOrder.Ascending)
                Next
            End If
            AutoSizeColumnsMode = If(_columnAutoResize, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            UpdateRowCount()
            If keepRow >= 0 Then
                Dim i As Integer = MyBase.Columns.Cast(Of DataGridViewColumn)().ToList().FindIndex(Function(dc) dc.Tag Is keepCol)
                MoveTo(keepRow, Math.Max(i, 0))
            End If
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Dim c As GridEXColumn = TryCast(e.Column.Tag, GridEXColumn)
            If c IsNot Nothing Then c.KeepWidth(e.Column.Width)
        End Sub

        Public Sub AutoSizeColumns()
            EnsureColumns()
            AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

#End Region

#Region " Painting "

        Protected Overrides Sub OnCellValueNeeded(ByVal e As DataGridViewCellValueEventArgs)
            MyBase.OnCellValueNeeded(e)
            Dim r As GridEXRow = DisplayRow(e.RowIndex), c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If r Is Nothing OrElse c Is Nothing Then Return
            If IsCheckColumn(c) Then
                e.Value = If(r.RowType = RowType.Record OrElse r.RowType = RowType.FilterRow, CObj(ToBoolean(r.Cells(c).Value)), Nothing)
            Else
                e.Value = r.Cells(c).Text
            End If
        End Sub

        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            Dim r As GridEXRow = DisplayRow(e.RowIndex), c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If r Is Nothing OrElse c Is Nothing Then Return
            For Each s As GridEXFormatStyle In StylesFor(r, c)
                s.ApplyTo(e.CellStyle, _fonts)
            Next
            If Not SelectedFormatStyle.BackColor.IsEmpty Then e.CellStyle.SelectionBackColor = SelectedFormatStyle.BackColor
            If Not SelectedFormatStyle.ForeColor.IsEmpty Then e.CellStyle.SelectionForeColor = SelectedFormatStyle.ForeColor
        End Sub

        ''' <summary>The styles laid over a cell, last one winning.</summary>
        Private Function StylesFor(ByVal r As GridEXRow, ByVal c As GridEXColumn) As List(Of GridEXFormatStyle)
            Dim l As New List(Of GridEXFormatStyle)
            Select Case r.RowType
                Case RowType.Record
                    If Not r.Formatted Then
                        r.Formatted = True
                        Try
                            RaiseEvent FormattingRow(Me, New RowLoadEventArgs(r))
                        Catch ex As Exception
                            OnError(ex)
                        End Try
                    End If
                    l.Add(RowFormatStyle)
                    l.Add(_root.RowFormatStyle)
                    If AlternatingColors AndAlso r.RowIndex Mod 2 = 1 Then l.Add(AlternatingRowFormatStyle)
                    For Each fc As GridEXFormatCondition In _root.FormatConditions
                        If fc.Column IsNot Nothing AndAlso (fc.TargetColumn Is Nothing OrElse fc.TargetColumn Is c) AndAlso fc.Evaluate(r) Then l.Add(fc.FormatStyle)
                    Next
                    If r.RowStyle IsNot Nothing Then l.Add(r.RowStyle)
                    l.Add(c.CellStyle)
                    If r.Cell(c).HasFormatStyle Then l.Add(r.Cell(c).FormatStyle)
                Case RowType.TotalRow
                    l.Add(TotalRowFormatStyle)
                    l.Add(_root.TotalRowFormatStyle)
                Case RowType.FilterRow
                    l.Add(FilterRowStyle)
            End Select
            Return l
        End Function

        Private Shared ReadOnly FilterRowStyle As New GridEXFormatStyle With {.BackColor = Color.FromArgb(255, 255, 225), .FontItalic = TriState.True}

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 Then HeaderFormatStyle.ApplyTo(e.CellStyle, _fonts)
            MyBase.OnCellPainting(e)
            ' The total and new rows have no check boxes to show.
            Dim r As GridEXRow = DisplayRow(e.RowIndex), c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If r IsNot Nothing AndAlso c IsNot Nothing AndAlso IsCheckColumn(c) AndAlso (r.RowType = RowType.TotalRow OrElse r.RowType = RowType.NewRecord) Then
                e.PaintBackground(e.ClipBounds, False)
                e.Handled = True
            End If
        End Sub

        Protected Overrides Sub OnCellToolTipTextNeeded(ByVal e As DataGridViewCellToolTipTextNeededEventArgs)
            MyBase.OnCellToolTipTextNeeded(e)
            Dim r As GridEXRow = DisplayRow(e.RowIndex)
            If r IsNot Nothing AndAlso r.RowType = RowType.FilterRow Then e.ToolTipText = BuiltInTexts(GridEXBuiltInText.FilterRowInfoText)
        End Sub

#End Region

#Region " Editing and keys "

        Private Function CanEdit(ByVal r As GridEXRow, ByVal c As GridEXColumn) As Boolean
            If r Is Nothing OrElse c Is Nothing Then Return False
            Select Case r.RowType
                Case RowType.FilterRow
                    Return True
                Case RowType.Record
                    Return Not c.ActAsSelector AndAlso AllowEdit <> InheritableBoolean.False AndAlso Writable(c)
                Case RowType.NewRecord
                    Return Not c.ActAsSelector AndAlso Writable(c)
            End Select
            Return False
        End Function

        Private Function Writable(ByVal c As GridEXColumn) As Boolean
            Dim pd As PropertyDescriptor = FindProperty(c)
            Return c.EditType <> EditType.NoEdit AndAlso pd IsNot Nothing AndAlso Not pd.IsReadOnly
        End Function

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            Dim r As GridEXRow = DisplayRow(e.RowIndex), c As GridEXColumn = ColumnAt(e.ColumnIndex)
            e.Cancel = Not CanEdit(r, c)
            If Not e.Cancel AndAlso r.RowType = RowType.Record AndAlso Not c.ActAsSelector Then
                Dim a As New EditingCellEventArgs()
                RaiseEvent EditingCell(Me, a)
                e.Cancel = a.Cancel
            End If
            MyBase.OnCellBeginEdit(e)
        End Sub

        Protected Overrides Sub OnCellValuePushed(ByVal e As DataGridViewCellValueEventArgs)
            MyBase.OnCellValuePushed(e)
            Dim r As GridEXRow = DisplayRow(e.RowIndex), c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If r Is Nothing OrElse c Is Nothing Then Return
            Select Case r.RowType
                Case RowType.FilterRow
                    _filterTexts(c) = If(e.Value Is Nothing, Nothing, e.Value.ToString())
                    If IsCheckColumn(c) AndAlso Not ToBoolean(e.Value) Then _filterTexts.Remove(c)
                    BeginInvoke(New MethodInvoker(AddressOf Refetch))
                Case RowType.NewRecord
                    _pushing = True
                    Try
                        Dim item As Object = _listChanges.AddNew()
                        WriteValue(item, c, e.Value)
                        If TypeOf _listChanges Is ICancelAddNew Then CType(_listChanges, ICancelAddNew).EndNew(_list.IndexOf(item))
                    Catch ex As Exception
                        OnError(ex)
                    Finally
                        _pushing = False
                    End Try
                    BeginInvoke(New MethodInvoker(AddressOf Refetch))
                Case RowType.Record
                    _pushing = True
                    Try
                        r.Cells(c).Value = e.Value
                    Finally
                        _pushing = False
                    End Try
            End Select
        End Sub

        Friend Sub EndRowEdit(ByVal r As GridEXRow)
            If IsCurrentCellInEditMode AndAlso CurrentRow Is r Then EndEdit()
            r.Formatted = False
            Invalidate()
        End Sub

        ' Check boxes take their value at once, not when the cell is left.
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If IsCurrentCellDirty AndAlso TypeOf CurrentCell Is DataGridViewCheckBoxCell Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        ' The focus going to the cell's editor stays inside the grid: no Enter, as on Windows
        ' (Mono raises it again, and a screen that moves to a cell on Enter lost the edit).
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If IsCurrentCellInEditMode Then Return
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            If e.Exception IsNot Nothing Then OnError(e.Exception)
        End Sub

        ' Checking rows is not editing data, so the selector works on read-only grids too.
        Protected Overrides Sub OnCellMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            Dim r As GridEXRow = DisplayRow(e.RowIndex), c As GridEXColumn = ColumnAt(e.ColumnIndex)
            If e.Button = MouseButtons.Left AndAlso r IsNot Nothing AndAlso c IsNot Nothing AndAlso c.ActAsSelector AndAlso r.RowType = RowType.Record Then SetChecked(r, Not IsChecked(r))
        End Sub

        ' A right click makes the clicked cell current, so the context menu acts on it.
        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDown(e)
            If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso Not IsCurrentCellInEditMode Then MoveTo(e.RowIndex, e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            Dim r As GridEXRow = DisplayRow(e.RowIndex)
            If r IsNot Nothing AndAlso r.RowType = RowType.Record Then RaiseEvent RowDoubleClick(Me, New RowActionEventArgs(r))
        End Sub

        ''' <summary>
        ''' Enter raises KeyDown (a DataGridView keeps it to itself), then moves as EnterKeyBehavior
        ''' says: to the next cell, or nowhere.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If (keyData And Keys.KeyCode) = Keys.Enter AndAlso (keyData And Keys.Modifiers) = Keys.None Then
                If IsCurrentCellInEditMode Then EndEdit()
                Dim e As New KeyEventArgs(keyData)
                OnKeyDown(e)
                If Not e.Handled AndAlso Not IsDisposed Then ProcessDataGridViewKey(e)
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None Then
                If EnterKeyBehavior <> EnterKeyBehavior.None Then ProcessTabKey(Keys.Tab)
                Return True
            End If
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse e.KeyCode <> Keys.Delete OrElse AllowDelete <> InheritableBoolean.True OrElse IsCurrentCellInEditMode OrElse _list Is Nothing Then Return
            Dim items As List(Of Object) = SelectedItems.Select(Function(s) s.GetRow().DataRow).ToList()
            For Each item As Object In items
                _list.Remove(item)
            Next
            If _listChanges Is Nothing Then Refetch()
            e.Handled = True
        End Sub

        ''' <summary>Typing moves to the first record whose SearchColumn text starts with what was typed.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse IncrementalSearchMode = IncrementalSearchMode.None OrElse SearchColumn Is Nothing OrElse IsCurrentCellInEditMode OrElse Char.IsControl(e.KeyChar) Then Return
            If (Date.Now - _searchTime).TotalSeconds > 1 Then _search = String.Empty
            _searchTime = Date.Now
            _search &= e.KeyChar
            Dim r As GridEXRow = _rows.FirstOrDefault(Function(x) x.Cells(SearchColumn).Text.StartsWith(_search, StringComparison.CurrentCultureIgnoreCase))
            If r IsNot Nothing Then Row = r.RowIndex
            e.Handled = True
        End Sub

#End Region

#Region " Groups "

        ' Groups come from the user in the original grid; nothing in the program adds one, so the
        ' tables' Groups stay empty and there is nothing to expand or collapse.
        Public Sub ExpandGroups()
        End Sub

        Public Sub CollapseGroups()
        End Sub

        Public Sub ExpandRecords()
        End Sub

        Public Sub CollapseRecords()
        End Sub

#End Region

#Region " Layout "

        ''' <summary>Writes the columns and the main settings as XML text (UTF-8); the stream stays open.</summary>
        Public Sub SaveLayoutFile(ByVal stream As Stream)
            Dim w As New StreamWriter(stream, New Text.UTF8Encoding(False))
            w.Write(GridEXLayout.Write(Me))
            w.Flush()
        End Sub

        ''' <summary>Reads a layout written by SaveLayoutFile; throws when the stream holds none.</summary>
        Public Sub LoadLayoutFile(ByVal stream As Stream)
            GridEXLayout.Read(Me, New StreamReader(stream).ReadToEnd())
        End Sub

        Friend Sub SetRoot(ByVal t As GridEXTable)
            _root = t
            ColumnsChanged()
        End Sub

        Private _designTimeLayout As GridEXLayout
        <Browsable(False)>
        Public Property DesignTimeLayout As GridEXLayout
            Get
                Return _designTimeLayout
            End Get
            Set(ByVal value As GridEXLayout)
                _designTimeLayout = value
                If value IsNot Nothing AndAlso Not String.IsNullOrEmpty(value.LayoutString) Then GridEXLayout.Read(Me, value.LayoutString)
            End Set
        End Property

#End Region

#Region " Settings "

        Public Property AllowEdit As InheritableBoolean = InheritableBoolean.Default
        Public Property AllowDelete As InheritableBoolean = InheritableBoolean.False
        Public Property AllowRemoveColumns As InheritableBoolean = InheritableBoolean.Default

        Public Property AllowAddNew As InheritableBoolean
            Get
                Return _allowAddNew
            End Get
            Set(ByVal value As InheritableBoolean)
                _allowAddNew = value
                UpdateRowCount()
            End Set
        End Property

        Public Property TotalRow As InheritableBoolean
            Get
                Return _totalRowSetting
            End Get
            Set(ByVal value As InheritableBoolean)
                _totalRowSetting = value
                UpdateRowCount()
            End Set
        End Property

        ''' <summary>Automatic shows a filter row above the records; None hides it and drops what it held.</summary>
        Public Property FilterMode As FilterMode
            Get
                Return _filterMode
            End Get
            Set(ByVal value As FilterMode)
                If value = _filterMode Then Return
                Dim keep As GridEXRow = CurrentRow
                _filterMode = value
                _filterTexts.Clear()
                Refetch(If(keep Is Nothing, Nothing, keep.DataRow), keep Is Nothing)
            End Set
        End Property

        Public Property RowHeaders As InheritableBoolean
            Get
                Return _rowHeaders
            End Get
            Set(ByVal value As InheritableBoolean)
                _rowHeaders = value
                RowHeadersVisible = value = InheritableBoolean.True
            End Set
        End Property

        Public Property ColumnHeaders As InheritableBoolean
            Get
                Return If(ColumnHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(ByVal value As InheritableBoolean)
                ColumnHeadersVisible = value <> InheritableBoolean.False
            End Set
        End Property

        Public Shadows Property SelectionMode As SelectionMode
            Get
                Return _selectionMode
            End Get
            Set(ByVal value As SelectionMode)
                _selectionMode = value
                MultiSelect = value = SelectionMode.MultipleSelection
            End Set
        End Property

        ''' <summary>OnProgrammaticChange leaves the cells to code; the user can not type into them.</summary>
        Public Shadows Property EditMode As EditMode
            Get
                Return _editMode
            End Get
            Set(ByVal value As EditMode)
                _editMode = value
                MyBase.EditMode = If(value = EditMode.OnProgrammaticChange, DataGridViewEditMode.EditProgrammatically, DataGridViewEditMode.EditOnKeystrokeOrF2)
            End Set
        End Property

        Public Property ColumnAutoResize As Boolean
            Get
                Return _columnAutoResize
            End Get
            Set(ByVal value As Boolean)
                _columnAutoResize = value
                ColumnsChanged()
            End Set
        End Property

        Public Property FrozenColumns As Integer
            Get
                Return _frozenColumns
            End Get
            Set(ByVal value As Integer)
                _frozenColumns = value
                ColumnsChanged()
            End Set
        End Property

        Public Property GridLineColor As Color
            Get
                Return GridColor
            End Get
            Set(ByVal value As Color)
                If Not value.IsEmpty Then GridColor = value
            End Set
        End Property

        Public Property GridLines As GridLines
            Get
                Return _gridLines
            End Get
            Set(ByVal value As GridLines)
                _gridLines = value
                CellBorderStyle = If(value = GridLines.None, DataGridViewCellBorderStyle.None,
                                     If(value = GridLines.Horizontal, DataGridViewCellBorderStyle.SingleHorizontal,
                                        If(value = GridLines.Vertical, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.Single)))
            End Set
        End Property

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As BorderStyle)
                _borderStyle = value
                MyBase.BorderStyle = If(value = BorderStyle.None, System.Windows.Forms.BorderStyle.None,
                                        If(value = BorderStyle.Flat, System.Windows.Forms.BorderStyle.FixedSingle, System.Windows.Forms.BorderStyle.Fixed3D))
            End Set
        End Property

        Private _alternatingColors As Boolean
        Public Property AlternatingColors As Boolean
            Get
                Return _alternatingColors
            End Get
            Set(ByVal value As Boolean)
                _alternatingColors = value
                Invalidate()
            End Set
        End Property

        Public Property EnterKeyBehavior As EnterKeyBehavior = EnterKeyBehavior.None
        Public Property IncrementalSearchMode As IncrementalSearchMode = IncrementalSearchMode.None
        <Browsable(False)> Public Property SearchColumn As GridEXColumn

        Public ReadOnly Property RowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property AlternatingRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property SelectedFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property HeaderFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TotalRowFormatStyle As New GridEXFormatStyle
        ''' <summary>
        ''' These five styles are kept for the callers, but StylesFor never lays them over a cell,
        ''' because no group, error, table header or preview rows are drawn here; in the Janus grid
        ''' they style those rows.
        ''' </summary>
        Public ReadOnly Property GroupRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property GroupTotalRowFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property RowWithErrorsFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TableHeaderFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property PreviewRowFormatStyle As New GridEXFormatStyle
        ''' <summary>Named styles that FormattingRow handlers hand to rows.</summary>
        <Browsable(False)> Public ReadOnly Property FormatStyles As New GridEXFormatStyleCollection
        <Browsable(False)> Public ReadOnly Property BuiltInTexts As New GridEXBuiltInTexts
        ''' <summary>Drop-down lists for combo columns; the program only clears them.</summary>
        <Browsable(False)> Public ReadOnly Property DropDowns As New List(Of Object)
        Public ReadOnly Property ControlStyle As New GridEXControlStyle
        Public ReadOnly Property EditorsControlStyle As New GridEXControlStyle

        ' Appearance settings the program sets and the property editor shows; this stand-in draws
        ' the grid in one plain way whatever they hold.
        Public Property ThemedAreas As ThemedArea = ThemedArea.None
        Public Property VisualStyle As VisualStyle = VisualStyle.Standard
        Public Property Office2007ColorScheme As Office2007ColorScheme = Office2007ColorScheme.Default
        Public Property Office2007CustomColor As Color = Color.Empty
        Public Property GroupRowVisualStyle As GroupRowVisualStyle = GroupRowVisualStyle.Default
        Public Property HideSelection As HideSelection = HideSelection.Highlight
        Public Property FocusStyle As FocusStyle = FocusStyle.Solid
        Public Property GridLineStyle As GridLineStyle = GridLineStyle.Solid
        Public Property View As View = View.TableView
        Public Property EmptyRows As Boolean
        Public Property RecordNavigator As Boolean
        Public Property ExpandableCards As Boolean
        Public Property CardBorders As Boolean
        Public Property CardHeaders As Boolean
        Public Property ShowEmptyFields As Boolean
        Public Property CardWidth As Integer
        Public Property CardSpacing As Integer
        ''' <summary>
        ''' Whatever this holds, DisplayRow and DisplayIndex always put the new row after the
        ''' records; in the Janus grid TopRow puts it above them.
        ''' </summary>
        Public Property NewRowPosition As NewRowPosition = NewRowPosition.BottomRow
        Public Property NewRowEnterKeyBehavior As NewRowEnterKeyBehavior = NewRowEnterKeyBehavior.AddRowAndMoveToAddedRow
        ''' <summary>
        ''' Only stored: Tab keeps DataGridView's own handling, which moves from cell to cell while
        ''' StandardTab is left at its default; in the Janus grid ControlNavigation sends Tab on to
        ''' the next control.
        ''' </summary>
        Public Property TabKeyBehavior As TabKeyBehavior = TabKeyBehavior.ControlNavigation
        Public Property ColumnSetNavigation As ColumnSetNavigation = ColumnSetNavigation.NextColumn
        Public Property AcceptsEscape As Boolean = True
        Public Property GroupByBoxVisible As Boolean = True
        Public Property ExpandableGroups As InheritableBoolean = InheritableBoolean.Default
        Public Property HideColumnsWhenGrouped As InheritableBoolean = InheritableBoolean.Default
        Public Property GroupMode As GroupMode = GroupMode.Collapsible
        Public Property GroupTotals As GroupTotals = GroupTotals.Never
        Public Property GroupIndent As Integer = 16

#End Region

    End Class

    Public Class GridEXControlStyle
        Public Property ButtonAppearance As ButtonAppearance = ButtonAppearance.Regular
    End Class

    ''' <summary>The texts the grid shows on its own, by name; the program translates them.</summary>
    Public Class GridEXBuiltInTexts
        Private ReadOnly _texts As New Dictionary(Of GridEXBuiltInText, String) From {
            {GridEXBuiltInText.FilterRowInfoText, "Type here to filter the rows"}}

        Default Public Property Item(ByVal name As GridEXBuiltInText) As String
            Get
                Return _texts(name)
            End Get
            Set(ByVal value As String)
                _texts(name) = value
            End Set
        End Property
    End Class

End Namespace
