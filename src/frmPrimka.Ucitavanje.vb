Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Loads the document header and lines and the article and partner lists into two datasets,
    ''' builds the views and currency managers that the grid and the line handlers rely on, then
    ''' calls Ucitaj and greys out an existing document. Any exception shows its message and closes
    ''' the form.
    ''' </summary>
    Private Sub frmPrimka_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try

            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' ReDim discards earlier contents, so each load starts with an empty array with
            ' indices 0 to 900 by 0 to 3. The matching counter is reset further down.
            ReDim ObrisaneStavke(900, 3)

            'TrgKnj
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ' The query arrays start at index 1. Each SQL text is paired by index with the table
            ' name it is loaded into, and the counts passed to the loader (5 for the document, 2
            ' for the lists) must match the filled entries.
            ImenaTablica(1) = "TrgKnj"
            ' DokStavke
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            ' Postava
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            'Dummy  
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            ' DokStavkeZpc
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ' The same DokStavke rows, limited to Tip 3, are loaded as a separate table so they
            ' stay apart from the Tip 1 lines the grid edits.
            ImenaTablica(5) = "DokStavkeZpc"


            ' Roba
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            'ListPart 
            StrSQLListe(2) = "SELECT * FROM ListPart"
            ImenaTablicaListe(2) = "ListPart"
            ' Authent 1 selects integrated security. Any other value puts the login and password
            ' into the string. Two strings are built because the document tables and the list
            ' tables come from different databases.
            If Authent = 1 Then

                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            DAcc = New DataAccess


            ' Both branches fill the same two datasets with the same arguments. The web branch
            ' sets the credentials before either call.
            If PREKO_WEB_SERVISA = True Then
                Dim objCred As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = objCred

                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsPrimka.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsPrimka.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            ' ======================================
            ' ------------------ TrgKnj DataView
            TrgKnjDV = New DataView
            ' Only Tip 1 header records are shown, ordered by RbTK. Ucitaj moves this manager onto
            ' the document's Idb, and the text boxes bound later follow that position.
            With TrgKnjDV
                .Table = dsPrimka.Tables("TrgKnj")
                .Sort = "RbTK"
                .RowFilter = "Tip=" & Str(1)
            End With
            TrgKnjCM = CType(Me.BindingContext(TrgKnjDV), CurrencyManager)
            ' ------------------  DokStavke  DataView i CurrencyManager
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsPrimka.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The grid shows only Tip 1 lines of this document. DodajPrazanRed writes Tip 1
                ' and Idb = IDB, so new lines pass this filter. No sort is set here, so view order
                ' follows table order, which the add handlers depend on.
                .RowFilter = "Tip=" & Str(1) & " AND Idb=" & Str(IDB)
            End With
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)
            ' The grid binds to the same view that DokStavkeCM was taken from, so both share one
            ' position. The add and delete handlers read that position as the current line.
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim POZ2 = DokStavkeDV.Count

            ' ------------------ ListPart DataView
            ListPartDV = New DataView
            With Me.ListPartDV
                .Table = Me.dsListe.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only partners of Tip 2 or 3 are listed, sorted by name.
                .RowFilter = "Tip In (2,3)"
                .Sort = "Ime_partnera"
            End With
            ListPartCM = CType(Me.BindingContext(ListPartDV), CurrencyManager)

            ' =================================================

            ' ------------------  DokStavkeZpc  DataView i CurrencyManager
            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsPrimka.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(Me.BindingContext(DokStavkeZpcDV), CurrencyManager)
            Dim POZ6 = DokStavkeZpcDV.Count
            ' ------------------ Roba DataView
            RobaDV = New DataView
            With Me.RobaDV
                .Table = Me.dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)
            ' RobaDV3 feeds the lookup list Table3, which the grid key handlers scroll through
            ' RobaCM3. It holds only rows with RobUsl 1 and Normativ 0, sorted by Sifra.
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            RobaDV3.RowFilter = "RobUsl=1 AND Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = CType(Me.BindingContext(RobaDV3), CurrencyManager)

            ' The count is reset before Ucitaj, so deletions are counted from zero for this
            ' document.
            UkBrojObrisanih = 0
            Ucitaj()

            ' These bindings are added after Ucitaj has positioned TrgKnjCM. They share its
            ' currency manager, so they show the document's own header.
            txtDatum.DataBindings.Add(New Binding("Text", Me.TrgKnjDV, "Datum"))
            txtDokument.DataBindings.Add(New Binding("Text", Me.TrgKnjDV, "Dokument"))
            txtDobavljac.DataBindings.Add(New Binding("Text", Me.TrgKnjDV, "NazivPartnera"))
            lblIDPartn.DataBindings.Add(New Binding("Text", Me.TrgKnjDV, "IDPartn"))
            lblIDB.DataBindings.Add(New Binding("Text", Me.TrgKnjDV, "Idb"))
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            Funkcije.SrediDugmadImages(Me)

            Dim bitmap1 As Bitmap
            bitmap1 = CType(Me.btnDobavljac.Image, Bitmap)

            bitmap1.MakeTransparent()
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NV").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = False
            ' The date is limited to the working year GODINA, from 1 January to 31 December.
            txtDatum.MinDate = New Date(GODINA, 1, 1)
            txtDatum.MaxDate = New Date(GODINA, 12, 31)
            ' For an existing document, the grid split and the header fields are greyed and
            ' disabled, and chkOmogIzm is shown. RowColChange then uses the highlight marquee
            ' because the split is locked.
            If NOVIDOK = False Then
                chkOmogIzm.Visible = True
                ' Zabrana izmene postojeceg dokumenta
                C1TrueDBGrid1.Splits(0, 0).Locked = True
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
                txtDobavljac.BackColor = Color.Gainsboro

                txtDobavljac.Enabled = False
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                btnBrisiretke.Enabled = False

                btnDobavljac.Enabled = False
                txtDatum.Enabled = False
                txtDokument.BackColor = Color.Gainsboro

                txtDokument.Enabled = False
            Else
                chkOmogIzm.Visible = False
            End If
            IzrUk()
            ' On a storno document the checkbox is shown but disabled. The add handlers also
            ' refuse new lines in this state.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If
            Funkcije.Prevedi(Me, 0, JEZIK)


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.Close()

        End Try

    End Sub


    ''' <summary>
    ''' Moves the header manager to the record whose Idb equals IDB and copies its partner, ZPC
    ''' link, RbTK and date into form state. It then sets DUGME and the cancel button according to
    ''' whether the document is existing or new.
    ''' </summary>
    Private Sub Ucitaj()

        If NOVIDOK = False Then
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            DUGME = True
            btnOdustani.Enabled = False
            ' The found position is applied before Current is read, so RowTK below is this
            ' document's header.
            TrgKnjCM.Position = TekPozTrgKnj
            Dim RowTK As DataRow
            Dim view1 As DataRowView
            view1 = CType(TrgKnjCM.Current, DataRowView)
            RowTK = view1.Row()

            'Prenos Naziva Partnera
            ImePartnera = RowTK.Item("NazivPartnera")
            IDPartnPartnera = RowTK.Item("IDPartn")
            TekIDBZPC = RowTK.Item("IdbZPC")
            RbTK = RowTK.Item("RbTK")

            PocetniDatum = RowTK.Item("datum")

            ' A header without a date starts from today's date.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)
            ' An existing document that is not the last one and has TZabrIzmjene set is fully
            ' locked. This also turns off grid add-new and the cancel button.
            If ZADNJIDOK = False Then
                If TZabrIzmjene = True Then
                    txtDatum.Enabled = False
                    txtDokument.Enabled = False
                    C1TrueDBGrid1.Splits(0, 0).Locked = True
                    C1TrueDBGrid1.AllowAddNew = False
                    btnDodaj.Enabled = False
                    btnBrisi.Enabled = False
                    btnOdustani.Enabled = False
                    btnBrisiretke.Enabled = False
                    txtDobavljac.Enabled = False
                    btnDobavljac.Enabled = False

                End If
            End If

            C1TrueDBGrid1.TabIndex = 0
        Else
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            Dim RowTK
            Dim view1 As DataRowView
            view1 = CType(TrgKnjCM.Current, DataRowView)
            RowTK = view1.Row()
            PocetniDatum = RowTK.Item("datum")
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)


            TrgKnjCM.Position = TekPozTrgKnj
            ' A new document starts with no partner: the name is empty, the partner id is -1 and
            ' the ZPC link is 0.
            ImePartnera = ""
            IDPartnPartnera = -1
            TekIDBZPC = 0
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
        End If
        ' The label shows RedBrDok as text.
        lblRB.Text = RedBrDok.ToString

    End Sub



End Class
