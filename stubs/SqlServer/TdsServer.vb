' Stand-in for Microsoft SQL Server's TDS endpoint: one client connection, as System.Data.SqlClient speaks to it.
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text.RegularExpressions

Public Class TdsConnection
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
    Private Shared ReadOnly Ansi As Encoding = GetAnsi()
    Private Shared ReadOnly Day0 As New DateTime(1900, 1, 1)
    Private Shared ReadOnly names As New Dictionary(Of Byte, String) From {{&H26, "int"}, {&H68, "bit"}, {&H6A, "decimal"}, {&H6C, "numeric"}, {&H6D, "float"},
        {&H6E, "money"}, {&H6F, "datetime"}, {&H24, "uniqueidentifier"}, {&H28, "date"}, {&H29, "time"}, {&H2A, "datetime2"},
        {&H2B, "datetimeoffset"}, {&H22, "image"}, {&H23, "text"}, {&H63, "ntext"}, {&HA5, "varbinary"}, {&HAD, "binary"},
        {&HA7, "varchar"}, {&HAF, "char"}, {&HE7, "nvarchar"}, {&HEF, "nchar"}}
    Private Shared lastSpid As Integer = 50, lastTransaction As Long
    Private ReadOnly client As TcpClient, stream As NetworkStream, session As ISqlSession
    Private ReadOnly buf As New MemoryStream(), w As New BinaryWriter(buf, Encoding.Unicode)
    Private packetSize As Integer = 4096, spid As Integer, transaction As Long

    Public Sub New(client As TcpClient, session As ISqlSession)
        Me.client = client : Me.session = session
        stream = client.GetStream()
        spid = Threading.Interlocked.Increment(lastSpid)
    End Sub

    Private Shared Function GetAnsi() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(1252)
    End Function

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim data = ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                If (status And 8) <> 0 Then session.Reset()
                Select Case type
                    Case 18 : PreLogin()
                    ' Any login is accepted without checking the user name or password, whereas
                    ' SQL Server refuses bad credentials with error 18456.
                    Case 16 : Login(data)
                    Case 1 : Batch(data)
                    Case 3 : Rpc(data)
                    Case 14 : TransactionRequest(data)
                    Case 6 : Done(&HFD, &H20, 0, 0)
                End Select
                Send()
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            Try
                session.Reset()
                TryCast(session, IDisposable)?.Dispose()
            Catch
            End Try
            client.Close()
        End Try
    End Sub

#Region "Packets"
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim message As New MemoryStream(), header(7) As Byte, first = True
        Do
            If Not ReadFully(header, 8) Then Return Nothing
            Dim body(((CInt(header(2)) << 8) Or header(3)) - 9) As Byte
            If Not ReadFully(body, body.Length) Then Return Nothing
            If first Then type = header(0) : status = header(1) : first = False
            message.Write(body, 0, body.Length)
            If (header(1) And 1) <> 0 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadFully(b As Byte(), count As Integer) As Boolean
        Dim n = 0
        While n < count
            Dim r = stream.Read(b, n, count - n)
            If r = 0 Then Return False
            n += r
        End While
        Return True
    End Function

    Private Sub Send()
        w.Flush()
        Dim all = buf.ToArray(), pos = 0, id = 1
        buf.SetLength(0)
        Do
            Dim n = Math.Min(all.Length - pos, packetSize - 8)
            Dim packet(n + 7) As Byte
            packet(0) = 4 : packet(1) = If(pos + n >= all.Length, 1, 0)
            packet(2) = CByte((n + 8) >> 8) : packet(3) = CByte((n + 8) And 255)
            packet(4) = CByte(spid >> 8) : packet(5) = CByte(spid And 255) : packet(6) = CByte(id And 255)
            Array.Copy(all, pos, packet, 8, n)
            stream.Write(packet, 0, packet.Length)
            pos += n : id += 1
        Loop While pos < all.Length
    End Sub
#End Region

