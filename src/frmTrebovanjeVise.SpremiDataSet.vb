Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pending edits in the bound controls are committed first, then each table is written through
    ''' the remote service or through DAcc, as PREKO_WEB_SERVISA chooses. Both paths write the
    ''' tables in the same order, and each table takes its own StrSQLP entry. PROMJENA reports
    ''' whether the requisition data set had anything to save.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            ' EndCurrentEdit pushes edits still open in the bound controls into their rows, so
            ' HasChanges below also sees them.
            Me.BindingContext(dsTrebovanje.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsTrebovanje.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsTrebovanje.HasChanges Then
                PROMJENA = True

                Cursor.Current = Cursors.WaitCursor
                Dim ADCWebServis As New RensaVia.FenmeFen
                Dim Credentials As System.Net.NetworkCredential
                ' The service path gets credentials and an address built from IP_webservisa. The
                ' local path passes the same arguments to DAcc.UpdateDstLok.
                If PREKO_WEB_SERVISA = True Then
                    Credentials = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ADCWebServis.PreAuthenticate = True
                    ADCWebServis.Credentials = Credentials
                    ADCWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ADCWebServis.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsTrebovanje, TConnStr2)
                    ' Each table is marked unchanged right after its upload. If a later call
                    ' throws, the catch shows the message, the tables already sent stay accepted
                    ' and the rest keep their pending changes.
                    dsTrebovanje.Tables("TrgKnj").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("DokStavke").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(3), IMEMDB, "TrebProizv", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("TrebProizv").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(4), IMEMDB, "Postava", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("Postava").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(5), IMEMDB, "Dummy", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("Dummy").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(7), IMEMDB, "RadniNalozi", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("RadniNalozi").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(8), IMEMDB, "ListRadNal", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("ListRadNal").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLP(9), IMEMDB, "RadNalProizv", dsTrebovanje, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "TrebProizv", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Postava", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "Dummy", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(7), IMEMDB, "RadniNalozi", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(8), IMEMDB, "ListRadNal", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(9), IMEMDB, "RadNalProizv", dsTrebovanje, TConnStr2)
                End If
                ' This clears whatever change flags are still set: RadNalProizv on the service
                ' path and every table on the local path.
                dsTrebovanje.AcceptChanges()
            Else
                PROMJENA = False
            End If
            ' The list data set is saved on its own after the requisition, and it has no effect on
            ' PROMJENA.
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim ADCWebServis As New RensaVia.FenmeFen
                Dim Credentials As System.Net.NetworkCredential
                If PREKO_WEB_SERVISA = True Then
                    Credentials = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ADCWebServis.PreAuthenticate = True
                    ADCWebServis.Credentials = Credentials
                    ADCWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ADCWebServis.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    ADCWebServis.UpdateDst(StrSQLListe(2), IMELISTMDB, "Normativ", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Normativ", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If
        Catch msgex As Exception
            ' Any failure from either data set ends up here, so the save stops partway with only a
            ' message box.
            MessageBox.Show(msgex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' DUGME records which button closed the form: True here, False in btnOdustani_Click.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds an empty material row to the first grid. It follows the same steps as
    ''' btnDodProizv_Click, but checks the Sifra column of DokStavke.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            If STATDOZV = 3 Then Exit Sub

            Dim Sifra, SifraPred
            ' This non-blank placeholder lets the first row be added when the view is empty.
            SifraPred = "xxyy"
            If DokStavkeDV.Count > 0 Then
                Dim DRV As DataRowView = DokStavkeCM.Current
                Sifra = DRV("Sifra")
                If Not IsDBNull(Sifra) Then
                    ' A single-space code counts as not entered.
                    If Sifra = " " Then
                        C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom redu.")
                        PONISTI = True
                        Exit Sub
                    End If
                    ' The blank check below uses the last row in the view, not the current one. A
                    ' new row starts with an empty Sifra, so another row cannot be added until
                    ' that row gets a code.
                    DRV = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    SifraPred = DRV("Sifra")
                End If
            End If
            If Trim(SifraPred) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom redu.")
                PONISTI = True
                Exit Sub
            End If
            If DEMO Then
                ' The limit is checked before adding. With 10 rows the check passes and an 11th
                ' row is added. With 11 rows it stops.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            Call DodajPrazanRed()
            Dim Pos
            Pos = DokStavkeCM.Position
            DokStavkeCM.Position = DokStavkeDV.Count
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)

            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Focus()
            PONISTI = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
        Catch msgex As Exception
            MessageBox.Show(msgex.Message)
        End Try
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' Nothing is deleted while the grid's current row is its add-new row.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Brišete red?" & vbCr & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If

            Dim DRV As DataRowView = DokStavkeCM.Current
            ' Only rows with a non-blank code are recorded. The counter goes up before the write,
            ' so the first deleted row lands at index 1, with its Idb in slot 1 and its Sifra in
            ' slot 2.
            If Not IsDBNull(DRV("Sifra")) AndAlso Trim(DRV("Sifra")) <> "" Then
                UkBrojObrisanih += 1
                ObrisaneStavke(UkBrojObrisanih, 1) = DRV("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = DRV("Sifra")
            End If
            DRV.Delete()
            If DokStavkeDV.Count = 0 Then
            Else
            End If
            C1TrueDBGrid1.Focus()
            Dim Brr
            Brr = C1TrueDBGrid1.Row
        Catch msgex As Exception
            MessageBox.Show(msgex.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' The Cancel button closes the form with DUGME False, so the two buttons can be told apart.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds a blank DokStavke row for the current document. Status 3 blocks it, as it does for
    ''' product rows.
    ''' </summary>
    Private Sub DodajPrazanRed()
        If STATDOZV = 3 Then
            Exit Sub
        End If
        Dim nRow As DataRow
        Dim Novi_Ids
        ' The candidate row number starts at the row count plus one and goes up until the built
        ' Ids is free in the table. With 3 rows, if the id ending in 4 is taken, the loop tries 5.
        Dim RedBr = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsTrebovanje.Tables("DokStavke"), 23.ToString + IDB.ToString + RedBr.ToString)
            RedBr = RedBr + 1
        Loop

        ' Ids is a plain text concatenation of 23, IDB and RedBr. With IDB 15 and RedBr 4 it is
        ' "23154".
        Novi_Ids = 23.ToString + IDB.ToString + RedBr.ToString

        nRow = dsTrebovanje.Tables("DokStavke").NewRow
        nRow("Sifra") = ""
        nRow("Tip") = 23
        nRow("Idb") = IDB
        nRow("Ids") = Novi_Ids
        nRow("BrSkl") = Dekl.SklBroj
        ' Naziv starts as a single space, while Sifra starts empty.
        nRow("Naziv") = " "
        ' Red_br is taken from Dekl.RedBrDok, not from the RedBr used to build Ids.
        nRow("Red_br") = Dekl.RedBrDok
        ' Mjera starts at 1, the same value the grid's value formulas use in place of a null or
        ' zero unit.
        nRow("Mjera") = 1
        ' Every amount starts at 0, so the totals can read the row before anything is entered.
        nRow("Kolicina") = 0
        nRow("Jed_cj") = 0
        nRow("NC") = 0
        nRow("RabatPost") = 0
        nRow("Vrednost") = 0
        nRow("NV") = 0
        nRow("PC") = 0
        nRow("PocPC") = 0
        nRow("PV") = 0
        nRow("PVSaPDV") = 0
        nRow("PDV") = 0
        nRow("Jed_cjVal") = 0
        nRow("Vrednost") = 0
        nRow("VrednostVal") = 0
        nRow("ZavTrPost") = 0
        nRow("ZavTrIzn") = 0
        nRow("MarzaPost") = 0
        nRow("MarzaIzn") = 0
        nRow("DugujeN") = 0
        nRow("DugujeP") = 0
        nRow("PotrazujeN") = 0
        nRow("PotrazujeP") = 0
        nRow("NarKol") = 0
        nRow("IzdKolN") = 0
        nRow("Norm") = 0

        dsTrebovanje.Tables("DokStavke").Rows.Add(nRow)
        nRow.EndEdit()
    End Sub

End Class
