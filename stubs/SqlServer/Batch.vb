' Stand-in for SQL Server: runs T-SQL batches and procedures for one session. Control flow
' (DECLARE, SET, IF/ELSE, BEGIN/END, EXEC) runs here; each query or change is
' translated and handed to SQLite with the variables it uses bound as parameters.

Public Class Batch
    Private ReadOnly _store As Store
    Private _noCount As Boolean
    Private _tranCount As Integer

    ''' <summary>What a batch or call sent back: result sets and row counts in order, and its end.</summary>
    Public Class Outcome
        Public Items As New List(Of Object)
        ''' <summary>
        ''' Only the message text and the procedure name are kept, while a SQL Server error also
        ''' carries a number, severity, state and line, none of which is reported here.
        ''' </summary>
        Public ErrorText As String
        Public ErrorProcedure As String
    End Class

    ''' <summary>A parameter of an RPC or EXEC call.</summary>
    Public Class Argument
        Public Name As String = String.Empty
        Public Type As SqlType
        Public Value As Object
        Public IsOutput As Boolean
        ''' <summary>Sent as DEFAULT (a client's parameter without a value).</summary>
        Public IsDefault As Boolean
    End Class

    Private Class Variable
        Public Type As SqlType
        Public Value As Object = DBNull.Value
    End Class

    ''' <summary>One procedure's or batch's variables and its results.</summary>
    Private Class Scope
        Public Vars As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
        Public Outcome As Outcome
        Public Procedure As String
    End Class

    ' Statement kinds. A block holds Children; IF holds Condition, Children(0) and an optional
    ' Children(1) (ELSE).
    Private Class Stmt
        Public Tokens As List(Of Token)
        Public Kind As String
        Public Condition As List(Of Token)
        Public Children As New List(Of Stmt)
    End Class

    Private Shared ReadOnly StatementWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "ELSE", "BEGIN", "END", "EXEC", "EXECUTE",
        "CREATE", "ALTER", "DROP", "COMMIT", "ROLLBACK"}

    Public Sub New(ByVal store As Store)
        _store = store
    End Sub

    Public Sub Close()
        SyncLock _store.Lock
            If _tranCount > 0 Then _store.Execute("ROLLBACK", Nothing)
            _tranCount = 0
        End SyncLock
    End Sub

    ''' <summary>Runs a SQL batch's text.</summary>
    Public Function RunText(ByVal text As String, ByVal args As List(Of Argument)) As Outcome
        Dim scope As New Scope With {.Outcome = New Outcome}
        ' Batches sharing a store run one after another under its lock, whereas SQL Server runs
        ' sessions' batches at the same time and blocks only on conflicting locks.
        SyncLock _store.Lock
            Try
                Run(Parse(Lexer.Tokenize(text)), scope)
            Catch ex As Exception
                ' Any error ends the whole batch here and keeps the effects of the statements
                ' before it, whereas for many errors, such as a constraint violation, SQL Server
                ' ends only the failing statement and goes on with the next unless XACT_ABORT is
                ' on.
                Fail(scope, ex)
            End Try
        End SyncLock
        Return scope.Outcome
    End Function

    ''' <summary>Runs an RPC: sp_executesql, or a stored procedure by name.</summary>
    Public Function RunProcedure(ByVal name As String, ByVal args As List(Of Argument)) As Outcome
        Dim scope As New Scope With {.Outcome = New Outcome}
        SyncLock _store.Lock
            Try
                CallProcedure(name, args, scope.Outcome)
            Catch ex As Exception
                Fail(scope, ex)
            End Try
        End SyncLock
        Return scope.Outcome
    End Function

    Private Shared Sub Fail(ByVal scope As Scope, ByVal ex As Exception)
        If scope.Outcome.ErrorText Is Nothing Then
            scope.Outcome.ErrorText = If(TypeOf ex Is TsqlException, ex.Message, If(TypeOf ex Is SqliteException, ex.Message.Replace("SQLite error", "").Trim, ex.GetType.Name & ": " & ex.Message))
            scope.Outcome.ErrorProcedure = scope.Procedure
        End If
    End Sub

