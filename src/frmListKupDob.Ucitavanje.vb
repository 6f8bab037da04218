Imports Microsoft.VisualBasic
Imports System
Imports C1.Win.C1TrueDBGrid
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Proizvodnja.clsAutoNum
Imports Proizvodnja.ZipLib


Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form


    Private Sub frmListKupDob_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        ' TRN holds the row that is current before the radio buttons below are cleared, so the
        ' values copied later come from the row the user had selected.
        Dim TRN As DataRowView
        Try
            ' Closing with an empty or unloaded list does not cancel the close, and it reports
            ' nothing back to the caller except PONISTI set to True.
            If ListPartDV Is Nothing OrElse ListPartDV.Count = 0 Then
                ' A list filtered down to no rows may still hold edits not yet saved.
                If ListPartDV IsNot Nothing Then SpremiDataSet()
                ZDekl.PONISTI = True
                Exit Sub
            Else
                ' This is read before the radio buttons are cleared. Their CheckedChanged handlers
                ' run on unchecking too and replace RowFilter, which can move the current row.
                TRN = ListPartCM.Current
            End If
            ' IZLAZ is set before the radio buttons change, so any code that reads it during those
            ' handlers sees that the form is closing.
            IZLAZ = True
            rdbKup.Checked = False
            rdbDob.Checked = False
            ' The save runs before HasChanges is tested, so HasChanges only reports changes the
            ' save left pending.
            SpremiDataSet()
            If dsPartneri.HasChanges Then
                ' When OdustaniOdZatvaranja returns True, the form stays open and nothing is
                ' copied into ZDekl.
                If OdustaniOdZatvaranja() Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Only DUGME = 1 passes the selected partner back. Load sets DUGME to 0, so a close
            ' without a later change to DUGME ends in PONISTI = True.
            If DUGME = 1 Then
                ZDekl.PONISTI = False

                ' The values are copied as they stand. The block after this replaces DBNull with
                ' defaults for the listed fields only.
                ZDekl.StrBrojPartnera = TRN.Item("StrBroj")
                ZDekl.BrojPartnera = TRN.Item("Broj")
                ZDekl.ImePartnera = TRN.Item("Ime_partnera")
                ZDekl.Kategorija = TRN.Item("RabKat")
                ZDekl.NacinPlacPartnera = TRN.Item("NacinPlac")
                ZDekl.OsigurPlacPartnera = TRN.Item("OsigurPlac")
                ZDekl.EmailPartnera = TRN.Item("Email")
                ZDekl.WwwPartnera = TRN.Item("Www")
                ZDekl.POCST = TRN.Item("PocSt")
                ZDekl.MatbrPartnera = TRN.Item("Matbr")
                ZDekl.OIBPartnera = TRN.Item("OIB")
                ZDekl.RegBrojPartnera = TRN.Item("RegBroj")
                ZDekl.SifraDjelPartnera = TRN.Item("SifraDjel")
                ZDekl.SjPartnera = TRN.Item("Sjediste")
                ZDekl.PostBrPartnera = TRN.Item("Post_broj")
                ZDekl.FaxPartnera = TRN.Item("Fax")
                ZDekl.TelPartnera = TRN.Item("tel")
                ZDekl.DrzPartnera = TRN.Item("Drzava")
                ZDekl.InoTipPartnera = TRN.Item("InoTip")
                ZDekl.OsPartnera = TRN.Item("Ime_osobe")
                ZDekl.PreslNazivKom = TRN.Item("NazivKom")
                ZDekl.PreslRbKom = TRN.Item("RbKom")
                ZDekl.Adresa_partnera = TRN.Item("Adresa")
                ZDekl.ZiroRnPartnera = TRN.Item("ZiroRacun")
                ZDekl.IDPartnPartnera = TRN.Item("Idb")
                ZDekl.RabKatPartnera = TRN.Item("RabKat")
                ZDekl.TipRabPartnera = TRN.Item("TipRab")
                ZDekl.RabatPartnera = TRN.Item("Rabat")
                ZDekl.BankaPartnera = TRN.Item("Banka")
                ZDekl.PreslRokPlacanja = TRN.Item("RokPlacanja")
                ZDekl.IbanPartnera = TRN.Item("Iban")
                ZDekl.SwiftPartnera = TRN.Item("Swift")
                ZDekl.KodDrzavePartnera = TRN.Item("KodDrzave")

                ' Tip is copied into TIPP, which rdbKup and rdbDob also set, and which DodajRed
                ' writes into new rows.
                ZDekl.TIPP = TRN.Item("Tip")

                ' The tests run on the values already copied into ZDekl, so each one replaces a
                ' DBNull that came from the row.
                If IsDBNull(ZDekl.BrojPartnera) Then ZDekl.BrojPartnera = ""
                If IsDBNull(ZDekl.ImePartnera) Then ZDekl.ImePartnera = ""
                If IsDBNull(ZDekl.NacinPlacPartnera) Then ZDekl.NacinPlacPartnera = ""
                If IsDBNull(ZDekl.OsigurPlacPartnera) Then ZDekl.OsigurPlacPartnera = ""
                If IsDBNull(ZDekl.EmailPartnera) Then ZDekl.EmailPartnera = ""
                If IsDBNull(ZDekl.WwwPartnera) Then ZDekl.WwwPartnera = ""
                If IsDBNull(ZDekl.MatbrPartnera) Then ZDekl.MatbrPartnera = ""
                If IsDBNull(ZDekl.OIBPartnera) Then ZDekl.OIBPartnera = ""
                If IsDBNull(ZDekl.RegBrojPartnera) Then ZDekl.RegBrojPartnera = ""
                If IsDBNull(ZDekl.SifraDjelPartnera) Then ZDekl.SifraDjelPartnera = ""
                If IsDBNull(ZDekl.SjPartnera) Then ZDekl.SjPartnera = ""
                If IsDBNull(ZDekl.PostBrPartnera) Then ZDekl.PostBrPartnera = ""
                If IsDBNull(ZDekl.FaxPartnera) Then ZDekl.FaxPartnera = ""
                If IsDBNull(ZDekl.TelPartnera) Then ZDekl.TelPartnera = ""
                If IsDBNull(ZDekl.DrzPartnera) Then ZDekl.DrzPartnera = ""
                If IsDBNull(ZDekl.OsPartnera) Then ZDekl.OsPartnera = ""
                If IsDBNull(ZDekl.PreslNazivKom) Then ZDekl.PreslNazivKom = ""
                If IsDBNull(ZDekl.Adresa_partnera) Then ZDekl.Adresa_partnera = ""
                If IsDBNull(ZDekl.ZiroRnPartnera) Then ZDekl.ZiroRnPartnera = ""
                If IsDBNull(ZDekl.IbanPartnera) Then ZDekl.IbanPartnera = ""
                If IsDBNull(ZDekl.SwiftPartnera) Then ZDekl.SwiftPartnera = ""
                If IsDBNull(ZDekl.KodDrzavePartnera) Then ZDekl.KodDrzavePartnera = ""

                If IsDBNull(ZDekl.BankaPartnera) Then ZDekl.BankaPartnera = ""
                ' RokPlacanja is the only one here that defaults to the number 0 rather than "".
                If IsDBNull(ZDekl.PreslRokPlacanja) Then ZDekl.PreslRokPlacanja = 0

                ' A null TipEU falls back to 1.
                If Not IsDBNull(TRN.Item("TipEU")) Then
                    ZDekl.TekTIPEU = TRN.Item("TipEU")
                Else
                    ZDekl.TekTIPEU = 1
                End If
            Else
                ZDekl.PONISTI = True
            End If

        Catch ex As Exception
            ' Exceptions are only shown. e.Cancel is never set here, so the form still closes.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmListKupDob_Load(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles MyBase.Load
        ' fStatus and uRadu record whether this call opened the status window, so both the normal
        ' path and the Catch close it only in that case.
        Dim fStatus As frmStatus = Nothing
        Dim uRadu As Boolean = False
        Try

            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Timer2_Elapsed clears the type-ahead search string. With 2000 ms, a pause of two
            ' seconds in typing starts a new search.
            Timer2.Interval = 2000

            fStatus = New frmStatus
            OMOGIZM = False
            If ZDekl.SQLSPOJEN = False Then
                fStatus.Show("Spajam se na SQL Server")
                uRadu = True
            End If

            ' This Crystal Reports selection formula starts with Tip 1. The rdbKup and rdbDob
            ' handlers replace it when the filter changes.
            sqlRPTip = "{ListPart.Tip}=1"

            SuziTablu()

            Me.C1TrueDBGrid1.Width = 368
            Me.Width = 408
            ' The form is centred on the primary screen. A 1920 by 1080 screen gives Left = (1920
            ' - 408) / 2 = 756.
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2

            Me.GroupBox1.Width = 368

            ' The form opens in the narrow TipSiR USKO layout with adding from the grid turned
            ' off. Button2 switches to the wide layout.
            TipSiR = USKO
            Me.C1TrueDBGrid1.AllowAddNew = False

            Me.Button2.Visible = True

            CheckBox1.Checked = False

            ' Both flags start cleared. FormClosing reads DUGME to decide whether the partner is
            ' returned.
            IZLAZ = False
            DUGME = 0

            ' StrSQLP and ImenaTablica are parallel arrays filled from index 1 to 5. The count 5
            ' passed with them must match. Each result table is named by the entry at the same
            ' index.
            StrSQLP(1) = "SELECT * FROM ListPart"
            ImenaTablica(1) = "ListPart"
            StrSQLP(2) = "SELECT * FROM KonPlan"
            ImenaTablica(2) = "KonPlan"
            StrSQLP(3) = "SELECT * FROM ListaKupDobKonta"
            ImenaTablica(3) = "ListaKupDobKonta"
            StrSQLP(4) = "SELECT * FROM Postava"
            ImenaTablica(4) = "Postava"
            StrSQLP(5) = "SELECT * FROM Dummy"
            ImenaTablica(5) = "Dummy"

            DAcc = New DataAccessLayer.DataAccess

            ' Authent = 1 uses Windows integrated security. Any other value puts the login and
            ' password into the connection string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" _
              + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" _
              + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            ' Both paths receive the same queries, table names and connection string. Each result
            ' is merged into dsPartneri, so the code below sees the same tables either way.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim wsCrednt As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = wsCrednt
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsPartneri.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, _
                                                  ZDekl.IMELISTMDB, TConnStr2))
            Else
                dsPartneri.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr2))
            End If

            Dim tTable As DataTable = dsPartneri.Tables(0)

            ' The grid is bound to this view, not to the table. RowFilter and Sort changes made by
            ' the radio handlers, DodajRed and Kontrola show directly in the grid.
            ListPartDV = New DataView
            With ListPartDV
                .Table = dsPartneri.Tables("ListPart")
            End With

            Me.C1TrueDBGrid1.SetDataBinding(ListPartDV, "", True)

            ' KonPlan gets its own view sorted by Konto and its own CurrencyManager from the
            ' form's BindingContext.
            KonPlanDV = New DataView
            KonPlanDV.Table = dsPartneri.Tables("KonPlan")
            KonPlanDV.Sort = "Konto"
            KonPlanCM = Me.BindingContext(KonPlanDV)

            ' rbtSvi is checked first. A KUPDOB of 1 or 2 then selects one type and disables the
            ' other choices. Checking rdbKup or rdbDob runs its handler, which sets the filter.
            rbtSvi.Checked = True

            If ZDekl.KUPDOB = 1 Then
                rdbKup.Checked = True
                rbtSvi.Enabled = False
                rdbDob.Enabled = False
            End If
            If ZDekl.KUPDOB = 2 Then
                rdbDob.Checked = True
                rbtSvi.Enabled = False
                rdbKup.Enabled = False
            End If

            ' Copying is turned off when PRESLPARTN is False. The Enter key in the grid then falls
            ' back to btnPrikazi.
            If ZDekl.PRESLPARTN = False Then
                btnPreslikaj.Enabled = False
            End If

            ' ListPartCM tracks the position in ListPartDV. FormClosing reads its Current row and
            ' DodajRed and Kontrola move its Position.
            ListPartCM = Me.BindingContext(ListPartDV)

            ' The status window is closed only if this call opened it.
            If uRadu = True Then
                If ZDekl.SQLSPOJEN = False Then fStatus.Close()
            End If

            C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Locked = True
            ' Once set, later loads skip the connecting message.
            ZDekl.SQLSPOJEN = True

            ' Five translated entries are added, and the first is selected.
            ListBox1.Items.Add(Funkcije.PrevediRijec("1.oblik", HRV, ZDekl.JEZIK))
            ListBox1.Items.Add(Funkcije.PrevediRijec("2.oblik", HRV, ZDekl.JEZIK))
            ListBox1.Items.Add(Funkcije.PrevediRijec("3.oblik", HRV, ZDekl.JEZIK))
            ListBox1.Items.Add(Funkcije.PrevediRijec("4.oblik", HRV, ZDekl.JEZIK))
            ListBox1.Items.Add(Funkcije.PrevediRijec("5.oblik", HRV, ZDekl.JEZIK))

            ListBox1.SetSelected(0, True)


            PodesiVerzijuUProzoru()

            Funkcije.SrediDugmadImages(Me)

            Funkcije.Prevedi(Me, 0, ZDekl.JEZIK)

            ' STATDOZV = 3 turns off every editing and saving button. DodajRed also refuses to add
            ' rows at this level.
            If ZDekl.STATDOZV = 3 Then
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                btnPrikazi.Enabled = False
                CheckBox1.Enabled = False
                Me.btnSacuvaj.Enabled = False
                Me.btnUcitaj.Enabled = False
            End If

            ' A partner chosen before is reselected by Idb. The nested checks keep DBNull and
            ' non-numeric values out of the comparison. Only a result of 0 or more moves the
            ' position.
            If Not IsDBNull(ZDekl.IDPartnPartnera) Then
                If IsNumeric(ZDekl.IDPartnPartnera) Then
                    If ZDekl.IDPartnPartnera > -1 Then
                        Dim Ind As Object = Funkcije._findRowJedanPoJedan0(ZDekl.IDPartnPartnera, "Idb", ListPartCM, ListPartDV)
                        If Ind >= 0 Then
                            ListPartCM.Position = Ind
                        End If
                    End If
                End If
            End If

            ' These columns are hidden in both layouts, since neither SuziTablu nor ProsiriTablu
            ' shows them.
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Naziv artikla").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Marka").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("TipAuta").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Model").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("BojaG").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("GodinaProizvodnje").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Masa").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Snaga").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Obujam").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("BrojSasije").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("RegistBroj").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("DatumReg").Visible = False
            Me.C1TrueDBGrid1.Splits(0).DisplayColumns("BrojVrata").Visible = False
        Catch ex As Exception
            ' The status window is closed only if this call opened it and it is still open.
            ' Me.Close then runs FormClosing, whose first test handles ListPartDV still being
            ' Nothing.
            If uRadu = True AndAlso fStatus IsNot Nothing AndAlso Not fStatus.IsDisposed Then fStatus.Close()
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' This runs on unchecking as well as checking, so clearing rdbKup also resets TIPP and the
    ''' filter. Tip 3 rows match both filters, so they appear under either choice.
    ''' </summary>
    Private Sub rdbKup_CheckedChanged(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles rdbKup.CheckedChanged
        ZDekl.TIPP = 1

        ListPartDV.RowFilter = "Tip In (1,3)"
        Me.C1TrueDBGrid1.Focus()
        ' Crystal Reports writes the set in square brackets, while the DataView filter uses
        ' parentheses.
        sqlRPTip = "{ListPart.Tip} In [1,3]"
    End Sub

    ''' <summary>
    ''' This mirrors rdbKup_CheckedChanged for Tip 2. New rows from DodajRed take TIPP = 2 while it
    ''' is set.
    ''' </summary>
    Private Sub rdbDob_CheckedChanged(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles rdbDob.CheckedChanged
        ZDekl.TIPP = 2

        ListPartDV.RowFilter = "Tip In (2,3)"
        Me.C1TrueDBGrid1.Focus()
        sqlRPTip = "{ListPart.Tip} In [2,3]"
    End Sub

    ''' <summary>
    ''' In the narrow layout, StrBroj and Ime_partnera are the only columns listed here that stay
    ''' visible. ProsiriTablu shows the same list again.
    ''' </summary>
    Private Sub SuziTablu()
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Broj").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Visible = False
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
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Iban").Visible = False
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Swift").Visible = False
    End Sub


    ''' <summary>
    ''' This switches to the wide TipSiR SIROKO layout. A 1280 wide screen centres the 976 wide form
    ''' at (1280 - 976) / 2 = 152.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles Button2.Click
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

        TipSiR = SIROKO

        PostaviTextBox1()

        TextBox1.Text = ""

        ' Adding from the grid is allowed only when the view has rows, the same rule RowColChange
        ' applies in this layout.
        If ListPartDV.Count > 0 Then Me.C1TrueDBGrid1.AllowAddNew = True

        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell

        ' Translation runs again after the columns and layout have changed.
        Funkcije.Prevedi(Me, 0, ZDekl.JEZIK)
    End Sub

    ''' <summary>
    ''' This restores the narrow layout with the same sizes, positions and settings that Load
    ''' applies.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles Button3.Click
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

        TipSiR = USKO

        ' These TextBox1 values match the ones RowColChange sets outside the wide layout.
        Me.TextBox1.Left = 100
        TextBox1.Width = 280
        TextBox1.Text = ""

        CheckBox1.Checked = False

        Me.C1TrueDBGrid1.AllowAddNew = False

        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
    End Sub

    ''' <summary>
    ''' This shows every column that SuziTablu hid, and keeps StrBroj and Ime_partnera visible.
    ''' </summary>
    Private Sub ProsiriTablu()
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Broj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Visible = True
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
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Iban").Visible = True
        Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Swift").Visible = True
    End Sub

End Class
