''' <summary>A piece of T-SQL text.</summary>
Public Class Tok
    Public Kind As Char   ' W word, Q quoted name, S string, P @parameter, N number, O other, _ space or comment
    Public Text As String ' for Q the name without its brackets or quotes
    Public Pos As Integer
End Class

''' <summary>One statement of a batch.</summary>
Public Class Statement
    Public Toks As New List(Of Tok)
    Public Line As Integer

    Public Function Words() As List(Of String)
        Return Toks.Where(Function(t) t.Kind = "W"c).Select(Function(t) t.Text.ToUpperInvariant()).ToList()
    End Function

    Public Function Keyword() As String
        Return Words().DefaultIfEmpty("").First()
    End Function
End Class

''' <summary>
''' Turns the T-SQL that the parts send into PostgreSQL. Names of tables and columns are case-
''' insensitive as under SQL Server: each name found in the catalog is written quoted, in the
''' catalog's spelling, so results carry that spelling; aliases keep the spelling written. In
''' CREATE TABLE names are kept as written, and character columns take collation ci, so that =, <>,
''' IN and keys ignore case as under SQL Server's default collation. "@name" becomes "$n". The
''' string "+" operator and collation ci are ones that the catalog's database defines (see
''' Program.RunFile).
''' </summary>
Public Class Translator
    Private ReadOnly Names As Dictionary(Of String, String)
    Private ReadOnly Ddl As Boolean
    Public ReadOnly Params As New List(Of String)
    Private Tk As List(Of Tok)

    Private Sub New(names As Dictionary(Of String, String), ddl As Boolean)
        Me.Names = names : Me.Ddl = ddl
    End Sub

    Public Shared Function Tokenize(sql As String) As List(Of Tok)
        Dim list As New List(Of Tok)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i), start = i, kind = "O"c
            Dim nx = If(i + 1 < sql.Length, sql(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                While i < sql.Length AndAlso Char.IsWhiteSpace(sql(i)) : i += 1 : End While
                kind = "_"c
            ElseIf c = "-"c AndAlso nx = "-"c Then
                i = sql.IndexOf(ChrW(10), i) : If i < 0 Then i = sql.Length
                kind = "_"c
            ElseIf c = "/"c AndAlso nx = "*"c Then
                i = sql.IndexOf("*/", i + 2, StringComparison.Ordinal) : i = If(i < 0, sql.Length, i + 2)
                kind = "_"c
            ElseIf c = "'"c Then
                i = Closing(sql, i, "'"c) : kind = "S"c
            ElseIf c = "["c OrElse c = """"c Then
                Dim q = If(c = "["c, "]"c, """"c)
                i = Closing(sql, i, q)
                list.Add(New Tok With {.Kind = "Q"c, .Pos = start, .Text = sql.Substring(start + 1, i - start - 2).Replace(q & q, q)})
                Continue While
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                i += 1
                While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".Contains(sql(i))) : i += 1 : End While
                kind = If(c = "@"c, "P"c, "W"c)
                If (c = "N"c OrElse c = "n"c) AndAlso i = start + 1 AndAlso nx = "'"c Then Continue While ' N'unicode'
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                kind = "N"c
            Else
                i += 1
            End If
            list.Add(New Tok With {.Kind = kind, .Pos = start, .Text = sql.Substring(start, i - start)})
        End While
        Return list
    End Function

    ''' <summary>Index after the closing quote; a doubled quote stays inside.</summary>
    Private Shared Function Closing(sql As String, i As Integer, q As Char) As Integer
        i += 1
        While i < sql.Length
            If sql(i) = q Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = q Then i += 2 Else Return i + 1
            Else
                i += 1
            End If
        End While
        Return sql.Length
    End Function

    ''' <summary>
    ''' Splits a batch at top-level semicolons, and before a SET that starts a statement of its own
    ''' (the client appends " SET FMTONLY OFF;" to a command without a semicolon).
    ''' </summary>
    Public Shared Function Split(sql As String) As List(Of Statement)
        Dim list As New List(Of Statement)
        Dim cur As New Statement
        Dim depth = 0, sets = 0
        Dim flush = Sub()
                        Dim first = cur.Toks.FirstOrDefault(Function(t) t.Kind <> "_"c)
                        If first IsNot Nothing Then
                            cur.Line = 1 + sql.Substring(0, first.Pos).Count(Function(ch) ch = ChrW(10))
                            list.Add(cur)
                        End If
                        cur = New Statement : sets = 0
                    End Sub
        For Each t In Tokenize(sql)
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then depth -= 1
            If depth = 0 AndAlso t.Text = ";" Then flush() : Continue For
            If depth = 0 AndAlso t.Kind = "W"c AndAlso t.Text.Equals("SET", StringComparison.OrdinalIgnoreCase) Then
                sets += 1
                If cur.Keyword() <> "" AndAlso Not (cur.Keyword() = "UPDATE" AndAlso sets = 1) Then flush() : sets = 1
            End If
            cur.Toks.Add(t)
        Next
        flush()
        Return list
    End Function

    ''' <summary>The PostgreSQL text of a statement; Params then names its parameters in order.</summary>
    Public Shared Function Translate(st As Statement, names As Dictionary(Of String, String), ByRef params As List(Of String)) As String
        Dim w = st.Words()
        Dim tr As New Translator(names, w.Count > 1 AndAlso w(0) = "CREATE" AndAlso w(1) = "TABLE")
        tr.Tk = st.Toks.ToList()
        Dim limit = ""
        ' SELECT [DISTINCT] TOP n ... becomes ... LIMIT n
        Dim iTop = tr.Tk.FindIndex(Function(t) t.Kind = "W"c AndAlso t.Text.Equals("TOP", StringComparison.OrdinalIgnoreCase))
        If iTop > 0 AndAlso w.Count > 1 AndAlso w(0) = "SELECT" AndAlso (w(1) = "TOP" OrElse (w.Count > 2 AndAlso w(2) = "TOP")) Then
            Dim iLimit = tr.NextTok(iTop, tr.Tk.Count)
            limit = " LIMIT " & tr.Tk(iLimit).Text
            tr.Tk(iTop) = New Tok With {.Kind = "_"c, .Text = ""}
            tr.Tk(iLimit) = New Tok With {.Kind = "_"c, .Text = ""}
        End If
        Dim sql = tr.Emit(0, tr.Tk.Count) & tr.DefaultOrder() & limit
        params = tr.Params
        Return sql
    End Function

    ''' <summary>
    ''' For a SELECT from one table without ORDER BY, the order SQL Server's clustered primary key
    ''' gives: by the key, or by the selected columns for DISTINCT. PostgreSQL has no such order.
    ''' </summary>
    Private Function DefaultOrder() As String
        Dim words = Tk.Where(Function(t) t.Kind = "W"c).ToList()
        If words.Count = 0 OrElse Not words(0).Text.Equals("SELECT", StringComparison.OrdinalIgnoreCase) Then Return ""
        Dim depth = 0, iFrom = -1, iEnd = Tk.Count, items = 1, distinct = False, star = False
        For i = 0 To Tk.Count - 1
            Dim u = Tk(i).Text.ToUpperInvariant()
            If u = "(" Then depth += 1
            If u = ")" Then depth -= 1
            If iFrom < 0 AndAlso {"MAX", "MIN", "SUM", "AVG", "COUNT"}.Contains(u) Then Return ""
            If depth > 0 OrElse Tk(i).Kind = "S"c OrElse Tk(i).Kind = "Q"c Then Continue For
            If {"ORDER", "GROUP", "UNION", "INTO", "JOIN", "HAVING"}.Contains(u) OrElse (iFrom >= 0 AndAlso u = ",") Then Return ""
            If iFrom < 0 AndAlso u = "DISTINCT" Then distinct = True
            If iFrom < 0 AndAlso u = "*" Then star = True
            If iFrom < 0 AndAlso u = "," Then items += 1
            If iFrom < 0 AndAlso u = "FROM" Then iFrom = i
            If iFrom >= 0 AndAlso iEnd = Tk.Count AndAlso u = "WHERE" Then iEnd = i
        Next
        If iFrom < 0 Then Return ""
        If distinct Then Return If(star, "", " ORDER BY " & String.Join(", ", Enumerable.Range(1, items)))
        Dim table = Tk.Skip(iFrom + 1).Take(iEnd - iFrom - 1).Where(Function(t) t.Kind = "W"c OrElse t.Kind = "Q"c).
            Select(Function(t) t.Text.ToLowerInvariant()).FirstOrDefault(Function(n) n <> "dbo")
        Dim key As String = Nothing
        Return If(table IsNot Nothing AndAlso Names.TryGetValue("pk:" & table, key), " ORDER BY " & key, "")
    End Function

    Private Function NextTok(i As Integer, b As Integer) As Integer
        i += 1
        While i < b AndAlso Tk(i).Kind = "_"c : i += 1 : End While
        Return i
    End Function

    Private Function Match(open As Integer, b As Integer) As Integer
        Dim depth = 0
        For i = open To b - 1
            If Tk(i).Text = "(" Then depth += 1
            If Tk(i).Text = ")" Then depth -= 1 : If depth = 0 Then Return i
        Next
        Throw New SqlError(102, 15, 1, "Incorrect syntax near '('.")
    End Function

    ''' <summary>Ranges of the comma-separated arguments between two parentheses.</summary>
    Private Function Args(a As Integer, b As Integer) As List(Of (A As Integer, B As Integer))
        Dim list As New List(Of (A As Integer, B As Integer))
        Dim depth = 0, start = a
        For i = a To b - 1
            If Tk(i).Text = "(" Then depth += 1
            If Tk(i).Text = ")" Then depth -= 1
            If depth = 0 AndAlso Tk(i).Text = "," Then list.Add((start, i)) : start = i + 1
        Next
        list.Add((start, b))
        Return list
    End Function

    Private Function Quote(name As String, known As Boolean) As String
        Dim actual As String = Nothing
        If known AndAlso Names.TryGetValue(name.ToLowerInvariant(), actual) Then name = actual
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Function Emit(a As Integer, b As Integer) As String
        Dim sb As New StringBuilder
        Dim isAlias = False ' the name after AS: a column alias, kept as written
        Dim i = a
        While i < b
            Dim k = Tk(i)
            Dim nx = NextTok(i, b)
            Dim isName = k.Kind = "W"c OrElse k.Kind = "Q"c
            Dim u = k.Text.ToUpperInvariant()
            If isName AndAlso u = "DBO" AndAlso nx < b AndAlso Tk(nx).Text = "." Then
                i = nx + 1 : Continue While ' dbo.Table
            End If
            If k.Kind = "W"c AndAlso nx < b AndAlso Tk(nx).Text = "(" Then
                Dim close = Match(nx, b)
                Dim f = Func(u, nx, close)
                If f IsNot Nothing Then sb.Append(f) : i = close + 1 : isAlias = False : Continue While
            End If
            If isName AndAlso Ddl AndAlso IsColumnStart(i) Then
                Dim type = TypeName(nx, b, i)
                sb.Append(Quote(k.Text, False)).Append(" "c).Append(type)
                If {"varchar", "char", "text"}.Contains(type.Split("("c)(0).ToLowerInvariant()) Then sb.Append(" COLLATE ci")
                Continue While
            End If
            Select Case True
                Case k.Kind = "_"c
                    sb.Append(k.Text) : i += 1 : Continue While
                Case k.Kind = "P"c
                    Dim n = Params.FindIndex(Function(p) p.Equals(k.Text, StringComparison.OrdinalIgnoreCase))
                    If n < 0 Then Params.Add(k.Text) : n = Params.Count - 1
                    sb.Append("$"c).Append(n + 1)
                Case Not isName
                    sb.Append(k.Text)
                Case k.Kind = "W"c AndAlso u = "LIKE"
                    ' SQL Server's default collation ignores case. ILIKE takes no collation that ignores
                    ' case itself (ci), so its left side is compared under the database's own.
                    sb.Append("COLLATE ""default"" ILIKE")
                Case k.Kind = "W"c AndAlso u = "AS"
                    sb.Append(k.Text) : isAlias = True : i += 1 : Continue While
                Case k.Kind = "W"c AndAlso (u = "CLUSTERED" OrElse u = "NONCLUSTERED")
                    ' SQL Server's index kinds: PostgreSQL has none to choose
                Case isAlias OrElse (Ddl AndAlso i = NameAfterTable())
                    sb.Append(Quote(k.Text, False))
                Case k.Kind = "Q"c OrElse Names.ContainsKey(k.Text.ToLowerInvariant())
                    sb.Append(Quote(k.Text, True))
                Case Else
                    sb.Append(k.Text)
            End Select
            isAlias = False
            i += 1
        End While
        Return sb.ToString()
    End Function

    ''' <summary>The T-SQL functions that PostgreSQL names or shapes differently; Nothing for the rest.</summary>
    Private Function Func(name As String, open As Integer, close As Integer) As String
        Dim a = Args(open + 1, close)
        Dim arg = Function(n As Integer) Emit(a(n).A, a(n).B)
        Select Case name
            Case "ISNULL"
                Return "COALESCE(" & arg(0) & ", " & arg(1) & ")"
            Case "GETDATE"
                Return "LOCALTIMESTAMP"
            Case "DATEADD"
                Return "(" & arg(2) & " + (" & arg(1) & ") * INTERVAL '1 " & Unit(Tk(NextTok(a(0).A - 1, a(0).B)).Text) & "')"
            Case "CONVERT"
                Return "CAST(" & arg(1) & " AS " & TypeName(NextTok(a(0).A - 1, a(0).B), a(0).B, Nothing) & ")"
            Case "CAST"
                Dim iAs = Tk.FindIndex(open, close - open, Function(t) t.Text.Equals("AS", StringComparison.OrdinalIgnoreCase))
                Return "CAST(" & Emit(open + 1, iAs) & " AS " & TypeName(NextTok(iAs, close), close, Nothing) & ")"
            Case "COUNT"
                Return "CAST(COUNT(" & Emit(open + 1, close) & ") AS int)"
            Case "IDENTITY"
                Return If(Ddl, "GENERATED BY DEFAULT AS IDENTITY", Nothing)
            Case "KEY"
                If Not Ddl Then Return Nothing
                Return "KEY (" & String.Join(", ", a.Select(Function(r) Quote(Tk(NextTok(r.A - 1, r.B)).Text, False))) & ")"
        End Select
        Return Nothing
    End Function

    Private Shared Function Unit(u As String) As String
        Select Case u.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "year"
            Case "month", "mm", "m" : Return "month"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case Else : Return "day"
        End Select
    End Function

    ''' <summary>The T-SQL type at Tk(i), with its size if it has one, as a PostgreSQL type.</summary>
    Private Function TypeName(i As Integer, b As Integer, ByRef after As Integer) As String
        Dim size = ""
        after = i + 1
        Dim nx = NextTok(i, b)
        If nx < b AndAlso Tk(nx).Text = "(" Then
            after = Match(nx, b) + 1
            size = String.Concat(Tk.Skip(nx).Take(after - nx).Select(Function(t) t.Text))
        End If
        If size.Equals("(max)", StringComparison.OrdinalIgnoreCase) Then Return "text"
        Select Case Tk(i).Text.ToLowerInvariant()
            Case "datetime" : Return "timestamp(3)"
            Case "money" : Return "numeric(19,4)"
            Case "nvarchar" : Return "varchar" & size
            Case "nchar" : Return "char" & size
            Case "ntext" : Return "text"
            Case "bit" : Return "boolean"
            Case "float" : Return "double precision"
            Case Else : Return Tk(i).Text & size
        End Select
    End Function

    ''' <summary>In CREATE TABLE: is Tk(i) the name that begins a column definition?</summary>
    Private Function IsColumnStart(i As Integer) As Boolean
        Dim p = i - 1
        While p >= 0 AndAlso Tk(p).Kind = "_"c : p -= 1 : End While
        If p < 0 OrElse (Tk(p).Text <> "(" AndAlso Tk(p).Text <> ",") Then Return False
        Dim depth = 0
        For j = 0 To p
            If Tk(j).Text = "(" Then depth += 1
            If Tk(j).Text = ")" Then depth -= 1
        Next
        Dim u = Tk(i).Text.ToUpperInvariant()
        Return depth = 1 AndAlso Not {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(u)
    End Function

    ''' <summary>In CREATE TABLE: the index of the table's name.</summary>
    Private Function NameAfterTable() As Integer
        Dim iTable = Tk.FindIndex(Function(t) t.Text.Equals("TABLE", StringComparison.OrdinalIgnoreCase))
        Dim i = NextTok(iTable, Tk.Count)
        If Tk(i).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then i = NextTok(NextTok(i, Tk.Count), Tk.Count)
        Return i
    End Function

End Class
