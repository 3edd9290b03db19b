' Stand-in for SQL Server: turns T-SQL (as token lists) into PostgreSQL text.
Imports System.Text

Public Module Translate
    ReadOnly Hints As New HashSet(Of String)({"NOLOCK", "READUNCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "TABLOCK", "TABLOCKX",
        "PAGLOCK", "NOWAIT", "READPAST", "XLOCK", "READCOMMITTED", "REPEATABLEREAD", "SERIALIZABLE", "INDEX", "FORCESEEK"})
    ReadOnly ListEnd As New HashSet(Of String)({"FROM", "INTO", "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "FOR", "OPTION"})
    ReadOnly NotFunc As New HashSet(Of String)({"INTO", "TABLE", "REFERENCES", "JOIN", "FROM", "UPDATE", "ON", "VIEW", "FUNCTION", "APPLY"})
    ReadOnly StringTypes As New HashSet(Of String)({"VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT", "SYSNAME", "XML"})
    ReadOnly DateParts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"YEAR", "year"}, {"YY", "year"}, {"YYYY", "year"}, {"QUARTER", "quarter"}, {"QQ", "quarter"}, {"Q", "quarter"},
        {"MONTH", "month"}, {"MM", "month"}, {"M", "month"}, {"DAYOFYEAR", "doy"}, {"DY", "doy"}, {"Y", "doy"},
        {"DAY", "day"}, {"DD", "day"}, {"D", "day"}, {"WEEK", "week"}, {"WK", "week"}, {"WW", "week"},
        {"WEEKDAY", "dow"}, {"DW", "dow"}, {"HOUR", "hour"}, {"HH", "hour"}, {"MINUTE", "minute"}, {"MI", "minute"},
        {"N", "minute"}, {"SECOND", "second"}, {"SS", "second"}, {"S", "second"}, {"MILLISECOND", "millisecond"}, {"MS", "millisecond"}}
    ReadOnly Renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"LEN", "ts_len"}, {"DATALENGTH", "ts_datalength"}, {"LTRIM", "ts_ltrim"}, {"RTRIM", "ts_rtrim"}, {"LEFT", "ts_left"},
        {"RIGHT", "ts_right"}, {"CHARINDEX", "ts_charindex"}, {"STR", "ts_str"}, {"SPACE", "ts_space"},
        {"REPLICATE", "ts_replicate"}, {"NEWID", "gen_random_uuid"}, {"ISNUMERIC", "ts_isnumeric"}, {"ROUND", "ts_round"},
        {"CHAR", "chr"}, {"NCHAR", "chr"}, {"OBJECT_ID", "ts_object_id"}, {"DB_NAME", "current_database"}, {"LOG", "ln"},
        {"LOG10", "log"}, {"RAND", "random"}, {"SUBSTRING", "ts_substring"}, {"UPPER", "ts_upper"}, {"LOWER", "ts_lower"},
        {"ISDATE", "ts_isdate"}, {"REVERSE", "ts_reverse"}, {"ATN2", "atan2"}, {"CEILING", "ceiling"}}

    Public Function Wt(s As String) As Tok
        Return New Tok(TK.Word, s) With {.Gen = True}
    End Function
    Public Function Ot(s As String) As Tok
        Return New Tok(TK.Op, s)
    End Function
    Public Function Rt(s As String) As Tok
        Return New Tok(TK.Raw, s)
    End Function

    Public Function MatchParen(t As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For k = open To t.Count - 1
            If t(k).IsOp("(") Then d += 1
            If t(k).IsOp(")") Then
                d -= 1
                If d = 0 Then Return k
            End If
        Next
        Throw New TsqlException(102, "Incorrect syntax: missing ')'.")
    End Function

    Public Function SplitTop(t As List(Of Tok), Optional sep As String = ",") As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)) From {New List(Of Tok)}
        Dim d = 0
        For Each x In t
            If x.IsOp("(") Then d += 1
            If x.IsOp(")") Then d -= 1
            If d = 0 AndAlso x.IsOp(sep) Then
                r.Add(New List(Of Tok))
            Else
                r(r.Count - 1).Add(x)
            End If
        Next
        If r.Count = 1 AndAlso r(0).Count = 0 Then r.Clear()
        Return r
    End Function

    Private Function Joined(parts As List(Of List(Of Tok)), sep As String) As List(Of Tok)
        Dim r As New List(Of Tok)
        For k = 0 To parts.Count - 1
            If k > 0 Then r.Add(Ot(sep))
            r.AddRange(parts(k))
        Next
        Return r
    End Function

    ' Index of the first token at depth 0 from start that satisfies f, or t.Count.
    Public Function FindTop(t As List(Of Tok), start As Integer, f As Func(Of Tok, Boolean)) As Integer
        Dim d = 0
        For k = start To t.Count - 1
            If t(k).IsOp("(") Then d += 1
            If t(k).IsOp(")") Then d -= 1
            If d = 0 AndAlso f(t(k)) Then Return k
        Next
        Return t.Count
    End Function

    ' db.dbo.t, db..t and dbo.t become t (one database holds everything).
    Public Function StripSchemas(t As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim i = 0
        While i < t.Count
            If t(i).IsName() AndAlso i + 1 < t.Count AndAlso t(i + 1).IsOp(".") Then
                Dim parts As New List(Of Tok) From {t(i)}
                Dim j = i
                While j + 1 < t.Count AndAlso t(j + 1).IsOp(".")
                    If j + 2 < t.Count AndAlso t(j + 2).IsName() Then
                        parts.Add(t(j + 2)) : j += 2
                    ElseIf j + 2 < t.Count AndAlso t(j + 2).IsOp(".") Then
                        parts.Add(Nothing) : j += 1
                    Else
                        Exit While
                    End If
                End While
                Dim isDbo = Function(x As Tok) x Is Nothing OrElse x.U.Equals("DBO", StringComparison.OrdinalIgnoreCase)
                Dim keep = parts
                If parts.Count >= 3 AndAlso isDbo(parts(1)) Then
                    keep = parts.Skip(2).ToList()
                ElseIf parts.Count >= 2 AndAlso isDbo(parts(0)) Then
                    keep = parts.Skip(1).ToList()
                End If
                For k = 0 To keep.Count - 1
                    If k > 0 Then o.Add(Ot("."))
                    o.Add(keep(k))
                Next
                i = j + 1
            Else
                o.Add(t(i)) : i += 1
            End If
        End While
        Return o
    End Function

    ' ---- types ----
    Public Function TypeName(t As List(Of Tok), ByRef args As List(Of String)) As String
        args = New List(Of String)
        If t.Count = 0 Then Return ""
        Dim name = t(0).Text.ToUpperInvariant()
        Dim k = 1
        If name = "DOUBLE" AndAlso t.Count > 1 AndAlso t(1).IsW("PRECISION") Then k = 2 : name = "FLOAT"
        If (name = "NATIONAL" OrElse name = "CHARACTER") AndAlso t.Count > 1 AndAlso t(1).IsW("VARYING", "CHAR", "CHARACTER") Then k = 2 : name = "NVARCHAR"
        If k < t.Count AndAlso t(k).IsOp("(") Then
            For Each a In t.Skip(k + 1)
                If a.IsOp(")") Then Exit For
                If Not a.IsOp(",") Then args.Add(a.Text.ToUpperInvariant())
            Next
        End If
        Return name
    End Function

    ' PostgreSQL type for a T-SQL type; ddl: column of a table (text kinds become citext, compared without regard to case).
    Public Function PgType(t As List(Of Tok), ddl As Boolean) As String
        Dim a As List(Of String) = Nothing
        Dim n = TypeName(t, a)
        Dim a0 = If(a.Count > 0, a(0), "")
        Select Case n
            Case "INT", "INTEGER" : Return "integer"
            Case "BIGINT" : Return "bigint"
            ' TINYINT becomes smallint here, so negatives and values above 255 are stored, where
            ' SQL Server's tinyint refuses them with an overflow error.
            Case "SMALLINT", "TINYINT" : Return "smallint"
            ' BIT becomes numeric(1,0), which keeps any whole number from -9 to 9; SQL Server's
            ' bit holds only 0, 1 or NULL and stores any other nonzero value as 1.
            Case "BIT" : Return "numeric(1,0)"
            Case "DECIMAL", "NUMERIC", "DEC"
                If a.Count = 0 Then Return "numeric(18,0)"
                Return "numeric(" & a0 & "," & If(a.Count > 1, a(1), "0") & ")"
            Case "MONEY" : Return "numeric(19,4)"
            Case "SMALLMONEY" : Return "numeric(10,4)"
            Case "FLOAT" : Return If(a0 <> "" AndAlso Val(a0) <= 24, "real", "double precision")
            Case "REAL" : Return "real"
            ' DATETIME2 keeps milliseconds here whatever precision it was given; SQL Server's
            ' datetime2 keeps seven fractional digits unless told fewer.
            Case "DATETIME", "DATETIME2" : Return "timestamp(3)"
            Case "SMALLDATETIME" : Return "timestamp(0)"
            Case "DATE" : Return "date"
            Case "TIME" : Return "time"
            Case "DATETIMEOFFSET" : Return "timestamptz"
            Case "VARBINARY", "BINARY", "IMAGE", "TIMESTAMP", "ROWVERSION" : Return "bytea"
            Case "UNIQUEIDENTIFIER" : Return "uuid"
            Case "TEXT", "NTEXT", "XML", "SQL_VARIANT" : Return If(ddl, "citext", "text")
            Case "VARCHAR", "NVARCHAR", "SYSNAME", "CHAR", "NCHAR"
                If ddl Then Return "citext"
                If a0 = "" OrElse a0 = "MAX" Then Return If(n.EndsWith("CHAR") AndAlso Not n.EndsWith("VARCHAR") AndAlso a0 = "", "char(1)", "text")
                Return If(n.EndsWith("VARCHAR"), "varchar(", "char(") & a0 & ")"
            Case Else : Return n.ToLowerInvariant()
        End Select
    End Function

    ' ---- expressions and queries ----
    Public Function Tr(src As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim limit As List(Of Tok) = Nothing
        Dim selAt = -1
        Dim onTrue = 0
        Dim flush = Sub(beforeUnion As Boolean)
                        If limit Is Nothing Then Return
                        If beforeUnion Then o.Insert(selAt, Ot("("))
                        o.Add(Rt("LIMIT")) : o.AddRange(limit)
                        If beforeUnion Then o.Add(Ot(")"))
                        limit = Nothing
                    End Sub
        Dim i = 0
        While i < src.Count
            Dim t = src(i)
            Dim nx = If(i + 1 < src.Count, src(i + 1), Nothing)
            If onTrue = 2 AndAlso Not t.IsName() AndAlso Not t.IsW("AS") Then o.Add(Wt("ON")) : o.Add(Wt("TRUE")) : onTrue = 0
            ' Table hints, written WITH (...) here or as a bare (...) after a name below, are
            ' dropped, so no lock, isolation or index choice they ask of SQL Server takes effect.
            If t.IsW("WITH") AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") AndAlso i + 2 < src.Count AndAlso src(i + 2).Kind = TK.Word AndAlso Hints.Contains(src(i + 2).U) Then
                i = MatchParen(src, i + 1) + 1 : Continue While
            End If
            If t.IsOp("(") Then
                Dim j = MatchParen(src, i)
                Dim inner = src.GetRange(i + 1, j - i - 1)
                If inner.Count >= 1 AndAlso inner(0).Kind = TK.Word AndAlso Hints.Contains(inner(0).U) AndAlso o.Count > 0 AndAlso (o(o.Count - 1).IsName() AndAlso Not o(o.Count - 1).IsW("IN", "EXISTS", "VALUES", "AS", "ON", "AND", "OR", "NOT", "WHERE")) Then
                    i = j + 1 : Continue While
                End If
                o.Add(t) : o.AddRange(Tr(inner)) : o.Add(src(j))
                If onTrue = 1 Then onTrue = 2
                i = j + 1 : Continue While
            End If
            If t.Kind = TK.Word AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") AndAlso Not (o.Count > 0 AndAlso o(o.Count - 1).Kind = TK.Word AndAlso NotFunc.Contains(o(o.Count - 1).U)) Then
                Dim j = MatchParen(src, i + 1)
                Dim args = SplitTop(src.GetRange(i + 2, j - i - 2))
                i = j + 1
                If Func(t, args, o, src, i) Then Continue While
                o.Add(t) : o.Add(Ot("(")) : o.AddRange(Tr(Joined(args, ","))) : o.Add(Ot(")"))
                Continue While
            End If
            If t.IsW("SELECT") Then
                selAt = o.Count
                o.Add(t) : i += 1
                While i < src.Count AndAlso src(i).IsW("ALL", "DISTINCT")
                    o.Add(src(i)) : i += 1
                End While
                If i < src.Count AndAlso src(i).IsW("TOP") Then
                    i += 1
                    If src(i).IsOp("(") Then
                        Dim j = MatchParen(src, i)
                        limit = Tr(src.GetRange(i, j - i + 1)) : i = j + 1
                    Else
                        limit = New List(Of Tok) From {src(i)} : i += 1
                    End If
                    ' TOP n PERCENT drops the limit, so all rows come back; SQL Server returns
                    ' that percentage of them.
                    If i < src.Count AndAlso src(i).IsW("PERCENT") Then limit = Nothing : i += 1
                    ' WITH TIES is skipped, so exactly n rows come back; SQL Server also returns
                    ' the rows that tie with the last one on the ORDER BY.
                    If i + 1 < src.Count AndAlso src(i).IsW("WITH") AndAlso src(i + 1).IsW("TIES") Then i += 2
                End If
                Dim e = FindTop(src, i, Function(x) x.Kind = TK.Word AndAlso ListEnd.Contains(x.U))
                Dim items = SplitTop(src.GetRange(i, e - i))
                For k = 0 To items.Count - 1
                    If k > 0 Then o.Add(Ot(","))
                    o.AddRange(TrItem(items(k)))
                Next
                i = e : Continue While
            End If
            If t.IsW("UNION", "EXCEPT", "INTERSECT") Then
                flush(True) : o.Add(t) : i += 1 : Continue While
            End If
            If t.IsW("LIKE") Then
                Dim neg = o.Count > 0 AndAlso o(o.Count - 1).IsW("NOT")
                If nx IsNot Nothing AndAlso nx.Kind = TK.Str AndAlso nx.Text.Contains("[") Then
                    If neg Then o.RemoveAt(o.Count - 1)
                    o.Add(Ot(If(neg, "!~*", "~*"))) : o.Add(Rt(Lit(LikeRegex(nx.Text))))
                    i += 2 : Continue While
                End If
                ' Every LIKE becomes ILIKE, case-insensitive whatever the column's collation; in
                ' SQL Server, case in LIKE follows the collation.
                o.Add(Wt("ILIKE")) : i += 1 : Continue While
            End If
            If t.IsW("INTO") AndAlso nx IsNot Nothing AndAlso nx.Kind = TK.QName AndAlso nx.Text.StartsWith("#") AndAlso selAt >= 0 Then
                o.Add(t) : o.Add(Wt("TEMP")) : o.Add(Wt("TABLE")) : o.Add(nx) : i += 2 : Continue While
            End If
            ' COLLATE and the collation name after it are dropped, so the named collation's
            ' comparison rules are not applied.
            If t.IsW("COLLATE") Then i += 2 : Continue While
            If t.IsW("CURRENT_TIMESTAMP") Then o.Add(Rt("ts_getdate()")) : i += 1 : Continue While
            If t.IsW("CROSS", "OUTER") AndAlso nx IsNot Nothing AndAlso nx.IsW("APPLY") Then
                If t.IsW("CROSS") Then
                    o.Add(Wt("CROSS")) : o.Add(Wt("JOIN")) : o.Add(Wt("LATERAL"))
                Else
                    o.Add(Wt("LEFT")) : o.Add(Wt("JOIN")) : o.Add(Wt("LATERAL")) : onTrue = 1
                End If
                i += 2 : Continue While
            End If
            If t.Kind = TK.Str AndAlso o.Count > 0 AndAlso o(o.Count - 1).IsW("AS") Then
                o.Add(New Tok(TK.QName, t.Text)) : i += 1 : Continue While
            End If
            o.Add(t) : i += 1
        End While
        If onTrue = 2 Then o.Add(Wt("ON")) : o.Add(Wt("TRUE"))
        flush(False)
        Return o
    End Function

    Private Function TrItem(item As List(Of Tok)) As List(Of Tok)
        If item.Count >= 3 AndAlso (item(0).IsName() OrElse item(0).Kind = TK.Str) AndAlso item(1).IsOp("=") Then
            Dim r = Tr(item.GetRange(2, item.Count - 2))
            r.Add(Wt("AS")) : r.Add(New Tok(TK.QName, item(0).Text))
            Return r
        End If
        Return Tr(item)
    End Function

    Private Function LikeRegex(p As String) As String
        Dim sb As New StringBuilder("^")
        Dim inClass = False
        For Each c In p
            If inClass Then
                If c = "]"c Then inClass = False
                sb.Append(If(c = "\"c, "\\", c.ToString()))
            ElseIf c = "["c Then
                inClass = True : sb.Append(c)
            ElseIf c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append(".")
            ElseIf ".^$*+?(){}|\".IndexOf(c) >= 0 Then
                sb.Append("\"c).Append(c)
            Else
                sb.Append(c)
            End If
        Next
        Return sb.Append("$").ToString()
    End Function

    Private Function Part(t As List(Of Tok)) As Tok
        Dim p = If(t.Count > 0, t(0).Text.Trim("'"c), "day")
        Dim v As String = Nothing
        Return Rt(Lit(If(DateParts.TryGetValue(p, v), v, p.ToLowerInvariant())))
    End Function

    ' Rewrites a call of a T-SQL function; False leaves it as it is.
    Private Function Func(name As Tok, a As List(Of List(Of Tok)), o As List(Of Tok), src As List(Of Tok), ByRef i As Integer) As Boolean
        Dim arg = Function(k As Integer) Tr(a(k))
        Dim call_ = Sub(fn As String, parts As List(Of List(Of Tok)))
                        o.Add(Rt(fn)) : o.Add(Ot("(")) : o.AddRange(Joined(parts, ",")) : o.Add(Ot(")"))
                    End Sub
        Select Case name.U
            Case "ISNULL"
                If a.Count <> 2 Then Return False
                Dim b = arg(1)
                ' SQL Server converts the second value to the first one's type: an untyped literal does that here.
                If b.Count = 1 AndAlso b(0).Kind = TK.Num Then b = New List(Of Tok) From {New Tok(TK.Str, b(0).Text)}
                If b.Count = 2 AndAlso b(0).IsOp("-") AndAlso b(1).Kind = TK.Num Then b = New List(Of Tok) From {New Tok(TK.Str, "-" & b(1).Text)}
                If b.Count = 1 AndAlso b(0).Kind = TK.Str AndAlso b(0).Text = "" Then
                    Dim e As New List(Of Tok) From {Rt("ts_empty"), Ot("(")} : e.AddRange(arg(0)) : e.Add(Ot(")"))
                    b = e
                End If
                call_("coalesce", New List(Of List(Of Tok)) From {arg(0), b})
            ' TRY_CONVERT and TRY_CAST are rewritten exactly as CONVERT and CAST, with nothing
            ' that turns a failed conversion into NULL as SQL Server does.
            Case "CONVERT", "TRY_CONVERT"
                If a.Count < 2 Then Return False
                Dim style = If(a.Count > 2, arg(2), New List(Of Tok) From {New Tok(TK.Num, "0")})
                CastTo(a(0), arg(1), style, o)
            Case "CAST", "TRY_CAST"
                If a.Count <> 1 Then Return False
                Dim k = a(0).FindLastIndex(Function(x) x.IsW("AS"))
                If k < 1 Then Return False
                CastTo(a(0).GetRange(k + 1, a(0).Count - k - 1), Tr(a(0).GetRange(0, k)), New List(Of Tok) From {New Tok(TK.Num, "0")}, o)
            Case "COUNT"
                o.Add(Wt("CAST")) : o.Add(Ot("(")) : o.Add(Wt("count")) : o.Add(Ot("(")) : o.AddRange(Tr(Joined(a, ","))) : o.Add(Ot(")"))
                If i + 1 < src.Count AndAlso src(i).IsW("OVER") AndAlso src(i + 1).IsOp("(") Then
                    Dim j = MatchParen(src, i + 1)
                    o.AddRange(Tr(src.GetRange(i, j - i + 1))) : i = j + 1
                End If
                o.Add(Wt("AS")) : o.Add(Wt("integer")) : o.Add(Ot(")"))
            Case "COUNT_BIG" : call_("count", New List(Of List(Of Tok)) From {Tr(Joined(a, ","))})
            Case "GETDATE", "SYSDATETIME", "GETUTCDATE", "SYSUTCDATETIME"
                o.Add(Rt(If(name.U.Contains("UTC"), "(now() at time zone 'utc')::timestamp(3)", "ts_getdate()")))
            Case "DATEADD", "DATEDIFF"
                If a.Count <> 3 Then Return False
                call_("ts_" & name.U.ToLowerInvariant(), New List(Of List(Of Tok)) From {New List(Of Tok) From {Part(a(0))}, arg(1), arg(2)})
            Case "DATEPART", "DATENAME"
                If a.Count <> 2 Then Return False
                call_("ts_" & name.U.ToLowerInvariant(), New List(Of List(Of Tok)) From {New List(Of Tok) From {Part(a(0))}, arg(1)})
            Case "YEAR", "MONTH", "DAY"
                If a.Count <> 1 Then Return False
                call_("ts_datepart", New List(Of List(Of Tok)) From {New List(Of Tok) From {Rt(Lit(name.U.ToLowerInvariant()))}, arg(0)})
            ' IDENT_CURRENT's table argument is ignored, and it gives the same ts_identity() as
            ' SCOPE_IDENTITY; SQL Server returns the last identity made for that table in any
            ' session or scope.
            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : o.Add(Rt("ts_identity()"))
            Case "IIF"
                If a.Count <> 3 Then Return False
                o.Add(Wt("CASE")) : o.Add(Wt("WHEN")) : o.AddRange(arg(0)) : o.Add(Wt("THEN")) : o.AddRange(arg(1))
                o.Add(Wt("ELSE")) : o.AddRange(arg(2)) : o.Add(Wt("END"))
            Case "USER_NAME", "SUSER_SNAME", "SUSER_NAME", "SYSTEM_USER" : o.Add(Rt("current_user::text"))
            ' HOST_NAME is a fixed string here; SQL Server returns the client workstation's name.
            Case "HOST_NAME" : o.Add(Rt("'STOCK'"))
            Case Else
                Dim fn As String = Nothing
                If Not Renamed.TryGetValue(name.U, fn) Then Return False
                call_(fn, a.Select(Function(x) Tr(x)).ToList())
        End Select
        Return True
    End Function

    Private Sub CastTo(typeToks As List(Of Tok), expr As List(Of Tok), style As List(Of Tok), o As List(Of Tok))
        Dim args As List(Of String) = Nothing
        Dim n = TypeName(typeToks, args)
        Dim pg = PgType(typeToks, False)
        o.Add(Wt("CAST")) : o.Add(Ot("("))
        ' The style reaches ts_fmt only for string targets; conversions to dates or numbers drop
        ' it, while SQL Server also uses it to read a date from a string.
        If StringTypes.Contains(n) Then
            o.Add(Rt("ts_fmt")) : o.Add(Ot("(")) : o.AddRange(expr) : o.Add(Ot(",")) : o.AddRange(style) : o.Add(Ot(")"))
        ElseIf pg = "bytea" Then
            o.Add(Rt("ts_tobin")) : o.Add(Ot("(")) : o.AddRange(expr) : o.Add(Ot(")"))
        ElseIf pg = "integer" OrElse pg = "bigint" OrElse pg = "smallint" Then
            o.Add(Rt("ts_trunc")) : o.Add(Ot("(")) : o.AddRange(expr) : o.Add(Ot(")"))
        Else
            o.AddRange(expr)
        End If
        o.Add(Wt("AS")) : o.Add(Rt(pg)) : o.Add(Ot(")"))
    End Sub

    ' ---- result column names in the spelling the query used ----
    ' One entry per select-list item: its name, "" for an unnamed expression, Nothing for * (table columns).
    Public Function SelectNames(t As List(Of Tok)) As List(Of String)
        Dim s = FindTop(t, 0, Function(x) x.IsW("SELECT"))
        If s >= t.Count Then Return Nothing
        Dim i = s + 1
        While i < t.Count AndAlso t(i).IsW("ALL", "DISTINCT") : i += 1 : End While
        If i < t.Count AndAlso t(i).IsW("TOP") Then
            i += 1
            If i < t.Count AndAlso t(i).IsOp("(") Then i = MatchParen(t, i)
            i += 1
            If i < t.Count AndAlso t(i).IsW("PERCENT") Then i += 1
            If i + 1 < t.Count AndAlso t(i).IsW("WITH") AndAlso t(i + 1).IsW("TIES") Then i += 2
        End If
        Dim e = FindTop(t, i, Function(x) x.Kind = TK.Word AndAlso ListEnd.Contains(x.U))
        Dim r As New List(Of String)
        For Each it In SplitTop(t.GetRange(i, e - i))
            Dim n = it.Count
            If n = 0 Then Continue For
            Dim last = it(n - 1)
            If last.IsOp("*") Then
                r.Add(Nothing)
            ElseIf n >= 3 AndAlso (it(0).IsName() OrElse it(0).Kind = TK.Str) AndAlso it(1).IsOp("=") Then
                r.Add(it(0).Text)
            ElseIf n >= 2 AndAlso it(n - 2).IsW("AS") AndAlso (last.IsName() OrElse last.Kind = TK.Str) Then
                r.Add(last.Text)
            ElseIf last.IsName() AndAlso Not last.IsW("END", "NULL") AndAlso (n = 1 OrElse it(n - 2).IsOp(".")) AndAlso
                    it.Where(Function(x, k) k Mod 2 = 1).All(Function(x) x.IsOp(".")) Then
                r.Add(last.Text)
            ElseIf n >= 2 AndAlso last.IsName() AndAlso Not last.IsW("END", "NULL") AndAlso Not it(n - 2).IsOp(".") AndAlso
                    (it(n - 2).IsName() OrElse it(n - 2).IsOp(")") OrElse it(n - 2).Kind = TK.Num OrElse it(n - 2).Kind = TK.Str OrElse it(n - 2).IsW("END")) Then
                r.Add(last.Text)
            Else
                r.Add("")
            End If
        Next
        Return r
    End Function
End Module

Public Class TsqlException
    Inherits Exception
    Public Number As Integer
    Public Sub New(number As Integer, msg As String)
        MyBase.New(msg)
        Me.Number = number
    End Sub
End Class
