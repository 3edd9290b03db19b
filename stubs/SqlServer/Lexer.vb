' Stand-in for SQL Server: the T-SQL tokenizer that the translation to PostgreSQL works on.
Imports System.Text

Public Enum TK
    Word    ' identifier or keyword, unquoted
    QName   ' [name], "name" or #temp: always an identifier
    Str     ' 'text' or N'text' (Text holds the content, quotes undone)
    Num
    Var     ' @name or @@name
    Op      ' punctuation and operators
    Raw     ' already PostgreSQL: emitted as it is
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public U As String
    Public Gen As Boolean   ' made by the translation: never quoted

    Public Sub New(kind As TK, text As String)
        Me.Kind = kind
        Me.Text = text
        U = If(kind = TK.Word OrElse kind = TK.Var, text.ToUpperInvariant(), text)
    End Sub

    Public Function IsW(ParamArray words() As String) As Boolean
        If Kind <> TK.Word Then Return False
        For Each wd In words
            If U = wd Then Return True
        Next
        Return False
    End Function

    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function

    Public Function IsName() As Boolean
        Return Kind = TK.Word OrElse Kind = TK.QName
    End Function

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Public Module Lexer
    ' Words that PostgreSQL reserves but T-SQL lets a schema use as names: emitted quoted.
    ReadOnly PgReserved As New HashSet(Of String)({"LIMIT", "ANALYSE", "ANALYZE", "ARRAY", "BOTH", "DO", "FREEZE", "ILIKE",
        "LATERAL", "LEADING", "LOCALTIME", "LOCALTIMESTAMP", "NOTNULL", "PLACING", "RETURNING", "SIMILAR", "SYMMETRIC",
        "ASYMMETRIC", "TRAILING", "VARIADIC", "VERBOSE", "WINDOW", "CONCURRENTLY", "INITIALLY", "DEFERRABLE", "OVERLAPS",
        "CURRENT_CATALOG", "CURRENT_ROLE", "CURRENT_SCHEMA", "COLLATION"})

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        Dim i = 0, n = sql.Length
        While i < n
            Dim c = sql(i)
            Dim nx = If(i + 1 < n, sql(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) OrElse c = ChrW(0) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim depth = 0
                Do
                    If i + 1 < n AndAlso sql(i) = "/"c AndAlso sql(i + 1) = "*"c Then
                        depth += 1 : i += 2
                    ElseIf i + 1 < n AndAlso sql(i) = "*"c AndAlso sql(i + 1) = "/"c Then
                        depth -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While depth > 0 AndAlso i < n
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                r.Add(New Tok(TK.Str, Meridiano(Quoted(sql, i, "'"c))))
            ElseIf c = "["c Then
                r.Add(New Tok(TK.QName, Quoted(sql, i, "]"c)))
            ElseIf c = """"c Then
                r.Add(New Tok(TK.QName, Quoted(sql, i, """"c)))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                Dim s = i + 2 : i = s
                While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                Dim hex = sql.Substring(s, i - s)
                If hex.Length Mod 2 = 1 Then hex = "0" & hex
                r.Add(New Tok(TK.Raw, "'\x" & hex & "'::bytea"))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim s = i
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse ((sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) AndAlso i + 2 < n AndAlso Char.IsDigit(sql(i + 2)))) Then
                    i += 2
                    While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                End If
                r.Add(New Tok(TK.Num, sql.Substring(s, i - s)))
            ElseIf c = "@"c OrElse c = "#"c OrElse c = "_"c OrElse Char.IsLetter(c) Then
                Dim s = i
                i += 1
                While i < n AndAlso (sql(i) = "@"c OrElse sql(i) = "#"c) AndAlso i = s + 1 : i += 1 : End While
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "$"c OrElse sql(i) = "#"c OrElse sql(i) = "@"c) : i += 1 : End While
                Dim w = sql.Substring(s, i - s)
                r.Add(New Tok(If(c = "@"c, TK.Var, If(c = "#"c, TK.QName, TK.Word)), w))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" OrElse two = "::" Then
                    r.Add(New Tok(TK.Op, If(two = "!<", ">=", If(two = "!>", "<=", two))))
                    i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString()))
                    i += 1
                End If
            End If
        End While
        Return r
    End Function

    ' Reads a quoted run starting at sql(i) (the opening quote); a doubled closing quote stands for itself.
    Private Function Quoted(sql As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder()
        i += 1
        While i < sql.Length
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    sb.Append(close) : i += 2 : Continue While
                End If
                i += 1
                Return sb.ToString()
            End If
            sb.Append(sql(i)) : i += 1
        End While
        Return sb.ToString()
    End Function

    Public Function Lit(s As String) As String
        ' NUL characters are dropped from the literal, so a string that holds one loses it, while
        ' SQL Server keeps NUL inside character data.
        Return "'" & s.Replace(ChrW(0), "").Replace("'", "''") & "'"
    End Function

    Public Function QuoteId(s As String) As String
        Return """" & s.ToLowerInvariant().Replace("""", """""") & """"
    End Function

    ' PostgreSQL text of a token list: names folded to lower case so that every spelling meets.
    Public Function Emit(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder()
        Dim prev As Tok = Nothing
        Dim list = toks.ToList()
        For k = 0 To list.Count - 1
            Dim t = list(k)
            Dim s As String
            Select Case t.Kind
                Case TK.Word
                    Dim nextParen = k + 1 < list.Count AndAlso list(k + 1).IsOp("(")
                    s = If(PgReserved.Contains(t.U) AndAlso Not nextParen AndAlso Not t.Gen, QuoteId(t.Text), t.Text.ToLowerInvariant())
                Case TK.QName : s = QuoteId(t.Text)
                Case TK.Str : s = Lit(t.Text)
                Case Else : s = t.Text
            End Select
            Dim glue = prev Is Nothing OrElse prev.IsOp(".") OrElse prev.IsOp("(") OrElse t.IsOp(".") OrElse t.IsOp(",") OrElse t.IsOp(")") OrElse t.IsOp("::") OrElse prev.IsOp("::")
            If Not glue Then sb.Append(" "c)
            sb.Append(s)
            prev = t
        Next
        Return sb.ToString()
    End Function
    ' A date written in the Spanish culture ends in "a. m." / "p. m."; SQL Server reads it as AM / PM.
    Private Function Meridiano(t As String) As String
        If Not Text.RegularExpressions.Regex.IsMatch(t, "^\d{1,4}[-/.]\d{1,2}[-/.]\d{1,4} \d{1,2}:\d{2}(:\d{2})?\s*[ap]\.\s?m\.$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then Return t
        Return Text.RegularExpressions.Regex.Replace(t, "([ap])\.\s?m\.$", "$1M", Text.RegularExpressions.RegexOptions.IgnoreCase).ToUpperInvariant()
    End Function
End Module
