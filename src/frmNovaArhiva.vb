#Region "Imports"
Imports System.IO
Imports System.Data.SqlClient
Imports DataAccessLayer
Imports System.Security.AccessControl
Imports System.Security.Principal
#End Region

''' <summary>
''' Lets the user back up the program's SQL Server databases into a dated daily folder and records
''' every backup in three archive tables: ListaArhiva, DnevneArhive and Arhive. Load fetches those
''' tables and the firm list, either through the ws object, through DataAccess or from Arhiva.XML,
''' and fills the firm, module and year selectors. The archive button names the daily folder,
''' creates it and calls Arhiviraj, which walks firms, modules and years. For each database name
''' that BazaPostoji accepts, Arhiviraj calls Kopiraj to back it up, log an Arhive row and
''' optionally dump it to XML, then compresses the backup file. Fields such as TImeBaze, TRBFirme,
''' TNModul and TGodina carry the current unit from Arhiviraj into Kopiraj, and SpremiDataSet writes
''' the tables back on close or before the archive list opens.
''' </summary>
Public Class frmNovaArhiva
#Region "Deklaracije"
    ''' <summary>
    ''' When True, closing the form ends the whole application through End in FormClosing; Load and
    ''' btnIzlaz set it to the inverse of ZDekl.ArhiviranjeIzModula, while btnNatrag forces it to
    ''' False.
    ''' </summary>
    Dim IZLAZ
    Dim TekPath
    ''' <summary>
    ''' Connection string for the PrefiksBaza + "Arhiva" database, built once in Load and reused for
    ''' every read and write of the three archive tables.
    ''' </summary>
    Dim TConnStr2
    ''' <summary>
    ''' Slot 0 is never filled; the queries sit at indices 1 to 3, alongside the table names at the
    ''' same index in ImenaTablica.
    ''' </summary>
    Dim StrSQLP(3) As String ' deklarirali smo polje(), veliko do(3)
    Dim ImenaTablica(3) As String
    ''' <summary>
    ''' Shared by Load and KopirajXML; each use first sets its credentials and Url from ZDekl before
    ''' calling it.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Used for the local path whenever ZDekl.PREKO_WEB_SERVISA is False; created in Load before
    ''' any fetch.
    ''' </summary>
    Dim WithEvents DAcc As DataAccess

    ''' <summary>
    ''' Sorted views over the three archive tables; each CurrencyManager comes from the form's
    ''' BindingContext for its view, so setting Position selects the row that Current returns.
    ''' </summary>
    Dim ListaArhivaDV As DataView
    Dim DnevneArhiveDV As DataView
    Dim ArhiveDV As DataView
    Dim ListaArhivaCM As CurrencyManager
    Dim DnevneArhiveCM As CurrencyManager
    Dim ArhiveCM As CurrencyManager
    Dim TRBArh
    ''' <summary>
    ''' Name of the daily archive and of its folder, in the form Arh_dd.MM.yyyy_n; btnArhiviraj sets
    ''' the final value before FormirajArhivaPath and Arhiviraj read it.
    ''' </summary>
    Dim ImeDana
    ''' <summary>
    ''' ID of the DnevneArhive row for the current run; Arhiviraj sets it and Kopiraj writes it into
    ''' each Arhive row as IDDnArh.
    ''' </summary>
    Dim IDBDn
    ''' <summary>
    ''' TBrModula through TGodina describe the database currently being archived; Arhiviraj sets
    ''' them before each Kopiraj call, which copies them into the Arhive row.
    ''' </summary>
    Dim TBrModula
    Dim TNModul
    Dim TRBFirme
    Dim TImeFirme
    Dim TImeBaze
    ''' <summary>
    ''' Running Red_br for new Arhive rows; it is set to 1 only in Load and raised by one after
    ''' every row Kopiraj adds, so numbering continues across runs within one form session.
    ''' </summary>
    Dim TRedBr
    Dim TGodina
    ''' <summary>
    ''' Connection string for the firm-list database chosen in Load: KnjigZ, or EXT_KnjigZ.
    ''' </summary>
    Dim TConnStrF

    ''' <summary>
    ''' Firms sorted by Rbr; this order drives the firm combo items and every firm loop in
    ''' Arhiviraj.
    ''' </summary>
    Dim ListaFirmiDV As DataView
    Dim ListaFirmiCM As CurrencyManager

    ''' <summary>
    ''' Stays True until the first Activated event or the first archive run, whichever comes first.
    ''' </summary>
    Dim AKTIVIRAJODMAH = True
    ''' <summary>
    ''' Filters filled by UcitajZaKoga: PGodina is the year label text or "Sve", Pmodul is -1 for
    ''' all modules or a code from 0 to 12, and PRbrFirme is -1 for all firms or the chosen firm's
    ''' Rbr.
    ''' </summary>
    Dim PGodina
    Dim Pmodul
    Dim PRbrFirme
    ''' <summary>
    ''' UcitajTabliceIzBaze fills these from index 1 upward, with one query per table, and grows
    ''' them with ReDim Preserve when a database has more entries than fit; ImenaTablicaT holds the
    ''' matching table names.
    ''' </summary>
    Dim StrSQLT(100) As String ' deklarirali smo polje(), veliko do(100)
    Dim ImenaTablicaT(100) As String
    Dim ImeFajlaBz = ""
    ''' <summary>
    ''' Number of filled entries in StrSQLT, set by UcitajTabliceIzBaze and passed as the count
    ''' together with those arrays in KopirajXML.
    ''' </summary>
    Dim UkBr = 0
#End Region

#Region "Form events"
    ''' <summary>
    ''' Runs on each activation; the first one clears AKTIVIRAJODMAH and every later one returns at
    ''' once, and btnArhiviraj also clears the flag, so activations after an archive run do nothing.
    ''' </summary>
    Private Sub frmNovaArhiva_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If AKTIVIRAJODMAH = False Then
            Exit Sub
        End If
        AKTIVIRAJODMAH = False
    End Sub

    ''' <summary>
    ''' Every close first writes pending archive-table changes; with IZLAZ True, the End statement
    ''' then stops the whole application rather than only this form.
    ''' </summary>
    Private Sub frmNovaArhiva_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
        If IZLAZ = True Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Builds the archive queries and connection strings from ZDekl, loads the three archive tables
    ''' and the firm list, positions on the current archive and fills the selectors; any exception
    ''' is only shown in a message box, which can leave the form partly set up.
    ''' </summary>
    Private Sub ftmNovaArhiva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Opened from a module, the form only closes; opened on its own, closing it ends the
            ' program.
            If ZDekl.ArhiviranjeIzModula = False Then
                IZLAZ = True
            Else
                IZLAZ = False
            End If
            TRBArh = 1


            StrSQLP(1) = "SELECT * FROM ListaArhiva"
            ImenaTablica(1) = "ListaArhiva"
            ' DnevneArhive and Arhive are limited to the archive ZDekl.IDARH, while ListaArhiva
            ' loads every archive; Str puts a leading space before non-negative numbers, which SQL
            ' ignores.
            StrSQLP(2) = "SELECT * FROM DnevneArhive WHERE IDListArh=" + Str(ZDekl.IDARH)
            ImenaTablica(2) = "DnevneArhive"
            StrSQLP(3) = "SELECT * FROM Arhive WHERE IDListArh=" + Str(ZDekl.IDARH)
            ImenaTablica(3) = "Arhive"
            ' Authent = 1 selects Windows integrated security; any other value puts ZDekl.LoginID
            ' and ZDekl.Password into the string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.PrefiksBaza + "Arhiva" + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.PrefiksBaza + "Arhiva" + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccess

            ' There are three sources: ws when PREKO_WEB_SERVISA is set, DAcc otherwise, or
            ' Arhiva.XML in the program folder when IZARHIVAXML is set; btnArhiviraj rewrites that
            ' file after each run, so the XML source reflects the last run.
            If ZDekl.IZARHIVAXML = False Then
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim oCredentials1 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = oCredentials1
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' Merge puts the returned tables into dsNovaArhiva, and the views below look
                    ' them up by these same table names.
                    dsNovaArhiva.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.PrefiksBaza + "Arhiva", TConnStr2))
                Else
                    dsNovaArhiva.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.PrefiksBaza + "Arhiva", TConnStr2)) ' Dohvati matične tablice za pripremu insert query-a
                End If
            End If

            If ZDekl.IZARHIVAXML = True Then
                dsNovaArhiva.ReadXml(IO.Path.Combine(TekPath, "Arhiva.XML"))
            End If

            ' The sort columns fix the order that CurrencyManager positions index into, so a
            ' Position set later refers to the sorted view and not to the table order.
            ListaArhivaDV = New DataView
            With ListaArhivaDV
                .Table = dsNovaArhiva.Tables("ListaArhiva")
                .Sort = "RbArh"
            End With
            ListaArhivaCM = BindingContext(ListaArhivaDV)

            DnevneArhiveDV = New DataView
            With DnevneArhiveDV
                .Table = dsNovaArhiva.Tables("DnevneArhive")
                .Sort = "Red_br"
            End With
            DnevneArhiveCM = BindingContext(DnevneArhiveDV)

            ArhiveDV = New DataView
            With ArhiveDV
                .Table = dsNovaArhiva.Tables("Arhive")
                .Sort = "Red_br"
            End With
            ArhiveCM = BindingContext(ArhiveDV) ' Arhivna tablica ovisi o dnevnim arhivama.

            ' Provisional name only; btnArhiviraj replaces it with a numbered one before
            ' archiving.
            ImeDana = "Arh_" + Format(Today, "dd.MM.yyyy")

            'ako nije postojala nijedna arhiva, sad treba napraviti novu arhivu na teret s'Arhiva1'
            If ListaArhivaDV.Count = 0 Then
                ' With no archive yet, a first row is made in memory that points at the parent of
                ' the program folder; it reaches the database only when SpremiDataSet runs.
                Dim RoditeljArhiva As String = My.Computer.FileSystem.GetParentPath(TekPath)
                ZDekl.ArhivaPath = RoditeljArhiva

                Dim NewRow As DataRow

                NewRow = dsNovaArhiva.Tables("ListaArhiva").NewRow
                NewRow("ID") = 1 ' Trebam IDentifikator, zato dodajem.
                NewRow("RbArh") = 1
                NewRow("Red_br") = 1
                NewRow("Naziv") = "Arhiva1"
                NewRow("Staza") = ZDekl.ArhivaPath

                dsNovaArhiva.Tables("ListaArhiva").Rows.Add(NewRow)
                NewRow.EndEdit()

                ZDekl.ArhivaNaziv = "Arhiva1"

            End If




            ' Looks up the row whose ID matches ZDekl.IDARH and, when found, copies its number,
            ' ID, path and name back into ZDekl; when nothing matches, the ZDekl values stay as
            ' they were, including the defaults set just above for a new list.
            Dim i = _findRowLike(ZDekl.IDARH, "ID", ListaArhivaCM)
            If i > -1 Then
                ListaArhivaCM.Position = i
                Dim rdv As DataRowView = ListaArhivaCM.Current
                ZDekl.RBARH = rdv("RbArh")
                ZDekl.IDARH = rdv("ID")
                ZDekl.ArhivaPath = rdv("Staza")
                ZDekl.ArhivaNaziv = rdv("Naziv")
            End If

            ' The firm list comes from the KnjigZ database, or from EXT_KnjigZ when
            ' ZDekl.TImeKrsnk is "Extol"; Arhiviraj picks the same name for the common database it
            ' archives first.
            Dim ime_firme = ZDekl.PrefiksBaza + "KnjigZ"
            If ZDekl.TImeKrsnk <> "Extol" Then
                ime_firme = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                ime_firme = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If


            ' Buduci da tablica co sadržava popis svih firmi je 'KnjigZ' uvijek, bez obzira
            ' na modul, temeljne podatke o izabranoj firmi dohvatiti centralno prije svega.
            TRedBr = 1
            Dim StrSQLF(1) As String
            Dim ImenaTablicaF(1) As String

            StrSQLF(1) = "SELECT * FROM Firme"
            ImenaTablicaF(1) = "Firme"

            If ZDekl.Authent = 1 Then
                TConnStrF = "Server=" + ZDekl.ImeServera + "; DataBase=" + ime_firme + ";Integrated Security=SSPI"
            Else
                TConnStrF = "Server=" + ZDekl.ImeServera + "; DataBase=" + ime_firme + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            ' Same two-way choice as for the archive tables, but with no XML fallback: both
            ' branches fetch the firm list from the server.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim oCredentials2 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = oCredentials2
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsFirme.Merge(ws.XMLDataSet(1, StrSQLF, ImenaTablicaF, ime_firme, TConnStrF))
            Else
                dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLF, ImenaTablicaF, ime_firme, TConnStrF)) ' Dohvati matične tablice za pripremu insert query-a
            End If


            ListaFirmiDV = New DataView
            With ListaFirmiDV
                .Table = dsFirme.Tables("Firme")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rbr"
            End With
            ListaFirmiCM = BindingContext(ListaFirmiDV)

            lblNaziv.Text = ZDekl.ArhivaNaziv
            lblDirektorij.Text = ZDekl.ArhivaPath
            lblDatum.Text = Format(Date.Today(), "dd.MM.yyyy")
            ' Combo index 0 is "Sve", so a firm at view position k sits at combo index k + 1;
            ' UcitajZaKoga relies on this offset.
            cmbFirma.Text = "Sve"
            cmbFirma.Items.Add("Sve")

            Dim rowFirme As DataRowView
            Dim DrFirme As DataRow
            ' Firm names are added in ListaFirmiDV order after "Sve"; TRBFirme and TImeFirme are
            ' set again per unit in Arhiviraj before they are used.
            For Each rowFirme In ListaFirmiDV
                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")


                cmbFirma.Items.Add(TImeFirme)
            Next


            lblGodina.Text = "Sve"

            cmbModul.Text = "Sve"
            cmbModul.Items.Add("Sve")
            cmbModul.Items.Add("Financijsko knjigovodstvo")
            cmbModul.Items.Add("Robno knjigovodstvo")
            cmbModul.Items.Add("Maloprodaja")
            cmbModul.Items.Add("Materijalno/proizvodnja")
            cmbModul.Items.Add("Obračun plaća")
            cmbModul.Items.Add("Obračun drugih prihoda")
            cmbModul.Items.Add("Obračun osnovnih sredstava")
            cmbModul.Items.Add("Obrtničko knjigovodstvo")
            cmbModul.Items.Add("Blagajničko poslovanje")
            cmbModul.Items.Add("Putni nalozi")
            cmbModul.Items.Add("Obračun kamata")
            cmbModul.Items.Add("Ugostiteljstvo")

            ' When the form is opened from a module, the selectors are preset to that module's
            ' firm, module and year. Codes 4 and 11 both become Materijalno/proizvodnja, and an
            ' unlisted code leaves Modul empty, which UcitajZaKoga does not match, so Pmodul keeps
            ' its previous value.
            If ZDekl.ArhiviranjeIzModula = True Then
                Dim Modul = ""
                Select Case ZDekl.TMODUL
                    Case 1
                        Modul = "Financijsko knjigovodstvo"
                    Case 5 ' Dekl.modul=='Veleprodaja' or Dekl.modul='Trgovina' or Dekl.modul='Distribucija'
                        Modul = "Robno knjigovodstvo"
                    Case 6
                        Modul = "Maloprodaja"
                    Case 4, 11 ' Dekl.modul=='Materijalno knjigovodstvo' or Dekl.modul='Proizvodnja
                        Modul = "Materijalno/proizvodnja"
                    Case 3
                        Modul = "Obračun plaća"
                    Case 12
                        Modul = "Obračun drugih prihoda"
                    Case 13
                        Modul = "Obračun osnovnih sredstava"
                    Case 14
                        Modul = "Obrtničko knjigovodstvo"
                    Case 17
                        Modul = "Blagajničko poslovanje"
                    Case 18
                        Modul = "Putni nalozi"
                    Case 19
                        Modul = "Obračun kamata"
                    Case 9
                        Modul = "Ugostiteljstvo"
                End Select

                cmbFirma.Text = ZDekl.ime_firme
                cmbModul.Text = Modul
                lblGodina.Text = ZDekl.GODINA
            End If

            ' Both output kinds start selected; btnArhiviraj refuses to run with neither.
            chkXML.Checked = True
            chkSQL.Checked = True

            ' VERZIJAARH = 1 locks firm, module and year at the values set above and disables the
            ' archive list button.
            If ZDekl.VERZIJAARH = 1 Then    'basic paket
                btnGodina.Enabled = False
                cmbFirma.Enabled = False
                cmbModul.Enabled = False
                btnLista.Enabled = False
                Text = Text & " - Basic paket"
            Else
                Text = Text & " - Full paket"
            End If

            If ZDekl.DEMO Then
                Text = "DEMO " & Text
            End If

            If ZDekl.WSERVER = 1 Then   ' Ako je aplikacija web server onda nema SQL backup-a
                chkSQL.Checked = False
                chkSQL.Enabled = False
            End If


            Prevedi(Me, 0, ZDekl.JEZIK)

            ' 240 is the compact height; btnArhiviraj grows the form to 324 during a run.
            Me.Height = 240

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Button-i"
    ''' <summary>
    ''' Sets IZLAZ the same way Load does, so this button ends the program only when the form was
    ''' not opened from a module.
    ''' </summary>
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        If ZDekl.ArhiviranjeIzModula = False Then
            IZLAZ = True
        Else
            IZLAZ = False
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works out the daily archive name, creates its folders, runs Arhiviraj and saves the archive
    ''' tables to Arhiva.XML; the closing message appears only if nothing threw, otherwise the catch
    ''' shows the exception text.
    ''' </summary>
    Private Sub btnArhiviraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArhiviraj.Click
        ' UcitajTabliceIzBaze points ZDekl.TConnStr at each database it archives; the program's own is put back at the end.
        Dim StariConnStr = ZDekl.TConnStr
        Try

            If chkXML.Checked = False And chkSQL.Checked = False Then
                MsgBox("Niste odabrali SQL i/ili XML.")
                Exit Sub
            End If

            ' Only asks; answering Yes lets the run go on, and FormirajArhivaPath then creates the
            ' folders.
            If Not Directory.Exists(lblDirektorij.Text) Then
                If MessageBox.Show("Direktorij " + ZDekl.ArhivaPath + " ne postoji." + Chr(13) + Chr(13) + "Želite li ga kreirati?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            Dim CntIDDana = 0
            ' Sorting by ID makes the last view item the most recent daily archive, and its name
            ' decides today's suffix.
            DnevneArhiveDV.Sort = "ID"
            Dim Naziv_ZadnjeArhive = ""
            If DnevneArhiveDV.Count > 0 Then
                Dim rdv As DataRowView = DnevneArhiveDV.Item(DnevneArhiveDV.Count - 1)

                Naziv_ZadnjeArhive = rdv("NazivDnArhive")
                If IsDBNull(Naziv_ZadnjeArhive) Then
                    Naziv_ZadnjeArhive = ""
                End If
                ' Example: for a last name Arh_dd.MM.yyyy_2, the second underscore is at index 14,
                ' and the left 14 characters equal today's prefix; the right Len - 14 - 1 = 1
                ' character is "2", so the new name ends in _3. A last archive from another day,
                ' or a name without two underscores, restarts at _1.
                Dim ps = IndexOfSecond(Naziv_ZadnjeArhive, "_")
                If ps <> -1 AndAlso Microsoft.VisualBasic.Left(Naziv_ZadnjeArhive, ps) = "Arh_" + Format(Today, "dd.MM.yyyy") Then
                    Dim broj = Microsoft.VisualBasic.Right(Naziv_ZadnjeArhive, Len(Naziv_ZadnjeArhive) - ps - 1)
                    Dim cntbrp
                    ' A non-numeric suffix counts as 0, which gives _1.
                    If IsNumeric(broj) Then
                        cntbrp = Val(broj)
                    Else
                        cntbrp = 0
                    End If
                    cntbrp += 1
                    Naziv_ZadnjeArhive = Microsoft.VisualBasic.Left(Naziv_ZadnjeArhive, ps) + "_" + Trim(Str(cntbrp))
                    ImeDana = Naziv_ZadnjeArhive
                Else
                    ImeDana = "Arh_" + Format(Today, "dd.MM.yyyy") + "_1"
                End If

            Else
                ImeDana = "Arh_" + Format(Today, "dd.MM.yyyy") + "_1"
            End If

            AKTIVIRAJODMAH = False ' Da se Activate ne aktivira više od jedanput
            ' Grows the form for the run and forces the labels to repaint, because the UI thread
            ' stays busy until Arhiviraj returns.
            Me.Height = 324

            Label6.Refresh()
            Label7.Refresh()
            Label8.Refresh()
            ' The folders must exist before Arhiviraj writes files into ZDekl.ArhivaPathDan.
            FormirajArhivaPath()
            Arhiviraj(0)
            Me.Height = 240

            ' Saved next to the program so that Load can read the tables from it when
            ' ZDekl.IZARHIVAXML is set; the database copy is written by SpremiDataSet when the
            ' form closes or the list opens.
            dsNovaArhiva.WriteXml(IO.Path.Combine(TekPath, "Arhiva.XML"))

            MsgBox("Arhiviranje završeno.", MsgBoxStyle.OkOnly, "Arhiviranje - završetak")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ZDekl.TConnStr = StariConnStr
        End Try
    End Sub

    ''' <summary>
    ''' Always returns without ending the program, whatever ZDekl.ArhiviranjeIzModula says.
    ''' </summary>
    Private Sub btnNatrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNatrag.Click
        IZLAZ = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creates ArhivaPath\Arhiva and, under it, the daily subfolder named ImeDana, which is stored
    ''' in ZDekl.ArhivaPathDan; both get the full-control rule whether or not they already existed.
    ''' </summary>
    Private Sub FormirajArhivaPath()
        ' Pronadi i formiraj puni put do direktorija za snimanje arhive
        Dim put = IO.Path.Combine(ZDekl.ArhivaPath, "Arhiva")
        If Not Directory.Exists(put) Then
            My.Computer.FileSystem.CreateDirectory(put)
        End If
        GrantFullControlToEveryone(put)
        ' Pronadi i formiraj puni put do direktorija za postojeću ili novu dnevnu arhivu
        ZDekl.ArhivaPathDan = IO.Path.Combine(ZDekl.ArhivaPath, "Arhiva", ImeDana)
        If Not Directory.Exists(ZDekl.ArhivaPathDan) Then
            My.Computer.FileSystem.CreateDirectory(ZDekl.ArhivaPathDan)
        End If
        ' Dodijelimo potpunu kontrolu svim korisnicima na kreirani folder
        GrantFullControlToEveryone(ZDekl.ArhivaPathDan)
    End Sub

    ''' <summary>
    ''' Writes pending edits first, shows frmListaArhiva modally, then reloads the Arhive table and
    ''' refreshes the labels from ZDekl, skipping any value that is DBNull.
    ''' </summary>
    Private Sub btnLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLista.Click
        SpremiDataSet()
        ' Prikaži popis postojećih arhiva
        Dim noviobrazac = New frmListaArhiva
        noviobrazac.ShowDialog()
        noviobrazac.Dispose()
        ' RefreshTable gets the same query Load built, so it is still filtered by the IDARH value
        ' captured when StrSQLP(3) was formed.
        RefreshTable(dsNovaArhiva, "Arhive", TConnStr2, ZDekl.PrefiksBaza + "Arhiva", StrSQLP(3))
        If Not IsDBNull(ZDekl.ArhivaNaziv) Then
            lblNaziv.Text = ZDekl.ArhivaNaziv
        End If
        If Not IsDBNull(ZDekl.ArhivaPath) Then
            lblDirektorij.Text = ZDekl.ArhivaPath
        End If
    End Sub
