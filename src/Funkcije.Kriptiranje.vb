Imports C1.Win.C1TrueDBGrid.TrueDBGrid
Imports System.Data.OleDb
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.Drawing.Printing


Partial Module Funkcije


    ''' <summary>
    ''' Shifts each character up by its 1-based position, e.g. "AB" gives "B" (65+1) and "D" (66+2).
    ''' Empty input returns an empty string. On an error a message box appears and the function
    ''' returns Nothing.
    ''' </summary>
    Public Function Kriptiraj(ByVal Ttekst)
        Try
            Dim Len_tek, I, Kljuc, bSlovo, Bufer, Tekst As Object
            Dim II As Integer
            Bufer = ""
            I = 1
            II = 1
            Tekst = Ttekst
            Len_tek = Len(Tekst)
            While (I <> Len_tek + 1)
                bSlovo = Left(Tekst, 1)
                Tekst = Right(Tekst, Len_tek - I)
                II = (I) Mod 7
                Kljuc = Asc(bSlovo) + I
                Bufer = Bufer + Chr(Kljuc)
                I = I + 1
            End While
            Kriptiraj = Bufer
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Kriptiraj, greška " & Chr(13) & ex.Message)
        End Try
    End Function

    Public Function DeKriptiraj(ByVal Ttekst)
        Try

            Dim Slovo, bSlovo, Len_tek, NewKljuc, Bufer
            Dim II As Integer

            Bufer = ""
            Slovo = Ttekst

            Len_tek = Len(Ttekst)
            Dim I As Object = 0
            While (I <> Len_tek)

                bSlovo = Left(Slovo, 1)
                NewKljuc = (Asc(bSlovo) - I) - 1
                II = (I) Mod 7
                Bufer = Bufer + Chr(NewKljuc)
                I = I + 1
                Slovo = Right(Slovo, Len_tek - I)
            End While

            DeKriptiraj = Bufer
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("DeKriptiraj, greška " & Chr(13) & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Each block below replaces only the first occurrence of one letter with a plain Latin letter:
    ''' Š and š become S and s, Đ and đ become D and d, Č, Ć, č and ć become C or c, and Ž and ž
    ''' become Z and z.
    ''' </summary>
    Public Function KonvertirajNasaSlova(ByVal rijec)
        Dim i, txt, sOstatak, sTekst

        i = InStr(rijec, "Š")
        If i <> 0 Then
            ' txt is the part before the match and sOstatak the part after it, so joining them
            ' around the plain letter drops the original one.
            txt = Left(rijec, i - 1)
            sOstatak = Right(rijec, Len(rijec) - i)
            sTekst = txt + "S" + sOstatak
        Else
            sTekst = rijec
        End If
        i = InStr(sTekst, "Đ")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "D" + sOstatak
        End If
        i = InStr(sTekst, "Č")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "C" + sOstatak
        End If
        i = InStr(sTekst, "Ć")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "C" + sOstatak
        End If
        i = InStr(sTekst, "Ž")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "Z" + sOstatak
        End If
        i = InStr(sTekst, "š")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "s" + sOstatak
        End If
        i = InStr(sTekst, "đ")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "d" + sOstatak
        End If
        i = InStr(sTekst, "č")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "c" + sOstatak
        End If
        i = InStr(sTekst, "ć")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "c" + sOstatak
        End If
        i = InStr(sTekst, "ž")
        If i <> 0 Then
            txt = Left(sTekst, i - 1)
            sOstatak = Right(sTekst, Len(sTekst) - i)
            sTekst = txt + "z" + sOstatak
        End If

        ' Recursing while the text still changes handles later repeats, e.g. "ŠŠ" becomes "SŠ",
        ' then "SS", and the pass that changes nothing ends the recursion.
        If Not String.Equals(CStr(sTekst), CStr(rijec)) Then sTekst = KonvertirajNasaSlova(sTekst)
        KonvertirajNasaSlova = sTekst

    End Function

End Module
