' Handles the requisition form's copying of bill-of-materials lines and its edit-mode toggle. The
' copy handler opens product and piece-count dialogs. After each one closes, it reads the outcome
' from shared fields on ZDekl and Dekl: PONISTI as the cancel flag, plus the chosen product code,
' piece count and work-order number. It then expands each product's NormativDV lines into
' DokStavke rows whose quantity is the per-piece norm times the piece count, taking material
' details and stock from RobaDV. The checkbox handler unlocks or locks the grid and enables or
' disables the edit buttons together, btnListaNormativa among them.
Imports System.Windows.Forms
Imports System.data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Proizvodnja.frmPregledRadnogNaloga
Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies material lines into the document in one of two modes taken from Dekl.TIPPRESLIKAVANJA
    ''' after the product list closes. Mode 1 copies the norm of the single product picked there,
    ''' and mode 2 copies the norm of every item in RobaDV3 marked with Oznaka = 1. If the product
    ''' list is cancelled, both branches are skipped, but the totals call and grid setup at the end
    ''' still run.
    ''' </summary>
    Private Sub btnListaNormativa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListaNormativa.Click

        Try
            ZDekl.PRESLIKAJ = True
            ' The list is shown modally and disposed. PRESLIKAJ is set before it opens, and its
            ' result is read from the shared fields afterwards.
            Dim frm As New frmListaProizvoda
            frm.ShowDialog()
            frm.Dispose()
            If ZDekl.PONISTI = False Then
                ' In single-product mode, the product code is whatever the product list left in
                ' ZDekl.preslSifraProizvoda, and the piece count and work order come from
                ' frmBrKomadaIBrRN.
                If Dekl.TIPPRESLIKAVANJA = 1 Then
                    Dekl.TipProzora = 2
                    Dim frm2 As New frmBrKomadaIBrRN
                    frm2.ShowDialog()
                    frm2.Dispose()
                    ' Cancelling the piece-count dialog here leaves the sub at once, so on this
                    ' path IzrUk and the grid locking below are not run.
                    If ZDekl.PONISTI = True Then
                        C1TrueDBGrid1.Focus()
                        Exit Sub
                    End If
                    Dim BrKom = Dekl.PreslBROJKOMADA
                    ' Restricts NormativDV to the lines of the chosen product, with the code
                    ' quoted as a string literal in the filter expression. A product with no norm
                    ' lines makes the loop do nothing, so no rows are added.
                    NormativDV.RowFilter() = "SifrNorm=" + "'" + ZDekl.preslSifraProizvoda + "'"
                    For Each drvNorm As DataRowView In NormativDV
                        Dim drNorm As DataRow = drvNorm.Row
                        Dekl.preslSifra = Trim(drNorm.Item("Sifra"))
                        Dekl.preslNaziv = Trim(drNorm.Item("Naziv"))
                        Dim NormKol = drNorm.Item("Kolicina")
                        Dim PotrebnaKolicina = BrKom * drNorm.Item("Kolicina")
                        Dim i = -1
                        Dekl.preslJed_mj = ""
                        ' Find searches RobaDV's sort key and returns -1 when the code is absent.
                        ' In that case only Sifra and Naziv come from the bill of materials,
                        ' Jed_mj, Artikl and Spec stay empty, and PreslStanje and preslRobUsl are 0.
                        i = RobaDV.Find(Dekl.preslSifra)
                        ' When the material is found, its RobaDV name replaces the Naziv from the
                        ' norm line. GTekKol and GTekSaldN hold the stock column names to read,
                        ' and DBNull in either column is read as 0.
                        If i > -1 Then
                            Dekl.preslNaziv = RobaDV.Item(i).Item("Naziv")
                            Dekl.preslArtikl = RobaDV.Item(i).Item("Artikl")
                            Dekl.preslSpec = RobaDV.Item(i).Item("Spec")
                            Dekl.preslJed_mj = RobaDV.Item(i).Item("Jed_mj")
                            If Not IsDBNull(RobaDV.Item(i).Item(ZDekl.GTekKol)) Then
                                ZDekl.PreslStanje = RobaDV.Item(i).Item(ZDekl.GTekKol)
                            Else
                                ZDekl.PreslStanje = 0
                            End If
                            If Not IsDBNull(RobaDV.Item(i).Item(ZDekl.GTekSaldN)) Then
                                Dekl.preslSaldoN = RobaDV.Item(i).Item(ZDekl.GTekSaldN)
                            Else
                                Dekl.preslSaldoN = 0
                            End If
                            ZDekl.preslRobUsl = RobaDV.Item(i).Item("RobUsl")
                        Else
                            Dekl.preslArtikl = ""
                            Dekl.preslSpec = ""
                            ZDekl.PreslStanje = 0
                            ZDekl.preslRobUsl = 0
                        End If
                        ' NOVIRED chooses between adding a row and overwriting one. With no work
                        ' orders, or when the current work order's Sifra is filled, a fresh
                        ' DokStavke row is built. When that Sifra is DBNull or blank, the row
                        ' under DokStavkeCM's cursor is taken and its fields are overwritten.
                        Dim NOVIRED As Object = False
                        If RadniNaloziDV.Count = 0 Then
                            NOVIRED = True
                        Else
                            Dim drVRN As DataRowView = RadniNaloziCM.Current
                            Dim Sifra = drVRN.Item("Sifra")
                            If IsDBNull(Sifra) OrElse Trim(Sifra) = "" Then
                                NOVIRED = False
                            Else
                                NOVIRED = True
                            End If
                        End If
                        Dim dr As DataRow
                        If NOVIRED = True Then
                            dr = dsTrebovanje.Tables("DokStavke").NewRow
                        Else
                            Dim drDokSt As DataRowView = DokStavkeCM.Current
                            dr = drDokSt.Row
                        End If
                        If NOVIRED = True Then
                            dr = dsTrebovanje.Tables("DokStavke").NewRow
                        End If
                        ' Sets the row's identity fields (type 23, document ZDekl.IDB,
                        ' Dekl.SklBroj) and clears every amount, price and quantity before the
                        ' norm quantity is written further down.
                        dr.Item("Sifra") = Dekl.preslSifra
                        dr.Item("Tip") = 23
                        dr.Item("Idb") = ZDekl.IDB
                        dr.Item("BrSkl") = Dekl.SklBroj
                        dr.Item("Naziv") = Dekl.preslNaziv
                        dr.Item("Jed_mj") = Dekl.preslJed_mj
                        dr.Item("Red_br") = Dekl.RedBrDok
                        dr.Item("Mjera") = 1
                        dr.Item("Kolicina") = 0
                        dr.Item("Jed_cj") = 0
                        dr.Item("NC") = 0
                        dr.Item("RabatPost") = 0
                        dr.Item("Vrednost") = 0
                        dr.Item("NV") = 0
                        dr.Item("PC") = 0
                        dr.Item("PocPC") = 0
                        dr.Item("PV") = 0
                        dr.Item("PVSaPDV") = 0
                        dr.Item("PDV") = 0
                        dr.Item("Jed_cjVal") = 0
                        dr.Item("Vrednost") = 0
                        dr.Item("VrednostVal") = 0
                        dr.Item("ZavTrPost") = 0
                        dr.Item("ZavTrIzn") = 0
                        dr.Item("MarzaPost") = 0
                        dr.Item("MarzaIzn") = 0
                        dr.Item("DugujeN") = 0
                        dr.Item("DugujeP") = 0
                        dr.Item("PotrazujeN") = 0
                        dr.Item("PotrazujeP") = 0
                        dr.Item("NarKol") = 0
                        dr.Item("IzdKolN") = 0
                        dr.Item("Norm") = 0
                        ' For items with RobUsl = 1, FiktStanje starts from the stock just read
                        ' from RobaDV and is reduced by the requested quantity below. Other items
                        ' leave FiktStanje untouched.
                        If ZDekl.preslRobUsl = 1 Then
                            dr.Item("FiktStanje") = ZDekl.PreslStanje
                        End If
                        dr.Item("Artikl") = Dekl.preslArtikl
                        dr.Item("Spec") = Dekl.preslSpec
                        ' The quantity is the per-piece norm times the piece count, so a norm of
                        ' 2.5 for 4 pieces gives NarKol and Kolicina of 10. PromjenaStanja is a
                        ' form-level field that holds the same amount for the stock adjustment.
                        dr.Item("NarKol") = drNorm.Item("Kolicina") * Dekl.PreslBROJKOMADA
                        dr.Item("Kolicina") = drNorm.Item("Kolicina") * Dekl.PreslBROJKOMADA
                        dr.Item("IzdKolN") = 0
                        ' IdbRN ties the line to the work-order number chosen in frmBrKomadaIBrRN.
                        dr.Item("IdbRN") = Dekl.PreslRNBroj
                        PromjenaStanja = drNorm.Item("Kolicina") * Dekl.PreslBROJKOMADA
                        If IsDBNull(dr.Item("Kolicina")) = True Then
                            dr.Item("Kolicina") = 0

                        End If
                        ' These values are Kolicina times PC, with VAT at Dekl.preslStopaPDV
                        ' percent. Kolicina 10, PC 5 and a rate of 17 give PV 50, PDV 8.5 and
                        ' PVSaPDV 58.5. PC was set to 0 above, so on this path all three come out
                        ' 0.
                        dr.Item("PV") = dr.Item("Kolicina") * dr.Item("PC")
                        dr.Item("PVSaPDV") = (dr.Item("Kolicina") * dr.Item("PC")) * (1 + (Dekl.preslStopaPDV / 100))
                        dr.Item("PDV") = (dr.Item("Kolicina") * dr.Item("PC")) * (Dekl.preslStopaPDV / 100)
                        ' The whole quantity is booked to Izlaz and none to Ulaz.
                        dr.Item("Izlaz") = dr.Item("Kolicina")
                        dr.Item("Ulaz") = 0
                        ' With a stock of 30 and a requested 10, FiktStanje ends at 20.
                        If ZDekl.preslRobUsl = 1 Then
                            dr.Item("FiktStanje") = dr.Item("FiktStanje") - PromjenaStanja
                        End If
                        ' Only a newly built row is added to the table, because a taken current
                        ' row is already in it. EndEdit then ends the pending edit on whichever
                        ' row was filled.
                        If NOVIRED = True Then dsTrebovanje.Tables("DokStavke").Rows.Add(dr)
                        dr.EndEdit()
                    Next
                End If
                ' In multi-product mode, the same expansion as mode 1 is repeated for each marked
                ' product. RobaDV3's filter is narrowed to items with RobUsl = 1 and Normativ = 1
                ' and saved in STARIFILTER beforehand.
                If Dekl.TIPPRESLIKAVANJA = 2 Then
                    'DODATO 11.06.2009
                    Dim CPOZPOS = DokStavkeCM.Position
                    DokStavkeCM.Position = CPOZPOS
                    Dim STARIFILTER = RobaDV3.RowFilter
                    RobaDV3.RowFilter = "RobUsl=1" + " AND Normativ=1"
                    Dim BrOZ = 1
                    ' Each marked product opens its own piece-count dialog. Cancelling any of them
                    ' stops the loop. Rows already added for earlier products stay, and the
                    ' filter restore, IzrUk and the grid locking below still run.
                    For Each drvRob As DataRowView In RobaDV3
                        Dim drRob As DataRow = drvRob.Row
                        ' Rows whose Oznaka is DBNull or anything other than 1 are skipped.
                        If IsDBNull(drRob.Item("Oznaka")) = False Then
                            If drRob.Item("Oznaka") = 1 Then
                                Dim DokStavkeDVROWS = DokStavkeDV.Count + 1
                                Dim strDokStavkeDVROWS = DokStavkeDVROWS.ToString
                                Dim strBrOZ = BrOZ.ToString
                                Dim strZDekl = ZDekl.IDB.ToString
                                Dim AISIfrDok = strBrOZ + strZDekl + strDokStavkeDVROWS

                                ' The marked item's code and name replace what the product list
                                ' left in these shared fields, and the norm filter below uses this
                                ' code.
                                ZDekl.preslSifraProizvoda = drRob.Item("Sifra")
                                ZDekl.preslNazivProizvoda = drRob.Item("Naziv")

                                Dekl.TipProzora = 2
                                Dim frm2 As New frmBrKomadaIBrRN
                                frm2.ShowDialog()
                                frm2.Dispose()
                                If ZDekl.PONISTI = True Then
                                    C1TrueDBGrid1.Focus()
                                    Exit For
                                End If
                                Dim BrKom = Dekl.PreslBROJKOMADA
                                NormativDV.RowFilter() = "SifrNorm=" + "'" + ZDekl.preslSifraProizvoda + "'"
                                ' The piece count entered for this product applies to every one of
                                ' its norm lines, computed exactly as in mode 1.
                                For Each drvNorm As DataRowView In NormativDV
                                    Dim drNorm As DataRow = drvNorm.Row
                                    Dekl.preslSifra = Trim(drNorm.Item("Sifra"))
                                    Dekl.preslNaziv = Trim(drNorm.Item("Naziv"))
                                    Dim NormKol = drNorm.Item("Kolicina")
                                    Dim PotrebnaKolicina = BrKom * drNorm.Item("Kolicina")
                                    Dim i = -1
                                    Dekl.preslJed_mj = ""
                                    i = RobaDV.Find(Dekl.preslSifra)
                                    If i > -1 Then
                                        Dekl.preslNaziv = RobaDV.Item(i).Item("Naziv")
                                        Dekl.preslArtikl = RobaDV.Item(i).Item("Artikl")
                                        Dekl.preslSpec = RobaDV.Item(i).Item("Spec")
                                        Dekl.preslJed_mj = RobaDV.Item(i).Item("Jed_mj")
                                        If Not IsDBNull(RobaDV.Item(i).Item(ZDekl.GTekKol)) Then
                                            ZDekl.PreslStanje = RobaDV.Item(i).Item(ZDekl.GTekKol)
                                        Else
                                            ZDekl.PreslStanje = 0
                                        End If

                                        If Not IsDBNull(RobaDV.Item(i).Item(ZDekl.GTekSaldN)) Then
                                            Dekl.preslSaldoN = RobaDV.Item(i).Item(ZDekl.GTekSaldN)
                                        Else
                                            Dekl.preslSaldoN = 0
                                        End If

                                        ZDekl.preslRobUsl = RobaDV.Item(i).Item("RobUsl")
                                    Else
                                        Dekl.preslArtikl = ""
                                        Dekl.preslSpec = ""
                                        ZDekl.PreslStanje = 0
                                        ZDekl.preslRobUsl = 0
                                    End If
                                    ' The row choice is the same as in mode 1. A blank current
                                    ' work-order Sifra means the current DokStavke row is
                                    ' overwritten instead of a new one being added.
                                    Dim NOVIRED As Object = False
                                    If RadniNaloziDV.Count = 0 Then
                                        NOVIRED = True
                                    Else
                                        Dim drVRN As DataRowView = RadniNaloziCM.Current
                                        Dim Sifra = drVRN.Item("Sifra")
                                        If IsDBNull(Sifra) OrElse Trim(Sifra) = "" Then
                                            NOVIRED = False
                                        Else
                                            NOVIRED = True
                                        End If
                                    End If
                                    Dim dr As DataRow
                                    If NOVIRED = True Then
                                        dr = dsTrebovanje.Tables("DokStavke").NewRow
                                    Else
                                        Dim drDokSt As DataRowView = DokStavkeCM.Current
                                        dr = drDokSt.Row
                                    End If
                                    If NOVIRED = True Then
                                        dr = dsTrebovanje.Tables("DokStavke").NewRow
                                    End If
                                    dr.Item("Sifra") = Dekl.preslSifra
                                    dr.Item("Tip") = 23
                                    dr.Item("Idb") = ZDekl.IDB
                                    dr.Item("BrSkl") = Dekl.SklBroj
                                    dr.Item("Naziv") = Dekl.preslNaziv
                                    dr.Item("Jed_mj") = Dekl.preslJed_mj
                                    dr.Item("Red_br") = Dekl.RedBrDok
                                    dr.Item("Mjera") = 1
                                    dr.Item("Kolicina") = 0
                                    dr.Item("Jed_cj") = 0
                                    dr.Item("NC") = 0
                                    dr.Item("RabatPost") = 0
                                    dr.Item("Vrednost") = 0
                                    dr.Item("NV") = 0
                                    dr.Item("PC") = 0
                                    dr.Item("PocPC") = 0
                                    dr.Item("PV") = 0
                                    dr.Item("PVSaPDV") = 0
                                    dr.Item("PDV") = 0
                                    dr.Item("Jed_cjVal") = 0
                                    dr.Item("Vrednost") = 0
                                    dr.Item("VrednostVal") = 0
                                    dr.Item("ZavTrPost") = 0
                                    dr.Item("ZavTrIzn") = 0
                                    dr.Item("MarzaPost") = 0
                                    dr.Item("MarzaIzn") = 0
                                    dr.Item("DugujeN") = 0
                                    dr.Item("DugujeP") = 0
                                    dr.Item("PotrazujeN") = 0
                                    dr.Item("PotrazujeP") = 0
                                    dr.Item("NarKol") = 0
                                    dr.Item("IzdKolN") = 0
                                    dr.Item("Norm") = 0
                                    If ZDekl.preslRobUsl = 1 Then
                                        dr.Item("FiktStanje") = ZDekl.PreslStanje
                                    End If
                                    dr.Item("Artikl") = Dekl.preslArtikl
                                    dr.Item("Spec") = Dekl.preslSpec
                                    dr.Item("NarKol") = drNorm.Item("Kolicina") * Dekl.PreslBROJKOMADA
                                    dr.Item("Kolicina") = drNorm.Item("Kolicina") * Dekl.PreslBROJKOMADA
                                    dr.Item("IzdKolN") = 0
                                    'UPIS POZICIJE U RADNOM NALOGU
                                    dr.Item("IdbRN") = Dekl.PreslRNBroj
                                    PromjenaStanja = drNorm.Item("Kolicina") * Dekl.PreslBROJKOMADA
                                    If IsDBNull(dr.Item("Kolicina")) = True Then
                                        dr.Item("Kolicina") = 0

                                    End If
                                    dr.Item("PV") = dr.Item("Kolicina") * dr.Item("PC")
                                    dr.Item("PVSaPDV") = (dr.Item("Kolicina") * dr.Item("PC")) * (1 + (Dekl.preslStopaPDV / 100))
                                    dr.Item("PDV") = (dr.Item("Kolicina") * dr.Item("PC")) * (Dekl.preslStopaPDV / 100)
                                    dr.Item("Izlaz") = dr.Item("Kolicina")
                                    dr.Item("Ulaz") = 0
                                    If ZDekl.preslRobUsl = 1 Then
                                        dr.Item("FiktStanje") = dr.Item("FiktStanje") - PromjenaStanja
                                    End If
                                    If NOVIRED = True Then dsTrebovanje.Tables("DokStavke").Rows.Add(dr)
                                    dr.EndEdit()
                                Next
                            End If
                        End If

                    Next
                    ' Puts back the saved filter so that RobaDV3 shows the same rows as before the
                    ' copy.
                    RobaDV3.RowFilter() = STARIFILTER
                End If
            End If

            ' Reached after either mode and after a cancelled product list. The Sifra column is
            ' locked so the copied material codes cannot be retyped in the grid, and
            ' cell-highlight marquee is set before the grid takes focus.
            IzrUk()
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            ' Any exception is only shown as a message. Rows added before it stay in DokStavke,
            ' and IzrUk and the grid setup are skipped.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the form between editing and read-only. Checking unlocks the grid's first split
    ''' with a white background and enables the edit buttons, the date and the document field.
    ''' Unchecking locks them again with a Gainsboro background and disables btnPovezi in every
    ''' case.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        If chkOmogIzm.Checked = True Then
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.White
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnBrisiretke.Enabled = True
            txtDatum.Enabled = True
            txtDokument.BackColor = Color.White
            txtDokument.Enabled = True
            btnListaNormativa.Enabled = True
            btnListRn.Enabled = True
            ' btnPovezi is re-enabled only while TPOVEZANO is False, so it stays disabled even in
            ' edit mode once that flag is set.
            If TPOVEZANO = False Then
                btnPovezi.Enabled = True
            End If
        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnBrisiretke.Enabled = False
            txtDatum.Enabled = False
            txtDokument.BackColor = Color.Gainsboro
            txtDokument.Enabled = False
            btnListaNormativa.Enabled = False
            btnListRn.Enabled = False
            btnPovezi.Enabled = False
        End If
    End Sub

End Class
