' Stand-in for SQL Server: the SQLite file that holds the data, the catalog views that answer
' sysobjects and INFORMATION_SCHEMA, and the T-SQL functions that SQLite lacks.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>Rows with their column names and T-SQL types, as one result set goes to the client.</summary>
Public Class ResultSet
    Public Names As New List(Of String)
    Public Types As New List(Of SqlType)
    ''' <summary>Whether a column's type is its table's declared one rather than read from its values.</summary>
    Public Declared As New List(Of Boolean)
    Public Rows As New List(Of Object())
End Class

Public Class Store
    ''' <summary>One connection serves every session; a batch holds this lock while it runs.</summary>
    Public ReadOnly Connection As SqliteConnection
    Public ReadOnly Lock As New Object

    ' Stored procedures and key constraints; their names start with "__" and stay out of the catalog.
    ' Object ids keep tables, procedures (from 1000000) and views (from 2000000) apart.
    ' Automatic indexes stay off: SQLite's partial ones compare a constant without the column's
    ' TSQL collation, so a join would miss padded char values.
    Private Const Schema As String = "
PRAGMA synchronous = OFF;
PRAGMA automatic_index = OFF;
CREATE TABLE IF NOT EXISTS __procs (name TEXT PRIMARY KEY COLLATE NOCASE, params TEXT, body TEXT);
CREATE TABLE IF NOT EXISTS __keys (CONSTRAINT_NAME TEXT PRIMARY KEY COLLATE NOCASE, TABLE_NAME TEXT COLLATE NOCASE, CONSTRAINT_TYPE TEXT);
CREATE TEMP VIEW sysobjects AS
  SELECT name, CASE type WHEN 'table' THEN rowid ELSE 2000000 + rowid END AS id, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS type
  FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT GLOB '__*' AND name NOT GLOB 'sqlite_*'
  UNION ALL SELECT name, 1000000 + rowid, 'P' FROM main.__procs;
CREATE TEMP VIEW INFORMATION_SCHEMA_COLUMNS AS
  SELECT 'Lanletec' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, o.name AS TABLE_NAME, c.name AS COLUMN_NAME, c.cid + 1 AS ORDINAL_POSITION,
         c.dflt_value AS COLUMN_DEFAULT, CASE c.""notnull"" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE,
         tsql('TYPENAME', c.type) AS DATA_TYPE, tsql('TYPELENGTH', c.type) AS CHARACTER_MAXIMUM_LENGTH
  FROM sysobjects o JOIN pragma_table_info(o.name) c WHERE o.type IN ('U', 'V');
CREATE TEMP VIEW INFORMATION_SCHEMA_TABLE_CONSTRAINTS AS
  SELECT 'Lanletec' AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, CONSTRAINT_NAME, 'Lanletec' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA,
         TABLE_NAME, CONSTRAINT_TYPE FROM main.__keys;
CREATE TEMP VIEW INFORMATION_SCHEMA_KEY_COLUMN_USAGE AS
  SELECT 'Lanletec' AS CONSTRAINT_CATALOG, 'dbo' AS CONSTRAINT_SCHEMA, k.CONSTRAINT_NAME, 'Lanletec' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA,
         k.TABLE_NAME, i.name AS COLUMN_NAME, i.seqno + 1 AS ORDINAL_POSITION
  FROM main.__keys k JOIN pragma_index_info(k.CONSTRAINT_NAME) i;
