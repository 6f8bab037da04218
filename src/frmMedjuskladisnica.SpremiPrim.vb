' Updates the header row that the binding source holds for the current Dekl.IDBPRIM and stamps
' each row of the given detail view to match. SpremiPrim first moves ttkcm to that row and writes
' the date, totals and zeroed fields, then walks tdkstdv and copies NV and PV into the debit
' columns. odrediGTekKol2 builds three column names from a store number.
Imports System.Data.SqlClient
Imports Proizvodnja.Funkcije
Imports Proizvodnja.Ostale_Funkcije_P
Imports Proizvodnja.VarPublic
Imports Proizvodnja.PrvaPostavkaClass
Imports Proizvodnja.Dokumenti_class

Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

#Region " Code:  Kopirano iz Frmprimka "

    Private Sub SpremiPrim(ByVal ttkcm As Object, ByVal ttkdv As Object, ByVal tdkstdv As Object)
        Try
            Dim rv_Konto2, drvdatum As DataRowView
            Dim ttkdvrToriginal As DataRow
            Dim TekX As Object

            ' The found position is set before Current is read, so the edits below land on the row
            ' whose Idb matches.
            TekX = Funkcije._findRowJedanPoJedan0(Dekl.IDBPRIM.ToString, "Idb", ttkcm, ttkdv)
            ttkcm.Position() = TekX

            rv_Konto2 = ttkcm.Current
            ' Marza and the plain value fields are zeroed, while the Ul-prefixed fields take the
            ' running totals.
            rv_Konto2.Item("Marza") = 0
            rv_Konto2.Item("Datum") = DateValue(TDatum).ToShortDateString
            rv_Konto2.Item("Opis") = "Primka ID br." & Str(Dekl.IDBPRIM)
            rv_Konto2.Item("IdbZPC") = TekIDBZPCPrim
            rv_Konto2.Item("RbTK") = RbTKPrim
            rv_Konto2.Item("UlIznNV") = UkUlIznNV
            rv_Konto2.Item("UlIznPV") = UkPVSaPDVPrim
            rv_Konto2.Item("PVBPDV") = 0
            rv_Konto2.Item("PDV") = 0
            rv_Konto2.Item("PV") = 0 'treba ostati 0 bez doticaja
            rv_Konto2.Item("NV") = 0
            rv_Konto2.Item("UlPVBPDV") = UkPVBPDVPrim
            rv_Konto2.Item("UlPDV") = UkPDVPrim

            rv_Konto2.EndEdit()

            For Each drvdatum In tdkstdv
                ttkdvrToriginal = drvdatum.Row
                ttkdvrToriginal.Item("Datum") = DateValue(TDatum).ToShortDateString
                ' Left caps the text at 100 characters.
                ttkdvrToriginal.Item("Sadrzaj") = Microsoft.VisualBasic.Left("Pr.ID br." & Dekl.IDBPRIM.ToString & " " + ZDekl.ImePartnera, 100)
                ttkdvrToriginal.Item("RbTK") = Dekl.RbTK

                ' DugujeN and Vrednost both copy NV, and DugujeP copies PV.
                ttkdvrToriginal.Item("DugujeN") = ttkdvrToriginal.Item("NV")
                ttkdvrToriginal.Item("DugujeP") = ttkdvrToriginal.Item("PV")
                ttkdvrToriginal.Item("Vrednost") = ttkdvrToriginal.Item("NV")
                ttkdvrToriginal.EndEdit()

            Next

        Catch ex As Exception
            ' Edits already made before an exception are kept; only the message is shown.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' For example, store number 3 gives "TekKOl3", "TekSaldN3" and "TekSaldP3".
    ''' </summary>
    Public Sub odrediGTekKol2(ByVal TSklBroj)
        GTekKOl2 = "TekKOl" & TSklBroj.ToString
        GTekSaldN2 = "TekSaldN" & TSklBroj.ToString
        GTekSaldP2 = "TekSaldP" & TSklBroj.ToString
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

#End Region

End Class
