' Runs the product grid (C1TrueDBGrid2) of a work order: a product enters a row either by typing
' its code or by picking it from frmListaProizvoda, and deleting a product also deletes its
' material rows. Both routes check for a duplicate in the current order (ZDekl.IDB) and then fill
' name and quantity 1 before DodajMaterijale runs. Typed codes go through two events in order:
' BeforeColUpdate validates and sets PRONADJENASIFRA, then AfterColUpdate reads that flag to fill
' the row. A quantity change rescales the matching material rows in RadniNaloziDV, and IzrUk is
' called after every change.
Imports C1.Win.C1TrueDBGrid.Design
Imports C1.Win.c1truedbgrid
Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    Private Sub btnBrisProizv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisProizv.Click
        'NA PROIZVODU
        Try
            ' On the add-new row there is no committed product row to delete yet, so only focus
            ' returns to the grid.
            If C1TrueDBGrid2.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then C1TrueDBGrid2.Focus() : Exit Sub
            If RadNalProizvDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub
            If MessageBox.Show("Brišete red?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

            Dim TSif As DataRowView
            TSif = RadNalProizvCM.Current
            Dim TSifProizv
            ' The code is read before Delete because a deleted DataRowView no longer exposes its
            ' current values, and the material rows below are found by this code.
            TSifProizv = TSif.Item("SifProiz")

            TSif.Delete()

            'SADA BRISEMO I U RADNI1 TABELI GORNJEM GRIDU
            '...brisemo i u drugoj tabeli
            ' EDIT 21.09.2007
            Dim MaterijaliProizvDV As New DataView
            With MaterijaliProizvDV
                .Table = dsRadniNalog.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
                ' Str of a positive number has a leading space (Str(5) gives " 5"), which the
                ' filter expression accepts, so this selects the material rows of this order that
                ' belong to the deleted product.
                .RowFilter = "Idb=" + Str(ZDekl.IDB) + " AND SifProiz='" + TSifProizv + "'"
            End With
            Dim MaterijaliProizvCM
            MaterijaliProizvCM = CType(Me.BindingContext(MaterijaliProizvDV), CurrencyManager)
            Dim i
            ' The row count is fixed before the loop, and each pass deletes whatever row is
            ' current; a deleted row leaves the view's current rows, so the next matching row
            ' takes its place.
            For i = 0 To MaterijaliProizvDV.Count - 1
                Dim TSifB As DataRowView
                TSifB = MaterijaliProizvCM.Current
                TSifB.Delete()
            Next
            ' EDIT 21.09.2007


            Dim RedBr = 1
            Dim sSIF As DataRowView
            Dim SIF As DataRow
            ' Product rows are renumbered in view order; deleting the second of three rows leaves
            ' Red_br 1 and 2.
            For Each sSIF In RadNalProizvDV
                SIF = sSIF.Row
                SIF.Item("Red_br") = RedBr
                SIF.EndEdit()
                RedBr = RedBr + 1
            Next
            MOZEDODAJ = False

            ' With no product rows left, the grid cursor goes back to the first column.
            If RadNalProizvDV.Count = 0 Then C1TrueDBGrid2.Col = 0
            Call IzrUk()
            C1TrueDBGrid2.Focus()
        Catch oException As Exception
            MessageBox.Show(oException.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid2_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid2.BeforeColUpdate
        'NA PROIZVODU
        Dim COL = C1TrueDBGrid2.Col
        Dim NazivPolja = C1TrueDBGrid2.Splits(0).DisplayColumns.Item(COL).DataColumn.DataField
        If NazivPolja = "SifProiz" Then
            ' The position is kept so the cursor can return to this row when a duplicate is
            ' rejected.
            Dim Pozicija = RadNalProizvCM.Position
            Dim TSifProiz = C1TrueDBGrid2.Columns(("SifProiz")).Text
            ' provjerimo jel proizvod vec postoji u radnom nalogu
            If KontrolaDuplogProizvoda(TSifProiz) = True Then
                MsgBox("Proizvod sa šifrom " + TSifProiz + " već postoji" + Chr(13) + "u ovom radnom nalogu.")
                ' vrati na prethodni red kojeg si editirao
                RadNalProizvCM.Position = Pozicija
                dc = C1TrueDBGrid2.Splits(0).DisplayColumns("SifProiz")
                ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid2.Col = ind - 1
                ' Cancelling discards the typed code and keeps the old cell value.
                e.Cancel = True
                PRONADJENASIFRA = False
                Exit Sub
            End If

            ' KontrolaSifreProiz reports through PONISTI: True for an unknown code or an error,
            ' False for a found or blank code.
            Call KontrolaSifreProiz(TSifProiz)

            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If

            ' A blank code is allowed through to clear the cell, but PRONADJENASIFRA is reset so
            ' AfterColUpdate does not fill name and quantity.
            If Trim(TSifProiz) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If
    End Sub

    Private Sub C1TrueDBGrid2_AfterColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid2.AfterColUpdate
        'NA PROIZVODU
        Try
            Dim COL = C1TrueDBGrid2.Col
            Dim NazivPolja = C1TrueDBGrid2.Splits(0).DisplayColumns.Item(COL).DataColumn.DataField
            Dim CurSif As DataRowView
            CurSif = RadNalProizvCM.Current

            If NazivPolja = "SifProiz" Then
                ' This flag was set by BeforeColUpdate for the same edit, and preslNaziv was
                ' filled by KontrolaSifreProiz during that check.
                If PRONADJENASIFRA = True Then
                    CurSif.Item("Naziv") = Dekl.preslNaziv
                    CurSif.Item("Kolicina") = 1
                    CurSif.EndEdit()
                    dc = C1TrueDBGrid2.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid2.Col = ind - 1
                    Call DodajMaterijale()
                End If
            End If

            If NazivPolja = "Kolicina" Then
                'Napravljeno 05.02.2013
                If IsDBNull(CurSif.Item("Kolicina")) = True Then CurSif.Item("Kolicina") = 0
                Dim nov_kol = CurSif.Item("Kolicina")
                Dim sifProiz = CurSif.Item("SifProiz")

                Dim brrn = 0
                ' These totals are zeroed here and IzrUk is called at the end of the handler.
                UkVr = 0
                UkNormVrijed = 0
                UkIzdNormVr = 0

                Dim sSIFRN As DataRowView
                Dim SIFRN As DataRow
                For Each sSIFRN In RadniNaloziDV
                    SIFRN = sSIFRN.Row
                    Dim sifprRn
                    ' A material row without a product code is compared as "" so DBNull does not
                    ' reach the comparison.
                    If IsDBNull(SIFRN.Item("SifProiz")) Then
                        sifprRn = ""
                    Else
                        sifprRn = SIFRN.Item("SifProiz")
                    End If
                    If sifprRn = sifProiz Then
                        If IsDBNull(SIFRN.Item("NormKol")) = False Then
                            ' Only rows with a positive norm are rescaled: NormKol 2.5, new
                            ' quantity 4 and Jed_cj 10 give NarKol 10 and NormVrijed 100. Rows
                            ' with a null or zero norm keep their NarKol.
                            If SIFRN.Item("NormKol") > 0 Then
                                SIFRN.Item("NarKol") = SIFRN.Item("NormKol") * nov_kol
                                SIFRN.Item("NormVrijed") = SIFRN.Item("NarKol") * SIFRN.Item("Jed_cj")
                                SIFRN.EndEdit()
                            End If
                        End If
                    End If
                Next
            End If
            ' The product row is committed for any edited column, not only SifProiz or Kolicina.
            CurSif.EndEdit()
            Call IzrUk()
        Catch oException As Exception
            MessageBox.Show(oException.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid2_AfterDelete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.AfterDelete

    End Sub

    Private Sub C1TrueDBGrid2_ButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid2.ButtonClick
        ' The handler acts only when the marquee style is neither HighlightCell nor HighlightRow.
        If C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then
        ElseIf C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow Then
        Else
            Dim Pozicija = RadNalProizvCM.Position
            ' On the add-new row a blank product row is created first, so the picked product has a
            ' row to go into. In DEMO mode this is refused once the view holds more than 10 rows.
            If C1TrueDBGrid2.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                If DEMO Then
                    If RadNalProizvDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : PONISTI = True : Exit Sub
                    End If
                End If
                DodajPrazanRedProizv()
                ' CurrencyManager clamps a position past the end to the last row, so this moves to
                ' the last row of the view.
                RadNalProizvCM.Position = RadNalProizvDV.Count
                Pozicija = RadNalProizvCM.Position
            End If

            'u kojem stupcu sam onda???
            Dim COL = C1TrueDBGrid2.Col
            Dim NazivPolja = C1TrueDBGrid2.Columns.Item(COL).datafield
            If NazivPolja = "SifProiz" Then
                'SAMO AKO JE U KOLONI ARTIKL
                PRESLIKAJ = True
                PRIKAZUJ_USLUGE = False
                PRIKAZUJ_NORMATIV = False

                LISTROBUSL = 1
                Dim f As New frmListaProizvoda
                f.ShowDialog()
                f.Dispose()
                ' PONISTI False after the dialog means a product was picked and its code is in
                ' preslSifraProizvoda.
                If PONISTI = False Then

                    'EDIT 19.06.2006
                    'provjerimo jel proizvod vec postoji u radnom nalogu
                    If KontrolaDuplogProizvoda(preslSifraProizvoda) = True Then
                        MsgBox("Proizvod sa šifrom " + preslSifraProizvoda + " već postoji" + Chr(13) + "u ovom radnom nalogu.")
                        ' vrati na prethodni red kojeg si editirao
                        RadNalProizvCM.Position = Pozicija
                        Exit Sub
                    End If
                    'EDIT 19.06.2006


                    Call RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                    'NAPRAVILI 22.01.2007
                    'Ovo je za singl click
                    If TIPPRESLIKAVANJA = 1 Then
                        RadNalProizvCM.Position = Pozicija
                        Dim CurRnP As DataRowView
                        CurRnP = RadNalProizvCM.Current


                        CurRnP.Item("SifProiz") = preslSifraProizvoda
                        CurRnP.Item("Naziv") = preslNazivProizvoda
                        CurRnP.Item("Kolicina") = 1
                        CurRnP.EndEdit()
                        Call DodajMaterijale()
                    End If
                    Call IzrUk()
                    dc = C1TrueDBGrid2.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
                    ' Unlike AfterColUpdate, this moves to the Kolicina column itself. SifProiz is
                    ' then locked so the picked code cannot be typed over.
                    C1TrueDBGrid2.Col = ind
                    C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = True
                End If
            End If

        End If
    End Sub

    Private Sub C1TrueDBGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.Click

    End Sub

    ''' <summary>
    ''' The search runs on a copy of RadNalProizv, filtered to this order and sorted by Red_br, so
    ''' the bound view and its currency manager are not moved. Any index above -1 from
    ''' _findRowJedanPoJedan0 counts as a duplicate.
    ''' </summary>
    Function KontrolaDuplogProizvoda(ByVal TSifProiz)
        Dim Pronadjeno = False
        Dim RadNalProizv As DataTable = dsRadniNalog.Tables("RadNalProizv").Copy

        Dim RadniNaloziDV = New DataView
        With RadniNaloziDV
            .Table = RadNalProizv
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "Red_br"
            .RowFilter = "Idb=" & Str(ZDekl.IDB)
        End With
        Dim rmRadniNalozi0 As CurrencyManager
        rmRadniNalozi0 = Me.BindingContext(RadniNaloziDV)
        Dim TmpRez
        TmpRez = _findRowJedanPoJedan0(TSifProiz, "SifProiz", rmRadniNalozi0, RadniNaloziDV)
        If TmpRez > -1 Then Pronadjeno = True
        If Pronadjeno = True Then Return True Else Return False
    End Function

    ''' <summary>
    ''' DataView.Find searches on the view's sort key, so RobaDV4 must be sorted on the product
    ''' code. A hit copies the product's fields into the presl globals and clears PONISTI.
    ''' </summary>
    Private Sub KontrolaSifreProiz(ByVal TValue)
        Try
            'provjerimo jel ispravno upisana sifra, tj. postoji u bazi
            If Trim(TValue) <> "" Then
                'ako je sifra upisana u grid onda provjeravamo dal postoji u bazi ( EDIT radi 19.06.2006 )
                Try
                    Dim Pozicija = -1
                    Pozicija = RobaDV4.Find(TValue)
                    If Pozicija > -1 Then
                        'pronasao je sifru u bazi
                        preslSifraProizvoda = RobaDV4.Item(Pozicija).Item("Sifra")
                        preslNazivProizvoda = RobaDV4.Item(Pozicija).Item("Naziv")
                        preslSifra = RobaDV4.Item(Pozicija).Item("Sifra")
                        preslNaziv = RobaDV4.Item(Pozicija).Item("Naziv")
                        preslArtikl = RobaDV4.Item(Pozicija).Item("Artikl")
                        preslSpec = RobaDV4.Item(Pozicija).Item("Spec")
                        preslJed_mj = RobaDV4.Item(Pozicija).Item("Jed_mj")
                        preslBarKod = RobaDV4.Item(Pozicija).Item("BarKod")
                        preslPC = RobaDV4.Item(Pozicija).Item("PC")
                        preslPCVal = RobaDV4.Item(Pozicija).Item("PCval")
                        preslProizvodac = RobaDV4.Item(Pozicija).Item("Proizvodac")

                        preslMjera = RobaDV4.Item(Pozicija).Item("Mjera")

                        ' A stored Mjera of 0 is replaced by 1 before the remaining fields are
                        ' read.
                        If preslMjera = 0 Then preslMjera = 1

                        preslTipPoreza = RobaDV4.Item(Pozicija).Item("TipPoreza")
                        preslPCsaPDV = RobaDV4.Item(Pozicija).Item("PCsaPDV")
                        preslStopaPDV = RobaDV4.Item(Pozicija).Item("StopaPDV")
                        preslMinKol = RobaDV4.Item(Pozicija).Item("MinKol")
                        PreslSifraGrupe = RobaDV4.Item(Pozicija).Item("SifraGrupe")

                        preslRobUsl = RobaDV4.Item(Pozicija).Item("RobUsl")
                        preslNormativ = RobaDV4.Item(Pozicija).Item("Normativ")
                        PONISTI = False
                    Else
                        MsgBox("Šifre " + TValue + " nema u listi proizvoda.")
                        ' PONISTI True makes BeforeColUpdate cancel the edit.
                        PONISTI = True
                    End If
                Catch oException As Exception
                    MessageBox.Show(oException.Message)
                    ' An exception during the lookup, for example from a DBNull value that cannot
                    ' be converted, also cancels the edit.
                    PONISTI = True
                End Try
            Else
                'ako je polje prazno onda znaci da se zeli ponistiti odabir sifre
                PONISTI = False
            End If
        Catch oException As Exception
            MessageBox.Show(oException.Message)
        End Try
    End Sub

End Class
