Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid

Imports System.Drawing.Printing
Imports System.Math
Imports DataAccessLayer
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Net

Partial Public Class frmPocStanje
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' Handles the cell button. On a code cell it opens frmRobListN, and then writes the chosen
    ''' article (or every marked article) into the rows, starting at the row that was current when
    ''' the click began.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        Dim CurrRow As DataRowView
        Dim SifraCol, Col As Object
        Dim FRLN As frmRobListN
        ' RowColChange sets HighlightCell for locked cells, for the Rb column and for a locked
        ' split, so a button click on such a cell does nothing.
        If C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell Then Exit Sub

        Dim TRPOS As Object

        ' TRPOS keeps the target row's position. After the dialog closes, the copy is written back
        ' into the row at this position.
        TRPOS = DokStavkeCM.Position

        ' Edits are refused only when the document is not the last one and TZabrIzmjene is set.
        If ZADNJIDOK = False Then
            If TZabrIzmjene = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        ' On the grid's new-row line a real row is first appended with DodajPrazanRed, and TRPOS
        ' is moved to it. As in RowColChange, the DEMO limit is checked before the add, so it
        ' stops only once more than 10 rows exist.
        If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
            If DEMO Then
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            DodajPrazanRed()
            DokStavkeCM.Position = DokStavkeDV.Count

            TRPOS = DokStavkeCM.Position
        End If

        Col = C1TrueDBGrid1.Col
        SifraCol = C1TrueDBGrid1.Columns(Col).datafield

        If SifraCol = "Sifra" Then

            ' These globals set how frmRobListN opens. The code below reads the result back
            ' through PONISTI, TIPPRESLIKAVANJA and the presl* values.
            PRESLIKAJ = True
            PRIKAZUJ_USLUGE = False
            PRIKAZUJ_NORMATIV = False
            LISTROBUSL = 1
            FRLN = New frmRobListN

            FRLN.ShowDialog()
            FRLN.Dispose()

            ' The article list is reloaded before its rows are read in the TIPPRESLIKAVANJA 2
            ' branch.
            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            If PONISTI = False Then
                ' TIPPRESLIKAVANJA 1 copies one article from the presl* values into the row at
                ' TRPOS. PocPC starts equal to PC, and PocStanje comes from PreslStanje.
                If TIPPRESLIKAVANJA = 1 Then
                    DokStavkeCM.Position = TRPOS
                    CurrRow = DokStavkeCM.Current
                    CurrRow("Sifra") = preslSifra
                    CurrRow("Naziv") = preslNaziv
                    CurrRow("Jed_mj") = preslJed_mj
                    CurrRow("Mjera") = preslMjera
                    CurrRow("Artikl") = preslArtikl
                    CurrRow("Spec") = preslSpec
                    CurrRow("PC") = preslPC
                    CurrRow("PocPC") = preslPC
                    CurrRow("PocStanje") = PreslStanje
                    CurrRow("StopaPDV") = preslStopaPDV
                    CurrRow.EndEdit()
                End If
                ' TIPPRESLIKAVANJA 2 turns every RobaDV row marked with Oznaka 1 into a line. The
                ' first marked article fills the row at TRPOS and each later one becomes a new
                ' row.
                If TIPPRESLIKAVANJA = 2 Then
                    Dim PROZIVODJ, SCUR As Object
                    Dim J, NoviRb, TekRedBr As Object
                    Dim rKL As DataRowView
                    Dim rrk As DataRow
                    Dim OznPocStanja, OKUPI As Object

                    ' The current position is saved before KontrolaDuplogArtikla runs and put back
                    ' after it.
                    PROZIVODJ = DokStavkeCM.Position

                    OKUPI = KontrolaDuplogArtikla()

                    DokStavkeCM.Position = PROZIVODJ

                    J = 1
                    For Each rKL In RobaDV
                        rrk = rKL.Row
                        OznPocStanja = 0
                        ' A DBNull Oznaka counts as 0, so the article is not copied.
                        If Not IsDBNull(rrk("Oznaka")) Then OznPocStanja = rrk("Oznaka")

                        If OznPocStanja = 1 Then
                            ' The first article is numbered from TRPOS + 1 and the later ones from
                            ' the row count + 1. For example, with TRPOS 4, 5 rows and three
                            ' marked articles, the numbers tried are 5, 6 and 7, because each
                            ' added row raises the count.
                            If J > 1 Then TekRedBr = DokStavkeDV.Count + 1 Else TekRedBr = TRPOS + 1

                            Dim redbroj As Integer
                            redbroj = 0

                            Dim vrBroj As Object

                            ' The number is "0", IDB and TekRedBr joined as text. For example, IDB
                            ' 25 with TekRedBr 6 gives "0256".
                            vrBroj = redbroj.ToString & IDB.ToString & TekRedBr.ToString

                            Dim red As DataRow
                            ' The first article overwrites the existing current row. Later
                            ' articles get a fresh row, which is added to the table further down.
                            If J > 1 Then
                                red = dsPocStanje.Tables("DokStavke").NewRow
                            Else
                                DokStavkeCM.Position = TRPOS

                                Dim rdv As DataRowView
                                rdv = DokStavkeCM.Current
                                red = rdv.Row
                            End If
                            ' TekRedBr is raised until IdsZauzet no longer reports the number. The
                            ' row being filled is passed to it as well.
                            Do While IdsZauzet(dsPocStanje.Tables("DokStavke"), vrBroj, red)
                                TekRedBr = TekRedBr + 1
                                vrBroj = redbroj.ToString & IDB.ToString & TekRedBr.ToString
                            Loop

                            ' Defaults are written first. Sifra, Naziv, Mjera, PC, PocPC and
                            ' PocStanje are then overwritten with the article's values below, so
                            ' the later values are the ones kept.
                            red("Sifra") = ""
                            red("Tip") = 0
                            red("Idb") = IDB
                            red("Ids") = vrBroj
                            red("BrSkl") = SklBroj
                            red("Naziv") = " "
                            red("Red_br") = RedBrDok

                            red("Mjera") = 1
                            red("Kolicina") = 0
                            red("Jed_cj") = 0
                            red("NC") = 0
                            red("RabatPost") = 0
                            red("Vrednost") = 0
                            red("NV") = 0
                            red("PC") = 0
                            red("PV") = 0
                            red("PVSaPDV") = 0
                            red("PDV") = 0
                            red("PocPC") = 0
                            red("PocStanje") = 0
                            red("RbTK") = RbTK
                            red("Jed_cjVal") = 0
                            red("Vrednost") = 0
                            red("VrednostVal") = 0
                            red("ZavTrPost") = 0
                            red("ZavTrIzn") = 0
                            red("MarzaPost") = 0
                            red("MarzaIzn") = 0

                            red("Sifra") = rrk("Sifra")
                            red("Naziv") = rrk("Naziv")
                            red("Jed_mj") = rrk("Jed_mj")
                            red("Mjera") = rrk("Mjera")
                            red("Artikl") = rrk("Artikl")
                            red("Spec") = rrk("Spec")
                            red("PC") = rrk("PC")
                            red("PocPC") = rrk("PC")
                            ' The opening stock is read from the Roba column whose name is held in
                            ' GTekKol.
                            red("PocStanje") = rrk(GTekKol)
                            red("StopaPDV") = rrk("StopaPDV")


                            red("DugujeN") = 0
                            red("DugujeP") = 0
                            red("PotrazujeN") = 0
                            red("PotrazujeP") = 0

                            ' Only fresh rows are added. The reused first row is already in the
                            ' table and only needs EndEdit.
                            If J > 1 Then
                                dsPocStanje.Tables("DokStavke").Rows.Add(red)
                            End If

                            red.EndEdit()

                            J = J + 1
                        End If

                    Next

                End If

                ' After either kind of copy, the cursor moves to Kolicina and Sifra is locked, so
                ' the copied code cannot be retyped in place.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind

                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True

            End If
        End If

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

