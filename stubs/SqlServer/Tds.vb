' Stands for SQL Server's network side: the TDS 7.4 packets and tokens that SqlClient exchanges
' with it (pre-login without encryption, login7, SQL batches, RPC calls, transaction requests).
Imports System.Net.Sockets
Imports System.Numerics
Imports MySqlConnector

''' <summary>A result column as TDS describes it.</summary>
Public Class TdsColumn
    Public Name As String
    Public ClrType As Type
    Public Size As Integer          ' characters or bytes; -1 = max
    Public Precision As Integer
    Public Scale As Integer
    Public Nullable As Boolean = True
    Public Identity As Boolean
    Public IsKey As Boolean
    Public BaseTable As String = ""
    Public BaseColumn As String = ""
End Class

Partial Public Class TdsSession

    Private ReadOnly Client As TcpClient
    Private ReadOnly Net As NetworkStream
    Private PacketSize As Integer = 4096
    Private Out As New MemoryStream()
    Private LoginDatabase As String = "master"
    ''' <summary>The client's workstation name from its login, which HOST_NAME() answers.</summary>
    Private HostName As String = ""
    Private TransactionId As Long = 0
    Private NextTransactionId As Long = 1
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New(client As TcpClient)
        Me.Client = client
        Net = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10 : Login(msg)
                    Case 1, 3, 14
                        If (status And &H8) <> 0 Then ResetSession()
                        Dim pos = SkipAllHeaders(msg)
                        Try
                            If type = 1 Then
                                Batch(Encoding.Unicode.GetString(msg, pos, msg.Length - pos))
                            ElseIf type = 3 Then
                                Rpc(msg, pos)
                            Else
                                TransactionRequest(msg, pos)
                            End If
                        Catch ex As Exception
                            ' Any exception that escapes Batch, Rpc or TransactionRequest is
                            ' reported under the one number 50000 at severity 16, followed by a
                            ' DONE with its error bit set. A real server reports the specific
                            ' error number and severity of the failure.
                            WriteError(50000, 16, "The SQL Server stand-in failed: " & ex.Message)
                            WriteDone(&HFD, 2, 0, 0)
                        End Try
                        Send(4)
                    Case 6
                        WriteDone(&HFD, &H20, 0, 0)
                        Send(4)
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Finally
            Try
                If Db IsNot Nothing Then Db.Dispose()
            Catch
            End Try
            Client.Close()
        End Try
    End Sub

    ' ---- packets ----

    Private Function ReadExact(n As Integer) As Byte()
        Dim buf(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = Net.Read(buf, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return buf
    End Function

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim first = True
        Do
            Dim hdr = ReadExact(8)
            If hdr Is Nothing Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            If first Then type = hdr(0) : status = hdr(1) : first = False
            If len > 8 Then
                Dim data = ReadExact(len - 8)
                If data Is Nothing Then Return Nothing
                body.Write(data, 0, data.Length)
            End If
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        Return body.ToArray()
    End Function

    Private Sub Send(type As Byte)
        Dim data = Out.ToArray()
        Out = New MemoryStream()
        Dim max = PacketSize - 8
        Dim pos = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim hdr As Byte() = {type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, id, 0}
            Net.Write(hdr, 0, 8)
            Net.Write(data, pos, n)
            pos += n
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
        Net.Flush()
    End Sub

    Private Function SkipAllHeaders(msg As Byte()) As Integer
        If msg.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(msg, 0)
        If total >= 4 AndAlso total <= msg.Length AndAlso total < 1000 Then Return total
        Return 0
    End Function

    ' ---- pre-login and login ----

    Private Sub PreLogin()
        ' VERSION, ENCRYPTION = not supported, INSTOPT, THREADID, MARS off
        Dim opts As New MemoryStream()
        Dim data As New MemoryStream()
        Dim items = New List(Of Tuple(Of Byte, Byte()))
        items.Add(Tuple.Create(CByte(0), New Byte() {11, 0, &H8, &H34, 0, 0}))
        ' Encryption is answered as not supported, so SqlClient skips the TLS handshake and sends
        ' its login without encryption. A real SQL Server offers encryption, and a client that
        ' demands it cannot connect to this stub.
        items.Add(Tuple.Create(CByte(1), New Byte() {2}))
        items.Add(Tuple.Create(CByte(2), New Byte() {0}))
        items.Add(Tuple.Create(CByte(3), New Byte() {}))
        items.Add(Tuple.Create(CByte(4), New Byte() {0}))
        Dim offset = items.Count * 5 + 1
        For Each it In items
            opts.WriteByte(it.Item1)
            opts.WriteByte(CByte(offset >> 8)) : opts.WriteByte(CByte(offset And &HFF))
            opts.WriteByte(0) : opts.WriteByte(CByte(it.Item2.Length))
            data.Write(it.Item2, 0, it.Item2.Length)
            offset += it.Item2.Length
        Next
        opts.WriteByte(&HFF)
        Dim a = opts.ToArray(), b = data.ToArray()
        Out.Write(a, 0, a.Length) : Out.Write(b, 0, b.Length)
        Send(4)
    End Sub

    Private Function LoginString(msg As Byte(), at As Integer) As String
        Dim off = BitConverter.ToUInt16(msg, at), len = BitConverter.ToUInt16(msg, at + 2)
        If len = 0 OrElse off + len * 2 > msg.Length Then Return ""
        Return Encoding.Unicode.GetString(msg, off, len * 2)
    End Function

    Private Sub Login(msg As Byte())
        Dim size = BitConverter.ToInt32(msg, 8)
        If size >= 512 AndAlso size <= 32767 Then PacketSize = size
        ' The password in the login record is never read, so any user name and password are
        ' accepted. A real server checks them and answers with error 18456 when they do not match.
        Dim user = LoginString(msg, 40)
        HostName = LoginString(msg, 36)
        Dim database = LoginString(msg, 68)
        If database = "" Then database = "master"
        Try
            Db = Catalog.Open(Nothing)
            SetSqlMode()
            If Not Catalog.DatabaseExists(Db, database) Then
                WriteError(4060, 11, String.Format("Cannot open database ""{0}"" requested by the login. The login failed.", database))
                WriteError(18456, 14, String.Format("Login failed for user '{0}'.", user))
                WriteDone(&HFD, 2, 0, 0)
                Send(4)
                Return
            End If
            Catalog.Exec(Db, "USE " & QuoteName(database))
        Catch ex As MySqlException
            WriteError(18456, 14, "Login failed: the database server behind the stand-in answered: " & ex.Message)
            WriteDone(&HFD, 2, 0, 0)
            Send(4)
            Return
        End Try
        LoginDatabase = database
        CurrentDatabase = database
        WriteEnvChange(1, database, "master")
        WriteEnvChangeBytes(7, Collation, New Byte() {})
        WriteEnvChange(2, "us_english", "")
        WriteEnvChange(4, PacketSize.ToString(), "4096")
        ' LOGINACK: interface SQL, TDS 7.4, program name, version 11.0.2100
        Dim ack As New MemoryStream()
        ack.WriteByte(1)
        ack.Write(New Byte() {&H74, 0, 0, 4}, 0, 4)
        Dim prog = Encoding.Unicode.GetBytes("SQL Server stand-in")
        ack.WriteByte(CByte(prog.Length \ 2)) : ack.Write(prog, 0, prog.Length)
        ack.Write(New Byte() {11, 0, &H8, &H34}, 0, 4)
        Out.WriteByte(&HAD) : W16(CInt(ack.Length)) : Dim a = ack.ToArray() : Out.Write(a, 0, a.Length)
        WriteDone(&HFD, 0, 0, 0)
        Send(4)
    End Sub

    Private Sub SetSqlMode()
        Catalog.Exec(Db, "SET SESSION sql_mode = 'MSSQL,NO_BACKSLASH_ESCAPES,NO_ENGINE_SUBSTITUTION', SESSION time_zone = @@global.time_zone")
    End Sub

    Private Sub ResetSession()
        Vars.Clear()
        NoCount = False : FmtOnly = False : BrowseMode = False
        If TransactionId <> 0 Then
            Try : Catalog.Exec(Db, "ROLLBACK") : Catch : End Try
            TransactionId = 0
        End If
        Try
            If Catalog.DatabaseExists(Db, LoginDatabase) Then
                Catalog.Exec(Db, "USE " & QuoteName(LoginDatabase))
                CurrentDatabase = LoginDatabase
            End If
        Catch
        End Try
    End Sub

    ' ---- transaction manager requests (SqlConnection.BeginTransaction, TransactionScope) ----

    Private Sub TransactionRequest(msg As Byte(), pos As Integer)
        Dim request = BitConverter.ToUInt16(msg, pos)
        Select Case request
            Case 5 ' begin
                Catalog.Exec(Db, "START TRANSACTION")
                TransactionId = NextTransactionId : NextTransactionId += 1
                WriteEnvChangeBytes(8, BitConverter.GetBytes(TransactionId), New Byte() {})
            Case 7, 8 ' commit, rollback
                Catalog.Exec(Db, If(request = 7, "COMMIT", "ROLLBACK"))
                Dim old = BitConverter.GetBytes(TransactionId)
                TransactionId = 0
                WriteEnvChangeBytes(If(request = 7, CByte(9), CByte(10)), New Byte() {}, old)
                Dim nameLen = msg(pos + 2)
                Dim flagsAt = pos + 3 + nameLen * 2
                If flagsAt < msg.Length AndAlso (msg(flagsAt) And 1) <> 0 Then
                    Catalog.Exec(Db, "START TRANSACTION")
                    TransactionId = NextTransactionId : NextTransactionId += 1
                    WriteEnvChangeBytes(8, BitConverter.GetBytes(TransactionId), New Byte() {})
                End If
            Case 9 ' save point
                Dim nameLen = msg(pos + 2)
                Catalog.Exec(Db, "SAVEPOINT " & QuoteName(Encoding.Unicode.GetString(msg, pos + 3, nameLen * 2)))
            ' Requests to enlist in a distributed transaction, or to get its address, are answered
            ' with a plain DONE and change nothing. A real server joins the distributed
            ' transaction.
            Case Else
                ' DTC requests: a single local transaction serves
        End Select
        WriteDone(&HFD, 0, 0, 0)
    End Sub

    ' ---- RPC: sp_executesql and stored procedures ----

    Private Sub Rpc(msg As Byte(), pos As Integer)
        Dim r As New BinaryReader(New MemoryStream(msg))
        r.BaseStream.Position = pos
        Do While r.BaseStream.Position < msg.Length
            Dim nameLen = r.ReadUInt16()
            Dim procName As String
            If nameLen = &HFFFF Then
                Dim id = r.ReadUInt16()
                procName = If(id = 10, "sp_executesql", If(id = 13, "sp_prepexec", "proc" & id))
            Else
                procName = Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2))
            End If
            r.ReadUInt16() ' option flags
            Dim params As New List(Of KeyValuePair(Of String, Object))
            Dim outputs As New List(Of String)
            Do While r.BaseStream.Position < msg.Length
                Dim nb = msg(CInt(r.BaseStream.Position))
                If nb = &HFF OrElse nb = &H80 OrElse nb = &HFE Then r.ReadByte() : Exit Do
                Dim pname = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                Dim status = r.ReadByte()
                Dim value = ReadTypedValue(r)
                If (status And 1) <> 0 AndAlso pname <> "" Then outputs.Add(pname)
                params.Add(New KeyValuePair(Of String, Object)(pname, value))
            Loop
            CallProcedure(procName, params, outputs)
        Loop
    End Sub

    ''' <summary>A parameter's TYPE_INFO, as SqlClient sends it.</summary>
    Private Class TypeDesc
        Public T As Byte
        Public Len As Integer
        Public Scale As Integer
        Public Columns As List(Of TypeDesc)
        Public TypeName As String = ""
    End Class

    ''' <summary>A table-valued parameter: its rows, read from the RPC.</summary>
    Public Class TableValue
        Public TypeName As String = ""
        Public TableName As String = ""
        Public Rows As New List(Of Object())
    End Class

    Private Function ReadTypedValue(r As BinaryReader) As Object
        Return ReadValueOf(r, ReadTypeInfo(r))
    End Function

    Private Function ReadTypeInfo(r As BinaryReader) As TypeDesc
        Dim d As New TypeDesc With {.T = r.ReadByte()}
        Select Case d.T
            Case &H1F, &H30, &H32, &H34, &H38, &H7F, &H3B, &H3E, &H3D, &H3A, &H3C, &H7A, &H28
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : d.Len = r.ReadByte()
            Case &H6A, &H6C : d.Len = r.ReadByte() : r.ReadByte() : d.Scale = r.ReadByte()
            Case &H29, &H2A, &H2B : d.Scale = r.ReadByte()
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                d.Len = r.ReadUInt16()
                If d.T <> &HA5 AndAlso d.T <> &HAD Then r.ReadBytes(5)
            Case &H22, &H23, &H63
                d.Len = r.ReadInt32()
                If d.T <> &H22 Then r.ReadBytes(5)
            Case &HF1
                If r.ReadByte() <> 0 Then
                    r.ReadBytes(r.ReadByte() * 2) : r.ReadBytes(r.ReadByte() * 2) : r.ReadBytes(r.ReadUInt16() * 2)
                End If
            Case &HF3
                r.ReadBytes(r.ReadByte() * 2) : r.ReadBytes(r.ReadByte() * 2)
                d.TypeName = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                d.Columns = New List(Of TypeDesc)
                Dim count = r.ReadUInt16()
                If count <> &HFFFF Then
                    For k = 1 To count
                        r.ReadUInt32()
                        Dim flags = r.ReadUInt16()
                        Dim c = ReadTypeInfo(r)
                        If (flags And &H200) <> 0 Then c.TypeName = "default"
                        r.ReadBytes(r.ReadByte() * 2)
                        d.Columns.Add(c)
                    Next
                End If
                Do
                    Dim token = r.ReadByte()
                    If token = 0 Then Exit Do
                    Dim n = r.ReadUInt16()
                    r.ReadBytes(n * If(token = &H10, 3, 2))
                Loop
            Case Else
                ' Parameter types outside this list, such as sql_variant or CLR user-defined
                ' types, are refused here and reach the client as error 50000 through Run. A real
                ' server accepts them.
                Throw New NotSupportedException(String.Format("parameter type 0x{0:X2} is not handled", d.T))
        End Select
        Return d
    End Function

    Private Function ReadValueOf(r As BinaryReader, d As TypeDesc) As Object
        Dim t = d.T
        Select Case t
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CInt(r.ReadByte())
            Case &H32 : Return r.ReadByte() <> 0
            Case &H34 : Return CInt(r.ReadInt16())
            Case &H38 : Return r.ReadInt32()
            Case &H7F : Return r.ReadInt64()
            Case &H3B : Return CDbl(r.ReadSingle())
            Case &H3E : Return r.ReadDouble()
            Case &H3D : Return ReadDateTime(r, 8)
            Case &H3A : Return ReadDateTime(r, 4)
            Case &H3C : Return ReadMoney(r, 8)
            Case &H7A : Return ReadMoney(r, 4)
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                Dim len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26
                        Select Case len
                            Case 1 : Return CInt(r.ReadByte())
                            Case 2 : Return CInt(r.ReadInt16())
                            Case 4 : Return r.ReadInt32()
                            Case Else : Return r.ReadInt64()
                        End Select
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(len = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6E : Return ReadMoney(r, len)
                    Case &H6F : Return ReadDateTime(r, len)
                    Case Else : Return New Guid(r.ReadBytes(16))
                End Select
            Case &H6A, &H6C
                Dim len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Dim positive = r.ReadByte() = 1
                Dim mag = r.ReadBytes(len - 1)
                Dim big As New BigInteger(mag.Concat(New Byte() {0}).ToArray())
                Dim dec = Decimal.Parse(big.ToString(), Globalization.CultureInfo.InvariantCulture) / CDec(Math.Pow(10, d.Scale))
                Return If(positive, dec, -dec)
            Case &H28
                Dim len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(3)
                Return New Date(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case &H29, &H2A, &H2B
                Dim len = r.ReadByte()
                If len = 0 Then Return DBNull.Value
                Dim tlen = If(d.Scale <= 2, 3, If(d.Scale <= 4, 4, 5))
                Dim tb = r.ReadBytes(tlen).Concat(New Byte(7 - tlen) {}).ToArray()
                Dim ticks = BitConverter.ToInt64(tb, 0) * CLng(Math.Pow(10, 7 - d.Scale))
                If t = &H29 Then Return New TimeSpan(ticks)
                Dim b = r.ReadBytes(3)
                Dim dt = New Date(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)).AddTicks(ticks)
                If t = &H2B Then dt = dt.AddMinutes(r.ReadInt16())
                Return dt
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim isText = t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF
                Dim data As Byte()
                If d.Len = &HFFFF Then
                    data = ReadPlp(r)
                Else
                    Dim len = r.ReadUInt16()
                    data = If(len = &HFFFF, Nothing, r.ReadBytes(len))
                End If
                If data Is Nothing Then Return DBNull.Value
                If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(data)
                ' Non-Unicode char and text values are decoded with the process's default
                ' encoding. The collation bytes that ReadTypeInfo skipped are ignored, whereas a
                ' real server uses the code page of that collation.
                If isText Then Return Encoding.Default.GetString(data)
                Return data
            Case &H22, &H23, &H63
                Dim len = r.ReadInt32()
                If len = -1 Then Return DBNull.Value
                Dim data = r.ReadBytes(len)
                If t = &H63 Then Return Encoding.Unicode.GetString(data)
                If t = &H23 Then Return Encoding.Default.GetString(data)
                Return data
            Case &HF1
                Dim data = ReadPlp(r)
                Return If(data Is Nothing, CObj(DBNull.Value), Encoding.Unicode.GetString(data))
            Case &HF3
                Dim tv As New TableValue With {.TypeName = d.TypeName}
                Do
                    Dim token = r.ReadByte()
                    If token = 0 Then Exit Do
                    Dim row(d.Columns.Count - 1) As Object
                    For k = 0 To d.Columns.Count - 1
                        row(k) = If(d.Columns(k).TypeName = "default", DBNull.Value, ReadValueOf(r, d.Columns(k)))
                    Next
                    tv.Rows.Add(row)
                Loop
                Return tv
        End Select
        Return DBNull.Value
    End Function

    Private Function ReadPlp(r As BinaryReader) As Byte()
        Dim total = r.ReadUInt64()
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = r.ReadInt32()
            If n = 0 Then Exit Do
            Dim chunk = r.ReadBytes(n)
            ms.Write(chunk, 0, chunk.Length)
        Loop
        Return ms.ToArray()
    End Function

    Private Function ReadDateTime(r As BinaryReader, len As Integer) As Date
        If len = 4 Then
            Dim days = r.ReadUInt16(), mins = r.ReadUInt16()
            Return New Date(1900, 1, 1).AddDays(days).AddMinutes(mins)
        End If
        Dim d = r.ReadInt32(), t = r.ReadUInt32()
        Return New Date(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(t * 10 / 3.0))
    End Function

    Private Function ReadMoney(r As BinaryReader, len As Integer) As Decimal
        Dim v As Long
        If len = 4 Then
            v = r.ReadInt32()
        Else
            Dim hi = r.ReadInt32(), lo = r.ReadUInt32()
            v = (CLng(hi) << 32) Or lo
        End If
        Return CDec(v) / 10000D
    End Function

    ' ---- tokens ----

    Private Sub W16(v As Integer)
        Out.WriteByte(CByte(v And &HFF)) : Out.WriteByte(CByte((v >> 8) And &HFF))
    End Sub

    Private Sub WBytes(b As Byte())
        Out.Write(b, 0, b.Length)
    End Sub

    Private Sub WBVarChar(s As String)
        Dim b = Encoding.Unicode.GetBytes(If(s, ""))
        Out.WriteByte(CByte(b.Length \ 2)) : WBytes(b)
    End Sub

    Private Sub WUsVarChar(s As String)
        Dim b = Encoding.Unicode.GetBytes(If(s, ""))
        W16(b.Length \ 2) : WBytes(b)
    End Sub

    Private Sub WriteEnvChange(type As Byte, newValue As String, oldValue As String)
        Dim n = Encoding.Unicode.GetBytes(newValue), o = Encoding.Unicode.GetBytes(oldValue)
        Out.WriteByte(&HE3) : W16(3 + n.Length + o.Length)
        Out.WriteByte(type)
        Out.WriteByte(CByte(n.Length \ 2)) : WBytes(n)
        Out.WriteByte(CByte(o.Length \ 2)) : WBytes(o)
    End Sub

    Private Sub WriteEnvChangeBytes(type As Byte, newValue As Byte(), oldValue As Byte())
        Out.WriteByte(&HE3) : W16(3 + newValue.Length + oldValue.Length)
        Out.WriteByte(type)
        Out.WriteByte(CByte(newValue.Length)) : WBytes(newValue)
        Out.WriteByte(CByte(oldValue.Length)) : WBytes(oldValue)
    End Sub

    Public Sub WriteError(number As Integer, severity As Byte, message As String, Optional info As Boolean = False)
        Dim body As New MemoryStream()
        Dim keep = Out
        Out = body
        WBytes(BitConverter.GetBytes(number))
        Out.WriteByte(1) : Out.WriteByte(severity)
        WUsVarChar(message)
        ' The server name is always localhost and the line number is always 1. A real server sends
        ' its own name and the line of the statement that failed.
        WBVarChar("localhost")
        WBVarChar(CurrentProcedure)
        WBytes(BitConverter.GetBytes(1))
        Out = keep
        Out.WriteByte(If(info, CByte(&HAB), CByte(&HAA))) : W16(CInt(body.Length)) : WBytes(body.ToArray())
    End Sub

    ''' <summary>DONE (FD), DONEPROC (FE) or DONEINPROC (FF).</summary>
    Public Sub WriteDone(token As Byte, status As Integer, curCmd As Integer, count As Long)
        Out.WriteByte(token) : W16(status) : W16(curCmd) : WBytes(BitConverter.GetBytes(count))
    End Sub

    Private Sub WriteReturnStatus(value As Integer)
        Out.WriteByte(&H79) : WBytes(BitConverter.GetBytes(value))
    End Sub

    Private Sub WriteEnvDatabase(newDb As String, oldDb As String)
        WriteEnvChange(1, newDb, oldDb)
    End Sub

    ''' <summary>COLMETADATA (and, in browse mode, TABNAME and COLINFO) for a result set.</summary>
    Public Sub WriteColumns(cols As List(Of TdsColumn))
        Out.WriteByte(&H81) : W16(cols.Count)
        For Each c In cols
            WBytes(BitConverter.GetBytes(0))
            Dim flags = 1
            If c.Identity Then
                flags = flags Or &H10
            ElseIf c.BaseTable <> "" Then
                flags = flags Or &H8
            End If
            W16(flags)
            WriteTypeInfo(c)
            WBVarChar(c.Name)
        Next
        If BrowseMode Then
            Dim tables = cols.Where(Function(c) c.BaseTable <> "").Select(Function(c) c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
            Dim body As New MemoryStream()
            Dim keep = Out
            Out = body
            For Each t In tables
                Out.WriteByte(1) : WUsVarChar(t)
            Next
            Out = keep
            Out.WriteByte(&HA4) : W16(CInt(body.Length)) : WBytes(body.ToArray())
            body = New MemoryStream()
            Out = body
            For i = 0 To cols.Count - 1
                Dim c = cols(i)
                Out.WriteByte(CByte(i + 1))
                Dim tn = tables.FindIndex(Function(x) String.Equals(x, c.BaseTable, StringComparison.OrdinalIgnoreCase)) + 1
                Out.WriteByte(CByte(tn))
                Dim st = If(tn = 0, 4, 0) Or If(c.IsKey, 8, 0)
                Dim different = tn > 0 AndAlso c.BaseColumn <> "" AndAlso Not String.Equals(c.BaseColumn, c.Name, StringComparison.Ordinal)
                If different Then st = st Or &H20
                Out.WriteByte(CByte(st))
                If different Then WBVarChar(c.BaseColumn)
            Next
            Out = keep
            Out.WriteByte(&HA5) : W16(CInt(body.Length)) : WBytes(body.ToArray())
        End If
    End Sub

    Private Shared Function Kind(c As TdsColumn) As String
        Dim t = c.ClrType
        If t Is GetType(Boolean) Then Return "bit"
        If t Is GetType(Byte) Then Return "tinyint"
        If t Is GetType(SByte) OrElse t Is GetType(Short) Then Return "smallint"
        If t Is GetType(Integer) OrElse t Is GetType(UShort) Then Return "int"
        If t Is GetType(Long) OrElse t Is GetType(UInteger) OrElse t Is GetType(ULong) Then Return "bigint"
        If t Is GetType(Decimal) Then Return "decimal"
        If t Is GetType(Double) Then Return "float"
        If t Is GetType(Single) Then Return "real"
        If t Is GetType(Date) OrElse t Is GetType(DateTimeOffset) Then Return "datetime"
        If t Is GetType(TimeSpan) Then Return "time"
        If t Is GetType(Guid) Then Return "guid"
        If t Is GetType(Byte()) Then Return "binary"
        Return "string"
    End Function

    Private Sub WriteTypeInfo(c As TdsColumn)
        Select Case Kind(c)
            Case "bit" : Out.WriteByte(&H68) : Out.WriteByte(1)
            Case "tinyint" : Out.WriteByte(&H26) : Out.WriteByte(1)
            Case "smallint" : Out.WriteByte(&H26) : Out.WriteByte(2)
            Case "int" : Out.WriteByte(&H26) : Out.WriteByte(4)
            Case "bigint" : Out.WriteByte(&H26) : Out.WriteByte(8)
            Case "decimal"
                Dim p = If(c.Precision <= 0 OrElse c.Precision > 38, 38, c.Precision)
                Dim s = Math.Max(0, Math.Min(c.Scale, p))
                If c.Precision <= 0 Then s = Math.Max(s, 10)
                c.Precision = p : c.Scale = s
                Out.WriteByte(&H6A) : Out.WriteByte(17) : Out.WriteByte(CByte(p)) : Out.WriteByte(CByte(s))
            Case "float" : Out.WriteByte(&H6D) : Out.WriteByte(8)
            Case "real" : Out.WriteByte(&H6D) : Out.WriteByte(4)
            ' Every Date or DateTimeOffset column is described as datetime2(3), and WriteValue
            ' drops a DateTimeOffset's offset. A real server describes each column by its declared
            ' type, such as datetime or datetimeoffset, with that column's own scale.
            Case "datetime" : Out.WriteByte(&H2A) : Out.WriteByte(3)
            Case "time" : Out.WriteByte(&H29) : Out.WriteByte(7)
            Case "guid" : Out.WriteByte(&H24) : Out.WriteByte(16)
            Case "binary"
                Out.WriteByte(&HA5)
                W16(If(c.Size <= 0 OrElse c.Size > 8000, &HFFFF, c.Size))
            Case Else
                ' Every remaining type, varchar included, is sent as nvarchar with the single
                ' fixed collation. A real server sends varchar columns as varchar, with the
                ' column's own collation.
                Out.WriteByte(&HE7)
                W16(If(c.Size <= 0 OrElse c.Size > 4000, &HFFFF, c.Size * 2))
                WBytes(Collation)
        End Select
    End Sub

    Public Sub WriteRow(cols As List(Of TdsColumn), values As Object())
        ' The row is built apart, so that a value that cannot be written leaves no half row behind.
        Dim keep = Out
        Out = New MemoryStream()
        Try
            Out.WriteByte(&HD1)
            For i = 0 To cols.Count - 1
                WriteValue(cols(i), values(i))
            Next
            Out.WriteTo(keep)
        Finally
            Out = keep
        End Try
    End Sub

    Private Sub WriteValue(c As TdsColumn, v As Object)
        Dim isNull = v Is Nothing OrElse IsDBNull(v)
        Select Case Kind(c)
            Case "bit", "tinyint", "smallint", "int", "bigint", "float", "real", "guid"
                Dim len As Integer = FixedLength(Kind(c))
                If isNull Then Out.WriteByte(0) : Return
                Out.WriteByte(CByte(len))
                Select Case Kind(c)
                    Case "bit" : Out.WriteByte(If(Convert.ToBoolean(v), CByte(1), CByte(0)))
                    Case "tinyint" : Out.WriteByte(Convert.ToByte(v))
                    Case "smallint" : WBytes(BitConverter.GetBytes(Convert.ToInt16(v)))
                    Case "int" : WBytes(BitConverter.GetBytes(Convert.ToInt32(v)))
                    Case "bigint" : WBytes(BitConverter.GetBytes(Convert.ToInt64(v)))
                    Case "float" : WBytes(BitConverter.GetBytes(Convert.ToDouble(v)))
                    Case "real" : WBytes(BitConverter.GetBytes(Convert.ToSingle(v)))
                    Case "guid" : WBytes(If(TypeOf v Is Guid, DirectCast(v, Guid), New Guid(v.ToString())).ToByteArray())
                End Select
            Case "datetime"
                ' datetime2(3): milliseconds kept exactly, so values compare equal when sent back
                If isNull Then Out.WriteByte(0) : Return
                Dim d As Date = If(TypeOf v Is DateTimeOffset, DirectCast(v, DateTimeOffset).DateTime, Convert.ToDateTime(v))
                Dim ms = CUInt(Math.Min(86399999L, CLng(Math.Round(d.TimeOfDay.TotalMilliseconds))))
                Dim days = CInt((d.Date - New Date(1, 1, 1)).TotalDays)
                Out.WriteByte(7) : WBytes(BitConverter.GetBytes(ms))
                Out.WriteByte(CByte(days And &HFF)) : Out.WriteByte(CByte((days >> 8) And &HFF)) : Out.WriteByte(CByte((days >> 16) And &HFF))
            Case "decimal"
                If isNull Then Out.WriteByte(0) : Return
                Dim d = Math.Round(Convert.ToDecimal(v), Math.Min(c.Scale, 28))
                Dim big = BigInteger.Parse(Math.Abs(d).ToString("F" & c.Scale, Globalization.CultureInfo.InvariantCulture).Replace(".", ""))
                Dim mag = big.ToByteArray()
                Dim buf(15) As Byte
                Array.Copy(mag, buf, Math.Min(16, mag.Length))
                Out.WriteByte(17) : Out.WriteByte(If(d < 0, CByte(0), CByte(1))) : WBytes(buf)
            Case "time"
                If isNull Then Out.WriteByte(0) : Return
                Dim ts = DirectCast(v, TimeSpan)
                Out.WriteByte(5) : WBytes(BitConverter.GetBytes(ts.Ticks).Take(5).ToArray())
            Case "binary"
                WriteVar(If(isNull, Nothing, DirectCast(v, Byte())), c.Size <= 0 OrElse c.Size > 8000)
            Case Else
                Dim s As String = Nothing
                If Not isNull Then s = If(TypeOf v Is String, DirectCast(v, String), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                WriteVar(If(s Is Nothing, Nothing, Encoding.Unicode.GetBytes(s)), c.Size <= 0 OrElse c.Size > 4000)
        End Select
    End Sub

    Private Shared Function FixedLength(k As String) As Integer
        Select Case k
            Case "bit", "tinyint" : Return 1
            Case "smallint" : Return 2
            Case "int", "real" : Return 4
            Case "guid" : Return 16
            Case Else : Return 8
        End Select
    End Function

    Private Sub WriteVar(data As Byte(), plp As Boolean)
        If plp Then
            If data Is Nothing Then WBytes(BitConverter.GetBytes(&HFFFFFFFFFFFFFFFFUL)) : Return
            WBytes(BitConverter.GetBytes(CULng(data.Length)))
            If data.Length > 0 Then WBytes(BitConverter.GetBytes(data.Length)) : WBytes(data)
            WBytes(BitConverter.GetBytes(0))
        Else
            If data Is Nothing Then W16(&HFFFF) : Return
            W16(data.Length) : WBytes(data)
        End If
    End Sub

End Class
