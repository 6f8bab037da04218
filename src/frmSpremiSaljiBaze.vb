Imports System.Data.SqlClient
Imports System.IO
''' <summary>
''' Runs a two-way wizard that moves a company's four SQL Server databases between installations:
''' the module database, the lists database, the UraIra database and the shared Knjig database. The
''' export path is spremiDummy, then btnPretvori_Click_1, then btnZapakuj_Click. It writes a marker
''' row, dumps each database to XML in radniDir and packs the XML files into Baze.zip. The import
''' path is btnNapred2_Click, then Preimenuj, then UcitajDummy, then btnUcitaj_Click. It extracts a
''' chosen Baze.zip, renames the XML files, reads the marker row back and recreates and refills each
''' database. KORAK holds the wizard step, and dsDataset plus the StrSQLP/ImenaTablica/UkBr table
''' list carry data between the methods.
''' </summary>
Public Class frmSpremiSaljiBaze
#Region "Varijable"
    ''' <summary>
    ''' TekPath is the application folder, used to look for Ionic.Zip.dll. radniDir is the working
    ''' folder that both export and import delete and recreate. KORAK is the wizard step (0 choose,
    ''' 1 first page, 2 second page) that the back buttons read.
    ''' </summary>
    Private TekPath, radniDir, KORAK As Object
    Public glForm As frmGlavna
    ''' <summary>
    ''' Name of the database currently being exported or loaded. UcitajTabliceIzBaze and
    ''' SpremiDataSet build their connection strings from it, so it must be set before either is
    ''' called.
    ''' </summary>
    Private ImeBazeG As Object
    ''' <summary>
    ''' Database name handed to BrisiBazu during import; btnUcitaj_Click always sets it equal to
    ''' ImeBazeG before the drop.
    ''' </summary>
    Private TekBazaT As Object
    Private ImeFajlaG As Object
    ''' <summary>
    ''' Local data-access object used whenever PREKO_WEB_SERVISA is False; spremiDummy and
    ''' UcitajDummy replace it with a fresh instance.
    ''' </summary>
    Private WithEvents DAcc As New DataAccessLayer.DataAccess

    Private TIPXML As Object
    ''' <summary>
    ''' Number of tables listed by the last UcitajTabliceIzBaze call, i.e. the last used index of
    ''' StrSQLP and ImenaTablica.
    ''' </summary>
    Private UkBr As Object
    ''' <summary>
    ''' Parallel arrays filled from index 1 (index 0 stays unused): StrSQLP(i) is the SELECT for the
    ''' table named ImenaTablica(i). With 101 slots, a database with more than 100 listed tables
    ''' makes the filling loop throw IndexOutOfRangeException.
    ''' </summary>
    Private StrSQLP(100) As String
    Private ImenaTablica(100) As String
    ''' <summary>
    ''' Export names derived in the Load handler: base names without the year suffix, the year
    ''' itself, and the "Knjg"+year file name for the Knjig dump.
    ''' </summary>
    Private IMEUIMDB_2 As String
    Private IMEMDB_2 As String
    Private BGodina As String
    Private KNJIG_2 As String
    ''' <summary>
    ''' Counters of XML files and subfolders seen, incremented by ListDirectoriesAndFiles and
    ''' BrišiKNJGove and not reset between calls.
    ''' </summary>
    Private files As Long = 0
    Private directories As Long = 0
    ''' <summary>
    ''' Database names for the import, built in btnUcitaj_Click from the firm number, year and
    ''' module that UcitajDummy read from the marker row.
    ''' </summary>
    Private IMEUIMDB_UCITANI As String
    Private IMEMDB_UCITANI As String
    Private IMELISTMDB_UCITANI As String
    Private KNJIG_UCITANI As String
    Private UcitanaGodina, UcitaniBrojFirme, UcitaniModul As Object
    ''' <summary>
    ''' Values parsed from extracted file names by ListDirectoriesAndFiles: TGodina comes from the
    ''' Knjg file and TBrojFirme from the ListeZ file. TBrojFirme starts at -1, the value
    ''' UcitajDummy keeps polling on until a ListeZ file has been seen.
    ''' </summary>
    Private TImeFajla As Object = ""
    Private TGodina As String = ""
    Private TBrojFirme = -1
