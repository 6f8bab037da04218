Imports System.Xml.Serialization
Imports C1.Win.C1TrueDBGrid.Design
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Web.Services
Imports System.Net
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmRadniNalog
    Inherits System.Windows.Forms.Form

#Region " Variables and structures "

    ''' <summary>
    ''' Connection string for the list database IMELISTMDB, built in Load next to TConnStr2;
    ''' SpremiDataSet uses it to write Roba and Normativ back.
    ''' </summary>
    Dim TConnStr3 As Object

    'nove promenljive
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    Dim TekPath As Object
    ''' <summary>
    ''' Set only when Load throws. FormClosing then skips validation and saving, and for a new
    ''' document sets ponisti to True.
    ''' </summary>
    Private UcitavanjeNeuspjelo As Boolean = False
#End Region

#Region " Subs and Functions "
    ''' <summary>
    ''' DUGME decides the path. True runs Kontrola and, if it passes, saves and clears ponisti.
    ''' False asks before abandoning and sets ponisti on Yes. Ucitaj sets DUGME to True for an
    ''' existing order and False for a new one, so closing with the window button follows that
    ''' default.
    ''' </summary>
    Private Sub frmRadniNalog_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If UcitavanjeNeuspjelo Then
                If NOVIDOK Then ponisti = True
                Exit Sub
            End If
            If DUGME = True Then
                ' A result above zero keeps the form open. When KONTR is 2 the date field also
                ' gets focus.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                Else
                    SpremiListRadNal()
                    SpremiDataSet()

                    ' Puts the header view back on the order row that Ucitaj found.
                    ListRadNalCM.Position = TekPozListRadNal
                    ponisti = False

                End If
            End If
            ' After a successful OK save, DUGME is still True, so this confirmation is skipped.
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od novog radnog naloga?", "Nordaza", _
                                    MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ponisti = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads both data sets, builds the views and currency managers, positions on the order through
    ''' Ucitaj, and only then binds the header controls. POC stays True for the whole load and is
    ''' cleared at the end.
    ''' </summary>
    Private Sub frmRadniNalog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            POC = True


            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Holds up to 901 deleted lines with 4 values each (indices 0 to 900 and 0 to 3). Its
            ' counter UkBrojObrisanih is reset below.
            ReDim ObrisaneStavke(900, 3)

            ' Entries 1 to 5 pair a query with its table name, and 5 is the count passed to the
            ' loader. Str adds a leading space for positive numbers, so warehouse 7 gives "BrSkl=
            ' 7".
            StrSQLP(1) = "SELECT * FROM ListRadNal"
            ImenaTablica(1) = "ListRadNal"
            StrSQLP(2) = "SELECT * FROM RadniNalozi"
            ImenaTablica(2) = "RadniNalozi"
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(3) = "DokStavke"
            StrSQLP(4) = "SELECT * FROM Postava"
            ImenaTablica(4) = "Postava"
            StrSQLP(5) = "SELECT * FROM Dummy"
            ImenaTablica(5) = "Dummy"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM Normativ"
            ImenaTablicaListe(2) = "Normativ"


            ' Authent 1 uses Windows integrated security. Any other value puts LoginID and
            ' Password into both strings.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            ' The web service and the local DataAccess get the same query arrays, counts and
            ' connection strings. Their results are merged into the existing data sets.
            If PREKO_WEB_SERVISA = True Then
                Dim cred As NetworkCredential
                cred = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cred
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsRadniNalog.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsRadniNalog.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            'kreiranje view-ova
            RobaDV = New DataView
            ' Sorting by Sifra is required because DodajMaterijale looks up material codes with
            ' RobaDV.Find, which searches the sort key.
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)

            RobaDV3 = New DataView
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            ' Table3 lists only goods whose Normativ is 0.
            RobaDV3.RowFilter = "Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = CType(Me.BindingContext(RobaDV3), CurrencyManager)

            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = dsRadniNalog.Tables("ListRadNal")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            ListRadNalCM = CType(Me.BindingContext(ListRadNalDV), CurrencyManager)

            RadniNaloziDV = New DataView
            With RadniNaloziDV
                .Table = dsRadniNalog.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
                ' Only the lines of the current order are shown. For example, IDB 42 gives the
                ' filter "Idb= 42".
                .RowFilter = "Idb=" & Str(IDB)
            End With
            RadniNaloziCM = CType(Me.BindingContext(RadniNaloziDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(RadniNaloziDV, "", True)


            NormativDV = New DataView
            With NormativDV
                ' No filter is set here; DodajMaterijale filters this view by SifrNorm before
                ' reading it.
                .Table = dsListe.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            NormativCM = CType(Me.BindingContext(NormativDV), CurrencyManager)

            DokStavkeDV = New DataView

            With DokStavkeDV
                .Table = dsRadniNalog.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorted first by RbTK, then by RnNivSort.
                .Sort = "RbTK, RnNivSort"
            End With
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)


            UkBrojObrisanih = 0

            preslDodTekst = ""
            ' Must run after ListRadNalCM and ListRadNalDV exist and before the bindings, so the
            ' controls show the row Ucitaj selects.
            Ucitaj()


            'databindings
            txtDatum.DataBindings.Add(New Binding("Text", ListRadNalDV, "Datum"))
            lblIDB.DataBindings.Add(New Binding("Text", ListRadNalDV, "Idb"))
            txtSifraProizvoda.DataBindings.Add(New Binding("Text", ListRadNalDV, "SifraProizvoda"))
            txtNazivProizvoda.DataBindings.Add(New Binding("Text", ListRadNalDV, "NazivProizvoda"))
            txtBrojKomada.DataBindings.Add(New Binding("Text", ListRadNalDV, "Kolicina"))
            lblBrKomIzd.DataBindings.Add(New Binding("Text", ListRadNalDV, "BrKomIzd"))
            lblBrKomSkl.DataBindings.Add(New Binding("Text", ListRadNalDV, "BrKomSkl"))

            'ogranicenje vrednosti u kalendaru
            txtDatum.MinDate = New Date(godina, 1, 1)
            ' The calendar only accepts dates within the year held in godina.
            txtDatum.MaxDate = New Date(godina, 12, 31)

            IzrUk()

            MOZEDODAJ = True

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")

            ' The first shape is selected by default.
            ListBox1.SetSelected(0, True)

            PodesiVerzijuUProzoru()
            SrediDugmadImages(Me)
            Dim im As Bitmap = btnProizvod.Image
            im.MakeTransparent()
            im = btnBrojKomada.Image
            im.MakeTransparent()

            POC = False

            ' With permission level 3 the checkbox is shown but disabled.
            If STATDOZV = 3 Then    'USPOSTAVLJAMO MOGUNOST IZMENE KOLICINE KOMADA
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            UcitavanjeNeuspjelo = True
            ' Close is posted rather than called, so it runs after Load returns. FormClosing then
            ' sees UcitavanjeNeuspjelo and skips saving.
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try

    End Sub

    ''' <summary>
    ''' Selects the order IDB in ListRadNalDV and sets the close behaviour. An existing order reads
    ''' its date, status, Dok, BrKomIzd and DodTekst; a new one clears the partner and enables
    ''' Cancel.
    ''' </summary>
    Private Sub Ucitaj()
        Dim dok, ua As Object
        Dim Drv1 As DataRowView, Drv As DataRow
        If NOVIDOK = False Then
            ' A result of -1 means the order is missing. The sub exits before DUGME is set and
            ' before the grid column and lblRBRn are set.
            TekPozListRadNal = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListRadNalCM, ListRadNalDV)
            If TekPozListRadNal = -1 Then
                MsgBox("Nema tog radnog naloga.", MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If
            'setovi inicijalnih vrednosnih promenljivih
            DUGME = True

            btnOdustani.Enabled = False

            ListRadNalCM.Position = TekPozListRadNal


            Drv1 = CType(ListRadNalCM.Current, DataRowView)
            Drv = Drv1.Row

            'neophodno inicijalno punjenje parametara u jednom replikativnom redu podataka na klijentu

            PocetniDatum = Drv.Item("datum")
            ' A missing date falls back to today.
            If IsDBNull(PocetniDatum) = True Then PocetniDatum = DateValue(Now)
            If IsDBNull(Drv1.Item("Status")) = True Then
                chkZavrsen.Checked = False
            Else
                ' Only the value "x" marks the order as finished.
                If Drv1.Item("Status") = "x" Then
                    chkZavrsen.Checked = True
                Else
                    chkZavrsen.Checked = False
                End If
            End If
            dok = Drv.Item("Dok")
            TBrKomIzd = Drv.Item("BrKomIzd")
            If IsDBNull(Drv.Item("DodTekst")) = False Then
                preslDodTekst = Drv.Item("DodTekst")
            Else : preslDodTekst = ""
            End If

            chkOmogIzm.Visible = True
        Else
            ' New document: the row with this IDB is expected to exist already.
            TekPozListRadNal = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListRadNalCM, ListRadNalDV)
            Dim Drv2 As DataRowView = CType(ListRadNalCM.Current, DataRowView)
            Dim Drv5 As Object = Drv2.Row
            PocetniDatum = Drv5.Item("datum")

            If IsDBNull(PocetniDatum) = True Then PocetniDatum = DateValue(Now)
            ListRadNalCM.Position = TekPozListRadNal
            ImePartnera = ""
            IDPartnPartnera = -1
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
            preslDodTekst = ""
            chkOmogIzm.Visible = False
        End If
        ' Starts the lines grid in column 1.
        C1TrueDBGrid1.Col = 1
        TDatum = ""
        lblRBRn.Text = RedBrDok.ToString
    End Sub

    ''' <summary>
    ''' Commits pending edits, then writes the list tables Roba and Normativ, then the order tables
    ''' ListRadNal, RadniNalozi, Postava and Dummy; each group is written only when it has changes.
    ''' DokStavke is not written here. On an exception a message is shown and the remaining changes
    ''' stay unaccepted.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try

            ' Ends any open edit so HasChanges can see it.
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            ' snima u sladu sa izmenama, sve tabele u DS-u
            If dsListe.HasChanges Then

                If dsListe.HasChanges Then
                    Dim NNA As RensaVia.FenmeFen
                    Cursor.Current = Cursors.WaitCursor


                    NNA = New RensaVia.FenmeFen

                    If PREKO_WEB_SERVISA = True Then
                        Dim cred As NetworkCredential
                        cred = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        NNA.PreAuthenticate = True
                        NNA.Credentials = cred
                        NNA.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        NNA.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                        ' Over the web service, Roba is accepted before Normativ is sent. The
                        ' local path accepts everything once, after both updates.
                        dsListe.Tables("Roba").AcceptChanges()
                        NNA.UpdateDst(StrSQLListe(2), IMELISTMDB, "Normativ", dsListe, TConnStr3)
                    Else
                        DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                        DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Normativ", dsListe, TConnStr3)
                    End If
                    dsListe.AcceptChanges()
                End If
            End If

            ' Closes pending edits on the three tables before checking for changes.
            Me.BindingContext(dsRadniNalog.Tables("ListRadNal")).EndCurrentEdit()
            Me.BindingContext(dsRadniNalog.Tables("RadniNalozi")).EndCurrentEdit()
            Me.BindingContext(dsRadniNalog.Tables("Postava")).EndCurrentEdit()
            If dsRadniNalog.HasChanges Then
                Dim NNA As RensaVia.FenmeFen
                Cursor.Current = Cursors.WaitCursor


                NNA = New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim cred As NetworkCredential
                    cred = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    NNA.PreAuthenticate = True
                    NNA.Credentials = cred
                    NNA.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    NNA.UpdateDst(StrSQLP(1), IMEMDB, "ListRadNal", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("ListRadNal").AcceptChanges()
                    NNA.UpdateDst(StrSQLP(2), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("RadniNalozi").AcceptChanges()
                    NNA.UpdateDst(StrSQLP(4), IMEMDB, "Postava", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("Postava").AcceptChanges()
                    NNA.UpdateDst(StrSQLP(5), IMEMDB, "Dummy", dsRadniNalog, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "ListRadNal", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Postava", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "Dummy", dsRadniNalog, TConnStr2)
                End If
                ' Marks every row unchanged, so a later save does not send the same rows again.
                dsRadniNalog.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' FormClosing reads DUGME, so it is set before Close; False asks for confirmation instead of
    ''' saving.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' True makes FormClosing validate and save. If validation fails, the close is cancelled.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()

    End Sub

End Class
