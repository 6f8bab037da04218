' Computes derived values for one inventory document line and recalculates current stock
' quantities per item code. KalkulirajRed reads quantity, unit price, discount, landed costs,
' retail price and VAT rates from a row, then writes back value, discount, margin and VAT totals.
' Nearly every intermediate amount is rounded to two decimals through Format "Fixed".
' ObracunajStanja collects item codes from one view and sums signed quantities by movement type
' from a copied table. It then writes each total into the matching row of another view, showing
' progress in a status form.
Imports C1.Win.C1TrueDBGrid
Partial Module SkladisneFunkcije
Public Sub KalkulirajRed(ByVal drv)
    Dim MarzaF
    Dim iznosMarze As Double
    Dim marzaPost
    Dim PV1, PV1Val, Kolicina, PC, JedCj, JedCjVal As Double
    Dim PVbPDV, PVsaPDV, PDV, PDVp, iznosIznadMarze As System.Double
    Dim StopaPDV
    Dim koefPDV
    Dim PVRed
    Dim ZavTroskovi, Rabat, vr As Double

    If Not IsDBNull(drv("StopaPDV")) Then
        StopaPDV = CDbl(Format(drv("StopaPDV"), "Fixed"))
    Else
        StopaPDV = 0
    End If

    ' Lines with zero quantity or zero unit price exit before any column is written, so they keep
    ' their old values.
    If drv("KOLICINA") = 0 Then
        Exit Sub
    ElseIf drv("Jed_cj") = 0 Then
        Exit Sub
    End If

    Kolicina = drv("KOLICINA")
    JedCj = drv("Jed_cj")

    PV1 = CDbl(Format(Kolicina * JedCj, "Fixed"))

    JedCjVal = CDbl(Format(drv("Jed_cjVal"), "Fixed"))
    PV1Val = CDbl(Format(Kolicina * JedCjVal, "Fixed"))

    Rabat = CDbl(Format((drv("RabatPost") / 100) * PV1, "Fixed"))
    PVbPDV = CDbl(Format(PV1 - Rabat, "Fixed"))
    ZavTroskovi = CDbl(Format(drv("ZavTrIzn"), "Fixed"))

    PC = CDbl(Format(drv("PC"), "Fixed"))
    PVsaPDV = CDbl(Format(PC * Kolicina, "Fixed"))

    koefPDV = StopaPDV / 100
    ' The retail total is split into net and VAT; for example, PC 12.00, quantity 10 and rate 20
    ' give PVsaPDV 120.00, marzaPost 100, PDVp 20.00 and iznosIznadMarze 100.00.
    marzaPost = PVsaPDV / (1 + koefPDV)
    iznosIznadMarze = marzaPost
    PDVp = koefPDV * iznosIznadMarze

    PDVp = CDbl(Format(PDVp, "Fixed"))

    iznosIznadMarze = PVsaPDV - PDVp

    Dim ukPDVpost As Double
    Dim ukIzn As Double
    ' Input VAT and the gross purchase amount are both taken on the discounted purchase value PV1
    ' - Rabat, before PV1 itself is reduced below.
    ukPDVpost = (drv("UlPDVPost") / 100) * (PV1 - Rabat)
    ukIzn = (1 + drv("UlPDVPost") / 100) * (PV1 - Rabat)
    ukPDVpost = CDbl(Format(ukPDVpost, "FIXED"))
    ukIzn = CDbl(Format(ukIzn, "FIXED"))

    PV1 = PV1 - Rabat
    PV1 = CDbl(Format(PV1, "Fixed"))

    MarzaF = 0
    ' The margin base depends on ZDekl.OBVPDVAFIRME: either net purchase plus costs, or gross
    ' purchase plus costs. For example, marzaPost 100, PVbPDV 80 and zero costs give vr 20 and
    ' MarzaF 25.
    If ZDekl.OBVPDVAFIRME = True Then
        vr = CDbl(Format(marzaPost - PVbPDV - ZavTroskovi, "Fixed"))

        ' A base that is not positive leaves MarzaF at 0 and avoids division by zero.
        If PVbPDV + ZavTroskovi > 0 Then
            MarzaF = 100 * (vr / (PVbPDV + ZavTroskovi))
        End If
    Else
        vr = CDbl(Format(marzaPost - ukIzn - ZavTroskovi, "Fixed"))

        If ukIzn + ZavTroskovi > 0 Then
            MarzaF = 100 * (vr / (ukIzn + ZavTroskovi))
        End If
    End If

    drv("Ulaz") = Kolicina
    drv("Izlaz") = 0
    drv("Vrednost") = PV1
    drv("NV") = PV1
    drv("NC") = JedCj
    drv("VrednostVal") = PV1Val
    drv("Rabat") = Rabat
    drv("MarzaIzn") = vr
    drv("MarzaPost") = MarzaF
    drv("PVbPDV") = CDbl(Format(iznosIznadMarze, "Fixed"))
    drv("PVSaPDV") = CDbl(Format(iznosIznadMarze + PDVp, "Fixed"))
    drv("PDV") = CDbl(Format(PDVp, "Fixed"))
    drv("UlPDV") = ukPDVpost
    drv("UlIznos") = ukIzn
    drv("Jed_cj") = JedCj
    drv("PocJed_cj") = JedCj
    PVRed = drv("PV")
