' SQL Server stand-in written for this project (stubs/SqlServer): the TDS 7.x wire format of the
' server side, after the public MS-TDS description: packets, response tokens, RPC parameters.
Imports System.IO
Imports System.Text

Public Enum K
    I1
    I2
    I4
    I8
    Bit
    F4
    F8
    Money
    Dec
    DT
    Str
    NText
    Bin
    Image
    Guid
End Enum

''' <summary>One column of a result set, as described in COLMETADATA / TABNAME / COLINFO.</summary>
Public Class Col
    Public Name As String, Kind As K = CType(-1, K), Size As Integer, Prec As Byte = 18, Scale As Byte
    Public Nullable As Boolean = True, Identity As Boolean
    Public Db As String, Table As String, BaseName As String, IsKey As Boolean
End Class

Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Sub New(num As Integer, msg As String)
        MyBase.New(msg)
        Number = num
    End Sub
End Class

''' <summary>Builds a server response: tokens in little-endian TDS layout.</summary>
Public Class TdsBuf
    Public ReadOnly S As New MemoryStream
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' Latin1_General CI_AS, LCID 1033

    Sub U8(v As Integer)
        S.WriteByte(CByte(v And 255))
    End Sub
    Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub
    Sub U32(v As Long)
        Bytes(BitConverter.GetBytes(CUInt(v And &HFFFFFFFFL)))
    End Sub
    Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Sub Bytes(b As Byte())
        S.Write(b, 0, b.Length)
    End Sub
    Sub BVar(t As String)
        t = If(t, "")
        U8(t.Length) : Bytes(Encoding.Unicode.GetBytes(t))
    End Sub
    Sub UsVar(t As String)
        U16(t.Length) : Bytes(Encoding.Unicode.GetBytes(t))
    End Sub
    Function ToArray() As Byte()
        Return S.ToArray()
    End Function

    ''' <summary>Writes token type, a 2-byte length and the body built by fill.</summary>
    Sub Token(type As Integer, fill As Action(Of TdsBuf))
        Dim b As New TdsBuf
        fill(b)
        U8(type) : U16(CInt(b.S.Length)) : Bytes(b.ToArray())
    End Sub

    Sub Done(tok As Integer, status As Integer, cmd As Integer, count As Long)
        U8(tok) : U16(status) : U16(cmd) : I64(count)
    End Sub

    Sub Msg(isError As Boolean, number As Integer, cls As Integer, text As String, line As Integer)
        Token(If(isError, &HAA, &HAB), Sub(b)
                                            b.U32(number) : b.U8(1) : b.U8(cls) : b.UsVar(text)
                                            b.BVar(Environment.MachineName) : b.BVar("") : b.U32(line)
                                        End Sub)
    End Sub

    Sub EnvStr(type As Integer, newV As String, oldV As String)
        Token(&HE3, Sub(b)
                        b.U8(type) : b.BVar(newV) : b.BVar(oldV)
                    End Sub)
    End Sub

    Sub EnvBin(type As Integer, newV As Byte(), oldV As Byte())
        Token(&HE3, Sub(b)
                        b.U8(type) : b.U8(newV.Length) : b.Bytes(newV) : b.U8(oldV.Length) : b.Bytes(oldV)
                    End Sub)
    End Sub

    Sub ColMeta(cols As List(Of Col), browse As Boolean)
        U8(&H81) : U16(cols.Count)
        For Each c In cols
            U32(0)
            Dim fl = If(c.Nullable, 1, 0) Or If(c.Identity, &H10, 0)
            If c.Table IsNot Nothing AndAlso Not c.Identity Then fl = fl Or 8
            U16(fl)
            Dim fx = FixedType(c)
            If fx <> 0 Then U8(fx)
            Select Case c.Kind
                Case K.I1, K.I2, K.I4, K.I8 : If fx = 0 Then U8(&H26) : U8(Len(c))
                Case K.Bit : If fx = 0 Then U8(&H68) : U8(1)
                Case K.F4, K.F8 : If fx = 0 Then U8(&H6D) : U8(Len(c))
                Case K.Money : If fx = 0 Then U8(&H6E) : U8(8)
                Case K.DT : If fx = 0 Then U8(&H6F) : U8(8)
                ' Decimal columns always declare the 17-byte length and rows carry the full
                ' 16-byte magnitude, whereas SQL Server uses 5, 9, 13 or 17 bytes according to the
                ' precision.
                Case K.Dec : U8(&H6A) : U8(17) : U8(c.Prec) : U8(c.Scale)
                ' No string column is sent as nvarchar(max): the length is capped at 8000 bytes,
                ' where SQL Server declares 0xFFFF and sends PLP rows for max columns.
                Case K.Str : U8(&HE7) : U16(Math.Min(8000, Math.Max(2, c.Size * 2))) : Bytes(Collation)
                Case K.NText : U8(&H63) : U32(&H7FFFFFFE) : Bytes(Collation) : U8(1) : UsVar(If(c.Table, "t"))
                Case K.Image : U8(&H22) : U32(&H7FFFFFFF) : U8(1) : UsVar(If(c.Table, "t"))
                Case K.Bin : U8(&HA5) : U16(Math.Min(8000, Math.Max(1, c.Size)))
                Case K.Guid : U8(&H24) : U8(16)
            End Select
            BVar(c.Name)
        Next
        If Not browse Then Return
        ' Browse mode: the base tables, then per column its table, key / expression flags and base name.
        Dim tabs As New List(Of String)
        For Each c In cols
            Dim t = TabKey(c)
            If t IsNot Nothing AndAlso Not tabs.Contains(t) Then tabs.Add(t)
        Next
        Token(&HA4, Sub(b)
                        For Each t In tabs
                            Dim parts = t.Split(ChrW(1))
                            b.U8(parts.Length)
                            For Each p In parts : b.UsVar(p) : Next
                        Next
                    End Sub)
        Token(&HA5, Sub(b)
                        For i = 0 To cols.Count - 1
                            Dim c = cols(i), t = TabKey(c)
                            b.U8(i + 1) : b.U8(If(t Is Nothing, 0, tabs.IndexOf(t) + 1))
                            Dim diff = t IsNot Nothing AndAlso Not String.Equals(c.BaseName, c.Name)
                            b.U8(If(t Is Nothing, 4, 0) Or If(c.IsKey, 8, 0) Or If(diff, &H20, 0))
                            If diff Then b.BVar(c.BaseName)
                        Next
                    End Sub)
    End Sub

    ''' <summary>NOT NULL numbers, bits, money and dates go as the fixed-length types, as SQL Server sends them.</summary>
    Private Shared Function FixedType(c As Col) As Integer
        If c.Nullable Then Return 0
        Select Case c.Kind
            Case K.I1 : Return &H30
            Case K.I2 : Return &H34
            Case K.I4 : Return &H38
            Case K.I8 : Return &H7F
            Case K.Bit : Return &H32
            Case K.F4 : Return &H3B
            Case K.F8 : Return &H3E
            Case K.Money : Return &H3C
            Case K.DT : Return &H3D
        End Select
        Return 0
    End Function

    Private Shared Function Len(c As Col) As Integer
        Return If(c.Kind = K.I1, 1, If(c.Kind = K.I2, 2, If(c.Kind = K.I4 OrElse c.Kind = K.F4, 4, 8)))
    End Function

    Private Shared Function TabKey(c As Col) As String
        If c.Table Is Nothing Then Return Nothing
        Return If(c.Db Is Nothing, c.Table, c.Db & ChrW(1) & "dbo" & ChrW(1) & c.Table)
    End Function

    Private Sub Ln(fixedLen As Boolean, n As Integer)
        If Not fixedLen Then U8(n)
    End Sub

    ''' <summary>ROW token; values already converted to the .NET type of each column's kind.</summary>
    Sub Row(cols As List(Of Col), vals As Object())
        U8(&HD1)
        For i = 0 To cols.Count - 1
            Dim c = cols(i), v = vals(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then
                If c.Kind = K.Str OrElse c.Kind = K.Bin Then U16(&HFFFF) Else U8(0)
                Continue For
            End If
            Dim fx = FixedType(c) <> 0
            Select Case c.Kind
                Case K.I1 : Ln(fx, 1) : U8(CByte(v))
                Case K.I2 : Ln(fx, 2) : U16(CShort(v))
                Case K.I4 : Ln(fx, 4) : U32(CInt(v))
                Case K.I8 : Ln(fx, 8) : I64(CLng(v))
                Case K.Bit : Ln(fx, 1) : U8(If(CBool(v), 1, 0))
                Case K.F4 : Ln(fx, 4) : Bytes(BitConverter.GetBytes(CSng(v)))
                Case K.F8 : Ln(fx, 8) : Bytes(BitConverter.GetBytes(CDbl(v)))
                Case K.Money
                    Dim m = CLng(Decimal.Round(CDec(v) * 10000D))
                    Ln(fx, 8) : U32(m >> 32) : U32(m)
                Case K.Dec
                    Dim d = Decimal.Truncate(Decimal.Round(CDec(v), c.Scale) * CDec(Math.Pow(10, c.Scale)))
                    Dim bits = Decimal.GetBits(d)
                    U8(17) : U8(If(d < 0, 0, 1)) : U32(bits(0)) : U32(bits(1)) : U32(bits(2)) : U32(0)
                Case K.DT
                    Dim d As Date = v
                    Dim days = (d.Date - New Date(1900, 1, 1)).Days
                    Dim t = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                    If t >= 25920000L Then days += 1 : t = 0
                    Ln(fx, 8) : U32(days) : U32(t)
                Case K.Str
                    Dim b = Encoding.Unicode.GetBytes(CStr(v))
                    U16(b.Length) : Bytes(b)
                Case K.Bin
                    Dim b As Byte() = v
                    U16(b.Length) : Bytes(b)
                Case K.NText, K.Image
                    Dim b As Byte() = If(c.Kind = K.NText, Encoding.Unicode.GetBytes(CStr(v)), v)
                    U8(16) : Bytes(New Byte(23) {}) : U32(b.Length) : Bytes(b)
                Case K.Guid
                    U8(16) : Bytes(CType(v, Guid).ToByteArray())
            End Select
        Next
    End Sub
End Class

''' <summary>Reads a client message: LOGIN7 fields and RPC parameters.</summary>
Public Class TdsRd
    Public B As Byte(), P As Integer
    Sub New(data As Byte(), Optional pos As Integer = 0)
        B = data : P = pos
    End Sub
    Function U8() As Integer
        P += 1
        Return B(P - 1)
    End Function
    Function U16() As Integer
        P += 2
        Return B(P - 2) Or (CInt(B(P - 1)) << 8)
    End Function
    Function I16() As Short
        P += 2
        Return BitConverter.ToInt16(B, P - 2)
    End Function
    Function I32() As Integer
        P += 4
        Return BitConverter.ToInt32(B, P - 4)
    End Function
    Function I64() As Long
        P += 8
        Return BitConverter.ToInt64(B, P - 8)
    End Function
    Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(B, P, r, 0, n)
        P += n
        Return r
    End Function
    Function Str(chars As Integer) As String
        P += chars * 2
        Return Encoding.Unicode.GetString(B, P - chars * 2, chars * 2)
    End Function
    Function BVar() As String
        Return Str(U8())
    End Function
    ''' <summary>Skips ALL_HEADERS (TDS 7.2+) at the start of a batch, RPC or TM request.</summary>
    Sub SkipHeaders()
        If B.Length >= 4 Then
            Dim n = BitConverter.ToInt32(B, 0)
            If n >= 4 AndAlso n <= B.Length Then P = n
        End If
    End Sub

    ''' <summary>Reads PLP chunks (varchar(max) and the like); Nothing for NULL.</summary>
    Function Plp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(B, P, n) : P += n
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>Reads one RPC parameter: name, status, TYPE_INFO and value (DBNull for NULL).</summary>
    Function Param(ByRef name As String) As Object
        name = BVar()
        ' The status byte is dropped, so an output parameter is read as input only; SQL Server
        ' sends output parameters back in RETURNVALUE tokens.
        U8()
        Dim t = U8()
        Select Case t
            Case &H30 : Return CByte(U8())
            Case &H32 : Return U8() <> 0
            Case &H34 : Return I16()
            Case &H38 : Return I32()
            Case &H7F : Return I64()
            Case &H3B : P += 4 : Return CDbl(BitConverter.ToSingle(B, P - 4))
            Case &H3E : P += 8 : Return BitConverter.ToDouble(B, P - 8)
            Case &H3D : Return Dt8()
            Case &H3A : Return Dt4()
            Case &H3C : Return Money8()
            Case &H7A : Return I32() / 10000D
        End Select
        Dim len As Integer
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                U8()
                len = U8()
                If len = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26
                        Select Case len
                            Case 1 : Return CByte(U8())
                            Case 2 : Return I16()
                            Case 4 : Return I32()
                            Case Else : Return I64()
                        End Select
                    Case &H68 : Return U8() <> 0
                    Case &H6D
                        If len = 4 Then P += 4 : Return CDbl(BitConverter.ToSingle(B, P - 4))
                        P += 8 : Return BitConverter.ToDouble(B, P - 8)
                    Case &H6E : Return If(len = 4, I32() / 10000D, Money8())
                    Case &H6F : Return If(len = 4, Dt4(), Dt8())
                    Case Else : Return New Guid(Take(16))
                End Select
            Case &H6A, &H6C
                U8() : U8()
                Dim scale = U8()
                len = U8()
                If len = 0 Then Return DBNull.Value
                Dim pos = U8() = 1
                Dim m(3) As Integer
                For i = 0 To len - 2 Step 4
                    m(i \ 4) = BitConverter.ToInt32(B, P + i)
                Next
                P += len - 1
                Return New Decimal(m(0), m(1), m(2), Not pos, CByte(scale))
            Case &H28
                len = U8()
                If len = 0 Then Return DBNull.Value
                Return New Date(1, 1, 1).AddDays(Day3())
            Case &H29, &H2A, &H2B
                Dim scale = U8()
                len = U8()
                If len = 0 Then Return DBNull.Value
                Dim tl = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim tv As Long = 0
                For i = tl - 1 To 0 Step -1 : tv = (tv << 8) Or B(P + i) : Next
                P += tl
                Dim ticks = tv * CLng(Math.Pow(10, 7 - scale))
                If t = &H29 Then Return New Date(ticks)
                Dim d = New Date(1, 1, 1).AddDays(Day3()).AddTicks(ticks)
                ' The offset is added to the UTC time and then discarded, so the result is local
                ' time with no offset kept, unlike SQL Server, which stores a datetimeoffset with
                ' its offset.
                If t = &H2B Then d = d.AddMinutes(I16())
                Return d
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim max = U16()
                Dim text = t = &HE7 OrElse t = &HEF OrElse t = &HA7 OrElse t = &HAF
                If text Then P += 5
                Dim data As Byte()
                If max = &HFFFF Then
                    data = Plp()
                Else
                    len = U16()
                    data = If(len = &HFFFF, Nothing, Take(len))
                End If
                If data Is Nothing Then Return DBNull.Value
                If Not text Then Return data
                ' varchar values are decoded as Latin-1 whatever collation the TYPE_INFO names,
                ' whereas SQL Server uses the code page of that collation.
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data))
            Case &H63, &H23, &H22
                I32()
                If t <> &H22 Then P += 5
                len = I32()
                If len = -1 Then Return DBNull.Value
                Dim data = Take(len)
                If t = &H22 Then Return data
                ' text values, like varchar ones, are decoded as Latin-1 regardless of the
                ' collation sent with them, unlike SQL Server.
                Return If(t = &H63, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data))
            Case &HF1
                ' XML schema collection names are skipped, so typed XML is taken as untyped,
                ' whereas SQL Server validates it against the collection.
                If U8() <> 0 Then BVar() : BVar() : Str(U16())
                Dim data = Plp()
                Return If(data Is Nothing, DBNull.Value, Encoding.Unicode.GetString(data))
        End Select
        ' Other types, including sql_variant, user-defined types and table-valued parameters, end
        ' here with error 8016, though SQL Server accepts them.
        Throw New SqlError(8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter ""{name}"": data type 0x{t:X2} is unknown.")
    End Function

    Private Function Day3() As Integer
        P += 3
        Return B(P - 3) Or (CInt(B(P - 2)) << 8) Or (CInt(B(P - 1)) << 16)
    End Function
    Private Function Dt8() As Date
        Dim days = I32()
        Dim t = CLng(CUInt(I32() And &HFFFFFFFFL))
        Return New Date(1900, 1, 1).AddDays(days).AddTicks(CLng(Math.Round(t * TimeSpan.TicksPerSecond / 300.0)))
    End Function
    Private Function Dt4() As Date
        Dim days = U16()
        Return New Date(1900, 1, 1).AddDays(days).AddMinutes(U16())
    End Function
    Private Function Money8() As Decimal
        Dim hi = CLng(I32()), lo = CLng(CUInt(I32() And &HFFFFFFFFL))
        Return ((hi << 32) Or lo) / 10000D
    End Function
End Class
