' Keeps the item rows in the grid consistent while the user edits them. BeforeColUpdate checks an
' entered Sifra through KontrolaSifre and records the outcome in PRONADJENASIFRA. AfterColUpdate
' then reads that flag to fill the row from the Dekl.presl* values. AfterColUpdate also recomputes
' the derived amount columns of the current DokStavkeCM row from whichever column changed, then
' calls IzrUk. BeforeColEdit places Table3 under the cell being edited, and while Table3 is
' visible both update handlers return at once. BeforeInsert refuses a new row while a row still
' lacks its Sifra.
Imports DataAccessLayer
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing 'printDocument1_BeginPrint... 
Imports CrystalDecisions.Shared
Imports Proizvodnja.Reporting
Imports system.data.OleDb
Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the edited column's DataField and the current row, sets up the shared factors, then
    ''' runs only the branch for that column. Each branch except PV calls EndEdit unconditionally,
    ''' so the recomputed values are committed before IzrUk runs. Any exception is shown in a
    ''' message box and IzrUk is then skipped.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Try
            ' While Table3 is shown, an edit triggers no recalculation and no IzrUk call.
            If Table3.Visible = True Then Exit Sub
            Dim DRV As System.Data.DataRowView
            Dim Kolona
            Dim RowS = C1TrueDBGrid1.Col
            Kolona = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(RowS).DataColumn.DataField

            Dim Mjera, RabatFaktor As Object

            Dim StopaPDV As Object
            DRV = DokStavkeCM.Current
            Mjera = DRV.Item("Mjera")
            ' Mjera divides every formula below, so a null or zero value becomes 1. With Mjera
            ' 1000, Kolicina 500, Jed_cj 10 and no discount, Vrednost is 5.
            If IsDBNull(Mjera) Then Mjera = 1
            If Mjera = 0 Then Mjera = 1
            If Not IsDBNull(DRV.Item("RabatPost")) Then
                RabatFaktor = DRV.Item("RabatPost")
                ' RabatFaktor is the share left after the supplier discount, so 20 gives 0.8.
                RabatFaktor = RabatFaktor / 100
                RabatFaktor = 1 - RabatFaktor
            Else : RabatFaktor = 1
            End If
            If Not IsDBNull(DRV.Item("StopaPDV")) Then
                ' StopaPDV holds the tax rate as a percentage, and 0 when the line has none.
                StopaPDV = Round(CDbl(DRV.Item("StopaPDV")), 2, MidpointRounding.AwayFromZero)
            Else : StopaPDV = 0
            End If
            If Kolona = "Sifra" Then
                ' PRONADJENASIFRA was set by BeforeColUpdate for this same edit. Only then are the
                ' name, unit, prices and tax copied from Dekl, with PocPC keeping the starting PC
                ' and the four Duguje/Potrazuje amounts reset to 0. The local StopaPDV was read
                ' before this copy.
                If PRONADJENASIFRA = True Then
                    DRV.Item("Naziv") = Dekl.preslNaziv
                    DRV.Item("Jed_mj") = Dekl.preslJed_mj
                    DRV.Item("Artikl") = Dekl.preslArtikl
                    DRV.Item("Spec") = Dekl.preslSpec
                    DRV.Item("PC") = Dekl.preslPC
                    DRV.Item("MPC") = Dekl.preslMPC
                    DRV.Item("PocPC") = Dekl.preslPC
                    DRV.Item("StopaPDV") = Dekl.preslStopaPDV
                    DRV.Item("DugujeN") = 0
                    DRV.Item("DugujeP") = 0
                    DRV.Item("PotrazujeN") = 0
                    DRV.Item("PotrazujeP") = 0
                    DRV.EndEdit()
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    ' Sets the current column to the one just before Kolicina, using the shared dc
                    ' and ind fields.
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If
            If Kolona = "Kolicina" Then
                If IsDBNull(DRV.Item("Kolicina")) Then DRV.Item("Kolicina") = 0
                ' Example: Jed_cj 10, RabatPost 20 (RabatFaktor 0.8), Kolicina 5 and Mjera 1 give
                ' Vrednost 40 and NV 40.
                DRV.Item("Vrednost") = DRV.Item("Jed_cj") * RabatFaktor * DRV.Item("Kolicina") / Mjera
                ' PV is the selling value without tax. Kolicina 5, PC 12, Mjera 1 and StopaPDV 25
                ' give PV 60, PDV 15 and PVSaPDV 75.
                DRV.Item("PV") = DRV.Item("Kolicina") * DRV.Item("PC") / Mjera
                DRV.Item("PVSaPDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (1 + (StopaPDV / 100))
                DRV.Item("PDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (StopaPDV / 100)
                DRV.Item("NV") = DRV.Item("Kolicina") * DRV.Item("Jed_cj") * RabatFaktor / Mjera
                '========================================
                DRV.Item("Ulaz") = DRV.Item("Kolicina")
                ' Ulaz has just taken the quantity and Izlaz is held at 0, so a quantity edit
                ' books the row only as incoming stock.
                DRV.Item("Izlaz") = 0
                '========================================
                DRV.EndEdit()
            End If
            ' A unit price edit runs the same formulas as a quantity edit and also refreshes NC,
            ' the discounted unit price. Jed_cj 10 with RabatPost 20 gives NC 8.
            If Kolona = "Jed_cj" Then
                If IsDBNull(DRV.Item("Jed_cj")) Then DRV.Item("Jed_cj") = 0
                DRV.Item("Vrednost") = DRV.Item("Jed_cj") * RabatFaktor * DRV.Item("Kolicina") / Mjera
                DRV.Item("PV") = DRV.Item("Kolicina") * DRV.Item("PC") / Mjera
                DRV.Item("PVSaPDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (1 + (StopaPDV / 100))
                DRV.Item("PDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (StopaPDV / 100)
                DRV.Item("NV") = DRV.Item("Kolicina") * DRV.Item("Jed_cj") * RabatFaktor / Mjera
                DRV.Item("NC") = DRV.Item("Jed_cj") * RabatFaktor
                DRV.EndEdit()
            End If
            ' RabatFaktor was computed above from the row after the new discount was stored. A
            ' null discount therefore yields RabatFaktor 1 and is saved here as 0.
            If Kolona = "RabatPost" Then
                If IsDBNull(DRV.Item("RabatPost")) Then DRV.Item("RabatPost") = 0
                DRV.Item("Vrednost") = DRV.Item("Jed_cj") * RabatFaktor * DRV.Item("Kolicina") / Mjera
                DRV.Item("PV") = DRV.Item("Kolicina") * DRV.Item("PC") / Mjera
                DRV.Item("PVSaPDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (1 + (StopaPDV / 100))
                DRV.Item("PDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (StopaPDV / 100)
                DRV.Item("NV") = DRV.Item("Kolicina") * DRV.Item("Jed_cj") * RabatFaktor / Mjera
                DRV.Item("NC") = DRV.Item("Jed_cj") * RabatFaktor
                DRV.EndEdit()
            End If
            If Kolona = "Vrednost" Then
                If IsDBNull(DRV.Item("Vrednost")) Then DRV.Item("Vrednost") = 0
                If DRV.Item("Kolicina") <> 0 Then
                    ' Reverses the value formula. Vrednost 40, Kolicina 5, Mjera 1 and RabatFaktor 0.8
                    ' give NC 8 and Jed_cj 10. With zero quantity the unit prices keep their old
                    ' values.
                    If RabatFaktor <> 0 Then DRV.Item("Jed_cj") = (DRV.Item("Vrednost") * Mjera / DRV.Item("Kolicina")) / RabatFaktor
                    ' NC is back-solved even when RabatFaktor is 0, while Jed_cj then keeps its
                    ' old value.
                    DRV.Item("NC") = (DRV.Item("Vrednost") * Mjera / DRV.Item("Kolicina"))
                End If
                DRV.Item("PV") = DRV.Item("Kolicina") * DRV.Item("PC") / Mjera
                DRV.Item("PVSaPDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (1 + (StopaPDV / 100))
                DRV.Item("PDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (StopaPDV / 100)
                ' For a positive quantity NV is rebuilt from Kolicina, Jed_cj and RabatFaktor. For
                ' zero or negative quantity it is Vrednost divided by Mjera.
                If DRV.Item("Kolicina") > 0 Then
                    DRV.Item("NV") = DRV.Item("Kolicina") * DRV.Item("Jed_cj") * RabatFaktor / Mjera
                Else
                    DRV.Item("NV") = DRV.Item("Vrednost") / Mjera
                End If
                DRV.EndEdit()
            End If
            ' A PC edit touches only the selling amounts. Vrednost, NV and NC keep their values.
            If Kolona = "PC" Then
                If IsDBNull(DRV.Item("PC")) Then DRV.Item("PC") = 0
                DRV.Item("PV") = DRV.Item("Kolicina") * DRV.Item("PC") / Mjera
                DRV.Item("PVSaPDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (1 + (StopaPDV / 100))
                DRV.Item("PDV") = ((DRV.Item("Kolicina") * DRV.Item("PC")) / Mjera) * (StopaPDV / 100)
                DRV.EndEdit()
            End If
            ' Editing PV back-solves the unit selling price, so PV 60, Kolicina 5 and Mjera 1 give
            ' PC 12. With zero quantity nothing is recalculated and EndEdit is not called.
            If Kolona = "PV" Then
                If IsDBNull(DRV.Item("PV")) Then DRV.Item("PV") = 0
                If DRV.Item("Kolicina") <> 0 Then
                    DRV.Item("PC") = DRV.Item("PV") * Mjera / DRV.Item("Kolicina")
                    DRV.Item("PVSaPDV") = DRV.Item("PV") * (1 + (StopaPDV / 100))
                    DRV.Item("PDV") = DRV.Item("PV") * (StopaPDV / 100)
                    DRV.EndEdit()
                End If
            End If
            ' IzrUk runs after every update that reaches this point, including columns with no
            ' branch above.
            Call IzrUk()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Computes where Table3 appears. It sits just below the current row and is aligned with the
    ''' Sifra column, or, for Naziv, placed past the first display column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim POINT2, kolona, RED
        Dim RowS = C1TrueDBGrid1.Col
        kolona = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(RowS).DataColumn.DataField
        If kolona = "Sifra" Then POINT2 = C1TrueDBGrid1.Left + (C1TrueDBGrid1.RecordSelectorWidth) + 2
        If kolona = "Naziv" Then POINT2 = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 5
        ' RowTop gives the row's offset inside the grid. Adding one RowHeight and 4 pixels drops
        ' Table3 just under the edited cell.
        RED = C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + (1 * C1TrueDBGrid1.RowHeight) + 4
        Table3.Location = New Point(POINT2, RED)
    End Sub

    ''' <summary>
    ''' Only Sifra edits are checked, and nothing is checked while Table3 is visible.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim kolona, pozicija, sifra
        If Table3.Visible = True Then
            Exit Sub
        Else
            Dim RowS = C1TrueDBGrid1.Col
            kolona = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(RowS).DataColumn.DataField
            If kolona = "Sifra" Then
                pozicija = DokStavkeCM.Position
                sifra = C1TrueDBGrid1.Columns("Sifra").Text
                Dim lcDataTable As DataTable
                lcDataTable = dsPovratnicaProd.Tables("DokStavke").Copy
                If Not Trim(sifra) = "" Then
                    Dim dv As New DataView
                    Dim CurrencyMgr As CurrencyManager
                    dv = New DataView
                    dv.Table = lcDataTable
                    dv.RowFilter = DokStavkeDV.RowFilter
                    CurrencyMgr = DirectCast(BindingContext(dv), CurrencyManager) 'Kreiramo currencyManager
                    DokStavkeCM.Position = pozicija
                End If
                ' KontrolaSifre is called even for a blank code, and its verdict comes back
                ' through ZDekl.PONISTI. A rejection cancels the cell update and clears
                ' PRONADJENASIFRA; an acceptance sets the flag for AfterColUpdate.
                KontrolaSifre(sifra)
                If ZDekl.PONISTI = True Then
                    e.Cancel = True
                    PRONADJENASIFRA = False
                Else
                    PRONADJENASIFRA = True
                End If
                ' A blank code is always let through and never triggers the item copy, whatever
                ' KontrolaSifre decided.
                If Trim(sifra) = "" Then
                    e.Cancel = False
                    PRONADJENASIFRA = False
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Blocks adding a row while the current row, or the last row in the view, has a blank Sifra.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        Dim kolona, pozicija
        Dim RowS = C1TrueDBGrid1.Col
        kolona = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(RowS).DataColumn.DataField

        Dim ZadnjaSifra
        ' The non-blank starting value lets an empty grid, or a current row whose Sifra is null,
        ' insert freely.
        ZadnjaSifra = "xxyy"
        If DokStavkeDV.Count > 0 Then
            Dim drv As System.Data.DataRowView
            drv = DokStavkeCM.Current
            Dim TSifra As Object
            TSifra = drv.Item("Sifra")
            If Not IsDBNull(TSifra) Then
                ' A blank code on the current row cancels straight away and keeps the current
                ' position. The check below then cancels again and shows the message.
                If Trim(TSifra) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    pozicija = DokStavkeCM.Position
                    ZadnjaSifra = ""
                Else
                    ' Otherwise the last row of the filtered view decides. A null code there
                    ' counts as blank, and pozicija points at that row.
                    drv = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    pozicija = DokStavkeDV.Count - 1
                    ZadnjaSifra = drv.Item("Sifra")
                    If IsDBNull(ZadnjaSifra) Then ZadnjaSifra = ""
                End If
            End If
        End If
        If Trim(ZadnjaSifra) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            ' Returns to the row lacking a code and moves to its Sifra column so the code can be
            ' entered.
            DokStavkeCM.Position = pozicija
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        Else
        End If
    End Sub
End Class
