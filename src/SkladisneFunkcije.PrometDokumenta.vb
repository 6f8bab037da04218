' Recalculates running totals for the item rows of one document and keeps a linked adjustment row
' in a second table in step with it. ObračunajPrometDokumenta walks a filtered copy of FTable and
' calls ObračunajKarticu for each item code. It writes the ZDekl values that call leaves behind
' into the matching row reached through RbDV and RbCM, then merges FTableNiv into FTable.
' SrediNivelacijuNUl updates, creates or deletes a row of type Dekl.NIVELACIJE in TTKDV's table,
' and repoints detail rows and the document's IDBZPC to that row's Idb. Both methods change Sort
' and RowFilter on views the caller passes in and set them back before returning normally.
Imports Proizvodnja.ModCRUD
Imports C1.Win.C1TrueDBGrid
Imports System.Windows.Forms

Partial Module SkladisneFunkcije
#Region "Noveee funkcije"
    Sub ObračunajPrometDokumenta(ByVal TTip, ByVal TForm, ByVal FTable, ByVal DsDV, ByVal DsCM, ByVal RbDV, ByVal RbCM, ByVal FTableNiv, ByVal TIDB)
        Dim UiStatus As frmStatus = Nothing
        Try
            ' Sort and filter are saved first because the loop forces Sort to "RbTK". The values
            ' are put back after the merge, but not when an exception jumps to Catch.
            Dim TSortDV As Object = DsDV.sort
            Dim TRowFilterDV As Object = DsDV.rowfilter
            Dim TBr As Object
            ' The loop walks a snapshot copy, so rows added to FTable by the merge after the loop
            ' are not part of it.
            Dim DtUlazOld As DataTable = FTable.copy
            Dim UlView As DataView
            UlView = New DataView
            UlView = New DataView
            UlView.Table = DtUlazOld
            ' Str puts a leading space before positive numbers. TTip=1 and TIDB=42 give "Tip= 1
            ' AND Idb= 42", which the filter parser accepts.
            UlView.RowFilter = "Tip=" & Str(TTip) & " AND Idb=" & Str(TIDB)
            Dim pomArtikl As Object
            Dim TCtr As Object
            Dim od As Object
            Dim UlRow As DataRow
            Dim UlIDB As Object
            Dim j As Object
            Dim TRowV As DataRowView
            ' ZDekl.brkrk counts processed items alongside TCtr, starting at 1.
            ZDekl.brkrk = 1
            TCtr = 1
            TBr = UlView.Count
            od = UlView.Count
            UiStatus = New frmStatus
            For Each Dru As DataRowView In UlView
                UlRow = Dru.Row
                pomArtikl = UlRow("Sifra")
                UlIDB = UlRow("Tip")
                UiStatus.Show("Obračunavam artikl..." + vbCr + pomArtikl + " " + UlRow("Naziv") + vbCr + vbCr + "Pričekajte... " + TCtr.ToString + "/" + od.ToString)
                ' Sort is reset before every ObračunajKarticu call, so each call sees DsDV ordered
                ' by RbTK.
                DsDV.Sort = "RbTK"
                ObračunajKarticu(DsDV, DsCM, pomArtikl, FTableNiv, TForm)
                With RbDV
                    ' Find needs RbDV sorted on the item code and returns -1 when the code is
                    ' absent, so those items get no write-back. The index is then used as RbCM's
                    ' position, which relies on RbCM following the same row order as RbDV.
                    j = .find(pomArtikl)
                    If j > -1 Then
                        RbCM.position = j
                        TRowV = RbCM.Current
                        With TRowV.Row
                            ' These are the balances ObračunajKarticu left in ZDekl for this item,
                            ' stored in the columns whose names ZDekl.GTek* hold.
                            .Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                            .Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                            .Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                            .EndEdit()
                        End With
                    End If
                End With
                TCtr += 1
                ZDekl.brkrk += 1

            Next

            TBr = 1
            DsDV.rowfilter = TRowFilterDV
            ' The merge runs once, after every item is processed. FTableNiv is cleared afterwards,
            ' so the next call does not add the same rows again.
            PridodajretkeiIzJedneTableUDrugu(FTableNiv, FTable, TIDB, DsDV)
            FTableNiv.clear()
            DsDV.Sort = TSortDV
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' FTableNiv is also cleared on error, so rows from a failed run are never merged
            ' later.
            FTableNiv.clear()
        Finally
            ' The status form is closed in Finally, so it closes whether or not an exception was
            ' raised.
            If UiStatus IsNot Nothing Then UiStatus.Close()
        End Try
    End Sub
    Sub SrediNivelacijuNUl(ByVal TDSDV, ByVal TTKDV, ByVal TDSCM, ByVal TTKCM, ByVal Tds, ByVal TTekIDBZPC, ByVal TTDatum, ByVal TIDB)
        ' Any failing statement shows a message and execution resumes at the next statement, so
        ' the view state restore at the end still runs.
        On Error GoTo Pogr
        Dim Tprosao As Object = False
        Dim Tsort = TDSDV.Sort
        ' Despite its name, TSorCm holds the RowFilter of TDSDV.
        Dim TSorCm = TDSDV.RowFilter
        Dim TRfTK = TTKDV.RowFilter
        Dim TSortTK = TTKDV.Sort
        TDSDV.sort = "IdbZPCDok"
        Dim Tj As Object
        Dim TrTK As DataRowView
        Dim TMax As Object
        ' A hit means at least one detail row is linked to document TIDB through IdbZPCDok, so an
        ' adjustment row is needed.
        Tj = TDSDV.Find(TIDB)
        If Tj > -1 Then
            Tprosao = True
            ' An id of zero or less counts as not assigned yet. The new id is the largest Idb in
            ' the unfiltered view plus one, e.g. a last Idb of 57 gives 58, and an empty view
            ' gives 1.
            If TTekIDBZPC < 0.000000000000000001 Then
                TTKDV.sort = "Idb"
                TTKDV.RowFilter = ""
                If TTKDV.Count > 0 Then
                    TrTK = TTKDV.Item(TTKDV.Count - 1)
                    TTekIDBZPC = TrTK("Idb")
                    TTekIDBZPC += 1
                Else
                    TTekIDBZPC = 1
                End If
            End If
            Dekl.IDBNivelacijeZaRn = TTekIDBZPC
            TTKDV.RowFilter = "Tip=" & Str(3)
            TTKDV.sort = "Idb"
            ' This looks for an existing row of Tip 3 that already has this id, and updates its
            ' date and totals if one is found.
            TMax = TTKDV.Find(TTekIDBZPC)
            If TMax > -1 Then
                If Tprosao = False Then
                    TTKCM.position = TMax
                    Dim TRow As DataRowView
                    Dim TRow1 As DataRow
                    TRow = TTKCM.Current
                    If TRow.item("Tip") = Dekl.NIVELACIJE Then
                        TRow1 = TRow.Row
                        TRow1.Delete()
                    End If

                Else
                    TTKCM.position = TMax
                    Dim j = TTKCM.position
                    Dim TRow As DataRowView

                    If j > -1 Then
                        TRow = TTKCM.Current
                        With TRow.Row
                            .Item("Datum") = DateValue(TTDatum).ToShortDateString
                            .Item("UlIznNV") = Dekl.UkUlIznNV
                            .Item("UlIznPV") = Dekl.UkUlIznPV
                            .Item("UlPVBPDV") = Dekl.UkUlIznPVBPDV
                            .Item("UlPDV") = Dekl.UkUlPDV
                            .Item("PV") = Dekl.UkPV
                            .Item("PVBPDV") = Dekl.UkPVBPDV
                            .Item("PDV") = Dekl.UkPDV
                            .EndEdit()
                        End With
                    End If
                End If
            Else
                Dim TR As DataRow
                TTKDV.RowFilter = ""
                TR = Tds.Tables(ZDekl.ImeTblTrgKnj).NewRow
                TR.Item("BrSkl") = Dekl.SklBroj
                TR("Idb") = TTekIDBZPC
                TR("VezniIdb") = 0
                TR("Tip") = Dekl.NIVELACIJE
                TR("IdbZPC") = -1
                ' Subtracting 0.0001 makes the new row sort just before Dekl.RbTK by RbTK, e.g. 12
                ' becomes 11.9999.
                TR("RbTK") = Dekl.RbTK - 0.0001
                TR.Item("Datum") = DateValue(TTDatum).ToShortDateString
                TR("AutomatskaNiv") = Dekl.GTIP
                ' NivRbRacuna is set only when RedBrDok is neither DBNull nor equal to Nothing.
                If Not IsDBNull(Dekl.RedBrDok) Then
                    If Dekl.RedBrDok <> Nothing Then
                        TR("NivRbRacuna") = Dekl.RedBrDok
                    End If

                End If
                TR("NivIdbRacuna") = TIDB
                TR("SlobVez") = 0
                TR("NV") = 0
                TR("UlIznNV") = Dekl.UkUlIznNV
                TR("UlIznPV") = Dekl.UkUlIznPV
                TR("UlPVBPDV") = Dekl.UkUlIznPVBPDV
                TR("UlPDV") = Dekl.UkUlPDV
                TR("PV") = Dekl.UkPV
                TR("PVBPDV") = Dekl.UkPVBPDV
                TR("PDV") = Dekl.UkPDV
                TR("RucnaNiv") = 0
                TR("RucnaAutom") = "Automatska"
                Tds.Tables(ZDekl.ImeTblTrgKnj).Rows.Add(TR)
                TR.EndEdit()
            End If
            Dim TRowD As DataRow
            ' Every detail row linked to TIDB is repointed to the adjustment row's Idb.
            For Each Dru As DataRowView In TDSDV
                TRowD = Dru.Row
                If TRowD("IdbZPCDok") = TIDB Then
                    TRowD("IDB") = TTekIDBZPC
                    TRowD.EndEdit()
                End If
            Next
        Else
            ' When no detail rows are linked, the row with id TTekIDBZPC is deleted if its Tip is
            ' NIVELACIJE. IDBNivelacijeZaRn becomes -1.
            TTKDV.RowFilter = ""
            TTKDV.sort = "Idb"
            TMax = TTKDV.Find(TTekIDBZPC)
            Dim TTRowTr As DataRow
            If TMax > -1 Then
                TTKCM.position = TMax
                Dim TTRow As DataRowView
                TTRow = TTKCM.Current
                If TTRow.item("Tip") = Dekl.NIVELACIJE Then
                    TTRowTr = TTRow.Row
                    TTRowTr.Delete()
                End If

            End If

            Dekl.IDBNivelacijeZaRn = -1

        End If
        ' When GTIP equals Nothing it defaults to 177 before the document row is looked up.
        If Dekl.GTIP = Nothing Then
            Dekl.GTIP = 177
        End If
        TTKDV.RowFilter = "Tip=" & Str(Dekl.GTIP)
        TTKDV.sort = "Idb"

        ' The document row is found by TIDB among rows of type GTIP. Its IDBZPC is written only
        ' when it differs, so it ends up as the adjustment id, or -1 when none remains.
        Dim PozTK As Object = TTKDV.Find(TIDB)
        If PozTK > -1 Then
            Dim RowTK As DataRowView
            RowTK = TTKDV.Item(PozTK)
            If Dekl.IDBNivelacijeZaRn = Nothing Then
                Dekl.IDBNivelacijeZaRn = 0
            End If
            If RowTK("IDBZPC") <> Dekl.IDBNivelacijeZaRn Then
                RowTK("IDBZPC") = Dekl.IDBNivelacijeZaRn
                RowTK.EndEdit()
            End If
        End If
        TDSDV.Sort = Tsort
        TDSDV.RowFilter = TSorCm
        TTKDV.RowFilter = TRfTK
        TTKDV.Sort = TSortTK
        Exit Sub
Pogr:

        ' After the message, Resume Next continues with the statement after the one that failed.
        MsgBox("Greska: " & Err.Description & vbCr & "Nastavljamo ...")
        Resume Next
    End Sub
#End Region
End Module
