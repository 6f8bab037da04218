' Handles editing of document line items in C1TrueDBGrid1, bound through DokStavkeCM to the
' DokStavke rows. BeforeColEdit places the Table3 panel just under the edited cell.
' BeforeColUpdate checks a typed Sifra with KontrolaSifre and records the outcome in
' PRONADJENASIFRA. AfterColUpdate reads that flag to fill the row from the Dekl values,
' recalculates amounts for the edited column and then calls IzrUk. While Table3 is visible, both
' update handlers return at once. BeforeInsert refuses a new row while the current or last row has
' a blank Sifra.
Imports Proizvodnja.Funkcije
Imports Proizvodnja.Declarations
Imports System.Data.SqlClient


Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Recalculates the current row from the edited column, then calls IzrUk. Example: Kolicina 10,
    ''' Jed_cj 5, RabatPost 20, Mjera 1 gives RabatP 0.8 and Vrednost = NV = 5 * 0.8 * 10 = 40. PC 2
    ''' with StopaPDV 25 gives PV 20, PDV 5 and PVSaPDV 25.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate

        Try
            ' Nothing is recalculated while the Table3 panel is open.
            If Table3.Visible = True Then Exit Sub
            Dim Colum As Object = C1TrueDBGrid1.Col
            Dim Nazi As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Colum).DataColumn.DataField
            Dim dr As DataRowView = DokStavkeCM.Current

            Dim Mj As Object = dr("Mjera")
            ' A null or zero Mjera becomes 1, so the divisions by Mj below never divide by zero.
            If IsDBNull(Mj) Then Mj = 1
            If Mj = 0 Then Mj = 1

            ' RabatP is a multiplier rather than a percentage: 1 when there is no discount,
            ' otherwise 1 - RabatPost/100.
            Dim RabatP As Object = 1
            If IsDBNull(dr("RabatPost")) = False Then
                RabatP = dr("RabatPost")
                RabatP = RabatP / 100
                RabatP = 1 - RabatP
            End If

            Dim StopaPDV As Object
            If IsDBNull(dr("StopaPDV")) = False Then
                ' A null rate counts as 0, so the PDV amounts come out as zero.
                StopaPDV = Math.Round(CDbl(dr("StopaPDV")), 2, MidpointRounding.AwayFromZero)
            Else
                StopaPDV = 0
            End If

            If Nazi = "Sifra" Then

                ' PRONADJENASIFRA was set by BeforeColUpdate for this same edit. Only a code that
                ' passed the check copies the article fields and resets the four Duguje/Potrazuje
                ' amounts.
                If PRONADJENASIFRA = True Then

                    dr("Naziv") = Dekl.preslNaziv
                    dr("Jed_mj") = Dekl.preslJed_mj
                    dr("Artikl") = Dekl.preslArtikl
                    dr("Spec") = Dekl.preslSpec
                    dr("PC") = Dekl.preslPC
                    dr("MPC") = Dekl.preslMPC
                    dr("PocPC") = Dekl.preslPC
                    dr("StopaPDV") = Dekl.preslStopaPDV
                    dr("DugujeN") = 0
                    dr("DugujeP") = 0
                    dr("PotrazujeN") = 0
                    dr("PotrazujeP") = 0
                    dr.EndEdit()
                    ' The target column is worked out from the display index of Kolicina, so it
                    ' follows the column order.
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind - 1

                End If

            End If

            If Nazi = "Kolicina" Then
                If IsDBNull(dr("Kolicina")) Then dr("Kolicina") = 0
                dr("Vrednost") = dr("Jed_cj") * RabatP * dr("Kolicina") / Mj
                dr("PV") = dr("Kolicina") * dr("PC") / Mj
                dr("PVSaPDV") = dr("Kolicina") * dr("PC") / Mj * (1 + StopaPDV / 100)
                dr("PDV") = dr("Kolicina") * dr("PC") / Mj * (StopaPDV / 100)
                dr("NV") = dr("Kolicina") * dr("Jed_cj") * RabatP / Mj
                ' The quantity is booked as outgoing (Izlaz), and Ulaz is cleared.
                dr("Izlaz") = dr("Kolicina")
                dr("Ulaz") = 0
                dr.EndEdit()

            End If

            If Nazi = "Jed_cj" Then
                If IsDBNull(dr("Jed_cj")) Then dr("Jed_cj") = 0
                dr("Vrednost") = dr("Jed_cj") * RabatP * dr("Kolicina") / Mj
                dr("PV") = dr("Kolicina") * dr("PC") / Mj
                dr("PVSaPDV") = dr("Kolicina") * dr("PC") / Mj * (1 + StopaPDV / 100)
                dr("PDV") = dr("Kolicina") * dr("PC") / Mj * (StopaPDV / 100)
                dr("NV") = dr("Kolicina") * dr("Jed_cj") * RabatP / Mj
                ' Only a Jed_cj edit refreshes NC, the discounted unit cost.
                dr("NC") = dr("Jed_cj") * RabatP
                dr.EndEdit()

            End If

            If Nazi = "PC" Then
                If IsDBNull(dr("PC")) Then dr("PC") = 0
                dr("PV") = dr("Kolicina") * dr("PC") / Mj
                dr("PVSaPDV") = dr("Kolicina") * dr("PC") / Mj * (1 + StopaPDV / 100)
                dr("PDV") = dr("Kolicina") * dr("PC") / Mj * (StopaPDV / 100)
                dr.EndEdit()

            End If

            If Nazi = "PV" Then
                If IsDBNull(dr("PV")) Then dr("PV") = 0
                ' Back-calculates PC from PV, e.g. PV 20, Mj 1, Kolicina 10 gives PC 2. With a
                ' zero quantity the row keeps its old PC and PDV values.
                If dr("Kolicina") <> 0 Then
                    dr("PC") = dr("PV") * Mj / dr("Kolicina")
                    dr("PVSaPDV") = dr("PV") * (1 + StopaPDV / 100)
                    dr("PDV") = dr("PV") * (StopaPDV / 100)
                End If
                dr.EndEdit()

            End If

            IzrUk()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_AfterInsert(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.AfterInsert

    End Sub

    ''' <summary>
    ''' Places Table3 just below the edited row: at the left edge for Sifra, past the first display
    ''' column for Naziv. Y is the row top plus one row height plus 4 pixels.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit

        Dim Colum As Object = C1TrueDBGrid1.Col
        Dim Nazi As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Colum).DataColumn.DataField
        Dim X, Y As Object

        If Nazi = "Sifra" Then X = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + 2
        If Nazi = "Naziv" Then X = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 5
        Y = C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + 1 * C1TrueDBGrid1.RowHeight + 4
        Table3.Location = New Point(X, Y)

    End Sub

    ''' <summary>
    ''' Checks a typed Sifra before the grid commits it and tells AfterColUpdate through
    ''' PRONADJENASIFRA whether to copy the article data.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate

        If Table3.Visible = True Then Exit Sub
        Dim Colum As Object = C1TrueDBGrid1.Col
        Dim Colum1 As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Colum).DataColumn.DataField

        If Colum1 = "Sifra" Then
            Dim sifra As Object
            Dim pos As Object = DokStavkeCM.Position

            sifra = C1TrueDBGrid1.Columns("Sifra").Text

            Dim PomDekltmp As DataTable = dsPovratnicaNab.Tables("DokStavke").Copy
            If Trim(sifra) <> "" Then

                Dim PomDekltmpDV As DataView = New DataView
                Dim PomDekltmpCM As CurrencyManager
                PomDekltmpDV = New DataView
                PomDekltmpDV.Table = PomDekltmp
                PomDekltmpDV.RowFilter = DokStavkeDV.RowFilter
                PomDekltmpCM = BindingContext(PomDekltmpDV)

                DokStavkeCM.Position = pos

            End If
            ' After KontrolaSifre runs, ZDekl.PONISTI decides whether the edit is cancelled.
            KontrolaSifre(sifra)

            If ZDekl.PONISTI = True Then

                e.Cancel = True
                PRONADJENASIFRA = False

            Else

                PRONADJENASIFRA = True

            End If
            ' A blank code is always accepted without filling the row, overriding the result
            ' above.
            If Trim(sifra) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Stops a new row from being added while codes are missing.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert

        Dim Colum As Object = C1TrueDBGrid1.Col
        Dim Nazi As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Colum).DataColumn.DataField
        Dim ZadnjaSifra, Pozicija, TSifra As Object
        ' This non-blank start value lets the insert go ahead when the view is empty or the
        ' current Sifra is DBNull.
        ZadnjaSifra = "xxyy"

        If DokStavkeDV.Count > 0 Then
            Dim dr As DataRowView = DokStavkeCM.Current
            TSifra = dr("Sifra")

            If IsDBNull(TSifra) = False Then
                ' A blank code on the current row cancels the insert and keeps the cursor on that
                ' row.
                If Trim(TSifra) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    Pozicija = DokStavkeCM.Position
                    ZadnjaSifra = ""
                Else
                    ' Otherwise the last row in the filtered view is checked, because a new row
                    ' goes after it.
                    dr = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    Pozicija = DokStavkeDV.Count - 1
                    If IsDBNull(dr("Sifra")) Then ZadnjaSifra = "" Else ZadnjaSifra = dr("Sifra")
                End If
            End If

        End If

        If Trim(ZadnjaSifra) = "" Then

            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            ' Returns to the row with the missing code and selects its Sifra column so the user
            ' can fill it in.
            DokStavkeCM.Position = Pozicija
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind

        End If

    End Sub

End Class
