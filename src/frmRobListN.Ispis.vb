' Handles the goods-list form's actions: cycling the Normativ filter, opening the article-type
' dialog for the current row, hiding grid columns and controls by feature flags, and building and
' launching the list report. Filter fragments held in form-level fields are combined into
' RobaDV.RowFilter for the grid and, in their report syntax, into ReportFormula, so grid and
' printout select the same rows. A header click stores the clicked field and sets SPECSORTLA to 0,
' which Stampaj later reads to pick the report's sort fields.
Imports C1.Win.C1TrueDBGrid
Imports BHBut
Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each click moves the label one step through three texts: "Sve", then Normativ=0, then
    ''' Normativ=1, then back to "Sve" with no condition. If the label holds any other text, nothing
    ''' changes but the filter is still reapplied. sqlNormativ uses plain column syntax for the
    ''' DataView, while sqlNormativRP uses {Roba.Normativ} field syntax for the report formula.
    ''' </summary>
    Private Sub btnNormIzb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNormIzb.Click

        If lblNormIzb.Text = "Sve" Then
            lblNormIzb.Text = "Samo jednostavni"
            sqlNormativ = " AND Normativ=0"
            sqlNormativRP = " AND {Roba.Normativ}=0"
        ElseIf lblNormIzb.Text = "Samo jednostavni" Then
            lblNormIzb.Text = "Samo složeni"
            sqlNormativ = " AND Normativ=1"
            sqlNormativRP = " AND {Roba.Normativ}=1"
        ElseIf lblNormIzb.Text = "Samo složeni" Then
            lblNormIzb.Text = "Sve"
            sqlNormativ = ""
            sqlNormativRP = ""
        End If
        ' The Normativ fragment starts with " AND", so it only forms a valid filter when appended
        ' after another condition.
        RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlGrupa + sqlDEMO_R

    End Sub
    ''' <summary>
    ''' Works only on rows visible through RobaDV's current filter. For each row it copies the
    ''' current quantity and balances, from the columns named by GTekKol, GTekSaldN and GTekSaldP,
    ''' into the *0 columns, then totals TekKol1 through TekKol50 into TekKolUk.
    ''' </summary>
    Sub UpisiStanjeSaldo0()

        ' Any failing statement, such as a missing column or a bad addition, is skipped silently
        ' and the loops carry on.
        On Error Resume Next

        Dim rw As DataRowView
        For Each rw In RobaDV

            Dim RedRobe As DataRow = rw.Row
            RedRobe("TekKol0") = RedRobe(GTekKol)
            RedRobe("TekSaldN0") = RedRobe(GTekSaldN)
            RedRobe("TekSaldP0") = RedRobe(GTekSaldP)

            Dim TekKolN, TekSaldNN, TekSaldPN
            Dim i As Integer
            Dim ssaldon, ssaldop, sTekKol As Object
            ssaldon = 0
            ssaldop = 0
            sTekKol = 0
            ' Numbered columns 1 to 50 are read by name, so each of them must exist in the Roba
            ' table.
            For i = 1 To 50
                TekKolN = "TekKol" & i.ToString
                TekSaldNN = "TekSaldN" & i.ToString
                TekSaldPN = "TekSaldP" & i.ToString
                sTekKol = sTekKol + RedRobe(TekKolN)
                ssaldon = ssaldon + RedRobe(TekSaldNN)
                ssaldop = ssaldop + RedRobe(TekSaldPN)
            Next

            RedRobe("TekKolUk") = sTekKol

            RedRobe.EndEdit()

        Next
    End Sub
    Private Sub btnNormativ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNormativ.Click

        ' With no visible rows RobaCM.Current has no row to read, so the method stops here.
        If RobaDV.Count = 0 Then Exit Sub

        ' Saves pending edits before the Roba table is reloaded after the dialog.
        SpremiDataSet()

        Dim tRow As DataRowView, Pos, stariSort, PozSifre
        Pos = RobaCM.Position
        tRow = RobaCM.Current
        ' Copies the current row into shared fields before fmTipArtikla is shown.
        ' ZDekl.preslNormativ and preslGotProizv are read back after it closes, and a DBNull in
        ' either column starts as 0.
        Dekl.preslSifra = tRow("Sifra")
        Dekl.preslNaziv = tRow("Naziv")
        Dekl.preslArtikl = tRow("Artikl")
        Dekl.preslSpec = tRow("Spec")
        ZDekl.preslRobUsl = tRow("RobUsl")
        If Not IsDBNull(tRow("GotProizv")) Then ZDekl.preslGotProizv = tRow("GotProizv") Else ZDekl.preslGotProizv = 0
        If Not IsDBNull(tRow("Normativ")) Then ZDekl.preslNormativ = tRow("Normativ") Else ZDekl.preslNormativ = 0

        ' The code is kept separately so the row can be found again after the reload.
        ZDekl.preslSifraNorm = Dekl.preslSifra
        ZDekl.preslNazivNorm = Dekl.preslNaziv
        Dekl.JePROIZVOD = False

        Dim proizvod As New fmTipArtikla
        proizvod.ShowDialog()
        proizvod.Dispose()
        ' After the reload, row positions can differ, so the row is looked up by Sifra rather than
        ' by its old position.
        RefreshTable(dsRobList, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

        stariSort = RobaDV.Sort
        ' DataView.Find searches on the sort key, so the view is sorted by Sifra for the lookup
        ' and the user's sort is restored afterwards.
        RobaDV.Sort = "Sifra"
        PozSifre = RobaDV.Find(ZDekl.preslSifraNorm)
        ' Find returns -1 when the code is not in the view, for example when the row is filtered
        ' out, and then nothing is written.
        If PozSifre > -1 Then
            RobaCM.Position = PozSifre
            tRow = RobaCM.Current
            tRow("Normativ") = ZDekl.preslNormativ
            ' A row that is not a normative cannot keep a GotProizv flag, so the flag is cleared
            ' whenever Normativ is 0.
            If ZDekl.preslNormativ = 0 Then ZDekl.preslGotProizv = 0
            tRow("GotProizv") = ZDekl.preslGotProizv
            tRow.EndEdit()
        End If
        RobaDV.Sort = stariSort

        SpremiDataSet()

        ' Restores the old index position, which can point to a different row if the reload
        ' changed the order.
        RobaCM.Position = Pos

    End Sub

    ''' <summary>
    ''' Hides grid columns and controls whose flag is 0. On Error Resume Next lets the remaining
    ''' steps run if a named column is absent.
    ''' </summary>
    Sub PodesiVerzijuUProzoru()

        On Error Resume Next

        If VRZ_GRUPE = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("SifraGrupe").Visible = False

        If VRZ_KOLONAARTIKL = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Artikl").Visible = False
        If VRZ_KOLONASPEC = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Spec").Visible = False
        If VRZ_BROJKOMUJMJ = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Mjera").Visible = False

        If VRZ_SNIMILISTART = 0 Then
            btnSacuvaj.Visible = False
            btnUcitaj.Visible = False
        End If
        If VRZ_BARKOD = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("BarKod").Visible = False
        If VRZ_LISTAUSLUGA = 0 Then lblListaUsl.Visible = False

        If VRZ_TIPARTROBUSL = 0 Then
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RobUsl").Visible = False
            btnRobUsl.Visible = False
            lblRobUsl.Visible = False
        End If

        If VRZ_MINKOL = 0 Then
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MinKol").Visible = False
        End If

        ' Label8 is hidden by the same single-line If, so only when VRZ_STANJEULA is 0.
        If VRZ_STANJEULA = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns(GTekKol).Visible = False : Label8.Visible = False


        If VRZ_NORMATIV = 0 Then
            btnNormativ.Visible = False
            btnNormIzb.Visible = False
            lblNormIzb.Visible = False
        End If


        If VRZ_BARKOD = 0 Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("BarKod").Visible = False
        If ZDekl.VRZ_AUTOSERVIS = 0 Then
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("UCDbroj").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Marka").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TipAuta").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Model").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("BojaG").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("BrojSasije").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RegistBroj").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("BrojVrata").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("GodinaProizvodnje").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MjestaZaSjedenje").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DatumReg").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DatumUCD").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RegistBroj").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Masa").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Napomena1").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Napomena2").Visible = False
            mnuVlasnici.Visible = False
        End If

        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
            chkSpremiSort.Visible = False
            btnPreracun.Visible = False
        End If

        If ZDekl.VRZ_OMOGIZMJLA = 0 Then
            chkOmogIzm.Visible = False
        End If

        If VRZ_ZLATAR = 0 Then
            ' Gramaza is checked first because the grid may not contain that column.
            If ColumnExistsTDB(C1TrueDBGrid1, "Gramaza") = True Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Gramaza").Visible = False
        End If

    End Sub
    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub
    ''' <summary>
    ''' DEST 0 sends the report to the screen, and any other value sends it to the printer.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim PFolder As String

        Dim pth = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim PrFolder As String = System.IO.Directory.GetParent(pth).FullName
        PrFolder = System.IO.Directory.GetParent(PrFolder).FullName
        PFolder = PrFolder & "\" & "Knjig"

        Cursor.Current = Cursors.WaitCursor

        ' Saves the form's settings and the dummy data before the report reads them.
        spremiPostavuUBazu(Me, dsRobList)
        spremiDummy()

        ImeReporta = "RobList"
        ' The list selection picks the report layout: index 1 gives OBLIK 2 and the file
        ' RobList2.rpt.
        OBLIK = ListBox1.SelectedIndex + 1
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"

        Dim RepPath = TekPath
        If MREZNIREPORTI = True Then RepPath = MrezniReportiDir

        ' The report folder depends on TMODUL. For any other value, PunoImeReporta keeps whatever
        ' it held before.
        If TMODUL = 4 Or TMODUL = 11 Then PunoImeReporta = RepPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        If TMODUL = 5 Then PunoImeReporta = RepPath + "\RobReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        If TMODUL = 6 Then PunoImeReporta = RepPath + "\MaloprReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"

        RPTSortTableIme = "Roba"
        ' SPECSORTLA 0 means the last header click chose the sort, so the report sorts by
        ' HeadClickField alone.
        If SPECSORTLA = 1 Then RPTSortField1 = "Sifra" : RPTSortField2 = "" : RPTSortField3 = ""
        If SPECSORTLA = 2 Then RPTSortField1 = "NumKol" : RPTSortField2 = "" : RPTSortField3 = ""
        If SPECSORTLA = 3 Then RPTSortField1 = "Artikl" : RPTSortField2 = "Sifra" : RPTSortField3 = ""
        If SPECSORTLA = 4 Then RPTSortField1 = "Naziv" : RPTSortField2 = "Artikl" : RPTSortField3 = ""
        If SPECSORTLA = 5 Then RPTSortField1 = "SifraGrupe" : RPTSortField2 = "Naziv" : RPTSortField3 = "Artikl"
        If SPECSORTLA = 6 Then RPTSortField1 = "SifraGrupe" : RPTSortField2 = "Sifra" : RPTSortField3 = ""
        If SPECSORTLA = 7 Then RPTSortField1 = "SifraGrupe" : RPTSortField2 = "Gramaza" : RPTSortField3 = ""
        If SPECSORTLA = 0 Then RPTSortField1 = HeadClickField : RPTSortField2 = "" : RPTSortField3 = ""

        ' The report direction follows the grid. A sort such as "Naziv DESC" gives descending, and
        ' anything else gives ascending.
        If Microsoft.VisualBasic.Right(RobaDV.Sort, 4) = "DESC" Then RPTSortDirection = enRPTSortOrder.wwrptSortOrderDescending Else RPTSortDirection = enRPTSortOrder.wwrptSortOrderAscending

        dsRPT = dsRobList
        ReportFormula = sqlRobUslRP + sqlNormativRP + sqlGrupaRP + sqlDEMO_RP
        ' The printout takes the grid's filters and the column filters, without the DEMO fragment.
        ReportFormula = sqlRobUslRP + sqlNormativRP + sqlGrupaRP + RPFilterStr

        If DEST = 0 Then stampajReportNaEkran(OBLIK) Else stampajReportNaPapir(OBLIK)

    End Sub
    Private Sub C1TrueDBGrid1_HeadClick(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.HeadClick

        ' Sorts the view ascending by the clicked field and records it for the report. Setting
        ' SPECSORTLA to 0 replaces any preset sort.
        Dim ss = e.Column.DataColumn.DataField
        HeadClickField = ss
        SPECSORTLA = 0
        RobaDV.Sort = ss

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim pozc As Object, drv As DataRowView
        Dim RedRobe As DataRow

        ' Looks for the value "3" in the Sifra column, moves the grid to that row and shows its
        ' Naziv.
        pozc = _findRowJedanPoJedan0("3", "Sifra", RobaCM, RobaDV)
        If pozc > -1 Then
            RobaCM.Position = pozc

            drv = RobaCM.Current
            RedRobe = drv.Row
            MsgBox(RedRobe("Naziv"))
        End If
    End Sub

End Class
