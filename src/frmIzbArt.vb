Imports DataAccessLayer
Imports C1.Win.C1TrueDBGrid
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Article picker over the Roba list. It copies the chosen row into the shared presl* variables, or
''' builds Sifra filters that other screens and the card reports use. The form can also print a card
''' report for the selected articles. PONISTI tells the rest of the program whether a pick was made;
''' it stays True unless a row is taken.
''' </summary>
Public Class frmIzbArt
    Dim TConnStr2, TConnStr3 As Object


    ''' <summary>
    ''' Query and table-name arrays for the list database. Only slots 1 to 3 are filled, and the
    ''' loaders are called with a count of 3, so slot 0 stays unused.
    ''' </summary>
    Dim StrSQLListe(3) As String
    Dim ImenaTablicaListe(3) As String
    ''' <summary>
    ''' Same layout as StrSQLListe, but aimed at the document database. Slot 1 reads DokStavke for
    ''' the current warehouse only.
    ''' </summary>
    Dim StrSQLP(3) As String
    Dim ImenaTablica(3) As String
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Position manager for RobaDV. Its Current row is what closing, showing and single-article
    ''' filtering read.
    ''' </summary>
    Dim RobaCM As CurrencyManager
    Dim RobaDV As DataView

    ''' <summary>
    ''' Built in Load only when STAMPKARTICE is 0. In every other case these stay Nothing.
    ''' </summary>
    Dim DokStavkeCM As CurrencyManager
    Dim DokStavkeDV As DataView

    Dim TekPath As Object
    Dim SQLSkladiste As Object

    Private dc As C1DisplayColumn
    Private ind As Object
    ''' <summary>
    ''' Cleared when the grid column changes and when Timer2 fires. TextBox1.Text, not this field,
    ''' drives the live search.
    ''' </summary>
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' True only after btnPreslikaj. FormClosing uses it to decide whether to copy the current row
    ''' out.
    ''' </summary>
    Dim DUGME As Object
    ''' <summary>
    ''' Report variant: 0, 1 or 2. It picks the KARTCUKS, KARTCUKN or KARTCUKP report and decides
    ''' whether Stampaj restricts DokStavke.Tip.
    ''' </summary>
    Dim TIPPRIKAZA As Object = 0

    ''' <summary>
    ''' Crystal formula fragment listing the chosen Sifra values. OdeberiSelektirane fills it and
    ''' Stampaj appends it to ReportFormula.
    ''' </summary>
    Dim strRPSifre As Object = ""
    Dim RPFilterStr As Object = ""

    ''' <summary>
    ''' Runs on every close. After btnPreslikaj (DUGME True) it copies the current Roba row into the
    ''' presl* variables and clears PONISTI. Any other close leaves PONISTI True so the caller sees
    ''' no pick. With an empty view it only marks the pick as cancelled; the close itself is not
    ''' stopped.
    ''' </summary>
    Private Sub frmIzbArt_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If DUGME = True Then
                If RobaDV.Count = 0 Then
                    PONISTI = True
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
                PONISTI = False
                Dim FRMDataRV As DataRowView
                FRMDataRV = RobaCM.Current

                preslSifra = FRMDataRV.Item("Sifra")
                preslNaziv = FRMDataRV.Item("Naziv")
                preslArtikl = FRMDataRV.Item("Artikl")
                ' Spec may be DBNull, so it becomes an empty string before it is assigned.
                If IsDBNull(FRMDataRV.Item("Spec")) = False Then
                    preslSpec = FRMDataRV.Item("Spec")
                Else
                    preslSpec = ""
                End If
                preslJed_mj = FRMDataRV.Item("Jed_mj")

                preslBarKod = FRMDataRV.Item("BarKod")
                preslPC = FRMDataRV.Item("PC")
                preslMPC = FRMDataRV.Item("MPC")
                preslPCVal = FRMDataRV.Item("PCval")
                preslProizvodac = FRMDataRV.Item("Proizvodac")
                preslMjera = FRMDataRV.Item("Mjera")
                ' A Mjera of 0 becomes 1, so preslMjera is never 0 after this point.
                If preslMjera = 0 Then
                    preslMjera = 1
                End If
                If IsDBNull(preslMjera) = True Then
                    preslMjera = 1
                End If
                preslTipPoreza = FRMDataRV.Item("TipPoreza")
                preslPCsaPDV = FRMDataRV.Item("PCsaPDV")
                preslStopaPDV = FRMDataRV.Item("Sifra")
                preslMinKol = FRMDataRV.Item("Sifra")
                PreslSifraGrupe = FRMDataRV.Item("SifraGrupe")

                PONISTI = False
            Else
                PONISTI = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub IzbArt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Timer2 has Elapsed with ElapsedEventArgs, so it is a System.Timers timer. Its 2000
            ' ms is how long the typed search prefix is kept.
            Timer2.Interval = 2000

            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Str puts a leading space before non-negative numbers, so SklBroj 3 gives " WHERE
            ' BrSkl= 3". SQL Server accepts that.
            SQLSkladiste = " WHERE BrSkl=" & Str(SklBroj)

            ' The two tests are separate, and the second one overrides the first. With
            ' PRIKAZUJUSLUGE = 7, the test 7 = True compares 7 with -1 and fails, so the RobUsl=1
            ' query is set first and then replaced by RobUsl=0.
            If PRIKAZUJUSLUGE = True Then
                StrSQLListe(1) = "SELECT * FROM Roba"
            Else
                StrSQLListe(1) = "SELECT * FROM Roba WHERE RobUsl=1 AND GotProizv=0"
            End If

            If PRIKAZUJUSLUGE = 7 Then
                StrSQLListe(1) = "SELECT * FROM Roba WHERE RobUsl=0"
            End If

            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM Postava"
            ImenaTablicaListe(2) = "Postava"

            StrSQLListe(3) = "SELECT * FROM Dummy"
            ImenaTablicaListe(3) = "Dummy"


            StrSQLP(1) = "SELECT * FROM DokStavke" + SQLSkladiste
            ImenaTablica(1) = "DokStavke"

            StrSQLP(2) = "SELECT * FROM Postava"
            ImenaTablica(2) = "Postava"

            StrSQLP(3) = "SELECT * FROM Dummy"
            ImenaTablica(3) = "Dummy"

            ' Authent 1 selects Windows authentication. Any other value embeds LoginID and
            ' Password. TConnStr2 targets the document database (IMEMDB) and TConnStr3 the list
            ' database (IMELISTMDB).
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccess

            '###########################################################################''
            Dim ws As New RensaVia.FenmeFen

            ' Both paths fill the same two DataSets from the same query arrays. Only the transport
            ' changes: the FenmeFen web service with network credentials, or the local DataAccess
            ' object. Merge adds tables named after ImenaTablica*, and the views below look them
            ' up by those names.
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsIzbArt.Merge(ws.XMLDataSet(3, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
                dsKartica.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            Else
                dsIzbArt.Merge(DAcc.XMLDataSetLok(3, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
                dsKartica.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            End If

            ' The grid, RobaCM and every lookup by position (SelectedRows, _findRowLike) work
            ' against this view. Its Sifra sort and RowFilter therefore define the row numbers
            ' they all use.
            RobaDV = New DataView()
            With RobaDV
                .Table = dsIzbArt.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            If DEMO = True Then
                ' In demo mode only rows with Rb up to 11 are listed.
                RobaDV.RowFilter = "Rb<=11"
                If UPOZDEMO = True Then MsgBox("U DEMO verziji ova opcija je ograničena.")
            Else
                RobaDV.RowFilter = ""
            End If

            ' RobaCM must be taken from the BindingContext for the same view object the grid binds
            ' to. Otherwise its Current would not follow the grid cursor.
            RobaCM = Me.BindingContext(RobaDV)
            C1TrueDBGrid1.SetDataBinding(RobaDV, "", True)

            If VRZ_KOLONAARTIKL = False Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Artikl").Visible = False
            If VRZ_KOLONASPEC = False Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Spec").Visible = False

            ' Only one of the two buttons is shown, and both sit at the same Left. PRESLIKAJ picks
            ' "copy back and close" (btnPreslikaj) or "open card" (btnPrikazi).
            If PRESLIKAJ = True Then
                btnPrikazi.Visible = False
                btnPreslikaj.Visible = True
            Else
                btnPrikazi.Visible = True
                btnPreslikaj.Visible = False

            End If

            btnPreslikaj.Left = btnPrikazi.Left

            ' When STAMPKARTICE is 0 the print group is hidden, and a sorted DokStavke view is
            ' prepared instead.
            If STAMPKARTICE = 0 Then
                grpIspis.Visible = False
                DokStavkeDV = New DataView()
                With DokStavkeDV
                    .Table = dsKartica.Tables("DokStavke")
                    .AllowDelete = True
                    .AllowEdit = True
                    .AllowNew = True
                    .Sort = "RbTK, RnNivSort"
                End With
                DokStavkeCM = Me.BindingContext(DokStavkeDV)
            Else

            End If

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")

            ' Index 0 selected means OBLIK 1 in Stampaj. OBLIK is SelectedIndex + 1.
            ListBox1.SetSelected(0, True)

            DUGME = False
            PONISTI = True

            ' TMODUL sets the starting report variant. For modules 4 and 11 the variant is locked
            ' to 1 by disabling the other two radio buttons. For modules that match none of these
            ' tests, TIPPRIKAZA stays 0.
            If TMODUL = 6 Then
                If DeklVer.VRZ_NABCENE = False Then
                    RadioButton3.Checked = True
                    TIPPRIKAZA = 2
                Else
                    RadioButton3.Checked = True
                    TIPPRIKAZA = 2
                End If
            End If

            If TMODUL = 5 Then
                If DeklVer.VRZ_PRODCENE = False Then
                    RadioButton2.Checked = True
                    TIPPRIKAZA = 1
                Else
                    RadioButton3.Checked = True
                    TIPPRIKAZA = 2
                End If
            End If

            If TMODUL = 4 Or TMODUL = 11 Then
                RadioButton2.Checked = True
                TIPPRIKAZA = 1
                RadioButton1.Enabled = False
                RadioButton3.Enabled = False
            End If

            PONISTI = True

            SrediDugmadImages(Me)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the basic fields of the current row into the presl* variables. It then opens
    ''' frmKartica modally and disposes of it when it closes. PONISTI and the copied values must be
    ''' set before ShowDialog, because they are the only input handed to that form.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        If RobaDV.Count = 0 Then
            PONISTI = True
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        PONISTI = False
        Dim FRMDataRV As DataRowView
        ' Current is the row under the grid cursor, because RobaCM and the grid share RobaDV.
        FRMDataRV = RobaCM.Current

        preslSifra = FRMDataRV.Item("Sifra")
        preslNaziv = FRMDataRV.Item("Naziv")
        preslArtikl = FRMDataRV.Item("Artikl")
        If IsDBNull(FRMDataRV.Item("Spec")) = False Then
            preslSpec = FRMDataRV.Item("Spec")
        Else
            preslSpec = ""
        End If
        preslJed_mj = FRMDataRV.Item("Jed_mj")

        preslBarKod = FRMDataRV.Item("BarKod")
        preslPC = FRMDataRV.Item("PC")
        preslMPC = FRMDataRV.Item("MPC")

        Dim f As New frmKartica
        f.ShowDialog()
        f.Dispose()

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' The raw key value is kept in c1keykod. Pressing Up on the first row moves focus to the
        ' search box, and TextBox1_KeyDown moves it back with Down.
        c1keykod = e.KeyValue
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If

    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
    End Sub

    ''' <summary>
    ''' Keeps the search box aligned over the current column. When the column changes, the box is
    ''' cleared so an old prefix is not searched in the new field.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim LastCol As Object = C1TrueDBGrid1.Col
        PostaviTextBox1()
        If LastCol <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Puts TextBox1 over the current grid column by adding up the widths of the visible columns to
    ''' its left, plus 1 per column for the grid line. Example: column 0 visible at 80, column 1
    ''' hidden, Col 2 gives jj = 81. Left is then grid.Left + RecordSelectorWidth + 81 -
    ''' HorizontalOffset, and Width equals column 2's width.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim ii, jj As Object
        Dim poz As Object
        Dim iColIndex As Object = C1TrueDBGrid1.Col
        jj = 0
        For ii = 0 To iColIndex - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns(ii).visible = True Then
                poz = C1TrueDBGrid1.Splits(0).DisplayColumns(ii).datacolumn.datafield
                jj = jj + C1TrueDBGrid1.Splits(0).DisplayColumns(ii).Width + 1
            End If
        Next ii
        ' Subtracting HorizontalOffset keeps the box lined up after the split has been scrolled
        ' sideways.
        TextBox1.Left = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + jj - C1TrueDBGrid1.Splits(0).HorizontalOffset

        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns(iColIndex).Width

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Incremental search: the typed text is matched in the current column's DataField, and the
    ''' cursor jumps to the matching RobaDV position. On Error Resume Next makes any failure, such
    ''' as a bad column index, leave the position unchanged. Blank or all-space text does not
    ''' search.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim iColIndex As Object
        Dim cellPosition As Object = -1
        iColIndex = C1TrueDBGrid1.Col
        Dim DataField As Object

        Dim sText As Object = TextBox1.Text
        DataField = C1TrueDBGrid1.Splits(0).DisplayColumns(iColIndex).DataColumn.DataField


        If Trim(sText) <> "" Then

            cellPosition = _findRowLike(sText, DataField, RobaCM)

            ' -1 from _findRowLike means no row matched. The grid is left where it was.
            If cellPosition > -1 Then
                RobaCM.Position = cellPosition
                C1TrueDBGrid1.Row = cellPosition
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires once after the Interval and switches itself off. The next prefix search then starts
    ''' from an empty string.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        ' clear searching string
        _searchString = String.Empty
        ' stop the timer
        Timer2.Enabled = False
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Closes without a pick. The shared filter strings are cleared and DUGME stays False, so
    ''' FormClosing sets PONISTI True.
    ''' </summary>
    Private Sub button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button4.Click
        SQLDnevnikArt = ""
        SQLRPDnevnikArt = ""
        strDnevnikArt = ""
        DUGME = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' OdeberiSelektirane must run before Me.Close, because FormClosing reads DUGME. Then both the
    ''' filter strings and the presl* copy are ready when the form goes away.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        OdeberiSelektirane()
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints the card report to the screen (DEST 0) or to the printer (any other value). The steps
    ''' run in order: save Postava and Dummy into dsKartica, pick the report file from TIPPRIKAZA,
    ''' OBLIK and TMODUL, refresh the Sifra list, then set the shared report variables read by
    ''' stampajReportNaEkran / stampajReportNaPapir.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST As Object)

        Dim AppPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim rptPath As String
        Dim tmPath As String
        tmPath = System.IO.Directory.GetParent(AppPath).FullName
        tmPath = System.IO.Directory.GetParent(tmPath).FullName
        rptPath = tmPath & "\Knjig"
        Cursor.Current = Cursors.WaitCursor
        ' Both stores run before the report is chosen, so the report reads current Postava
        ' settings and a Dummy table with exactly one blank row.
        spremiPostavuUBazu(Me, dsKartica)
        spremiDummy()


        ImeReporta = "KARTCUKN"
        If TIPPRIKAZA = 0 Then
            ImeReporta = "KARTCUKS"
        End If
        If TIPPRIKAZA = 1 Then
            ImeReporta = "KARTCUKN"
        End If
        If TIPPRIKAZA = 2 Then
            ImeReporta = "KARTCUKP"
        End If

        ' Example: TIPPRIKAZA 2 with "2.oblik" selected gives OBLIK 2 and ImeFajlReport
        ' "KARTCUKP2.rpt". The Trim removes the leading space that Str adds.
        OBLIK = ListBox1.SelectedIndex + 1

        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"

        '####################################################################''
        Dim rptAdrs2 As Object
        ' Reports come from the application folder unless MREZNIREPORTI points to a shared
        ' directory.
        rptAdrs2 = TekPath
        If MREZNIREPORTI = True Then
            rptAdrs2 = MrezniReportiDir
        End If

        'SKLADISTE
        If TMODUL = 4 Or TMODUL = 11 Then
            ImeReporta = "KARTCUKN"
            PunoImeReporta = rptAdrs2 + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        End If
        'ROBA
        If TMODUL = 5 Then
            PunoImeReporta = rptAdrs2 + "\RobReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        End If
        'Maloprodaja
        If TMODUL = 6 Then
            PunoImeReporta = rptAdrs2 + "\MaloprReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        End If
        'UGOSTITELJSTVO
        If TMODUL = 9 Then
            PunoImeReporta = rptAdrs2 + "\UgostReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        End If

        '####################################################################''
        OdeberiSelektirane()
        dsRPT = dsKartica
        RPTSortTableIme = "DokStavke"
        RPTSortField1 = "Sifra"
        RPTSortField2 = "Datum"
        RPTSortField3 = "RbTK"

        Dim StrInReportaD As Object = ""
        ' Variant 1 limits DokStavke.Tip to a fixed set of values. The other variants use the
        ' range test below. Both append the Sifra In list from strRPSifre.
        If TIPPRIKAZA = 1 Then
            StrInReportaD = "[" & Str(0) & ","
            StrInReportaD = StrInReportaD + Str(1) + ","
            StrInReportaD = StrInReportaD + Str(5) + ","
            StrInReportaD = StrInReportaD + Str(14) + ","
            StrInReportaD = StrInReportaD + Str(8) + ","
            StrInReportaD = StrInReportaD + Str(6) + ","
            StrInReportaD = StrInReportaD + Str(2) + ","
            StrInReportaD = StrInReportaD + Str(23) + ","
            StrInReportaD = StrInReportaD + Str(20) + ","
            StrInReportaD = StrInReportaD + Str(17) + ","
            StrInReportaD = StrInReportaD + Str(18) + ","
            StrInReportaD = StrInReportaD + Str(16) + "]"
            ReportFormula = "{DokStavke.Tip} In " + StrInReportaD + strRPSifre
        Else
            ReportFormula = "{DokStavke.Tip} >-140 " + strRPSifre
        End If


        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If
    End Sub

    ''' <summary>
    ''' Makes sure dsKartica's Dummy table holds exactly one row with every Text, Memo and Broj
    ''' field blank or zero. It reuses the current row if one exists, otherwise it adds one. A
    ''' second row, if present, is then removed.
    ''' </summary>
    Sub spremiDummy()

        Dim kreiraj As Object

        Dim DummyDV As DataView
        Dim DummyCM As CurrencyManager
        DummyDV = New DataView()

        With DummyDV
            .Table = dsKartica.Tables("Dummy")
        End With

        ' The manager is taken for the table itself, not for DummyDV. Its Current and Position
        ' therefore follow the table's row order, which is the same order as the unsorted DummyDV.
        DummyCM = Me.BindingContext(dsKartica.Tables("Dummy"))

        Dim DummyRowView As DataRowView
        Dim DummyRow As DataRow

        If DummyDV.Count = 0 Then
            kreiraj = True
            DummyRow = dsKartica.Tables("Dummy").NewRow()

        Else 'ako ima postojecih reda dohvati rowview trenutnog	 reda 
            kreiraj = False
            DummyRowView = DummyCM.Current
            DummyRow = DummyRowView.Row

        End If

        DummyRow.Item("Text1") = ""
        DummyRow.Item("Text2") = ""
        DummyRow.Item("Text3") = ""
        DummyRow.Item("Text4") = ""
        DummyRow.Item("Text5") = ""
        DummyRow.Item("Text6") = ""
        DummyRow.Item("Text7") = ""
        DummyRow.Item("Text8") = ""
        DummyRow.Item("Text9") = ""
        DummyRow.Item("Text10") = ""
        DummyRow.Item("Text11") = ""
        DummyRow.Item("Text12") = ""
        DummyRow.Item("Text13") = ""
        DummyRow.Item("Text14") = ""
        DummyRow.Item("Text15") = ""
        DummyRow.Item("Text16") = ""
        DummyRow.Item("Text17") = ""
        DummyRow.Item("Text18") = ""
        DummyRow.Item("Text19") = ""
        DummyRow.Item("Text20") = ""

        DummyRow.Item("Text21") = ""
        DummyRow.Item("Text22") = ""
        DummyRow.Item("Text23") = ""
        DummyRow.Item("Text24") = ""
        DummyRow.Item("Text25") = ""
        DummyRow.Item("Text26") = ""
        DummyRow.Item("Text27") = ""
        DummyRow.Item("Text28") = ""
        DummyRow.Item("Text29") = ""
        DummyRow.Item("Text30") = ""
        DummyRow.Item("Text31") = ""
        DummyRow.Item("Text32") = ""
        DummyRow.Item("Text33") = ""
        DummyRow.Item("Text34") = ""
        DummyRow.Item("Text35") = ""
        DummyRow.Item("Text36") = ""
        DummyRow.Item("Text37") = ""
        DummyRow.Item("Text38") = ""
        DummyRow.Item("Text39") = ""
        DummyRow.Item("Text40") = ""
        DummyRow.Item("Text41") = ""
        DummyRow.Item("Text42") = ""
        DummyRow.Item("Text43") = ""
        DummyRow.Item("Text44") = ""
        DummyRow.Item("Text45") = ""

        DummyRow.Item("Memo") = ""

        DummyRow.Item("Broj1") = 0
        DummyRow.Item("Broj2") = 0
        DummyRow.Item("Broj3") = 0
        DummyRow.Item("Broj4") = 0
        DummyRow.Item("Broj5") = 0
        DummyRow.Item("Broj6") = 0
        DummyRow.Item("Broj7") = 0
        DummyRow.Item("Broj8") = 0
        DummyRow.Item("Broj9") = 0
        DummyRow.Item("Broj10") = 0
        DummyRow.Item("Broj11") = 0
        DummyRow.Item("Broj12") = 0
        DummyRow.Item("Broj13") = 0
        DummyRow.Item("Broj14") = 0
        DummyRow.Item("Broj15") = 0
        DummyRow.Item("Broj16") = 0
        DummyRow.Item("Broj17") = 0
        DummyRow.Item("Broj18") = 0
        DummyRow.Item("Broj19") = 0
        DummyRow.Item("Broj20") = 0

        ' Only a new row is added. An existing row was edited in place through Current.
        If kreiraj = True Then
            dsKartica.Tables("Dummy").Rows.Add(DummyRow)
        End If
        DummyRow.EndEdit()

        'obrisi visak
        If DummyDV.Count = 2 Then
            DummyCM.Position = 1
            Dim DRowView As DataRowView
            DRowView = DummyCM.Current
            DRowView.Delete()
            dsKartica.AcceptChanges()

        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    ''' <summary>
    ''' The radio buttons set TIPPRIKAZA only on Click. Setting Checked from code in Load does not
    ''' change it, which is why Load sets both.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        TIPPRIKAZA = 0
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        TIPPRIKAZA = 1
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

    End Sub

    Private Sub RadioButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        TIPPRIKAZA = 2
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub


    ''' <summary>
    ''' Builds the article filters from the grid. Selected rows become In lists in SQL form
    ''' (SQLDnevnikArt) and in Crystal form (strRPSifre, SQLRPDnevnikArt2). With no selection,
    ''' strRPSifre lists every row in RobaDV, while the SQL and dnevnik filters use only the current
    ''' row. Single quotes are doubled. Example: selecting A1 and O'B gives " AND {DokStavke.Sifra}
    ''' In ['A1','O''B']" and " AND Sifra In ('A1','O''B')".
    ''' </summary>
    Sub OdeberiSelektirane()
        '#################################################################
        strRPSifre = ""

        SQLDnevnikArt = ""
        SQLRPDnevnikArt = ""
        SQLRPDnevnikArt2 = ""

        strDnevnikArt = ""


        '############################
        Dim WriteRowNo As Object
        Dim RedBr As Long


        Dim p As Object = ""
        Dim m As Object = ""
        If C1TrueDBGrid1.SelectedRows.Count > 0 Then
            strRPSifre = " AND {DokStavke.Sifra} In ["
            p = " AND {RnStavke.Sifra} In ["
            SQLDnevnikArt = " AND Sifra In ("
            For Each WriteRowNo In C1TrueDBGrid1.SelectedRows
                ' The SelectedRows entries are used as row indices into RobaDV, so they depend on
                ' its current sort and filter.
                RedBr = WriteRowNo
                Dim FRMDataRV As DataRowView
                FRMDataRV = RobaDV.Item(RedBr)
                m = FRMDataRV.Item("Sifra")
                strRPSifre = strRPSifre + "'" + Replace(Convert.ToString(m), "'", "''") + "',"
                p = p + "'" + Replace(Convert.ToString(m), "'", "''") + "',"
                ' strDnevnikArt is a readable list with no escaping or quotes, for example " A1,
                ' O'B" once the trailing comma is cut.
                strDnevnikArt = strDnevnikArt + " " + m + ","
                SQLDnevnikArt = SQLDnevnikArt + "'" + Replace(Convert.ToString(m), "'", "''") + "',"
            Next

            ' Each loop leaves a trailing comma. Cutting one character before adding the closing
            ' bracket or parenthesis removes it.
            strRPSifre = Strings.Left(strRPSifre, Len(strRPSifre) - 1)
            strRPSifre = strRPSifre + "]"
            p = Strings.Left(p, Len(p) - 1)
            p = p + "]"
            SQLDnevnikArt = Strings.Left(SQLDnevnikArt, Len(SQLDnevnikArt) - 1)
            SQLDnevnikArt = SQLDnevnikArt + ")"

            strDnevnikArt = Strings.Left(strDnevnikArt, Len(strDnevnikArt) - 1)
            SQLRPDnevnikArt = strRPSifre
            SQLRPDnevnikArt2 = p
        Else
            strRPSifre = " AND {DokStavke.Sifra} In ["
            p = " AND {RnStavke.Sifra} In ["
            Dim FRMDataRV As DataRowView
            Dim FrmDR As DataRow
            For Each FRMDataRV In RobaDV
                FrmDR = FRMDataRV.Row
                m = FrmDR.Item("Sifra")
                strRPSifre = strRPSifre + "'" + Replace(Convert.ToString(m), "'", "''") + "',"
                p = p + "'" + Replace(Convert.ToString(m), "'", "''") + "',"
            Next
            strRPSifre = Strings.Left(strRPSifre, Len(strRPSifre) - 1)
            strRPSifre = strRPSifre + "]"
            p = Strings.Left(p, Len(p) - 1)
            p = p + "]"
            ' The SQL and dnevnik filters narrow to the single current article, and preslSifra is
            ' updated with it. With an empty view they are all cleared.
            If RobaDV.Count > 0 Then
                Dim FRMDataRV1 As DataRowView
                FRMDataRV1 = RobaCM.Current
                preslSifra = FRMDataRV1.Item("Sifra")
                SQLDnevnikArt = " AND Sifra = '" + Replace(Convert.ToString(preslSifra), "'", "''") + "'"
                SQLRPDnevnikArt = " AND {DokStavke.Sifra} = '" + Replace(Convert.ToString(preslSifra), "'", "''") + "'"
                SQLRPDnevnikArt2 = " AND {RnStavke.Sifra} = '" + Replace(Convert.ToString(preslSifra), "'", "''") + "'"
                strDnevnikArt = preslSifra
            Else
                SQLDnevnikArt = ""
                SQLRPDnevnikArt = ""
                SQLRPDnevnikArt2 = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' The button text is the toggle state. "Izdvajanje" turns on the grid filter bar and hides the
    ''' search box. Switching back clears every column filter and the view's RowFilter, then shows
    ''' the search box again.
    ''' </summary>
    Private Sub btnIzdvajanje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzdvajanje.Click
        If btnIzdvajanje.Text = "Izdvajanje" Then
            btnIzdvajanje.Text = "Izdvajanje ++"
            C1TrueDBGrid1.FilterBar = True
            C1TrueDBGrid1.AllowFilter = True
            TextBox1.Visible = False
            C1TrueDBGrid1.AllowSort = True
            C1TrueDBGrid1.Focus()
            RPFilterStr = ""

        Else
            btnIzdvajanje.Text = "Izdvajanje"
            C1TrueDBGrid1.FilterBar = False
            C1TrueDBGrid1.AllowFilter = False
            TextBox1.Visible = True
            C1TrueDBGrid1.AllowSort = True
            RobaDV.RowFilter = ""
            IzbrisiFiltere()
            C1TrueDBGrid1.Focus()


        End If
    End Sub


    ''' <summary>
    ''' Builds a Crystal prefix-match fragment from every column filter and keeps it in RPFilterStr.
    ''' Example: Sifra "1" and Naziv "ab" give " AND {DokStavke.Sifra} like '1*' AND
    ''' {DokStavke.Naziv} like 'ab*'", in grid column order. With no filters it gives an empty
    ''' string.
    ''' </summary>
    Private Sub C1TrueDBGrid1_FilterChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.FilterChange
        Dim builder As StringBuilder = New StringBuilder()
        Dim Str As Object
        For Each col As C1DataColumn In C1TrueDBGrid1.Columns

            If col.FilterText.Length > 0 Then
                If builder.Length > 0 Then builder.Append(" AND ")
                builder.Append("{DokStavke." + col.DataField + "} like '" + col.FilterText + "*'")
            End If
        Next
        Str = builder.ToString()
        If Str <> "" Then Str = " AND " + Str
        RPFilterStr = Str
    End Sub


    ''' <summary>
    ''' Only the filter texts are cleared here. The caller resets RobaDV.RowFilter itself.
    ''' </summary>
    Sub IzbrisiFiltere()
        For Each col As C1DataColumn In C1TrueDBGrid1.Columns
            col.FilterText = ""
        Next
    End Sub
End Class
