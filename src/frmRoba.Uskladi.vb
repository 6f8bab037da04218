' Part of the item form: it resets the grid filters, reconciles each item's warehouse quantity and
' purchase and sales balances against the last row of its stock card, and trims a host name to its
' last two labels. Reconciliation loads all document lines of the current warehouse into dsKartica
' once. It then walks RobaDV, narrowing those lines to each item's code and comparing three
' values. Each mismatch is settled through the shared PONISTI value, which is read after a dialog.
' The changes are written back with SpremiDataSet when the walk ends or is stopped.
Option Explicit On 
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices ' DLLImportom
Imports System.Drawing.Printing
Partial Public Class frmRoba
    Inherits System.Windows.Forms.Form


#Region "        Filteri"

    ''' <summary>
    ''' Returns the grid to its unfiltered, sortable state and clears the view filter and both
    ''' stored filter strings. It then calls IzbrisiFiltere and gives the grid focus again.
    ''' </summary>
    Public Sub PonistiFiltere()
        btnIzdvajanje.Text = "Izdvajanje"
        C1TrueDBGrid1.FilterBar = False
        C1TrueDBGrid1.AllowFilter = False
        TextBox1.Visible = True
        C1TrueDBGrid1.AllowSort = True
        RobaDV.RowFilter = ""
        RPFilterStr = ""
        FilterStr = ""
        IzbrisiFiltere()
        C1TrueDBGrid1.Focus()
    End Sub

#End Region

