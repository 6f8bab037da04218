' SQL Server stand-in written for this project (stubs/SqlServer): one client connection. PRELOGIN
' (no encryption), LOGIN7 (SQL login, or integrated security through NTLM in SPNEGO; neither is checked),
' then SQL batches, RPC calls (sp_executesql and the few procedures the program calls) and
' transaction-manager requests.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

Partial Public Class Session
    Private ReadOnly Net As NetworkStream
    Private PacketSize As Integer = 4096, PacketId As Integer
    Private Shared NextSpid As Integer = 50
    Private Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"
    Private ReadOnly Spid As Integer
    Private Out As New TdsBuf
    Private Cn As SqliteConnection
    Private CurDb As String, LoginDb As String, MainGen As Integer
    Private ReadOnly Attached As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private FmtOnly, Browse, NoCount, InProc, Failed As Boolean
    Private TranDepth As Integer, TranId As Long
    Private Params As New Dictionary(Of String, Object)

    Sub New(s As Socket)
        Net = New NetworkStream(s, True)
        Spid = Threading.Interlocked.Increment(NextSpid)
    End Sub

    Sub Run()
        Try
            Dim type As Integer, status As Integer
            Dim m = ReadMsg(type, status)
            If m Is Nothing OrElse type <> &H12 Then Return
            Send(&H4, Prelogin())
            m = ReadMsg(type, status)
            If m Is Nothing OrElse type <> &H10 OrElse Not Login(m) Then Return
            Do
                m = ReadMsg(type, status)
                If m Is Nothing Then Return
                Out = New TdsBuf : Failed = False
                If (status And &H18) <> 0 Then Reset()
                Select Case type
                    Case 1 : Batch(m)
                    Case 3 : Rpc(m)
                    Case 14 : Tm(m)
                    Case 6 : Out.Done(&HFD, &H20, 0, 0)
                    Case Else : Return
                End Select
                Send(&H4, Out.ToArray())
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As Exception
            Console.Error.WriteLine($"session {Spid}: {ex}")
        Finally
            Cn?.Dispose()
            Net.Dispose()
        End Try
    End Sub

    ' ---- packets ----
    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim r = Net.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    ''' <summary>Reads packets up to end-of-message; the status bits of all packets are or-ed.</summary>
    Private Function ReadMsg(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim ms As New MemoryStream
        status = 0
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            type = h(0) : status = status Or h(1)
            Dim len = (CInt(h(2)) << 8) Or h(3)
            If len > 8 Then
                Dim body = ReadExact(len - 8)
                If body Is Nothing Then Return Nothing
                ms.Write(body, 0, body.Length)
            End If
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Sub Send(type As Integer, data As Byte())
        Dim pos = 0
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos), last = pos + n >= data.Length
            Dim h As Byte() = {CByte(type), CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), CByte(Spid >> 8), CByte(Spid And 255), CByte(PacketId And 255), 0}
            PacketId += 1
            Net.Write(h, 0, 8) : Net.Write(data, pos, n)
            pos += n
            If last Then Exit Do
        Loop
        Net.Flush()
    End Sub

    ' ---- handshake ----
    Private Function Prelogin() As Byte()
        ' VERSION 12.0.2000, ENCRYPTION = NOT_SUP, INSTOPT = 0, THREADID (empty), MARS = off.
        Dim opts = {(0, New Byte() {12, 0, 7, &HD0, 0, 0}), (1, New Byte() {2}), (2, New Byte() {0}), (3, New Byte() {}), (4, New Byte() {0})}
        Dim b As New TdsBuf, off = opts.Length * 5 + 1
        For Each o In opts
            b.U8(o.Item1) : b.U8(off >> 8) : b.U8(off) : b.U8(0) : b.U8(o.Item2.Length)
            off += o.Item2.Length
        Next
        b.U8(&HFF)
        For Each o In opts : b.Bytes(o.Item2) : Next
        Return b.ToArray()
    End Function

    ''' <summary>An SPNEGO NegTokenResp (accept-incomplete, NTLM) carrying an NTLM CHALLENGE message (MS-NLMP 2.2.1.2).</summary>
    Private Shared Function Challenge() As Byte()
        Dim name = Encoding.Unicode.GetBytes(Environment.MachineName.ToUpperInvariant())
        Dim info As New TdsBuf                                   ' AV_PAIRs: NetBIOS domain and computer name, EOL
        For Each id In {2, 1}
            info.U16(id) : info.U16(name.Length) : info.Bytes(name)
        Next
        info.U32(0)
        Dim c As New TdsBuf
        c.Bytes(Encoding.ASCII.GetBytes("NTLMSSP" & ChrW(0))) : c.U32(2)
        c.U16(name.Length) : c.U16(name.Length) : c.U32(56)      ' TargetName
        ' UNICODE, REQUEST_TARGET, SIGN, SEAL, NTLM, ALWAYS_SIGN, TARGET_TYPE_DOMAIN, EXTENDED_SESSIONSECURITY, TARGET_INFO, 128, KEY_EXCH, 56
        c.U32(&HE0898235L)
        c.Bytes(Security.Cryptography.RandomNumberGenerator.GetBytes(8)) : c.I64(0)
        c.U16(info.S.Length) : c.U16(info.S.Length) : c.U32(56 + name.Length) : c.I64(0)
        c.Bytes(name) : c.Bytes(info.ToArray())
        Dim der = Function(tag As Integer, body As Byte()) As Byte()
                      Dim n = body.Length
                      Dim len = If(n < 128, {CByte(n)}, If(n < 256, {CByte(&H81), CByte(n)}, {CByte(&H82), CByte(n >> 8), CByte(n And 255)}))
                      Return {CByte(tag)}.Concat(len).Concat(body).ToArray()
                  End Function
        Dim ntlmOid As Byte() = {&H2B, 6, 1, 4, 1, &H82, &H37, 2, 2, &HA}
        Return der(&HA1, der(&H30, der(&HA0, New Byte() {10, 1, 1}).Concat(der(&HA1, der(6, ntlmOid))).Concat(der(&HA2, der(4, c.ToArray()))).ToArray()))
    End Function

    Private Function Login(m As Byte()) As Boolean
        Dim field = Function(o As Integer) Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, o), BitConverter.ToUInt16(m, o + 2) * 2)
        Dim ver = BitConverter.ToInt32(m, 4), pkt = BitConverter.ToInt32(m, 8)
        Dim user = field(40), db = field(68)
        Out = New TdsBuf
        If (m(25) And &H80) <> 0 Then
            ' Integrated security: the SSPI data carries an NTLM NEGOTIATE; answer with a CHALLENGE in an SSPI token,
            ' then the client's SSPI message carries its AUTHENTICATE, whose user is taken as it is.
            Out.Token(&HED, Sub(b) b.Bytes(Challenge()))
            Send(4, Out.ToArray())
            Out = New TdsBuf
            Dim t As Integer, a = ReadMsg(t, 0)
            If a Is Nothing OrElse t <> &H11 Then Return False
            Dim i = Encoding.ASCII.GetString(a).IndexOf("NTLMSSP" & ChrW(0))
            Dim fld = Function(o As Integer) Encoding.Unicode.GetString(a, i + BitConverter.ToInt32(a, i + o + 4), BitConverter.ToUInt16(a, i + o))
            If i >= 0 Then user = fld(28) & "\" & fld(36)
        End If
        Try
            OpenMain(If(db = "", "master", db))
        Catch ex As SqlError
            Out.Msg(True, 4060, 11, $"Cannot open database ""{db}"" requested by the login. The login failed.", 1)
            Out.Msg(True, 18456, 14, $"Login failed for user '{user}'.", 1)
            Out.Done(&HFD, 2, 0, 0) : Send(4, Out.ToArray())
            Return False
        End Try
        LoginDb = CurDb
        If pkt >= 512 AndAlso pkt <= 32767 Then PacketSize = pkt
        ' A client version other than 7.2, 7.3 or 7.4 is answered with 7.4, while SQL Server
        ' answers an older client with that client's version.
        If Array.IndexOf({&H72090002, &H730A0003, &H730B0003, &H74000004}, ver) < 0 Then ver = &H74000004
        Out.EnvStr(1, CurDb, "master")
        Out.Msg(False, 5701, 0, $"Changed database context to '{CurDb}'.", 1)
        ' The collation sent is always the fixed Latin1_General CI_AS bytes, unlike SQL Server,
        ' which reports the collation of the database.
        Out.EnvBin(7, TdsBuf.Collation, {})
        Out.Token(&HAD, Sub(b)
                            b.U8(1) : b.U8(ver >> 24) : b.U8(ver >> 16) : b.U8(ver >> 8) : b.U8(ver)
                            b.BVar("Microsoft SQL Server") : b.Bytes({12, 0, 7, &HD0})
                        End Sub)
        Out.EnvStr(4, PacketSize.ToString(), "4096")
        Out.Done(&HFD, 0, 0, 0)
        Send(4, Out.ToArray())
        Return True
    End Function

    ''' <summary>sp_reset_connection: back to the login database and default options, open transaction rolled back.</summary>
    Private Sub Reset()
        If TranDepth > 0 Then
            TranDepth = 0
            Try : Exec("ROLLBACK") : Catch : End Try
        End If
        ' Only these three options and the database go back, whereas SQL Server's
        ' sp_reset_connection also resets every other SET option and drops temporary tables.
        FmtOnly = False : Browse = False : NoCount = False
        ' the login database is opened again before the next statement
        If Not String.Equals(CurDb, LoginDb, StringComparison.OrdinalIgnoreCase) Then CurDb = LoginDb : MainGen = -1
    End Sub

    ' ---- requests ----
    Private Sub Batch(m As Byte())
        Dim r As New TdsRd(m)
        r.SkipHeaders()
        Dim sql = Encoding.Unicode.GetString(m, r.P, m.Length - r.P)
        If Trace Then Console.WriteLine($"[{Spid}] batch {sql}")
        Try
            RunText(sql)
        Catch ex As Exception
            Fail(ex, sql)
        End Try
        Out.Done(&HFD, If(Failed, 2, 0), 0, 0)
    End Sub

    Private Sub Rpc(m As Byte())
        Dim r As New TdsRd(m), name As String = Nothing
        Try
            r.SkipHeaders()
            Dim nl = r.U16()
            If nl = &HFFFF Then
                Dim id = r.U16()
                ' Only procedure id 10 is named; other well-known ids such as 11 (sp_prepare) and
                ' 12 (sp_execute) become "proc#" names, while SQL Server maps each id to its
                ' system procedure.
                name = If(id = 10, "sp_executesql", "proc#" & id)
            Else
                name = r.Str(nl)
            End If
            r.U16()
            Dim args As New List(Of KeyValuePair(Of String, Object))
            ' Reading stops at the first byte of 0x80 or more, the batch separator, so only the
            ' first RPC of a batched request runs; SQL Server runs each.
            While r.P < m.Length AndAlso m(r.P) < &H80
                Dim n As String = Nothing
                Dim v = r.Param(n)
                args.Add(New KeyValuePair(Of String, Object)(n, v))
            End While
            InProc = True
            If Trace Then Console.WriteLine($"[{Spid}] rpc {name} " & String.Join(", ", args.Select(Function(x) $"{x.Key}={x.Value}")))
            ExecProc(name, args)
        Catch ex As Exception
            Fail(ex, name)
        Finally
            InProc = False
        End Try
        Out.U8(&H79) : Out.U32(If(Failed, 1, 0))
        Out.Done(&HFE, If(Failed, 2, 0), &HE0, 0)
    End Sub

    ''' <summary>Transaction manager requests of SqlConnection.BeginTransaction / Commit / Rollback.</summary>
    Private Sub Tm(m As Byte())
        Dim r As New TdsRd(m)
        r.SkipHeaders()
        Try
            RefreshStale()
            ' Only begin (5), commit (7) and rollback (8) are handled; SQL Server also serves
            ' requests such as promote (6) and save (9), which here give error 3910.
            Select Case r.U16()
                ' The isolation level and name in a begin request are not read, so the client's
                ' level is ignored, unlike SQL Server, which applies it.
                Case 5 : TranBegin()
                Case 7 : If TranDepth > 0 Then TranDepth = 1 : TranEnd(True)
                Case 8 : If TranDepth > 0 Then TranEnd(False)
                Case Else : Throw New SqlError(3910, "Transaction request not supported by this server.")
            End Select
        Catch ex As Exception
            Fail(ex, "transaction request")
        End Try
        Out.Done(&HFD, If(Failed, 2, 0), 0, 0)
    End Sub

    Private Function TranDesc() As Byte()
        Return BitConverter.GetBytes(TranId)
    End Function

    Private Sub TranBegin()
        If TranDepth = 0 Then
            Exec("BEGIN IMMEDIATE")
            TranId += 1
            Out.EnvBin(8, TranDesc(), {})
        End If
        TranDepth += 1
    End Sub

    Private Sub TranEnd(commit As Boolean)
        If TranDepth = 0 Then
            If commit Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
            Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        End If
        TranDepth = If(commit, TranDepth - 1, 0)
        If TranDepth > 0 Then Return
        Exec(If(commit, "COMMIT", "ROLLBACK"))
        Out.EnvBin(If(commit, 9, 10), {}, TranDesc())
    End Sub

    ''' <summary>Turns an exception into an ERROR token (SQLite messages in SQL Server's words) and ends the batch.</summary>
    Private Sub Fail(ex As Exception, what As String)
        If TypeOf ex Is ReturnEx Then Return
        Dim num = 50000, msg = ex.Message
        If TypeOf ex Is SqlError Then
            num = CType(ex, SqlError).Number
        ElseIf TypeOf ex Is SqliteException Then
            Dim t = ex.Message, k = t.IndexOf(": '")
            If k > 0 AndAlso t.EndsWith("'.") Then t = t.Substring(k + 3, t.Length - k - 5)
            msg = t
            ' The 2627 text always says PRIMARY KEY and names neither constraint nor duplicate
            ' value, and a unique index failure also gets 2627, where SQL Server uses 2601.
            Dim pats = {(208, "^no such table: (?:\w+\.)?(.+)$", "Invalid object name '$1'."),
                        (207, "^no such column: (.+)$", "Invalid column name '$1'."),
                        (2714, "^(?:table|view|index) ""?([^""]+)""? already exists$", "There is already an object named '$1' in the database."),
                        (2627, "^UNIQUE constraint failed: (\w+)\..*$", "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object 'dbo.$1'."),
                        (515, "^NOT NULL constraint failed: (\w+)\.(\w+)$", "Cannot insert the value NULL into column '$2', table '$1'; column does not allow nulls. INSERT fails."),
                        (2705, "^duplicate column name: (.+)$", "Column names in each table must be unique. Column name '$1' is specified more than once."),
                        (102, "^near ""(.+)"": syntax error$", "Incorrect syntax near '$1'.")}
            For Each pt In pats
                If RegularExpressions.Regex.IsMatch(t, pt.Item2) Then
                    num = pt.Item1 : msg = RegularExpressions.Regex.Replace(t, pt.Item2, pt.Item3)
                    Exit For
                End If
            Next
        ElseIf ex.Message.StartsWith("Must add values for the following parameters: ") Then
            num = 137 : msg = $"Must declare the scalar variable ""{ex.Message.Substring(46).Split(","c)(0)}""."
        ElseIf Not (TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException) Then
            Console.Error.WriteLine(ex)
        End If
        Console.Error.WriteLine($"[{Spid}] error {num}: {msg}{vbLf}    in: {what}")
        Out.Msg(True, num, 16, msg, 1)
        Out.Done(If(InProc, &HFF, &HFD), 2 Or 1, 0, 0)
        Failed = True
    End Sub
End Class

Public Class ReturnEx
    Inherits Exception
End Class
