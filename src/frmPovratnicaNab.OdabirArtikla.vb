Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer.DataAccess
Imports System.Data.SqlClient

Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when a cell button in the grid is pressed. For the Sifra column it opens the article
    ''' list and copies the chosen article into the current row. If several articles are marked in
    ''' that list, the first goes into the current row and each further one into a new row.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(sender As Object, e As ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        Dim ColumnText
        Dim ColumnName
        Dim frmListRab2 As frmRobListN
        Dim drv As DataRowView
        Dim DodajRed
        Dim RobaDRV As DataRowView

        ' Button presses are ignored while the grid shows the HighlightCell marquee.
        ' btnDodaj_Click switches the marquee to SolidCellBorder before a row is edited.
        If C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell Then Exit Sub

        ' DodajRed keeps the stavka row the button was pressed on. Copied values are later written
        ' back at this position, because the currency manager may move while the dialog is open.
        DodajRed = DokStavkeCM.Position

        ' Editing is refused only when the document is not the last one (ZADNJIDOK False) and
        ' TZabrIzmjene is set. Ucitaj sets ZADNJIDOK to True for a new document, so this check
        ' never stops a new document.
        If ZADNJIDOK = False Then
            If TZabrIzmjene = True Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        ' If the button was pressed on the grid's add-new row, a real blank row is appended first
        ' so the copy has a row to land in. Setting Position to Count is clamped by the
        ' CurrencyManager to Count-1. Example: with 4 rows, the fifth row is added, Position
        ' becomes 4 and DodajRed becomes 4.
        If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
            If DEMO = True Then
                ' Count > 10 means 11 rows are already in the view. The add is then refused and
                ' PONISTI is set so the action counts as cancelled.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            Call DodajPrazanRed()
            DokStavkeCM.Position = DokStavkeDV.Count
            DodajRed = DokStavkeCM.Position
        End If

        ' Col is the index of the current column. Its DataField gives the bound field name, so the
        ' test below does not depend on the header text.
        ColumnText = Me.C1TrueDBGrid1.Col
        ColumnName = Me.C1TrueDBGrid1.Columns.Item(ColumnText).DataField

        ' Only the Sifra column opens the picker. These global flags are set before frmRobListN is
        ' shown as a modal dialog and disposed right after it closes.
        If ColumnName = "Sifra" Then
            PRESLIKAJ = True
            PRIKAZUJ_USLUGE = False
            PRIKAZUJ_NORMATIV = False
            LISTROBUSL = 1
            frmListRab2 = New frmRobListN()
            frmListRab2.ShowDialog()
            frmListRab2.Dispose()

            ' Roba is reloaded with StrSQLListe(1) after the dialog, so RobaDV, whose marked rows
            ' are read below, holds the list as it is once the dialog has closed.
            RefreshTable(Me.dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            ' PONISTI False means the pick was accepted. TIPPRESLIKAVANJA 1 copies one article
            ' from the presl* globals; 2 copies every Roba row whose Oznaka is 1.
            If PONISTI = False Then
                ' PocPC gets the same price as PC. The four Duguje/Potrazuje amounts start at
                ' zero. EndEdit commits the row so the grid shows the values.
                If TIPPRESLIKAVANJA = 1 Then
                    Me.DokStavkeCM.Position = DodajRed
                    drv = DokStavkeCM.Current
                    drv.Item("Sifra") = preslSifra
                    drv.Item("Naziv") = preslNaziv
                    drv.Item("Jed_mj") = preslJed_mj
                    drv.Item("Mjera") = preslMjera
                    drv.Item("Artikl") = preslArtikl
                    drv.Item("Spec") = preslSpec
                    drv.Item("PC") = preslPC
                    drv.Item("PocPC") = preslPC
                    drv.Item("PocStanje") = PreslStanje
                    drv.Item("StopaPDV") = preslStopaPDV
                    drv.Item("DugujeN") = 0
                    drv.Item("DugujeP") = 0
                    drv.Item("PotrazujeN") = 0
                    drv.Item("PotrazujeP") = 0
                    drv.EndEdit()
                End If
                If TIPPRESLIKAVANJA = 2 Then
                    ' PomRed is read and written back unchanged, so the position stays where it
                    ' is.
                    Dim PomRed As Object = DokStavkeCM.Position
                    Me.DokStavkeCM.Position = PomRed
                    ' Proso counts the marked articles handled so far, starting at 1. The first
                    ' article reuses the row at DodajRed; every later one becomes a new DokStavke
                    ' row.
                    Dim Proso As Object = 1

                    For Each RobaDRV In RobaDV
                        Dim RobaRow As DataRow = RobaDRV.Row
                        Dim Provjera As Object = 0
                        ' A DBNull Oznaka counts as not marked, because Provjera stays 0.
                        If IsDBNull(RobaRow.Item("Oznaka")) = False Then
                            Provjera = RobaRow.Item("Oznaka")
                        End If

                        If Provjera = 1 Then 'ako je oznaceno
                            Dim IDSnovan
                            ' Ids is the string join of 8, IDB and a row number. Example: IDB 57
                            ' and DodajRed 2 give "8573" for the first article. A later article
                            ' with 5 rows in the view gives "8576".
                            Dim BrojProd As Integer = 8
                            Dim BrojR
                            BrojR = DokStavkeDV.Count + 1
                            If Proso = 1 Then BrojR = DodajRed + 1
                            IDSnovan = BrojProd.ToString + IDB.ToString + BrojR.ToString

                            Dim dr3 As DataRow

                            If Proso > 1 Then
                                dr3 = dsPovratnicaNab.Tables("DokStavke").NewRow()
                            Else
                                Me.DokStavkeCM.Position = DodajRed
                                Dim drv3 As DataRowView = DokStavkeCM.Current
                                dr3 = drv3.Row
                            End If
                            ' While IdsZauzet reports the Ids as taken in DokStavke, the row
                            ' number grows by one and the Ids is rebuilt. For example, a taken
                            ' "8576" becomes "8577".
                            Do While IdsZauzet(dsPovratnicaNab.Tables("DokStavke"), IDSnovan, dr3)
                                BrojR = BrojR + 1
                                IDSnovan = BrojProd.ToString + IDB.ToString + BrojR.ToString
                            Loop

                            ' Every column first gets a default (blank Sifra, single-space Naziv,
                            ' Mjera 1, zero amounts) so none is left DBNull. The article's own
                            ' fields then overwrite Sifra, Naziv, Mjera, PC and the rest. Tip 8
                            ' and Idb IDB keep the row inside DokStavkeDV's filter.
                            dr3.Item("Sifra") = ""
                            dr3.Item("Tip") = 8
                            dr3.Item("Idb") = IDB
                            dr3.Item("Ids") = IDSnovan
                            dr3.Item("BrSkl") = SklBroj
                            dr3.Item("Naziv") = " "
                            dr3.Item("Red_br") = RedBrDok
                            dr3.Item("Mjera") = 1
                            dr3.Item("Kolicina") = 0
                            dr3.Item("Jed_cj") = 0
                            dr3.Item("NC") = 0
                            dr3.Item("RabatPost") = 0
                            dr3.Item("Vrednost") = 0
                            dr3.Item("NV") = 0
                            dr3.Item("PC") = 0
                            dr3.Item("PV") = 0
                            dr3.Item("PVSaPDV") = 0
                            dr3.Item("PDV") = 0
                            dr3.Item("PocPC") = 0
                            dr3.Item("PocStanje") = 0
                            dr3.Item("Jed_cjVal") = 0
                            dr3.Item("Vrednost") = 0
                            dr3.Item("VrednostVal") = 0
                            dr3.Item("ZavTrPost") = 0
                            dr3.Item("ZavTrIzn") = 0
                            dr3.Item("MarzaPost") = 0
                            dr3.Item("MarzaIzn") = 0

                            dr3.Item("Sifra") = RobaRow.Item("Sifra")
                            dr3.Item("Naziv") = RobaRow.Item("Naziv")
                            dr3.Item("Jed_mj") = RobaRow.Item("Jed_mj")
                            dr3.Item("Mjera") = RobaRow.Item("Mjera")
                            dr3.Item("Artikl") = RobaRow.Item("Artikl")
                            dr3.Item("Spec") = RobaRow.Item("Spec")
                            dr3.Item("PC") = RobaRow.Item("PC")
                            dr3.Item("PocPC") = RobaRow.Item("PC")
                            ' PocStanje comes from the Roba column whose name is held in GTekKol,
                            ' not from a fixed field.
                            dr3.Item("PocStanje") = RobaRow.Item(GTekKol)

                            dr3.Item("StopaPDV") = RobaRow.Item("StopaPDV")

                            dr3.Item("DugujeN") = 0
                            dr3.Item("DugujeP") = 0
                            dr3.Item("PotrazujeN") = 0
                            dr3.Item("PotrazujeP") = 0
                            ' Only rows made with NewRow are added to the table. The first
                            ' article's row already belongs to DokStavke, and adding it again
                            ' would throw.
                            If Proso > 1 Then
                                dsPovratnicaNab.Tables("DokStavke").Rows.Add(dr3)
                            End If
                            dr3.EndEdit()

                            Proso = Proso + 1
                        End If

                    Next

                End If


                Dim Pozicija
                ' After copying, the grid moves to Kolicina so the quantity is entered next. Sifra
                ' is locked so the copied code cannot be overtyped; btnDodaj_Click unlocks it
                ' again. dc and ind are form-level fields.
                dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                ind = Me.C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(dc)
                Me.C1TrueDBGrid1.Col = ind
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs while a cell is being typed in. For Sifra or Naziv, RobaDV3 is sorted on that field and
    ''' NadjiPozDVLike looks up the typed text. Table3 is shown on the match, or hidden when the
    ''' text is empty or the result is -1. TPozDS records the current stavka row.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
        Dim ColText = Me.C1TrueDBGrid1.Col
        Dim ColName = C1TrueDBGrid1.Columns.Item(ColText).DataField
        TPozDS = DokStavkeCM.Position

        If ColName = "Sifra" Then
            Dim ColS
            Dim PozR3
            ' RobaDV3 is sorted on the field being typed, so the suggestion grid is ordered by it.
            ' Load sets the initial sort to Sifra.
            RobaDV3.Sort = "Sifra"
            ColS = C1TrueDBGrid1.Columns("Sifra").Text
            PozR3 = -1
            PozR3 = NadjiPozDVLike(RobaDV3, ColName, ColS)
            If PozR3 > -1 Then
                If ColS = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = PozR3
                End If
            Else
                Table3.Visible = False
            End If

        End If

        ' Same lookup as for Sifra, but the view is sorted and searched by Naziv.
        If ColName = "Naziv" Then
            Dim ColS
            Dim PozR3
            RobaDV3.Sort = "Naziv"
            ColS = C1TrueDBGrid1.Columns("Naziv").Text
            PozR3 = -1
            PozR3 = NadjiPozDVLike(RobaDV3, ColName, ColS)
            If PozR3 > -1 Then
                If ColS = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = PozR3
                End If
            Else
                Table3.Visible = False
            End If

        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click


    End Sub

    ''' <summary>
    ''' Saves the document and list data. Pending bound edits are ended so HasChanges sees them. The
    ''' document tables are written in the order TrgKnj, DokStavke, Postava, Dummy, TrgKnjPrim,
    ''' DokStavkePrim. StrSQLP(5), the DokStavkeZpc query, is not written. PROMJENA records whether
    ''' the document dataset had changes.
    ''' </summary>
    Sub SpremiDataSet()
        Try
            Me.BindingContext(dsPovratnicaNab.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsPovratnicaNab.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If Me.dsPovratnicaNab.HasChanges = True Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                Dim WbService As New RensaVia.FenmeFen
                ' On the web service path, each table is accepted right after its upload. It then
                ' no longer carries changes in the DataSet passed to the next UpdateDst call.
                If (PREKO_WEB_SERVISA = True) Then
                    Dim myCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    WbService.PreAuthenticate = True
                    WbService.Credentials = myCredential
                    WbService.Url = ("http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx")
                    WbService.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", Me.dsPovratnicaNab, TConnStr2)
                    Me.dsPovratnicaNab.Tables("TrgKnj").AcceptChanges()
                    WbService.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", Me.dsPovratnicaNab, TConnStr2)
                    Me.dsPovratnicaNab.Tables("DokStavke").AcceptChanges()
                    WbService.UpdateDst(StrSQLP(3), IMEMDB, "Postava", Me.dsPovratnicaNab, TConnStr2)
                    Me.dsPovratnicaNab.Tables("Postava").AcceptChanges()
                    WbService.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", Me.dsPovratnicaNab, TConnStr2)
                    Me.dsPovratnicaNab.Tables("Dummy").AcceptChanges()
                    WbService.UpdateDst(StrSQLP(6), IMEMDB, "TrgKnjPrim", Me.dsPovratnicaNab, TConnStr2)
                    Me.dsPovratnicaNab.Tables("TrgKnjPrim").AcceptChanges()
                    WbService.UpdateDst(StrSQLP(7), IMEMDB, "DokStavkePrim", Me.dsPovratnicaNab, TConnStr2)
                Else
                    ' On the local path, DAcc.UpdateDstLok is called per table with no per-table
                    ' accept. The whole DataSet is accepted once after the last table.
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", Me.dsPovratnicaNab, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", Me.dsPovratnicaNab, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", Me.dsPovratnicaNab, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", Me.dsPovratnicaNab, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), IMEMDB, "TrgKnjPrim", Me.dsPovratnicaNab, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(7), IMEMDB, "DokStavkePrim", Me.dsPovratnicaNab, TConnStr2)
                End If
                ' AcceptChanges resets the row states, so the next save sends nothing unless new
                ' edits are made.
                dsPovratnicaNab.AcceptChanges()
            Else
                PROMJENA = False
            End If

            ' Roba and ListPart belong to the lists database (IMELISTMDB, TConnStr3) and are saved
            ' only when dsListe has changes. PROMJENA is not affected by them.
            If Me.dsListe.HasChanges = True Then
                Cursor.Current = Cursors.WaitCursor

                Dim WbServListe As New RensaVia.FenmeFen
                If (PREKO_WEB_SERVISA = True) Then
                    Dim myCredentialListe As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    WbServListe.PreAuthenticate = True
                    WbServListe.Credentials = myCredentialListe
                    WbServListe.Url = ("http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx")
                    WbServListe.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", Me.dsListe, TConnStr3)
                    Me.dsListe.Tables("Roba").AcceptChanges()
                    WbServListe.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", Me.dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", Me.dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", Me.dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If
        Catch ex As Exception : MessageBox.Show(ex.Message) : End Try
    End Sub

    ''' <summary>
    ''' Sets KUPDOB to 2 and PRESLPARTN before opening one of two partner lists, chosen by
    ''' VRZ_NOVIKUPDOB. If the pick is not cancelled, ImePartnera and IDPartnPartnera go into
    ''' controls that Load binds to NazivPartnera and IDPartn of the header row.
    ''' </summary>
    Private Sub btnDobavljac_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDobavljac.Click
        Try
            KUPDOB = 2
            PRESLPARTN = True

            If VRZ_NOVIKUPDOB = True Then
                Dim frmListPartn As New frmListKupDob()
                frmListPartn.ShowDialog()
                frmListPartn.Dispose()
            Else
                Dim frmListPartn As New frmListPartN()
                frmListPartn.ShowDialog()
                frmListPartn.Dispose()
            End If

            If PONISTI = False Then
                txtDobavljac.Text = ImePartnera
                lblIDPartn.Text = IDPartnPartnera
            End If

            txtDobavljac.Focus()

        Catch ex As Exception : MessageBox.Show(ex.Message) : End Try
    End Sub

    ''' <summary>
    ''' DUGME marks that the form is closed through OK. Ucitaj sets it False while a new document is
    ''' open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a blank item row unless STATDOZV is 3. ZadnjaSifra starts as "xxyy", so an empty view
    ''' or a DBNull current Sifra passes the check. A current Sifra of " " (the default in new rows)
    ''' refuses the add. Otherwise the last row's Sifra is checked: if it is empty after Trim, the
    ''' add is refused.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            If STATDOZV = 3 Then Exit Sub

            Dim Pozicija, ZadnjaSifra, TSifra
            Dim drv As DataRowView
            ZadnjaSifra = "xxyy"
            If DokStavkeDV.Count > 0 Then
                drv = DokStavkeCM.Current
                TSifra = drv.Item("Sifra")
                If IsDBNull(TSifra) = False Then
                    If TSifra = " " Then
                        Me.C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        PONISTI = True
                        Exit Sub
                    Else
                        drv = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    End If
                    ZadnjaSifra = drv.Item("Sifra")
                End If
            End If
            If Trim(ZadnjaSifra) = "" Then
                Me.C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                PONISTI = True
                Exit Sub
            End If
            If DEMO = True Then
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            ' The new row becomes current through the clamped Position. The grid goes to Sifra
            ' with the SolidCellBorder marquee that C1TrueDBGrid1_ButtonClick needs, and Sifra is
            ' unlocked for typing.
            Call DodajPrazanRed() 'prazan red na kraju
            Pozicija = DokStavkeCM.Position
            Me.DokStavkeCM.Position = DokStavkeDV.Count
            dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
            ind = Me.C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(dc)

            Me.C1TrueDBGrid1.Col = ind
            Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            Me.C1TrueDBGrid1.Focus()
            PONISTI = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False

        Catch ex As Exception : MessageBox.Show(ex.Message) : End Try
    End Sub

End Class