#Region "    Provjera kartice"

    ''' <summary>
    ''' The reconciliation button stays hidden until this label is clicked, and clicking places it
    ''' at a fixed left offset of 460.
    ''' </summary>
    Private Sub lblDodatak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDodatak.Click
        btnUskladi.Visible = True
        btnUskladi.Left = 460
    End Sub

    Private Sub lblDodatak_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodatak.MouseLeave
        lblDodatak.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Together with MouseLeave this gives the label a hover colour: blue while the pointer is over
    ''' it and black after it leaves.
    ''' </summary>
    Private Sub lblDodatak_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDodatak.MouseMove
        lblDodatak.ForeColor = Color.MediumBlue
    End Sub

    Private Sub btnUskladi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUskladi.Click
        Dim TPoruka As String = "Ovim možete za svaki artikl na skladištu uskladiti njegovo stanje, nabavni i prodajni saldo" & Chr(13) _
        & "sa obračunatim stanjem i saldom u posljednjem redu u pripadajućoj kartici."
        TPoruka &= Chr(13) & Chr(13) & "Jeste li ipak sigurni da to želite?"
        If MessageBox.Show(TPoruka, "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        ' Loads the document lines for every item of the current warehouse in one query, and later
        ' steps pick out each item's lines with the view filter. Slot 1 of the SQL and table-name
        ' arrays is filled, matching the count of 1 passed to either loader.
        StrSQLP(1) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj)
        ImenaTablica(1) = "DokStavke"
        Dim Poruka As String

        ' Both branches merge the same query result into dsKartica, and the web-service branch
        ' first sets the credentials and service address from ZDekl.
        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim crd As System.Net.NetworkCredential =
                            New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = crd
            ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

            dsKartica.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
        Else
            dsKartica.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
        End If

        DokStavkeDV = New DataView
        With DokStavkeDV
            .Table = dsKartica.Tables("DokStavke")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True


            ' With this sort order, the last row of a filtered view is the last card entry by RbTK
            ' and RnNivSort. Its running Stanje, NSaldo and PSaldo are taken as the card's
            ' computed totals.
            .Sort = "RbTK, RnNivSort"
        End With

        'Podesava filtere i sortiranje
        DokStavkeCM = CType(Me.BindingContext.Item(DokStavkeDV), CurrencyManager)
        Dim active2 As New frmStatus

        Dim red As DataRowView
        Dim row As DataRow
        Dim Sifra
        Dim TekStanje
        Dim TekNSaldo
        Dim TekPSaldo

        ' brojac counts processed items for the progress text and AdminBroj holds the total. Admin
        ' stays True until the user picks the choice that corrects everything without asking.
        Dim brojac
        Dim AdminBroj
        Dim Admin
        AdminBroj = RobaDV.Count
        brojac = 1
        Admin = True

        For Each red In RobaDV
            row = red.Row
            Sifra = row.Item("Sifra")
            ' Single quotes in the code are doubled so the filter expression stays valid; O'Neil
            ' gives Sifra='O''Neil'.
            DokStavkeDV.RowFilter = "Sifra='" & Replace(Trim(Sifra), "'", "''") & "'"
            TekStanje = 0
            TekNSaldo = 0
            TekPSaldo = 0


            'Uzmi zadnji red za stanje dokumenta u kojem se nalazi roba
            If DokStavkeDV.Count > 0 Then
                Dim RedDS As DataRowView = DokStavkeDV(DokStavkeDV.Count - 1)
                TekStanje = RedDS.Item("Stanje")
                TekNSaldo = RedDS.Item("NSaldo")
                TekPSaldo = RedDS.Item("PSaldo")
            Else
                TekStanje = 0
                TekNSaldo = 0
                TekPSaldo = 0
            End If

            ' Null warehouse values are set to 0 first, so each comparison below has a number to
            ' check against the card totals.
            If IsDBNull(row.Item(ZDekl.GTekKol)) Then
                row.Item(ZDekl.GTekKol) = 0

            End If
            If IsDBNull(row.Item(ZDekl.GTekSaldN)) Then
                row.Item(ZDekl.GTekSaldN) = 0

            End If
            If IsDBNull(row.Item(ZDekl.GTekSaldP)) Then
                row.Item(ZDekl.GTekSaldP) = 0
            End If

            '----------------------------------------------------------
            Poruka = ""
            ' PONISTI is read after the dialog closes. A value of 1 corrects this value only and 2
            ' leaves it as it is. A value of 3 corrects it and turns Admin off, so later
            ' mismatches in the run are corrected with no dialog, because PONISTI is then forced
            ' to 3. A value of 4 stops the run.
            If row.Item(ZDekl.GTekKol) <> TekStanje Then
                Poruka = "Za artikl " & row.Item("Sifra") & "-" & row.Item("Naziv")
                Poruka &= Chr(13) & "se ne slažu stanje na skladištu sa stanjem u kartici."
                Poruka &= Chr(13) & row.Item(ZDekl.GTekKol).ToString & " , " & TekStanje.ToString
                Poruka &= Chr(13) & Chr(13) & "Želite li ispraviti i nastaviti pregled?"
                ZDekl.TPoruka = Poruka
                If Admin = True Then
                    Dim frm As New frmUskladiStanja
                    frm.ShowDialog()
                    frm.Dispose()
                Else : PONISTI = 3
                End If
                If PONISTI = 1 Then
                    row.Item(ZDekl.GTekKol) = TekStanje
                    ' The TekKol0 column receives the same corrected quantity.
                    row.Item("TekKol0") = row.Item(ZDekl.GTekKol)
                End If
                If PONISTI = 2 Then
                End If
                If PONISTI = 3 Then
                    row.Item(ZDekl.GTekKol) = TekStanje
                    row.Item("TekKol0") = row.Item(ZDekl.GTekKol)
                    Admin = False
                End If
                If PONISTI = 4 Then
                    active2.Close()
                    ' The corrections already made in this run are saved before returning.
                    SpremiDataSet()
                    Exit Sub
                End If
            End If
            '----------------------------------------------------------
            If row.Item(ZDekl.GTekSaldN) <> TekNSaldo Then
                Poruka = "Za artikl " & row.Item("Sifra") & "-" & row.Item("Naziv")
                Poruka &= Chr(13) & "se ne slažu nabavni saldo na skladištu sa nabavnim saldom u kartici."
                Poruka &= Chr(13) & row.Item(ZDekl.GTekSaldN).ToString & " , " & TekNSaldo.ToString
                Poruka &= Chr(13) & Chr(13) & "Želite li ispraviti i nastaviti pregled?"
                ZDekl.TPoruka = Poruka
                If Admin = True Then
                    Dim frm As New frmUskladiStanja
                    frm.ShowDialog()
                    frm.Dispose()
                Else : PONISTI = 3
                End If
                If PONISTI = 1 Then
                    row.Item(ZDekl.GTekSaldN) = TekNSaldo
                    row.Item("TekSaldN0") = row.Item(ZDekl.GTekSaldN)
                End If
                If PONISTI = 2 Then
                End If
                If PONISTI = 3 Then
                    row.Item(ZDekl.GTekSaldN) = TekNSaldo
                    row.Item("TekSaldN0") = row.Item(ZDekl.GTekSaldN)
                    Admin = False
                End If
                If PONISTI = 4 Then
                    active2.Close()
                    SpremiDataSet()
                    Exit Sub
                End If
            End If
            '-----------------------------------------------------------
            If row.Item(ZDekl.GTekSaldP) <> TekPSaldo Then
                Poruka = "Za artikl " & row.Item("Sifra") & "-" & row.Item("Naziv")
                Poruka &= Chr(13) & "se ne slažu prodajni saldo na skladištu sa prodajnim saldom u kartici."
                Poruka &= Chr(13) & row.Item(ZDekl.GTekSaldP).ToString & " , " & TekPSaldo.ToString
                Poruka &= Chr(13) & Chr(13) & "Želite li ispraviti i nastaviti pregled?"
                ZDekl.TPoruka = Poruka
                If Admin = True Then
                    Dim frm As New frmUskladiStanja
                    frm.ShowDialog()
                    frm.Dispose()
                Else : PONISTI = 3
                End If
                If PONISTI = 1 Then
                    row.Item(ZDekl.GTekSaldP) = TekPSaldo
                    row.Item("TekSaldP0") = row.Item(ZDekl.GTekSaldP)
                End If
                If PONISTI = 2 Then
                End If
                If PONISTI = 3 Then
                    row.Item(ZDekl.GTekSaldP) = TekPSaldo
                    row.Item("TekSaldP0") = row.Item(ZDekl.GTekSaldP)
                    Admin = False
                End If
                If PONISTI = 4 Then
                    active2.Close()
                    SpremiDataSet()
                    Exit Sub
                End If
            End If
            '-----------------------------------------------------------
            active2.Show("Usklađujem stanja i salda na skladištu." & Chr(13) & row.Item("Sifra") & "-" & row.Item("Naziv") & Chr(13) & "Pričekajte... " & brojac.ToString & "/" & AdminBroj.ToString)
            ' Ends the row's edit so its corrections are committed before the next item and before
            ' the final save.
            row.EndEdit()
            brojac = brojac + 1
        Next
        active2.Close()
        ' Saves once every item has been checked.
        SpremiDataSet()

    End Sub
