' SqlServer: a stand-in for Microsoft SQL Server, which cannot be had on this kind of machine.
' It listens where SQL Server would, TCP port 1433 on 127.0.0.1 and ::1, and speaks the server side
' of TDS, the protocol of SQL Server's clients (here Mono's System.Data.SqlClient), as far as the
' parts use it: pre-login without encryption, any login, SQL batches, sp_executesql calls with
' typed parameters, result sets with SQL Server's types, row counts, errors with SQL Server's
' numbers, and the browse-mode table and key information that SqlCommandBuilder asks for. It runs
' no SQL itself: it turns each statement into PostgreSQL (Translator.vb) and hands it to a
' PostgreSQL server, one database per catalog, named in lower case (catalog Movies: movies), whose
' character columns compare without regard to case, as under SQL Server's default collation.
' Written from the MS-TDS documentation and the calls the parts make.
'
'   SqlServer                          serve until stopped
'   SqlServer --run-file F [--fresh]   make the catalog named by F (db/movies.sql: movies) when its
'                                      database is missing, or anew, from F's T-SQL (batches split
'                                      at GO lines), translated as a client's batches are
'
' Environment: SQLSERVER_PORT (1433); SQLSERVER_PG_HOST (127.0.0.1), SQLSERVER_PG_PORT (5432),
' SQLSERVER_PG_USER and SQLSERVER_PG_PASSWORD (sqlserver, sqlserver): a PostgreSQL login that may
' create databases; SQLSERVER_TRACE=1 prints each statement as PostgreSQL gets it.

Public Module Program
    Public PgHost, PgUser, PgPassword As String
    Public PgPort As Integer
    Public Trace As Boolean

    Private Function Setting(name As String, fallback As String) As String
        Dim v = Environment.GetEnvironmentVariable(name)
        Return If(String.IsNullOrEmpty(v), fallback, v)
    End Function

    Public Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        PgHost = Setting("SQLSERVER_PG_HOST", "127.0.0.1")
        PgPort = CInt(Setting("SQLSERVER_PG_PORT", "5432"))
        PgUser = Setting("SQLSERVER_PG_USER", "sqlserver")
        PgPassword = Setting("SQLSERVER_PG_PASSWORD", "sqlserver")
        Trace = Setting("SQLSERVER_TRACE", "") <> ""
        If args.Length >= 2 AndAlso args(0) = "--run-file" Then Return RunFile(args(1), args.Contains("--fresh"))

        Dim port = CInt(Setting("SQLSERVER_PORT", "1433"))
        Dim listening = 0
        For Each address In {IPAddress.Loopback, IPAddress.IPv6Loopback}
            Try
                Dim listener As New TcpListener(address, port)
                listener.Start()
                listening += 1
                Call New Thread(Sub() Accept(listener)).Start()
            Catch ex As SocketException
                Console.Error.WriteLine($"Cannot listen on {address} port {port}: {ex.Message}")
            End Try
        Next
        If listening = 0 Then Return 1
        Console.WriteLine($"SQL Server stand-in listening on port {port}; PostgreSQL at {PgHost}:{PgPort} as {PgUser}")
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function

    Private Sub Accept(listener As TcpListener)
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim s As New Session(client.GetStream())
            Call New Thread(AddressOf s.Run) With {.IsBackground = True}.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Makes a catalog's database from a T-SQL file when it is missing (or anew, with fresh). It is
    ''' made under another name and renamed when complete, so that clients never see half of it.
    ''' </summary>
    Private Function RunFile(path As String, fresh As Boolean) As Integer
        Dim catalog = IO.Path.GetFileNameWithoutExtension(path).ToLowerInvariant()
        Dim draft = catalog & "_draft"
        Using admin = Session.OpenPg("postgres")
            Dim sql = Sub(text As String) Call New NpgsqlCommand(text, admin).ExecuteNonQuery()
            Dim query As New NpgsqlCommand("SELECT count(*) FROM pg_database WHERE datname = $1", admin)
            query.Parameters.Add(New NpgsqlParameter With {.Value = catalog})
            Dim exists = CLng(query.ExecuteScalar()) > 0
            If exists AndAlso Not fresh Then
                Console.WriteLine($"Catalog {catalog} is there already.")
                Return 0
            End If
            sql($"DROP DATABASE IF EXISTS ""{draft}"" WITH (FORCE)")
            sql($"CREATE DATABASE ""{draft}""")
            Dim s As New Session(Nothing)
            s.Open(draft)
            ' T-SQL's + joins strings: PostgreSQL's text concatenation under that name.
            Dim ok = s.Execute("CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat)", Nothing, False, New Tokens)
            ' The character columns' collation: SQL Server's default, which ignores case, not accents.
            ok = ok AndAlso s.Execute("CREATE COLLATION ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false)", Nothing, False, New Tokens)
            For Each batch In Regex.Split(File.ReadAllText(path), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                ok = ok AndAlso s.Execute(batch, Nothing, False, New Tokens)
            Next
            s.Close()
            If Not ok Then
                Console.Error.WriteLine($"{path}: {s.LastError}")
                sql($"DROP DATABASE ""{draft}"" WITH (FORCE)")
                Return 1
            End If
            If exists Then sql($"DROP DATABASE ""{catalog}"" WITH (FORCE)")
            sql($"ALTER DATABASE ""{draft}"" RENAME TO ""{catalog}""")
        End Using
        Console.WriteLine($"Catalog {catalog} made from {IO.Path.GetFileName(path)}.")
        Return 0
    End Function

End Module