End Sub
Public Function FindLast(ByVal TDV, ByVal TCM, ByVal sqlUpit) As Object


End Function

Public Sub ObracunajStanja(ByVal TDV, ByVal TRBDV, ByVal TRBCM, ByVal TdtTbl)
    Dim drv As System.Data.DataRowView
    Dim dtTbl As System.Data.DataTable
    Dim kolicina
    Dim izlaz
    Dim sifra, sifraT As Object
    Dim drw As DataRow
    Dim i, maxC As Object
    Dim tip As Object
    Dim vr As Object
    Dim sifre() As String
    Dim pos, rCM As Object
    Dim dv As DataView
    Dim fs As frmStatus

    izlaz = 0
    kolicina = 0

    ' sifre is filled from index 1, so index 0 stays unused.
    ReDim sifre(TDV.Count + 1)

    i = 1

    For Each drv In TDV
        drw = drv.Row
        sifraT = drw.Item("Sifra")
        sifre(i) = sifraT
        i = i + 1
    Next

    fs = New frmStatus
    Try

    fs.Show("Upisujem stanja..." & vbCr & vbCr & "Pričekajte... ")

    maxC = TDV.Count

    ' Sums are taken from a copy sorted by RbTK, Rb, so the passed table is not changed here.
    dtTbl = TdtTbl.Copy
    dv = New DataView

    dv = New DataView
    dv.Table = dtTbl
    dv.RowFilter = ""
    dv.Sort = "RbTK, Rb"

    ' Each code triggers a full scan of every row in dv.
    For i = 1 To maxC
        sifra = sifre(i)
        izlaz = 0
        kolicina = 0
        For Each drv In dv
            drw = drv.Row
            tip = drw("Tip")
            kolicina = drw("Kolicina")
            sifraT = drw("Sifra")
            If sifra = sifraT Then
                ' Types 1, 0, 6 and 17 add the row quantity, while types 5, 8, 2, 23, 18, 25 and
                ' Dekl.OTPISI subtract it.
                If tip = 1 Or _
                    tip = 0 Or _
                    tip = 6 Or _
                    tip = 17 Then
                    izlaz = izlaz + kolicina
                End If
                If tip = 5 Or _
                    drw.Item("Tip") = Dekl.OTPISI Or _
                    tip = 8 Or _
                    tip = 2 Or _
                    tip = 23 Or _
                    tip = 18 Or _
                    tip = 25 Then
                    izlaz = izlaz - kolicina
                End If
            End If
        Next

        ' A result of -1 means the code has no row in TRBDV, so its total is discarded.
        pos = TRBDV.Find(sifra)

        If pos > -1 Then
            ' Moving TRBCM to the found position makes Current return that row, whose
            ' ZDekl.GTekKol column receives the total.
            TRBCM.Position = pos
            drv = TRBCM.Current
            fs.Show("Upisujem stanje za..." + vbCr + drv("Sifra") + " " + drv("Naziv") + ControlChars.Cr + ControlChars.Cr + "Pričekajte... " + i.ToString + "/" + maxC.ToString)
            drw = drv.Row
            With drw
                .Item(ZDekl.GTekKol) = izlaz
                .EndEdit()
            End With
        End If
    Next
    Finally
    ' The status form is closed even if an update throws.
    fs.Close()
    End Try
End Sub
End Module
