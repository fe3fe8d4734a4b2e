''' <summary>One client message: the packets of one request joined together.</summary>
Public Class TdsMessage
    Public Type, Status As Byte
    Public Data As Byte()
End Class

''' <summary>A result column as it is described to the client.</summary>
Public Class Column
    Public Name, Table, BaseName As String ' Table: the base table, "" for an expression
    Public Kind As Char                    ' I int, B bit, F float, D decimal, T datetime, S nvarchar
    Public Size As Integer                 ' bytes for I and F, characters for S
    Public Precision, Scale As Byte
    Public Nullable, Identity, IsKey As Boolean
End Class

''' <summary>Reading and writing packets (MS-TDS 2.2.3).</summary>
Public Module Packets

    Private Function ReadExact(s As Stream, buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = s.Read(buf, got, count - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ''' <summary>Reads packets up to the one marked end-of-message; Nothing when the client has gone.</summary>
    Public Function ReadMessage(s As Stream) As TdsMessage
        Dim msg As TdsMessage = Nothing
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExact(s, header, 8) Then Return Nothing
            If msg Is Nothing Then msg = New TdsMessage With {.Type = header(0), .Status = header(1)}
            Dim buf(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExact(s, buf, buf.Length) Then Return Nothing
            body.Write(buf, 0, buf.Length)
        Loop While (header(1) And 1) = 0
        msg.Data = body.ToArray()
        Return msg
    End Function

    ''' <summary>Sends a response split into packets of the negotiated size.</summary>
    Public Sub SendMessage(s As Stream, type As Byte, data As Byte(), packetSize As Integer)
        Dim out As New MemoryStream
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            ' Bytes 4 and 5 carry SPID 51 in every packet of every connection, and the window byte
            ' is 0; SQL Server puts each session's own SPID there.
            out.Write({type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 51, CByte(id And 255), 0})
            out.Write(data, pos, n)
            pos += n
            id += 1
            If last Then Exit Do
        Loop
        s.Write(out.GetBuffer(), 0, CInt(out.Length))
        s.Flush()
    End Sub

End Module

''' <summary>Builds a token stream (MS-TDS 2.2.7).</summary>
Public Class Tokens
    Public Const DoneMore = 1, DoneError = 2, DoneCount = &H10, DoneAttn = &H20
    ' SQL_Latin1_General_CP1_CI_AS: code page 1252, case-insensitive.
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Base1900 As New DateTime(1900, 1, 1)
    Private ReadOnly M As New MemoryStream

    Public Sub B(v As Integer)
        M.WriteByte(CByte(v And 255))
    End Sub

    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub

    Public Sub I32(v As Integer)
        M.Write(BitConverter.GetBytes(v))
    End Sub

    Public Sub Raw(data As Byte())
        M.Write(data, 0, data.Length)
    End Sub

    ''' <summary>B_VARCHAR: a length in characters in one byte, then UCS-2.</summary>
    Public Sub BText(s As String)
        B(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>US_VARCHAR: a length in characters in two bytes, then UCS-2.</summary>
    Public Sub UsText(s As String)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Function ToArray() As Byte()
        Return M.ToArray()
    End Function

    ''' <summary>A token whose body follows a two-byte length.</summary>
    Public Sub Sized(token As Integer, body As Tokens)
        Dim data = body.ToArray()
        B(token) : U16(data.Length) : Raw(data)
    End Sub

    ''' <summary>DONE (FD), DONEPROC (FE) or DONEINPROC (FF) with a row count.</summary>
    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd)
        M.Write(BitConverter.GetBytes(count))
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Dim t As New Tokens
        t.B(type) : t.BText(newValue) : t.BText(oldValue)
        Sized(&HE3, t)
    End Sub

    Public Sub EnvCollation()
        Dim t As New Tokens
        t.B(7) : t.B(5) : t.Raw(Collation) : t.B(0)
        Sized(&HE3, t)
    End Sub

    Public Sub LoginAck()
        Dim t As New Tokens
        ' TDS 7.4 is acknowledged whatever version the client asked for, and the server reports
        ' itself as version 11.0.0.0.
        t.B(1) : t.Raw({&H74, 0, 0, 4}) ' TDS 7.4
        t.BText("SQL Server stand-in") : t.Raw({11, 0, 0, 0})
        Sized(&HAD, t)
    End Sub

    Public Sub ErrorToken(number As Integer, state As Integer, cls As Integer, message As String, line As Integer)
        Dim t As New Tokens
        t.I32(number) : t.B(state) : t.B(cls) : t.UsText(message)
        t.BText(Environment.MachineName) : t.BText("") : t.I32(line)
        Sized(&HAA, t)
    End Sub

    Public Sub ColMetadata(cols As Column())
        B(&H81) : U16(cols.Length)
        For Each c In cols
            I32(0)
            Dim flags = If(c.Nullable, 1, 0) Or If(c.Identity, &H10, 0)
            If c.Table <> "" AndAlso Not c.Identity Then flags = flags Or 8 ' updatable (SqlClient reads this bit)
            U16(flags)
            Select Case c.Kind
                Case "I"c : B(&H26) : B(c.Size)
                Case "B"c : B(&H68) : B(1)
                Case "F"c : B(&H6D) : B(c.Size)
                Case "D"c : B(&H6A) : B(17) : B(c.Precision) : B(c.Scale)
                Case "T"c : B(&H6F) : B(8)
                Case Else : B(&HE7) : U16(c.Size * 2) : Raw(Collation)
            End Select
            BText(c.Name)
        Next
    End Sub

    ''' <summary>TABNAME and COLINFO: the base table and key columns of each column, for browse mode.</summary>
    Public Sub BrowseInfo(cols As Column())
        Dim tables = cols.Select(Function(c) c.Table).Where(Function(n) n <> "").Distinct().ToList()
        Dim t As New Tokens
        For Each name In tables
            t.B(1) : t.UsText(name)
        Next
        Sized(&HA4, t)
        t = New Tokens
        For i = 0 To cols.Length - 1
            Dim c = cols(i)
            Dim diff = c.Table <> "" AndAlso c.BaseName <> c.Name
            t.B(i + 1) : t.B(tables.IndexOf(c.Table) + 1)
            t.B(If(c.Table = "", 4, 0) Or If(c.IsKey, 8, 0) Or If(diff, &H20, 0))
            If diff Then t.BText(c.BaseName)
        Next
        Sized(&HA5, t)
    End Sub

    Public Sub Row(cols As Column(), values As Object())
        B(&HD1)
        For i = 0 To cols.Length - 1
            Dim c = cols(i), v = values(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then
                If c.Kind = "S"c Then U16(&HFFFF) Else B(0)
                Continue For
            End If
            Select Case c.Kind
                Case "I"c
                    B(c.Size) : Raw(BitConverter.GetBytes(Convert.ToInt64(v)).Take(c.Size).ToArray())
                Case "B"c
                    B(1) : B(If(CBool(v), 1, 0))
                Case "F"c
                    B(c.Size)
                    If c.Size = 4 Then Raw(BitConverter.GetBytes(CSng(v))) Else Raw(BitConverter.GetBytes(CDbl(v)))
                Case "D"c
                    Dim d = SqlDecimal.ConvertToPrecScale(New SqlDecimal(CDec(v)), c.Precision, c.Scale)
                    B(17) : B(If(d.IsPositive, 1, 0))
                    For Each part In d.Data
                        I32(part)
                    Next
                Case "T"c
                    Dim t = CDate(v)
                    ' UTC values are moved to this machine's local time before they are encoded,
                    ' whereas SQL Server's datetime carries no zone and is sent as stored.
                    If t.Kind = DateTimeKind.Utc Then t = t.ToLocalTime()
                    Dim days = (t.Date - Base1900).Days
                    Dim ticks = CLng(Math.Round(t.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                    If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                    B(8) : I32(days) : I32(CInt(ticks))
                Case Else
                    Dim s = Convert.ToString(v, CultureInfo.InvariantCulture)
                    ' A longer string is cut to the described size without any error or warning.
                    If s.Length > c.Size Then s = s.Substring(0, c.Size)
                    U16(s.Length * 2) : Raw(Encoding.Unicode.GetBytes(s))
            End Select
        Next
    End Sub

End Class

''' <summary>Reads the values of a request: login fields and RPC parameters (MS-TDS 2.2.5, 2.2.6.6).</summary>
Public Class Reader
    Private Shared ReadOnly Base1900 As New DateTime(1900, 1, 1)
    Public ReadOnly D As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte())
        D = data
    End Sub

    Public Function B() As Integer
        Pos += 1
        Return D(Pos - 1)
    End Function

    Public Function U16() As Integer
        Pos += 2
        Return D(Pos - 2) Or (CInt(D(Pos - 1)) << 8)
    End Function

    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(D, Pos - 4)
    End Function

    Public Function Take(n As Integer) As Byte()
        Dim r = D.AsSpan(Pos, n).ToArray()
        Pos += n
        Return r
    End Function

    Public Function Text(chars As Integer) As String
        Return Encoding.Unicode.GetString(Take(chars * 2))
    End Function

    ''' <summary>One RPC parameter: its name, and its value (Nothing for NULL).</summary>
    Public Function Parameter(ByRef name As String) As Object
        name = Text(B())
        B() ' status flags
        Dim t = B()
        ' Types not listed, such as varbinary, uniqueidentifier or the date and time types added
        ' in TDS 7.3, are refused with error 8016 here, although SQL Server accepts them.
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F ' INTN BITN FLTN MONEYN DATETIMN
                B()
                Dim n = B()
                Return If(n = 0, Nothing, Fixed(t, Take(n)))
            Case &H6A, &H6C ' DECIMALN NUMERICN
                B()
                Dim precision = CByte(B()), scale = CByte(B()), n = B()
                If n = 0 Then Return Nothing
                Dim positive = B() = 1
                Dim m = Take(n - 1)
                Array.Resize(m, 16)
                Return New SqlDecimal(precision, scale, positive, BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4),
                                      BitConverter.ToInt32(m, 8), BitConverter.ToInt32(m, 12)).Value
            Case &HA7, &HAF, &HE7, &HEF ' varchar char nvarchar nchar
                Dim max = U16()
                Take(5) ' collation
                Dim data As Byte()
                If max = &HFFFF Then
                    data = Plp()
                Else
                    Dim n = U16()
                    data = If(n = &HFFFF, Nothing, Take(n))
                End If
                If data Is Nothing Then Return Nothing
                Return If(t >= &HE7, Encoding.Unicode, Encoding.GetEncoding(1252)).GetString(data)
            Case &H63 ' ntext, for a long statement
                I32() : Take(5)
                Dim n = I32()
                Return If(n < 0, Nothing, Encoding.Unicode.GetString(Take(n)))
        End Select
        Throw New SqlError(8016, 16, 1, $"Parameter ""{name}"" has a type (0x{t:X2}) that the stand-in does not take.")
    End Function

    ''' <summary>A value sent in chunks (PLP), as for nvarchar(max).</summary>
    Private Function Plp() As Byte()
        If BitConverter.ToUInt64(Take(8), 0) = UInt64.MaxValue Then Return Nothing
        Dim out As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Return out.ToArray()
            out.Write(Take(n))
        Loop
    End Function

    Private Shared Function Fixed(t As Integer, v As Byte()) As Object
        Select Case t
            Case &H26
                Select Case v.Length
                    Case 1 : Return CInt(v(0))
                    Case 2 : Return BitConverter.ToInt16(v, 0)
                    Case 4 : Return BitConverter.ToInt32(v, 0)
                    Case Else : Return BitConverter.ToInt64(v, 0)
                End Select
            Case &H68 : Return v(0) <> 0
            Case &H6D : Return If(v.Length = 4, BitConverter.ToSingle(v, 0), BitConverter.ToDouble(v, 0))
            Case &H6E ' money: ten-thousandths, the high half first
                If v.Length = 4 Then Return BitConverter.ToInt32(v, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4)) / 10000D
            Case Else ' datetime: days since 1900, then 1/300 seconds (smalldatetime: days, minutes)
                If v.Length = 4 Then Return Base1900.AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2))
                Return Base1900.AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) / 0.3))
        End Select
    End Function

End Class

''' <summary>An error to report with SQL Server's number, class and state.</summary>
Public Class SqlError
    Inherits Exception
    Public ReadOnly Number, Cls, State As Integer

    Public Sub New(number As Integer, cls As Integer, state As Integer, message As String)
        MyBase.New(message)
        Me.Number = number : Me.Cls = cls : Me.State = state
    End Sub
End Class