#End Region

    ''' <summary>
    ''' Saves the document DataSet (TrgKnj, DokStavke, Postava, Dummy, in that order) and then the
    ''' list DataSet (Roba, ListPart). Each goes through the web service when PREKO_WEB_SERVISA is
    ''' set, or through DAcc otherwise. Any error is only shown.
    ''' </summary>
    Sub SpremiDataSet()
        Try

            ' EndCurrentEdit commits an edit still open in a bound control. Without it, a value
            ' being typed would not count in HasChanges and would not be saved.
            BindingContext(dsPocStanje.Tables("TrgKnj")).EndCurrentEdit()
            BindingContext(dsPocStanje.Tables("DokStavke")).EndCurrentEdit()
            BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsPocStanje.HasChanges Then
                ' PROMJENA reflects only the document DataSet. Changes in dsListe do not set it.
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                Dim AdcSws As New RensaVia.FenmeFen


                ' On the web path each table is accepted right after its update. The Dummy update
                ' is covered by the AcceptChanges on the whole DataSet below.
                If PREKO_WEB_SERVISA = True Then

                    Dim NetworkCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                    AdcSws.PreAuthenticate = True
                    AdcSws.Credentials = NetworkCredential
                    AdcSws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    AdcSws.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsPocStanje, CStr(TConnStr2))
                    dsPocStanje.Tables("TrgKnj").AcceptChanges()
                    AdcSws.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsPocStanje, CStr(TConnStr2))
                    dsPocStanje.Tables("DokStavke").AcceptChanges()
                    AdcSws.UpdateDst(StrSQLP(3), IMEMDB, "Postava", dsPocStanje, CStr(TConnStr2))
                    dsPocStanje.Tables("Postava").AcceptChanges()
                    AdcSws.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", dsPocStanje, CStr(TConnStr2))

                Else

                ' On the local path all four tables are updated first, in the same order, and then
                ' accepted together below.
                DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsPocStanje, CStr(TConnStr2))
                DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsPocStanje, CStr(TConnStr2))
                DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", dsPocStanje, CStr(TConnStr2))
                DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", dsPocStanje, CStr(TConnStr2))

                End If

                ' Accepting after the save keeps the same rows from being sent again on the next
                ' save.
                dsPocStanje.AcceptChanges()

            Else
                PROMJENA = False
            End If

            ' List changes are saved separately, through the same route chosen by
            ' PREKO_WEB_SERVISA, and then accepted as a whole.
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor

                Dim AdcSws As New RensaVia.FenmeFen

                If PREKO_WEB_SERVISA = True Then
                    Dim NetworkCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                    AdcSws.PreAuthenticate = True
                    AdcSws.Credentials = NetworkCredential
                    AdcSws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    AdcSws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, CStr(TConnStr3))
                    dsListe.Tables("Roba").AcceptChanges()
                    AdcSws.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, CStr(TConnStr3))
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, CStr(TConnStr3))
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, CStr(TConnStr3))

                End If
                dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        End Sub

#Region "OK"

    ''' <summary>
    ''' DUGME tells OK apart from btnOdustani, which sets it to False before closing.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

#End Region

#Region "Novi redak"

    ''' <summary>
    ''' Appends a row only when the previous row has a code. It then moves to the new row, puts the
    ''' cursor in the Sifra column and unlocks it for typing.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click

        Try

            If STATDOZV = 3 Then Exit Sub

            Dim TSifra, ZadnjaSifra, Cpos As Object, rr As DataRowView

            ' The non-blank placeholder lets an empty view pass the blank-code check below, so the
            ' first row can always be added.
            ZadnjaSifra = "xxyy"
            If DokStavkeDV.Count > 0 Then
                rr = DokStavkeCM.Current

                TSifra = rr("Sifra")
                ' When the current row's code is DBNull, the last row is not checked and the
                ' placeholder stays, so the add goes ahead.
                If Not IsDBNull(TSifra) Then
                    ' Only a code of exactly one space is caught here. An empty code on the last
                    ' row is caught by the Trim check below.
                    If TSifra = " " Then
                        C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        PONISTI = True
                        Exit Sub
                    End If
                    ' The last row is the last in the view's current sort. DodajPrazanRed sorts
                    ' the view on Rb, so this is the highest Rb once that sort is in place.
                    rr = DokStavkeDV(DokStavkeDV.Count - 1)
                    ZadnjaSifra = rr("Sifra")
                End If
            End If

            If Trim(ZadnjaSifra) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                PONISTI = True
                Exit Sub
            End If

            If DEMO = True Then
                ' The check runs before the add, so DEMO mode stops only once more than 10 rows
                ' exist.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            DodajPrazanRed()

            Cpos = DokStavkeCM.Position

            DokStavkeCM.Position = DokStavkeDV.Count

            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)

            C1TrueDBGrid1.Col = ind

            C1TrueDBGrid1.MarqueeStyle = 1
            C1TrueDBGrid1.Focus()
            PONISTI = False

            ' The new row's code starts empty, so Sifra is unlocked so that it can be typed.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region


