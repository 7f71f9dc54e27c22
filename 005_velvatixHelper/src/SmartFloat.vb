''' <summary>
''' 	智能浮点数
''' </summary>
''' <remarks>
''' 	智能浮点数，支持简单的百分比，四则运算
''' </remarks>
<Serializable()> _
Public Structure SmartFloat
    Implements IComparable

#Region " Declarations and Constructors "

    ''' <summary>
    ''' _dec, _decBusinessModule and _format are Shared. Every constructor reloads the first two
    ''' from velvatixContext and sets _format to Nothing. A value from SetDec or SetFormat therefore
    ''' applies to all instances and lasts only until the next SmartFloat is created.
    ''' </summary>
    Private Shared _dec As Integer
    ''' <summary>
    ''' Decimal places used by Float_BusinessValue, just as _dec is used by Float_BaseAmount.
    ''' </summary>
    Private Shared _decBusinessModule As Integer

    ''' <summary>
    ''' Stored unrounded; rounding happens only in the Float_BaseAmount and Float_BusinessValue
    ''' getters.
    ''' </summary>
    Private _float As Decimal
    ''' <summary>
    ''' False in a default structure, which makes Float report Decimal.MinValue, the empty value of
    ''' the default mode.
    ''' </summary>
    Private _initialized As Boolean
    ''' <summary>
    ''' The empty mode in inverted form; its default False means empty is Decimal.MinValue.
    ''' </summary>
    Private _emptyIsMax As Boolean
    Private Shared _format As String

    ''' <summary>
    ''' Constructor for an empty object.
    ''' </summary>
    Public Sub New(ByVal emptyIsMin As Boolean)
        ' Creates an empty value: True stores Decimal.MinValue, False stores Decimal.MaxValue.
        _dec = velvatix.Helper.Context.velvatixContext.DecimalPlaces
        _decBusinessModule = velvatix.Helper.Context.velvatixContext.DecimalPlaces_Business
        _format = Nothing
        _emptyIsMax = Not emptyIsMin
        _initialized = False
        _float = Decimal.MinValue

        If _emptyIsMax Then
            Me.Float = Decimal.MaxValue
        Else
            Me.Float = Decimal.MinValue
        End If
    End Sub

    ''' <summary>
    ''' Min mode, so passing Decimal.MinValue here yields an empty value.
    ''' </summary>
    Public Sub New(ByVal value As Decimal)
        _dec = velvatix.Helper.Context.velvatixContext.DecimalPlaces
        _decBusinessModule = velvatix.Helper.Context.velvatixContext.DecimalPlaces_Business
        _format = Nothing
        _emptyIsMax = False
        _format = Nothing
        _initialized = False
        _float = Decimal.MinValue

        Me.Float = value
    End Sub

    Public Sub New(ByVal value As Decimal, ByVal emptyIsMin As Boolean)
        _dec = velvatix.Helper.Context.velvatixContext.DecimalPlaces
        _decBusinessModule = velvatix.Helper.Context.velvatixContext.DecimalPlaces_Business
        _format = Nothing
        _emptyIsMax = Not emptyIsMin
        _format = Nothing
        _initialized = False
        _float = Decimal.MinValue

        Me.Float = value
    End Sub

    ''' <summary>
    ''' Parses through StringToFloat, which raises ArgumentException on text it cannot read. Empty
    ''' text gives 0, a real value rather than the empty sentinel.
    ''' </summary>
    Public Sub New(ByVal value As String)
        _dec = velvatix.Helper.Context.velvatixContext.DecimalPlaces
        _decBusinessModule = velvatix.Helper.Context.velvatixContext.DecimalPlaces_Business
        _format = Nothing
        _emptyIsMax = False
        _format = Nothing
        _initialized = True
        _float = Decimal.MinValue

        Me.Text = value
    End Sub

    Public Sub New(ByVal value As String, ByVal emptyIsMin As Boolean)
        _dec = velvatix.Helper.Context.velvatixContext.DecimalPlaces
        _decBusinessModule = velvatix.Helper.Context.velvatixContext.DecimalPlaces_Business
        _format = Nothing
        _emptyIsMax = Not emptyIsMin
        _format = Nothing
        _initialized = True
        _float = Decimal.MinValue

        Me.Text = value
    End Sub

#End Region

#Region " Properties Text "

    ''' <summary>
    ''' Because _format is Shared, setting it changes every SmartFloat. Reading it with no format
    ''' set loads FormatStr_FinanceAmount from velvatixContext.
    ''' </summary>
    Public Property FormatString() As String
        Get
            ' instance-specific format string
            If _format Is Nothing Then
                _format = velvatix.Helper.Context.velvatixContext.FormatStr_FinanceAmount
            End If

            Return _format
        End Get

        Set(ByVal value As String)
            _format = value
        End Set
    End Property

    ''' <summary>
    ''' Reading gives "" for the sentinel of this instance's mode. Writing accepts anything
    ''' StringToFloat does, expressions included, and stores the computed number.
    ''' </summary>
    Public Property Text() As String
        Get
            Return FloatToString(Me.Float, Me.FormatString, Not _emptyIsMax)
        End Get

        Set(ByVal value As String)
            Me.Float = StringToFloat(value, Not _emptyIsMax)
        End Set
    End Property

    Public Shared Sub SetFormat(ByVal format As String)
        _format = format
    End Sub

    ''' <summary>
    ''' Read by Float_BaseAmount when it rounds.
    ''' </summary>
    Public Shared Sub SetDec(ByVal dec As Integer)
        _dec = dec
    End Sub

    ''' <summary>
    ''' An uninitialized structure reports Decimal.MinValue, which is empty in the default mode.
    ''' </summary>
    Public Property [Float]() As Decimal
        Get
            If Not _initialized Then
                _float = Decimal.MinValue
                _initialized = True
            End If

            Return _float
        End Get
        Set(ByVal value As Decimal)
            _float = value
            _initialized = True
        End Set
    End Property

    ''' <summary>
    ''' Rounds to _dec places with Decimal.Round's default to-even rule, so with 2 places 1.005
    ''' gives 1.00 and 1.015 gives 1.02. The setter stores the value unrounded, just like Float.
    ''' </summary>
    Public Property Float_BaseAmount() As Decimal
        Get
            If Not _initialized Then
                _float = Decimal.MinValue
                _initialized = True
            End If

            Return Decimal.Round(_float, _dec)
        End Get
        Set(ByVal value As Decimal)
            _float = value
            _initialized = True
        End Set
    End Property

    ''' <summary>
    ''' Same as Float_BaseAmount, but rounded to _decBusinessModule places.
    ''' </summary>
    Public Property Float_BusinessValue() As Decimal
        Get
            If Not _initialized Then
                _float = Decimal.MinValue
                _initialized = True
            End If

            Return Decimal.Round(_float, _decBusinessModule)
        End Get
        Set(ByVal value As Decimal)
            _float = value
            _initialized = True
        End Set
    End Property

