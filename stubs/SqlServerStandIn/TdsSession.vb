' Part of the stand-in for SQL Server (see Program.vb): one client connection. It reads TDS
' messages (a message may span several packets; the last one has status EOM) and answers them:
' PRELOGIN (no encryption), LOGIN7, SQL batch, RPC to sp_executesql, attention. Statements run
' without result sets: the answer is the row count, as clsSQLDatabase.InsertRecord reads it.
Class TdsSession

    ' Packet types (client to server, and the one reply type).
    Private Const PKT_SQLBATCH As Byte = &H1
    Private Const PKT_RPC As Byte = &H3
    Private Const PKT_REPLY As Byte = &H4
    Private Const PKT_ATTENTION As Byte = &H6
    Private Const PKT_LOGIN7 As Byte = &H10
    Private Const PKT_PRELOGIN As Byte = &H12

    ' Packet header status bits.
    Private Const STATUS_EOM As Byte = &H1
    Private Const STATUS_RESET As Byte = &H18   ' RESETCONNECTION or RESETCONNECTIONSKIPTRAN

    ' Reply tokens.
    Private Const TOK_RETURNSTATUS As Byte = &H79
    Private Const TOK_ERROR As Byte = &HAA
    Private Const TOK_LOGINACK As Byte = &HAD
    Private Const TOK_ENVCHANGE As Byte = &HE3
    Private Const TOK_DONE As Byte = &HFD
    Private Const TOK_DONEPROC As Byte = &HFE
    Private Const TOK_DONEINPROC As Byte = &HFF

    ' DONE status bits.
    Private Const DONE_FINAL As UShort = &H0
    Private Const DONE_MORE As UShort = &H1
    Private Const DONE_ERROR As UShort = &H2
    Private Const DONE_COUNT As UShort = &H10
    Private Const DONE_ATTN As UShort = &H20

    ' Latin1_General, case-insensitive, accent-sensitive (LCID 0x0409, sort id 0x34).
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Const ServerName As String = "SqlServerStandIn"

    Private ReadOnly mClient As TcpClient
    Private ReadOnly mStream As NetworkStream
    Private ReadOnly mSpid As Integer
    Private mPacketSize As Integer = 4096
    Private mLoggedIn As Boolean = False

    Sub New(ByVal client As TcpClient, ByVal spid As Integer)
        mClient = client
        mStream = client.GetStream()
        mSpid = spid
    End Sub

    Sub Run()
        Log("connected")
        Try
            Do
                Dim type As Byte
                Dim status As Byte
                Dim data As Byte() = ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                If type = PKT_PRELOGIN Then
                    SendMessage(PreloginReply())
                    Continue Do
                End If
                If type = PKT_LOGIN7 Then
                    If Not Login(data) Then Exit Do
                    Continue Do
                End If
                If Not mLoggedIn Then
                    Log("packet type " & type & " before login: closing")
                    Exit Do
                End If
                Dim reply As New MemoryStream
                Dim w As New BinaryWriter(reply)
                If (status And STATUS_RESET) <> 0 Then
                    ' Reset connection acknowledged; nothing is kept per connection anyway.
                    WriteEnvChange(w, 18, New Byte() {}, New Byte() {})
                End If
                Select Case type
                    Case PKT_SQLBATCH
                        SqlBatch(w, data)
                    Case PKT_RPC
                        Rpc(w, data)
                    Case PKT_ATTENTION
                        ' Every request is answered in full before the next is read, so there is
                        ' nothing left to cancel: only the acknowledgement is due.
                        WriteDone(w, TOK_DONE, DONE_ATTN, 0, 0)
                    Case Else
                        WriteError(w, 50000, 16, "packet type " & type & " is not supported by the stand-in")
                        WriteDone(w, TOK_DONE, DONE_ERROR, 0, 0)
                End Select
                w.Flush()
                SendMessage(reply.ToArray())
            Loop
        Catch ex As IOException
            ' The client went away.
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Log("closing after " & ex.GetType().Name & ": " & ex.Message)
        End Try
        Try
            mClient.Close()
        Catch ex As Exception
        End Try
        Log("closed")
    End Sub

    ' ---- Login -----------------------------------------------------------------------------

    Private Function PreloginReply() As Byte()
        ' Option table (token, offset, length; big-endian), 0xFF, then the option data.
        Dim options As Byte()() = {
            New Byte() {12, 0, &H7, &HD0, 0, 0},  ' VERSION 12.0.2000.0
            New Byte() {2},                       ' ENCRYPTION: ENCRYPT_NOT_SUP
            New Byte() {0},                       ' INSTOPT: instance matches
            New Byte() {},                        ' THREADID
            New Byte() {0}}                       ' MARS off
        ' The reply offers ENCRYPT_NOT_SUP, never encryption, so the login and all later traffic
        ' go in clear; SQL Server itself can negotiate TLS here.
        Dim ms As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            ms.WriteByte(CByte(i))
            ms.WriteByte(CByte(offset >> 8)) : ms.WriteByte(CByte(offset And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(options(i).Length))
            offset += options(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each opt As Byte() In options
            ms.Write(opt, 0, opt.Length)
        Next
        Return ms.ToArray()
    End Function

    ''' <summary>Returns False when the login failed (the connection is then closed).</summary>
    Private Function Login(ByVal data As Byte()) As Boolean
        Dim requestedSize As Integer = BitConverter.ToInt32(data, 8)
        Dim userName As String = LoginString(data, 40)
        Dim database As String = LoginString(data, 68)
        ' The password is sent with each byte's nibbles swapped and then XORed with 0xA5.
        Dim pwOffset As Integer = BitConverter.ToUInt16(data, 44)
        Dim pwBytes(BitConverter.ToUInt16(data, 46) * 2 - 1) As Byte
        For i As Integer = 0 To pwBytes.Length - 1
            Dim b As Integer = data(pwOffset + i) Xor &HA5
            pwBytes(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim pw As String = Encoding.Unicode.GetString(pwBytes)

        Dim reply As New MemoryStream
        Dim w As New BinaryWriter(reply)
        ' Only the one user and password given at start are accepted, with the name compared
        ' without regard to case; SQL Server checks against its own logins.
        If Not String.Equals(userName, Program.User, StringComparison.OrdinalIgnoreCase) OrElse pw <> Program.Password Then
            Log("login failed for user '" & userName & "'")
            WriteError(w, 18456, 14, "Login failed for user '" & userName & "'.")
            WriteDone(w, TOK_DONE, DONE_ERROR, 0, 0)
            w.Flush()
            SendMessage(reply.ToArray())
            Return False
        End If

        ' An empty database name becomes master for every login, where SQL Server would use the
        ' login's default database. The name is only echoed back, as every statement runs on the
        ' one SQLite file.
        If database = "" Then database = "master"
        mPacketSize = Math.Max(512, Math.Min(32767, If(requestedSize = 0, 4096, requestedSize)))
        WriteEnvChange(w, 1, UnicodeBVarchar(database), UnicodeBVarchar("master"))
        WriteEnvChange(w, 7, Collation, New Byte() {})
        WriteEnvChange(w, 4, UnicodeBVarchar(mPacketSize.ToString()), UnicodeBVarchar("4096"))
        ' LOGINACK: interface SQL_TSQL, TDS 7.4, program name, program version 12.0.2000.
        Dim prog As Byte() = UnicodeBVarchar(ServerName)
        w.Write(TOK_LOGINACK)
        w.Write(CUShort(1 + 4 + prog.Length + 4))
        w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, &H4})
        w.Write(prog)
        w.Write(New Byte() {12, 0, &H7, &HD0})
        WriteDone(w, TOK_DONE, DONE_FINAL, 0, 0)
        w.Flush()
        SendMessage(reply.ToArray())
        mLoggedIn = True
        Log("login ok: user '" & userName & "', database '" & database & "', packet size " & mPacketSize)
        Return True
    End Function

    ''' <summary>A string field of LOGIN7: offset and length (in characters) at pos.</summary>
    Private Shared Function LoginString(ByVal data As Byte(), ByVal pos As Integer) As String
        Return Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, pos), BitConverter.ToUInt16(data, pos + 2) * 2)
    End Function

    ' ---- Requests ----------------------------------------------------------------------------

    Private Sub SqlBatch(ByVal w As BinaryWriter, ByVal data As Byte())
        Dim r As New PayloadReader(data)
        r.SkipAllHeaders()
        Dim sql As String = r.ReadUnicode((data.Length - r.Pos) \ 2)
        ' The batch text goes to SQLite unchanged, so T-SQL that SQLite rejects fails here, and a
        ' SELECT answers only with a count, never rows, unlike SQL Server.
        Execute(w, sql, New List(Of String), New List(Of Object), False)
    End Sub

    Private Sub Rpc(ByVal w As BinaryWriter, ByVal data As Byte())
        Dim procName As String
        Dim names As New List(Of String)
        Dim values As New List(Of Object)
        Try
            Dim r As New PayloadReader(data)
            r.SkipAllHeaders()
            Dim nameLength As Integer = r.ReadUInt16()
            If nameLength = &HFFFF Then
                Dim procId As Integer = r.ReadUInt16()
                procName = If(procId = 10, "sp_executesql", "procedure id " & procId)
            Else
                procName = r.ReadUnicode(nameLength)
            End If
            r.ReadUInt16() ' option flags
            Do While r.Pos < data.Length
                ' 0x80 / 0xFF / 0xFE start the next RPC of a batch of RPCs: not sent by SqlClient here.
                If data(r.Pos) = &H80 OrElse data(r.Pos) >= &HFE Then Exit Do
                names.Add(r.ReadUnicode(r.ReadByte()))
                r.ReadByte() ' status flags (by reference / default value)
                values.Add(r.ReadTypedValue())
            Loop
        Catch ex As Exception
            WriteError(w, 50000, 16, "RPC not understood by the stand-in: " & ex.Message)
            WriteDone(w, TOK_DONEPROC, DONE_ERROR, 0, 0)
            Return
        End Try

        Dim shortName As String = procName.Substring(procName.LastIndexOf("."c) + 1).Trim("["c, "]"c)
        ' Every procedure other than sp_executesql gets error 2812, even one that a SQL Server
        ' database would hold and run.
        If Not String.Equals(shortName, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            WriteError(w, 2812, 16, "Could not find stored procedure '" & procName & "'.")
            WriteDone(w, TOK_DONEPROC, DONE_ERROR, 0, 0)
            Return
        End If
        If values.Count = 0 OrElse Not TypeOf values(0) Is String Then
            WriteError(w, 50000, 16, "sp_executesql needs the statement as its first parameter")
            WriteDone(w, TOK_DONEPROC, DONE_ERROR, 0, 0)
            Return
        End If
        ' values(1) is the parameter definition list; SQLite takes the values without it.
        Dim skip As Integer = Math.Min(2, values.Count)
        ' The types declared in that definition list are not applied to the values, as SQL Server
        ' would do.
        Execute(w, CStr(values(0)), names.GetRange(skip, names.Count - skip), values.GetRange(skip, values.Count - skip), True)
    End Sub

    ''' <summary>
    ''' Runs sql against SQLite with the named parameters and writes the row count and the closing
    ''' DONE (DONE for a batch; DONEINPROC, RETURNSTATUS, DONEPROC for sp_executesql). On failure
    ''' only an ERROR with SQLite's message and a DONE with the error flag are written.
    ''' </summary>
    Private Sub Execute(ByVal w As BinaryWriter, ByVal sql As String, ByVal names As List(Of String), ByVal values As List(Of Object), ByVal inProc As Boolean)
        Dim affected As Integer
        Try
            ' All sessions share one SQLite connection under this lock, so statements from
            ' different clients run one at a time. A transaction begun by one client takes in the
            ' others' statements, where SQL Server keeps each session apart.
            SyncLock Program.DbLock
                Using cmd As New SqliteCommand(sql, Program.Db)
                    For i As Integer = 0 To names.Count - 1
                        cmd.Parameters.Add(New SqliteParameter(names(i), ToSqlite(values(i))))
                    Next
                    affected = cmd.ExecuteNonQuery()
                End Using
            End SyncLock
        Catch ex As Exception
            Dim message As String = String.Join(": ", ex.Message.Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries))
            Log("error: " & message & " [" & sql & "]")
            WriteError(w, 50000, 16, message)
            WriteDone(w, If(inProc, TOK_DONEPROC, TOK_DONE), DONE_ERROR, 0, 0)
            Return
        End Try
        Log(If(inProc, "sp_executesql", "batch") & ": " & sql & " -> " & affected & " row(s)")
        Dim status As UShort = If(inProc, DONE_MORE, DONE_FINAL)
        If affected >= 0 Then status = status Or DONE_COUNT
        WriteDone(w, If(inProc, TOK_DONEINPROC, TOK_DONE), status, 0, Math.Max(affected, 0))
        If inProc Then
            w.Write(TOK_RETURNSTATUS)
            w.Write(0)
            WriteDone(w, TOK_DONEPROC, DONE_FINAL, 0, 0)
        End If
    End Sub

    Private Shared Function ToSqlite(ByVal value As Object) As Object
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
        ' Dates reach SQLite as invariant text and booleans as 1 or 0, not as the typed values SQL
        ' Server would store.
        If TypeOf value Is DateTime Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
        Return value
    End Function

    ' ---- Tokens ------------------------------------------------------------------------------

    Private Shared Function UnicodeBVarchar(ByVal s As String) As Byte()
        If s.Length > 255 Then s = s.Substring(0, 255)
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(s)
        Dim result(bytes.Length) As Byte
        result(0) = CByte(s.Length)
        Buffer.BlockCopy(bytes, 0, result, 1, bytes.Length)
        Return result
    End Function

    ''' <summary>ENVCHANGE; for string types the values are already B_VARCHAR, for binary ones raw.</summary>
    Private Shared Sub WriteEnvChange(ByVal w As BinaryWriter, ByVal type As Byte, ByVal newValue As Byte(), ByVal oldValue As Byte())
        Dim isBinary As Boolean = (type = 7 OrElse type = 18)
        Dim extra As Integer = If(isBinary, 2, 0)
        w.Write(TOK_ENVCHANGE)
        w.Write(CUShort(1 + newValue.Length + oldValue.Length + extra))
        w.Write(type)
        If isBinary Then w.Write(CByte(newValue.Length))
        w.Write(newValue)
        If isBinary Then w.Write(CByte(oldValue.Length))
        w.Write(oldValue)
    End Sub

    Private Shared Sub WriteError(ByVal w As BinaryWriter, ByVal number As Integer, ByVal severity As Byte, ByVal message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Dim msg As Byte() = Encoding.Unicode.GetBytes(message)
        Dim server As Byte() = UnicodeBVarchar(ServerName)
        Dim proc As Byte() = UnicodeBVarchar("")
        w.Write(TOK_ERROR)
        w.Write(CUShort(4 + 1 + 1 + 2 + msg.Length + server.Length + proc.Length + 4))
        w.Write(number)
        ' The state and the line number written last are always 1, whatever the statement; SQL
        ' Server reports the real ones.
        w.Write(CByte(1))       ' state
        w.Write(severity)
        w.Write(CUShort(message.Length))
        w.Write(msg)
        w.Write(server)
        w.Write(proc)
        w.Write(1)              ' line number
    End Sub

    Private Shared Sub WriteDone(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As UShort, ByVal curCmd As UShort, ByVal count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(curCmd)
        w.Write(count)
    End Sub

    ' ---- Packets -----------------------------------------------------------------------------

    ''' <summary>The payload of one message (all its packets), or Nothing when the client closed.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream
        status = 0
        Do
            Dim header As Byte() = ReadExactly(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            status = status Or header(1)
            Dim length As Integer = CInt(header(2)) * 256 + CInt(header(3))
            If length < 8 Then Throw New IOException("bad packet length " & length)
            Dim payload As Byte() = ReadExactly(length - 8)
            If payload Is Nothing Then Return Nothing
            body.Write(payload, 0, payload.Length)
            If (header(1) And STATUS_EOM) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        Do While done < count
            Dim n As Integer = mStream.Read(buffer, done, count - done)
            If n <= 0 Then Return Nothing
            done += n
        Loop
        Return buffer
    End Function

    Private Sub SendMessage(ByVal payload As Byte())
        Dim room As Integer = mPacketSize - 8
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim n As Integer = Math.Min(room, payload.Length - offset)
            Dim last As Boolean = (offset + n >= payload.Length)
            Dim packet(n + 7) As Byte
            packet(0) = PKT_REPLY
            packet(1) = If(last, STATUS_EOM, CByte(0))
            packet(2) = CByte((n + 8) >> 8)
            packet(3) = CByte((n + 8) And &HFF)
            packet(4) = CByte((mSpid >> 8) And &HFF)
            packet(5) = CByte(mSpid And &HFF)
            packet(6) = CByte(packetId And &HFF)
            packet(7) = 0
            Buffer.BlockCopy(payload, offset, packet, 8, n)
            mStream.Write(packet, 0, packet.Length)
            offset += n
            packetId += 1
            If last Then Exit Do
        Loop
        mStream.Flush()
    End Sub

    Private Sub Log(ByVal text As String)
        Console.WriteLine("[" & mSpid & "] " & text)
    End Sub

End Class
