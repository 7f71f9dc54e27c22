Imports Csla
Imports Csla.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports velvatix.Helper

Namespace SQLBuilder

''' <summary>
''' Represents one column of a stored query definition and turns it into SQL fragments. FormatMe and
''' AgregateMe render the select expression, MyJoinClause emits the joins needed to reach the
''' column's table, and MyWhereClause parses the FilterFrom and FilterTo text into a condition.
''' FormatMyParameter converts each filter value into a SQL literal according to the field type, and
''' each clause builder returns an empty string when isEmpty holds. Rows are loaded through GetField
''' and FetchObject and written back by Insert, Update and DeleteSelf, which act only while the
''' object is dirty; validation rules check the filter text, and the Clone helpers create new child
''' copies used as filters.
''' </summary>
<Serializable()> _
Public Class Field
    Inherits BusinessBase(Of Field)
    Implements IComparable

    ''' <summary>
    ''' Type markers searched for inside the field type: "uni" allows wildcard matching, while "SD"
    ''' and "SP" select smart-date and period conversion of filter values.
    ''' </summary>
    Private Const UNICODE As String = "uni"
    Private Const STR_SD As String = "SD"
    Private Const STR_SP As String = "SP"
    Private _fieldId As Int32
    Private _Code As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _ftype As String = String.Empty
    ''' <summary>
    ''' Substring start and length for the column; both must be above zero for FormatMe to wrap the
    ''' column in SUBSTRING, and both are stored as two digits inside F_TYPE.
    ''' </summary>
    Private _subFieldStart As Integer
    Private _subFieldLen As Integer
    Private _sort As String = String.Empty
    Private _agregate As String = String.Empty
    Private _TreeCode As String = String.Empty
    Private _isFilter As Boolean = False
    ''' <summary>
    ''' Raw filter text; FilterFrom may begin with &lt;ALL&gt;, &lt;&lt;, a comparison operator, *=,
    ''' ^= or be a lone !, each of which MyWhereClause interprets differently.
    ''' </summary>
    Friend _filterFrom As String = String.Empty
    Friend _filterTo As String = String.Empty
    Private _expression As String = String.Empty
    Private _isAddin As Boolean = False
    ''' <summary>
    ''' Set to True only by CloneDrillDownFilter within this class.
    ''' </summary>
    Public _forcedAND As Boolean = False
    ''' <summary>
    ''' Any match of this pattern fails SQLInjectionCheck: a semicolon, a double dash, one of the
    ''' listed keywords followed by whitespace, or a single quote.
    ''' </summary>
    Private Shared UnsafePattern As String = ";|--|SELECT\s|DROP\s|DELETE\s|INSERT\s|UPDATE\s|[']{1}"

    Public ReadOnly Property FieldID() As Int32
        Get
            Return _fieldId
        End Get
    End Property
    Public ReadOnly Property IsFilter() As Boolean
        Get
            Return _isFilter
        End Get
    End Property
    Public ReadOnly Property Code() As String
        Get
            Return _Code
        End Get
    End Property
    ''' <summary>
    ''' Null becomes empty and the value is trimmed, so callers can use Contains on the result
    ''' without a null check.
    ''' </summary>
    Public ReadOnly Property FType() As String
        Get
            If String.IsNullOrEmpty(_ftype) Then
                Return String.Empty
            Else
                Return _ftype.Trim
            End If
        End Get
    End Property
    ''' <summary>
    ''' Setters in this class skip unchanged values, so PropertyHasChanged, which marks the object
    ''' dirty and reruns rules for that property, fires only on real changes.
    ''' </summary>
    Public Property SubFieldStart() As Integer
        Get
            Return _subFieldStart
        End Get
        Set(ByVal value As Integer)
            If _subFieldStart.Equals(value) Then Exit Property
            _subFieldStart = value
            PropertyHasChanged("SubFieldStart")
        End Set
    End Property
    Public Property SubFieldLen() As Integer
        Get
            Return _subFieldLen
        End Get
        Set(ByVal value As Integer)
            If _subFieldLen.Equals(value) Then Exit Property
            _subFieldLen = value
            PropertyHasChanged("SubFieldLen")
        End Set
    End Property
    ''' <summary>
    ''' Falls back to a localized resource string keyed by MyCode when no description is stored; a
    ''' code whose leaf contains * yields an empty key.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            If String.IsNullOrEmpty(_descriptn) Then
                Return velvatix.Helper.SatResourceProxy.ResStr(MyCode)
            Else
                Return _descriptn
            End If
        End Get
    End Property
    Public Property Expression() As String
        Get
            Return _expression
        End Get
        Set(ByVal value As String)
            ' Null becomes empty before the comparison, so assigning Nothing to an empty
            ' expression changes nothing and leaves the object clean.
            value = Nz(value, [String].Empty)
            If _expression.Equals(value) Then Exit Property
            _expression = value
            PropertyHasChanged("Expression")
        End Set
    End Property
    Public Property Sort() As String
        Get
            Return _sort
        End Get
        Set(ByVal value As String)
            value = Nz(value, [String].Empty)
            If _sort.Equals(value) Then Exit Property
            _sort = value
            PropertyHasChanged("Sort")
        End Set
    End Property
    ''' <summary>
    ''' Sort text read as an integer; Nz supplies "0" when the sort is null.
    ''' </summary>
    Public ReadOnly Property Position() As Integer
        Get
            Return CInt(Nz(_sort, CStr(0)))
        End Get
    End Property
    Public Property Agregate() As String
        Get
            Return _agregate
        End Get
        Set(ByVal value As String)
            value = Nz(value, [String].Empty)
            If _agregate.Equals(value) Then Exit Property
            _agregate = value
            PropertyHasChanged("Agregate")
        End Set
    End Property
    Public Property FilterFrom() As String
        Get
            Return _filterFrom
        End Get
        Set(ByVal value As String)
            value = Nz(value, [String].Empty)
            If _filterFrom.Equals(value) Then Exit Property
            _filterFrom = value
            PropertyHasChanged("FilterFrom")
        End Set
    End Property
    Public Property FilterTo() As String
        Get
            Return _filterTo
        End Get
        Set(ByVal value As String)
            value = Nz(value, [String].Empty)
            If _filterTo.Equals(value) Then Exit Property
            _filterTo = value
            PropertyHasChanged("FilterTo")
        End Set
    End Property

    ''' <summary>
    ''' Converts FilterFrom for the database by type, testing period types (SP) first, then smart
    ''' dates (SD), then any type containing Date, which is returned unquoted as yyyy-MM-dd; other
    ''' types return the raw text.
    ''' </summary>
    Public ReadOnly Property FilterFromDBValue() As String
        Get
            If FType.Contains(STR_SP) Then
                Return CStr(SmartPeriod.StringToPeriod(_filterFrom).DBValue)
            ElseIf FType.Contains(STR_SD) Then
                Dim d As New velvatix.Helper.SmartDate(_filterFrom)
                Return CStr(d.DBValue)
            ElseIf FType.MatchesRegExp("Date", False) Then
                Dim d As New velvatix.Helper.SmartDate(_filterFrom)
                Return d.ToString("yyyy-MM-dd")
            Else
                Return _filterFrom
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same conversion as FilterFromDBValue, applied to FilterTo.
    ''' </summary>
    Public ReadOnly Property FilterToDBValue() As String
        Get
            If FType.Contains(STR_SP) Then
                Return CStr(SmartPeriod.StringToPeriod(_filterTo).DBValue)
            ElseIf FType.Contains(STR_SD) Then
                Dim d As New velvatix.Helper.SmartDate(_filterTo)
                Return CStr(d.DBValue)
            ElseIf FType.MatchesRegExp("Date", False) Then
                Dim d As New velvatix.Helper.SmartDate(_filterTo)
                Return d.ToString("yyyy-MM-dd")
            Else
                Return _filterTo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Last segment of the code, or empty if that segment contains a *; used as the resource key
    ''' for Description.
    ''' </summary>
    Public ReadOnly Property MyCode() As String
        Get
            Dim r As String = _Code.Leaf
            If r.Contains("*") Then Return String.Empty
            Return r
        End Get
    End Property
    Friend ReadOnly Property MyParent() As String
        Get
            Return _Code.Parent()
        End Get
    End Property
    ''' <summary>
    ''' Description with whitespace runs replaced by underscores, so "Net Amount" becomes
    ''' "Net_Amount"; empty when the description is blank.
    ''' </summary>
    Friend ReadOnly Property MyAlias() As String
        Get
            If String.IsNullOrEmpty(_descriptn.Trim) Then Return String.Empty
            Return Regex.Replace(_descriptn, "[\s]+", "_")
        End Get
    End Property
    Public ReadOnly Property MyFamily() As String
        Get
            Return _Code.Family()
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _fieldId
    End Function
    ''' <summary>
    ''' Orders by code using VB string comparison; Nothing sorts before any field, and the argument
    ''' is cast to Field directly.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return 1
        End If

        Dim item As Field
        item = DirectCast(obj, Field)

        If Me._Code > item._Code Then
            Return 1
        ElseIf Me._Code = item._Code Then
            Return 0
        ElseIf Me._Code < item._Code Then
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Equality operators delegate to CompareTo, so two fields are equal when their codes match,
    ''' whatever their IDs.
    ''' </summary>
    Public Shared Operator =(ByVal obj1 As Field, ByVal obj2 As Field) As Boolean
        Return obj1.CompareTo(obj2) = 0
    End Operator
    Public Shared Operator <>(ByVal obj1 As Field, ByVal obj2 As Field) As Boolean
        Return obj1.CompareTo(obj2) <> 0
    End Operator

    ''' <summary>
    ''' Replaces the display description and marks the object dirty, except for add-in fields or
    ''' when the text is unchanged.
    ''' </summary>
    Public Sub DecorateDescriptn(ByVal decoText As String)
        If _isAddin Then
            'nothing is changed for add-in 
        ElseIf _descriptn.Equals(Nz(decoText, String.Empty)) Then
            'nothing to change
        Else
            _descriptn = Nz(decoText, String.Empty)
            MarkDirty()
        End If
    End Sub
    ''' <summary>
    ''' Wraps FormatMe in the aggregate; the DISTINCT variants move the keyword inside the
    ''' parentheses, so "DISTINCT SUM" yields SUM(DISTINCT col) while "MAX" yields MAX(col).
    ''' </summary>
    Friend Function AgregateMe() As String
        If String.IsNullOrEmpty(_agregate) Then Return FormatMe()
        Select Case _agregate
            Case "DISTINCT AVG"
                Return String.Format("AVG(DISTINCT {1})", _agregate, FormatMe())
            Case "DISTINCT COUNT"
                Return String.Format("COUNT(DISTINCT {1})", _agregate, FormatMe())
            Case "DISTINCT SUM"
                Return String.Format("SUM(DISTINCT {1})", _agregate, FormatMe())
            Case Else
                Return String.Format("{0}({1})", _agregate, FormatMe())
        End Select
    End Function
    ''' <summary>
    ''' Renders the column through FormatNode. When no aggregate is set and both substring values
    ''' are positive, it wraps the column in SUBSTRING, first converting numeric types (N, SDN or
    ''' SPN prefixes) to trimmed text with LTRIM(STR()). With start 2 and length 3, a text column
    ''' becomes SUBSTRING(col,2,3).
    ''' </summary>
    Friend Function FormatMe() As String
        If isEmpty() Then Return String.Empty
        Dim p As String
        p = _Code.FormatNode
        If _agregate = [String].Empty AndAlso _subFieldStart > 0 AndAlso _subFieldLen > 0 Then
            If _ftype.MatchesRegExp("^N|^SDN|^SPN", False) Then
                p = String.Format("SUBSTRING(LTRIM(STR({0})),{1},{2})", p, _subFieldStart, _subFieldLen)
            Else
                p = String.Format("SUBSTRING({0},{1},{2})", p, _subFieldStart, _subFieldLen)
            End If
        End If
        Return p
    End Function
    ''' <summary>
    ''' Turns one filter value into a SQL literal after removing trailing spaces and every !. The
    ''' type checks run in a fixed order, so an SDN type takes the SD branch before the numeric one,
    ''' and a type containing both SD and Date is treated as a smart date.
    ''' </summary>
    Friend Function FormatMyParameter(ByVal param As String) As String
        If isEmpty() Then Return String.Empty
        param = param.TrimEnd().Replace("!", String.Empty)
        Dim s As String = param
        If String.IsNullOrEmpty(_ftype) Then
            s = "'" & QuoteLiteralText(param) & "'"
            Return s
        End If

        ' Unicode or string types get an N prefix so the literal is read as Unicode text.
        If _ftype.MatchesRegExp("uni|String", True) Then
            s = "N'" & QuoteLiteralText(param) & "'"
            Return s
        End If

        If _ftype.Contains(STR_SD) Then
            Dim d As New velvatix.Helper.SmartDate(param)
            s = CStr(d.DBValue)
            Return s
        End If

        ' Dates are normalized to a quoted yyyy-MM-dd literal, independent of the current culture.
        If _ftype.MatchesRegExp("Date", False) Then
            Dim s1 As String = "'{0}'"
            Dim d As New velvatix.Helper.SmartDate(param)
            s = String.Format(s1, d.ToString("yyyy-MM-dd"))
            Return s
        End If

        If _ftype.Contains(STR_SP) Then
            Dim d As New velvatix.Helper.SmartPeriod(param)
            s = CStr(d.DBValue)
            Return s
        End If

        ' Numeric types stay unquoted only if they parse with the invariant culture, so "12.5"
        ' stays 12.5 while "abc" becomes 'abc'; every other type is quoted.
        If Not _ftype.MatchesRegExp("^N", False) Then
            s = "'" & QuoteLiteralText(param) & "'"
        Else
            s = Nz(param, "0")
            Dim number As Double
            If Not Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
                s = "'" & QuoteLiteralText(s) & "'"
            End If
        End If

        Return s
    End Function

    ''' <summary>
    ''' Doubles single quotes for a SQL literal; the regex treats an existing pair as one match, so
    ''' "O'Brien" becomes "O''Brien" while "O''Brien" stays unchanged.
    ''' </summary>
    Private Shared Function QuoteLiteralText(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return String.Empty
        Return Regex.Replace(value, "'{2}|'", "''")
    End Function

    ''' <summary>
    ''' Walks from the field's family up toward StopAtFamily, prepending a join for each level, so
    ''' the outermost join comes first in the result. RegisteredAliasList records each leaf alias
    ''' already joined and is updated in place, so callers passing the same list for the whole query
    ''' get each table joined only once.
    ''' </summary>
    Friend Function MyJoinClause(ByVal StopAtFamily As String, ByRef RegisteredAliasList As List(Of String)) As String
        If isEmpty() Then Return String.Empty
        Dim CurrentFamily, out As String
        out = String.Empty
        CurrentFamily = MyFamily

        ' The loop runs while StopAtFamily sorts before the current family by string comparison;
        ' each pass moves one level up through Family.
        While StopAtFamily < CurrentFamily
            If Not RegisteredAliasList.Contains(CurrentFamily.Leaf) Then
                out = "  " & Joins.GetJoinClause(CurrentFamily.Parent, CurrentFamily.Leaf) & " " & Environment.NewLine & out
                RegisteredAliasList.Add(CurrentFamily.Leaf)
            End If
            CurrentFamily = CurrentFamily.Family
        End While

        Return out
    End Function

    ''' <summary>
    ''' Handles FilterFrom beginning with &lt;&lt;: a comma list of single values and low..high
    ''' ranges combined with OR. "&lt;&lt;1..5,8" yields ((col BETWEEN 1 AND 5) OR (col = 8)); a
    ''' single item is returned without the outer parentheses.
    ''' </summary>
    Private Function MyWhereClauseMultiRange() As String
        If Not _filterFrom.MatchesRegExp("^<<", False) Then Return String.Empty
        Dim s1 As String = Regex.Replace(_filterFrom, "^<<", [String].Empty)
        Dim s2 As String() = s1.Split(New Char() {","c})
        Dim list As New List(Of String)

        For Each item As String In s2
            If item.MatchesRegExp("\.\.", False) Then
                ' Lookaround matches split the item at the two dots, so "1..5" gives a low value
                ' of "1" and a high value of "5".
                Dim betweenLowValue As String = Regex.Match(item, ".+(?=[\.]{2})").Value
                Dim betweenHighValue As String = Regex.Match(item, "(?<=[\.]{2}).+").Value
                list.Add([String].Format("({0} BETWEEN {1} AND {2})", Me.FormatMe(), FormatMyParameter(betweenLowValue), FormatMyParameter(betweenHighValue)))
            Else
                list.Add([String].Format("({0} = {1})", Me.FormatMe(), FormatMyParameter(item)))
            End If
        Next

        If list.Count > 1 Then
            Return [String].Format("({0})", String.Join(" OR ", list.ToArray))
        ElseIf list.Count = 1 Then
            Return list(0)
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the WHERE condition by testing prefixes in order: &lt;ALL&gt; gives the always-true
    ''' (1=1), &lt;&lt; goes to the multi-range builder, then comparison operators, then wildcards,
    ''' then the ! null test, then equality or BETWEEN. Fields with an expression or without a code
    ''' return empty.
    ''' </summary>
    Friend Function MyWhereClause() As String

        Dim myOp As String
        If isEmpty() Then Return String.Empty
        If Me._filterFrom.MatchesRegExp("^<ALL>", True) Then Return "(1=1)"
        If Me._filterFrom.MatchesRegExp("^<<", False) Then Return MyWhereClauseMultiRange()

        ' Two-character operators are listed before < and >, so ">=10" yields (col >= 10) instead
        ' of splitting off only the >.
        If Me._filterFrom.MatchesRegExp("^<>|^<=|^>=|^<|^>", False) Then
            myOp = Regex.Match(Me._filterFrom, "^<>|^<=|^>=|^<|^>").Value
            Dim opValue As String = Regex.Replace(Me._filterFrom, "^<>|^<=|^>=|^<|^>", "")
            Return [String].Format("({0} {1} {2})", Me.FormatMe(), myOp, FormatMyParameter(opValue))

        ElseIf Regex.IsMatch(_filterFrom, "^[\*][=]|^[\^][=]") Then
            Dim s1 As String = _filterFrom
            s1 = Regex.Replace(s1, "^[\*][=]|^[\^][=]", [String].Empty).Trim()
            If _ftype = [String].Empty OrElse _ftype.Contains(UNICODE) OrElse _ftype = "Strin" Then
                Return [String].Format("({0} Like {1})", Me.FormatMe(), FormatMyParameter(s1))
            Else
                ExceptionThower.BusinessRuleStop("Wildcard is not support for field type:'{0}'", _ftype)
            End If
        End If

        ' A lone ! with no upper bound matches the empty value or NULL; Guid columns compare
        ' against a fixed Guid literal instead.
        If Regex.IsMatch(_filterFrom.TrimEnd(), "^!$") AndAlso String.IsNullOrEmpty(_filterTo.Trim) Then
            If _ftype.MatchesRegExp("Guid", False) Then
                Return [String].Format("({0} = '00000000-0000-0000-0000-000000000000' OR {0} IS NULL)", Me.FormatMe())
            Else
                ' FormatMyParameter removes the ! before building the literal for the field type.
                Return [String].Format("({0} = {1} OR {0} is NULL)", Me.FormatMe, FormatMyParameter(_filterFrom))
            End If

        ElseIf String.IsNullOrEmpty(_filterTo) Then
            Return [String].Format("({0} = {1})", Me.FormatMe, FormatMyParameter(_filterFrom))
        Else
            ' When both bounds are set, the condition is an inclusive BETWEEN.
            Return [String].Format("({0} BETWEEN {1} AND {2})", Me.FormatMe, FormatMyParameter(_filterFrom), FormatMyParameter(_filterTo))
        End If
    End Function
    ''' <summary>
    ''' Equality compares codes only, consistent with CompareTo.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Not TypeOf obj Is Field Then Return False
        Return _Code = CType(obj, Field).Code
    End Function
    Public Overrides Function ToString() As String
        Return _Code
    End Function
    ''' <summary>
    ''' Fields with no code or with an expression produce no SQL from FormatMe, MyJoinClause or
    ''' MyWhereClause, because each of them checks this first.
    ''' </summary>
    Friend Function isEmpty() As Boolean
        If String.IsNullOrEmpty(_Code) Then
            Return True
        ElseIf Me.isExpression Then
            Return True
        End If

        Return False
    End Function
    Public Function isExpression() As Boolean
        If Not String.IsNullOrEmpty(_expression) Then
            Return True
        ElseIf Not String.IsNullOrEmpty(_expression.Trim) Then
            Return True
        End If

        Return False
    End Function
    Public Function isAdhoc() As Boolean
        If _Code.Contains("@") Then
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Clone whose tree code moves one level down through Child; the code itself is kept.
    ''' </summary>
    Public Function MyChild() As Field
        Dim f As Field = Me.Clone
        f._TreeCode = _TreeCode.Child
        Return f
    End Function
    Public Function HasChild() As Boolean
        Return Not String.IsNullOrEmpty(_TreeCode.Trim.Child)
    End Function
    Public ReadOnly Property TreeCode() As String
        Get
            Return _TreeCode
        End Get
    End Property
    ''' <summary>
    ''' Builds one line per broken rule in the form name: description.
    ''' </summary>
    Public Function GetBrokenRuleMessage() As String
        Dim message As String = String.Empty
        For Each rule As Validation.BrokenRule In Me.BrokenRulesCollection
            message &= [String].Format("{0}: {1}{2}", rule.RuleName, rule.Description, Environment.NewLine)
        Next
        Return message
    End Function

    ''' <summary>
    ''' FilterFrom is required only for filter fields; all other fields pass.
    ''' </summary>
    Private Shared Function FilterNotEmpty(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim fld As Field = CType(Target, Field)
        If Not fld._isFilter Then
            Return True
        End If

        Return Validation.CommonRules.StringRequired(Target, e)
    End Function
    ''' <summary>
    ''' Reads the checked property by name, so the same rule serves FilterFrom and FilterTo. Doubled
    ''' quotes are replaced by _ before matching, so "O''Brien" passes while "O'Brien" or "x; DROP
    ''' t" fail with a localized message.
    ''' </summary>
    Private Shared Function SQLInjectionCheck(ByVal Target As Object, ByVal e As Validation.RuleArgs) As Boolean
        Dim sourceString As String = CallByName(Target, e.PropertyName, CallType.Get).ToString
        If String.IsNullOrEmpty(sourceString) Then Return True

        sourceString = Regex.Replace(sourceString, "[']{2}", "_")
        If Regex.IsMatch(sourceString, Field.UnsafePattern, RegexOptions.IgnoreCase) Then
            e.Description = SatResourceProxy.ResStr("Input parameter contain special character, which is not allowed")
            Return False
        End If

        Return True
    End Function

    Private Sub AddSharedCommonRules()
        ' FilterNotEmpty runs with priority 0 on FilterFrom, and the quote and keyword check
        ' applies to both bounds.
        Me.ValidationRules.AddRule(AddressOf FilterNotEmpty, "FilterFrom", 0)
        Me.ValidationRules.AddRule(AddressOf SQLInjectionCheck, "FilterFrom")
        Me.ValidationRules.AddRule(AddressOf SQLInjectionCheck, "FilterTo")
    End Sub
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

    ''' <summary>
    ''' Copy with a new ID, marked new and as a child so the next save inserts it.
    ''' </summary>
    Public Function CloneField(ByVal newID As Integer) As Field
        Dim f As Field = Me.Clone
        f._fieldId = newID
        f.MarkNew()
        f.MarkAsChild()
        Return f
    End Function
    ''' <summary>
    ''' The rules rerun after _isFilter is set, so an empty FilterFrom now breaks FilterNotEmpty on
    ''' the copy.
    ''' </summary>
    Public Function CloneFilter() As Field
        Dim f As Field = Me.Clone
        f._isFilter = True
        f.MarkNew()
        f.MarkAsChild()
        f.ValidationRules.CheckRules()
        Return f
    End Function
    Friend Sub MarkMeAsNew()
        MarkNew()
    End Sub
    Friend Sub IamOld()
        MarkOld()
    End Sub
    ''' <summary>
    ''' Prefixes both the code and the tree code with the parent path: code "A" under "P" becomes
    ''' "P\A".
    ''' </summary>
    Friend Sub AddMeToParent(ByVal ParentCode As String)
        _Code = ParentCode & "\" & _Code
        _TreeCode = ParentCode & "\" & _TreeCode
    End Sub
    ''' <summary>
    ''' Public constructor for fields built in memory. They are marked as child and old, so Insert
    ''' and Update skip them until a property change or MarkMeAsNew makes them dirty.
    ''' </summary>
    Public Sub New(Optional ByVal agregate As String = "", Optional ByVal Code As String = "", Optional ByVal name As String = "", _
                       Optional ByVal FType As String = "", Optional ByVal isAddin As Boolean = False)
        _Code = Code
        _TreeCode = Code
        _descriptn = name
        _isAddin = isAddin
        _agregate = agregate
        _ftype = FType
        MarkAsChild()
        MarkOld()
    End Sub
    ''' <summary>
    ''' Like CloneFilter, but also sets _forcedAND on the copy.
    ''' </summary>
    Public Function CloneDrillDownFilter() As Field
        Dim f As Field = Me.Clone
        f._forcedAND = True
        f._isFilter = True
        f.MarkNew()
        f.MarkAsChild()
        f.ValidationRules.CheckRules()
        Return f
    End Function

    Friend Shared Function NewField(ByVal fieldId As Integer) As Field
        Return New Field(fieldId)
    End Function
    Friend Shared Function GetField(ByVal dr As SafeDataReader) As Field
        Return New Field(dr)
    End Function

