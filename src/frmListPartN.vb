Imports DataAccessLayer
Imports DataAccessLayer.DataAccess
Imports CrystalDecisions.CrystalReports.Engine
Imports Funkcije

''' <summary>
''' Form over the ListPart table, shown either narrow (USKO) or wide (SIROKO). Load fills dsPartneri
''' with ListPart, KonPlan, Postava and Dummy, through the web service or DAcc, and binds ListPartDV
''' to the grid. The radio buttons filter the view by Tip. Rows are added or deleted here or through
''' frmPartner, and SpremiDataSet writes all four tables back. On closing, the current row's fields
''' are copied into ZDekl when DUGME is 1.
''' </summary>
Public Class frmListPartN
    ''' <summary>
    ''' View the grid is bound to. The radio handlers set its RowFilter to one Tip and its Sort to
    ''' Broj, and DodajRed clears both for a moment, so positions in ListPartCM always refer to the
    ''' filtered, sorted order.
    ''' </summary>
    Private ListPartDV As DataView
    ''' <summary>
    ''' Currency manager for ListPartDV, taken from the form's BindingContext near the end of Load.
    ''' Its Current row is the selected row for closing, deleting, displaying and validating.
    ''' </summary>
    Private ListPartCM As CurrencyManager
    ''' <summary>
    ''' View over KonPlan, sorted by Konto in Load so BrišiKontaKupDob can look up account rows by
    ''' that column.
    ''' </summary>
    Private KonPlanDV As DataView
    ''' <summary>
    ''' Currency manager for KonPlanDV. BrišiKontaKupDob deletes the row at its Current position
    ''' after each successful lookup.
    ''' </summary>
    Private KonPlanCM As CurrencyManager
    Public glForm As frmGlavna
    ''' <summary>
    ''' Entries 1 to 4 hold the SELECT for each table, and ImenaTablica holds the table name at the
    ''' same index. SpremiDataSet uses the same index to pair each statement with its table when
    ''' writing back.
    ''' </summary>
    Private StrSQLP(5) As String
    ''' <summary>
    ''' Table names matching StrSQLP by index. Both arrays are passed whole to the loaders, with a
    ''' leading number that is 4 in Load and 1 in btnDodaj_Click.
    ''' </summary>
    Private ImenaTablica(5) As String
    Private ws As New Proizvodnja.RensaVia.FenmeFen
    ''' <summary>
    ''' TRed_br is the Broj of the first incomplete row that Kontrola finds; Kontrola resets it to 0
    ''' and treats any value above 0 as "found".
    ''' </summary>
    Private MaxRow, TRed_br As Object
    ''' <summary>
    ''' OMOGIZM starts False in Load and is flipped by every CheckBox1 change; it decides whether
    ''' the grid gets editable colours. StrTIP holds the Tip of the row Kontrola is checking, with 0
    ''' for a null Tip.
    ''' </summary>
    Private OMOGIZM, StrTIP As Object
    ''' <summary>
    ''' Set True in FormClosing just before the radio buttons are cleared, so their CheckedChanged
    ''' handlers return at once and leave the view untouched.
    ''' </summary>
    Private IZLAZ As Object
    ''' <summary>
    ''' Current layout: USKO (1) is the narrow read-only list, and SIROKO (2) is the wide grid with
    ''' every column and inline adding.
    ''' </summary>
    Private TipSiR As Object
    Private Const SIROKO = 2
    Private Const USKO = 1
    ''' <summary>
    ''' Display-column index that the grid's Col is moved to after validation, adding or deleting.
    ''' </summary>
    Private ind As Object
    ''' <summary>
    ''' Decides what FormClosing does with the selected row. 1, set only by btnPreslikaj, copies it
    ''' into ZDekl; 0 sets ZDekl.PONISTI instead.
    ''' </summary>
    Private DUGME As Integer
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    ''' <summary>
    ''' Type-ahead prefix built up by KeyPress and shown in TextBox1. Timer2_Elapsed empties it once
    ''' 2000 ms pass without a keystroke.
    ''' </summary>
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' TConnStr2 is the connection string built in Load and used for every load and save. sqlRPTip
    ''' is the report selection formula for the Tip currently shown, such as {ListPart.Tip}=1.
    ''' </summary>
    Private TConnStr2, sqlRPTip As Object
    ''' <summary>
    ''' Local data access, used for XMLDataSetLok and UpdateDstLok whenever ZDekl.PREKO_WEB_SERVISA
    ''' is False.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Application base directory, read in Load; btnSacuvaj_Click writes KupciDobavljaci.xml there.
    ''' </summary>
    Private TekPath As Object

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Closing with an empty view only sets PONISTI. Otherwise Kontrola must pass, or the close is
    ''' cancelled with the offending row selected. After that the data is saved, and the selected
    ''' row is copied into ZDekl only when DUGME is 1.
    ''' </summary>
    Private Sub frmListPartN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If ListPartDV.Count = 0 Then
                ZDekl.PONISTI = True
                Exit Sub
            End If
            Dim drv As DataRowView
            ' The row is captured before SpremiDataSet, which moves ListPartCM to position 0. The
            ' values copied below therefore come from the row selected when closing began.
            drv = ListPartCM.Current
            If Kontrola() = False Then
                e.Cancel = True
                Exit Sub
            Else
                ' IZLAZ is raised before the radio buttons are unchecked, so their CheckedChanged
                ' handlers exit early instead of refiltering and rebinding a closing form.
                IZLAZ = True
                rdbKup.Checked = False
                rdbDob.Checked = False
                SpremiDataSet()
                If DUGME = 1 Then
                    ZDekl.PONISTI = False
                    ZDekl.StrBrojPartnera = drv("StrBroj")
                    ZDekl.BrojPartnera = drv("Broj")
                    ZDekl.ImePartnera = drv("Ime_partnera")
                    ZDekl.Kategorija = drv("RabKat")
                    ZDekl.NacinPlacPartnera = drv("NacinPlac")
                    ZDekl.OsigurPlacPartnera = drv("OsigurPlac")
                    ZDekl.EmailPartnera = drv("Email")
                    ZDekl.WwwPartnera = drv("Www")
                    ZDekl.POCST = drv("PocSt")
                    ZDekl.MatbrPartnera = drv("Matbr")
                    ZDekl.OIBPartnera = drv("OIB")
                    ZDekl.RegBrojPartnera = drv("RegBroj")
                    ZDekl.SifraDjelPartnera = drv("SifraDjel")
                    ZDekl.SjPartnera = drv("Sjediste")
                    ZDekl.PostBrPartnera = drv("Post_broj")
                    ZDekl.FaxPartnera = drv("Fax")
                    ZDekl.TelPartnera = drv("tel")
                    ZDekl.DrzPartnera = drv("Drzava")
                    ZDekl.InoTipPartnera = drv("InoTip")
                    ZDekl.OsPartnera = drv("Ime_osobe")
                    ZDekl.PreslNazivKom = drv("NazivKom")
                    ZDekl.PreslRbKom = drv("RbKom")
                    ZDekl.Adresa_partnera = drv("Adresa")
                    ZDekl.ZiroRnPartnera = drv("ZiroRacun")
                    ZDekl.IDPartnPartnera = drv("Idb")

                    ZDekl.RabKatPartnera = drv("RabKat")
                    ZDekl.TipRabPartnera = drv("TipRab")
                    ZDekl.RabatPartnera = drv("Rabat")
                    ZDekl.BankaPartnera = drv("Banka")

                    ' Only the fields tested below are turned from DBNull into an empty string.
                    ' StrBroj, Kategorija, POCST, InoTip, PreslRbKom, IDPartnPartnera,
                    ' RabKatPartnera, TipRabPartnera and RabatPartnera keep whatever drv returned,
                    ' DBNull included.
                    If IsDBNull(ZDekl.BrojPartnera) Then
                        ZDekl.BrojPartnera = ""
                    End If
                    If IsDBNull(ZDekl.ImePartnera) Then
                        ZDekl.ImePartnera = ""
                    End If
                    If IsDBNull(ZDekl.NacinPlacPartnera) Then
                        ZDekl.NacinPlacPartnera = ""
                    End If
                    If IsDBNull(ZDekl.OsigurPlacPartnera) Then
                        ZDekl.OsigurPlacPartnera = ""
                    End If
                    If IsDBNull(ZDekl.EmailPartnera) Then
                        ZDekl.EmailPartnera = ""
                    End If
                    If IsDBNull(ZDekl.WwwPartnera) Then
                        ZDekl.WwwPartnera = ""
                    End If
                    If IsDBNull(ZDekl.MatbrPartnera) Then
                        ZDekl.MatbrPartnera = ""
                    End If
                    If IsDBNull(ZDekl.OIBPartnera) Then
                        ZDekl.OIBPartnera = ""
                    End If
                    If IsDBNull(ZDekl.RegBrojPartnera) Then
                        ZDekl.RegBrojPartnera = ""
                    End If
                    If IsDBNull(ZDekl.SifraDjelPartnera) Then
                        ZDekl.SifraDjelPartnera = ""
                    End If
                    If IsDBNull(ZDekl.SjPartnera) Then
                        ZDekl.SjPartnera = ""
                    End If
                    If IsDBNull(ZDekl.PostBrPartnera) Then
                        ZDekl.PostBrPartnera = ""
                    End If
                    If IsDBNull(ZDekl.FaxPartnera) Then
                        ZDekl.FaxPartnera = ""
                    End If
                    If IsDBNull(ZDekl.TelPartnera) Then
                        ZDekl.TelPartnera = ""
                    End If
                    If IsDBNull(ZDekl.DrzPartnera) Then
                        ZDekl.DrzPartnera = ""
                    End If
                    If IsDBNull(ZDekl.OsPartnera) Then
                        ZDekl.OsPartnera = ""
                    End If
                    If IsDBNull(ZDekl.PreslNazivKom) Then
                        ZDekl.PreslNazivKom = ""
                    End If
                    If IsDBNull(ZDekl.Adresa_partnera) Then
                        ZDekl.Adresa_partnera = ""
                    End If
                    If IsDBNull(ZDekl.ZiroRnPartnera) Then
                        ZDekl.ZiroRnPartnera = ""
                    End If
                    If IsDBNull(ZDekl.BankaPartnera) Then
                        ZDekl.BankaPartnera = ""
                    End If

                Else
                    ' Any close other than through btnPreslikaj, such as button4 or the window's
                    ' close box, ends here once validation has passed and the data is saved.
                    ZDekl.PONISTI = True
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Startup order: narrow layout first, then the queries and connection string, then loading all
    ''' four tables, then the views. Next the type mode is chosen from ZDekl.KUPDOB, which sets the
    ''' filter through the radio handlers. Last, the currency manager is bound and the report-form
    ''' list is filled.
    ''' </summary>
    Private Sub frmListPart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim glavframe As New frmStatus
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Type-ahead window: a pause of 2 seconds after the last key clears the search prefix.
            Timer2.Interval() = 2000

            OMOGIZM = False


            ' CRPTSP records whether this load opened the status window, so that only this load
            ' closes it again.
            Dim CRPTSP As Boolean
            CRPTSP = False
            If Not ZDekl.SQLSPOJEN Then
                glavframe.Show("Spajam se na SQL Server")
                CRPTSP = True
            End If
            ' Default report formula matches Tip 1; the radio handlers replace it when the type
            ' changes.
            sqlRPTip = "{ListPart.Tip}=1"

            SuziTablu()
            Me.C1TrueDBGrid1.Width = 368
            Me.Width = 408
            ' Centres the form on the primary screen. For example, a 1920-pixel-wide screen and a
            ' 408-pixel form give Left = (1920 - 408) / 2 = 756.
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
            Me.GroupBox1.Width = 368


            Me.TipSiR = USKO
            C1TrueDBGrid1.AllowAddNew = False
            Me.Button2.Visible = True
            Me.CheckBox1.Checked = False
            Me.IZLAZ = False
            Me.DUGME = 0

            ' Entry 4, Dummy, carries the single row that spremiDummy fills with export details
            ' before the data is saved or printed.
            StrSQLP(1) = "SELECT * FROM ListPart"
            ImenaTablica(1) = "ListPart"
            StrSQLP(2) = "SELECT * FROM KonPlan"
            ImenaTablica(2) = "KonPlan"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            DAcc = New DataAccess()
            ' Authent 1 builds a connection string with Windows integrated security; any other
            ' value uses ZDekl.LoginID and ZDekl.Password as a SQL login.
            If ZDekl.Authent = 1 Then
                Me.TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                Me.TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            ' The web-service route sends the same query arrays and connection string to
            ' FenmeFen.asmx with the stored credentials. The local route calls DAcc with identical
            ' arguments, and either result is merged into dsPartneri.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim crdntls As System.Net.NetworkCredential = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crdntls
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Me.dsPartneri.Merge(ws.XMLDataSet(4, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, Me.TConnStr2))
            Else
                Me.dsPartneri.Merge(DAcc.XMLDataSetLok(4, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, Me.TConnStr2))
            End If
            Dim dt As DataTable
            dt = dsPartneri.Tables(0)

            ' The view starts with no filter. Setting rdbKup or rdbDob to Checked below runs their
            ' handlers, which apply the Tip filter and the Broj sort.
            Me.ListPartDV = New DataView
            With ListPartDV
                .Table = dsPartneri.Tables("ListPart")
            End With

            Me.C1TrueDBGrid1.SetDataBinding(ListPartDV, "", True)

            ' Sorting by Konto is what BrišiKontaKupDob's lookups on the "Konto" column are made
            ' against.
            Me.KonPlanDV = New DataView
            Me.KonPlanDV.Table = dsPartneri.Tables("KonPlan")
            Me.KonPlanDV.Sort = "Konto"

            Me.KonPlanCM = Me.BindingContext(KonPlanDV)

            ' KUPDOB 0 shows the group box so the user can switch types, starting on the rdbKup
            ' type. 1 or 2 fixes the type, hides the group box, sets the caption and TIPP, and
            ' stretches the grid into the freed space.
            If ZDekl.KUPDOB = 1 Then
                Me.rdbKup.Checked = True
            End If
            If ZDekl.KUPDOB = 2 Then
                Me.rdbDob.Checked = True
            End If
            If ZDekl.KUPDOB = 0 Then
                Me.rdbKup.Checked = True
                Me.GroupBox1.Visible = True
            Else
                Me.GroupBox1.Visible = False
                If ZDekl.KUPDOB = 1 Then
                    Me.Text = "Kupci"
                    ZDekl.TIPP = 1
                End If
                If ZDekl.KUPDOB = 2 Then
                    Me.Text = "Dobavljači"
                    ZDekl.TIPP = 2
                End If
                Me.C1TrueDBGrid1.Height = 479
                Me.C1TrueDBGrid1.Top = 33
                Me.TextBox1.Top = 12
            End If
            ' With btnPreslikaj disabled, pressing Enter in the narrow grid opens the detail form
            ' through btnPrikazi_Click instead of closing (see KeyPress).
            If ZDekl.PRESLPARTN = False Then
                Me.btnPreslikaj.Enabled = False
            End If
            ' Bound after the radio buttons are set, so the manager belongs to the filtered view
            ' used by every later handler.
            Me.ListPartCM = CType(Me.BindingContext(Me.ListPartDV), CurrencyManager)
            If CRPTSP Then
                If Not ZDekl.SQLSPOJEN Then glavframe.Close()
            End If
            ' Marks the connection as made, so later forms skip the "Spajam se na SQL Server"
            ' status window.
            ZDekl.SQLSPOJEN = True

            ' Three report layouts. Stampaj turns SelectedIndex 0–2 into OBLIK 1–3 and the file
            ' names ListPart1.rpt to ListPart3.rpt.
            Me.ListBox1.Items.Add("1.oblik")
            Me.ListBox1.Items.Add("2.oblik")
            Me.ListBox1.Items.Add("3.oblik")
            Me.ListBox1.SetSelected(0, True)
            ' Hides the widen button when ZDekl.VRZ_KUPDOB is False, before the button images are
            ' set up.
            PodesiVerzijuUProzoru()
            SrediDugmadImages(Me)
        Catch ex As Exception
            glavframe.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub


    ''' <summary>
    ''' Shows Tip 1 rows sorted by Broj and rebinds the grid. Str(1) returns " 1" with a leading
    ''' space, so the filter reads "Tip =  1", which is still valid.
    ''' </summary>
    Private Sub rdbKup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbKup.CheckedChanged
        Try
            If Me.IZLAZ = True Then Exit Sub
            ZDekl.TIPP = 1

            With Me.ListPartDV
                .Table = dsPartneri.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' ZDekl.TIPP is set first because the filter is built from it, and DodajRed later
                ' stamps the same value into new rows so they match this filter.
                .RowFilter = "Tip = " + Str(ZDekl.TIPP)
                .Sort = "Broj"
            End With

            Me.C1TrueDBGrid1.SetDataBinding(ListPartDV, "", True)
            Me.C1TrueDBGrid1.Focus()

            sqlRPTip = "{ListPart.Tip}=1"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of rdbKup_CheckedChanged for Tip 2, including the report formula {ListPart.Tip}=2.
    ''' </summary>
    Private Sub rdbDob_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbDob.CheckedChanged
        Try
            If Me.IZLAZ = True Then Exit Sub
            ZDekl.TIPP = 2
            With Me.ListPartDV
                .Table = dsPartneri.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = "Tip = " + Str(ZDekl.TIPP)
                .Sort = "Broj"
            End With

            Me.C1TrueDBGrid1.SetDataBinding(ListPartDV, "", True)
            Me.C1TrueDBGrid1.Focus()
            sqlRPTip = "{ListPart.Tip}=2"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Narrow layout: only the StrBroj and Ime_partnera columns stay visible, and the rest, Broj
    ''' included, are hidden.
    ''' </summary>
    Private Sub SuziTablu()
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Broj").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Adresa").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ziroracun").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Tel").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Fax").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_osobe").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("OIB").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Matbr").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Post_broj").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Drzava").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Banka").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("NacinPlac").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("OsigurPlac").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Email").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Www").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("RegBroj").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifradjel").Visible = False
    End Sub


    ''' <summary>
    ''' Switches to the wide SIROKO layout: a 976-pixel form with a 936-pixel grid showing all
    ''' columns, with the buttons moved to the right edge. Inline adding is allowed only when the
    ''' view already holds rows.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Width = 976
        Me.C1TrueDBGrid1.Width = 936
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        ProsiriTablu()
        Me.Button2.Visible = False
        Me.button4.Left = 848
        Me.btnPreslikaj.Left = 848
        Me.GroupBox1.Width = 936

        Me.C1TrueDBGrid1.Focus()

        Me.TipSiR = SIROKO
        ' Puts the search box over the current column, because in wide mode typing searches that
        ' column.
        PostaviTextBox1()
        Me.TextBox1.Text = ""
        If ListPartDV.Count > 0 Then
            C1TrueDBGrid1.AllowAddNew = True
        End If
        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
    End Sub

    ''' <summary>
    ''' Returns to the narrow USKO layout. It turns editing off by unchecking CheckBox1, disallows
    ''' adding, and resets the search box to its fixed position and width.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SuziTablu()
        Me.C1TrueDBGrid1.Width = 368
        Me.Width = 408
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        Me.Button2.Visible = True
        Me.button4.Left = 280
        Me.btnPreslikaj.Left = 280
        Me.GroupBox1.Width = 368

        Me.C1TrueDBGrid1.Focus()
        Me.TipSiR = USKO

        Me.TextBox1.Left = 100
        Me.TextBox1.Width = 280
        Me.TextBox1.Text = ""
        Me.CheckBox1.Checked = False
        C1TrueDBGrid1.AllowAddNew = False
        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
    End Sub

    ''' <summary>
    ''' Wide layout: every listed column becomes visible, in the same set that SuziTablu hides.
    ''' </summary>
    Private Sub ProsiriTablu()
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Broj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Adresa").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ziroracun").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Tel").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Fax").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_osobe").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("OIB").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Matbr").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Post_broj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Drzava").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Banka").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("NacinPlac").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("OsigurPlac").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Email").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Www").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("RegBroj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifradjel").Visible = True
    End Sub

    ''' <summary>
    ''' Turns grid editing on or off to match CheckBox1. While editing, a column index above 0 gets
    ''' a solid cell border, and column 0 gets a highlighted cell.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            C1TrueDBGrid1.AllowUpdate = True
            If C1TrueDBGrid1.Col > 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If
        ElseIf CheckBox1.Checked = False Then
            C1TrueDBGrid1.AllowUpdate = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        End If
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Only acts in wide mode. Landing on the row just past the last one (the add-new row)
    ''' validates the current row and then appends a new one through DodajRed. A failed check sends
    ''' the cursor back to the previous row and the missing field.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try

            If Me.TipSiR = SIROKO Then

                If Me.ListPartDV.Count = 0 Then
                    C1TrueDBGrid1.AllowAddNew = False
                    Exit Sub
                Else
                    C1TrueDBGrid1.AllowAddNew = True
                End If


                If CheckBox1.Checked = True Then
                    If C1TrueDBGrid1.Col > 0 Then
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    Else
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    End If
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                End If

                PostaviTextBox1()


                ' A column change empties the search box, because wide-mode searching works on the
                ' current column.
                If C1TrueDBGrid1.Col <> e.LastCol Then
                    Me.TextBox1.Text = ""

                End If

                ' The add check below runs only when the row itself changed, not on moves within a
                ' row.
                If C1TrueDBGrid1.Row = e.LastRow Then Exit Sub

                Dim lrdbp As DataRowView
                Dim drp As DataRow


                Dim MaxReda, TekReda As Object
                MaxReda = ListPartDV.Count
                TekReda = C1TrueDBGrid1.Row


                ' Rows are numbered from 0, so Row equal to Count is the add-new row. For example,
                ' 5 rows occupy 0–4, and moving to Row 5 triggers the checks.
                If TekReda = MaxReda Then
                    lrdbp = ListPartCM.Current
                    drp = lrdbp.Row
                    If drp.IsNull("Ime_partnera") Then
                        MsgBox("Niste upisali naziv.")
                        C1TrueDBGrid1.Row = e.LastRow
                        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                    ElseIf lrdbp("Ime_partnera") = "" Then
                        MsgBox("Niste upisali naziv")
                        C1TrueDBGrid1.Row = e.LastRow
                        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                    ElseIf drp.IsNull("Sjediste") Then
                        MsgBox("Niste upisali sjedište")
                        C1TrueDBGrid1.Row = e.LastRow
                        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                    ElseIf lrdbp("Sjediste") = "" Then
                        MsgBox("Niste upisali sjedište")
                        C1TrueDBGrid1.Row = e.LastRow
                        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                    ElseIf drp.IsNull("OIB") Then
                        MsgBox("Niste upisali OIB.")
                        C1TrueDBGrid1.Row = e.LastRow
                        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("OIB")
                        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                    Else
                        ' Checking CheckBox1 raises CheckedChanged_2, which unlocks the split and
                        ' colours it for editing before the new row is appended.
                        CheckBox1.Checked = True
                        DodajRed()
                        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                    End If


                End If

            Else
                ' Narrow mode selects whole rows, and the search box keeps its fixed place.
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow

                TextBox1.Left = 100
                TextBox1.Width = 280
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Selects rows of Tables(0) whose Ime_partnera equals 'Dva' and reports each one. The first
    ''' match's Broj is passed to ListPartDV.Find, which searches the view's sort key (Broj once a
    ''' radio handler has run), and the result becomes the selected grid row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim sFind As String = "Ime_partnera = 'Dva'"
        Dim drs As DataRow() = dsPartneri.Tables(0).Select(sFind)
        Dim dr As DataRow, Ret_broj, RET_RED

        If drs.Length <= 0 Then
            MsgBox("no rows found")
        Else
            MsgBox("1 To je " & drs(0)("Ime_partnera"))
            Ret_broj = drs(0)("Broj")
            RET_RED = ListPartDV.Find(Ret_broj)
            C1TrueDBGrid1.SelectedRows.Clear()
            C1TrueDBGrid1.SelectedRows.Add(RET_RED)

            For Each dr In drs
                MsgBox("to je " & dr("Ime_partnera"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Appends a blank row for inline entry in wide mode. Nothing happens when ZDekl.STATDOZV is 3,
    ''' or when the current row or the last row in the view has an empty Ime_partnera; in those two
    ''' cases PONISTI is set.
    ''' </summary>
    Sub DodajRed()

        Try
            If ZDekl.STATDOZV = 3 Then Exit Sub

            Dim dr As DataRow, dif As Object, LISTPARBR As Object, INDEX As Object
            Dim DRV As DataRowView, DRV2 As DataRowView

            Dim LAstIME As Object

            ' A non-empty placeholder, so the empty-name check below passes when the view has no
            ' rows and LISTPARBR starts at 1.
            LAstIME = "xxyy"

            If ListPartDV.Count > 0 Then
                DRV = ListPartCM.Current
                dif = (DRV("Ime_partnera"))
                If dif = "" Then
                    Me.C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Exit Sub
                Else
                    ' The last item in the view has the highest Broj only while the view is sorted
                    ' by Broj, as the radio handlers leave it. For example, a last Broj of 41
                    ' gives a new Broj of 42, counted within the current Tip.
                    DRV = ListPartDV.Item(ListPartDV.Count - 1)
                    LISTPARBR = DRV("Broj")
                    LAstIME = DRV("Ime_partnera")
                    LISTPARBR = LISTPARBR + 1
                End If
            Else
                LISTPARBR = 1
            End If
            If LAstIME = "" Then
                Me.C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If


            ' Str adds a leading space to positive numbers and Trim removes it; the length then
            ' decides the padding. For example, 7 becomes "007", 42 becomes "042", and 123 or 1234
            ' stay unchanged.
            If Len(Trim(Str(LISTPARBR))) = 1 Then
                INDEX = "00" & Trim(Str(LISTPARBR))
            ElseIf Len(Trim(Str(LISTPARBR))) = 2 Then
                INDEX = "0" & Trim(Str(LISTPARBR))
            Else
                INDEX = Trim(Str(LISTPARBR))
            End If
            '----------------------------------------------------------------------
            '       Maksimalna vrijednost ID mora se utvrditi za sve partnere
            '       a ne samo za pojedini tip(samo kupace ili samo dobavljace)
            '----------------------------------------------------------------------
            Dim RowFltr, SortMet
            ' The current filter and sort are saved so they can be restored after the temporary
            ' Idb scan.
            RowFltr = ListPartDV.RowFilter
            SortMet = ListPartDV.Sort

            ' With no filter and a sort on Idb, the last item holds the largest Idb across both
            ' types. For example, Idb values 3, 9 and 5 give 10.
            ListPartDV.RowFilter = ""
            ListPartDV.Sort = "Idb"
            If ListPartDV.Count > 0 Then
                DRV2 = ListPartDV.Item(ListPartDV.Count - 1)
                ZDekl.IDPartnPartnera = DRV2("Idb")
                ZDekl.IDPartnPartnera = ZDekl.IDPartnPartnera + 1
            Else
                ZDekl.IDPartnPartnera = 1
            End If
            ' Restored before the row is added, so the grid returns to the type being edited.
            ListPartDV.RowFilter = RowFltr
            ListPartDV.Sort = SortMet

            dr = dsPartneri.Tables("ListPart").NewRow
            dr("Broj") = LISTPARBR
            dr("Ime_partnera") = ""
            ' Tip is set from TIPP so the new row passes the view's "Tip = TIPP" filter and
            ' appears in the grid.
            dr("Tip") = ZDekl.TIPP
            dr("StrBroj") = INDEX
            dr("Idb") = ZDekl.IDPartnPartnera

            ' The row is in the Added state and reaches the database at the next SpremiDataSet.
            dsPartneri.Tables("ListPart").Rows.Add(dr)

            dr.EndEdit()
            Dim dist As Object
            dist = Me.ListPartCM.Position
            ' Count is one past the last index. The new row has the highest Broj, so under the
            ' Broj sort it sits at the end, which is where this aims the cursor.
            Me.ListPartCM.Position = Me.ListPartDV.Count

            ' The cursor lands on StrBroj; both callers then move it on to Ime_partnera.
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            Me.C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the display index of the Tel column, shows it in a message box and moves the grid
    ''' cursor there.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim aColumn As C1.Win.C1TrueDBGrid.C1DisplayColumn
        aColumn = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Tel")
        Dim ind As Object
        ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(aColumn)
        MsgBox(ind.ToString)
        Me.C1TrueDBGrid1.Col = ind
    End Sub

    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert

    End Sub

    ''' <summary>
    ''' Lists each ListPart row that carries a row error, showing its first column and RowError
    ''' separated by CR LF.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        For Each dr As DataRow In dsPartneri.Tables("ListPart").Rows()
            If dr.HasErrors Then MsgBox(dr(0) & Chr(13) & Chr(10) & dr.RowError())
        Next
    End Sub

    ''' <summary>
    ''' Same switch as CheckBox1_CheckedChanged, and it also paints the grid white while editable
    ''' and Gainsboro while read-only.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            C1TrueDBGrid1.AllowUpdate = True
            C1TrueDBGrid1.Style.BackColor = Color.White
            If C1TrueDBGrid1.Col > 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If
        ElseIf CheckBox1.Checked = False Then
            C1TrueDBGrid1.AllowUpdate = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Style.BackColor = Color.Gainsboro
        End If
        C1TrueDBGrid1.Focus()
    End Sub


    Private Sub C1TrueDBGrid1_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeRowColChange

    End Sub

    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew

    End Sub

    ''' <summary>
    ''' Returns True only when every ListPart row of Tip 1, then Tip 2, has a non-blank
    ''' Ime_partnera, Sjediste and OIB. On the first failure it switches to that type, selects the
    ''' row, shows a message, widens the grid, moves to the empty field and returns False. After an
    ''' exception it returns Nothing, which FormClosing's "= False" test also treats as False.
    ''' </summary>
    Function Kontrola()
        Try
            Dim Broj_let_postava, Broj_let As Object
            Dim drv As DataRowView, drowv As DataRowView
            Dim dr As DataRow
            Dim PozReda As Integer
            TRed_br = 0
            Broj_let = 0
            ' Types are checked in the order 1 then 2; rows whose Tip is null are counted as 0 and
            ' never checked.
            For Broj_let_postava = 1 To 2
                ' A fresh unfiltered view is used, so rows of the type not on screen are validated
                ' too.
                For Each drowv In New DataView(dsPartneri.Tables("ListPart"))
                    dr = drowv.Row
                    If dr.IsNull("Tip") Then
                        StrTIP = 0
                    Else
                        StrTIP = dr("Tip")
                    End If
                    If StrTIP = Broj_let_postava Then
                        ' Broj_let records which field failed: 1 Ime_partnera, 2 Sjediste, 3 OIB.
                        ' The earliest missing field wins, and the inner loop stops at the first
                        ' bad row.
                        Broj_let = 0
                        If dr.IsNull("Ime_partnera") Then
                            TRed_br = dr("Broj")
                            Broj_let = 1
                            Exit For
                        ElseIf Trim(dr("Ime_partnera")) = "" Then
                            TRed_br = dr("Broj")
                            Broj_let = 1
                            Exit For
                        End If
                        If dr.IsNull("Sjediste") Then
                            TRed_br = dr("Broj")
                            Broj_let = 2
                            Exit For
                        ElseIf Trim(dr("Sjediste")) = "" Then
                            TRed_br = dr("Broj")
                            Broj_let = 2
                            Exit For
                        End If
                        If dr.IsNull("OIB") Then
                            TRed_br = dr("Broj")
                            Broj_let = 3
                            Exit For
                        ElseIf Trim(dr("OIB")) = "" Then
                            TRed_br = dr("Broj")
                            Broj_let = 3
                            Exit For
                        End If
                    End If
                Next
                ' Stops the type loop, so Broj_let_postava still holds the failing row's type for
                ' the radio switch below.
                If TRed_br > 0 Then Exit For
            Next
            If TRed_br > 0 Then
                ' Checking the other radio button runs its handler, which refilters the view to
                ' that type before Find looks up the row.
                If Broj_let_postava <> ZDekl.TIPP Then
                    If Broj_let_postava = 1 Then
                        Me.rdbKup.Checked = True
                    End If
                    If Broj_let_postava = 2 Then
                        Me.rdbDob.Checked = True
                    End If
                End If
                ' Find uses the view's sort key, Broj. For example, TRed_br 12 found as the fourth
                ' row gives PozReda 3.
                PozReda = Me.ListPartDV.Find(TRed_br)
                If Broj_let = 1 Then
                    MsgBox("Niste upisali naziv partnera")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                    ' Setting Checked raises CheckedChanged_2 only when the box was unchecked, so
                    ' the editable colours come on just once.
                    Me.CheckBox1.Checked = True
                End If
                If Broj_let = 2 Then
                    MsgBox("Niste upisali sjedište partnera")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                    Me.CheckBox1.Checked = True

                End If
                If Broj_let = 3 Then
                    MsgBox("Niste upisali OIB")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("OIB")
                    Me.CheckBox1.Checked = True
                End If
                Me.ListPartCM.Position = PozReda
                Me.C1TrueDBGrid1.Focus()


                ' Same widening as Button2_Click, so the missing field is visible even when the
                ' check starts from the narrow list.
                If Me.TipSiR = USKO Then
                    Me.Width = 976
                    Me.C1TrueDBGrid1.Width = 936
                    Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
                    Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
                    ProsiriTablu()
                    Me.Button2.Visible = False
                    Me.button4.Left = 848
                    Me.btnPreslikaj.Left = 848
                    Me.GroupBox1.Width = 936

                    Me.C1TrueDBGrid1.Focus()
                    Me.TipSiR = SIROKO
                    C1TrueDBGrid1.AllowAddNew = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                End If
                ' dc was set by whichever of the three branches above ran; when TRed_br is above
                ' 0, Broj_let is always 1, 2 or 3.
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Timer2 is a System.Timers timer that is switched off after one expiry, so the prefix is
    ''' cleared once per typing pause.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False

    End Sub

    ''' <summary>
    ''' In narrow mode Enter confirms: it closes through btnPreslikaj when that is enabled, and
    ''' otherwise opens the details. Every key is swallowed, and other characters extend a
    ''' case-insensitive prefix search that starts below the current row. In wide mode the same
    ''' search runs on the current column, but only while editing is off.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress

        If Me.TipSiR = USKO Then
            If e.KeyChar = Chr(Keys.Enter) Then
                If btnPreslikaj.Enabled Then
                    btnPreslikaj_Click(sender, e)
                Else
                    btnPrikazi_Click(sender, e)
                End If


            End If

            ' The key is marked handled before the Backspace, Delete and Enter checks, so the
            ' narrow list never passes keys to the grid cell.
            e.Handled = True
            ' KeyPress does not report Backspace or Delete as key codes, so the code saved by
            ' C1TrueDBGrid1_KeyDown in ZDekl.c1keykod is tested instead.
            If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = Chr(Keys.Enter) Then Exit Sub

            _searchString &= e.KeyChar
            TextBox1.Text = _searchString

            Dim N As Integer
            Dim RowTekst, StT, StRedTT As String
            Dim count, curRow, row As Integer
            count = Me.C1TrueDBGrid1.Splits(0).Rows.Count
            curRow = Me.C1TrueDBGrid1.Row

            If count = 0 Then
                Return
            End If

            ' The scan starts one row below the current one and wraps around. For example, with
            ' count 10 and curRow 9 it checks rows 0 to 8; if nothing matches, the loop ends with
            ' N back at 9 and the row does not move.
            N = (curRow + 1) Mod count

            While N <> curRow

                ' Reads display column index 2 by position, whereas TextBox1_TextChanged in narrow
                ' mode searches the Ime_partnera field by name.
                RowTekst = Me.C1TrueDBGrid1(N, 2).ToString()
                ' Row texts shorter than the prefix are skipped, which keeps Substring inside the
                ' string. For example, prefix "ab" matches "Abc" but skips "A".
                If _searchString.Length <= RowTekst.Length Then
                    StT = RowTekst.Substring(0, _searchString.Length)
                    StRedTT = _searchString

                    If StT.ToUpper = StRedTT.ToUpper Then
                        GoTo PFL2
                    End If
                End If

                N = (N + 1) Mod count

            End While
PFL2:
            Me.C1TrueDBGrid1.Row = N
            ' Turning the timer off and on again restarts the 2-second countdown, so the prefix
            ' survives while the user keeps typing.
            Timer2.Enabled = False
            Timer2.Enabled = True

        End If

        If Me.TipSiR = SIROKO Then


            ' While CheckBox1 is checked, keys edit the cell normally and no search runs.
            If CheckBox1.Checked = False Then
                e.Handled = True
                If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = Chr(Keys.Enter) Then Exit Sub

                _searchString &= e.KeyChar
                TextBox1.Text = _searchString

                Dim N As Integer
                Dim RowTekst, StT, StRedTT As String
                Dim count, curRow, row As Integer
                count = Me.C1TrueDBGrid1.Splits(0).Rows.Count
                curRow = Me.C1TrueDBGrid1.Row

                If count = 0 Then
                    Return
                End If

                N = (curRow + 1) Mod count

                While N <> curRow

                    ' Compares against the current column's cell text, so the wide-mode search
                    ' follows the column the cursor is in.
                    RowTekst = Me.C1TrueDBGrid1(N, Me.C1TrueDBGrid1.Col).ToString()
                    If _searchString.Length <= RowTekst.Length Then
                        StT = RowTekst.Substring(0, _searchString.Length)
                        StRedTT = _searchString

                        If StT.ToUpper = StRedTT.ToUpper Then
                            GoTo PFL3
                        End If
                    End If

                    N = (N + 1) Mod count

                End While
PFL3:
                Me.C1TrueDBGrid1.Row = N
                Timer2.Enabled = False
                Timer2.Enabled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes the matching KonPlan rows and then the selected ListPart row.
    ''' It then saves both tables, reloads ListPart and returns to the row whose Idb is in
    ''' ZDekl.IDPartnPartnera.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            If ListPartDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Dim DG As Object
            DG = C1TrueDBGrid1.BindingContext(ListPartDV).Position

            ' Counts through a binding on the ListPart table itself rather than the filtered
            ' ListPartDV.
            If Me.BindingContext(dsPartneri, "ListPart").Count > 0 Then
                If MessageBox.Show("Jeste li sigurni da želite obrisati partnera?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If

                Cursor.Current = Cursors.WaitCursor

                Dim brisidrv As DataRowView
                brisidrv = ListPartCM.Current
                ' StrBroj is read before Delete, because a deleted row's values can no longer be
                ' read through its DataRowView.
                Call BrišiKontaKupDob(brisidrv("StrBroj"))
                brisidrv.Delete()
                If Me.TipSiR = SIROKO Then
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Broj")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                End If

                ' One save sends both the ListPart deletion and the KonPlan deletions made by
                ' BrišiKontaKupDob.
                SpremiDataSet()

                RefreshTable(dsPartneri, "ListPart", TConnStr2, ZDekl.IMELISTMDB, StrSQLP(1))
                Dim RetPos As Object
                ' ZDekl.IDPartnPartnera holds the value set by the last add or display, not the
                ' deleted row's Idb. The position moves only when the lookup returns 0 or more.
                RetPos = _findRowJedanPoJedan0(ZDekl.IDPartnPartnera, "Idb", ListPartCM, ListPartDV)
                If RetPos >= 0 Then ListPartCM.Position = RetPos

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closing with DUGME 0 still runs Kontrola and SpremiDataSet in FormClosing, but it ends with
    ''' PONISTI set instead of copying the row.
    ''' </summary>
    Private Sub button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button4.Click
        DUGME = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a row. The current row is validated first; then the next Broj (within the type) and the
    ''' next Idb (across all rows) go into ZDekl. In narrow mode frmPartner is opened and the data
    ''' reloaded when ZDekl.PROMJENA comes back True; in wide mode a blank row is appended inline.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            If ZDekl.STATDOZV = 3 Then Exit Sub

            ' Pending grid edits are committed first so the null checks below see what was just
            ' typed.
            Me.BindingContext(ListPartDV).EndCurrentEdit()

            If ListPartDV.Count > 0 Then
                Dim lrdbp As DataRowView
                lrdbp = ListPartCM.Current
                Dim drp As DataRow
                drp = lrdbp.Row
                If drp.IsNull("Ime_partnera") Then
                    MsgBox("Niste upisali naziv.")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                    Exit Sub
                ElseIf lrdbp("Ime_partnera") = "" Then
                    MsgBox("Niste upisali naziv")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                    Exit Sub
                ElseIf drp.IsNull("Sjediste") Then
                    MsgBox("Niste upisali sjedište")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                    Exit Sub
                ElseIf drp.IsNull("OIB") Then
                    MsgBox("Niste upisali OIB.")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("OIB")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                    Exit Sub

                End If
            End If

            ' NOVI is True for an insert here; btnPrikazi_Click sets it False before opening the
            ' same frmPartner.
            NOVI = True
            ' Sorting by Broj makes the last item the highest Broj of the shown type. For example,
            ' a last Broj of 12 gives ZDekl.RBPartnera 13.
            ListPartDV.Sort = "Broj"
            Dim unazad As Object


            Cursor.Current = Cursors.WaitCursor
            Dim DRV As DataRowView, DRV2 As DataRowView
            If ListPartDV.Count > 0 Then
                DRV = ListPartDV.Item(ListPartDV.Count - 1)
                unazad = ListPartDV.Count
                ZDekl.RBPartnera = DRV("Broj")

                ZDekl.RBPartnera = ZDekl.RBPartnera + 1
            Else
                ZDekl.RBPartnera = 1

            End If
            ' A separate unfiltered view sorted by Idb, so the new Idb is one above the largest
            ' across both types without disturbing ListPartDV.
            Dim DVS As New DataView
            With DVS
                .Table = dsPartneri.Tables("ListPart")
                .RowFilter = ""
                .Sort = "Idb"
            End With
            If DVS.Count > 0 Then
                DRV2 = DVS.Item(DVS.Count - 1)
                ' unazad ends up as the total row count of both types, and after the reload it is
                ' used as the grid position.
                unazad = DVS.Count

                ZDekl.IDPartnPartnera = DRV2("Idb")
                ZDekl.IDPartnPartnera = ZDekl.IDPartnPartnera + 1
            Else
                ZDekl.IDPartnPartnera = 1
            End If
            If TipSiR = USKO Then
                ZDekl.ImePartnera = ""
                Dim gldbpartnerfrm As New frmPartner
                gldbpartnerfrm.ShowDialog()
                gldbpartnerfrm.Dispose()
                If ZDekl.PROMJENA = True Then
                    Dim TP As Object
                    ' When frmPartner reports a change, Tables(0) is emptied and refilled, with
                    ' the connection string rebuilt the same way as in Load.
                    dsPartneri.Tables(0).Clear()

                    If ZDekl.Authent = 1 Then
                        TP = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
                    Else
                        TP = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                    End If


                    If ZDekl.PREKO_WEB_SERVISA = True Then
                        Dim crdntls As System.Net.NetworkCredential = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = crdntls
                        ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        Me.dsPartneri.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TP))
                    Else
                        Me.dsPartneri.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TP))
                    End If
                    ' Places the grid at the old total row count. For example, after 20 rows that
                    ' is position 20, just past the previous last row.
                    Me.C1TrueDBGrid1.BindingContext(ListPartDV).Position = unazad

                End If


                Me.C1TrueDBGrid1.Focus()
            Else

                ' The wide mode adds inline: editing is turned on, DodajRed appends the blank row,
                ' and the cursor moves to Ime_partnera.
                Me.CheckBox1.Checked = True
                DodajRed()
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmPartner on the selected row. Its Broj and Idb are stored in ZDekl first and pending
    ''' changes are saved, so the dialog works from saved data. Afterwards ListPart is reloaded and
    ''' the cursor returns to the row with that Idb.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        Try
            If ListPartDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Dim DG As Object
            DG = C1TrueDBGrid1.BindingContext(Me.ListPartDV).Position
            Cursor.Current = Cursors.WaitCursor

            Dim lrdbp As DataRowView
            lrdbp = ListPartCM.Current
            ' Both values are read before SpremiDataSet, which moves the cursor to position 0.
            ZDekl.RBPartnera = lrdbp("Broj")
            ZDekl.IDPartnPartnera = lrdbp("Idb")
            Dim T1 As Object
            T1 = ZDekl.TIPP
            SpremiDataSet()


            NOVI = False
            ZDekl.ImePartnera = ""

            Dim gldbpartnerfrm As New frmPartner
            gldbpartnerfrm.ShowDialog()
            gldbpartnerfrm.Dispose()

            RefreshTable(dsPartneri, "ListPart", TConnStr2, ZDekl.IMELISTMDB, StrSQLP(1))
            Dim RetPos As Object
            RetPos = _findRowJedanPoJedan0(ZDekl.IDPartnPartnera, "Idb", ListPartCM, ListPartDV)

            ListPartCM.Position = RetPos
        Catch gex As System.Exception
            MessageBox.Show(gex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form with DUGME 1, so FormClosing validates, saves and copies the selected row
    ''' into ZDekl. With an empty view it only refocuses the grid.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        If ListPartDV.Count = 0 Then
            Me.C1TrueDBGrid1.Focus()
        Else
            DUGME = 1
            Me.Close()
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Disposed

    End Sub

    ''' <summary>
    ''' Handles CheckBox1. OMOGIZM is flipped on every change rather than read from Checked, so the
    ''' two agree only as long as they start in step; Load sets both to False.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If OMOGIZM = False Then
            OMOGIZM = True
        Else
            OMOGIZM = False
        End If


        ' Editable state: solid cell border, white columns and an unlocked split. The other branch
        ' greys the same columns and locks the split.
        If OMOGIZM = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Splits(0).DisplayColumns("Naziv").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Post_broj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Adresa").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ziroracun").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tel").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Fax").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_osobe").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("OIB").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Matbr").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sifradjel").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Drzava").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Banka").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("NacinPlac").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("OsigurPlac").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Email").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Www").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("RegBroj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).Style.Locked = False
            C1TrueDBGrid1.Refresh()
        Else
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Splits(0).DisplayColumns("Naziv").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Post_broj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Adresa").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ziroracun").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tel").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Fax").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_osobe").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("OIB").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Matbr").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sifradjel").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Drzava").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Banka").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("NacinPlac").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("OsigurPlac").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Email").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Www").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("RegBroj").Style.BackColor = Color.Gainsboro

            C1TrueDBGrid1.Splits(0).Style.Locked = True
            C1TrueDBGrid1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current grid column. It adds width + 1 for every visible column to
    ''' the left, then subtracts the split's horizontal scroll offset and 5. For example, a grid
    ''' Left of 20 with visible widths 40 and 150 gives 20 + 41 + 151 - 0 - 5 = 207.
    ''' </summary>
    Private Sub PostaviTextBox1()

        Dim ic, d, jd, sir As Object
        ic = C1TrueDBGrid1.Col
        sir = 0
        For jd = 0 To ic - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(jd).visible = True Then
                d = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(jd).datacolumn.datafield
                sir = sir + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(jd).Width + 1
            End If
        Next
        Dim Polje_tablice As Object

        Polje_tablice = C1TrueDBGrid1.Left + sir - C1TrueDBGrid1.Splits(0).HorizontalOffset - 5
        Me.TextBox1.Left = Polje_tablice
        ' The box takes the width of the current column, whether or not that column is visible.
        Me.TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ic).Width


    End Sub

    ''' <summary>
    ''' Down arrow leaves the search box for the grid and clears the text, which TextChanged ignores
    ''' when blank.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
            Me.TextBox1.Text = ""

        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Me.TextBox1.Text = ""
    End Sub


    ''' <summary>
    ''' Searches as the user types, with On Error Resume Next swallowing any lookup error. Wide mode
    ''' searches the current column's data field, narrow mode searches Ime_partnera, and a hit moves
    ''' both the currency manager and the grid row. It also runs whenever KeyPress writes the prefix
    ''' into TextBox1.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim ColNo As Object
        Dim pozRed As Object = -1
        Dim TekCol As Object
        TekCol = Me.C1TrueDBGrid1.Col

        ColNo = Me.TextBox1.Text
        Dim NazivPolja As Object

        If Me.TipSiR = SIROKO Then

            NazivPolja = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(TekCol).DataColumn.DataField

        Else

            NazivPolja = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(2).DataColumn.DataField

        End If

        ' A blank or spaces-only text leaves the position unchanged.
        If Trim(ColNo) = "" Then
            Exit Sub
        End If

        If Not Me.TipSiR = USKO Then

            pozRed = _findRowLike(ColNo, NazivPolja, Me.ListPartCM)


        Else

            pozRed = _findRowLike(ColNo, "Ime_partnera", Me.ListPartCM)


        End If

        ' Only a result above -1 counts as a match.
        If pozRed > -1 Then
            Me.ListPartCM.Position = pozRed

            C1TrueDBGrid1.Row = pozRed

            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow


        End If



    End Sub

    ''' <summary>
    ''' Saves every key code for KeyPress's Backspace and Delete test. Up arrow on the first row
    ''' moves focus into the search box.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown

        ZDekl.c1keykod = e.KeyValue

        If Me.C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                Me.TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports dsPartneri to KupciDobavljaci.xml in the application folder after confirmation; this
    ''' is blocked in the demo version. The ZDekl.Pohrana* fields and the Dummy row describe the
    ''' export for frmPohranaFajla, which opens afterwards.
    ''' </summary>
    Private Sub btnSacuvaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSacuvaj.Click
        If MsgBox("Ovim ćete listu kupaca i dobavljača snimiti u zaseban" & Chr(13) & _
                  "fajl za prijenos u drugu firmu ili drugi računar." & Chr(13) & Chr(13) & _
                  "Jeste li sigurni da to želite?", MsgBoxStyle.YesNo, _
                  "Snimanje liste kupaca i dobavljača") = MsgBoxResult.No Then
            Me.C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        If ZDekl.DEMO = True Then            'onemogucena u demo verziji
            If UPOZDEMO = True Then MsgBox("U DEMO verziji ova opcija je nedostupna.")
            Me.C1TrueDBGrid1.Focus()
            Exit Sub
        End If

        ZDekl.PohranaFajl = "KupciDobavljaci.xml"
        ZDekl.PohranaDir = TekPath
        ZDekl.PohranaPath = TekPath & "KupciDobavljaci.xml"
        ZDekl.PohranaFilter = "XML files (*.xml)|*.xml"
        ZDekl.PohranaTip = 1
        ZDekl.PohranaImeTipa = "Lista kupaca i dobavljača"
        ZDekl.PohranaDatum = Now.ToShortDateString
        ZDekl.PohranaImeFirme = ZDekl.ime_firme

        ' The Dummy row is refreshed first, so the written file carries the export type, name,
        ' date and firm.
        spremiDummy()

        ' WriteXml writes every table in dsPartneri, including KonPlan, Postava and Dummy, not
        ' only ListPart.
        dsPartneri.WriteXml(ZDekl.PohranaPath)

        Dim snimipri As New frmPohranaFajla()
        snimipri.ShowDialog()
        snimipri.Dispose()
    End Sub

    ''' <summary>
    ''' After frmUcitListPartn closes, ListPart is reloaded so whatever the dialog imported shows up
    ''' in the grid.
    ''' </summary>
    Private Sub btnUcitaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUcitaj.Click
        Dim ucitajLP As New frmUcitListPartn
        ucitajLP.ShowDialog()
        ucitajLP.Dispose()

        RefreshTable(dsPartneri, "ListPart", TConnStr2, ZDekl.IMELISTMDB, StrSQLP(1))
    End Sub

    ''' <summary>
    ''' Keeps one Dummy row holding the export details. It reuses the current row, or creates one
    ''' when the table is empty, then blanks Text1–45 and Memo and zeroes Broj1–20. Finally it
    ''' writes PohranaTip, PohranaImeTipa, today's date and the firm name into Broj1, Text1, Text2
    ''' and Text3.
    ''' </summary>
    Sub spremiDummy()
        Dim DNovi As Object
        Dim ddv As New DataView
        ddv.Table = dsPartneri.Tables("Dummy")
        Dim lfm As CurrencyManager


        ' The currency manager is bound to the Dummy table itself, separately from ddv; its
        ' Current row is the one reused.
        lfm = CType(Me.BindingContext(dsPartneri.Tables("Dummy")), CurrencyManager)

        Dim D As DataRow
        If ddv.Count = 0 Then
            DNovi = True
            D = dsPartneri.Tables("Dummy").NewRow
        Else
            DNovi = False
            Dim lrdbp As DataRowView
            lrdbp = lfm.Current
            D = lrdbp.Row

        End If
        D.Item("Text1") = ""
        D.Item("Text2") = ""
        D.Item("Text3") = ""
        D.Item("Text4") = ""
        D.Item("Text5") = ""
        D.Item("Text6") = ""
        D.Item("Text7") = ""
        D.Item("Text8") = ""
        D.Item("Text9") = ""
        D.Item("Text10") = ""
        D.Item("Text11") = ""
        D.Item("Text12") = ""
        D.Item("Text13") = ""
        D.Item("Text14") = ""
        D.Item("Text15") = ""
        D.Item("Text16") = ""
        D.Item("Text17") = ""
        D.Item("Text18") = ""
        D.Item("Text19") = ""
        D.Item("Text20") = ""
        D.Item("Text21") = ""
        D.Item("Text22") = ""
        D.Item("Text23") = ""
        D.Item("Text24") = ""
        D.Item("Text25") = ""
        D.Item("Text26") = ""
        D.Item("Text27") = ""
        D.Item("Text28") = ""
        D.Item("Text29") = ""
        D.Item("Text30") = ""
        D.Item("Text31") = ""
        D.Item("Text32") = ""
        D.Item("Text33") = ""
        D.Item("Text34") = ""
        D.Item("Text35") = ""
        D.Item("Text36") = ""
        D.Item("Text37") = ""
        D.Item("Text38") = ""
        D.Item("Text39") = ""
        D.Item("Text40") = ""
        D.Item("Text41") = ""
        D.Item("Text42") = ""
        D.Item("Text43") = ""
        D.Item("Text44") = ""
        D.Item("Text45") = ""
        D.Item("Memo") = ""

        D.Item("Broj1") = 0
        D.Item("Broj2") = 0
        D.Item("Broj3") = 0
        D.Item("Broj4") = 0
        D.Item("Broj5") = 0
        D.Item("Broj6") = 0
        D.Item("Broj7") = 0
        D.Item("Broj8") = 0
        D.Item("Broj9") = 0
        D.Item("Broj10") = 0
        D.Item("Broj11") = 0
        D.Item("Broj12") = 0
        D.Item("Broj13") = 0
        D.Item("Broj14") = 0
        D.Item("Broj15") = 0
        D.Item("Broj16") = 0
        D.Item("Broj17") = 0
        D.Item("Broj18") = 0
        D.Item("Broj19") = 0
        D.Item("Broj20") = 0

        ' PohranaTip and PohranaImeTipa are copied only when set, so printing without an earlier
        ' export leaves Broj1 at 0 and Text1 empty.
        If Not ZDekl.PohranaTip Is Nothing Then
            D.Item("Broj1") = ZDekl.PohranaTip
        End If
        If Not ZDekl.PohranaImeTipa Is Nothing Then
            D.Item("Text1") = ZDekl.PohranaImeTipa
        End If
        D.Item("Text2") = Today
        D.Item("Text3") = ZDekl.ime_firme

        ' A new row is added to the table only after it is filled, then EndEdit commits it.
        If DNovi = True Then dsPartneri.Tables("Dummy").Rows.Add(D)
        D.EndEdit()
        ' When the table holds exactly two rows, the row at position 1 is deleted. AcceptChanges
        ' then drops it from the table without a pending delete, so SpremiDataSet sends no
        ' deletion for it.
        If ddv.Count = 2 Then
            lfm.Position = 1
            Dim drP As DataRowView
            drP = lfm.Current
            drP.Delete()
            dsPartneri.Tables("Dummy").AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Commits pending edits and, when dsPartneri has changes, writes back ListPart, KonPlan,
    ''' Postava and Dummy with their queries from StrSQLP. The status window is closed in Finally
    ''' even after an error.
    ''' </summary>
    Private Sub SpremiDataSet()
        Dim glavframe As New frmStatus
        Try
            glavframe.Show("Spremam ..." & Chr(13) & "Pričekajte... ")
            Me.BindingContext(ListPartDV).EndCurrentEdit()
            Me.BindingContext(dsPartneri.Tables("Dummy")).EndCurrentEdit()
            ' Every save leaves the cursor on row 0. Callers that need the selection read it
            ' beforehand or find it again afterwards by Idb.
            If ListPartDV.Count > 0 Then ListPartCM.Position = 0
            If dsPartneri.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim crdntls As System.Net.NetworkCredential = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = crdntls
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' The web path accepts each table right after it is updated; the local path
                    ' relies on the single AcceptChanges below.
                    ws.UpdateDst(StrSQLP(1), ZDekl.IMELISTMDB, "ListPart", dsPartneri, TConnStr2)
                    dsPartneri.Tables("ListPart").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), ZDekl.IMELISTMDB, "KonPlan", dsPartneri, TConnStr2)
                    dsPartneri.Tables("KonPlan").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), ZDekl.IMELISTMDB, "Postava", dsPartneri, TConnStr2)
                    dsPartneri.Tables("Postava").AcceptChanges()
                    ws.UpdateDst(StrSQLP(4), ZDekl.IMELISTMDB, "Dummy", dsPartneri, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMELISTMDB, "ListPart", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMELISTMDB, "KonPlan", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMELISTMDB, "Postava", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), ZDekl.IMELISTMDB, "Dummy", dsPartneri, TConnStr2)
                End If
                ' Reached only when the updates did not throw, so after an error the changes stay
                ' pending and the next save sends them again.
                dsPartneri.AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            glavframe.Close()
        End Try
    End Sub

    ''' <summary>
    ''' When ZDekl.VRZ_KUPDOB is False, the widen button is hidden and the user stays in the narrow
    ''' list, though Kontrola can still widen the grid.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        If ZDekl.VRZ_KUPDOB = False Then
            Button2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the KonPlan account row tied to a ListPart row. The account is ZDekl.KupKonto for
    ''' TIPP 1 or ZDekl.DobKonto otherwise, followed by the StrBroj; for example, prefix "120" with
    ''' StrBroj "007" gives "120007" when both are strings.
    ''' </summary>
    Sub BrišiKontaKupDob(ByVal TStrBrojPartnera As Object)
        Dim Tempk2, TempK, TempK1, RetPos As Object
        If ZDekl.TIPP = 1 Then
            TempK = ZDekl.KupKonto + TStrBrojPartnera
        Else
            TempK = ZDekl.DobKonto + TStrBrojPartnera
        End If

        ' Each lookup receives KonPlanCM, and the deletion relies on it leaving KonPlanCM at the
        ' found row whenever the result is above -1.
        RetPos = _findRowJedanPoJedan0(TempK, "Konto", KonPlanCM, KonPlanDV)
        If RetPos > -1 Then
            Dim drv As DataRowView
            drv = KonPlanCM.Current
            drv.Delete()
        End If

        RetPos = _findRowJedanPoJedan0(TempK1, "Konto", KonPlanCM, KonPlanDV)
        If RetPos > -1 Then
            Dim drv As DataRowView
            drv = KonPlanCM.Current
            drv.Delete()
        End If

        RetPos = _findRowJedanPoJedan0(Tempk2, "Konto", KonPlanCM, KonPlanDV)
        If RetPos > -1 Then
            Dim drv As DataRowView
            drv = KonPlanCM.Current
            drv.Delete()
        End If
    End Sub

    ''' <summary>
    ''' Prints or previews the ListPart report chosen in ListBox1. DEST 0 shows it on screen and any
    ''' other value sends it to the printer. Before that the Dummy row and settings are saved and
    ''' the report, formula and dataset are handed over through ZDekl.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim ApplPath As String, FilePath, NoviPath As String
        Cursor.Current = Cursors.WaitCursor
        ApplPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

        NoviPath = ApplPath
        ' Directory.GetParent is applied twice to the application base. With a base of
        ' C:\App\bin\, the first call yields C:\App\bin and the second C:\App, giving
        ' C:\App\Knjig\KnjigReporti\ListPart2.rpt for the second form.
        NoviPath = System.IO.Directory.GetParent(NoviPath).FullName

        FilePath = System.IO.Directory.GetParent(NoviPath).FullName
        FilePath = FilePath + "\Knjig"

        spremiDummy()
        spremiPostavuUBazu(Me, dsPartneri)
        ZDekl.ImeReporta = "ListPart"
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = FilePath + "\KnjigReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.ReportFormula = ""
        ' The formula restricts the report to the Tip currently shown, as set by the radio
        ' handlers.
        ZDekl.ReportFormula = sqlRPTip
        ZDekl.dsRPT = dsPartneri
        If DEST = 0 Then '0 za ekran
            stampajReportNaEkran(ZDekl.OBLIK)
        Else '1 za printer
            stampajReportNaPapir(ZDekl.OBLIK)
        End If


        Dim RetPos As Object
        ' Printing saves nothing to ListPart but can move the cursor, so the row with the stored
        ' Idb is found again when it exists.
        RetPos = _findRowJedanPoJedan0(ZDekl.IDPartnPartnera, "Idb", ListPartCM, ListPartDV)

        If RetPos >= 0 Then ListPartCM.Position = RetPos


    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' Reloads ListPart from the database and returns to the row whose Idb is in
    ''' ZDekl.IDPartnPartnera, when present.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        RefreshTable(dsPartneri, "ListPart", TConnStr2, ZDekl.IMELISTMDB, StrSQLP(1))
        Dim RetPos As Object
        RetPos = _findRowJedanPoJedan0(ZDekl.IDPartnPartnera, "Idb", ListPartCM, ListPartDV)
        If RetPos >= 0 Then ListPartCM.Position = RetPos
    End Sub

    ''' <summary>
    ''' Opens the help form at the nodes named ndUvod and ndKupDob1.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ZDekl.SelectedNodeName1 = "ndUvod"
        ZDekl.SelectedNodeName2 = "ndKupDob1"
        Dim Pomoc As New frmPomocN()
        Pomoc.ShowDialog()
        Pomoc.Dispose()

    End Sub

    ''' <summary>
    ''' Saves all pending changes without closing the form.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        SpremiDataSet()
        Me.C1TrueDBGrid1.Focus()
    End Sub

    Function ProvjeriImaLiKupDob()

    End Function

End Class
