Option Explicit On 

Imports C1.C1Excel
Imports DataAccessLayer.DataAccess

Partial Public Class frmRoba
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each row visible in RobaDV, the null current quantity and saldo columns are set to 0 and
    ''' copied into TekKol0, TekSaldN0 and TekSaldP0. When UKUPSTANJE is True, the quantity columns
    ''' of the marked warehouses are also summed into TekKolUk. On Error Resume Next skips any
    ''' failing statement and lets the loop go on with the next one.
    ''' </summary>
    Public Sub UpisiStanjeSaldo0()
        'Ubacuje svako novo stanje robe.
        On Error Resume Next

        Dim Grid As DataRowView
        Dim dBrStavki As New frmStatus
        Dim Kol, SaldN, SaldP, nazKolone, nazKoloneS, nazKoloneP As Object
        Dim iBrStavki As Object
        Dim i As Object
        Dim j As Object

        iBrStavki = RobaDV.Count
        i = 1
        For Each Grid In RobaDV
            With Grid.Row
                ' Nulls are replaced first, so the three copies below never receive DBNull.
                If IsDBNull(.Item(GTekKol)) Then .Item(GTekKol) = 0
                If IsDBNull(.Item(GTekSaldN)) Then .Item(GTekSaldN) = 0
                If IsDBNull(.Item(GTekSaldP)) Then .Item(GTekSaldP) = 0
                .Item("TekKol0") = .Item(GTekKol)
                .Item("TekSaldN0") = .Item(GTekSaldN)
                .Item("TekSaldP0") = .Item(GTekSaldP)
                ' The totals restart at 0 for every row. With UKUPSTANJE False, TekKolUk is
                ' written as 0.
                Kol = 0 : SaldN = 0 : SaldP = 0
                If UKUPSTANJE = True Then
                    ' Only warehouses flagged 1 in SkladOznaka count. With SkladOznaka(2) = 1 and
                    ' SkladOznaka(5) = 1 as the only flags, Kol = TekKol2 + TekKol5.
                    For j = 1 To MaxBrSklad
                        If SkladOznaka(j) = 1 Then
                            nazKolone = "TekKol" & j.ToString
                            nazKoloneS = "TekSaldN" & j.ToString
                            nazKoloneP = "TekSaldP" & j.ToString
                            Kol = Kol + .Item(nazKolone)
                            SaldN = SaldN + .Item(nazKoloneS)
                            SaldP = SaldP + .Item(nazKoloneP)
                        End If
                    Next
                End If
                ' The same status form is refreshed for each row and shows code, name and a
                ' counter such as "3/120".
                dBrStavki.Show("Računam stanja na skladištima." & Chr(13) & _
                               .Item("Sifra").ToString & "-" & _
                               .Item("Naziv").ToString & Chr(13) & _
                               "Pričekajte... " & i.ToString & "/" & iBrStavki.ToString)

                .Item("TekKolUk") = Kol
                ' EndEdit commits the row's new values to the table.
                .EndEdit()
                i = i + 1
            End With
        Next
        dBrStavki.Close()
    End Sub

    ''' <summary>
    ''' Keeps the Dummy table at one row. When it is empty, a new row is created and added.
    ''' Otherwise the row current in its CurrencyManager is overwritten. Every Text and Broj field
    ''' is reset before Text1 gets its fixed text.
    ''' </summary>
    Public Sub spremiDummy()
        Dim newFlag
        Dim row As DataRow
        Dim cm As CurrencyManager
        Dim dView As New DataView
        dView.Table = dsRoba.Tables("Dummy")
        cm = CType(BindingContext(dsRoba.Tables("Dummy")), CurrencyManager)

        If dView.Count = 0 Then
            newFlag = True
            row = dsRoba.Tables("Dummy").NewRow
        Else
            newFlag = False
            Dim rv As DataRowView
            rv = CType(cm.Current, DataRowView)
            row = rv.Row
        End If

        row("Text1") = ""
        row("Text2") = ""
        row("Text3") = ""
        row("Text4") = ""
        row("Text5") = ""
        row("Text6") = ""
        row("Text7") = ""
        row("Text8") = ""
        row("Text9") = ""
        row("Text10") = ""
        row("Text11") = ""
        row("Text12") = ""
        row("Text13") = ""
        row("Text14") = ""
        row("Text15") = ""
        row("Text16") = ""
        row("Text17") = ""
        row("Text18") = ""
        row("Text19") = ""
        row("Text20") = ""
        row("Text21") = ""
        row("Text22") = ""
        row("Text23") = ""
        row("Text24") = ""
        row("Text25") = ""
        row("Text26") = ""
        row("Text27") = ""
        row("Text28") = ""
        row("Text29") = ""
        row("Text30") = ""
        row("Text31") = ""
        row("Text32") = ""
        row("Text33") = ""
        row("Text34") = ""
        row("Text35") = ""
        row("Text36") = ""
        row("Text37") = ""
        row("Text38") = ""
        row("Text39") = ""
        row("Text40") = ""
        row("Text41") = ""
        row("Text42") = ""
        row("Text43") = ""
        row("Text44") = ""
        row("Text45") = ""


        row("Memo") = ""
        row("Broj1") = 0
        row("Broj2") = 0
        row("Broj3") = 0
        row("Broj4") = 0
        row("Broj5") = 0
        row("Broj6") = 0
        row("Broj7") = 0
        row("Broj8") = 0
        row("Broj9") = 0
        row("Broj10") = 0
        row("Broj11") = 0
        row("Broj12") = 0
        row("Broj13") = 0
        row("Broj14") = 0
        row("Broj15") = 0
        row("Broj16") = 0
        row("Broj17") = 0
        row("Broj18") = 0
        row("Broj19") = 0
        row("Broj20") = 0
        ' Text1 was cleared above, so this is the value it keeps.
        row("Text1") = "Ulazna faktura broj5"
        ' Only a newly created row is added, because an existing row is already in the table.
        If newFlag = True Then
            dsRoba.Tables("Dummy").Rows.Add(row)
        End If

        row.EndEdit()

        ' With two rows present, the row at position 1 is deleted. AcceptChanges then removes it
        ' from the table, so the deletion is not left pending for a later update.
        If dView.Count = 2 Then
            cm.Position = 1
            Dim rv As DataRowView
            rv = CType(cm.Current, DataRowView)
            rv.Delete()
            dsRoba.Tables("Dummy").AcceptChanges()
        End If
    End Sub
    ''' <summary>
    ''' Returns at once when Roba has no rows. Otherwise it ends open edits and, if anything
    ''' changed, writes Roba, Postava and Dummy in that order, using StrSQLListe(1) to (3). PROMJENA
    ''' ends up True when changes were sent and False when there were none.
    ''' </summary>
    Public Sub SpremiDataSet()

        Dim rv As DataRowView
        Dim dView As New DataView
        Dim frmSt As frmStatus
        Dim RensaVia As RensaVia.FenmeFen
        'dView je dataview tablice koju uspoređujem s count 0 i, ako je 0, to znači da tablica nema podataka o artiklima i onda je izlaz iz zatvaranja sustava, jer 
        'ne treba ništa snimati
        dView.Table = dsRoba.Tables("Roba")
        If dView.Count = 0 Then Exit Sub
        frmSt = New frmStatus()
        frmSt.Show("Snimam ..." & Chr(13) & "Pričekajte... ")
        Try
        ' EndCurrentEdit pushes an unfinished cell edit into its row. Without it, HasChanges would
        ' miss the last edit.
        Me.BindingContext(dsRoba.Tables("Roba")).EndCurrentEdit()
        Me.BindingContext(dsRoba.Tables("Postava")).EndCurrentEdit()
        Me.BindingContext(dsRoba.Tables("Dummy")).EndCurrentEdit()

        '----------------  SNIMANJE FORME preko WEB SERVISA ili lokalnom mašinom 
        If dsRoba.HasChanges Then
            PROMJENA = True
            Cursor.Current = Cursors.WaitCursor
            RensaVia = New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                'spremam podatke preko web servisa. prvo kreiram objekt servisa (RensaVia.FenmeFen)
                'Zatim ažuriram tablice, web servisu proslijedjujem TConnStr3 kao parametar
                Dim netCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' The web service call is pre-authenticated with the stored user name and
                ' password. Its URL is built from IP_webservisa.
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = netCredential
                RensaVia.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                RensaVia.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsRoba, TConnStr3)
                ' Each table's changes are accepted right after its update, so they are no longer
                ' pending in the dataset passed to the next call.
                dsRoba.Tables("Roba").AcceptChanges()
                RensaVia.UpdateDst(StrSQLListe(2), IMELISTMDB, "Postava", dsRoba, TConnStr3)
                dsRoba.Tables("Postava").AcceptChanges()
                RensaVia.UpdateDst(StrSQLListe(3), IMELISTMDB, "Dummy", dsRoba, TConnStr3)
            Else
                'ažuriram tablice na lokalnoj mašini
                DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsRoba, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Postava", dsRoba, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(3), IMELISTMDB, "Dummy", dsRoba, TConnStr3)
            End If
            ' Marks the whole dataset unchanged, so an immediate second call finds no changes and
            ' sets PROMJENA to False.
            dsRoba.AcceptChanges()
        Else
            PROMJENA = False
        End If
        Finally
            ' The status form is closed and the cursor restored even when an update throws. The
            ' exception still reaches the caller, since there is no Catch.
            frmSt.Close()
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Only hides columns and never shows them again. PC stays visible only in module 5. The price
    ''' columns hidden are the ones whose names GTekSaldP and GTekSaldN hold.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        If TMODUL <> 5 Then Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = False
        If DeklVer.VRZ_GRUPE = False Then Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("SifraGrupe").Visible = False
        If VRZ_KOLONAARTIKL = False Then Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Artikl").Visible = False
        If VRZ_KOLONASPEC = False Then Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Spec").Visible = False
        If DeklVer.VRZ_MINKOL = False Then Me.rbtManjOdMin.Visible = False
        If DeklVer.VRZ_PRODCENE = False Then Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns(GTekSaldP).Visible = False
        If DeklVer.VRZ_NABCENE = False Then Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns(GTekSaldN).Visible = False
    End Sub
    Private Sub chkUkup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUkup.CheckedChanged
        Dim j
        Dim DispColUkupno
        Dim idxU As Object
        ' Warehouses 1 to 100 are all flagged, so the total covers every warehouse up to
        ' MaxBrSklad.
        For j = 1 To 100
            SkladOznaka(j) = 1
        Next
        If Me.chkUkup.Checked = True Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKolUk").Visible = True
            UKUPSTANJE = True
            ' UKUPSTANJE must be set before UpisiStanjeSaldo0, which sums the warehouses only when
            ' it is True.
            UpisiStanjeSaldo0()
            DispColUkupno = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("TekKolUk")
            ' The display index of the total column is found and made the current grid column.
            idxU = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(DispColUkupno)

            Me.C1TrueDBGrid1.Col = idxU
        Else
            ' Unchecking only hides the column. The TekKolUk values already written stay in the
            ' rows.
            UKUPSTANJE = False
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKolUk").Visible = False
        End If
    End Sub
    ''' <summary>
    ''' With an empty view, PONISTI is set to True and no card opens. Otherwise the current row's
    ''' fields are copied into the presl values before frmKartica opens modally.
    ''' </summary>
    Public Sub OtvoriKarticu()
        Dim drv As DataRowView
        Dim frmArtklKar As frmKartica
        If RobaDV.Count = 0 Then
            PONISTI = True
            Me.C1TrueDBGrid1.Focus()
        Else
            PONISTI = False
            drv = RobaCM.Current
            preslSifra = drv("Sifra")
            preslNaziv = drv("Naziv")
            preslArtikl = drv("Artikl")
            ' Spec is the only field checked for DBNull here; a null becomes "".
            If Not IsDBNull(drv("Spec")) Then preslSpec = drv("Spec") Else preslSpec = ""
            preslJed_mj = drv("Jed_mj")
            preslBarKod = drv("BarKod")
            preslPC = drv("PC")
            preslMPC = drv("MPC")
            frmArtklKar = New frmKartica
            frmArtklKar.ShowDialog()
            frmArtklKar.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Sums the GTekSaldN and GTekSaldP columns over the rows the current filter leaves visible,
    ''' skipping nulls. The "Standard" format shows thousands separators and two decimals. The
    ''' filter handlers call this after every RowFilter change.
    ''' </summary>
    Public Sub IzrUk()

        Dim drwv As DataRowView
        Dim drw As DataRow
        Dim dView As DataView
        Dim SumaSaldoNab, SumaSaldoProd
        Try
            dView = RobaDV

            SumaSaldoNab = 0
            SumaSaldoProd = 0
            For Each drwv In RobaDV
                drw = drwv.Row

                If Not IsDBNull(drw(GTekSaldN)) Then SumaSaldoNab = SumaSaldoNab + drw(GTekSaldN)
                If Not IsDBNull(drw(GTekSaldP)) Then SumaSaldoProd = SumaSaldoProd + drw(GTekSaldP)

            Next

            lblNSaldo.Text = Format(SumaSaldoNab, "Standard")
            lblPSaldo.Text = Format(SumaSaldoProd, "Standard")
            ' The cursor returns to the first row only when the view is not empty.
            If RobaDV.Count > 0 Then RobaCM.Position = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub rbtSvi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtSvi.Click
        ' Only the base and demo parts are applied, so an earlier SUpit condition is dropped from
        ' the view. The report formula here leaves out RPFilterStr.
        RobaDV.RowFilter = psql + sqlDEMO_R
        TReportFormula = psqlRP + sqlDEMO_RP
        PonistiFiltere()
        IzrUk()

    End Sub

    Private Sub rbtVecOdNul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtVecOdNul.Click
        ' If GTekKol holds "TekKol1", the view filter ends in " AND TekKol1>0" and the report
        ' formula in " AND {Roba.TekKol1}>0". SUpit and SUpitRP are kept for btnIzdvajanje.
        SUpit = " AND " + GTekKol + ">0"
        SUpitRP = " AND {Roba." + GTekKol + "}>0"
        RobaDV.RowFilter = psql + sqlDEMO_R + SUpit
        TReportFormula = psqlRP + RPFilterStr + sqlDEMO_RP + SUpitRP

        IzrUk()
    End Sub

    Private Sub rbtManjOdNul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtManjOdNul.Click
        ' Zero stock falls into this group, the complement of the ">0" choice.
        SUpit = " AND " + GTekKol + "<=0"
        SUpitRP = " AND {Roba." + GTekKol + "}<=0"

        RobaDV.RowFilter = psql + sqlDEMO_R + SUpit
        TReportFormula = psqlRP + RPFilterStr + sqlDEMO_RP + SUpitRP
        IzrUk()
    End Sub
    Private Sub rbtManjOdMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtManjOdMin.Click
        ' Each row is compared with its own MinKol column, not with a fixed number.
        SUpit = " AND " + GTekKol + "<MinKol"
        SUpitRP = " AND {Roba." + GTekKol + "}<{Roba.MinKol}"
        RobaDV.RowFilter = psql + sqlDEMO_R + SUpit
        TReportFormula = psqlRP + RPFilterStr + sqlDEMO_RP + SUpitRP
        IzrUk()
    End Sub

    ''' <summary>
    ''' Acts once: the timer disables itself, then hides the picture and the text.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        picOsmijeh.Visible = False
        txtAjoj.Visible = False
    End Sub

    Private Sub picOsmijeh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picOsmijeh.Click
        ' The text becomes visible only when the picture is clicked. Timer1_Tick hides it again.
        txtAjoj.Visible = True
    End Sub
End Class
