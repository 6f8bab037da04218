Imports DataAccessLayer
Imports Nordaza.Administracija

Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds a chosen product's normativ lines as material rows of the work order. The user picks a
    ''' product in frmListaProizvoda and a piece count in frmBrojKomada. Each normativ line then
    ''' becomes a RadniNalozi row whose ordered quantity is the norm quantity times the piece count,
    ''' priced at the last price found by NadjiZadnjuCijenu.
    ''' </summary>
    Private Sub btnProizvod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProizvod.Click

        Try

            Dim BrojKomada, ProsCijena, ZadnjaCij, NormaKol, RedBr, Pozicija As Object
            Dim NarKol As Object

            ProsCijena = 0
            ZadnjaCij = 0


            ' PRESLIKAJ is set before the list opens. After each dialog closes, ZDekl.PONISTI
            ' False means the user made a choice and True means the step was cancelled.
            ZDekl.PRESLIKAJ = True
            Dim forma As New frmListaProizvoda
            forma.ShowDialog()
            forma.Dispose()

            If ZDekl.PONISTI = False Then


                Dekl.TipProzora = 1
                Dim f As New frmBrojKomada
                f.ShowDialog()
                f.Dispose()
                ' Cancelling the piece count leaves the grid untouched and skips the totals and
                ' column setup at the end.
                If ZDekl.PONISTI = True Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
                ' Pending RadniNalozi edits are saved before that table is refreshed, so the rows
                ' added below go onto the stored state.
                RefreshTable(dsListe, "Normativ", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(2))
                SpremiDataSetRadniNalozi()
                RefreshTable(dsRadniNalog, "RadniNalozi", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))

                BrojKomada = Dekl.PreslBROJKOMADA
                txtSifraProizvoda.Text = ZDekl.preslSifraProizvoda
                txtNazivProizvoda.Text = ZDekl.preslNazivProizvoda
                txtBrojKomada.Text = Dekl.PreslBROJKOMADA

                ' Single quotes in the product code are doubled so the code cannot break the
                ' filter string, and sorting by Red_br keeps the normativ order.
                NormativDV.RowFilter = "SifrNorm='" + Replace(ZDekl.preslSifraProizvoda, "'", "''") + "'"
                NormativDV.Sort = "Red_br"
                RedBr = 1

                For Each RV As DataRowView In NormativDV
                    Dim RedakN As DataRow
                    RedakN = RV.Row
                    Dekl.preslSifra = Trim(RedakN("Sifra"))
                    Dekl.preslNaziv = Trim(RedakN("Naziv"))
                    NormaKol = RedakN("Kolicina")
                    ' For example, 5 pieces and a norm quantity of 2 give an ordered quantity of
                    ' 10.
                    NarKol = BrojKomada * RedakN("Kolicina")

                    ' These are reset for each line, so a material missing from RobaDV gets an
                    ' empty unit and a price of 0 instead of the previous material's values.
                    Pozicija = -1
                    ZadnjaCij = 0
                    Dekl.preslJed_mj = ""
                    ' Find searches RobaDV's sort key and returns -1 when the code is absent, and
                    ' in that case the name from the normativ is kept.
                    Pozicija = RobaDV.Find(Dekl.preslSifra)

                    If Pozicija > -1 Then

                        Dekl.preslNaziv = RobaDV(Pozicija)!Naziv
                        Dekl.preslArtikl = RobaDV(Pozicija)!Artikl
                        Dekl.preslSpec = RobaDV(Pozicija)!Spec
                        Dekl.preslJed_mj = RobaDV(Pozicija)!Jed_mj

                        If (Not IsDBNull(RobaDV(Pozicija).Item(ZDekl.GTekKol))) Then
                            ZDekl.PreslStanje = RobaDV(Pozicija).Item(ZDekl.GTekKol)
                        Else
                            ZDekl.PreslStanje = 0
                        End If

                        If (Not IsDBNull(RobaDV(Pozicija).Item(ZDekl.GTekSaldN))) Then
                            Dekl.preslSaldoN = RobaDV(Pozicija).Item(ZDekl.GTekSaldN)
                        Else
                            Dekl.preslSaldoN = 0
                        End If
                        ZadnjaCij = NadjiZadnjuCijenu(Dekl.preslSifra, txtDatum.Text)
                        ' The average price is stock value over stock quantity, so 150 over 10
                        ' gives 15. With zero stock the last price is used instead.
                        If ZDekl.PreslStanje <> 0 Then
                            ProsCijena = Dekl.preslSaldoN / ZDekl.PreslStanje
                        Else
                            ProsCijena = ZadnjaCij
                        End If

                    End If
                    Dim Zapis As Object = False
                    ' A new row is added when the view is empty or the current row already has a
                    ' code. A current row with a null or blank code is filled in place instead.
                    If RadniNaloziDV.Count = 0 Then
                        Zapis = True
                    Else
                        Dim r As DataRowView = RadniNaloziCM.Current
                        Dim TSifra = r("Sifra")
                        If IsDBNull(TSifra) OrElse Trim(TSifra) = "" Then
                            Zapis = False
                        Else
                            Zapis = True
                        End If
                    End If
                    Dim Redak As DataRow
                    If Zapis = True Then
                        Redak = dsRadniNalog.Tables("RadniNalozi").NewRow()
                    Else
                        Dim s As DataRowView = RadniNaloziCM.Current
                        Redak = s.Row
                    End If
                    If Zapis = True Then Redak = dsRadniNalog.Tables("RadniNalozi").NewRow()
                    Redak("Idb") = ZDekl.IDB
                    Redak("Sifra") = Dekl.preslSifra
                    Redak("Naziv") = Dekl.preslNaziv
                    Redak("Jed_mj") = Dekl.preslJed_mj
                    Redak("Datum") = Today.ToShortDateString
                    Redak("NormKol") = NormaKol
                    Redak("NarKol") = NarKol
                    Redak("Kolicina") = 0
                    Redak("IzdKolN") = 0
                    Redak("Jed_cj") = ZadnjaCij
                    ' The norm value uses the last price, so 10 ordered at 3 gives 30.
                    Redak("NormVrijed") = NarKol * ZadnjaCij
                    Redak("IzdNormVr") = 0
                    Redak("Vrijednost") = 0
                    Redak("Preslikano") = ""
                    Redak("Normt") = 1
                    Redak("Rb") = RedBr
                    Redak("Datum") = DateValue(txtDatum.Text).ToShortDateString
                    ' Only a new row needs adding, because a reused current row already belongs to
                    ' the table.
                    If Zapis = True Then dsRadniNalog.Tables("RadniNalozi").Rows.Add(Redak)
                    Redak.EndEdit()
                    RedBr = RedBr + 1

                Next
                Dim d As Object = 1

                ' Renumbers Rb as 1..n in the view's order, so rows added here follow the existing
                ' ones without gaps.
                For Each RV As DataRowView In RadniNaloziDV
                    Dim Redak As DataRow
                    Redak = RV.Row
                    Dekl.preslSifra = Trim(Redak("Sifra"))
                    Redak("Rb") = d
                    Redak.EndEdit()
                    d += 1
                Next
            End If
            ' Totals are recalculated even when the product list was cancelled.
            IzrUk()
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtSifraProizvoda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSifraProizvoda.KeyPress
        ' Every key is swallowed, so the product code is only set by the product choice.
        e.Handled = True
    End Sub

    Private Sub txtSifraProizvoda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSifraProizvoda.TextChanged

    End Sub

    ''' <summary>
    ''' Returns the NC of the latest DokStavkeDV row for the code on or before the given day, or 0
    ''' when there is none. DokStavkeDV is shared, so its sort and filter are saved first and
    ''' restored before returning.
    ''' </summary>
    Function NadjiZadnjuCijenu(ByVal TSifra As Object, ByVal TDatum As Object) As Object

        Dim TekCijena, StariFilter, StariSort, TekDatum, Odabrano As Object

        ' The date literal is built as month/day, with the year taken from ZDekl.GODINA rather
        ' than from TDatum. For example, 5 March gives "3/5/" followed by that year.
        TekDatum = Month(TDatum).ToString + "/" + DateAndTime.Day(TDatum).ToString + "/" + ZDekl.GODINA.ToString


        Odabrano = " AND Datum <= #" + TekDatum + "#"


        TekCijena = 0
        StariSort = DokStavkeDV.Sort
        StariFilter = DokStavkeDV.RowFilter

        ' Sorting by date and then Counter makes the last row in the view the most recent entry,
        ' with Counter breaking ties on the same day.
        DokStavkeDV.Sort = "Datum, Counter"

        ' Rows of Tip 3 are left out of the search.
        DokStavkeDV.RowFilter = "Sifra='" + Replace(TSifra, "'", "''") + "'" + Odabrano + " AND Tip not in(3)"

        If DokStavkeDV.Count > 0 Then
            Dim r As DataRowView = DokStavkeDV(DokStavkeDV.Count - 1)
            TekCijena = r("NC")

        Else
            TekCijena = 0
        End If
        NadjiZadnjuCijenu = TekCijena

        DokStavkeDV.Sort = StariSort
        DokStavkeDV.RowFilter = StariFilter

    End Function

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub chkZavrsen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZavrsen.CheckedChanged

    End Sub

    Private Sub txtBrojKomada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrojKomada.KeyPress
        ' Only characters that IsNumeric accepts, plus Backspace, get through. Anything else beeps
        ' and is dropped.
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ControlChars.Back Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtBrojKomada_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBrojKomada.TextChanged

    End Sub

    ''' <summary>
    ''' Rescales every material row in RadniNaloziDV to the piece count typed in the box, then
    ''' recomputes totals.
    ''' </summary>
    Private Sub btnBrojKomada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrojKomada.Click
        Dim BrojK As Object = 0
        Dim RedakR As DataRow
        If txtBrojKomada.Text = "" Then
            txtBrojKomada.Text = "1"
        End If
        ' Val reads the leading number, so an empty box becomes 1 and "12" becomes 12.
        BrojK = Val(txtBrojKomada.Text)
        Dim RedBr = 0
        UkVr = 0
        UkNormVrijed = 0
        UkIzdNormVr = 0

        For Each RV As DataRowView In RadniNaloziDV
            RedakR = RV.Row
            ' Rows with a null or non-positive NormKol keep their quantities. For example, NormKol
            ' 2 and 3 pieces give NarKol 6, and with Jed_cj 1.5 that gives NormVrijed 9.
            If Not IsDBNull(RedakR("NormKol")) Then
                If RedakR("NormKol") > 0 Then
                    RedakR("NarKol") = RedakR("NormKol") * BrojK
                    RedakR("NormVrijed") = RedakR("NarKol") * RedakR("Jed_cj")
                    RedakR.EndEdit()
                End If
            End If
        Next
        IzrUk()
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub btnDodTekst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodTekst.Click
        Dim forma As New frmDodTekst
        forma.ShowDialog()
        forma.Dispose()
    End Sub

    Sub SpremiDataSetRadniNalozi()
        Try
            ' Ends the grid's open edit first, so a change still being typed is counted by
            ' HasChanges and saved.
            BindingContext(dsRadniNalog.Tables("RadniNalozi")).EndCurrentEdit()
            If (dsRadniNalog.HasChanges()) Then
                Cursor.Current = Cursors.WaitCursor
                Dim WebServis As New RensaVia.FenmeFen

                ' Both paths send the same SQL, database name, table and connection string. The
                ' web path authenticates with the stored user name and password and builds the
                ' service address from ZDekl.IP_webservisa.
                If ZDekl.PREKO_WEB_SERVISA = True Then

                    Dim cre As System.Net.NetworkCredential = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    WebServis.PreAuthenticate = True
                    WebServis.Credentials = cre
                    WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    WebServis.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)


                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        ' Checking the box unlocks the issued quantity columns and shows them in white. Unchecking
        ' it locks them and greys them out again.
        If chkOmogIzm.Checked = True Then

            MsgBox("Omogućene izmjene kolona:" & vbCr & "'Izdana količina'" & vbCr & "'Izdano po normativu'")
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("IzdKolN").Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Kolicina").Locked = False

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("IzdKolN").Style.BackColor = System.Drawing.Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Kolicina").Style.BackColor = System.Drawing.Color.White

        Else
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("IzdKolN").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Kolicina").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("IzdKolN").Style.BackColor = System.Drawing.Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Kolicina").Style.BackColor = System.Drawing.Color.Gainsboro

        End If
    End Sub

    ''' <summary>
    ''' Adds a blank product row after checking that the current and the last product rows both have
    ''' a name, then puts the cursor in the new row's code cell.
    ''' </summary>
    Private Sub btnDodProizv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodProizv.Click
        Try

            ' With STATDOZV 3 nothing is added, here or in DodajPrazanRedProizv.
            If ZDekl.STATDOZV = 3 Then Exit Sub

            Dim SifraPrProiz, NazivPro, NazivPrPro As Object
            ' These start non-blank so the blank-name check below passes when there are no product
            ' rows yet.
            NazivPrPro = "xxyy"
            NazivPro = "xdyxs"
            ZadRedBr = 0

            If RadNalProizvDV.Count > 0 Then
                Dim r As DataRowView = RadNalProizvCM.Current
                SifraPrProiz = r("SifProiz")
                NazivPrPro = r("Naziv")

                If Not IsDBNull(NazivPrPro) Then
                    If NazivPrPro = " " Then
                        C1TrueDBGrid2.Focus()
                        ZDekl.PONISTI = True
                        MsgBox("Niste upisali naziv u prethodnom redu.")
                        ZDekl.PONISTI = True

                        Exit Sub
                    End If
                    ' The last row in the view supplies ZadRedBr, so the new row's Red_br follows
                    ' it, for example 4 becomes 5. When the current name is null this step is
                    ' skipped and ZadRedBr stays 0.
                    r = RadNalProizvDV(RadNalProizvDV.Count - 1)
                    NazivPrPro = r("SifProiz")
                    ZadRedBr = r("Red_br")
                    NazivPro = r("Naziv")
                End If
            End If
            If Trim(NazivPro) = "" Then
                C1TrueDBGrid2.Focus()
                ZDekl.PONISTI = True
                MsgBox("Niste upisali naziv u prethodnom redu.")
                ZDekl.PONISTI = True

                Exit Sub
            End If
            If ZDekl.DEMO = True Then
                ' The count is checked before adding, so a demo list that already has more than 10
                ' rows gets no more.
                If RadNalProizvDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            DodajPrazanRedProizv()
            Dim pozicija As Object

            pozicija = RadNalProizvCM.Position
            ' A position past the end lands on the last row, which is the one just added.
            RadNalProizvCM.Position = RadNalProizvDV.Count
            dc = C1TrueDBGrid2.Splits(0).DisplayColumns("SifProiz")
            ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid2.Col = ind
            C1TrueDBGrid2.Focus()

            ZDekl.PONISTI = False
            C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
            ' C1TrueDBGrid2_ButtonClick opens the product list under SolidCellBorder and ignores
            ' clicks under the highlight styles.
            C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a product row for the current document with an empty code and name and zero
    ''' quantities and values, numbered one above ZadRedBr, which the caller sets beforehand.
    ''' </summary>
    Private Sub DodajPrazanRedProizv()

        If ZDekl.STATDOZV = 3 Then Exit Sub

        Dim NoviRB As Object
        NoviRB = RadNalProizvDV.Count + 1
        Dim Redak As DataRow
        Redak = dsRadniNalog.Tables("RadNalProizv").NewRow()

        Redak("Idb") = ZDekl.IDB
        Redak("Red_br") = ZadRedBr + 1
        Redak("SifProiz") = ""
        Redak("Naziv") = ""
        Redak("Kolicina") = 0
        Redak("BrKomIzd") = 0
        Redak("BrKomSkl") = 0
        Redak("ProsCijena") = 0
        Redak("ProsCenaIzd") = 0
        Redak("UkRNPVr") = 0
        Redak("UkRNPNormVr") = 0
        Redak("UkRNPIzdNormVr") = 0
        Redak("OdstupanjeRNP") = 0

        dsRadniNalog.Tables("RadNalProizv").Rows.Add(Redak)

        Redak.EndEdit()

    End Sub
End Class
