Imports CrystalDecisions.CrystalReports.Engine
''' <summary>
''' Edits the component list (Normativ rows) of the one article whose code is in
''' ZDekl.preslSifraNorm, and switches that article between the simple and complex kinds. Load
''' builds a connection string, pulls the Normativ, Roba, Postava and Dummy tables into dsTipArtikla
''' through either the RensaVia.FenmeFen web service or the local DataAccess layer, and binds a
''' filtered, Red_br-sorted view to the grid. Grid events check each typed code against Roba in
''' KontrolaSifre and copy its name, unit and price into the row. ZDekl.PONISTI is the shared cancel
''' flag among KontrolaSifre, the picker dialogs and the grid events. Closing saves Normativ,
''' Postava and Dummy and writes the chosen kind back to ZDekl; printing fills the single Dummy row
''' and hands the dataset to the report helpers.
''' </summary>
Public Class fmTipArtikla
    Dim TConnStr2
    Dim TConnStr3
    ''' <summary>
    ''' Slots 1 to 4 hold a SELECT, and slot 0 is left empty; the same index in ImenaTablicaListe
    ''' names the table that the query fills, and the count 4 is passed along with both arrays.
    ''' </summary>
    Dim StrSQLListe(4) As String
    Dim ImenaTablicaListe(4) As String
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Bound to NormativDV, which shows only this article's rows; its Position is what Current
    ''' returns in every grid handler.
    ''' </summary>
    Dim NormativCM As CurrencyManager
    Dim RobaCM As CurrencyManager
    ''' <summary>
    ''' Bound to NormativDV2, an unfiltered view over the same Normativ table; btnPrekopiraj filters
    ''' it to the article being copied from.
    ''' </summary>
    Dim NormativCM2 As CurrencyManager
    Dim NormativDV, RobaDV As DataView
    Dim NormativDV2 As DataView
    Dim TekPath
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    Dim ind
    ''' <summary>
    ''' Set in BeforeColUpdate and read in the AfterColUpdate that follows it, so the code lookup
    ''' result carries from one event to the next.
    ''' </summary>
    Dim PRONADJENASIFRA
    Dim _searchString As String = String.Empty

    ''' <summary>
    ''' Blocks closing while the last row still has a blank Sifra; otherwise it saves and then
    ''' reports the chosen kind through ZDekl.
    ''' </summary>
    Private Sub fmTipArtikla_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim CRow As DataRowView
        If NormativDV Is Nothing Then
            Exit Sub
        End If
        If NormativDV.Count > 0 Then
            'provjeri da se nije stisnula strelica dolje koja dodaje prazan red
            CRow = NormativDV(NormativDV.Count - 1)
            If Trim(CRow("Sifra")) = "" Then
                MsgBox("Dodali ste prazan redak." & Chr(13) & "Upišite podatke ili obrišite " & _
                                " redak.")
                ' Moves the cursor to the last row and then to column 1 so the user lands on the
                ' empty row that has to be filled or deleted.
                NormativCM.Position = dsTipArtikla.Tables("Normativ").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 1
                C1TrueDBGrid1.Focus()
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' The save runs before the flags are written, so a save failure raises from here before
        ' ZDekl changes.
        SpremiDataSet()
        ' Simple maps to 0 and complex to 1; Load reads the same values back in the opposite
        ' direction.
        If rbtJednostavni.Checked = True Then
            ZDekl.preslNormativ = 0
        Else
            ZDekl.preslNormativ = 1
        End If

        ' A checked box maps to 0 and an unchecked one to 1; Load checks the box only when the
        ' value is 0, so the two stay consistent.
        If chkGotProizv.Checked = True Then
            ZDekl.preslGotProizv = 0
        Else
            ZDekl.preslGotProizv = 1
        End If

    End Sub

    Private Sub fmTipArtikla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            ' Base folder for the report paths built in Stampaj and mnuOtvoriReport.
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            StrSQLListe(1) = "SELECT * FROM Normativ"
            ImenaTablicaListe(1) = "Normativ"

            StrSQLListe(2) = "SELECT * FROM Roba"
            ImenaTablicaListe(2) = "Roba"
            StrSQLListe(3) = "SELECT * FROM Postava"
            ImenaTablicaListe(3) = "Postava"

            StrSQLListe(4) = "SELECT * FROM Dummy"
            ImenaTablicaListe(4) = "Dummy"

            ' Authent 1 uses Windows integrated security; any other value puts ZDekl.LoginID and
            ' ZDekl.Password into the string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & _
                ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & _
                ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & _
                ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & _
                ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            Dim ws As New RensaVia.FenmeFen

            'ZA WEB SERVICE
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim wsCred As System.Net.NetworkCredential
                wsCred = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = wsCred
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                dsTipArtikla.Merge(ws.XMLDataSet(4, StrSQLListe, ImenaTablicaListe, _
                                              ZDekl.IMELISTMDB, TConnStr3))
            Else 'lokalno preko TCP
                dsTipArtikla.Merge(DAcc.XMLDataSetLok(4, StrSQLListe, ImenaTablicaListe, _
                                                     ZDekl.IMELISTMDB, TConnStr3))
            End If


            'OVO JE DODATO ZBOG IZVJEŠTAJA KALK
            NormativDV = New DataView
            With NormativDV
                .Table = dsTipArtikla.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True

                ' Single quotes are doubled so the code stays one string literal in the filter; a
                ' code A'1 becomes 'A''1'.
                .RowFilter = "SifrNorm='" & Replace(ZDekl.preslSifraNorm, "'", "''") & "'"
                ' New rows get Red_br = Count + 1, so this sort places each one last.
                .Sort = "Red_br"
            End With
            ' The BindingContext key is the view object itself, and SpremiDataSet uses the same
            ' key to end pending edits.
            NormativCM = Me.BindingContext(NormativDV)
            C1TrueDBGrid1.SetDataBinding(NormativDV, "", True)

            RobaDV = New DataView
            With RobaDV
                .Table = dsTipArtikla.Tables("Roba")
                ' Find searches the sort key, so this sort is what lets RobaDV.Find look up an
                ' article by its Sifra.
                .Sort = "Sifra"
            End With
            RobaCM = Me.BindingContext(RobaDV)

            NormativDV2 = New DataView
            With NormativDV2
                .Table = dsTipArtikla.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True

                .Sort = "Red_br"
            End With
            NormativCM2 = Me.BindingContext(NormativDV2)


            ' Centres the form horizontally; height 140 is the collapsed layout without GroupBox3,
            ' and rbtSlozeni_CheckedChanged expands it to 542.
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            Me.Top = 130
            Me.Height = 140
            GroupBox3.Visible = False
            btnOK.Top = 80

            lblSifra.Text = ZDekl.preslSifraNorm
            lblNaziv.Text = ZDekl.preslNazivNorm
            ' Setting Checked here raises the CheckedChanged handlers whenever the value changes,
            ' so the form can resize and the Roba Normativ flag can be written and saved during
            ' Load.
            If ZDekl.preslNormativ = 0 Then
                rbtJednostavni.Checked = True
                btnPrekopiraj2.Visible = False
            Else
                rbtSlozeni.Checked = True
                chkGotProizv.Visible = True
                btnPrekopiraj2.Visible = True
                If ZDekl.preslGotProizv = 0 Then
                    chkGotProizv.Checked = True
                End If
            End If

            'za potrebe faze 14.6.2010 fazu definiraj kao sirovinu 
            If Dekl.JePROIZVOD = True Then
                rbtSlozeni.Checked = True
                GroupBox2.Visible = False
                GroupBox1.Width = 707
                chkGotProizv.Checked = True
            Else
                GroupBox1.Width = 456
            End If


            ' The MPC column and the total panel appear only in this mode, and IzrUk fills the
            ' total at once.
            If ZDekl.VRZ_AUTOSERVIS = True Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MPC").Visible = True
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MPC").Visible = True
                Panel1.Visible = True
                IzrUk()
            Else
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MPC").Visible = False
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MPC").Visible = False
                Panel1.Visible = False
            End If

            ' The selected index plus one picks the report layout file, so "2.oblik" means
            ' TipArtikla2.rpt.
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            ' The picker button stays hidden until RowColChange finds rows in the view.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Button = False
            Call SrediDugmadImages(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs whenever this button's Checked state changes, in either direction; it marks the
    ''' article's Roba row as complex and saves Roba right away.
    ''' </summary>
    Private Sub rbtSlozeni_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtSlozeni.CheckedChanged
        Dim i
        i = -1
        ' Find returns -1 when the code is not in Roba, and the flag is then left untouched.
        i = RobaDV.Find(ZDekl.preslSifraNorm)
        If i > -1 Then
            RobaCM.Position = i
            Dim cRow As DataRowView
            cRow = RobaCM.Current
            cRow("Normativ") = 1
            cRow.EndEdit()
        End If

        ' HasChanges looks at the whole dataset, but only Roba is sent and accepted here, so
        ' pending Normativ edits wait for SpremiDataSet.
        If dsTipArtikla.HasChanges Then
            Dim ws As New RensaVia.FenmeFen
            If ZDekl.PREKO_WEB_SERVISA = True Then 'ZA WEB SERVICE
                Dim wsCred As System.Net.NetworkCredential
                wsCred = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = wsCred
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLListe(2), ZDekl.IMELISTMDB, "Roba", dsTipArtikla, TConnStr3)
            Else   'lokalno preko TCP
                DAcc.UpdateDstLok(StrSQLListe(2), ZDekl.IMELISTMDB, "Roba", dsTipArtikla, TConnStr3)
            End If
            dsTipArtikla.Tables("Roba").AcceptChanges()
        End If

        ' Expands to the full layout so GroupBox3 with the component grid is visible.
        Me.Height = 542
        GroupBox3.Visible = True
        btnOK.Top = 441
    End Sub

    ''' <summary>
    ''' Collapses the form back to the short layout and marks the Roba row as simple, saving Roba at
    ''' once in the same way as the complex handler.
    ''' </summary>
    Private Sub rbtJednostavni_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtJednostavni.CheckedChanged

        Me.Height = 140
        GroupBox3.Visible = False
        btnOK.Top = 80

        Dim i
        i = -1
        i = RobaDV.Find(ZDekl.preslSifraNorm)
        If i > -1 Then
            RobaCM.Position = i
            Dim cRow As DataRowView
            cRow = RobaCM.Current
            cRow("Normativ") = 0
            cRow.EndEdit()
        End If

        If dsTipArtikla.HasChanges Then
            Dim ws As New RensaVia.FenmeFen
            If ZDekl.PREKO_WEB_SERVISA = True Then 'ZA WEB SERVICE
                Dim wsCred As System.Net.NetworkCredential
                wsCred = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = wsCred
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLListe(2), ZDekl.IMELISTMDB, "Roba", dsTipArtikla, TConnStr3)
            Else   'lokalno preko TCP
                DAcc.UpdateDstLok(StrSQLListe(2), ZDekl.IMELISTMDB, "Roba", dsTipArtikla, TConnStr3)
            End If
            dsTipArtikla.Tables("Roba").AcceptChanges()
        End If

    End Sub

    ''' <summary>
    ''' Adds a blank component row, but only after the current and last rows have a code and the
    ''' demo row limit allows another row.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            Dim CRow As DataRowView
            Dim x, i, j, ts, SifraArtikla

            ' STATDOZV 3 leaves the form without adding rows; DodajPrazanRed and ButtonClick check
            ' the same value.
            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If


            ' The non-blank start value lets an empty view pass the blank-code test below; with
            ' zero rows ts stays "xxyy" and adding goes ahead.
            ts = "xxyy" 'stavio sam u ts samo neki slučajni string kao početnu vrijednost
            'KOJI PODRAZUMIJEVA SVE MOGUĆE ONE UVJETE DOLJE
            'DA SE PROVJERI DALI JE PRAZAN REDAK. SAD JE KONTROLA ODMAH PRILIKOM
            'POČETKA UPISIVANJA PODATAKA
            If NormativDV.Count > 0 Then
                CRow = NormativCM.Current
                j = CRow("Sifra")
                If Not IsDBNull(j) Then
                    ' Only a single space in the current row is caught here; the last row is then
                    ' tested with Trim, which catches any blank.
                    If j = " " Then
                        C1TrueDBGrid1.Focus()
                        ZDekl.PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                    CRow = NormativDV(NormativDV.Count - 1)
                    ts = CRow("Sifra")
                End If
            End If

            If Trim(ts) = "" Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                ZDekl.PONISTI = True
                Exit Sub
            End If

            ' The test is Count > 10, so a view with 10 rows may still get an 11th, and one with
            ' 11 is refused.
            If ZDekl.DEMO = True Then
                If NormativDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If


            DodajPrazanRed()

            ' Position is set to Count, one past the last index; CurrencyManager clamps it to the
            ' last row, which is the new one because its Red_br is highest.
            x = NormativCM.Position
            NormativCM.Position = NormativDV.Count
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Focus()
            ' Clearing the shared flag here keeps a cancel left over from an earlier check from
            ' affecting the next edit.
            ZDekl.PONISTI = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Button = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a Normativ row with the defaults the grid expects; because SifrNorm is the current
    ''' article, the filtered NormativDV shows it right after Rows.Add.
    ''' </summary>
    Private Sub DodajPrazanRed()
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If

        Dim Ftable As DataRow
        Ftable = dsTipArtikla.Tables("Normativ").NewRow()

        Ftable("SifrNorm") = ZDekl.preslSifraNorm
        Ftable("Sifra") = ""
        Ftable("Kolicina") = 0
        ' Red_br follows the visible count: with 3 rows shown, the new row gets 4.
        Ftable("Red_br") = NormativDV.Count + 1

        ' MPC and UkMPC are set only in this mode, so IzrUk and the price arithmetic see 0 rather
        ' than an empty value.
        If ZDekl.VRZ_AUTOSERVIS = True Then
            Ftable("MPC") = 0
            Ftable("UkMPC") = 0
        End If

        dsTipArtikla.Tables("Normativ").Rows.Add(Ftable)
        Ftable.EndEdit()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Commits any open grid or binding edit first, so that HasChanges sees edits still in
    ''' progress; without this the last typed cell could be lost.
    ''' </summary>
    Public Sub SpremiDataSet()
        Me.BindingContext.Item(NormativDV).EndCurrentEdit()
        Me.BindingContext.Item(dsTipArtikla.Tables("Postava")).EndCurrentEdit()
        Me.BindingContext.Item(dsTipArtikla.Tables("Dummy")).EndCurrentEdit()
        If dsTipArtikla.HasChanges Then 'Ako ima nešto novo za spremiti
            ' ZDekl.PROMJENA tells the caller whether anything was written.
            ZDekl.PROMJENA = True
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim ws As New RensaVia.FenmeFen
            If ZDekl.PREKO_WEB_SERVISA = True Then 'ZA WEB SERVICE
                Dim wsCred As System.Net.NetworkCredential
                wsCred = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = wsCred
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ' Normativ is sent first, then Postava, then Dummy; on the web path each of the
                ' first two tables is accepted right after its update.
                ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Normativ", dsTipArtikla, TConnStr3)
                dsTipArtikla.Tables("Normativ").AcceptChanges()
                ws.UpdateDst(StrSQLListe(3), ZDekl.IMELISTMDB, "Postava", dsTipArtikla, TConnStr3)
                dsTipArtikla.Tables("Postava").AcceptChanges()
                ws.UpdateDst(StrSQLListe(4), ZDekl.IMELISTMDB, "Dummy", dsTipArtikla, TConnStr3)

            Else   'lokalno preko TCP
                DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Normativ", dsTipArtikla, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(3), ZDekl.IMELISTMDB, "Postava", dsTipArtikla, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(4), ZDekl.IMELISTMDB, "Dummy", dsTipArtikla, TConnStr3)
            End If
            ' AcceptChanges resets row states so the next save does not send the same rows again.
            dsTipArtikla.AcceptChanges()
        Else
            ZDekl.PROMJENA = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current component row after confirmation; the row leaves the view and is sent as
    ''' a delete on the next save.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' While the grid is still on its own new-row line, nothing is deleted and focus goes
            ' back to the grid.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If


            If NormativDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If


            If MessageBox.Show("Briši redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Dim CRow As DataRowView = NormativCM.Current
            CRow.Delete()
            If ZDekl.VRZ_AUTOSERVIS = True Then
                IzrUk()
            End If
            C1TrueDBGrid1.Focus()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' After a cell is committed, a validated code fills the row's name, unit and price from the
    ''' Dekl values that KontrolaSifre loaded; in ZDekl.VRZ_AUTOSERVIS mode it also keeps quantity,
    ''' unit price and line total consistent.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate

        Dim e1 As Object = C1TrueDBGrid1.Col
        Dim a
        ' The grid reports a display column index, and the DataField gives the column's name in
        ' the table.
        a = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(e1).DataColumn.DataField

        Dim CRow As DataRowView
        CRow = NormativCM.Current
        If a = "Sifra" Then
            If PRONADJENASIFRA = True Then


                ' The name is cut to at most 80 characters.
                CRow("Naziv") = Microsoft.VisualBasic.Left(Dekl.preslNaziv, 80)
                CRow("Jed_mj") = Dekl.preslJed_mj

                If ZDekl.VRZ_AUTOSERVIS = True Then
                    CRow("MPC") = Dekl.preslMPC
                End If

                CRow.EndEdit()
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind - 1
            End If
        End If


        If ZDekl.VRZ_AUTOSERVIS = True Then
            ' A changed quantity or price recomputes the line total: 3 × 12.5 gives UkMPC 37.5.
            If a = "Kolicina" Or a = "MPC" Then
                CRow("UkMPC") = CRow("Kolicina") * CRow("MPC")
                CRow.EndEdit()
            End If
            ' A changed total derives the unit price: 37.5 / 3 gives MPC 12.5; with quantity 0 the
            ' division is skipped and only the edit is committed.
            If a = "UkMPC" Then
                If CRow("Kolicina") <> 0 Then
                    CRow("MPC") = CRow("UkMPC") / CRow("Kolicina")
                End If
                CRow.EndEdit()
            End If
            ' Recomputes the footer total after every column change in this mode.
            IzrUk()

        End If

    End Sub

    ''' <summary>
    ''' Checks a typed code before the grid stores it; a cancel keeps the cell in edit mode so the
    ''' user must correct it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate

        Dim e1 As Object = C1TrueDBGrid1.Col
        Dim a, Value
        a = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(e1).DataColumn.DataField

        'ako se provjerava šifra onda nadji u šiframa i ubaci ostale vrijednosti

        If a = "Sifra" Then
            Value = C1TrueDBGrid1.Columns("Sifra").Text
            ' KontrolaSifre reports only through ZDekl.PONISTI; True means the code is unknown,
            ' belongs to a complex article, or the lookup failed.
            KontrolaSifre(Value)
            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If
            ' A blank code is always accepted and never counts as found, so AfterColUpdate copies
            ' nothing for it.
            If Trim(Value) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Opens the article picker for the current row and copies the picked article's code, name,
    ''' unit and, in ZDekl.VRZ_AUTOSERVIS mode, price into it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If


        ' A locked Sifra column means the row already has a code, so the picker does nothing.
        If C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True Then
            Exit Sub
        End If

        ' These ZDekl flags are set before the dialog opens because frmIzbArt reads its settings
        ' from them.
        ZDekl.STAMPKARTICE = 0
        ZDekl.PRESLIKAJ = True
        ZDekl.PRIKAZUJUSLUGE = True
        Dim izbartikl As New frmIzbArt
        izbartikl.ShowDialog()
        izbartikl.Dispose()
        ' The dialog leaves PONISTI False only when an article was picked; the Dekl.presl fields
        ' then hold that article's data.
        If ZDekl.PONISTI = False Then
            Dim CRow As DataRowView
            CRow = NormativCM.Current
            CRow("Sifra") = Dekl.preslSifra
            CRow("Naziv") = Microsoft.VisualBasic.Left(Dekl.preslNaziv, 80)
            CRow("Jed_mj") = Dekl.preslJed_mj

            If ZDekl.VRZ_AUTOSERVIS = True Then
                CRow("MPC") = Dekl.preslMPC
            End If
            CRow.EndEdit()


            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        End If

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Gives a row started in the grid's own new-row line the same defaults that DodajPrazanRed
    ''' uses, apart from the price columns.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        Dim CRow As DataRowView
        CRow = NormativCM.Current
        CRow("Sifra") = ""
        CRow("SifrNorm") = ZDekl.preslSifraNorm
        CRow("Kolicina") = 0
        CRow("Red_br") = NormativDV.Count + 1
        CRow.EndEdit()
    End Sub

    ''' <summary>
    ''' On each cursor move this keeps a blank row at the end, locks Sifra once a code is entered,
    ''' and sets the highlight style to match.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim e1, e0, j, rr, i, f, SifraArtikla
            e1 = C1TrueDBGrid1.Col
            e0 = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(e1).DataColumn.DataField

            rr = NormativDV.Count

            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 1
            End If
            f = C1TrueDBGrid1.Row
            'Ako si pritisnuo na strelicu dolje a nisi ispunio
            'sadašni red onda se nemoj kretati
            If f = rr Then
                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then

                    Exit Sub
                End If

                If ZDekl.DEMO = True Then
                    If NormativDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                End If

                DodajPrazanRed()
                ' Count is clamped to the last index, so the cursor lands on the row that was just
                ' added.
                NormativCM.Position = NormativDV.Count
                j = NormativCM.Position
            End If


            ' Locked columns show no highlight so they do not look editable.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(e0).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If

            If rr = 0 Then
                Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
            End If
            ' In the code column a filled code is locked so that a saved component cannot be
            ' overwritten; a blank one stays open for typing.
            If e0 = "Sifra" Then
                SifraArtikla = C1TrueDBGrid1.Columns("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

                Else


                    'ako je šifra prazna onda polje šifra stavi u otključano
                    'inače vraća na prethodni red
                    If SifraArtikla <> "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    End If
                End If

            ElseIf e0 = "Naziv" Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            Else
                ' When the cursor is in any other column, Sifra is locked if the row's code is
                ' blank and unlocked if it is filled.
                SifraArtikla = C1TrueDBGrid1.Columns("Sifra").Text

                If Trim(SifraArtikla) = "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                End If
            End If

            If e0 = "Red_br" Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            End If

            ' A fully locked split is also shown greyed.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If

            ' The picker button is shown only when the view has rows.
            If NormativDV.Count <= 0 Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Button = False
            Else
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Button = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a code in Roba, copies the article's fields into Dekl, and reports the result
    ''' through ZDekl.PONISTI: False for a blank code or a found ordinary article, and True for an
    ''' unknown code, a complex article or an error.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)
        Try
            If Trim(TValue) <> "" Then
                Try
                    Dim x
                    x = -1
                    ' Find depends on RobaDV being sorted by Sifra, which Load sets up.
                    x = RobaDV.Find(TValue)
                    If x > -1 Then
                        Dekl.preslSifra = RobaDV.Item(x)("Sifra")
                        Dekl.preslNaziv = RobaDV.Item(x)("Naziv")
                        Dekl.preslArtikl = RobaDV.Item(x)("Artikl")
                        Dekl.preslSpec = RobaDV.Item(x)("Spec")
                        Dekl.preslJed_mj = RobaDV.Item(x)("Jed_mj")
                        Dekl.preslBarKod = RobaDV.Item(x)("BarKod")
                        Dekl.preslPC = RobaDV.Item(x)("PC")
                        Dekl.preslMPC = RobaDV.Item(x)("MPC")
                        Dekl.preslPCVal = RobaDV.Item(x)("PCval")
                        Dekl.preslProizvodac = RobaDV.Item(x)("Proizvodac")
                        Dekl.preslMjera = RobaDV.Item(x)("Mjera")
                        ' A Mjera of 0 is stored as 1.
                        If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1
                        Dekl.preslTipPoreza = RobaDV.Item(x)("TipPoreza")
                        Dekl.preslPCsaPDV = RobaDV.Item(x)("PCsaPDV")
                        Dekl.preslStopaPDV = RobaDV.Item(x)("StopaPDV")
                        Dekl.preslMinKol = RobaDV.Item(x)("MinKol")
                        Dekl.PreslSifraGrupe = RobaDV.Item(x)("SifraGrupe")
                        ' ZDekl.preslGotProizv is overwritten here with the looked-up article's
                        ' value; FormClosing sets it again from the checkbox.
                        ZDekl.preslGotProizv = RobaDV.Item(x)("GotProizv")
                        ' ZDekl.GTekKol holds the name of a Roba column, so the column read here
                        ' is picked at run time; a null value gives a stock of 0.
                        If Not IsDBNull(RobaDV.Item(x)(ZDekl.GTekKol)) Then
                            ZDekl.PreslStanje = RobaDV.Item(x)(ZDekl.GTekKol)
                        Else
                            ZDekl.PreslStanje = 0
                        End If

                        ' An article flagged GotProizv = 1 is refused as a component, and its data
                        ' has already been copied into Dekl by this point.
                        If RobaDV.Item(x)("GotProizv") = 1 Then
                            MsgBox("Šifra " & Dekl.preslSifra & " je upotrijebljena za složeni artikl " & Dekl.preslNaziv & ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If
                        ZDekl.PONISTI = False
                    Else
                        MsgBox("Šifre " & TValue & " nema u listi artikala")
                        ZDekl.PONISTI = True
                    End If
                Catch ex As Exception
                    ZDekl.PONISTI = True
                    MessageBox.Show(ex.Message)
                End Try
            Else
                ZDekl.PONISTI = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Validated

    End Sub

    ''' <summary>
    ''' Copies the component list of another product into this one; codes already present add their
    ''' quantity to the existing row and new codes are appended.
    ''' </summary>
    Private Sub btnPrekopiraj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrekopiraj.Click
        Dim i As New frmListaPrizvodaZaNormativ
        i.ShowDialog()
        i.Dispose()

        If ZDekl.PONISTI = False Then

            ' Copying a product onto itself is refused; this also keeps the rows appended below
            ' out of the NormativDV2 set being enumerated.
            If ZDekl.preslSifraNorm = Dekl.preslSifraProizvodaKopiraj Then
                MsgBox("Pa ovo već jeste taj proizvod.")
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            ' NormativDV2 now shows only the source rows; the rows added below carry the current
            ' article's SifrNorm, so they do not enter this set during the loop.
            NormativDV2.RowFilter = "SifrNorm='" & Replace(Dekl.preslSifraProizvodaKopiraj, "'", "''") & "'"

            Dim Red_br = 1
            For Each drv As DataRowView In NormativDV2

                Dim r As DataRow = drv.Row
                Dim Sif, DodajZapis, P
                Sif = r("Sifra")

                DodajZapis = False
                If NormativDV.Count = 0 Then
                    DodajZapis = True
                Else
                    ' A result above -1 means the code is already in the list, and the row is then
                    ' taken from NormativCM.Current, so this branch depends on the helper leaving
                    ' NormativCM on the match.
                    P = Funkcije._findRowJedanPoJedan0(Sif, "Sifra", NormativCM, NormativDV)
                    If P > -1 Then
                        DodajZapis = False
                    Else
                        DodajZapis = True
                    End If
                End If
                Dim X As DataRow
                If DodajZapis = True Then
                    X = dsTipArtikla.Tables("Normativ").NewRow()
                Else
                    Dim CRow
                    CRow = NormativCM.Current
                    X = CRow.Row
                End If

                If DodajZapis = True Then
                    X("SifrNorm") = ZDekl.preslSifraNorm
                    X("Sifra") = r("Sifra")
                    X("Naziv") = Microsoft.VisualBasic.Left(r("Naziv"), 80)
                    X("Jed_mj") = r("Jed_mj")
                    X("Kolicina") = r("Kolicina")
                    X("Red_br") = NormativDV.Count + 1
                Else
                    ' Quantities add: a source quantity of 2 on an existing quantity of 3 gives 5.
                    X("Kolicina") = X("Kolicina") + r("Kolicina")
                End If
                If DodajZapis = True Then
                    dsTipArtikla.Tables("Normativ").Rows.Add(X)
                End If
                X.EndEdit()
            Next
        End If

        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' DEST 0 shows the report on screen and any other value prints it; both routes first store
    ''' Postava and the Dummy header.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim DirName As String
        Dim AppPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim TMPath As String = System.IO.Directory.GetParent(AppPath).FullName
        TMPath = System.IO.Directory.GetParent(TMPath).FullName
        DirName = TMPath & "\Knjig"

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Call Funkcije.spremiPostavuUBazu(Me, dsTipArtikla)

        spremiDummy()

        ZDekl.ImeReporta = "TipArtikla"
        ' ListBox1 index 1 gives layout 2 and the file name TipArtikla2.rpt.
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1

        ZDekl.ImeFajlReport = ZDekl.ImeReporta & Trim(Str(ZDekl.OBLIK)) & ".rpt"
        Dim MREZA = TekPath
        ' When ZDekl.MREZNIREPORTI is set, the shared report folder replaces the application
        ' folder.
        If ZDekl.MREZNIREPORTI = True Then
            MREZA = ZDekl.MrezniReportiDir
        End If

        ' Modules 4 and 11 use MatReporti, 5 uses RobReporti and 6 uses MaloprReporti; any other
        ' module leaves ZDekl.PunoImeReporta as it was.
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            ZDekl.PunoImeReporta = MREZA & "\MatReporti\" & ZDekl.ImeReporta & Trim(Str( _
                ZDekl.OBLIK)) & ".rpt"
        End If
        If ZDekl.TMODUL = 5 Then
            ZDekl.PunoImeReporta = MREZA & "\RobReporti\" & ZDekl.ImeReporta & Trim(Str( _
                ZDekl.OBLIK)) & ".rpt"
        End If
        If ZDekl.TMODUL = 6 Then
            ZDekl.PunoImeReporta = MREZA & "\MaloprReporti\" & ZDekl.ImeReporta & Trim(Str( _
                ZDekl.OBLIK)) & ".rpt"
        End If

        ' The report helpers read the dataset and the selection formula from ZDekl; the formula
        ' limits the report to this article, with quotes doubled as in the view filter.
        ZDekl.dsRPT = dsTipArtikla
        ZDekl.ReportFormula = "{Normativ.SifrNorm} = '" & Replace(ZDekl.preslSifraNorm, "'", "''") & "'"
        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If

    End Sub

    'ZA OPĆE ENUMERACIJE Spremnike Dummy
    Sub spremiDummy()
        ' Keeps the Dummy table at one row for the report header: it reuses the current row or
        ' creates one, clears every text and number field, and then writes the article code and
        ' name into Text1 and Text2.
        Dim BrojRedova
        Dim DodajZapis
        Dim Dv As New DataView

        Dv.Table = dsTipArtikla.Tables("Dummy")
        Dim CM As CurrencyManager
        CM = Me.BindingContext(dsTipArtikla.Tables("Dummy"))

        Dim FTable As DataRow
        If Dv.Count = 0 Then
            DodajZapis = True
            FTable = dsTipArtikla.Tables("Dummy").NewRow
        Else
            DodajZapis = False
            Dim CRow As DataRowView
            CRow = CM.Current
            FTable = CRow.Row
        End If

        FTable("Text1") = ""
        FTable("Text2") = ""
        FTable("Text3") = ""
        FTable("Text4") = ""
        FTable("Text5") = ""
        FTable("Text6") = ""
        FTable("Text7") = ""
        FTable("Text8") = ""
        FTable("Text9") = ""
        FTable("Text10") = ""
        FTable("Text11") = ""
        FTable("Text12") = ""
        FTable("Text13") = ""
        FTable("Text14") = ""
        FTable("Text15") = ""
        FTable("Text16") = ""
        FTable("Text17") = ""
        FTable("Text18") = ""
        FTable("Text19") = ""
        FTable("Text20") = ""
        FTable("Text21") = ""
        FTable("Text22") = ""
        FTable("Text23") = ""
        FTable("Text24") = ""
        FTable("Text25") = ""
        FTable("Text26") = ""
        FTable("Text27") = ""
        FTable("Text28") = ""
        FTable("Text29") = ""
        FTable("Text30") = ""
        FTable("Text31") = ""
        FTable("Text32") = ""
        FTable("Text33") = ""
        FTable("Text34") = ""
        FTable("Text35") = ""
        FTable("Text36") = ""
        FTable("Text37") = ""
        FTable("Text38") = ""
        FTable("Text39") = ""
        FTable("Text40") = ""
        FTable("Text41") = ""
        FTable("Text42") = ""
        FTable("Text43") = ""
        FTable("Text44") = ""
        FTable("Text45") = ""


        FTable("Memo") = ""
        FTable("Broj1") = 0
        FTable("Broj2") = 0
        FTable("Broj3") = 0
        FTable("Broj4") = 0
        FTable("Broj5") = 0

        FTable("Broj6") = 0
        FTable("Broj7") = 0
        FTable("Broj8") = 0
        FTable("Broj9") = 0
        FTable("Broj10") = 0

        FTable("Broj11") = 0
        FTable("Broj12") = 0
        FTable("Broj13") = 0
        FTable("Broj14") = 0
        FTable("Broj15") = 0

        FTable("Broj16") = 0
        FTable("Broj17") = 0
        FTable("Broj18") = 0
        FTable("Broj19") = 0
        FTable("Broj20") = 0

        'OVO SAM DODAO ZBOG REPORTA SIROVINA DOBAVLJAČA
        FTable("Text1") = lblSifra.Text
        FTable("Text2") = lblNaziv.Text


        ' Only a newly created row is added; a reused row already belongs to the table.
        If DodajZapis = True Then
            dsTipArtikla.Tables("Dummy").Rows.Add(FTable)
        End If

        FTable.EndEdit()

        ' With two rows present, the one at position 1 is deleted and the deletion is saved and
        ' accepted at once, leaving a single row.
        If Dv.Count = 2 Then
            CM.Position = 1
            Dim CRow As DataRowView
            CRow = CM.Current
            CRow.Delete()
            If ZDekl.PREKO_WEB_SERVISA = True Then 'ZA WEB SERVICE
                Dim ws As New RensaVia.FenmeFen
                Dim wsCred As System.Net.NetworkCredential
                wsCred = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = wsCred
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLListe(4), ZDekl.IMELISTMDB, "Dummy", dsTipArtikla, TConnStr3)
            Else   'lokalno preko TCP
                DAcc.UpdateDstLok(StrSQLListe(4), ZDekl.IMELISTMDB, "Dummy", dsTipArtikla, TConnStr3)
            End If
            dsTipArtikla.Tables("Dummy").AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Hides the finished-product box and the second copy button in the simple kind.
    ''' </summary>
    Private Sub rbtJednostavni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtJednostavni.Click
        chkGotProizv.Visible = False
        btnPrekopiraj2.Visible = False
    End Sub

    Private Sub rbtSlozeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtSlozeni.Click
        chkGotProizv.Visible = True
        btnPrekopiraj2.Visible = True
    End Sub

    Private Sub chkGotProizv_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGotProizv.CheckedChanged

    End Sub

    Private Sub btnPrekopiraj2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrekopiraj2.Click
        ' Copying from another product is offered only in modules 4 and 11.
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            btnPrekopiraj_Click(sender, e)
        Else
            Exit Sub 'cirka šifrarnik za sada to ne trebaju znati
        End If

    End Sub


    Private Sub chkGotProizv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGotProizv.Click
    End Sub

    Private Sub btnRenumeriraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenumeriraj.Click
        Renumeriraj()
    End Sub
    ''' <summary>
    ''' Renumbers Red_br as 1, 2, 3 and so on in the displayed order, so rows numbered 2, 5 and 9
    ''' become 1, 2 and 3.
    ''' </summary>
    Sub Renumeriraj()
        Dim Red = 1
        For Each drv1 As DataRowView In NormativDV
            Dim r As DataRow = drv1.Row
            r("Red_br") = Red
            r.EndEdit()
            Red = Red + 1
        Next
    End Sub

    ''' <summary>
    ''' Opens the selected layout file itself; unlike Stampaj, the path always uses the MatReporti
    ''' folder whatever the module.
    ''' </summary>
    Private Sub mnuOtvoriReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOtvoriReport.Click
        Try
            Dim DirName As String
            Dim AppPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Dim TMPath As String = System.IO.Directory.GetParent(AppPath).FullName
            TMPath = System.IO.Directory.GetParent(TMPath).FullName
            DirName = TMPath & "\Knjig"
            ZDekl.ImeReporta = "TipArtikla"
            ZDekl.OBLIK = ListBox1.SelectedIndex + 1

            ZDekl.ImeFajlReport = ZDekl.ImeReporta & Trim(Str(ZDekl.OBLIK)) & ".rpt"
            Dim MREZA = TekPath
            If ZDekl.MREZNIREPORTI = True Then
                MREZA = ZDekl.MrezniReportiDir
            End If

            ZDekl.PunoImeReporta = MREZA & "\MatReporti\" & ZDekl.ImeReporta & Trim(Str(ZDekl.OBLIK)) & ".rpt"
            Funkcije.OtvoriReport(ZDekl.PunoImeReporta)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sums UkMPC over the visible rows into lblUkMPC.
    ''' </summary>
    Sub IzrUk()
        ' On Error Resume Next makes a failing addition, such as a null UkMPC, skip that row and
        ' leave the running sum unchanged.
        On Error Resume Next
        Dim X, ukupno, ukMPC
        Dim dv As DataView = NormativDV
        ukupno = 0
        ' With no rows, the label keeps its previous text.
        If NormativDV.Count = 0 Then
            Exit Sub
        End If
        For Each drv As DataRowView In dv
            Dim r As DataRow = drv.Row
            ukupno = ukupno + r("UkMPC")
        Next

        ' The Standard format shows thousand separators and two decimals, using the current
        ' culture, for example 1,234.50.
        lblUkMPC.Text = Format(ukupno, "Standard")

    End Sub
End Class