#End Region

#Region "Ostale procedure i funkcije"
    ''' <summary>
    ''' Commits open binding edits on the three archive tables and, only if the DataSet has changes,
    ''' posts them through ws or DAcc; errors are shown and swallowed, so callers such as
    ''' FormClosing carry on.
    ''' </summary>
    Sub SpremiDataSet()
        Dim FRM As New frmStatus
        Try

            FRM.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))

            ' EndCurrentEdit pushes a pending edit into its row so that HasChanges sees it.
            BindingContext(dsNovaArhiva.Tables("ListaArhiva")).EndCurrentEdit()
            BindingContext(dsNovaArhiva.Tables("DnevneArhive")).EndCurrentEdit()
            BindingContext(dsNovaArhiva.Tables("Arhive")).EndCurrentEdit()


            If dsNovaArhiva.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                ' A local instance, separate from the ws field, configured just below.
                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim oCredentials3 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = oCredentials3
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' Tables are posted parent first, ListaArhiva then DnevneArhive then Arhive,
                    ' following the IDListArh and IDDnArh columns that link them; on this path
                    ' each table's changes are accepted right after its update.
                    ws.UpdateDst(StrSQLP(1), ZDekl.PrefiksBaza + "Arhiva", "ListaArhiva", dsNovaArhiva, TConnStr2)
                    dsNovaArhiva.Tables("ListaArhiva").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), ZDekl.PrefiksBaza + "Arhiva", "DnevneArhive", dsNovaArhiva, TConnStr2)
                    dsNovaArhiva.Tables("DnevneArhive").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), ZDekl.PrefiksBaza + "Arhiva", "Arhive", dsNovaArhiva, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.PrefiksBaza + "Arhiva", "ListaArhiva", dsNovaArhiva, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.PrefiksBaza + "Arhiva", "DnevneArhive", dsNovaArhiva, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.PrefiksBaza + "Arhiva", "Arhive", dsNovaArhiva, TConnStr2)
                End If
                ' Marks everything unchanged so the next call posts only new edits.
                dsNovaArhiva.AcceptChanges()

            End If ' Ako ima promjena u DataSet-u

            FRM.Close()

        Catch ex As Exception
            FRM.Close()
            MessageBox.Show(ex.Message)
            MsgBox("Nastavljamo ...")
        End Try
    End Sub

    ' Osnovna procedura
    ' Prolazi kroz popis firmi, modula i godina.

    Private Sub Arhiviraj(ByVal Nova)

        ' Reads the selectors, then finds or creates today's DnevneArhive row, drops its old
        ' Arhive rows and archives the common database, each firm's ListeZ and UraIraZ databases,
        ' and the module databases that Pmodul selects.
        UcitajZaKoga()
        ' Treba naci sljedeci ID dnevnu arhivu što je zapravo ilustrativno
        ' jer dan imamo jedinstven. Ima smisla ono slijedni broj, ali bi zato
        ' trebalo ponovo procesirati redak sa novim rednim brojem ...

        DnevneArhiveDV.Sort = "ID"
        ' Treba samo izbrisati sve iz Arhiva gdje je IDDnArh=IDBDn
        Dim MXDnArh = -1, MXDnArhRED = -1, NewDnRow As DataRow
        ' The next daily ID and Red_br are one past those of the highest-ID row, and both start at
        ' 1 for an empty table; example: a last row with ID 7 and Red_br 4 gives ID 8 and Red_br
        ' 5.
        If DnevneArhiveDV.Count > 0 Then
            Dim rdv As DataRowView = DnevneArhiveDV.Item(DnevneArhiveDV.Count - 1)
            MXDnArh = rdv("ID")
            IDBDn = MXDnArh + 1
            MXDnArhRED = rdv("Red_br")
            MXDnArhRED += 1

        Else
            MXDnArh = 1
            IDBDn = MXDnArh
            MXDnArhRED = 1
        End If

        ' An existing row with today's name is reused and keeps its own ID, so a run with the same
        ' ImeDana overwrites rather than duplicates; otherwise a new row takes the computed ID.
        Dim irow = _findRowLike(ImeDana, "NazivDnArhive", DnevneArhiveCM)
        If irow > -1 Then
            DnevneArhiveCM.Position = irow
            Dim rdv As DataRowView = DnevneArhiveCM.Current

            NewDnRow = rdv.Row
            IDBDn = NewDnRow("ID")
        Else
            NewDnRow = dsNovaArhiva.Tables("DnevneArhive").NewRow
            NewDnRow("ID") = IDBDn
            NewDnRow("Red_br") = MXDnArhRED
        End If
        ' These fields are written to both a reused and a new row, but only the new row is added
        ' to the table.
        NewDnRow("IDListArh") = ZDekl.IDARH
        NewDnRow("NazivDnArhive") = ImeDana

        NewDnRow("Datum") = Date.Today.ToShortDateString

        If irow = -1 Then
            dsNovaArhiva.Tables("DnevneArhive").Rows.Add(NewDnRow)
        End If
        NewDnRow.EndEdit()

        ' Treba izbrisati sva polja dnevne arhive. Parametar IDBDn nije promijenio vrijednost
        ' bez obzira da li je nova ili stara arhiva.
        ArhiveDV.RowFilter = "IDDnArh = " + Str(IDBDn)

        ' The filter narrows ArhiveDV to this daily archive's rows, and the loop deletes the
        ' current row once for each row counted before it starts.
        For n = 0 To ArhiveDV.Count - 1 ' Obriši sve zapise na ovoj arhivi
            Dim rowPrazna As DataRowView
            rowPrazna = ArhiveCM.Current
            rowPrazna.Delete()
        Next


        Dim SourcePath, DestinationPath, ime_baze
        SourcePath = My.Computer.FileSystem.GetParentPath(TekPath) ' ? trebalo bi dohvatiti bazu ove aplikacije ... sa servera ...

        ' Backups go into the daily folder that FormirajArhivaPath created.
        DestinationPath = ZDekl.ArhivaPathDan

        ' The common database is archived first, with firm 0, name Sve, module 0 and year 0,
        ' whatever firm and module are selected.
        ime_baze = ZDekl.PrefiksBaza + "KnjigZ"
        If ZDekl.TImeKrsnk <> "Extol" Then
            ime_baze = ZDekl.PrefiksBaza + "KnjigZ"
        Else
            ime_baze = ZDekl.PrefiksBaza + "EXT_KnjigZ"
        End If

        TImeBaze = ime_baze
        TRBFirme = 0
        TImeFirme = "Sve"
        TBrModula = 0
        TNModul = ime_baze
        TGodina = 0

        If BazaPostoji(TImeBaze) = True Then
            ' Each unit follows the same sequence: back up to DestinationPath\TImeBaze, compress
            ' it into a .kompres file beside it, then delete the uncompressed backup; CompressFile
            ' does nothing if the file is missing.
            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
        End If
        CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
        If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
            My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
        End If

        '*********** Izbjegni koracanje po kartici firme ...
        Dim rowFirme As DataRowView
        Dim DrFirme As DataRow
        ' For each firm, the ListeZ<Rbr> database and the yearly UraIraZ<Rbr>_<year> databases are
        ' archived whatever module is selected, but only for the chosen firm, or for every firm
        ' when PRbrFirme is -1.
        For Each rowFirme In ListaFirmiDV

            DrFirme = rowFirme.Row

            TRBFirme = DrFirme("Rbr")
            TImeFirme = DrFirme("Naziv")

            TImeBaze = ZDekl.PrefiksBaza + "ListeZ" + Convert.ToString(TRBFirme)
            TBrModula = 0
            TNModul = "ListeZ"
            TGodina = 0

            If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                If BazaPostoji(TImeBaze) = True Then

                    Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                    CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                    If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                        My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                    End If
                End If
            End If

            ' With PGodina "Sve", every year from 1980 to 2050 is tried; with a chosen year Y, the
            ' first pass uses Y and the Exit For below stops after it. Example: firm Rbr 3 and
            ' year Y give PrefiksBaza + "UraIraZ3_Y".
            For i = 1980 To 2050
                Dim godinaBaze = i
                If PGodina = "Sve" Then
                    godinaBaze = i
                Else
                    godinaBaze = PGodina.ToString
                End If

                TImeBaze = ZDekl.PrefiksBaza + "UraIraZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                TBrModula = 0
                TNModul = "Ura/Ira"
                TGodina = godinaBaze

                If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                    If BazaPostoji(TImeBaze) = True Then

                        Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                        CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                            My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        End If
                    End If
                End If
                If PGodina <> "Sve" Then
                    Exit For
                End If
            Next

        Next ' Po firmi

        ' 1.2.1. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 1 Then
            ' Module blocks run when Pmodul is -1 or equals their own code from UcitajZaKoga, so
            ' Pmodul 0 runs none of them; TBrModula records that same code in the Arhive row.
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")
                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    ' FinZ databases are per firm and per year, named like the UraIraZ ones.
                    TImeBaze = ZDekl.PrefiksBaza + "FinZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 1
                    ' TNModul is only a label written to the Arhive row and need not match the
                    ' combo text; the module is identified by TBrModula.
                    TNModul = "Financijsko"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        End If
                    End If

                    If PGodina <> "Sve" Then
                        Exit For
                    End If

                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Po firmi
        End If


        ' 1.2.2. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 2 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")
                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "RobZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 2
                    TNModul = "Veleprodaja"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If

                        Else
                            ' For a database that is not found, this block only shows its name
                            ' with "Prazno" in the labels, and no Arhive row is written.
                            lblBaza.Text = TImeBaze
                            lblBaza.Refresh()
                            lblFajl.Text = "Prazno"
                            lblFajl.Refresh()

                        End If
                    End If

                    If PGodina <> "Sve" Then
                        Exit For
                    End If

                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Po firmi
        End If

        ' 1.2.3. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 3 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "MaloprZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 3
                    TNModul = "Maloprodaja"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        Else
                            lblBaza.Text = TImeBaze
                            lblBaza.Refresh()
                            lblFajl.Text = "Prazno"
                            lblFajl.Refresh()
                        End If
                    End If

                    If PGodina <> "Sve" Then
                        Exit For
                    End If
                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Po firmi
        End If


        ' 1.2.4. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 4 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "MatZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 4
                    TNModul = "Materijalno/proizvodnja"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        Else
                            lblBaza.Text = TImeBaze
                            lblBaza.Refresh()
                            lblFajl.Text = "Prazno"
                            lblFajl.Refresh()
                        End If
                    End If

                    If PGodina <> "Sve" Then
                        Exit For
                    End If
                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Po firmi

        End If


        ' 1.2.5. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 5 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                ' Blocks 5, 6 and 7 have no year loop: there is one database per firm, and TGodina
                ' is not set inside them.
                TImeBaze = ZDekl.PrefiksBaza + "PlaZ" + Convert.ToString(TRBFirme)
                TBrModula = 5
                TNModul = "Obračun plaća"

                If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                    ' Kopiraj bazu ako ona postoji na serveru ...
                    If BazaPostoji(TImeBaze) = True Then
                        Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                        CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                            My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        End If
                    Else
                        lblBaza.Text = TImeBaze
                        lblBaza.Refresh()
                        lblFajl.Text = "Prazno"
                        lblFajl.Refresh()
                    End If
                End If
            Next ' Lista firmi
        End If

        ' 1.2.6. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 6 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                ' One HonZ database per firm, archived the same way as PlaZ.
                TImeBaze = ZDekl.PrefiksBaza + "HonZ" + Convert.ToString(TRBFirme)
                TBrModula = 6
                TNModul = "Obračun drugih prihoda"

                If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                    ' Kopiraj bazu ako ona postoji na serveru ...
                    If BazaPostoji(TImeBaze) = True Then
                        Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                        CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                            My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        End If
                    Else
                        lblBaza.Text = TImeBaze
                        lblBaza.Refresh()
                        lblFajl.Text = "Prazno"
                        lblFajl.Refresh()
                    End If
                End If
            Next ' Lista firmi
        End If


        ' 1.2.7. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 7 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                ' OsnsrZ databases are per firm; unlike blocks 5 and 6, a missing one updates no
                ' labels.
                TImeBaze = ZDekl.PrefiksBaza + "OsnsrZ" + Convert.ToString(TRBFirme)
                TBrModula = 7
                TNModul = "Osnovna sredstva"

                If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                    ' Kopiraj bazu ako ona postoji na serveru ...
                    If BazaPostoji(TImeBaze) = True Then
                        Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                        CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                            My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                        End If
                    End If
                End If
            Next ' Lista firmi
        End If


        ' 1.2.8. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 8 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")
                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    ' Blocks 8 to 12 follow the FinZ pattern, each with its own prefix: SzrZ,
                    ' BlagZ, PutnZ, KamateZ and UgostZ.
                    TImeBaze = ZDekl.PrefiksBaza + "SzrZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 8
                    TNModul = "Obrtničko knjigovodstvo"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        End If
                    End If

                    If PGodina <> "Sve" Then
                        Exit For
                    End If

                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Lista firmi
        End If


        ' 1.2.9. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 9 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "BlagZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 9
                    TNModul = "Blagajničko poslovanje"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        End If
                    End If
                    If PGodina <> "Sve" Then
                        Exit For
                    End If
                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Lista firmi
        End If

        '       1.2.10. - Po firmama

        If Pmodul = -1 Or Pmodul = 10 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "PutnZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 10
                    TNModul = "Putni nalozi"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        End If
                    End If
                    If PGodina <> "Sve" Then
                        Exit For
                    End If
                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Lista firmi
        End If

        '       1.2.11. - Po firmama

        If Pmodul = -1 Or Pmodul = 11 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "KamateZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 11
                    TNModul = "Obračun kamata"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        End If
                    End If
                    If PGodina <> "Sve" Then
                        Exit For
                    End If
                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Lista firmi
        End If

        ' 1.2.12. - Iteriraj po firmama:
        If Pmodul = -1 Or Pmodul = 12 Then
            For Each rowFirme In ListaFirmiDV

                DrFirme = rowFirme.Row

                TRBFirme = DrFirme("Rbr")
                TImeFirme = DrFirme("Naziv")

                For i = 1980 To 2050
                    Dim godinaBaze = i
                    If PGodina = "Sve" Then
                        godinaBaze = i
                    Else
                        godinaBaze = PGodina.ToString
                    End If

                    TImeBaze = ZDekl.PrefiksBaza + "UgostZ" + Convert.ToString(TRBFirme) + "_" + godinaBaze.ToString
                    TBrModula = 12
                    TNModul = "Ugostiteljtvo"
                    TGodina = godinaBaze

                    If PRbrFirme = -1 Or PRbrFirme = TRBFirme Then  ' 'Sve' ili ista firma

                        ' Kopiraj bazu ako ona postoji na serveru ...
                        If BazaPostoji(TImeBaze) = True Then
                            Kopiraj(TImeBaze, IO.Path.Combine(DestinationPath, TImeBaze))
                            CompressFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            If System.IO.File.Exists(IO.Path.Combine(DestinationPath, TImeBaze)) Then
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(DestinationPath, TImeBaze))
                            End If
                        End If
                    End If

                    If PGodina <> "Sve" Then
                        Exit For
                    End If
                Next ' i = 1980 To 2050 - Iteriraj po godinama
            Next ' Lista firmi
        End If

    End Sub

    ''' <summary>
    ''' Backs up one database when SQL output is chosen, appends its Arhive row from the T* fields,
    ''' advances TRedBr and dumps the database to XML when XML output is chosen; any error is shown,
    ''' and the caller moves on to the next unit.
    ''' </summary>
    Private Sub Kopiraj(ByVal Ime_baze, ByVal Ime_fajla)

        Dim NewRow As DataRow

        Try

            lblBaza.Text = Ime_baze
            lblBaza.Refresh()
            lblFajl.Text = Ime_fajla
            lblFajl.Refresh()

            If chkSQL.Checked = True Then

                Dim backup As String
                ' Closing brackets in the name are doubled inside [ ], and quotes in the path are
                ' doubled inside ' ', so unusual names still form one statement; WITH INIT
                ' overwrites any backup set already in the file.
                backup = "BACKUP DATABASE [" + Replace(CStr(Ime_baze), "]", "]]") + "] TO DISK= " + "'" + Replace(CStr(Ime_fajla), "'", "''") + "'" + " WITH INIT"

                Dim ws As New RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim oCredentials4 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = oCredentials4
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' ZDekl.TConnStr may still point at the database the previous KopirajXML
                    ' opened, but the statement names its own database. Any result other than 5
                    ' shows the message, and the run continues.
                    If ws.obaviSQLkomandu(backup, ZDekl.TConnStr) <> 5 Then
                        MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    End If
                Else
                    If DAcc.obaviSQLkomanduLok(backup, ZDekl.TConnStr) <> 5 Then ' Ima neki problem s resetiranjem streama, nakon ovog gore poziva
                        MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    End If
                End If

            End If

            ' The Arhive row stores the directory and the file name separately, and it is written
            ' even when only XML output is chosen.
            Dim Ime_File = System.IO.Path.GetFileName(Ime_fajla)
            Dim Direktorij = System.IO.Path.GetDirectoryName(Ime_fajla)

            NewRow = dsNovaArhiva.Tables("Arhive").NewRow
            NewRow("Red_br") = TRedBr
            NewRow("IDListArh") = ZDekl.IDARH
            NewRow("IDDnArh") = IDBDn
            NewRow("Datum") = Date.Today.ToShortDateString
            NewRow("Staza") = Direktorij

            NewRow("ImeFajla") = Ime_File

            NewRow("BrFirme") = TRBFirme
            NewRow("Firma") = TImeFirme
            NewRow("Modul") = TNModul
            NewRow("BrModula") = TBrModula
            ' Godina is left unset when TGodina is not numeric.
            If IsNumeric(TGodina) Then
                NewRow("Godina") = TGodina
            End If

            dsNovaArhiva.Tables("Arhive").Rows.Add(NewRow)

            NewRow.EndEdit()

            TRedBr += 1

            ' KopirajXML catches its own errors, so the row and the incremented TRedBr stay
            ' whatever the dump does.
            If chkXML.Checked = True Then
                KopirajXML(Ime_baze, Ime_fajla)
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the database's tables, loads all of them into dsDataset and writes them to
    ''' &lt;database&gt;_ds.XML in the backup file's folder, then passes dsDataset and that folder
    ''' to SpremiSchemuBz.
    ''' </summary>
    Private Sub KopirajXML(ByVal Ime_baze, ByVal Ime_fajla)

        Dim Nxml, Direktorij, Ime_File

        Try

            ' Fills StrSQLT, ImenaTablicaT and UkBr and repoints ZDekl.TConnStr at Ime_baze, all
            ' of which the load below needs, so this call must come first.
            UcitajTabliceIzBaze(Ime_baze)

            ' Clearing first keeps the previously dumped database's tables out of this file.
            dsDataset.Tables.Clear()

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim oCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = oCredentials
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsDataset.Merge(ws.XMLDataSet(UkBr, StrSQLT, ImenaTablicaT, Ime_baze, ZDekl.TConnStr))
            Else
                dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLT, ImenaTablicaT, Ime_baze, ZDekl.TConnStr))
            End If

            Ime_File = System.IO.Path.GetFileName(Ime_fajla)
            Direktorij = System.IO.Path.GetDirectoryName(Ime_fajla)

            ' Example: database X gives X_ds.XML in the same folder as X.kompres.
            Nxml = Ime_baze + "_ds.XML"

            dsDataset.WriteXml(IO.Path.Combine(Direktorij, Nxml))

            SpremiSchemuBz(Ime_baze, Direktorij, dsDataset)

            ' ======================================================================================
            ' Cijelu shemu zapisuje u SCH datoteku (uz DS)
            ' Cijelu shemu učitava iz SCH datoteke, sa optimiziranim upitima.
            ' Potrebno je da se u dnevnoj arhivi nalaze fajlovi koji u nazivu za prefiks imaju Nxml!


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the file in 4096-byte chunks and writes them through a DeflateStream into the new
    ''' file; FileMode.Create replaces an earlier .kompres of the same name, and the original file
    ''' is left for the caller to delete.
    ''' </summary>
    Private Sub CompressFile(ByVal pFileName As String)

        ' Ova procedura uzima fajl na disku (veliki) i snima ga komprimiranog, pod istim imenom s dodatkom .kompres

        If System.IO.File.Exists(pFileName) = False Then
            Exit Sub
        End If

        Dim Nastavak = ".kompres"


        Using sIn As System.IO.FileStream = New System.IO.FileStream(pFileName, System.IO.FileMode.Open)

        Using fs As System.IO.FileStream = New System.IO.FileStream(pFileName + Nastavak, System.IO.FileMode.Create)
        Using sOut As System.IO.Stream = New System.IO.Compression.DeflateStream(fs, System.IO.Compression.CompressionMode.Compress)

        Dim buffer(4095) As Byte

        Dim bytesRead As Integer

        Do

            bytesRead = sIn.Read(buffer, 0, buffer.Length)

            ' Read returns 0 only at end of file, which ends the copy.
            If bytesRead = 0 Then Exit Do

            sOut.Write(buffer, 0, bytesRead)

        Loop

        ' Closing sOut flushes the last compressed block into fs before fs is closed.
        sOut.Close()

        sIn.Close()

        fs.Close()

        End Using
        End Using
        End Using

    End Sub
