' Stand-in for SQL Server: one client session. Runs T-SQL batches (control flow, variables, transactions, DDL,
' BACKUP/RESTORE) on a PostgreSQL connection and writes the answers as TDS tokens.
Imports System.Globalization
Imports System.Text
Imports Npgsql

Public Class Var
    Public Name As String
    Public Value As Object = DBNull.Value
    Public TsType As String = "nvarchar"
    Public PgType As String
    Public Output As Boolean
    Public Wire As Col
End Class

Public Class Stmt
    Public Kind As String         ' SQL, IF, WHILE, BLOCK, TRY
    Public Toks As List(Of Tok)   ' the statement, or the condition of IF/WHILE
    Public Body As Stmt
    Public Els As Stmt
    Public Items As New List(Of Stmt)
End Class

Public Enum Flow
    Normal
    Brk
    Cont
    Ret
End Enum

Public Module Parser
    ReadOnly Starts As New HashSet(Of String)({"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "WHILE", "BEGIN",
        "COMMIT", "ROLLBACK", "SAVE", "PRINT", "RETURN", "EXEC", "EXECUTE", "CREATE", "ALTER", "DROP", "TRUNCATE", "USE",
        "BACKUP", "RESTORE", "RAISERROR", "THROW", "GOTO", "BREAK", "CONTINUE", "GRANT", "DENY", "REVOKE", "DBCC", "CHECKPOINT", "MERGE"})

    Public Function ParseAll(t As List(Of Tok)) As List(Of Stmt)
        Dim r As New List(Of Stmt)
        Dim p = 0
        Do
            Dim s = ParseOne(t, p)
            If s Is Nothing Then Exit Do
            r.Add(s)
        Loop
        Return r
    End Function

    Public Function ParseOne(t As List(Of Tok), ByRef p As Integer) As Stmt
        While p < t.Count AndAlso t(p).IsOp(";") : p += 1 : End While
        If p >= t.Count OrElse t(p).IsW("END") Then Return Nothing
        Dim x = t(p)
        Dim nx = If(p + 1 < t.Count, t(p + 1), New Tok(TK.Op, ""))
        If x.IsW("IF", "WHILE") Then
            p += 1
            Dim e = StmtEnd(t, p, "COND")
            Dim s As New Stmt With {.Kind = x.U, .Toks = t.GetRange(p, e - p)}
            p = e
            s.Body = ParseOne(t, p)
            Dim q = p
            While q < t.Count AndAlso t(q).IsOp(";") : q += 1 : End While
            If x.IsW("IF") AndAlso q < t.Count AndAlso t(q).IsW("ELSE") Then p = q + 1 : s.Els = ParseOne(t, p)
            Return s
        End If
        If x.IsW("BEGIN") AndAlso nx.IsW("TRY") Then
            p += 2
            Dim s As New Stmt With {.Kind = "TRY", .Body = Block(t, p)}
            p += 2 ' END TRY
            If p + 1 < t.Count AndAlso t(p).IsW("BEGIN") AndAlso t(p + 1).IsW("CATCH") Then p += 2 : s.Els = Block(t, p) : p += 2
            Return s
        End If
        If x.IsW("BEGIN") AndAlso Not nx.IsW("TRAN", "TRANSACTION", "DISTRIBUTED") Then
            p += 1
            Dim s = Block(t, p)
            p += 1 ' END
            Return s
        End If
        Dim en = StmtEnd(t, p, x.U)
        Dim st As New Stmt With {.Kind = "SQL", .Toks = t.GetRange(p, en - p)}
        p = en
        Return st
    End Function

    Private Function Block(t As List(Of Tok), ByRef p As Integer) As Stmt
        Dim s As New Stmt With {.Kind = "BLOCK"}
        Do
            Dim i = ParseOne(t, p)
            If i Is Nothing Then Exit Do
            s.Items.Add(i)
        Loop
        Return s
    End Function

    ' Where the statement that begins at start ends (exclusive): T-SQL needs no semicolons between statements.
    Public Function StmtEnd(t As List(Of Tok), start As Integer, kind As String) As Integer
        If kind = "CREATE" OrElse kind = "ALTER" Then
            Dim k = start + 1
            If k + 1 < t.Count AndAlso t(k).IsW("OR") Then k += 2
            If k < t.Count AndAlso t(k).IsW("FUNCTION", "PROCEDURE", "PROC", "TRIGGER") Then Return t.Count
        End If
        Dim depth = 0, caseD = 0, mainSeen = False, setSeen = False
        For j = If(kind = "COND", start, start + 1) To t.Count - 1
            Dim x = t(j)
            If x.IsOp("(") Then depth += 1
            If x.IsOp(")") Then depth -= 1
            If depth > 0 OrElse x.IsOp(")") Then Continue For
            If x.IsOp(";") Then Return j
            If x.IsW("CASE") Then caseD += 1 : Continue For
            If x.IsW("END") Then
                If caseD = 0 Then Return j
                caseD -= 1 : Continue For
            End If
            If x.IsW("ELSE") AndAlso caseD = 0 Then Return j
            If x.IsW("VALUES") Then mainSeen = True
            If x.Kind <> TK.Word OrElse Not Starts.Contains(x.U) Then Continue For
            If j = start Then Continue For
            Dim prev = t(j - 1)
            Dim cont = False
            Select Case x.U
                Case "SELECT"
                    cont = prev.IsW("UNION", "ALL", "EXCEPT", "INTERSECT", "FOR") OrElse ({"INSERT", "WITH", "CREATE", "ALTER"}.Contains(kind) AndAlso Not mainSeen)
                Case "INSERT", "UPDATE", "DELETE"
                    cont = ((kind = "CREATE" OrElse kind = "ALTER") AndAlso (prev.IsW("ON", "FOR", "AFTER", "OF") OrElse prev.IsOp(","))) OrElse (kind = "WITH" AndAlso Not mainSeen)
                Case "SET"
                    cont = (kind = "UPDATE" AndAlso Not setSeen) OrElse ((kind = "CREATE" OrElse kind = "ALTER") AndAlso prev.IsW("DELETE", "UPDATE"))
                    If kind = "UPDATE" Then setSeen = True
                Case "DROP" : cont = kind = "ALTER"
                Case "IF" : cont = prev.IsW("TABLE", "VIEW", "INDEX", "FUNCTION", "PROCEDURE", "PROC", "DATABASE")
                Case "EXEC", "EXECUTE" : cont = kind = "INSERT" AndAlso Not mainSeen
            End Select
            If Not cont OrElse kind = "COND" Then Return j
            If x.IsW("SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE") Then mainSeen = True
        Next
        Return t.Count
    End Function
End Module

