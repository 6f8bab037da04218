' Recalculates the stock card for one item code in place. The routine walks the item's document
' rows in RbTK, Rb order and carries running quantity, purchase-value balance, retail-value
' balance, unit cost and last selling price from row to row through the shared ZDekl fields.
' Before the pass it deletes the item's rows of Tip 3 and clears its entries from the levelling
' table through BrisiTabluNivelacija. During the pass it adds an automatic levelling row ("Zpc")
' to TTableNiv whenever the selling price changes between consecutive rows. The final balances are
' left in ZDekl.PreslNSaldo, PreslPSaldo and PreslStanje.
Imports VB = Microsoft.VisualBasic
Partial Module SkladisneFunkcije

    Sub ObračunajKarticu(ByVal TDV, ByVal TCM, ByVal FSifra, ByVal TTableNiv, ByVal TTForm)
        Try
            Dim TFilter As Object, pos As Object, I As Long, TSort As Object
            ' TFilter and TSort hold the caller's view settings, and pos holds the caller's
            ' position. Only the sort and the position are put back at the end.
            TFilter = TDV.rowfilter
            TSort = TDV.sort
            pos = TCM.position
            Dim TSaldoNVCjen, TSaldoPVCjen, PrethStanje
            PrethStanje = 0
            TSaldoNVCjen = 0
            TSaldoPVCjen = 0
            Dim TSaldoNv, TSaldoPV
            Dim tRow As DataRow

            Dim TDRV As DataRowView
            Dim Tidb
            Dim TRbTK, PrethRbTK, PrethRbTK1, RbZa
            Dim TPC, Suma
            Dim StaroPC, NovoPC, PrethPCZPC, razlikaUVrednostima, Stanje1, PrethPSaldo1
            Dim tRow1 As DataRow
            Dim Povisenje1 As Double, Snizenje1 As Double, razlikaUVrednostima1
            Dim tRow2 As DataRow
            Dim RazlikaPC, StanjeZPC, Stanje4, RazlikaPCZPC, RbZaZPC, TSaldoPVZPC
            Dim NovaKoli, iznos1, iznoz
            Dim Stiznos, NovIznosNiv, RazlikaSaPDV As Double
            Dim PrethPCZPC1
            Dim razlikaStanje As Double
            ' Str(3) gives " 3" with a leading space, which the filter expression accepts. The
            ' view now holds only this item's rows whose Tip equals 3.
            TDV.RowFilter = "Sifra='" + FSifra + "'" + " And Tip=" + Str(3)
            ' The loop bound is read once, so the loop runs as many times as rows matched at the
            ' start. Each pass deletes whichever row the currency manager currently holds.
            For I = 0 To TDV.Count - 1
                TDRV = TCM.Current
                TDRV.Delete()
            Next

            BrisiTabluNivelacija(TTableNiv, FSifra, TTForm)

            ' The view is widened to all of the item's rows. The RbTK, Rb sort fixes the
            ' chronological order that every running balance below depends on.
            TDV.RowFilter = "Sifra='" + FSifra + "'"
            TDV.Sort = "RbTK, Rb"

            Dim PrethRBSort, PrethStanPost
            PrethRBSort = 0
            TCM.position = PrethRBSort

            ' The running balances are reset so the card always starts from zero stock and zero
            ' value, with no previous selling price.
            ZDekl.PrethNSaldo = 0
            ZDekl.PrethPSaldo = 0
            ZDekl.PrethStanje = 0
            ZDekl.PrethJedCj = 0
            ZDekl.PrethPC = 0

            ' PrethStanPost counts the rows already processed. It stays 0 on the first row, so no
            ' automatic levelling can be made before a previous price exists. PrethRbTK1 equals 1
            ' only on the first row.
            PrethRbTK = -1
            PrethStanPost = PrethRBSort
            PrethRbTK1 = 1

            Dim Referentno, FExRate As Double

            For Each row1 As DataRowView In TDV
                Suma = 0
                tRow = row1.Row
                Tidb = tRow.Item("Idb")
                TRbTK = tRow.Item("RbTK")
                ' A missing RbTK is treated as 0 here, but PrethRbTK at the end of the loop takes
                ' the raw column value.
                If IsDBNull(TRbTK) Then
                    TRbTK = 0
                End If
                ' The row's RnNivSort is kept in Dekl.TRnNivSort so that a levelling row generated
                ' from this row can sort just before it.
                Dekl.TRnNivSort = 0
                If Not IsDBNull(tRow.Item("RnNivSort")) Then
                    Dekl.TRnNivSort = tRow.Item("RnNivSort")
                End If
                TPC = 0
                If Not IsDBNull(tRow.Item("PC")) Then
                    TPC = tRow.Item("PC")
                End If
                If IsDBNull(tRow.Item("StopaPDV")) Then
                    tRow.Item("StopaPDV") = 0
                End If
                ' Mjera divides quantity times price below, so a null or zero divisor is forced to
                ' 1.
                If IsDBNull(tRow.Item("Mjera")) Then tRow.Item("Mjera") = 1
                If tRow.Item("Mjera") = 0 Then tRow.Item("Mjera") = 1
                ' Both prices are rounded to two decimals ("Fixed") before they are compared. A
                ' difference below a cent therefore does not trigger levelling.
                NovoPC = CDbl(Format(TPC, "Fixed"))
                StaroPC = CDbl(Format(ZDekl.PrethPC, "Fixed"))
                PrethPSaldo1 = ZDekl.PrethPSaldo

                ' These issue types are always valued at the last known selling price. For
                ' example, Kolicina 3, PC 10, Mjera 1 and StopaPDV 25 give PV 30, PVSaPDV 37.5,
                ' PDV 7.5 and DugujeP -30.
                If tRow.Item("Tip") = Dekl.OTPISI Or tRow.Item("Tip") = Dekl.MEDJUSKLADISNICE Or tRow.Item("Tip") = Dekl.INTIZD Or tRow.Item("Tip") = Dekl.NALZARAST Then
                    tRow.Item("PC") = ZDekl.PrethPC
                    tRow.Item("PV") = (tRow.Item("Kolicina") * tRow.Item("PC")) / tRow.Item("Mjera")
                    tRow.Item("PVSaPDV") = (tRow.Item("Kolicina") * tRow.Item("PC")) / tRow.Item("Mjera") * (1 + tRow.Item("StopaPDV") / 100)
                    tRow.Item("PDV") = (tRow.Item("Kolicina") * tRow.Item("PC")) / tRow.Item("Mjera") * (tRow.Item("StopaPDV") / 100)
                    tRow.Item("DugujeP") = (tRow.Item("Kolicina") * tRow.Item("PC")) / tRow.Item("Mjera") * (-1)
                End If
                ' Automatic levelling applies only from the second row onward, and only when the
                ' selling price differs from the one carried forward.
                If PrethStanPost > 0 And NovoPC <> StaroPC Then
                    If tRow.Item("Tip") = Dekl.PRIMKE Or tRow.Item("Tip") = Dekl.POCSTANJE Or tRow.Item("Tip") = Dekl.POVRATNICEPROD Or tRow.Item("Tip") = Dekl.INVplus Then
                        ' Incoming rows re-price the stock already on hand, so they need both a
                        ' previous stock and a non-zero quantity of their own.
                        If ZDekl.PrethStanje <> 0 And tRow.Item("Kolicina") <> 0 Then
                            RbZa = tRow.Item("RbTK")
                            If IsDBNull(RbZa) Then RbZa = 0
                            If IsDBNull(PrethRbTK) Then PrethRbTK = 0
                            ' The levelling row gets the midpoint between the previous and current
                            ' RbTK, so it sorts between them. For example, 4 and 6 give 5, and 4
                            ' and 5 give 4.5.
                            RazlikaPC = PrethRbTK + (RbZa - PrethRbTK) / 2
                            tRow1 = TTableNiv.NewRow
                            tRow1.Item("Sadrzaj") = "Zpc"
                            tRow1.Item("Sifra") = tRow.Item("Sifra")
                            tRow1.Item("Tip") = Dekl.NIVELACIJE
                            ' The levelling row takes its Idb from the source row's IDBZPC and
                            ' links back to the source document through IdbZPCDok.
                            tRow1.Item("Idb") = tRow.Item("IDBZPC")
                            tRow1.Item("IdbZPCDok") = tRow.Item("IDB")
                            tRow1.Item("RbTK") = RazlikaPC
                            tRow1.Item("BrSkl") = Dekl.SklBroj
                            tRow1.Item("Naziv") = tRow.Item("Naziv")
                            tRow1.Item("Jed_mj") = tRow.Item("Jed_mj")
                            ' On an incoming row, the whole previous stock is revalued from the
                            ' old price to the new one.
                            tRow1.Item("Kolicina") = ZDekl.PrethStanje
                            tRow1.Item("StIznos") = ZDekl.PrethStanje * ZDekl.PrethPC
                            tRow1.Item("StJed_cj") = ZDekl.PrethPC
                            tRow1.Item("NovJed_cj") = tRow.Item("PC")

                            tRow1.Item("NovIznos") = CDbl((Format(ZDekl.PrethStanje * tRow.Item("PC"), "Fixed")))
                            tRow1.Item("Datum") = DateValue(tRow.Item("Datum")).ToShortDateString
                            tRow1.Item("StopaPDV") = tRow.Item("StopaPDV")
                            tRow1.Item("Stanje") = ZDekl.PrethStanje
                            tRow1.Item("PC") = tRow.Item("PC")
                            tRow1.Item("Ulaz") = 0
                            tRow1.Item("Izlaz") = 0
                            tRow1.Item("NC") = 0
                            tRow1.Item("NV") = 0
                            tRow1.Item("NSaldo") = ZDekl.PrethNSaldo
                            ' Example: previous stock 10, old PC 5 and new PC 6 give TSaldoPV = 10
                            ' * (6 - 5) = 10, which is added to the previous retail balance.
                            TSaldoPV = ZDekl.PrethStanje * (tRow.Item("PC") - ZDekl.PrethPC)
                            tRow1.Item("PV") = TSaldoPV
                            tRow1.Item("PSaldo") = ZDekl.PrethPSaldo + TSaldoPV
                            tRow1.Item("Mjera") = 1
                            tRow1.Item("Jed_cj") = 0
                            tRow1.Item("RabatPost") = 0
                            tRow1.Item("Vrednost") = 0
                            tRow1.Item("Jed_cjVal") = 0
                            tRow1.Item("Vrednost") = 0
                            tRow1.Item("VrednostVal") = 0
                            tRow1.Item("ZavTrPost") = 0
                            tRow1.Item("ZavTrIzn") = 0
                            tRow1.Item("MarzaPost") = 0
                            tRow1.Item("MarzaIzn") = 0
                            Dim Povisenje, Snizenje
                            Povisenje = 0
                            Snizenje = 0
                            If ZDekl.PrethStanje <> 0 Then
                                iznos1 = tRow.Item("PC")
                                razlikaUVrednostima1 = ZDekl.PrethPC
                                Stanje1 = CDbl(Format(ZDekl.PrethStanje * razlikaUVrednostima1, "Fixed"))
                                razlikaUVrednostima = CDbl(Format(ZDekl.PrethStanje * iznos1, "Fixed"))
                                ' In these locals, a price rise lands in Snizenje and a fall lands
                                ' in Povisenje. The two column writes below are crossed, so the
                                ' Povisenje column ends up holding the rise. In the example above,
                                ' 60 - 50 = 10 is stored as Povisenje, Snizenje becomes 0 and
                                ' DugujeP becomes +10.
                                If razlikaUVrednostima - Stanje1 > 0 Then
                                    Snizenje = razlikaUVrednostima - Stanje1
                                    Povisenje = 0
                                Else
                                    Povisenje = Stanje1 - razlikaUVrednostima
                                    Snizenje = 0
                                End If
                                tRow1.Item("Snizenje") = CDbl(Format(Povisenje, "Fixed"))
                                tRow1.Item("Povisenje") = CDbl(Format(Snizenje, "Fixed"))

                            End If

                            tRow1.Item("DugujeN") = 0
                            tRow1.Item("PotrazujeN") = 0
                            ' DugujeP is signed: positive for a price rise and negative for a
                            ' fall.
                            tRow1.Item("DugujeP") = Snizenje - Povisenje
                            tRow1.Item("PotrazujeP") = 0

                            ' Subtracting 0.001 places the levelling row immediately before its
                            ' source row when ordered by RnNivSort.
                            tRow1.Item("RnNivSort") = Dekl.TRnNivSort - 0.001

                            TTableNiv.Rows.Add(tRow1)
                            tRow1.EndEdit()
                            ' Suma holds this row's levelling amount so it can be added to the
                            ' running retail balance after the row's own posting.
                            Suma = TSaldoPV
                        End If
                    End If

                    ' For outgoing rows, levelling is not gated on the previous stock. Only the
                    ' quantity leaving is re-priced, while the Stanje column records the previous
                    ' stock.
                    If tRow.Item("Tip") = Dekl.OTPREMNICE Or tRow.Item("Tip") = Dekl.POVRATNICENAB Then
                        RbZaZPC = tRow.Item("RbTK")
                        If IsDBNull(RbZaZPC) Then RbZaZPC = 0

                        If IsDBNull(PrethRbTK) Then PrethRbTK = 0
                        If PrethRbTK = Nothing Then PrethRbTK = 0
                        RazlikaPCZPC = PrethRbTK + (RbZaZPC - PrethRbTK) / 2
                        tRow2 = TTableNiv.NewRow
                        tRow2.Item("Sadrzaj") = "Zpc"
                        tRow2.Item("Sifra") = tRow.Item("Sifra")
                        tRow2.Item("Tip") = Dekl.NIVELACIJE
                        tRow2.Item("Idb") = tRow.Item("IDBZPC")
                        tRow2.Item("IdbZPCDok") = tRow.Item("IDB")
                        tRow2.Item("RbTK") = RazlikaPCZPC
                        tRow2.Item("BrSkl") = Dekl.SklBroj
                        tRow2.Item("Naziv") = tRow.Item("Naziv")
                        tRow2.Item("Jed_mj") = tRow.Item("Jed_mj")
                        StanjeZPC = tRow.Item("Kolicina")
                        tRow2.Item("Kolicina") = StanjeZPC
                        tRow2.Item("StIznos") = StanjeZPC * ZDekl.PrethPC
                        tRow2.Item("StJed_cj") = ZDekl.PrethPC
                        tRow2.Item("NovJed_cj") = tRow.Item("PC")
                        tRow2.Item("NovIznos") = CDbl((Format(StanjeZPC * tRow.Item("PC"), "Fixed")))
                        tRow2.Item("Datum") = DateValue(tRow.Item("Datum")).ToShortDateString
                        tRow2.Item("StopaPDV") = tRow.Item("StopaPDV")
                        tRow2.Item("Stanje") = ZDekl.PrethStanje
                        tRow2.Item("PC") = tRow.Item("PC")
                        tRow2.Item("Ulaz") = 0
                        tRow2.Item("Izlaz") = 0
                        tRow2.Item("NC") = 0
                        tRow2.Item("NV") = 0
                        tRow2.Item("NSaldo") = ZDekl.PrethNSaldo
                        ' Example: issuing 4 units when the old price is 5 and the row's price is
                        ' 6 gives 4 * (6 - 5) = 4.
                        TSaldoPVZPC = (tRow.Item("Kolicina") * (tRow.Item("PC") - ZDekl.PrethPC))
                        tRow2.Item("PV") = TSaldoPVZPC
                        tRow2.Item("PSaldo") = ZDekl.PrethPSaldo + TSaldoPVZPC
                        tRow2.Item("Mjera") = 1
                        tRow2.Item("Jed_cj") = 0
                        tRow2.Item("RabatPost") = 0
                        tRow2.Item("Vrednost") = 0
                        tRow2.Item("Jed_cjVal") = 0
                        tRow2.Item("Vrednost") = 0
                        tRow2.Item("VrednostVal") = 0
                        tRow2.Item("ZavTrPost") = 0
                        tRow2.Item("ZavTrIzn") = 0
                        tRow2.Item("MarzaPost") = 0
                        tRow2.Item("MarzaIzn") = 0
                        Dim Povisenje2, Snizenje2
                        Povisenje2 = 0
                        Snizenje2 = 0
                        PrethPCZPC1 = tRow.Item("PC")
                        PrethPCZPC = ZDekl.PrethPC
                        Stanje4 = CDbl(Format(StanjeZPC * PrethPCZPC, "Fixed"))
                        NovaKoli = CDbl(Format(StanjeZPC * PrethPCZPC1, "Fixed"))
                        ' As in the incoming case, the locals are swapped relative to the columns,
                        ' so a price rise is written to the Povisenje column.
                        If NovaKoli - Stanje4 > 0 Then
                            Snizenje2 = NovaKoli - Stanje4
                            Povisenje2 = 0
                        Else
                            Povisenje2 = Stanje4 - NovaKoli
                            Snizenje2 = 0
                        End If
                        tRow2.Item("Snizenje") = CDbl(Format(Povisenje2, "Fixed"))
                        tRow2.Item("Povisenje") = CDbl(Format(Snizenje2, "Fixed"))
                        tRow2.Item("DugujeN") = 0
                        tRow2.Item("PotrazujeN") = 0
                        tRow2.Item("DugujeP") = Snizenje2 - Povisenje2
                        tRow2.Item("PotrazujeP") = 0

                        tRow2.Item("RnNivSort") = Dekl.TRnNivSort - 0.001

                        TTableNiv.Rows.Add(tRow2)
                        tRow2.EndEdit()
                        Suma = TSaldoPVZPC
                    End If
                End If

                ' A manual levelling either re-prices the whole previous stock at the previous
                ' price or, when quantity editing in levellings is allowed, keeps the row's own
                ' quantity and old unit price.
                If tRow.Item("Tip") = Dekl.RUCNENIVELACIJE Then
                    ' Nivelacija

                    If ZDekl.VRZ_IZMJENA_KOL_U_NIVELACIJAMA = False Then
                        tRow.Item("Kolicina") = ZDekl.PrethStanje
                        tRow.Item("StJed_cj") = ZDekl.PrethPC
                        tRow.Item("StIznos") = ZDekl.PrethPC * ZDekl.PrethStanje
                        tRow.Item("PC") = ZDekl.PrethPC
                        tRow.Item("PocPC") = ZDekl.PrethPC
                        Referentno = ZDekl.PrethStanje
                        FExRate = ZDekl.PrethPC
                    Else
                        Referentno = tRow.Item("Kolicina")
                        FExRate = tRow.Item("StJed_cj")
                    End If
                    Dim stPCNiv As Double
                    stPCNiv = tRow.Item("NovJed_cj")
                    Dim StPDV As Double
                    StPDV = tRow.Item("StopaPDV")
                    Stiznos = Referentno * FExRate
                    NovIznosNiv = Referentno * stPCNiv
                    ' When ZDekl.TMODUL is 6, the rounded value difference is taken as
                    ' VAT-inclusive and the net amount is derived from it. Otherwise the net
                    ' amount is rounded and VAT is added. Example: 10 units from 12 to 15 at 20%
                    ' give 30 with VAT and 25 net in module 6, and 30 net and 36 with VAT
                    ' otherwise.
                    If ZDekl.TMODUL = 6 Then
                        RazlikaSaPDV = CDbl(Format(NovIznosNiv, "Fixed")) - CDbl(Format(Stiznos, "Fixed"))
                        razlikaStanje = RazlikaSaPDV / (1 + StPDV / 100)
                    Else
                        razlikaStanje = CDbl(Format(NovIznosNiv, "Fixed")) - CDbl(Format(Stiznos, "Fixed"))
                        RazlikaSaPDV = razlikaStanje * (1 + StPDV / 100)
                    End If
                    ' Unlike the automatic rows, these columns are not crossed, so an increase
                    ' goes to Povisenje.
                    If NovIznosNiv - Stiznos > 0 Then
                        Povisenje1 = NovIznosNiv - Stiznos
                        Snizenje1 = 0
                    Else
                        Snizenje1 = Stiznos - NovIznosNiv
                        Povisenje1 = 0
                    End If
                    tRow.Item("StIznos") = CDbl(Format(Stiznos, "Fixed"))
                    tRow.Item("NovIznos") = CDbl(Format(NovIznosNiv, "Fixed"))
                    tRow.Item("Razlika") = CDbl(Format(razlikaStanje, "Fixed"))
                    tRow.Item("Snizenje") = CDbl(Format(Snizenje1, "Fixed"))
                    tRow.Item("Povisenje") = CDbl(Format(Povisenje1, "Fixed"))
                    ' The row's price becomes the new unit price, which is what is later carried
                    ' forward as ZDekl.PrethPC.
                    tRow.Item("PC") = tRow.Item("NovJed_cj")
                    tRow.Item("PV") = CDbl(Format(razlikaStanje, "Fixed"))
                    tRow.Item("DugujeP") = CDbl(Format(razlikaStanje, "Fixed"))
                    tRow.Item("PVsaPDV") = CDbl(Format(RazlikaSaPDV, "Fixed"))
                    tRow.Item("PDV") = CDbl(Format(RazlikaSaPDV - razlikaStanje, "Fixed"))
                End If


                Dim PVNiv As Object = 0
                ' When PV is missing, it is derived by removing VAT from PVsaPDV. PVNiv and
                ' PPVsaPDV default to 0 when their columns stay null.
                If IsDBNull(tRow.Item("PV")) Then
                    If Not IsDBNull(tRow.Item("PVsaPDV")) Then
                        tRow.Item("PV") = tRow.Item("PVsaPDV") / (1 + tRow.Item("StopaPDV") / 100)
                    End If
                End If
                If Not IsDBNull(tRow.Item("PV")) Then
                    PVNiv = tRow.Item("PV")
                End If

                Dim PPVsaPDV As Object = 0
                If Not IsDBNull(tRow.Item("PVSaPDV")) Then
                    PPVsaPDV = tRow.Item("PVSaPDV")
                End If

                ' Receipts, opening stock and levellings add their quantity to the stock. When the
                ' previous purchase balance is zero, the balance restarts from the row's Stanje
                ' times NC, using the new running stock if Stanje is null.
                If tRow.Item("Tip") = Dekl.PRIMKE Or tRow.Item("Tip") = Dekl.POCSTANJE Or tRow.Item("Tip") = Dekl.NIVELACIJE Then
                    PrethStanje = ZDekl.PrethStanje + tRow.Item("Kolicina")

                    If ZDekl.PrethNSaldo = 0 Then
                        If IsDBNull(tRow.Item("Stanje")) Then tRow.Item("Stanje") = PrethStanje
                        TSaldoNVCjen = tRow.Item("Stanje") * tRow.Item("NC")
                        tRow.Item("DugujeN") = tRow.Item("Stanje") * tRow.Item("NC")
                        tRow.Item("NV") = tRow.Item("DugujeN")
                    Else
                        TSaldoNVCjen = ZDekl.PrethNSaldo + tRow.Item("NV")
                        tRow.Item("DugujeN") = tRow.Item("NV")
                    End If
                    ' The retail balance grows by the row's net retail value, which is also posted
                    ' as DugujeP.
                    TSaldoPVCjen = ZDekl.PrethPSaldo + PVNiv
                    tRow.Item("DugujeP") = PVNiv
                    tRow.Item("PotrazujeN") = 0

                End If

                ' Manual levellings leave quantity and purchase balance as they are, because the
                ' locals PrethStanje and TSaldoNVCjen keep their values from the previous row.
                ' Only the retail balance moves, by the VAT-inclusive amount in module 6 and by
                ' the net amount otherwise.
                If tRow.Item("Tip") = Dekl.RUCNENIVELACIJE Then
                    tRow.Item("DugujeN") = tRow.Item("NV")
                    If ZDekl.TMODUL = 6 Then
                        tRow.Item("DugujeP") = PPVsaPDV
                        TSaldoPVCjen = ZDekl.PrethPSaldo + PPVsaPDV
                    Else
                        tRow.Item("DugujeP") = PVNiv
                        TSaldoPVCjen = ZDekl.PrethPSaldo + PVNiv
                    End If
                End If

                ' Issues are costed at the moving average: previous purchase balance divided by
                ' previous stock, or the last unit cost when stock is zero. Example: balance 100
                ' over 20 units gives 5, so issuing 4 units gives NV 20.
                If tRow.Item("Tip") = Dekl.OTPREMNICE Or tRow.Item("Tip") = Dekl.OTPISI Or tRow.Item("Tip") = Dekl.POVRATNICENAB Or tRow.Item("Tip") = Dekl.MEDJUSKLADISNICE _
                Or tRow.Item("Tip") = Dekl.INTIZD Or tRow.Item("Tip") = Dekl.INVminus Or tRow.Item("Tip") = Dekl.NALZARAST Then
                    Dim TJedCj
                    If ZDekl.PrethStanje <> 0 Then
                        TJedCj = ZDekl.PrethNSaldo / ZDekl.PrethStanje
                    Else
                        TJedCj = ZDekl.PrethJedCj
                    End If
                    tRow.Item("NC") = CDbl(Format(TJedCj, "FIxed"))
                    tRow.Item("Jed_cj") = CDbl(Format(TJedCj, "FIxed"))
                    tRow.Item("NV") = TJedCj * tRow.Item("Kolicina")
                    ' These types post the cost and retail value as credits.
                    If tRow.Item("Tip") = Dekl.OTPREMNICE Or tRow.Item("Tip") = Dekl.INTIZD Or tRow.Item("Tip") = Dekl.INVminus Or tRow.Item("Tip") = Dekl.NALZARAST Then
                        tRow.Item("DugujeN") = 0
                        tRow.Item("DugujeP") = 0
                        tRow.Item("PotrazujeN") = TJedCj * tRow.Item("Kolicina")
                        tRow.Item("PotrazujeP") = tRow.Item("PV")
                    End If
                    ' These types post the same amounts as negative debits and a negative Ulaz.
                    ' NALZARAST is also in the previous list, so these later assignments are the
                    ' ones that stay for it.
                    If tRow.Item("Tip") = Dekl.OTPISI Or tRow.Item("Tip") = Dekl.POVRATNICENAB Or tRow.Item("Tip") = Dekl.MEDJUSKLADISNICE Or tRow.Item("Tip") = Dekl.NALZARAST Then
                        tRow.Item("DugujeN") = -TJedCj * tRow.Item("Kolicina")
                        tRow.Item("PotrazujeN") = 0
                        tRow.Item("DugujeP") = -PVNiv
                        tRow.Item("PotrazujeP") = 0
                        tRow.Item("Ulaz") = -tRow.Item("Kolicina")
                        tRow.Item("Izlaz") = 0
                        ' Positive VAT on these rows is moved, negated, into UlPDV.
                        If tRow.Item("PDV") > 0 Then
                            tRow.Item("UlPDV") = -tRow.Item("PDV")
                            tRow.Item("PDV") = 0
                        End If
                    End If
                    PrethStanje = ZDekl.PrethStanje - tRow.Item("Kolicina")
                    TSaldoNVCjen = ZDekl.PrethNSaldo - tRow.Item("NV")
                    TSaldoPVCjen = ZDekl.PrethPSaldo - tRow.Item("PV")

                    ' ZDekl.UkObrNV is not reset in this routine, so it keeps accumulating the
                    ' costed value of issues across calls.
                    ZDekl.UkObrNV = ZDekl.UkObrNV + (TJedCj * tRow.Item("Kolicina"))
                End If

                ' A stock surplus enters at the current average cost. It is posted as a negative
                ' credit, or as Stanje times NC when the purchase balance was empty.
                If tRow.Item("Tip") = Dekl.INVplus Then
                    Dim TJedCj
                    If ZDekl.PrethStanje <> 0 Then
                        TJedCj = ZDekl.PrethNSaldo / ZDekl.PrethStanje
                    Else
                        TJedCj = ZDekl.PrethJedCj
                    End If
                    tRow.Item("NC") = CDbl(Format(TJedCj, "FIxed"))
                    tRow.Item("Jed_cj") = CDbl(Format(TJedCj, "FIxed"))
                    tRow.Item("NV") = TJedCj * tRow.Item("Kolicina")
                    tRow.Item("DugujeN") = 0
                    PrethStanje = ZDekl.PrethStanje + tRow.Item("Kolicina")

                    If ZDekl.PrethNSaldo = 0 Then
                        If IsDBNull(tRow.Item("Stanje")) Then tRow.Item("Stanje") = 0
                        TSaldoNVCjen = tRow.Item("Stanje") * tRow.Item("NC")
                        tRow.Item("PotrazujeN") = tRow.Item("Stanje") * tRow.Item("NC")
                    Else
                        TSaldoNVCjen = ZDekl.PrethNSaldo + tRow.Item("NV")
                        tRow.Item("PotrazujeN") = TJedCj * tRow.Item("Kolicina") * (-1)
                    End If
                    TSaldoPVCjen = ZDekl.PrethPSaldo + tRow.Item("PV")
                End If
                ' A return from sale reverses the retail value as a negative credit. When the
                ' purchase balance is empty, the cost is cleared; it is then recomputed at the
                ' moving average whenever NV is zero, otherwise the row's own NV is kept.
                If tRow.Item("Tip") = Dekl.POVRATNICEPROD Then
                    tRow.Item("DugujeN") = 0
                    tRow.Item("DugujeP") = 0
                    tRow.Item("PotrazujeP") = -tRow.Item("PV")
                    If ZDekl.PrethNSaldo = 0 Then
                        tRow.Item("NC") = 0
                        tRow.Item("Jed_cj") = 0
                        tRow.Item("NV") = 0
                        tRow.Item("PotrazujeN") = 0
                    End If
                    If tRow.Item("NV") = 0 Then
                        Dim TJedCj
                        If ZDekl.PrethStanje <> 0 Then
                            TJedCj = ZDekl.PrethNSaldo / ZDekl.PrethStanje
                        Else
                            TJedCj = ZDekl.PrethJedCj
                        End If
                        tRow.Item("NC") = CDbl(Format(TJedCj, "FIxed"))
                        tRow.Item("Jed_cj") = CDbl(Format(TJedCj, "FIxed"))
                        tRow.Item("NV") = TJedCj * tRow.Item("Kolicina")
                        tRow.Item("PotrazujeN") = -TJedCj * tRow.Item("Kolicina")
                    Else
                        tRow.Item("PotrazujeN") = -tRow.Item("NV")
                    End If
                    PrethStanje = ZDekl.PrethStanje + tRow.Item("Kolicina")

                    If ZDekl.PrethNSaldo = 0 Then
                        If IsDBNull(tRow.Item("Stanje")) Then
                            tRow.Item("Stanje") = 0
                        End If
                        TSaldoNVCjen = tRow.Item("Stanje") * tRow.Item("NC")
                    Else
                        TSaldoNVCjen = ZDekl.PrethNSaldo + tRow.Item("NV")
                    End If
                    TSaldoPVCjen = ZDekl.PrethPSaldo + tRow.Item("PV")
                End If
                ' Any automatic levelling amount for this row is added only after the row's own
                ' retail posting.
                TSaldoPVCjen = TSaldoPVCjen + Suma

                ' Rounding to at most seven decimals removes floating-point residue before the
                ' values are stored and compared.
                PrethStanje = CDbl(Format(PrethStanje, "0.#######"))
                TSaldoPVCjen = CDbl(Format(TSaldoPVCjen, "0.#######"))
                TSaldoNVCjen = CDbl(Format(TSaldoNVCjen, "0.#######"))
                ' A purchase balance that would go negative is clamped to zero and the excess is
                ' absorbed into the credit. For example, a balance of -0.5 with PotrazujeN 20
                ' leaves PotrazujeN and NV at 19.5 and the balance at 0.
                If TSaldoNVCjen < 0 Then
                    tRow.Item("PotrazujeN") = tRow.Item("PotrazujeN") + TSaldoNVCjen
                    tRow.Item("NV") = tRow.Item("PotrazujeN")
                    TSaldoNVCjen = 0
                End If

                tRow.Item("NSaldo") = TSaldoNVCjen
                tRow.Item("PSaldo") = TSaldoPVCjen
                tRow.Item("Stanje") = PrethStanje
                ' The unit cost is the average of balance over stock, but only when stock is
                ' positive. Otherwise it falls back to the row's NC.
                If PrethStanje > 0 Then
                    tRow.Item("Jed_cj") = TSaldoNVCjen / PrethStanje
                Else
                    tRow.Item("Jed_cj") = 0
                End If

                If tRow.Item("Jed_cj") = 0 Then
                    tRow.Item("Jed_cj") = tRow.Item("NC")
                End If

                ' The stored values become the "previous" state read by the next row, so the order
                ' of rows directly affects every later row.
                ZDekl.PrethNSaldo = tRow.Item("NSaldo")
                ZDekl.PrethPSaldo = tRow.Item("PSaldo")
                ZDekl.PrethStanje = tRow.Item("Stanje")
                ZDekl.PrethJedCj = tRow.Item("Jed_cj")

                ' Only types that set a selling price carry it forward. The first row always seeds
                ' it, whatever its type.
                If tRow.Item("Tip") = Dekl.PRIMKE Or tRow.Item("Tip") = Dekl.POCSTANJE Or tRow.Item("Tip") = Dekl.POVRATNICEPROD _
                Or tRow.Item("Tip") = Dekl.INVplus Or tRow.Item("Tip") = Dekl.RUCNENIVELACIJE Then
                    ZDekl.PrethPC = tRow.Item("PC")
                End If
                If PrethRbTK1 = 1 Then ZDekl.PrethPC = tRow.Item("PC")

                If IsDBNull(ZDekl.PrethPC) Then
                    ZDekl.PrethPC = 0
                End If

                ' The raw RbTK is kept for the next midpoint calculation, and PrethStanPost then
                ' enables automatic levelling from the next row onward.
                PrethRbTK = tRow.Item("RbTK")
                tRow.EndEdit()
                PrethStanPost = PrethStanPost + 1
                PrethRbTK1 = PrethRbTK1 + 1
            Next

            ' With no rows, these stay at their initial zero values.
            ZDekl.PreslNSaldo = TSaldoNVCjen
            ZDekl.PreslPSaldo = TSaldoPVCjen
            ZDekl.PreslStanje = PrethStanje

            ' The sort and the currency position are restored, while the row filter is left on
            ' this item's code.
            TDV.sort = TSort
            TCM.position = pos

        Catch ex As Exception
            ' Any error is only shown to the user. Edits to rows made before the failure are not
            ' undone by this routine.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Module
