' Grid event handlers that keep the document item rows consistent while the user edits them.
' BeforeColEdit stores the current quantity in PrevKol and places the Table3 lookup panel under
' the cell being edited. BeforeColUpdate checks an entered code through KontrolaSifre and records
' the outcome in PRONADJENASIFRA. AfterColUpdate then reads that flag to fill the row from the
' Dekl values, or it recomputes the amount columns after a quantity or price edit. BeforeInsert
' refuses a new row while a code is still blank. The update handlers do nothing while Table3 is
' visible.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form


    Private Sub C1TrueDBGrid1_AfterColUpdate1(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Dim drv As DataRowView
        Dim item As Object
        Try
            ' While the lookup panel is open, no row filling or recalculation happens here.
            If Table3.Visible = True Then Exit Sub


            'SLJEDECI DIO KODA JE ZA SKIPOVANJE TE POSTAVLJANJE KURSORA NA POZELJNO MJESTO
            item = C1TrueDBGrid1.Col
            item = C1TrueDBGrid1.Splits(0).DisplayColumns(item).DataColumn.DataField
            drv = DokStavkeCM.Current
            Dim Mjera, RabatPost, PDV
            Mjera = drv("Mjera")
            ' A missing or zero unit factor becomes 1, so the divisions below never divide by
            ' zero. Quantities are divided by Mjera, so with Mjera 1000 a quantity of 500 counts
            ' as half a price unit.
            If IsDBNull(Mjera) = True Then Mjera = 1
            If Mjera = 0 Then Mjera = 1
            ' RabatPost becomes a multiplier, not a percentage: a discount of 10 gives 1 - 0.10 =
            ' 0.9. A null discount leaves the multiplier at 1.
            RabatPost = 1
            If IsDBNull(drv("RabatPost")) = False Then
                RabatPost = drv("RabatPost")
                RabatPost = RabatPost / 100
                RabatPost = 1 - RabatPost
            End If
            If IsDBNull(drv("StopaPDV")) = False Then
                ' The "Fixed" format rounds the VAT rate to two decimals before it is converted
                ' back to a number.
                PDV = CDbl(Format(drv("StopaPDV"), "Fixed"))
            Else
                PDV = 0
            End If
            If item = "Sifra" Then
                ' The flag was set in BeforeColUpdate. It is false when the code was rejected or
                ' left blank, so the row is filled only for a code that was accepted.
                If PRONADJENASIFRA = True Then
                    'ako je pronadjena sifra neka se i ostali podaci tabele
                    'dokumenta popune na osnovu tabele Dekl
                    drv("Naziv") = Dekl.preslNaziv
                    drv("Jed_mj") = Dekl.preslJed_mj
                    ' The stock figure is copied only when the item is of kind 1 in ZDekl. Other
                    ' kinds leave FiktStanje unchanged.
                    If ZDekl.preslRobUsl = 1 Then drv("FiktStanje") = ZDekl.PreslStanje
                    drv("Artikl") = Dekl.preslArtikl
                    drv("Spec") = Dekl.preslSpec
                    drv("PC") = Dekl.preslPC
                    drv("PocPC") = Dekl.preslPC
                    drv("StopaPDV") = Dekl.preslStopaPDV
                    ' The debit and credit columns are reset to zero for the newly chosen item.
                    drv("DugujeN") = 0
                    drv("DugujeP") = 0
                    drv("PotrazujeN") = 0
                    drv("PotrazujeP") = 0
                    drv.EndEdit()
                    'metoda SetActiveCell ne radi kako treba pa se zato koristi ova metoda koja radi isti posao

                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If

            If item = "Kolicina" Then
                Dim pozicija = DokStavkeCM.Position
                If IsDBNull(drv("Kolicina")) = True Then drv("Kolicina") = 0
                If IsDBNull(PrevKol) Then PrevKol = 0
                ' PrevKol was stored in BeforeColEdit. Changing the quantity from 3 to 5 gives
                ' PromjenaStanja = 2.
                PromjenaStanja = drv("Kolicina") - PrevKol
                ' Example with Jed_cj 20, RabatPost 0.9, Kolicina 5 and Mjera 1: Vrednost and NV
                ' are 90. With PC 10 and a VAT rate of 17: PV = 50, PDV = 8.5 and PVSaPDV = 58.5.
                drv("Vrednost") = drv("Jed_cj") * RabatPost * drv("Kolicina") / Mjera
                drv("PV") = drv("Kolicina") * drv("PC") / Mjera
                drv("PVSaPDV") = (drv("Kolicina") * drv("PC") / Mjera) * (1 + (PDV / 100))
                drv("PDV") = (drv("Kolicina") * drv("PC") / Mjera) * (PDV / 100)
                drv("NV") = drv("Kolicina") * drv("Jed_cj") * RabatPost / Mjera
                ' Every row is treated as an outgoing movement, so Izlaz takes the quantity and
                ' Ulaz is zeroed.
                drv("Izlaz") = drv("Kolicina")
                drv("Ulaz") = 0
                If ZDekl.preslRobUsl = 1 Then
                    ' The stock figure falls by the change in quantity, not by the whole quantity.
                    ' In the 3 to 5 example it drops by 2.
                    drv("FiktStanje") = drv("FiktStanje") - PromjenaStanja
                End If
                drv.EndEdit()
            End If

            If item = "Jed_cj" Then
                If IsDBNull(drv("Jed_cj")) = True Then drv("Jed_cj") = 0
                drv("Vrednost") = drv("Jed_cj") * RabatPost * drv("Kolicina") / Mjera
                drv("PV") = drv("Kolicina") * drv("PC") / Mjera
                drv("PVSaPDV") = (drv("Kolicina") * drv("PC") / Mjera) * (1 + (PDV / 100))
                drv("PDV") = (drv("Kolicina") * drv("PC") / Mjera) * (PDV / 100)
                drv("NV") = drv("Kolicina") * drv("Jed_cj") * RabatPost / Mjera
                ' NC is the unit price after the discount, for example 20 * 0.9 = 18.
                drv("NC") = drv("Jed_cj") * RabatPost
                drv.EndEdit()
            End If

            If item = "PC" Then
                If IsDBNull(drv("PC")) = True Then drv("PC") = 0
                drv("PV") = drv("Kolicina") * drv("PC") / Mjera
                drv("PVSaPDV") = (drv("Kolicina") * drv("PC") / Mjera) * (1 + (PDV / 100))
                drv("PDV") = (drv("Kolicina") * drv("PC") / Mjera) * (PDV / 100)
                drv.EndEdit()
            End If

            If item = "PV" Then
                If IsDBNull(drv("PV")) = True Then drv("PV") = 0
                ' PC is worked back from PV only when the quantity is not zero. Example: PV 50,
                ' Kolicina 5, Mjera 1 gives PC 10. With a zero quantity PV is kept but PC and the
                ' VAT columns are not changed.
                If drv("Kolicina") <> 0 Then
                    drv("PC") = (drv("PV") * Mjera / drv("Kolicina"))
                    drv("PVSaPDV") = drv("PV") * (1 + (PDV / 100))
                    drv("PDV") = drv("PV") * (PDV / 100)
                End If
                drv.EndEdit()
            End If

            drv.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColEdit1(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        'PREMJESTANJE TABELE
        '
        'vraca se naziv sadasnje kolone
        Dim drv As DataRowView
        drv = DokStavkeCM.Current
        ' The quantity from before the edit is saved so that AfterColUpdate can move the stock
        ' figure by the difference only.
        PrevKol = drv("Kolicina") 'zbog azuriranja stanja na predudzecu
        Dim item As Object
        item = C1TrueDBGrid1.Col
        item = C1TrueDBGrid1.Splits(0).DisplayColumns(item).DataColumn.DataField


        Dim x, y
        If item = "Sifra" Then
            ' For the Sifra column the panel starts just right of the first display column. For
            ' Naziv it starts right of the first two columns.
            x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 2
        End If
        If item = "Naziv" Then
            x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width + 5
        End If
        ' This puts the panel one row height below the top of the current row, that is, directly
        ' under the cell being edited.
        y = C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + (1 * C1TrueDBGrid1.RowHeight) + 4
        Table3.Location = New Point(x, y)
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate1(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim item As Object
        If Table3.Visible = True Then
            Exit Sub
        End If
        item = C1TrueDBGrid1.Col
        item = C1TrueDBGrid1.Splits(0).DisplayColumns(item).DataColumn.DataField
        If item = "Sifra" Then
            Dim PozicijaKursora
            Dim s
            Dim BazaTemp As DataTable
            PozicijaKursora = DokStavkeCM.Position
            s = C1TrueDBGrid1.Columns("Sifra").Text

            BazaTemp = dsTrebovanje.Tables("DokStavke").Copy
            If Trim(s) <> "" Then
                Dim tempDataView As New DataView
                Dim tempCurrencyManager As CurrencyManager


                tempDataView = New DataView
                tempDataView.Table = BazaTemp
                tempDataView.RowFilter = DokStavkeDV.RowFilter
                tempCurrencyManager = BindingContext.Item(tempDataView)
                DokStavkeCM.Position = PozicijaKursora
            End If
            ' ZDekl.PONISTI is read after KontrolaSifre. When it is true, the edit is cancelled
            ' and the cell keeps its unaccepted value.
            KontrolaSifre(s)
            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If
            ' A blank code is always accepted, but it is marked as not found, so AfterColUpdate
            ' does not fill the row.
            If Trim(s) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If

        End If

    End Sub

#Region "  Metoda BeforeInsert odredjuje da li ce se na TAB-u automatski"
    Private Sub C1TrueDBGrid1_BeforeInsert1(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        Dim item, pozc, prpoz, prsif
        Dim tempDRV As DataRowView
        item = C1TrueDBGrid1.Col
        item = C1TrueDBGrid1.Splits(0).DisplayColumns(item).DataColumn.DataField
        pozc = DokStavkeCM.Position
        ' The placeholder is not blank, so the insert is allowed when the view is empty or the
        ' current code is DBNull.
        prsif = "xxyy"


        If DokStavkeDV.Count > 0 Then
            tempDRV = DokStavkeCM.Current
            Dim tmpsifra = tempDRV("Sifra")
            If Not IsDBNull(tmpsifra) Then
                ' A blank code in the current row blocks the insert and sets up a return to that
                ' row.
                If Trim(tmpsifra) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    prpoz = DokStavkeCM.Position
                    prsif = ""
                Else
                    ' Otherwise the check moves to the last row of the view. A DBNull code there
                    ' counts as blank.
                    tempDRV = DokStavkeDV(DokStavkeDV.Count - 1)
                    prpoz = DokStavkeDV.Count - 1
                    prsif = tempDRV("Sifra")
                    If IsDBNull(prsif) Then prsif = ""
                End If
            End If
        End If

        ' A blank code cancels the insert, moves back to the offending row and puts the cursor in
        ' its Sifra column. Otherwise the original position is restored.
        If Trim(prsif) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom redu.")
            e.Cancel = True
            DokStavkeCM.Position = prpoz
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        Else
            DokStavkeCM.Position = pozc
        End If

    End Sub

#End Region

End Class
