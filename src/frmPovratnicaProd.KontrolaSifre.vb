' Handles keyboard entry and cell navigation in the item grid of a return document, and checks
' item codes against the item list. KeyDown and KeyPress steer keys between the grid and the
' Table3 lookup, and block input until a row has a code. RowColChange closes the lookup, appends a
' blank row through DodajPrazanRed when the cursor moves past the last row, and locks or unlocks
' the code column. KontrolaSifre looks a code up in RobaDV, copies its fields into the Dekl.presl*
' values, or offers to create the item and save it. The members share the DokStavkeDV/DokStavkeCM
' view and manager and the ZDekl and Dekl values, with ZDekl.PONISTI carrying the accept or cancel
' outcome.
Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

#Region " korišteni objekti klase "

#End Region

#Region " Event handleri "

    ''' <summary>
    ''' Only acts while the cursor is in the Sifra or Naziv column. With Table3 shown, Up and Down
    ''' move RobaCM3 instead of the grid row, and every key is marked handled so the grid does not
    ''' also react.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown

        Dim TKoloneTbG1
        TKoloneTbG1 = C1TrueDBGrid1.Col 'redni broj kolone u kojoj se trenutno nalazi kursor
        Dim TTekPolje
        ' The bound field name is read from the current display column, so the checks follow the
        ' data field rather than the column's index.
        TTekPolje = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(TKoloneTbG1).DataColumn.DataField  'naziv kolone u bazi
        If TTekPolje = "Sifra" Or TTekPolje = "Naziv" Then
            If Table3.Visible = True Then 'puni se preko toolbara
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position + 1
                End If

                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position - 1
                End If
                e.Handled = True
            End If
            ' Enter passes focus to the open lookup, and Escape closes it without choosing an
            ' item.
            If e.KeyCode = Keys.Enter Then
                If Table3.Visible = True Then Table3.Focus()
            End If

            If e.KeyCode = Keys.Escape Then
                If Table3.Visible = True Then Table3.Visible = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Stops typing in any column except Sifra and Naziv until the current row has a code, so
    ''' quantities and prices cannot be entered for an empty row.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress

        Dim TKoloneTbG1
        TKoloneTbG1 = C1TrueDBGrid1.Col 'redni broj kolone u kojoj se trenutno nalazi kursor
        Dim TTekPolje
        TTekPolje = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(TKoloneTbG1).DataColumn.DataField  'naziv kolone u bazi

        If TTekPolje <> "Sifra" And TTekPolje <> "Naziv" Then
            ' With no rows there is no current row to read, so the key is swallowed and the method
            ' exits.
            If DokStavkeCM.Count = 0 Then e.Handled = True : Exit Sub
            Dim rw As DataRowView = DokStavkeCM.Current
            If IsDBNull(rw("Sifra")) OrElse Trim(rw("Sifra")) = "" Then
                e.Handled = True
            End If
        End If

        ' Both comma and period become a period, so either key enters the same decimal separator.
        If e.KeyChar = ","c Or e.KeyChar = "."c Then e.KeyChar = "."c

    End Sub

    ''' <summary>
    ''' Fills default values into the row the grid has just added, so no column is left null.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        'cim se na tabeli pritisne insert za dodavanje novog sloga setuju se vrijednosti
        DokStavkeDV.Sort = ""
        Dim Id
        Dim TekRBS
        ' The item Id is "6", then ZDekl.IDB, then a row number starting at the view count and
        ' raised until IdsZauzet no longer reports it as taken. For example, IDB 12 and 3 rows try
        ' "6123", then "6124".
        TekRBS = DokStavkeDV.Count
        Do While IdsZauzet(dsPovratnicaProd.Tables("DokStavke"), "6" & ZDekl.IDB.ToString() & TekRBS.ToString())
            TekRBS = TekRBS + 1
        Loop
        Id = "6" & ZDekl.IDB.ToString() & TekRBS.ToString()
        ' The current row of the manager is the new row the grid created.
        Dim rwTR As DataRowView = DokStavkeCM.Current
        rwTR("Sifra") = ""
        rwTR("Tip") = 6
        rwTR("Idb") = ZDekl.IDB
        rwTR("Ids") = Id
        rwTR("BrSkl") = Dekl.SklBroj
        rwTR("Naziv") = " "
        rwTR("Red_br") = Dekl.RedBrDok 'brojac reda sa kojim se radi
        rwTR("Mjera") = 1
        rwTR("Kolicina") = 0
        rwTR("Jed_cj") = 0
        rwTR("NC") = 0
        rwTR("RabatPost") = 0
        rwTR("Vrednost") = 0
        rwTR("NV") = 0
        rwTR("PC") = 0
        rwTR("PocPC") = 0
        rwTR("PV") = 0
        rwTR("PVSaPDV") = 0
        rwTR("PDV") = 0
        ' EndEdit commits the defaults to the row.
        rwTR.EndEdit()

    End Sub

    ''' <summary>
    ''' Runs after every cell or row move, and any exception is only shown in a message box.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            ' An open lookup is closed, and the grid returns to the row saved in TPozDS before
            ' UpisiPraznineURed runs.
            If Table3.Visible = True Then
                Table3.Visible = False
                DokStavkeCM.Position = TPozDS
                UpisiPraznineURed()
            End If

            Dim TekPolje
            Dim TKolone
            Dim TSifra
            Dim TBrRed

            TKolone = C1TrueDBGrid1.Col 'redni broj kolone u kojoj se trenutno nalazi kursor
            TekPolje = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(TKolone).DataColumn.DataField  'naziv kolone u bazi
            TBrRed = DokStavkeDV.Count
            ' A row in add-new mode always starts at the first column.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 0
            End If

            Dim curRed
            curRed = C1TrueDBGrid1.Row
            ' A row index equal to the row count means the cursor is on the empty slot below the
            ' last row. A new blank row is added only if the row being left has a code.
            If curRed = TBrRed Then
                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then Return
                If ZDekl.DEMO = True Then
                    ' Past 10 rows the new row is refused and PONISTI is set.
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        ZDekl.PONISTI = True
                        Return
                    End If
                End If

                DodajPrazanRed()
                DokStavkeCM.Position = DokStavkeDV.Count
                Dim EE = DokStavkeCM.Position
            End If

            ' Sifra can be edited while the row is new or its code is blank. Once a code is filled
            ' in, the column is locked so the chosen item cannot be overwritten.
            If TekPolje = "Sifra" Then
                TSifra = C1TrueDBGrid1.Columns("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False 'otkljucava se sifra za unosenje podatak 
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder 'selektuje se cell
                Else
                    If TSifra <> "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True  'zakljucava se
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    End If

                End If
            ElseIf TekPolje = "Naziv" Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            Else
                Dim drv = C1TrueDBGrid1.Columns("Sifra").Text
                If Trim(drv) = "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            End If
            ' The final marquee follows the lock state of the current column and replaces the
            ' style chosen above. An empty grid shows no marquee, and a locked split is drawn
            ' gray.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(TekPolje).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If
            If TBrRed = 0 Then C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee

            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro 'postavlja se backColor gridCell-a
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' DUGME is cleared before the form closes.
        DUGME = False
        Me.Close()
    End Sub

#End Region

#Region " Funkcije za rad sa zaglavljima i stavkama "

    ''' <summary>
    ''' Appends a blank item row straight to the DokStavke table. It returns without adding one when
    ''' ZDekl.STATDOZV is 3.
    ''' </summary>
    Private Sub DodajPrazanRed()
        If ZDekl.STATDOZV = 3 Then Return

        Dim row As DataRow
        Dim Id
        Dim TekRBS
        ' Numbering starts one above the row count, while OnAddNew starts at the count. The
        ' IdsZauzet loop then skips any Id already used.
        TekRBS = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsPovratnicaProd.Tables("DokStavke"), "6" & ZDekl.IDB.ToString() & TekRBS.ToString())
            TekRBS = TekRBS + 1
        Loop
        Id = "6" & ZDekl.IDB.ToString() & TekRBS.ToString()
        row = dsPovratnicaProd.Tables("DokStavke").NewRow()
        row("Sifra") = ""
        row("Tip") = 6
        row("Idb") = ZDekl.IDB
        row("Ids") = Id
        row("BrSkl") = Dekl.SklBroj
        row("Naziv") = " "
        row("Red_br") = Dekl.RedBrDok 'brojac reda sa kojim se radi
        row("Mjera") = 1
        row("Kolicina") = 0
        row("Jed_cj") = 0
        row("NC") = 0
        row("RabatPost") = 0
        row("Vrednost") = 0
        row("NV") = 0
        row("PC") = 0
        row("PocPC") = 0
        row("PV") = 0
        row("PVSaPDV") = 0
        row("PDV") = 0
        row("Jed_cjVal") = 0
        row("Vrednost") = 0
        row("VrednostVal") = 0
        row("ZavTrPost") = 0
        row("ZavTrIzn") = 0
        row("MarzaPost") = 0
        row("MarzaIzn") = 0
        row("DugujeN") = 0
        row("DugujeP") = 0
        row("PotrazujeN") = 0
        row("PotrazujeP") = 0

        ' The row joins the table, and so the view the grid shows, only when Rows.Add runs.
        dsPovratnicaProd.Tables("DokStavke").Rows.Add(row)
        row.EndEdit()

    End Sub

    ''' <summary>
    ''' Checks one entered code. The result is left in ZDekl.PONISTI: False means the Dekl.presl*
    ''' values hold a usable item, True means it was rejected, cancelled or failed. A blank code
    ''' changes nothing.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)
        Try
            If Trim(TValue) <> "" Then 'kontrolise doslednost sifara

                Dim ind = -1 'pronalazim index
                ' Find searches RobaDV by its sort key and returns -1 when no row matches.
                ind = RobaDV.Find(TValue)
                If ind > -1 Then 'sifra vec postoji u bazi podataka
                    Dekl.preslSifra = RobaDV(ind)("Sifra")
                    Dekl.preslNaziv = RobaDV(ind)("Naziv")
                    Dekl.preslArtikl = RobaDV(ind)("Artikl")
                    Dekl.preslSpec = RobaDV(ind)("Spec")
                    Dekl.preslJed_mj = RobaDV(ind)("Jed_mj")
                    Dekl.preslBarKod = RobaDV(ind)("BarKod")
                    Dekl.preslPC = RobaDV(ind)("PC")
                    Dekl.preslMPC = RobaDV(ind)("MPC")
                    Dekl.preslPCVal = RobaDV(ind)("PCval")
                    Dekl.preslProizvodac = RobaDV(ind)("Proizvodac")
                    Dekl.preslMjera = RobaDV(ind)("Mjera")
                    ' A stored measure of 0 is replaced by 1.
                    If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1
                    Dekl.preslTipPoreza = RobaDV(ind)("TipPoreza")
                    Dekl.preslPCsaPDV = RobaDV(ind)("PCsaPDV")
                    Dekl.preslStopaPDV = RobaDV(ind)("StopaPDV")
                    Dekl.preslMinKol = RobaDV(ind)("MinKol")
                    Dekl.PreslSifraGrupe = RobaDV(ind)("SifraGrupe")
                    ' PONISTI is cleared first, so each later rejection only has to set it and
                    ' return. The presl* values stay filled even when the item is rejected.
                    ZDekl.PONISTI = False

                    ' Items with RobUsl 0, and items with Normativ 1, are refused with a message.
                    If RobaDV(ind)("RobUsl") = 0 Then 'nije dozvoljeno koristiti usluge kao artikle
                        MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za uslugu " + Dekl.preslNaziv + ".")
                        ZDekl.PONISTI = True
                        Return
                    End If

                    If RobaDV(ind)("Normativ") = 1 Then
                        MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za složeni artikal " + Dekl.preslNaziv + ".")
                        ZDekl.PONISTI = True
                        Return
                    End If


                Else
                    ' For an unknown code, answering No cancels. Answering Yes opens frmArtikl as
                    ' a modal dialog with the code preset, and that dialog reports through PONISTI
                    ' and the presl* values.
                    If MessageBox.Show("Šifre " + TValue + " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                        ZDekl.PONISTI = True
                        Return
                    Else 'pridodajem novi slog u bazu podataka
                        Dekl.NOVI = True
                        Dekl.DODAJ = True  'nema citanja iz baze podatak
                        Dekl.preslSifra = TValue
                        ZDekl.DozvoliRobUsl = False
                        Dim fmArtikl As New frmArtikl
                        fmArtikl.ShowDialog()
                        fmArtikl.Dispose()
                        If ZDekl.PONISTI = False Then
                            Dim rowa As DataRow
                            ' Builds a row for the new item in the Roba table from the values the
                            ' dialog filled in.
                            rowa = dsListe.Tables("Roba").NewRow()
                            rowa("Sifra") = Dekl.preslSifra
                            rowa("Naziv") = Dekl.preslNaziv
                            rowa("Artikl") = Dekl.preslArtikl
                            rowa("Spec") = Dekl.preslSpec
                            rowa("Jed_mj") = Dekl.preslJed_mj
                            rowa("BarKod") = Dekl.preslBarKod
                            rowa("PC") = Dekl.preslPC
                            rowa("MPC") = Dekl.preslMPC
                            rowa("PCVal") = Dekl.preslPCVal
                            rowa("Proizvodac") = Dekl.preslProizvodac
                            rowa("Mjera") = Dekl.preslMjera
                            rowa("PCsaPDV") = Dekl.preslPCsaPDV
                            rowa("StopaPDV") = Dekl.preslStopaPDV
                            rowa("MinKol") = Dekl.preslMinKol
                            rowa("Tbr") = Dekl.PreslTbr

                            ' TipPoreza comes from the VAT rate: the ZDekl.StopaPDV rate gives
                            ' "0", ZDekl.StopaPDVP gives "1", and 0 gives "3". A later match
                            ' overrides an earlier one, and if none match the column is not set.
                            If Dekl.preslStopaPDV = ZDekl.StopaPDV Then rowa("TipPoreza") = "0"
                            If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then rowa("TipPoreza") = "1"
                            If Dekl.preslStopaPDV = 0 Then rowa("TipPoreza") = "3"

                            rowa("Rabat1") = 0 'Ovi rabati se prosljedjuju iz frmPartnER ali se sabiraju sa rabatima artikla
                            rowa("Rabat2") = 0
                            rowa("Rabat3") = 0
                            rowa("Rabat4") = 0
                            rowa("Rabat5") = 0
                            Dim i
                            ' The fifty numbered TekKol, TekSaldN and TekSaldP columns all start
                            ' at zero.
                            For i = 1 To 50
                                rowa("TekKol" + i.ToString) = 0
                                rowa("TekSaldN" + i.ToString) = 0
                                rowa("TekSaldP" + i.ToString) = 0
                            Next

                            ' RobUsl 1 and Normativ 0 let the new item pass this method's own
                            ' checks the next time the code is entered.
                            rowa("RobUsl") = 1
                            rowa("Normativ") = 0
                            rowa("GotProizv") = 0
                            ' Rb takes the next number after the rows currently in RobaDV.
                            rowa("Rb") = RobaDV.Count + 1
                            dsListe.Tables("Roba").Rows.Add(rowa)
                            rowa.EndEdit()


                            ' The changes are saved either through the web service, with network
                            ' credentials and a URL built from ZDekl.IP_webservisa, or through
                            ' DAcc.UpdateDstLok. AcceptChanges then marks the rows unchanged so
                            ' they are not sent again.
                            If dsListe.HasChanges Then
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                                Dim ASWebServis As New RensaVia.FenmeFen
                                If ZDekl.PREKO_WEB_SERVISA = True Then
                                    Dim netCred As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                                    ASWebServis.PreAuthenticate = True
                                    ASWebServis.Credentials = netCred
                                    ASWebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                                    ASWebServis.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                Else
                                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                End If
                                dsListe.AcceptChanges()
                            End If

                            ' The Roba table is reloaded after the insert.
                            Funkcije.RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception counts as a cancellation, so callers reading PONISTI treat the code as
            ' not accepted.
            ZDekl.PONISTI = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
