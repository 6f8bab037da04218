''' <summary>
''' Maintains a grid of product rows from the Roba table, together with their Normativ rows and the
''' ListTbr tariff list. All three tables are loaded into dsRobList, either through the RensaVia web
''' service or through the local data access layer, depending on ZDekl.PREKO_WEB_SERVISA. Load
''' builds sorted DataViews, each paired with a CurrencyManager, and filters Roba to RobUsl=1 and
''' Normativ=1. Grid events validate codes and tariff numbers before a cell is committed and
''' recompute prices and tax fields after it. Adds, deletes and dialogs write straight into
''' dsRobList, and SpremiDataSet saves Roba, Normativ and ListTbr in that order after deletes, picks
''' and on close. Values pass to and from other forms through shared flags such as PONISTI and
''' PRESLIKAJ and the Dekl/ZDekl presl fields; with PRESLIKAJ set on open, the form acts as a locked
''' picker.
''' </summary>
Public Class frmListaProizvoda
    Dim TConnStr2
    ''' <summary>
    ''' Connection string to the IMELISTMDB database, built in Load from ZDekl settings and passed
    ''' to every fetch, save and RefreshTable call.
    ''' </summary>
    Dim TConnStr3
    ''' <summary>
    ''' SQL texts and their matching table names for the multi-table fetch; slots 1 to 3 hold Roba,
    ''' Normativ and ListTbr, and SpremiDataSet reuses those same slots to save each table.
    ''' </summary>
    Dim StrSQLListe(7) As String
    Dim ImenaTablicaListe(7) As String
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Local data access used for fetching and saving when the web service route is off.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each DataView gets its own CurrencyManager from the form's BindingContext; the Funkcije
    ''' lookups, deletions and dialogs move these managers' Position and then read Current, so each
    ''' view and its manager must stay paired.
    ''' </summary>
    Dim RobaCM As CurrencyManager
    Dim RobaDV As DataView
    Dim ListTbrDV As DataView
    Dim NormativDV As DataView
    Dim ListTbrCM As CurrencyManager
    Dim NormativCM As CurrencyManager
    Dim TekPath
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    Dim ind
    ''' <summary>
    ''' Cleared by Timer2's Elapsed handler and whenever the current grid column changes.
    ''' </summary>
    Private _searchString As String = String.Empty
    Dim sqlGrupaRP, sqlRobUslRP, sqlNormativRP, sqlDEMO_RP
    Dim sqlGrupa, sqlRobUsl, sqlNormativ, sqlDEMO_R
    ''' <summary>
    ''' Sifra codes of the selected grid rows, indexed by each row's position in RobaDV; filled and
    ''' consumed only by the multi-row delete.
    ''' </summary>
    Dim marked() As String

    ''' <summary>
    ''' Closing is blocked while Kontrola finds a blank row or a row without a name; otherwise
    ''' pending changes are saved. A failed save also cancels the close, so the edits stay in memory
    ''' and the user sees the error.
    ''' </summary>
    Private Sub frmListaProizvoda_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Kontrola() = True Then
                e.Cancel = True
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            SpremiDataSet()
        Catch ex As Exception
            e.Cancel = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub frmListaProizvoda_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Timer2.Interval = 2000

            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' In DEMO mode the view is limited to rows with Rb up to 11; the second string holds
            ' the same limit in braced-field syntax.
            If DEMO = True Then
                sqlDEMO_R = " AND Rb<=11"
                sqlDEMO_RP = " AND {Roba.Rb}<=11"

                If UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_R = ""
                sqlDEMO_RP = ""
            End If

            ' Only slots 1 to 3 are filled; the fetch calls below are passed the count 3.
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM Normativ"
            ImenaTablicaListe(2) = "Normativ"
            StrSQLListe(3) = "SELECT * FROM ListTbr"
            ImenaTablicaListe(3) = "ListTbr"

            ' Authent 1 selects Windows integrated login; any other value puts LoginID and
            ' Password into the connection string.
            If ZDekl.Authent = 1 Then
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + _
                "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            Dim ws As New RensaVia.FenmeFen
            Dim crd As Net.NetworkCredential
            ' Both routes merge the three tables into dsRobList; the web route authenticates with
            ' the preset credentials and targets the service at IP_webservisa.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                crd = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crd
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsRobList.Merge(ws.XMLDataSet(3, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsRobList.Merge(DAcc.XMLDataSetLok(3, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            ' Roba is the editable view bound to the grid, sorted by Sifra; btnDodaj and OnAddNew
            ' clear this sort, so the view falls back to table order and a newly added row appears
            ' at the end.
            RobaDV = New DataView
            With RobaDV
                .Table = dsRobList.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With

            RobaCM = DirectCast(Me.BindingContext(RobaDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(RobaDV, "", True)

            ' ListTbr is only read here and is sorted by Tbr; it is the lookup list that maps
            ' tariff numbers to their tax rates.
            ListTbrDV = New DataView
            With ListTbrDV
                .Table = dsRobList.Tables("ListTbr")
                .Sort = "Tbr"
            End With
            ListTbrCM = DirectCast(Me.BindingContext(ListTbrDV), CurrencyManager)

            ' Normativ rows are removed through this view, filtered by SifrNorm, when their
            ' product is deleted.
            NormativDV = New DataView
            With NormativDV
                .Table = dsRobList.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With

            NormativCM = DirectCast(Me.BindingContext(NormativDV), CurrencyManager)

            PostaviTextBox1()  ' ovisi o položaju textbox-a

            ' PONISTI starts as True, so callers see the form as cancelled unless a later action
            ' sets it to False.
            ZDekl.PONISTI = True

            sqlRobUsl = "RobUsl=1"
            sqlNormativ = " AND Normativ=1"
            ' Only rows with RobUsl=1 and Normativ=1 are shown; btnDodaj and OnAddNew give new
            ' rows 1 in both fields, so added rows stay visible.
            RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlDEMO_R

            ' With PRESLIKAJ set, the form opens as a locked picker that chkOmogIzmj can unlock;
            ' otherwise the picker button and check box are hidden.
            If ZDekl.PRESLIKAJ = True Then
                btnNormativ.Enabled = False
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                C1TrueDBGrid1.Splits(0).Locked = True
            Else
                btnPreslikaj.Visible = False
                chkOmogIzmj.Visible = False
            End If

            SrediDugmadImages(Me)

            ' STATDOZV 3 blocks adding here and in btnDodaj, and raises the global TZabrIzmjene
            ' flag.
            If STATDOZV = 3 Then
                btnDodaj.Enabled = False
                TZabrIzmjene = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current grid column so typed search text sits above that column.
    ''' The left edge is the grid's Left, plus the record selector width, plus width+1 for each
    ''' visible column before the current one, minus the split's horizontal scroll. For example,
    ''' visible widths 80 and 120 before column 2, with Left 10, selector 15 and offset 0, give
    ''' 10+15+81+121 = 227.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim Pomak
        Dim i
        Dim PoIl
        Dim Dod
        Dim Lijevo

        Pomak = C1TrueDBGrid1.Col
        Dod = 0
        For i = 0 To Pomak - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns(i).visible = True Then
                PoIl = C1TrueDBGrid1.Splits(0).DisplayColumns(i).datacolumn.datafield
                Dod = Dod + C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width + 1
            End If
        Next
        Lijevo = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + Dod - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = Lijevo
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).Width

    End Sub
    ''' <summary>
    ''' Adjusts locking and the marquee style whenever the current cell moves, then repositions the
    ''' search box.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim Pomak
            Dim Stupac
            Dim zadnji
            Dim zadnjiR

            Pomak = C1TrueDBGrid1.Col
            zadnji = RobaDV.Count
            zadnjiR = C1TrueDBGrid1.Row

            Stupac = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).DataColumn.DataField

            If C1TrueDBGrid1.Splits(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                ' Row equals Count only on the grid's add-new row below the last data row (row 5
                ' of a 5-row view), so Sifra is editable only while a new row is entered and stays
                ' locked on existing rows.
                If zadnjiR = zadnji Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                End If

                If C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            End If


            ' While a new row is being added, the cursor is sent back to column 0.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 0
            End If

            ' TipPoreza is always shown highlighted regardless of locking; KeyPress also swallows
            ' typing in it.
            If Stupac = "TipPoreza" Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If

            ' With an empty view, adding and editing are switched off and the method stops before
            ' the search box is moved.
            If RobaDV.Count = 0 Then
                C1TrueDBGrid1.AllowAddNew = False
                C1TrueDBGrid1.Splits(0).Locked = True
                Exit Sub
            Else
                C1TrueDBGrid1.AllowAddNew = True
            End If


            PostaviTextBox1()

            ' Moving to another column discards the search text, because the incremental search
            ' works on one column.
            If Pomak <> e.LastCol Then
                _searchString = ""
                TextBox1.Text = ""
            End If

            ' A locked split is shown with a gray background, matching chkOmogIzmj.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Appends a blank product row directly to the Roba table and moves the grid to it, with the
    ''' Sifra column unlocked.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            If STATDOZV = 3 Then
                Exit Sub
            End If

            If DEMO = True Then
                ' Adding stops once Count exceeds 10, so in DEMO this button can reach at most 11
                ' rows, which matches the Rb<=11 filter.
                If RobaDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            RobaDV.Sort = ""

            Dim dr As DataRow
            dr = dsRobList.Tables("Roba").NewRow
            ' Sifra starts as a single space; Kontrola and KeyPress trim it, so it still counts as
            ' blank and blocks typing in other columns until a code is entered.
            dr("Sifra") = " "
            dr("Naziv") = ""
            dr("Artikl") = ""
            dr("Jed_mj") = ""
            dr("BarKod") = ""
            dr("PC") = 0
            dr("MPC") = 0
            dr("PCVal") = 0
            dr("Proizvodac") = ""
            dr("Mjera") = 0
            dr("PCsaPDV") = 0
            dr("StopaPDV") = 0
            dr("StopaPPotr") = 0
            dr("MinKol") = 0
            dr("TipPoreza") = "0"
            ' Mjera is assigned twice; the later value, 1, is the one stored.
            dr("Mjera") = 1
            dr("DodanArt") = 2
            dr("Rabat1") = 0
            dr("Rabat2") = 0
            dr("Rabat3") = 0
            dr("Rabat4") = 0
            dr("Rabat5") = 0
            Dim i
            ' TekKol, TekSaldN and TekSaldP for suffixes 1 to 50 all start at 0, so the zero-stock
            ' check in btnBrisi passes for a fresh row.
            For i = 1 To 50
                dr("TekKol" & i.ToString) = 0
                dr("TekSaldN" & i.ToString) = 0
                dr("TekSaldP" & i.ToString) = 0
            Next
            dr("RobUsl") = 1
            dr("FPUpd") = 1
            dr("Normativ") = 1
            ' Rb is computed before the Add, so with 7 visible rows the new row gets 8.
            dr("Rb") = RobaDV.Count + 1
            dsRobList.Tables("Roba").Rows.Add(dr)

            dr.EndEdit()

            Dim pp
            pp = RobaCM.Position
            ' Moves the current position to the end of the unsorted view, where the new row sits.
            RobaCM.Position = RobaDV.Count

            C1TrueDBGrid1.Col = 0
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Splits(0).Locked = False

            PONISTI = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current row, or every selected row, but only when each product's summed stock is
    ''' zero. Matching Normativ rows are deleted along with it, then everything is saved and Roba is
    ''' reloaded.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim i, k

            ' Nothing is deleted while the grid is in the middle of adding a row or when the view
            ' is empty.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If RobaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim nr, Sifra
            Dim RobaDRV As DataRowView
            Dim NormDrv As DataRowView
            Dim TekSifra
            Dim TekNaziv
            Dim Stanje
            Dim Nmz
            Dim rd
            Dim Uk

            ' The position is remembered so the cursor can return near the same place after the
            ' reload.
            nr = C1TrueDBGrid1.BindingContext.Item(RobaDV).Position

            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If

                RobaDRV = RobaCM.Current
                Sifra = RobaDRV("Sifra")

                'provjeri je li stanje jednako nuli, ako nije nemoj dozvoliti brisanje
                Uk = 0
                ' TekKol1 to TekKol50 are summed, skipping nulls, and the total is stored in
                ' TekKolUk. For example, 5, -5 and 48 nulls give 0, which allows the delete, while
                ' 5 and 0 give 5, which blocks it.
                For i = 1 To 50
                    Dim ime
                    ime = "TekKol" & i.ToString
                    If Not IsDBNull(RobaDRV.Item(ime)) Then
                        Uk = Uk + RobaDRV.Item(ime)
                    End If
                Next
                RobaDRV("TekKolUk") = Uk
                RobaDRV.EndEdit()
                If Not IsDBNull(RobaDRV("TekKolUk")) Then
                    If RobaDRV("TekKolUk") <> 0 Then
                        MsgBox("Ne možete izbaciti sa popisa" & Chr(13) & "artikl čije stanje nije na nuli.", , "Nordaza")
                        C1TrueDBGrid1.Focus()
                        Exit Sub
                    End If
                End If
                RobaDRV.Delete()

                ' Quotes in the code are doubled so the filter literal stays valid; O'K becomes
                ' 'O''K'.
                NormativDV.RowFilter = "SifrNorm='" + Replace(Sifra, "'", "''") + "'"
                ' The loop count is fixed at the start; each Delete drops that row out of the
                ' filtered view, so Current moves to the next matching row and the loop runs once
                ' per normative row.
                For rd = 0 To NormativDV.Count - 1
                    NormDrv = NormativCM.Current
                    NormDrv.Delete()
                Next

                If RobaDV.Count = 0 Then
                    C1TrueDBGrid1.Splits(0).Locked = True
                End If

                C1TrueDBGrid1.Focus()
            Else
                If MessageBox.Show("Brišete sve označene retke iz liste?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                ' marked holds one slot per view position, plus a spare; unselected positions are
                ' blanked so only selected rows carry a code.
                ReDim marked(RobaDV.Count + 1)

                For i = 0 To RobaDV.Count
                    marked(i) = ""
                Next

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    For Each k In C1TrueDBGrid1.SelectedRows
                        ' SelectedRows yields view positions, so each selected row's code is
                        ' stored under its own position.
                        Dim dv As DataRowView = RobaDV.Item(k)
                        marked(k) = dv.Item("Sifra")
                    Next
                End If

                ' First pass: every marked product is checked before anything is deleted, so one
                ' nonzero stock aborts the whole batch with no rows removed. Current is read right
                ' after the lookup, which relies on the lookup moving RobaCM to the found row.
                For i = 0 To RobaDV.Count - 1
                    If Funkcije._findRowJedanPoJedan0(marked(i).ToString, "Sifra", RobaCM, RobaDV) > -1 Then
                        UkBrojObrisanih = 0

                        RobaDRV = RobaCM.Current

                        'provjeri je li stanje jednako nuli, ako nije nemoj dozvoliti brisanje
                        Uk = 0
                        For k = 1 To 50
                            Dim ime
                            ime = "TekKol" & k.ToString
                            If Not IsDBNull(RobaDRV.Item(ime)) Then
                                Uk = Uk + RobaDRV.Item(ime)
                            End If
                        Next
                        RobaDRV("TekKolUk") = Uk
                        RobaDRV.EndEdit()

                        If Not IsDBNull(RobaDRV("TekKolUk")) Then
                            Stanje = RobaDRV("TekKolUk")
                        Else
                            Stanje = 0
                        End If

                        If Stanje <> 0 Then
                            Sifra = RobaDRV("Sifra")
                            Nmz = RobaDRV("Naziv")
                            MsgBox(("Ne možete izbaciti sa popisa" & Chr(13) & "artikl čije stanje nije na nuli." & Chr(13) & Chr(13) & "Artikal: ") + Sifra + "- " + Nmz, , "Nordaza")
                            C1TrueDBGrid1.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                ' Second pass deletes each marked code's Normativ rows and then the product
                ' itself; rows are found by code rather than position, so earlier deletions
                ' shifting positions do not matter.
                For i = 0 To RobaDV.Count - 1
                    If Funkcije._findRowJedanPoJedan0(marked(i).ToString, "Sifra", RobaCM, RobaDV) > -1 Then
                        NormativDV.RowFilter = "SifrNorm='" & Replace(marked(i).ToString, "'", "''") & "'"
                        For k = 0 To NormativDV.Count - 1
                            NormDrv = NormativCM.Current
                            NormDrv.Delete()
                        Next

                        UkBrojObrisanih = 0
                        RobaDRV = RobaCM.Current
                        RobaDRV.Delete()
                    End If
                Next
            End If

            ' Saves at once, then reloads Roba so the grid reflects the database.
            SpremiDataSet()

            RefreshTable(dsRobList, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

            ' Moves to the row just above the remembered position.
            RobaCM.Position = nr - 1

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits the grid's pending edit first. Only if dsRobList then has changes does it send Roba,
    ''' Normativ and ListTbr, in that order, through the same route used for loading, and accept all
    ''' changes so they are not sent again. PROMJENA tells callers whether anything was saved.
    ''' </summary>
    Public Sub SpremiDataSet()
        ' Without this, the row still being edited would not count in HasChanges.
        Me.BindingContext(RobaDV).EndCurrentEdit()

        If dsRobList.HasChanges Then
            PROMJENA = True
            Cursor.Current = Cursors.WaitCursor

            Dim ws As New RensaVia.FenmeFen
            Dim crd As Net.NetworkCredential

            If ZDekl.PREKO_WEB_SERVISA = True Then
                crd = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crd
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' On the web route, Roba and Normativ are each accepted right after their own
                ' update.
                ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsRobList, TConnStr3)
                dsRobList.Tables("Roba").AcceptChanges()
                ws.UpdateDst(StrSQLListe(2), IMELISTMDB, "Normativ", dsRobList, TConnStr3)
                dsRobList.Tables("Normativ").AcceptChanges()
                ws.UpdateDst(StrSQLListe(3), IMELISTMDB, "ListTbr", dsRobList, TConnStr3)
            Else
                DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsRobList, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Normativ", dsRobList, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(3), IMELISTMDB, "ListTbr", dsRobList, TConnStr3)
            End If

            dsRobList.AcceptChanges()
        Else
            PROMJENA = False

        End If
    End Sub
    ''' <summary>
    ''' Runs after a cell is committed. It locks Sifra again, marks the row with DodanArt 2, and
    ''' keeps net price, gross price, tax rate, tax type and tariff number consistent, depending on
    ''' which column changed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True

        Dim NoviZap As DataRowView
        NoviZap = RobaCM.Current

        Dim Pomak, Stupac, zadnji, zadnjiReda, iSif, TekStopaPDV, TekPCSaPDV, TekPC
        Dim Tbr, i

        Pomak = C1TrueDBGrid1.Col
        zadnji = RobaDV.Count
        zadnjiReda = C1TrueDBGrid1.Row

        Stupac = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).DataColumn.DataField

        NoviZap("DodanArt") = 2
        TekStopaPDV = NoviZap("StopaPDV")
        TekPCSaPDV = NoviZap("PCsaPDV")
        TekPC = NoviZap("PC")
        Select Case Stupac
            ' A newly entered code resets the row to defaults: unit kom, type 0 with the standard
            ' rate, zero stock, and the tariff matching that rate.
            Case "Sifra"
                Dekl.preslSifra = NoviZap("Sifra")
                NoviZap("Mjera") = 1
                NoviZap("TipPoreza") = "0"
                NoviZap("StopaPDV") = ZDekl.StopaPDV
                NoviZap("Jed_mj") = "kom"
                For i = 1 To 50
                    NoviZap("TekKol" & i.ToString) = 0
                    NoviZap("TekSaldN" & i.ToString) = 0
                    NoviZap("TekSaldP" & i.ToString) = 0
                Next
                ' The tariff is the ListTbr row whose StopaPDV equals the row's rate; with no
                ' match, Tbr falls back to 3.
                iSif = Funkcije._findRowJedanPoJedan0(NoviZap("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)
                If iSif = -1 Then
                    NoviZap("Tbr") = 3
                Else
                    ListTbrCM.Position = iSif
                    Dim dvR As DataRowView
                    Dim drR As DataRow
                    dvR = ListTbrCM.Current
                    drR = dvR.Row
                    Tbr = drR.Item("Tbr")
                    NoviZap("Tbr") = Tbr
                End If

            Case "Pc", "PC"
                ' The gross price is net plus the rate percent; PC 100 at 25 gives 125.
                TekPCSaPDV = TekPC + TekStopaPDV / 100 * TekPC
                NoviZap("PCsaPDV") = TekPCSaPDV
            Case "TipPoreza"

                ' Type 0 takes the standard rate StopaPDV, type 1 takes StopaPDVP and type 3 takes
                ' 0; any other type leaves the rate as it was.
                If NoviZap("TipPoreza") = "0" Then
                    NoviZap("StopaPDV") = ZDekl.StopaPDV
                    TekPCSaPDV = TekPC * (1 + ZDekl.StopaPDV / 100)
                End If

                If NoviZap("TipPoreza") = "1" Then
                    NoviZap("StopaPDV") = ZDekl.StopaPDVP
                    TekPCSaPDV = TekPC * (1 + ZDekl.StopaPDVP / 100)
                End If

                If NoviZap("TipPoreza") = "3" Then
                    NoviZap("StopaPDV") = 0
                    TekPCSaPDV = TekPC
                End If

                ' The gross price actually stored is recomputed here from the row's current rate
                ' and PC, replacing the values worked out just above.
                TekStopaPDV = NoviZap("StopaPDV")
                TekPCSaPDV = NoviZap("PCsaPDV")
                TekPC = NoviZap("PC")
                TekPCSaPDV = TekPC + TekStopaPDV / 100 * TekPC
                NoviZap("PCsaPDV") = TekPCSaPDV

                iSif = Funkcije._findRowJedanPoJedan0(NoviZap("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)
                If iSif = -1 Then
                    NoviZap("Tbr") = 3
                Else
                    ListTbrCM.Position = iSif
                    Dim dvR As DataRowView
                    Dim drR As DataRow
                    dvR = ListTbrCM.Current
                    drR = dvR.Row
                    Tbr = drR.Item("Tbr")
                    NoviZap("Tbr") = Tbr
                End If

            Case "PCsaPDV"
                ' Editing the gross price back-computes the net price; 125 at a rate of 25 gives
                ' 100.
                TekPC = TekPCSaPDV / (1 + TekStopaPDV / 100)
                NoviZap("PC") = TekPC

            Case "StopaPDV"
                TekStopaPDV = NoviZap("StopaPDV")
                TekPC = NoviZap("PC")
                ' Null price or rate is treated as 0, giving a gross price of 0 or equal to PC.
                If IsDBNull(TekPC) Then TekPC = 0
                If IsDBNull(TekStopaPDV) Then TekStopaPDV = 0
                TekPCSaPDV = TekPC + TekStopaPDV / 100 * TekPC
                NoviZap("PCsaPDV") = TekPCSaPDV
            Case "Tbr"
                ' A tariff edit uses the rate and type that BeforeColUpdate looked up for the
                ' typed number, so that handler must run first for the same cell.
                NoviZap("StopaPDV") = Dekl.preslStopaPDV
                NoviZap("TipPoreza") = Dekl.preslTipPoreza
                TekStopaPDV = Dekl.preslStopaPDV
                TekPC = NoviZap("PC")
                If IsDBNull(TekPC) Then TekPC = 0
                TekPCSaPDV = TekPC + TekStopaPDV / 100 * TekPC
                NoviZap("PCsaPDV") = TekPCSaPDV
            Case "MPC"
                ' An MPC edit sets FPUpd to 3 instead of the default 1.
                NoviZap("FPUpd") = 3
        End Select

        NoviZap.EndEdit()

        ' In DEMO, reaching 10 rows switches off the grid's own add-new row.
        If DEMO = True Then
            If RobaDV.Count >= 10 Then
                MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                C1TrueDBGrid1.AllowAddNew = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Validates a cell before it is committed; setting e.Cancel keeps the user in the cell with
    ''' the value uncommitted.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim Pomak = C1TrueDBGrid1.Col
        Dim zadnjiR = C1TrueDBGrid1.Row
        Dim Stupac = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).DataColumn.DataField
        Dim iSif, Tbr

        ' provjera šifre
        If Stupac = "Sifra" Then
            If DEMO = True Then
                If RobaDV.Count >= 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka." & Chr(13) & Chr(13) & "Pritisnite Esc.", , "Nordaza")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            Dim TekSifra

            ' The cell text is checked because the new value has not reached the row yet.
            TekSifra = C1TrueDBGrid1.Columns(Stupac).Text
            If Trim(TekSifra) <> "" Then
                ' KontrolaSifre searches every Roba row for the same code, including rows hidden
                ' by the view filter.
                If KontrolaSifre(TekSifra) = True Then
                    MsgBox("Šifra " + TekSifra + " je već upotrebljena ")

                    e.Cancel = True
                End If
            End If
        End If

        If Stupac = "Tbr" Then
            Dim TxtTbr
            TxtTbr = C1TrueDBGrid1.Columns(Stupac).Text

            If Trim(TxtTbr) <> "" Then

                ' The typed tariff must exist in ListTbr; its rate and the type derived from it
                ' are stored in Dekl for AfterColUpdate to apply.
                iSif = Funkcije._findRowJedanPoJedan0(TxtTbr, "Tbr", ListTbrCM, ListTbrDV)
                If iSif = -1 Then
                    MsgBox("Tarifni broj " + TxtTbr + " se ne nalazi u listi tarifnih broheva.")
                    e.Cancel = True
                Else
                    Dim dvR As DataRowView
                    Dim drR As DataRow
                    ListTbrCM.Position = iSif
                    dvR = ListTbrCM.Current
                    drR = dvR.Row
                    Tbr = drR.Item("Tbr")
                    Dekl.preslStopaPDV = drR.Item("StopaPDV")
                    ' The checks run in order and a later match wins, so a rate equal to both the
                    ' standard rate and 0 ends up as type 3.
                    If Dekl.preslStopaPDV = ZDekl.StopaPDV Then Dekl.preslTipPoreza = "0"
                    If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then Dekl.preslTipPoreza = "1"
                    If Dekl.preslStopaPDV = 0 Then Dekl.preslTipPoreza = "3"
                End If
            End If

        End If

    End Sub
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
    End Sub
    ''' <summary>
    ''' Opens a pick list from the Tbr or Jed_mj cell button. When the dialog returns with PONISTI
    ''' False, the picked values in Dekl are written straight into the current row.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        Dim Pomak = C1TrueDBGrid1.Col
        Dim Stupac = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).DataColumn.DataField
        Dim TekPoz

        TekPoz = RobaCM.Position

        If Stupac = "Tbr" Then
            PRESLIKAJ = True
            Dim set_Tipa As New frmListTBR
            set_Tipa.ShowDialog()
            set_Tipa.Dispose()

            If PONISTI = False Then
                ' The cell text is cleared and editing is ended before the row view is written, so
                ' no pending cell edit remains.
                C1TrueDBGrid1.Columns("Tbr").Text = ""
                C1TrueDBGrid1.EditActive = False

                RefreshTable(dsRobList, "ListTbr", TConnStr3, IMELISTMDB, StrSQLListe(3))

                ' The type defaults to 0 and is then derived from the picked rate with the same
                ' checks as BeforeColUpdate.
                Dekl.preslTipPoreza = "0"
                If Dekl.preslStopaPDV = ZDekl.StopaPDV Then Dekl.preslTipPoreza = "0"
                If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then Dekl.preslTipPoreza = "1"
                If Dekl.preslStopaPDV = 0 Then Dekl.preslTipPoreza = "3"

                Dim dvR As DataRowView
                dvR = RobaCM.Current
                dvR("Tbr") = Dekl.PreslTbr
                dvR("TipPoreza") = Dekl.preslTipPoreza
                dvR("StopaPDV") = Dekl.preslStopaPDV

                Dim Cjena, kol
                Cjena = dvR("PC")
                ' The gross price is computed from PC and the picked rate; 200 at 13 gives 226.
                kol = Cjena + Dekl.preslStopaPDV / 100 * Cjena
                dvR("PCsaPDV") = kol
                dvR.EndEdit()
            End If

        End If
        If Stupac = "Jed_mj" Then
            PRESLIKAJ = True
            Dim set_JedMj As New frmListaJedMj
            set_JedMj.ShowDialog()
            set_JedMj.Dispose()

            If PONISTI = False Then
                C1TrueDBGrid1.Columns("Jed_mj").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dvR As DataRowView
                dvR = RobaCM.Current
                dvR("Jed_mj") = Dekl.PreslJedMj
                dvR.EndEdit()
            End If

        End If


        ' Saves and reloads even when no button was handled or the dialog was cancelled; the
        ' position is restored by index.
        SpremiDataSet()
        RefreshTable(dsRobList, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

        RobaCM.Position = TekPoz
        C1TrueDBGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Up on the first row hands focus to the search box. Delete runs the same handler as the
    ''' delete button, but only while that button is enabled.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        c1keykod = e.KeyValue
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
                TextBox1.Text = ""
            End If
        End If

        If e.KeyCode = Keys.Delete Then
            If btnBrisi.Enabled = True Then
                Me.btnBrisi_Click(sender, e)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Filters typing: TipPoreza and RobUsl accept only Enter, a comma becomes a dot, and every
    ''' column except Sifra rejects keys while the row's code is blank.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim Pomak = C1TrueDBGrid1.Col
        Dim zadnji = RobaDV.Count
        Dim zadnjiR = C1TrueDBGrid1.Row
        Dim Stupac = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).DataColumn.DataField
        Dim dc As C1.Win.C1TrueDBGrid.C1DataColumn
        Dim TekTxt

        If e.KeyChar <> ChrW(Keys.Enter) Then
            If Stupac = "TipPoreza" Then
                e.Handled = True
            End If
        End If

        ' The dot is appended at the end of the text rather than at the caret, and the caret is
        ' moved after it.
        If e.KeyChar = "," Then
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).datacolumn
            TekTxt = dc.Text
            dc.Text = TekTxt + "."
            C1TrueDBGrid1.SelectionStart = Len(dc.Text)
            e.Handled = True
        End If

        If Stupac <> "Sifra" Then
            Dim dv As DataRowView
            dv = RobaCM.Current
            If Trim(dv.Item("Sifra")) = "" Then
                e.Handled = True
            End If
        End If

        If Stupac = "RobUsl" And e.KeyChar <> ChrW(Keys.Enter) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills the row that the grid adds on its own with defaults. Unlike btnDodaj, Sifra and
    ''' TipPoreza start empty and the stock columns are not set here; a later Sifra edit zeroes them
    ''' in AfterColUpdate.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        RobaDV.Sort = ""

        Dim dv As DataRowView
        dv = RobaCM.Current
        dv("Sifra") = ""
        dv("Naziv") = ""
        dv("Artikl") = ""
        dv("Jed_mj") = ""
        dv("BarKod") = ""
        dv("PC") = 0
        dv("MPC") = 0
        dv("PCVal") = 0
        dv("Proizvodac") = ""
        dv("Mjera") = 0
        dv("TipPoreza") = ""
        dv("PCsaPDV") = 0
        dv("StopaPDV") = 0
        dv("StopaPPotr") = 0
        dv("MinKol") = 0
        dv("Rabat1") = 0
        dv("Rabat2") = 0
        dv("Rabat3") = 0
        dv("Rabat4") = 0
        dv("Rabat5") = 0
        dv("RobUsl") = 1
        dv("FPUpd") = 1
        dv("Normativ") = 1
        dv("Rb") = RobaDV.Count + 1

        dv.EndEdit()
    End Sub
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub
    ''' <summary>
    ''' Returns True when TSifra already exists in Roba. It searches a copy of the table through a
    ''' new unfiltered, unsorted view with its own CurrencyManager, so filtered-out rows count and
    ''' RobaCM's position is left alone.
    ''' </summary>
    Public Function KontrolaSifre(ByVal TSifra) As Object
        Dim i
        Dim pomdt As DataTable
        pomdt = dsRobList.Tables("Roba").Copy()

        Dim pomCM As CurrencyManager
        Dim pomDv As DataView
        pomDv = New DataView
        pomDv = New DataView
        pomDv.Table = pomdt
        pomCM = DirectCast(Me.BindingContext(pomDv), CurrencyManager)
        i = Funkcije._findRowJedanPoJedan0(TSifra, "Sifra", pomCM, pomDv)

        If i = -1 Then
            Return False
        Else
            Return True
        End If

    End Function
    Private Sub C1TrueDBGrid1_Sort(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FilterEventArgs) Handles C1TrueDBGrid1.Sort

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        TextBox1.Text = ""
    End Sub
    ''' <summary>
    ''' Incremental search: moves to the row the like-match finds for the typed text in the current
    ''' column. Blank text does nothing, and any error is skipped by On Error Resume Next.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim Pomak
        Pomak = C1TrueDBGrid1.Col
        Dim TekTxt = TextBox1.Text
        Dim Stupac = C1TrueDBGrid1.Splits(0).DisplayColumns(Pomak).DataColumn.DataField

        Dim Zap As Object = -1


        If Trim(TekTxt) = "" Then Exit Sub
        Zap = Funkcije._findRowLike(TekTxt, Stupac, RobaCM)
        If Zap > -1 Then
            RobaCM.Position = Zap
            C1TrueDBGrid1.Row = Zap
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        End If


    End Sub
    ''' <summary>
    ''' Clears the search string once the two-second interval passes and stops the timer.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub
    ''' <summary>
    ''' PONISTI True tells the caller nothing was picked; the close still runs the FormClosing check
    ''' and save.
    ''' </summary>
    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves first so the normative dialog works on stored data, then passes the current product's
    ''' fields to it through Dekl and ZDekl. Afterwards it reloads Roba, finds the product again by
    ''' code and sets GotProizv to 0.
    ''' </summary>
    Private Sub btnNormativ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNormativ.Click
        Dim drR As DataRow

        If RobaDV.Count = 0 Then
            Exit Sub
        End If

        SpremiDataSet()

        Dim dvR As DataRowView

        dvR = RobaCM.Current

        Dim frmTipArtikl As fmTipArtikla

        Dekl.preslSifra = dvR("Sifra")
        Dekl.preslNaziv = dvR("Naziv")
        Dekl.preslArtikl = dvR("Artikl")
        Dekl.preslSpec = dvR("Spec")

        ZDekl.preslRobUsl = dvR("RobUsl")

        ' The blank-code check comes after the fields are copied, so the globals already hold the
        ' blank row's values when it stops.
        If Trim(Dekl.preslSifra) = "" Then
            MsgBox("Niste upisali šifru.")
            Exit Sub
        End If

        If Not IsDBNull(dvR("Normativ")) Then
            ZDekl.preslNormativ = dvR("Normativ")
        Else
            ZDekl.preslNormativ = 0
        End If

        ZDekl.preslSifraNorm = Dekl.preslSifra
        ZDekl.preslNazivNorm = Dekl.preslNaziv

        Dekl.JePROIZVOD = True
        frmTipArtikl = New fmTipArtikla
        frmTipArtikl.ShowDialog()
        frmTipArtikl.Dispose()

        RefreshTable(dsRobList, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

        Dim KOJI
        ' The product is found again by code because the reload can change positions.
        KOJI = Funkcije._findRowJedanPoJedan0(ZDekl.preslSifraNorm, "Sifra", RobaCM, RobaDV)
        RobaCM.Position = KOJI
        dvR = RobaCM.Current
        drR = dvR.Row
        dvR("GotProizv") = 0
        dvR.EndEdit()
    End Sub
    ''' <summary>
    ''' Locks or unlocks editing in picker mode: the buttons, add-new and split locking all follow
    ''' the check box, and the background turns gray when locked and white when editable.
    ''' </summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim Pomak = C1TrueDBGrid1.Col
        Dim Stupac = C1TrueDBGrid1.Columns.Item(Pomak).datafield

        If chkOmogIzmj.Checked = True Then
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(Stupac).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If
            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnNormativ.Enabled = True
            C1TrueDBGrid1.Splits(0, 0).Locked = False


        Else
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnNormativ.Enabled = False
            C1TrueDBGrid1.Splits(0, 0).Locked = True

        End If

        If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
        Else
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.White
        End If
        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Returns the pick to the caller through globals and closes. With no selection,
    ''' TIPPRESLIKAVANJA 1 passes the current row's code and name with quantity 0. With selected
    ''' rows, TIPPRESLIKAVANJA 2 marks them with Oznaka 1, and the close saves those marks if
    ''' Kontrola passes.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        If RobaDV.Count = 0 Then
            Exit Sub
        End If

        Dim k
        If C1TrueDBGrid1.SelectedRows.Count = 0 Then
            'ovo se koristi kod razdvajanja proizvoda u normativu, da bi ovo centriralo
            TIPPRESLIKAVANJA = 1
            PONISTI = False
            preslSifraProizvoda = ""
            preslNazivProizvoda = ""


            Dim dvR As DataRowView
            dvR = RobaCM.Current
            preslSifraProizvoda = dvR("Sifra")
            preslNazivProizvoda = dvR("Naziv")
            preslKolicina = 0

        Else
            'ovo se koristi kod razdvajanja proizvoda u normativu, da bi ovo centriralo
            PONISTI = False
            TIPPRESLIKAVANJA = 2
            Dim drR As DataRow
            ' Every visible row is cleared first, so only the current selection stays marked.
            For Each dvR As DataRowView In RobaDV
                drR = dvR.Row
                drR("Oznaka") = 0
                drR.EndEdit()

            Next

            For Each k In C1TrueDBGrid1.SelectedRows
                Dim dvR As DataRowView
                dvR = RobaDV.Item(k)
                drR = dvR.Row
                drR("Oznaka") = 1
                drR.EndEdit()

            Next
        End If
        Me.Close()

    End Sub
    ''' <summary>
    ''' Returns True and moves to the first visible row that has neither code nor name, or a code
    ''' without a name; returns False when every visible row passes. Only rows in RobaDV are
    ''' checked, so rows hidden by the filter are not validated.
    ''' </summary>
    Private Function Kontrola()
        Kontrola = False

        Dim Sifra
        Dim Naziv
        Dim Pomak
        Dim pomdt As DataTable

        pomdt = dsRobList.Tables("Roba").Copy()
        pomdt.AcceptChanges()

        Dim dv As DataRowView
        Dim dr As DataRow
        Dim RezPretr, Rez

        For Each dv In RobaDV
            dr = dv.Row
            Sifra = dr("Sifra")
            Naziv = dr("Naziv")

            If Trim(Sifra) = "" And Trim(Naziv) = "" Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite red.")
                RezPretr = Funkcije._findRowJedanPoJedan0(Sifra, "Sifra", RobaCM, RobaDV)
                RobaCM.Position = RezPretr
                Kontrola = True
                ' Column 1 is where the user is sent to complete the row.
                C1TrueDBGrid1.Col = 1
                Exit Function
            End If

            If Trim(Sifra) <> "" And Trim(Naziv) = "" Then
                MsgBox("Niste upisali naziv.")
                Rez = Funkcije._findRowJedanPoJedan0(Sifra, "Sifra", RobaCM, RobaDV)
                RobaCM.Position = Rez
                Kontrola = True
                C1TrueDBGrid1.Col = 1

                Exit Function
            End If
        Next
    End Function
End Class
