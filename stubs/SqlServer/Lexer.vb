' SQL Server stand-in written for this project (stubs/SqlServer): T-SQL tokens.
Imports System.Text

Public Enum TK
    Word
    Name
    Str
    Num
    Var
    Op
End Enum

Public Class Tok
    Public Kind As TK, Val As String
    Sub New(k As TK, v As String)
        Kind = k : Val = v
    End Sub
    Function IsW(w As String) As Boolean
        Return Kind = TK.Word AndAlso String.Equals(Val, w, StringComparison.OrdinalIgnoreCase)
    End Function
    Function IsOp(o As String) As Boolean
        Return Kind = TK.Op AndAlso Val = o
    End Function
    ''' <summary>Identifier text of a word or [bracketed] / "quoted" name.</summary>
    Function Id() As String
        Return If(Kind = TK.Word OrElse Kind = TK.Name, Val, Nothing)
    End Function
End Class

Public Module Lexer
    Function Lex(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = s.Length
        While i < n
            Dim c = s(i), nx = If(i + 1 < n, s(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso s(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim depth = 0
                Do
                    If i + 1 < n AndAlso s(i) = "/"c AndAlso s(i + 1) = "*"c Then
                        depth += 1 : i += 2
                    ElseIf i + 1 < n AndAlso s(i) = "*"c AndAlso s(i + 1) = "/"c Then
                        depth -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While depth > 0 AndAlso i < n
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                r.Add(New Tok(TK.Str, Quoted(s, i, "'"c)))
            ElseIf c = "["c Then
                r.Add(New Tok(TK.Name, Quoted(s, i, "]"c)))
            ElseIf c = """"c Then
                r.Add(New Tok(TK.Name, Quoted(s, i, """"c)))
            ElseIf c = "@"c Then
                Dim st = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".Contains(s(i))) : i += 1 : End While
                r.Add(New Tok(TK.Var, s.Substring(st, i - st)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim st = i
                If c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(s(i)) : i += 1 : End While
                Else
                    While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) Then
                        i += 1
                        If i < n AndAlso (s(i) = "+"c OrElse s(i) = "-"c) Then i += 1
                        While i < n AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                    End If
                End If
                r.Add(New Tok(TK.Num, s.Substring(st, i - st)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim st = i
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse "_@#$".Contains(s(i))) : i += 1 : End While
                r.Add(New Tok(TK.Word, s.Substring(st, i - st)))
            Else
                ' Only these six pairs become one token, so compound operators such as += or -=
                ' come out as two single-character tokens here, while T-SQL reads each as one
                ' operator.
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                If {"<=", ">=", "<>", "!=", "!<", "!>"}.Contains(two) Then
                    r.Add(New Tok(TK.Op, two)) : i += 2
                Else
                    r.Add(New Tok(TK.Op, c.ToString())) : i += 1
                End If
            End If
        End While
        Return r
    End Function

    ''' <summary>Reads a quoted run starting at s(i) (the opening quote); a doubled closing quote stands for one.</summary>
    Private Function Quoted(s As String, ByRef i As Integer, close As Char) As String
        Dim sb As New StringBuilder
        i += 1
        While i < s.Length
            If s(i) = close Then
                If i + 1 < s.Length AndAlso s(i + 1) = close Then
                    sb.Append(close) : i += 2
                    Continue While
                End If
                i += 1
                Return sb.ToString()
            End If
            sb.Append(s(i)) : i += 1
        End While
        Throw New SqlError(105, $"Unclosed quotation mark after the character string '{sb}'.")
    End Function

    Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Function Lit(v As String) As String
        Return "'" & v.Replace("'", "''") & "'"
    End Function
End Module
