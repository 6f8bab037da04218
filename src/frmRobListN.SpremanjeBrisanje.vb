' Deletes goods rows from the grid-bound list and saves the whole list dataset. SpremiDataSet
' first commits any pending edits in the bound currency managers. When the dataset has changes, it
' writes seven tables in a fixed order, either through a web service or through a local
' data-access call. It sets PROMJENA to report whether the save went through. btnBrisi_Click
' deletes either the current row or the selected rows, refusing when stock quantities are not
' zero, and also deletes the matching Normativ rows. It then calls SpremiDataSet and reloads Roba
' only when PROMJENA is True.
Option Strict Off
Option Explicit On

Imports Proizvodnja.Funkcije
Imports C1.Win.C1TrueDBGrid
Imports System.Net

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form
#Region "Deklaracije"


#End Region

    ''' <summary>
    ''' PROMJENA ends True only when the dataset had changes and every table update returned without
    ''' throwing.
    ''' </summary>
    Sub SpremiDataSet()
        Dim f As New frmStatus()
        Try
            f.Show("Snimam ..." & vbCr & "Pričekajte... ")

            Dim DataView1 As DataView
            DataView1 = New DataView
            DataView1.Table = dsRobList.Tables("Roba")

            ' Edits still open in the grid must be committed first, or HasChanges below would miss
            ' a row the user is typing.
            If RobaCM IsNot Nothing Then RobaCM.EndCurrentEdit()
            Me.BindingContext(dsRobList.Tables("Postava")).EndCurrentEdit()
            Me.BindingContext(dsRobList.Tables("Dummy")).EndCurrentEdit()
            If ListUslCM IsNot Nothing Then ListUslCM.EndCurrentEdit()


            If dsRobList.HasChanges Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim mWebServis As New RensaVia.FenmeFen

                ' On the web-service path each table's changes are accepted right after its
                ' upload, so a failure partway leaves earlier tables marked unchanged while later
                ' ones keep their pending changes.
                If PREKO_WEB_SERVISA = True Then
                    Dim c As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    mWebServis.PreAuthenticate = True
                    mWebServis.Credentials = c
                    mWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' StrSQLListe(1) to StrSQLListe(7) pair with the table names in this exact
                    ' order, on both paths.
                    mWebServis.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsRobList, TConnStr3)
                    dsRobList.Tables("Roba").AcceptChanges()
                    mWebServis.UpdateDst(StrSQLListe(2), IMELISTMDB, "Postava", dsRobList, TConnStr3)
                    dsRobList.Tables("Postava").AcceptChanges()
                    mWebServis.UpdateDst(StrSQLListe(3), IMELISTMDB, "Dummy", dsRobList, TConnStr3)
                    dsRobList.Tables("Dummy").AcceptChanges()
                    mWebServis.UpdateDst(StrSQLListe(4), IMELISTMDB, "ListGrp", dsRobList, TConnStr3)
                    dsRobList.Tables("ListGrp").AcceptChanges()
                    mWebServis.UpdateDst(StrSQLListe(5), IMELISTMDB, "ListUsl", dsRobList, TConnStr3)
                    dsRobList.Tables("ListUsl").AcceptChanges()
                    mWebServis.UpdateDst(StrSQLListe(6), IMELISTMDB, "ListTbr", dsRobList, TConnStr3)
                    dsRobList.Tables("ListTbr").AcceptChanges()
                    mWebServis.UpdateDst(StrSQLListe(7), IMELISTMDB, "Normativ", dsRobList, TConnStr3)

                Else

                    ' The local path accepts nothing per table; changes are accepted only at the
                    ' end, once all seven calls have returned.
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsRobList, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Postava", dsRobList, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(3), IMELISTMDB, "Dummy", dsRobList, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(4), IMELISTMDB, "ListGrp", dsRobList, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(5), IMELISTMDB, "ListUsl", dsRobList, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(6), IMELISTMDB, "ListTbr", dsRobList, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(7), IMELISTMDB, "Normativ", dsRobList, TConnStr3)
                End If


                dsRobList.AcceptChanges()
            Else
                PROMJENA = False
            End If

        Catch exc As Exception
            PROMJENA = False
            MessageBox.Show(exc.Message)
        Finally
            ' Runs on success and on failure alike, so the status form always closes and the wait
            ' cursor is always reset.
            f.Close()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try

            ' A row still being added in the grid is not deleted; focus simply returns to the
            ' grid.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If RobaDV.Count = 0 Then

                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim Row
            Dim CurrRowIndex
            ' The position is kept so that the cursor can be placed one row above it after the
            ' save.
            Row = C1TrueDBGrid1.BindingContext(RobaDV).Position

            ' With no selected rows, only the current row of RobaCM is deleted, after the user
            ' confirms.
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then

                If MessageBox.Show("Briši redak?" & vbCr & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

                Dim RobaDRV As DataRowView = CType(RobaCM.Current, DataRowView)
                Dim Sifra
                Sifra = RobaDRV.Item("Sifra")
                Dim strEnegrKolicina
                Dim UkKolicina As Object = 0
                Dim i
                ' TekKol1 to TekKol50 are summed into TekKolUk, with DBNull columns skipped; for
                ' example 5, -5 and 48 nulls give 0, which allows the delete.
                For i = 1 To 50
                    strEnegrKolicina = "TekKol" & i.ToString
                    If Not (IsDBNull(RobaDRV.Item(strEnegrKolicina))) Then UkKolicina = UkKolicina + RobaDRV.Item(strEnegrKolicina)
                Next
                RobaDRV.Item("TekKolUk") = UkKolicina
                RobaDRV.EndEdit()

                ' The stock check applies only to rows with a non-blank Sifra; such a row is
                ' refused when its total is anything but 0, negative totals included.
                If Not IsDBNull(Sifra) AndAlso Trim(Sifra) <> "" Then
                    If Not IsDBNull(RobaDRV.Item("TekKolUk")) Then
                        If RobaDRV.Item("TekKolUk") <> 0 Then
                            MsgBox("Ne možete izbaciti sa popisa" & vbCr & "artikl čije stanje nije na nuli.", MsgBoxStyle.OkOnly, "Nordaza")
                            C1TrueDBGrid1.Focus()
                            Exit Sub
                        End If
                    End If
                End If


                RobaDRV.Delete()

                ' Single quotes in the code are doubled for the filter expression, so O'K becomes
                ' 'O''K'.
                NormativDV.RowFilter = "SifrNorm='" + Replace(Sifra & "", "'", "''") + "'"

                Dim NormativDRV As DataRowView
                Dim I1 As Long
                ' The loop bound is fixed when the loop starts, so it deletes the view's current
                ' row as many times as the filter matched at that moment.
                For I1 = 0 To NormativDV.Count - 1
                    NormativDRV = CType(NormativCM.Current, DataRowView)
                    NormativDRV.Delete()
                Next

                ' When the list is empty, the split is locked so the grid cannot be edited.
                If RobaDV.Count = 0 Then C1TrueDBGrid1.Splits(0).Locked = True

                C1TrueDBGrid1.Focus()

            Else

                ' A blank Sifra on the last row means an unfinished new row, and the batch delete
                ' stops there.
                Dim RobaDRVZadnji As DataRowView = RobaDV(RobaDV.Count - 1)
                Dim Sifra
                Sifra = RobaDRVZadnji.Item("Sifra")


                If Trim(Sifra & "") = "" Then MsgBox("Dodali ste prazan redak." & vbCr & "Upišite podatke ili obrišite  redak.") : Exit Sub

                If MessageBox.Show("Brišete sve označene retke iz liste?" & vbCr & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then C1TrueDBGrid1.Focus() : Exit Sub

                ' Every slot starts with the same fixed string, and only the positions of selected
                ' rows are then overwritten with their Sifra; the array has two spare slots beyond
                ' the view's count.
                ReDim marked(RobaDV.Count + 1)

                Dim i As Long
                For i = 0 To RobaDV.Count
                    marked(i) = "-89748"
                Next

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then

                    Dim SelectedRowsBm As Long
                    For Each SelectedRowsBm In C1TrueDBGrid1.SelectedRows

                        Dim RobaDRV_Sel As DataRowView = RobaDV(SelectedRowsBm)

                        marked(SelectedRowsBm) = RobaDRV_Sel.Item("Sifra")

                        CurrRowIndex = SelectedRowsBm

                    Next

                End If

                ' DataView.Find searches on the sort key, so the view is sorted by Sifra unless
                ' SPECSORTLA is non-zero, and the old sort is restored afterwards.
                Dim stariSort As Object = RobaDV.Sort


                If SPECSORTLA = 0 Then
                    RobaDV.Sort = "Sifra"
                End If
                Dim i0 As Long

                ' The first pass only validates the rows, so a single row with stock aborts the
                ' whole batch before anything is deleted.
                For i0 = 0 To RobaDV.Count - 1

                    If RobaDV.Find(marked(i0).ToString) > -1 Then

                        UkBrojObrisanih = 0

                        Dim RobaDRV As DataRowView = RobaDV(RobaDV.Find(marked(i0).ToString))

                        Dim strEnegrKolicina, UkKolicina, KolNaSkl, KolNaSklFin
                        UkKolicina = 0
                        KolNaSkl = 0
                        Dim i1
                        For i1 = 1 To 50
                            strEnegrKolicina = "TekKol" & i1.ToString
                            If Not (IsDBNull(RobaDRV.Item(strEnegrKolicina))) Then
                                KolNaSkl = RobaDRV.Item(strEnegrKolicina)
                            Else
                                KolNaSkl = 0
                            End If
                            UkKolicina = UkKolicina + KolNaSkl
                        Next
                        RobaDRV.Item("TekKolUk") = UkKolicina
                        RobaDRV.EndEdit()
                        If Not (IsDBNull(RobaDRV.Item("TekKolUk"))) Then
                            KolNaSklFin = RobaDRV.Item("TekKolUk")
                        Else
                            KolNaSklFin = 0
                        End If

                        ' Here only a positive total blocks the delete, unlike the single-row
                        ' branch, which also blocks on negative totals.
                        If KolNaSklFin > 0 Then
                            Dim Naziv
                            Sifra = RobaDRV.Item("Sifra")
                            Naziv = RobaDRV.Item("Naziv")
                            MsgBox("Ne možete izbaciti sa popisa" + vbCr + "artikl čije stanje nije na nuli." + vbCr + vbCr + _
                            "Artikal: " + Sifra + "- " + Naziv, MsgBoxStyle.OkOnly, "Nordaza")

                            C1TrueDBGrid1.Focus()

                            Exit Sub

                        End If



                    End If

                Next

                RobaDV.Sort = stariSort

                ' The view is sorted again for the second pass, which does the actual deletions.
                stariSort = RobaDV.Sort

                If SPECSORTLA = 0 Then
                    RobaDV.Sort = "Sifra"
                End If
                Dim i00 As Long
                For i00 = 0 To RobaDV.Count - 1

                    If RobaDV.Find(marked(i00).ToString) > -1 Then

                        ' The Normativ rows for each marked code are removed before its Roba row,
                        ' using the same quoting as in the single-row branch.
                        NormativDV.RowFilter = "SifrNorm='" & Replace(marked(i00).ToString, "'", "''") & "'"
                        Dim i01 As Long
                        For i01 = 0 To NormativDV.Count - 1
                            Dim NormativDRV As DataRowView = CType(NormativCM.Current, DataRowView)
                            NormativDRV.Delete()
                        Next


                        UkBrojObrisanih = 0

                        Dim RobaDRV As DataRowView = RobaDV(RobaDV.Find(marked(i00).ToString))
                        RobaDRV.Delete()

                    End If

                Next

                RobaDV.Sort = stariSort

            End If

            ' The deletions are saved, and Roba is reloaded from the database only if the save
            ' succeeded.
            SpremiDataSet()

            If PROMJENA = True Then
                RefreshTable(dsRobList, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            End If

            ' The cursor moves to one row above the position remembered before the delete.
            RobaCM.Position = Row - 1
            C1TrueDBGrid1.SelectedRows.Clear()

        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try

    End Sub

End Class