"

    Public Sub New(ByVal file As String)
        SqliteFunction.RegisterFunction(GetType(TsqlFunction))
        SqliteFunction.RegisterFunction(GetType(LikeFunction))
        SqliteFunction.RegisterFunction(GetType(LikeEscapeFunction))
        SqliteFunction.RegisterFunction(GetType(TsqlCollation))
        Connection = New SqliteConnection("Data Source=" & file)
        Connection.Open()
        Execute(Schema, Nothing)
    End Sub

    ''' <summary>Runs SQLite text with its parameters bound; returns the rows it changed.</summary>
    Public Function Execute(ByVal sql As String, ByVal params As IDictionary(Of String, Object)) As Long
        Using cmd As SqliteCommand = Command(sql, params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs a SQLite query; a column's type is the one its table declares, else its values'.</summary>
    Public Function Query(ByVal sql As String, ByVal params As IDictionary(Of String, Object)) As ResultSet
        Dim rs As New ResultSet
        Using cmd As SqliteCommand = Command(sql, params), reader As SqliteDataReader = cmd.ExecuteReader()
            Dim declared As New List(Of String)
            For i As Integer = 0 To reader.FieldCount - 1
                ' An expression without an alias has no name in T-SQL.
                Dim name As String = reader.GetName(i)
                rs.Names.Add(If(name = String.Empty OrElse name.Contains("(") OrElse name.Contains("'") OrElse Char.IsDigit(name(0)), String.Empty, name))
                declared.Add(reader.GetDataTypeName(i))
            Next
            While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                For i As Integer = 0 To row.Length - 1
                    Try
                        row(i) = reader.GetValue(i)
                        If TypeOf row(i) Is String Then row(i) = CStr(row(i)).Replace(Values.StoredNul, ChrW(0))
                    Catch ex As FormatException
                        row(i) = DBNull.Value
                    End Try
                Next
                rs.Rows.Add(row)
            End While
            For i As Integer = 0 To declared.Count - 1
                rs.Declared.Add(declared(i) <> String.Empty)
                If declared(i) <> String.Empty Then
                    rs.Types.Add(SqlType.Parse(declared(i)))
                Else
                    rs.Types.Add(ValueType(rs.Rows, i))
                End If
            Next
        End Using
        Return rs
    End Function

    ''' <summary>The widest type the column's values need: bigint over int, text over numbers.</summary>
    Private Shared Function ValueType(ByVal rows As List(Of Object()), ByVal i As Integer) As SqlType
        Dim chosen As SqlType = Nothing
        For Each row As Object() In rows
            If IsDBNull(row(i)) OrElse row(i) Is Nothing Then Continue For
            Dim t As SqlType = SqlType.OfValue(row(i))
            If chosen Is Nothing OrElse t.IsText OrElse (t.Name = "bigint" AndAlso chosen.Name = "int") OrElse (t.Name = "decimal" AndAlso chosen.Name.EndsWith("int")) Then
                If chosen Is Nothing OrElse Not chosen.IsText OrElse t.Size < 0 Then chosen = t
            End If
            If t.Name = "decimal" AndAlso chosen.Name = "decimal" Then chosen.Scale = Math.Max(chosen.Scale, t.Scale)
        Next
        Return If(chosen, SqlType.Parse("int"))
    End Function

    Private _columnTypes As Dictionary(Of String, SqlType)

    ''' <summary>The declared type of each column name in any table, the first table's where names repeat.</summary>
    Public Function ColumnTypes() As Dictionary(Of String, SqlType)
        If _columnTypes Is Nothing Then
            _columnTypes = New Dictionary(Of String, SqlType)(StringComparer.OrdinalIgnoreCase)
            For Each row As Object() In Query("SELECT c.name, c.type FROM main.sqlite_master m JOIN pragma_table_info(m.name) c WHERE m.type = 'table' AND m.name NOT GLOB '__*'", Nothing).Rows
                If Not _columnTypes.ContainsKey(CStr(row(0))) Then _columnTypes(CStr(row(0))) = SqlType.Parse(CStr(row(1)))
            Next
        End If
        Return _columnTypes
    End Function

    Public Sub SchemaChanged()
        _columnTypes = Nothing
    End Sub

    Private Function Command(ByVal sql As String, ByVal params As IDictionary(Of String, Object)) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, Connection)
        If params IsNot Nothing Then
            For Each p As KeyValuePair(Of String, Object) In params
                cmd.Parameters.AddWithValue(p.Key, Values.ToStore(p.Value))
            Next
        End If
        Return cmd
    End Function
End Class

''' <summary>Conversions between client values, SQLite values and T-SQL's own rules.</summary>
Public Module Values
    Public ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture
    Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"

    ' A U+0000 in text is kept as U+FFFF, a noncharacter: Mono's SQLite reads a text, and hands it
    ' to SQLite's and our functions, cut at its first U+0000, where T-SQL keeps the character.
    Public Const StoredNul As Char = ChrW(&HFFFF)

    ''' <summary>SQLite keeps integers, reals, text and blobs; dates go as sortable text.</summary>
    Public Function ToStore(ByVal v As Object) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
        If TypeOf v Is String Then Return CStr(v).Replace(ChrW(0), StoredNul)
        If TypeOf v Is DateTime Then Return CDate(v).ToString(DateFormat, Invariant)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Guid Then Return v.ToString.ToUpperInvariant
        If TypeOf v Is Decimal Then Return If(Decimal.Truncate(CDec(v)) = CDec(v) AndAlso Math.Abs(CDec(v)) < 1.0E+18D, CObj(CLng(v)), CObj(CDbl(v)))
        Return v
    End Function

    Public Function Text(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
        If TypeOf v Is DateTime Then Return CDate(v).ToString(DateFormat, Invariant)
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.###############", Invariant)
        If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, Invariant)
        Return v.ToString
    End Function

    ''' <summary>Reads a date from a DateTime, or from text as T-SQL takes it (yyyyMMdd, ISO, or month first).</summary>
    Public Function TryDate(ByVal v As Object, ByRef d As DateTime) As Boolean
        If TypeOf v Is DateTime Then d = CDate(v) : Return True
        Dim s As String = Text(v)
        If String.IsNullOrWhiteSpace(s) Then Return False
        Return DateTime.TryParseExact(s.Trim, {DateFormat, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff"},
                                      Invariant, DateTimeStyles.None, d) OrElse DateTime.TryParse(s, Invariant, DateTimeStyles.None, d)
    End Function

    ''' <summary>A number from a number or numeric text; Nothing when it is neither.</summary>
    Public Function Number(ByVal v As Object) As Double?
        If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
        If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
        Dim d As Double
        If TypeOf v Is String Then
            If Double.TryParse(CStr(v).Trim, NumberStyles.Float, Invariant, d) Then Return d
            Return Nothing
        End If
        Try
            Return Convert.ToDouble(v, Invariant)
        Catch ex As InvalidCastException
            Return Nothing
        End Try
    End Function

    Public Function Dec(ByVal v As Object) As Decimal
        Return If(TypeOf v Is Decimal, CDec(v), CDec(Number(v).Value))
    End Function

    ''' <summary>A value converted to a T-SQL type, as CONVERT, CAST and typed variables do.</summary>
    Public Function ConvertTo(ByVal v As Object, ByVal t As SqlType) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
        Select Case t.Name
            Case "int", "bigint", "smallint", "tinyint", "bit", "decimal", "numeric", "money", "smallmoney", "float", "real"
                Dim n As Double? = Number(v)
                ' T-SQL reads a blank string as 0 for the integer types.
                If Not n.HasValue AndAlso t.Name.EndsWith("int") AndAlso TypeOf v Is String AndAlso CStr(v).Trim = "" Then n = 0
                If Not n.HasValue Then
                    If TypeOf v Is DateTime Then Return (CDate(v) - New DateTime(1900, 1, 1)).TotalDays
                    Throw New TsqlException("Conversion failed when converting the value '" & Text(v) & "' to data type " & t.Name & ".")
                End If
                Select Case t.Name
                    Case "bit" : Return If(n.Value <> 0, 1L, 0L)
                    Case "decimal", "numeric", "money", "smallmoney"
                        Return CDbl(Math.Round(CDec(n.Value), If(t.Name.EndsWith("money"), 4, CInt(t.Scale)), MidpointRounding.AwayFromZero))
                    Case "float", "real" : Return n.Value
                End Select
                Return CLng(Math.Truncate(n.Value))
            Case "datetime", "smalldatetime", "date", "datetime2"
                Dim d As DateTime
                Dim s As String = Text(v)
                If TryDate(v, d) Then Return ToStore(If(t.Name = "date", d.Date, d))
                ' T-SQL reads a blank string as 1900-01-01.
                If s.Trim = "" Then Return ToStore(New DateTime(1900, 1, 1))
                Dim n As Double? = Number(v)
                If n.HasValue Then Return ToStore(New DateTime(1900, 1, 1).AddDays(n.Value))
                Throw New TsqlException("Conversion failed when converting date and/or time from character string.")
            Case "uniqueidentifier" : Return Text(v).ToUpperInvariant
        End Select
        If t.IsBinary Then Return v
        Dim str As String = Text(v)
        If t.Size > 0 AndAlso str.Length > t.Size Then str = str.Substring(0, t.Size)
        Return t.Padded(str)
    End Function

    ''' <summary>T-SQL LIKE: % and _ wildcards, [abc] and [^abc] sets, ignoring case.</summary>
    Public Function Like_(ByVal value As Object, ByVal pattern As Object, ByVal escape As String) As Object
        If value Is Nothing OrElse IsDBNull(value) OrElse pattern Is Nothing OrElse IsDBNull(pattern) Then Return DBNull.Value
        Dim p As String = Text(pattern)
        Dim sb As New StringBuilder("^")
        Dim i As Integer = 0
        While i < p.Length
            Dim c As Char = p(i)
            If escape IsNot Nothing AndAlso c.ToString = escape AndAlso i + 1 < p.Length Then
                sb.Append(Regex.Escape(p(i + 1).ToString)) : i += 2 : Continue While
            End If
            If c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append(".")
            ElseIf c = "["c AndAlso p.IndexOf("]"c, i + 1) > i Then
                Dim e As Integer = p.IndexOf("]"c, i + 1)
                Dim inner As String = p.Substring(i + 1, e - i - 1)
                Dim negate As Boolean = inner.StartsWith("^")
                If negate Then inner = inner.Substring(1)
                sb.Append("[").Append(If(negate, "^", "")).Append(inner.Replace("\", "\\").Replace("[", "\[")).Append("]")
                i = e
            Else
                sb.Append(Regex.Escape(c.ToString))
            End If
            i += 1
        End While
        ' As in T-SQL, trailing blanks of the value (a padded char column) are ignored.
        Return If(Regex.IsMatch(Text(value).TrimEnd(" "c), sb.Append("$").ToString, RegexOptions.IgnoreCase Or RegexOptions.Singleline), 1L, 0L)
    End Function
End Module

''' <summary>tsql('NAME', args...): the T-SQL functions SQLite has not, by name.</summary>
<SqliteFunction(Name:="tsql", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class TsqlFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args As Object()) As Object
        Dim name As String = CStr(args(0))
        Dim a As Object() = args.Skip(1).ToArray
        Dim nul As Boolean = a.Length > 0 AndAlso (a(0) Is Nothing OrElse IsDBNull(a(0)))
        Select Case name
            Case "NEWID" : Return Guid.NewGuid.ToString.ToUpperInvariant
            Case "CONVERT"
                ' A text type without a length converts to 30 characters.
                Dim t As SqlType = SqlType.Parse(CStr(a(0)))
                If t.IsText AndAlso Not CStr(a(0)).Contains("(") Then t.Size = 30
                Return ConvertTo(a(1), t)
            Case "TYPENAME" : Return SqlType.Parse(CStr(a(0))).Name
            Case "TYPELENGTH"
                Dim t As SqlType = SqlType.Parse(CStr(a(0)))
                If Not t.IsText AndAlso Not t.IsBinary Then Return DBNull.Value
                Return If(t.Size < 0, -1L, CLng(t.Size))
            Case "OBJNAME"
                Dim parts As String() = Text(a(0)).Split("."c)
                Return parts(parts.Length - 1).Trim("["c, "]"c, """"c)
        End Select
        If nul Then Return DBNull.Value
        Dim s As String = Text(a(0))
        Select Case name
            Case "LEN" : Return CLng(s.TrimEnd(" "c).Length)
            Case "LEFT" : Return s.Substring(0, Math.Max(0, Math.Min(s.Length, CInt(Number(a(1))))))
            Case "RIGHT" : Dim n As Integer = Math.Max(0, Math.Min(s.Length, CInt(Number(a(1))))) : Return s.Substring(s.Length - n)
            Case "SPACE" : Return New String(" "c, CInt(Number(a(0))))
            Case "STR" : Return Number(a(0)).Value.ToString("F0", Invariant).PadLeft(10)
        End Select
        Throw New TsqlException("'" & name & "' is not a recognized built-in function name.")
    End Function
End Class

''' <summary>LIKE in T-SQL's sense; SQLite calls like(pattern, value) for "value LIKE pattern".</summary>
<SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class LikeFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args As Object()) As Object
        Return Like_(args(1), args(0), Nothing)
    End Function
End Class

<SqliteFunction(Name:="like", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class LikeEscapeFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args As Object()) As Object
        Return Like_(args(1), args(0), Text(args(2)))
    End Function
End Class

''' <summary>The default collation of text columns: case-insensitive, trailing spaces ignored.</summary>
<SqliteFunction(Name:="TSQL", FuncType:=FunctionType.Collation)>
Public Class TsqlCollation
    Inherits SqliteFunction

    Public Overrides Function Compare(ByVal x As String, ByVal y As String) As Integer
        Return String.Compare(x.TrimEnd(" "c), y.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
    End Function
End Class