#Region " Common Functions to Return as Other Types "

    ''' <summary>
    ''' Same text as Text: an empty string for the sentinel, otherwise the value formatted with the
    ''' shared FormatString.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Text
    End Function

    ''' <summary>
    ''' Two empty values are equal whatever their modes, and a Decimal is compared with the raw
    ''' stored value. A String is parsed by StringToFloat, so unreadable text raises
    ''' ArgumentException out of Equals and out of the = and &lt;&gt; operators, and "" equals 0
    ''' rather than an empty value.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If TypeOf obj Is SmartFloat Then
            ' override equality operator for SmartFloat objects
            Dim value As SmartFloat = DirectCast(obj, SmartFloat)
            If Me.IsEmpty AndAlso value.IsEmpty Then Return True
            Return Me.Float.Equals(value.Float)

        ElseIf TypeOf obj Is Decimal Then
            ' override equality operator for Decimal objects
            Return Me.Float.Equals(CDec(obj))

        ElseIf TypeOf obj Is String Then
            ' override equality operator for strings
            Return Me.CompareTo(obj.ToString()) = 0
        End If

        ' no more overrides - not equal by definition
        Return False
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Both empty sentinels share one hash, since an empty value equals the other empty value.
        If Me.IsEmpty Then Return Decimal.MinValue.GetHashCode
        Return Me.Float.GetHashCode
    End Function

    ''' <summary>
    ''' Gives DBNull when empty, otherwise the unrounded Decimal.
    ''' </summary>
    Public ReadOnly Property DBValue() As Object
        Get
            If Me.IsEmpty Then
                Return DBNull.Value
            Else
                Return Me.Float
            End If
        End Get
    End Property

#End Region

#End Region

#Region " Properties Others "

    ''' <summary>
    ''' Only the sentinel of this instance's mode counts, so a max-mode value holding
    ''' Decimal.MinValue is not empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If _emptyIsMax Then
                Return Me.Float.Equals(Decimal.MaxValue)
            Else
                Return Me.Float.Equals(Decimal.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property EmptyIsMin() As Boolean
        Get
            Return Not _emptyIsMax
        End Get
    End Property

#End Region

#Region " Parse from string "

    Public Shared Overloads Function Parse(ByVal value As String) As SmartFloat
        Return New SmartFloat(value)
    End Function

    Public Shared Overloads Function Parse(ByVal value As String, ByVal emptyIsMin As Boolean) As SmartFloat
        Return New SmartFloat(value, emptyIsMin)
    End Function

#End Region

#Region " String to Float "

    ''' <summary>
    ''' Passes True for the mode argument.
    ''' </summary>
    Public Shared Function StringToFloat(ByVal value As String) As Decimal
        Return StringToFloat(value, True)
    End Function

    ''' <summary>
    ''' Tries these steps in order: a plain Decimal parse with the current culture; blank text
    ''' giving 0; a lone '-', ',' or '.' giving 0; and last, Evaluator with VB syntax, whose result
    ''' must itself parse as Decimal. Anything else, including a Nothing input that fails at Trim,
    ''' raises ArgumentException with the ERRORNUMBER resource text.
    ''' </summary>
    Public Shared Function StringToFloat(ByVal value As String, ByVal emptyIsMin As Boolean) As Decimal
        Dim result As Decimal

        Try
            If Decimal.TryParse(value, result) Then Return result

            If String.IsNullOrEmpty(value.Trim) Then
                Return 0
            End If

            If value.MatchesRegExp("^[-,\.]$", False) Then
                Return 0
            End If

            Dim eval As Evaluator = New Evaluator(eParserSyntax.Vb, False)
            ' The evaluator's Value is read back through Decimal.TryParse, so a non-numeric result
            ' falls through to the final throw.
            If Decimal.TryParse(eval.Parse(value).Value, result) Then Return result

        Catch ex As Exception
            ' The original exception is dropped; callers only ever see this ArgumentException.
            Throw New ArgumentException(SatResourceProxy.ResStr("ERRORNUMBER"))
        End Try

        Throw New ArgumentException(SatResourceProxy.ResStr("ERRORNUMBER"))
    End Function

    Public Shared Function FloatToString(ByVal value As Decimal, ByVal formatString As String) As String
        Return FloatToString(value, formatString, True)
    End Function

    ''' <summary>
    ''' Only the sentinel of the given mode prints as "". The value is formatted as a Double, so
    ''' digits beyond Double precision are lost from the text, and adding 0.0 turns a negative zero
    ''' into positive zero.
    ''' </summary>
    Public Shared Function FloatToString(ByVal value As Decimal, ByVal formatString As String, ByVal emptyIsMin As Boolean) As String
        If emptyIsMin AndAlso value = Decimal.MinValue Then Return String.Empty
        If Not emptyIsMin AndAlso value = Decimal.MaxValue Then Return String.Empty

        Return String.Format("{0:" & formatString & "}", Convert.ToDouble(value) + 0.0#)
    End Function

#End Region

#Region " IComparable Interface "

    ''' <summary>
    ''' Two empty values compare as 0 whatever their modes. Otherwise the raw values are compared,
    ''' so an empty min-mode value sorts before all numbers and an empty max-mode value after all of
    ''' them.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal value As SmartFloat) As Integer
        If Me.IsEmpty AndAlso value.IsEmpty Then Return 0

        Return _float.CompareTo(value.Float)
    End Function

    ''' <summary>
    ''' Private, so this entry is reachable only through IComparable; any type other than SmartFloat
    ''' raises ArgumentException.
    ''' </summary>
    Private Overloads Function ICompare(ByVal value As Object) As Integer Implements IComparable.CompareTo
        If TypeOf value Is SmartFloat Then Return CompareTo(CType(value, SmartFloat))
        Throw New ArgumentException(SatResourceProxy.ResStr("ERRORCOMPARE"))
    End Function

    ''' <summary>
    ''' The text is parsed by StringToFloat and may raise ArgumentException.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal value As String) As Integer
        Return Me.Float.CompareTo(StringToFloat(value, Not _emptyIsMax))
    End Function

    Public Overloads Function CompareTo(ByVal value As Decimal) As Integer
        Return Me.Float.CompareTo(value)
    End Function

    ''' <summary>
    ''' An empty value comes back unchanged; otherwise Decimal.Add raises OverflowException past the
    ''' Decimal range.
    ''' </summary>
    Public Overloads Function Add(ByVal value As Decimal) As Decimal
        If Me.IsEmpty Then
            Return Me.Float
        Else
            ' The sum keeps full Decimal precision.
            Return Decimal.Add(Me.Float, value)
        End If
    End Function

    ''' <summary>
    ''' An empty value returns its sentinel unchanged, so subtraction never moves it.
    ''' </summary>
    Public Overloads Function Subtract(ByVal value As Decimal) As Decimal
        If Me.IsEmpty Then
            Return Me.Float
        Else
            Return Decimal.Subtract(Me.Float, value)
        End If
    End Function

#End Region

#Region " Operators "

    ' equality overloads
    Public Overloads Shared Operator =(ByVal obj1 As SmartFloat, ByVal obj2 As SmartFloat) As Boolean
        ' The equality operators delegate to Equals and share its rules for empty values and text.
        Return obj1.Equals(obj2)
    End Operator

    Public Overloads Shared Operator <>(ByVal obj1 As SmartFloat, ByVal obj2 As SmartFloat) As Boolean
        Return Not obj1.Equals(obj2)
    End Operator

    Public Overloads Shared Operator =(ByVal obj1 As SmartFloat, ByVal obj2 As Decimal) As Boolean
        Return obj1.Equals(obj2)
    End Operator

    Public Overloads Shared Operator <>(ByVal obj1 As SmartFloat, ByVal obj2 As Decimal) As Boolean
        Return Not obj1.Equals(obj2)
    End Operator

    Public Overloads Shared Operator =(ByVal obj1 As SmartFloat, ByVal obj2 As String) As Boolean
        Return obj1.Equals(obj2)
    End Operator

    Public Overloads Shared Operator <>(ByVal obj1 As SmartFloat, ByVal obj2 As String) As Boolean
        Return Not obj1.Equals(obj2)
    End Operator

    ' Addition operator overloads
    Public Overloads Shared Operator +(ByVal start As SmartFloat, ByVal span As Decimal) As SmartFloat
        ' Rebuilds with the start's mode; because Add returns an empty start unchanged, the result
        ' stays empty.
        Return New SmartFloat(start.Add(span), start.EmptyIsMin)
    End Operator

    ' Subtraction operator overloads
    Public Overloads Shared Operator -(ByVal start As SmartFloat, ByVal span As Decimal) As SmartFloat
        ' As with addition, an empty start gives an empty result in the same mode.
        Return New SmartFloat(start.Subtract(span), start.EmptyIsMin)
    End Operator

    Public Overloads Shared Operator -(ByVal start As SmartFloat, ByVal finish As SmartFloat) As Decimal
        ' The result is a plain Decimal. An empty start yields its own sentinel; an empty finish
        ' subtracts nothing.
        Return start.Subtract(If(finish.IsEmpty, 0D, finish.Float))
    End Operator

    ' comparison operator overloads
    Public Overloads Shared Operator >(ByVal obj1 As SmartFloat, ByVal obj2 As SmartFloat) As Boolean
        ' The ordering operators delegate to the CompareTo overload for the right-hand type; a
        ' String operand is parsed and may raise ArgumentException.
        Return obj1.CompareTo(obj2) > 0
    End Operator

    Public Overloads Shared Operator <(ByVal obj1 As SmartFloat, ByVal obj2 As SmartFloat) As Boolean
        Return obj1.CompareTo(obj2) < 0
    End Operator

    Public Overloads Shared Operator >(ByVal obj1 As SmartFloat, ByVal obj2 As Decimal) As Boolean
        Return obj1.CompareTo(obj2) > 0
    End Operator

    Public Overloads Shared Operator <(ByVal obj1 As SmartFloat, ByVal obj2 As Decimal) As Boolean
        Return obj1.CompareTo(obj2) < 0
    End Operator

    Public Overloads Shared Operator >(ByVal obj1 As SmartFloat, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) > 0
    End Operator

    Public Overloads Shared Operator <(ByVal obj1 As SmartFloat, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) < 0
    End Operator

    Public Overloads Shared Operator >=(ByVal obj1 As SmartFloat, ByVal obj2 As SmartFloat) As Boolean
        Return obj1.CompareTo(obj2) >= 0
    End Operator

    Public Overloads Shared Operator <=(ByVal obj1 As SmartFloat, ByVal obj2 As SmartFloat) As Boolean
        Return obj1.CompareTo(obj2) <= 0
    End Operator

    Public Overloads Shared Operator >=(ByVal obj1 As SmartFloat, ByVal obj2 As Decimal) As Boolean
        Return obj1.CompareTo(obj2) >= 0
    End Operator

    Public Overloads Shared Operator <=(ByVal obj1 As SmartFloat, ByVal obj2 As Decimal) As Boolean
        Return obj1.CompareTo(obj2) <= 0
    End Operator

    Public Overloads Shared Operator >=(ByVal obj1 As SmartFloat, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) >= 0
    End Operator

    Public Overloads Shared Operator <=(ByVal obj1 As SmartFloat, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) <= 0
    End Operator

#End Region

End Structure