#Region "Bri"

    ''' <summary>
    ''' Ignored on the new-row line and on an empty view. After confirmation, the current row is
    ''' deleted in the DataSet. The next save removes it from the database.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim CurrRow As DataRowView

            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If


            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            CurrRow = DokStavkeCM.Current

            ' Only rows that have a code are recorded. UkBrojObrisanih is raised before writing,
            ' so the first record goes to index 1, with Idb in slot 1 and Sifra in slot 2.
            If Not Trim(CurrRow("Sifra")) = "" Then
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = CurrRow("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = CurrRow("Sifra")
            End If

            CurrRow.Delete()

            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region


#Region "TrueDbGrid"

    ''' <summary>
    ''' c1keykod keeps the last key for other handlers. Pressing Up on the first row leaves the grid
    ''' for TextBox1 and clears it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        c1keykod = e.KeyValue

        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
                TextBox1.Text = ""
            End If
        End If

        ' Delete goes through btnBrisi_Click only while the button is enabled, so the key follows
        ' the same rules as the button.
        If e.KeyCode = Keys.Delete Then
            If btnBrisi.Enabled = True Then
                btnBrisi_Click(sender, e)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Blocks typing into any column other than the code while the row has no code. It also turns a
    ''' comma into a dot, so typing "2,5" enters "2.5".
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress

        Dim CurrRowKeyPress As DataRowView

        If DokStavkeCM.Count = 0 Then
            Exit Sub
        End If

        Dim Col, ColumnName As Object

        Col = C1TrueDBGrid1.Col
        ColumnName = C1TrueDBGrid1.Splits(0).DisplayColumns(Col).DataColumn.DataField

        If ColumnName <> "Sifra" Then
            CurrRowKeyPress = Me.DokStavkeCM.Current
            ' OrElse keeps Trim from ever receiving a DBNull code.
            If IsDBNull(CurrRowKeyPress("Sifra")) OrElse Trim(CurrRowKeyPress("Sifra")) = "" Then
                e.Handled = True

            End If
        End If
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "."
    End Sub

    ''' <summary>
    ''' Fills the row the grid has just added. The view count already includes this new row, so the
    ''' second-last row supplies the Rb, and the Ids number starts at the count. For example, 3 rows
    ''' plus the new one gives Ids "0" &amp; IDB &amp; "4".
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        Dim CurrRow, RowPrev As DataRowView
        Dim NextId, NewRecordPos, TekRedBr, NoviRb As Object

        DokStavkeDV.Sort = "Rb"

        If DokStavkeDV.Count > 1 Then
            RowPrev = DokStavkeDV(DokStavkeDV.Count - 2)
            NewRecordPos = DokStavkeDV.Count - 1
            NoviRb = RowPrev("Rb")
        Else
            ' With only the new row in the view, the row gets Rb 1.
            NoviRb = 0
        End If

        TekRedBr = DokStavkeDV.Count
        Do While IdsZauzet(dsPocStanje.Tables("DokStavke"), "0" & IDB.ToString & TekRedBr.ToString)
            TekRedBr = TekRedBr + 1
        Loop

        Dim redd As Integer
        redd = 0

        NextId = redd.ToString & IDB.ToString & TekRedBr.ToString

        ' The row being added is the currency manager's current row. EndEdit commits the defaults
        ' written into it.
        CurrRow = DokStavkeCM.Current

        CurrRow("Sifra") = ""
        CurrRow("Rb") = NoviRb + 1
        CurrRow("Tip") = 0
        CurrRow("Idb") = IDB
        CurrRow("Ids") = NextId
        CurrRow("BrSkl") = SklBroj
        CurrRow("Naziv") = " "

        CurrRow("Mjera") = 1
        CurrRow("Kolicina") = 0
        CurrRow("Jed_cj") = 0
        CurrRow("NC") = 0
        CurrRow("RabatPost") = 0
        CurrRow("Vrednost") = 0
        CurrRow("NV") = 0
        CurrRow("PC") = 0
        CurrRow("PocPC") = 0
        CurrRow("PV") = 0
        CurrRow("PVSaPDV") = 0
        CurrRow("PDV") = 0

        CurrRow.EndEdit()
    End Sub

#End Region

End Class
