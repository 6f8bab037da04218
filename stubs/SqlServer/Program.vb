' SQL Server stand-in written for this project (stubs/SqlServer). It stands in for the Microsoft SQL
' Server the program reaches through System.Data.SqlClient: it speaks TDS on 127.0.0.1:1433 and keeps
' each database in a SQLite file <name>.db in the data folder.
' Usage: dotnet SqlServer.dll [--port 1433] [--data DIR] [--bind 127.0.0.1]
'        (or SQLSERVER_PORT / SQLSERVER_DATA / SQLSERVER_BIND); prints "ready" once it listens.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Sub Main(args As String())
        Dim opt = Function(name As String, env As String, def As String)
                      Dim i = Array.IndexOf(args, "--" & name)
                      If i >= 0 AndAlso i + 1 < args.Length Then Return args(i + 1)
                      Return If(Environment.GetEnvironmentVariable(env), def)
                  End Function
        Dim port = CInt(opt("port", "SQLSERVER_PORT", "1433"))
        Dbs.Dir = Path.GetFullPath(opt("data", "SQLSERVER_DATA", "sqldata"))
        Directory.CreateDirectory(Dbs.Dir)
        Dbs.Open(Dbs.NewPath("master"), True).Dispose()
        Dim addrs As New List(Of IPAddress) From {IPAddress.Parse(opt("bind", "SQLSERVER_BIND", "127.0.0.1"))}
        If IPAddress.IsLoopback(addrs(0)) Then addrs.Add(IPAddress.IPv6Loopback)
        Dim n = 0
        For Each a In addrs
            Try
                Dim l As New TcpListener(a, port)
                l.Start()
                n += 1
                Dim t As New Thread(Sub() Accept(l)) With {.IsBackground = n > 1}
                t.Start()
            Catch ex As SocketException
                If n = 0 Then Console.Error.WriteLine($"cannot listen on {a}:{port}: {ex.Message}") : Environment.Exit(1)
            End Try
        Next
        Console.WriteLine($"SqlServer stand-in ready on {addrs(0)}:{port}, data in {Dbs.Dir}")
    End Sub

    Private Sub Accept(l As TcpListener)
        Do
            Dim s = l.AcceptSocket()
            s.NoDelay = True
            Dim t As New Thread(Sub() Call New Session(s).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

''' <summary>The databases of the data folder: names, files, generations (bumped when a file is replaced or removed) and offline marks.</summary>
Public Module Dbs
    Public Dir As String
    Private ReadOnly CI As StringComparer = StringComparer.OrdinalIgnoreCase
    Private ReadOnly Gens As New Dictionary(Of String, Integer)(CI)
    Private ReadOnly Ids As New Dictionary(Of String, Integer)(CI) From {{"master", 1}}
    Public ReadOnly Offline As New HashSet(Of String)(CI)
    Public ReadOnly Lk As New Object

    Function NewPath(name As String) As String
        Return Path.Combine(Dir, name & ".db")
    End Function

    ''' <summary>Existing database names (file names without .db), master first.</summary>
    Function Names() As List(Of String)
        Dim r = Directory.GetFiles(Dir, "*.db").Select(Function(f) Path.GetFileNameWithoutExtension(f)).
            Where(Function(x) Not CI.Equals(x, "master")).OrderBy(Function(x) x, CI).ToList()
        r.Insert(0, "master")
        Return r
    End Function

    ''' <summary>The database's own spelling of name, or Nothing when there is no such database.</summary>
    Function Find(name As String) As String
        If name Is Nothing Then Return Nothing
        Return Names().FirstOrDefault(Function(x) CI.Equals(x, name))
    End Function

    Function IdOf(name As String) As Integer
        SyncLock Lk
            If Not Ids.ContainsKey(name) Then Ids(name) = Ids.Count + 4
            Return Ids(name)
        End SyncLock
    End Function

    Function NameById(id As Long) As String
        SyncLock Lk
            Return Ids.Where(Function(x) x.Value = id).Select(Function(x) Find(x.Key)).FirstOrDefault()
        End SyncLock
    End Function

    Function GenOf(name As String) As Integer
        SyncLock Lk
            Dim g As Integer
            Gens.TryGetValue(name, g)
            Return g
        End SyncLock
    End Function

    Sub Bump(name As String)
        SyncLock Lk
            Gens(name) = GenOf(name) + 1
        End SyncLock
    End Sub

    Function IsOffline(name As String) As Boolean
        SyncLock Lk
            Return Offline.Contains(name)
        End SyncLock
    End Function

    ''' <summary>Opens a SQLite connection with the collations and T-SQL functions the translated SQL uses.</summary>
    Function Open(file As String, Optional create As Boolean = False) As SqliteConnection
        Dim cs As New SqliteConnectionStringBuilder With {.DataSource = file, .Pooling = False, .DefaultTimeout = 60,
            .Mode = If(create, SqliteOpenMode.ReadWriteCreate, SqliteOpenMode.ReadWrite)}
        Dim c As New SqliteConnection(cs.ToString())
        c.Open()
        c.CreateCollation("CI", Function(a, b) String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase))
        c.CreateCollation("DT", AddressOf CmpDT)
        c.CreateFunction(Of Object, Object)("len", Function(s) Nul(s, Function() CLng(ToStr(s).TrimEnd(" "c).Length)))
        ' A negative length gives an empty string here through Cut, for tsright as well, whereas
        ' SQL Server's LEFT and RIGHT raise an invalid length parameter error.
        c.CreateFunction(Of Object, Object, Object)("tsleft", Function(s, n) Nul(s, Function() Cut(ToStr(s), 0, ToLong(n))))
        c.CreateFunction(Of Object, Object, Object)("tsright", Function(s, n) Nul(s, Function()
                                                                                        Dim t = ToStr(s)
                                                                                        Return Cut(t, Math.Max(0, t.Length - ToLong(n)), ToLong(n))
                                                                                    End Function))
        ' The search is always case-insensitive here, whatever the collation, and only the
        ' searched string is checked for NULL, while SQL Server follows the collation and returns
        ' NULL when either string is NULL.
        c.CreateFunction(Of Object, Object, Object)("charindex", Function(a, b) Nul(b, Function() CLng(ToStr(b).IndexOf(ToStr(a), StringComparison.OrdinalIgnoreCase) + 1)))
        c.CreateFunction(Of Object, Object, Object, Object)("charindex", Function(a, b, st) Nul(b, Function()
                                                                                                       Dim t = ToStr(b), f = CInt(Math.Max(1, ToLong(st))) - 1
                                                                                                       If f >= t.Length Then Return 0L
                                                                                                       Return CLng(t.IndexOf(ToStr(a), f, StringComparison.OrdinalIgnoreCase) + 1)
                                                                                                   End Function))
        c.CreateFunction(Of Object, Object)("year", Function(d) Nul(d, Function() CLng(ToDate(d).Year)))
        c.CreateFunction(Of Object, Object)("month", Function(d) Nul(d, Function() CLng(ToDate(d).Month)))
        c.CreateFunction(Of Object, Object)("day", Function(d) Nul(d, Function() CLng(ToDate(d).Day)))
        c.CreateFunction(Of Object, Object, Object)("datepart", Function(p, d) Nul(d, Function() DatePartOf(ToStr(p), ToDate(d))))
        c.CreateFunction(Of Object, Object, Object, Object)("dateadd", Function(p, n, d) Nul(d, Function() Canon(DateAddOf(ToStr(p), ToLong(n), ToDate(d)))))
        c.CreateFunction(Of Object, Object, Object, Object)("datediff", Function(p, a, b) If(IsDBNull(a) OrElse IsDBNull(b), DBNull.Value, CObj(DateDiffOf(ToStr(p), ToDate(a), ToDate(b)))))
        c.CreateFunction(Of Object, Object, Object)("tsconvert", Function(t, v) Nul(v, Function() Convert(ToStr(t), v, -1)))
        c.CreateFunction(Of Object, Object, Object, Object)("tsconvert", Function(t, v, st) Nul(v, Function() Convert(ToStr(t), v, ToLong(st))))
        c.CreateFunction("newid", Function() Guid.NewGuid().ToString().ToUpperInvariant(), False)
        c.CreateFunction(Of Object, Object)("db_name", Function(i) Nul(i, Function() CObj(NameById(ToLong(i)))))
        ' A negative count makes the String constructor here, or Enumerable.Repeat in replicate,
        ' throw, while SQL Server's SPACE and REPLICATE return NULL for a negative count.
        c.CreateFunction(Of Object, Object)("space", Function(n) Nul(n, Function() New String(" "c, CInt(ToLong(n)))))
        c.CreateFunction(Of Object, Object, Object)("replicate", Function(s, n) Nul(s, Function() String.Concat(Enumerable.Repeat(ToStr(s), CInt(ToLong(n))))))
        c.CreateFunction(Of Object, Object)("typebase", Function(t) Nul(t, Function() BaseType(ToStr(t))))
        c.CreateFunction(Of Object, Object)("typelen", Function(t) Nul(t, Function()
                                                                             Dim s = ToStr(t), k = s.IndexOf("("c)
                                                                             If k < 0 Then Return DBNull.Value
                                                                             Dim a = s.Substring(k + 1).Trim(")"c, " "c).Split(","c)(0)
                                                                             Return If(a.Equals("max", StringComparison.OrdinalIgnoreCase), -1L, CObj(ToLong(a)))
                                                                         End Function))
        Return c
    End Function

    ''' <summary>T-SQL type name of a declared SQLite column type: no length, no " text" marker, INTEGER (identity) as bigint.</summary>
    Function BaseType(decl As String) As String
        Dim s = decl.ToLowerInvariant(), k = s.IndexOf("("c)
        If k >= 0 Then s = s.Substring(0, k)
        s = s.Trim()
        If s.EndsWith(" text") AndAlso s.Contains("date") Then s = s.Substring(0, s.Length - 5)
        Return If(s = "integer", "bigint", s)
    End Function

    Private Function Nul(v As Object, f As Func(Of Object)) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Return If(f(), DBNull.Value)
    End Function

    Private Function Cut(s As String, start As Long, n As Long) As String
        If n <= 0 OrElse start >= s.Length Then Return ""
        Return s.Substring(CInt(start), CInt(Math.Min(n, s.Length - start)))
    End Function

    Private Function CmpDT(a As String, b As String) As Integer
        If a.Length <> 23 OrElse b.Length <> 23 Then
            Dim x As Date, y As Date
            If TryDate(a, x) AndAlso TryDate(b, y) Then Return x.CompareTo(y)
        End If
        Return String.CompareOrdinal(a, b)
    End Function

    ' ---- value conversions shared by results, parameters and the T-SQL functions ----
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Function Canon(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Function TryDate(s As String, ByRef d As Date) As Boolean
        s = s.Trim()
        Return Date.TryParseExact(s, {"yyyy-MM-dd HH:mm:ss.fff", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "dd.MM.yyyy", "dd.MM.yyyy HH:mm:ss", "dd.MM.yyyy."}, Inv, DateTimeStyles.AllowWhiteSpaces, d) OrElse
            Date.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    Function ToDate(v As Object) As Date
        If TypeOf v Is Date Then Return v
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return New Date(1900, 1, 1).AddDays(CDbl(v))
        Dim d As Date
        If TryDate(ToStr(v), d) Then Return d
        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    Function ToStr(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
        If TypeOf v Is Date Then Return Canon(v)
        If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(v)
        Return System.Convert.ToString(v, Inv)
    End Function

    Function ToDbl(v As Object) As Double
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim(), d As Double
            If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
            Throw New SqlError(8114, $"Error converting data type nvarchar to numeric: '{s}'.")
        End If
        Return System.Convert.ToDouble(v, Inv)
    End Function

    Function ToLong(v As Object) As Long
        If TypeOf v Is Long Then Return v
        Dim s = TryCast(v, String), l As Long
        If s IsNot Nothing AndAlso Long.TryParse(s.Trim(), NumberStyles.Integer, Inv, l) Then Return l
        Return CLng(Math.Truncate(ToDbl(v)))
    End Function

    ''' <summary>CONVERT / CAST to a T-SQL type, giving what SQLite stores for that type.</summary>
    Function Convert(type As String, v As Object, style As Long) As Object
        Dim t = type.ToLowerInvariant(), arg = "", k = t.IndexOf("("c)
        If k >= 0 Then arg = t.Substring(k + 1).Trim(")"c, " "c) : t = t.Substring(0, k).Trim()
        Select Case t
            ' A string with a fraction such as '1.5' fails the Long parse in ToLong and is
            ' truncated to 1 here, whereas SQL Server refuses to convert that string to int.
            Case "int", "bigint", "smallint", "tinyint", "integer" : Return ToLong(v)
            ' These types come back as a Double, so exact decimal digits can be lost, and rounding
            ' happens only when a scale is given: plain decimal keeps 1.5 as 1.5 here, while SQL
            ' Server's default decimal(18,0) gives 2.
            Case "float", "real", "decimal", "numeric", "money", "smallmoney", "double precision"
                Dim d = ToDbl(v), sc = arg.Split(","c)
                If sc.Length = 2 Then d = Math.Round(d, CInt(sc(1)), MidpointRounding.AwayFromZero)
                Return d
            Case "bit" : Return If(ToDbl(v) <> 0, 1L, 0L)
            Case "datetime", "smalldatetime", "datetime2" : Return Canon(ToDate(v))
            Case "date" : Return Canon(ToDate(v).Date)
            Case "uniqueidentifier" : Return ToStr(v).ToUpperInvariant()
        End Select
        Dim s As String
        Dim fmt = If(style < 0, Nothing, {"1:MM/dd/yy", "101:MM/dd/yyyy", "102:yyyy.MM.dd", "103:dd/MM/yyyy", "104:dd.MM.yyyy", "105:dd-MM-yyyy",
                                           "108:HH:mm:ss", "112:yyyyMMdd", "120:yyyy-MM-dd HH:mm:ss", "121:yyyy-MM-dd HH:mm:ss.fff", "23:yyyy-MM-dd"}.
                      FirstOrDefault(Function(x) x.StartsWith(style & ":")))
        Dim d0 As Date
        If fmt IsNot Nothing AndAlso TypeOf v Is String AndAlso TryDate(v, d0) Then
            s = d0.ToString(fmt.Substring(fmt.IndexOf(":"c) + 1), Inv)
        Else
            s = ToStr(v)
        End If
        Dim n As Integer
        ' A type with no numeric length, such as plain varchar, is not cut at all here, unlike SQL
        ' Server, where CAST and CONVERT give such a type a length of 30.
        If Integer.TryParse(arg, n) AndAlso s.Length > n Then s = s.Substring(0, n)
        Return s
    End Function

    Private Function DatePartOf(p As String, d As Date) As Long
        Select Case p.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return d.Year
            Case "quarter", "qq", "q" : Return (d.Month + 2) \ 3
            Case "month", "mm", "m" : Return d.Month
            Case "dayofyear", "dy", "y" : Return d.DayOfYear
            Case "day", "dd", "d" : Return d.Day
            Case "weekday", "dw" : Return d.DayOfWeek + 1
            Case "hour", "hh" : Return d.Hour
            Case "minute", "mi", "n" : Return d.Minute
            Case "second", "ss", "s" : Return d.Second
            ' Any part not listed, including week, wk and ww, falls through to milliseconds here,
            ' while SQL Server returns the week number for week and rejects unknown parts.
            Case Else : Return d.Millisecond
        End Select
    End Function

    Private Function DateAddOf(p As String, n As Long, d As Date) As Date
        Select Case p.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return d.AddYears(n)
            Case "quarter", "qq", "q" : Return d.AddMonths(3 * n)
            Case "month", "mm", "m" : Return d.AddMonths(n)
            Case "week", "wk", "ww" : Return d.AddDays(7 * n)
            Case "hour", "hh" : Return d.AddHours(n)
            Case "minute", "mi", "n" : Return d.AddMinutes(n)
            Case "second", "ss", "s" : Return d.AddSeconds(n)
            Case "millisecond", "ms" : Return d.AddMilliseconds(n)
            Case Else : Return d.AddDays(n)
        End Select
    End Function

    Private Function DateDiffOf(p As String, a As Date, b As Date) As Long
        Select Case p.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return b.Year - a.Year
            Case "quarter", "qq", "q" : Return (b.Year * 4 + (b.Month - 1) \ 3) - (a.Year * 4 + (a.Month - 1) \ 3)
            Case "month", "mm", "m" : Return (b.Year * 12 + b.Month) - (a.Year * 12 + a.Month)
            Case "week", "wk", "ww" : Return CLng(Math.Floor((b.Date.AddDays(-b.DayOfWeek) - a.Date.AddDays(-a.DayOfWeek)).TotalDays / 7))
            Case "hour", "hh" : Return CLng(Math.Floor((b - a.Date.AddHours(a.Hour)).TotalHours))
            ' Minute and second counts take the floor of the elapsed time here, so 10:00:59 to
            ' 10:01:00 gives 0 minutes, whereas SQL Server counts boundaries crossed and gives 1.
            Case "minute", "mi", "n" : Return CLng(Math.Floor((b - a).TotalMinutes))
            Case "second", "ss", "s" : Return CLng(Math.Floor((b - a).TotalSeconds))
            Case Else : Return (b.Date - a.Date).Days
        End Select
    End Function
End Module
