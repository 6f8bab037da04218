' Keeps the DokStavke lines shown in C1TrueDBGrid1 consistent while the user adds and edits them,
' and fills them with article data picked from the Roba list. A button click in the Sifra column
' opens frmRobListN modally, reloads Roba, and then copies into DokStavke either the single
' article left in the Dekl.presl fields or every RobaDV row whose Oznaka is 1. New lines get
' default values and an Ids joined from "2", the IDB and a row counter, bumped while IdsZauzet
' reports it taken. Code edits and inserts are refused through the grid's cancel flags, and the
' result of KontrolaSifre is read back from ZDekl.PONISTI. IzrUk sums the value columns of the
' visible lines into shared totals.
Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data.SqlClient
Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form


#Region "Deklaracije"

#End Region

    ''' <summary>
    ''' Walks RobaDV and, for the first row marked with Oznaka 1 whose Sifra _findRowJedanPoJedan0
    ''' finds among the document lines (a result above -1), returns "Sifra-Naziv", for example
    ''' "1001-Vijak". An empty string means no marked article is already on the document.
    ''' </summary>
    Function KontrolaDuplogArtikla()
        Dim Sifra, Naziv
        Dim OznDuplog = False
        For Each rv As DataRowView In RobaDV
            Dim dr As DataRow = rv.Row
            Dim oznaka = 0
            ' A DBNull mark counts as 0, so such rows are never checked.
            If Not IsDBNull(dr.Item("Oznaka")) Then oznaka = dr.Item("Oznaka")
            If oznaka = 1 Then
                Sifra = dr.Item("Sifra")
                Naziv = dr.Item("Naziv")
                Dim sPoz = _findRowJedanPoJedan0(Sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                If sPoz > -1 Then
                    OznDuplog = True
                    ' Only the first duplicate is reported; Sifra and Naziv keep its values for
                    ' the return below.
                    Exit For
                End If
            End If
        Next
        If OznDuplog = True Then
            Return Sifra + "-" + Naziv
        End If
        Return ""
    End Function


    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' Up and Down are marked handled so the arrow keys are not passed on to change the date.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged
    End Sub

    ''' <summary>
    ''' Rebuilds UkNV, UkPVSaPDV, UkPVBPDV and UkPDV from the rows DokStavkeDV currently shows, so a
    ''' filter on the view limits the totals.
    ''' </summary>
    Public Sub IzrUk()
        Try
            Dim DefaultView As DataView
            DefaultView = DokStavkeDV
            ' Totals are zeroed first, so an empty view leaves them at 0 rather than at the
            ' previous sum.
            UkPVSaPDV = 0 : UkPVBPDV = 0 : UkPDV = 0 : UkNV = 0
            If DokStavkeDV.Count = 0 Then
                Exit Sub
            End If
            ' Each column is added as it stands; any error, such as a DBNull value, stops the sum
            ' and is shown to the user, leaving partial totals.
            For Each ROWVIEW As DataRowView In DefaultView
                Dim dr As DataRow = ROWVIEW.Row
                UkNV += dr.Item("NV")
                UkPVSaPDV += dr.Item("PVSaPDV")
                UkPVBPDV += dr.Item("PV")
                UkPDV += dr.Item("PDV")
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a typed article code before the grid commits it; other columns, or any edit while
    ''' Table3 is visible, pass through unchanged.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        If Table3.Visible = True Then Exit Sub
        Dim Col = C1TrueDBGrid1.Col
        Dim item = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Col).DataColumn.DataField
        If item = "Sifra" Then


            Dim pos = DokStavkeCM.Position
            Dim filtSif As Object
            Dim t As DataTable

            filtSif = C1TrueDBGrid1.Columns.Item("Sifra").Text
            t = dsMedjuskladisnice.Tables("DokStavke").Copy
            If Trim(filtSif) <> "" Then
                Dim DV As New DataView
                DV = New DataView
                DV.Table = t
                DV.RowFilter = DokStavkeDV.RowFilter

                Dim dsd As CurrencyManager = BindingContext.Item(DV)
                DokStavkeCM.Position = pos
            End If


            ' KontrolaSifre's verdict is read from ZDekl.PONISTI right after the call; True
            ' cancels the edit and clears PRONADJENASIFRA.
            KontrolaSifre(filtSif)

            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If

            ' A blank code is always let through and leaves PRONADJENASIFRA False, whatever
            ' KontrolaSifre decided.
            If Trim(filtSif) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refuses a new grid row while a line is left without a code, then returns the user to that
    ''' line's Sifra column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert

        Dim Col = C1TrueDBGrid1.Col
        Dim item = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Col).DataColumn.DataField
        Dim Pozicija, ZadnjaSifra, TSifra As Object
        Dim dv As DataRowView
        ' The non-empty start value lets the insert go ahead when the view is empty or the current
        ' row's Sifra is DBNull, since neither case assigns ZadnjaSifra.
        ZadnjaSifra = "xxyy"
        If DokStavkeDV.Count >= 1 Then
            dv = DokStavkeCM.Current
            TSifra = dv("Sifra")
            If Not IsDBNull(TSifra) Then
                ' A blank code on the current row cancels at once and sets ZadnjaSifra to "", so
                ' the message below is shown for the current position.
                If Trim(TSifra) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    Pozicija = DokStavkeCM.Position
                    ZadnjaSifra = ""
                Else
                    ' When the current row has a code, the last row of the view is checked
                    ' instead, and Pozicija points at it for the refusal below.
                    dv = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    Pozicija = DokStavkeDV.Count - 1
                    ZadnjaSifra = dv("Sifra")
                    If IsDBNull(ZadnjaSifra) Then ZadnjaSifra = ""
                End If
            End If
        End If

        ' Refusal puts the currency manager back on the offending row and moves the grid's column
        ' to Sifra so the code can be typed.
        If Trim(ZadnjaSifra) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            DokStavkeCM.Position = Pozicija
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the article list for the Sifra column and copies the chosen article or articles into
    ''' the document lines, then moves the user on to Kolicina.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        If C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then Exit Sub

        Dim Col

        Dim pos As Object
        pos = DokStavkeCM.Position
        ' Changes are blocked only when this is not the last document and TZabrIzmjene is set; the
        ' click then just refocuses the grid.
        If ZDekl.ZADNJIDOK = False Then
            If ZDekl.TZabrIzmjene = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        ' On the grid's add-new row a blank line is added first so there is a current row to fill.
        ' In DEMO mode the limit is checked before this: with 11 rows the click is refused and
        ' PONISTI set, while with exactly 10 it still proceeds.
        If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
            If ZDekl.DEMO = True Then
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            DodajPrazanRed()
            DokStavkeCM.Position = DokStavkeDV.Count
            pos = DokStavkeCM.Position
        End If

        Col = C1TrueDBGrid1.Col
        Dim kol = C1TrueDBGrid1.Columns.Item(Col).datafield

        If kol = "Sifra" Then

            ' These flags configure frmRobListN before it is shown; the choice comes back through
            ' ZDekl.PONISTI, Dekl.TIPPRESLIKAVANJA and the Dekl.presl fields.
            ZDekl.PRESLIKAJ = True
            ZDekl.PRIKAZUJ_USLUGE = False
            ZDekl.PRIKAZUJ_NORMATIV = False

            Dekl.LISTROBUSL = 1
            Dim linr As New frmRobListN
            linr.ShowDialog()
            linr.Dispose()

            ' Roba is reloaded after the dialog closes, so RobaDV reflects what the list form left
            ' behind, including the Oznaka marks read in mode 2.
            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

            If ZDekl.PONISTI = False Then
                ' Mode 1 fills the line at the remembered position with the one article held in
                ' the Dekl.presl fields. TMODUL 6 puts the retail price MPC in PC as well.
                If Dekl.TIPPRESLIKAVANJA = 1 Then
                    DokStavkeCM.Position = pos

                    Dim dv As DataRowView
                    dv = DokStavkeCM.Current

                    dv("Sifra") = Dekl.preslSifra
                    dv("Naziv") = Dekl.preslNaziv
                    dv("Jed_mj") = Dekl.preslJed_mj
                    dv("Mjera") = Dekl.preslMjera
                    dv("Artikl") = Dekl.preslArtikl
                    dv("Spec") = Dekl.preslSpec
                    If ZDekl.TMODUL = 6 Then
                        dv("PC") = Dekl.preslMPC
                    Else
                        dv("PC") = Dekl.preslPC
                    End If
                    dv("MPC") = Dekl.preslMPC
                    dv("FiktStanje") = ZDekl.PreslStanje
                    dv("StopaPDV") = Dekl.preslStopaPDV
                    dv("DugujeN") = 0
                    dv("DugujeP") = 0
                    dv("PotrazujeN") = 0
                    dv("PotrazujeP") = 0

                    ' Unit cost is stock value over stock quantity: saldo 150 on 3 units gives 50.
                    ' Zero or negative stock gives 0 instead of dividing.
                    If ZDekl.PreslStanje > 0 Then
                        dv("Jed_cj") = Dekl.preslSaldoN / ZDekl.PreslStanje
                    Else
                        dv("Jed_cj") = 0
                    End If
                    dv.EndEdit()
                End If
                ' Mode 2 copies every RobaDV row with Oznaka 1, in view order; pb2 counts the
                ' articles copied so far, starting at 1.
                If Dekl.TIPPRESLIKAVANJA = 2 Then

                    Dim DokPos
                    DokPos = DokStavkeCM.Position
                    DokStavkeCM.Position = DokPos


                    Dim pb2 = 1

                    For Each Stavka As DataRowView In RobaDV
                        Dim drstavka As DataRow = Stavka.Row
                        Dim oznaka = 0
                        If Not IsDBNull(drstavka.Item("Oznaka")) Then oznaka = drstavka.Item("Oznaka")

                        If oznaka = 1 Then
                            Dim maxids, NovIDS
                            maxids = DokStavkeDV.Count + 1
                            If pb2 > 1 Then maxids += 1

                            ' Ids is built by joining text, not by adding: "2", then IDB, then the
                            ' row count plus one. With IDB 15 and 3 rows in the view, the result
                            ' is "2154". Count grows only when a row is added, so new rows take
                            ' one more than that, to stay apart from the reused first row.
                            NovIDS = 2.ToString + ZDekl.IDB.ToString + maxids.ToString
                            Do While IdsZauzet(dsMedjuskladisnice.Tables("DokStavke"), NovIDS)
                                maxids += 1
                                NovIDS = 2.ToString + ZDekl.IDB.ToString + maxids.ToString
                            Loop

                            Dim row As DataRow
                            If pb2 > 1 Then
                                row = dsMedjuskladisnice.Tables("DokStavke").NewRow
                            Else
                                ' The first marked article (pb2 = 1) is written into the current
                                ' row of the currency manager. Each later article gets a
                                ' new DokStavke row.
                                DokStavkeCM.Position = DokPos
                                Dim drRow As DataRowView = DokStavkeCM.Current
                                row = drRow.Row
                            End If

                            ' Every target row is first reset to defaults, so a reused current row
                            ' keeps no values from before, and then the article's own fields
                            ' overwrite Sifra, Naziv, prices and stock.
                            row.Item("Sifra") = ""
                            row.Item("Tip") = 2
                            row.Item("Idb") = ZDekl.IDB
                            row.Item("Ids") = NovIDS
                            row.Item("BrSkl") = Dekl.SklBroj
                            row.Item("Naziv") = " "
                            row.Item("Red_br") = Dekl.RedBrDok
                            row.Item("Mjera") = 1
                            row.Item("Kolicina") = 0
                            row.Item("Jed_cj") = 0
                            row.Item("NC") = 0
                            row.Item("RabatPost") = 0
                            row.Item("Vrednost") = 0
                            row.Item("NV") = 0
                            row.Item("PC") = 0
                            row.Item("PV") = 0
                            row.Item("PVSaPDV") = 0
                            row.Item("PDV") = 0
                            row.Item("PocPC") = 0
                            row.Item("PocStanje") = 0
                            row.Item("Jed_cjVal") = 0
                            row.Item("Vrednost") = 0
                            row.Item("VrednostVal") = 0
                            row.Item("ZavTrPost") = 0
                            row.Item("ZavTrIzn") = 0
                            row.Item("MarzaPost") = 0
                            row.Item("MarzaIzn") = 0

                            row.Item("Sifra") = drstavka.Item("Sifra")
                            row.Item("Naziv") = drstavka.Item("Naziv")
                            row.Item("Jed_mj") = drstavka.Item("Jed_mj")
                            row.Item("Mjera") = drstavka.Item("Mjera")
                            row.Item("Artikl") = drstavka.Item("Artikl")
                            row.Item("Spec") = drstavka.Item("Spec")
                            If ZDekl.TMODUL = 6 Then
                                row.Item("PC") = drstavka.Item("MPC")
                                row.Item("PocPC") = drstavka.Item("MPC")
                            Else
                                row.Item("PC") = drstavka.Item("PC")
                                row.Item("PocPC") = drstavka.Item("PC")
                            End If
                            row.Item("MPC") = drstavka.Item("MPC")
                            ' Stock and value are read from the columns named by ZDekl.GTekKol and
                            ' ZDekl.GTekSaldN; with 20 units worth 500 the unit cost becomes 25.
                            row.Item("PocStanje") = drstavka.Item(ZDekl.GTekKol)
                            row.Item("StopaPDV") = drstavka.Item("StopaPDV")
                            row.Item("DugujeN") = 0
                            row.Item("DugujeP") = 0
                            row.Item("PotrazujeN") = 0
                            row.Item("PotrazujeP") = 0

                            If drstavka.Item(ZDekl.GTekKol) > 0 Then
                                row.Item("Jed_cj") = drstavka.Item(ZDekl.GTekSaldN) / drstavka.Item(ZDekl.GTekKol)
                            Else
                                row.Item("Jed_cj") = 0
                            End If
                            ' Only rows created with NewRow are added to the table; the first
                            ' article already sits in a row of the view.
                            If pb2 > 1 Then
                                dsMedjuskladisnice.Tables("DokStavke").Rows.Add(row)
                            End If

                            row.EndEdit()

                            pb2 += 1
                        End If
                    Next
                End If
                ' After a completed pick the cursor jumps to Kolicina and Sifra is locked, so the
                ' code of a filled line cannot be retyped in the grid.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the row the grid has just added with the same defaults used for lines in ButtonClick,
    ''' with Tip 2, the current IDB, warehouse number and document number.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        ' Clearing the sort makes the view list rows in table order.
        DokStavkeDV.Sort = ""
        ' Ids is text built from "2", IDB and Count + 1; with IDB 7 and 4 rows the first try is
        ' "275", then "276" and so on while IdsZauzet finds it in DokStavke.
        Dim maxids = DokStavkeDV.Count + 1
        Dim newids = 2.ToString + ZDekl.IDB.ToString + maxids.ToString
        Do While IdsZauzet(dsMedjuskladisnice.Tables("DokStavke"), newids)
            maxids += 1
            newids = 2.ToString + ZDekl.IDB.ToString + maxids.ToString
        Loop
        Dim dv As DataRowView = DokStavkeCM.Current
        dv("Sifra") = ""
        dv("Tip") = 2
        dv("Idb") = ZDekl.IDB
        dv("Ids") = newids
        dv("BrSkl") = Dekl.SklBroj
        dv("Naziv") = " "
        dv("Red_br") = Dekl.RedBrDok
        dv("Mjera") = 1
        dv("Kolicina") = 0
        dv("Jed_cj") = 0
        dv("NC") = 0
        dv("RabatPost") = 0
        dv("Vrednost") = 0
        dv("NV") = 0
        dv("PC") = 0
        dv("PocPC") = 0
        dv("PV") = 0
        dv("PVSaPDV") = 0
        dv("PDV") = 0
        ' EndEdit commits the defaults to the row right away.
        dv.EndEdit()
    End Sub

End Class
