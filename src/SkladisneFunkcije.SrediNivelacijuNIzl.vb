' Records a price-levelling (nivelation) entry for one issue document, given by TIDB, in the
' trade-ledger table. If the document's rows in TDSDV exist, it updates or adds a nivelation
' ledger row holding the running Uk totals and stamps its Idb on those document rows. If none
' exist, it deletes the stored nivelation row. Either way it links the document's ledger row to
' that Idb through IDBZPC, then restores both views' sort and filter.
Option Strict Off
Option Explicit On
Partial Module SkladisneFunkcije
	
    Public Sub SrediNivelacijuNIzl(ByVal TDSDV As Object, ByVal TTKDV As Object, ByVal TDSCM As Object, ByVal TTKCM As Object, ByVal Tds As Object, ByVal TTekIDBZPC As Object, ByVal TTDatum As Object, ByVal TIDB As Object)
        '                                                        DataSet                    Tabela            Tabela                         Objekat u koji se stavlja zapis            Novi Idb Zapisa
        '                                                        IzlazaDV                stavki trebovanja  stavki cena
        'Ova funkcija srdi nivelaciju ako je rad sa delimicnom nivelacijom.
        '3.3.07

        On Error GoTo L0

Dim L1
Dim jest_niv
Dim Init
Dim PrviProlaz
Dim TSort, TFilter, TKTFilter, TKTSort
Dim PomX
Dim Pom As DataRowView
Dim RowDV As DataRow
Dim TRowCM As DataRow
Dim TRowDV As DataRow
Dim New_Row As DataRow
Dim PozTK As Long
Dim RowTK As DataRowView
PrviProlaz = False
TSort = TDSDV.Sort
TFilter = TDSDV.RowFilter
TKTFilter = TTKDV.RowFilter
TKTSort = TTKDV.Sort
' Find searches the sort column, so this sort makes Init the first document row whose IdbZPCDok
' equals TIDB, or -1.
TDSDV.sort = "IdbZPCDok"
Init = TDSDV.Find(TIDB)
If Init > -1 Then 'Ima rabata
    PrviProlaz = True
    ' A new nivelation Idb is one past the highest Idb in the whole ledger: a largest Idb of 41
    ' gives 42, and an empty ledger gives 1.
    If TTekIDBZPCGl <= 0 Then
        TTKDV.Sort = "Idb"
        TTKDV.RowFilter = ""
        If TTKDV.Count > 0 Then
            PomX = TTKDV.Item(TTKDV.Count - 1)
            TTekIDBZPCGl = PomX.Item("Idb")
            TTekIDBZPCGl = TTekIDBZPCGl + 1
        Else
            TTekIDBZPCGl = 1
        End If
    End If
    IDBNivelacijeZaRn = TTekIDBZPCGl
    ' Str(3) yields " 3", so the filter reads "Tip= 3".
    TTKDV.RowFilter = "Tip=" & Str(3)
    TTKDV.sort = "Idb"
    jest_niv = TTKDV.Find(TTekIDBZPCGl)
    If jest_niv > -1 Then 'Ima delimicnu nivelaciju, i treba je srediti
        If PrviProlaz = False Then
            TTKCM.Position = jest_niv
            PomX = TTKCM.Current
            If PomX.item("Tip") = Dekl.NIVELACIJE Then
                TRowCM = PomX.Row
                TRowCM.Delete()
            End If
        Else
            ' The index from Find is relative to the filtered and sorted TTKDV, so Item returns
            ' the same row that was found.
            PomX = TTKDV.Item(jest_niv)
            TRowDV = PomX.Row
            TRowDV.Item("Datum") = DateValue(TTDatum).ToShortDateString
            ' Subtracting 0.0001 puts the nivelation just before the current entry in RbTK order,
            ' so RbTK 15 becomes 14.9999.
            TRowDV.Item("RbTK") = RbTK - 0.0001
            TRowDV.Item("UlIznNV") = UkUlIznNV
            TRowDV.Item("UlIznPV") = UkUlIznPV
            TRowDV.Item("UlPVBPDV") = UkUlIznPVBPDV
            TRowDV.Item("UlPDV") = UkUlPDV
            TRowDV.Item("PV") = UkPV
            TRowDV.Item("PVBPDV") = UkPVBPDV
            TRowDV.Item("PDV") = UkPDV
            TRowDV.EndEdit()
        End If
    Else
        TTKDV.RowFilter = ""
        New_Row = Tds.Tables(ImeTblTrgKnj).NewRow
        With New_Row
            .Item("BrSkl") = SklBroj
            .Item("Idb") = TTekIDBZPCGl
            .Item("VezniIdb") = 0
            .Item("Tip") = Dekl.NIVELACIJE
            .Item("IdbZPC") = -1
            .Item("RbTK") = RbTK - 0.0001
            .Item("Datum") = DateValue(TTDatum).ToShortDateString
            .Item("AutomatskaNiv") = GTIP
            If Not IsDBNull(RedBrDok) Then If RedBrDok <> Nothing Then .Item("NivRbRacuna") = RedBrDok
            .Item("NivIdbRacuna") = TIDB
            .Item("SlobVez") = 0
            .Item("UlIznNV") = UkUlIznNV
            .Item("UlIznPV") = UkUlIznPV
            .Item("UlPVBPDV") = UkUlIznPVBPDV
            .Item("UlPDV") = UkUlPDV
            .Item("PV") = UkPV
            .Item("PVBPDV") = UkPVBPDV
            .Item("PDV") = UkPDV
            .Item("NV") = 0
            .Item("RucnaNiv") = 0
            .Item("RucnaAutom") = "Automatska"
            Tds.Tables(ImeTblTrgKnj).Rows.Add(New_Row)
            New_Row.EndEdit()
        End With
    End If
    ' Each document row gets the nivelation Idb in its IDB column.
    For Each Pom In TDSDV 'Pomoce na necije IDB treba staviti IDB Nivelacije ..
        RowDV = Pom.Row
        With RowDV
            If .Item("IdbZPCDok") = TIDB Then
                .Item("IDB") = TTekIDBZPCGl
                .EndEdit()
            End If
        End With
    Next
