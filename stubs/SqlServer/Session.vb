''' <summary>One client connection: its TDS conversation and the PostgreSQL connection behind it.</summary>
Public Class Session
    ''' <summary>Per catalog: its table and column names, by lower-case name.</summary>
    Private Shared ReadOnly Catalogs As New ConcurrentDictionary(Of String, Dictionary(Of String, String))
    Private ReadOnly Net As Stream
    Private PacketSize As Integer = 4096
    Private Catalog As String = "master"
    Private Pg As NpgsqlConnection
    Private FmtOnly, Browse, NoCount As Boolean
    Public LastError As String

    Public Sub New(net As Stream)
        Me.Net = net
    End Sub

    Public Shared Function OpenPg(database As String) As NpgsqlConnection
        Dim tz = TimeZoneInfo.Local.Id
        ' The client's dates are month first (us_english); GETDATE() is this machine's local time.
        Dim b As New NpgsqlConnectionStringBuilder With {
            .Host = PgHost, .Port = PgPort, .Username = PgUser, .Password = PgPassword,
            .Database = database.ToLowerInvariant(), .Pooling = False, .IncludeErrorDetail = True,
            .Options = "-c DateStyle=ISO,MDY" & If(tz.Contains("/"c) OrElse tz = "UTC", " -c TimeZone=" & tz, "")}
        Dim c As New NpgsqlConnection(b.ConnectionString)
        c.Open()
        Return c
    End Function

    Public Sub Open(name As String)
        Catalog = name
        Pg?.Dispose()
        Pg = OpenPg(name)
    End Sub

    Public Sub Close()
        Pg?.Dispose()
    End Sub

    ''' <summary>Serves the client until it disconnects.</summary>
    Public Sub Run()
        Try
            Do
                Dim m = ReadMessage(Net)
                If m Is Nothing Then Exit Do
                Dim w As New Tokens
                Dim size = PacketSize
                Select Case m.Type
                    Case &H12 : PreLogin(w)
                    Case &H10 : Login(m.Data, w)
                    Case &H1, &H3
                        If (m.Status And &H18) <> 0 Then FmtOnly = False : Browse = False : NoCount = False ' reset connection
                        If m.Type = &H1 Then Batch(m.Data, w) Else Rpc(m.Data, w)
                    Case &H6 ' attention: the request before it has been answered in full already
                        w.Done(&HFD, Tokens.DoneAttn, 0, 0)
                    ' SQL Server also takes other request types, such as bulk loads and
                    ' transaction manager requests; here any type not listed above is answered
                    ' with error 50000 instead.
                    Case Else
                        w.ErrorToken(50000, 1, 16, $"The stand-in does not handle requests of type {m.Type}.", 1)
                        w.Done(&HFD, Tokens.DoneError, 0, 0)
                End Select
                SendMessage(Net, 4, w.ToArray(), size)
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine($"{Catalog}: connection ended: {ex}")
        Finally
            Pg?.Dispose()
            Net.Dispose()
        End Try
    End Sub

    ''' <summary>PRELOGIN answer: version, no encryption, no instance, no MARS.</summary>
    Private Shared Sub PreLogin(w As Tokens)
        Dim options As Byte()() = {New Byte() {11, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset = options.Length * 5 + 1
        For i = 0 To options.Length - 1
            w.B(i) : w.B(offset >> 8) : w.B(offset) : w.B(0) : w.B(options(i).Length)
            offset += options(i).Length
        Next
        w.B(&HFF)
        For Each o In options
            w.Raw(o)
        Next
    End Sub

    ''' <summary>LOGIN7: any user and password are accepted; the catalog must exist.</summary>
    Private Sub Login(d As Byte(), w As Tokens)
        Dim r As New Reader(d)
        r.Pos = 68
        Dim offset = r.U16(), count = r.U16()
        r.Pos = offset
        Dim db = r.Text(count)
        If db = "" Then db = "master"
        PacketSize = BitConverter.ToInt32(d, 8)
        If PacketSize < 512 OrElse PacketSize > 32767 Then PacketSize = 4096
        Try
            Open(db)
        Catch ex As PostgresException When ex.SqlState = "3D000"
            w.ErrorToken(4060, 1, 11, $"Cannot open database ""{db}"" requested by the login. The login failed.", 1)
            w.Done(&HFD, Tokens.DoneError, 0, 0)
            Return
        End Try
        w.EnvChange(1, db, "master")
        ' The language sent back is us_english whatever language the login asked for.
        w.EnvChange(2, "us_english", "")
        w.EnvCollation()
        w.LoginAck()
        w.EnvChange(4, CStr(PacketSize), CStr(PacketSize))
        w.Done(&HFD, 0, 0, 0)
    End Sub

    Private Sub Batch(d As Byte(), w As Tokens)
        Dim headers = BitConverter.ToInt32(d, 0) ' ALL_HEADERS
        Dim ok = Execute(Encoding.Unicode.GetString(d, headers, d.Length - headers), Nothing, False, w)
        w.Done(&HFD, If(ok, 0, Tokens.DoneError), 0, 0)
    End Sub

    ''' <summary>RPC: sp_executesql with the statement, the parameter list and the parameters' values.</summary>
    Private Sub Rpc(d As Byte(), w As Tokens)
        Dim r As New Reader(d) With {.Pos = BitConverter.ToInt32(d, 0)}
        Dim ok = False
        Try
            Dim n = r.U16()
            ' A procedure sent by ID is named only when the ID is 10; other IDs that SQL Server
            ' knows, such as sp_prepare or sp_execute, become "?" here and end as error 2812.
            Dim proc = If(n = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Text(n))
            r.U16() ' option flags
            If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New SqlError(2812, 16, 62, $"Could not find stored procedure '{proc}'.")
            End If
            Dim values As New List(Of Object)
            Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            While r.Pos < d.Length AndAlso d(r.Pos) < &H80
                Dim name As String = Nothing
                values.Add(r.Parameter(name))
                If values.Count > 2 Then params(If(name.StartsWith("@"c), name, "@" & name)) = values.Last()
            End While
            ok = Execute(CStr(values(0)), params, True, w)
        Catch ex As SqlError
            w.ErrorToken(ex.Number, ex.State, ex.Cls, ex.Message, 1)
        End Try
        w.B(&H79) : w.I32(0) ' RETURNSTATUS
        w.Done(&HFE, If(ok, 0, Tokens.DoneError), 0, 0)
    End Sub

    ''' <summary>
    ''' Runs the statements of a batch one after the other, each answered by its results and a
    ''' DONE (DONEINPROC inside sp_executesql). The first error ends the batch; False then.
    ''' </summary>
    Public Function Execute(sql As String, params As Dictionary(Of String, Object), inProc As Boolean, w As Tokens) As Boolean
        Dim token = If(inProc, &HFF, &HFD)
        For Each st In Translator.Split(sql)
            Dim kw = st.Keyword()
            If kw = "SET" Then
                Dim words = st.Words()
                Dim onOff = words.Count > 2 AndAlso words(2) = "ON"
                If words.Count > 1 AndAlso words(1) = "FMTONLY" Then FmtOnly = onOff
                If words.Count > 1 AndAlso words(1) = "NO_BROWSETABLE" Then Browse = onOff
                If words.Count > 1 AndAlso words(1) = "NOCOUNT" Then NoCount = onOff
                Continue For ' other options: PostgreSQL has its own
            End If
            If FmtOnly AndAlso kw <> "SELECT" Then Continue For ' describe only, change nothing
            Dim pgSql As String = Nothing
            Try
                If Pg.State <> ConnectionState.Open Then Open(Catalog)
                Dim names As List(Of String) = Nothing
                pgSql = Translator.Translate(st, CatalogNames(), names)
                If Trace Then Console.WriteLine($"{Catalog}: {pgSql}")
                Try
                    RunStatement(kw, pgSql, names, params, token, w)
                Catch ex As NpgsqlException When Pg.State <> ConnectionState.Open
                    ' The database was dropped and made again (start --fresh): once more on a new connection.
                    Open(Catalog)
                    RunStatement(kw, pgSql, names, params, token, w)
                End Try
                If kw = "CREATE" OrElse kw = "DROP" OrElse kw = "ALTER" Then Catalogs.TryRemove(Catalog.ToLowerInvariant(), Nothing)
            Catch ex As Exception
                Report(ex, st, kw, pgSql, w)
                w.Done(token, Tokens.DoneError Or Tokens.DoneMore, 0, 0)
                ' Here any error stops the remaining statements of the batch, unlike SQL Server,
                ' where a statement-level error such as a duplicate key ends only that statement
                ' and the batch goes on.
                Return False
            End Try
        Next
        Return True
    End Function

    Private Sub RunStatement(kw As String, sql As String, names As List(Of String), params As Dictionary(Of String, Object), token As Integer, w As Tokens)
        Using cmd As New NpgsqlCommand(sql, Pg)
            For Each n In names
                Dim v As Object = Nothing
                If params Is Nothing OrElse Not params.TryGetValue(n, v) Then
                    Throw New SqlError(137, 15, 2, $"Must declare the scalar variable ""{n}"".")
                End If
                ' Untyped: PostgreSQL converts the text to what the statement needs, as SQL Server would.
                cmd.Parameters.Add(New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = If(v Is Nothing, DBNull.Value, CObj(PgText(v)))})
            Next
            Dim behavior = If(FmtOnly, CommandBehavior.SchemaOnly, CommandBehavior.Default) Or If(Browse, CommandBehavior.KeyInfo, CommandBehavior.Default)
            Using r = cmd.ExecuteReader(behavior)
                If r.FieldCount = 0 Then
                    Dim cur = Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, kw)
                    Dim status = Tokens.DoneMore Or If(cur >= 0 AndAlso Not NoCount, Tokens.DoneCount, 0)
                    w.Done(token, status, If(cur >= 0, &HC3 + cur, 0), Math.Max(0, r.RecordsAffected))
                    Return
                End If
                Dim rows As New List(Of Object())
                While r.Read()
                    Dim v(r.FieldCount - 1) As Object
                    r.GetValues(v)
                    rows.Add(v)
                End While
                Dim cols = Describe(r, sql, rows)
                w.ColMetadata(cols)
                If Browse Then w.BrowseInfo(cols)
                For Each row In rows
                    w.Row(cols, row)
                Next
                w.Done(token, Tokens.DoneMore Or If(NoCount, 0, Tokens.DoneCount), &HC1, rows.Count)
            End Using
        End Using
    End Sub

    ''' <summary>SQL Server types for the result's columns.</summary>
    Private Function Describe(r As NpgsqlDataReader, sql As String, rows As List(Of Object())) As Column()
        Dim schema = r.GetColumnSchema()
        Dim cols(r.FieldCount - 1) As Column
        For i = 0 To cols.Length - 1
            Dim s = schema(i)
            Dim c As New Column With {.Name = r.GetName(i), .Table = If(s.BaseTableName, ""), .BaseName = If(s.BaseColumnName, ""),
                .Nullable = s.AllowDBNull.GetValueOrDefault(True), .IsKey = s.IsKey.GetValueOrDefault(),
                .Identity = s.IsIdentity.GetValueOrDefault() OrElse s.IsAutoIncrement.GetValueOrDefault()}
            ' An expression without an alias has no name under SQL Server.
            If s.TableOID = 0 AndAlso Not sql.Contains("""" & c.Name & """") Then c.Name = ""
            Dim sizes = Regex.Matches(r.GetDataTypeName(i), "\d+").Select(Function(m) CInt(m.Value)).ToArray()
            Select Case Type.GetTypeCode(r.GetFieldType(i))
                Case TypeCode.Int16 : c.Kind = "I"c : c.Size = 2
                Case TypeCode.Int32 : c.Kind = "I"c : c.Size = 4
                Case TypeCode.Int64 : c.Kind = "I"c : c.Size = 8
                Case TypeCode.Boolean : c.Kind = "B"c
                Case TypeCode.Single : c.Kind = "F"c : c.Size = 4
                Case TypeCode.Double : c.Kind = "F"c : c.Size = 8
                ' PostgreSQL date and timestamp columns alike are described as datetime, where SQL
                ' Server would give date or datetime2 columns their own types.
                Case TypeCode.DateTime : c.Kind = "T"c
                Case TypeCode.Decimal
                    c.Kind = "D"c : c.Precision = 38
                    If sizes.Length = 2 Then
                        c.Precision = CByte(sizes(0)) : c.Scale = CByte(sizes(1))
                    Else ' numeric without a declared scale: the largest scale among the values
                        Dim n = i
                        c.Scale = CByte(rows.Select(Function(row) If(TypeOf row(n) Is Decimal, (Decimal.GetBits(CDec(row(n)))(3) >> 16) And 255, 0)).DefaultIfEmpty(0).Max())
                    End If
                Case Else
                    ' Every other type, such as varchar, text or uuid, is described as nvarchar of
                    ' at most 4000 characters, where SQL Server would give the column's own type
                    ' and send long values in chunks.
                    c.Kind = "S"c : c.Size = If(sizes.Length = 1 AndAlso sizes(0) > 0 AndAlso sizes(0) <= 4000, sizes(0), 4000)
            End Select
            cols(i) = c
        Next
        Return cols
    End Function

    Private Function CatalogNames() As Dictionary(Of String, String)
        Return Catalogs.GetOrAdd(Catalog.ToLowerInvariant(),
            Function(key)
                Dim map As New Dictionary(Of String, String)
                ' Names by their lower-case spelling; under "pk:table" the primary key's columns, quoted.
                Using cmd As New NpgsqlCommand("SELECT c.relname, a.attname, a.attnum = ANY(i.indkey::int2[]) FROM pg_class c " &
                        "JOIN pg_attribute a ON a.attrelid = c.oid LEFT JOIN pg_index i ON i.indrelid = c.oid AND i.indisprimary " &
                        "WHERE c.relnamespace = 'public'::regnamespace AND c.relkind IN ('r', 'v') AND a.attnum > 0 AND NOT a.attisdropped " &
                        "ORDER BY array_position(i.indkey::int2[], a.attnum)", Pg)
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            Dim table = r.GetString(0), column = r.GetString(1)
                            map(table.ToLowerInvariant()) = table
                            map(column.ToLowerInvariant()) = column
                            If Not r.IsDBNull(2) AndAlso r.GetBoolean(2) Then
                                Dim pk = "pk:" & table.ToLowerInvariant()
                                map(pk) = If(map.ContainsKey(pk), map(pk) & ", ", "") & """" & column & """"
                            End If
                        End While
                    End Using
                End Using
                Return map
            End Function)
    End Function

    ''' <summary>A parameter's value as text for PostgreSQL to convert.</summary>
    Private Shared Function PgText(v As Object) As String
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return Convert.ToDouble(v).ToString("R", CultureInfo.InvariantCulture)
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Sends an error with the number, class and text that SQL Server would give.</summary>
    Private Sub Report(ex As Exception, st As Statement, kw As String, pgSql As String, w As Tokens)
        ' A PostgreSQL error outside the cases below keeps number 50000, SQL Server's number for
        ' user-defined messages, and PostgreSQL's own text instead of a SQL Server number and
        ' message.
        Dim number = 50000, cls = 16, state = 1, msg = ex.Message
        Dim se = TryCast(ex, SqlError), pe = TryCast(ex, PostgresException)
        If se IsNot Nothing Then
            number = se.Number : cls = se.Cls : state = se.State
        ElseIf pe IsNot Nothing Then
            msg = pe.MessageText
            Dim name = Regex.Match(msg, """([^""]*)""").Groups(1).Value
            Dim written = st.Toks.FirstOrDefault(Function(t) t.Text.Equals(name, StringComparison.OrdinalIgnoreCase))
            If written IsNot Nothing Then name = written.Text ' as the client spelt it
            Select Case pe.SqlState
                Case "23505"
                    number = 2627 : cls = 14
                    Dim key = Regex.Match(If(pe.Detail, ""), "=\((.*)\) already").Groups(1).Value
                    msg = $"Violation of PRIMARY KEY constraint '{pe.ConstraintName}'. Cannot insert duplicate key in object 'dbo.{pe.TableName}'. The duplicate key value is ({key})."
                Case "23502"
                    number = 515 : state = 2
                    msg = $"Cannot insert the value NULL into column '{pe.ColumnName}', table '{Catalog}.dbo.{pe.TableName}'; column does not allow nulls. {kw} fails."
                Case "22001"
                    number = 8152 : state = 14 : msg = "String or binary data would be truncated."
                Case "22P02"
                    Dim m = Regex.Match(msg, "type (.+?): ""(.*)""")
                    number = 245 : msg = $"Conversion failed when converting the varchar value '{m.Groups(2).Value}' to data type {m.Groups(1).Value.Replace("integer", "int")}."
                Case "22007", "22008"
                    number = 241 : msg = "Conversion failed when converting date and/or time from character string."
                Case "42P01"
                    number = 208 : msg = $"Invalid object name '{name}'."
                Case "42703"
                    number = 207 : msg = $"Invalid column name '{name}'."
                Case "42601"
                    number = 102 : cls = 15 : msg = $"Incorrect syntax near '{name}'."
            End Select
            ' A name not found: the catalog may have been made by another process since it was read.
            If number = 207 OrElse number = 208 Then Catalogs.TryRemove(Catalog.ToLowerInvariant(), Nothing)
        End If
        w.ErrorToken(number, state, cls, msg, st.Line)
        LastError = msg
        Console.Error.WriteLine($"{Catalog}: error {number}: {msg}{vbLf}  PostgreSQL: {pgSql}")
    End Sub

End Class
