' Builds and edits the lines of this work-order form. DodajMaterijale expands the norm of the
' product in ZDekl.preslSifraProizvoda into one RadniNalozi line per norm row, taking names and
' prices from RobaDV. DodajProizvodUStariD writes the product from the text boxes into
' RadNalProizv and copies its code onto every row of RadniNaloziDV. The C1TrueDBGrid2 handlers
' number new product rows and lock the product-code cell once it holds a value. ZadRedBr is shared
' state: OnAddNew sets it from the previous product row, and DodajProizvodUStariD builds Red_br
' from it.
Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    Public Sub DodajMaterijale()
        Dim Mnozitelj, RbRadniNalog, RedniBr, Usluga, NormKol
        Dim RedNorm, RedRN As DataRow
        Dim ProsjCijena As Object = 0
        Dim ProdCijena, NarKol
        Dim ZadnjaCijena As Object = 0
        ProdCijena = 0
        Usluga = False
        ' The norm table is reloaded from the database first, so the loop reads current norm rows
        ' before NormativDV is filtered and sorted.
        Funkcije.RefreshTable(dsListe, "Normativ", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(2))
        ' Mnozitelj stays 1 here, so NarKol equals the norm quantity: a norm of 2.5 gives NarKol
        ' 2.5.
        Mnozitelj = 1
        ' Single quotes in the product code are doubled so the filter expression stays valid, so
        ' O'K becomes SifrNorm='O''K'. Sorting by Red_br keeps the lines in the norm's order.
        NormativDV.RowFilter = "SifrNorm='" + Replace(ZDekl.preslSifraProizvoda, "'", "''") + "'"
        NormativDV.Sort = "Red_br"
        RedniBr = 1
        Dim RedRadniNalog As DataRow
        Dim Pozicija, NoviRed
        Dim TekRed As DataRowView
        Dim SifraTek, Trenutni
        For Each RedNormativ As DataRowView In NormativDV
            RedNorm = RedNormativ.Row
            Dekl.preslSifra = Trim(RedNorm("Sifra"))
            Dekl.preslNaziv = Trim(RedNorm("Naziv"))
            NormKol = RedNorm("Kolicina")
            NarKol = Mnozitelj * RedNorm("Kolicina")
            ' Per-row state is reset so values from the previous material never carry over when
            ' this code is not in RobaDV.
            Pozicija = -1
            ZadnjaCijena = 0
            Usluga = False
            Dekl.preslJed_mj = ""
            ' DataView.Find matches against the view's sort key and returns -1 when no row has
            ' that value, so RobaDV has to be sorted on the code column.
            Pozicija = RobaDV.Find(Dekl.preslSifra)
            ' When the code is not found, the line gets no unit and a price of 0.
            If Pozicija > -1 Then
                Dekl.preslNaziv = RobaDV(Pozicija)("Naziv")
                Dekl.preslArtikl = RobaDV(Pozicija)("Artikl")
                Dekl.preslSpec = RobaDV(Pozicija)("Spec")
                Dekl.preslJed_mj = RobaDV(Pozicija)("Jed_mj")
                ' Null stock and balance fields are treated as 0.
                If Not IsDBNull(RobaDV(Pozicija)(ZDekl.GTekKol)) Then
                    ZDekl.PreslStanje = RobaDV(Pozicija)(ZDekl.GTekKol)
                Else
                    ZDekl.PreslStanje = 0
                End If
                If Not IsDBNull(RobaDV(Pozicija)(ZDekl.GTekSaldN)) Then
                    Dekl.preslSaldoN = RobaDV(Pozicija)(ZDekl.GTekSaldN)
                Else
                    Dekl.preslSaldoN = 0
                End If
                ' The last-price lookup uses the date typed in txtDatum, not today's date.
                ZadnjaCijena = NadjiZadnjuCijenu(Dekl.preslSifra, txtDatum.Text)
                If ZDekl.PreslStanje <> 0 Then
                    ProsjCijena = Dekl.preslSaldoN / ZDekl.PreslStanje
                Else
                    ProsjCijena = ZadnjaCijena
                End If
                ProdCijena = RobaDV(Pozicija)("PC")
                ' When RobUsl is 1 the line is priced from the last price; any other value sets
                ' Usluga True and the line is priced from PC.
                If RobaDV(Pozicija)("RobUsl") = 1 Then
                    Usluga = False
                Else
                    Usluga = True
                End If
            End If
            ' A new row is added only when the current row already holds a code. A current row
            ' with a null or blank Sifra is reused and overwritten instead, and an empty view
            ' always gets a new row.
            NoviRed = False
            If RadniNaloziDV.Count = 0 Then
                NoviRed = True
            Else
                TekRed = CType(RadniNaloziCM.Current, DataRowView)
                SifraTek = TekRed("Sifra")
                If IsDBNull(SifraTek) OrElse Trim(SifraTek) = "" Then
                    NoviRed = False
                Else
                    NoviRed = True
                End If
            End If
            If NoviRed = True Then
                RedRadniNalog = dsRadniNalog.Tables("RadniNalozi").NewRow
            Else
                Trenutni = CType(RadniNaloziCM.Current, DataRowView)
                RedRadniNalog = Trenutni.Row
            End If
            If NoviRed = True Then
                RedRadniNalog = dsRadniNalog.Tables("RadniNalozi").NewRow
            End If
            RedRadniNalog("Idb") = ZDekl.IDB
            RedRadniNalog("SifProiz") = ZDekl.preslSifraProizvoda
            RedRadniNalog("Sifra") = Dekl.preslSifra
            RedRadniNalog("Naziv") = Dekl.preslNaziv
            RedRadniNalog("Jed_mj") = Dekl.preslJed_mj
            RedRadniNalog("Datum") = Today.ToShortDateString
            RedRadniNalog("NormKol") = NormKol
            RedRadniNalog("NarKol") = NarKol
            ' Issued quantities and values start at 0; only the norm-derived planned quantity and
            ' value are filled.
            RedRadniNalog("Kolicina") = 0
            RedRadniNalog("IzdKolN") = 0
            RedRadniNalog("IzdNormVr") = 0
            ' For example, NarKol 3 with ZadnjaCijena 4.50 gives Jed_cj 4.50 and NormVrijed 13.50.
            ' A code missing from RobaDV keeps Usluga False and price 0, so its NormVrijed is 0.
            If Usluga = False Then
                RedRadniNalog("Jed_cj") = ZadnjaCijena
                RedRadniNalog("NormVrijed") = NarKol * ZadnjaCijena
            Else
                RedRadniNalog("Jed_cj") = ProdCijena
                RedRadniNalog("NormVrijed") = NarKol * ProdCijena
            End If
            RedRadniNalog("Vrijednost") = 0
            RedRadniNalog("Preslikano") = ""
            RedRadniNalog("Normt") = 1
            RedRadniNalog("Rb") = RedniBr
            ' The stored date ends up as the one typed in txtDatum; DateValue raises an exception
            ' if that text cannot be read as a date.
            RedRadniNalog("Datum") = DateValue(txtDatum.Text).ToShortDateString
            ' Only a freshly created row needs adding, because a reused row is already in the
            ' table.
            If NoviRed = True Then
                dsRadniNalog.Tables("RadniNalozi").Rows.Add(RedRadniNalog)
            End If
            RedRadniNalog.EndEdit()
            RedniBr = RedniBr + 1
        Next RedNormativ
        ' Every line in RadniNaloziDV is then renumbered 1, 2, 3 in the view's order, so Rb runs
        ' without gaps across earlier, reused and new rows.
        RbRadniNalog = 1
        For Each RedNaloga As DataRowView In RadniNaloziDV
            RedRN = RedNaloga.Row
            Dekl.preslSifra = Trim(RedRN("Sifra"))
            RedRN("Rb") = RbRadniNalog
            RedRN.EndEdit()
            RbRadniNalog = RbRadniNalog + 1
        Next RedNaloga
    End Sub

    Private Sub C1TrueDBGrid2_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.OnAddNew
        ' The row being added already counts in the view, so a count of 1 means there is no
        ' earlier row to continue numbering from. ZadRedBr then stays 0.
        If RadNalProizvDV.Count < 1 Then
            Exit Sub
        End If
        Dim hh2, zn
        zn = "xxyy"
        ZadRedBr = 0
        ' Count - 2 is the row just before the new one. With Red_br 1 and 2 followed by the new
        ' row, Count is 3, index 1 gives 2, and the new row gets Red_br 3.
        If RadNalProizvDV.Count > 1 Then
            With CType(RadNalProizvCM.Current, DataRowView)
                hh2 = .Item("SifProiz")
            End With
            With RadNalProizvDV
                zn = .Item(.Count - 2)("SifProiz")
                ZadRedBr = .Item(.Count - 2)("Red_br")
            End With
        End If

        ' The new row starts with a blank code and name and zero quantity; ZadRedBr keeps its
        ' value for DodajProizvodUStariD.
        With CType(RadNalProizvCM.Current, DataRowView)
            .Item("Idb") = ZDekl.IDB
            .Item("Red_br") = ZadRedBr + 1
            .Item("SifProiz") = ""
            .Item("Naziv") = ""
            .Item("Kolicina") = 0
            .EndEdit()
        End With

        C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
    End Sub

    Private Sub C1TrueDBGrid2_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid2.RowColChange
        Dim kol
        Try
            ' The data field of the current column decides which lock rules apply below.
            kol = C1TrueDBGrid2.Col
            Dim NazivPolja As Object
            NazivPolja = C1TrueDBGrid2.Columns(kol).datafield

            Dim BrRedova, TRow
            BrRedova = RadNalProizvDV.Count
            With C1TrueDBGrid2
                TRow = .Row
            End With
            ' When the grid row index equals the row count, the cursor is on the add-new row past
            ' the last record. A product is then added through the button handler and the rest is
            ' skipped.
            If TRow = BrRedova Then
                btnDodProizv_Click(sender, e)
                C1TrueDBGrid2.LeftCol = 0
                Exit Sub
            End If
            If RadNalProizvDV.Count = 0 Then
                C1TrueDBGrid2.LeftCol = 0
                Exit Sub
            End If
            ' While a new row is being entered, the code cell is unlocked so a product code can be
            ' typed.
            If C1TrueDBGrid2.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid2.LeftCol = 0
                C1TrueDBGrid2.Col = 1
                C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                Exit Sub
            Else
                ' Once a product row has a code, its code cell is locked and shown with a cell
                ' highlight instead of an edit border. A blank code stays editable, and Naziv is
                ' always left editable.
                If NazivPolja = "SifProiz" Then
                    Dim provjera2
                    provjera2 = C1TrueDBGrid2.Columns("SifProiz").Text
                    If C1TrueDBGrid2.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                        C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                        C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    Else
                        If provjera2 <> "" Then
                            C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = True
                            C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                        Else
                            C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                            C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                        End If
                    End If
                ElseIf NazivPolja = "Naziv" Then
                    C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Naziv").Locked = False
                Else
                    Dim provjera3
                    provjera3 = C1TrueDBGrid2.Columns("SifProiz").Text
                    If Trim(provjera3) <> "" Then
                        C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = True
                        C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                        C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    End If
                End If

            End If
            ' In a final pass, the marquee follows the lock state of the current column. Adding
            ' rows in the grid is allowed only when the view already has rows.
            If RadNalProizvDV.Count > 0 Then
                If C1TrueDBGrid2.Splits(0, 0).DisplayColumns.Item(NazivPolja).locked = True Then
                    C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
                C1TrueDBGrid2.AllowAddNew = True
            Else
                C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                C1TrueDBGrid2.AllowAddNew = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Table3_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Writes the text-box product into the first product row, or into a new row when there are
    ''' none. This happens only if that row's code is blank and txtSifraProizvoda is not blank;
    ''' otherwise nothing changes.
    ''' </summary>
    Public Sub DodajProizvodUStariD()
        Dim DodSif As Object = False
        If RadNalProizvDV.Count = 0 Then
            DodSif = True
        Else
            ' Setting Position to 0 also moves the current product row to the first one, as a side
            ' effect callers will see.
            RadNalProizvCM.Position = 0
            Dim PrviRed As Object
            PrviRed = CType(RadNalProizvCM.Current, DataRowView).Row
            With PrviRed
                If Trim(.Item("SifProiz")) = "" Then
                    DodSif = True
                End If
            End With

        End If
        ' A blank code in the text box cancels the whole update, even when the table is empty.
        If Trim(txtSifraProizvoda.Text) = "" Then
            DodSif = False
        End If
        Dim DodajRed As Object = False
        If DodSif = True Then
            Dim RedRadNalProizv As DataRow
            If RadNalProizvDV.Count = 0 Then
                DodajRed = True
                RedRadNalProizv = dsRadniNalog.Tables("RadNalProizv").NewRow
            Else
                DodajRed = False
                RedRadNalProizv = CType(RadNalProizvCM.Current, DataRowView).Row
            End If
            With RedRadNalProizv
                .Item("Idb") = ZDekl.IDB
                ' Red_br continues from ZadRedBr, which the OnAddNew handler last set.
                .Item("Red_br") = ZadRedBr + 1
                .Item("SifProiz") = txtSifraProizvoda.Text
                .Item("Naziv") = txtNazivProizvoda.Text
                .Item("Kolicina") = txtBrojKomada.Text
                .Item("BrKomIzd") = lblBrKomIzd.Text
                .Item("BrKomSkl") = lblBrKomSkl.Text
            End With
            If DodajRed = True Then
                With dsRadniNalog.Tables("RadNalProizv")
                    .Rows.Add(RedRadNalProizv)
                End With
            End If
            RedRadNalProizv.EndEdit()
        End If
        ' Copying the product code onto every line in RadniNaloziDV ties them to this product,
        ' including lines DodajMaterijale created earlier.
        If DodSif = True Then
            Dim dRow As DataRow
            For Each RedRadniNalog2 As DataRowView In RadniNaloziDV
                dRow = RedRadniNalog2.Row
                dRow("SifProiz") = txtSifraProizvoda.Text
                dRow.EndEdit()
            Next RedRadniNalog2
        End If
    End Sub

    Private Sub Table3_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.Click

    End Sub

    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        ' Every key press is marked handled, so Table3 never processes typed characters itself;
        ' only Enter and Escape trigger actions.
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If
    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' A black highlight while Table3 has focus, and dark gray after it loses focus, shows
        ' which grid is active.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub
End Class
