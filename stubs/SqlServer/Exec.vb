' SQL Server stand-in written for this project (stubs/SqlServer): runs T-SQL batches. Control flow
' (IF / ELSE / BEGIN ... END, EXEC('...')), databases, tables and procedures are carried out here;
' SELECT / INSERT / UPDATE / DELETE are translated to SQLite where the two dialects differ.
Imports System.IO
Imports System.Text
Imports Microsoft.Data.Sqlite

Public Class ColDef
    Public Name As String, Type As String, Identity As Boolean, Seed As Long = 1, NotNull As Boolean, Def As String, Pk As Boolean, Unique As Boolean
End Class

Partial Public Class Session
    Private Shared ReadOnly CI As StringComparer = StringComparer.OrdinalIgnoreCase
    Private Shared ReadOnly StartWords As New HashSet(Of String)(CI) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "USE", "IF", "ELSE", "BEGIN", "END", "EXEC", "EXECUTE",
        "SET", "PRINT", "RETURN", "TRUNCATE", "DECLARE", "BACKUP", "RESTORE", "COMMIT", "ROLLBACK", "WHILE", "GO", "SAVE"}
    Private Shared ReadOnly NotAlias As New HashSet(Of String)(CI) From {
        "WHERE", "ORDER", "GROUP", "HAVING", "UNION", "EXCEPT", "INTERSECT", "JOIN", "INNER", "LEFT", "RIGHT", "FULL", "CROSS",
        "OUTER", "ON", "WITH", "AND", "OR", "FOR", "FROM", "INTO", "VALUES", "OPTION"}
    Private Shared ReadOnly ColWords As New HashSet(Of String)(CI) From {
        "IDENTITY", "NOT", "NULL", "PRIMARY", "UNIQUE", "CONSTRAINT", "COLLATE", "DEFAULT", "CHECK", "REFERENCES", "CLUSTERED",
        "NONCLUSTERED", "ROWGUIDCOL", "SPARSE", "FOREIGN"}
    Private Shared ReadOnly Renames As New Dictionary(Of String, String)(CI) From {
        {"ISNULL", "ifnull"}, {"SUBSTRING", "substr"}, {"LEFT", "tsleft"}, {"RIGHT", "tsright"}, {"SCOPE_IDENTITY", "last_insert_rowid"}}
    Private Shared ReadOnly SqliteWords As New HashSet(Of String)(CI) From {"LIMIT", "GLOB", "REGEXP", "NOTNULL", "INDEXED", "AUTOINCREMENT", "RETURNING", "NOTHING"}
    Private Const NowSql = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"
    Private T As List(Of Tok), P As Integer, ForBrowse As Boolean

    Sub RunText(sql As String)
        Dim st = T, sp = P
        T = Lex(sql) : P = 0
        Try
            Do
                SkipSemi()
                If P >= T.Count Then Exit Do
                Statement(True)
            Loop
        Finally
            T = st : P = sp
        End Try
    End Sub

    Private Sub SkipSemi()
        While P < T.Count AndAlso T(P).IsOp(";") : P += 1 : End While
    End Sub

    Private Function W(i As Integer) As String
        Return If(i < T.Count AndAlso T(i).Kind = TK.Word, T(i).Val.ToUpperInvariant(), "")
    End Function

    Private Shared Function WU(s As List(Of Tok), i As Integer) As String
        Return If(i < s.Count AndAlso s(i).Kind = TK.Word, s(i).Val.ToUpperInvariant(), "")
    End Function

    ''' <summary>One statement at P; with run = False it is only parsed (the branch not taken).</summary>
    Private Sub Statement(run As Boolean)
        SkipSemi()
        If P >= T.Count Then Throw New SqlError(102, "Incorrect syntax near the end of the batch.")
        Dim u = W(P)
        If run AndAlso u <> "USE" Then RefreshStale()
        If u = "IF" Then
            P += 1
            Dim c = Collect(True)
            Dim ok = run AndAlso Cond(c)
            Statement(ok)
            Dim save = P
            SkipSemi()
            If W(P) = "ELSE" Then
                P += 1 : Statement(run AndAlso Not ok)
            Else
                P = save
            End If
        ElseIf u = "BEGIN" AndAlso Not {"TRAN", "TRANSACTION", "DISTRIBUTED"}.Contains(W(P + 1)) Then
            P += 1
            Do
                SkipSemi()
                If P >= T.Count Then Throw New SqlError(102, "Incorrect syntax near the end of the batch: BEGIN without END.")
                If W(P) = "END" Then P += 1 : Exit Do
                Statement(run)
            Loop
        ElseIf u = "WHILE" OrElse u = "DECLARE" Then
            Throw New SqlError(102, $"Incorrect syntax near '{u}': not supported by this server.")
        Else
            Dim s = Collect(False)
            If s.Count = 0 Then Throw New SqlError(102, $"Incorrect syntax near '{T(P).Val}'.")
            If run Then Simple(s)
        End If
    End Sub

    ''' <summary>Tokens of one simple statement (or an IF condition): up to ';' or the word that starts the next statement.</summary>
    Private Function Collect(cond As Boolean) As List(Of Tok)
        Dim r As New List(Of Tok), depth = 0, cases = 0, first = If(cond, "", W(P)), selects = 0, sets = 0
        While P < T.Count
            Dim k = T(P)
            If k.Kind = TK.Op Then
                If k.Val = "(" Then depth += 1
                If k.Val = ")" Then depth -= 1
                If k.Val = ";" AndAlso depth <= 0 Then Exit While
            ElseIf k.Kind = TK.Word AndAlso depth = 0 AndAlso r.Count > 0 AndAlso Not r(r.Count - 1).IsOp(".") Then
                Dim u = k.Val.ToUpperInvariant(), prev = WU(r, r.Count - 1), nx = W(P + 1)
                If u = "CASE" Then cases += 1
                If u = "END" AndAlso cases > 0 Then
                    cases -= 1
                ElseIf cases = 0 AndAlso StartWords.Contains(u) Then
                    Dim goesOn = False
                    Select Case u
                        Case "SELECT"
                            goesOn = {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS"}.Contains(prev) OrElse
                                (first = "INSERT" AndAlso selects = 0 AndAlso Not r.Any(Function(x) x.IsW("VALUES")))
                            selects += 1
                        Case "SET"
                            goesOn = (first = "UPDATE" AndAlso sets = 0) OrElse first = "ALTER"
                            sets += 1
                        Case "ROLLBACK", "COMMIT" : goesOn = prev = "WITH"
                        Case "ALTER", "DROP" : goesOn = nx = "COLUMN" OrElse nx = "CONSTRAINT"
                        Case "DELETE", "UPDATE" : goesOn = prev = "ON"
                    End Select
                    If Not goesOn Then Exit While
                End If
            End If
            r.Add(k) : P += 1
        End While
        Return r
    End Function

    Private Function Cond(c As List(Of Tok)) As Boolean
        Return ToLong(Scalar("SELECT CASE WHEN " & Tr(c) & " THEN 1 ELSE 0 END")) = 1
    End Function

    Private Sub Simple(s As List(Of Tok))
        Dim u = WU(s, 0), w1 = WU(s, 1)
        If FmtOnly AndAlso u <> "SET" AndAlso u <> "USE" AndAlso u <> "SELECT" Then Return
        Select Case u
            Case "USE" : UseDb(s(1).Id)
            Case "SET" : DoSet(s, w1)
            Case "EXEC", "EXECUTE" : DoExec(s)
            Case "GO"
            Case "PRINT" : Out.Msg(False, 0, 0, ToStr(Scalar("SELECT " & Tr(s, 1))), 1)
            Case "RETURN" : Throw New ReturnEx()
            Case "BEGIN" : TranBegin()
            Case "COMMIT", "ROLLBACK" : TranEnd(u = "COMMIT")
            Case "SELECT", "INSERT", "UPDATE", "DELETE", "WITH" : Dml(u, s)
            Case "CREATE" : Create(s, w1)
            Case "DROP" : Drop(s, w1)
            Case "ALTER" : If w1 = "DATABASE" Then AlterDb(s) Else AlterTable(s)
            Case "TRUNCATE"
                Dim i = 2, parts = NameParts(s, i), pre = DbPrefix(parts)
                Exec($"DELETE FROM {pre}{Q(parts.Last())}")
                Try : Exec($"DELETE FROM {pre}sqlite_sequence WHERE name = {Lit(parts.Last())} COLLATE NOCASE") : Catch : End Try
                Done(0)
            Case "BACKUP", "RESTORE" : BackupRestore(u = "BACKUP", s)
            Case Else : Throw New SqlError(102, $"Incorrect syntax near '{s(0).Val}'.")
        End Select
    End Sub

    Private Sub Done(cmd As Integer, Optional count As Long = -1)
        Out.Done(If(InProc, &HFF, &HFD), 1 Or If(count >= 0 AndAlso Not NoCount, &H10, 0), cmd, Math.Max(0, count))
    End Sub

    ' ---- execution on SQLite ----
    Private Sub Exec(sql As String)
        Using c = Cn.CreateCommand()
            c.CommandText = sql
            c.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Cmd(sql As String) As SqliteCommand
        Dim c = Cn.CreateCommand()
        c.CommandText = sql
        For Each kv In Params : c.Parameters.AddWithValue(kv.Key, ToSqlite(kv.Value)) : Next
        Return c
    End Function

    Private Function Scalar(sql As String) As Object
        Using c = Cmd(sql)
            Return c.ExecuteScalar()
        End Using
    End Function

    Private Sub Dml(u As String, s As List(Of Tok))
        ForBrowse = False
        Using c = Cmd(Tr(s))
            Using r = c.ExecuteReader()
                If r.FieldCount > 0 Then
                    Dim cols = Describe(r), rows As New List(Of Object())
                    While Not FmtOnly AndAlso r.Read()
                        Dim v(r.FieldCount - 1) As Object
                        r.GetValues(v)
                        rows.Add(v)
                    End While
                    SendRows(cols, rows, Browse OrElse ForBrowse)
                Else
                    Done(Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, u) + &HC3, r.RecordsAffected)
                End If
            End Using
        End Using
    End Sub

    ''' <summary>Column descriptions from the declared types of the base columns (PRAGMA table_info).</summary>
    Private Function Describe(r As SqliteDataReader) As List(Of Col)
        Dim st = r.GetSchemaTable(), cols As New List(Of Col)
        Dim info As New Dictionary(Of String, Dictionary(Of String, Object()))(CI)
        For i = 0 To r.FieldCount - 1
            Dim c As New Col With {.Name = r.GetName(i)}
            Dim row = st.Rows(i)
            Dim tb = TryCast(row("BaseTableName"), String), bc = TryCast(row("BaseColumnName"), String), cat = If(TryCast(row("BaseCatalogName"), String), "main")
            If Not String.IsNullOrEmpty(tb) AndAlso Not String.IsNullOrEmpty(bc) Then
                Dim ti As Dictionary(Of String, Object()) = Nothing
                If Not info.TryGetValue(cat & "." & tb, ti) Then
                    ti = New Dictionary(Of String, Object())(CI)
                    Using cm = Cn.CreateCommand()
                        cm.CommandText = $"PRAGMA {Q(cat)}.table_info({Q(tb)})"
                        Using pr = cm.ExecuteReader()
                            While pr.Read() : ti(pr.GetString(1)) = {pr.GetString(2), pr.GetInt64(3) <> 0, pr.GetInt64(5) <> 0} : End While
                        End Using
                    End Using
                    info(cat & "." & tb) = ti
                End If
                Dim x As Object() = Nothing
                If ti.TryGetValue(bc, x) Then
                    MapDecl(x(0), c)
                    c.IsKey = x(2)
                    c.Identity = c.IsKey AndAlso CI.Equals(x(0), "INTEGER")
                    c.Nullable = Not x(1) AndAlso Not c.IsKey
                    c.Table = tb : c.BaseName = bc
                    c.Db = If(CI.Equals(cat, "main"), Nothing, cat)
                End If
            End If
            cols.Add(c)
        Next
        Return cols
    End Function

    Private Shared Sub MapDecl(decl As String, c As Col)
        Dim d = BaseType(decl), arg = "", ix = decl.IndexOf("("c)
        If ix >= 0 Then arg = decl.Substring(ix + 1).Trim(")"c, " "c).ToLowerInvariant()
        Dim n = 0
        Integer.TryParse(arg.Split(","c)(0), n)
        Select Case d
            Case "integer", "bigint" : c.Kind = K.I8
            Case "int" : c.Kind = K.I4
            Case "smallint" : c.Kind = K.I2
            Case "tinyint" : c.Kind = K.I1
            Case "bit" : c.Kind = K.Bit
            Case "float", "double precision", "double" : c.Kind = K.F8
            Case "real" : c.Kind = K.F4
            Case "money", "smallmoney" : c.Kind = K.Money
            Case "decimal", "numeric"
                c.Kind = K.Dec
                If n > 0 Then c.Prec = n : c.Scale = 0
                If arg.Contains(","c) Then c.Scale = CByte(arg.Split(","c)(1).Trim())
            Case "datetime", "smalldatetime", "date", "datetime2" : c.Kind = K.DT
            Case "nvarchar", "varchar", "nchar", "char", "sysname"
                c.Kind = If(arg = "max", K.NText, K.Str) : c.Size = Math.Max(n, 1)
            Case "ntext", "text", "xml" : c.Kind = K.NText
            Case "image" : c.Kind = K.Image
            Case "varbinary", "binary" : c.Kind = If(arg = "max", K.Image, K.Bin) : c.Size = Math.Max(n, 1)
            Case "uniqueidentifier" : c.Kind = K.Guid
        End Select
    End Sub

    ''' <summary>Sends COLMETADATA (+ TABNAME / COLINFO in browse mode), the rows and DONE; untyped columns take their type from the values.</summary>
    Private Sub SendRows(cols As List(Of Col), rows As List(Of Object()), browse As Boolean)
        For i = 0 To cols.Count - 1
            Dim c = cols(i), ix = i
            Dim vs = rows.Select(Function(x) x(ix)).Where(Function(x) x IsNot Nothing AndAlso Not TypeOf x Is DBNull).ToList()
            If vs.Count < rows.Count Then c.Nullable = True
            If c.Kind < 0 Then
                If vs.Count = 0 Then
                    c.Kind = K.I4
                ElseIf vs.All(Function(x) TypeOf x Is Long) Then
                    c.Kind = If(vs.All(Function(x) CLng(x) >= Integer.MinValue AndAlso CLng(x) <= Integer.MaxValue), K.I4, K.I8)
                ElseIf vs.All(Function(x) TypeOf x Is Long OrElse TypeOf x Is Double) Then
                    c.Kind = K.F8
                ElseIf vs.All(Function(x) TypeOf x Is String AndAlso CStr(x).Length = 23 AndAlso CStr(x)(4) = "-"c AndAlso CStr(x)(19) = "."c) Then
                    c.Kind = K.DT
                Else
                    c.Kind = If(vs.All(Function(x) TypeOf x Is Byte()), K.Bin, K.Str)
                End If
            End If
            If c.Kind = K.Str OrElse c.Kind = K.Bin Then
                Dim mx = vs.Select(Function(x) If(TypeOf x Is Byte(), CType(x, Byte()).Length, ToStr(x).Length)).DefaultIfEmpty(0).Max()
                c.Size = Math.Max(Math.Max(c.Size, mx), 1)
                If c.Kind = K.Str AndAlso c.Size > 4000 Then c.Kind = K.NText
                If c.Kind = K.Bin AndAlso c.Size > 8000 Then c.Kind = K.Image
            End If
        Next
        Out.ColMeta(cols, browse)
        For Each rw In rows
            For i = 0 To cols.Count - 1 : rw(i) = Coerce(rw(i), cols(i)) : Next
            Out.Row(cols, rw)
        Next
        Done(&HC1, rows.Count)
    End Sub

    Private Shared Function Coerce(v As Object, c As Col) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Try
            Select Case c.Kind
                Case K.I1 : Return CByte(ToLong(v))
                Case K.I2 : Return CShort(ToLong(v))
                Case K.I4 : Return CInt(ToLong(v))
                Case K.I8 : Return ToLong(v)
                Case K.Bit : Return ToDbl(v) <> 0
                Case K.F4 : Return CSng(ToDbl(v))
                Case K.F8 : Return ToDbl(v)
                ' Money and decimal values pass through Double, so digits beyond about 15
                ' significant places are lost. SQL Server keeps them exact.
                Case K.Money, K.Dec : Return CDec(ToDbl(v))
                Case K.DT : Return ToDate(v)
                Case K.Str, K.NText : Return ToStr(v)
                Case K.Guid : Return If(TypeOf v Is Byte(), New Guid(CType(v, Byte())), Guid.Parse(ToStr(v)))
                Case Else : Return If(TypeOf v Is Byte(), v, Encoding.UTF8.GetBytes(ToStr(v)))
            End Select
        Catch ex As Exception When Not TypeOf ex Is SqlError
            Throw New SqlError(245, $"Conversion failed when converting the value '{ToStr(v)}' of column '{c.Name}' to data type {c.Kind}.")
        End Try
    End Function

    ''' <summary>.NET parameter values as SQLite stores them (dates as yyyy-MM-dd HH:mm:ss.fff text, bit as 0/1).</summary>
    Private Shared Function ToSqlite(v As Object) As Object
        If TypeOf v Is Date Then Return Canon(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return CDbl(v)
        If TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer Then Return CLng(v)
        If TypeOf v Is Guid Then Return v.ToString().ToUpperInvariant()
        If TypeOf v Is TimeSpan Then Return v.ToString()
        Return If(v, DBNull.Value)
    End Function

    ' ---- translation T-SQL -> SQLite ----
    Private Shared Function Match(s As List(Of Tok), o As Integer, e As Integer) As Integer
        Dim d = 0
        For i = o To e - 1
            If s(i).IsOp("(") Then d += 1
            If s(i).IsOp(")") Then
                d -= 1
                If d = 0 Then Return i
            End If
        Next
        Throw New SqlError(102, "Incorrect syntax near '('.")
    End Function

    ''' <summary>Comma-separated ranges [start, end) of s between a and e at parenthesis depth 0.</summary>
    Private Shared Function Args(s As List(Of Tok), a As Integer, e As Integer) As List(Of (Integer, Integer))
        Dim r As New List(Of (Integer, Integer)), d = 0, st = a
        If a >= e Then Return r
        For i = a To e - 1
            If s(i).IsOp("(") Then d += 1
            If s(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso s(i).IsOp(",") Then r.Add((st, i)) : st = i + 1
        Next
        r.Add((st, e))
        Return r
    End Function

    Private Function Tr(s As List(Of Tok), Optional a As Integer = 0, Optional e As Integer = -1) As String
        If e < 0 Then e = s.Count
        Dim sb As New StringBuilder, lim As New Dictionary(Of Integer, String), depth = 0, i = a, tc As HashSet(Of String) = Nothing
        While i < e
            Dim k = s(i), nx = If(i + 1 < e, s(i + 1), Nothing), u = WU(s, i), prevU = If(i > a, WU(s, i - 1), "")
            sb.Append(" "c)
            Select Case k.Kind
                Case TK.Str : sb.Append(Lit(k.Val))
                Case TK.Num
                    If k.Val.Length > 1 AndAlso (k.Val(1) = "x"c OrElse k.Val(1) = "X"c) Then
                        Dim h = k.Val.Substring(2)
                        sb.Append("x'").Append(If(h.Length Mod 2 = 1, "0", "")).Append(h).Append("'")
                    Else
                        sb.Append(k.Val)
                    End If
                Case TK.Var : sb.Append(VarSql(k.Val))
                Case TK.Op
                    Select Case k.Val
                        Case "(" : depth += 1 : sb.Append("(")
                        Case ")"
                            If lim.ContainsKey(depth) Then sb.Append("LIMIT ").Append(lim(depth)).Append(" ") : lim.Remove(depth)
                            depth -= 1 : sb.Append(")")
                        Case "+"
                            Dim str = (i > a AndAlso s(i - 1).Kind = TK.Str) OrElse (nx IsNot Nothing AndAlso nx.Kind = TK.Str)
                            If Not str Then
                                Dim j = i + 1
                                While j + 2 < e AndAlso s(j).Id IsNot Nothing AndAlso s(j + 1).IsOp(".") : j += 2 : End While
                                Dim l = If(i > a, s(i - 1).Id, Nothing), r = If(j < e, s(j).Id, Nothing)
                                If l IsNot Nothing OrElse r IsNot Nothing Then
                                    tc = If(tc, TextCols(s))
                                    str = (l IsNot Nothing AndAlso tc.Contains(l)) OrElse (r IsNot Nothing AndAlso tc.Contains(r))
                                End If
                            End If
                            sb.Append(If(str, "||", "+"))
                        Case Else : sb.Append(k.Val)
                    End Select
                Case Else
                    If k.Kind = TK.Word AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") Then
                        Dim f = Func(u, s, i, e)
                        If f IsNot Nothing Then sb.Append(f) : Continue While
                    End If
                    ' TOP n PERCENT is read as n rows and WITH TIES is dropped. With DELETE or
                    ' UPDATE the TOP is dropped entirely, so every matching row changes, whereas
                    ' SQL Server limits how many rows are changed.
                    If u = "TOP" AndAlso nx IsNot Nothing AndAlso {"SELECT", "DISTINCT", "ALL", "DELETE", "UPDATE"}.Contains(prevU) Then
                        Dim n As String
                        If nx.IsOp("(") Then
                            Dim m = Match(s, i + 1, e)
                            n = Tr(s, i + 2, m) : i = m + 1
                        Else
                            n = nx.Val : i += 2
                        End If
                        If WU(s, i) = "PERCENT" Then i += 1
                        If WU(s, i) = "WITH" AndAlso WU(s, i + 1) = "TIES" Then i += 2
                        If prevU <> "DELETE" AndAlso prevU <> "UPDATE" Then lim(depth) = n
                        Continue While
                    End If
                    If u = "FOR" AndAlso WU(s, i + 1) = "BROWSE" Then ForBrowse = True : i += 2 : Continue While
                    ' A COLLATE clause in a query is dropped, so comparisons use the column's own
                    ' collation rather than the one named.
                    If u = "COLLATE" AndAlso nx IsNot Nothing Then i += 2 : Continue While
                    ' Table hints such as NOLOCK or INDEX(...) are removed and have no effect.
                    If u = "WITH" AndAlso nx IsNot Nothing AndAlso nx.IsOp("(") AndAlso {"NOLOCK", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "READUNCOMMITTED", "READCOMMITTED", "TABLOCK", "TABLOCKX", "XLOCK", "PAGLOCK", "INDEX", "NOWAIT"}.Contains(WU(s, i + 2)) Then
                        i = Match(s, i + 1, e) + 1 : Continue While
                    End If
                    If u = "CURRENT_TIMESTAMP" Then sb.Append(NowSql) : i += 1 : Continue While
                    If i = a AndAlso ((u = "INSERT" AndAlso WU(s, i + 1) <> "INTO") OrElse (u = "DELETE" AndAlso WU(s, i + 1) <> "FROM")) Then
                        sb.Append(k.Val).Append(If(u = "INSERT", " INTO", " FROM")) : i += 1 : Continue While
                    End If
                    If k.Kind = TK.Word AndAlso SqliteWords.Contains(u) AndAlso Not (i + 1 < e AndAlso s(i + 1).IsOp(".")) Then sb.Append(Q(k.Val)) : i += 1 : Continue While
                Dim parts As New List(Of Tok) From {k}
                    Dim j = i + 1
                    While j + 1 < e AndAlso s(j).IsOp(".")
                        If s(j + 1).IsOp(".") Then
                            parts.Add(Nothing) : j += 1
                        ElseIf s(j + 1).Kind = TK.Word OrElse s(j + 1).Kind = TK.Name Then
                            parts.Add(s(j + 1)) : j += 2
                        Else
                            Exit While
                        End If
                    End While
                    sb.Append(NameSql(parts, If(j < e, s(j), Nothing)))
                    If j + 1 < e AndAlso s(j).IsOp(".") AndAlso s(j + 1).IsOp("*") Then sb.Append(".*") : j += 2
                    i = j
                    Continue While
            End Select
            i += 1
        End While
        For Each kv In lim : sb.Append(" LIMIT ").Append(kv.Value) : Next
        Return sb.ToString()
    End Function

    ''' <summary>Text columns of the tables the statement names, so that + between them becomes ||.</summary>
    Private Function TextCols(s As List(Of Tok)) As HashSet(Of String)
        Dim r As New HashSet(Of String)(CI)
        For i = 0 To s.Count - 2
            If Not {"FROM", "JOIN", "UPDATE", "INTO"}.Contains(WU(s, i)) OrElse s(i + 1).Id Is Nothing Then Continue For
            Dim j = i + 1, parts = NameParts(s, j)
            Try
                Dim sp = If(parts.Count >= 3 AndAlso parts(parts.Count - 3) <> "", Attach(parts(parts.Count - 3)), "main")
                For Each c In ReadCols(sp, parts.Last())
                    Dim t = c.Type.ToLowerInvariant()
                    If (t.Contains("char") OrElse t.Contains("text")) AndAlso Not t.Contains("date") Then r.Add(c.Name)
                Next
            Catch ex As SqlError
            End Try
        Next
        Return r
    End Function

    Private Function VarSql(v As String) As String
        Select Case v.ToUpperInvariant()
            Case "@@IDENTITY" : Return "last_insert_rowid()"
            Case "@@ROWCOUNT" : Return "changes()"
            Case "@@TRANCOUNT" : Return TranDepth.ToString()
            ' @@ERROR always reads 0 here, whereas SQL Server gives the error number of the last
            ' statement.
            Case "@@ERROR" : Return "0"
            Case "@@SPID" : Return Spid.ToString()
            Case "@@VERSION" : Return Lit("Microsoft SQL Server stand-in (this project's stubs/SqlServer) on SQLite")
            Case "@@SERVERNAME" : Return Lit(Environment.MachineName)
        End Select
        Return v.ToLowerInvariant()
    End Function

    ''' <summary>T-SQL functions that SQLite lacks or spells otherwise; Nothing leaves the call as it is.</summary>
    Private Function Func(u As String, s As List(Of Tok), ByRef i As Integer, e As Integer) As String
        Dim m = Match(s, i + 1, e), ar = Args(s, i + 2, m), r As String = Nothing
        Dim arg = Function(n As Integer) Tr(s, ar(n).Item1, ar(n).Item2)
        Dim txt = Function(n As Integer) String.Concat(s.Skip(ar(n).Item1).Take(ar(n).Item2 - ar(n).Item1).Select(Function(x) If(x.Kind = TK.Word AndAlso x.Val.Length > 0, " " & x.Val, x.Val))).Trim()
        Select Case u
            Case "GETDATE", "SYSDATETIME" : r = NowSql
            Case "GETUTCDATE" : r = "strftime('%Y-%m-%d %H:%M:%f','now')"
            Case "CONVERT" : r = $"tsconvert({Lit(txt(0))},{arg(1)}{If(ar.Count > 2, "," & arg(2), "")})"
            Case "CAST"
                Dim asAt = -1, d = 0
                For j = i + 2 To m - 1
                    If s(j).IsOp("(") Then d += 1
                    If s(j).IsOp(")") Then d -= 1
                    If d = 0 AndAlso s(j).IsW("AS") Then asAt = j
                Next
                If asAt < 0 Then Return Nothing
                r = $"tsconvert({Lit(String.Concat(s.Skip(asAt + 1).Take(m - asAt - 1).Select(Function(x) If(x.Kind = TK.Word, " " & x.Val, x.Val))).Trim())},{Tr(s, i + 2, asAt)})"
            Case "OBJECT_ID" : r = ObjectId(s(i + 2).Val)
            ' Only DB_NAME() without an argument, and DB_ID without an argument or with a string
            ' literal, are rewritten. Other forms reach SQLite as written, while SQL Server
            ' accepts any database id or name expression.
            Case "DB_NAME" : If ar.Count = 0 Then r = Lit(CurDb)
            Case "DB_ID"
                If ar.Count = 0 Then r = Dbs.IdOf(CurDb).ToString() Else If s(i + 2).Kind = TK.Str Then r = If(Dbs.Find(s(i + 2).Val) Is Nothing, "NULL", Dbs.IdOf(Dbs.Find(s(i + 2).Val)).ToString())
            Case "DATEDIFF", "DATEADD", "DATEPART"
                r = $"{u.ToLowerInvariant()}({Lit(s(i + 2).Val)},{Tr(s, ar(1).Item1, m)})"
        End Select
        If r Is Nothing Then
            Dim rn As String = Nothing
            If Not Renames.TryGetValue(u, rn) Then Return Nothing
            r = rn & "(" & Tr(s, i + 2, m) & ")"
        End If
        i = m + 1
        Return r
    End Function

    Private Function ObjectId(name As String) As String
        Dim p = Lex(name).Where(Function(x) x.Kind = TK.Word OrElse x.Kind = TK.Name).Select(Function(x) x.Val).ToList()
        If p.Count = 0 Then Return "NULL"
        Dim pre = If(p.Count >= 3, DbPrefix(p), "")
        Return If(Scalar($"SELECT rowid FROM {pre}sqlite_master WHERE type IN ('table','view') AND name = {Lit(p.Last())} COLLATE NOCASE"), "NULL").ToString()
    End Function

    ''' <summary>A table or catalog reference: db.dbo.T becomes an attached schema, system catalogs become subqueries.</summary>
    Private Function NameSql(parts As List(Of Tok), nx As Tok) As String
        Dim n = parts.Count, last = parts(n - 1)
        If last Is Nothing Then Return ""
        Dim lu = last.Val.ToUpperInvariant(), pu = If(n > 1 AndAlso parts(n - 2) IsNot Nothing, parts(n - 2).Val.ToUpperInvariant(), "")
        Dim cat As String = Nothing
        If {"SYSOBJECTS", "SYSCOLUMNS", "SYSDATABASES"}.Contains(lu) AndAlso (n = 1 OrElse pu = "" OrElse pu = "DBO" OrElse pu = "SYS") Then cat = lu
        If pu = "INFORMATION_SCHEMA" AndAlso (lu = "TABLES" OrElse lu = "COLUMNS") Then cat = lu
        If pu = "SYS" AndAlso (lu = "DATABASES" OrElse lu = "MASTER_FILES") Then cat = lu
        If cat IsNot Nothing Then
            Dim db = If(n >= 3 AndAlso parts(n - 3) IsNot Nothing, parts(n - 3).Val, CurDb)
            Dim aliased = nx IsNot Nothing AndAlso (nx.Kind = TK.Name OrElse (nx.Kind = TK.Word AndAlso Not NotAlias.Contains(nx.Val) AndAlso Not StartWords.Contains(nx.Val)))
            Return Catalog(cat, db) & If(aliased, "", " AS " & Q(last.Val))
        End If
        If n = 1 Then Return If(last.Kind = TK.Name, Q(last.Val), last.Val)
        If n >= 3 Then Return If(parts(n - 3) Is Nothing, "", Prefix(parts(n - 3).Val)) & Q(last.Val)
        If pu = "DBO" Then Return Q(last.Val)
        Return Q(parts(0).Val) & "." & Q(last.Val)
    End Function

    Private Function Catalog(cat As String, db As String) As String
        If cat = "SYSDATABASES" OrElse cat = "DATABASES" OrElse cat = "MASTER_FILES" Then
            Dim v = "(VALUES " & String.Join(",", Dbs.Names().Select(Function(x)
                                                                        Dim f = Dbs.NewPath(x)
                                                                        Return $"({Lit(x)},{Dbs.IdOf(x)},{Lit(f)},{(New FileInfo(f).Length + 8191) \ 8192},{If(Dbs.IsOffline(x), 6, 0)})"
                                                                    End Function)) & ")"
            If cat = "SYSDATABASES" Then Return $"(SELECT column1 COLLATE CI AS name, column2 AS dbid, column3 AS filename, 0 AS status FROM {v})"
            If cat = "DATABASES" Then Return $"(SELECT column1 COLLATE CI AS name, column2 AS database_id, column5 AS state, CASE column5 WHEN 0 THEN 'ONLINE' ELSE 'OFFLINE' END AS state_desc FROM {v})"
            ' Each database gets a single file row (file_id 1, type 0), while SQL Server also
            ' lists the log file.
            Return $"(SELECT column2 AS database_id, 1 AS file_id, 0 AS type, column1 COLLATE CI AS name, column3 AS physical_name, column4 AS size FROM {v})"
        End If
        Dim sp = If(CI.Equals(db, CurDb), "main", Attach(db)), dbn = If(sp = "main", CurDb, sp)
        Dim objs = $"{Q(sp)}.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!'"
        Dim ty = "CASE type WHEN 'view' THEN 'V' ELSE 'U' END COLLATE CI"
        Select Case cat
            ' Only tables and views are listed, typed U or V, with uid 1 and parent_obj 0. SQL
            ' Server's sysobjects also holds procedures, constraints and other objects.
            Case "SYSOBJECTS" : Return $"(SELECT name COLLATE CI AS name, rowid AS id, {ty} AS xtype, {ty} AS type, 1 AS uid, 0 AS parent_obj FROM {objs})"
            ' Every table is reported in schema dbo, since SQLite has no schemas inside one
            ' database file.
            Case "TABLES" : Return $"(SELECT {Lit(dbn)} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE CI AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM {objs})"
        End Select
        Dim from = $"FROM {Q(sp)}.sqlite_master m JOIN pragma_table_info(m.name, {Lit(sp)}) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite!_%' ESCAPE '!'"
        If cat = "SYSCOLUMNS" Then Return $"(SELECT m.rowid AS id, p.name COLLATE CI AS name, p.cid + 1 AS colid, typebase(p.type) AS type_name, typelen(p.type) AS length, CASE WHEN p.""notnull"" OR p.pk THEN 0 ELSE 1 END AS isnullable {from})"
        Return $"(SELECT {Lit(dbn)} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE CI AS TABLE_NAME, p.name COLLATE CI AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.""notnull"" OR p.pk THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, typebase(p.type) AS DATA_TYPE, typelen(p.type) AS CHARACTER_MAXIMUM_LENGTH {from})"
    End Function

    ' ---- databases ----
    Private Sub OpenMain(name As String)
        Dim n = Dbs.Find(name)
        If n Is Nothing Then Throw New SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.")
        If Dbs.IsOffline(n) Then Throw New SqlError(942, $"Database '{n}' cannot be opened because it is offline.")
        Dim c = Dbs.Open(Dbs.NewPath(n))
        Cn?.Dispose()
        Cn = c : CurDb = n : MainGen = Dbs.GenOf(n) : TranDepth = 0
        Attached.Clear()
    End Sub

    Private Sub UseDb(name As String)
        Dim old = CurDb
        If Cn IsNot Nothing AndAlso Dbs.GenOf(CurDb) = MainGen AndAlso CI.Equals(Dbs.Find(name), CurDb) Then Return
        If TranDepth > 0 Then Throw New SqlError(3902, "USE of another database inside a transaction is not supported by this server.")
        OpenMain(name)
        Out.EnvStr(1, CurDb, old)
        Out.Msg(False, 5701, 0, $"Changed database context to '{CurDb}'.", 1)
    End Sub

    ''' <summary>Reopens files that another statement dropped, restored or took offline.</summary>
    Private Sub RefreshStale()
        If Cn Is Nothing OrElse Dbs.GenOf(CurDb) <> MainGen Then
            Try
                OpenMain(CurDb)
            Catch ex As SqlError
                ' the database is gone or offline: every statement fails until it is back
                Cn?.Dispose()
                Cn = Nothing : TranDepth = 0
                Throw
            End Try
        End If
        For Each a In Attached.Where(Function(x) Dbs.GenOf(x.Key) <> x.Value).Select(Function(x) x.Key).ToList()
            Try : Exec("DETACH " & Q(a)) : Catch : End Try
            Attached.Remove(a)
        Next
    End Sub

    ''' <summary>Attaches database db to this connection; returns its schema name.</summary>
    Private Function Attach(db As String) As String
        Dim n = Dbs.Find(db)
        If n Is Nothing Then Throw New SqlError(911, $"Database '{db}' does not exist. Make sure that the name is entered correctly.")
        If CI.Equals(n, CurDb) Then Return "main"
        If Attached.ContainsKey(n) Then Return n
        If Dbs.IsOffline(n) Then Throw New SqlError(942, $"Database '{n}' cannot be opened because it is offline.")
        If Attached.Count >= 9 AndAlso TranDepth = 0 Then
            For Each a In Attached.Keys.ToList() : Exec("DETACH " & Q(a)) : Attached.Remove(a) : Next
        End If
        Exec($"ATTACH DATABASE {Lit(Dbs.NewPath(n))} AS {Q(n)}")
        Attached(n) = Dbs.GenOf(n)
        Return n
    End Function

    Private Function Prefix(db As String) As String
        Return If(CI.Equals(db, CurDb), "", Q(Attach(db)) & ".")
    End Function

    Private Function DbPrefix(parts As List(Of String)) As String
        Return If(parts.Count >= 3 AndAlso parts(parts.Count - 3) <> "", Prefix(parts(parts.Count - 3)), "")
    End Function

    ''' <summary>Reads a dotted name at s(i) (db.dbo.T, db..T, [T]); empty parts stay "".</summary>
    Private Shared Function NameParts(s As List(Of Tok), ByRef i As Integer) As List(Of String)
        Dim r As New List(Of String)
        If i >= s.Count OrElse s(i).Id Is Nothing Then Throw New SqlError(102, $"Incorrect syntax near '{If(i < s.Count, s(i).Val, "")}'.")
        r.Add(s(i).Id) : i += 1
        While i < s.Count AndAlso s(i).IsOp(".")
            i += 1
            If i < s.Count AndAlso s(i).Id IsNot Nothing Then r.Add(s(i).Id) : i += 1 Else r.Add("")
        End While
        Return r
    End Function

    Private Sub CreateDb(s As List(Of Tok))
        Dim name = s(2).Id
        If String.IsNullOrWhiteSpace(name) OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Throw New SqlError(102, $"Incorrect syntax near '{s(2).Val}'.")
        If Dbs.Find(name) IsNot Nothing Then Throw New SqlError(1801, $"Database '{name}' already exists. Choose a different database name.")
        Dim target = Dbs.NewPath(name)
        ' FOR ATTACH moves a file that is already in the data folder to the database's own path,
        ' or copies one from elsewhere, and uses only the first FILENAME. SQL Server attaches the
        ' named files where they are.
        If s.Any(Function(x) x.IsW("ATTACH")) Then
            Dim fi = s.FindIndex(Function(x) x.IsW("FILENAME")), given = If(fi > 0 AndAlso fi + 2 < s.Count, s(fi + 2).Val, "")
            Dim src = If(File.Exists(given), given, Path.Combine(Dbs.Dir, given.Split("\"c, "/"c).Last()))
            If Not File.Exists(src) Then Throw New SqlError(5120, $"Unable to open the physical file ""{given}"". Operating system error 2: ""2(The system cannot find the file specified.)"".")
            If CI.Equals(Path.GetDirectoryName(Path.GetFullPath(src)), Dbs.Dir) Then File.Move(src, target) Else File.Copy(src, target)
        Else
            ' File, size and collation options of CREATE DATABASE are all ignored here.
            Using c = Dbs.Open(target, True), cm = c.CreateCommand()
                cm.CommandText = "PRAGMA user_version = 1"
                cm.ExecuteNonQuery()
            End Using
        End If
        Dbs.Bump(name)
    End Sub

    Private Sub DropDb(s As List(Of Tok))
        Dim i = 2, ifExists = WU(s, 2) = "IF"
        If ifExists Then i = 4
        For Each a In Args(s, i, s.Count)
            Dim name = s(a.Item1).Id, n = Dbs.Find(name)
            If n Is Nothing Then
                If ifExists Then Continue For
                Throw New SqlError(3701, $"Cannot drop the database '{name}', because it does not exist or you do not have permission.")
            End If
            If CI.Equals(n, "master") Then Throw New SqlError(3708, "Cannot drop the database 'master' because it is a system database.")
            If CI.Equals(n, CurDb) Then Throw New SqlError(3702, $"Cannot drop database ""{n}"" because it is currently in use.")
            If Attached.Remove(n) Then Exec("DETACH " & Q(n))
            Dim f = Dbs.NewPath(n)
            File.Delete(f) : File.Delete(f & "-journal")
            SyncLock Dbs.Lk : Dbs.Offline.Remove(n) : End SyncLock
            Dbs.Bump(n)
        Next
    End Sub

    Private Sub AlterDb(s As List(Of Tok))
        Dim n = Dbs.Find(s(2).Id)
        If n Is Nothing Then Throw New SqlError(5011, $"User does not have permission to alter database '{s(2).Val}', the database does not exist, or the database is not in a state that allows access checks.")
        ' Only MODIFY NAME and SET OFFLINE / ONLINE act. Any other ALTER DATABASE form completes
        ' without error and changes nothing.
        If WU(s, 3) = "MODIFY" AndAlso WU(s, 4) = "NAME" AndAlso s.Count > 6 Then
            If CI.Equals(n, CurDb) OrElse Attached.ContainsKey(n) Then Throw New SqlError(5030, "The database could not be exclusively locked to perform the operation.")
            File.Move(Dbs.NewPath(n), Dbs.NewPath(s(6).Id))
            Dbs.Bump(n)
        ElseIf WU(s, 3) = "SET" AndAlso (WU(s, 4) = "OFFLINE" OrElse WU(s, 4) = "ONLINE") Then
            SyncLock Dbs.Lk
                If WU(s, 4) = "OFFLINE" Then Dbs.Offline.Add(n) Else Dbs.Offline.Remove(n)
            End SyncLock
            Dbs.Bump(n)
        End If
        Done(0)
    End Sub

    Private Sub BackupRestore(backup As Boolean, s As List(Of Tok))
        If WU(s, 1) <> "DATABASE" Then Throw New SqlError(102, $"Incorrect syntax near '{If(s.Count > 1, s(1).Val, "")}'.")
        Dim name = s(2).Id, di = s.FindIndex(Function(x) x.IsW("DISK"))
        If di < 0 OrElse di + 2 >= s.Count OrElse s(di + 2).Kind <> TK.Str Then Throw New SqlError(102, "Incorrect syntax near 'DISK'.")
        Dim file = Path.GetFullPath(s(di + 2).Val), n = Dbs.Find(name)
        If backup Then
            If n Is Nothing Then Throw New SqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.")
            If Not Directory.Exists(Path.GetDirectoryName(file)) Then Throw New SqlError(3201, $"Cannot open backup device '{s(di + 2).Val}'. Operating system error 3(The system cannot find the path specified.).")
            ' BACKUP always replaces an existing file with a SQLite copy of the database. SQL
            ' Server instead writes its own backup format and by default appends to the device.
            IO.File.Delete(file)
            Using c = Dbs.Open(Dbs.NewPath(n)), cm = c.CreateCommand()
                cm.CommandText = "VACUUM INTO " & Lit(file)
                cm.ExecuteNonQuery()
            End Using
        Else
            If Not IO.File.Exists(file) Then Throw New SqlError(3201, $"Cannot open backup device '{s(di + 2).Val}'. Operating system error 2(The system cannot find the file specified.).")
            Dim head(15) As Byte
            Using f = IO.File.OpenRead(file) : f.ReadAtLeast(head, 16, False) : End Using
            ' RESTORE accepts only SQLite database files, so a backup made by SQL Server is
            ' refused here with error 3241.
            If Encoding.ASCII.GetString(head) <> "SQLite format 3" & ChrW(0) Then Throw New SqlError(3241, $"The media family on device '{s(di + 2).Val}' is incorrectly formed. SQL Server cannot process this media family.")
            n = If(n, name)
            If Attached.Remove(n) Then Exec("DETACH " & Q(n))
            Dim target = Dbs.NewPath(n)
            IO.File.Copy(file, target & ".restoring", True)
            IO.File.Move(target & ".restoring", target, True)
            IO.File.Delete(target & "-journal")
            SyncLock Dbs.Lk : Dbs.Offline.Remove(n) : End SyncLock
            Dbs.Bump(n)
        End If
        Dim pages = (New FileInfo(If(backup, file, Dbs.NewPath(n))).Length + 8191) \ 8192
        ' The reported time is fixed text, not a measured duration.
        Out.Msg(False, 3014, 0, $"{If(backup, "BACKUP", "RESTORE")} DATABASE successfully processed {pages} pages in 0.010 seconds.", 1)
        Done(0)
    End Sub

    ' ---- tables ----
    Private Sub Create(s As List(Of Tok), w1 As String)
        If w1 = "DATABASE" Then
            CreateDb(s)
        ElseIf w1 = "TABLE" Then
            CreateTable(s)
        Else
            Exec(Tr(s.Where(Function(x) Not (x.IsW("CLUSTERED") OrElse x.IsW("NONCLUSTERED"))).ToList()))
        End If
        Done(0)
    End Sub

    Private Sub Drop(s As List(Of Tok), w1 As String)
        If w1 = "DATABASE" Then
            DropDb(s)
        ElseIf w1 = "TABLE" Then
            Dim i = If(WU(s, 2) = "IF", 4, 2)
            For Each a In Args(s, i, s.Count)
                Exec("DROP TABLE " & If(i = 4, "IF EXISTS ", "") & Tr(s, a.Item1, a.Item2))
            Next
        Else
            Exec(Tr(s))
        End If
        Done(0)
    End Sub

    Private Sub CreateTable(s As List(Of Tok))
        Dim i = 2, parts = NameParts(s, i), tbl = parts.Last(), pre = DbPrefix(parts)
        If i >= s.Count OrElse Not s(i).IsOp("(") Then Throw New SqlError(102, $"Incorrect syntax near '{tbl}'.")
        Dim m = Match(s, i, s.Count), cols As New List(Of ColDef), pk As List(Of String) = Nothing, uniques As New List(Of List(Of String))
        For Each a In Args(s, i + 1, m)
            Dim el = s.GetRange(a.Item1, a.Item2 - a.Item1), j = If(WU(el, 0) = "CONSTRAINT", 2, 0)
            Select Case WU(el, j)
                Case "PRIMARY" : pk = ColList(el, j)
                Case "UNIQUE" : uniques.Add(ColList(el, j))
                ' FOREIGN KEY, CHECK and INDEX table elements are skipped, so those constraints
                ' are never created or enforced.
                Case "FOREIGN", "CHECK", "INDEX"
                Case Else
                    Dim c = ParseCol(el)
                    If c.Pk Then pk = New List(Of String) From {c.Name}
                    cols.Add(c)
            End Select
        Next
        Exec($"CREATE TABLE {pre}{Q(tbl)} ({TableBody(cols, pk, uniques)})")
        Dim idc = cols.FirstOrDefault(Function(c) c.Identity)
        If idc IsNot Nothing AndAlso idc.Seed <> 1 Then Exec($"INSERT INTO {pre}sqlite_sequence (name, seq) VALUES ({Lit(tbl)}, {idc.Seed - 1})")
    End Sub

    Private Shared Function ColList(el As List(Of Tok), j As Integer) As List(Of String)
        Dim o = el.FindIndex(j, Function(x) x.IsOp("("))
        If o < 0 Then Throw New SqlError(102, "Incorrect syntax near 'KEY'.")
        Dim m = Match(el, o, el.Count)
        Return el.GetRange(o + 1, m - o - 1).Where(Function(x) x.Id IsNot Nothing AndAlso Not x.IsW("ASC") AndAlso Not x.IsW("DESC")).Select(Function(x) x.Val).ToList()
    End Function

    ''' <summary>A column definition: name type[(n)] [IDENTITY[(seed,inc)]] [NULL | NOT NULL] [DEFAULT x] [PRIMARY KEY] ...</summary>
    Private Function ParseCol(el As List(Of Tok)) As ColDef
        Dim c As New ColDef With {.Name = el(0).Id}, j = 1, ty As New StringBuilder
        If c.Name Is Nothing Then Throw New SqlError(102, $"Incorrect syntax near '{el(0).Val}'.")
        While j < el.Count AndAlso el(j).Id IsNot Nothing AndAlso Not ColWords.Contains(el(j).Val)
            ty.Append(If(ty.Length > 0, " ", "")).Append(el(j).Val) : j += 1
        End While
        If j < el.Count AndAlso el(j).IsOp("(") Then
            Dim m = Match(el, j, el.Count)
            ty.Append("(").Append(String.Concat(el.Skip(j + 1).Take(m - j - 1).Select(Function(x) x.Val))).Append(")")
            j = m + 1
        End If
        c.Type = ty.ToString()
        If c.Type = "" Then Throw New SqlError(173, $"The definition for column '{c.Name}' must include a data type.")
        If c.Type.Equals("integer", StringComparison.OrdinalIgnoreCase) Then c.Type = "int"
        While j < el.Count
            Dim u = WU(el, j)
            j += 1
            Select Case u
                Case "IDENTITY"
                    c.Identity = True
                    If j < el.Count AndAlso el(j).IsOp("(") Then
                        ' Only the seed is read. The increment is ignored, and values rise through
                        ' SQLite's AUTOINCREMENT.
                        c.Seed = ToLong(el(j + 1).Val) : j = Match(el, j, el.Count) + 1
                    End If
                Case "NOT" : c.NotNull = WU(el, j) = "NULL" : j += 1
                Case "PRIMARY" : c.Pk = True : j += 1
                Case "UNIQUE" : c.Unique = True
                Case "NULL", "CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "SPARSE", "ASC", "DESC"
                Case "CONSTRAINT", "COLLATE" : j += 1
                ' A column CHECK clause is skipped, and REFERENCES ends the definition, so neither
                ' constraint is created, unlike SQL Server.
                Case "CHECK" : j = Match(el, j, el.Count) + 1
                Case "DEFAULT"
                    Dim st = j, d = 0
                    Do While j < el.Count
                        If el(j).IsOp("(") Then d += 1
                        If el(j).IsOp(")") Then d -= 1
                        j += 1
                        If d = 0 AndAlso j < el.Count AndAlso ColWords.Contains(WU(el, j)) AndAlso Not (el(j).IsOp("(")) Then Exit Do
                    Loop
                    c.Def = Tr(el, st, j)
                Case "REFERENCES", "FOREIGN" : j = el.Count
                Case Else : Throw New SqlError(102, $"Incorrect syntax near '{el(j - 1).Val}'.")
            End Select
        End While
        Return c
    End Function

    Private Shared Function TableBody(cols As List(Of ColDef), pk As List(Of String), uniques As List(Of List(Of String))) As String
        Dim idc = cols.FirstOrDefault(Function(c) c.Identity)
        For Each c In cols
            If pk IsNot Nothing AndAlso pk.Contains(c.Name, CI) Then c.NotNull = True
        Next
        Dim defs = cols.Select(Function(c) ColSql(c, c Is idc)).ToList()
        If pk IsNot Nothing Then
            If idc Is Nothing Then
                defs.Add("PRIMARY KEY (" & String.Join(",", pk.Select(AddressOf Q)) & ")")
            ElseIf Not (pk.Count = 1 AndAlso CI.Equals(pk(0), idc.Name)) Then
                ' The identity column must become SQLite's integer primary key, so any other
                ' declared primary key is kept only as a UNIQUE constraint. In SQL Server the
                ' identity column need not be the key.
                uniques.Add(pk)
            End If
        End If
        For Each u In uniques : defs.Add("UNIQUE (" & String.Join(",", u.Select(AddressOf Q)) & ")") : Next
        Return String.Join(", ", defs)
    End Function

    ''' <summary>SQLite column: the T-SQL type name is kept as declared type; text compares case-insensitively, dates as dates.</summary>
    Private Shared Function ColSql(c As ColDef, ident As Boolean) As String
        If ident Then Return Q(c.Name) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim lt = c.Type.ToLowerInvariant(), ty = c.Type
        Dim coll = If(lt.Contains("char") OrElse lt.Contains("text") OrElse lt = "sysname", " COLLATE CI", "")
        If lt.Contains("date") Then
            ' " text" gives date columns TEXT affinity, so '20240104' is not compared as a number
            coll = " COLLATE DT"
            If Not lt.EndsWith(" text") Then ty &= " text"
        End If
        Return Q(c.Name) & " " & ty & If(c.NotNull, " NOT NULL", "") & If(c.Def IsNot Nothing, " DEFAULT (" & c.Def & ")", "") & coll & If(c.Unique, " UNIQUE", "")
    End Function

    Private Function ReadCols(sp As String, tbl As String) As List(Of ColDef)
        Dim r As New List(Of ColDef)
        Using c = Cn.CreateCommand()
            c.CommandText = $"PRAGMA {Q(sp)}.table_info({Q(tbl)})"
            Using rd = c.ExecuteReader()
                While rd.Read()
                    Dim cd As New ColDef With {.Name = rd.GetString(1), .Type = rd.GetString(2), .NotNull = rd.GetInt64(3) <> 0,
                        .Def = If(rd.IsDBNull(4), Nothing, rd.GetString(4)), .Pk = rd.GetInt64(5) <> 0}
                    cd.Identity = cd.Pk AndAlso CI.Equals(cd.Type, "INTEGER")
                    r.Add(cd)
                End While
            End Using
        End Using
        If r.Count = 0 Then Throw New SqlError(4902, $"Cannot find the object ""{tbl}"" because it does not exist or you do not have permissions.")
        Return r
    End Function

    Private Sub AlterTable(s As List(Of Tok))
        If WU(s, 1) <> "TABLE" Then Throw New SqlError(102, $"Incorrect syntax near '{If(s.Count > 1, s(1).Val, "ALTER")}'.")
        Dim i = 2, parts = NameParts(s, i), tbl = parts.Last()
        Dim sp = If(parts.Count >= 3 AndAlso parts(parts.Count - 3) <> "", Attach(parts(parts.Count - 3)), "main"), pre = Q(sp) & "."
        Dim cols = ReadCols(sp, tbl), op = WU(s, i)
        i += 1
        If WU(s, i) = "COLUMN" Then i += 1
        Dim pkOf = Function(l As List(Of ColDef)) l.Where(Function(c) c.Pk).Select(Function(c) c.Name).ToList()
        Select Case op
            Case "ADD"
                Dim j = If(WU(s, i) = "CONSTRAINT", i + 2, i)
                If WU(s, j) = "PRIMARY" Then
                    Dim lst = ColList(s, j), cur = pkOf(cols)
                    If cur.Count > 0 AndAlso Not (cur.Count = 1 AndAlso lst.Count = 1 AndAlso CI.Equals(cur(0), lst(0))) Then
                        Throw New SqlError(1779, $"Table '{tbl}' already has a primary key defined on it.")
                    End If
                    If cur.Count = 0 Then Rebuild(sp, tbl, cols, lst)
                ElseIf WU(s, j) = "UNIQUE" Then
                    Dim lst = ColList(s, j)
                    ' The constraint name is not kept. The unique index is named after the table
                    ' and its columns instead.
                    Exec($"CREATE UNIQUE INDEX {pre}{Q(tbl & "_" & String.Join("_", lst))} ON {Q(tbl)} ({String.Join(",", lst.Select(AddressOf Q))})")
                Else
                    Dim news = Args(s, i, s.Count).Select(Function(a) ParseCol(s.GetRange(a.Item1, a.Item2 - a.Item1))).ToList()
                    If news.Any(Function(c) c.Identity OrElse c.Pk OrElse c.Unique) Then
                        cols.AddRange(news)
                        Rebuild(sp, tbl, cols, pkOf(cols))
                    Else
                        For Each c In news : Exec($"ALTER TABLE {pre}{Q(tbl)} ADD COLUMN {ColSql(c, False)}") : Next
                    End If
                End If
            Case "ALTER"
                Dim nc = ParseCol(s.GetRange(i, s.Count - i))
                Dim old = cols.FirstOrDefault(Function(c) CI.Equals(c.Name, nc.Name))
                If old Is Nothing Then Throw New SqlError(4924, $"ALTER TABLE ALTER COLUMN failed because column '{nc.Name}' does not exist in table '{tbl}'.")
                If Not old.Identity Then old.Type = nc.Type : old.NotNull = nc.NotNull
                Rebuild(sp, tbl, cols, pkOf(cols))
            Case "DROP"
                ' Only DROP COLUMN acts. DROP CONSTRAINT completes without error and leaves the
                ' table unchanged.
                If WU(s, i - 1) = "COLUMN" Then
                    For Each a In Args(s, i, s.Count) : Exec($"ALTER TABLE {pre}{Q(tbl)} DROP COLUMN {Q(s(a.Item1).Id)}") : Next
                End If
            Case Else
                Throw New SqlError(102, $"Incorrect syntax near '{If(i - 1 < s.Count, s(i - 1).Val, tbl)}'.")
        End Select
        Done(0)
    End Sub

    ''' <summary>Recreates a table with new column definitions, copying the rows (SQLite cannot alter columns in place).</summary>
    Private Sub Rebuild(sp As String, tbl As String, cols As List(Of ColDef), pk As List(Of String))
        Dim pre = Q(sp) & ".", tmp = tbl & "__rebuild"
        Dim oldNames = ReadCols(sp, tbl).Select(Function(c) c.Name).ToList()
        Dim common = String.Join(",", cols.Where(Function(c) oldNames.Contains(c.Name, CI)).Select(Function(c) Q(c.Name)))
        Exec("SAVEPOINT rebuild")
        Try
            Exec($"CREATE TABLE {pre}{Q(tmp)} ({TableBody(cols, If(pk.Count > 0, pk, Nothing), New List(Of List(Of String)))})")
            Exec($"INSERT INTO {pre}{Q(tmp)} ({common}) SELECT {common} FROM {pre}{Q(tbl)}")
            Exec($"DROP TABLE {pre}{Q(tbl)}")
            Exec($"ALTER TABLE {pre}{Q(tmp)} RENAME TO {Q(tbl)}")
            Exec("RELEASE rebuild")
        Catch
            Exec("ROLLBACK TO rebuild") : Exec("RELEASE rebuild")
            Throw
        End Try
    End Sub

    ' ---- SET, EXEC and procedures ----
    Private Sub DoSet(s As List(Of Tok), w1 As String)
        Dim onOff = WU(s, s.Count - 1) = "ON"
        ' Only FMTONLY, NO_BROWSETABLE and NOCOUNT take effect; any other SET option is accepted
        ' and ignored. SET @variable fails with error 137, since DECLARE is refused.
        Select Case w1
            Case "FMTONLY" : FmtOnly = onOff
            Case "NO_BROWSETABLE" : Browse = onOff
            Case "NOCOUNT" : NoCount = onOff
            Case "" : If s.Count > 1 AndAlso s(1).Kind = TK.Var Then Throw New SqlError(137, $"Must declare the scalar variable ""{s(1).Val}"".")
        End Select
    End Sub

    Private Function ParamVal(name As String) As Object
        Dim v As Object = Nothing
        If Params.TryGetValue(name.ToLowerInvariant(), v) Then Return v
        Throw New SqlError(137, $"Must declare the scalar variable ""{name}"".")
    End Function

    Private Sub DoExec(s As List(Of Tok))
        If s.Count > 1 AndAlso s(1).IsOp("(") Then
            Dim m = Match(s, 1, s.Count)
            RunText(String.Concat(s.Skip(2).Take(m - 2).Where(Function(x) Not x.IsOp("+")).Select(Function(x) If(x.Kind = TK.Var, ToStr(ParamVal(x.Val)), x.Val))))
            Return
        End If
        Dim i = 1, parts = NameParts(s, i), lst As New List(Of KeyValuePair(Of String, Object))
        For Each a In Args(s, i, s.Count)
            Dim j = a.Item1, nm As String = Nothing
            If a.Item2 - j >= 3 AndAlso s(j).Kind = TK.Var AndAlso s(j + 1).IsOp("=") Then nm = s(j).Val : j += 2
            Dim t = s(j), v As Object = t.Val
            If t.Kind = TK.Var Then v = ParamVal(t.Val)
            If t.IsW("NULL") Then v = DBNull.Value
            If t.Kind = TK.Num Then v = If(t.Val.Contains("."c), CObj(ToDbl(t.Val)), ToLong(t.Val))
            lst.Add(New KeyValuePair(Of String, Object)(nm, v))
        Next
        ExecProc(parts.Last(), lst)
    End Sub

    Private Sub ExecProc(name As String, args As List(Of KeyValuePair(Of String, Object)))
        Dim a = Function(i As Integer) If(i < args.Count, args(i).Value, Nothing)
        RefreshStale()
        Dim proc = name.Split("."c).Last().Trim("["c, "]"c).ToLowerInvariant()
        ' Only these five procedure names run. Any other procedure name gives error 2812.
        Select Case proc
            Case "sp_executesql"
                Dim saved = Params
                Params = New Dictionary(Of String, Object)(saved)
                For Each kv In args.Skip(2)
                    If Not String.IsNullOrEmpty(kv.Key) Then Params(kv.Key.ToLowerInvariant()) = kv.Value
                Next
                Try
                    RunText(ToStr(a(0)))
                Finally
                    Params = saved
                End Try
            Case "sp_rename"
                Dim p = Lex(ToStr(a(0))).Where(Function(x) x.Id IsNot Nothing).Select(Function(x) x.Val).ToList(), nw = ToStr(a(1))
                If a(2) IsNot Nothing AndAlso ToStr(a(2)).Equals("COLUMN", StringComparison.OrdinalIgnoreCase) AndAlso p.Count >= 2 Then
                    ' Names are used without any database part, so only objects of the current
                    ' database are renamed. Any @objtype other than COLUMN is handled as a table
                    ' rename.
                    Exec($"ALTER TABLE {Q(p(p.Count - 2))} RENAME COLUMN {Q(p.Last())} TO {Q(nw)}")
                Else
                    If ToLong(Scalar($"SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = {Lit(p.Last())} COLLATE NOCASE")) = 0 Then
                        Throw New SqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (object) is wrong.")
                    End If
                    Exec($"ALTER TABLE {Q(p.Last())} RENAME TO {Q(nw)}")
                End If
                Out.Msg(False, 15477, 10, "Caution: Changing any part of an object name could break scripts and stored procedures.", 1)
            Case "sp_detach_db"
                Dim n = Dbs.Find(ToStr(a(0)))
                If n Is Nothing Then Throw New SqlError(15010, $"The database '{ToStr(a(0))}' does not exist. Supply a valid database name.")
                If CI.Equals(n, CurDb) Then Throw New SqlError(3703, $"Cannot detach the database '{n}' because it is currently in use.")
                If Attached.Remove(n) Then Exec("DETACH " & Q(n))
                ' Detaching renames the database file to name.mdf in the data folder, replacing
                ' any file of that name. SQL Server leaves the files where they are.
                File.Move(Dbs.NewPath(n), Path.Combine(Dbs.Dir, n & ".mdf"), True)
                Dbs.Bump(n)
            Case "sp_spaceused"
                Dim mb = New FileInfo(Dbs.NewPath(CurDb)).Length / 1048576.0
                Dim cols = {"database_name", "database_size", "unallocated space"}.Select(Function(x) New Col With {.Name = x, .Kind = K.Str, .Size = 128}).ToList()
                ' Sends one result set with unallocated space fixed at 0.00 MB. SQL Server's
                ' sp_spaceused also returns a second result set with reserved, data, index and
                ' unused sizes.
                SendRows(cols, New List(Of Object()) From {New Object() {CurDb, mb.ToString("0.00", Inv) & " MB", "0.00 MB"}}, False)
            Case "sp_columns_managed"
                ' SqlConnection.GetSchema("Columns"): catalog, owner, table and column, NULL for any.
                Dim saved = Params
                Params = New Dictionary(Of String, Object)(saved)
                For i = 0 To 3 : Params("@r" & i) = If(a(i), DBNull.Value) : Next
                Try
                    RunText("SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE (TABLE_CATALOG = @r0 OR @r0 IS NULL) AND (TABLE_SCHEMA = @r1 OR @r1 IS NULL) AND (TABLE_NAME = @r2 OR @r2 IS NULL) AND (COLUMN_NAME = @r3 OR @r3 IS NULL) ORDER BY TABLE_NAME, ORDINAL_POSITION")
                Finally
                    Params = saved
                End Try
            Case Else
                Throw New SqlError(2812, $"Could not find stored procedure '{name}'.")
        End Select
    End Sub
End Class