#Region " Parsing "

    Private Function Parse(ByVal tokens As List(Of Token)) As List(Of Stmt)
        ' A table hint, WITH (UPDLOCK, HOLDLOCK), only orders SQL Server's locks: here one batch runs at a time.
        For i As Integer = tokens.Count - 3 To 0 Step -1
            If tokens(i).Is_("WITH") AndAlso tokens(i + 1).Is_("(") AndAlso tokens(i + 2).Is_("UPDLOCK") Then tokens.RemoveRange(i, Translator.Closing(tokens, i + 1) - i + 1)
        Next
        Dim list As New List(Of Stmt)
        Dim pos As Integer = 0
        While pos < tokens.Count
            If tokens(pos).Is_(";") Then
                pos += 1
            Else
                list.Add(ParseStatement(tokens, pos))
            End If
        End While
        Return list
    End Function

    Private Function ParseStatement(ByVal t As List(Of Token), ByRef pos As Integer) As Stmt
        While pos < t.Count AndAlso t(pos).Is_(";")
            pos += 1
        End While
        If pos >= t.Count Then Throw New TsqlException("Incorrect syntax near the end of the batch.")
        Dim first As Token = t(pos)
        Dim s As New Stmt With {.Kind = first.Text.ToUpperInvariant}
        If first.Is_("BEGIN") AndAlso Not (pos + 1 < t.Count AndAlso t(pos + 1).Is_("TRAN", "TRANSACTION")) Then
            s.Kind = "BLOCK"
            pos += 1
            While pos < t.Count AndAlso Not t(pos).Is_("END")
                If t(pos).Is_(";") Then pos += 1 Else s.Children.Add(ParseStatement(t, pos))
            End While
            pos += 1
            Return s
        End If
        If first.Is_("IF") Then
            pos += 1
            s.Condition = Collect(t, pos, Nothing)
            s.Children.Add(ParseStatement(t, pos))
            While pos < t.Count AndAlso t(pos).Is_(";")
                pos += 1
            End While
            If pos < t.Count AndAlso t(pos).Is_("ELSE") Then
                pos += 1
                s.Children.Add(ParseStatement(t, pos))
            End If
            Return s
        End If
        ' A CREATE PROCEDURE is taken at any position here, with the statements before it run
        ' first, whereas SQL Server rejects a batch whose CREATE PROCEDURE is not its first
        ' statement.
        If first.Is_("CREATE") AndAlso pos + 1 < t.Count AndAlso t(pos + 1).Is_("PROCEDURE") Then
            ' The rest of the batch is the body.
            s.Tokens = t.GetRange(pos, t.Count - pos)
            pos = t.Count
            Return s
        End If
        s.Tokens = Collect(t, pos, first)
        Return s
    End Function

    ''' <summary>Takes tokens from pos up to the next statement's first word outside parentheses
    ''' and CASE ... END. INSERT ... SELECT, ... UNION SELECT and UPDATE ... SET stay together.</summary>
    Private Function Collect(ByVal t As List(Of Token), ByRef pos As Integer, ByVal first As Token) As List(Of Token)
        Dim list As New List(Of Token)
        Dim depth As Integer = 0, caseDepth As Integer = 0
        Dim seenSelect As Boolean = False, seenSet As Boolean = False, seenValues As Boolean = False
        If first IsNot Nothing Then
            list.Add(first)
            pos += 1
            If first.Is_("SELECT") Then seenSelect = True
        End If
        While pos < t.Count
            Dim k As Token = t(pos)
            If depth = 0 AndAlso caseDepth = 0 Then
                If k.Is_(";") Then pos += 1 : Exit While
                If k.Kind = TokenKind.Word AndAlso StatementWords.Contains(k.Text) Then
                    Dim goesOn As Boolean = False
                    If k.Is_("SELECT") AndAlso first IsNot Nothing AndAlso first.Is_("INSERT") AndAlso Not seenSelect AndAlso Not seenValues Then goesOn = True
                    If k.Is_("SELECT") AndAlso list.Count > 0 AndAlso list(list.Count - 1).Is_("UNION", "ALL") Then goesOn = True
                    If k.Is_("SET") AndAlso first IsNot Nothing AndAlso first.Is_("UPDATE") AndAlso Not seenSet Then goesOn = True
                    If k.Is_("DROP") AndAlso first IsNot Nothing AndAlso first.Is_("ALTER") Then goesOn = True
                    If Not goesOn Then Exit While
                    If k.Is_("SELECT") Then seenSelect = True
                    If k.Is_("SET") Then seenSet = True
                End If
            End If
            If depth = 0 AndAlso k.Is_("VALUES") Then seenValues = True
            If k.Is_("(") Then depth += 1
            If k.Is_(")") Then depth -= 1
            If k.Is_("CASE") Then caseDepth += 1
            If k.Is_("END") AndAlso caseDepth > 0 Then caseDepth -= 1
            list.Add(k)
            pos += 1
        End While
        Return list
    End Function

