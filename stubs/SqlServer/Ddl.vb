' Stand-in for SQL Server: CREATE, ALTER and DROP of tables, views, indexes and procedures.
' Tables keep their declared T-SQL types in SQLite (so that catalog views and result metadata
' report them); PRIMARY KEY and UNIQUE constraints become named unique indexes listed in __keys,
' so that ALTER TABLE can drop and add them; procedures are kept as text in __procs.

Public Module Ddl

    Public Sub Run(ByVal t As List(Of Token), ByVal batch As Batch, ByVal outcome As Batch.Outcome)
        Dim store As Store = batch.Store
        store.SchemaChanged()
        Dim verb As String = t(0).Text.ToUpperInvariant
        Dim what As String = t(1).Text.ToUpperInvariant
        Dim at As Integer = 2
        If what = "UNIQUE" OrElse what = "CLUSTERED" OrElse what = "NONCLUSTERED" Then
            While Not t(at - 1).Is_("INDEX") : at += 1 : End While
            what = "INDEX"
        End If
        If verb = "DROP" AndAlso t(at).Is_("IF") Then at += 2
        Dim name As String = ObjectName(t, at)
        Select Case what
            Case "PROC", "PROCEDURE"
                If verb = "DROP" Then
                    store.Execute("DELETE FROM __procs WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", name}})
                    Return
                End If
                Dim asAt As Integer = Translator.TopLevelIndex(t, at, "AS")
                Dim params As String = Lexer.Join(t.GetRange(at, asAt - at).Where(Function(k) Not k.Is_(";")).SkipWhile(Function(k) k.Kind = TokenKind.Num))
                If params.Contains(" WITH ") Then params = params.Substring(0, params.IndexOf(" WITH "))
                Dim exists As Boolean = store.Query("SELECT 1 FROM __procs WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", name}}).Rows.Count > 0
                If verb = "CREATE" AndAlso exists Then Throw New TsqlException("There is already an object named '" & name & "' in the database.")
                store.Execute("INSERT OR REPLACE INTO __procs (name, params, body, created) VALUES (@n, @p, @b, strftime('%Y-%m-%d %H:%M:%f', 'now'))",
                              New Dictionary(Of String, Object) From {{"@n", name}, {"@p", params}, {"@b", Lexer.Join(t.Skip(asAt + 1))}})
            Case "VIEW"
                If verb <> "CREATE" Then store.Execute("DROP VIEW IF EXISTS """ & name & """", Nothing)
                If verb <> "DROP" Then
                    Dim asAt As Integer = Translator.TopLevelIndex(t, at, "AS")
                    store.Execute("CREATE VIEW """ & name & """ AS " & batch.Translate(t.GetRange(asAt + 1, t.Count - asAt - 1)), Nothing)
                End If
            Case "TABLE"
                If verb = "CREATE" Then
                    CreateTable(name, t, at, batch)
                ElseIf verb = "DROP" Then
                    store.Execute("DROP TABLE " & If(t(2).Is_("IF"), "IF EXISTS ", "") & """" & name & """", Nothing)
                    store.Execute("DELETE FROM __keys WHERE TABLE_NAME = @n", New Dictionary(Of String, Object) From {{"@n", name}})
                Else
                    AlterTable(name, t, at, batch)
                End If
            Case "INDEX"
                If verb = "DROP" Then store.Execute("DROP INDEX IF EXISTS """ & name & """", Nothing) : Return
                Dim onAt As Integer = Translator.TopLevelIndex(t, at, "ON")
                Dim table As String = ObjectName(t, onAt + 1)
                Dim open As Integer = t.FindIndex(onAt, Function(k) k.Is_("("))
                store.Execute("CREATE " & If(t(1).Is_("UNIQUE"), "UNIQUE ", "") & "INDEX """ & name & """ ON """ & table & """ " & Columns(t, open), Nothing)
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

    Private Sub CreateTable(ByVal table As String, ByVal t As List(Of Token), ByVal at As Integer, ByVal batch As Batch)
        Dim open As Integer = at
        Dim close As Integer = Translator.Closing(t, open)
        Dim defs As New List(Of String)
        Dim keys As New List(Of Tuple(Of String, String, String))
        Dim part As New List(Of Token)
        Dim depth As Integer = 0
        For i As Integer = open + 1 To close
            If depth = 0 AndAlso (i = close OrElse t(i).Is_(",")) Then
                If part.Count > 0 Then
                    Dim def As String = Element(table, part, keys, batch)
                    If def IsNot Nothing Then defs.Add(def)
                End If
                part = New List(Of Token)
                Continue For
            End If
            If t(i).Is_("(") Then depth += 1
            If t(i).Is_(")") Then depth -= 1
            part.Add(t(i))
        Next
        batch.Store.Execute("CREATE TABLE """ & table & """ (" & String.Join(", ", defs) & ")", Nothing)
        For Each k As Tuple(Of String, String, String) In keys
            AddKey(batch.Store, table, k.Item1, k.Item2, k.Item3)
        Next
    End Sub

    Private Sub AddKey(ByVal store As Store, ByVal table As String, ByVal name As String, ByVal type As String, ByVal columns As String)
        store.Execute("CREATE UNIQUE INDEX """ & name & """ ON """ & table & """ " & columns, Nothing)
        store.Execute("INSERT INTO __keys (CONSTRAINT_NAME, TABLE_NAME, CONSTRAINT_TYPE) VALUES (@n, @t, @k)",
                      New Dictionary(Of String, Object) From {{"@n", name}, {"@t", table}, {"@k", type}})
    End Sub

    ''' <summary>One column or table constraint of CREATE TABLE as SQLite takes it; keys are
    ''' added to the list, other table constraints (FOREIGN KEY, CHECK) are dropped.</summary>
    Private Function Element(ByVal table As String, ByVal p As List(Of Token), ByVal keys As List(Of Tuple(Of String, String, String)), ByVal batch As Batch) As String
        Dim i As Integer = 0
        Dim constraintName As String = Nothing
        If p(0).Is_("CONSTRAINT") Then constraintName = p(1).Text : i = 2
        If p(i).Is_("PRIMARY", "UNIQUE") Then
            Dim type As String = If(p(i).Is_("PRIMARY"), "PRIMARY KEY", "UNIQUE")
            keys.Add(Tuple.Create(If(constraintName, If(type = "UNIQUE", "UQ_", "PK_") & table & If(type = "UNIQUE", "_" & keys.Count, "")), type, Columns(p, p.FindIndex(i, Function(k) k.Is_("(")))))
            Return Nothing
        End If
        If p(i).Is_("FOREIGN", "CHECK") Then Return Nothing
        Return ColumnDefinition(table, p, keys, batch)
    End Function

    ''' <summary>name type [IDENTITY] [NULL|NOT NULL] [CONSTRAINT n] [DEFAULT x] [PRIMARY KEY|UNIQUE] ...:
    ''' the type stays as declared, (max) as (-1); text columns take the TSQL collation; an
    ''' IDENTITY column becomes SQLite's INTEGER PRIMARY KEY AUTOINCREMENT.</summary>
    Public Function ColumnDefinition(ByVal table As String, ByVal p As List(Of Token), ByVal keys As List(Of Tuple(Of String, String, String)), ByVal batch As Batch) As String
        Dim column As String = p(0).Text
        Dim i As Integer = 1
        Dim type As String = p(i).Text
        i += 1
        If i < p.Count AndAlso p(i).Is_("(") Then
            Dim close As Integer = Translator.Closing(p, i)
            type &= "(" & String.Join(",", p.GetRange(i + 1, close - i - 1).Where(Function(k) Not k.Is_(",")).Select(Function(k) If(k.Is_("max"), "-1", k.Text))) & ")"
            i = close + 1
        End If
        Dim sqlType As SqlType = SqlType.Parse(type)
        Dim sb As New StringBuilder("""" & column & """ ")
        Dim identity As Boolean = False
        Dim tail As New StringBuilder
        While i < p.Count
            Dim k As Token = p(i)
            If k.Is_("IDENTITY") Then
                identity = True
                If i + 1 < p.Count AndAlso p(i + 1).Is_("(") Then i = Translator.Closing(p, i + 1)
            ElseIf k.Is_("NOT") Then
                tail.Append(" NOT NULL")
                i += 1
            ElseIf k.Is_("CONSTRAINT") Then
                i += 1
            ElseIf k.Is_("DEFAULT") Then
                Dim e As Integer = i + 1
                If p(e).Is_("(") Then
                    e = Translator.Closing(p, e)
                ElseIf p(e).Is_("-", "+") Then
                    e += 1
                ElseIf e + 1 < p.Count AndAlso p(e + 1).Is_("(") Then
                    e = Translator.Closing(p, e + 1)
                End If
                tail.Append(" DEFAULT (" & batch.Translate(p.GetRange(i + 1, e - i)) & ")")
                i = e
            ElseIf k.Is_("PRIMARY", "UNIQUE") Then
                Dim kind As String = If(k.Is_("PRIMARY"), "PRIMARY KEY", "UNIQUE")
                keys.Add(Tuple.Create(If(kind = "UNIQUE", "UQ_" & table & "_" & column, "PK_" & table), kind, "(""" & column & """)"))
                If k.Is_("PRIMARY") Then i += 1
            ElseIf k.Is_("CHECK", "REFERENCES") Then
                Dim open As Integer = p.FindIndex(i, Function(x) x.Is_("("))
                If open > 0 Then i = Translator.Closing(p, open)
            ElseIf k.Is_("COLLATE") Then
                i += 1
            End If
            i += 1
        End While
        If identity Then Return sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT").ToString
        sb.Append(type)
        If sqlType.IsText Then sb.Append(" COLLATE TSQL")
        Return sb.Append(tail.ToString).ToString
    End Function

    ''' <summary>ALTER TABLE t ADD column ... | ADD CONSTRAINT n PRIMARY KEY|UNIQUE (cols) | DROP CONSTRAINT n | DROP COLUMN c.</summary>
    Private Sub AlterTable(ByVal table As String, ByVal t As List(Of Token), ByVal at As Integer, ByVal batch As Batch)
        Dim store As Store = batch.Store
        If t(at).Is_("DROP") AndAlso t(at + 1).Is_("CONSTRAINT") Then
            Dim name As String = t(at + 2).Text
            If store.Execute("DELETE FROM __keys WHERE CONSTRAINT_NAME = @n AND TABLE_NAME = @t", New Dictionary(Of String, Object) From {{"@n", name}, {"@t", table}}) = 0 Then
                Throw New TsqlException("'" & name & "' is not a constraint.")
            End If
            store.Execute("DROP INDEX """ & name & """", Nothing)
        ElseIf t(at).Is_("DROP") AndAlso t(at + 1).Is_("COLUMN") Then
            store.Execute("ALTER TABLE """ & table & """ DROP COLUMN """ & t(at + 2).Text & """", Nothing)
        ElseIf t(at).Is_("ADD") AndAlso t(at + 1).Is_("CONSTRAINT") AndAlso t(at + 3).Is_("PRIMARY", "UNIQUE") Then
            AddKey(store, table, t(at + 2).Text, If(t(at + 3).Is_("PRIMARY"), "PRIMARY KEY", "UNIQUE"), Columns(t, t.FindIndex(at, Function(k) k.Is_("("))))
        ElseIf t(at).Is_("ADD") AndAlso Not t(at + 1).Is_("CONSTRAINT") Then
            Dim keys As New List(Of Tuple(Of String, String, String))
            store.Execute("ALTER TABLE """ & table & """ ADD COLUMN " & ColumnDefinition(table, t.GetRange(at + 1, t.Count - at - 1), keys, batch), Nothing)
            For Each k As Tuple(Of String, String, String) In keys
                AddKey(store, table, k.Item1, k.Item2, k.Item3)
            Next
        Else
            Throw New TsqlException("This ALTER TABLE form is not supported by this stand-in.")
        End If
    End Sub
End Module
