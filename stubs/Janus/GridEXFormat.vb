' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX): format styles, format conditions,
' filter conditions and stored filters. Written from the program's callers.
Imports System.ComponentModel
Imports System.Globalization

Namespace Janus.Windows.GridEX

    ''' <summary>Colours and font settings laid over a cell; empty values leave the cell as it is.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class GridEXFormatStyle
        Public Property Key As String = String.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property FontName As String = String.Empty
        Public Property FontSize As Single
        Public Property FontBold As TriState = TriState.Empty
        Public Property FontItalic As TriState = TriState.Empty
        Public Property FontStrikeout As TriState = TriState.Empty
        Public Property FontUnderline As TriState = TriState.Empty

        Public Sub Reset()
            BackColor = Color.Empty : ForeColor = Color.Empty : Font = Nothing
            FontName = String.Empty : FontSize = 0
            FontBold = TriState.Empty : FontItalic = TriState.Empty
            FontStrikeout = TriState.Empty : FontUnderline = TriState.Empty
        End Sub

        ''' <summary>Lays the set values of this style over a Windows Forms cell style.</summary>
        Friend Sub ApplyTo(ByVal cs As DataGridViewCellStyle, ByVal fonts As Dictionary(Of String, Font))
            If Not BackColor.IsEmpty Then cs.BackColor = BackColor
            If Not ForeColor.IsEmpty Then cs.ForeColor = ForeColor
            Dim f As Font = If(Font, cs.Font)
            If f Is Nothing Then Return
            Dim name As String = If(String.IsNullOrEmpty(FontName), f.Name, FontName)
            Dim size As Single = If(FontSize > 0, FontSize, f.Size)
            Dim st As FontStyle = f.Style
            st = Flag(st, FontStyle.Bold, FontBold) : st = Flag(st, FontStyle.Italic, FontItalic)
            st = Flag(st, FontStyle.Strikeout, FontStrikeout) : st = Flag(st, FontStyle.Underline, FontUnderline)
            If name = f.Name AndAlso size = f.Size AndAlso st = f.Style Then
                cs.Font = f
                Return
            End If
            Dim key As String = name & "|" & size & "|" & CInt(st)
            If Not fonts.ContainsKey(key) Then fonts(key) = New Font(name, size, st)
            cs.Font = fonts(key)
        End Sub

        Private Shared Function Flag(ByVal st As FontStyle, ByVal bit As FontStyle, ByVal v As TriState) As FontStyle
            If v = TriState.Empty Then Return st
            ' A Boolean True stored here arrives as -1, so anything but False and Empty sets the bit.
            Return If(v = TriState.False, st And Not bit, st Or bit)
        End Function
    End Class

    ''' <summary>A test of one column's value against one or two values, joined with other tests.</summary>
    Public Class GridEXFilterCondition
        Public Property Column As GridEXColumn
        Public Property ConditionOperator As ConditionOperator
        Public Property Value1 As Object
        Public Property Value2 As Object
        Public Property LogicalOperator As LogicalOperator = LogicalOperator.And
        Public ReadOnly Property Conditions As New List(Of GridEXFilterCondition)

        Public Sub New()
        End Sub

        Public Sub New(ByVal column As GridEXColumn, ByVal conditionOperator As ConditionOperator, ByVal value1 As Object, Optional ByVal value2 As Object = Nothing)
            Me.Column = column
            Me.ConditionOperator = conditionOperator
            Me.Value1 = value1
            Me.Value2 = value2
        End Sub

        Public Sub AddCondition(ByVal logicalOperator As LogicalOperator, ByVal condition As GridEXFilterCondition)
            condition.LogicalOperator = logicalOperator
            Conditions.Add(condition)
        End Sub

        Public Function Clone() As GridEXFilterCondition
            Dim c As New GridEXFilterCondition(Column, ConditionOperator, Value1, Value2) With {.LogicalOperator = LogicalOperator}
            For Each child As GridEXFilterCondition In Conditions
                c.Conditions.Add(child.Clone())
            Next
            Return c
        End Function

        ''' <summary>True when the row passes: its own test, then each added one joined by And or Or.</summary>
        Friend Function Evaluate(ByVal row As GridEXRow) As Boolean
            Dim result As Boolean = Column Is Nothing OrElse Test(row.Cells(Column).Value, ConditionOperator, Value1, Value2)
            For Each child As GridEXFilterCondition In Conditions
                If child.LogicalOperator = LogicalOperator.Or Then
                    result = result OrElse child.Evaluate(row)
                Else
                    result = result AndAlso child.Evaluate(row)
                End If
            Next
            Return result
        End Function

        Friend Shared Function Test(ByVal value As Object, ByVal op As ConditionOperator, ByVal v1 As Object, ByVal v2 As Object) As Boolean
            Dim isNull As Boolean = value Is Nothing OrElse IsDBNull(value)
            Dim text As String = If(isNull, String.Empty, value.ToString())
            Dim s1 As String = If(v1 Is Nothing, String.Empty, v1.ToString())
            Select Case op
                Case ConditionOperator.IsNull : Return isNull
                Case ConditionOperator.NotIsNull : Return Not isNull
                Case ConditionOperator.IsEmpty : Return text.Length = 0
                Case ConditionOperator.NotIsEmpty : Return text.Length > 0
                Case ConditionOperator.Contains : Return text.IndexOf(s1, StringComparison.CurrentCultureIgnoreCase) >= 0
                Case ConditionOperator.NotContains : Return text.IndexOf(s1, StringComparison.CurrentCultureIgnoreCase) < 0
                Case ConditionOperator.BeginsWith : Return text.StartsWith(s1, StringComparison.CurrentCultureIgnoreCase)
                Case ConditionOperator.EndsWith : Return text.EndsWith(s1, StringComparison.CurrentCultureIgnoreCase)
                Case ConditionOperator.In, ConditionOperator.NotIn
                    Dim found As Boolean = Not isNull AndAlso s1.Split(","c).Any(Function(p) Compare(value, p.Trim()) = 0)
                    Return found = (op = ConditionOperator.In)
                Case ConditionOperator.NotEqual : Return isNull OrElse Compare(value, v1) <> 0
            End Select
            If isNull Then Return False
            Select Case op
                Case ConditionOperator.Equal : Return Compare(value, v1) = 0
                Case ConditionOperator.GreaterThan : Return Compare(value, v1) > 0
                Case ConditionOperator.GreaterThanOrEqualTo : Return Compare(value, v1) >= 0
                Case ConditionOperator.LessThan : Return Compare(value, v1) < 0
                Case ConditionOperator.LessThanOrEqualTo : Return Compare(value, v1) <= 0
                Case ConditionOperator.Between : Return Compare(value, v1) >= 0 AndAlso Compare(value, v2) <= 0
                Case ConditionOperator.NotBetween : Return Compare(value, v1) < 0 OrElse Compare(value, v2) > 0
            End Select
            Return False
        End Function

        ''' <summary>Compares a cell value with a condition value taken in the cell's own type when it converts, else as text.</summary>
        Friend Shared Function Compare(ByVal value As Object, ByVal other As Object) As Integer
            If other Is Nothing OrElse IsDBNull(other) Then Return 1
            Try
                Dim o As Object = If(TypeOf other Is String AndAlso Not TypeOf value Is String,
                                     TypeDescriptor.GetConverter(value.GetType()).ConvertFromString(Nothing, CultureInfo.CurrentCulture, CStr(other)),
                                     Convert.ChangeType(other, value.GetType(), CultureInfo.CurrentCulture))
                Return Comparer.Default.Compare(value, o)
            Catch ex As Exception
                Return String.Compare(value.ToString(), other.ToString(), StringComparison.CurrentCultureIgnoreCase)
            End Try
        End Function
    End Class

    ''' <summary>A condition whose format style is laid over the rows (or one column's cells) it matches.</summary>
    Public Class GridEXFormatCondition
        Inherits GridEXFilterCondition

        Public Property Key As String = String.Empty
        Public Property FormatStyle As New GridEXFormatStyle
        ''' <summary>When set, only this column's cells take the style; otherwise the whole row.</summary>
        Public Property TargetColumn As GridEXColumn

        Public Sub New()
        End Sub

        Public Sub New(ByVal column As GridEXColumn, ByVal conditionOperator As ConditionOperator, ByVal value1 As Object, Optional ByVal value2 As Object = Nothing)
            MyBase.New(column, conditionOperator, value1, value2)
        End Sub
    End Class

    Public Class GridEXStoredFilter
        Public Property Key As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property Tag As Object
        Public Property FilterCondition As GridEXFilterCondition
    End Class

    Public Class GridEXStoredFilterCollection
        Inherits ObjectModel.Collection(Of GridEXStoredFilter)

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As GridEXStoredFilter
            Get
                Return Me.FirstOrDefault(Function(f) f.Key = key)
            End Get
        End Property
    End Class

    Public Class GridEXFormatStyleCollection
        Inherits ObjectModel.Collection(Of GridEXFormatStyle)

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As GridEXFormatStyle
            Get
                Return Me.FirstOrDefault(Function(f) f.Key = key)
            End Get
        End Property
    End Class

    ''' <summary>The format conditions of a table; a change repaints the grid.</summary>
    Public Class GridEXFormatConditionCollection
        Inherits ObjectModel.Collection(Of GridEXFormatCondition)

        Private ReadOnly _table As GridEXTable

        Friend Sub New(ByVal table As GridEXTable)
            _table = table
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As GridEXFormatCondition)
            MyBase.InsertItem(index, item)
            _table.Repaint()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            _table.Repaint()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _table.Repaint()
        End Sub
    End Class

End Namespace
