' Manages the line items of a return document shown in C1TrueDBGrid1: choosing items from a picker
' dialog, live searching of the item list while a code or name is typed, adding and deleting rows,
' and saving the bound datasets. Every row action goes through DokStavkeCM and DokStavkeDV, the
' currency manager and view over the DokStavke table of dsPovratnicaProd. Dialogs talk to this
' form through shared module-level values. Flags such as PRESLIKAJ and KUPDOB are set before
' ShowDialog. PONISTI, TIPPRESLIKAVANJA and the presl values are read only after the dialog is
' disposed. SpremiDataSet writes the changes either through the web service or through DAcc
' locally, depending on PREKO_WEB_SERVISA.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Imports System.Web.Services.Protocols
Imports System.Net

Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form


#Region "C1TrueDBGrid1"
    ''' <summary>
    ''' Opens the item picker from the Sifra cell's button. In HighlightCell marquee mode nothing
    ''' happens, and btnDodaj switches the grid to SolidCellBorder before a new code is entered.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        If C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then Exit Sub
        Dim i 'As Integer
        Dim i2
        Dim j
        Dim w As DataRowView
        Dim rowListN As frmRobListN

        ' Remembers the row the user was on, so the picked values go back into that row after the
        ' dialog closes.
        i2 = DokStavkeCM.Position
        ' Editing is blocked only when the document is not the latest one and changes are
        ' forbidden.
        If ZDekl.ZADNJIDOK = False Then
            If ZDekl.TZabrIzmjene = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        ' On the grid's add-new row, a real empty row is first added to DokStavke. Setting
        ' Position to Count then lands on the last row, which is the new one.
        If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
            If ZDekl.DEMO = True Then
                ' In demo mode the check runs before the row is added, so more than 10 existing
                ' rows stops the operation and sets PONISTI.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            DodajPrazanRed()
            DokStavkeCM.Position = DokStavkeDV.Count
            i2 = DokStavkeCM.Position
        End If

        i = C1TrueDBGrid1.Col
        j = C1TrueDBGrid1.Columns.Item(i).DataField

        If j = "Sifra" Then
            ' These flags must be set before ShowDialog, because the picker reads them while it is
            ' open.
            ZDekl.PRESLIKAJ = True
            ZDekl.PRIKAZUJ_USLUGE = False '10.04.09.
            ZDekl.PRIKAZUJ_NORMATIV = False ' 18.05.09.
            LISTROBUSL = 1
            rowListN = New frmRobListN
            rowListN.ShowDialog()
            rowListN.Dispose()
            ' Roba is reloaded after the picker closes, before any of its rows are copied below.
            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1)) '07.01.09.
            If ZDekl.PONISTI = False Then
                ' Mode 1 copies one picked item into the remembered row. PocPC starts equal to PC,
                ' and PocStanje takes the stock value the picker returned.
                If TIPPRESLIKAVANJA = 1 Then
                    DokStavkeCM.Position = i2
                    w = DokStavkeCM.Current
                    w("Sifra") = preslSifra
                    w("Naziv") = preslNaziv
                    w("Jed_mj") = preslJed_mj
                    w("Mjera") = preslMjera
                    w("Artikl") = preslArtikl
                    w("Spec") = preslSpec
                    w("PC") = preslPC
                    w("PocPC") = preslPC
                    w("PocStanje") = PreslStanje
                    w("StopaPDV") = preslStopaPDV
                    w.EndEdit()
                End If

                ' Mode 2 turns every Roba row whose Oznaka is 1 into a line item. The first marked
                ' item fills the current row, and each later one gets a new row. A DBNull Oznaka
                ' counts as 0.
                If TIPPRESLIKAVANJA = 2 Then 'ALL
                    Dim k
                    k = DokStavkeCM.Position
                    DokStavkeCM.Position = k
                    Dim k2 = 1
                    For Each wr As DataRowView In RobaDV
                        Dim q As DataRow
                        q = wr.Row
                        Dim Ozn = 0
                        If Not IsDBNull(q.Item("Oznaka")) Then
                            Ozn = q.Item("Oznaka")   '18.11.05.
                        End If
                        If Ozn = 1 Then
                            Dim ZAgIdB, IDs, Idb1
                            ' Candidate ordinal for the row's Ids: the current position + 1 for
                            ' the first item, otherwise the row count + 1. Example: with 3 rows
                            ' and the cursor at position 2, the first item tries 3.
                            Dim rbtk = DokStavkeDV.Count + 1
                            If k2 = 1 Then rbtk = k + 1
                            ' Ids is the type 6, then IDB, then the ordinal, joined as text. For
                            ' example, IDB 15 and ordinal 3 give "6153".
                            IDs = (6).ToString + ZDekl.IDB.ToString + rbtk.ToString
                            Dim row As DataRow
                            If k2 > 1 Then
                                row = dsPovratnicaProd.Tables("DokStavke").NewRow() ' znaci da se doda novi polje 
                            Else
                                DokStavkeCM.Position = k
                                Dim rrow As DataRowView
                                rrow = DokStavkeCM.Current
                                row = rrow.Row
                            End If
                            ' The ordinal is raised until IdsZauzet reports the Ids free for this
                            ' row. Example: if "6153" is taken, "6154" is tried next.
                            Do While IdsZauzet(dsPovratnicaProd.Tables("DokStavke"), IDs, row)
                                rbtk = rbtk + 1
                                IDs = (6).ToString + ZDekl.IDB.ToString + rbtk.ToString
                            Loop
                            ' Every numeric column is first given 0, so no DBNull is left in
                            ' amount fields. The item's own values then overwrite Sifra, Naziv,
                            ' Mjera, PC and PocPC.
                            row.Item("Sifra") = ""
                            row.Item("Tip") = 6
                            row.Item("Idb") = ZDekl.IDB
                            row.Item("Ids") = IDs
                            row.Item("BrSkl") = Dekl.SklBroj
                            row.Item("Naziv") = " "
                            row.Item("Red_br") = Dekl.RedBrDok
                            row.Item("Mjera") = 1 '
                            row.Item("Kolicina") = 0
                            row.Item("Jed_cj") = 0 '
                            row.Item("NC") = 0 ' 
                            row.Item("RabatPost") = 0
                            row.Item("Vrednost") = 0
                            row.Item("NV") = 0
                            row.Item("PC") = 0
                            row.Item("PV") = 0
                            row.Item("PVSaPDV") = 0
                            row.Item("PDV") = 0
                            row.Item("PocPC") = 0
                            row.Item("PocStanje") = 0 '07.09.09.
                            row.Item("RbTK") = Dekl.RbTK
                            row.Item("Jed_cjVal") = 0
                            row.Item("Vrednost") = 0
                            row.Item("VrednostVal") = 0
                            row.Item("ZavTrPost") = 0
                            row.Item("ZavTrIzn") = 0
                            row.Item("MarzaPost") = 0
                            row.Item("MarzaIzn") = 0

                            row.Item("Sifra") = q.Item("Sifra")
                            row.Item("Naziv") = q.Item("Naziv")
                            row.Item("Jed_mj") = q.Item("Jed_mj")
                            row.Item("Mjera") = q.Item("Mjera")
                            row.Item("Artikl") = q.Item("Artikl")
                            row.Item("Spec") = q.Item("Spec")
                            row.Item("PC") = q.Item("PC")  ' 07.09.09
                            row.Item("PocPC") = q.Item("PC")  ' 07.09.09

                            ' The opening stock is read from whichever Roba column ZDekl.GTekKol
                            ' names.
                            row.Item("PocStanje") = q.Item(ZDekl.GTekKol) '07.09.09
                            row.Item("StopaPDV") = q.Item("StopaPDV")

                            row.Item("DugujeN") = 0
                            row.Item("DugujeP") = 0
                            row.Item("PotrazujeN") = 0
                            row.Item("PotrazujeP") = 0

                            ' Only rows created by NewRow are added here, because the first item
                            ' reuses a row already in the table.
                            If k2 > 1 Then dsPovratnicaProd.Tables("DokStavke").Rows.Add(row)
                            row.EndEdit()
                            k2 = k2 + 1
                        End If
                    Next
                End If

                ' After an item is chosen, the cursor jumps to Kolicina so the quantity can be
                ' typed next.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)  'colS 06.05.08.
                C1TrueDBGrid1.Col = ind ' colS+1

                ' Sifra is locked once a code is chosen, so it cannot be typed over. btnDodaj
                ' unlocks it again for the next new row.
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True 'OBAVEZNO!!!
            End If
        End If

    End Sub
    ''' <summary>
    ''' While a code or name is typed, this looks for the first matching item and shows Table3
    ''' positioned on it. Table3 is hidden when the text is empty or NadjiPozDVLike returns -1.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
        Dim i 'As Integer
        Dim j
        i = C1TrueDBGrid1.Col
        j = C1TrueDBGrid1.Columns.Item(i).DataField
        ' Stores the current row position in TPozDS for use outside this handler.
        TPozDS = DokStavkeCM.Position
        If j = "Sifra" Then
            ' The view is sorted by the searched column before the lookup, so the returned
            ' position indexes RobaDV3 in that order and RobaCM3 can move straight to it.
            RobaDV3.Sort = "Sifra"
            Dim KljucnaRijec
            KljucnaRijec = C1TrueDBGrid1.Columns("Sifra").Text
            Dim x
            x = -1
            x = NadjiPozDVLike(RobaDV3, j, KljucnaRijec)
            If x > -1 Then
                If KljucnaRijec = "" Then
                    Table3.Visible = False 'OBAVEZNO!!!!!!
                Else
                    Table3.Visible = True
                    RobaCM3.Position = x
                End If
            Else
                Table3.Visible = False
            End If
        End If
        If j = "Naziv" Then
            RobaDV3.Sort = "Naziv"
            Dim tekst
            tekst = C1TrueDBGrid1.Columns("Naziv").Text
            Dim y
            y = -1
            y = NadjiPozDVLike(RobaDV3, j, tekst)
            If y > -1 Then
                If tekst = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = y
                End If
            Else
                Table3.Visible = False
            End If
        End If

    End Sub
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

