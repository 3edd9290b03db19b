' Stand-in for SQL Server: listens on 127.0.0.1 for TDS clients and hands their T-SQL on to PostgreSQL.
'   SqlServer [--port 1433]                       serve (PostgreSQL from PGHOST/PGPORT/PGUSER/PGPASSWORD or --pg* options)
'   SqlServer --load FILE --database NAME         fresh database NAME from a T-SQL script (batches split at GO lines)
'   SqlServer --print-helpers                     the PostgreSQL helpers each database gets
' SQLSERVER_TRACE=1 in the environment logs every statement as sent to PostgreSQL (on stderr).
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program
    Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For k = 0 To args.Length - 2 Step 2
            opt(args(k).TrimStart("-"c)) = args(k + 1)
        Next
        Dim env = Function(key As String, name As String, def As String) As String
                      Dim v As String = Nothing
                      If opt.TryGetValue(key, v) Then Return v
                      Return If(Environment.GetEnvironmentVariable(name), def)
                  End Function
        Session.PgHost = env("pghost", "PGHOST", "/var/run/postgresql")
        Session.PgPort = CInt(env("pgport", "PGPORT", "5432"))
        Session.PgUser = env("pguser", "PGUSER", "postgres")
        Session.PgPassword = env("pgpassword", "PGPASSWORD", "")
        Dim bins = If(IO.Directory.Exists("/usr/lib/postgresql"), IO.Directory.GetDirectories("/usr/lib/postgresql").OrderBy(Function(d) Val(IO.Path.GetFileName(d))).ToList(), New List(Of String))
        Session.PgBin = env("pgbin", "PGBIN", If(bins.Count > 0, IO.Path.Combine(bins.Last(), "bin"), ""))
        If args.Contains("--print-helpers") Then Console.WriteLine(Helpers.Script()) : Return 0
        If opt.ContainsKey("load") Then Return Load(opt("load"), If(opt.ContainsKey("database"), opt("database"), "Stock"))

        Dim port = CInt(If(opt.ContainsKey("port"), opt("port"), "1433"))
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, PostgreSQL {Session.PgHost}:{Session.PgPort} as {Session.PgUser}")
        Do
            Dim c = l.AcceptTcpClient()
            c.NoDelay = True
            Dim t As New Threading.Thread(AddressOf New TdsConn(c).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Function Load(file As String, db As String) As Integer
        Dim src = IO.File.ReadAllText(file)
        ' A count after GO is matched but the batch between the lines still runs only once,
        ' whereas SQL Server's tools run the batch that many times.
        Dim batches = Text.RegularExpressions.Regex.Split(src, "^[ \t]*GO[ \t]*(?:\d+[ \t]*)?\r?$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
        Session.CreateDatabase(db)
        Dim s As New Session(db)
        Dim line = 1, n = 0
        For Each b In batches
            s.Out = New TdsOut()
            If b.Trim() <> "" Then
                n += 1
                If Not s.Batch(b, Nothing, False) Then
                    Dim at = line + b.Substring(0, b.Length - b.TrimStart().Length).Count(Function(c) c = vbLf(0))
                    Console.Error.WriteLine($"{file}: batch {n} (line {at}): {s.LastMessage}")
                    Return 1
                End If
            End If
            line += b.Count(Function(c) c = vbLf(0))
        Next
        s.Query("SELECT ts_resync_all()")
        s.Close()
        Console.WriteLine($"loaded {file} into database {db} ({n} batches)")
        Return 0
    End Function
End Module
