' Keeps an opening-stock line item consistent while it is edited in the grid. BeforeColUpdate
' checks a typed Sifra, using a search on a copy of the DokStavke table and KontrolaSifre, and
' records the outcome in PRONADJENASIFRA. AfterColUpdate reads that flag to fill the row from the
' Dekl fields, recomputes the amounts that depend on whichever column was edited, and then calls
' IzrUk. The two handlers share the current row of DokStavkeCM and that flag, so the before-update
' handler must run first. BeforeInsert refuses a new row while a Sifra is still blank.
Partial Public Class frmPocStanje
    Inherits System.Windows.Forms.Form

    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Dim DVr As DataRowView
        Dim ColName, Mjera, Napomena, RabPost, MarzaRealizirana, StopaPDV, PC, Rab, NC, Kol As Object
        Dim MarzaIznosPro, MarzaPostokPro, PVSaPDV, NV, PorezStopa, MarzaIzn, MarzaPosto As Object
        Try
            ColName = C1TrueDBGrid1.Col
            ' Col is a display index, so it is turned into the bound field name; the branches
            ' below then match on field names whatever the column order.
            ColName = C1TrueDBGrid1.Splits(0).DisplayColumns(ColName).DataColumn.DataField
            DVr = DokStavkeCM.Current()
            Mjera = DVr("Mjera")
            'ostalo vezano samo za kolicinu
            If IsDBNull(Mjera) Then Mjera = 1
            ' Mjera divides every amount below, so null or 0 becomes 1. With Mjera 100, Kolicina
            ' 50 and Jed_cj 10 (no discount), Vrednost is 10*50/100 = 5.
            If Mjera = 0 Then Mjera = 1 'sa 0 ne ide pa stavljam da je 1 zbog zaštite praznih polja
            ' Rab is a multiplier built from the row's RabatPost, which already holds the edited
            ' value here. RabatPost 15 gives 1 - 0.15 = 0.85, and null gives 1.
            If Not IsDBNull((DVr("RabatPost"))) = True Then
                Rab = (DVr("RabatPost"))
                Rab = Rab / 100
                Rab = 1 - Rab
            Else
                Rab = 1
            End If

            If Not IsDBNull((DVr("StopaPDV"))) = True Then
                ' The "Fixed" format rounds the rate to two decimals before it is turned back into
                ' a Double.
                PorezStopa = CDbl(Format(DVr("StopaPDV"), "Fixed"))
            Else
                PorezStopa = 0
            End If

            If ColName = "Sifra" Then
                ' The flag is set by BeforeColUpdate, so the row is filled from the Dekl fields
                ' only when the code was accepted. The debit and credit amounts start at zero.
                If PRONADJENASIFRA = True Then
                    DVr("Naziv") = Dekl.preslNaziv
                    DVr("Jed_mj") = Dekl.preslJed_mj
                    DVr("Artikl") = Dekl.preslArtikl
                    DVr("Spec") = Dekl.preslSpec
                    DVr("PC") = Dekl.preslPC
                    DVr("MPC") = Dekl.preslMPC
                    DVr("PocPC") = Dekl.preslPC
                    DVr("StopaPDV") = Dekl.preslStopaPDV
                    DVr("DugujeN") = 0
                    DVr("DugujeP") = 0
                    DVr("PotrazujeN") = 0
                    DVr("PotrazujeP") = 0
                    DVr.EndEdit()
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    ' Moves the current column to the display column just before Kolicina.
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If
            If ColName = "Kolicina" Then
                If IsDBNull(DVr("Kolicina")) Then DVr("Kolicina") = 0
                ' With Jed_cj 10, RabatPost 20, Kolicina 5, Mjera 1, PC 12 and StopaPDV 17:
                ' Vrednost = 10*0.8*5 = 40, PV = 60, PDV = 10.2 and PVSaPDV = 70.2.
                DVr("Vrednost") = ((DVr("Jed_cj") * Rab) * DVr("Kolicina")) / Mjera
                DVr("PV") = (DVr("Kolicina") * DVr("PC")) / Mjera
                DVr("PVSaPDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (1 + (PorezStopa / 100))
                DVr("PDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (PorezStopa / 100)
                DVr("NV") = ((DVr("Kolicina") * DVr("Jed_cj")) * Rab) / Mjera
                ' Ulaz mirrors the quantity and Izlaz is zeroed, so this line only ever counts as
                ' an inflow.
                DVr("Ulaz") = DVr("Kolicina")
                DVr("Izlaz") = 0
                DVr.EndEdit()
            End If
            If ColName = "Jed_cj" Then
                If IsDBNull(DVr("Jed_cj")) Then DVr("Jed_cj") = 0
                DVr("Vrednost") = ((DVr("Jed_cj") * Rab) * DVr("Kolicina")) / Mjera
                DVr("PV") = (DVr("Kolicina") * DVr("PC")) / Mjera
                DVr("PVSaPDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (1 + (PorezStopa / 100))
                DVr("PDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (PorezStopa / 100)
                DVr("NV") = ((DVr("Kolicina") * DVr("Jed_cj")) * Rab) / Mjera
                ' NC is the unit price after the discount, for example 10*0.8 = 8.
                DVr("NC") = DVr("Jed_cj") * Rab
                DVr.EndEdit()
            End If
            If ColName = "RabatPost" Then
                ' Rab was already 1 for a null discount, so storing 0 here agrees with the amounts
                ' computed below.
                If IsDBNull(DVr("RabatPost")) Then DVr("RabatPost") = 0
                DVr("Vrednost") = ((DVr("Jed_cj") * Rab) * DVr("Kolicina")) / Mjera
                DVr("PV") = (DVr("Kolicina") * DVr("PC")) / Mjera
                DVr("PVSaPDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (1 + (PorezStopa / 100))
                DVr("PDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (PorezStopa / 100)
                DVr("NV") = ((DVr("Kolicina") * DVr("Jed_cj")) * Rab) / Mjera
                DVr("NC") = DVr("Jed_cj") * Rab
                DVr.EndEdit()
            End If
            If ColName = "Vrednost" Then
                If IsDBNull(DVr("Vrednost")) Then DVr("Vrednost") = 0
                ' Editing Vrednost works the unit price out backwards. Vrednost 40, Mjera 1,
                ' Kolicina 5 and Rab 0.8 give Jed_cj 10 and NC 8. A zero quantity skips this step
                ' to avoid dividing by zero.
                If DVr("Kolicina") <> 0 Then
                    DVr("Jed_cj") = ((DVr("Vrednost") * Mjera) / DVr("Kolicina")) / Rab
                    DVr("NC") = ((DVr("Vrednost") * Mjera) / DVr("Kolicina"))
                End If
                DVr("PV") = (DVr("Kolicina") * DVr("PC")) / Mjera
                DVr("PVSaPDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (1 + (PorezStopa / 100))
                DVr("PDV") = ((DVr("Kolicina") * DVr("PC")) / Mjera) * (PorezStopa / 100)
                ' For a positive quantity NV comes from the recomputed Jed_cj. Otherwise it comes
                ' straight from Vrednost divided by Mjera.
                If DVr("Kolicina") > 0 Then
                    DVr("NV") = ((DVr("Kolicina") * DVr("Jed_cj")) * Rab) / Mjera
                Else
                    DVr("NV") = DVr("Vrednost") / Mjera
                End If
                DVr.EndEdit()
            End If
            If ColName = "PC" Then
                If IsDBNull(DVr("PC")) Then DVr("PC") = 0
                MarzaPostokPro = 0 'izracun marze u postoku
                PC = DVr("PC") 'samo da se zna koja je ovo procijenjena cijena
                ' Despite its name, Kol holds the sales value without VAT here, not a quantity.
                Kol = DVr("Kolicina") * DVr("PC") / Mjera 'ovo vraca prodajnu vrijednost bez PDV-a
                ' NC here is the total purchase value of the line, rounded to two decimals, not a
                ' unit price.
                NC = CDbl(Format(DVr("Vrednost"), "Fixed")) 'koliko mi je nabavna 
                MarzaRealizirana = Kol - NC ' vraca iznos marze izrazen u KM  
                ' The margin percent is computed only when both the purchase value and Jed_cj are
                ' positive. PV 60 and NC 40 give a margin of 20 and a percent of 50.
                If NC > 0 Then   ' ako je nabavna 0.00, nema marze, pa ne idem dalje u postoke 
                    If (DVr("Jed_cj")) > 0 Then
                        MarzaPostokPro = ((MarzaRealizirana) / NC) * 100
                    End If
                End If
                If DVr("Kolicina") > 0 Then
                    MarzaIznosPro = CDbl(Format((NC / DVr("Kolicina")), "Fixed"))
                Else
                    MarzaIznosPro = 0
                End If
                DVr("NV") = NC
                DVr("PV") = Kol
                DVr("PVSaPDV") = (Kol) * ((1 + (PorezStopa / 100)))
                DVr("PDV") = Kol * (PorezStopa / 100)
                ' When Jed_cj is not positive, MarzaIzn and MarzaPost keep their previous values.
                If DVr("Jed_cj") > 0 Then
                    DVr("MarzaIzn") = CDbl(Format((MarzaRealizirana), "Fixed")) 'marza u kunama
                End If
                If DVr("Jed_cj") > 0 Then
                    DVr("MarzaPost") = CDbl(Format((MarzaPostokPro), "Fixed")) 'marza u postoku
                End If
                DVr.EndEdit()
            End If

            If ColName = "PV" Then
                If IsDBNull(DVr("PV")) Then DVr("PV") = 0
                MarzaPosto = 0 'izracun marze u postoku
                ' PVSaPDV first holds the entered PV without VAT. PC is worked out backwards from
                ' it: PV 60, Mjera 1 and Kolicina 5 give PC 12. A zero quantity keeps the existing
                ' PC.
                PVSaPDV = DVr("PV")
                If DVr("Kolicina") <> 0 Then
                    PC = DVr("PV") * Mjera / DVr("Kolicina")
                Else
                    PC = DVr("PC")
                End If
                NC = CDbl(Format(DVr("Vrednost"), "Fixed")) 'koliko mi je nabavna 
                ' The margin is the entered sales value minus the rounded purchase value.
                MarzaIzn = (PVSaPDV - NC) 'samo razlika vrijednosti
                If NC > 0 Then   ' ako je nabavna 0.00, nema marze, pa ne idem dalje u postoke 
                    If (DVr("Jed_cj")) > 0 Then
                        MarzaPosto = ((MarzaIzn) / NC) * 100
                    End If
                End If
                If DVr("Kolicina") > 0 Then
                    MarzaIznosPro = CDbl(Format((NC / DVr("Kolicina")), "Fixed"))
                Else
                    MarzaIznosPro = 0
                End If
                If DVr("Jed_cj") > 0 Then DVr("MarzaIzn") = CDbl(Format((MarzaIzn), "Fixed"))
                If DVr("Jed_cj") > 0 Then DVr("MarzaPost") = CDbl(Format((MarzaPosto), "Fixed"))
                DVr("PC") = PC
                ' VAT is added on top of the entered PV, so PV 60 at 17 gives PVSaPDV 70.2 and PDV
                ' 10.2.
                DVr("PVSaPDV") = (PVSaPDV) * (1 + (PorezStopa / 100))
                DVr("PDV") = (PVSaPDV) * (PorezStopa / 100)
                DVr.EndEdit()
            End If
            ' Runs after every column edit, including columns that match no branch above.
            IzrUk()
        Catch ex As Exception
            ' Any error is only shown as a message, and changes already written to the row stay in
            ' place.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim CDVM As DataView
        Dim ColName, f, ind, dc, Pozicija As Object
        Dim newCurrencyManager As CurrencyManager
        Dim DVMnew As DataView
        Dim dtDoks As DataTable
        ColName = C1TrueDBGrid1.Col
        ColName = C1TrueDBGrid1.Splits(0).DisplayColumns(ColName).DataColumn.DataField
        If ColName = "Sifra" Then
            ' The grid position is saved so it can be restored after the search below.
            Pozicija = DokStavkeCM.Position
            f = C1TrueDBGrid1.Columns("Sifra").Text
            ' The search runs on a copy of the table through its own CurrencyManager, with the
            ' same row filter. This keeps the grid's current row from moving while the search sees
            ' the same rows.
            dtDoks = dsPocStanje.Tables("DokStavke").Copy()
            If Trim(f) <> "" Then
                DVMnew = New DataView()
                DVMnew = New DataView
                DVMnew.Table = dtDoks
                DVMnew.RowFilter = DokStavkeDV.RowFilter
                newCurrencyManager = CType(BindingContext.Item(DVMnew), CurrencyManager)
                ind = _findRowJedanPoJedan0(f, "Sifra", newCurrencyManager, DVMnew)
                DokStavkeCM.Position = Pozicija
            End If

            ' KontrolaSifre runs even for a blank code. ZDekl.PONISTI then decides whether the
            ' edit is cancelled and whether AfterColUpdate fills the row.
            KontrolaSifre(f)
            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If
            ' A blank code is always let through and never marks the code as found, overriding the
            ' outcome above.
            If Trim(f) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If
    End Sub

    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        Dim Napomena, Naziv, TSifra, Pozicija, ZadnjaSifra As Object
        Dim drv, ZadnjiRed As DataRowView
        Dim ColName, ColCaption As Object
        'ovo je bila prva reakcija klikom na tipku insert na dodavanju sloga
        ColName = C1TrueDBGrid1.Col
        ColName = C1TrueDBGrid1.Splits(0).DisplayColumns(ColName).DataColumn.DataField
        ' This non-blank marker lets the insert go ahead when there are no rows or the current
        ' Sifra is null.
        ZadnjaSifra = "xxyy"
        If DokStavkeDV.Count > 0 Then
            drv = DokStavkeCM.Current
            TSifra = drv("Sifra")
            If Not IsDBNull(TSifra) = True Then
                'ovo je kontrola sifra slijed. 
                If Trim(TSifra) = "" Then 'ako je šifra zadnjeg sloga prazna
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True 'insert nece biti obavljen 
                    Pozicija = DokStavkeCM.Position 'ovo da bi se mogo navigirat na zadn stavku
                    ZadnjaSifra = ""
                Else 'ako je sifra nastavi dalje
                    ' When the current row has a code, the check moves to the last row in the
                    ' view. A blank Sifra there also blocks the insert.
                    ZadnjiRed = DokStavkeDV(DokStavkeDV.Count - 1)
                    Pozicija = DokStavkeDV.Count - 1
                    ZadnjaSifra = ZadnjiRed("Sifra").ToString()
                End If
            End If
        End If
        ' On a blank code the insert is cancelled, the grid returns to the offending row, and the
        ' Sifra column becomes current so the code can be typed.
        If Trim(ZadnjaSifra) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            DokStavkeCM.Position = Pozicija
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        End If
    End Sub
End Class
