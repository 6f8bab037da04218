' Expands bills of materials into item lines of the requisition held in the DokStavke table of
' dsTrebovanje. After the product list dialog closes, either the single chosen product (mode 1) or
' every product marked in RobaDV3 (mode 2) has its component rows read from NormativDV. For each
' product a piece-count dialog is shown, and Dekl.PreslBROJKOMADA then multiplies each component
' quantity. Component details and current stock come from RobaDV. State passes between this form
' and the dialogs only through the shared Dekl and ZDekl fields, so each flag is read right after
' the dialog that precedes it. When no cancel exit is taken, IzrUk runs and the grid is set up for
' editing.
Imports DataAccessLayer
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb
Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both modes share one path per component: look it up in RobaDV, choose between a new row and
    ''' the current one, fill the fields, then add or commit the row.
    ''' </summary>
    Private Sub btnListaNormativa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListaNormativa.Click
        Try
            ' Set before the product list opens, so frmListaProizvoda runs with it on; nothing in
            ' this method clears it afterwards.
            ZDekl.PRESLIKAJ = True

            Dim OBJ As New frmListaProizvoda
            OBJ.ShowDialog()
            ' Dispose is called right after ShowDialog because a form shown modally is only hidden
            ' when it closes, not disposed.
            OBJ.Dispose()

            ' Cancel comes back through the shared ZDekl.PONISTI flag, not through a DialogResult.
            ' A cancelled list adds nothing and falls through to IzrUk and the grid setup below.
            If ZDekl.PONISTI = False Then
                ' Mode 1 expands the one product whose code the list left in
                ' ZDekl.preslSifraProizvoda. The two mode checks are separate Ifs, so any other
                ' value adds no lines.
                If Dekl.TIPPRESLIKAVANJA = 1 Then

                    Dekl.TipProzora = 2
                    ' The piece-count dialog opens with Dekl.TipProzora = 2. After it closes,
                    ' Dekl.PreslBROJKOMADA and Dekl.PreslRNBroj are read for every component line.
                    Dim objBrKom As New frmBrKomadaIBrRN
                    objBrKom.ShowDialog()
                    objBrKom.Dispose()

                    ' Cancelling the piece count leaves before IzrUk runs and before the Sifra
                    ' column is locked, and no line has been added.
                    If ZDekl.PONISTI = True Then
                        C1TrueDBGrid1.Focus()
                        Exit Sub
                    End If

                    Dim BrKom = Dekl.PreslBROJKOMADA

                    ' Single quotes in the code are doubled so it stays one RowFilter string
                    ' literal; for example, code A'1 gives SifrNorm='A''1'. The filter stays in
                    ' place after the loop.
                    NormativDV.RowFilter = "SifrNorm='" + Replace(ZDekl.preslSifraProizvoda, "'", "''") + "'"

                    ' Each NormativDV row is one component of the product, so an empty bill yields
                    ' no lines.
                    For Each drv As DataRowView In NormativDV
                        Dim dr As DataRow = drv.Row

                        Dekl.preslSifra = Trim(dr.Item("Sifra"))
                        Dekl.preslNaziv = Trim(dr.Item("Naziv"))
                        Dim pomjedKol = dr.Item("Kolicina")
                        Dim pomjed5Kol = BrKom * dr.Item("Kolicina")

                        Dim ind As Integer = -1
                        ' These shared fields are cleared before each lookup so that a miss does
                        ' not carry the previous component's unit, article or spec into this line.
                        ' PreslStanje is not cleared, but it is only read when RobUsl is 1, and
                        ' only a hit sets that.
                        Dekl.preslJed_mj = ""
                        Dekl.preslArtikl = ""
                        Dekl.preslSpec = ""
                        ZDekl.preslRobUsl = 0
                        ' Find searches on RobaDV's sort key, so that sort must match the
                        ' component codes. If the code is not found, the name from the bill line
                        ' is kept, Jed_mj, Artikl and Spec stay empty, and RobUsl is 0, so the
                        ' line gets no projected stock.
                        ind = RobaDV.Find(Dekl.preslSifra)
                        If ind > -1 Then
                            Dekl.preslNaziv = RobaDV.Item(ind).Item("Naziv")
                            Dekl.preslArtikl = RobaDV.Item(ind).Item("Artikl")
                            Dekl.preslSpec = RobaDV.Item(ind).Item("Spec")
                            Dekl.preslJed_mj = RobaDV.Item(ind).Item("Jed_mj")

                            ' GTekKol and GTekSaldN hold column names kept in ZDekl, and a DBNull
                            ' in either column counts as 0.
                            If Not IsDBNull(RobaDV.Item(ind).Item(ZDekl.GTekKol)) Then
                                ZDekl.PreslStanje = RobaDV.Item(ind).Item(ZDekl.GTekKol)
                            Else
                                ZDekl.PreslStanje = 0
                            End If

                            If Not IsDBNull(RobaDV.Item(ind).Item(ZDekl.GTekSaldN)) Then
                                Dekl.preslSaldoN = RobaDV.Item(ind).Item(ZDekl.GTekSaldN)
                            Else
                                Dekl.preslSaldoN = 0
                            End If

                            ZDekl.preslRobUsl = RobaDV.Item(ind).Item("RobUsl")
                        End If

                        ' NOVA chooses between adding a new row and overwriting the item row
                        ' current in DokStavkeCM. With no work orders it is True; otherwise it is
                        ' False only when the current work order's Sifra is DBNull or blank.
                        Dim NOVA As Boolean = False
                        If RadniNaloziDV.Count = 0 Then
                            NOVA = True
                        Else
                            Dim drv1 As DataRowView = RadniNaloziCM.Current
                            Dim pomRN = drv1.Item("Sifra")
                            If IsDBNull(pomRN) OrElse Trim(pomRN) = "" Then
                                NOVA = False
                            Else
                                NOVA = True
                            End If
                        End If

                        Dim dr1 As DataRow
                        If NOVA = True Then
                            dr1 = dsTrebovanje.Tables("DokStavke").NewRow
                        Else
                            ' When NOVA is False, this component and every later one in the loop
                            ' write into that same current row, which is already in the table.
                            Dim drv1 As DataRowView = DokStavkeCM.Current
                            dr1 = drv1.Row
                        End If

                        ' OVDJE UPISIVANJE STAVKE

                        If NOVA = True Then
                            dr1 = dsTrebovanje.Tables("DokStavke").NewRow
                        End If

                        ' Identity fields come from the component and from the document: the fixed
                        ' Tip 23, the document's Idb, the warehouse SklBroj, and Red_br from
                        ' Dekl.RedBrDok.
                        dr1.Item("Sifra") = Dekl.preslSifra
                        dr1.Item("Tip") = 23
                        dr1.Item("Idb") = ZDekl.IDB
                        dr1.Item("BrSkl") = Dekl.SklBroj
                        dr1.Item("Naziv") = Dekl.preslNaziv
                        dr1.Item("Jed_mj") = Dekl.preslJed_mj
                        dr1.Item("Red_br") = Dekl.RedBrDok

                        ' Every amount and price column is reset to 0 first, so a reused current
                        ' row keeps none of its old values in these columns.
                        dr1.Item("Mjera") = 1
                        dr1.Item("Kolicina") = 0
                        dr1.Item("Jed_cj") = 0
                        dr1.Item("NC") = 0
                        dr1.Item("RabatPost") = 0
                        dr1.Item("Vrednost") = 0

                        dr1.Item("NV") = 0
                        dr1.Item("PC") = 0

                        dr1.Item("PocPC") = 0
                        dr1.Item("PV") = 0
                        dr1.Item("PVSaPDV") = 0
                        dr1.Item("PDV") = 0

                        dr1.Item("Jed_cjVal") = 0
                        dr1.Item("Vrednost") = 0
                        dr1.Item("VrednostVal") = 0

                        dr1.Item("ZavTrPost") = 0
                        dr1.Item("ZavTrIzn") = 0

                        dr1.Item("MarzaPost") = 0
                        dr1.Item("MarzaIzn") = 0

                        dr1.Item("DugujeN") = 0
                        dr1.Item("DugujeP") = 0

                        dr1.Item("PotrazujeN") = 0
                        dr1.Item("PotrazujeP") = 0
                        dr1.Item("NarKol") = 0
                        dr1.Item("IzdKolN") = 0
                        dr1.Item("Norm") = 0

                        ' FiktStanje is written only when RobUsl is 1; otherwise this code leaves
                        ' the column as it was.
                        If ZDekl.preslRobUsl = 1 Then
                            dr1.Item("FiktStanje") = ZDekl.PreslStanje
                        End If

                        dr1.Item("Artikl") = Dekl.preslArtikl
                        dr1.Item("Spec") = Dekl.preslSpec
                        ' Ordered and requested quantities are the bill quantity times the piece
                        ' count. For example, 2.5 per piece and 4 pieces gives NarKol = Kolicina =
                        ' 10.
                        dr1.Item("NarKol") = dr.Item("Kolicina") * Dekl.PreslBROJKOMADA
                        dr1.Item("Kolicina") = dr.Item("Kolicina") * Dekl.PreslBROJKOMADA
                        dr1.Item("IzdKolN") = 0
                        dr1.Item("IdbRN") = Dekl.PreslRNBroj

                        ' PromjenaStanja holds the same product for the projected stock below. It
                        ' is not declared in this method, so it still holds the last line's change
                        ' after the click ends.
                        PromjenaStanja = dr.Item("Kolicina") * Dekl.PreslBROJKOMADA
                        If IsDBNull(dr1.Item("Kolicina")) Then
                            dr1.Item("Kolicina") = 0
                        End If
                        ' PC was set to 0 above, so PV, PVSaPDV and PDV all come out 0 here. With
                        ' PC 2, Kolicina 10 and a rate of 17, they would be 20, 23.4 and 3.4.
                        dr1.Item("PV") = dr1.Item("Kolicina") * dr1.Item("PC")
                        dr1.Item("PVSaPDV") = dr1.Item("Kolicina") * dr1.Item("PC") * (1 + (Dekl.preslStopaPDV / 100))
                        dr1.Item("PDV") = dr1.Item("Kolicina") * dr1.Item("PC") * (Dekl.preslStopaPDV / 100)

                        ' The line is an outflow: Izlaz mirrors Kolicina and Ulaz is 0.
                        dr1.Item("Izlaz") = dr1.Item("Kolicina")
                        dr1.Item("Ulaz") = 0

                        ' Projected stock is current stock minus this line; for example, 30 in
                        ' stock less 10 gives FiktStanje 20.
                        If ZDekl.preslRobUsl = 1 Then
                            dr1.Item("FiktStanje") = dr1.Item("FiktStanje") - PromjenaStanja
                        End If
                        ' A new row joins DokStavke only after all its fields are set, because
                        ' until Rows.Add it is detached from the table.
                        If NOVA = True Then
                            dsTrebovanje.Tables("DokStavke").Rows.Add(dr1)
                        End If

                        ' EndEdit commits pending edits on a row that was already in the table, so
                        ' the bound views see the new values.
                        dr1.EndEdit()

                    Next

                End If

                ' Mode 2 expands every product the list marked, one after another, and asks for a
                ' piece count for each.
                If Dekl.TIPPRESLIKAVANJA = 2 Then

                    Dim Pozicija = DokStavkeCM.Position
                    DokStavkeCM.Position = Pozicija

                    ' The current RobaDV3 filter is saved so it can be put back both on cancel and
                    ' after the loop.
                    Dim RobaFilter = RobaDV3.RowFilter

                    Dim FilterRobUsl = "RobUsl=1"
                    Dim FilterNormativ = " AND Normativ=1"
                    ' Only rows with RobUsl 1 and Normativ 1 are walked.
                    RobaDV3.RowFilter = FilterRobUsl + FilterNormativ

                    Dim pomRed = 1

                    For Each drv2 As DataRowView In RobaDV3
                        Dim dr2 As DataRow = drv2.Row

                        ' A row counts as marked only when Oznaka is not DBNull and equals 1.
                        If Not IsDBNull(dr2.Item("Oznaka")) Then
                            If dr2.Item("Oznaka") = 1 Then
                                Dim pomRB = DokStavkeDV.Count + 1
                                Dim pomRB4 = pomRed.ToString + ZDekl.IDB.ToString + pomRB.ToString
                                Dim SifProiz = dr2.Item("Sifra")

                                ' The product's code and name go into the shared fields, so the
                                ' piece-count dialog runs with them set and the NormativDV filter
                                ' below uses the code.
                                ZDekl.preslSifraProizvoda = SifProiz
                                ZDekl.preslNazivProizvoda = dr2.Item("Naziv")

                                Dekl.TipProzora = 2
                                Dim objBrKom As New frmBrKomadaIBrRN
                                objBrKom.ShowDialog()
                                objBrKom.Dispose()

                                ' Cancel here stops the whole batch. Lines already added for
                                ' earlier marked products stay, the saved filter is restored, and
                                ' IzrUk and the grid setup are skipped.
                                If ZDekl.PONISTI = True Then
                                    RobaDV3.RowFilter = RobaFilter
                                    C1TrueDBGrid1.Focus()
                                    Exit Sub
                                End If

                                Dim BrKom = Dekl.PreslBROJKOMADA

                                NormativDV.RowFilter = "SifrNorm='" + Replace(ZDekl.preslSifraProizvoda, "'", "''") + "'"

                                ' From here each component becomes a line exactly as in mode 1,
                                ' including the RobaDV lookup, the NOVA choice and the FiktStanje
                                ' calculation.
                                For Each drv As DataRowView In NormativDV
                                    Dim dr As DataRow = drv.Row

                                    Dekl.preslSifra = Trim(dr.Item("Sifra"))
                                    Dekl.preslNaziv = Trim(dr.Item("Naziv"))
                                    Dim pomjedKol = dr.Item("Kolicina")
                                    Dim pomjed5Kol = BrKom * dr.Item("Kolicina")

                                    Dim ind As Integer = -1
                                    Dekl.preslJed_mj = ""
                                    Dekl.preslArtikl = ""
                                    Dekl.preslSpec = ""
                                    ZDekl.preslRobUsl = 0
                                    ind = RobaDV.Find(Dekl.preslSifra)
                                    If ind > -1 Then
                                        Dekl.preslNaziv = RobaDV.Item(ind).Item("Naziv")
                                        Dekl.preslArtikl = RobaDV.Item(ind).Item("Artikl")
                                        Dekl.preslSpec = RobaDV.Item(ind).Item("Spec")
                                        Dekl.preslJed_mj = RobaDV.Item(ind).Item("Jed_mj")

                                        If Not IsDBNull(RobaDV.Item(ind).Item(ZDekl.GTekKol)) Then
                                            ZDekl.PreslStanje = RobaDV.Item(ind).Item(ZDekl.GTekKol)
                                        Else
                                            ZDekl.PreslStanje = 0
                                        End If

                                        If Not IsDBNull(RobaDV.Item(ind).Item(ZDekl.GTekSaldN)) Then
                                            Dekl.preslSaldoN = RobaDV.Item(ind).Item(ZDekl.GTekSaldN)
                                        Else
                                            Dekl.preslSaldoN = 0
                                        End If

                                        ZDekl.preslRobUsl = RobaDV.Item(ind).Item("RobUsl")
                                    End If

                                    Dim NOVA As Boolean = False
                                    If RadniNaloziDV.Count = 0 Then
                                        NOVA = True
                                    Else
                                        Dim drv1 As DataRowView = RadniNaloziCM.Current
                                        Dim pomRN = drv1.Item("Sifra")
                                        If IsDBNull(pomRN) OrElse Trim(pomRN) = "" Then
                                            NOVA = False
                                        Else
                                            NOVA = True
                                        End If
                                    End If

                                    Dim dr1 As DataRow
                                    If NOVA = True Then
                                        dr1 = dsTrebovanje.Tables("DokStavke").NewRow
                                    Else
                                        Dim drv1 As DataRowView = DokStavkeCM.Current
                                        dr1 = drv1.Row
                                    End If

                                    ' OVDJE UPISIVANJE STAVKE

                                    If NOVA = True Then
                                        dr1 = dsTrebovanje.Tables("DokStavke").NewRow
                                    End If

                                    dr1.Item("Sifra") = Dekl.preslSifra
                                    dr1.Item("Tip") = 23
                                    dr1.Item("Idb") = ZDekl.IDB
                                    dr1.Item("BrSkl") = Dekl.SklBroj
                                    dr1.Item("Naziv") = Dekl.preslNaziv
                                    dr1.Item("Jed_mj") = Dekl.preslJed_mj
                                    dr1.Item("Red_br") = Dekl.RedBrDok

                                    dr1.Item("Mjera") = 1
                                    dr1.Item("Kolicina") = 0
                                    dr1.Item("Jed_cj") = 0
                                    dr1.Item("NC") = 0
                                    dr1.Item("RabatPost") = 0
                                    dr1.Item("Vrednost") = 0

                                    dr1.Item("NV") = 0
                                    dr1.Item("PC") = 0

                                    dr1.Item("PocPC") = 0
                                    dr1.Item("PV") = 0
                                    dr1.Item("PVSaPDV") = 0
                                    dr1.Item("PDV") = 0

                                    dr1.Item("Jed_cjVal") = 0
                                    dr1.Item("Vrednost") = 0
                                    dr1.Item("VrednostVal") = 0

                                    dr1.Item("ZavTrPost") = 0
                                    dr1.Item("ZavTrIzn") = 0

                                    dr1.Item("MarzaPost") = 0
                                    dr1.Item("MarzaIzn") = 0

                                    dr1.Item("DugujeN") = 0
                                    dr1.Item("DugujeP") = 0

                                    dr1.Item("PotrazujeN") = 0
                                    dr1.Item("PotrazujeP") = 0
                                    dr1.Item("NarKol") = 0
                                    dr1.Item("IzdKolN") = 0
                                    dr1.Item("Norm") = 0

                                    If ZDekl.preslRobUsl = 1 Then
                                        dr1.Item("FiktStanje") = ZDekl.PreslStanje
                                    End If

                                    dr1.Item("Artikl") = Dekl.preslArtikl
                                    dr1.Item("Spec") = Dekl.preslSpec
                                    dr1.Item("NarKol") = dr.Item("Kolicina") * Dekl.PreslBROJKOMADA
                                    dr1.Item("Kolicina") = dr.Item("Kolicina") * Dekl.PreslBROJKOMADA
                                    dr1.Item("IzdKolN") = 0
                                    dr1.Item("IdbRN") = Dekl.PreslRNBroj

                                    PromjenaStanja = dr.Item("Kolicina") * Dekl.PreslBROJKOMADA
                                    If IsDBNull(dr1.Item("Kolicina")) Then
                                        dr1.Item("Kolicina") = 0
                                    End If
                                    dr1.Item("PV") = dr1.Item("Kolicina") * dr1.Item("PC")
                                    dr1.Item("PVSaPDV") = dr1.Item("Kolicina") * dr1.Item("PC") * (1 + (Dekl.preslStopaPDV / 100))
                                    dr1.Item("PDV") = dr1.Item("Kolicina") * dr1.Item("PC") * (Dekl.preslStopaPDV / 100)

                                    dr1.Item("Izlaz") = dr1.Item("Kolicina")
                                    dr1.Item("Ulaz") = 0

                                    If ZDekl.preslRobUsl = 1 Then
                                        dr1.Item("FiktStanje") = dr1.Item("FiktStanje") - PromjenaStanja
                                    End If
                                    If NOVA = True Then
                                        dsTrebovanje.Tables("DokStavke").Rows.Add(dr1)
                                    End If

                                    dr1.EndEdit()

                                Next

                            End If
                        End If
                    Next

                    ' Puts back the RobaDV3 filter saved before the walk, so the grid view shows
                    ' what it showed before the click.
                    RobaDV3.RowFilter = RobaFilter

                End If
            End If

            ' Runs once after all lines are written, and only on paths that did not exit through a
            ' piece-count cancel.
            IzrUk()

            ' Locks the Sifra column in the first split so the expanded lines' codes are not
            ' edited in the grid, and the marquee then highlights single cells.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            ' Any exception's message is shown and nothing is rolled back, so rows added before
            ' the failure stay in DokStavke.
            MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