#Region "Login"
    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS; then their data
        Dim options = {New Byte() {0, 16, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim offset = options.Length * 5 + 1
        For i = 0 To options.Length - 1
            w.Write(CByte(i)) : w.Write(CByte(offset >> 8)) : w.Write(CByte(offset And 255))
            w.Write(CByte(0)) : w.Write(CByte(options(i).Length))
            offset += options(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each o In options : w.Write(o) : Next
    End Sub

    Private Sub Login(data As Byte())
        Dim version = BitConverter.ToUInt32(data, 4)
        packetSize = Math.Max(512, Math.Min(32767, CInt(BitConverter.ToUInt32(data, 8))))
        Dim database = Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, 68), 2 * BitConverter.ToUInt16(data, 70))
        If database = "" Then database = "master"
        EnvChange(1, database, "master")
        ' The collation reported is always SQL_Latin1_General_CP1_CI_AS, whatever database is
        ' chosen, while SQL Server reports the database's own collation.
        w.Write(CByte(&HE3)) : w.Write(CUShort(8)) : w.Write(CByte(7)) : w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
        EnvChange(4, packetSize.ToString(), "4096")
        Const name = "Microsoft SQL Server"
        w.Write(CByte(&HAD)) : w.Write(CUShort(10 + 2 * name.Length)) : w.Write(CByte(1))
        w.Write(CByte(version >> 24)) : w.Write(CByte((version >> 16) And 255)) : w.Write(CByte((version >> 8) And 255)) : w.Write(CByte(version And 255))
        BVarChar(name)
        w.Write(New Byte() {16, 0, 16, 0})
        Done(&HFD, 0, 0, 0)
    End Sub
#End Region

#Region "Requests"
    Private Shared Function SkipHeaders(data As Byte()) As Integer
        Return If(data.Length >= 4 AndAlso BitConverter.ToInt32(data, 0) <= data.Length AndAlso BitConverter.ToInt32(data, 0) >= 4, BitConverter.ToInt32(data, 0), 0)
    End Function

    Private Sub Batch(data As Byte())
        Dim start = SkipHeaders(data)
        Execute(Encoding.Unicode.GetString(data, start, data.Length - start), New List(Of TdsParameter), False)
    End Sub

    Private Sub Rpc(data As Byte())
        Dim pos = SkipHeaders(data)
        While pos < data.Length
            Dim proc As String, nameLength = BitConverter.ToUInt16(data, pos)
            pos += 2
            If nameLength = &HFFFF Then
                ' Of the numbered procedures, only 10 (sp_executesql) is known. Others, such as
                ' those of sp_prepexec or sp_cursoropen, get error 2812 here, while SQL Server
                ' runs them.
                proc = If(BitConverter.ToUInt16(data, pos) = 10, "sp_executesql", "#" & BitConverter.ToUInt16(data, pos)) : pos += 2
            Else
                proc = Encoding.Unicode.GetString(data, pos, 2 * nameLength) : pos += 2 * nameLength
            End If
            pos += 2
            Dim parameters As New List(Of TdsParameter)
            While pos < data.Length AndAlso data(pos) <> &HFF AndAlso data(pos) <> &H80
                Dim p As New TdsParameter With {.Name = Encoding.Unicode.GetString(data, pos + 1, 2 * data(pos))}
                pos += 2 + 2 * data(pos)
                p.Value = ReadValue(data, pos, p.TypeName)
                parameters.Add(p)
            End While
            If pos < data.Length Then pos += 1
            ' Only sp_executesql is executed. A call to any other procedure by name fails with
            ' error 2812, where SQL Server would run an existing procedure.
            If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso parameters.Count > 0 Then
                If parameters.Count > 1 Then
                    For Each m As Match In Regex.Matches(CStr(parameters(1).Value), "(@[\w@#$]+)\s+(\w+)")
                        Dim declared = m.Groups(1).Value
                        Dim p = parameters.Skip(2).FirstOrDefault(Function(x) String.Equals(x.Name, declared, StringComparison.OrdinalIgnoreCase))
                        If p IsNot Nothing Then p.TypeName = m.Groups(2).Value.ToLowerInvariant()
                    Next
                End If
                Execute(CStr(parameters(0).Value), parameters.Skip(2).ToList(), True)
            Else
                SendError(New SqlServerError(2812, "Could not find stored procedure '" & proc & "'."), &HFF)
                w.Write(CByte(&H79)) : w.Write(0) : Done(&HFE, 2, 0, 0)
            End If
        End While
    End Sub

    Private Sub Execute(sql As String, parameters As IList(Of TdsParameter), isRpc As Boolean)
        Dim wasInTransaction = session.InTransaction, results As IList(Of TdsResult), failure As SqlServerError = Nothing
        Try
            results = session.Execute(sql, parameters)
        Catch ex As SqlServerError
            results = ex.Results : failure = ex
        Catch ex As Exception
            results = New List(Of TdsResult) : failure = New SqlServerError(50000, ex.Message)
        End Try
        ' A failure, or the mere word ROLLBACK anywhere in the text (even in a comment or string),
        ' makes the end reported as a rollback; SQL Server reports how the transaction really
        ' ended.
        TransactionChange(wasInTransaction, If(failure IsNot Nothing OrElse sql.IndexOf("ROLLBACK", StringComparison.OrdinalIgnoreCase) >= 0, 10, 9))
        Dim token As Byte = If(isRpc, &HFF, &HFD)
        For Each r In If(results, New List(Of TdsResult))
            If r.Columns IsNot Nothing Then
                Dim rows = If(r.Rows, New List(Of Object()))
                ColumnMetadata(r.Columns)
                For Each row In rows
                    w.Write(CByte(&HD1))
                    For i = 0 To r.Columns.Count - 1 : WriteValue(r.Columns(i), row(i)) : Next
                Next
                Done(token, &H11, &HC1, rows.Count)
            ElseIf r.RowsAffected >= 0 Then
                Done(token, &H11, &HC3, r.RowsAffected)
            End If
        Next
        If failure IsNot Nothing Then SendError(failure, token)
        If isRpc Then w.Write(CByte(&H79)) : w.Write(If(failure Is Nothing, 0, -6))
        Done(If(isRpc, CByte(&HFE), CByte(&HFD)), If(failure Is Nothing, 0, 2), 0, 0)
    End Sub

    Private Sub TransactionRequest(data As Byte())
        Dim pos = SkipHeaders(data), request = BitConverter.ToUInt16(data, pos), wasInTransaction = session.InTransaction
        Try
            ' Only begin, commit and rollback act. Other requests, such as save points or
            ' distributed promotion, get a plain DONE with no effect, and the isolation level and
            ' name sent with begin are ignored, unlike SQL Server.
            Select Case request
                Case 5 : session.BeginTransaction()
                Case 7 : session.Commit()
                Case 8 : session.Rollback()
            End Select
        Catch ex As SqlServerError
            SendError(ex, &HFD)
        End Try
        TransactionChange(wasInTransaction, If(request = 7, 9, 10))
        Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Tells the client of a transaction begun (8) or ended (9 commit, 10 rollback).</summary>
    Private Sub TransactionChange(wasInTransaction As Boolean, endType As Byte)
        If wasInTransaction = session.InTransaction Then Return
        w.Write(CByte(&HE3)) : w.Write(CUShort(11)) : w.Write(If(session.InTransaction, CByte(8), endType))
        If session.InTransaction Then transaction = Threading.Interlocked.Increment(lastTransaction) : w.Write(CByte(8)) : w.Write(transaction) : w.Write(CByte(0))
        If Not session.InTransaction Then w.Write(CByte(0)) : w.Write(CByte(8)) : w.Write(transaction)
    End Sub
#End Region

#Region "Tokens"
    Private Sub BVarChar(s As String)
        w.Write(CByte(s.Length)) : w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + 2 * (newValue.Length + oldValue.Length))) : w.Write(type)
        BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Private Sub Done(token As Byte, status As Integer, command As Integer, count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(command)) : w.Write(count)
    End Sub

    Private Sub SendError(e As SqlServerError, token As Byte)
        Dim message = If(e.Message, ""), server = "PELVETOR"
        w.Write(CByte(&HAA)) : w.Write(CUShort(14 + 2 * (message.Length + server.Length)))
        w.Write(e.Number) : w.Write(e.State) : w.Write(e.Severity)
        w.Write(CUShort(message.Length)) : w.Write(Encoding.Unicode.GetBytes(message))
        BVarChar(server) : BVarChar("") : w.Write(1)
        Done(token, &H3, 0, 0)
    End Sub
