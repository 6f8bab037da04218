' Checks, totals and saves the lines of a supplier return document (povratnica), and links it to a
' supplier from the partner list. Kontrola validates and renumbers the item lines, IzrUk sums them
' into the form-level totals UkNV, UkPVBPDV, UkPDV and UkPVSaPDV, and Spremi writes those totals
' into the matching TrgKnj header row and stamps date and partner data onto every line. Spremi
' relies on IzrUk having run first and on KontrolaPartnera having filled the ZDekl partner fields.
' Rows deleted in bulk are remembered in Dekl.ObrisaneStavke so that SrediObrisaneStavke can
' recalculate their stock cards later.
Imports C1.Win.C1TrueDBGrid
Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 0 when every line is valid, 2 for the first line with no code, 1 for the first line
    ''' with a code but no name, and 3 when the failing line's Counter is null; if an exception is
    ''' caught, it returns Nothing.
    ''' </summary>
    Function Kontrola()
        Try
            KONTR = 0
            Dim Flg, Conter, Con, ConVal
            Dim TrDok, Sifra, RedSort, Naziv
            Dim DRV As DataRowView, DRD As DataRow

            Flg = 0
            Conter = 1
            ConVal = -1
            ' Lines are checked in view order, and Rb and RnNivSort are renumbered 1, 2, 3 only up
            ' to the first failing line, so lines after it keep their old numbers.
            For Each DRV In DokStavkeDV
                DRD = DRV.Row
                Sifra = DRV("Sifra")
                If IsDBNull(Sifra) Then Sifra = ""
                ' The code is checked before the name, so a line missing both is reported as a
                ' missing code (Flg 2).
                If Trim(Sifra) = "" Then
                    ConVal = DRV("Counter")
                    Flg = 2
                    Exit For
                End If
                Naziv = DRV("Naziv")
                If IsDBNull(Naziv) Then Naziv = ""
                If Trim(Naziv) = "" Then
                    ConVal = DRV("Counter")
                    Flg = 1
                    Exit For
                End If
                DRD("Rb") = Conter : DRD("RnNivSort") = Conter
                Conter = Conter + 1
            Next

            ' A failing line whose Counter is null makes ConVal null; it is then set to -2 so the
            ' lookup below by Counter is skipped and the cursor goes to the last line instead.
            If IsDBNull(ConVal) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & _
                       "Upišite podatke ili obrišite  red.")
                ConVal = -2
                DokStavkeCM.Position = dsPovratnicaNab.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 0 'postavlja kursor na prvu kolonu
                Flg = 3
                C1TrueDBGrid1.Focus()
            End If
            If ConVal > -1 Then
                If Flg = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & _
                           "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0 'postavlja kursor na prvu kolonu
                End If
                If Flg = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & _
                           "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0 'postavlja kursor na prvu kolonu
                End If
                Funkcije._findRowJedanPoJedan0(ConVal, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If
            ' The date is copied to TDatum on every call, whether or not validation passed.
            TDatum = txtDatum.Text
            Return Flg
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Uses the totals left by IzrUk and the partner data in ZDekl, so both must be up to date
    ''' before this runs.
    ''' </summary>
    Private Sub Spremi()
        Try
            Dim DRV As DataRowView, DRV1 As DataRowView
            Dim DRD As DataRow
            Dim Pozicija
            TrgKnjDV.Sort = "Red_br"

            'ovaj red za sada obavezno potreban
            TrgKnjDV.RowFilter = "Tip=" & Str(8)
            ' The header row is located by Idb inside the view filtered to Tip 8 and sorted by
            ' Red_br; the returned position is kept in TekPozTrgKnj for later use.
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            TrgKnjCM.Position = TekPozTrgKnj
            DRV1 = TrgKnjCM.Current
            'azuriranje retka u tabeli trebanje
            DRV1("Marza") = 0
            DRV1("Datum") = DateValue(txtDatum.Text).ToShortDateString
            DRV1("Opis") = "Povrat.nab.robe br." & Str(Dekl.RedBrDok)
            DRV1("UlIznNV") = 0
            DRV1("UlIznPV") = 0
            DRV1("NV") = UkNV
            DRV1("RbTK") = Dekl.RbTK
            DRV1("SlobVez") = 0
            DRV1("PVBPDV") = UkPVBPDV
            DRV1("PDV") = UkPDV
            DRV1("PV") = UkPVSaPDV
            DRV1("UlPVBPDV") = 0
            DRV1("UlPDV") = 0
            DRV1.EndEdit()

            'upisivanje retka u tabelu dokstav
            For Each DRV In DokStavkeDV
                DRD = DRV.Row
                DRD("Datum") = DateValue(txtDatum.Text).ToShortDateString
                ' The text is cut to 100 characters, so a long partner name is truncated at the
                ' end.
                DRD("Sadrzaj") = Strings.Left(("Povr.prim.br." & Dekl.RedBrDok.ToString & " ") + ZDekl.ImePartnera, 100)
                DRD("NazivPartnera") = ZDekl.ImePartnera
                DRD("SifraPartnera") = ZDekl.StrBrojPartnera
                DRD("IDPartn") = ZDekl.IDPartnPartnera
                DRD("RbTK") = Dekl.RbTK
                ' The debit is the negated selling value; for example, a line with PV 120 gets
                ' DugujeP -120.
                DRD("DugujeP") = -DRD("PV")

                DRD("PotrazujeN") = 0
                DRD("PotrazujeP") = 0
                DRD.EndEdit()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets ZDekl.PONISTI to False when the supplier is found, left empty, or added, and to True
    ''' when the user declines to add an unknown name.
    ''' </summary>
    Private Sub KontrolaPartnera()
        Dim Naz As String
        Dim Pozicija
        Naz = Trim(txtDobavljac.Text)
        Dim drv As DataRowView
        If Naz = "" Then
            ZDekl.PONISTI = False
            ZDekl.RabKatPartnera = 0
            Exit Sub
        End If
        ' The partner list is reloaded before searching, so partners added elsewhere are found;
        ' Find then matches the whole trimmed name on the Ime_partnera sort key.
        Funkcije.RefreshTable(dsListe, "ListPart", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(2))
        ListPartDV.Sort = "Ime_partnera"
        Pozicija = -1
        Pozicija = ListPartDV.Find(Naz)
        If Pozicija = -1 Then
            'DODAVANJE NOVOG PARTNERA---------------------------------------------------------------------------
            If MessageBox.Show("Toga dobavljača (" & Naz & ") nema u listi. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' The new Idb is the highest Idb, plus 1. With no
                ' partners at all it starts at 1.
                ListPartDV.Sort = "Idb"
                ListPartDV.RowFilter = ""
                If ListPartDV.Count > 0 Then
                    drv = ListPartDV.Item(ListPartDV.Count - 1)
                    ZDekl.IDPartnPartnera = drv("Idb")
                    ZDekl.IDPartnPartnera += 1
                Else
                    ZDekl.IDPartnPartnera = 1
                End If
                ' The new ordinal is the highest Broj among type 2 partners plus 1; for example,
                ' 41 gives 42. After this, the view stays sorted by Broj and filtered to Tip=2.
                ListPartDV.Sort = "Broj"
                ListPartDV.RowFilter = "Tip=2"
                If ListPartDV.Count > 0 Then
                    drv = ListPartDV.Item(ListPartDV.Count - 1)
                    ZDekl.RBPartnera = drv("Broj")
                    ZDekl.RBPartnera += 1
                Else
                    ZDekl.RBPartnera = 1
                End If
                ZDekl.ImePartnera = Naz
                Dekl.NOVI = True
                ZDekl.TIPP = 2
                ' DeklVer.VRZ_NOVIKUPDOB selects which entry dialog opens; both dialogs read the
                ' prepared ZDekl values and report a cancellation through ZDekl.PONISTI.
                If DeklVer.VRZ_NOVIKUPDOB = True Then
                    Dim novi As New frmKupDob()
                    novi.ShowDialog()
                    novi.Dispose()
                Else
                    Dim frm As New frmPartner()
                    frm.ShowDialog()
                    frm.Dispose()
                End If
                ' The textbox and the ID label are updated only when the dialog was not cancelled.
                If ZDekl.PONISTI = False Then
                    txtDobavljac.Text = ZDekl.ImePartnera
                    lblIDPartn.Text = ZDekl.IDPartnPartnera
                End If
            Else
                ZDekl.PONISTI = True
            End If
        Else
            ' An existing supplier is written straight into the TrgKnj header row and then copied
            ' field by field into ZDekl, where Spremi reads it.
            ZDekl.PONISTI = False
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            drv = TrgKnjCM.Current
            drv("NazivPartnera") = ListPartDV.Item(Pozicija)("Ime_partnera")
            drv("IDPartn") = ListPartDV.Item(Pozicija)("Idb")
            drv.EndEdit()
            ZDekl.ImePartnera = ListPartDV.Item(Pozicija)("Ime_partnera")
            ZDekl.StrBrojPartnera = ListPartDV.Item(Pozicija)("StrBroj")
            ZDekl.SjPartnera = ListPartDV.Item(Pozicija)("Sjediste")
            ZDekl.MatbrPartnera = ListPartDV.Item(Pozicija)("Matbr")
            ZDekl.OIBPartnera = ListPartDV.Item(Pozicija)("OIB")
            ZDekl.IDPartnPartnera = ListPartDV.Item(Pozicija)("Idb")
            ZDekl.RabKatPartnera = ListPartDV.Item(Pozicija)("RabKat")
            ZDekl.Adresa_partnera = ListPartDV.Item(Pozicija)("Adresa")
            ZDekl.PostBrPartnera = ListPartDV.Item(Pozicija)("Post_broj")
            ZDekl.OsPartnera = ListPartDV.Item(Pozicija)("Ime_osobe")
        End If
    End Sub

    ''' <summary>
    ''' For every line, the result relies on ProcitajPrethodniRedN leaving the previous balances of
    ''' that article in ZDekl.PrethNSaldo, PrethPSaldo and PrethStanje.
    ''' </summary>
    Sub Obracunaj() 'obracun nabavne vrijednosti za svaku stavku i za svaki artikl zasebno
        Try
            'ovo vadi prošlo stanje sa strane
            Dim DRV As DataRowView, DRD As DataRow
            Dim Sifra, TipStavkeTD, IDB, IDS, Con
            For Each DRV In DokStavkeDV
                DRD = DRV.Row
                Sifra = DRD("Sifra")
                TipStavkeTD = DRD("Tip")
                IDB = DRD("Idb")
                IDS = DRD("Ids")
                Con = DRD("Counter")

                ' A return to the supplier is booked as an outgoing movement, so the quantity goes
                ' to Izlaz and Ulaz is zero.
                DRD.Item("Izlaz") = DRD.Item("Kolicina")
                DRD("Ulaz") = 0
                SkladisneFunkcije.ProcitajPrethodniRedN(Me, dsPovratnicaNab.Tables("DokStavke"), Sifra, DokStavkeDV, DokStavkeCM, IDS, 0)
                DRD.Item("NSaldo") = ZDekl.PrethNSaldo - DRD.Item("NV")
                DRD.Item("PSaldo") = ZDekl.PrethPSaldo - DRD.Item("PV")
                ' The new stock is the previous stock minus the quantity returned; for example,
                ' PrethStanje 10 and Kolicina 3 give Stanje 7.
                DRD.Item("Stanje") = ZDekl.PrethStanje - DRD.Item("Kolicina")
                DRD.EndEdit()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub
    Sub SrediObrisaneStavke() 'vraca obracunate, obrisane stavke fakture na kartice, radi se o stavke koje su bez prometa
        '(prometi, artikli koji su od ranije bili na fakturi pa ih je netko obrisao da ih nije slucajno kliknulo obrisi-
        '-onda se netko predomislio i hoce ih vratiti na fakturu 
        Dim RowFilterStr, i, IndexR
        ' Dekl.ObrisaneStavke is indexed from 1, and column 2 holds the article code recorded by
        ' btnBrisiretke_Click.
        For i = 1 To Dekl.UkBrojObrisanih
            RowFilterStr = DokStavkeDV.RowFilter
            SkladisneFunkcije.ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(i, 2), dsPovratnicaNab.Tables("DokStavkeZpc"), Me)
            ' Find searches on RobaDV's current sort key, so the view has to be keyed by article
            ' code for this lookup to hit.
            IndexR = RobaDV.Find(Dekl.ObrisaneStavke(i, 2))
            If IndexR > -1 Then
                RobaCM.Position = IndexR
                Dim DRV As DataRowView = RobaCM.Current
                Dim DRD As DataRow
                DRD = DRV.Row
                ' The column names come from ZDekl.GTekKol, GTekSaldP and GTekSaldN, and the
                ' values are the ZDekl.Presl figures left after the stock card was recalculated.
                DRD.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                DRD.Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                DRD.Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                DRD.EndEdit()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the IdbZPC value of the header row stored at TekPozTrgKnj.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TrgKnjCM.Position = TekPozTrgKnj
        Dim DRV As DataRowView = TrgKnjCM.Current
        MsgBox("To je " & DRV("IdbZPC").ToString)
    End Sub


    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        C1TrueDBGrid1.EditActive = False
        If DokStavkeDV.Count > 0 Then
            If MessageBox.Show("Želite li obrisati sve retke?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        Dim i As Integer, DRUS As DataRowView

        ' Errors are ignored from here on, so a failure on one line does not stop the deletion of
        ' the remaining lines.
        On Error Resume Next
        ' The loop runs once per original line count and always deletes the current row, relying
        ' on the currency manager moving to another row after each deletion.
        For i = 0 To DokStavkeDV.Count - 1
            DRUS = DokStavkeCM.Current
            ' Only lines with a non-empty code are recorded, with Idb in column 1 and code in
            ' column 2, so SrediObrisaneStavke can recalculate their cards.
            If Not IsDBNull(DRUS("Sifra")) AndAlso Trim(DRUS("Sifra")) <> "" Then
                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = DRUS("Idb")
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = DRUS("Sifra")
            End If
            DRUS.Delete()
        Next
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        btnDodaj_Click(sender, e)
    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        btnBrisi_Click(sender, e)
    End Sub

    Private Sub BrišisveretkeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišisveretkeToolStripMenuItem.Click
        btnBrisiretke_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Returns "code-name" of the first article marked with Oznaka 1 that already appears among the
    ''' document lines, for example "100-Vijak", or an empty string if there is none.
    ''' </summary>
    Function KontrolaDuplogArtikla()
        Dim Sifra, Naziv, Pozicija, OznDuplog As Object
        Dim DRV As DataRowView, DRD As DataRow
        OznDuplog = False
        Dim Oznaka As Object
        For Each DRV In RobaDV
            DRD = DRV.Row
            Oznaka = 0
            ' A null Oznaka counts as 0, so that article is skipped.
            If Not IsDBNull(DRD("Oznaka")) Then Oznaka = DRD("Oznaka")
            If Oznaka = 1 Then
                Sifra = DRD("Sifra")
                Naziv = DRD("Naziv")
                Pozicija = Funkcije._findRowJedanPoJedan0(Sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                If Pozicija > -1 Then
                    OznDuplog = True
                    Exit For
                End If
            End If
        Next
        If OznDuplog = True Then
            Return Sifra + "-" + Naziv
        Else
            Return ""
        End If
    End Function

    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' Up and Down are marked as handled so they are not processed further by the date field.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged
    End Sub
    ''' <summary>
    ''' Resets and recomputes the four totals that Spremi writes to the header row; only UkNV is
    ''' shown on the form.
    ''' </summary>
    Sub IzrUk()
        Try
            Dim DRV As DataRowView
            Dim DRD As DataRow
            Dim DVr As DataView = DokStavkeDV
            UkPVSaPDV = 0
            UkPVBPDV = 0
            UkPDV = 0
            UkNV = 0

            ' With no lines, the totals stay at zero but lblUkNV keeps its previous text.
            If DokStavkeDV.Count = 0 Then Exit Sub
            For Each DRV In DVr
                DRD = DRV.Row
                ' A null value in any summed column raises an exception, which is reported in a
                ' message box, and the totals are left partly summed.
                UkNV += DRD("NV")
                UkPVSaPDV += DRD("PVSaPDV")
                UkPVBPDV += DRD("PV")
                UkPDV += DRD("PDV")
            Next
            ' The "Standard" format shows thousands separators and two decimals; for example,
            ' 1234.5 is shown as 1,234.50 under an English culture.
            lblUkNV.Text = Format(UkNV, "Standard")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try
    End Sub

    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()
    End Sub

    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        ' Every key is swallowed, so typing never edits the lookup grid; Enter copies the selected
        ' article and Escape calls UpisiPraznineURed.
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If
    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' A black highlight shows that the grid has focus, and it reverts to dark gray when focus
        ' leaves.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub

End Class
