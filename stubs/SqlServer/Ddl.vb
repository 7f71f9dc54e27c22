' Stand-in for SQL Server: CREATE and DROP of tables, CREATE of procedures, and ALTER TABLE of
' primary keys. Tables keep their declared T-SQL types in SQLite (so that catalog views and result
' metadata report them); PRIMARY KEY constraints become named unique indexes listed in __keys, so
' that ALTER TABLE can drop and add them; procedures are kept as text in __procs.

Public Module Ddl

    Public Sub Run(ByVal t As List(Of Token), ByVal store As Store)
        store.SchemaChanged()
        Dim verb As String = t(0).Text.ToUpperInvariant
        Dim what As String = t(1).Text.ToUpperInvariant
        Dim at As Integer = 2
        Dim name As String = ObjectName(t, at)
        Select Case what
            Case "PROCEDURE"
                Dim asAt As Integer = Translator.TopLevelIndex(t, at, "AS")
                Dim params As String = Lexer.Join(t.GetRange(at, asAt - at))
                If store.Query("SELECT 1 FROM __procs WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", name}}).Rows.Count > 0 Then
                    Throw New TsqlException("There is already an object named '" & name & "' in the database.")
                End If
                store.Execute("INSERT INTO __procs (name, params, body) VALUES (@n, @p, @b)",
                              New Dictionary(Of String, Object) From {{"@n", name}, {"@p", params}, {"@b", Lexer.Join(t.Skip(asAt + 1))}})
            Case "TABLE"
                If verb = "CREATE" Then
                    CreateTable(name, t, at, store)
                ElseIf verb = "DROP" Then
                    store.Execute("DROP TABLE """ & name & """", Nothing)
                    store.Execute("DELETE FROM __keys WHERE TABLE_NAME = @n", New Dictionary(Of String, Object) From {{"@n", name}})
                Else
                    AlterTable(name, t, at, store)
                End If
            Case Else
                Throw New TsqlException(verb & " " & what & " is not supported by this stand-in.")
        End Select
    End Sub

    ''' <summary>The name at i, without brackets and dbo. prefix; i moves past it.</summary>
    Private Function ObjectName(ByVal t As List(Of Token), ByRef i As Integer) As String
        Dim name As String = t(i).Text
        i += 1
        While i + 1 < t.Count AndAlso t(i).Is_(".")
            name = t(i + 1).Text
            i += 2
        End While
        Return name
    End Function

    ''' <summary>"(a, b DESC)" from the parenthesis at open, names quoted, order words dropped.</summary>
    Private Function Columns(ByVal t As List(Of Token), ByVal open As Integer) As String
        Dim close As Integer = Translator.Closing(t, open)
        Return "(" & String.Join(", ", t.GetRange(open + 1, close - open - 1).Where(Function(k) k.Kind = TokenKind.Name OrElse (k.Kind = TokenKind.Word AndAlso Not k.Is_("ASC", "DESC"))).Select(Function(k) """" & k.Text & """")) & ")"
    End Function

    ''' <summary>CREATE TABLE t (column, ..., [CONSTRAINT n PRIMARY KEY (cols)]).</summary>
    Private Sub CreateTable(ByVal table As String, ByVal t As List(Of Token), ByVal at As Integer, ByVal store As Store)
        Dim open As Integer = at
        Dim close As Integer = Translator.Closing(t, open)
        Dim defs As New List(Of String)
        Dim key As List(Of Token) = Nothing
        Dim part As New List(Of Token)
        Dim depth As Integer = 0
        For i As Integer = open + 1 To close
            If depth = 0 AndAlso (i = close OrElse t(i).Is_(",")) Then
                If part.Count > 0 AndAlso part(0).Is_("CONSTRAINT") Then
                    key = part
                ElseIf part.Count > 0 Then
                    defs.Add(ColumnDefinition(part))
                End If
                part = New List(Of Token)
                Continue For
            End If
            If t(i).Is_("(") Then depth += 1
            If t(i).Is_(")") Then depth -= 1
            part.Add(t(i))
        Next
        store.Execute("CREATE TABLE """ & table & """ (" & String.Join(", ", defs) & ")", Nothing)
        If key IsNot Nothing Then AddKey(store, table, key(1).Text, Columns(key, key.FindIndex(Function(k) k.Is_("("))))
    End Sub

    Private Sub AddKey(ByVal store As Store, ByVal table As String, ByVal name As String, ByVal columns As String)
        store.Execute("CREATE UNIQUE INDEX """ & name & """ ON """ & table & """ " & columns, Nothing)
        store.Execute("INSERT INTO __keys (CONSTRAINT_NAME, TABLE_NAME, CONSTRAINT_TYPE) VALUES (@n, @t, 'PRIMARY KEY')",
                      New Dictionary(Of String, Object) From {{"@n", name}, {"@t", table}})
    End Sub

    ''' <summary>name type [NULL|NOT NULL] [DEFAULT x]: the type stays as declared, (max) as (-1);
    ''' text columns take the TSQL collation.</summary>
    Private Function ColumnDefinition(ByVal p As List(Of Token)) As String
        Dim column As String = p(0).Text
        Dim i As Integer = 1
        Dim type As String = p(i).Text
        i += 1
        If i < p.Count AndAlso p(i).Is_("(") Then
            Dim close As Integer = Translator.Closing(p, i)
            type &= "(" & String.Join(",", p.GetRange(i + 1, close - i - 1).Where(Function(k) Not k.Is_(",")).Select(Function(k) If(k.Is_("max"), "-1", k.Text))) & ")"
            i = close + 1
        End If
        Dim sb As New StringBuilder("""" & column & """ " & type)
        If SqlType.Parse(type).IsText Then sb.Append(" COLLATE TSQL")
        While i < p.Count
            If p(i).Is_("NOT") Then
                sb.Append(" NOT NULL")
            ElseIf p(i).Is_("DEFAULT") Then
                sb.Append(" DEFAULT (" & New Translator(Function(v) False).Translate(p.GetRange(i + 1, p.Count - i - 1)) & ")")
                Exit While
            End If
            i += 1
        End While
        Return sb.ToString
    End Function

    ''' <summary>ALTER TABLE t DROP CONSTRAINT n | ADD CONSTRAINT n PRIMARY KEY (cols).</summary>
    Private Sub AlterTable(ByVal table As String, ByVal t As List(Of Token), ByVal at As Integer, ByVal store As Store)
        If t(at).Is_("DROP") AndAlso t(at + 1).Is_("CONSTRAINT") Then
            Dim name As String = t(at + 2).Text
            If store.Execute("DELETE FROM __keys WHERE CONSTRAINT_NAME = @n AND TABLE_NAME = @t", New Dictionary(Of String, Object) From {{"@n", name}, {"@t", table}}) = 0 Then
                Throw New TsqlException("'" & name & "' is not a constraint.")
            End If
            store.Execute("DROP INDEX """ & name & """", Nothing)
        ElseIf t(at).Is_("ADD") AndAlso t(at + 1).Is_("CONSTRAINT") AndAlso t(at + 3).Is_("PRIMARY") Then
            AddKey(store, table, t(at + 2).Text, Columns(t, t.FindIndex(at, Function(k) k.Is_("("))))
        Else
            Throw New TsqlException("This ALTER TABLE form is not supported by this stand-in.")
        End If
    End Sub
End Module