#End Region

    ''' <summary>
    ''' Saves the document and then the lists. The document tables are written in a fixed order,
    ''' TrgKnj, DokStavke, Postava, Dummy, TrgKnjOtpr, DokStavkeOtpr, each with the StrSQLP entry
    ''' given beside it; index 5 is not used. PROMJENA records whether the document had anything to
    ''' send.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            ' Ends pending edits in bound controls so they become row changes. Without this,
            ' HasChanges could miss a value still being edited.
            Me.BindingContext(dsPovratnicaProd.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsPovratnicaProd.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsPovratnicaProd.HasChanges Then
                ZDekl.PROMJENA = True 'ne salje se nista ako to nije napravljeno = false
                Cursor.Current = Cursors.WaitCursor
                Dim WS As New RensaVia.FenmeFen
                ' The web-service path builds credentials and the URL from IP_webservisa, and
                ' accepts each table right after it is sent.
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim NetCrd As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    WS.PreAuthenticate = True
                    WS.Credentials = NetCrd
                    WS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    WS.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsPovratnicaProd, TConnStr2)
                    dsPovratnicaProd.Tables("TrgKnj").AcceptChanges()
                    WS.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsPovratnicaProd, TConnStr2)
                    dsPovratnicaProd.Tables("DokStavke").AcceptChanges()
                    WS.UpdateDst(StrSQLP(3), IMEMDB, "Postava", dsPovratnicaProd, TConnStr2)
                    dsPovratnicaProd.Tables("Postava").AcceptChanges()
                    WS.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", dsPovratnicaProd, TConnStr2)
                    dsPovratnicaProd.Tables("Dummy").AcceptChanges()
                    WS.UpdateDst(StrSQLP(6), IMEMDB, "TrgKnjOtpr", dsPovratnicaProd, TConnStr2)
                    dsPovratnicaProd.Tables("TrgKnjOtpr").AcceptChanges()
                    WS.UpdateDst(StrSQLP(7), IMEMDB, "DokStavkeOtpr", dsPovratnicaProd, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsPovratnicaProd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsPovratnicaProd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", dsPovratnicaProd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", dsPovratnicaProd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), IMEMDB, "TrgKnjOtpr", dsPovratnicaProd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(7), IMEMDB, "DokStavkeOtpr", dsPovratnicaProd, TConnStr2)
                End If
                ' Marks every row unchanged, so the next save does not send the same changes
                ' again.
                dsPovratnicaProd.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
            ' The Roba and ListPart lists are saved separately, and only when dsListe itself has
            ' changes.
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim WS As New RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim NetCrd As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    WS.PreAuthenticate = True
                    WS.Credentials = NetCrd
                    WS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    WS.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    WS.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()

            End If
        Catch ex As Exception
            ' On an exception only the message is shown. Tables accepted before the failure stay
            ' accepted, while the rest keep their pending changes for the next save.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the supplier. KUPDOB and PRESLPARTN are set before the dialog opens, and
    ''' VRZ_NOVIKUPDOB chooses which list form is shown. The returned name and ID are used only if
    ''' PONISTI is False.
    ''' </summary>
    Private Sub btnDobavljac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDobavljac.Click
        Try
            KUPDOB = 1
            PRESLPARTN = True
            If VRZ_NOVIKUPDOB = True Then
                Dim partnDok As frmListKupDob
                partnDok = New frmListKupDob
                partnDok.ShowDialog()
                partnDok.Dispose()
            Else
                Dim partnDok As frmListPartN
                partnDok = New frmListPartN
                partnDok.ShowDialog()
                partnDok.Dispose()
            End If
            If PONISTI = False Then
                txtDobavljac.Text = ImePartnera
                lblIDPartn.Text = IDPartnPartnera '23.11.06  
            End If
            txtDobavljac.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Sets DUGME before closing, so other code can tell that the form was closed through OK.
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a new line item, but only if the previous row has a code. Nothing happens when STATDOZV
    ''' is 3.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            If STATDOZV = 3 Then Exit Sub

            Dim TSifra, ZadnjaSifra
            Dim stavka As DataRowView
            Dim brdok, u2

            ' "xxyy" is a non-blank default, so an empty grid, or a current row whose code is
            ' DBNull, passes the blank-code check below.
            ZadnjaSifra = "xxyy"
            If DokStavkeDV.Count > 0 Then
                stavka = DokStavkeCM.Current
                TSifra = stavka("Sifra")
                If Not IsDBNull(TSifra) Then
                    ' A current row whose code is a single space counts as unfilled, and the add
                    ' is refused.
                    If TSifra = " " Then
                        C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.", , )
                        PONISTI = True
                        Exit Sub
                    End If
                    ' Otherwise the last row in the view is checked, because that is where the
                    ' previous new row was added.
                    stavka = DokStavkeDV(DokStavkeDV.Count - 1)
                    ZadnjaSifra = stavka("Sifra")
                End If
            End If
            If Trim(ZadnjaSifra) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.", , )
                PONISTI = True
                Exit Sub
            End If

            If DEMO = True Then
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            DodajPrazanRed()
            u2 = DokStavkeCM.Position
            ' Setting Position to Count selects the last row, which is the one just added.
            DokStavkeCM.Position = DokStavkeDV.Count 'Selektiraj zadnji 
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)  'colS 06.05.08.
            C1TrueDBGrid1.Col = ind ' colS+1

            ' Switching away from HighlightCell lets the Sifra button open the picker in
            ' C1TrueDBGrid1_ButtonClick.
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder ' 08.09.09.

            C1TrueDBGrid1.Focus()
            PONISTI = False

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row after confirmation. It refuses while the grid is on its add-new row
    ''' or when there are no rows.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim stavka As DataRowView

            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Brišete redak?" + Chr(13) + "Jeste li sigurni?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub

            stavka = DokStavkeCM.Current
            ' Rows with a non-blank code are recorded in ObrisaneStavke as Idb and Sifra. The list
            ' is indexed from 1 by UkBrojObrisanih, which is raised before each write.
            If Trim(stavka("Sifra")) <> "" Then
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = stavka("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = stavka("Sifra")
            End If

            ' A row that already existed stays in the table marked Deleted until AcceptChanges, so
            ' SpremiDataSet still sees it as a change. A row added since the last accept is
            ' removed at once.
            stavka.Delete() ' stvarno brise u Datasetu

            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
