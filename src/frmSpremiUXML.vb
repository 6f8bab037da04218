' A five-step wizard form that either exports one of four SQL Server databases to an XML file or
' loads such a file back into the database. The navigation buttons move the shared KORAK counter
' between 0 and 4, and Prikazi shows the matching group box. TIPXML, set from RadioButton4 or
' RadioButton3, picks the export branch or the import branch. Both branches first call
' UcitajTabliceIzBaze, which fills the parallel StrSQLP and ImenaTablica arrays, UkBr and the
' global TConnStr, and then merge the current tables into the shared dsDataset through either the
' web service proxy or DAcc. Export writes dsDataset to disk in Snimi, while import can drop and
' recreate the database, reads the XML into dsDataset and pushes every table back through
' SpremiDataSet.
Imports Proizvodnja.Funkcije
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Net

Public Class frmSpremiUXML
    ''' <summary>
    ''' Current wizard step, kept between 0 and 4 by the navigation handlers; Prikazi reads it to
    ''' decide which group box is visible.
    ''' </summary>
    Dim KORAK As Object
    ''' <summary>
    ''' Name of the database chosen in ListBox1, captured when Prikazi reaches step 2; it builds the
    ''' file names and every connection string the form makes.
    ''' </summary>
    Dim ImeBazeG As Object
    ''' <summary>
    ''' Set only when ImeBazeG equals one of the four listed names, and then passed to BrisiBazu;
    ''' otherwise it keeps whatever value it had. SpremiDataSet and DodajNovuTablu declare locals of
    ''' the same name that hide this field.
    ''' </summary>
    Dim TekBazaT As Object
    ''' <summary>
    ''' Application base folder, offered at step 3 as the default location when none has been chosen
    ''' yet.
    ''' </summary>
    Dim TekPath As Object
    ''' <summary>
    ''' Local data access object, used whenever PREKO_WEB_SERVISA is False; each web service call in
    ''' this form has a matching ...Lok call on it with the same arguments.
    ''' </summary>
    Dim WithEvents DAcc As New DataAccessLayer.DataAccess
    ''' <summary>
    ''' 1 selects the export branch and 2 the import branch; every Prikazi call recomputes it from
    ''' RadioButton4 and RadioButton3, and it keeps its old value if neither is checked.
    ''' </summary>
    Dim TIPXML As Object
    ''' <summary>
    ''' Count of filled slots in StrSQLP and ImenaTablica, written by UcitajTabliceIzBaze; a value
    ''' of 0 makes the per-table loops do nothing.
    ''' </summary>
    Dim UkBr As Object
    ''' <summary>
    ''' StrSQLP and ImenaTablica are parallel and 1-based: slot i holds the SELECT text and the name
    ''' of the same table. Slot 0 is never filled, so slots 1 to 100 leave room for at most 100
    ''' tables.
    ''' </summary>
    Dim StrSQLP(100) As String
    Dim ImenaTablica(100) As String
    ''' <summary>
    ''' Name of the schema description file, ImeBazeG followed by _sbz.XML, set by the import branch
    ''' that rebuilds the database from a schema.
    ''' </summary>
    Dim ImeFajlaBz As Object = ""

    ''' <summary>
    ''' Fills ListBox1 with the four database names, where the fourth depends on TImeKrsnk. It
    ''' selects the first entry so that step 2 always has a name to read, then draws step 0.
    ''' </summary>
    Private Sub frmSpremiUXML_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase()
        ' The same name rule is repeated in btnUcitaj_Click, Button8_Click and Button7_Click;
        ' every copy must agree so that comparisons against ImeBazeG match this list entry.
        Dim KnjgBaza As Object = PrefiksBaza + "KnjigZ"
        If TImeKrsnk <> "Extol" Then
            KnjgBaza = PrefiksBaza + "KnjigZ"
        Else
            KnjgBaza = PrefiksBaza + "EXT_KnjigZ"
        End If

        KORAK = 0
        Me.btnNazad.Visible = False
        Me.lblLokacija.Text = ""
        Me.ListBox1.Items.Add(IMEMDB)
        Me.ListBox1.Items.Add(IMELISTMDB)
        Me.ListBox1.Items.Add(IMEUIMDB)
        Me.ListBox1.Items.Add(KnjgBaza)
        Me.ListBox1.SetSelected(0, True)

        Prikazi()

        Funkcije.Prevedi(Me, 0, JEZIK)

        ' Fixed form size; every page is moved onto GroupBox1's location, so one panel's area is
        ' enough.
        Me.Height = 221
        Me.Width = 337

    End Sub

    ''' <summary>
    ''' Steps back one page, never below 0. It restores the forward button that the import page
    ''' hides and hides the import-only controls.
    ''' </summary>
    Private Sub btnNazad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNazad.Click
        If KORAK >= 1 Then KORAK = KORAK - 1

        Prikazi()

        btnNapred.Enabled = True
        btnNapred.Visible = True
        Me.btnUcitaj.Visible = False
        Me.chkBrisi.Visible = False
        Me.chkIzSheme.Visible = False

        ' Prikazi already sets Label4 from TIPXML; setting it again here replaces the completion
        ' message written by Snimi or btnUcitaj_Click with the prompt.
        If TIPXML = 1 Then
            Me.Label4.Text = "Kliknite 'Spremi' da biste spremili zadanu bazu u fajl na odabranu lokaciju."
        End If
        If TIPXML = 2 Then
            Me.Label4.Text = "Kliknite 'Učitaj' da biste učitali bazu iz fajla na odabranoj lokaciji."
        End If
    End Sub

    ''' <summary>
    ''' Advances one step, up to 4; the export itself runs only on a click made while the button
    ''' already shows the caption that Prikazi gives it at step 4.
    ''' </summary>
    Private Sub btnNapred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNapred.Click

        Try
            If KORAK < 4 Then KORAK = KORAK + 1

            ' The caption is tested before Prikazi runs. For example, at step 3 a click moves
            ' KORAK to 4 while the caption is still the forward one, so nothing is exported, and
            ' Prikazi then sets '&Spremi'. The next click keeps KORAK at 4, matches the caption
            ' and exports.
            If btnNapred.Text = "&Spremi" Then
                Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen
                Dim NC As NetworkCredential

                ' Clearing first means the merge below builds dsDataset only from the tables just
                ' listed, with nothing left from an earlier run.
                dsDataset.Tables.Clear()
                ' Must run before the merge, because it fills UkBr, StrSQLP, ImenaTablica and
                ' TConnStr, which are the merge call's arguments.
                UcitajTabliceIzBaze()

                ' Both branches pass the same arguments; the proxy gets credentials and a URL
                ' built from IP_webservisa before the call.
                If PREKO_WEB_SERVISA = True Then
                    NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    LocalWebsevis.PreAuthenticate = True
                    LocalWebsevis.Credentials = NC
                    LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    dsDataset.Merge(LocalWebsevis.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
                Else
                    dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
                End If
                If TIPXML = 1 Then
                    Snimi()
                End If
            End If

            Prikazi()
        Catch IzuzetakBlo As Exception
            MessageBox.Show(IzuzetakBlo.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the page for the current KORAK. It first derives TIPXML and the prompt texts from
    ''' the radio buttons, then shows one group box, moves it onto GroupBox1's position and hides
    ''' the others.
    ''' </summary>
    Private Sub Prikazi()
        If Me.RadioButton4.Checked = True Then
            TIPXML = 1
            Me.Label1.Text = "Izaberite koju od ponuđenih baza podataka želite spremiti:"
            Me.Label2.Text = "Izaberite tip fajla u koji spremate:"
            Me.Label6.Text = "Izaberite lokaciju u koju želite smjestiti fajl:"
            Me.Label4.Text = "Kliknite 'Spremi' da biste spremili zadanu bazu u fajl na odabranu lokaciju."
        End If

        If Me.RadioButton3.Checked = True Then
            TIPXML = 2
            Me.Label1.Text = "Izaberite koju od ponuđenih baza podataka želite učitati:"
            Me.Label2.Text = "Izaberite tip fajla u koji učitavate:"
            Me.Label6.Text = "Izaberite lokaciju u kojoj je traženi fajl:"
            Me.Label4.Text = "Kliknite 'Učitaj' da biste učitali bazu iz fajla na odabranoj lokaciji."
        End If

        Select Case KORAK
            Case 0
                Me.btnNazad.Visible = False
                Me.GroupBox0.Visible = True
                Me.GroupBox0.Location = Me.GroupBox1.Location
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = False
                Me.GroupBox3.Visible = False
                Me.GroupBox4.Visible = False

            Case 1

                Me.GroupBox0.Visible = False
                Me.GroupBox1.Visible = True
                Me.GroupBox2.Visible = False
                Me.GroupBox3.Visible = False
                Me.GroupBox4.Visible = False

            Case 2

                ' The database choice is read only here, when step 2 is drawn; a later change to
                ' the list selection has no effect until the user passes this step again.
                ImeBazeG = ListBox1.Text
                Me.lblBaza.Text = ImeBazeG

                Me.btnNazad.Visible = True
                Me.GroupBox2.Visible = True
                Me.GroupBox2.Location = Me.GroupBox1.Location
                Me.GroupBox1.Visible = False
                Me.GroupBox3.Visible = False
                Me.GroupBox4.Visible = False

            Case 3
                ' For example, ImeBazeG 'Fin' gives 'Fin_sch.XML' with RadioButton1 and
                ' 'Fin_ds.XML' with RadioButton2. Snimi checks the same radio buttons to choose
                ' schema-only or data output, so the name and the content match.
                If Me.RadioButton1.Checked = True Then
                    Me.lblFajl.Text = ImeBazeG + "_sch.XML"
                End If
                If Me.RadioButton2.Checked = True Then
                    Me.lblFajl.Text = ImeBazeG + "_ds.XML"
                End If
                Me.lblFajl2.Text = Me.lblFajl.Text
                ' Resetting the caption here undoes the step-4 caption when the user goes back, so
                ' btnNapred_Click cannot match it from step 3.
                Me.btnNapred.Text = "&Naprijed      >>"
                If Me.lblLokacija.Text = "" Then Me.lblLokacija.Text = TekPath
                Me.GroupBox3.Visible = True
                Me.GroupBox3.Location = Me.GroupBox1.Location
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = False
                Me.GroupBox4.Visible = False

            Case 4
                Me.lblLokacija2.Text = Me.lblLokacija.Text
                ' Export keeps btnNapred as the action button; import hides it and puts btnUcitaj
                ' in its place, along with the two import options.
                If TIPXML = 1 Then
                    Me.btnNapred.Text = "&Spremi"
                    Me.btnUcitaj.Visible = False
                    Me.chkBrisi.Visible = False
                    Me.chkIzSheme.Visible = False
                    Me.btnUcitaj.Location = Me.btnNapred.Location
                End If
                If TIPXML = 2 Then
                    Me.btnNapred.Visible = False
                    Me.btnUcitaj.Visible = True
                    Me.chkBrisi.Visible = True
                    Me.chkIzSheme.Visible = True
                    Me.btnUcitaj.Location = Me.btnNapred.Location
                End If
                Me.GroupBox4.Visible = True
                Me.GroupBox4.Location = Me.GroupBox1.Location
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = False
                Me.GroupBox3.Visible = False

        End Select

    End Sub

    Private Sub Label10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLokacija2.Click

    End Sub

    ''' <summary>
    ''' Lets the user pick a location: a folder in export mode and a file in import mode. In import
    ''' mode lblLokacija then holds a full file path, and btnUcitaj_Click relies on that for
    ''' File.Exists and GetDirectoryName.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If TIPXML = 1 Then
            With FolderBrowserDialog1
                .Description = "Izaberite direktorij u koji ćete smjestiti fajl"
                .RootFolder = Environment.SpecialFolder.MyComputer

                ' The dialog starts at the current location only when that location is an existing
                ' folder.
                If IO.Directory.Exists(Me.lblLokacija.Text) Then
                    .SelectedPath = Me.lblLokacija.Text
                End If

                .ShowNewFolderButton = True
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.lblLokacija.Text = .SelectedPath
                End If
            End With
        End If
        If TIPXML = 2 Then
            With OpenFileDialog1
                .InitialDirectory = "c:\"
                .Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"
                .FilterIndex = 1
                .RestoreDirectory = True
                .FileName = Me.lblFajl.Text
                If IO.Directory.Exists(Me.lblLokacija.Text) Then
                    .InitialDirectory = Me.lblLokacija.Text & "\" & Me.lblFajl.Text
                End If
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.lblLokacija.Text = .FileName
                End If
            End With
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

    End Sub

    ''' <summary>
    ''' Writes dsDataset to lblLokacija combined with lblFajl. RadioButton1 writes only the schema;
    ''' RadioButton2 calls WriteXml, which by default writes the rows without an inline schema.
    ''' SpremiSchemuBz then receives the folder and the same dataset.
    ''' </summary>
    Private Sub Snimi()
        Dim Izuzetak As Exception

        Try

            If RadioButton1.Checked = True Then
                dsDataset.WriteXmlSchema(IO.Path.Combine(Me.lblLokacija.Text, Me.lblFajl.Text))
            End If
            If RadioButton2.Checked = True Then
                dsDataset.WriteXml(IO.Path.Combine(Me.lblLokacija.Text, Me.lblFajl.Text))
            End If

            SpremiSchemuBz(ImeBazeG, lblLokacija.Text, dsDataset)

            ' Disabling the button after a successful write stops a second export from the same
            ' page; btnNazad enables it again.
            btnNapred.Enabled = False
            Me.Label4.Text = "Baza snimljena"

            Exit Try

        Catch Izuzetak
            MessageBox.Show(Izuzetak.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Import order: check the file, optionally drop and recreate the database, optionally run the
    ''' Nadopuni routines, then list the tables, merge their current contents, read the XML over
    ''' them and write everything back with SpremiDataSet. The XML can only be read into tables once
    ''' the database's layout is already in dsDataset.
    ''' </summary>
    Private Sub btnUcitaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUcitaj.Click
        Dim StatusFrm As frmStatus

        Try

            ' An unchecked chkProvjeriBaze sets NEPROVERAVAJBAZE to True, which skips the Nadopuni
            ' calls further down.
            If chkProvjeriBaze.Checked = False Then
                NEPROVERAVAJBAZE = True
            Else
                NEPROVERAVAJBAZE = False
            End If

            Dim KnjgBaza As Object = PrefiksBaza + "KnjigZ"
            If TImeKrsnk <> "Extol" Then
                KnjgBaza = PrefiksBaza + "KnjigZ"
            Else
                KnjgBaza = PrefiksBaza + "EXT_KnjigZ"
            End If

            ' In import mode lblLokacija is the file path picked in Button1_Click, so this checks
            ' the actual file.
            If Not System.IO.File.Exists(Me.lblLokacija.Text) Then
                MsgBox("Fajl " & Me.lblFajl.Text & "ne postoji.")
                Exit Sub
            End If

            ' TekBazaT changes only when ImeBazeG matches one of the four names; KnjgBaza is
            ' computed above with the same rule as in the Load handler so that the fourth
            ' comparison can match.
            If ImeBazeG = IMEMDB Then
                TekBazaT = IMEMDB
            End If
            If ImeBazeG = IMELISTMDB Then
                TekBazaT = IMELISTMDB
            End If
            If ImeBazeG = IMEUIMDB Then
                TekBazaT = IMEUIMDB
            End If
            If ImeBazeG = KnjgBaza Then
                TekBazaT = KnjgBaza
            End If

            ' TekConnStr names ImeBazeG; below, it only serves as the source of the connection
            ' string with the database name removed.
            Dim TekConnStr As Object
            If Authent = 1 Then
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
            Else
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + LoginID + ";" + _
                "Password=" + Password + ";"
            End If

            StatusFrm = New frmStatus

            ' For example, 'Server=S; DataBase=Fin;Integrated Security=SSPI' becomes 'Server=S;
            ' DataBase=;Integrated Security=SSPI', leaving the database keyword with no name.
            If chkBrisi.Checked = True Then
                ' The drop and the creators connect through TConnStr, which a save (UcitajTabliceIzBaze) left naming this database.
                TConnStr = Replace(TekConnStr, "DataBase=" + ImeBazeG, "DataBase=")
                StatusFrm.Show("Brišem bazu podataka " + TekBazaT)
                BrisiBazu(TekBazaT)
                ' GlobalGRESKA is read right after BrisiBazu; when it is True the import stops
                ' before anything is created.
                If GlobalGRESKA = True Then
                    MsgBox("Nije uspjelo brisanje tekuće baze podataka." & Chr(13) & _
                    "Izađite van iz programa i ponovo uđite.")
                    StatusFrm.Close()
                    Exit Sub
                End If
                ' Without chkIzSheme, the empty database comes from a creator chosen by TMODUL for
                ' IMEMDB, or from the fixed creator for each of the other three names. With
                ' chkIzSheme, the layout is rebuilt from the _sbz.XML file.
                If chkIzSheme.Checked = False Then
                    StatusFrm.Show("Formiram novu praznu bazu podataka " + ImeBazeG)
                    If ImeBazeG = IMELISTMDB Then FormirajBazuListe(IMELISTMDB)
                    If ImeBazeG = IMEUIMDB Then FormirajBazuUraIra(IMEUIMDB)
                    If ImeBazeG = IMEMDB Then
                        ' At most one TMODUL value matches. Values 4 and 11 share FormirajBazuMat,
                        ' and a TMODUL outside the listed values creates nothing here.
                        If TMODUL = 1 Then FormirajBazuFin(RbFirme, GODINA)
                        If TMODUL = 5 Then FormirajBazuRob(RbFirme, GODINA)
                        If TMODUL = 6 Then FormirajBazuMalopr(RbFirme, GODINA)
                        If TMODUL = 4 Or TMODUL = 11 Then FormirajBazuMat(RbFirme, GODINA)
                        If TMODUL = 3 Then FormirajBazuPla(RbFirme, GODINA)
                        If TMODUL = 12 Then FormirajBazuHon(RbFirme, GODINA)
                        If TMODUL = 13 Then FormirajBazuOsnsr(RbFirme, GODINA)
                        If TMODUL = 14 Then FormirajBazuSzr(RbFirme, GODINA)
                        If TMODUL = 17 Then FormirajBazuBlag(RbFirme, GODINA)
                        If TMODUL = 18 Then FormirajBazuPutn(RbFirme, GODINA)
                        If TMODUL = 19 Then FormirajBazuKamate(RbFirme, GODINA)
                        If TMODUL = 9 Then FormirajBazuUgost(RbFirme, GODINA)
                    End If
                    If ImeBazeG = KnjgBaza Then
                        FormirajBazuKnjig(KnjgBaza)
                        SpojiBazu(KnjgBaza)
                    End If
                Else 'cekirano da se bazu formira iz scheme
                    StatusFrm.Show("Formiram novu bazu podataka " + TekBazaT)
                    ' Creates the database only if it is missing; its tables come from the schema
                    ' file read next.
                    FormirajNovuBazu(ImeBazeG)

                    'Snimam XML scheme bazu u direktorij
                    ImeFajlaBz = ImeBazeG + "_sbz.XML"
                    ' The schema file is looked for in the folder of the chosen data file. For
                    ' example, with C:\x\Fin_ds.XML and ImeBazeG 'Fin', the path is
                    ' C:\x\Fin_sbz.XML.
                    Dim DirektorijX As Object = System.IO.Path.GetDirectoryName(Me.lblLokacija.Text)

                    If Not System.IO.File.Exists(IO.Path.Combine(DirektorijX, ImeFajlaBz)) Then
                        MsgBox("Fajl " + Me.lblLokacija.Text + "\" + ImeFajlaBz + "ne postoji.")
                        Exit Sub
                    End If

                    Dim TempDataSet As New DataSet
                    Dim TempDataTable As New DataTable

                    TempDataSet.ReadXml(IO.Path.Combine(DirektorijX, ImeFajlaBz))
                    ' Only the first table of the schema file is used; each of its rows describes
                    ' one object.
                    TempDataTable = TempDataSet.Tables(0).Copy

                    ' Rows are handled in file order. A Vrsta '1' row creates a table and a Vrsta
                    ' '2' row adds a field; only these two values lead to a call.
                    For Each DataRowToAdd As DataRow In TempDataTable.Rows
                        Dim RedBr As Object = DataRowToAdd("Red_br")
                        Dim VrstaT As Object = DataRowToAdd("Vrsta")   '1 za Tabelu, 2 za Polje
                        '                                                 3 za Index, 4 za Relaciju
                        Dim ImeTblT As Object = DataRowToAdd("ImeTable")
                        Dim ImePoljaT As Object = DataRowToAdd("ImePolja")
                        Dim TipT As Object = DataRowToAdd("Tip")
                        Dim DuzinaT As Object = DataRowToAdd("Duzina")

                        If VrstaT = "1" Then    'tabela
                            DodajNovuTablu(ImeBazeG, ImeTblT)
                        End If

                        ' Default type for any Tip that is not mapped below, including the listed
                        ' cases that assign nothing, such as System.Byte or System.Guid.
                        Dim TipPolja As Object = "NVarChar(100)"

                        If VrstaT = "2" Then    'polje
                            Select Case TipT
                                Case "System.Boolean"
                                    TipPolja = "BIT"
                                Case "System.Byte"
                                Case "System.Char"
                                Case "System.DateTime"
                                    TipPolja = "smalldatetime"
                                Case "System.Decimal"
                                    TipPolja = "double precision"
                                Case "System.Double"
                                    TipPolja = "double precision"
                                Case "System.Guid"
                                Case "System.Int16"
                                    TipPolja = "INT"
                                Case "System.Int32"
                                    TipPolja = "INT"
                                Case "System.Int64"
                                    TipPolja = "BIGINT"
                                Case "System.SByte"
                                Case "System.Single"
                                Case "System.String"
                                    ' For example, Tip 'System.String' with Duzina '50' gives
                                    ' 'NVarChar(50)'.
                                    TipPolja = "NVarChar(" + DuzinaT + ")"
                                Case "System.TimeSpan"
                                Case "System.UInt16"
                                Case "System.UInt32"
                                Case "System.UInt64"
                            End Select     ' Vrsta od promjenjive

                            If ImePoljaT <> "Counter" Then
                                'Counter nema potrebe dodati, vec je doda tu prilikom dodavanja tabele
                                'a i ne moze se mijenjati, izvor je ugradjen (1,1)
                                DodajPolje(ImeBazeG, ImeTblT, ImePoljaT, TipPolja)
                            End If
                        End If  'Vrsta 2 - polje

                    Next

                End If
            End If

            ' Runs only when chkProvjeriBaze is checked. It comes after any recreation and before
            ' the table list is read, so the list reflects whatever these routines leave in the
            ' database.
            If NEPROVERAVAJBAZE = False Then
                'ako je true, ne provjerava se baza 
                ProizvFunkcije.NadopuniBazu()
                NadopuniBazuGlavna()
            End If



            StatusFrm.Show("Učitavam imena tablica iz baze.")
            ' Rewrites TConnStr with ImeBazeG named again, replacing the connection string without
            ' a database name that the drop and create steps used, and refreshes the table list.
            UcitajTabliceIzBaze()
            Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen
            Dim NC As NetworkCredential

            If PREKO_WEB_SERVISA = True Then
                NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                LocalWebsevis.PreAuthenticate = True
                LocalWebsevis.Credentials = NC
                LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Merging the database's current tables gives dsDataset the table layout that
                ' ReadXml then fills.
                dsDataset.Merge(LocalWebsevis.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
            Else
                dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
            End If

            StatusFrm.Show("Učitavam XML fajl u bazu podataka.")
            ' Because dsDataset already has a schema, ReadXml loads rows into the matching tables.
            ' The new rows are not accepted, so HasChanges in SpremiDataSet sees them.
            dsDataset.ReadXml(Me.lblLokacija.Text)

            ' Disabled after a load so the same file is not imported a second time from this page.
            Me.btnUcitaj.Enabled = False

            StatusFrm.Show("Snimam bazu podataka.")
            SpremiDataSet()

            Me.Label4.Text = "Baza učitana"
            StatusFrm.Close()

            Exit Try

        Catch Izuzetak As Exception
            MessageBox.Show(Izuzetak.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the pending changes of dsDataset back table by table, using slot i of StrSQLP and
    ''' ImenaTablica for i from 1 to UkBr, and then accepts the changes so a later call finds none.
    ''' It depends on UcitajTabliceIzBaze having filled those arrays for the same ImeBazeG.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim StatusFrm As frmStatus
        Dim LiKorak As Object
        Try
            StatusFrm = New frmStatus
            StatusFrm.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))
            ' Local connection string for ImeBazeG; it hides the field of the same name.
            Dim TekBazaT As Object
            If Authent = 1 Then
                TekBazaT = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
            Else
                TekBazaT = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + LoginID + ";" + _
                "Password=" + Password + ";"
            End If
            ' With no pending changes the whole loop is skipped.
            If dsDataset.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen
                Dim NC As NetworkCredential

                For LiKorak = 1 To UkBr
                    If PREKO_WEB_SERVISA = True Then
                        NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        LocalWebsevis.PreAuthenticate = True
                        LocalWebsevis.Credentials = NC
                        LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        LocalWebsevis.UpdateDst(StrSQLP(LiKorak), ImeBazeG, ImenaTablica(LiKorak), dsDataset, TekBazaT)
                    Else
                        DAcc.UpdateDstLok(StrSQLP(LiKorak), ImeBazeG, ImenaTablica(LiKorak), dsDataset, TekBazaT)
                    End If

                Next
                ' Called once after all the tables, so rows stay pending until every update call
                ' has returned; an exception jumps to the message and leaves them pending.
                dsDataset.AcceptChanges()
            End If
            StatusFrm.Close()
            Exit Try
        Catch Izuzetak As Exception
            MessageBox.Show(Izuzetak.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs SpremiDataSet on its own, writing whatever dsDataset holds as pending changes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SpremiDataSet()
    End Sub


    ''' <summary>
    ''' Lists every table and view in information_schema.tables of ImeBazeG and stores one SELECT *
    ''' text per name. It also overwrites the global TConnStr with a connection string naming
    ''' ImeBazeG, which the merge and create calls that follow use.
    ''' </summary>
    Public Sub UcitajTabliceIzBaze()
        Dim sqlM As String = "select * from information_schema.tables"

        If Authent = 1 Then
            TConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
        Else
            TConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + LoginID + ";" + _
            "Password=" + Password + ";"
        End If


        Dim mySqlConnection As New SqlConnection(TConnStr)
        Dim mySqlCommand As New SqlCommand(sqlM, mySqlConnection)

        ' Open the Connection 
        mySqlConnection.Open()

        ' Execute the query 
        Dim myDataReader As SqlDataReader = mySqlCommand.ExecuteReader()
        ' Filling starts at slot 1. For example, the rows A, sysconstraints, B give slot 1 'SELECT
        ' * FROM A' and slot 2 'SELECT * FROM B'; Br ends at 3 and UkBr at 2.
        Dim Br As Object = 1
        Dim TablIme As String
        While myDataReader.Read()
            TablIme = Trim(myDataReader("Table_name").ToString)

            ' >>>>>>> PAZITI ZA SQL3 tabele ne uzimaju se >>>>>>>
            If (TablIme <> "sysconstraints") And (TablIme <> "syssegments") Then
                StrSQLP(Br) = "SELECT * FROM " & TablIme
                ImenaTablica(Br) = TablIme
                Br = Br + 1
            End If
        End While
        UkBr = Br - 1
        myDataReader.Close()
        mySqlConnection.Close()
    End Sub

    ''' <summary>
    ''' Merges the current contents of the listed tables into dsDataset without clearing it or
    ''' refreshing the list, so UcitajTabliceIzBaze must already have run for the right database.
    ''' </summary>
    Public Sub UzmiTekuciDataSet()
        Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen
        Dim NC As NetworkCredential

        If PREKO_WEB_SERVISA = True Then
            NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            LocalWebsevis.PreAuthenticate = True
            LocalWebsevis.Credentials = NC
            LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(LocalWebsevis.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        End If

    End Sub

    ''' <summary>
    ''' Performs the same fetch as the export branch of btnNapred_Click (clear, list the tables,
    ''' merge) but writes no file.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        dsDataset.Tables.Clear()

        UcitajTabliceIzBaze()

        Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen
        Dim NC As NetworkCredential


        If PREKO_WEB_SERVISA = True Then
            NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            LocalWebsevis.PreAuthenticate = True
            LocalWebsevis.Credentials = NC
            LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

            dsDataset.Merge(LocalWebsevis.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        Else

            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))

        End If


    End Sub

    ''' <summary>
    ''' Reads the file at lblLokacija into dsDataset but does not write it to the database;
    ''' SpremiDataSet does that step.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        dsDataset.ReadXml(Me.lblLokacija.Text)

    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SpremiDataSet()

    End Sub

    ''' <summary>
    ''' Empties dsDataset tables by index from 1 to UkBr; On Error Resume Next lets the loop
    ''' continue past any index that fails.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim dtTest As DataTable
        Dim LiKorak As Object
        For LiKorak = 1 To UkBr
            dtTest = dsDataset.Tables.Item(LiKorak)
            dtTest.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Drops the database selected by ImeBazeG through BrisiBazu, using the same name mapping as
    ''' btnUcitaj_Click.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim StatusFrm As frmStatus

        Dim KnjgBaza As Object = PrefiksBaza + "KnjigZ"
        If TImeKrsnk <> "Extol" Then
            KnjgBaza = PrefiksBaza + "KnjigZ"
        Else
            KnjgBaza = PrefiksBaza + "EXT_KnjigZ"
        End If

        If ImeBazeG = IMEMDB Then
            TekBazaT = IMEMDB
        End If
        If ImeBazeG = IMELISTMDB Then
            TekBazaT = IMELISTMDB
        End If
        If ImeBazeG = IMEUIMDB Then
            TekBazaT = IMEUIMDB
        End If
        If ImeBazeG = KnjgBaza Then
            TekBazaT = KnjgBaza
        End If

        StatusFrm = New frmStatus
        StatusFrm.Show("Brišem bazu podataka " + TekBazaT)
        BrisiBazu(TekBazaT)

        StatusFrm.Close()

    End Sub

    ''' <summary>
    ''' Creates the empty database for ImeBazeG with the same TMODUL dispatch as the import branch;
    ''' for the fourth name it calls only FormirajBazuKnjig, without SpojiBazu.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim StatusFrm As frmStatus

        StatusFrm = New frmStatus
        StatusFrm.Show("Formiram novu praznu bazu podataka " + ImeBazeG)

        If ImeBazeG = IMELISTMDB Then FormirajBazuListe(IMELISTMDB)
        If ImeBazeG = IMEMDB Then
            If TMODUL = 1 Then FormirajBazuFin(RbFirme, GODINA)
            If TMODUL = 5 Then FormirajBazuRob(RbFirme, GODINA)
            If TMODUL = 6 Then FormirajBazuMalopr(RbFirme, GODINA)
            If TMODUL = 4 Or TMODUL = 11 Then FormirajBazuMat(RbFirme, GODINA)
            If TMODUL = 3 Then FormirajBazuPla(RbFirme, GODINA)
            If TMODUL = 12 Then FormirajBazuHon(RbFirme, GODINA)
            If TMODUL = 13 Then FormirajBazuOsnsr(RbFirme, GODINA)
            If TMODUL = 14 Then FormirajBazuSzr(RbFirme, GODINA)
            If TMODUL = 17 Then FormirajBazuBlag(RbFirme, GODINA)
            If TMODUL = 18 Then FormirajBazuPutn(RbFirme, GODINA)
            If TMODUL = 19 Then FormirajBazuKamate(RbFirme, GODINA)
            If TMODUL = 9 Then FormirajBazuUgost(RbFirme, GODINA)

        End If
        If ImeBazeG = IMEUIMDB Then FormirajBazuUraIra(IMEUIMDB)

        Dim KnjgBaza As Object = PrefiksBaza + "KnjigZ"
        If TImeKrsnk <> "Extol" Then
            KnjgBaza = PrefiksBaza + "KnjigZ"
        Else
            KnjgBaza = PrefiksBaza + "EXT_KnjigZ"
        End If

        If ImeBazeG = KnjgBaza Then FormirajBazuKnjig(KnjgBaza)

        StatusFrm.Close()

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Quotes a name as a bracketed identifier and doubles every closing bracket, so 'Ar]t' becomes
    ''' '[Ar]]t]'.
    ''' </summary>
    Private Function ImeZaSQL(ByVal Ime As Object) As String
        Return "[" & Convert.ToString(Ime).Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted literal: O'Neil becomes O''Neil.
    ''' The caller supplies the surrounding quotes.
    ''' </summary>
    Private Function TekstZaSQL(ByVal Tekst As Object) As String
        Return Convert.ToString(Tekst).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Creates a table in database tImeBaze that holds only a Counter bigint IDENTITY primary key,
    ''' unless a user table of that name already exists, so a second call for the same name changes
    ''' nothing. For example, 'Artikli' gives table [Artikli] with constraint [Artikli_Counter];
    ''' DodajPolje adds the other fields later.
    ''' </summary>
    Public Sub DodajNovuTablu(ByVal tImeBaze As Object, ByVal tImeTable As Object)
        Try
            Dim CounterStr As Object
            Dim NC As NetworkCredential
            CounterStr = tImeTable + "_Counter"
            NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)

            ' The batch switches database with USE and checks sysobjects for type 'u' before
            ' CREATE TABLE; the existence check uses the quote-doubled text, while CREATE uses the
            ' bracketed identifier.
            Dim str1 As Object = "USE " + ImeZaSQL(tImeBaze) + "" & vbCrLf &
                                    "IF NOT EXISTS (SELECT * FROM " + ImeZaSQL(tImeBaze) + ".dbo.sysobjects " &
                                    "WHERE Name = '" + TekstZaSQL(tImeTable) + "' " &
                                    "AND TYPE = 'u')" & vbCrLf &
                                    "BEGIN" & vbCrLf & "CREATE TABLE " + ImeZaSQL(tImeTable) + " (" &
                                    "Counter bigint IDENTITY," &
                                    "CONSTRAINT " + ImeZaSQL(CounterStr) + " PRIMARY KEY CLUSTERED" &
                                    "(Counter))" &
                                    "END"

            Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen

            Dim TekBazaT As Object
            If Authent = 1 Then
                TekBazaT = "Server=" + ImeServera + "; DataBase=" + tImeBaze + ";Integrated Security=SSPI"
            Else
                TekBazaT = "Server=" + ImeServera + "; DataBase=" + tImeBaze + ";User Id=" + LoginID + ";" + _
                "Password=" + Password + ";"
            End If
            If PREKO_WEB_SERVISA = True Then
                LocalWebsevis.PreAuthenticate = True
                LocalWebsevis.Credentials = NC
                LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Any result other than 5 is only reported in a message; the method returns
                ' normally, so the caller's loop carries on.
                If LocalWebsevis.obaviSQLkomandu(str1, TekBazaT) <> 5 Then
                    MsgBox(tImeTable + " " + "Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(str1, TekBazaT) <> 5 Then
                    MsgBox(tImeTable + " " + "Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Exit Try
        Catch Izuzetak As Exception
            MessageBox.Show(Izuzetak.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Creates database TIMEBAZE through the global TConnStr when master..sysdatabases has no entry
    ''' of that name; any result other than 5 is reported in a message.
    ''' </summary>
    Public Sub FormirajNovuBazu(ByVal TIMEBAZE As String)
        Try

            Dim NC As NetworkCredential
            NC = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            Dim CmdSql As String

            CmdSql = "IF NOT EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" & TekstZaSQL(TIMEBAZE) & "')" & vbCrLf & _
                     "BEGIN" & vbCrLf & _
                     "CREATE DATABASE " & ImeZaSQL(TIMEBAZE) & vbCrLf & _
                     "END"

            Dim LocalWebsevis As RensaVia.FenmeFen = New RensaVia.FenmeFen

            LocalWebsevis.PreAuthenticate = True
            LocalWebsevis.Credentials = NC


            If PREKO_WEB_SERVISA = True Then
                LocalWebsevis.PreAuthenticate = True
                LocalWebsevis.Credentials = NC
                LocalWebsevis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If LocalWebsevis.obaviSQLkomandu(CmdSql, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(CmdSql, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Exit Try
        Catch Izuzetak As Exception
            MessageBox.Show(Izuzetak.Message)
        End Try
    End Sub

End Class