#Region " Constructors "
    ''' <summary>
    ''' New field holding only an ID; the rules run before MarkAsChild, and the field stays new, so
    ''' a save inserts it.
    ''' </summary>
    Private Sub New(ByVal fieldId As Int32)
        _fieldId = fieldId
        ValidationRules.CheckRules()
        MarkAsChild()
    End Sub
    Private Sub New(ByVal dr As SafeDataReader)
        MarkAsChild()
        Fetch(dr)
    End Sub
#End Region

#Region " Data Access "
    ''' <summary>
    ''' The field is marked old after loading so an unchanged row is not written back; the rules run
    ''' afterwards so the broken-rule state reflects the stored filter values.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
        MarkOld()
        ValidationRules.CheckRules()
    End Sub
    ''' <summary>
    ''' F_TYPE packs three values and must be at least nine characters long: characters 0-4 hold the
    ''' type, 5-6 the substring start and 7-8 the length. "N    0305" gives type N, start 3 and
    ''' length 5.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)

        _fieldId = dr.GetInt32("QDD_ID")
        _Code = dr.GetString("CODE").Trim
        _TreeCode = _Code
        _descriptn = dr.GetString("DESCRIPTN").Trim
        Dim fullType As String = dr.GetString("F_TYPE")
        _ftype = fullType.Substring(0, 5).Trim
        _subFieldStart = CInt(Nz(Regex.Match(fullType.Substring(5, 2), "[0-9]+").Value.Trim, CStr(0)))
        _subFieldLen = CInt(Nz(Regex.Match(fullType.Substring(7, 2), "[0-9]+").Value.Trim, CStr(0)))
        _sort = dr.GetString("SORTING").Trim
        _agregate = dr.GetString("AGREGATE").Trim
        _expression = dr.GetString("EXPRESSION").Trim
        _isFilter = dr.GetBoolean("IS_FILTER")
        _filterFrom = dr.GetString("FILTER_FROM").Trim
        _filterTo = dr.GetString("FILTER_TO").Trim
    End Sub
    ''' <summary>
    ''' Writes only when dirty and then marks the field old; Update calls the same InsertUpdate
    ''' procedure.
    ''' </summary>
    Friend Sub Insert(ByVal cn As SqlConnection, ByVal parent As QD)
        If Not IsDirty Then Exit Sub
        ExecuteInsert(cn, parent)
        MarkOld()
    End Sub
    Private Sub ExecuteInsert(ByVal cn As SqlConnection, ByVal parent As QD)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_QDD_InsertUpdate"
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand, ByVal parent As QD)
        cm.Parameters.AddWithValue("@DTB", parent._DTB)
        cm.Parameters.AddWithValue("@QD_ID", parent.QdId)
        cm.Parameters.AddWithValue("@QDD_ID", _fieldId)
        cm.Parameters.AddWithValue("@CODE", _Code)
        cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
        _ftype = Nz(_ftype, [String].Empty)
        ' Rebuilds F_TYPE in the layout FetchObject reads: the type passed through FitRight with
        ' width five, then start and length as two digits each, so start 3 and length 5 append
        ' "0305".
        Dim fullType As String = [String].Format("{0}{1:00}{2:00}", _ftype.FitRight(5, " "c), _subFieldStart, _subFieldLen)
        cm.Parameters.AddWithValue("@F_TYPE", fullType)
        cm.Parameters.AddWithValue("@SORTING", _sort)
        cm.Parameters.AddWithValue("@AGREGATE", _agregate)
        cm.Parameters.AddWithValue("@EXPRESSION", _expression)
        cm.Parameters.AddWithValue("@FILTER_FROM", _filterFrom)
        cm.Parameters.AddWithValue("@FILTER_TO", _filterTo)
        cm.Parameters.AddWithValue("@IS_FILTER", _isFilter)
    End Sub

    Friend Sub Update(ByVal cn As SqlConnection, ByVal parent As QD)
        If Not IsDirty Then Exit Sub
        If Me.IsDirty Then
            ExecuteUpdate(cn, parent)
            MarkOld()
        End If
    End Sub
    Private Sub ExecuteUpdate(ByVal cn As SqlConnection, ByVal parent As QD)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_QDD_InsertUpdate"
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Deletion runs only for dirty fields that already exist in the database, since a new field
    ''' has no row. Afterwards the field is marked new, so a later save would insert it again.
    ''' </summary>
    Friend Sub DeleteSelf(ByVal cn As SqlConnection, ByVal parent As QD)
        If Not IsDirty Then Exit Sub
        If IsNew Then Exit Sub
        ExecuteDelete(cn, parent)
        MarkNew()
    End Sub
    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal parent As QD)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_QDD_Delete"
            cm.Parameters.AddWithValue("@DTB", parent._DTB)
            cm.Parameters.AddWithValue("@QD_ID", parent.QdId)
            cm.Parameters.AddWithValue("@QDD_ID", _fieldId)
            cm.ExecuteNonQuery()
        End Using
    End Sub
#End Region

End Class

End Namespace
