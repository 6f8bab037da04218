' Loads goods rows, a layout table, a dummy table and warehouses into dsRoba, binds the goods view
' to a grid and sets up its columns, print forms and saved layout. Loading goes either through a
' web service or through the local data access layer, and both get the same four queries, table
' names and list-database connection. A text box sits above the grid's current column and jumps to
' the first row matching what is typed in that column. Printing saves layout and dummy data first,
' then picks a report file from the module number and the chosen form and sends it to screen or
' printer.
Imports System.Xml
Imports System.IO
Imports DataAccessLayer
Imports BHBut.ccfButtons
Imports System.Timers

Partial Public Class frmRoba
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection string to the database named by ZDekl.IMEMDB; the loading calls below pass
    ''' TConnStr3 instead.
    ''' </summary>
    Private TConnStr2 As Object
    ''' <summary>
    ''' Connection string to the list database, passed to whichever loading path runs.
    ''' </summary>
    Private TConnStr3 As Object
    ''' <summary>
    ''' Base row filter for the goods view; the demo clause is appended to it when the view is
    ''' built.
    ''' </summary>
    Private psql As Object
    Private TekPath As Object
    Private UKUPSTANJE As Object
    Private WithEvents DAcc As DataAccessLayer.DataAccess


    ''' <summary>
    ''' Builds filters, queries and connection strings, fills dsRoba, then binds views and
    ''' configures the grid; any exception skips the remaining steps and only shows its message.
    ''' </summary>
    Private Sub frmRoba_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Two-second interval; the Elapsed handler clears the pending search string.
            Timer2.Interval = 2000

            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' psql uses DataView filter syntax while psqlRP uses report field syntax, so the same
            ' exclusion applies to the grid and to reports.
            psql = "Sifra<>'zik454'"
            psqlRP = "{Roba.Sifra}<>'zik454'"

            ' In demo mode both filters gain a clause limiting rows to Counter at most 11;
            ' otherwise the clauses are emptied so later concatenation adds nothing.
            If ZDekl.DEMO Then
                sqlDEMO_R = " AND Counter<=11"
                sqlDEMO_RP = " AND {Roba.Counter}<=11"
                If Dekl.UPOZDEMO = True Then _
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
            Else
                sqlDEMO_R = ""
                sqlDEMO_RP = ""
            End If

            ' Query and table-name slots 1 to 4 are paired by index, and the count 4 passed to the
            ' loaders matches them; only goods with RobUsl=1 and GotProizv=0 are loaded.
            StrSQLListe(1) = "SELECT * FROM Roba WHERE RobUsl=1 AND GotProizv=0"
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM Postava"
            ImenaTablicaListe(2) = "Postava"

            StrSQLListe(3) = "SELECT * FROM Dummy"
            ImenaTablicaListe(3) = "Dummy"

            StrSQLListe(4) = "SELECT * FROM Skladista"
            ImenaTablicaListe(4) = "Skladista"

            ' Authent equal to 1 selects integrated Windows security; any other value puts the
            ' stored login ID and password into both strings.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' The service object is created in both branches but configured and called only when
            ' PREKO_WEB_SERVISA is True.
            Dim webServis As New RensaVia.FenmeFen
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim credntl As System.Net.NetworkCredential
                credntl = New System.Net.NetworkCredential(CStr(ZDekl.CrdntKorisnIme), _
                                                           CStr(ZDekl.CrdntLozinka))
                ' pre-authenticate using the NetworkCredential class 
                webServis.PreAuthenticate = True
                ' assign the credentials to the service object 
                webServis.Credentials = credntl
                ' The endpoint is built from the configured IP address and a fixed service path.
                webServis.Url = "http://" + _
                                ZDekl.IP_webservisa + _
                                "/RensaVia/FenmeFen.asmx"
                ' Merge adds the returned tables to dsRoba, so their names must match the
                ' Tables("Roba") and Tables("Skladista") lookups below.
                dsRoba.Merge(webServis.XMLDataSet( _
                                     4, StrSQLListe, _
                                     ImenaTablicaListe, _
                                     CStr(ZDekl.IMELISTMDB), _
                                     CStr(TConnStr3)))
            Else
                dsRoba.Merge(DAcc.XMLDataSetLok( _
                                     4, StrSQLListe, _
                                     ImenaTablicaListe, _
                                     CStr(ZDekl.IMELISTMDB), _
                                     CStr(TConnStr3)))
            End If

            ' Goods are sorted by Sifra and filtered by the base filter plus the demo clause;
            ' RobaCM is the currency manager the search handler moves.
            RobaDV = New DataView
            With RobaDV
                .Table = dsRoba.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
                .RowFilter = psql + sqlDEMO_R
            End With
            RobaCM = CType(BindingContext.Item(RobaDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(RobaDV, "", True)

            ' Warehouses are sorted by Red_br with no filter, and MaxBrSklad takes their row
            ' count.
            SkladistaDV = New DataView
            With SkladistaDV
                .Table = dsRoba.Tables("Skladista")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Red_br"
            End With
            SkladistaCM = CType(BindingContext.Item(SkladistaDV), CurrencyManager)
            MaxBrSklad = SkladistaDV.Count

            UKUPSTANJE = False
            PrikaziKoloneKolSald(Dekl.SklBroj)

            ' Clears entries 1 to 100 of SkladOznaka; entry 0 is left as it was.
            Dim i As Object
            For i = 1 To 100
                SkladOznaka(i) = 0
            Next

            PrikaziKolone()

            ' Podešavanje vrsta verzije
            PodesiVerzijuUProzoru()

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKolUk").Visible = False

            ' Modules 4 and 11 hide the column bound to GTekSaldP; Stampaj uses the same module
            ' numbers to choose the Roban reports.
            If TMODUL = 4 Or TMODUL = 11 Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item( _
                                                GTekSaldP).Visible = False
            End If
            rbtSvi.Checked = True
            IzrUk()
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("FiktStanje").Visible = False

            ' The three entries map to report forms 1 to 3 through SelectedIndex + 1 in Stampaj;
            ' the first is preselected.
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            ' A saved layout is loaded only when layouts are enabled and the file exists;
            ' otherwise the designer layout stays.
            LayOutFile = "RobaLyt.xml"
            ZDekl.LayoutPath = App_path() + "\" + LayOutFile
            If ZDekl.LAYOUTIPRIKAZ = True And File.Exists(ZDekl.LayoutPath) Then
                C1TrueDBGrid1.LoadLayout(ZDekl.LayoutPath)
            End If

            Panel1.Top = 9
            SrediDugmadImages(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub

    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnNovi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' The clicked column's data field becomes the first report sort field in Stampaj.
    ''' </summary>
    Private Sub C1TrueDBGrid1_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.HeadClick
        ZDekl.HeadClickField = e.Column.DataColumn.DataField
    End Sub

    ''' <summary>
    ''' Up arrow on the first row moves focus to the search box; Alt+O opens the card for the
    ''' current item.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If

        If e.KeyCode = Keys.O AndAlso e.Modifiers = Keys.Alt Then

            OtvoriKarticu()

        End If
    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress

    End Sub

    ''' <summary>
    ''' lastCol holds the new column and e.LastCol the previous one; on a column change the old
    ''' search text is cleared so it is not applied to the new column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim lastCol As Object = C1TrueDBGrid1.Col
        PostaviTextBox1()

        If lastCol <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current column: it sums the widths of visible columns to its left
    ''' plus one pixel each, adds the grid's left edge and record selector width, and subtracts the
    ''' horizontal scroll. Example: left 10, selector 20, visible columns of 80 and 60, offset 30
    ''' gives 10 + 20 + 81 + 61 - 30 = 142.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim NovaSirPix, NovaSirTotal
        Dim i As Object
        Dim nazivPolja
        Dim tekSir As Object = C1TrueDBGrid1.Col
        NovaSirPix = 0

        For i = 0 To tekSir - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then

                nazivPolja = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield

                NovaSirPix = NovaSirPix + _
                        C1TrueDBGrid1.Splits(0).DisplayColumns _
                                .Item(i).Width + 1
            End If
        Next

        NovaSirTotal = C1TrueDBGrid1.left + _
                C1TrueDBGrid1.RecordSelectorWidth + _
                        NovaSirPix - _
                                C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = NovaSirTotal
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(tekSir).Width
    End Sub


    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing column lookup or search leaves the position unchanged
    ''' without a message; blank or whitespace-only text returns at once.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim column = C1TrueDBGrid1.col
        Dim fieldName = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(column).DataColumn.DataField
        Dim searchString = TextBox1.Text

        If Trim(searchString) = "" Then Return

        Dim rb As Object = -1
        ' _findRowLike returns a row index, or -1 when nothing matches, which leaves the current
        ' row alone.
        rb = _findRowLike(searchString, fieldName, RobaCM)

        If rb > -1 Then
            ' Both the currency manager and the grid row are set so they stay in step.
            RobaCM.Position = rb
            C1TrueDBGrid1.Row = rb
        End If
    End Sub

    ''' <summary>
    ''' Clears the search string and stops the timer, so it fires once per enabling.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click

    End Sub


    ''' <summary>
    ''' Rebinds three fixed display columns to the field names held in GTekKol, GTekSaldN and
    ''' GTekSaldP and renames their captions; On Error Resume Next skips any column that is missing.
    ''' </summary>
    Public Sub PrikaziKoloneKolSald(ByVal TSklBroj)
        On Error Resume Next
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKol0").DataColumn.DataField = GTekKol
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekSaldN0").DataColumn.DataField = GTekSaldN
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekSaldP0").DataColumn.DataField = GTekSaldP
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKol0").DataColumn.Caption = "Stanje"
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekSaldN0").DataColumn.Caption = "Nabavni saldo"
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekSaldP0").DataColumn.Caption = "Prodajni saldo"
        If VRZ_NABCENE = False Then
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekSaldP0").Visible = False
        End If

    End Sub


    Private Sub rbtSvi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtSvi.CheckedChanged

    End Sub


    Private Sub rbtVecOdNul_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtVecOdNul.CheckedChanged

    End Sub

    Private Sub rbtManjOdNul_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtManjOdNul.CheckedChanged

    End Sub

    Private Sub rbtManjOdMin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtManjOdMin.CheckedChanged

    End Sub

    ''' <summary>
    ''' DEST 0 sends the report to screen and any other value to the printer; DirKorVar is two
    ''' folders above the application base plus \Knjig.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim DirKorVar As String
        Dim ApExPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim SubFolder2 As String = System.IO.Directory.GetParent(ApExPath).FullName
        SubFolder2 = System.IO.Directory.GetParent(SubFolder2).FullName
        DirKorVar = SubFolder2 + "\Knjig"

        Cursor.Current = Cursors.WaitCursor

        ' Stock and balance values, the grid layout and the dummy table are saved before the
        ' report reads dsRoba.
        UpisiStanjeSaldo0()


        Funkcije.spremiPostavuUBazu(Me, dsRoba)
        spremiDummy()


        ZDekl.ImeReporta = "Roba"
        ZDekl.OBLIK = (ListBox1.SelectedIndex + 1)
        ' Trim$ drops the leading space Str$ gives positive numbers, so form 2 gives Roba2.rpt.
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
        Dim DirRep As Object = TekPath

        ' The network reports folder replaces the application folder when network reports are
        ' enabled.
        If MREZNIREPORTI = True Then '(dozv za prikaz menija mrez reporti)
            DirRep = MrezniReportiDir
        End If

        ' Modules 4 or 11, 5 and 6 override the name and set a full path under their own
        ' subfolder; for example module 5 with form 3 gives DirRep\RobReporti\Robas3.rpt.
        If TMODUL = 4 Or TMODUL = 11 Then
            ZDekl.ImeReporta = "Roban"
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
            ZDekl.PunoImeReporta = DirRep + "\MatReporti\" + ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
        End If

        If ZDekl.TMODUL = 5 Then
            ZDekl.ImeReporta = "Robas"
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
            ZDekl.PunoImeReporta = DirRep + "\RobReporti\" + ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
        End If

        If ZDekl.TMODUL = 6 Then
            ZDekl.ImeReporta = "Robap"
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
            ZDekl.PunoImeReporta = DirRep + "\MaloprReporti\" + ZDekl.ImeReporta + Trim$(Str$(ZDekl.OBLIK)) + ".rpt"
        End If

        ZDekl.RPTSortTableIme = "Roba"
        ZDekl.RPTSortField1 = ZDekl.HeadClickField
        ZDekl.RPTSortField2 = ""
        ZDekl.RPTSortField3 = ""
        ' Direction 2 when the view's sort ends in DESC, otherwise 1; the load sets the sort to
        ' Sifra, which gives 1.
        If Strings.Right(RobaDV.Sort, 4) = "DESC" Then
            ZDekl.RPTSortDirection = 2
        Else
            ZDekl.RPTSortDirection = 1
        End If

        ZDekl.dsRPT = dsRoba

        ' The report formula is TReportFormula followed by RPFilterStr.
        ZDekl.ReportFormula = TReportFormula + RPFilterStr
        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            Funkcije.stampajReportNaPapir(ZDekl.OBLIK)
        End If
        Return
    End Sub


    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

End Class
