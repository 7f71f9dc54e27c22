' Stand-in for SQL Server: turns one T-SQL statement or expression into SQLite text. Only what
' the program and its database scripts use is translated: bracketed names, dbo. prefixes, N'',
' TOP n, string +, the T-SQL functions (a SUBSTRING compares as T-SQL text does, trailing blanks
' aside), catalog names, DELETE without FROM and UPDATE ... FROM.

Public Class Translator
    ''' <summary>Variables (lower case, with @) that the text binds as parameters.</summary>
    Public ReadOnly Used As New HashSet(Of String)
    Private ReadOnly _isTextVar As Func(Of String, Boolean)

    ' Words that end an operand chain, so that "+" is looked at between them only.
    Private Shared ReadOnly ChainEnds As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "AND", "OR", "NOT", "WHERE", "SELECT", "FROM", "ON", "AS", "IN", "LIKE", "WHEN", "THEN", "ELSE", "END", "CASE", "BETWEEN",
        "IS", "SET", "ORDER", "GROUP", "BY", "HAVING", "VALUES", "JOIN", "LEFT", "RIGHT", "INNER", "OUTER", "UNION", "ALL", "DISTINCT",
        "EXISTS", "INTO", "UPDATE", "DELETE", "INSERT", ",", "=", "<>", "<", ">", "<=", ">=", "!=", ";", "ASC", "DESC", "TOP"}

    ' Functions whose result is text, so that "+" next to them joins strings.
    Private Shared ReadOnly TextFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "LEFT", "RIGHT", "SUBSTRING", "LTRIM", "RTRIM", "REPLACE", "STR", "SPACE"}

    ' T-SQL functions handed to tsql('NAME', ...).
    Private Shared ReadOnly OwnFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "LEN", "LEFT", "RIGHT", "NEWID", "STR", "SPACE"}

    Public Sub New(ByVal isTextVar As Func(Of String, Boolean))
        _isTextVar = isTextVar
    End Sub

    Public Function Translate(ByVal tokens As List(Of Token)) As String
        Dim t As List(Of Token) = Statement(tokens)
        Return String.Join(" ", Range(t, 0, t.Count))
    End Function

    ''' <summary>Statement-level changes: DELETE t → DELETE FROM t, and UPDATE ... FROM joined to the target.</summary>
    Private Function Statement(ByVal tokens As List(Of Token)) As List(Of Token)
        Dim t As New List(Of Token)(tokens)
        If t.Count = 0 Then Return t
        If t(0).Is_("DELETE") AndAlso t.Count > 1 AndAlso Not t(1).Is_("FROM") Then
            t.Insert(1, New Token(TokenKind.Word, "FROM"))
        ElseIf t(0).Is_("UPDATE") Then
            UpdateFrom(t)
        End If
        Return t
    End Function

    ''' <summary>T-SQL's UPDATE target SET ... FROM src JOIN target alias ON cond WHERE w names the target
    ''' again in FROM; SQLite takes UPDATE target AS alias SET ... FROM src WHERE (cond) AND (w).
    ''' An UPDATE of an alias updates the aliased table the same way.</summary>
    Private Sub UpdateFrom(ByVal t As List(Of Token))
        Dim from As Integer = TopLevelIndex(t, 2, "FROM")
        If from < 0 Then Return
        Dim where As Integer = TopLevelIndex(t, from, "WHERE")
        Dim stop_ As Integer = If(where < 0, t.Count, where)
        Dim target As String = TableName(t, 1)
        For i As Integer = from + 1 To stop_ - 1
            If Not t(i).Is_("JOIN") Then Continue For
            Dim name As String = TableName(t, i + 1)
            Dim j As Integer = i + If(t(i + 2).Is_("."), 4, 2)
            If t(j).Is_("AS") Then j += 1
            Dim alias_ As String = t(j).Text
            If Not (String.Equals(name, target, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(alias_, target, StringComparison.OrdinalIgnoreCase)) OrElse Not t(j + 1).Is_("ON") Then Continue For
            ' The join starts at its LEFT/INNER/OUTER words and its condition runs to the next join.
            Dim joinStart As Integer = i
            While t(joinStart - 1).Is_("LEFT", "RIGHT", "INNER", "OUTER", "FULL")
                joinStart -= 1
            End While
            Dim condEnd As Integer = j + 2
            Dim depth As Integer = 0
            While condEnd < stop_ AndAlso Not (depth = 0 AndAlso t(condEnd).Is_("JOIN", "LEFT", "RIGHT", "INNER", "FULL", "CROSS"))
                If t(condEnd).Is_("(") Then depth += 1
                If t(condEnd).Is_(")") Then depth -= 1
                condEnd += 1
            End While
            Dim condition As New List(Of Token) From {New Token(TokenKind.Sym, "(")}
            condition.AddRange(t.GetRange(j + 2, condEnd - j - 2))
            condition.Add(New Token(TokenKind.Sym, ")"))
            If where < 0 Then
                t.Add(New Token(TokenKind.Word, "WHERE"))
                t.AddRange(condition)
            Else
                condition.Add(New Token(TokenKind.Word, "AND"))
                t.InsertRange(where + 1, condition)
            End If
            t.RemoveRange(joinStart, condEnd - joinStart)
            Dim targetEnd As Integer = If(t(2).Is_("."), 4, 2)
            t.RemoveRange(1, targetEnd - 1)
            t.InsertRange(1, {New Token(TokenKind.Name, name), New Token(TokenKind.Word, "AS"), New Token(TokenKind.Name, alias_)})
            Return
        Next
    End Sub

    ''' <summary>The table named at i (with or without its dbo. prefix), or Nothing.</summary>
    Private Shared Function TableName(ByVal t As List(Of Token), ByVal i As Integer) As String
        If i >= t.Count OrElse (t(i).Kind <> TokenKind.Word AndAlso t(i).Kind <> TokenKind.Name) OrElse ChainEnds.Contains(t(i).Text) Then Return Nothing
        If i + 2 < t.Count AndAlso t(i + 1).Is_(".") AndAlso t(i).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then Return t(i + 2).Text
        If i > 0 AndAlso t(i - 1).Is_(".") Then Return Nothing
        Return t(i).Text
    End Function

    ''' <summary>Index of a keyword outside parentheses, from a start, or -1.</summary>
    Public Shared Function TopLevelIndex(ByVal t As List(Of Token), ByVal start As Integer, ByVal word As String) As Integer
        Dim depth As Integer = 0
        For i As Integer = start To t.Count - 1
            If t(i).Is_("(") Then depth += 1
            If t(i).Is_(")") Then depth -= 1
            If depth = 0 AndAlso t(i).Is_(word) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Index of the parenthesis that closes the one at i.</summary>
    Public Shared Function Closing(ByVal t As List(Of Token), ByVal i As Integer) As Integer
        Dim depth As Integer = 0
        For j As Integer = i To t.Count - 1
            If t(j).Is_("(") Then depth += 1
            If t(j).Is_(")") Then
                depth -= 1
                If depth = 0 Then Return j
            End If
        Next
        Throw New TsqlException("Incorrect syntax: missing ')'.")
    End Function

    ''' <summary>Translates tokens [from, to) with parentheses translated as their own ranges.</summary>
    Private Function Range(ByVal t As List(Of Token), ByVal from As Integer, ByVal [to] As Integer) As List(Of String)
        Dim out As New List(Of String)
        Dim concat As HashSet(Of Integer) = ConcatPlus(t, from, [to])
        Dim limit As String = Nothing
        Dim i As Integer = from
        While i < [to]
            Dim k As Token = t(i)
            Dim nextIsParen As Boolean = i + 1 < [to] AndAlso t(i + 1).Is_("(")
            If k.Kind = TokenKind.Word OrElse k.Kind = TokenKind.Name Then
                ' dbo.name → name; INFORMATION_SCHEMA.X → INFORMATION_SCHEMA_X
                If i + 2 < [to] AndAlso t(i + 1).Is_(".") Then
                    Dim prefix As String = k.Text.ToUpperInvariant
                    If prefix = "DBO" Then i += 2 : Continue While
                    If prefix = "INFORMATION_SCHEMA" Then out.Add("INFORMATION_SCHEMA_" & t(i + 2).Text.ToUpperInvariant) : i += 3 : Continue While
                End If
            End If
            If k.Kind = TokenKind.Word AndAlso nextIsParen Then
                Dim close As Integer = Closing(t, i + 1)
                Dim handled As String = FunctionCall(t, i, close)
                If handled IsNot Nothing Then
                    out.Add(handled)
                    i = close + 1
                    Continue While
                End If
            End If
            If k.Is_("TOP") AndAlso i > from AndAlso (t(i - 1).Is_("SELECT", "DISTINCT", "ALL")) Then
                If t(i + 1).Is_("(") Then
                    Dim close As Integer = Closing(t, i + 1)
                    limit = String.Join(" ", Range(t, i + 2, close))
                    i = close + 1
                Else
                    limit = t(i + 1).Text
                    i += 2
                End If
                Continue While
            End If
            Select Case k.Kind
                Case TokenKind.Name
                    out.Add("""" & k.Text.Replace("""", """""") & """")
                Case TokenKind.Str
                    out.Add("'" & k.Text.Replace("'", "''") & "'")
                Case TokenKind.Var
                    Dim name As String = k.Text.ToLowerInvariant
                    Used.Add(name)
                    out.Add(name)
                Case TokenKind.Sym
                    If k.Is_("(") Then
                        Dim close As Integer = Closing(t, i)
                        out.Add("(" & String.Join(" ", Range(t, i + 1, close)) & ")")
                        i = close + 1
                        Continue While
                    End If
                    out.Add(If(k.Is_("+") AndAlso concat.Contains(i), "||", k.Text))
                Case TokenKind.Num
                    ' T-SQL compares a number with text as numbers ('00001' = 1); SQLite would
                    ' compare the number as text unless it has numeric affinity.
                    If i > from AndAlso t(i - 1).Is_("=", "<>", "!=", "<", ">", "<=", ">=") Then
                        out.Add("CAST(" & k.Text & " AS NUMERIC)")
                    Else
                        out.Add(k.Text)
                    End If
                Case Else
                    out.Add(k.Text)
            End Select
            i += 1
        End While
        If limit IsNot Nothing Then out.Add("LIMIT " & limit)
        Return out
    End Function

    ''' <summary>A call of a T-SQL function that SQLite spells otherwise or lacks; Nothing leaves it as written.</summary>
    Private Function FunctionCall(ByVal t As List(Of Token), ByVal i As Integer, ByVal close As Integer) As String
        Dim name As String = t(i).Text.ToUpperInvariant
        Dim args As List(Of Tuple(Of Integer, Integer)) = Arguments(t, i + 1, close)
        Dim arg As Func(Of Integer, String) = Function(n) String.Join(" ", Range(t, args(n).Item1, args(n).Item2))
        Select Case name
            Case "ISNULL" : Return "IFNULL(" & arg(0) & ", " & arg(1) & ")"
            Case "SUBSTRING" : Return "(substr(" & arg(0) & ", " & arg(1) & ", " & arg(2) & ") COLLATE TSQL)"
            Case "CONVERT"
                Dim type As String = Lexer.Join(t.GetRange(args(0).Item1, args(0).Item2 - args(0).Item1))
                Return "tsql('CONVERT', '" & type & "', " & arg(1) & ")"
            Case "CAST"
                Dim asAt As Integer = TopLevelIndex(t, i + 2, "AS")
                Dim type As String = Lexer.Join(t.GetRange(asAt + 1, close - asAt - 1))
                Return "tsql('CONVERT', '" & type & "', " & String.Join(" ", Range(t, i + 2, asAt)) & ")"
            Case "OBJECT_ID"
                Return "(SELECT id FROM sysobjects WHERE name = tsql('OBJNAME', " & arg(0) & "))"
        End Select
        If OwnFunctions.Contains(name) Then
            Return "tsql('" & name & "'" & String.Concat(Enumerable.Range(0, args.Count).Select(Function(n) ", " & arg(n))) & ")"
        End If
        Return Nothing
    End Function

    ''' <summary>The argument ranges between the parentheses at open and close, split at top-level commas.</summary>
    Private Shared Function Arguments(ByVal t As List(Of Token), ByVal open As Integer, ByVal close As Integer) As List(Of Tuple(Of Integer, Integer))
        Dim list As New List(Of Tuple(Of Integer, Integer))
        If close = open + 1 Then Return list
        Dim start As Integer = open + 1
        Dim depth As Integer = 0
        For j As Integer = open + 1 To close - 1
            If t(j).Is_("(") Then depth += 1
            If t(j).Is_(")") Then depth -= 1
            If depth = 0 AndAlso t(j).Is_(",") Then
                list.Add(Tuple.Create(start, j))
                start = j + 1
            End If
        Next
        list.Add(Tuple.Create(start, close))
        Return list
    End Function

    ''' <summary>The "+" signs in [from, to) that join strings: those in an operand chain that holds
    ''' a string literal, a text variable, a text function or a parenthesis of such a chain.</summary>
    Private Function ConcatPlus(ByVal t As List(Of Token), ByVal from As Integer, ByVal [to] As Integer) As HashSet(Of Integer)
        Dim result As New HashSet(Of Integer)
        Dim pluses As New List(Of Integer)
        Dim isText As Boolean = False
        Dim i As Integer = from
        While i <= [to]
            If i = [to] OrElse ((t(i).Kind = TokenKind.Word OrElse t(i).Kind = TokenKind.Sym) AndAlso ChainEnds.Contains(t(i).Text) AndAlso
                                Not (t(i).Is_("LEFT", "RIGHT") AndAlso i + 1 < [to] AndAlso t(i + 1).Is_("("))) Then
                If isText Then result.UnionWith(pluses)
                pluses.Clear()
                isText = False
                i += 1
                Continue While
            End If
            Dim k As Token = t(i)
            If k.Is_("+") Then pluses.Add(i)
            If k.Kind = TokenKind.Str Then isText = True
            If k.Kind = TokenKind.Var AndAlso _isTextVar(k.Text) Then isText = True
            If k.Is_("(") Then
                Dim close As Integer = Closing(t, i)
                If i > from AndAlso t(i - 1).Kind = TokenKind.Word Then
                    Dim f As String = t(i - 1).Text
                    If TextFunctions.Contains(f) Then isText = True
                    If f.Equals("CONVERT", StringComparison.OrdinalIgnoreCase) AndAlso t(i + 1).Text.ToLowerInvariant.Contains("char") Then isText = True
                    If f.Equals("CAST", StringComparison.OrdinalIgnoreCase) AndAlso t(close - 1).Text.ToLowerInvariant.Contains("char") Then isText = True
                    If f.Equals("CAST", StringComparison.OrdinalIgnoreCase) AndAlso close > 3 AndAlso t(close - 1).Is_(")") AndAlso Lexer.Join(t.GetRange(i, close - i)).ToLowerInvariant.Contains("char (") Then isText = True
                    If f.Equals("ISNULL", StringComparison.OrdinalIgnoreCase) AndAlso ConcatPlus(t, i + 1, close).Count > 0 Then isText = True
                ElseIf ConcatPlus(t, i + 1, close).Count > 0 OrElse (close = i + 2 AndAlso t(i + 1).Kind = TokenKind.Str) Then
                    isText = True
                End If
                If t(i + 1).Kind = TokenKind.Str AndAlso close = i + 2 Then isText = True
                i = close + 1
                Continue While
            End If
            i += 1
        End While
        Return result
    End Function
End Class