#End Region

#Region " Running "

    Private Sub Run(ByVal list As List(Of Stmt), ByVal scope As Scope)
        For Each s As Stmt In list
            RunStatement(s, scope)
        Next
    End Sub

    Private Sub RunStatement(ByVal s As Stmt, ByVal scope As Scope)
        Select Case s.Kind
            Case "BLOCK" : Run(s.Children, scope)
            Case "IF"
                If Truth(s.Condition, scope) Then
                    RunStatement(s.Children(0), scope)
                ElseIf s.Children.Count > 1 Then
                    RunStatement(s.Children(1), scope)
                End If
            Case "SELECT" : RunSelect(s.Tokens, scope)
            Case "INSERT", "UPDATE", "DELETE"
                Dim rows As Long = _store.Execute(Sql(s.Tokens, scope), Bind(scope))
                If Not _noCount Then scope.Outcome.Items.Add(rows)
            Case "DECLARE" : DeclareVariables(s.Tokens, scope)
            Case "SET" : RunSet(s.Tokens)
            Case "EXEC", "EXECUTE" : RunExec(s.Tokens, scope)
            Case "BEGIN"
                If _tranCount = 0 Then _store.Execute("BEGIN", Nothing)
                _tranCount += 1
            Case "COMMIT"
                If _tranCount = 0 Then Throw New TsqlException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                _tranCount -= 1
                If _tranCount = 0 Then _store.Execute("COMMIT", Nothing)
            Case "ROLLBACK"
                If _tranCount = 0 Then Throw New TsqlException("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                _tranCount = 0
                _store.Execute("ROLLBACK", Nothing)
            Case "CREATE", "ALTER", "DROP" : Ddl.Run(s.Tokens, _store)
            Case Else
                Throw New TsqlException("Incorrect syntax near '" & s.Tokens(0).Text & "'.")
        End Select
    End Sub

    ''' <summary>SQLite text for T-SQL tokens; the variables it uses are remembered for Bind.</summary>
    Private _lastUsed As HashSet(Of String)

    Private Function Sql(ByVal tokens As List(Of Token), ByVal scope As Scope) As String
        Dim tr As New Translator(Function(v) scope.Vars.ContainsKey(v) AndAlso scope.Vars(v).Type.IsText)
        Dim text As String = tr.Translate(tokens)
        _lastUsed = tr.Used
        Return text
    End Function

    Private Function Bind(ByVal scope As Scope) As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)
        For Each name As String In _lastUsed
            If scope.Vars.ContainsKey(name) Then
                d(name) = scope.Vars(name).Value
            Else
                ' This is raised only when a statement using the variable runs, after earlier
                ' statements have taken effect, whereas SQL Server reports an undeclared variable
                ' while compiling the batch, before any of it runs.
                Throw New TsqlException("Must declare the scalar variable """ & name & """.")
            End If
        Next
        Return d
    End Function

    ''' <summary>The value of a T-SQL expression.</summary>
    Private Function Eval(ByVal expr As List(Of Token), ByVal scope As Scope) As Object
        Dim t As New List(Of Token) From {New Token(TokenKind.Word, "SELECT")}
        t.AddRange(expr)
        Dim rs As ResultSet = _store.Query(Sql(t, scope), Bind(scope))
        Return If(rs.Rows.Count = 0, DBNull.Value, rs.Rows(0)(0))
    End Function

    Private Function Truth(ByVal condition As List(Of Token), ByVal scope As Scope) As Boolean
        Dim t As List(Of Token) = Lexer.Tokenize("CASE WHEN (")
        t.AddRange(condition)
        t.AddRange(Lexer.Tokenize(") THEN 1 ELSE 0 END"))
        Return Values.Number(Eval(t, scope)).GetValueOrDefault = 1
    End Function

    ''' <summary>A query, or SELECT @v = expr, ... which sets variables from the last row.</summary>
    Private Sub RunSelect(ByVal tokens As List(Of Token), ByVal scope As Scope)
        Dim start As Integer = 1
        While start < tokens.Count AndAlso tokens(start).Is_("DISTINCT", "ALL")
            start += 1
        End While
        If start + 1 < tokens.Count AndAlso tokens(start).Kind = TokenKind.Var AndAlso tokens(start + 1).Is_("=") Then
            Dim targets As New List(Of String)
            Dim t As New List(Of Token)(tokens.GetRange(0, start))
            Dim depth As Integer = 0
            Dim i As Integer = start
            While i < tokens.Count
                Dim k As Token = tokens(i)
                If depth = 0 AndAlso (i = start OrElse tokens(i - 1).Is_(",")) AndAlso k.Kind = TokenKind.Var AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).Is_("=") Then
                    targets.Add(k.Text)
                    i += 2
                    Continue While
                End If
                If k.Is_("(") Then depth += 1
                If k.Is_(")") Then depth -= 1
                t.Add(k)
                i += 1
            End While
            Dim rs As ResultSet = _store.Query(Sql(t, scope), Bind(scope))
            If rs.Rows.Count > 0 Then
                For n As Integer = 0 To targets.Count - 1
                    Assign(scope, targets(n), rs.Rows(rs.Rows.Count - 1)(n))
                Next
            End If
            Return
        End If
        Dim result As ResultSet = _store.Query(Sql(tokens, scope), Bind(scope))
        InferTypes(tokens, start, result)
        scope.Outcome.Items.Add(result)
    End Sub

    ''' <summary>An expression column (SUM(AMOUNT), A * B ...) takes the type of the table columns it
    ''' names, decimal over integer, as T-SQL types it; COUNT gives int.</summary>
    Private Sub InferTypes(ByVal tokens As List(Of Token), ByVal start As Integer, ByVal result As ResultSet)
        If tokens(start).Is_("TOP") Then start += If(tokens(start + 1).Is_("("), Translator.Closing(tokens, start + 1) - start + 1, 2)
        Dim fromAt As Integer = Translator.TopLevelIndex(tokens, start, "FROM")
        Dim items As List(Of List(Of Token)) = SplitTopLevel(tokens, start, If(fromAt < 0, tokens.Count, fromAt))
        If items.Count <> result.Types.Count OrElse items.Any(Function(x) x.Any(Function(k) k.Is_("*") AndAlso Not x(0).Is_("COUNT"))) Then Return
        Dim known As Dictionary(Of String, SqlType) = _store.ColumnTypes
        For i As Integer = 0 To items.Count - 1
            If result.Declared(i) OrElse result.Rows.Any(Function(r) TypeOf r(i) Is String) Then Continue For
            Dim item As List(Of Token) = items(i)
            If item(0).Is_("COUNT") Then result.Types(i) = SqlType.Parse("int") : Continue For
            Dim asAt As Integer = item.FindIndex(Function(k) k.Is_("AS"))
            Dim names As IEnumerable(Of SqlType) = item.Where(Function(k, n) (asAt < 0 OrElse n < asAt) AndAlso (k.Kind = TokenKind.Word OrElse k.Kind = TokenKind.Name) AndAlso
                                                                  (n + 1 >= item.Count OrElse Not item(n + 1).Is_("(", ".")) AndAlso known.ContainsKey(k.Text)).Select(Function(k) known(k.Text)).ToList
            Dim numeric As List(Of SqlType) = names.Where(Function(t) Not t.IsText AndAlso Not t.IsDate AndAlso t.Name <> "uniqueidentifier").ToList
            If numeric.Count = 0 Then Continue For
            If numeric.All(Function(t) t.Name.EndsWith("int") OrElse t.Name = "bit") Then
                result.Types(i) = SqlType.Parse(If(numeric.Any(Function(t) t.Name = "bigint"), "bigint", "int"))
            Else
                ' Float and real columns give decimal(38,10) and money columns give decimal(38,4)
                ' here, whereas SQL Server types such expressions as float or money.
                result.Types(i) = SqlType.Parse("decimal(38," & numeric.Max(Function(t) If(t.Name.EndsWith("money"), 4, If(t.Name = "float" OrElse t.Name = "real", 10, CInt(t.Scale)))) & ")")
            End If
        Next
    End Sub

    Private Sub Assign(ByVal scope As Scope, ByVal name As String, ByVal value As Object)
        If Not scope.Vars.ContainsKey(name) Then Throw New TsqlException("Must declare the scalar variable """ & name & """.")
        Dim v As Variable = scope.Vars(name)
        v.Value = Values.ConvertTo(value, v.Type)
    End Sub

    ''' <summary>DECLARE @a type, @b type ...</summary>
    Private Sub DeclareVariables(ByVal tokens As List(Of Token), ByVal scope As Scope)
        For Each part As List(Of Token) In SplitTopLevel(tokens, 1, tokens.Count)
            ' A name declared twice is silently replaced with the new type and a NULL value,
            ' whereas SQL Server refuses a second DECLARE of the same variable in one batch.
            scope.Vars(part(0).Text) = New Variable With {.Type = SqlType.Parse(String.Concat(part.Skip(1).Select(Function(k) k.Text)))}
        Next
    End Sub

    ''' <summary>SET NOCOUNT ON|OFF; other SET options are taken and ignored.</summary>
    Private Sub RunSet(ByVal tokens As List(Of Token))
        If tokens.Count > 2 AndAlso tokens(1).Is_("NOCOUNT") Then _noCount = tokens(2).Is_("ON")
    End Sub

    ''' <summary>Splits [from, to) at commas outside parentheses.</summary>
    Private Shared Function SplitTopLevel(ByVal t As List(Of Token), ByVal from As Integer, ByVal [to] As Integer) As List(Of List(Of Token))
        Dim parts As New List(Of List(Of Token))
        Dim current As New List(Of Token)
        Dim depth As Integer = 0
        For i As Integer = from To [to] - 1
            If t(i).Is_("(") Then depth += 1
            If t(i).Is_(")") Then depth -= 1
            If depth = 0 AndAlso t(i).Is_(",") Then
                parts.Add(current)
                current = New List(Of Token)
            Else
                current.Add(t(i))
            End If
        Next
        If current.Count > 0 Then parts.Add(current)
        Return parts
    End Function

    ''' <summary>EXEC [@r =] proc [@p =] value [OUTPUT], ...</summary>
    Private Sub RunExec(ByVal tokens As List(Of Token), ByVal scope As Scope)
        Dim i As Integer = 1
        Dim result As String = Nothing
        If tokens(i).Kind = TokenKind.Var AndAlso tokens(i + 1).Is_("=") Then
            result = tokens(i).Text
            i += 2
        End If
        Dim name As String = tokens(i).Text
        i += 1
        While i + 1 < tokens.Count AndAlso tokens(i).Is_(".")
            name = tokens(i + 1).Text
            i += 2
        End While
        Dim args As New List(Of Argument)
        Dim targets As New List(Of String)
        For Each part As List(Of Token) In SplitTopLevel(tokens, i, tokens.Count)
            Dim a As New Argument
            Dim valueAt As Integer = 0
            If part.Count > 2 AndAlso part(0).Kind = TokenKind.Var AndAlso part(1).Is_("=") Then
                a.Name = part(0).Text
                valueAt = 2
            End If
            Dim last As Integer = part.Count
            If part(last - 1).Is_("OUTPUT", "OUT") Then
                a.IsOutput = True
                last -= 1
            End If
            Dim valueTokens As List(Of Token) = part.GetRange(valueAt, last - valueAt)
            ' An argument written as DEFAULT is dropped from the list, so the positional arguments
            ' after it bind one parameter earlier, whereas SQL Server keeps its position and gives
            ' that parameter its declared default.
            If valueTokens.Count = 1 AndAlso valueTokens(0).Is_("DEFAULT") Then Continue For
            a.Value = Eval(valueTokens, scope)
            a.Type = If(valueTokens(0).Kind = TokenKind.Var AndAlso scope.Vars.ContainsKey(valueTokens(0).Text), scope.Vars(valueTokens(0).Text).Type, SqlType.OfValue(a.Value))
            args.Add(a)
            targets.Add(If(a.IsOutput AndAlso valueTokens(0).Kind = TokenKind.Var, valueTokens(0).Text, Nothing))
        Next
        CallProcedure(name, args, scope.Outcome)
        For n As Integer = 0 To args.Count - 1
            If targets(n) IsNot Nothing Then Assign(scope, targets(n), args(n).Value)
        Next
        ' No procedure here returns a status, so it is 0.
        If result IsNot Nothing Then Assign(scope, result, 0L)
    End Sub

    ''' <summary>Runs sp_executesql or a stored procedure with its parameters bound; OUTPUT
    ''' arguments get the values the parameters hold at the end.</summary>
    Private Sub CallProcedure(ByVal name As String, ByVal args As List(Of Argument), ByVal outcome As Outcome)
        Dim scope As New Scope With {.Outcome = outcome, .Procedure = name}
        Dim body As String
        Dim declared As List(Of List(Of Token))
        If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            body = Values.Text(args(0).Value)
            args = args.Skip(1).ToList
            declared = New List(Of List(Of Token))
            If args.Count > 0 AndAlso (args(0).Name = String.Empty OrElse args(0).Name.Equals("@params", StringComparison.OrdinalIgnoreCase)) Then
                declared = Formals(Values.Text(args(0).Value))
                args.RemoveAt(0)
            End If
            scope.Procedure = Nothing
        Else
            ' Only the last part of a dotted name is looked up, so procedures are told apart by
            ' name alone, whereas SQL Server also resolves the schema and database parts.
            Dim key As String = name.Split("."c).Last.Trim("["c, "]"c)
            Dim rs As ResultSet = _store.Query("SELECT params, body FROM __procs WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", key}})
            If rs.Rows.Count = 0 Then Throw New TsqlException("Could not find stored procedure '" & key & "'.")
            declared = Formals(CStr(rs.Rows(0)(0)))
            body = CStr(rs.Rows(0)(1))
            scope.Procedure = key
        End If
        ' Bind: by name where the call names the parameter, else by position.
        Dim positional As Integer = 0
        Dim bound As New List(Of Tuple(Of Argument, String))
        For n As Integer = 0 To declared.Count - 1
            Dim f As List(Of Token) = declared(n)
            Dim pname As String = f(0).Text
            Dim isOut As Boolean = f(f.Count - 1).Is_("OUTPUT", "OUT")
            Dim eq As Integer = f.FindIndex(Function(k) k.Is_("="))
            Dim typeEnd As Integer = If(eq > 0, eq, If(isOut, f.Count - 1, f.Count))
            Dim v As New Variable With {.Type = SqlType.Parse(String.Concat(f.GetRange(1, typeEnd - 1).Where(Function(k) Not k.Is_("AS")).Select(Function(k) k.Text)))}
            scope.Vars(pname) = v
            Dim a As Argument = args.FirstOrDefault(Function(x) x.Name.Equals(pname, StringComparison.OrdinalIgnoreCase))
            If a Is Nothing AndAlso positional < args.Count AndAlso args(positional).Name = String.Empty Then
                a = args(positional)
                positional += 1
            End If
            ' An argument sent as DEFAULT takes the parameter's declared default, or NULL where it has none.
            If a IsNot Nothing AndAlso Not (a.IsDefault AndAlso eq > 0) Then
                v.Value = Values.ConvertTo(a.Value, v.Type)
                If a.IsOutput AndAlso isOut Then bound.Add(Tuple.Create(a, pname))
            ElseIf eq > 0 Then
                v.Value = Values.ConvertTo(Eval(f.GetRange(eq + 1, If(isOut, f.Count - 1, f.Count) - eq - 1), scope), v.Type)
            ElseIf Not isOut Then
                Throw New TsqlException("Procedure or function '" & name & "' expects parameter '" & pname & "', which was not supplied.")
            End If
        Next
        Dim keepNoCount As Boolean = _noCount
        Try
            Run(Parse(Lexer.Tokenize(body)), scope)
        Catch ex As Exception
            Fail(scope, ex)
            Throw
        Finally
            If scope.Procedure IsNot Nothing Then _noCount = keepNoCount
        End Try
        For Each b As Tuple(Of Argument, String) In bound
            b.Item1.Value = scope.Vars(b.Item2).Value
        Next
    End Sub

    ''' <summary>A parameter list, "(@a int, @b nvarchar(10) = 'x' OUTPUT)", one token list each.</summary>
    Private Shared Function Formals(ByVal text As String) As List(Of List(Of Token))
        Dim t As List(Of Token) = Lexer.Tokenize(If(text, String.Empty))
        If t.Count > 0 AndAlso t(0).Is_("(") AndAlso Translator.Closing(t, 0) = t.Count - 1 Then t = t.GetRange(1, t.Count - 2)
        Return SplitTopLevel(t, 0, t.Count).Where(Function(p) p.Count > 0).ToList
    End Function

#End Region

End Class
