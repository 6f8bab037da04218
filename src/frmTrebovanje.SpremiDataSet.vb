Imports C1.Win.C1TrueDBGrid

Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recalculates the current line once a cell is committed, branching on the DataField of the
    ''' edited column. Mjera is the divisor for every amount, and RabatPost becomes a multiplier on
    ''' Jed_cj. Each branch writes its results into the same DataRowView and ends the edit.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Dim DV As DataRowView
        Dim Jed_mj, Rbt, PDVSt, Nazkolone, nazkol As Object
        Try

            ' While the Table3 lookup is visible, nothing is recalculated.
            If Table3.Visible Then Exit Sub

            nazkol = C1TrueDBGrid1.Col

            ' Col is a display index, so it is mapped to the bound DataField before the name
            ' comparisons below.
            Nazkolone = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(nazkol).DataColumn.DataField
            DV = DokStavkeCM.Current
            Jed_mj = DV.Item("Mjera")
            ' A null or zero Mjera becomes 1, so the divisions below never divide by zero.
            If IsDBNull(Jed_mj) Then Jed_mj = 1
            If Jed_mj = 0 Then Jed_mj = 1
            ' The discount turns into a price factor. For example, RabatPost 20 gives 1 - 0.2 =
            ' 0.8. A null RabatPost leaves the factor at 1.
            Rbt = 1
            If Not IsDBNull(DV.Item("RabatPost")) Then
                Rbt = DV.Item("RabatPost")
                Rbt = Rbt / 100
                Rbt = 1 - Rbt
            End If

            If Not IsDBNull(DV.Item("StopaPDV")) Then
                ' Formatting as "Fixed" and parsing back rounds the rate to two decimals. For
                ' example, 25.456 becomes 25.46.
                PDVSt = CDbl(Format(DV.Item("StopaPDV"), "Fixed"))
            Else
                PDVSt = 0
            End If

            If Nazkolone = "Sifra" Then
                ' Item data is copied from the Dekl.presl values only when PRONADJENASIFRA is
                ' True. Otherwise the row keeps what it had.
                If PRONADJENASIFRA = True Then
                    DV("Naziv") = Dekl.preslNaziv
                    DV("Jed_mj") = Dekl.preslJed_mj
                    If ZDekl.preslRobUsl = 1 Then DV("FiktStanje") = ZDekl.PreslStanje
                    DV("Artikl") = Dekl.preslArtikl
                    DV("Spec") = Dekl.preslSpec
                    DV("PC") = Dekl.preslPC
                    DV("PocPC") = Dekl.preslPC
                    DV("StopaPDV") = Dekl.preslStopaPDV
                    ' A newly chosen item starts with all four ledger amounts at zero.
                    DV("DugujeN") = 0
                    DV("DugujeP") = 0
                    DV("PotrazujeN") = 0
                    DV("PotrazujeP") = 0
                    DV.EndEdit()

                    ' Col is set to the index just before Kolicina.
                    dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                    ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    Me.C1TrueDBGrid1.Col = ind - 1
                End If
            End If
            If Nazkolone = "Kolicina" Then
                Dim PozDok As Object
                PozDok = DokStavkeCM.Position()
                If IsDBNull(DV.Item("Kolicina")) Then DV.Item("Kolicina") = 0
                ' PrevKol was captured in BeforeColEdit, so PromjenaStanja is the net change of
                ' this edit. For example, 4 changed to 10 gives 6.
                If IsDBNull(PrevKol) Then PrevKol = 0
                PromjenaStanja = DV.Item("Kolicina") - PrevKol
                ' This is a worked case with Jed_cj 100, Rbt 0.8, Kolicina 10, PC 50, Jed_mj 1 and
                ' rate 25. Vrednost and NV are 800, PV is 500, PDV is 125 and PVSaPDV is 625.
                DV("Vrednost") = ((DV.Item("Jed_cj") * Rbt) * DV.Item("Kolicina")) / Jed_mj
                DV("PV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj
                DV("PVSaPDV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj * (1 + (PDVSt / 100))
                DV("PDV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj * (PDVSt / 100)
                DV("NV") = (DV.Item("Kolicina") * DV.Item("Jed_cj") * Rbt) / Jed_mj

                DV("Izlaz") = DV.Item("Kolicina")
                DV("Ulaz") = 0
                ' Notional stock moves by the net change only. For example, stock 20 and change 6
                ' give 14, and lowering the quantity raises the stock again.
                If ZDekl.preslRobUsl = 1 Then DV("FiktStanje") = DV("FiktStanje") - PromjenaStanja
                DV.EndEdit()

            End If

            ' A cost edit also refreshes the sales values and stores the discounted unit cost in
            ' NC. For example, 100 * 0.8 = 80.
            If Nazkolone = "Jed_cj" Then
                If IsDBNull(DV.Item("Jed_cj")) Then DV.Item("Jed_cj") = 0
                DV("Vrednost") = ((DV.Item("Jed_cj") * Rbt) * DV.Item("Kolicina")) / Jed_mj
                DV("PV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj
                DV("PVSaPDV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj * (1 + (PDVSt / 100))
                DV("PDV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj * (PDVSt / 100)
                DV("NV") = (DV.Item("Kolicina") * DV.Item("Jed_cj") * Rbt) / Jed_mj
                DV("NC") = DV.Item("Jed_cj") * Rbt
                DV.EndEdit()
            End If
            ' A price edit touches only the sales-side values. Vrednost and NV stay as they were.
            If Nazkolone = "PC" Then
                If IsDBNull(DV.Item("PC")) Then DV.Item("PC") = 0
                DV("PV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj
                DV("PVSaPDV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj * (1 + (PDVSt / 100))
                DV("PDV") = ((DV.Item("Kolicina") * DV.Item("PC"))) / Jed_mj * (PDVSt / 100)
                DV.EndEdit()

            End If
            If Nazkolone = "PV" Then
                If IsDBNull(DV.Item("PV")) Then DV.Item("PV") = 0
                ' PC is derived back from PV. For example, PV 500, Jed_mj 1 and Kolicina 10 give
                ' PC 50. With Kolicina 0 the derived values are left unchanged, which avoids a
                ' division by zero.
                If DV.Item("Kolicina") <> 0 Then

                    DV("PC") = DV.Item("PV") * Jed_mj / DV.Item("Kolicina")
                    DV("PVSaPDV") = DV.Item("PV") * (1 + (PDVSt / 100))
                    DV("PDV") = (DV.Item("PV")) * (PDVSt / 100)
                End If
                DV.EndEdit()

            End If
            ' This commits the row for columns that no branch handles.
            DV.EndEdit()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the quantity before editing, which AfterColUpdate needs for the stock change. It also
    ''' places the Table3 lookup beneath the cell when Sifra or Naziv is edited.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim DV As DataRowView
        DV = DokStavkeCM.Current
        PrevKol = DV.Item("Kolicina")

        Dim NazivKolone, visina As Object
        Dim posx As Integer
        NazivKolone = Me.C1TrueDBGrid1.Col
        NazivKolone = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NazivKolone).DataColumn.DataField
        If NazivKolone = "Sifra" Then
            ' Sifra sits after the first display column, so the lookup starts at the grid edge
            ' plus the record selector plus that width. For any column other than Sifra or Naziv,
            ' posx stays 0.
            posx = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 2
        End If
        If NazivKolone = "Naziv" Then
            posx = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width + 5
        End If

        ' The vertical position is the row's top plus one row height, so Table3 opens just below
        ' the current row.
        visina = C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + 1 * C1TrueDBGrid1.RowHeight + 4
        Me.Table3.Location = New Point(posx, visina)

    End Sub

    ''' <summary>
    ''' Ends pending edits on the three bindings first, so edits still in a control reach the
    ''' datasets. dsTrebovanje tables are sent through the service or DAcc, followed by dsListe.
    ''' Each dataset is sent only when HasChanges is true.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try

            Me.BindingContext(dsTrebovanje.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsTrebovanje.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsTrebovanje.HasChanges Then

                ' PROMJENA records whether anything was sent: True here, and False on the other
                ' branch.
                ZDekl.PROMJENA = True
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                Dim a As New RensaVia.FenmeFen
                ' Here each table is accepted right after it is sent. If a later call throws,
                ' earlier tables stay accepted while the rest keep their pending changes.
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim Credentials As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    a.PreAuthenticate = True
                    a.Credentials = Credentials
                    a.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    ' The header table TrgKnj is sent before its lines in DokStavke.
                    a.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("TrgKnj").AcceptChanges()
                    a.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("DokStavke").AcceptChanges()
                    a.UpdateDst(StrSQLP(3), ZDekl.IMEMDB, "Postava", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("Postava").AcceptChanges()
                    a.UpdateDst(StrSQLP(4), ZDekl.IMEMDB, "Dummy", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("Dummy").AcceptChanges()
                    a.UpdateDst(StrSQLP(6), ZDekl.IMEMDB, "RadniNalozi", dsTrebovanje, TConnStr2)
                    dsTrebovanje.Tables("RadniNalozi").AcceptChanges()
                    a.UpdateDst(StrSQLP(7), ZDekl.IMEMDB, "ListRadNal", dsTrebovanje, TConnStr2)
                Else
                    ' This path accepts nothing per table. An exception jumps to the Catch, skips
                    ' the AcceptChanges that follows and leaves every change pending.
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMEMDB, "Postava", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), ZDekl.IMEMDB, "Dummy", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), ZDekl.IMEMDB, "RadniNalozi", dsTrebovanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(7), ZDekl.IMEMDB, "ListRadNal", dsTrebovanje, TConnStr2)
                End If
                dsTrebovanje.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If

            ' The lists dataset is saved independently of dsTrebovanje and does not touch
            ' PROMJENA.
            If dsListe.HasChanges Then
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim b As New RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim Credentials As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    b.PreAuthenticate = True
                    b.Credentials = Credentials
                    b.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    b.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    b.UpdateDst(StrSQLListe(2), ZDekl.IMELISTMDB, "Normativ", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), ZDekl.IMELISTMDB, "Normativ", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' DUGME True marks closing by OK. btnOdustani sets it False.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a line only when the user's status permits it and the previous line has a Sifra. In
    ''' demo mode the line count is also limited. It then moves the grid to the Sifra column of the
    ''' new row.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Dim Row, Provjera As Object
        Dim DV As DataRowView

        Try
            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If
            ' The non-blank starting value lets an empty grid pass the blank-Sifra check below.
            Provjera = "xxyy"
            If DokStavkeDV.Count > 0 Then
                DV = DokStavkeCM.Current
                Row = DV.Item("Sifra")
                If Not IsDBNull(Row) Then
                    ' A Sifra of a single space on the current row is refused. Otherwise the last
                    ' row in the view is the one checked.
                    If Row = " " Then
                        Me.C1TrueDBGrid1.Focus()
                        ZDekl.PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                    DV = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    Provjera = DV.Item("Sifra")
                End If
            End If
            If Trim(Provjera) = "" Then
                Me.C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                ZDekl.PONISTI = True
                Exit Sub
            End If
            If ZDekl.DEMO Then
                ' Adding is refused once the view already holds more than 10 rows.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Return
                End If
            End If
            Call DodajPrazanRed()
            Row = Me.DokStavkeCM.Position
            ' Position is set to Count so the grid lands on the last row.
            Me.DokStavkeCM.Position = DokStavkeDV.Count
            dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
            ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            Me.C1TrueDBGrid1.Col = ind
            Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Focus()
            ' PONISTI ends False after a successful add. Every refusal above sets it True.
            ZDekl.PONISTI = False
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Refused while the grid's add-new row is current or the view is empty. After confirmation,
    ''' rows with a non-blank Sifra are logged in ObrisaneStavke before the row is deleted.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click

        Try
            If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If DokStavkeDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If

            Dim row As DataRowView = DokStavkeCM.Current
            If Not IsDBNull(row("Sifra")) AndAlso Trim(row("Sifra")) <> "" Then
                ' The counter is reset to 0 in Load, so the first logged row goes to index 1.
                ' Columns 1 and 2 hold Idb and Sifra, and the array allows indices up to 900.
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = row("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = row("Sifra")
            End If
            ' An unsaved new row is removed at once. A loaded row stays in dsTrebovanje marked
            ' Deleted until SpremiDataSet accepts the changes.
            row.Delete()

            If DokStavkeDV.Count = 0 Then
            End If
            Me.C1TrueDBGrid1.Focus()
            Dim poz As Object
            poz = Me.C1TrueDBGrid1.Row

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' DUGME False tells the caller the form was cancelled.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
        Return
    End Sub
End Class
