' Edits the line items of a transfer document in a grid bound to the DokStavke table of
' dsMedjuskladisnice, and saves them. BeforeColEdit stores the line's quantity in PrevKol and
' places the Table3 panel; AfterColUpdate then recalculates values and stock for the current line
' from the column that changed. btnDodaj checks the previous line before DodajPrazanRed appends a
' row, and btnBrisi deletes a line and records its code in Dekl.ObrisaneStavke. SpremiDataSet
' writes the document and list tables either through the web service proxy or through DAcc,
' depending on PREKO_WEB_SERVISA.
Option Explicit On
Imports DataAccessLayer
Imports System.Data.SqlClient

Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

    '*********************
    '************************


    Public Sub SpremiDataSet()
        ' EndCurrentEdit first commits any edit still open in the grid or its bindings into the
        ' rows, so that HasChanges and the updates that follow see it.
        Try
            Me.BindingContext(dsMedjuskladisnice.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsMedjuskladisnice.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            ' PROMJENA is True when the document tables had pending changes and False when they
            ' had none.
            If dsMedjuskladisnice.HasChanges() = True Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim adcserv As New Proizvodnja.RensaVia.FenmeFen
                ' Both branches update the same tables in the same order: TrgKnj, DokStavke,
                ' Postava, Dummy. Each table uses the StrSQLP command at the same index and the
                ' TConnStr2 connection; the web path adds pre-authenticated credentials to the
                ' proxy first.
                If PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    adcserv.PreAuthenticate = True
                    adcserv.Credentials = myCredentials
                    adcserv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    adcserv.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsMedjuskladisnice, TConnStr2)
                    ' In the web path each table's changes are accepted as soon as its own update
                    ' returns. If a later call throws, only the tables not yet sent stay pending.
                    dsMedjuskladisnice.Tables("TrgKnj").AcceptChanges()
                    adcserv.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsMedjuskladisnice, TConnStr2)
                    dsMedjuskladisnice.Tables("DokStavke").AcceptChanges()
                    adcserv.UpdateDst(StrSQLP(3), IMEMDB, "Postava", dsMedjuskladisnice, TConnStr2)
                    dsMedjuskladisnice.Tables("Postava").AcceptChanges()
                    adcserv.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", dsMedjuskladisnice, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsMedjuskladisnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsMedjuskladisnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", dsMedjuskladisnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", dsMedjuskladisnice, TConnStr2)
                End If
                ' This is reached only when every update succeeded. After an exception the changes
                ' not yet saved stay pending and the next save sends them again.
                dsMedjuskladisnice.AcceptChanges()
            Else
                PROMJENA = False
            End If

            ' The list dataset is saved on its own, whether or not the document changed. It
            ' updates Roba then ListPart with the StrSQLListe commands and TConnStr3.
            If dsListe.HasChanges() = True Then
                Cursor.Current = Cursors.WaitCursor
                Dim adcserv1 As New Proizvodnja.RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    adcserv1.PreAuthenticate = True
                    adcserv1.Credentials = myCredentials
                    adcserv1.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    adcserv1.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    adcserv1.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If
        Catch ex As Exception
            ' A failure in either part only shows its message. PROMJENA may already be True, and
            ' rows not yet accepted stay pending.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '******************************************************
    '           CALCULATES ROW VALUES AFTER A COLUMN CHANGE
    '******************************************************
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Try
            ' While Table3 is shown, no recalculation is done for the column.
            If Table3.Visible = True Then Exit Sub
            Dim red As DataRowView
            Dim mj, rab, spdv, kol As Object
            kol = C1TrueDBGrid1.Col
            Dim polje = (C1TrueDBGrid1.Splits(0).DisplayColumns.Item(kol).DataColumn.DataField)
            red = DokStavkeCM.Current
            mj = red("Mjera")
            ' Mjera is the divisor for every quantity-based value. A null or zero value becomes 1,
            ' so no division by zero occurs here.
            If IsDBNull(mj) = True Then
                mj = 1
            End If
            If mj = 0 Then
                mj = 1
            End If
            ' rab is the discount as a factor: RabatPost 10 gives 1 - 0.1 = 0.9, and a null
            ' RabatPost leaves it at 1.
            rab = 1
            If IsDBNull(red("RabatPost")) = False Then
                rab = red("RabatPost")
                rab = rab / 100
                rab = 1 - rab
            End If
            'SVE NA JEDINICU
            If IsDBNull(red("StopaPDV")) = False Then
                ' The VAT rate is rounded through the "Fixed" format, which gives two decimals,
                ' before it is used as a percentage.
                spdv = CDbl(Format(red("StopaPDV"), "Fixed"))
            Else
                spdv = 0
            End If
            If polje = "Sifra" Then
                ' PRONADJENASIFRA and the Dekl and ZDekl values are set by the code lookup. This
                ' step copies them into the line and clears the posting columns.
                If PRONADJENASIFRA = True Then
                    red("Naziv") = Dekl.preslNaziv
                    red("Jed_mj") = Dekl.preslJed_mj
                    red("FiktStanje") = ZDekl.PreslStanje
                    red("Artikl") = Dekl.preslArtikl
                    red("Spec") = Dekl.preslSpec
                    red("PC") = Dekl.preslPC
                    red("MPC") = Dekl.preslMPC
                    red("StopaPDV") = Dekl.preslStopaPDV
                    red("DugujeN") = 0
                    red("DugujeP") = 0
                    red("PotrazujeN") = 0
                    red("PotrazujeP") = 0
                    If ZDekl.PreslStanje > 0 Then
                        ' The unit cost is the average of value over stock: SaldoN 250 over stock
                        ' 50 gives 5. Zero or negative stock gives 0.
                        red("Jed_cj") = Dekl.preslSaldoN / ZDekl.PreslStanje
                    Else
                        red("Jed_cj") = 0
                    End If
                    red.EndEdit()
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    ' Moves the grid to the column just before Kolicina.
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If
            If polje = "Kolicina" Then
                If IsDBNull(red("Kolicina")) = True Then
                    red("Kolicina") = 0
                End If
                ' Only the difference from PrevKol is taken from FiktStanje, so editing a line
                ' again adjusts stock by the change alone. For example, PrevKol 5 and a new
                ' quantity of 8 take 3 off a stock of 20, leaving 17.
                PromjenaStanja = red("Kolicina") - PrevKol
                ' Example with Jed_cj 4, RabatPost 10, Kolicina 8, Mjera 1, PC 6 and StopaPDV 25:
                ' Vrednost and NV are 4*0.9*8 = 28.8, PV is 48, PDV is 12 and PVSaPDV is 60.
                red("Vrednost") = red("Jed_cj") * rab * red("Kolicina") / mj
                red("PV") = (red("Kolicina") * red("PC")) / mj
                red("PVSaPDV") = ((red("Kolicina") * red("PC")) / mj) * (1 + (spdv / 100))
                red("PDV") = ((red("Kolicina") * red("PC")) / mj) * (spdv / 100)
                red("NV") = red("Kolicina") * red("Jed_cj") * (rab) / mj
                red("Izlaz") = 0
                ' The quantity is stored as a negative Ulaz, with Izlaz set to zero.
                red("Ulaz") = -red("Kolicina")
                red("FiktStanje") = red("FiktStanje") - PromjenaStanja
                red.EndEdit()
            End If
            If polje = "Jed_cj" Then
                If IsDBNull(red("Jed_cj")) = True Then
                    red("Jed_cj") = 0
                End If
                red("Vrednost") = red("Jed_cj") * rab * red("Kolicina") / mj
                red("PV") = (red("Kolicina") * red("PC")) / mj
                red("PVSaPDV") = ((red("Kolicina") * red("PC")) / mj) * (1 + (spdv / 100))
                red("PDV") = ((red("Kolicina") * red("PC")) / mj) * (spdv / 100)
                red("NV") = (red("Kolicina") * red("Jed_cj") * (rab)) / mj
                ' NC, the discounted unit cost, is recalculated only when Jed_cj changes, not when
                ' Kolicina changes.
                red("NC") = red("Jed_cj") * (rab)
                red.EndEdit()
            End If
            ' A price change affects only the sales values; cost values and stock stay as they
            ' are.
            If polje = "PC" Then
                If IsDBNull(red("PC")) = True Then
                    red("PC") = 0
                End If
                red("PV") = (red("Kolicina") * red("PC")) / mj
                red("PVSaPDV") = ((red("Kolicina") * red("PC")) / mj) * (1 + (spdv / 100))
                red("PDV") = ((red("Kolicina") * red("PC")) / mj) * (spdv / 100)
                red.EndEdit()
            End If
            ' PV is worked back to a unit price: PV 48, Mjera 1 and Kolicina 8 give PC 6. With
            ' zero quantity only the null check on PV applies, and PC, PDV and PVSaPDV keep their
            ' old values.
            If polje = "PV" Then
                If IsDBNull(red("PV")) = True Then
                    red("PV") = 0
                End If
                If red("Kolicina") <> 0 Then
                    red("PC") = red("PV") * mj / red("Kolicina")
                    red("PVSaPDV") = red("PV") * (1 + (spdv / 100))
                    red("PDV") = red("PV") * (spdv / 100)
                End If
                red.EndEdit()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    '************************************************
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        ' PrevKol must be read here, before the edit, because AfterColUpdate uses it to find the
        ' change in quantity.
        Dim rowv As DataRowView
        rowv = Me.DokStavkeCM.Current
        PrevKol = rowv("Kolicina")
        Dim polje = (C1TrueDBGrid1.Col)
        Dim ime = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(polje).DataColumn.DataField
        Dim pozx, pozy As Object
        ' Table3 is aligned with the Sifra column or the Naziv column, measured from the grid's
        ' left edge past the record selector.
        If ime = "Sifra" Then
            pozx = Me.C1TrueDBGrid1.Left + Me.C1TrueDBGrid1.RecordSelectorWidth + Me.C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 2
        End If
        If ime = "Naziv" Then
            pozx = Me.C1TrueDBGrid1.Left + Me.C1TrueDBGrid1.RecordSelectorWidth + Me.C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + Me.C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width + 5
        End If
        ' The panel's top is set one row height below the top of the current row.
        pozy = Me.C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + 1 * C1TrueDBGrid1.RowHeight + 4
        Me.Table3.Location = New System.Drawing.Point(pozx, pozy)
    End Sub

    ''' <summary>
    ''' Ids is built by joining 2, IDB and a line counter as text. With IDB 15 and 3 lines the first
    ''' try is "2154"; if IdsZauzet reports it taken, the counter grows and the next try is "2155".
    ''' </summary>
    Private Sub DodajPrazanRed()
        ' When STATDOZV is 3, no row is added, here or in btnDodaj.
        If STATDOZV = 3 Then Exit Sub
        Dim dsRow As DataRow
        Dim rbd, tmpidb As Object
        rbd = DokStavkeDV.Count + 1
        tmpidb = 2.ToString + IDB.ToString + rbd.ToString
        Do While IdsZauzet(dsMedjuskladisnice.Tables("DokStavke"), tmpidb)
            rbd = rbd + 1
            tmpidb = 2.ToString + IDB.ToString + rbd.ToString
        Loop
        dsRow = dsMedjuskladisnice.Tables("DokStavke").NewRow
        ' Numeric columns start at zero and Mjera at 1, so the formulas in AfterColUpdate work on
        ' a new line before anything is typed.
        dsRow.Item("Sifra") = ""
        dsRow.Item("Tip") = 2
        dsRow.Item("Idb") = IDB
        dsRow.Item("Ids") = tmpidb
        dsRow.Item("BrSkl") = Dekl.SklBroj
        dsRow.Item("Naziv") = " "
        dsRow.Item("Red_br") = Dekl.RedBrDok
        dsRow.Item("Mjera") = 1
        dsRow.Item("Kolicina") = 0
        dsRow.Item("Jed_cj") = 0
        dsRow.Item("NC") = 0
        dsRow.Item("RabatPost") = 0
        dsRow.Item("Vrednost") = 0
        dsRow.Item("NV") = 0
        dsRow.Item("PC") = 0
        dsRow.Item("PocPC") = 0
        dsRow.Item("PV") = 0
        dsRow.Item("PVSaPDV") = 0
        dsRow.Item("PDV") = 0
        dsRow.Item("Jed_cjVal") = 0
        dsRow.Item("Vrednost") = 0
        dsRow.Item("VrednostVal") = 0
        dsRow.Item("ZavTrPost") = 0
        dsRow.Item("ZavTrIzn") = 0
        dsRow.Item("MarzaPost") = 0
        dsRow.Item("MarzaIzn") = 0
        dsRow.Item("DugujeN") = 0
        dsRow.Item("DugujeP") = 0
        dsRow.Item("PotrazujeN") = 0
        dsRow.Item("PotrazujeP") = 0

        dsMedjuskladisnice.Tables("DokStavke").Rows.Add(dsRow)
        dsRow.EndEdit()
    End Sub

    '************************************************
    '               DODAVANJE BLANK REDAKA 
    '************************************************
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try

            If STATDOZV = 3 Then Exit Sub
            Dim posled, drv As DataRowView
            Dim TSifra As Object
            Dim ZadnjaSifra As Object
            ZadnjaSifra = "xxyy"
            ' A current line whose code is a single space stops the add. Otherwise the last line's
            ' code is checked after trimming. If the current line's code is null, ZadnjaSifra
            ' keeps its placeholder value and the add goes ahead.
            If DokStavkeDV.Count > 0 Then
                drv = Me.DokStavkeCM.Current
                TSifra = drv("Sifra")
                If IsDBNull(TSifra) = False Then
                    If (TSifra = " ") Then
                        C1TrueDBGrid1.Focus()
                        ' PONISTI is set True on every refusal and set False again only after a
                        ' row has been added.
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        PONISTI = True
                        Exit Sub
                    Else
                        posled = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                        ZadnjaSifra = posled("Sifra")
                    End If
                End If
            End If
            If Trim(ZadnjaSifra) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                PONISTI = True
                Exit Sub
            End If
            If DEMO Then
                ' Adding is refused only when more than 10 lines already exist.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            DodajPrazanRed()
            ' Sets the position to the end of the view so the new row becomes current. Then the
            ' grid moves to its Sifra column with the Sifra column unlocked.
            DokStavkeCM.Position = DokStavkeDV.Count
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)

            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Focus()
            PONISTI = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '************************************************
    '           BRISANJE TEKUCEG RETKA
    '************************************************
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' Nothing is deleted while the grid's own add-new row is current or when there are no
            ' lines.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Brišete redak?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
            Dim vrijednost As DataRowView
            vrijednost = Me.DokStavkeCM.Current
            ' A line with a code is recorded, as btnBrisiretke records it, so SrediObrisaneStavke
            ' recalculates that code's stock once the transfer is saved.
            If Not IsDBNull(vrijednost("Sifra")) AndAlso Trim(vrijednost("Sifra")) <> "" Then
                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = vrijednost("Idb")
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = vrijednost("Sifra")
            End If
            ' Delete only marks the row as deleted in the dataset. The database loses it when
            ' SpremiDataSet next updates DokStavke.
            vrijednost.Delete()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' DUGME records which button closed the form: True for OK, and False for the cancel button
        ' below.
        DUGME = True
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub
End Class
