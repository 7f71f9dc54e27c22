' Stand-in for SQL Server: splits T-SQL text into tokens, leaving comments out.

Public Enum TokenKind
    Word        ' keyword or plain name
    Name        ' [bracketed] name
    Str         ' 'text' or N'text'
    Num
    Var         ' @name
    Sym         ' punctuation and operators
End Enum

Public Class Token
    Public Kind As TokenKind
    ''' <summary>The name without brackets, the string without quotes, or the token as written.</summary>
    Public Text As String

    Public Sub New(ByVal kind As TokenKind, ByVal text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    ''' <summary>True for a plain word equal to one of the given keywords, ignoring case.</summary>
    Public Function Is_(ByVal ParamArray words As String()) As Boolean
        If Kind <> TokenKind.Word AndAlso Kind <> TokenKind.Sym Then Return False
        For Each w As String In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Public Overrides Function ToString() As String
        Select Case Kind
            Case TokenKind.Name : Return "[" & Text.Replace("]", "]]") & "]"
            Case TokenKind.Str : Return "'" & Text.Replace("'", "''") & "'"
        End Select
        Return Text
    End Function
End Class

Public Module Lexer

    Public Function Tokenize(ByVal sql As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i As Integer = 0
        Dim n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e As Integer = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                list.Add(New Token(TokenKind.Str, Quoted(sql, i, "'"c)))
            ElseIf c = "["c Then
                list.Add(New Token(TokenKind.Name, Quoted(sql, i, "]"c)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim s As Integer = i
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c OrElse
                                     ((sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c)) OrElse
                                     ((sql(i) = "-"c OrElse sql(i) = "+"c) AndAlso (sql(i - 1) = "e"c OrElse sql(i - 1) = "E"c)))
                    i += 1
                End While
                list.Add(New Token(TokenKind.Num, sql.Substring(s, i - s)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                Dim s As Integer = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "@"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c)
                    i += 1
                End While
                Dim w As String = sql.Substring(s, i - s)
                list.Add(New Token(If(w.StartsWith("@"), TokenKind.Var, TokenKind.Word), w))
            Else
                Dim two As String = If(i + 1 < n, sql.Substring(i, 2), String.Empty)
                If Array.IndexOf({"<>", "<=", ">=", "!="}, two) >= 0 Then
                    list.Add(New Token(TokenKind.Sym, two))
                    i += 2
                Else
                    ' A double-quoted identifier is not read as a name, so each quote becomes a
                    ' lone symbol, unlike SQL Server with QUOTED_IDENTIFIER on. Compound operators
                    ' such as += are split into single characters.
                    list.Add(New Token(TokenKind.Sym, c.ToString))
                    i += 1
                End If
            End If
        End While
        Return list
    End Function

    ''' <summary>Reads a quoted run from its opening character; the closing one doubled stands for itself.</summary>
    Private Function Quoted(ByVal sql As String, ByRef i As Integer, ByVal close As Char) As String
        Dim sb As New StringBuilder
        i += 1
        While i < sql.Length
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    sb.Append(close)
                    i += 2
                    Continue While
                End If
                i += 1
                Return sb.ToString
            End If
            sb.Append(sql(i))
            i += 1
        End While
        Throw New TsqlException("Unclosed quotation mark after the character string '" & sb.ToString & "'.")
    End Function

    ''' <summary>Writes tokens back as T-SQL text, one space between tokens.</summary>
    Public Function Join(ByVal tokens As IEnumerable(Of Token)) As String
        Return String.Join(" ", tokens.Select(Function(t) t.ToString))
    End Function
End Module

''' <summary>An error that reaches the client as an ERROR token.</summary>
Public Class TsqlException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
