' Splits a space-separated text into at most seven tokens and stores them, in order, in the
' module-level variables LISTET1 to LISTET7. Each block takes the text before the first space and
' passes the rest to the next block; once no space remains, the rest goes to the current variable
' and later ones get an empty string.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Module Funkcije

    Sub ProcitajLISTETUK(ByVal tlistetuk As Object)
        Dim c As Object
        Dim d, a, b, ua

        ' Blank or all-space input returns early, so LISTET1 to LISTET7 keep whatever values they
        ' held before.
        If Trim(tlistetuk) = "" Then
            Exit Sub
        End If
        c = tlistetuk
        ' Example: for "A B C", b is 2, so LISTET1 becomes "A" and c becomes "B C". Two spaces in
        ' a row give an empty token.
        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET1 = a
            c = d
        Else
            LISTET1 = c
            c = ""
        End If


        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET2 = a
            c = d
        Else
            LISTET2 = c
            c = ""
        End If


        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET3 = a
            c = d
        Else
            LISTET3 = c
            c = ""
        End If


        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET4 = a
            c = d
        Else
            LISTET4 = c
            c = ""
        End If

        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET5 = a
            c = d
        Else
            LISTET5 = c
            c = ""
        End If


        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET6 = a
            c = d
        Else
            LISTET6 = c
            c = ""
        End If

        ' The last block also cuts at a space, so any text after the seventh token is dropped.
        b = InStr(c, " ")
        If b <> 0 Then
            a = Left(c, b - 1)
            d = Microsoft.VisualBasic.Right(c, Len(c) - b)
            LISTET7 = a
            c = d
        Else
            LISTET7 = c
            c = ""
        End If

    End Sub
End Module