#End Region
    Private Sub frmSpremiSaljiBaze_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Application base folder, later checked for Ionic.Zip.dll before zipping.
        TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase


        ' Drops the last five characters, the underscore plus four-character year, so a name
        ' "UraIraZ7_yyyy" becomes "UraIraZ7". The import side appends "_" plus the year back when
        ' renaming.
        IMEUIMDB_2 = Microsoft.VisualBasic.Left(IMEUIMDB, Microsoft.VisualBasic.Len(IMEUIMDB) - 5)
        ' Modules 3 and 12 (and 13 below) keep the module database name whole and take the year
        ' from the UraIra name. btnUcitaj_Click builds PlaZ, HonZ and OsnsrZ names without a year
        ' suffix, so there is nothing to strip.
        If TMODUL = 3 Or TMODUL = 12 Then
            IMEMDB_2 = IMEMDB
            BGodina = Microsoft.VisualBasic.Right(IMEUIMDB, 4)
        Else
            IMEMDB_2 = Microsoft.VisualBasic.Left(IMEMDB, Microsoft.VisualBasic.Len(IMEMDB) - 5)
            BGodina = Microsoft.VisualBasic.Right(IMEMDB, 4)
        End If
        ' Module 13 overrides whatever the block above chose, because the Else branch would
        ' otherwise have stripped five characters from a name with no year suffix.
        If TMODUL = 13 Then
            BGodina = Microsoft.VisualBasic.Right(IMEUIMDB, 4)
            IMEMDB_2 = IMEMDB
        End If
        ' Export file name for the Knjig database. On import, ListDirectoriesAndFiles reads
        ' characters 5 to 8 of a file starting with "KNJG" as the year, which matches this layout:
        ' "Knjgyyyy.XML" gives "yyyy".
        KNJIG_2 = "Knjg" & BGodina


        'GRP00 vrsta operacije------------------------------


        Label1.Text = IMEMDB_2
        ' Shows the four names that the export will produce, before the user chooses a direction.
        Label2.Text = IMELISTMDB
        Label3.Text = IMEUIMDB_2
        Label4.Text = KNJIG_2

        'GRP00 vrsta operacije------------------------------

        'GRP0 (za spremanje)--------------------------------
        Me.Width = 427
        ' All group boxes below are placed at the same spot, so the wizard shows exactly one page
        ' by toggling Visible.
        Me.Height = 222


        grp00.Left = 15
        grp00.Top = 10

        grp0.Left = 15
        grp0.Top = 10

        grp1.Left = 15
        grp1.Top = 10

        grpSacekaj.Left = 15
        grpSacekaj.Top = 10

        grp3.Left = 15
        grp3.Top = 10

        grpUc0.Left = 15
        grpUc0.Top = 10

        grpUc1.Left = 15
        grpUc1.Top = 10


        grp00.Visible = True

        ' Starts at the direction-choice page; both back-button handlers key off this value.
        KORAK = 0
        btnNapred.Left = 260
        btnNapred.Enabled = True
        ' Under Mono c: is a folder of the current one; a full path keeps the XML readers from taking it for a drive.
        radniDir = Path.GetFullPath("c:\TempBaze".Replace("\"c, Path.DirectorySeparatorChar))

        Prevedi(Me, 0, JEZIK)

        'GRP0 (za spremanje)--------------------------------
    End Sub

    ''' <summary>
    ''' Leaves the direction page (KORAK 0 to 1). Export shows grp0 with the convert button. Import
    ''' shows grpUc0 and swaps to the btnNazad2/btnNapred2 pair, which have their own
    ''' import-specific handlers.
    ''' </summary>
    Private Sub btnNapred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNapred.Click
        btnNazad.Visible = True
        btnNapred.Visible = False
        btnPretvori.Enabled = True
        If rbtSpremanje.Checked = True Then
            grp00.Visible = False
            grp0.Visible = True
        End If
        If rbtUcitavanje.Checked = True Then

            grp00.Visible = False
            grpUc0.Visible = True

            btnNazad.Visible = False
            btnNazad2.Visible = True
            btnNazad2.Top = 154
            btnNazad2.Left = 12
            btnNapred2.Visible = True
            btnNapred2.Enabled = True

            btnNapred2.Top = 154
            btnNapred2.Left = 260
            btnNapred2.Enabled = True

            ' The default package is Baze.zip in the working folder, the same path
            ' btnZapakuj_Click saves to. Button4_Click can change it.
            lblFajl.Text = "Baze.zip"

            lblLokacija.Text = IO.Path.Combine(radniDir, "Baze.zip")

        End If
        KORAK = 1
    End Sub
    ''' <summary>
    ''' The two Ifs run in sequence. Testing KORAK = 1 before KORAK = 2 keeps one click to a single
    ''' step back: if the blocks were swapped, a click at step 2 would set 1 and then fall straight
    ''' into the step-1 block and return to the start page.
    ''' </summary>
    Private Sub btnNazad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNazad.Click
        If KORAK = 1 Then
            KORAK = 0
            grp00.Visible = True
            grp0.Visible = False
            btnNazad.Visible = False
            btnNapred.Visible = True
        End If
        ' Going back from the zipped state (step 2) re-enables both the convert and zip buttons so
        ' the export can be repeated.
        If KORAK = 2 Then
            KORAK = 1
            grp1.Visible = True
            btnPretvori.Enabled = True
            btnNazad.Visible = True
            btnZapakuj.Enabled = True
        End If
    End Sub


    Private Sub btnPretvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#Region "Pretvaranje baza u XML i ZIP fajlove"
    ''' <summary>
    ''' Lists every entry of INFORMATION_SCHEMA.TABLES (base tables and views) in database ImeBazeG
    ''' and fills StrSQLP/ImenaTablica/UkBr. The XML fetch and SpremiDataSet consume that list. It
    ''' also leaves the global TConnStr pointing at ImeBazeG, and the callers pass that connection
    ''' string on.
    ''' </summary>
    Public Sub UcitajTabliceIzBaze()
        Dim i As Object
        dsDataset.Clear()
        ' Empties the connection pools so this open gets a fresh connection rather than a pooled
        ' one to a database that btnUcitaj_Click may just have dropped and recreated.
        SqlConnection.ClearAllPools()

        'Sve tabele
        Dim Table_name As String
        Dim strSQL As String = "select * from information_schema.tables"
        Dim cnnAdoFw As SqlClient.SqlConnection
        Dim dtrFw As SqlClient.SqlDataReader
        Dim cmdFw As SqlCommand
        ' Authent = 1 selects Windows integrated security; any other value uses the
        ' LoginID/Password pair.
        If Authent = 1 Then
            TConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
        Else
            TConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If

        cnnAdoFw = New SqlConnection(TConnStr)
        cmdFw = New SqlCommand(strSQL, cnnAdoFw)
        cnnAdoFw.Open()
        dtrFw = cmdFw.ExecuteReader()
        'SISTEMSKE TABELE KOJE SE ^NE ^SE ^U ^GRUP ^NE ^MORAJU MOD1FICIRATI
        '-------------------------------------------------------------------
        i = 1
        Do While dtrFw.Read()
            Table_name = Trim(dtrFw("Table_name").ToString())
            ' These two system objects are skipped; every other listed name becomes a "SELECT *
            ' FROM name" entry.
            If Table_name <> "sysconstraints" And Table_name <> "syssegments" Then
                StrSQLP(i) = "SELECT * FROM " & Table_name
                ImenaTablica(i) = Table_name
                i = i + 1
            End If
        Loop
        ' The loop leaves i one past the last filled slot: three kept tables end with i = 4 and
        ' UkBr = 3. An empty database gives UkBr = 0.
        UkBr = i - 1
        dtrFw.Close()
        cnnAdoFw.Close()
    End Sub
    ''' <summary>
    ''' Writes the whole dsDataset to TDir\TFile as XML. A failure is only shown in a message box,
    ''' so the caller carries on with the next database.
    ''' </summary>
    Private Sub Snimi(ByVal TDir, ByVal TFile)
        Try
            dsDataset.WriteXml(IO.Path.Combine(TDir, TFile))
            btnNapred.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Packs every top-level file in radniDir into Baze.zip there and moves the export to step 2.
    ''' It runs after btnPretvori_Click_1 has written the four XML files.
    ''' </summary>
    Private Sub btnZapakuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZapakuj.Click


        If System.IO.Directory.Exists(radniDir) = False Then
            System.IO.Directory.CreateDirectory(radniDir)
        End If
        Dim npath, npath2, fullpath As String
        npath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' With ApplicationBase ending in a separator, GetParent returns that same folder, so two
        ' calls climb one level. "D:\Prog\Bin\" gives "D:\Prog\Bin", then "D:\Prog", and the tools
        ' folder is "D:\Prog\Alati".
        npath2 = IO.Directory.GetParent(npath).FullName
        npath = IO.Directory.GetParent(npath2).FullName
        fullpath = IO.Path.Combine(npath, "Alati")
        Dim ZipDir As Object = IO.Path.Combine(radniDir, "Zip")
        If System.IO.Directory.Exists(ZipDir) = False Then
            System.IO.Directory.CreateDirectory(ZipDir)
        End If
        ' Copies the three packer executables into radniDir\Zip, overwriting. A missing source
        ' throws out of this handler, which has no Try.
        System.IO.File.Copy(IO.Path.Combine(fullpath, "Zip", "PKZIP.EXE"), IO.Path.Combine(ZipDir, "PKZIP.EXE"), True)
        System.IO.File.Copy(IO.Path.Combine(fullpath, "Zip", "PKUNZIP.EXE"), IO.Path.Combine(ZipDir, "PKUNZIP.EXE"), True)
        System.IO.File.Copy(IO.Path.Combine(fullpath, "Zip", "ZIP2EXE.EXE"), IO.Path.Combine(ZipDir, "ZIP2EXE.EXE"), True)
        ' Shows the wait panel and forces it to paint before the blocking zip work starts.
        grpSacekaj.Visible = True
        grpSacekaj.Refresh()
        Dim FullPathZIP As Object = radniDir
        Dim fstr As String
        ' Without Ionic.Zip.dll next to the program only a message appears; nothing is zipped and
        ' the step does not advance.
        If System.IO.File.Exists(IO.Path.Combine(TekPath, "Ionic.Zip.dll")) = False Then
            MsgBox("Nema fajla " + TekPath + "\Ionic.Zip.dll")
        Else
            fstr = ""
            Dim di As New IO.DirectoryInfo(radniDir)
            ' Only files directly in radniDir are taken, so the Zip subfolder with the copied
            ' executables stays out of the package.
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.*")


            Dim zip As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile
            Using zip
                Dim fi As System.IO.FileInfo
                Dim x As Double
                For Each fi In aryFi
                    x = Math.Round(fi.Length / 1024)
                    fstr = x.ToString
                    ' An empty directory name puts each entry at the archive root, so extraction
                    ' drops the XML files straight into radniDir, where Preimenuj looks for them.
                    zip.AddFile(fi.FullName, "")
                Next
                zip.Save(IO.Path.Combine(radniDir, "Baze.zip"))
            End Using
            Dim ImeFajlaG As Object
            ImeFajlaG = radniDir + "\" + IMEMDB_2
            ImeFajlaG = radniDir + "\" + IMELISTMDB
            ImeFajlaG = radniDir + "\" + IMEUIMDB_2
            ImeFajlaG = radniDir + "\" + KNJIG_2
            ' Step 2 shows grp3 with the folder path and disables zipping until btnNazad_Click
            ' re-enables it.
            KORAK = 2
            grp1.Visible = False
            grp3.Visible = True
            lblDir.Text = radniDir
            btnZapakuj.Enabled = False
            btnNapred.Enabled = True
            btnNazad.Visible = True
            grpSacekaj.Visible = False
        End If
    End Sub
    Private Sub grp3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grp3.Enter

    End Sub
    Private Sub grp1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grp1.Enter

    End Sub
    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub btnPosalji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosalji.Click
        ' The mail client is only started here. The user must attach the zip named in lblDir2 by
        ' hand.
        MsgBox("Prije nego što pošaljete mail, uključite fajl" & vbCr & vbCr & lblDir2.Text & "  u attach.")
        Dim sspec As String
        Dim sysdir As String = System.Environment.SystemDirectory
        Dim s1 As String = Microsoft.VisualBasic.Left(sysdir, 1)
        sspec = s1 & ":\Program files\Outlook Express\msimn.exe"

        Dim mailup As String
        '////////////////////////////////////////////////////////////////////  
        '  A note on using Shell command:                                    
        '    The command Shell "msimn /mailurl:" + mailurl will not work if  
        '  there are spaces in the mailto URL. ( http://support.microsoft.  
        '  com/default.aspx?scid=kb;en-us;Q167914 ).                         
        '    The command Shell "msimn " + "/mailurl:mailurl", however, will  
        '  work with many spaces in the mailurl.                             
        '////////////////////////////////////////////////////////////////////  
        mailup = "mailurl:"
        mailup += "mailto:info@tvrtka.example"
        mailup += "?subject=Baze podataka"
        mailup += "&body=Dobar dan Nordaza! Šaljemo vam naše baze podataka u attachu"
        mailup += " &attach=C:\Privr\Office.txt"
        sspec = "c:\program files\outlook express\msimn /" + mailup
        ' Shell starts the client with the mailurl argument and gives its window normal focus.
        Dim pid As Object = Shell(sspec, vbNormalFocus)
        ' Alt+S goes to whichever window is active at the moment Send runs.
        System.Windows.Forms.SendKeys.Send("%s")

    End Sub

    ''' <summary>
    ''' Exports the four databases in a fixed order: module, lists, UraIra, Knjig. Each pass clears
    ''' the dataset tables, sets ImeBazeG and the file name, lists the tables, fetches them locally
    ''' or through the web service, and writes one XML file to radniDir.
    ''' </summary>
    Private Sub btnPretvori_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPretvori.Click
        ' Writes the firm/module/date/year marker row into the Knjig database first, so the Knjig
        ' XML written last carries it. UcitajDummy reads it back on import.
        spremiDummy()
        grpSacekaj.Visible = True
        grpSacekaj.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Wipes the working folder so XML files or an older Baze.zip from a previous run cannot
        ' end up in the new package.
        If System.IO.Directory.Exists(radniDir) = True Then
            System.IO.Directory.Delete(radniDir, True)
        End If
        System.Windows.Forms.Application.DoEvents()
        If System.IO.Directory.Exists(radniDir) = False Then
            System.IO.Directory.CreateDirectory(radniDir)
        End If
        ' Removing the tables, and not only their rows, lets the merge below build the schema of
        ' this database alone.
        dsDataset.Tables.Clear()
        ImeBazeG = IMEMDB
        ' The module dump is saved under the name with its year suffix stripped.
        ' ListDirectoriesAndFiles adds "_" plus the year back for the FINZ, ROBZ, MATZ, SZRZ,
        ' BLAG, MALOPRZ and UGOSTZ prefixes.
        ImeFajlaG = IMEMDB_2 & ".XML"


        UcitajTabliceIzBaze()


        ' Both branches receive the same arguments: table count, query and name arrays, database
        ' name and the TConnStr left by UcitajTabliceIzBaze. The returned DataSet is merged into
        ' dsDataset.
        Dim rWebserv As RensaVia.FenmeFen = New RensaVia.FenmeFen
        If PREKO_WEB_SERVISA = True Then
            Dim rNetWcr As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            rWebserv.PreAuthenticate = True
            rWebserv.Credentials = rNetWcr
            rWebserv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(rWebserv.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        End If
        Dim rNetTest As RensaVia.FenmeFen = New RensaVia.FenmeFen

        Snimi(radniDir, ImeFajlaG)


        dsDataset.Tables.Clear()
        ImeBazeG = IMELISTMDB
        ' The lists file keeps its full name. On import the part between "ListeZ" and ".XML"
        ' becomes the firm number: "ListeZ7.XML" gives "7".
        ImeFajlaG = IMELISTMDB + ".XML"


        UcitajTabliceIzBaze()

        If PREKO_WEB_SERVISA = True Then
            Dim rNetWcr2 As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            rNetTest.PreAuthenticate = True
            rNetTest.Credentials = rNetWcr2
            rNetTest.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(rNetTest.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        End If

        Snimi(radniDir, ImeFajlaG)

        dsDataset.Tables.Clear()
        ImeBazeG = IMEUIMDB
        ' The UraIra file is saved without its year. ListDirectoriesAndFiles always appends "_"
        ' plus TGodina to files starting with URAIRAZ.
        ImeFajlaG = IMEUIMDB_2 & ".XML"

        UcitajTabliceIzBaze()

        If PREKO_WEB_SERVISA = True Then
            Dim rNetWcr3 As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            rNetTest.PreAuthenticate = True
            rNetTest.Credentials = rNetWcr3
            rNetTest.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(rNetTest.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        End If

        Snimi(radniDir, ImeFajlaG)

        dsDataset.Tables.Clear()
        ' The shared Knjig database has an "EXT_" variant, chosen when TImeKrsnk equals one
        ' specific name. spremiDummy, UcitajDummy and btnUcitaj_Click repeat the same choice.
        Dim ImeKnjg As Object = PrefiksBaza + "KnjigZ"
        If TImeKrsnk <> "Jalnedor" Then
            ImeKnjg = PrefiksBaza + "KnjigZ"
        Else
            ImeKnjg = PrefiksBaza + "EXT_KnjigZ"
        End If
        ImeBazeG = ImeKnjg
        ' Saved as "Knjg" plus year. On import ListDirectoriesAndFiles renames any file starting
        ' with "KNJG" to KnjigZ.XML.
        ImeFajlaG = KNJIG_2 & ".XML"

        UcitajTabliceIzBaze()

        If PREKO_WEB_SERVISA = True Then
            Dim rNetWcr4 As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            rNetTest.PreAuthenticate = True
            rNetTest.Credentials = rNetWcr4
            rNetTest.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(rNetTest.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
        End If

        Snimi(radniDir, ImeFajlaG)


        ' Moves to the zip page at step 1. lblDir2 names the package that btnZapakuj_Click will
        ' create and that the send buttons attach.
        KORAK = 1
        grp0.Visible = False
        grp1.Visible = True
        lblDir.Text = radniDir
        lblDir2.Text = IO.Path.Combine(radniDir, "Baze.zip")
        btnPretvori.Enabled = False
        btnNapred.Enabled = True
        btnNazad.Visible = True
        grpSacekaj.Visible = False


    End Sub
#End Region

#Region "Zipanje i slanje baza podataka"
    ''' <summary>
    ''' Import step 1: copies the chosen package into a freshly emptied radniDir and extracts it. It
    ''' then renames the files (Preimenuj) and reads the marker row (UcitajDummy) so btnUcitaj_Click
    ''' can name the databases. Any exception ends the step with a message box.
    ''' </summary>
    Private Sub btnNapred2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNapred2.Click

        Try
            If KORAK = 1 Then

                'Proveri prvo da li uopste fajl postoji
                If System.IO.File.Exists(lblLokacija.Text) = False Then
                    MsgBox("Fajl " & lblLokacija.Text & vbCr & "ne postoji.")
                    Exit Sub
                End If
                '--------------------------------------

                ' The package is read first: it may lie in the working folder, which is deleted here.
                Dim Paket As Byte() = System.IO.File.ReadAllBytes(lblLokacija.Text)
                'Prvo radni direktorij obriši i napravi ga nanovo
                If System.IO.Directory.Exists(radniDir) = True Then
                    ' Deleting the working folder removes leftovers from a previous export or
                    ' import, so only this package's files are seen by the renaming pass.
                    System.IO.Directory.Delete(radniDir, True)
                End If
                If System.IO.Directory.Exists(radniDir) = False Then
                    System.IO.Directory.CreateDirectory(radniDir)
                End If
                System.Windows.Forms.Application.DoEvents()
                '--------------------------------------


                'Kopiraj zip fajl u radni direktorij kao Baze.zip
                System.IO.File.WriteAllBytes(IO.Path.Combine(radniDir, "Baze.zip"), Paket)
                '---------------------------------------


                lblFirma.Text = ""
                lblModul.Text = ""
                lblDatum.Text = ""
                lblBRF.Text = ""
                lblGodina.Text = ""

                'Na kraju snimam promenljive imena baza
                Dim ImeFajlaG, ZipDir As Object
                Dim npath, npath2, fullpath As String

                ' Each line overwrites the previous one, and the local ImeFajlaG hides the field
                ' of the same name.
                ImeFajlaG = radniDir + "\" + IMEMDB_2 + ".XML"
                ImeFajlaG = radniDir + "\" + IMELISTMDB + ".XML"
                ImeFajlaG = radniDir + "\" + IMEUIMDB_2 + ".XML"
                ImeFajlaG = radniDir + "\" + KNJIG_2 + ".XML"
                '--------------------------------------

                'Napravi direktorij Zip unutar radnog direktorija i snimi u njemu PKZIP, UNZIP, te ZIP2EXE
                npath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

                ' Removing the trailing separator makes GetParent return the real parent.
                ' "D:\Prog\Bin\" becomes "D:\Prog\Bin", then "D:\Prog", giving "D:\Prog\Alati",
                ' the same folder btnZapakuj_Click reaches with two GetParent calls.
                If Microsoft.VisualBasic.Right(npath, 1) = Path.DirectorySeparatorChar Then
                    npath = Microsoft.VisualBasic.Left(npath, Microsoft.VisualBasic.Len(npath) - 1)
                End If

                npath2 = IO.Directory.GetParent(npath).FullName
                fullpath = IO.Path.Combine(npath2, "Alati")
                ZipDir = IO.Path.Combine(radniDir, "Zip")
                If System.IO.Directory.Exists(ZipDir) = False Then
                    System.IO.Directory.CreateDirectory(ZipDir)
                End If

                System.IO.File.Copy(IO.Path.Combine(fullpath, "Zip", "PKZIP.EXE"), IO.Path.Combine(ZipDir, "PKZIP.EXE"), True)
                System.IO.File.Copy(IO.Path.Combine(fullpath, "Zip", "PKUNZIP.EXE"), IO.Path.Combine(ZipDir, "PKUNZIP.EXE"), True)
                System.IO.File.Copy(IO.Path.Combine(fullpath, "Zip", "ZIP2EXE.EXE"), IO.Path.Combine(ZipDir, "ZIP2EXE.EXE"), True)
                '-------------------------------------------------

                'Raspakiravam zip fajl
                Dim FullPathZIP, PathZIP As Object


                FullPathZIP = IO.Path.Combine(radniDir, "Baze.zip")
                PathZIP = radniDir


                Dim zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(FullPathZIP)
                Using zip
                    Dim flCount As Object = zip.Entries.Count()
                    ' baseDir gets a trailing separator so the prefix test below cannot accept a
                    ' sibling folder whose name merely starts the same, such as "TempBaze2".
                    Dim baseDir As String = Path.GetFullPath(CType(PathZIP, String))
                    If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                        baseDir &= Path.DirectorySeparatorChar
                    End If
                    ' Every entry is resolved to a full path before anything is written. An entry
                    ' such as "..\x.XML" resolves outside radniDir and throws, and the catch below
                    ' shows the message with nothing extracted.
                    For Each entry As Ionic.Zip.ZipEntry In zip
                        Dim target As String = Path.GetFullPath(Path.Combine(baseDir, entry.FileName))
                        If Not target.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
                            Throw New IOException("Neispravna putanja u zip fajlu: " & entry.FileName)
                        End If
                    Next
                    ' Existing files with the same names are overwritten without prompting.
                    zip.ExtractAll(CType(PathZIP, String), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                End Using


                KORAK = 2
                grpUc0.Visible = False
                grpUc1.Visible = True

                btnNapred2.Enabled = False
                lblDir3.Text = radniDir
                System.Windows.Forms.Application.DoEvents()
                ' The message box pauses the import between extraction and renaming.
                MsgBox("Korak 1: Baze raspakirane." & vbCr & "Kliknite OK za nastavak ...")
                System.Windows.Forms.Application.DoEvents()


                ' Preimenuj must run before UcitajDummy, which waits for the renamed KnjigZ and
                ' UraIraZ files and for TBrojFirme parsed from the ListeZ name.
                Preimenuj()
                System.Windows.Forms.Application.DoEvents()
                MsgBox("Korak 2: Baze preimenovane." & vbCr & "Kliknite OK za nastavak ...")
                UcitajDummy()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "Radi fajla"
    Private Sub rbtUcitavanje_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtUcitavanje.CheckedChanged
        Me.Text = "Učitaj zapakirane baze podataka"
    End Sub

    Private Sub rbtSpremanje_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtSpremanje.CheckedChanged
        Me.Text = "Spremi, zapakiraj i pošalji baze podataka"
    End Sub

    ''' <summary>
    ''' Lets the user pick another package. The dialog opens in the folder of the current
    ''' lblLokacija path, which btnNapred_Click always fills, so GetParent has a path to work on.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        OpenFileDialog1.InitialDirectory = "c:\"
        OpenFileDialog1.Filter = "zip files (*.zip)|*.zip|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.FileName = lblFajl.Text
        Dim TDir As String = IO.Directory.GetParent(lblLokacija.Text).FullName
        If System.IO.Directory.Exists(TDir) = True Then
            OpenFileDialog1.InitialDirectory = TDir
        End If
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            lblLokacija.Text = OpenFileDialog1.FileName
        End If
    End Sub
#End Region

#Region "Gornje izbacivanje kljova, Preimenovanje i Učitavanje u csu bazicu"
    ''' <summary>
    ''' Works in two passes over the same entries. The first pass recurses into subfolders and only
    ''' reads file names: TGodina from a KNJG file and TBrojFirme from a LISTEZ file. The second
    ''' pass, over the top level only, renames files using those values. The split makes the year
    ''' available before any rename, whatever order the files are listed in.
    ''' </summary>
    Public Sub ListDirectoriesAndFiles(ByVal FSInfo As IO.FileSystemInfo())

        If FSInfo Is Nothing Then
            Throw New ArgumentNullException("FSInfo")
        End If

        Dim i As IO.FileSystemInfo
        For Each i In FSInfo
            If TypeOf i Is IO.DirectoryInfo Then   ' Add the directory to the ListBox.
                directories += 1
                Dim dirInfo As IO.DirectoryInfo = CType(i, IO.DirectoryInfo)
                ListDirectoriesAndFiles(dirInfo.GetFileSystemInfos)
            ElseIf TypeOf i Is IO.FileInfo Then
                ' The extension test is case-sensitive, so only files ending in upper-case ".XML"
                ' are considered, as the export writes them.
                If i.Extension = ".XML" Then
                    files += 1
                    TImeFajla = i.Name
                    If UCase(Microsoft.VisualBasic.Left(TImeFajla, 4)) = "KNJG" Then
                        ' "Knjgyyyy.XML" minus its first four characters is "yyyy.XML", and the
                        ' first four of that give the year "yyyy".
                        Dim TMisec As Object = Microsoft.VisualBasic.Right(TImeFajla, Len(TImeFajla) - 4)
                        TGodina = Microsoft.VisualBasic.Left(TMisec, 4)
                    End If
                    If UCase(Microsoft.VisualBasic.Left(TImeFajla, 6)) = "LISTEZ" Then
                        ' "ListeZ7.XML" minus six characters is "7.XML", and dropping the last
                        ' four leaves "7" as TBrojFirme, a String from here on.
                        Dim TMisec As Object = Microsoft.VisualBasic.Right(TImeFajla, Len(TImeFajla) - 6)
                        TBrojFirme = Microsoft.VisualBasic.Left(TMisec, Len(TMisec) - 4)
                    End If
                End If
            End If
        Next i
        System.Windows.Forms.Application.DoEvents()
        For Each i In FSInfo
            If TypeOf i Is IO.FileInfo Then
                If i.Extension = ".XML" Then
                    files += 1
                    TImeFajla = i.Name
                    ' Any KNJG file is moved to KnjigZ.XML in radniDir. An existing target is
                    ' deleted first because File.Move throws when the destination exists.
                    If UCase(Microsoft.VisualBasic.Left(TImeFajla, 4)) = "KNJG" Then
                        Dim x As Object = i.FullName
                        Dim pp2 As String = radniDir
                        Dim s1 As Object = IO.Path.Combine(pp2, "KnjigZ.XML")
                        If System.IO.File.Exists(s1) = True Then
                            System.IO.File.Delete(s1)
                        End If
                        System.IO.File.Move(x, s1)
                        System.Windows.Forms.Application.DoEvents()
                        If System.IO.File.Exists(x) = True Then
                            System.IO.File.Delete(x)
                        End If
                    End If
                    Dim I3 As Object
                    I3 = UCase(Microsoft.VisualBasic.Left(TImeFajla, 4))
                    ' For these prefixes the year is appended only when the name does not already
                    ' end in "_"+TGodina+".XML", nine characters for a four-character year.
                    ' "RobZ7.XML" becomes "RobZ7_yyyy.XML", while "RobZ7_yyyy.XML" is left alone.
                    If I3 = "ROBZ" Or I3 = "MATZ" Or I3 = "FINZ" Or I3 = "SZRZ" Or I3 = "BLAG" Then
                        Dim Iime As Object = TImeFajla
                        If Microsoft.VisualBasic.Right(TImeFajla, 9) <> "_" & TGodina & ".XML" Then
                            Iime = Microsoft.VisualBasic.Left(TImeFajla, Microsoft.VisualBasic.Len(TImeFajla) - 4)
                            Dim x As Object = i.FullName
                            Dim pp2 As String = radniDir
                            Dim s1 As Object = IO.Path.Combine(pp2, Iime + "_" + TGodina + ".XML")
                            If System.IO.File.Exists(s1) = True Then
                                System.IO.File.Delete(s1)
                            End If
                            System.IO.File.Move(x, s1)
                            System.Windows.Forms.Application.DoEvents()
                            If System.IO.File.Exists(x) = True Then
                                System.IO.File.Delete(x)
                            End If
                        End If
                    End If


                    ' UraIra, retail and catering files always get "_" plus TGodina appended
                    ' before ".XML", with no check for an existing suffix.
                    If UCase(Microsoft.VisualBasic.Left(TImeFajla, 7)) = "URAIRAZ" Then
                        Dim oIme As Object = TImeFajla
                        oIme = Microsoft.VisualBasic.Left(TImeFajla, Microsoft.VisualBasic.Len(TImeFajla) - 4)
                        Dim x As Object = i.FullName
                        Dim pp2 As String = radniDir
                        Dim s1 As Object = IO.Path.Combine(pp2, oIme + "_" + TGodina + ".XML")
                        If System.IO.File.Exists(s1) = True Then
                            System.IO.File.Delete(s1)
                        End If
                        System.IO.File.Move(x, s1)
                        System.Windows.Forms.Application.DoEvents()
                        If System.IO.File.Exists(x) = True Then
                            System.IO.File.Delete(x)
                        End If
                    End If
                    If UCase(Microsoft.VisualBasic.Left(TImeFajla, 7)) = "MALOPRZ" Then
                        Dim oIme As Object = TImeFajla
                        oIme = Microsoft.VisualBasic.Left(TImeFajla, Microsoft.VisualBasic.Len(TImeFajla) - 4)
                        Dim x As Object = i.FullName
                        Dim pp2 As String = radniDir
                        Dim s1 As Object = IO.Path.Combine(pp2, oIme + "_" + TGodina + ".XML")
                        If System.IO.File.Exists(s1) = True Then
                            System.IO.File.Delete(s1)
                        End If
                        System.IO.File.Move(x, s1)
                        System.Windows.Forms.Application.DoEvents()
                        If System.IO.File.Exists(x) = True Then
                            System.IO.File.Delete(x)
                        End If
                    End If
                    If UCase(Microsoft.VisualBasic.Left(TImeFajla, 6)) = "UGOSTZ" Then
                        Dim oIme As Object = TImeFajla
                        oIme = Microsoft.VisualBasic.Left(TImeFajla, Microsoft.VisualBasic.Len(TImeFajla) - 4)
                        Dim x As Object = i.FullName
                        Dim pp2 As String = radniDir
                        Dim s1 As Object = IO.Path.Combine(pp2, oIme + "_" + TGodina + ".XML")
                        If System.IO.File.Exists(s1) = True Then
                            System.IO.File.Delete(s1)
                        End If
                        System.IO.File.Move(x, s1)
                        System.Windows.Forms.Application.DoEvents()
                        If System.IO.File.Exists(x) = True Then
                            System.IO.File.Delete(x)
                        End If
                    End If

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rescans radniDir and runs the rename pass over what it finds. UcitajDummy calls it
    ''' repeatedly while it waits for expected files.
    ''' </summary>
    Public Sub Preimenuj()
        ''Petlja malo ceka kako bi fajlovi bili dostupni.....Grozan kod, ali sta da se radi '
        Dim ff As New frmStatus
        Dim i, u, h As Object
        For i = 1 To 30000
            h = h + 3
            For u = 1 To 10
                h = u
            Next
        Next
        ff.Close()
        Dim yy2 As String
        yy2 = radniDir
        Dim PathP As String = yy2
        System.Windows.Forms.Application.DoEvents()
        Dim directoryInfo As New IO.DirectoryInfo(PathP)
        directoryInfo.Refresh()

        System.Windows.Forms.Application.DoEvents()

        ' A fresh listing taken after Refresh, so files written or moved since the last call are
        ' included. The Zip subfolder is part of it and is recursed into by the first pass.
        Dim fileSystemInfoArrays As IO.FileSystemInfo() = directoryInfo.GetFileSystemInfos
        ListDirectoriesAndFiles(fileSystemInfoArrays)
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Preimenuj()
    End Sub
#End Region

#Region "Učitavanje"
    ''' <summary>
    ''' Import step 2: for each of the four expected XML files it drops the database if present,
    ''' creates an empty one of the right type, reads the table list and schema, loads the file and
    ''' saves it. It relies on UcitaniModul, UcitaniBrojFirme and UcitanaGodina set by UcitajDummy.
    ''' </summary>
    Private Sub btnUcitaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUcitaj.Click
        Try
            ' An unchecked box sets NEPROVERAVAJBAZE, which skips the NadopuniBazu calls after
            ' each database is created.
            If chkProvjeriBaze.Checked = False Then
                NEPROVERAVAJBAZE = True
            Else
                NEPROVERAVAJBAZE = False
            End If

            'Kreiraj bazu podataka

            'Odredi imena

            If UcitaniModul = 1 Then
                IMEMDB_UCITANI = PrefiksBaza + "FinZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 5 Then
                IMEMDB_UCITANI = PrefiksBaza + "RobZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 6 Then
                IMEMDB_UCITANI = PrefiksBaza + "MaloprZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 3 Then
                IMEMDB_UCITANI = PrefiksBaza + "PlaZ" + UcitaniBrojFirme
            End If
            If UcitaniModul = 4 Or TMODUL = 11 Then
                IMEMDB_UCITANI = PrefiksBaza + "MatZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 12 Then
                IMEMDB_UCITANI = PrefiksBaza + "HonZ" + UcitaniBrojFirme
            End If
            If UcitaniModul = 17 Then
                IMEMDB_UCITANI = PrefiksBaza + "BlagZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 13 Then
                IMEMDB_UCITANI = PrefiksBaza + "OsnsrZ" + UcitaniBrojFirme
            End If
            If UcitaniModul = 14 Then
                IMEMDB_UCITANI = PrefiksBaza + "SzrZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 15 Then
                IMEMDB_UCITANI = PrefiksBaza + "Kontr" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If
            If UcitaniModul = 18 Then
                IMEMDB_UCITANI = PrefiksBaza + "PutnZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If

            If UcitaniModul = 19 Then
                IMEMDB_UCITANI = PrefiksBaza + "KamateZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If

            If UcitaniModul = 9 Then
                IMEMDB_UCITANI = PrefiksBaza + "UgostZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            End If

            IMELISTMDB_UCITANI = PrefiksBaza + "ListeZ" + UcitaniBrojFirme
            IMEUIMDB_UCITANI = PrefiksBaza + "UraIraZ" + UcitaniBrojFirme + "_" + UcitanaGodina
            Dim KNJIG_Zajednicka As Object = PrefiksBaza + "KnjigZ"
            If TImeKrsnk <> "Jalnedor" Then
                KNJIG_Zajednicka = PrefiksBaza + "KnjigZ"
            Else
                KNJIG_Zajednicka = PrefiksBaza + "EXT_KnjigZ"
            End If
            KNJIG_UCITANI = KNJIG_Zajednicka

            '----------------------------------------

            'Potvrdi izbor

            Dim RbBaze As Object
            Dim FName As Object
            'All DB names
            Dim DBnames(5) As Object
            DBnames(1) = IMEMDB_UCITANI
            DBnames(2) = IMELISTMDB_UCITANI
            DBnames(3) = IMEUIMDB_UCITANI
            DBnames(4) = KNJIG_Zajednicka
            '----------------------


            For RbBaze = 1 To 4
                FName = IO.Path.Combine(radniDir, DBnames(RbBaze) + ".XML")
                ImeBazeG = DBnames(RbBaze)
                ' Each database needs radniDir\name.XML with exactly the renamed name. A missing
                ' file stops the whole import there, and databases already handled in earlier
                ' passes stay replaced.
                If System.IO.File.Exists(FName) = False Then
                    MsgBox("Fajl " + FName + " ne postoji.")
                    Exit Sub
                End If
                'Proveri imena
                If ImeBazeG = IMEMDB_UCITANI Then
                    TekBazaT = IMEMDB_UCITANI
                End If
                If ImeBazeG = IMELISTMDB_UCITANI Then
                    TekBazaT = IMELISTMDB_UCITANI
                End If
                If ImeBazeG = IMEUIMDB_UCITANI Then
                    TekBazaT = IMEUIMDB_UCITANI
                End If
                If ImeBazeG = KNJIG_UCITANI Then
                    TekBazaT = KNJIG_UCITANI
                End If


                Dim TekConnStr As Object
                If Authent = 1 Then
                    TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
                Else
                    TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                End If


                'Napravi bazu podataka
                'Provjeri bazu

                Dim Fstatus As frmStatus


                Fstatus = New frmStatus
                ' An existing database is dropped first. If BrisiBazu leaves GlobalGRESKA set, the
                ' import stops before creating anything.
                If BazaPostoji(ImeBazeG) = True Then
                    Fstatus.Show("Brišem bazu podataka " + ImeBazeG)
                    BrisiBazu(TekBazaT)

                    If GlobalGRESKA = True Then
                        MsgBox("Nije uspjelo brisanje tekuće baze podataka." & vbCr & "Izađite van iz programa i ponovo uđite.")
                        'Odustani
                        Fstatus.Close()
                        Exit Sub
                    End If
                End If


                'Napravi bazu
                Fstatus.Show("Formiram novu praznu bazu podataka " + ImeBazeG)
                ' The create routine is chosen by comparing ImeBazeG with the four names. Val
                ' turns the label strings into numbers: Val("7") is 7, and text with no leading
                ' digits gives 0.
                If ImeBazeG = IMELISTMDB_UCITANI Then
                    FormirajBazuListe(IMELISTMDB_UCITANI)
                End If
                If ImeBazeG = IMEUIMDB_UCITANI Then
                    FormirajBazuUraIra(IMEUIMDB_UCITANI)
                End If
                If ImeBazeG = IMEMDB_UCITANI Then
                    If UcitaniModul = 1 Then
                        FormirajBazuFin(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 5 Then
                        FormirajBazuRob(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 6 Then
                        FormirajBazuMalopr(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 3 Then
                        FormirajBazuPla(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 4 Or TMODUL = 11 Then
                        FormirajBazuMat(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 12 Then
                        FormirajBazuHon(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 17 Then
                        FormirajBazuBlag(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If

                    If UcitaniModul = 13 Then
                        FormirajBazuOsnsr(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 14 Then
                        FormirajBazuSzr(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 18 Then
                        FormirajBazuPutn(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 19 Then
                        FormirajBazuKamate(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If
                    If UcitaniModul = 9 Then
                        FormirajBazuUgost(Val(UcitaniBrojFirme), Val(UcitanaGodina))
                    End If

                End If
                If ImeBazeG = KNJIG_Zajednicka Then
                    FormirajBazuKnjig(ImeBazeG)
                End If
                If NEPROVERAVAJBAZE = False Then
                    NadopuniBazu()
                    NadopuniBazuGlavna()
                End If
                'Posalji fajl u tu bazu
                dsDataset.Tables.Clear()
                If BazaPostoji(ImeBazeG) = True Then
                    Fstatus.Show("Učitavam imena tablica iz baze.")
                    UcitajTabliceIzBaze()
                    Dim rNetTest As RensaVia.FenmeFen = New RensaVia.FenmeFen
                    If PREKO_WEB_SERVISA = True Then
                        Dim rNetcr As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        rNetTest.PreAuthenticate = True
                        rNetTest.Credentials = rNetcr
                        rNetTest.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        dsDataset.Merge(rNetTest.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
                    Else
                        dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, TConnStr))
                    End If


                    Fstatus.Show("Učitavam XML fajl u bazu podataka.")
                    ' Reads the exported rows into dsDataset, which SpremiDataSet then writes back
                    ' table by table.
                    dsDataset.ReadXml(FName)


                    ' Disabled after the first database has loaded, so the import cannot be
                    ' started a second time while the loop is still running.
                    btnUcitaj.Enabled = False
                    'Snimi dataset u bazu podataka

                    Fstatus.Show("Snimam bazu podataka.")
                    SpremiDataSet()
                End If
                Fstatus.Close()
            Next

            ' Tells the user which firm was loaded, using lblFirma as filled by UcitajDummy.
            MsgBox("Baze učitane." & vbCr & vbCr & "Iz liste firmi odaberite učitanu firmu" & vbCr & _
                    lblFirma.Text & vbCr & "i otvorite je.")


            btnNapred2.Enabled = False

            Call omoguci(glForm, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Pushes dsDataset's pending changes into database ImeBazeG, one call per table from the list
    ''' of the last UcitajTabliceIzBaze. That call must have been made for the same database.
    ''' Nothing is sent when HasChanges is False.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            Dim Status As frmStatus


            Status = New frmStatus
            Status.Show(prc("Snimam ...") + ControlChars.Cr + prc("Pričekajte... "))
            Dim TekConnStr As Object
            If Authent = 1 Then
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
            Else
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            Dim sr As Boolean = dsDataset.HasChanges()
            Dim i As Object


            If sr = True Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                'Datasetove snimamo u bazu pojedinačno tabelu po tabelu (ni ne znam zašto to radimo)

                Dim rNetTest As RensaVia.FenmeFen = New RensaVia.FenmeFen

                ' Each call passes the table's SELECT and name so the update can be built for that
                ' single table.
                For i = 1 To UkBr
                    If PREKO_WEB_SERVISA = True Then
                        Dim rNetcr As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        rNetTest.PreAuthenticate = True
                        rNetTest.Credentials = rNetcr
                        rNetTest.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        rNetTest.UpdateDst(StrSQLP(i), CType(ImeBazeG, String), ImenaTablica(i), dsDataset, CType(TekConnStr, String))
                        ' The web-service branch accepts each table right after its update; the
                        ' local branch relies on the AcceptChanges after the loop.
                        dsDataset.Tables(ImenaTablica(i)).AcceptChanges()
                    Else
                        DAcc.UpdateDstLok(StrSQLP(i), CType(ImeBazeG, String), ImenaTablica(i), dsDataset, CType(TekConnStr, String))
                    End If
                Next i
                dsDataset.AcceptChanges()
            End If
            Status.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the marker row into the Dummy table of the shared Knjig database: firm name, module
    ''' display name, today's date, year, firm number and module number. The export then carries it
    ''' inside the Knjig XML, where UcitajDummy reads it back.
    ''' </summary>
    Public Sub spremiDummy()
        Try
            Dim ImeKnjg As Object = PrefiksBaza + "KnjigZ"
            If TImeKrsnk <> "Jalnedor" Then
                ImeKnjg = PrefiksBaza + "KnjigZ"
            Else
                ImeKnjg = PrefiksBaza + "EXT_KnjigZ"
            End If

            Dim StrSQLPdummy(1) As String
            Dim ImenaDummy(1) As String


            Dim rWebserv As RensaVia.FenmeFen = New RensaVia.FenmeFen
            DAcc = New DataAccessLayer.DataAccess

            Dim TekConnStr As Object
            If Authent = 1 Then
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeKnjg + ";Integrated Security=SSPI"
            Else
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + ImeKnjg + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            StrSQLPdummy(1) = "SELECT * FROM Dummy"
            ImenaDummy(1) = "Dummy"
            ImeKnjg = PrefiksBaza + "KnjigZ"
            If TImeKrsnk <> "Jalnedor" Then
                ImeKnjg = PrefiksBaza + "KnjigZ"
            Else
                ImeKnjg = PrefiksBaza + "EXT_KnjigZ"
            End If
            If PREKO_WEB_SERVISA = True Then
                Dim rNetcr As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                rWebserv.PreAuthenticate = True
                rWebserv.Credentials = rNetcr
                rWebserv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The Dummy table is merged into dsFirme, not dsDataset, so the marker work does
                ' not touch the export dataset.
                dsFirme.Merge(rWebserv.XMLDataSet(1, StrSQLPdummy, ImenaDummy, CType(ImeKnjg, String), CType(TekConnStr, String)))
            Else
                dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLPdummy, ImenaDummy, CType(ImeKnjg, String), CType(TekConnStr, String)))
            End If

            ' Turns TMODUL into the display name stored in Text2. A module number not listed here
            ' leaves it empty. The number itself goes to Broj2.
            Dim TModNaziv As Object = ""
            If TMODUL = 1 Then
                TModNaziv = "Financijsko"
            End If
            If TMODUL = 5 Then
                TModNaziv = "Veleprodaja"
            End If
            If TMODUL = 6 Then
                TModNaziv = "Maloprodaja"
            End If
            If TMODUL = 4 Then
                TModNaziv = "Materijalno"
            End If
            If TMODUL = 11 Then
                TModNaziv = "Proizvodnja"
            End If
            If TMODUL = 3 Then
                TModNaziv = "Obračun plaća"
            End If
            If TMODUL = 12 Then
                TModNaziv = "Obračun drugih prihoda"
            End If
            If TMODUL = 13 Then
                TModNaziv = "Osnovna sredstva"
            End If
            If TMODUL = 14 Then
                TModNaziv = "Obrtničko knjigovodstvo"
            End If
            If TMODUL = 17 Then
                TModNaziv = "Blagajničko"
            End If
            If TMODUL = 18 Then
                TModNaziv = "Putni nalozi"
            End If

            If TMODUL = 19 Then
                TModNaziv = "Obračun kamata"
            End If

            If TMODUL = 9 Then
                TModNaziv = "Ugostiteljstvo"
            End If


            Dim DV As New DataView
            DV.Table = dsFirme.Tables("Dummy")
            ' The form's CurrencyManager for the Dummy table gives the current row, position 0
            ' unless moved, which is edited when rows already exist.
            Dim CM As CurrencyManager = CType(Me.BindingContext(dsFirme.Tables("Dummy")), CurrencyManager)


            Dim Bload2 As Object
            Dim DR As DataRow
            ' An empty table gets a new row; otherwise the current row is overwritten, so repeated
            ' exports keep reusing the existing row.
            If DV.Count = 0 Then
                Bload2 = True
                DR = dsFirme.Tables("Dummy").NewRow
            Else
                Bload2 = False
                Dim DRV As DataRowView = CType(CM.Current, DataRowView)
                DR = DRV.Row
            End If
            ' Puni polja
            DR("Text1") = ZDekl.ime_firme
            DR("Text2") = TModNaziv
            ' Stored as the short date text of the current culture, and only shown again as text
            ' on import.
            DR("Text3") = Now.ToShortDateString
            DR("Text4") = ZDekl.GODINA.ToString
            DR("Broj1") = ZDekl.RbFirme
            DR("Broj2") = ZDekl.TMODUL

            If Bload2 = True Then dsFirme.Tables("Dummy").Rows.Add(DR)
            DR.EndEdit()
            ' When two rows are visible, the one at position 1 is deleted so a single marker row
            ' remains.
            If DV.Count = 2 Then
                CM.Position = 1
                Dim DRV2 As DataRowView = CType(CM.Current, DataRowView)
                DRV2.Delete()
                dsFirme.AcceptChanges()
            End If

            ' Only changed data is sent back to the Knjig database, with the same single-table
            ' query used to fetch it.
            Dim blrs As Boolean = dsFirme.HasChanges()
            If blrs = True Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim rNetTest As RensaVia.FenmeFen = New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim rNetcr As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    rNetTest.PreAuthenticate = True
                    rNetTest.Credentials = rNetcr
                    rNetTest.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    rNetTest.UpdateDst(StrSQLPdummy(1), CType(ImeKnjg, String), "Dummy", dsFirme, CType(TekConnStr, String))
                Else
                    DAcc.UpdateDstLok(StrSQLPdummy(1), CType(ImeKnjg, String), "Dummy", dsFirme, CType(TekConnStr, String))
                End If
                dsFirme.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Waits for the renamed Knjig and UraIra files and for a firm number parsed from the ListeZ
    ''' name, calling Preimenuj on each try. It then reads the Knjig XML into dsFirme and copies the
    ''' first Dummy row into the labels and the Ucitani* fields used by btnUcitaj_Click.
    ''' </summary>
    Public Sub UcitajDummy()
        Try

            'Provjeriti da li postoji Baza podataka KnjigPriv - ako ne postoji stvori je

            If BazaPostoji("KnjigPriv") = False Then
                FormirajBazuKnjig("KnjigPriv")
            End If
            '----------------------------------------------------------------------------

            Dim Kraj As Object
            Dim Fstatus As frmStatus

            Dim ime_baze_knjig As Object
            Dim StrSQLPdummy(1) As String
            Dim ImenaDummy(1) As String


            Dim rWebserv As RensaVia.FenmeFen = New RensaVia.FenmeFen
            DAcc = New DataAccessLayer.DataAccess

            Dim TekConnStr As Object
            If Authent = 1 Then
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + "KnjigPriv" + ";Integrated Security=SSPI"
            Else
                TekConnStr = "Server=" + ImeServera + "; DataBase=" + "KnjigPriv" + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            StrSQLPdummy(1) = "SELECT * FROM Dummy"
            ImenaDummy(1) = "Dummy"
            If PREKO_WEB_SERVISA = True Then
                Dim rNetcr As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                rWebserv.PreAuthenticate = True
                rWebserv.Credentials = rNetcr
                rWebserv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsFirme.Merge(rWebserv.XMLDataSet(1, StrSQLPdummy, ImenaDummy, "KnjigPriv", CType(TekConnStr, String)))
            Else
                dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLPdummy, ImenaDummy, "KnjigPriv", CType(TekConnStr, String)))
            End If


            ime_baze_knjig = PrefiksBaza + "KnjigZ"
            If TImeKrsnk <> "Jalnedor" Then
                ime_baze_knjig = PrefiksBaza + "KnjigZ"
            Else
                ime_baze_knjig = PrefiksBaza + "EXT_KnjigZ"
            End If
            ' The expected Knjig file is the shared database name plus ".XML", checked in
            ' radniDir.
            Kraj = IO.Path.Combine(radniDir, ime_baze_knjig + ".XML")



            Dim bKlastered As Object = False
            If System.IO.File.Exists(Kraj) = True Then
                bKlastered = True
            End If

            Fstatus = New frmStatus
            Fstatus.Show("Provjeravam podatke .." & vbCr & "Pričekajte..." & vbCr & "Čekam fajl: " + Kraj)

            ' Repeats Preimenuj until the file exists, with no limit on the number of tries.
            Do While bKlastered <> True
                If System.IO.File.Exists(Kraj) = True Then
                    bKlastered = True
                    Exit Do
                Else
                    Preimenuj()
                End If

            Loop

            Fstatus.Close()
            Fstatus.Refresh()


            ' TBrojFirme is still the Integer -1 until a ListeZ name was parsed. The late-bound
            ' comparison of -1 with "-1" is True, while a parsed "7" compares False and ends the
            ' wait.
            If TBrojFirme = "-1" Then
                Dim Fstatus2 As New frmStatus
                Fstatus2.Show("Čekam redni broj .." & vbCr & "Pričekajte...")
                Do While TBrojFirme = "-1"
                    Preimenuj()
                Loop

                Fstatus2.Close()
                Fstatus2.Refresh()

            End If


            Dim ImeFirme As Object

            Dim TIme As Object
            ' Built from the parsed firm number and year: firm "7" and year "yyyy" give
            ' PrefiksBaza+"UraIraZ7_yyyy.XML" in radniDir.
            ImeFirme = PrefiksBaza + "UraIraZ" + TBrojFirme.ToString
            TIme = IO.Path.Combine(radniDir, ImeFirme + "_" + TGodina + ".XML")

            bKlastered = False
            If System.IO.File.Exists(TIme) = True Then
                bKlastered = True
            End If


            Fstatus = New frmStatus
            Fstatus.Show("Provjeravam podatke ....." & vbCr & "Pričekajte..." & vbCr & "Čekam fajl: " + TIme)

            Do While bKlastered <> True
                If System.IO.File.Exists(TIme) = True Then
                    bKlastered = True
                    Exit Do
                Else
                    Preimenuj()
                End If

            Loop

            Fstatus.Close()


            ' Reading the whole Knjig XML into dsFirme brings in the exported Dummy row together
            ' with that file's other tables.
            dsFirme.ReadXml(Kraj)


            Dim dv As New DataView
            dv.Table = dsFirme.Tables("Dummy")
            Dim cm As CurrencyManager = CType(Me.BindingContext(dsFirme.Tables("Dummy")), CurrencyManager)

            ' Only the first row is used. With no rows the labels stay empty and the Ucitani*
            ' fields keep their earlier values.
            If dv.Count > 0 Then
                cm.Position = 0
                Dim drv As DataRowView = CType(cm.Current, DataRowView)
                Dim dr As DataRow = drv.Row
                lblFirma.Text = CType(dr("Text1"), String)
                lblModul.Text = CType(dr("Text2"), String)
                lblDatum.Text = CType(dr("Text3"), String)
                lblGodina.Text = CType(dr("Text4"), String)
                lblBRF.Text = CType(dr("Broj1"), String)
                ' Broj2 holds the module number written by spremiDummy, and it selects the
                ' database prefix in btnUcitaj_Click.
                UcitaniModul = dr("Broj2")

                UcitanaGodina = lblGodina.Text
                UcitaniBrojFirme = lblBRF.Text
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Smještaj baza podataka i slanje u bazu podataka"
    ''' <summary>
    ''' Passes the package location and description to frmPohranaFajla through the global Pohrana*
    ''' variables, then shows that form modally.
    ''' </summary>
    Private Sub btnSmesti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmesti.Click
        PohranaFajl = "Baze.zip"
        PohranaDir = radniDir
        PohranaPath = IO.Path.Combine(radniDir, "Baze.zip")
        PohranaTip = 2
        PohranaImeTipa = "Baze podataka"
        PohranaDatum = Now.ToShortDateString
        PohranaImeFirme = ZDekl.ime_firme
        PohranaFilter = "ZIP files (*.zip)|*.zip"
        Dim frmPohr As New frmPohranaFajla
        frmPohr.ShowDialog()
        frmPohr.Dispose()

    End Sub
    ''' <summary>
    ''' Import counterpart of btnNazad_Click, with the same sequential-If order so each click goes
    ''' back exactly one step. Returning to step 1 re-enables btnNapred2, which will again wipe
    ''' radniDir and re-extract the package.
    ''' </summary>
    Private Sub btnNazad2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNazad2.Click
        If KORAK = 1 Then
            KORAK = 0
            grp00.Visible = True
            grp0.Visible = False
            btnNazad.Visible = False
            btnNapred.Visible = True
            btnNazad2.Visible = False
            btnNapred2.Visible = False
        End If
        If KORAK = 2 Then
            KORAK = 1
            grp0.Visible = False
            grpUc0.Visible = True
            grpUc1.Visible = False
            btnNazad.Visible = False
            btnNazad2.Visible = True
            btnNapred2.Visible = True
            btnNapred2.Enabled = True
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Preimenuj()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BrisiBazu("KnjigZ")
    End Sub
    ''' <summary>
    ''' Deletes every top-level upper-case ".XML" file in tdir whose name starts with "KNJG",
    ''' case-insensitively, and counts it in files.
    ''' </summary>
    Public Sub BrišiKNJGove(ByVal tdir)

        Dim di As New DirectoryInfo(tdir)
        Dim fsiArr As FileSystemInfo() = di.GetFileSystemInfos

        If fsiArr Is Nothing Then
            Throw New ArgumentNullException("FSInfo")
        End If

        Dim i As IO.FileSystemInfo
        For Each i In fsiArr
            If TypeOf i Is IO.FileInfo Then
                If i.Extension = ".XML" Then
                    files += 1
                    Dim A1 As Object = i.Name
                    If UCase(Microsoft.VisualBasic.Left(A1, 4)) = "KNJG" Then
                        Dim s1 As Object = i.FullName
                        Dim g As Boolean = File.Exists(s1)
                        If g = True Then
                            System.IO.File.Delete(s1)
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    Private Sub grp00_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grp00.Enter
    End Sub
    Private Sub grpUc1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpUc1.Enter
    End Sub
    Private Sub chkProvjeriBaze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProvjeriBaze.CheckedChanged
    End Sub

    ''' <summary>
    ''' Opens the mail form with the zip path from lblDir2 as attachment and a fixed subject and
    ''' recipient. After the form closes, the global attachment and recipient values are reset.
    ''' </summary>
    Private Sub btnSalji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalji.Click
        Dim frmMail As New frmSaljiMailForm
        frmMail.ovajtekst = "Komoiu"
        frmMail.privstaza = lblDir2.Text
        frmMail.tsubject = "Saljemo Vam baze.zip "
        frmMail.tomail = "servis@tvrtka.example"
        frmMail.ShowDialog()
        frmMail.Dispose()
        Mail_AttachPath = ""
        Mail_ToEmail = ""
    End Sub

#End Region
End Class