Public Class Session
    Public Shared PgHost As String = "/var/run/postgresql", PgPort As Integer = 5432, PgUser As String = "postgres", PgPassword As String = "", PgBin As String = ""
    Shared ReadOnly Epochs As New Dictionary(Of String, Integer)
    Shared ReadOnly NameCache As New Dictionary(Of String, Dictionary(Of String, String))
    Shared NextDesc As Long = 0
    Shared ReadOnly InstallLock As New Object()
    Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") <> ""
    Shared ReadOnly TypeOids As New Dictionary(Of String, Integer)

    Public Pg As NpgsqlConnection
    Public Db As String            ' as the client spelled it
    Dim LoginDb As String
    Dim PgDb As String
    Dim CacheKey As String
    Dim Epoch As Integer
    Public Out As New TdsOut()
    Public TranCount As Integer
    Dim TranDesc As Long
    ReadOnly Savepoints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Dim Vars As New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
    Dim NoCount, FmtOnly, InProc As Boolean
    Dim LastRowCount As Long, LastError As Integer
    Public LastMessage As String = ""
    Dim Running As NpgsqlCommand

    ' An attention from the client: stops the statement that runs now.
    Public Sub Cancel()
        Try
            Running?.Cancel()
        Catch
        End Try
    End Sub

    Public Sub New(db As String)
        LoginDb = db
        Connect(db)
    End Sub

    Public Shared Function PgName(db As String) As String
        Dim l = db.ToLowerInvariant()
        ' The four system database names all lead to the one PostgreSQL database postgres, so
        ' objects made in tempdb or msdb share one place, whereas in SQL Server each is a separate
        ' database.
        Return If(l = "master" OrElse l = "tempdb" OrElse l = "model" OrElse l = "msdb", "postgres", l)
    End Function

    Public Shared Function ConnString(pgDb As String) As String
        Dim b As New NpgsqlConnectionStringBuilder() With {.Host = PgHost, .Port = PgPort, .Username = PgUser, .Database = pgDb,
            .Pooling = False, .CommandTimeout = 0, .ApplicationName = "sqlserver-standin", .IncludeErrorDetail = True}
        If PgPassword <> "" Then b.Password = PgPassword
        Return b.ConnectionString
    End Function

    Private Sub Connect(name As String)
        Dim c As New NpgsqlConnection(ConnString(PgName(name)))
        c.Open()
        If PgName(name) <> "postgres" Then EnsureHelpers(c)
        Using cmd As New NpgsqlCommand("SET datestyle = 'ISO, DMY'", c) : cmd.ExecuteNonQuery() : End Using
        If Pg IsNot Nothing Then Pg.Dispose()
        Pg = c : Db = name : PgDb = PgName(name)
        ' A database loaded again under the same name has new table oids, so the spelling cache is kept per database oid.
        Using cmd As New NpgsqlCommand("SELECT oid::text FROM pg_database WHERE datname = current_database()", c) : CacheKey = PgDb & ":" & CStr(cmd.ExecuteScalar()) : End Using
        SyncLock Epochs
            Epochs.TryGetValue(PgDb, Epoch)
        End SyncLock
    End Sub

    ' Installs the helpers where missing; reloads Npgsql's types when the database was made anew since it last looked.
    Public Shared Sub EnsureHelpers(c As NpgsqlConnection)
        Dim v = 0, oid = 0
        Try
            Using cmd As New NpgsqlCommand("SELECT ts_version(), 'citext'::regtype::oid::integer", c)
                Using r = cmd.ExecuteReader()
                    r.Read() : v = r.GetInt32(0) : oid = r.GetInt32(1)
                End Using
            End Using
        Catch ex As PostgresException
        End Try
        If v < Helpers.Version Then
            SyncLock InstallLock
                Using cmd As New NpgsqlCommand("BEGIN; SELECT pg_advisory_xact_lock(74110); " & Helpers.Script() & vbLf & "COMMIT;", c)
                    cmd.ExecuteNonQuery()
                End Using
            End SyncLock
            c.ReloadTypes()
            Return
        End If
        SyncLock TypeOids
            Dim known = 0
            If TypeOids.TryGetValue(c.Database, known) AndAlso known = oid Then Return
            TypeOids(c.Database) = oid
        End SyncLock
        c.ReloadTypes()
    End Sub

    Public Sub Close()
        Try
            Pg?.Dispose()
        Catch
        End Try
    End Sub

    ' The pooled client reuses this session: as a fresh login would find it.
    Public Sub Reset()
        If TranCount > 0 Then
            Try
                Exec0("ROLLBACK")
            Catch
            End Try
            TranCount = 0
        End If
        If Not Db.Equals(LoginDb, StringComparison.OrdinalIgnoreCase) Then Connect(LoginDb) : Out.EnvString(1, Db, "")
        Try
            Exec0("DISCARD TEMP")
        Catch
        End Try
        NoCount = False : FmtOnly = False
        Out.EnvBytes(18, {}, {})
    End Sub

    ' ---- batches ----
    Public Function Batch(sql As String, params As List(Of Var), rpc As Boolean) As Boolean
        InProc = rpc
        Vars = New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
        If params IsNot Nothing Then
            For Each p In params
                If p.Name <> "" Then Vars(p.Name) = p
            Next
        End If
        Try
            If Pg.FullState <> Data.ConnectionState.Open Then Connect(Db)
            Dim ep = 0
            SyncLock Epochs
                Epochs.TryGetValue(PgDb, ep)
            End SyncLock
            If ep <> Epoch Then Pg.ReloadTypes() : Epoch = ep
            ' Any error thrown by a statement ends the whole batch here, whereas SQL Server lets
            ' most statement-level errors, such as a key violation, end only that statement and
            ' goes on with the next one.
            For Each s In ParseAll(Tokenize(sql))
                If Exec(s) = Flow.Ret Then Exit For
            Next
            Return True
        Catch ex As TsqlException
            Fail(ex.Number, ex.Message, sql)
        Catch ex As NpgsqlException
            Fail(50000, ex.Message, sql)
            TranCount = 0
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is ArgumentException
            Fail(50000, ex.Message, sql)
        End Try
        Return False
    End Function

    Private Sub Fail(num As Integer, msg As String, sql As String)
        LastError = num : LastMessage = msg
        ' Every error reaches the client with severity 16, whereas SQL Server gives each error its
        ' own severity.
        Out.Error(num, 16, msg)
        Console.Error.WriteLine($"error {num}: {msg}{vbLf}  in: {If(sql.Length > 2000, sql.Substring(0, 2000), sql)}")
    End Sub

    Private Function Exec(s As Stmt) As Flow
        Select Case s.Kind
            Case "BLOCK"
                For Each i In s.Items
                    Dim f = Exec(i)
                    If f <> Flow.Normal Then Return f
                Next
            Case "IF"
                If Cond(s.Toks) Then
                    If s.Body IsNot Nothing Then Return Exec(s.Body)
                ElseIf s.Els IsNot Nothing Then
                    Return Exec(s.Els)
                End If
            Case "WHILE"
                Dim n = 0
                While Cond(s.Toks)
                    Dim f = If(s.Body Is Nothing, Flow.Normal, Exec(s.Body))
                    If f = Flow.Brk Then Exit While
                    If f = Flow.Ret Then Return f
                    n += 1
                    ' A WHILE loop that passes one million iterations fails with error 50000; SQL
                    ' Server sets no such limit.
                    If n > 1000000 Then Throw New TsqlException(50000, "WHILE loop did not end.")
                End While
            Case "TRY"
                Try
                    Return Exec(s.Body)
                Catch ex As TsqlException
                    LastError = ex.Number : LastMessage = ex.Message
                    If s.Els IsNot Nothing Then Return Exec(s.Els)
                End Try
            Case Else
                Return ExecSql(s.Toks)
        End Select
        Return Flow.Normal
    End Function

    Private Function Cond(t As List(Of Tok)) As Boolean
        Dim v = Scalar("CASE WHEN " & Pg1(t) & " THEN 1 ELSE 0 END")
        Return Convert.ToInt32(v) = 1
    End Function

    ' An expression or query in PostgreSQL text, variables put in as literals.
    Private Function Pg1(t As List(Of Tok)) As String
        Return Emit(Tr(Subst(StripSchemas(t))))
    End Function

    Public Function Scalar(exprSql As String) As Object
        Dim rows = Query("SELECT " & exprSql)
        If rows Is Nothing OrElse rows.Count = 0 Then Return DBNull.Value
        Return rows(0)(0)
    End Function

    Private Function ExecSql(t As List(Of Tok)) As Flow
        If t.Count = 0 Then Return Flow.Normal
        Dim a = t(0)
        Dim word = Function(k As Integer) If(k < t.Count, t(k), New Tok(TK.Op, ""))
        Select Case If(a.Kind = TK.Word, a.U, "")
            Case "BEGIN" : BeginTran()
            Case "COMMIT" : Commit()
            Case "ROLLBACK"
                Dim k = If(word(1).IsW("TRAN", "TRANSACTION", "WORK"), 2, 1)
                ' A name that is not a savepoint rolls back the whole transaction here, whereas
                ' SQL Server rolls back everything only for the outermost transaction's name and
                ' raises an error for an unknown one.
                If k < t.Count AndAlso TranCount > 0 AndAlso HasSavepoint(t(k).Text) Then RollbackTo(t(k).Text) Else Rollback()
            Case "SAVE" : Save(word(2).Text)
            Case "SET" : SetStmt(t)
            Case "DECLARE" : DeclareVars(t)
            ' PRINT sends nothing to the client here, and GRANT, DENY, REVOKE, DBCC, CHECKPOINT
            ' and GOTO are accepted without effect, whereas SQL Server sends PRINT text as an
            ' informational message and jumps to the label on GOTO.
            Case "PRINT", "GRANT", "DENY", "REVOKE", "DBCC", "CHECKPOINT", "GOTO"
            Case "RETURN" : Return Flow.Ret
            Case "BREAK" : Return Flow.Brk
            Case "CONTINUE" : Return Flow.Cont
            Case "RAISERROR", "THROW"
                ' RAISERROR and THROW always end the batch or reach CATCH. Severity and state
                ' arguments are ignored, and placeholders such as %d stay unfilled. THROW with no
                ' arguments raises 50000 with an empty message. SQL Server, by contrast, re-raises
                ' the caught error for a bare THROW and lets RAISERROR with severity 10 or less
                ' pass as an informational message.
                Dim args = SplitTop(If(word(1).IsOp("("), t.GetRange(2, MatchParen(t, 1) - 2), t.Skip(1).ToList()))
                Dim msgIx = If(a.U = "THROW", 1, 0)
                Dim msg = If(args.Count > msgIx, Convert.ToString(Scalar(Pg1(args(msgIx)))), "")
                Throw New TsqlException(If(a.U = "THROW" AndAlso args.Count > 0, CInt(Val(args(0)(0).Text)), 50000), msg)
            Case "USE" : UseDb(word(1).Text)
            Case "BACKUP", "RESTORE" : BackupRestore(Subst(t))
            Case "EXEC", "EXECUTE" : ExecProc(t)
            Case "CREATE", "ALTER", "DROP", "TRUNCATE" : Ddl(StripSchemas(t))
            Case Else : Dml(StripSchemas(t))
        End Select
        Return Flow.Normal
    End Function

    ' ---- variables ----
    Private Function Subst(t As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        For k = 0 To t.Count - 1
            Dim x = t(k)
            If x.IsW("DB_NAME") AndAlso k + 2 < t.Count AndAlso t(k + 1).IsOp("(") AndAlso t(k + 2).IsOp(")") Then
                o.Add(Rt(Lit(Db))) : k += 2 : Continue For
            End If
            ' ERROR_MESSAGE() and ERROR_NUMBER() give the last recorded error anywhere in the
            ' session, whereas SQL Server returns NULL for them outside a CATCH block.
            If x.IsW("ERROR_MESSAGE", "ERROR_NUMBER") AndAlso k + 2 < t.Count AndAlso t(k + 1).IsOp("(") AndAlso t(k + 2).IsOp(")") Then
                o.Add(Rt(If(x.U = "ERROR_NUMBER", LastError.ToString(), Lit(LastMessage)))) : k += 2 : Continue For
            End If
            If x.Kind <> TK.Var Then o.Add(x) : Continue For
            Select Case x.U
                Case "@@IDENTITY" : o.Add(Rt("ts_identity()"))
                Case "@@ROWCOUNT" : o.Add(Rt(LastRowCount.ToString()))
                Case "@@TRANCOUNT" : o.Add(Rt(TranCount.ToString()))
                ' @@ERROR keeps the last failure's number until another error replaces it, whereas
                ' SQL Server resets it to 0 after each statement that succeeds.
                Case "@@ERROR" : o.Add(Rt(LastError.ToString()))
                Case "@@SPID" : o.Add(Rt("pg_backend_pid()"))
                ' @@VERSION and @@SERVERNAME are fixed texts here, unlike SQL Server, which
                ' reports its own build and instance name.
                Case "@@VERSION" : o.Add(Rt("'Microsoft SQL Server 2014 (stand-in on PostgreSQL)'"))
                Case "@@SERVERNAME" : o.Add(Rt("'STOCK'"))
                ' @@FETCH_STATUS is always -1 because cursors are refused, while SQL Server
                ' reports the status of the last FETCH.
                Case "@@FETCH_STATUS" : o.Add(Rt("-1"))
                Case Else
                    Dim v As Var = Nothing
                    If Not Vars.TryGetValue(x.Text, v) Then Throw New TsqlException(137, $"Must declare the scalar variable ""{x.Text}"".")
                    o.Add(Rt(Literal(v)))
            End Select
        Next
        Return o
    End Function

    Public Shared Function Literal(v As Var) As String
        Dim x = v.Value
        If x Is Nothing OrElse TypeOf x Is DBNull Then
            If v.PgType IsNot Nothing Then Return "CAST(NULL AS " & v.PgType & ")"
            Select Case v.TsType
                Case "int", "bigint" : Return "CAST(NULL AS bigint)"
                Case "decimal", "money" : Return "CAST(NULL AS numeric)"
                Case "float" : Return "CAST(NULL AS double precision)"
                Case "datetime" : Return "CAST(NULL AS timestamp)"
                Case "varbinary" : Return "CAST(NULL AS bytea)"
                Case Else : Return "NULL"
            End Select
        End If
        Dim inv = CultureInfo.InvariantCulture
        Dim s As String
        Select Case True
            Case TypeOf x Is String : Return Lit(CStr(x))
            Case TypeOf x Is Boolean : Return If(CBool(x), "CAST(1 AS numeric(1,0))", "CAST(0 AS numeric(1,0))")
            Case TypeOf x Is Double OrElse TypeOf x Is Single : Return "CAST('" & CDbl(x).ToString("R", inv) & "' AS double precision)"
            Case TypeOf x Is DateTime : Return "CAST('" & CDate(x).ToString("yyyy-MM-dd HH:mm:ss.fff", inv) & "' AS timestamp)"
            Case TypeOf x Is DateOnly : Return "CAST('" & CType(x, DateOnly).ToString("yyyy-MM-dd", inv) & "' AS date)"
            Case TypeOf x Is TimeSpan : Return "CAST('" & CType(x, TimeSpan).ToString("c", inv) & "' AS time)"
            Case TypeOf x Is TimeOnly : Return "CAST('" & CType(x, TimeOnly).ToString("HH:mm:ss.fffffff", inv) & "' AS time)"
            Case TypeOf x Is Byte() : Return "'\x" & Convert.ToHexString(CType(x, Byte())) & "'::bytea"
            Case TypeOf x Is Guid : Return "CAST(" & Lit(x.ToString()) & " AS uuid)"
            Case TypeOf x Is IFormattable : s = CType(x, IFormattable).ToString(Nothing, inv)
            Case Else : Return Lit(x.ToString())
        End Select
        If v.TsType = "money" OrElse v.TsType = "decimal" Then s = "CAST(" & s & " AS numeric)"
        Return If(s.StartsWith("-"), "(" & s & ")", s)
    End Function

    Public Shared Function AsText(v As Object) As String
        If TypeOf v Is String Then Return CStr(v)
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    Public Shared Function ForWire(c As Col, v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        If c.Type = &HA5 AndAlso TypeOf v Is String Then Return Encoding.UTF8.GetBytes(CStr(v))
        If c.Type = &H6F AndAlso TypeOf v Is String Then Return DateTime.Parse(CStr(v), CultureInfo.InvariantCulture)
        Return v
    End Function

    Private Sub DeclareVars(t As List(Of Tok))
        For Each item In SplitTop(t.Skip(1).ToList())
            If item.Count < 2 OrElse item(0).Kind <> TK.Var Then Continue For
            Dim k = If(item(1).IsW("AS"), 2, 1)
            If item(k).IsW("CURSOR", "TABLE") Then Throw New TsqlException(50000, "DECLARE " & item(k).U & " is not supported by this server.")
            Dim eq = item.FindIndex(Function(x) x.IsOp("="))
            Dim typeToks = item.GetRange(k, If(eq < 0, item.Count, eq) - k)
            Dim args As List(Of String) = Nothing
            Dim v As New Var With {.Name = item(0).Text, .PgType = PgType(typeToks, False), .TsType = TypeName(typeToks, args).ToLowerInvariant()}
            Vars(v.Name) = v
            If eq > 0 Then Assign(v, item.Skip(eq + 1).ToList())
        Next
    End Sub

    Private Sub Assign(v As Var, expr As List(Of Tok))
        v.Value = Scalar("CAST((" & Pg1(expr) & ") AS " & If(v.PgType, "text") & ")")
    End Sub

    Private Sub SetStmt(t As List(Of Tok))
        If t.Count >= 3 AndAlso t(1).Kind = TK.Var Then
            Dim v As Var = Nothing
            If Not Vars.TryGetValue(t(1).Text, v) Then Throw New TsqlException(137, $"Must declare the scalar variable ""{t(1).Text}"".")
            Dim expr = t.Skip(3).ToList()
            If Not t(2).IsOp("=") Then ' SET @x += 1
                expr = New List(Of Tok) From {t(1), t(2)} : expr.AddRange(t.Skip(4))
            End If
            Assign(v, expr)
            Return
        End If
        Dim opt = If(t.Count > 1, t(1).U.ToUpperInvariant(), "")
        Dim onOff = If(t.Count > 2, t(t.Count - 1).U.ToUpperInvariant(), "")
        ' Options other than NOCOUNT, FMTONLY, DATEFORMAT and IDENTITY_INSERT, such as XACT_ABORT
        ' or ANSI_NULLS, are accepted and ignored, whereas SQL Server applies them.
        Select Case opt
            Case "NOCOUNT" : NoCount = onOff = "ON"
            Case "FMTONLY" : FmtOnly = onOff = "ON"
            Case "DATEFORMAT" : Exec0("SET datestyle = 'ISO, " & If(t(2).Text.ToUpperInvariant().StartsWith("M"), "MDY", If(t(2).Text.ToUpperInvariant().StartsWith("Y"), "YMD", "DMY")) & "'")
            Case "IDENTITY_INSERT"
                ' IDENTITY_INSERT ON does nothing, because identity columns here take explicit
                ' values at any time, whereas SQL Server rejects an explicit identity value unless
                ' the option is ON.
                If onOff = "OFF" Then Query("SELECT ts_resync(" & Lit(Emit(StripSchemas(t.GetRange(2, t.Count - 3)))) & "::regclass)")
        End Select
    End Sub

    ' ---- queries ----
    Private Sub Dml(t As List(Of Tok))
        If t(0).IsW("SELECT") Then
            Dim st = 1
            While st < t.Count AndAlso t(st).IsW("DISTINCT", "ALL") : st += 1 : End While
            If st < t.Count AndAlso t(st).IsW("TOP") Then st += If(t(st + 1).IsOp("("), MatchParen(t, st + 1) - st + 1, 2)
            If st + 1 < t.Count AndAlso t(st).Kind = TK.Var AndAlso t(st + 1).IsOp("=") Then AssignSelect(t, st) : Return
        End If
        Dim names = If(t(0).IsW("SELECT", "WITH") OrElse t(0).IsOp("("), SelectNames(t), Nothing)
        Dim cmd = If(t(0).IsW("INSERT"), &HC3, If(t(0).IsW("DELETE"), &HC4, If(t(0).IsW("UPDATE"), &HC5, &HC1)))
        If t(0).IsW("INSERT") AndAlso t.Count > 1 AndAlso Not t(1).IsW("INTO") Then t.Insert(1, Wt("INTO"))
        If t(0).IsW("UPDATE", "DELETE") Then t = UpdateFrom(t)
        If FmtOnly AndAlso cmd <> &HC1 Then Return
        Query(Pg1(t), names, cmd, True)
    End Sub

    ' SELECT @a = x, @b = y FROM ... sets the variables from the last row.
    Private Sub AssignSelect(t As List(Of Tok), st As Integer)
        Dim e = FindTop(t, st, Function(x) x.Kind = TK.Word AndAlso {"FROM", "WHERE", "GROUP", "ORDER", "HAVING", "UNION"}.Contains(x.U))
        Dim items = SplitTop(t.GetRange(st, e - st))
        Dim q As New List(Of Tok)(t.GetRange(0, st))
        Dim targets As New List(Of Var)
        For Each it In items
            Dim v As Var = Nothing
            If Not Vars.TryGetValue(it(0).Text, v) Then Throw New TsqlException(137, $"Must declare the scalar variable ""{it(0).Text}"".")
            targets.Add(v)
            If q.Count > st Then q.Add(Ot(","))
            q.Add(Wt("CAST")) : q.Add(Ot("(")) : q.AddRange(it.Skip(2)) : q.Add(Wt("AS")) : q.Add(Rt(If(v.PgType, "text"))) : q.Add(Ot(")"))
        Next
        q.AddRange(t.Skip(e))
        Dim rows = Query(Pg1(q))
        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            For k = 0 To targets.Count - 1 : targets(k).Value = rows(rows.Count - 1)(k) : Next
        End If
    End Sub

    ' UPDATE a SET ... FROM t a JOIN ... and DELETE a FROM t a JOIN ...: the target row is found again by its ctid.
    Private Function UpdateFrom(t As List(Of Tok)) As List(Of Tok)
        Dim isUpd = t(0).IsW("UPDATE")
        Dim k = 1
        If Not isUpd AndAlso t(k).IsW("FROM") Then k += 1
        Dim target = t(k)
        Dim setAt = If(isUpd, FindTop(t, k, Function(x) x.IsW("SET")), k)
        Dim fromAt = FindTop(t, setAt + 1, Function(x) x.IsW("FROM"))
        Dim whereAt = FindTop(t, setAt + 1, Function(x) x.IsW("WHERE", "OPTION"))
        Dim o As New List(Of Tok)
        If isUpd Then
            ' SET a.col = ... : PostgreSQL names the column alone
            Dim assigns = SplitTop(t.GetRange(setAt + 1, Math.Min(fromAt, whereAt) - setAt - 1))
            For Each a In assigns
                If a.Count > 3 AndAlso a(1).IsOp(".") AndAlso a(3).IsOp("=") Then a.RemoveRange(0, 2)
            Next
            Dim setPart = Joined(assigns)
            If fromAt >= t.Count OrElse fromAt > whereAt Then
                o.AddRange(t.GetRange(0, setAt + 1)) : o.AddRange(setPart) : o.AddRange(t.Skip(whereAt)) : Return o
            End If
            Return CtidForm(t, target, fromAt, whereAt, {Wt("UPDATE")}.ToList(), setPart, True)
        End If
        If fromAt >= t.Count OrElse fromAt > whereAt Then
            o.Add(Wt("DELETE")) : o.Add(Wt("FROM")) : o.AddRange(t.Skip(k)) : Return o
        End If
        Return CtidForm(t, target, fromAt, whereAt, {Wt("DELETE"), Wt("FROM")}.ToList(), Nothing, False)
    End Function

    Private Shared Function Joined(parts As List(Of List(Of Tok))) As List(Of Tok)
        Dim r As New List(Of Tok)
        For k = 0 To parts.Count - 1
            If k > 0 Then r.Add(Ot(","))
            r.AddRange(parts(k))
        Next
        Return r
    End Function

    Private Function CtidForm(t As List(Of Tok), target As Tok, fromAt As Integer, whereAt As Integer, head As List(Of Tok), setPart As List(Of Tok), isUpd As Boolean) As List(Of Tok)
        Dim fromList = t.GetRange(fromAt + 1, whereAt - fromAt - 1)
        ' the table that the target names, as an alias or by itself
        Dim table As Tok = target
        For k = 0 To fromList.Count - 1
            Dim x = fromList(k)
            If x.IsName() AndAlso x.Text.Equals(target.Text, StringComparison.OrdinalIgnoreCase) AndAlso k > 0 Then
                Dim p = If(fromList(k - 1).IsW("AS"), k - 2, k - 1)
                If p >= 0 AndAlso fromList(p).IsName() AndAlso Not fromList(p).IsW("JOIN", "FROM", "ON", "AND", "OR") Then table = fromList(p)
                Exit For
            End If
        Next
        Dim inFrom = fromList.Any(Function(x) x.IsName() AndAlso x.Text.Equals(target.Text, StringComparison.OrdinalIgnoreCase))
        Dim o As New List(Of Tok)(head)
        o.Add(table) : o.Add(Wt("AS")) : o.Add(Wt("ts_t"))
        If isUpd Then o.Add(Wt("SET")) : o.AddRange(setPart)
        o.Add(Wt(If(isUpd, "FROM", "USING")))
        o.AddRange(fromList)
        o.Add(Wt("WHERE"))
        If inFrom Then
            o.Add(Rt("ts_t.ctid")) : o.Add(Ot("=")) : o.Add(target) : o.Add(Ot(".")) : o.Add(Wt("ctid"))
        Else
            o.Add(Wt("TRUE"))
        End If
        If whereAt < t.Count AndAlso t(whereAt).IsW("WHERE") Then
            o.Add(Wt("AND")) : o.Add(Ot("(")) : o.AddRange(t.Skip(whereAt + 1)) : o.Add(Ot(")"))
        End If
        Return o
    End Function

    Private Sub ExecProc(t As List(Of Tok))
        Dim k = 1
        ' A return status target, as in EXEC @r = proc, is skipped, so @r is not set, whereas SQL
        ' Server stores the procedure's return status in it.
        If k + 1 < t.Count AndAlso t(k).Kind = TK.Var AndAlso t(k + 1).IsOp("=") Then k += 2
        If t(k).IsOp("(") Then
            Dim sql = Convert.ToString(Scalar(Pg1(t.GetRange(k + 1, MatchParen(t, k) - k - 1))))
            RunNested(sql, Nothing)
            Return
        End If
        Dim st = StripSchemas(t.Skip(k).ToList())
        Dim name = st(0).Text
        Dim args = SplitTop(st.Skip(1).ToList())
        Dim vals As New List(Of Var)
        For Each a In args
            Dim v As New Var
            Dim expr = a
            If a.Count > 2 AndAlso a(0).Kind = TK.Var AndAlso a(1).IsOp("=") Then v.Name = a(0).Text : expr = a.Skip(2).ToList()
            ' OUTPUT is dropped from the argument: the variable is passed by value and never
            ' receives a value back, unlike SQL Server, where an OUTPUT parameter returns the
            ' procedure's final value to the caller.
            If expr.Count > 0 AndAlso expr(expr.Count - 1).IsW("OUTPUT", "OUT") Then expr.RemoveAt(expr.Count - 1)
            v.Value = Scalar(Pg1(expr))
            vals.Add(v)
        Next
        If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            ' The parameter definition string, the second argument of sp_executesql, is ignored,
            ' so the declared parameter types are not applied as SQL Server would apply them.
            RunNested(Convert.ToString(vals(0).Value), vals.Skip(2).ToList())
        Else
            CallProc(name, vals)
        End If
    End Sub

    Private Sub RunNested(sql As String, params As List(Of Var))
        Dim saved = Vars
        Vars = New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)
        If params IsNot Nothing Then
            For Each p In params : Vars(p.Name) = p : Next
        End If
        Try
            For Each s In ParseAll(Tokenize(sql))
                If Exec(s) = Flow.Ret Then Exit For
            Next
        Finally
            Vars = saved
        End Try
    End Sub

    ' A stored procedure call runs the PostgreSQL function of that name.
    Public Function CallProc(name As String, params As List(Of Var)) As Boolean
        Try
            Dim fn = name.Split("."c).Last().Trim("["c, "]"c).ToLowerInvariant()
            Query("SELECT * FROM " & QuoteId(fn) & "(" & String.Join(", ", params.Select(Function(p) Literal(p))) & ")", Nothing, &HC1, True)
            Return True
        Catch ex As TsqlException
            Fail(ex.Number, ex.Message, name)
            Return False
        End Try
    End Function

    ' Runs one PostgreSQL statement; with emit, its results go to the client. Returns the rows of the last result.
    Public Function Query(sql As String, Optional names As List(Of String) = Nothing, Optional curCmd As Integer = 0, Optional emit As Boolean = False) As List(Of Object())
        If Trace Then Console.Error.WriteLine("pg: " & sql)
        Dim spell = If(emit, Spellings(), Nothing)
        Dim sp = TranCount > 0
        If sp Then Exec0("SAVEPOINT ts_stmt")
        Dim last As List(Of Object()) = Nothing
        Try
            Using cmd As New NpgsqlCommand(sql, Pg)
                Running = cmd
                Using r = cmd.ExecuteReader()
                    Dim hadRows = False
                    Do
                        If r.FieldCount > 0 Then
                            hadRows = True
                            Dim rows As New List(Of Object())
                            While r.Read()
                                Dim vals(r.FieldCount - 1) As Object
                                For k = 0 To r.FieldCount - 1
                                    Try
                                        vals(k) = r.GetValue(k)
                                    Catch ex As InvalidCastException
                                        vals(k) = If(r.IsDBNull(k), DBNull.Value, CObj(r.GetFieldValue(Of String)(k)))
                                    End Try
                                Next
                                If Not FmtOnly Then rows.Add(vals)
                            End While
                            last = rows : LastRowCount = rows.Count
                            If emit AndAlso r.GetDataTypeName(0) <> "void" Then EmitRows(r, rows, names, curCmd, spell)
                        End If
                    Loop While r.NextResult()
                    If Not hadRows Then
                        LastRowCount = Math.Max(0, r.RecordsAffected)
                        If emit Then Out.Done(If(InProc, &HFF, &HFD), 1 Or If(NoCount OrElse curCmd = 0 OrElse curCmd = &HC1, 0, &H10), curCmd, LastRowCount)
                    End If
                End Using
            End Using
            Running = Nothing
            If sp Then Exec0("RELEASE SAVEPOINT ts_stmt")
        Catch ex As PostgresException
            Running = Nothing
            If sp Then
                Exec0("ROLLBACK TO SAVEPOINT ts_stmt")
                Exec0("RELEASE SAVEPOINT ts_stmt")
            End If
            Console.Error.WriteLine("postgres: " & sql)
            ' The client sees PostgreSQL's message text with a mapped number, not the wording SQL
            ' Server would use for that error.
            Throw New TsqlException(ErrorNumber(ex.SqlState), ex.MessageText)
        End Try
        Return last
    End Function

    Private Sub EmitRows(r As NpgsqlDataReader, rows As List(Of Object()), names As List(Of String), curCmd As Integer, spell As Dictionary(Of String, String))
        Dim cols As New List(Of Col)
        Dim pgNames As New List(Of String)
        Dim schema = r.GetColumnSchema()
        For k = 0 To r.FieldCount - 1
            Dim n = r.GetName(k)
            Dim s As String = Nothing
            If Not spell.TryGetValue(schema(k).TableOID & ":" & schema(k).ColumnAttributeNumber, s) AndAlso Not spell.TryGetValue(n, s) Then s = n
            ' A column renamed with AS keeps its new name, not the spelling of the table column it comes from.
            If Not String.Equals(s, n, StringComparison.OrdinalIgnoreCase) Then s = If(spell.TryGetValue(n, s), s, n)
            pgNames.Add(If(n = "?column?", "", s))
        Next
        Dim final = ColumnNames(names, pgNames)
        For k = 0 To r.FieldCount - 1
            Dim c = ColFor(r.GetDataTypeName(k), rows, k)
            c.Name = final(k)
            cols.Add(c)
        Next
        Out.ColMetadata(cols)
        For Each row In rows : Out.Row(cols, row) : Next
        Out.Done(If(InProc, &HFF, &HFD), 1 Or If(NoCount, 0, &H10), curCmd, rows.Count)
    End Sub

    Private Shared Function ColumnNames(names As List(Of String), pg As List(Of String)) As List(Of String)
        Dim r As New List(Of String)(pg)
        If names Is Nothing Then Return r
        Dim stars = names.Where(Function(x) x Is Nothing).Count()
        If stars = 0 AndAlso names.Count = pg.Count Then Return names
        If stars = 1 Then
            Dim before = names.IndexOf(Nothing), after = names.Count - before - 1
            If before + after <= pg.Count Then
                For k = 0 To before - 1 : r(k) = names(k) : Next
                For k = 0 To after - 1 : r(pg.Count - after + k) = names(before + 1 + k) : Next
            End If
        End If
        Return r
    End Function

    Private Shared Function ColFor(typeName As String, rows As List(Of Object()), k As Integer) As Col
        Dim c As New Col
        Dim sample = rows.Select(Function(x) x(k)).Where(Function(x) x IsNot Nothing AndAlso Not TypeOf x Is DBNull).ToList()
        Dim tn = typeName.ToLowerInvariant()
        Select Case True
            Case tn = "boolean" OrElse tn = "numeric(1)" OrElse tn = "numeric(1,0)" : c.Type = &H68 : c.Size = 1
            Case tn = "smallint" : c.Type = &H26 : c.Size = 2
            Case tn = "integer" : c.Type = &H26 : c.Size = 4
            Case tn = "bigint" : c.Type = &H26 : c.Size = 8
            ' Any numeric(19,4) or numeric(10,4) column goes out as money, while SQL Server
            ' describes a decimal(19,4) column as decimal.
            Case tn = "numeric(19, 4)" OrElse tn = "numeric(10, 4)" : c.Type = &H6E : c.Size = 8
            Case tn.StartsWith("numeric")
                c.Type = &H6A
                Dim m = Text.RegularExpressions.Regex.Match(tn, "numeric\((\d+)(?:, *(\d+))?\)")
                If m.Success Then
                    c.Prec = CByte(Math.Min(38, CInt(m.Groups(1).Value))) : c.Scale = CByte(If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0))
                Else
                    c.Prec = 38
                    c.Scale = CByte(Math.Min(20, sample.Select(Function(x) (Decimal.GetBits(Convert.ToDecimal(x))(3) >> 16) And &HFF).DefaultIfEmpty(0).Max()))
                End If
            Case tn = "double precision" : c.Type = &H6D : c.Size = 8
            Case tn = "real" : c.Type = &H6D : c.Size = 4
            ' Date columns go out with the same datetime type as timestamps, so the client gets a
            ' time part, while SQL Server sends date columns as their own date type.
            Case tn.StartsWith("timestamp") OrElse tn = "date" : c.Type = &H6F : c.Size = 8
            Case tn.StartsWith("time") AndAlso Not tn.Contains("with time zone") : c.Type = &H29 : c.Size = 5
            Case tn = "uuid" : c.Type = &H24 : c.Size = 16
            Case tn = "bytea"
                c.Type = &HA5
                c.Size = If(sample.Any(Function(x) CType(x, Byte()).Length > 8000), -1, 8000)
            Case Else
                c.Type = &HE7
                c.Size = If(sample.Any(Function(x) AsText(x).Length > 4000), -1, 8000)
        End Select
        Return c
    End Function

    ' Declared spellings of names: "oid:attnum" for a table's column, the lower-case name alone for any.
    Private Function Spellings() As Dictionary(Of String, String)
        SyncLock NameCache
            Dim d As Dictionary(Of String, String) = Nothing
            If NameCache.TryGetValue(CacheKey, d) Then Return d
        End SyncLock
        Dim m As New Dictionary(Of String, String)
        Try
            Using cmd As New NpgsqlCommand("SELECT coalesce(a.attrelid::text || ':' || a.attnum, ''), n.lname, n.spelling FROM ts_names n " &
                    "LEFT JOIN pg_class c ON c.relname = n.tname AND c.relnamespace = 'public'::regnamespace LEFT JOIN pg_attribute a ON a.attrelid = c.oid AND a.attname = n.lname ORDER BY n.tname", Pg)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        If r.GetString(0) <> "" Then m(r.GetString(0)) = r.GetString(2)
                        If Not m.ContainsKey(r.GetString(1)) Then m(r.GetString(1)) = r.GetString(2)
                    End While
                End Using
            End Using
        Catch ex As PostgresException
        End Try
        SyncLock NameCache
            NameCache(CacheKey) = m
        End SyncLock
        Return m
    End Function

    Private Sub Remember(table As String, names As IEnumerable(Of String))
        Dim l = names.Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        If l.Count = 0 Then Return
        Query("INSERT INTO ts_names(tname, lname, spelling) VALUES " & String.Join(", ", l.Select(Function(x) "(" & Lit(table) & ", " & Lit(x.ToLowerInvariant()) & ", " & Lit(x) & ")")) &
              " ON CONFLICT (tname, lname) DO UPDATE SET spelling = EXCLUDED.spelling")
        SyncLock NameCache
            NameCache.Remove(CacheKey)
        End SyncLock
    End Sub

    Private Shared Function ErrorNumber(state As String) As Integer
        Select Case state
            Case "23505" : Return 2627
            Case "23503", "23514" : Return 547
            Case "23502" : Return 515
            Case "42P01" : Return 208
            Case "42703" : Return 207
            Case "42601" : Return 102
            Case "42883" : Return 195
            Case "42P07", "42710", "42723" : Return 2714
            Case "42701" : Return 2705
            Case "22012" : Return 8134
            Case "22001" : Return 8152
            Case "22003" : Return 8115
            Case "22P02", "22007", "22008" : Return 245
            Case "40P01" : Return 1205
            Case "57014" : Return 3617
            Case "3D000" : Return 911
            Case Else : Return 50000
        End Select
    End Function

    Public Sub Exec0(sql As String)
        Try
            Using cmd As New NpgsqlCommand(sql, Pg) : cmd.ExecuteNonQuery() : End Using
        Catch ex As PostgresException
            Throw New TsqlException(ErrorNumber(ex.SqlState), ex.MessageText)
        End Try
    End Sub

    ' ---- transactions ----
    Public Sub BeginTran()
        If TranCount = 0 Then
            Exec0("BEGIN")
            TranDesc = Threading.Interlocked.Increment(NextDesc)
            Savepoints.Clear()
            Out.EnvBytes(8, BitConverter.GetBytes(TranDesc), {})
        End If
        TranCount += 1
    End Sub

    Public Sub Commit()
        If TranCount = 0 Then Throw New TsqlException(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranCount -= 1
        If TranCount > 0 Then Return
        Try
            Exec0("COMMIT")
            Out.EnvBytes(9, {}, BitConverter.GetBytes(TranDesc))
        Catch ex As TsqlException
            Out.EnvBytes(10, {}, BitConverter.GetBytes(TranDesc))
            Throw
        End Try
    End Sub

    Public Sub Rollback()
        If TranCount = 0 Then Throw New TsqlException(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranCount = 0
        Exec0("ROLLBACK")
        Out.EnvBytes(10, {}, BitConverter.GetBytes(TranDesc))
    End Sub

    Public Sub Save(name As String)
        If TranCount = 0 Then Throw New TsqlException(628, "Cannot issue SAVE TRANSACTION when there is no active transaction.")
        Exec0("SAVEPOINT " & QuoteId(name)) : Savepoints.Add(name)
    End Sub

    Public Sub RollbackTo(name As String)
        Exec0("ROLLBACK TO SAVEPOINT " & QuoteId(name))
    End Sub

    Public Function HasSavepoint(name As String) As Boolean
        Return Savepoints.Contains(name)
    End Function

    ' ---- databases ----
    Private Sub UseDb(name As String)
        If TranCount > 0 Then Throw New TsqlException(3906, "USE is not allowed inside a transaction by this server.")
        Dim old = Db
        Try
            Connect(name)
        Catch ex As PostgresException
            Throw New TsqlException(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.")
        End Try
        Out.EnvString(1, name, old)
    End Sub

    Public Shared Sub CreateDatabase(name As String)
        Using c As New NpgsqlConnection(ConnString("postgres"))
            c.Open()
            Dim q = QuoteId(name)
            Using cmd As New NpgsqlCommand($"DROP DATABASE IF EXISTS {q} WITH (FORCE)", c) : cmd.ExecuteNonQuery() : End Using
            Try
                Using cmd As New NpgsqlCommand($"CREATE DATABASE {q} TEMPLATE template0 ENCODING 'UTF8' LC_COLLATE 'C.UTF-8' LC_CTYPE 'C.UTF-8'", c) : cmd.ExecuteNonQuery() : End Using
            Catch ex As PostgresException
                Using cmd As New NpgsqlCommand($"CREATE DATABASE {q} TEMPLATE template0 ENCODING 'UTF8'", c) : cmd.ExecuteNonQuery() : End Using
            End Try
        End Using
        Bump(name.ToLowerInvariant())
    End Sub

    Private Shared Sub Bump(pgDb As String)
        SyncLock Epochs
            Dim e = 0
            Epochs.TryGetValue(pgDb, e)
            Epochs(pgDb) = e + 1
        End SyncLock
        SyncLock NameCache
            For Each k In NameCache.Keys.Where(Function(x) x.StartsWith(pgDb & ":")).ToList() : NameCache.Remove(k) : Next
        End SyncLock
    End Sub

    Private Sub BackupRestore(t As List(Of Tok))
        Dim isBackup = t(0).IsW("BACKUP")
        If Not t(1).IsW("DATABASE") Then Return ' BACKUP LOG and the like: nothing to keep
        Dim name = t(2).Text
        Dim d = t.FindIndex(Function(x) x.IsW("DISK"))
        If d < 0 OrElse d + 2 >= t.Count Then Throw New TsqlException(3206, "Only DISK = 'file' backups are supported by this server.")
        Dim file = t(d + 2).Text.Trim("'"c).Replace("\"c, "/"c)
        Dim target = PgName(name)
        If isBackup Then
            Tool("pg_dump", {"-Fc", "-f", file, target}, "BACKUP DATABASE")
        Else
            If TranCount > 0 Then Throw New TsqlException(3021, "RESTORE cannot run inside a transaction.")
            If Not IO.File.Exists(file) Then Throw New TsqlException(3201, $"Cannot open backup device '{file}'. Operating system error 2(The system cannot find the file specified.).")
            Dim exists = Convert.ToInt32(Scalar("count(*)::int FROM pg_database WHERE datname = " & Lit(target))) > 0
            If Not exists Then
                Using c As New NpgsqlConnection(ConnString("postgres"))
                    c.Open()
                    Using cmd As New NpgsqlCommand($"CREATE DATABASE {QuoteId(target)} TEMPLATE template0 ENCODING 'UTF8'", c) : cmd.ExecuteNonQuery() : End Using
                End Using
            End If
            Tool("pg_restore", {"--clean", "--if-exists", "--no-owner", "--single-transaction", "-d", target, file}, "RESTORE DATABASE")
            Bump(target)
            If target = PgDb Then Pg.ReloadTypes()
        End If
        Out.Done(If(InProc, &HFF, &HFD), 1, 0, 0)
    End Sub

    Private Shared Sub Tool(name As String, args As String(), what As String)
        Dim exe = If(PgBin <> "" AndAlso IO.File.Exists(IO.Path.Combine(PgBin, name)), IO.Path.Combine(PgBin, name), name)
        Dim psi As New Diagnostics.ProcessStartInfo(exe) With {.RedirectStandardError = True, .RedirectStandardOutput = True, .UseShellExecute = False}
        For Each a In args : psi.ArgumentList.Add(a) : Next
        psi.Environment("PGHOST") = PgHost : psi.Environment("PGPORT") = PgPort.ToString() : psi.Environment("PGUSER") = PgUser
        If PgPassword <> "" Then psi.Environment("PGPASSWORD") = PgPassword
        Using p = Diagnostics.Process.Start(psi)
            Dim err = p.StandardError.ReadToEndAsync()
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New TsqlException(3013, $"{what} is terminating abnormally. {err.Result.Trim()}")
        End Using
    End Sub

    ' ---- DDL ----
    Private Sub Ddl(t As List(Of Tok))
        Dim k = 1
        If t(0).IsW("CREATE") AndAlso t(1).IsW("OR") Then k = 3
        Dim what = t(k).U
        If t(k).IsW("UNIQUE", "CLUSTERED", "NONCLUSTERED") Then what = "INDEX"
        Dim sql As String = Nothing
        Select Case t(0).U & " " & what
            Case "CREATE TABLE" : sql = CreateTable(t)
            Case "CREATE INDEX" : sql = CreateIndex(t)
            Case "CREATE FUNCTION", "ALTER FUNCTION" : sql = CreateFunction(t, k + 1)
            Case "CREATE VIEW", "ALTER VIEW"
                Dim asAt = t.FindIndex(Function(x) x.IsW("AS"))
                Dim body = t.Skip(asAt + 1).ToList()
                Dim names = SelectNames(body)
                If names IsNot Nothing Then Remember(Emit({t(k + 1)}).Trim(""""c), names)
                sql = "CREATE OR REPLACE VIEW " & Emit({t(k + 1)}) & " AS " & Pg1(body)
            Case "ALTER TABLE" : sql = AlterTable(t)
            Case "CREATE DATABASE"
                ' CREATE DATABASE on an existing name silently does nothing, whereas SQL Server
                ' fails with error 1801.
                If Convert.ToInt32(Scalar("count(*)::int FROM pg_database WHERE datname = " & Lit(PgName(t(2).Text)))) > 0 Then Return
                CreateDatabase(t(2).Text)
                Using c As New NpgsqlConnection(ConnString(PgName(t(2).Text)))
                    c.Open() : EnsureHelpers(c)
                End Using
                Return
            Case "DROP DATABASE"
                Using c As New NpgsqlConnection(ConnString("postgres"))
                    c.Open()
                    ' The database is dropped even while other sessions use it, unlike SQL Server,
                    ' which refuses to drop a database in use.
                    Using cmd As New NpgsqlCommand($"DROP DATABASE IF EXISTS {QuoteId(PgName(t(t.Count - 1).Text))} WITH (FORCE)", c) : cmd.ExecuteNonQuery() : End Using
                End Using
                Return
            ' ALTER DATABASE is accepted and has no effect, whereas SQL Server changes the
            ' database.
            Case "ALTER DATABASE" : Return
            Case "DROP INDEX"
                Dim names As New List(Of String)
                Dim onAt = t.FindIndex(Function(x) x.IsW("ON"))
                If onAt > 0 Then
                    names.Add(Emit({t(onAt + 1)}).Trim(""""c) & "_" & Emit({t(onAt - 1)}).Trim(""""c))
                Else
                    For Each it In SplitTop(t.Skip(2).Where(Function(x) Not x.IsW("IF", "EXISTS")).ToList())
                        names.Add(String.Join("_", it.Where(Function(x) x.IsName()).Select(Function(x) Emit({x}).Trim(""""c))))
                    Next
                End If
                sql = "DROP INDEX IF EXISTS " & String.Join(", ", names.Select(Function(x) QuoteId(x)))
            Case "CREATE PROCEDURE", "CREATE PROC", "CREATE TRIGGER", "ALTER PROCEDURE", "ALTER PROC", "ALTER TRIGGER"
                Throw New TsqlException(50000, what & " is not supported by the SQL Server stand-in: write a function instead.")
            Case Else : sql = Pg1(t)
        End Select
        Query(sql, Nothing, 0, True)
        SyncLock NameCache
            NameCache.Remove(CacheKey)
        End SyncLock
    End Sub

    Private Function CreateTable(t As List(Of Tok)) As String
        Dim name = t(2)
        Dim temp = name.Kind = TK.QName AndAlso name.Text.StartsWith("#")
        Dim j = MatchParen(t, 3)
        Dim parts As New List(Of String), spell As New List(Of String)
        For Each it In SplitTop(t.GetRange(4, j - 4))
            Dim s = ColumnDef(it, spell)
            If s IsNot Nothing Then parts.Add(s)
        Next
        Remember(Emit({name}).Trim(""""c), spell)
        Return "CREATE " & If(temp, "TEMP ", "") & "TABLE " & Emit({name}) & " (" & String.Join(", ", parts) & ")"
    End Function

    Private Function IsConstraint(it As List(Of Tok)) As Boolean
        Return it(0).IsW("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX")
    End Function

    ' A column definition (or a table constraint) in PostgreSQL form.
    Private Function ColumnDef(it As List(Of Tok), spell As List(Of String)) As String
        If it.Count = 0 Then Return Nothing
        If IsConstraint(it) Then Return Constraint(it)
        ' A computed column is left out of the table, so it cannot be selected afterwards, unlike
        ' SQL Server, which keeps it and computes its value.
        If it.Count > 1 AndAlso it(1).IsW("AS") Then Return Nothing ' computed column
        spell.Add(it(0).Text)
        Dim te = 2
        If it.Count > 2 AndAlso it(2).IsOp("(") Then te = MatchParen(it, 2) + 1
        If it.Count > 2 AndAlso it(1).IsW("DOUBLE", "NATIONAL", "CHARACTER") AndAlso it(2).IsW("PRECISION", "VARYING", "CHAR", "CHARACTER") Then
            te = 3
            If it.Count > 3 AndAlso it(3).IsOp("(") Then te = MatchParen(it, 3) + 1
        End If
        Dim pg = PgType(it.GetRange(1, te - 1), True)
        If pg.StartsWith("numeric(") AndAlso it.Any(Function(x) x.IsW("IDENTITY")) Then pg = "bigint"
        Return Emit({it(0)}) & " " & pg & " " & Emit(Tr(CleanDef(it.Skip(te).ToList())))
    End Function

    Private Function Constraint(it As List(Of Tok)) As String
        Return Emit(Tr(CleanDef(it)))
    End Function

    ' Drops what only SQL Server's storage knows (CLUSTERED, ON [PRIMARY], WITH (...), ASC in keys) and writes IDENTITY.
    Private Function CleanDef(src As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim i = 0
        While i < src.Count
            Dim x = src(i)
            Dim nx = If(i + 1 < src.Count, src(i + 1), New Tok(TK.Op, ""))
            If x.IsW("IDENTITY") Then
                Dim seed = "1", inc = "1"
                If nx.IsOp("(") Then
                    Dim j = MatchParen(src, i + 1)
                    Dim a = SplitTop(src.GetRange(i + 2, j - i - 2))
                    If a.Count > 0 Then seed = String.Concat(a(0).Select(Function(z) z.Text))
                    If a.Count > 1 Then inc = String.Concat(a(1).Select(Function(z) z.Text))
                    i = j + 1
                Else
                    i += 1
                End If
                o.Add(Rt($"GENERATED BY DEFAULT AS IDENTITY (START WITH {seed} INCREMENT BY {inc})"))
            ElseIf x.IsW("COLLATE") Then
                ' A column collation is dropped, so comparisons use the database's collation
                ' rather than the one SQL Server would apply to that column.
                i += 2
            ElseIf x.IsW("ROWGUIDCOL", "CLUSTERED", "NONCLUSTERED", "SPARSE", "FILESTREAM", "ASC", "DESC") Then
                i += 1
            ElseIf x.IsW("NOT") AndAlso nx.IsW("FOR") Then
                i += 3
            ElseIf x.IsW("WITH") AndAlso nx.IsOp("(") Then
                i = MatchParen(src, i + 1) + 1
            ElseIf x.IsW("WITH") AndAlso nx.IsW("CHECK", "NOCHECK") Then
                ' WITH NOCHECK is dropped, so existing rows are checked against a new constraint,
                ' whereas SQL Server skips them under NOCHECK.
                i += 2
            ElseIf (x.IsW("ON") OrElse x.IsW("TEXTIMAGE_ON")) AndAlso (nx.Kind = TK.QName OrElse nx.IsW("PRIMARY")) Then
                i += 2
            ElseIf x.IsOp("(") Then
                Dim j = MatchParen(src, i)
                o.Add(x) : o.AddRange(CleanDef(src.GetRange(i + 1, j - i - 1))) : o.Add(src(j))
                i = j + 1
            Else
                o.Add(x) : i += 1
            End If
        End While
        Return o
    End Function

    Private Function CreateIndex(t As List(Of Tok)) As String
        Dim unique = t.Take(4).Any(Function(x) x.IsW("UNIQUE"))
        Dim ix = t.FindIndex(Function(x) x.IsW("INDEX"))
        Dim onAt = t.FindIndex(Function(x) x.IsW("ON"))
        Dim table = t(onAt + 1)
        Dim name = Emit({table}).Trim(""""c) & "_" & Emit({t(ix + 1)}).Trim(""""c)
        Dim rest = CleanDef(t.Skip(onAt + 2).ToList())
        Return "CREATE " & If(unique, "UNIQUE ", "") & "INDEX " & QuoteId(name) & " ON " & Emit({table}) & " " & Emit(Tr(rest))
    End Function

    Private Function AlterTable(t As List(Of Tok)) As String
        Dim head = "ALTER TABLE " & Emit({t(2)}) & " "
        Dim r = t.Skip(3).ToList()
        If r.Count > 1 AndAlso r(0).IsW("WITH") AndAlso r(1).IsW("CHECK", "NOCHECK") Then r.RemoveRange(0, 2)
        ' Enabling or disabling a constraint is accepted without effect, so a disabled constraint
        ' is still enforced, unlike SQL Server.
        If r.Count > 1 AndAlso r(0).IsW("CHECK", "NOCHECK") AndAlso r(1).IsW("CONSTRAINT") Then Return "SELECT 1 WHERE FALSE"
        If r(0).IsW("ADD") Then
            Dim parts As New List(Of String), spell As New List(Of String)
            For Each it In SplitTop(r.Skip(1).ToList())
                Dim d = it.FindIndex(Function(x) x.IsW("DEFAULT"))
                Dim f = it.FindIndex(Function(x) x.IsW("FOR"))
                If d >= 0 AndAlso f > d AndAlso (d = 0 OrElse it(0).IsW("CONSTRAINT")) Then
                    parts.Add("ALTER COLUMN " & Emit({it(f + 1)}) & " SET DEFAULT " & Emit(Tr(it.GetRange(d + 1, f - d - 1))))
                ElseIf IsConstraint(it) Then
                    parts.Add("ADD " & Constraint(it))
                Else
                    parts.Add("ADD COLUMN " & ColumnDef(it, spell))
                End If
            Next
            Remember(Emit({t(2)}).Trim(""""c), spell)
            Return head & String.Join(", ", parts)
        End If
        If r.Count > 2 AndAlso r(0).IsW("ALTER") AndAlso r(1).IsW("COLUMN") Then
            Dim c = Emit({r(2)})
            Dim te = r.FindIndex(3, Function(x) x.IsW("NULL", "NOT", "COLLATE"))
            If te < 0 Then te = r.Count
            Dim pg = PgType(r.GetRange(3, te - 3), True)
            Dim s = head & $"ALTER COLUMN {c} TYPE {pg} USING {c}::{pg}"
            If te < r.Count AndAlso r(te).IsW("NOT") Then s &= $", ALTER COLUMN {c} SET NOT NULL"
            If te < r.Count AndAlso r(te).IsW("NULL") Then s &= $", ALTER COLUMN {c} DROP NOT NULL"
            Return s
        End If
        Return head & Emit(Tr(r))
    End Function

    ' CREATE FUNCTION dbo.f(@p type, ...) RETURNS type AS BEGIN ... RETURN expr END: a SQL function, or PL/pgSQL when the body does more.
    Private Function CreateFunction(t As List(Of Tok), k As Integer) As String
        Dim name = Emit({t(k)})
        Dim j = MatchParen(t, k + 1)
        Dim map As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim sig As New List(Of String)
        Dim n = 0
        For Each p In SplitTop(t.GetRange(k + 2, j - k - 2))
            n += 1
            map(p(0).Text) = "$" & n
            Dim ts = p.Skip(If(p(1).IsW("AS"), 2, 1)).TakeWhile(Function(x) Not x.IsOp("=")).ToList()
            sig.Add(PgType(ts, False))
        Next
        Dim ret = t.FindIndex(j, Function(x) x.IsW("RETURNS"))
        Dim asAt = t.FindIndex(ret, Function(x) x.IsW("AS", "BEGIN"))
        Dim rtype = PgType(t.GetRange(ret + 1, asAt - ret - 1).TakeWhile(Function(x) Not x.IsW("WITH")).ToList(), False)
        If rtype = "table" Then Throw New TsqlException(50000, "Table-valued functions are not supported by the SQL Server stand-in.")
        Dim b = If(t(asAt).IsW("AS"), asAt + 1, asAt)
        Dim body = ParseAll(t.Skip(b).ToList())
        Dim head = $"CREATE OR REPLACE FUNCTION {name}({String.Join(", ", sig)}) RETURNS {rtype} "
        Dim stmts = If(body.Count = 1 AndAlso body(0).Kind = "BLOCK", body(0).Items, body)
        If stmts.Count = 1 AndAlso stmts(0).Kind = "SQL" AndAlso stmts(0).Toks(0).IsW("RETURN") Then
            Return head & "LANGUAGE sql AS $ts$ SELECT " & Fx(stmts(0).Toks.Skip(1).ToList(), map) & " $ts$"
        End If
        Dim decl As New StringBuilder()
        Dim code = Pl(New Stmt With {.Kind = "BLOCK", .Items = stmts}, map, decl)
        Return head & "LANGUAGE plpgsql AS $ts$ DECLARE " & decl.ToString() & " BEGIN " & code & " END $ts$"
    End Function

    Private Function Fx(t As List(Of Tok), map As Dictionary(Of String, String)) As String
        Dim o = StripSchemas(t).Select(Function(x)
                                           Dim s As String = Nothing
                                           If x.Kind = TK.Var AndAlso map.TryGetValue(x.Text, s) Then Return Rt(s)
                                           If x.Kind = TK.Var Then Throw New TsqlException(137, $"Must declare the scalar variable ""{x.Text}"".")
                                           Return x
                                       End Function).ToList()
        Return Emit(Tr(o))
    End Function

    Private Function Pl(s As Stmt, map As Dictionary(Of String, String), decl As StringBuilder) As String
        Select Case s.Kind
            Case "BLOCK" : Return String.Join(" ", s.Items.Select(Function(x) Pl(x, map, decl)))
            Case "IF" : Return "IF " & Fx(s.Toks, map) & " THEN " & Pl(s.Body, map, decl) & If(s.Els Is Nothing, "", " ELSE " & Pl(s.Els, map, decl)) & " END IF;"
            Case "WHILE" : Return "WHILE " & Fx(s.Toks, map) & " LOOP " & Pl(s.Body, map, decl) & " END LOOP;"
        End Select
        Dim t = s.Toks
        If t.Count = 0 Then Return ""
        Select Case t(0).U
            Case "DECLARE"
                Dim code As New StringBuilder()
                For Each it In SplitTop(t.Skip(1).ToList())
                    Dim v = "v_" & it(0).Text.TrimStart("@"c).ToLowerInvariant()
                    map(it(0).Text) = v
                    Dim eq = it.FindIndex(Function(x) x.IsOp("="))
                    Dim ts = it.GetRange(If(it(1).IsW("AS"), 2, 1), If(eq < 0, it.Count, eq) - If(it(1).IsW("AS"), 2, 1))
                    decl.Append(v & " " & PgType(ts, False) & "; ")
                    If eq > 0 Then code.Append(v & " := (" & Fx(it.Skip(eq + 1).ToList(), map) & "); ")
                Next
                Return code.ToString()
            Case "SET"
                If t.Count > 2 AndAlso t(1).Kind = TK.Var Then Return Fx({t(1)}.ToList(), map) & " := (" & Fx(t.Skip(3).ToList(), map) & ");"
                Return ""
            Case "SELECT"
                If t.Count > 2 AndAlso t(1).Kind = TK.Var AndAlso t(2).IsOp("=") Then
                    Dim e = FindTop(t, 1, Function(x) x.Kind = TK.Word AndAlso {"FROM", "WHERE", "GROUP", "ORDER"}.Contains(x.U))
                    Dim items = SplitTop(t.GetRange(1, e - 1))
                    Return "SELECT " & String.Join(", ", items.Select(Function(i) Fx(i.Skip(2).ToList(), map))) & " INTO " &
                        String.Join(", ", items.Select(Function(i) Fx({i(0)}.ToList(), map))) & " " & Fx(t.Skip(e).ToList(), map) & ";"
                End If
            Case "RETURN" : Return "RETURN " & Fx(t.Skip(1).ToList(), map) & ";"
            Case "BREAK" : Return "EXIT;"
            Case "CONTINUE" : Return "CONTINUE;"
        End Select
        Return Fx(t, map) & ";"
    End Function
End Class