#End Region

#Region " Sredjivanje naziva provajdera"

    ''' <summary>
    ''' Keeps the last two dot-separated labels of a name. Traced with a.b.c: the last dot is at
    ''' zero-based index 3, so tekst becomes a.b and the tail becomes c. The second pass takes b
    ''' from a.b, giving b.c. A name with no dot comes back unchanged, and a single-dot name such as
    ''' example.org is returned whole.
    ''' </summary>
    Public Function SkratiProvajdera(ByVal Timeprov)
        Dim TimeprovS
        Dim Timetmp
        Dim pozicija
        Dim ZadnjaTacka
        Timetmp = Timeprov
        TimeprovS = ""
        Dim tekst = ""
        Timeprov = Timeprov
        pozicija = -1
        ZadnjaTacka = ZadnjaPozicija(Timeprov, ".")
        ' This converts the index to a one-based position, so 1 means no dot was found. Left then
        ' takes the text before the dot and Right takes the text after it.
        ZadnjaTacka = ZadnjaTacka + 1
        If ZadnjaTacka <> 1 Then
            tekst = Microsoft.VisualBasic.Left(Timeprov, ZadnjaTacka - 1)
            Timeprov = Microsoft.VisualBasic.Right(Timeprov, Len(Timeprov) - ZadnjaTacka)
        Else
            Timeprov = Timeprov
        End If
        TimeprovS = Timeprov

        'Uzimam drugi nivo naziva
        Dim tekst2 = ""
        Dim tekst1 = tekst
        pozicija = -1
        ZadnjaTacka = ZadnjaPozicija(tekst1, ".")
        ZadnjaTacka = ZadnjaTacka + 1
        If ZadnjaTacka <> 1 Then
            tekst2 = Microsoft.VisualBasic.Left(tekst1, ZadnjaTacka - 1)
            tekst1 = Microsoft.VisualBasic.Right(tekst1, Len(tekst1) - ZadnjaTacka)
        Else
            tekst1 = tekst1
        End If
        If tekst1 <> "" Then
            TimeprovS = tekst1 & "." & TimeprovS
        End If
        SkratiProvajdera = TimeprovS

    End Function


    ''' <summary>
    ''' Returns the zero-based index of the last TZNAK in TRIJEC by searching the reversed string.
    ''' For a.b.c the reversed text has its first dot at position 2, so the result is 5-2=3. The
    ''' result is 0 both when the character is absent and when it occurs only at index 0, and
    ''' SkratiProvajdera treats both cases as no dot.
    ''' </summary>
    Public Function ZadnjaPozicija(ByVal TRIJEC, ByVal TZNAK)
        Dim ReverseTRIJEC
        Dim PozZnaka
        ReverseTRIJEC = StrReverse(TRIJEC)
        PozZnaka = InStr(ReverseTRIJEC, TZNAK)
        If PozZnaka > 0 Then
            PozZnaka = Len(ReverseTRIJEC) - PozZnaka
        End If
        ZadnjaPozicija = PozZnaka
    End Function

#End Region

    ''' <summary>
    ''' Shows the shortened form of a sample host name in Label6.
    ''' </summary>
    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Label6.Text = SkratiProvajdera("aaa.mniuz.telekom.rs")
    End Sub

    ''' <summary>
    ''' Clicking Label5 opens the stock card through OtvoriKarticu.
    ''' </summary>
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        OtvoriKarticu()
    End Sub


End Class
