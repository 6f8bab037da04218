' This partial form checks, totals and posts the line items of a returns document held in
' DokStavkeDV, and fills the matching header row in TrgKnjDV. Kontrola checks that item rows have
' a code and a name, numbers the rows it has checked, and saves the date text into TDatum. IzrUk
' sums the items into the shared Uk totals. Spremi reads those totals and TDatum, so both must
' already be set when it runs. KontrolaPartnera resolves the typed partner name into ZDekl fields.
' Deleting all rows records coded items in Dekl.ObrisaneStavke, which SrediObrisaneStavke later
' replays to rewrite stock balances in RobaDV.
Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only StrSQLListe(2) is read in this part, as the query RefreshTable uses to reload the
    ''' ListPart table.
    ''' </summary>
    Dim StrSQLP(7), ImenaTablica(7), StrSQLListe(2), ImenaTablicaListe(2) As String
    Dim ws As New RensaVia.FenmeFen


    ''' <summary>
    ''' Returns 0 when every row has a code and a name, 1 for the first row lacking a name, 2 for
    ''' the first lacking a code, and 3 when the failing row's Counter is DBNull. If an exception
    ''' occurs before the result is assigned, the function returns Nothing.
    ''' </summary>
    Function Kontrola()
        Try

            KONTR = 0
            Dim RbrojacKontrole As Object = 0
            Dim TRbr As Object = 1
            Dim PrekRed As Object = -1
            ' The scan stops at the first failing row, so only rows before it get new numbers.
            For Each RedDok As DataRowView In DokStavkeDV

                Dim Rd As DataRow
                Rd = RedDok.Row
                Dim SifrArtikla As Object
                SifrArtikla = RedDok.Item("Sifra")
                If IsDBNull(SifrArtikla) Then SifrArtikla = ""
                ' The code is tested before the name, so a row lacking both reports 2.
                If Trim(SifrArtikla) = "" Then
                    PrekRed = RedDok.Item("Counter")
                    RbrojacKontrole = 2
                    Exit For
                End If
                Dim NazivArtikla As Object
                NazivArtikla = RedDok.Item("Naziv")
                If IsDBNull(NazivArtikla) Then NazivArtikla = ""
                If Trim(NazivArtikla) = "" Then
                    PrekRed = RedDok.Item("Counter")
                    RbrojacKontrole = 1
                    Exit For
                End If
                ' Rb and RnNivSort follow visible order from 1: the third valid row gets 3 in both
                ' columns.
                Rd("Rb") = TRbr
                Rd("RnNivSort") = TRbr
                TRbr = TRbr + 1

            Next

            ' A failing row with a DBNull Counter cannot be found by Counter, so it is reported as
            ' an empty row and the result becomes 3, whatever 1 or 2 was set.
            If IsDBNull(PrekRed) Then

                MsgBox("Dodali ste prazan red." + Chr(13) + _
                       "Upišite podatke ili obrišite  red.")
                ' -2 stops the block below from running, because that block only runs when PrekRed
                ' is above -1.
                PrekRed = -2
                DokStavkeCM.Position = dsPovratnicaProd.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 0
                RbrojacKontrole = 3
                C1TrueDBGrid1.Focus()

            End If

            ' PrekRed still at -1 means the loop ran to the end without a fault.
            If PrekRed > -1 Then

                If RbrojacKontrole = 1 Then
                    MsgBox("Niste upisali naziv artikla." + Chr(13) + _
                           "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0

                End If
                If RbrojacKontrole = 2 Then
                    MsgBox("Niste upisali šifru artikla." + Chr(13) + _
                           "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0

                End If

                ' Moves the grid's current row to the row whose Counter matches the faulty one, so
                ' the user lands on it.
                Funkcije._findRowJedanPoJedan0(CStr(PrekRed), "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If

            ' Spremi parses this saved text with DateValue, so Kontrola must run first.
            TDatum = txtDatum.Text
            Kontrola = RbrojacKontrole

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Writes totals into the header row of type 6 identified by ZDekl.IDB, then stamps date,
    ''' description and partner data onto every item row.
    ''' </summary>
    Private Sub Spremi()
        Try

            TrgKnjDV.Sort = "Red_br"

            ' Str(6) yields " 6" with a leading space, so the filter reads "Tip= 6", which is
            ' still a valid comparison.
            TrgKnjDV.RowFilter = "Tip=" + Str(6)
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj

            Dim RedTrgKnjDV As DataRowView

            RedTrgKnjDV = TrgKnjCM.Current
            ' Only the net-value input amount is kept on the input side. The sales amounts are
            ' stored negated: UkPVBPDV of 100 becomes PVBPDV -100.
            RedTrgKnjDV.Item("Marza") = 0
            RedTrgKnjDV.Item("Datum") = DateValue(CStr(TDatum)).ToShortDateString
            ' Str also adds a leading space here, so document 5 reads "br. 5". The item text at
            ' Sadrzaj uses ToString, which adds no space.
            RedTrgKnjDV.Item("Opis") = "Povrat.prod.robe br." + Str(Dekl.RedBrDok)
            RedTrgKnjDV.Item("RbTK") = Dekl.RbTK
            RedTrgKnjDV.Item("UlIznNV") = UkUlIznNV
            RedTrgKnjDV.Item("UlIznPV") = 0
            RedTrgKnjDV.Item("UlPVBPDV") = 0
            RedTrgKnjDV.Item("UlPDV") = 0
            RedTrgKnjDV.Item("RabKat") = ZDekl.RabKatPartnera

            RedTrgKnjDV.Item("PVBPDV") = -UkPVBPDV
            RedTrgKnjDV.Item("PDV") = -UkPDV
            RedTrgKnjDV.Item("PV") = -UkUlIznPV

            ' EndEdit commits the pending edits of the header row to the table.
            RedTrgKnjDV.EndEdit()

            Dim RedDok As DataRow
            Dim RedDokDV As DataRowView
            For Each RedDokDV In DokStavkeDV

                RedDok = RedDokDV.Row
                RedDok.Item("Datum") = DateValue(CStr(TDatum)).ToShortDateString
                ' The text is cut to its first 100 characters.
                RedDok.Item("Sadrzaj") = Strings.Left("Povr.izd.br." + Dekl.RedBrDok.ToString + " " + ZDekl.ImePartnera, 100)
                RedDok.Item("NazivPartnera") = ZDekl.ImePartnera
                RedDok.Item("SifraPartnera") = ZDekl.StrBrojPartnera
                RedDok.Item("IDPartn") = ZDekl.IDPartnPartnera
                RedDok.Item("RbTK") = Dekl.RbTK
                ' The debit columns copy the item's own Vrednost and PV values.
                RedDok.Item("DugujeN") = RedDok.Item("Vrednost")
                RedDok.Item("DugujeP") = RedDok.Item("PV")

                RedDok.EndEdit()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Leaves ZDekl.PONISTI False when the name is empty or found. It becomes True when the user
    ''' refuses to add an unknown name. After an add dialog, PONISTI as left by that dialog decides
    ''' whether the text box takes the new partner.
    ''' </summary>
    Private Sub KontrolaPartnera()
        Dim TekPart As Object
        Dim ImeDobavljaca As String = Trim(txtDobavljac.Text)
        If ImeDobavljaca = "" Then
            ZDekl.PONISTI = False
            ' An empty name clears the discount category to 0 and fills no other partner data.
            ZDekl.RabKatPartnera = 0
        Else

            Funkcije.RefreshTable(dsListe, "ListPart", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(2))
            ListPartDV.Sort = "Ime_partnera"
            TekPart = -1
            ' Find needs the view sorted on Ime_partnera, set just above. It matches the trimmed
            ' name exactly and returns -1 when no row matches.
            TekPart = ListPartDV.Find(ImeDobavljaca)

            If TekPart = -1 Then

                Dim odgovor = _
                    MessageBox.Show("Toga kupca (" + ImeDobavljaca + ") nema u listi. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo)

                If odgovor = DialogResult.Yes Then

                    Dim RedPartD As DataRowView
                    ListPartDV.Sort = "Idb"
                    ' The filter is cleared so partners of every type count. The new Idb is one
                    ' above the highest Idb.
                    ListPartDV.RowFilter = ""
                    If ListPartDV.Count > 0 Then
                        RedPartD = ListPartDV.Item(ListPartDV.Count - 1)
                        ZDekl.IDPartnPartnera = RedPartD.Item("Idb")
                        ZDekl.IDPartnPartnera = ZDekl.IDPartnPartnera + 1
                    Else
                        ' An empty list starts numbering at 1.
                        ZDekl.IDPartnPartnera = 1
                    End If

                    ' The running number is taken only among type 1 partners: if the last row
                    ' after sorting has Broj 17, the new partner gets 18.
                    ListPartDV.Sort = "Broj"
                    ListPartDV.RowFilter = "Tip=1"

                    If ListPartDV.Count > 0 Then
                        RedPartD = ListPartDV.Item(ListPartDV.Count - 1)
                        ZDekl.RBPartnera = RedPartD.Item("Broj")
                        ZDekl.RBPartnera = ZDekl.RBPartnera + 1
                    Else
                        ZDekl.RBPartnera = 1
                    End If

                    ZDekl.ImePartnera = ImeDobavljaca
                    Dekl.NOVI = True
                    ZDekl.TIPP = 2
                    ' DeklVer.VRZ_NOVIKUPDOB chooses which entry form opens. The values set just
                    ' above are in place before it opens.
                    If DeklVer.VRZ_NOVIKUPDOB = True Then
                        Dim VnDobForma As New frmKupDob
                        VnDobForma.ShowDialog()
                        VnDobForma.Dispose()
                    Else

                        Dim VnPartForma As New frmPartner
                        VnPartForma.ShowDialog()
                        VnPartForma.Dispose()

                    End If

                    If ZDekl.PONISTI = False Then
                        txtDobavljac.Text = ZDekl.ImePartnera
                        lblIDPartn.Text = ZDekl.IDPartnPartnera
                    End If

                Else
                    ZDekl.PONISTI = True

                End If
            Else

                ZDekl.PONISTI = False

                ' For a known partner, the header row found by ZDekl.IDB gets the partner's name
                ' and Idb.
                TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = TekPozTrgKnj

                Dim RedTrgKnj As DataRowView
                RedTrgKnj = TrgKnjCM.Current
                ' TekPart is an index into the view as sorted for Find. The sort is not changed in
                ' between, so it still points at the matched partner.
                RedTrgKnj.Item("NazivPartnera") = ListPartDV.Item(TekPart).Item("Ime_partnera")
                RedTrgKnj.Item("IDPartn") = ListPartDV.Item(TekPart).Item("Idb")

                RedTrgKnj.EndEdit()

                ZDekl.ImePartnera = ListPartDV.Item(TekPart).Item("Ime_partnera")
                ZDekl.StrBrojPartnera = ListPartDV.Item(TekPart).Item("StrBroj")
                ZDekl.SjPartnera = ListPartDV.Item(TekPart).Item("Sjediste")
                ZDekl.MatbrPartnera = ListPartDV.Item(TekPart).Item("Matbr")
                ZDekl.OIBPartnera = ListPartDV.Item(TekPart).Item("OIB")
                ZDekl.IDPartnPartnera = ListPartDV.Item(TekPart).Item("Idb")
                ZDekl.RabKatPartnera = ListPartDV.Item(TekPart).Item("RabKat")
                ZDekl.Adresa_partnera = ListPartDV.Item(TekPart).Item("Adresa")
                ZDekl.PostBrPartnera = ListPartDV.Item(TekPart).Item("Post_broj")
                ZDekl.OsPartnera = ListPartDV.Item(TekPart).Item("Ime_osobe")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Treats each item as incoming stock and rebuilds running balances. ProcitajPrethodniRedN is
    ''' called for each row, and the previous balances are then read from ZDekl.PrethNSaldo,
    ''' PrethPSaldo and PrethStanje. With PrethStanje 10 and Kolicina 3, Stanje becomes 13.
    ''' </summary>
    Public Sub ObracunajzaBrisati()

        Try
            For Each RedDokDV As DataRowView In DokStavkeDV

                Dim RedDok As DataRow
                RedDok = RedDokDV.Row
                Dim SifraArtikla, TipStavke, Idb, Rbr, IdSArtikla As Object

                SifraArtikla = RedDok("Sifra")
                TipStavke = RedDok("Tip")
                Idb = RedDok("Idb")
                Rbr = RedDok("Counter")
                IdSArtikla = RedDok("Ids")

                ' Quantity goes to Ulaz with Izlaz 0, so a returned item raises stock.
                RedDok("Ulaz") = RedDok("Kolicina")
                RedDok("Izlaz") = 0
                SkladisneFunkcije.ProcitajPrethodniRedN(Me, dsPovratnicaProd.Tables("DokStavke"), SifraArtikla, DokStavkeDV, DokStavkeCM, IdSArtikla, 0)

                RedDok.Item("NSaldo") = ZDekl.PrethNSaldo + RedDok("NV")
                RedDok.Item("PSaldo") = ZDekl.PrethPSaldo + RedDok("PV")
                RedDok.Item("Stanje") = ZDekl.PrethStanje + RedDok("Kolicina")
                RedDok.EndEdit()


            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replays the codes recorded by btnBrisiretke_Click, stored 1-based in column 2. Nothing runs
    ''' when UkBrojObrisanih is 0.
    ''' </summary>
    Public Sub SrediObrisaneStavke()

        For i As Object = 1 To Dekl.UkBrojObrisanih Step 1

            ' After the stock card is recomputed, the ZDekl.Presl values are copied into the goods
            ' row, into the columns named by ZDekl.GTekKol, GTekSaldP and GTekSaldN.
            SkladisneFunkcije.ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(i, 2), dsPovratnicaProd.Tables("DokStavkeZpc"), Me)
            Dim RobRow As Object
            ' Find uses RobaDV's current sort key. At -1 there is no goods row, and the write-back
            ' is skipped.
            RobRow = RobaDV.Find(Dekl.ObrisaneStavke(i, 2))
            If RobRow > -1 Then
                RobaCM.Position = RobRow
                Dim RedRobe As DataRowView
                Dim RedRb As DataRow
                RedRobe = RobaCM.Current
                RedRb = RedRobe.Row
                RedRb.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                RedRb.Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                RedRb.Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                RedRb.EndEdit()
            End If


        Next

    End Sub
    ''' <summary>
    ''' Confirmation is asked only when rows exist. leavedatum is held True while the deletion runs.
    ''' </summary>
    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        Dim ODG
        leavedatum = True
        C1TrueDBGrid1.EditActive = False
        If DokStavkeDV.Count > 0 Then
            ODG = MessageBox.Show("Želite li obrisati sve retke?", "Nordaza", MessageBoxButtons.YesNo)
            If ODG = DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

        End If
        ' From here on, any error moves on to the next statement instead of stopping the handler.
        On Error Resume Next

        Dim i As Integer
        ' The row count is taken once at the start. Each pass deletes whatever row is current,
        ' relying on the currency manager to move to another row after the delete.
        For i = 0 To DokStavkeDV.Count() - 1
            Dim Drv As DataRowView
            Drv = DokStavkeCM.Current

            ' Only rows with a non-blank code are recorded. For example, three coded rows raise
            ' UkBrojObrisanih by 3. The counter is not reset here, so it keeps adding up across
            ' calls.
            If Not IsDBNull(Drv.Item("Sifra")) AndAlso Trim(Drv.Item("Sifra")) <> "" Then
                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = Drv.Item("Idb")
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = Drv.Item("Sifra")
            End If

            Drv.Delete()
        Next i

        C1TrueDBGrid1.Focus()
        leavedatum = False
    End Sub
 

    ''' <summary>
    ''' The menu items reuse the button handlers, so both paths share one behaviour.
    ''' </summary>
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
    ''' Looks for goods in RobaDV whose Oznaka is 1 and whose code already appears among the items.
    ''' Returns "code-name" for the first such item, or an empty string when there is none.
    ''' </summary>
    Function KontrolaDuplogArtikla()
        Dim DuplaSif As Object = False
        Dim SifraArt As Object
        Dim NazivArt As Object
        For Each RedDok As DataRowView In RobaDV


            Dim Rd As DataRow
            Rd = RedDok.Row
            Dim Aktivan As Object = 0
            ' A DBNull Oznaka counts as 0, so that goods row is skipped.
            If IsDBNull(Rd.Item("Oznaka")) = False Then Aktivan = Rd.Item("Oznaka")
            If Aktivan = 1 Then
                SifraArt = Rd.Item("Sifra")
                NazivArt = Rd.Item("Naziv")
                Dim DRedBr As Object
                DRedBr = Funkcije._findRowJedanPoJedan0(SifraArt, "Sifra", DokStavkeCM, DokStavkeDV)
                If DRedBr > -1 Then
                    DuplaSif = True
                    Exit For
                End If
            End If


        Next
        If DuplaSif = True Then
            KontrolaDuplogArtikla = SifraArt + "-" + NazivArt
        Else
            KontrolaDuplogArtikla = ""
        End If
    End Function


    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' Up and Down are marked handled, so the date control does not act on them.
        If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) _
                        Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private RobaDV3 As New DataView

    ''' <summary>
    ''' Resets and recomputes the five totals that Spremi writes. With two rows of NV 10 and 15,
    ''' UkUlIznNV is 25 and the label shows it with the Standard number format.
    ''' </summary>
    Sub IzrUk()
        Try
            Dim dv As DataView = DokStavkeDV
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDV = 0
            UkPVBPDV = 0
            UkPDV = 0

            ' With no rows the totals stay 0, and the label keeps its previous text.
            If DokStavkeDV.Count = 0 Then Exit Sub

            For Each rowView As DataRowView In dv
                Dim row As DataRow = rowView.Row
                UkUlIznNV = UkUlIznNV + row("NV")
                ' UkUlIznPV and UkPVSaPDV both sum PVSaPDV. Spremi writes the former, negated, as
                ' PV.
                UkUlIznPV = UkUlIznPV + row("PVSaPDV")
                UkPVSaPDV = UkPVSaPDV + row("PVSaPDV")
                UkPVBPDV = UkPVBPDV + row("PV")
                UkPDV = UkPDV + row("PDV")

            Next rowView

            lblUkNV.Text = Format(UkUlIznNV, "Standard")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()
    End Sub
    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        ' Every key is marked handled, so the table does no typing of its own. Enter copies the
        ' selected article, and Escape calls UpisiPraznineURed.
        e.Handled = True

        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If

    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' The highlight colour changes with focus, so the user can see when the table has the
        ' keyboard.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub


End Class
