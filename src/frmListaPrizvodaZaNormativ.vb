Imports C1.Win.C1TrueDBGrid

Public Class frmListaPrizvodaZaNormativ
    ''' <summary>
    ''' TConnStr3 holds the connection string that Load builds. Every load, save and refresh call in
    ''' this form receives it.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' Slots 1 to 3 pair a query with its table name: 1 is Roba, 2 is Normativ and 3 is ListTbr.
    ''' Load passes the count 3 with both arrays. SpremiDataSet and the RefreshTable calls reuse the
    ''' same slot numbers.
    ''' </summary>
    Dim StrSQLListe(7), ImenaTablicaListe(7) As String
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Local data access path, used whenever PREKO_WEB_SERVISA is False, both for the initial load
    ''' and for saving.
    ''' </summary>
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' RobaCM comes from the form's BindingContext for the same view the grid is bound to. Setting
    ''' its Position therefore moves the grid's current row, and the search, delete and validation
    ''' code rely on that.
    ''' </summary>
    Dim RobaCM As CurrencyManager
    Dim RobaDV As DataView
    Dim ListTbrDV As DataView
    Dim NormativDV As DataView
    ''' <summary>
    ''' ListTbrDV and ListTbrCM serve only as a lookup of tariff rows. _findRowJedanPoJedan0
    ''' positions ListTbrCM on a match, and the code then reads Current.
    ''' </summary>
    Dim ListTbrCM As CurrencyManager
    ''' <summary>
    ''' NormativCM is used only to delete the Normativ rows that the SifrNorm filter on NormativDV
    ''' leaves visible.
    ''' </summary>
    Dim NormativCM As CurrencyManager
    Dim TekPath As Object
    Dim dc As C1DisplayColumn
    Dim ind As Object
    ''' <summary>
    ''' Cleared whenever the grid's column changes and when Timer2 elapses.
    ''' </summary>
    Private _searchString As String = String.Empty
    'SQL stringovi
    Dim sqlGrupaRP, sqlRobUslRP, sqlNormativRP, sqlDEMO_RP As Object
    Dim sqlGrupa, sqlRobUsl, sqlNormativ, sqlDEMO_R As Object
    ''' <summary>
    ''' Filled in btnBrisi_Click: indexed by view row number, each slot holds that row's Sifra, or
    ''' an empty string for unselected rows.
    ''' </summary>
    Dim marked() As String

    ''' <summary>
    ''' Kontrola returns True when a visible row has an empty Sifra and Naziv, or a Sifra without a
    ''' Naziv. The close is then cancelled so the user can finish or delete that row. Otherwise
    ''' pending changes are saved. If saving throws, the message is shown and the close goes ahead
    ''' without the save.
    ''' </summary>
    Private Sub frmListaPrizvodaZaNormativ_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Kontrola() = True Then
                e.Cancel = True
                C1TrueDBGrid1.Focus()
            Else
                SpremiDataSet()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmListaPrizvodaZaNormativ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Timer2 raises Elapsed with ElapsedEventArgs, so the interval is in milliseconds: the
            ' type-ahead string would reset after two seconds.
            Timer2.Interval = 2000
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            'PROVJERA DEMO STATUSA
            If DEMO = True Then
                ' In demo mode only rows with Rb up to 11 pass the grid filter.
                sqlDEMO_R = " AND Rb<=11"
                sqlDEMO_RP = " AND {Roba.Rb}<=11"
                If UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_R = ""
                sqlDEMO_RP = ""
            End If
            ' All three tables are loaded whole. The restriction to goods with the Normativ flag
            ' is applied client-side through RobaDV.RowFilter below.
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM Normativ"
            ImenaTablicaListe(2) = "Normativ"
            StrSQLListe(3) = "SELECT * FROM ListTbr"
            ImenaTablicaListe(3) = "ListTbr"

            ' When ZDekl.Authent is 1, integrated Windows security is used. Any other value logs
            ' in with the login and password held in ZDekl.
            If ZDekl.Authent = 1 Then
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccessLayer.DataAccess
            Dim ws As New RensaVia.FenmeFen
            Dim nc As System.Net.NetworkCredential

            ' Both branches return a DataSet whose tables are named from ImenaTablicaListe. The
            ' result is merged into dsRobList, so later code can address Tables("Roba"),
            ' Tables("Normativ") and Tables("ListTbr") whichever path loaded them.
            If PREKO_WEB_SERVISA = True Then
                nc = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsRobList.Merge(ws.XMLDataSet(3, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsRobList.Merge(DAcc.XMLDataSetLok(3, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            ' Sorted by Sifra and fully editable. The grid edits rows through this view, so every
            ' grid change lands in dsRobList.Tables("Roba").
            RobaDV = New DataView
            With RobaDV
                .Table = dsRobList.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = BindingContext(RobaDV)
            C1TrueDBGrid1.SetDataBinding(RobaDV, "", True)

            ListTbrDV = New DataView
            With ListTbrDV
                .Table = dsRobList.Tables("ListTbr")
                .Sort = "Tbr"
            End With
            ListTbrCM = BindingContext(ListTbrDV)

            ' Sorted by Red_br. Only the SifrNorm filter set during deletion narrows it.
            NormativDV = New DataView
            With NormativDV
                .Table = dsRobList.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            NormativCM = BindingContext(NormativDV)


            ' Places TextBox1, the type-ahead search box, over the current column before the user
            ' starts typing.
            PostaviTextBox1()
            ' PONISTI is shared with other forms. True here and in btnIzlaz means nothing was
            ' chosen. btnPreslikaj sets it False before closing, and ButtonClick reads it after
            ' its child dialogs close.
            PONISTI = True

            sqlRobUsl = "RobUsl=1"
            sqlNormativ = " AND Normativ=1"
            ' Only rows with RobUsl=1 and Normativ=1 are listed. In demo mode the filter becomes
            ' "RobUsl=1 AND Normativ=1 AND Rb<=11".
            RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlDEMO_R
            ' The split starts read-only. btnDodaj_Click unlocks it, and deleting the last row
            ' locks it again.
            C1TrueDBGrid1.Splits(0).Locked = True
            SrediDugmadImages(Me)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the widths of the visible columns before the current one, adding 1 per column for the
    ''' grid line. It then adds the grid's Left and the record selector width and subtracts the
    ''' horizontal scroll. Example: columns 0 and 1 visible at 80 and 120 wide, current column 2,
    ''' grid Left 10, selector 17, offset 0 gives x = 81 + 121 = 202 and TextBox1.Left = 229. The
    ''' box takes the current column's width.
    ''' </summary>
    Private Sub PostaviTextBox1()

        Dim ix As Object
        Dim tc As Object = C1TrueDBGrid1.Col
        Dim x, i As Object

        x = 0
        For ix = 0 To tc - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ix).visible = True Then
                i = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ix).datacolumn.datafield
                x = x + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ix).Width + 1
            End If
        Next

        Dim iLeft As Object
        iLeft = (Me.C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + x) - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = iLeft
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(tc).Width

    End Sub

    ''' <summary>
    ''' Sets the cell marquee to show whether the current cell is editable. It keeps the search box
    ''' aligned with the current column. When the column changes, it restarts the type-ahead.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim t_c, t_r, dfld, r As Object
        Try

            t_c = C1TrueDBGrid1.Col
            t_r = RobaDV.Count
            r = C1TrueDBGrid1.Row
            dfld = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(t_c).DataColumn.DataField

            If C1TrueDBGrid1.Splits(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                ' A row index equal to RobaDV.Count is the grid's add-new row past the last data
                ' row. For example, with 5 rows, row 5 is that add-new row. Sifra can be typed
                ' only there, so existing codes cannot be changed in place.
                If r = t_r Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").locked = False
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").locked = True
                End If
                If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(t_c).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
                End If
            End If

            ' While a new row is being added, the cursor is forced back to the first column so the
            ' code is entered first.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 0
            End If

            ' TipPoreza always shows the solid border because KeyPress blocks typing there.
            If dfld = "TipPoreza" Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If

            PostaviTextBox1()

            ' Moving to another column clears the search text, so the next search is matched
            ' against the new column's values.
            If t_c <> e.LastCol Then
                _searchString = ""
                TextBox1.Text = ""
            End If

            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns without change when ZDekl.STATDOZV is 3. In demo mode it refuses once more than 10
    ''' rows are visible.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If


            If DEMO = True Then
                If RobaDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            'PRIVREMENO RJEŠENJE ZA ŠIFRU JER ČE POKUŠAVATI POSTAVITI
            'ŠIFRU 0 I VODITI INSERT KAO UPDATE! :-(
            RobaDV.Sort = ""

            ' Fills every column with a default before adding, including TekKol1 to TekKol50,
            ' TekSaldN1 to TekSaldN50 and TekSaldP1 to TekSaldP50. Mjera is written twice and ends
            ' as 1.
            Dim any_Row As DataRow
            any_Row = dsRobList.Tables("Roba").NewRow()
            any_Row("Sifra") = ""
            any_Row("Naziv") = ""
            any_Row("Artikl") = ""
            any_Row("Jed_mj") = ""
            any_Row("BarKod") = ""
            any_Row("PC") = 0
            any_Row("MPC") = 0
            any_Row("PCVal") = 0
            any_Row("Proizvodac") = ""
            any_Row("Mjera") = 0
            any_Row("PCsaPDV") = 0
            any_Row("StopaPDV") = 0
            any_Row("MinKol") = 0
            any_Row("TipPoreza") = "0"
            any_Row("Mjera") = 1
            any_Row("DodanArt") = 2

            any_Row("Rabat1") = 0
            any_Row("Rabat2") = 0
            any_Row("Rabat3") = 0
            any_Row("Rabat4") = 0
            any_Row("Rabat5") = 0

            Dim i As Object
            For i = 1 To 50
                any_Row("TekKol" & i.ToString) = 0
                any_Row("TekSaldN" & i.ToString) = 0
                any_Row("TekSaldP" & i.ToString) = 0
            Next

            ' RobUsl=1 and Normativ=1 make the new row pass RobaDV.RowFilter, so it appears in the
            ' grid at once.
            any_Row("RobUsl") = 1
            any_Row("FPUpd") = 1
            any_Row("Normativ") = 1
            ' Rb counts only the rows visible through the filter. With 7 rows shown, the new row
            ' gets Rb 8.
            any_Row("Rb") = RobaDV.Count + 1


            dsRobList.Tables("Roba").Rows.Add(any_Row)
            any_Row.EndEdit()

            Dim nPos As Object
            nPos = RobaCM.Position()
            ' With the sort cleared, the new row sits at the end of the view. CurrencyManager
            ' clamps a position past the end to the last row, so this lands on the new row.
            RobaCM.Position = RobaDV.Count

            C1TrueDBGrid1.Col = 0
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
            C1TrueDBGrid1.Focus()
            ' The split and the Sifra column are unlocked and PONISTI is set to False, so the new
            ' row can be typed into.
            C1TrueDBGrid1.Splits(0).Locked = False

            PONISTI = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Has two modes. With no rows selected, it deletes the current row after confirmation. With
    ''' selected rows, it first checks every marked row and only then deletes them all. Each deleted
    ''' Roba row takes its Normativ rows, matched on SifrNorm = Sifra, with it.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim nPos, i, SifRob, TekKol, TekKolUk, Sifra, Naziv, Ix, IX2, NTekKol As Object
            Dim wCurrent1 As DataRowView
            Dim wCurrent2 As DataRowView
            Dim wCurrent3 As DataRowView
            Dim wCurrent4 As DataRowView

            ' Does nothing while the grid is still adding a row or when the view is empty.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If RobaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            nPos = C1TrueDBGrid1.BindingContext(RobaDV).Position

            If C1TrueDBGrid1.SelectedRows.Count() = 0 Then

                If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If

                wCurrent1 = RobaCM.Current
                SifRob = wCurrent1.Item("Sifra")

                ' TekKolUk is recomputed as the sum of the non-null TekKol1 to TekKol50 values and
                ' stored on the row before the check. For example, TekKol1 = 5 and TekKol2 = -5
                ' give 0, so the row may be deleted. Any non-zero total stops the deletion.
                TekKolUk = 0
                For i = 1 To 50
                    TekKol = "TekKol" & i.ToString
                    If Not IsDBNull(wCurrent1.Item(TekKol)) Then
                        TekKolUk = TekKolUk + wCurrent1.Item(TekKol)
                    End If
                Next
                wCurrent1.Item("TekKolUk") = TekKolUk
                wCurrent1.EndEdit()
                If Not IsDBNull(wCurrent1.Item("TekKolUk")) Then
                    If wCurrent1.Item("TekKolUk") <> 0 Then
                        MsgBox("Ne možete izbaciti sa popisa" & Chr(13) & "artikal čije stanje nije na nuli.", , "Nordaza")
                        C1TrueDBGrid1.Focus()
                        Exit Sub
                    End If
                End If

                wCurrent1.Delete()

                ' Single quotes are doubled so the code fits inside the filter literal: a code of
                ' O'K becomes 'O''K'.
                NormativDV.RowFilter = "SifrNorm='" & Replace(Convert.ToString(SifRob), "'", "''") & "'"
                ' Each Delete drops the row out of the filtered view, so NormativCM.Current moves
                ' to the next remaining match. The loop runs once for each match counted at the
                ' start.
                For IX2 = 0 To NormativDV.Count - 1
                    wCurrent2 = NormativCM.Current
                    wCurrent2.Delete()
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
                ' Sized past the row count. Every slot starts as an empty string so that
                ' unselected rows never match a real code.
                ReDim marked(RobaDV.Count + 1)
                For IX2 = 0 To RobaDV.Count
                    marked(IX2) = ""
                Next
                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    ' SelectedRows yields view row indices. Each index stores that row's Sifra so
                    ' the rows can be found again by code once deletions shift the indices.
                    For Each Ix In C1TrueDBGrid1.SelectedRows
                        wCurrent1 = RobaDV(Ix)
                        marked(Ix) = wCurrent1.Item("Sifra")
                    Next
                End If

                ' First pass, validation only. A single marked row with non-zero stock aborts the
                ' whole batch before anything is deleted, and the message names that row's Sifra
                ' and Naziv.
                For Ix = 0 To RobaDV.Count - 1
                    If _findRowJedanPoJedan0(marked(Ix).ToString, "Sifra", RobaCM, RobaDV) > -1 Then
                        UkBrojObrisanih = 0
                        wCurrent2 = RobaCM.Current
                        NTekKol = 0
                        For i = 1 To 50
                            TekKol = "TekKol" & i.ToString
                            If Not IsDBNull(wCurrent2.Item(TekKol)) Then
                                NTekKol = NTekKol + wCurrent2.Item(TekKol)
                            End If
                        Next
                        wCurrent2.Item("TekKolUk") = NTekKol
                        wCurrent2.EndEdit()
                        If Not IsDBNull(wCurrent2.Item("TekKolUk")) Then
                            TekKolUk = wCurrent2.Item("TekKolUk")
                        Else
                            TekKolUk = 0
                        End If
                        If TekKolUk <> 0 Then
                            Sifra = wCurrent2.Item("Sifra")
                            Naziv = wCurrent2.Item("Naziv")
                            MsgBox("Ne možete izbaciti sa popisa" + Chr(13) + "artikal čije stanje nije na nuli." + Chr(13) + Chr(13) + "Artikal: " + Sifra + "- " + Naziv, , "Nordaza")
                            C1TrueDBGrid1.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                ' Second pass. _findRowJedanPoJedan0 positions RobaCM on the row with the marked
                ' code, and its Normativ rows are removed before the Roba row itself.
                For Ix = 0 To RobaDV.Count() - 1
                    If _findRowJedanPoJedan0(marked(Ix).ToString, "Sifra", RobaCM, RobaDV) > -1 Then
                        NormativDV.RowFilter = "SifrNorm='" & Replace(marked(Ix).ToString, "'", "''") & "'"
                        For IX2 = 0 To NormativDV.Count - 1
                            wCurrent3 = NormativCM.Current
                            wCurrent3.Delete()
                        Next
                        UkBrojObrisanih = 0
                        wCurrent4 = RobaCM.Current
                        wCurrent4.Delete()
                    End If
                Next

            End If

            ' Deletions are written to the database at once and Roba is reloaded. The cursor then
            ' goes to the row before the old position: deleting at position 4 leaves it on 3.
            SpremiDataSet()
            RefreshTable(dsRobList, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

            RobaCM.Position = nPos - 1


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the grid's pending edit first, so a half-typed row counts in HasChanges. ZDekl.PROMJENA
    ''' records whether anything was written. Tables are saved in the order Roba, Normativ, ListTbr.
    ''' </summary>
    Sub SpremiDataSet()

        BindingContext.Item(RobaDV).EndCurrentEdit()
        If dsRobList.HasChanges() Then
            ZDekl.PROMJENA = True
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim ws As New RensaVia.FenmeFen
            Dim nc As System.Net.NetworkCredential

            If PREKO_WEB_SERVISA = True Then
                nc = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' On the web-service path, Roba and Normativ are marked accepted right after their
                ' own update calls. The local path relies only on the dataset-wide AcceptChanges
                ' below.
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
            ' Resets all row states so the next HasChanges reports only edits made after this
            ' save.
            dsRobList.AcceptChanges()
        Else
            ZDekl.PROMJENA = False
        End If

    End Sub

    ''' <summary>
    ''' Runs after a cell is committed and keeps the dependent columns consistent. It relocks Sifra,
    ''' so a code can be typed only once, on the add-new row. It also marks the row with DodanArt=2
    ''' and then, depending on the edited column, recalculates prices, the tax rate or the tariff.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Dim wCurrent As DataRowView
        Dim i, r, StopaPDV, PCsaPDV, PC, NewPC As Object
        Dim TrenutnaTbr, nTbr As Object
        Dim nnRows As DataRow
        Dim nnCurrent As DataRowView

        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True

        wCurrent = RobaCM.Current
        r = C1TrueDBGrid1.Row
        i = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(C1TrueDBGrid1.Col).DataColumn.DataField
        wCurrent.Item("DodanArt") = 2

        StopaPDV = wCurrent.Item("StopaPDV")
        PCsaPDV = wCurrent.Item("PCsaPDV")
        PC = wCurrent.Item("PC")

        Select Case i
            Case "Sifra", "Artikl", "Naziv"
                preslSifra = wCurrent.Item("Sifra")
                ' Defaults are applied only to a row not yet saved. The tax rate comes from
                ' ZDekl.StopaPDV, and Tbr is taken from the ListTbr row with that rate, falling
                ' back to 3 when none matches.
                If wCurrent.Row.RowState = DataRowState.Added Then


                wCurrent.Item("Mjera") = 1
                wCurrent.Item("TipPoreza") = "0"
                wCurrent.Item("StopaPDV") = ZDekl.StopaPDV
                wCurrent.Item("Jed_mj") = "kom"

                Dim ii As Object
                For ii = 1 To 50
                    wCurrent.Item("TekKol" & ii.ToString) = 0
                    wCurrent.Item("TekSaldN" & ii.ToString) = 0
                    wCurrent.Item("TekSaldP" & ii.ToString) = 0
                Next

                'Default tarifni broj uzima se iz postavki firme!
                Dim np As Object
                np = _findRowJedanPoJedan0(wCurrent.Item("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)
                If np = -1 Then
                    wCurrent.Item("Tbr") = 3
                Else
                    ListTbrCM.Position = np
                    Dim oDRV As DataRowView
                    Dim oDRw As DataRow
                    Dim tb As Object
                    oDRV = ListTbrCM.Current
                    oDRw = oDRV.Row
                    tb = oDRw.Item("Tbr")
                    wCurrent.Item("Tbr") = tb
                End If
                End If

            Case "Pc", "PC"
                ' Price with tax = PC × (1 + rate/100). PC 100 at StopaPDV 25 gives 125.
                NewPC = PC + (((StopaPDV / 100) * PC))
                wCurrent.Item("PCsaPDV") = NewPC

            ' TipPoreza "0" takes the company rate, "1" takes ZDekl.StopaPDVP and "3" takes zero;
            ' any other value keeps the current rate. The gross price and Tbr are then recomputed
            ' from the row's final rate.
            Case "TipPoreza"
                If wCurrent.Item("TipPoreza") = "0" Then
                    wCurrent.Item("StopaPDV") = ZDekl.StopaPDV
                    NewPC = PC * (1 + (ZDekl.StopaPDV / 100))
                End If

                If wCurrent.Item("TipPoreza") = "1" Then
                    wCurrent.Item("StopaPDV") = ZDekl.StopaPDVP
                    NewPC = PC * (1 + (ZDekl.StopaPDVP / 100))
                End If

                If wCurrent.Item("TipPoreza") = "3" Then
                    wCurrent.Item("StopaPDV") = 0
                    NewPC = PC
                End If

                StopaPDV = wCurrent.Item("StopaPDV")
                PCsaPDV = wCurrent.Item("PCsaPDV")
                PC = wCurrent.Item("PC")

                NewPC = PC + (((StopaPDV / 100) * PC))
                wCurrent.Item("PCsaPDV") = NewPC
                Dim nnr As Object
                nnr = _findRowJedanPoJedan0(wCurrent.Item("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)

                If nnr = -1 Then
                    wCurrent.Item("Tbr") = 3
                Else
                    ListTbrCM.Position = nnr
                    Dim oDRV As DataRowView
                    Dim oDRw As DataRow
                    Dim tb As Object
                    oDRV = ListTbrCM.Current
                    oDRw = oDRV.Row
                    tb = oDRw.Item("Tbr")
                    wCurrent.Item("Tbr") = tb
                End If

            Case "PCsaPDV"
                ' The reverse of the PC case: PCsaPDV 125 at StopaPDV 25 gives PC 125 / 1.25 =
                ' 100.
                NewPC = PCsaPDV / (1 + (StopaPDV / 100))
                wCurrent.Item("PC") = NewPC

            ' A null price or rate counts as 0 here, so PCsaPDV becomes 0 rather than failing.
            Case "StopaPDV"
                StopaPDV = wCurrent.Item("StopaPDV")
                PC = wCurrent.Item("PC")
                If IsDBNull(PC) Then PC = 0
                If IsDBNull(StopaPDV) Then StopaPDV = 0
                NewPC = PC + (((StopaPDV / 100) * PC))
                wCurrent.Item("PCsaPDV") = NewPC

            ' Uses preslStopaPDV and preslTipPoreza, which BeforeColUpdate set from the chosen
            ' tariff row for this same edit. It therefore depends on BeforeColUpdate running
            ' first.
            Case "Tbr"
                wCurrent.Item("StopaPDV") = preslStopaPDV
                wCurrent.Item("TipPoreza") = preslTipPoreza
                StopaPDV = preslStopaPDV
                PC = wCurrent.Item("PC")
                If IsDBNull(PC) Then PC = 0
                NewPC = PC + (((StopaPDV / 100) * PC))
                wCurrent.Item("PCsaPDV") = NewPC

            Case "MPC"
                ' Editing MPC sets FPUpd to 3. New rows start with FPUpd 1.
                wCurrent.Item("FPUpd") = 3
        End Select

        wCurrent.EndEdit()

        If DEMO = True Then
            If RobaDV.Count >= 10 Then
                MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates a cell before the grid commits it. Cancelling keeps the user in the cell with the
    ''' rejected value.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim t_c, data_c, nPros, tb As Object
        t_c = C1TrueDBGrid1.Col
        data_c = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(t_c).DataColumn.DataField

        'PROVJERA KORISTENJA ŠIFRE!
        If data_c = "Sifra" Then

            If DEMO = True Then
                If RobaDV.Count >= 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka." & Chr(13) & Chr(13) & "Pritisnite Esc.", , "Nordaza")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' KontrolaSifre searches all loaded Roba rows, including those hidden by the
            ' RobUsl/Normativ filter, so a code used by any loaded item is rejected.
            Dim vr As Object
            vr = C1TrueDBGrid1.Columns.Item(data_c).Text

            If Trim(vr) <> "" Then
                If KontrolaSifre(vr) = True Then
                    MsgBox("Šifra " + vr + " je već upotrebljena ")
                    e.Cancel = True
                End If
            End If
        End If

        If data_c = "Tbr" Then
            Dim vr As Object
            vr = C1TrueDBGrid1.Columns.Item(data_c).Text

            If Trim(vr) <> "" Then
                ' The tariff must exist in ListTbr. On a match, its StopaPDV and a derived
                ' TipPoreza are stashed for AfterColUpdate.
                nPros = _findRowJedanPoJedan0(vr, "Tbr", ListTbrCM, ListTbrDV)

                If nPros = -1 Then
                    MsgBox("Tarifni broj " + vr + " se ne nalazi u listi tarifnih broheva.")
                    e.Cancel = True
                Else
                    ListTbrCM.Position = nPros
                    Dim oDRV As DataRowView
                    Dim oDRw As DataRow
                    oDRV = ListTbrCM.Current
                    oDRw = oDRV.Row
                    tb = oDRw.Item("Tbr")

                    preslStopaPDV = oDRw.Item("StopaPDV")

                    ' Checked in order, so a later match wins: if the company rate were 0, the
                    ' result would be "3". When the rate matches none of the three, preslTipPoreza
                    ' keeps its previous value.
                    If preslStopaPDV = ZDekl.StopaPDV Then
                        preslTipPoreza = "0"
                    End If

                    If preslStopaPDV = ZDekl.StopaPDVP Then
                        preslTipPoreza = "1"
                    End If

                    If preslStopaPDV = 0 Then
                        preslTipPoreza = "3"
                    End If

                End If

            End If
        End If

    End Sub

    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert

    End Sub

    ''' <summary>
    ''' Opens a picker for the Tbr or Jed_mj column with ZDekl.PRESLIKAJ set. The picker reports a
    ''' choice through PONISTI = False and the shared PreslTbr, preslStopaPDV or PreslJedMj values.
    ''' Whatever was clicked, the form then saves, reloads Roba and restores the row position.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        Dim t_c, data_c, nnPos As Object
        t_c = C1TrueDBGrid1.Col
        data_c = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(t_c).DataColumn.DataField
        nnPos = RobaCM.Position

        If data_c = "Tbr" Then
            ZDekl.PRESLIKAJ = True
            Dim objZoom As New frmListTBR
            objZoom.ShowDialog()
            objZoom.Dispose()
            If PONISTI = False Then
                ' Clearing the cell text and ending the edit keeps the grid's editor from writing
                ' over the values set directly on the row below.
                C1TrueDBGrid1.Columns.Item("Tbr").Text = ""
                C1TrueDBGrid1.EditActive = False
                ' ListTbr is reloaded after the dialog closes, so later tariff lookups use the
                ' table as it now stands in the database.
                Funkcije.RefreshTable(dsRobList, "ListTbr", TConnStr3, IMELISTMDB, StrSQLListe(3))


                ' TipPoreza defaults to "0" when the chosen rate matches neither company rate nor
                ' 0.
                preslTipPoreza = "0"

                If preslStopaPDV = ZDekl.StopaPDV Then
                    preslTipPoreza = "0"
                End If

                If preslStopaPDV = ZDekl.StopaPDVP Then
                    preslTipPoreza = "1"
                End If

                If preslStopaPDV = 0 Then
                    preslTipPoreza = "3"
                End If

                Dim wCurrent As DataRowView
                Dim tr, trn As Object
                wCurrent = RobaCM.Current
                wCurrent.Item("Tbr") = PreslTbr
                wCurrent.Item("TipPoreza") = preslTipPoreza
                wCurrent.Item("StopaPDV") = preslStopaPDV
                tr = wCurrent.Item("PC")
                ' The gross price is recomputed with the chosen rate, following the same formula
                ' as AfterColUpdate.
                trn = tr + (((preslStopaPDV / 100) * tr))
                wCurrent.Item("PCsaPDV") = trn
                wCurrent.EndEdit()
            End If

        End If


        If data_c = "Jed_mj" Then
            ZDekl.PRESLIKAJ = True
            Dim objZoom As New frmListaJedMj
            objZoom.ShowDialog()
            objZoom.Dispose()
            If PONISTI = False Then
                C1TrueDBGrid1.Columns.Item("Jed_mj").Text = ""
                C1TrueDBGrid1.EditActive = False
                Dim wCurrent As DataRowView
                wCurrent = RobaCM.Current
                wCurrent.Item("Jed_mj") = PreslJedMj
                wCurrent.EndEdit()
            End If
        End If

        SpremiDataSet()
        Funkcije.RefreshTable(dsRobList, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

        RobaCM.Position = nnPos

        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Stores the raw key value in ZDekl.c1keykod. Pressing Up on the first row moves to the search
    ''' box.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ZDekl.c1keykod = e.KeyValue

        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
                TextBox1.Text = ""

            End If
        End If

    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim t_c, r, t_r, c As Object
        t_c = C1TrueDBGrid1.Col
        t_r = RobaDV.Count
        r = C1TrueDBGrid1.Row
        Dim dc As C1DataColumn
        c = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(t_c).DataColumn.DataField
        Dim wCurrent As DataRowView

        ' TipPoreza accepts only Enter. Its value is changed through the tariff, and
        ' AfterColUpdate keeps the two in step.
        If e.KeyChar <> ChrW(Keys.Enter) Then
            If c = "TipPoreza" Then
                e.Handled = True
            End If
        End If

        ' A comma is turned into a decimal point appended at the end of the cell text, and the
        ' caret moves to the end. "12" followed by "," becomes "12.".
        If e.KeyChar = ","c Then
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn
            Dim Temp As Object
            Temp = dc.Text
            dc.Text = Temp + "."
            C1TrueDBGrid1.SelectionStart = Len(dc.Text)
            e.Handled = True
        End If

        ' Typing in any other column is blocked while the row's Sifra is blank, so the code must
        ' be entered first.
        If c <> "Sifra" Then
            wCurrent = RobaCM.Current
            If Trim(wCurrent.Item("Sifra")) = "" Then
                e.Handled = True
            End If
        End If

        If c = "RobUsl" And e.KeyChar <> ChrW(Keys.Enter) Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Fills defaults when the grid's own add-new row is used. Unlike btnDodaj_Click, it leaves
    ''' TipPoreza empty, sets Mjera to 0 and does not touch the TekKol columns. The sort is cleared
    ''' so the row stays at the end.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        RobaDV.Sort = ""
        Dim wCurrent As DataRowView
        wCurrent = RobaCM.Current
        wCurrent.Item("Sifra") = ""
        wCurrent.Item("Naziv") = ""
        wCurrent.Item("Artikl") = ""
        wCurrent.Item("Jed_mj") = ""
        wCurrent.Item("BarKod") = ""
        wCurrent.Item("PC") = 0
        wCurrent.Item("MPC") = 0
        wCurrent.Item("PCVal") = 0
        wCurrent.Item("Proizvodac") = ""
        wCurrent.Item("Mjera") = 0
        wCurrent.Item("TipPoreza") = ""
        wCurrent.Item("PCsaPDV") = 0
        wCurrent.Item("StopaPDV") = 0
        wCurrent.Item("MinKol") = 0
        wCurrent.Item("Rabat1") = 0
        wCurrent.Item("Rabat2") = 0
        wCurrent.Item("Rabat3") = 0
        wCurrent.Item("Rabat4") = 0
        wCurrent.Item("Rabat5") = 0
        wCurrent.Item("RobUsl") = 1
        wCurrent.Item("FPUpd") = 1
        wCurrent.Item("Normativ") = 1
        wCurrent.Item("Rb") = RobaDV.Count + 1
        wCurrent.EndEdit()

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Searches a copy of the Roba table so the lookup never moves RobaCM or the grid. The new view
    ''' has no filter, so every loaded row is checked. Returns True when TSifra is found, meaning
    ''' the code is taken.
    ''' </summary>
    Function KontrolaSifre(ByVal TSifra As Object)
        'Zabrana dodavanja istih šifara
        Dim TDsRobList As DataTable
        Dim TRobaDV As DataView
        Dim TRobaCM As CurrencyManager
        Dim i As Object


        TDsRobList = dsRobList.Tables("Roba").Copy

        TRobaDV = New DataView
        TRobaDV = New DataView
        With TRobaDV
            .Table = TDsRobList
        End With
        TRobaCM = BindingContext(TRobaDV)

        i = _findRowJedanPoJedan0(TSifra, "Sifra", TRobaCM, TRobaDV)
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
    ''' Type-ahead search in the current column: _findRowLike returns a row index in RobaCM's list,
    ''' or -1. A match moves both the currency manager and the grid row. Errors are ignored, so a
    ''' bad match simply leaves the position unchanged.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim pos, xc, SearchStr, nPos As Object
        xc = C1TrueDBGrid1.Col
        SearchStr = TextBox1.Text
        pos = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(xc).DataColumn.DataField

        If Trim(SearchStr) <> "" Then
            nPos = -1
            nPos = _findRowLike(SearchStr, pos, RobaCM)

            If nPos > -1 Then
                RobaCM.Position = nPos
                C1TrueDBGrid1.Row = nPos
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
            End If
        End If

    End Sub

    ''' <summary>
    ''' One-shot: it clears the type-ahead string and disables itself.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' PONISTI = True tells the calling form nothing was chosen. Close still runs the FormClosing
    ''' check and save.
    ''' </summary>
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = True
        Close()
    End Sub

    ''' <summary>
    ''' Saves first so the child form sees the current data. It then copies the current row's fields
    ''' into the shared presl variables, setting Normativ to 0 when it is null, and opens
    ''' fmTipArtikla modally with JePROIZVOD set.
    ''' </summary>
    Private Sub btnNormativ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If RobaDV.Count = 0 Then
            Exit Sub
        Else
            SpremiDataSet()
            Dim wCurrent As DataRowView
            wCurrent = RobaCM.Current
            preslSifra = wCurrent.Item("Sifra")
            preslNaziv = wCurrent.Item("Naziv")
            preslArtikl = wCurrent.Item("Artikl")
            preslSpec = wCurrent.Item("Spec")
            preslRobUsl = wCurrent.Item("RobUsl")

            If Not IsDBNull(wCurrent.Item("Normativ")) Then
                preslNormativ = wCurrent.Item("Normativ")
            Else
                preslNormativ = 0
            End If

            preslSifraNorm = preslSifra
            preslNazivNorm = preslNaziv
            JePROIZVOD = True
            Dim objZoom As New fmTipArtikla
            objZoom.ShowDialog()
            objZoom.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Hands the current row's Sifra and Naziv back through the shared Kopiraj variables with
    ''' quantity 0. It clears the other product fields, sets PONISTI False and closes, so the
    ''' closing check and save still run.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        If RobaDV.Count = 0 Then
            Exit Sub
        Else
            PONISTI = False
            preslSifraProizvoda = ""
            preslNazivProizvoda = ""

            Dim wCurrent As DataRowView
            wCurrent = RobaCM.Current
            preslSifraProizvodaKopiraj = wCurrent.Item("Sifra")
            preslNazivProizvodaKopiraj = wCurrent.Item("Naziv")
            preslKolicina = 0
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Walks the visible rows in view order and stops at the first row with a blank Sifra and
    ''' Naziv, or with a Sifra but no Naziv. It moves RobaCM onto that row by its code, selects
    ''' column 1 and returns True. If no row fails, or the view is empty, it returns False.
    ''' </summary>
    Private Function Kontrola()

        Dim ss, nn As Object
        Kontrola = False
        Dim TempA As DataTable

        TempA = dsRobList.Tables("Roba").Copy
        TempA.AcceptChanges()

        Dim wRed As DataRow
        Dim ra As Collections.IEnumerator = RobaDV.GetEnumerator
        Dim wCurrent As DataRowView

        While ra.MoveNext
            wCurrent = CType(ra.Current, DataRowView)
            wRed = wCurrent.Row
            ss = wRed("Sifra")
            nn = wRed("Naziv")

            If Trim(ss) = "" And Trim(nn) = "" Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite red.")
                _findRowJedanPoJedan0(ss, "Sifra", RobaCM, RobaDV)
                Kontrola = True
                C1TrueDBGrid1.Col = 1
                Exit While
            End If

            If Trim(ss) <> "" And Trim(nn) = "" Then
                MsgBox("Niste upisali naziv.")
                _findRowJedanPoJedan0(ss, "Sifra", RobaCM, RobaDV)
                Kontrola = True
                C1TrueDBGrid1.Col = 1
                Exit While
            End If
        End While
    End Function


End Class