#End Region

    Private Sub lblBaza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBaza.Click

    End Sub

    Private Sub lblFajl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFajl.Click

    End Sub

    ''' <summary>
    ''' Passes the current year to frmGodina through Dekl.PreslGodina and reads the choice back
    ''' afterwards: PONISTI False takes Dekl.PreslGodina, PONISTI 5 resets the label to "Sve", and
    ''' other values leave the label as it was.
    ''' </summary>
    Private Sub btnGodina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGodina.Click

        If lblGodina.Text <> "Sve" Then
            Dekl.PreslGodina = lblGodina.Text
        End If

        Dim noviobrazac = New frmGodina
        noviobrazac.ShowDialog()
        noviobrazac.Dispose()

        If ZDekl.PONISTI = False Then
            lblGodina.Text = Dekl.PreslGodina
        End If

        If ZDekl.PONISTI = 5 Then
            lblGodina.Text = "Sve"
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every key limits the text to the listed items, which UcitajZaKoga matches by
    ''' exact text.
    ''' </summary>
    Private Sub cmbFirma_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbFirma.KeyPress
        e.Handled = True
    End Sub

    Private Sub cmbFirma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFirma.SelectedIndexChanged

    End Sub

    Private Sub cmbModul_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same key blocking as cmbFirma, so the module text always matches one of the Select Case
    ''' texts in UcitajZaKoga.
    ''' </summary>
    Private Sub cmbModul_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbModul.KeyPress
        e.Handled = True
    End Sub

    Private Sub cmbModul_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbModul.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Turns the three selectors into the filters Arhiviraj reads: the year label text, a module
    ''' code from 0 to 12 or -1, and a firm Rbr or -1.
    ''' </summary>
    Private Sub UcitajZaKoga()
        PGodina = lblGodina.Text

        ' Text that matches no case, such as an empty string, leaves Pmodul at its previous value.
        Select Case cmbModul.Text
            Case "Sve"
                Pmodul = -1
            Case "Zajednički podaci"
                Pmodul = 0
            Case "Financijsko knjigovodstvo"
                Pmodul = 1
            Case "Robno knjigovodstvo"
                Pmodul = 2
            Case "Maloprodaja"
                Pmodul = 3
            Case "Materijalno/proizvodnja"
                Pmodul = 4
            Case "Obračun plaća"
                Pmodul = 5
            Case "Obračun drugih prihoda"
                Pmodul = 6
            Case "Obračun osnovnih sredstava"
                Pmodul = 7
            Case "Obrtničko knjigovodstvo"
                Pmodul = 8
            Case "Blagajničko poslovanje"
                Pmodul = 9
            Case "Putni nalozi"
                Pmodul = 10
            Case "Obračun kamata"
                Pmodul = 11
            Case "Ugostiteljstvo"
                Pmodul = 12
        End Select

        PRbrFirme = -1

        Select Case cmbFirma.Text
            Case "Sve"
                PRbrFirme = -1
            Case Else
                ' Combo index minus one is the firm's position in ListaFirmiDV because index 0 is
                ' "Sve"; example: the third item, at index 2, is view position 1. For text that is
                ' not a listed item, IndexOf gives -1, i becomes -2 and the name is looked up in
                ' the Naziv column instead.
                Dim i = cmbFirma.Items.IndexOf(cmbFirma.Text) - 1
                If i < 0 Then i = _findRowLike(cmbFirma.Text, "Naziv", ListaFirmiCM)
                ' If no firm matches, PRbrFirme stays -1 and every firm is archived.
                If i > -1 Then
                    ListaFirmiCM.Position = i
                    Dim rdv As DataRowView = ListaFirmiCM.Current
                    PRbrFirme = rdv("Rbr")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Points ZDekl.TConnStr at the given database and fills StrSQLT and ImenaTablicaT from index
    ''' 1, with one SELECT * per row of information_schema.tables (which lists views as well as
    ''' tables), then sets UkBr to the count.
    ''' </summary>
    Sub UcitajTabliceIzBaze(ByVal TImeBazeG As String)
        Dim komanda = "select * from information_schema.tables"
        If ZDekl.Authent = 1 Then
            ZDekl.TConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + TImeBazeG + ";Integrated Security=SSPI"
        Else
            ZDekl.TConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + TImeBazeG + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
        End If

        Dim Red_br
        Dim conna As SqlConnection = New SqlConnection(ZDekl.TConnStr)
        Dim cn As SqlCommand
        Dim dr As SqlDataReader
        Dim TImeTebele As String
        cn = New SqlCommand(komanda, conna)
        conna.Open()
        dr = cn.ExecuteReader()
        Red_br = 1

        While dr.Read()
            TImeTebele = Trim(dr.Item("Table_name").ToString)

            If (TImeTebele <> "sysconstraints" And TImeTebele <> "syssegments") Then
                ' The arrays start with slots 0 to 100; the 101st entry triggers ReDim Preserve to
                ' index 101, and each later entry grows them by one.
                If Red_br > UBound(StrSQLT) Then
                    ReDim Preserve StrSQLT(Red_br)
                    ReDim Preserve ImenaTablicaT(Red_br)
                End If
                ' Brackets in the name are doubled inside [ ] so that the query keeps it as one
                ' identifier.
                StrSQLT(Red_br) = "SELECT * FROM [" & Replace(TImeTebele, "]", "]]") & "]"
                ImenaTablicaT(Red_br) = TImeTebele
                Red_br = Red_br + 1

            End If

        End While
        ' Red_br ends one past the last filled index; example: three tables fill indices 1 to 3
        ' and leave Red_br at 4, so UkBr is 3.
        UkBr = Red_br - 1

        dr.Close()
        conna.Close()
    End Sub


    ''' <summary>
    ''' Reapplies the access rule to ArhivaPath\Arhiva without running an archive.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim put = IO.Path.Combine(ZDekl.ArhivaPath, "Arhiva")
        GrantFullControlToEveryone(put)
    End Sub


    ''' <summary>
    ''' Adds an Allow rule that gives the world SID full control, inherited by subfolders and files,
    ''' to the folder's existing ACL; any failure, such as lacking the right to change the ACL, is
    ''' only shown in a message box.
    ''' </summary>
    Private Sub GrantFullControlToEveryone(ByVal Folder As String)
        'Get a DirectorySecurity object that represents the 
        'current security settings.
        Try
            Dim dSecurity As DirectorySecurity = Directory.GetAccessControl(Folder)
            ' WorldSid is the Everyone group, and it is translated to its account name to build
            ' the rule.
            Dim sid As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
            Dim account = TryCast(sid.Translate(GetType(NTAccount)), NTAccount)
            'Add the FileSystemAccessRule to the security settings. 
            Dim fsAccessRule As New FileSystemAccessRule(account, _
                                                    FileSystemRights.FullControl, _
                                                    InheritanceFlags.ContainerInherit Or _
                                                    InheritanceFlags.ObjectInherit, _
                                                    PropagationFlags.None, _
                                                    AccessControlType.Allow)
            dSecurity.AddAccessRule(fsAccessRule)
            'Set the new access settings.
            Directory.SetAccessControl(Folder, dSecurity)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSQL.CheckedChanged

    End Sub


    ' Nalazi DRUGU poziciju podstringa (toFind) unutar stringa (theString)
    Public Function IndexOfSecond(ByVal theString As String, ByVal toFind As String)
        ' Returns the index of the second occurrence, or -1 when there are fewer than two, by
        ' resuming the search one character after the first match; example: "Arh_x_1" with "_"
        ' gives 5.
        Dim first = theString.IndexOf(toFind)
        If first = -1 Then
            Return -1
        End If
        Return theString.IndexOf(toFind, first + 1)
    End Function


End Class
