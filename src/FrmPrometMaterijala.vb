Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer

''' <summary>
''' Builds a per-article turnover summary for one warehouse from its document lines, shows it in a
''' grid and sends it to a report. Load fills the datasets (over the web service or locally) and
''' sets up sorted views. btnPeriod and btnGrupa store a date clause in sqlPeriod and a group choice
''' in GRUPA, then collapse the form so the grid must be rebuilt. btnIzracunaj empties
''' PrometMaterijala, folds the filtered DokStavke lines into one row per Sifra and calls IzrUk for
''' numbering and totals. Stampaj saves Postava, refreshes the single Dummy header row through
''' spremiDummy and passes the whole dataset and the chosen layout to the shared report functions.
''' </summary>
Public Class frmPrometMaterijala
    Dim TConnStr2, TConnStr3 As Object
    Dim StrSQLP(4), ImenaTablica(4), StrSQLListe(1), ImenaTablicaListe(1) As String
    Dim ws As New RensaVia.FenmeFen

    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Dim DokStavkeCM, dummyCM, RobaCM, PostavaCM, PrometMaterijalaCM As CurrencyManager
    Dim DokStavkeDV, dummyDV, RobaDV, PostavaDV, PrometMaterijalaDV As DataView
    Dim TekPath, TPoz, TekRedBrDok, TPozG As Object
    Dim marked() As Long
    Dim sqlPeriod, sqlGrupa, SQLSkladiste As String
    Dim GRUPA, ukDuguje, ukPotrazuje As Object

    Private Sub frmPrometMaterijala_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Str puts a leading space before a non-negative number, which the SQL accepts, so
            ' only lines of warehouse Dekl.SklBroj are loaded.
            SQLSkladiste = " WHERE BrSkl=" & Str(Dekl.SklBroj)

            ' Query slots are filled from index 1; the counts 4 and 1 passed to the loaders below
            ' match the filled slots.
            StrSQLP(1) = "SELECT * FROM DokStavke" & SQLSkladiste
            ImenaTablica(1) = "DokStavke"
            StrSQLP(2) = "SELECT * FROM PrometMaterijala"
            ImenaTablica(2) = "PrometMaterijala"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' Authent 1 uses Windows integrated security; any other value puts the SQL login and
            ' password into both strings. TConnStr2 targets the main database and TConnStr3 the
            ' list database.
            If ZDekl.Authent = 1 Then
                TConnStr2 = ("Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB) & ";Integrated Security=SSPI"
                TConnStr3 = ("Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB) & ";Integrated Security=SSPI"
            Else
                TConnStr2 = ("Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB) & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
                TConnStr3 = ("Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB) & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If


            DAcc = New DataAccessLayer.DataAccess
            ' This local ws hides the field of the same name; only the local one is configured and
            ' used below.
            Dim ws As New RensaVia.FenmeFen
            ' Both branches merge the same four main tables and the Roba list into the typed
            ' datasets, so the rest of the form does not depend on where the data came from.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                'Popuna podacima glavne tabele
                dsPrometMaterijala.Merge(ws.XMLDataSet(4, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))

            Else
                dsPrometMaterijala.Merge(DAcc.XMLDataSetLok(4, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))

            End If

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsPrometMaterijala.Tables("DokStavke")
                ' Sorting by RbTK orders the lines; btnIzracunaj replaces this filter with one
                ' that includes the period clause.
                .Sort = "RbTK"
                .RowFilter = "RbTK>-9"
            End With
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                ' The Sifra sort is required: RobaDV.Find in btnIzracunaj searches on the sort
                ' key.
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)

            PrometMaterijalaDV = New DataView
            With PrometMaterijalaDV
                .Table = dsPrometMaterijala.Tables("PrometMaterijala")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The Sifra sort lets btnIzracunaj find an existing summary row with Find, and it
                ' sets the grid order and the Rbr numbering in IzrUk.
                .Sort = "Sifra"
            End With
            PrometMaterijalaCM = CType(Me.BindingContext(PrometMaterijalaDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(PrometMaterijalaDV, "", True)
            'ZAGLAVLJE
            dummyDV = New DataView
            With dummyDV
                .Table = dsPrometMaterijala.Tables("Dummy")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            dummyCM = CType(Me.BindingContext(dummyDV), CurrencyManager)

            lblPeriod.Text = "Cijela godina " & Trim(ZDekl.GODINA.ToString)
            lblGrupa.Text = "Sve"
            lblUkDuguje.Text = "0.00"
            lblUkPotrazuje.Text = "0.00"
            sqlPeriod = ""
            sqlGrupa = ""
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            'DUGMAD
            Funkcije.SrediDugmadImages(Me)

            Dim b As Bitmap = CType(btnPeriod.Image, Bitmap)
            b.MakeTransparent()
            GRUPA = False

            ' 167 is the collapsed height with no progress bar or grid; 188 shows the bar and 621
            ' shows the grid.
            Me.Height = 167
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            ' Example: screen 1920x1080, form width 800, height 167 gives Left (1920-800)/2 = 560
            ' and Top (540-167-50)/2 = 161.5, which rounds to 162.
            Me.Top = (Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height - 50) / 2


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIzracunaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzracunaj.Click
        ProgressBar1.Visible = False
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        ' Any error from here on jumps to Greska, which hides the bar and shows the message; the
        ' form keeps its 188 height and the grid stays hidden.
        On Error GoTo Greska
        Dim pp As Integer = 0

        Dim drv As DataRowView
        Dim p, ii, brRedova As Integer
        Dim dr As DataRow
        Dim drPM As DataRow
        Dim TSifra, prDg, prPot, TGrupa, Tip, RobaFnd, SifraGrupe As Object

        ' The upper bound is evaluated once. Each pass deletes whatever row is current, and a
        ' deleted row leaves the view, so after Count passes the earlier summary is gone.
        For p = pp To PrometMaterijalaDV.Count - 1   'Brisem sve stavke prometmaterijala u štampi
            drv = PrometMaterijalaCM.Current   'Prosto brisanje bez uvjeta abecedno sortira
            drv.Delete()
        Next
        Me.Height = 188
        ProgressBar1.Visible = True
        C1TrueDBGrid1.Visible = False
        ' The group is checked per line below against the article list; document lines keep no SifraGrupe.
        DokStavkeDV.RowFilter = "RbTK>-945" & sqlPeriod
        SifraGrupe = ""
        ii = 0
        ' brRedova counts every filtered line, including those skipped below, so the bar may stop
        ' short of 100: 200 lines with 50 kept ends at 25. With zero lines the loop never runs, so
        ' there is no division by zero.
        brRedova = DokStavkeDV.Count
        For Each drv In DokStavkeDV
            dr = drv.Row
            TSifra = dr("Sifra")
            Tip = dr("Tip")
            If Tip = 20 Then Continue For
            prDg = 0
            ' Find returns the index in the Sifra-sorted view or -1; an article missing from Roba
            ' gets an empty group, so it is dropped whenever a group is selected.
            RobaFnd = RobaDV.Find(TSifra)
            If RobaFnd > -1 Then
                If Not IsDBNull(RobaDV.Item(RobaFnd).Item("SifraGrupe")) Then SifraGrupe = RobaDV.Item(RobaFnd).Item("SifraGrupe") Else SifraGrupe = ""
                prPot = RobaDV.Item(RobaFnd).Item("PC")  'PC po kojoj se vodi količinsko
            Else
                SifraGrupe = ""
            End If
            If GRUPA = True Then
                If SifraGrupe <> Dekl.PreslSifraGrupe.ToString Then Continue For
            End If
            ' The index is positioned through PrometMaterijalaCM because CM and view share the
            ' same sorted order, so Current is the row with that Sifra.
            TGrupa = PrometMaterijalaDV.Find(TSifra)
            If TGrupa = -1 Then  'Ne postoji stavka u štampi tako da je pripremam za unos
                ' A new summary row starts its six accumulators at zero so the additions below
                ' start from a number and not from an empty field.
                drPM = dsPrometMaterijala.Tables("PrometMaterijala").NewRow
                drPM.Item("Ulaz") = 0
                drPM.Item("Izlaz") = 0
                drPM.Item("Stanje") = 0
                drPM.Item("DugujeN") = 0
                drPM.Item("PotrazujeN") = 0
                drPM.Item("SaldoN") = 0
            Else
                PrometMaterijalaCM.Position = TGrupa
                Dim drv1 As DataRowView
                drv1 = CType(PrometMaterijalaCM.Current, System.Data.DataRowView)
                drPM = drv1.Row
            End If

            drPM.Item("Sifra") = TSifra
            drPM.Item("Artikl") = dr.Item("Artikl")
            drPM.Item("Naziv") = dr.Item("Naziv")
            drPM.Item("Jed_mj") = dr.Item("Jed_mj")
            drPM.Item("Spec") = dr.Item("Spec")
            drPM.Item("SifraGrupe") = SifraGrupe
            ' Document lines for one Sifra accumulate: Ulaz 10/Izlaz 0 and then Ulaz 0/Izlaz 4
            ' give Ulaz 10, Izlaz 4, Stanje 6. SaldoN follows the same pattern from DugujeN minus
            ' PotrazujeN.
            drPM.Item("Ulaz") = drPM.Item("Ulaz") + dr.Item("Ulaz")
            drPM.Item("Izlaz") = drPM.Item("Izlaz") + dr.Item("Izlaz")
            drPM.Item("Stanje") = drPM.Item("Stanje") + dr.Item("Ulaz") - dr.Item("Izlaz")

            drPM.Item("DugujeN") = drPM.Item("DugujeN") + dr.Item("DugujeN")
            drPM.Item("PotrazujeN") = drPM.Item("PotrazujeN") + dr.Item("PotrazujeN")
            drPM.Item("SaldoN") = drPM.Item("SaldoN") + dr.Item("DugujeN") - dr.Item("PotrazujeN")

            ' The row is added only after it is filled. Once added, it appears in the sorted view,
            ' so a later line with the same Sifra finds it and adds to it rather than creating a
            ' duplicate.
            If TGrupa = -1 Then dsPrometMaterijala.Tables("PrometMaterijala").Rows.Add(drPM)
            drPM.EndEdit()
            ii = ii + 1
            ProgressBar1.Value = ii / brRedova * 100 'Pomicem zelenu traku
            ProgressBar1.Refresh()


        Next
        ' The grid is shown only after a complete pass; IzrUk then numbers the rows and fills the
        ' totals.
        Me.Height = 621
        btnIzlaz.Visible = False
        C1TrueDBGrid1.Visible = True
        ProgressBar1.Visible = False
        IzrUk()
        Exit Sub
Greska:
        ProgressBar1.Visible = False
        MessageBox.Show(Err.Description)

    End Sub

    Private Sub btnPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriod.Click
        Dim frm As New frmPeriod
        Dim sqlPP, sqlPK As Object
        frm.ShowDialog()
        frm.Dispose()

        ' The dates are built as month/day/year for the DataView #...# literal. The year always
        ' comes from ZDekl.GODINA: PocDatum 5 March gives "3/5/" followed by that year.
        sqlPP = Month(ZDekl.PocDatum).ToString & "/" & DateAndTime.Day(ZDekl.PocDatum).ToString & "/" & ZDekl.GODINA.ToString
        sqlPK = Month(ZDekl.ZavDatum).ToString & "/" & DateAndTime.Day(ZDekl.ZavDatum).ToString & "/" & ZDekl.GODINA.ToString
        ' frmPeriod is expected to leave PocDatum, ZavDatum and PONISTI in ZDekl; PONISTI true
        ' clears the period back to the whole year.
        If ZDekl.PONISTI = False Then
            sqlPeriod = " AND Datum >= #" & sqlPP & "# AND Datum <= #" & sqlPK & "#"
            lblPeriod.Text = "Od " & CStr(ZDekl.PocDatum) & " do " & CStr(ZDekl.ZavDatum)
        Else
            sqlPeriod = ""
            lblPeriod.Text = "Cijela godina " & Trim(ZDekl.GODINA.ToString)
        End If
        ' Collapsing and hiding the grid forces a new calculation before the changed period is
        ' seen.
        Me.Height = 167
        C1TrueDBGrid1.Visible = False

    End Sub

    ''' <summary>
    ''' Recomputes the debit and credit totals and stamps Rbr 0, 1, 2… on each visible summary row
    ''' in Sifra order. The labels are reset first, so an empty view still shows 0.00.
    ''' </summary>
    Private Sub IzrUk()       'Izracunava ukupno
        Try
            Dim drv As DataRowView
            Dim dr As DataRow
            Dim br As Object
            With PrometMaterijalaDV
                ukDuguje = 0
                ukPotrazuje = 0
                ' "Standard" shows two decimals with group separators, so 1234.5 prints as
                ' 1,234.50 under a culture that uses a comma separator.
                lblUkDuguje.Text = Format(ukDuguje, "Standard")
                lblUkPotrazuje.Text = Format(ukPotrazuje, "Standard")
                If PrometMaterijalaDV.Count = 0 Then Exit Sub
                br = 0
                For Each drv In PrometMaterijalaDV
                    dr = drv.Row
                    ukDuguje = ukDuguje + dr.Item("DugujeN")
                    ukPotrazuje = ukPotrazuje + dr.Item("PotrazujeN")
                    dr.Item("Rbr") = br
                    dr.EndEdit()
                    br = br + 1
                Next
                lblUkDuguje.Text = Format(ukDuguje, "Standard")
                lblUkPotrazuje.Text = Format(ukPotrazuje, "Standard")
            End With

            If ZDekl.DEMO Then
                With PrometMaterijalaDV
                    ' Rbr starts at 0, so this keeps rows 0 to 10, which is 11 rows. The filter
                    ' stays on the view after this method returns.
                    .RowFilter = "Rbr<=10"   'Zbog puknuca kod dupliranja
                    If Dekl.UPOZDEMO = True Then MsgBox("U DEMO verziji ova opcija je ograničena.")
                End With
            End If
            If PrometMaterijalaDV.Count > 0 Then PrometMaterijalaCM.Position = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnGrupa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupa.Click
        Dim frm As New frmGrupe
        frm.ShowDialog()
        frm.Dispose()
        ' An empty selected group code leaves the previous group setting and labels unchanged.
        If Dekl.PreslSifraGrupe = "" Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If

        If ZDekl.PONISTI = False Then
            ' sqlGrupa is only recorded; the grouping itself is applied through GRUPA in
            ' btnIzracunaj.
            sqlGrupa = "SifraGrupe='" & Dekl.PreslSifraGrupe.ToString & "'"
            lblGrupa.Text = Dekl.PreslSifraGrupe.ToString & " - " & Dekl.PreslNazivGrupe
            GRUPA = True
        Else
            sqlGrupa = ""
            lblGrupa.Text = "Sve"
            GRUPA = False
        End If
        Me.Height = 167
        C1TrueDBGrid1.Visible = False
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Private Sub BouncingHoverButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BouncingHoverButton1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' DEST 0 sends the report to the screen; any other value sends it to the printer. Postava and
    ''' Dummy are saved before dsRPT is set, so the report sees the current header.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST As Object)
        Dim knjigPath, programPath As String

        programPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        knjigPath = IO.Directory.GetParent(programPath).FullName 'skida folder Programi
        knjigPath = IO.Directory.GetParent(knjigPath).FullName 'skida folder Programi Vjezbe
        knjigPath = knjigPath & "\Knjig"

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Funkcije.spremiPostavuUBazu(Me, dsPrometMaterijala)
        Call spremiDummy()

        ZDekl.ImeReporta = "PrometMaterijala"
        ' OBLIK is the list position plus one, so the second choice loads PrometMaterijala2.rpt
        ' from MatReporti under TekPath, which Load sets.
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta & Trim(Str(ZDekl.OBLIK)) & ".rpt"
        ZDekl.PunoImeReporta = TekPath & "\MatReporti\" & ZDekl.ImeReporta & Trim(Str(ZDekl.OBLIK)) & ".rpt"

        ZDekl.dsRPT = dsPrometMaterijala
        ZDekl.ReportFormula = ""
        If DEST = 0 Then
            Funkcije.stampajReportNaEkran(ZDekl.OBLIK)
        Else
            Funkcije.stampajReportNaPapir(ZDekl.OBLIK)
        End If

    End Sub

    ''' <summary>
    ''' Keeps exactly one Dummy row carrying the header the report prints: Text1 to Text4 take the
    ''' period, group and total labels, and every other Text, Memo and Broj field is blanked or
    ''' zeroed.
    ''' </summary>
    Sub spremiDummy()   'Radi crystal reporta jer ga inace ne moze napraviti
        Dim LNED As Object
        Dim drNew As DataRow
        Dim dvMBD As DataView = New DataView
        Dim drvND As DataRowView
        With dvMBD
            .Table = dsPrometMaterijala.Tables("Dummy")
        End With

        ' This currency manager is keyed on the table rather than on dvMBD or dummyDV, so its
        ' position is separate from the dummyCM field, which this local variable hides.
        Dim dummyCM As CurrencyManager = CType(Me.BindingContext(dsPrometMaterijala.Tables("Dummy")), CurrencyManager)
        ' On an empty table a new row is built and added after filling; otherwise the row at the
        ' current position is overwritten in place.
        If dvMBD.Count = 0 Then
            LNED = True
            drNew = dsPrometMaterijala.Tables("Dummy").NewRow
        Else
            LNED = False
            Dim drv As DataRowView = CType(dummyCM.Current, System.Data.DataRowView)
            drNew = drv.Row
        End If

        drNew.Item("Text1") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text2") = ""
        drNew.Item("Text3") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text4") = ""
        drNew.Item("Text5") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text6") = ""
        drNew.Item("Text7") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text8") = ""
        drNew.Item("Text9") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text10") = ""
        drNew.Item("Text11") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text12") = ""
        drNew.Item("Text13") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text14") = ""
        drNew.Item("Text15") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text16") = ""
        drNew.Item("Text17") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text18") = ""
        drNew.Item("Text19") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text20") = ""
        drNew.Item("Text21") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text22") = ""
        drNew.Item("Text23") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text24") = ""
        drNew.Item("Text25") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text26") = ""
        drNew.Item("Text27") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text28") = ""
        drNew.Item("Text29") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text30") = ""
        drNew.Item("Text31") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text32") = ""
        drNew.Item("Text33") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text34") = ""
        drNew.Item("Text35") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text36") = ""
        drNew.Item("Text37") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text38") = ""
        drNew.Item("Text39") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text40") = ""
        drNew.Item("Text41") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text42") = ""
        drNew.Item("Text43") = "" 'Ovdje definiram samo reporter
        drNew.Item("Text44") = ""
        drNew.Item("Text45") = "" 'Ovdje definiram samo reporter
        drNew.Item("Memo") = ""

        drNew.Item("Broj1") = 0
        drNew.Item("Broj2") = 0
        drNew.Item("Broj3") = 0
        drNew.Item("Broj4") = 0
        drNew.Item("Broj5") = 0
        drNew.Item("Broj6") = 0
        drNew.Item("Broj7") = 0
        drNew.Item("Broj8") = 0
        drNew.Item("Broj9") = 0
        drNew.Item("Broj10") = 0
        drNew.Item("Broj11") = 0
        drNew.Item("Broj12") = 0
        drNew.Item("Broj13") = 0
        drNew.Item("Broj14") = 0
        drNew.Item("Broj15") = 0
        drNew.Item("Broj16") = 0
        drNew.Item("Broj17") = 0
        drNew.Item("Broj18") = 0
        drNew.Item("Broj19") = 0
        drNew.Item("Broj20") = 0

        drNew.Item("Text1") = lblPeriod.Text
        drNew.Item("Text2") = lblGrupa.Text
        drNew.Item("Text3") = lblUkDuguje.Text
        drNew.Item("Text4") = lblUkPotrazuje.Text
        If LNED = True Then
            dsPrometMaterijala.Tables("Dummy").Rows.Add(drNew)
        End If

        drNew.EndEdit()
        ' If two rows exist, the one at position 1 is deleted. AcceptChanges then commits pending
        ' changes across the whole dataset, including the rebuilt PrometMaterijala rows, so
        ' deleted rows are gone and added rows become unchanged.
        If dvMBD.Count = 2 Then
            dummyCM.Position = 1
            drvND = CType(dummyCM.Current, DataRowView)
            drvND.Delete()
            dsPrometMaterijala.AcceptChanges()
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub


End Class