#End Region

#Region "Types"
    ''' <summary>TDS type of a column: token, its length (0 none, 1 byte, 2 ushort, -1 PLP), collation, fixed length.</summary>
    Private Shared Function Kind(c As TdsColumn, ByRef lengthSize As Integer, ByRef maxBytes As Integer) As Byte
        Dim t = If(c.TypeName, "nvarchar").ToLowerInvariant(), wide = t.StartsWith("n")
        lengthSize = 1
        Select Case t
            Case "int" : maxBytes = 4 : Return &H26
            Case "bigint" : maxBytes = 8 : Return &H26
            Case "smallint" : maxBytes = 2 : Return &H26
            Case "tinyint" : maxBytes = 1 : Return &H26
            Case "bit" : maxBytes = 1 : Return &H68
            Case "decimal", "numeric" : maxBytes = 17 : Return &H6A
            Case "float" : maxBytes = 8 : Return &H6D
            Case "real" : maxBytes = 4 : Return &H6D
            Case "money" : maxBytes = 8 : Return &H6E
            Case "smallmoney" : maxBytes = 4 : Return &H6E
            Case "datetime" : maxBytes = 8 : Return &H6F
            Case "smalldatetime" : maxBytes = 4 : Return &H6F
            Case "uniqueidentifier" : maxBytes = 16 : Return &H24
            Case "date" : lengthSize = 0 : maxBytes = 3 : Return &H28
            Case "time" : lengthSize = 0 : maxBytes = 5 : Return &H29
            Case "datetime2" : lengthSize = 0 : maxBytes = 8 : Return &H2A
            Case "timestamp", "rowversion" : lengthSize = 2 : maxBytes = 8 : Return &HAD
        End Select
        Dim binary = t.Contains("binary") OrElse t = "image"
        maxBytes = If(binary, 1, If(wide, 2, 1)) * c.MaxLength
        lengthSize = If(t = "image" OrElse t.EndsWith("text") OrElse c.MaxLength <= 0 OrElse maxBytes > 8000, -1, 2)
        If binary Then Return If(t = "binary" AndAlso lengthSize = 2, CByte(&HAD), CByte(&HA5))
        If wide Then Return If(t = "nchar" AndAlso lengthSize = 2, CByte(&HEF), CByte(&HE7))
        Return If(t = "char" AndAlso lengthSize = 2, CByte(&HAF), CByte(&HA7))
    End Function

    Private Sub ColumnMetadata(columns As List(Of TdsColumn))
        w.Write(CByte(&H81)) : w.Write(CUShort(columns.Count))
        For Each c In columns
            Dim lengthSize As Integer, maxBytes As Integer, type = Kind(c, lengthSize, maxBytes)
            w.Write(If(c.TypeName = "timestamp" OrElse c.TypeName = "rowversion", 80, 0)) : w.Write(CUShort(9)) : w.Write(type)
            Select Case type
                ' Decimal columns always declare 17 bytes, while SQL Server sizes them at 5, 9, 13
                ' or 17 bytes by precision.
                Case &H6A : w.Write(CByte(17)) : w.Write(If(c.Precision = 0, CByte(18), c.Precision)) : w.Write(c.Scale)
                Case &H28
                ' Time and datetime2 columns always declare scale 7 and send 5-byte times whatever
                ' scale the column has, while SQL Server uses the column's scale.
                Case &H29, &H2A : w.Write(CByte(7))
                Case &HA5, &HAD, &HE7, &HEF, &HA7, &HAF
                    w.Write(If(lengthSize = -1, CUShort(&HFFFF), CUShort(maxBytes)))
                    If type >= &HA7 AndAlso type <> &HAD Then w.Write(Collation)
                Case Else : w.Write(CByte(maxBytes))
            End Select
            BVarChar(If(c.Name, ""))
        Next
    End Sub

    Private Sub WriteValue(c As TdsColumn, value As Object)
        Dim lengthSize As Integer, maxBytes As Integer, type = Kind(c, lengthSize, maxBytes)
        If value Is Nothing OrElse TypeOf value Is DBNull Then
            If lengthSize = -1 Then w.Write(ULong.MaxValue) Else If lengthSize = 2 Then w.Write(UShort.MaxValue) Else w.Write(CByte(0))
            Return
        End If
        Dim bytes As Byte()
        Select Case type
            Case &H26 : bytes = BitConverter.GetBytes(Convert.ToInt64(value)) : ReDim Preserve bytes(maxBytes - 1)
            Case &H68 : bytes = {If(Convert.ToBoolean(value), CByte(1), CByte(0))}
            Case &H6A
                Dim d = Convert.ToDecimal(value), scaled = BigInteger.Abs(New BigInteger(Decimal.Round(d * CDec(Math.Pow(10, c.Scale)))))
                bytes = New Byte(16) {} : bytes(0) = If(d < 0, CByte(0), CByte(1))
                Dim magnitude = scaled.ToByteArray()
                Array.Copy(magnitude, 0, bytes, 1, Math.Min(16, magnitude.Length))
            Case &H6D : bytes = If(maxBytes = 8, BitConverter.GetBytes(Convert.ToDouble(value)), BitConverter.GetBytes(Convert.ToSingle(value)))
            Case &H6E
                Dim m = CLng(Decimal.Round(Convert.ToDecimal(value) * 10000D))
                bytes = If(maxBytes = 8, BitConverter.GetBytes(CInt(m >> 32)).Concat(BitConverter.GetBytes(CUInt(m And &HFFFFFFFFL))).ToArray(), BitConverter.GetBytes(CInt(m)))
            Case &H6F
                Dim d = Convert.ToDateTime(value), days = (d.Date - Day0).Days
                If maxBytes = 4 Then
                    bytes = BitConverter.GetBytes(CUShort(days)).Concat(BitConverter.GetBytes(CUShort(Math.Round(d.TimeOfDay.TotalMinutes)))).ToArray()
                Else
                    bytes = BitConverter.GetBytes(days).Concat(BitConverter.GetBytes(CUInt(Math.Min(25919999, Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))))).ToArray()
                End If
            Case &H24 : bytes = If(TypeOf value Is Guid, CType(value, Guid), Guid.Parse(CStr(value))).ToByteArray()
            Case &H28 : bytes = DateBytes(Convert.ToDateTime(value))
            Case &H29 : bytes = TimeBytes(If(TypeOf value Is TimeSpan, CType(value, TimeSpan), Convert.ToDateTime(value).TimeOfDay))
            Case &H2A : bytes = TimeBytes(Convert.ToDateTime(value).TimeOfDay).Concat(DateBytes(Convert.ToDateTime(value))).ToArray()
            Case &HA5, &HAD : bytes = If(TypeOf value Is Byte(), CType(value, Byte()), Encoding.UTF8.GetBytes(value.ToString()))
            Case &HE7, &HEF : bytes = Encoding.Unicode.GetBytes(Convert.ToString(value))
            Case Else : bytes = Ansi.GetBytes(Convert.ToString(value))
        End Select
        If lengthSize = -1 Then
            w.Write(CULng(bytes.Length))
            If bytes.Length > 0 Then w.Write(bytes.Length) : w.Write(bytes)
            w.Write(0)
            Return
        End If
        If lengthSize = 2 Then w.Write(CUShort(bytes.Length)) Else w.Write(CByte(bytes.Length))
        w.Write(bytes)
    End Sub

    Private Shared Function DateBytes(d As DateTime) As Byte()
        Return BitConverter.GetBytes(CInt((d.Date - DateTime.MinValue).TotalDays)).Take(3).ToArray()
    End Function

    Private Shared Function TimeBytes(t As TimeSpan) As Byte()
        Return BitConverter.GetBytes(t.Ticks Mod TimeSpan.TicksPerDay).Take(5).ToArray()
    End Function

    ''' <summary>Reads one RPC parameter's TYPE_INFO and value; typeName gets SQL Server's name of the TDS type.</summary>
    Private Shared Function ReadValue(data As Byte(), ByRef pos As Integer, ByRef typeName As String) As Object
        Dim type = data(pos), p = pos + 1, scale = 0
        Select Case type
            Case &H6A, &H6C : scale = data(p + 2) : p += 3
            Case &H28
            Case &H29, &H2A, &H2B : scale = data(p) : p += 1
            Case &H22, &H23, &H63 : p += If(type = &H22, 4, 9)
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF : p += If(type = &HA5 OrElse type = &HAD, 2, 7)
            Case Else : p += 1
        End Select
        Dim value As Byte() = Nothing, isNull = False
        Select Case type
            Case &H22, &H23, &H63
                Dim n = BitConverter.ToInt32(data, p) : p += 4
                isNull = n < 0
                If Not isNull Then value = data.Skip(p).Take(n).ToArray() : p += n
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                If BitConverter.ToUInt16(data, p - If(type = &HA5 OrElse type = &HAD, 2, 7)) = &HFFFF Then
                    isNull = BitConverter.ToUInt64(data, p) = ULong.MaxValue : p += 8
                    Dim chunks As New MemoryStream()
                    Do Until isNull
                        Dim n = BitConverter.ToInt32(data, p) : p += 4
                        If n = 0 Then Exit Do
                        chunks.Write(data, p, n) : p += n
                    Loop
                    value = chunks.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(data, p) : p += 2
                    isNull = n = &HFFFF
                    If Not isNull Then value = data.Skip(p).Take(n).ToArray() : p += n
                End If
            Case Else
                Dim n = data(p) : p += 1
                isNull = n = 0
                value = data.Skip(p).Take(n).ToArray() : p += n
        End Select
        pos = p
        typeName = If(names.ContainsKey(type), names(type), "sql_variant")
        If isNull Then Return DBNull.Value
        Dim v = value
        Select Case type
            Case &H26
                typeName = {"tinyint", "smallint", "", "int", "", "", "", "bigint"}(v.Length - 1)
                Return If(v.Length = 1, CObj(v(0)), If(v.Length = 2, CObj(BitConverter.ToInt16(v, 0)), If(v.Length = 4, CObj(BitConverter.ToInt32(v, 0)), CObj(BitConverter.ToInt64(v, 0)))))
            Case &H68 : Return v(0) <> 0
            Case &H6A, &H6C
                Dim d = CDec(New BigInteger(v.Skip(1).Concat({CByte(0)}).ToArray())) / CDec(Math.Pow(10, scale))
                Return If(v(0) = 0, -d, d)
            Case &H6D : typeName = If(v.Length = 4, "real", "float") : Return If(v.Length = 4, CObj(BitConverter.ToSingle(v, 0)), CObj(BitConverter.ToDouble(v, 0)))
            Case &H6E
                Dim m = If(v.Length = 4, BitConverter.ToInt32(v, 0), (CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4))
                Return CDec(m) / 10000D
            Case &H6F
                If v.Length = 4 Then typeName = "smalldatetime" : Return Day0.AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2))
                Return Day0.AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) / 0.3))
            Case &H24 : Return New Guid(v)
            Case &H28 : Return ReadDate(v, 0)
            Case &H29 : Return ReadTime(v, v.Length, scale)
            Case &H2A, &H2B
                Dim timeLength = v.Length - If(type = &H2A, 3, 5)
                Return ReadDate(v, timeLength).Add(ReadTime(v, timeLength, scale))
            Case &HA7, &HAF, &H23 : Return Ansi.GetString(v)
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(v)
        End Select
        Return v
    End Function

    Private Shared Function ReadDate(v As Byte(), offset As Integer) As DateTime
        Return DateTime.MinValue.AddDays(v(offset) Or (CInt(v(offset + 1)) << 8) Or (CInt(v(offset + 2)) << 16))
    End Function

    Private Shared Function ReadTime(v As Byte(), length As Integer, scale As Integer) As TimeSpan
        Dim units As Long = 0
        For i = length - 1 To 0 Step -1 : units = (units << 8) Or v(i) : Next
        Return TimeSpan.FromTicks(units * CLng(Math.Pow(10, 7 - scale)))
    End Function
#End Region
End Class
