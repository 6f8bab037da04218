' Edits the DokStavke rows shown in C1TrueDBGrid1 and saves the form's datasets. Adding a row
' first checks the Sifra of the previous rows. DodajPrazanRed then appends a zero-filled row with
' an unused Ids, and the grid moves onto it with Sifra unlocked. Deleting a row records its Idb
' and Sifra in ObrisaneStavke before removing it. SpremiDataSet commits pending bound edits and
' sends dsOtpis and dsListe table by table, either through the RensaVia.FenmeFen web service or
' through DAcc.UpdateDstLok, depending on PREKO_WEB_SERVISA.
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TConnStr2 is passed with every dsOtpis update and TConnStr3 with every dsListe update.
    ''' </summary>
    Private TConnStr2, TConnStr3 As Object

    ''' <summary>
    ''' Before a cell edit starts, keeps the row's old Kolicina in PrevKol and moves Table3 to just
    ''' below the edited cell.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim DRV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
        PrevKol = DRV.Item("Kolicina")

        Dim ColName As Object = C1TrueDBGrid1.Col
        Dim FieldName As Object = C1TrueDBGrid1.Splits(0).DisplayColumns(ColName).DataColumn.DataField

        Dim x, y

        If FieldName = "Sifra" Then
            ' For Sifra, x lies past the record selector and the first display column, plus 2
            ' pixels; for Naziv it also skips the second column and adds 5.
            x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 2
        End If

        If FieldName = "Naziv" Then
            x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width + 5
        End If
        ' y is one row height below the current row's top. For example, Top 10, RowTop 40 and
        ' RowHeight 20 give 10 + 40 + 20 + 4 = 74.
        y = C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + 1 * C1TrueDBGrid1.RowHeight + 4

        Table3.Location = New System.Drawing.Point(x, y)

    End Sub
    Public Sub SpremiDataSet()
        Try
            ' EndCurrentEdit pushes values still held by bound controls into the rows, so
            ' HasChanges below sees them.
            Me.BindingContext(dsOtpis.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsOtpis.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            ' PROMJENA records whether dsOtpis had anything to save.
            If dsOtpis.HasChanges Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim AdWS As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then

                    Dim CredCache As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    AdWS.PreAuthenticate = True
                    AdWS.Credentials = CredCache
                    AdWS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    ' Tables go in the order TrgKnj, DokStavke, Postava, Dummy, each with its own
                    ' StrSQLP entry. Here each table is accepted right after its call, so if a
                    ' later call throws, the earlier tables are already marked unchanged.
                    AdWS.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsOtpis, TConnStr2)
                    dsOtpis.Tables("TrgKnj").AcceptChanges()
                    AdWS.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsOtpis, TConnStr2)
                    dsOtpis.Tables("DokStavke").AcceptChanges()
                    AdWS.UpdateDst(StrSQLP(3), IMEMDB, "Postava", dsOtpis, TConnStr2)
                    dsOtpis.Tables("Postava").AcceptChanges()
                    AdWS.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", dsOtpis, TConnStr2)

                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsOtpis, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsOtpis, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", dsOtpis, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", dsOtpis, TConnStr2)
                End If

                ' Marks every dsOtpis row unchanged, so the next save only sends newer edits.
                dsOtpis.AcceptChanges()

            Else
                PROMJENA = False
            End If

            ' dsListe is saved independently of dsOtpis, to IMELISTMDB using StrSQLListe and
            ' TConnStr3.
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor

                Dim AdWS As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then

                    Dim CredCache As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    AdWS.PreAuthenticate = True
                    AdWS.Credentials = CredCache
                    AdWS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    AdWS.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    AdWS.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)

                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                End If

                dsListe.AcceptChanges()

            End If

        Catch ex As Exception
            ' On any failure the remaining AcceptChanges calls are skipped, so unsent edits stay
            ' pending for a later save.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' DUGME tells the caller the form was closed with OK; the cancel button sets it False.
        DUGME = True
        Me.Close()
    End Sub


    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click

        Try
            If STATDOZV = 3 Then Exit Sub                       ' samo ispregled


            ' The non-blank placeholder lets the check below pass when the grid has no rows or the
            ' current Sifra is DBNull.
            Dim ZadnjaSifra As Object = "xxyy"
            If DokStavkeDV.Count > 0 Then
                Dim DRV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                Dim TSifra As Object = DRV.Item("Sifra")
                If Not IsDBNull(TSifra) Then
                    ' A current Sifra of a single space is refused. Otherwise the Sifra of the
                    ' last row in the view is what gets checked.
                    If TSifra = " " Then
                        C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        PONISTI = True
                        Exit Sub
                    End If
                    DRV = CType(DokStavkeDV.Item(DokStavkeDV.Count - 1), DataRowView)
                    ZadnjaSifra = DRV.Item("Sifra")

                End If
            End If
            ' Trim also catches the empty Sifra that DodajPrazanRed gives a new row, so only one
            ' unfilled row can exist at a time.
            If Trim(ZadnjaSifra) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                PONISTI = True
                Exit Sub
            End If


            If DEMO Then
                ' The test is greater than 10, so a row is still added at 10 rows, giving 11.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            DodajPrazanRed()

            Dim pos As Object = DokStavkeCM.Position
            DokStavkeCM.Position = DokStavkeDV.Count      'pomakni se na novi red

            ' Finds the Sifra column by name, so focus lands on it whatever the column order.
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind

            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Focus()

            ' PONISTI is True after every refusal above and False only after a successful add.
            PONISTI = False

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click

        Try
            ' Delete does nothing while the grid's add-new row is current.
            If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Dim DRV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
            ' Only rows with a non-blank Sifra are recorded. Each increments UkBrojObrisanih,
            ' which indexes ObrisaneStavke from 1, with Idb in column 1 and Sifra in column 2.
            If Not IsDBNull(DRV("Sifra")) AndAlso Trim(DRV("Sifra")) <> "" Then
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = DRV("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = DRV("Sifra")
            End If
            ' A row added since the last AcceptChanges is removed outright, while a saved row is
            ' marked Deleted so SpremiDataSet sends its deletion.
            DRV.Delete()

            If DokStavkeDV.Count = 0 Then

            End If

            C1TrueDBGrid1.Focus()
            Dim row As Object = C1TrueDBGrid1.Row

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub



    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends one blank row to DokStavke with every numeric field at zero, unless STATDOZV is 3.
    ''' </summary>
    Private Sub DodajPrazanRed()

        If STATDOZV = 3 Then Exit Sub

        Dim idst
        ' Ids is "14", then IDB, then a counter that starts at the row count plus one and rises
        ' while IdsZauzet reports it taken. For example, IDB 7 with 3 rows tries "1474", then
        ' "1475".
        Dim idss As Object = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsOtpis.Tables("DokStavke"), "14" & IDB.ToString & idss.ToString)
            idss = idss + 1
        Loop
        idst = "14" & IDB.ToString & idss.ToString

        Dim RowDT As DataRow = dsOtpis.Tables("DokStavke").NewRow

        ' The empty Sifra makes btnDodaj refuse another row until this one is filled in.
        RowDT.Item("Sifra") = ""
        RowDT.Item("Tip") = 14
        RowDT.Item("Idb") = IDB
        RowDT.Item("Ids") = idst
        RowDT.Item("BrSkl") = Dekl.SklBroj
        RowDT.Item("Naziv") = " "
        RowDT.Item("Red_br") = Dekl.RedBrDok
        RowDT.Item("Mjera") = 1
        RowDT.Item("Kolicina") = 0
        RowDT.Item("Jed_cj") = 0
        RowDT.Item("NC") = 0               '  male nabavne cijena
        RowDT.Item("RabatPost") = 0
        RowDT.Item("Vrednost") = 0         ' NC bez popusta
        RowDT.Item("NV") = 0               '  male nabavne vrijednost
        RowDT.Item("PC") = 0               '  male Prodajne cijena
        RowDT.Item("PocPC") = 0
        RowDT.Item("PV") = 0               '  male Prodajne vrijednost
        RowDT.Item("PVSaPDV") = 0
        RowDT.Item("PDV") = 0
        RowDT.Item("Jed_cjVal") = 0        ' strana cijena
        RowDT.Item("Vrednost") = 0         ' NC bez popusta
        RowDT.Item("VrednostVal") = 0      ' NC bez popusta
        RowDT.Item("ZavTrPost") = 0        '  iznos zavisnih troskova
        RowDT.Item("ZavTrIzn") = 0        '  iznos zavisnih troskova
        RowDT.Item("MarzaPost") = 0        '  iznos marze u postotku
        RowDT.Item("MarzaIzn") = 0         '  iznos marze

        'konta dugovanja i potrazivanja
        RowDT.Item("DugujeN") = 0
        RowDT.Item("DugujeP") = 0
        RowDT.Item("PotrazujeN") = 0
        RowDT.Item("PotrazujeP") = 0

        ' The row is added to the table before EndEdit, so DokStavkeDV and the grid pick it up as
        ' the new last row.
        dsOtpis.Tables("DokStavke").Rows.Add(RowDT)
        RowDT.EndEdit()

    End Sub


End Class
