' Loads one work order and its lists into the form, and controls what happens when the form
' closes. Load builds paired query/table-name arrays: six for the order database and two for the
' list database. It fills dsRadniNalog and dsListe through either the web service or the local
' data access layer, then wraps the tables in sorted or filtered DataViews with their binding
' managers. It then calls Ucitaj and binds the header controls. The UcitavanjeNeuspjelo flag links
' the two handlers: a failed load closes the form, and Closing then skips validation and saving.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Imports Proizvodnja.Procedure
Imports Proizvodnja.Funkcije
Imports Proizvodnja.Instrukcije
Imports Proizvodnja.FunkcijeUI
Imports Proizvodnja.UseDetect
Imports DataAccessLayer

Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so this class can handle its events; it is created in Load and used only
    ''' for the local fetch path.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Set True only in Load's Catch block, just before Close is called, so Closing can see that
    ''' the views and bindings may be incomplete.
    ''' </summary>
    Private UcitavanjeNeuspjelo As Boolean = False

    Private Sub frmRadniNalogVise_FormClosing(ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A form whose load failed closes without checks or saving; a new order is given up.
            If UcitavanjeNeuspjelo Then
                If NOVIDOK Then PONISTI = True
                Exit Sub
            End If
            ' With DUGME True, a positive result from Kontrola cancels the close; a KONTR value of
            ' 2 also moves focus to the date. Otherwise SpremiListRadNal runs before
            ' SpremiDataSet, and the list position is restored to TekPozListRadNal.
            If DUGME = True Then
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                Else
                    SpremiListRadNal()
                    SpremiDataSet()
                    ListRadNalCM.Position = TekPozListRadNal
                    PONISTI = False
                End If
            End If
            ' This test is separate from the one above, but it only runs when DUGME is False.
            ' Answering No keeps the form open, and Yes sets PONISTI.
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od novog radnog naloga?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                Else
                    PONISTI = True
                End If
            End If
        Catch ex As Exception
            ' Any exception during checks or saving keeps the form open and shows only the
            ' message.
            e.Cancel = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmRadniNalogVise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' POC stays True for the whole load and is cleared only after every view, binding and
            ' button image is set up.
            POC = True
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase   'Root path
            ' ReDim allocates a fresh 901 by 4 array (indices 0 to 900 and 0 to 3) and drops
            ' earlier contents; UkBrojObrisanih is zeroed further down.
            ReDim Dekl.ObrisaneStavke(900, 3)

            ' Index i of StrSQLP pairs with index i of ImenaTablica, and the count 6 passed to the
            ' fetch must match. Three queries filter by IDB and DokStavke filters by SklBroj.
            StrSQLP(1) = "SELECT * FROM ListRadNal"
            ImenaTablica(1) = "ListRadNal"

            StrSQLP(2) = "SELECT * FROM RadniNalozi WHERE Idb=" & Str(IDB)
            ImenaTablica(2) = "RadniNalozi"

            StrSQLP(3) = "SELECT * FROM RadNalProizv WHERE Idb=" & Str(IDB)
            ImenaTablica(3) = "RadNalProizv"

            StrSQLP(4) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(4) = "DokStavke"

            StrSQLP(5) = "SELECT * FROM Postava"
            ImenaTablica(5) = "Postava"

            StrSQLP(6) = "SELECT * FROM Dummy"
            ImenaTablica(6) = "Dummy"


            ' These two queries run against IMELISTMDB, a different database from the order
            ' tables, and fill dsListe.
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM Normativ"
            ImenaTablicaListe(2) = "Normativ"


            ' An Authent value of 1 selects integrated Windows security; any other value builds
            ' the connection string from LoginID and Password.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches pass the same arguments: count, query array, name array, database name
            ' and connection string. Merging the returned DataSet makes each table reachable by
            ' the names set above.
            If PREKO_WEB_SERVISA = True Then
                Dim Cred As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Cred
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsRadniNalog.Merge(ws.XMLDataSet(6, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsRadniNalog.Merge(DAcc.XMLDataSetLok(6, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If


            ' Three views share the Roba table, all sorted by Sifra. RobaDV is unfiltered, RobaDV3
            ' keeps Normativ=0 rows for Table3, and RobaDV4 keeps rows with RobUsl=1 and
            ' Normativ=1. An edit through one view shows in the others.
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = BindingContext(RobaDV)

            RobaDV3 = New DataView
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            RobaDV3.RowFilter = "Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = BindingContext(RobaDV3)

            RobaDV4 = New DataView
            RobaDV4.Table = dsListe.Tables("Roba")
            RobaDV4.Sort = "Sifra"
            RobaDV4.RowFilter = "RobUsl=1 AND Normativ=1"
            RobaCM4 = BindingContext(RobaDV4)

            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = dsRadniNalog.Tables("ListRadNal")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            ListRadNalCM = BindingContext(ListRadNalDV)

            RadniNaloziDV = New DataView
            With RadniNaloziDV
                .Table = dsRadniNalog.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Str gives a leading space for positive numbers, so Str(15) yields "Idb= 15".
                ' Both the SQL and this filter accept that form.
                .RowFilter = "Idb=" & Str(IDB)
            End With
            RadniNaloziCM = BindingContext(RadniNaloziDV)
            C1TrueDBGrid1.SetDataBinding(RadniNaloziDV, "", True)

            RadNalProizvDV = New DataView
            With RadNalProizvDV
                .Table = dsRadniNalog.Tables("RadNalProizv")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
                .RowFilter = "Idb=" & Str(IDB)
            End With
            RadNalProizvCM = BindingContext(RadNalProizvDV)
            C1TrueDBGrid2.SetDataBinding(RadNalProizvDV, "", True)

            NormativDV = New DataView
            With NormativDV
                .Table = dsListe.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            NormativCM = BindingContext(NormativDV)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsRadniNalog.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Rows are ordered by RbTK first, then by RnNivSort within equal RbTK values.
                .Sort = "RbTK, RnNivSort"
            End With
            DokStavkeCM = BindingContext(DokStavkeDV)

            ' Reset before Ucitaj so it starts from an empty deletion count and an empty text.
            UkBrojObrisanih = 0
            preslDodTekst = ""
            Ucitaj()

            ' These bindings are added after Ucitaj and all target ListRadNalDV, so the text boxes
            ' and labels follow ListRadNalCM's position.
            txtDatum.DataBindings.Add(New Binding("Text", ListRadNalDV, "Datum"))
            lblIDB.DataBindings.Add(New Binding("Text", ListRadNalDV, "Idb"))
            txtSifraProizvoda.DataBindings.Add(New Binding("Text", ListRadNalDV, "SifraProizvoda"))
            txtNazivProizvoda.DataBindings.Add(New Binding("Text", ListRadNalDV, "NazivProizvoda"))
            txtBrojKomada.DataBindings.Add(New Binding("Text", ListRadNalDV, "Kolicina"))
            lblBrKomIzd.DataBindings.Add(New Binding("Text", ListRadNalDV, "BrKomIzd"))
            lblBrKomSkl.DataBindings.Add(New Binding("Text", ListRadNalDV, "BrKomSkl"))
            txtOpis.DataBindings.Add(New Binding("Text", ListRadNalDV, "Opis"))

            ' Limits the date picker to 1 January through 31 December of year GODINA.
            txtDatum.MinDate = New Date(GODINA, 1, 1)
            txtDatum.MaxDate = New Date(GODINA, 12, 31)

            Call DodajProizvodUStariD()
            Call IzrUk()


            ' MOZEDODAJ becomes True only once the data, bindings and totals are in place.
            MOZEDODAJ = True

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ' Selects the first of the three entries just added.
            ListBox1.SetSelected(0, True)

            PodesiVerzijuUProzoru()

            SrediDugmadImages(Me)
            ' The image reference is reused, so both button images are changed in place rather
            ' than copied.
            Dim img As Bitmap = btnProizvod.Image
            img.MakeTransparent()
            img = btnBrojKomada.Image
            img.MakeTransparent()
            POC = False
            ' For a STATDOZV of 3, chkOmogIzm is shown but left disabled.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Setting the flag before Close matters, because Close raises FormClosing at once and
            ' that handler reads the flag.
            UcitavanjeNeuspjelo = True
            Me.Close()
        End Try
    End Sub

End Class