Else
    TTKDV.RowFilter = ""
    TTKDV.sort = "Idb"
    jest_niv = TTKDV.Find(TTekIDBZPCGl)
    If jest_niv > -1 Then
        ' The index found in TTKDV is used as the TTKCM position, so both must list rows in the
        ' same order.
        TTKCM.Position = jest_niv
        PomX = TTKCM.Current
        If PomX.item("Tip") = Dekl.NIVELACIJE Then
            TRowCM = PomX.Row
            TRowCM.Delete()
        End If
    End If
    ' The value -1 marks that the document has no nivelation.
    IDBNivelacijeZaRn = -1
End If
TTKDV.RowFilter = "Tip=" & Str(GTIP)
TTKDV.sort = "Idb"
PozTK = TTKDV.Find(TIDB)
If PozTK > -1 Then
    RowTK = TTKDV.Item(PozTK)
    ' This Nothing test turns an unset value into 0 before it is compared with IDBZPC.
    If IDBNivelacijeZaRn = Nothing Then IDBNivelacijeZaRn = 0
    If RowTK.Item("IDBZPC") <> IDBNivelacijeZaRn Then
        RowTK.Item("IDBZPC") = IDBNivelacijeZaRn
        RowTK.EndEdit()
    End If
End If
' Restoring the saved sort and filter leaves both views as the caller set them.
TDSDV.Sort = TSort
TDSDV.RowFilter = TFilter
TTKDV.RowFilter = TKTFilter
TTKDV.Sort = TKTSort
Exit Sub
L0:
' Resume Next continues after the failing statement, so the remaining steps and the view restore
' still run.
MsgBox("Greska: " & Chr(13) & Err.Description & Chr(13) & "Nastavljamo ...")
L1 = 1
Resume Next
End Sub
End Module
