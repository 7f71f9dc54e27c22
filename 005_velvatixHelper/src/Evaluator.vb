Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Evaluates a formula: numbers, "strings", True and False, the variables that the environment
''' objects hand out (IRINFO.LatCost reads a member of an object variable), brackets, and the
''' operators by ePriority: Or, And, Not, comparisons, &amp;, + -, * /, a trailing % and unary minus.
''' The VB and the C# spellings of the operators (= ==, &lt;&gt; !=, And &amp;&amp;, Or ||, Not !)
''' are both read, whatever the syntax named. Operators work as VB's own do on the values.
''' </summary>
Public Class Evaluator
    ''' <summary>
    ''' Each match must start where the previous one ended (\G), so the tokens cover the formula
    ''' without gaps, and group 1 holds a token without its surrounding spaces. The two-character
    ''' operators come before the single characters, so "&lt;=" is read as one token and not as
    ''' "&lt;" then "=". A dotted name such as IRINFO.LatCost stays one token, and a string token
    ''' keeps its quotes along with any doubled quotes inside it.
    ''' </summary>
    Private Const TokenPattern As String = "\G\s*(\d+(?:\.\d+)?|""(?:[^""]|"""")*""|[A-Za-z_]\w*(?:\.[A-Za-z_]\w*)*|<>|<=|>=|==|!=|&&|\|\||[-+*/%&=<>!()])\s*"
    Private _caseSensitive As Boolean
    ''' <summary>
    ''' The bags are asked in the order they were added, and the first one that returns a variable
    ''' wins.
    ''' </summary>
    Private _environment As New List(Of iVariableBag)
    Private _tokens As List(Of String)
    ''' <summary>
    ''' Parse resets the token list and this cursor, so one Evaluator works through one formula at a
    ''' time.
    ''' </summary>
    Private _pos As Integer

    Public Sub New(ByVal syntax As eParserSyntax, ByVal caseSensitive As Boolean)
        _caseSensitive = caseSensitive
    End Sub

    Public Sub AddEnvironmentFunctions(ByVal bag As iVariableBag)
        _environment.Add(bag)
    End Sub

    Public Sub RemoveEnvironmentFunctions(ByVal bag As iVariableBag)
        _environment.Remove(bag)
    End Sub

    Public Function Parse(ByVal formula As String) As iEvalValue
        _tokens = New List(Of String)
        _pos = 0
        Dim m As Match = Regex.Match(formula, TokenPattern)
        ' Matching stops at the first character that no alternative can read, so consumed then
        ' falls short. For example, with "1 + $" the tokens "1 " and "+ " consume 4 of the 5
        ' characters, and "$" is reported.
        Dim consumed As Integer = 0
        While m.Success
            _tokens.Add(m.Groups(1).Value)
            consumed += m.Length
            m = m.NextMatch
        End While
        If consumed < formula.Length Then Throw New ArgumentException("Cannot read the formula at: " & formula.Substring(consumed))
        Dim result As Object = Expr(ePriority.or)
        ' Tokens left over after a full expression are an error; for example, "1 2" stops after
        ' reading 1.
        If _pos < _tokens.Count Then Throw New ArgumentException("Cannot read the formula at: " & _tokens(_pos))
        Return New EvalVariable(result)
    End Function

    ''' <summary>
    ''' Each level takes its operands from level + 1 and loops left to right, so this relies on
    ''' ePriority listing the levels from or to unaryminus with consecutive values. For example,
    ''' with "1 + 2 * 3" the plusminus level reads 1, sees "+", and its right operand from muldiv
    ''' reads 2 * 3 = 6, giving 7.
    ''' </summary>
    Private Function Expr(ByVal level As ePriority) As Object
        If level = ePriority.unaryminus Then
            If Accept("-") Then Return -Expr(ePriority.unaryminus)
            Return Term()
        End If
        ' Not covers everything at the not level after it, so "Not a = b" negates the whole
        ' comparison.
        If level = ePriority.not AndAlso Accept("NOT", "!") Then Return Not Expr(ePriority.not)
        Dim left As Object = Expr(level + 1)
        Do
            ' Operators are compared upper-cased, so "or" and "Or" read the same; the empty string
            ' at the end of the tokens ends every loop.
            Dim op As String = If(_pos < _tokens.Count, _tokens(_pos).ToUpper, String.Empty)
            Select Case level
                Case ePriority.or : If op <> "OR" AndAlso op <> "ORELSE" AndAlso op <> "||" Then Return left
                Case ePriority.and : If op <> "AND" AndAlso op <> "ANDALSO" AndAlso op <> "&&" Then Return left
                Case ePriority.equality : If Not Regex.IsMatch(op, "^(=|==|<>|!=|<|>|<=|>=)$") Then Return left
                Case ePriority.concat : If op <> "&" Then Return left
                Case ePriority.plusminus : If op <> "+" AndAlso op <> "-" Then Return left
                Case ePriority.muldiv : If op <> "*" AndAlso op <> "/" Then Return left
                ' The % has no right operand and divides what came before it; for example, "50 %"
                ' gives 0.5.
                Case ePriority.percent
                    If op <> "%" Then Return left
                    _pos += 1
                    left = left / 100
                    Continue Do
                Case Else : Return left
            End Select
            _pos += 1
            ' The right operand comes from the next level up, which makes the operators
            ' left-associative: "8 - 2 - 1" gives (8 - 2) - 1 = 5.
            Dim right As Object = Expr(level + 1)
            Select Case op
                ' These are VB's Or and And on Object, so both sides are already evaluated, and on
                ' numbers they work bitwise.
                Case "OR", "ORELSE", "||" : left = left Or right
                Case "AND", "ANDALSO", "&&" : left = left And right
                Case "=", "==" : left = (left = right)
                Case "<>", "!=" : left = (left <> right)
                Case "<" : left = (left < right)
                Case ">" : left = (left > right)
                Case "<=" : left = (left <= right)
                Case ">=" : left = (left >= right)
                Case "&" : left = left & right
                Case "+" : left = left + right
                Case "-" : left = left - right
                Case "*" : left = left * right
                Case "/" : left = left / right
            End Select
        Loop
    End Function

    Private Function Term() As Object
        If _pos >= _tokens.Count Then Throw New ArgumentException("The formula ends too early")
        Dim tok As String = _tokens(_pos)
        _pos += 1
        If tok = "(" Then
            Dim inner As Object = Expr(ePriority.or)
            If Not Accept(")") Then Throw New ArgumentException("A closing bracket is missing")
            Return inner
        End If
        ' Numbers are parsed as Decimal with the invariant culture, so "1.5" reads the same in any
        ' locale.
        If Char.IsDigit(tok(0)) Then Return Decimal.Parse(tok, CultureInfo.InvariantCulture)
        ' The outer quotes are dropped and doubled quotes inside are undoubled, so "say ""hi"""
        ' gives say "hi".
        If tok.StartsWith("""") Then Return tok.Substring(1, tok.Length - 2).Replace("""""", """")
        ' True and False are matched in any case before any variable lookup.
        If tok.ToUpper = "TRUE" OrElse tok.ToUpper = "FALSE" Then Return CBool(tok)
        ' An operator where an operand is expected, as in "* 2", ends up here.
        If Not Char.IsLetter(tok(0)) AndAlso tok(0) <> "_"c Then Throw New ArgumentException("Cannot read the formula at: " & tok)
        ' The first part names a variable, and each part after it reads a property of the value so
        ' far.
        Dim names As String() = tok.Split("."c)
        Dim value As Object = Variable(names(0))
        For i As Integer = 1 To names.Length - 1
            value = CallByName(value, names(i), CallType.Get)
        Next
        Return value
    End Function

    Private Function Variable(ByVal name As String) As Object
        ' When not case-sensitive, the bags are asked for the upper-case name.
        If Not _caseSensitive Then name = name.ToUpper
        For Each bag As iVariableBag In _environment
            Dim v As iEvalValue = bag.GetVariable(name)
            If v IsNot Nothing Then Return v.Value
        Next
        Throw New VariableNotFoundException(name)
    End Function

    Private Function Accept(ByVal ParamArray tokens() As String) As Boolean
        ' Callers pass the upper-case spellings, and the cursor moves only when the token matches.
        If _pos < _tokens.Count AndAlso tokens.Contains(_tokens(_pos).ToUpper) Then
            _pos += 1
            Return True
        End If
        Return False
    End Function
End Class

''' <summary>
''' A value with its type, as the environment objects hand out their variables and as the
''' Evaluator returns its result.
''' </summary>
Public Class EvalVariable
    Implements iEvalValue

    Private _value As Object
    Private _systemType As Type

    Public Event ValueChanged(ByVal Sender As Object, ByVal e As EventArgs) Implements iEvalValue.ValueChanged

    Public Sub New(ByVal value As Object, Optional ByVal systemType As Type = Nothing)
        _value = value
        ' The given type is kept; without one the value's runtime type is used, or Object for
        ' Nothing. For example, New EvalVariable(5D) has the type Decimal.
        _systemType = If(systemType, If(value Is Nothing, GetType(Object), value.GetType))
    End Sub

    Public ReadOnly Property Value() As Object Implements iEvalValue.Value
        Get
            Return _value
        End Get
    End Property

    Public ReadOnly Property SystemType() As Type Implements iEvalValue.SystemType
        Get
            Return _systemType
        End Get
    End Property
End Class
