Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports System.IO
Imports DataAccessLayer.DataAccess
Imports System.Data

''' <summary>
''' Form that loads the DokStavke rows for the Sifra in Dekl.preslSifra and the current warehouse
''' number, shows them in C1TrueDBGrid1 through DokStavkeDV, and lets the user switch column sets
''' and a date period through shared filter strings. Total labels are kept up to date by IzrUk, and
''' changes are written back by SpremiDataSet, either over the web service proxy or through
''' DataAccess directly.
''' </summary>
Public Class frmKartica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection strings built in Load from ZDekl settings, using either integrated security or a
    ''' login and password.
    ''' </summary>
    Dim TConnStr2, TConnStr3
    ''' <summary>
    ''' Parallel arrays: StrSQLP(i) is the SELECT for the table named ImenaTablica(i). Slots 1 to 5
    ''' are filled in Load and reused by SpremiDataSet as each table's update query; slot 0 stays
    ''' empty.
    ''' </summary>
    Dim StrSQLP(5) As String
    Dim ImenaTablica(5) As String
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' DokStavkeCM follows the grid's selected row; btnBrisi and SpremiDataSet rely on it.
    ''' </summary>
    Dim DokStavkeCM, TrgKnjCM As CurrencyManager
    Dim DokStavkeDV, TrgKnjDV As DataView
    Dim TekPath, SQLSkladiste As Object
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    Dim ind As Object

    ''' <summary>
    ''' TIPPRIKAZA is 0, 1 or 2, set by the three radio buttons, and picks the report name.
    ''' sqlPeriod and sqlPeriodPreth are DataView filter clauses for the chosen period and for
    ''' everything before it. sqlRPPeriod1 and sqlRPPeriod2 hold the same period as report formula
    ''' text, the second prefixed with " AND ".
    ''' </summary>
    Dim TIPPRIKAZA, sqlPeriod, sqlRPPeriod1, sqlRPPeriod2, sqlPeriodPreth As Object
    ''' <summary>
    ''' False only after the last SpremiDataSet call threw; FormClosing and btnObracunaj read it.
    ''' </summary>
    Dim spremljeno As Boolean = True

    Sub New()
        MyBase.New()

        ' "BrSkl>-9" is the no-period filter: it keeps rows whose BrSkl exceeds -9 and lets " AND
        ' ..." clauses be appended unchanged. IzrUk compares against this exact text and btnPeriod
        ' resets to it, so all three must stay identical.
        sqlPeriod = "BrSkl>-9"
        sqlPeriodPreth = ""

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Saves before closing; if saving threw, OdustaniOdZatvaranja decides whether the close is
    ''' cancelled, so failed edits are not dropped without asking.
    ''' </summary>
    Private Sub frmKartica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
        If Not spremljeno Then
            If OdustaniOdZatvaranja() Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: the query arrays and connection strings must exist before the dataset is
    ''' filled, and the views must exist before the radio buttons are set, because their
    ''' CheckedChanged handlers write DokStavkeDV.RowFilter. IzrUk runs after that so the totals
    ''' follow the filter picked for the module. Any exception is only shown in a message box.
    ''' </summary>
    Private Sub frmKartica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            SQLSkladiste = " WHERE BrSkl=" & Str(Dekl.SklBroj)
            ' Single quotes in the code are doubled so the value stays inside the SQL string
            ' literal. Str puts a leading space before non-negative numbers (Str(12) is " 12"),
            ' which SQL accepts.
            StrSQLP(1) = "SELECT * FROM DokStavke" + SQLSkladiste + " AND Sifra='" + Replace(Trim(Dekl.preslSifra), "'", "''") + "'"
            ImenaTablica(1) = "DokStavke"
            StrSQLP(2) = "SELECT * FROM Postava"
            ImenaTablica(2) = "Postava"
            StrSQLP(3) = "SELECT * FROM Dummy"
            ImenaTablica(3) = "Dummy"
            ' Loaded under the name DokStavkeZpc; this is the table handed to
            ' SkladisneFunkcije.ObračunajKarticu in btnObracunaj_Click.
            StrSQLP(4) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(4) = "DokStavkeZpc"
            Dim StrSQLN As String
            StrSQLN = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            StrSQLP(5) = StrSQLN
            ImenaTablica(5) = "TrgKnj"
            'Novo - za web servis
            If ZDekl.Authent = 1 Then
                ' Both strings point at the same server; integrated security is used when Authent
                ' is 1, otherwise the ZDekl login and password go into the string.
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else ' ukoliko nema authentication-a...
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            '...ubačeno zbog web servisa
            DAcc = New DataAccessLayer.DataAccess
            Dim proxy As New Proizvodnja.RensaVia.FenmeFen
            ' Both branches merge the same five queries into dsKartica, and the rest of the form
            ' finds the tables by the names in ImenaTablica.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                'PREKO WEB SERVISA
                Dim cred As System.Net.NetworkCredential
                cred = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' PreAuthenticate lets later requests send the credentials without waiting for a
                ' challenge.
                proxy.PreAuthenticate = True
                proxy.Credentials = cred

                proxy.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsKartica.Merge(proxy.XMLDataSet(5, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            Else
                dsKartica.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            End If
            ' Sorting by RbTK then RnNivSort gives the grid's row order; both columns are hidden
            ' below and can be shown again with Alt+D.
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsKartica.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "RbTK, RnNivSort"
            End With
            ' The CurrencyManager comes from the form's BindingContext for the same view the grid
            ' is bound to, so DokStavkeCM.Current is the grid's selected row.
            DokStavkeCM = BindingContext.Item(DokStavkeDV)
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)

            ' TrgKnj rows limited to Tip 5 in Red_br order; because Str(5) gives " 5", the filter
            ' text reads "Tip= 5".
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsKartica.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" & Str(5)
            End With
            TrgKnjCM = BindingContext.Item(TrgKnjDV)

            lblSifra.Text = ""
            lblNaziv.Text = ""
            lblArtikl.Text = ""
            lblSpec.Text = ""

            ' The labels start empty and take a Dekl value only when it is not DBNull.
            If Not IsDBNull(Dekl.preslSifra) Then lblSifra.Text = Dekl.preslSifra
            If Not IsDBNull(Dekl.preslNaziv) Then lblNaziv.Text = Dekl.preslNaziv
            If Not IsDBNull(Dekl.preslArtikl) Then lblArtikl.Text = Dekl.preslArtikl
            If Not IsDBNull(Dekl.preslSpec) Then lblSpec.Text = Dekl.preslSpec


            ' Module defaults: for TMODUL 6 without VRZ_NABCENE, or TMODUL 5 without VRZ_PRODCENE,
            ' GroupBox2 is disabled so the preset view cannot be changed (RadioButton3 for 6,
            ' RadioButton2 for 5). When the flag is on, RadioButton3 is chosen and grpUkNC is
            ' hidden.
            If ZDekl.TMODUL = 6 Then

                If DeklVer.VRZ_NABCENE = False Then
                    Me.GroupBox2.Enabled = False
                    RadioButton3.Checked = True
                Else
                    RadioButton3.Checked = True
                    grpUkNC.Visible = False
                End If
            End If
            If ZDekl.TMODUL = 5 Then

                If DeklVer.VRZ_PRODCENE = False Then
                    Me.GroupBox2.Enabled = False
                    RadioButton2.Checked = True
                Else
                    RadioButton3.Checked = True
                    grpUkNC.Visible = False
                End If
            End If

            ' For TMODUL 4 or 11 the view is fixed to RadioButton2, the radio group is hidden and
            ' GroupBox1 is widened into its space.
            If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
                RadioButton2.Checked = True

                GroupBox2.Visible = False
                GroupBox1.Width = 896
                Me.Text = "Kartica materijala"
                grpUkNC.Visible = True

            End If

            IzrUk()
            ' Helper columns are hidden by default; Alt+D in the grid shows them.
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Rb").Visible = False
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RnNivSort").Visible = False
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RbTK").Visible = False
            ' The three entries map to OBLIK 1 to 3 in report file names, as SelectedIndex + 1.
            Me.ListBox1.Items.Add("1.oblik")
            Me.ListBox1.Items.Add("2.oblik")
            Me.ListBox1.Items.Add("3.oblik")
            Me.ListBox1.SetSelected(0, True)
            Me.lblPeriod.Text = ""
            ' grpPeriod stays hidden until btnPeriod sets a period; its position is fixed here.
            Me.grpPeriod.Visible = False
            Me.grpPeriod.Left = 453
            Me.grpPeriod.Top = 587

            ' MakeTransparent without a color uses the bitmap's lower-left pixel color as the
            ' transparent color.
            Dim bmp As Bitmap = CType(btnPeriod.Image, Bitmap)
            bmp.MakeTransparent()

            ' With STATDOZV 3 the label that reveals btnBrisi and btnObracunaj is disabled.
            If ZDekl.STATDOZV = 3 Then
                lblIspravke.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows both the N and P money columns and keeps rows with Tip &gt;= 0 within the period.
    ''' TIPPRIKAZA 0 selects the KARTICAS report.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeN").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NSaldo").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeP").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeP").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PSaldo").Visible = True
        Me.DokStavkeDV.RowFilter = sqlPeriod + " AND Tip>=0"
        TIPPRIKAZA = 0
    End Sub

    ''' <summary>
    ''' Shows only NC, DugujeN, PotrazujeN and NSaldo, and drops rows with Tip 3 or 21. TIPPRIKAZA 1
    ''' selects KARTICAN and the Tip list formula in Stampaj.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeN").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NSaldo").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeP").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeP").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PSaldo").Visible = False
        Me.DokStavkeDV.RowFilter = sqlPeriod + " AND Tip<>" + Str(3) + " AND Tip<>" + Str(21)
        TIPPRIKAZA = 1
    End Sub

    ''' <summary>
    ''' Shows only PC, DugujeP, PotrazujeP and PSaldo, with no Tip condition. TIPPRIKAZA 2 selects
    ''' KARTICAP, and while this button is checked IzrUk uses the P columns for its saldo labels.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeN").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NSaldo").Visible = False
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeP").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeP").Visible = True
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PSaldo").Visible = True
        DokStavkeDV.RowFilter = sqlPeriod
        TIPPRIKAZA = 2
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Grid shortcuts. Modifiers must equal Alt exactly, so for example Ctrl+Alt+D does nothing.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        If e.KeyCode = Keys.D And e.Modifiers = Keys.Alt Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Rb").Visible = True
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RnNivSort").Visible = True
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RbTK").Visible = True
        End If
        ' F9 shows the recalculation button without going through lblIspravke.
        If e.KeyCode = Keys.F9 Then
            Me.btnObracunaj.Visible = True
        End If
        ' Alt+A unlocks the split and then each display column, looked up by its data field; the
        ' solid cell border marks the current cell for editing.
        If e.KeyCode = Keys.A And e.Modifiers = Keys.Alt Then
            Me.C1TrueDBGrid1.Splits(0, 0).Locked = False
            Dim i
            For i = 0 To Me.C1TrueDBGrid1.Columns.Count - 1
                Dim son = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).DataColumn.DataField
                Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(son).Locked = False
            Next
            Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
        End If
    End Sub

    ''' <summary>
    ''' Reveals the delete and recalculation buttons.
    ''' </summary>
    Private Sub Ispravke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIspravke.Click
        Me.btnBrisi.Visible = True
        Me.btnBrisi.Left = 200
        Me.btnObracunaj.Visible = True
        Me.btnObracunaj.Left = 200
    End Sub

    Private Sub lblIspravke_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIspravke.MouseLeave
        Me.lblIspravke.ForeColor = Color.Black
    End Sub

    Private Sub lblIspravke_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblIspravke.MouseMove
        Me.lblIspravke.ForeColor = Color.MediumBlue
    End Sub

    ''' <summary>
    ''' Deletes the grid's current DokStavke row after confirmation and saves at once. A row still
    ''' being added in the grid is not deleted, and an empty view does nothing; both cases only
    ''' return focus to the grid.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                Me.C1TrueDBGrid1.Focus()
                Return
            End If
            If DokStavkeDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                Return
            End If
            Dim msg As String
            msg = "Ovim ćete obrisati zadani red iz kartice artikla."
            msg = msg & " Pravilnije je brisati pojedine retke u pripadajućem dokumentu,"
            msg = msg & "a ne u kartici."
            msg = msg & " Jeste li ipak sigurni da želite obrisati "
            msg = msg & "zadani red iz kartice? "
            If MessageBox.Show(msg, "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
            Dim drv As DataRowView
            ' DokStavkeCM.Current is the row selected in the grid because both share DokStavkeDV.
            drv = DirectCast(DokStavkeCM.Current, DataRowView)
            drv.Delete()
            ' Saving right away sends the deletion; if the save fails, spremljeno becomes False
            ' and the close prompt applies later.
            SpremiDataSet()
            Me.C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits pending edits, then, only if dsKartica has changes, sends all five tables back using
    ''' their load queries and accepts the changes. ZDekl.PROMJENA records whether anything was
    ''' sent. spremljeno is set True first and becomes False only in the Catch, so callers check it
    ''' after the call.
    ''' </summary>
    Sub SpremiDataSet()
        Dim frmS As frmStatus = Nothing
        spremljeno = True
        Try
            frmS = New frmStatus
            frmS.Show("Snimam ..." & Chr(13) & "Pričekajte... ")
            ' EndCurrentEdit moves an edit still open in the grid or other bound controls into the
            ' rows, so HasChanges sees it.
            DokStavkeCM.EndCurrentEdit()
            Me.BindingContext(dsKartica.Tables("Postava")).EndCurrentEdit()
            Me.BindingContext(dsKartica.Tables("Dummy")).EndCurrentEdit()
            Me.BindingContext(dsKartica.Tables("DokStavkeZpc")).EndCurrentEdit()
            If dsKartica.HasChanges Then
                ZDekl.PROMJENA = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                'NOVO
                Dim proxy As New Proizvodnja.RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    'PREKO WEB SERVISA
                    Dim cred As System.Net.NetworkCredential
                    cred = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    proxy.PreAuthenticate = True
                    proxy.Credentials = cred

                    proxy.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' In this branch each table's changes are accepted locally right after its
                    ' UpdateDst call, so the dsKartica passed to the next call has pending changes
                    ' only in tables not yet sent.
                    proxy.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "DokStavke", dsKartica, TConnStr2)
                    dsKartica.Tables("DokStavke").AcceptChanges()
                    proxy.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "Postava", dsKartica, TConnStr2)
                    dsKartica.Tables("Postava").AcceptChanges()
                    proxy.UpdateDst(StrSQLP(3), ZDekl.IMEMDB, "Dummy", dsKartica, TConnStr2)
                    dsKartica.Tables("Dummy").AcceptChanges()

                    proxy.UpdateDst(StrSQLP(4), ZDekl.IMEMDB, "DokStavkezpc", dsKartica, TConnStr2)
                    dsKartica.Tables("DokStavkeZpc").AcceptChanges()
                    proxy.UpdateDst(StrSQLP(5), ZDekl.IMEMDB, "TrgKnj", dsKartica, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "DokStavke", dsKartica, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "Postava", dsKartica, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMEMDB, "Dummy", dsKartica, TConnStr2)

                    DAcc.UpdateDstLok(StrSQLP(4), ZDekl.IMEMDB, "DokStavkeZpc", dsKartica, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), ZDekl.IMEMDB, "TrgKnj", dsKartica, TConnStr2)
                End If
                ' After a successful send every row is marked unchanged, so a later call with no
                ' new edits skips the upload.
                dsKartica.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
            frmS.Close()
        Catch ex As Exception
            spremljeno = False
            ' frmS is still Nothing if creating it threw.
            If frmS IsNot Nothing Then frmS.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnObracunaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObracunaj.Click
        ' The recalculation works on the rows visible through DokStavkeDV. Dekl.GTIP is set to 1
        ' before saving, and DokStavke is reloaded with StrSQLP(1) only when the save succeeded,
        ' so the grid then shows the stored values.
        SkladisneFunkcije.ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.preslSifra, dsKartica.Tables("DokStavkeZpc"), Me)
        Dekl.GTIP = 1
        SpremiDataSet()
        If spremljeno Then Funkcije.RefreshTable(dsKartica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    ''' <summary>
    ''' DEST 0 shows the report on screen; any other value prints it. First the form's settings are
    ''' stored by Funkcije.spremiPostavuUBazu and the Dummy row is refreshed with the header text,
    ''' and only then are the report name and formula set.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim GlDir As String
        Dim TekPath2 As String
        Dim stp

        TekPath2 = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim tekstr2 As String
        tekstr2 = Directory.GetParent(TekPath2).FullName
        tekstr2 = Directory.GetParent(tekstr2).FullName
        GlDir = tekstr2 & "\Knjig"
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Funkcije.spremiPostavuUBazu(Me, dsKartica)
        spremiDummy()
        ' The report name follows TIPPRIKAZA: 0 gives KARTICAS, 1 KARTICAN and 2 KARTICAP.
        ' Example: RadioButton3 with the third list entry gives "KARTICAP" + Trim(Str(3)) + ".rpt"
        ' = "KARTICAP3.rpt"; Trim removes the space Str puts before positive numbers.
        ZDekl.ImeReporta = "KARTICAN"
        If TIPPRIKAZA = 0 Then ZDekl.ImeReporta = "KARTICAS"
        If TIPPRIKAZA = 1 Then ZDekl.ImeReporta = "KARTICAN"
        If TIPPRIKAZA = 2 Then ZDekl.ImeReporta = "KARTICAP"

        ZDekl.OBLIK = Me.ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ' The report folder is the application base, or MrezniReportiDir when MREZNIREPORTI is
        ' set, plus a subfolder chosen by TMODUL. For TMODUL 4 or 11 the name is forced back to
        ' KARTICAN.
        stp = TekPath
        If ZDekl.MREZNIREPORTI = True Then stp = ZDekl.MrezniReportiDir

        If (ZDekl.TMODUL = 4) Or (ZDekl.TMODUL = 11) Then 'Materijalno poslovanje
            ZDekl.ImeReporta = "KARTICAN"

            ZDekl.PunoImeReporta = stp + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        End If
        If ZDekl.TMODUL = 5 Then ZDekl.PunoImeReporta = stp + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        If ZDekl.TMODUL = 6 Then ZDekl.PunoImeReporta = stp + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        If ZDekl.TMODUL = 6 Then ZDekl.PunoImeReporta = stp + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.dsRPT = dsKartica

        ZDekl.RPTSortTableIme = "DokStavke"
        ZDekl.RPTSortField1 = "Datum"
        ZDekl.RPTSortField2 = "RbTK"
        ZDekl.RPTSortField3 = ""
        ' For TIPPRIKAZA 1 the formula keeps a fixed list of Tip values and appends sqlRPPeriod2,
        ' which starts with " AND " or is empty. With no period it reads "{DokStavke.Tip} In [ 0,
        ' 1, 5, ..., 16]". For the other views the formula is only the period, or empty.
        If TIPPRIKAZA = 1 Then
            Dim MyStr As String
            Dim cPodExp1 As String
            cPodExp1 = "["
            MyStr = Str(0) & ","
            MyStr = MyStr & Str(1) & ","
            MyStr = MyStr & Str(5) & ","
            MyStr = MyStr & Str(14) & ","
            MyStr = MyStr & Str(8) & ","
            MyStr = MyStr & Str(6) & ","
            MyStr = MyStr & Str(2) & ","
            MyStr = MyStr & Str(23) & ","
            MyStr = MyStr & Str(20) & ","
            MyStr = MyStr & Str(17) & ","
            MyStr = MyStr & Str(18) & ","
            MyStr = MyStr & Str(16) & "]"
            ZDekl.ReportFormula = "{DokStavke.Tip} In " & cPodExp1 & MyStr & sqlRPPeriod2
        Else
            ZDekl.ReportFormula = sqlRPPeriod1
        End If

        If DEST = 0 Then
            Funkcije.stampajReportNaEkran(ZDekl.OBLIK)
        Else
            Funkcije.stampajReportNaPapir(ZDekl.OBLIK)
        End If
    End Sub

    ''' <summary>
    ''' Keeps one row in the Dummy table as the report header. It reuses the current row or creates
    ''' one, blanks every Text and Broj field, then writes the code, warehouse, name, label texts
    ''' and period totals.
    ''' </summary>
    Sub spremiDummy()
        Dim ToSave As Object
        Dim RowDummy As DataRow
        Dim DVd As DataView
        Dim DVCMd As CurrencyManager

        DVd = New DataView
        DVd.Table = dsKartica.Tables("Dummy")
        ' The CurrencyManager of the table itself, not of DVd, gives the row the form's binding
        ' currently points at.
        DVCMd = Me.BindingContext.Item(dsKartica.Tables("Dummy"))

        If DVd.Count = 0 Then
            ToSave = True
            RowDummy = dsKartica.Tables("Dummy").NewRow
        Else
            ToSave = False
            RowDummy = DirectCast(DVCMd.Current, DataRowView).Row
        End If
        RowDummy("Text1") = ""
        RowDummy("Text2") = ""
        RowDummy("Text3") = ""
        RowDummy("Text4") = ""
        RowDummy("Text5") = ""
        RowDummy("Text6") = ""
        RowDummy("Text7") = ""
        RowDummy("Text8") = ""
        RowDummy("Text9") = ""
        RowDummy("Text10") = ""
        RowDummy("Text11") = ""
        RowDummy("Text12") = ""
        RowDummy("Text13") = ""
        RowDummy("Text14") = ""
        RowDummy("Text15") = ""
        RowDummy("Text16") = ""
        RowDummy("Text17") = ""
        RowDummy("Text18") = ""
        RowDummy("Text19") = ""
        RowDummy("Text20") = ""
        RowDummy("Text21") = ""
        RowDummy("Text22") = ""
        RowDummy("Text23") = ""
        RowDummy("Text24") = ""
        RowDummy("Text25") = ""
        RowDummy("Text26") = ""
        RowDummy("Text27") = ""
        RowDummy("Text28") = ""
        RowDummy("Text29") = ""
        RowDummy("Text30") = ""
        RowDummy("Text31") = ""
        RowDummy("Text32") = ""
        RowDummy("Text33") = ""
        RowDummy("Text34") = ""
        RowDummy("Text35") = ""
        RowDummy("Text36") = ""
        RowDummy("Text37") = ""
        RowDummy("Text38") = ""
        RowDummy("Text39") = ""
        RowDummy("Text40") = ""
        RowDummy("Text41") = ""
        RowDummy("Text42") = ""
        RowDummy("Text43") = ""
        RowDummy("Text44") = ""
        RowDummy("Text45") = ""
        RowDummy("Memo") = ""
        RowDummy("Broj1") = 0
        RowDummy("Broj2") = 0
        RowDummy("Broj3") = 0
        RowDummy("Broj4") = 0
        RowDummy("Broj5") = 0
        RowDummy("Broj6") = 0
        RowDummy("Broj7") = 0
        RowDummy("Broj8") = 0
        RowDummy("Broj9") = 0
        RowDummy("Broj10") = 0
        RowDummy("Broj11") = 0
        RowDummy("Broj12") = 0
        RowDummy("Broj13") = 0
        RowDummy("Broj14") = 0
        RowDummy("Broj15") = 0
        RowDummy("Broj16") = 0
        RowDummy("Broj17") = 0
        RowDummy("Broj18") = 0
        RowDummy("Broj19") = 0
        RowDummy("Broj20") = 0
        RowDummy("Text3") = lblSifra.Text
        RowDummy("Text4") = Dekl.TekSkladiste
        RowDummy("Text5") = lblNaziv.Text
        RowDummy("Text6") = lblArtikl.Text
        RowDummy("Text7") = lblSpec.Text
        RowDummy("Text8") = ""
        RowDummy("Text10") = lblPeriod.Text
        ' Period totals go into Text11 to Text16 only when a period is set; otherwise those fields
        ' stay empty.
        If lblPeriod.Text <> "" Then
            RowDummy("Text11") = lblPretSt.Text
            RowDummy("Text12") = lblPrometSt.Text
            RowDummy("Text13") = lblNovoSt.Text
            RowDummy("Text14") = lblPretSld.Text
            RowDummy("Text15") = lblPrometSld.Text
            RowDummy("Text16") = lblNoviSld.Text
        Else
            RowDummy("Text11") = ""
            RowDummy("Text12") = ""
            RowDummy("Text13") = ""
            RowDummy("Text14") = ""
            RowDummy("Text15") = ""
            RowDummy("Text16") = ""
        End If
        RowDummy("Memo") = Dekl.TDodTekst
        ' A new row is added to the table only after all its fields are set.
        If ToSave = True Then dsKartica.Tables("Dummy").Rows.Add(RowDummy)
        RowDummy.EndEdit()
        ' If the table holds two rows, the one at position 1 is deleted and the change is saved,
        ' leaving one row.
        If DVd.Count = 2 Then
            DVCMd.Position = 1
            Dim drv As DataRowView
            drv = DirectCast(DVCMd.Current, DataRowView)
            drv.Delete()
            SpremiDataSet()
        End If
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' Fills the total labels from the rows visible in DokStavkeDV. Ulaz and Izlaz give the
    ''' quantity labels, and DugujeN/PotrazujeN give the saldo labels, or DugujeP/PotrazujeP while
    ''' RadioButton3 is checked. Example: period rows Ulaz 10, Izlaz 4 and earlier rows Ulaz 5,
    ''' Izlaz 1 give lblPrometSt 6, lblPretSt 4 and lblNovoSt 10.
    ''' </summary>
    Sub IzrUk()
        Try
            Dim DVOrg As String
            Dim DVV As DataView
            ' The filter is saved because the earlier-period pass below overwrites
            ' DokStavkeDV.RowFilter; it is restored at the end.
            DVOrg = Me.DokStavkeDV.RowFilter
            DVV = Me.DokStavkeDV
            Dim Ulaz, Izlaz, Zaduzenje, Razduzenje, Ulaz2, Izlaz2, Zaduzenje2, Razduzenje2
            Dim DugujeN, PotrazujeN, DugujeP, PotrazujeP
            Dim drv As DataRowView
            Dim row As DataRow
            Dim DugujeNP, PotrazujeNP, DugujeNP2, PotrazujeNP2
            Ulaz2 = 0
            Izlaz2 = 0
            Zaduzenje = 0
            Razduzenje = 0
            Zaduzenje2 = 0
            Razduzenje2 = 0
            DugujeN = 0
            PotrazujeN = 0
            Ulaz = 0
            Izlaz = 0
            DugujeP = 0
            PotrazujeP = 0
            ' Null cells count as 0. Each row's values are reset before reading, so a null cell
            ' never reuses the previous row's amount.
            For Each drv In DVV
                row = drv.Row
                DugujeN = 0
                PotrazujeN = 0
                Ulaz = 0
                Izlaz = 0
                If Not IsDBNull(row("DugujeN")) Then DugujeN = row("DugujeN")
                Zaduzenje = Zaduzenje + DugujeN
                If Not IsDBNull(row("PotrazujeN")) Then PotrazujeN = row("PotrazujeN")
                Razduzenje = Razduzenje + PotrazujeN
                DugujeP = 0
                PotrazujeP = 0

                If Not IsDBNull(row("DugujeP")) Then DugujeP = row("DugujeP")
                Zaduzenje2 = Zaduzenje2 + DugujeP
                If Not IsDBNull(row("PotrazujeP")) Then PotrazujeP = row("Potrazujep")
                Razduzenje2 = Razduzenje2 + PotrazujeP

                If Not IsDBNull(row("Ulaz")) Then Ulaz = row("Ulaz")
                Ulaz2 = Ulaz2 + Ulaz
                If Not IsDBNull(row("Izlaz")) Then Izlaz = row("Izlaz")
                Izlaz2 = Izlaz2 + Izlaz
            Next
            Me.lblukUlaz.Text = Ulaz2
            Me.lblukIzlaz.Text = Izlaz2

            Me.lblukZaduzenjeNV.Text = Format(Zaduzenje, "Standard")
            Me.lblUkRazduzenjeNV.Text = Format(Razduzenje, "Standard")

            Me.lblPrometSt.Text = Ulaz2 - Izlaz2

            If RadioButton3.Checked Then
                Me.lblPrometSld.Text = Format(Zaduzenje2 - Razduzenje2, "Standard")
            Else
                Me.lblPrometSld.Text = Format(Zaduzenje - Razduzenje, "Standard")
            End If

            Dim UlazNP, IzlazNP
            Dim ZaduzenjeNP, RazduzenjeNP
            Dim UlazNP2, IzlazNP2
            Dim ZaduzenjeNP2, RazduzenjeNP2
            UlazNP2 = 0
            IzlazNP2 = 0
            ZaduzenjeNP = 0
            RazduzenjeNP = 0
            ZaduzenjeNP2 = 0
            RazduzenjeNP2 = 0
            DugujeNP = 0
            PotrazujeNP = 0
            UlazNP = 0
            IzlazNP = 0
            DugujeNP2 = 0
            PotrazujeNP2 = 0

            ' The default filter text means no period is set, so the earlier balance is zero.
            If sqlPeriod <> "BrSkl>-9" Then

                Dim DVV2 As DataView
                ' DVV2 is the same view object as the grid's, so changing its filter also changes
                ' the grid until DVOrg is restored below. The Tip condition matches the checked
                ' radio button.
                DVV2 = Me.DokStavkeDV
                If Me.RadioButton1.Checked Then
                    DVV2.RowFilter = sqlPeriodPreth + " AND Tip>=0"
                End If
                If Me.RadioButton2.Checked Then
                    DVV2.RowFilter = sqlPeriodPreth + " AND Tip<>" + Str(3) + " AND Tip<>" + Str(21)
                End If
                If Me.RadioButton3.Checked Then
                    DVV2.RowFilter = sqlPeriodPreth
                End If
                For Each drv In DVV2

                    row = drv.Row
                    DugujeNP = 0
                    PotrazujeNP = 0
                    UlazNP = 0
                    IzlazNP = 0
                    If Not IsDBNull(row("DugujeN")) Then DugujeNP = row("DugujeN")
                    ZaduzenjeNP = ZaduzenjeNP + DugujeNP
                    If Not IsDBNull(row("PotrazujeN")) Then PotrazujeNP = row("PotrazujeN")
                    RazduzenjeNP = RazduzenjeNP + PotrazujeNP
                    DugujeNP2 = 0
                    PotrazujeNP2 = 0

                    If Not IsDBNull(row("DugujeP")) Then DugujeNP2 = row("DugujeP")
                    ZaduzenjeNP2 = ZaduzenjeNP2 + DugujeNP2
                    If Not IsDBNull(row("PotrazujeP")) Then PotrazujeNP2 = row("Potrazujep")
                    RazduzenjeNP2 = RazduzenjeNP2 + PotrazujeNP2

                    If Not IsDBNull(row("Ulaz")) Then UlazNP = row("Ulaz")
                    UlazNP2 = UlazNP2 + UlazNP
                    If Not IsDBNull(row("Izlaz")) Then IzlazNP = row("Izlaz")
                    IzlazNP2 = IzlazNP2 + IzlazNP
                Next

                Me.lblPretSt.Text = UlazNP2 - IzlazNP2
                If Me.RadioButton3.Checked Then
                    Me.lblPretSld.Text = Format(ZaduzenjeNP2 - RazduzenjeNP2, "Standard")
                Else
                    Me.lblPretSld.Text = Format(ZaduzenjeNP - RazduzenjeNP, "Standard")
                End If

            Else
                Me.lblPretSt.Text = "0.00"
                If Me.RadioButton3.Checked Then
                    Me.lblPretSld.Text = Format(0, "Standard")
                Else
                    Me.lblPretSld.Text = Format(0, "Standard")
                End If

            End If

            ' The closing state is the period movement plus the movement before the period;
            ' without a period the second part is 0.
            Me.lblNovoSt.Text = Ulaz2 - Izlaz2 + UlazNP2 - IzlazNP2
            If Me.RadioButton3.Checked Then
                Me.lblNoviSld.Text = Format(Zaduzenje2 - Razduzenje2 + ZaduzenjeNP2 - RazduzenjeNP2, "Standard")
            Else
                Me.lblNoviSld.Text = Format(Zaduzenje - Razduzenje + ZaduzenjeNP - RazduzenjeNP, "Standard")
            End If

            Me.DokStavkeDV.RowFilter = DVOrg
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Click handlers recompute the totals. grpUkNC is shown only for RadioButton2 and only
    ''' while no period is set (lblPeriod empty).
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If Me.lblPeriod.Text = "" Then Me.grpUkNC.Visible = True
        IzrUk()
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        grpUkNC.Visible = False
        IzrUk()
    End Sub


    Private Sub RadioButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        grpUkNC.Visible = False
        IzrUk()
    End Sub

    ''' <summary>
    ''' The chosen dates and the PONISTI flag are read from ZDekl after the modal dialog closes.
    ''' </summary>
    Private Sub btnPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriod.Click
        Dim frmP As New frmPeriod
        frmP.ShowDialog()
        frmP.Dispose()

        Dim PocDatumEN, ZavDatumEN, PocDatumHR, ZavDatumHR As Object
        ' DataView filters take #month/day/year# literals, so month comes before day here, and the
        ' year is taken from ZDekl.GODINA rather than from the dates. The EN strings are
        ' year,month,day for the report's date(...) calls.
        PocDatumHR = Month(ZDekl.PocDatum).ToString & "/" & DateAndTime.Day(ZDekl.PocDatum).ToString & "/" & ZDekl.GODINA.ToString
        ZavDatumHR = Month(ZDekl.ZavDatum).ToString & "/" & DateAndTime.Day(ZDekl.ZavDatum).ToString & "/" & ZDekl.GODINA.ToString
        PocDatumEN = Year(ZDekl.PocDatum).ToString & "," & Month(ZDekl.PocDatum).ToString & "," & DateAndTime.Day(ZDekl.PocDatum).ToString
        ZavDatumEN = Year(ZDekl.ZavDatum).ToString & "," & Month(ZDekl.ZavDatum).ToString & "," & DateAndTime.Day(ZDekl.ZavDatum).ToString
        ' PONISTI True clears the period back to the BrSkl>-9 default and empties both report
        ' period clauses.
        If ZDekl.PONISTI = False Then
            sqlPeriod = "Datum >= #" + PocDatumHR + "# AND Datum <= #" + ZavDatumHR + "#"
            sqlPeriodPreth = "Datum < #" + PocDatumHR + "#"
            sqlRPPeriod1 = "{DokStavke.Datum}  in date(" + PocDatumEN + ") to date(" + ZavDatumEN + ")"
            sqlRPPeriod2 = " AND {DokStavke.Datum}  in date(" + PocDatumEN + ") to date(" + ZavDatumEN + ")"
            Me.lblPeriod.Text = "Od " & ZDekl.PocDatum & " do " & ZDekl.ZavDatum
            Me.grpPeriod.Visible = True
        Else
            sqlPeriod = "BrSkl>-9"
            sqlPeriodPreth = ""
            sqlRPPeriod1 = ""
            sqlRPPeriod2 = ""
            Me.lblPeriod.Text = ""
            Me.grpPeriod.Visible = False
        End If

        ' The filter is reapplied for whichever radio button is checked, so the grid and IzrUk use
        ' the new period.
        If Me.RadioButton1.Checked Then Me.DokStavkeDV.RowFilter = sqlPeriod + " AND Tip>=0"
        If Me.RadioButton2.Checked Then Me.DokStavkeDV.RowFilter = sqlPeriod + " AND Tip<>" + Str(3) + " AND Tip<>" + Str(21)
        If Me.RadioButton3.Checked Then Me.DokStavkeDV.RowFilter = sqlPeriod
        IzrUk()
        Me.C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Resolves the report file the same way Stampaj does and opens it; unlike Stampaj it stores
    ''' nothing and sets no report formula.
    ''' </summary>
    Private Sub mnuOtvoriReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOtvoriReport.Click
        Try
            ZDekl.ImeReporta = "KARTICAN"
            If TIPPRIKAZA = 0 Then ZDekl.ImeReporta = "KARTICAS"
            If TIPPRIKAZA = 1 Then ZDekl.ImeReporta = "KARTICAN"
            If TIPPRIKAZA = 2 Then ZDekl.ImeReporta = "KARTICAP"
            ZDekl.OBLIK = ListBox1.SelectedIndex + 1
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"


            Dim stp
            stp = TekPath
            If ZDekl.MREZNIREPORTI = True Then stp = ZDekl.MrezniReportiDir

            If (ZDekl.TMODUL = 4) Or (ZDekl.TMODUL = 11) Then 'Materijalno poslovanje
                ZDekl.ImeReporta = "KARTICAN"

                ZDekl.PunoImeReporta = stp + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            End If
            If ZDekl.TMODUL = 5 Then ZDekl.PunoImeReporta = stp + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            If ZDekl.TMODUL = 6 Then ZDekl.PunoImeReporta = stp + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            If ZDekl.TMODUL = 6 Then ZDekl.PunoImeReporta = stp + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            ZDekl.OBLIK = ListBox1.SelectedIndex + 1
            Funkcije.OtvoriReport(ZDekl.PunoImeReporta)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
