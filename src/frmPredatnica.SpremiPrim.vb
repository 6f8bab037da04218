' Computes the VAT-split totals of a receipt's item rows and writes them, with the receipt's date
' and ordinal, into that receipt's header row and its ledger rows. IzrUkPrim fills form-level
' totals that SpremiPrim then copies, so IzrUkPrim must run first. The branches where TipSkl2 is 3
' treat PV as already including VAT. Errors from either step are only shown in a message box.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports DataAccessLayer

Partial Public Class frmPredatnica
	Inherits System.Windows.Forms.Form

    Public Sub IzrUkPrim(ByVal tdv As System.Data.DataView)
        Try
            Dim tpredDV As System.Data.DataView = tdv
            Dim row As System.Data.DataRowView
            Dim s As System.Data.DataRow
            Dim tpvsapdv As Object
            Dim tbrpdv As Object
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDVPrim = 0
            UkPVBPDVPrim = 0
            UkPDVPrim = 0
            ' The check is on PredatniceDV, not on tdv. When it is empty, the five main totals
            ' stay zero, and the e-totals keep whatever they held before.
            If Me.PredatniceDV.Count = 0 Then Exit Sub
            eUKPV = 0
            eUKPDV = 0
            eUkZavTr = 0
            eUKMARZ = 0
            eUkNVbPDV = 0
            eUkUlPDVOpst = 0
            eUkUlPDVPos = 0
            eUkUlPDVPolj = 0
            eUkUlPdv = 0
            eUkNVSaPDV = 0
            eUKPDVOpst = 0
            eUKPDVPos = 0
            For Each row In tpredDV
                s = row.Row
                If TipSkl2 = 3 Then
                    UkUlIznNV = UkUlIznNV + s("NV")
                    UkUlIznPV = UkUlIznPV + s("PVSaPDV")
                    tpvsapdv = s("PV")
                    ' With a type 3 warehouse, PV includes VAT, so the net price is taken out of
                    ' it. For example, PV 120 at a rate of 20 gives 100 net and 20 VAT.
                    tbrpdv = s("PV") / (1 + s("StopaPDV") / 100)
                    UkPVSaPDVPrim = UkPVSaPDVPrim + tpvsapdv
                    UkPVBPDVPrim = UkPVBPDVPrim + tbrpdv
                    UkPDVPrim = UkPDVPrim + tpvsapdv - tbrpdv
                Else
                    UkUlIznNV = UkUlIznNV + s("NV")
                    ' In other warehouses, PV is net, so VAT is added to it. For example, PV 100
                    ' at a rate of 20 gives 120 gross and 20 VAT.
                    tpvsapdv = s("PV") * (1 + s("StopaPDV") / 100)
                    tbrpdv = s("PV")
                    UkPVSaPDVPrim = UkPVSaPDVPrim + tpvsapdv
                    UkPVBPDVPrim = UkPVBPDVPrim + tbrpdv
                    UkPDVPrim = UkPDVPrim + +tpvsapdv - tbrpdv
                End If
            Next

        Catch ex As Exception
            ' A failure part-way through leaves the totals holding only the rows summed so far.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub SpremiPrim(ByVal ttkcm As Object, ByVal ttkdv As Object, ByVal tdkstdv As Object)
        Try

            Dim tselPoz As Object
            ' The current sort is saved before the lookup and restored at the end. This restore
            ' happens only if no exception occurs first.
            tselPoz = ttkdv.sort
            Dim tstlokpoz As Object
            tstlokpoz = _findRowJedanPoJedan0(IDBPRIM.ToString, "Idb", ttkcm, ttkdv)
            ttkcm.Position = tstlokpoz
            Dim row As System.Data.DataRowView
            ' The row at the found position is edited in place. Its own value columns are zeroed,
            ' and the incoming columns take the totals from IzrUkPrim.
            row = ttkcm.Current
            row("Marza") = 0
            row("Datum") = DateValue(TDatum).ToShortDateString
            row("Opis") = "Priggmka ID br." & Str(IDBPRIM)
            row("IdbZPC") = TekIDBZPCPrim
            row("RbTK") = RbTKPrim
            row("UlIznNV") = UkUlIznNV
            row("UlIznPV") = UkPVSaPDVPrim
            row("PVBPDV") = 0
            row("PDV") = 0
            row("PV") = 0
            row("NV") = 0
            row("UlPVBPDV") = UkPVBPDVPrim
            row("UlPDV") = UkPDVPrim
            If TipSkl2 = 3 Then
                row("eUKPV") = eUKPV
                row("eUKMARZ") = eUKMARZ
                row("eUKPDV") = eUKPDV
                row("eUKPDVOpst") = eUKPDVOpst
                row("eUKPDVPos") = eUKPDVPos
                row("eUkZavTr") = eUkZavTr
                row("eUkNVbPDV") = eUkNVbPDV
                row("eUkUlPDVOpst") = eUkUlPDVOpst
                row("eUkUlPDVPos") = eUkUlPDVPos
                row("eUkUlPDVPolj") = eUkUlPDVPolj
                row("eUkUlPdv") = eUkUlPdv
                row("eUkNVSaPDV") = eUkNVSaPDV

            End If

            ' EndEdit commits the header changes before the ledger rows are edited.
            row.EndEdit()
            'ISPRAVKA LUDOG FORMULARA DA SE PROMENI U DUGOVANJE MESTO U DUGUJE NV,
            'MESTO U DUGUJE PV STAVLJA DUGUJE P strS
            Dim tstrow As System.Data.DataRowView
            Dim tstr As System.Data.DataRow
            For Each tstrow In tdkstdv
                tstr = tstrow.Row
                tstr("Datum") = DateValue(TDatum).ToShortDateString
                ' The description is cut to its first 100 characters.
                tstr("Sadrzaj") = Strings.Left(("Pr. ID br." & _
                IDBPRIM.ToString & " ") + (ZDekl.ImePartnera), 100)
                tstr("RbTK") = RbTKPrim
                ' Debit columns are copied from each row's own Vrednost and PV.
                tstr("DugujeN") = tstr("Vrednost")
                tstr("DugujeP") = tstr("PV")
                tstr.EndEdit()
            Next

            ttkdv.sort = tselPoz
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Sub odrediGTekKol2(ByVal TSklBroj As Object)
        ' The warehouse number is appended to each base name. For example, 5 gives TekKOl5,
        ' TekSaldN5 and TekSaldP5.
        GTekKOl2 = "TekKOl" & TSklBroj.ToString
        GTekSaldN2 = "TekSaldN" & TSklBroj.ToString
        GTekSaldP2 = "TekSaldP" & TSklBroj.ToString
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

End Class
