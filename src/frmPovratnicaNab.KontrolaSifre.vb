' Handles editing of the line-item grid of a return document: deleting rows, steering a lookup
' list (Table3) from the Sifra and Naziv columns, keeping cells locked or open depending on
' whether the row has a code, appending blank rows, and checking a typed item code against the
' item list. KontrolaSifre reads RobaDV, copies the matching item into the shared presl* fields
' and sets the PONISTI flag; an unknown code can be created through frmArtikl and saved to the
' list store. Deleted rows that had a code are kept in ObrisaneStavke by Idb and Sifra. New line
' identifiers are built from the literal "8", the document's IDB and a running number that
' IdsZauzet probes for uniqueness.
Imports Proizvodnja.Funkcije

Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the current grid row after a Yes/No confirmation, but refuses and just refocuses the
    ''' grid while the grid's add-new row is current or when the view has no rows.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click

        Try

            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

            Dim DRV As DataRowView
            DRV = DokStavkeCM.Current

            ' Only rows with a non-blank code are recorded. The counter is incremented first, so
            ' ObrisaneStavke is filled from index 1, with column 1 holding Idb and column 2
            ' holding Sifra. Blank filler rows are dropped without a record.
            If Trim(DRV("Sifra")) <> "" Then
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = DRV("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = DRV("Sifra")
            End If


            ' The values are copied before Delete because a deleted row's current values can no
            ' longer be read through the DataRowView.
            DRV.Delete()

            C1TrueDBGrid1.Focus()

            Dim K = C1TrueDBGrid1.Row

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In the Sifra and Naziv columns, while Table3 is visible, Up and Down move the lookup list's
    ''' position instead of the grid row. Enter moves focus into the list and Escape hides it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim KOLONA, VarijDataField

        KOLONA = C1TrueDBGrid1.Col
        VarijDataField = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(KOLONA).DataColumn.DataField

        If VarijDataField = "Sifra" Or VarijDataField = "Naziv" Then
            If Table3.Visible Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position + 1
                End If
                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position - 1
                End If
                ' Handled is set for every key while the list is visible, not just the arrows, so
                ' the grid itself never acts on them in these two columns.
                e.Handled = True
            End If
            If e.KeyCode = Keys.Enter Then
                If Table3.Visible Then Table3.Focus()
            End If
            If e.KeyCode = Keys.Escape Then
                If Table3.Visible Then Table3.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blocks typing in any column other than Sifra and Naziv until the current row has a non-blank
    ''' code, and blocks it entirely when there are no rows. Comma and period are both turned into a
    ''' period in every column, so either key enters the decimal point.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim KOLONA, VarijDataField

        Dim DRV As DataRowView

        KOLONA = C1TrueDBGrid1.Col
        VarijDataField = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(KOLONA).DataColumn.DataField

        If VarijDataField <> "Sifra" And VarijDataField <> "Naziv" Then
            If DokStavkeCM.Count = 0 Then e.Handled = True : Exit Sub
            DRV = DokStavkeCM.Current
            ' OrElse makes the DBNull test run first, so Trim is never given a DBNull value.
            If IsDBNull(DRV("Sifra")) OrElse Trim(DRV("Sifra")) = "" Then
                e.Handled = True
            End If
        End If

        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." 'DecimalSeparator

    End Sub

    ''' <summary>
    ''' Fills the row the grid has just started with a code placeholder, type 8, document and
    ''' warehouse numbers, a unique Ids and zero amounts, then commits it with EndEdit.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew

        ' Clearing the sort keeps the view in table order, so rows are not re-ordered by the
        ' values written below.
        DokStavkeDV.Sort = ""

        Dim DRV As DataRowView
        Dim IDS

        ' The first candidate is one more than the rows in the view, and it is raised until
        ' IdsZauzet reports it free. For example, ZDekl.IDB = 12 with 3 rows tries "8124", and if
        ' that is taken it tries "8125".
        Dim red_br = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsPovratnicaNab.Tables("DokStavke"), "8" + ZDekl.IDB.ToString + red_br.ToString)
            red_br = red_br + 1
        Loop
        IDS = "8" + ZDekl.IDB.ToString + red_br.ToString

        DRV = DokStavkeCM.Current

        DRV("Sifra") = ""
        DRV("Tip") = 8
        ' This handler takes the document number from ZDekl.IDB, whereas DodajPrazanRed uses IDB.
        DRV("Idb") = ZDekl.IDB
        DRV("Ids") = IDS
        DRV("BrSkl") = SklBroj
        DRV("Naziv") = " "
        DRV("Red_br") = RedBrDok
        DRV("Mjera") = 1
        DRV("Kolicina") = 0
        DRV("Jed_cj") = 0
        DRV("NC") = 0
        DRV("RabatPost") = 0
        DRV("Vrednost") = 0
        DRV("NV") = 0
        DRV("PC") = 0
        DRV("PocPC") = 0
        DRV("PV") = 0
        DRV("PVSaPDV") = 0
        DRV("PDV") = 0

        DRV.EndEdit()

    End Sub

    ''' <summary>
    ''' Runs on every cell or row move. It closes the lookup list and restores the saved position,
    ''' appends a blank row when the cursor reaches the end after a row with a code, and then sets
    ''' the locks on Sifra and Naziv and the marquee style for the current cell.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange

        Try
            ' If the lookup list was open, it is hidden, the line position saved in TPozDS is
            ' restored, and UpisiPraznineURed runs before the new cell is handled.
            If Table3.Visible = True Then Table3.Visible = False : DokStavkeCM.Position = TPozDS : UpisiPraznineURed()

            Dim KOLONA, VarijDataField, Zap1, RedLabela, VNazivKol, VNazivKol1

            KOLONA = C1TrueDBGrid1.Col
            VarijDataField = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(KOLONA).DataColumn.DataField

            Zap1 = DokStavkeDV.Count()

            ' While the add-new row is current, the cursor is forced back to the first column.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then C1TrueDBGrid1.Col = 0

            RedLabela = C1TrueDBGrid1.Row
            ' A grid Row equal to the view count means the cursor is one past the last row in the
            ' view. A new blank row is appended there only when the current Sifra text is not
            ' blank.
            If RedLabela = Zap1 Then
                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then Exit Sub

                ' The check is strictly greater than 10. With 10 rows it passes and an 11th row is
                ' added; from 11 rows on it stops and sets PONISTI.
                If DEMO = True Then
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        PONISTI = True
                        Exit Sub
                    End If
                End If

                DodajPrazanRed()
                DokStavkeCM.Position = DokStavkeDV.Count
                Dim jjj = DokStavkeCM.Position
            End If

            ' In the Sifra column, Sifra is unlocked on the add-new row or when the code is blank,
            ' and locked once a code is present, so an entered code cannot be retyped there.
            If VarijDataField = "Sifra" Then
                VNazivKol = C1TrueDBGrid1.Columns("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                ElseIf VNazivKol <> "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            ElseIf VarijDataField = "Naziv" Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            Else

                ' For any other column, Sifra is locked when the current row's code is blank and
                ' unlocked otherwise.
                VNazivKol1 = C1TrueDBGrid1.Columns("Sifra").Text
                If Trim(VNazivKol1) = "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If

            End If

            ' The marquee chosen in the branches above is replaced here according to the current
            ' column's lock state: locked cells get a highlight and editable ones get a border.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(VarijDataField).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If

            ' These last checks override everything earlier: an empty view shows no marquee, and a
            ' locked split shows a highlight on a grey background.
            If Zap1 = 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            End If

            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Clears DUGME and closes the form without saving anything in this handler.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends a blank line straight to the DokStavke table rather than through the grid. It uses
    ''' the same Ids scheme as OnAddNew and zeroes more columns. It does nothing when STATDOZV is 3.
    ''' </summary>
    Private Sub DodajPrazanRed()

        If STATDOZV = 3 Then Exit Sub

        Dim DRV As DataRow
        Dim IDS
        Dim red_br = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsPovratnicaNab.Tables("DokStavke"), "8" + IDB.ToString + red_br.ToString)
            red_br = red_br + 1
        Loop
        IDS = "8" + IDB.ToString + red_br.ToString

        DRV = dsPovratnicaNab.Tables("DokStavke").NewRow

        DRV("Sifra") = ""
        DRV("Tip") = 8
        DRV("Idb") = IDB
        DRV("Ids") = IDS
        DRV("BrSkl") = SKLBroj
        DRV("Naziv") = " "
        DRV("Red_br") = RedBrDok
        DRV("Mjera") = 1
        DRV("Kolicina") = 0
        DRV("Jed_cj") = 0
        DRV("NC") = 0
        DRV("RabatPost") = 0
        DRV("Vrednost") = 0
        DRV("NV") = 0
        DRV("PC") = 0
        DRV("PocPC") = 0
        DRV("PV") = 0
        DRV("PVSaPDV") = 0
        DRV("PDV") = 0
        DRV("Jed_cjVal") = 0
        DRV("Vrednost") = 0
        DRV("VrednostVal") = 0
        DRV("ZavTrPost") = 0
        DRV("ZavTrIzn") = 0
        DRV("MarzaPost") = 0
        DRV("MarzaIzn") = 0
        DRV("DugujeN") = 0
        DRV("DugujeP") = 0
        DRV("PotrazujeN") = 0
        DRV("PotrazujeP") = 0

        ' Rows.Add places the row in the table, so the bound view and grid show it; EndEdit
        ' afterwards ends any edit still open on the row.
        dsPovratnicaNab.Tables("DokStavke").Rows.Add(DRV)
        DRV.EndEdit()
    End Sub
    ''' <summary>
    ''' Checks a typed item code; a blank or whitespace value does nothing. A found code copies the
    ''' item into the presl* fields and clears PONISTI, unless the item has RobUsl 0 or Normativ 1,
    ''' which show a message and set PONISTI. An unknown code asks whether to create it: No sets
    ''' PONISTI, Yes opens frmArtikl with preslSifra preset.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)

        Dim TRN
        Dim I

        Try
            If Trim(TValue) <> "" Then
                TRN = -1
                ' Find matches TValue against RobaDV's sort key and returns -1 when nothing
                ' matches.
                TRN = RobaDV.Find(TValue)
                If TRN > -1 Then
                    preslSifra = RobaDV(TRN)("Sifra")
                    preslNaziv = RobaDV(TRN)("Naziv")
                    preslArtikl = RobaDV(TRN)("Artikl")
                    preslSpec = RobaDV(TRN)("Spec")
                    preslJed_mj = RobaDV(TRN)("Jed_mj")
                    preslBarKod = RobaDV(TRN)("BarKod")
                    preslPC = RobaDV(TRN)("PC")
                    preslMPC = RobaDV(TRN)("MPC")
                    preslPCVal = RobaDV(TRN)("PCval")
                    preslProizvodac = RobaDV(TRN)("Proizvodac")
                    preslMjera = RobaDV(TRN)("Mjera")

                    ' A zero Mjera from the item list is replaced by 1, so the copied measure is
                    ' never zero.
                    If preslMjera = 0 Then preslMjera = 1

                    preslTipPoreza = RobaDV(TRN)("TipPoreza")
                    preslPCsaPDV = RobaDV(TRN)("PCsaPDV")
                    preslStopaPDV = RobaDV(TRN)("StopaPDV")
                    preslMinKol = RobaDV(TRN)("MinKol")
                    PreslSifraGrupe = RobaDV(TRN)("SifraGrupe")

                    ' PONISTI is cleared before the type checks, so a found and usable item leaves
                    ' it False.
                    PONISTI = False

                    If RobaDV(TRN)("RobUsl") = 0 Then
                        MsgBox("Šifra " + preslSifra + " je upotrebljena za uslugu " + preslNaziv + ".")
                        PONISTI = True
                        Exit Sub
                    End If
                    If RobaDV(TRN)("Normativ") = 1 Then
                        MsgBox("Šifra " + preslSifra + " je upotrebljena za složeni artikal " + preslNaziv + ".")
                        PONISTI = True
                        Exit Sub
                    End If
                Else
                    If MessageBox.Show("Šifre " + TValue + " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                        PONISTI = True
                    Else
                        NOVI = True
                        DODAJ = True
                        preslSifra = TValue
                        DozvoliRobUsl = False
                        Dim FrmArt As New frmArtikl
                        FrmArt.ShowDialog()
                        FrmArt.Dispose()

                        ' After the modal frmArtikl closes, PONISTI decides whether the presl*
                        ' values are turned into a new Roba row.
                        If PONISTI = False Then
                            Dim DRV As DataRow
                            DRV = dsListe.Tables("Roba").NewRow

                            DRV("Sifra") = preslSifra
                            DRV("Naziv") = preslNaziv
                            DRV("Artikl") = preslArtikl
                            DRV("Spec") = preslSpec
                            DRV("Jed_mj") = preslJed_mj
                            DRV("BarKod") = preslBarKod
                            DRV("PC") = preslPC
                            DRV("MPC") = preslMPC
                            DRV("PCVal") = preslPCVal
                            DRV("Proizvodac") = preslProizvodac
                            DRV("Mjera") = preslMjera
                            DRV("PCsaPDV") = preslPCsaPDV
                            DRV("StopaPDV") = preslStopaPDV
                            DRV("MinKol") = preslMinKol
                            DRV("Tbr") = PreslTbr

                            ' TipPoreza follows the VAT rate: "0" for StopaPDV, "1" for StopaPDVP
                            ' and "3" for a zero rate. The checks run in order, so a later match
                            ' overwrites an earlier one, and a rate matching none leaves the
                            ' column's default.
                            If preslStopaPDV = StopaPDV Then DRV("TipPoreza") = "0"
                            If preslStopaPDV = StopaPDVP Then DRV("TipPoreza") = "1"
                            If preslStopaPDV = 0 Then DRV("TipPoreza") = "3"

                            DRV("Rabat1") = 0
                            DRV("Rabat2") = 0
                            DRV("Rabat3") = 0
                            DRV("Rabat4") = 0
                            DRV("Rabat5") = 0

                            ' Zeroes the numbered stock and balance columns for slots 1 to 50, for
                            ' example TekKol1 through TekKol50.
                            For I = 1 To 50
                                DRV("TekKol" + I.ToString()) = 0
                                DRV("TekSaldN" + I.ToString()) = 0
                                DRV("TekSaldP" + I.ToString()) = 0
                            Next

                            DRV("RobUsl") = 1
                            DRV("Normativ") = 0
                            DRV("GotProizv") = 0
                            ' Rb is one more than the number of items in RobaDV before the add.
                            DRV("Rb") = RobaDV.Count + 1

                            dsListe.Tables("Roba").Rows.Add(DRV)
                            DRV.EndEdit()

                            ' The change is sent either through the web service, using the
                            ' configured credentials and address, or locally through DAcc. Both
                            ' use StrSQLListe(1), IMELISTMDB and TConnStr3. AcceptChanges then
                            ' marks the dataset unchanged, so the row is not sent again.
                            If dsListe.HasChanges() Then

                                Cursor.Current = Cursors.WaitCursor

                                Dim WS As New RensaVia.FenmeFen

                                If PREKO_WEB_SERVISA = True Then
                                    Dim NetCred As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                                    WS.PreAuthenticate = True
                                    WS.Credentials = NetCred
                                    WS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                                    WS.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                                Else
                                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                                End If

                                dsListe.AcceptChanges()
                            End If

                            ' Reloads the Roba table from the store after the insert.
                            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, including one while saving, sets PONISTI so the code counts as
            ' rejected.
            PONISTI = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
