Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Net
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridViewCellStyle
Imports System.Math
Imports Proizvodnja.Funkcije

Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the queries and connection strings, then loads both datasets through the web service or
    ''' DAcc. Next it creates the views and currency managers, calls Ucitaj and IzrUk, and binds the
    ''' header controls. Last it locks the form for an existing document. Ucitaj runs after the
    ''' views exist because it positions TrgKnjCM.
    ''' </summary>
    Private Sub frmPovratnicaNab_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase


            ' ObrisaneStavke is sized 901 by 4 (indexes 0 to 900 and 0 to 3). UkBrojObrisanih is
            ' reset to 0 further down.
            ReDim ObrisaneStavke(900, 3)

            ' Each StrSQLP index pairs with the ImenaTablica entry of the same index, and the
            ' first 7 pairs are loaded. Str puts a space before positive numbers, so SklBroj 12
            ' gives "WHERE BrSkl= 12". Entries 6 and 7 load Tip 1 rows of TrgKnj and DokStavke
            ' under the names TrgKnjPrim and DokStavkePrim.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"

            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"

            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"

            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"

            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(5) = "DokStavkeZpc"

            StrSQLP(6) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(1)
            ImenaTablica(6) = "TrgKnjPrim"

            StrSQLP(7) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(1)
            ImenaTablica(7) = "DokStavkePrim"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM ListPart"
            ImenaTablicaListe(2) = "ListPart"

            ' Authent 1 uses Windows integrated security; any other value puts LoginID and
            ' Password into the string. TConnStr2 and TConnStr3 differ only in the database:
            ' IMEMDB for the documents and IMELISTMDB for the lists.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches load the same tables, either through ws at IP_webservisa or locally
            ' through DAcc. Merge adds them into the datasets already on the form.
            If PREKO_WEB_SERVISA = True Then
                Dim nc As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsPovratnicaNab.Merge(ws.XMLDataSet(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))

            Else
                dsPovratnicaNab.Merge(DAcc.XMLDataSetLok(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If


            ' TrgKnjDV holds only Tip 8 headers, sorted by Red_br. DokStavkeDV holds only Tip 8
            ' items of this document. A row added without Tip 8 and Idb IDB would not appear in
            ' the grid.
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsPovratnicaNab.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" & Str(8)
            End With

            TrgKnjCM = Me.BindingContext(TrgKnjDV)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsPovratnicaNab.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = "Tip=" & Str(8) & " AND Idb=" & Str(IDB)
            End With

            DokStavkeCM = Me.BindingContext(DokStavkeDV)

            ' The grid is bound to DokStavkeDV, so grid rows share DokStavkeCM's positions, which
            ' C1TrueDBGrid1_ButtonClick and btnDodaj_Click use.
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim S As Object = DokStavkeDV.Count


            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With

            RobaCM = Me.BindingContext(RobaDV)

            ' RobaDV3 feeds the Table3 suggestion grid. It is limited to rows with RobUsl 1 and
            ' Normativ 0.
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            RobaDV3.RowFilter = "RobUsl=1 AND Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = Me.BindingContext(RobaDV3)


            ListPartDV = New DataView
            With ListPartDV
                .Table = dsListe.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only partners of Tip 2 or 3 are listed, ordered by name.
                .RowFilter = "Tip In (2,3)"
                .Sort = "Ime_partnera"
            End With

            ListPartCM = Me.BindingContext(ListPartDV)

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsPovratnicaNab.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With

            DokStavkeZpcCM = Me.BindingContext(DokStavkeZpcDV)

            'Pocetak tabela iz prijemnog obrasca 

            TrgKnjPrimDV = New DataView
            With TrgKnjPrimDV
                .Table = dsPovratnicaNab.Tables("TrgKnjPrim")
            End With

            TrgKnjPrimCM = Me.BindingContext(TrgKnjPrimDV)

            Dim S1 As Object = TrgKnjPrimDV.Count


            DokStavkePrimDV = New DataView
            With DokStavkePrimDV
                .Table = dsPovratnicaNab.Tables("DokStavkePrim")
            End With

            DokStavkePrimCM = Me.BindingContext(DokStavkePrimDV)

            'Kraj tabela iz prijemnog obrasca

            UkBrojObrisanih = 0

            ' IzrUk runs after Ucitaj, so it sees the rows Ucitaj may copy from the receipt. The
            ' header bindings are added after TrgKnjCM has been positioned on this document's
            ' header.
            Call Ucitaj()
            IzrUk()
            txtDatum.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Datum"))
            txtDokument.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Dokument"))
            txtDobavljac.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "NazivPartnera"))
            lblIDPartn.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "IDPartn"))
            lblIDB.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Idb"))
            lblIdbVezni.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "VezniIdb"))

            ' The date picker only allows dates within the year GODINA.
            txtDatum.MinDate = New Date(GODINA, 1, 1)
            txtDatum.MaxDate = New Date(GODINA, 12, 31)

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            SrediDugmadImages(Me)

            Dim bmpDod As Bitmap
            bmpDod = btnDobavljac.Image
            bmpDod.MakeTransparent()
            ' An existing document opens with the grid, buttons and header fields disabled.
            ' STATDOZV 3 additionally shows chkOmogIzm as disabled.
            If NOVIDOK = False Then
                chkOmogIzm.Visible = True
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

            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If

        Catch ex As Exception
            ' A load failure shows the message and closes the form.
            MessageBox.Show(ex.Message)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Positions TrgKnjCM on the header of document IDB. For an existing document, it reads the
    ''' partner, RbTK and date into globals and applies the edit lock. For a new one, it starts with
    ''' no partner (-1). When VEZANAPOVRATNICA is set, it copies the receipt IDBPrimke's partner and
    ''' items into this document.
    ''' </summary>
    Private Sub Ucitaj()

        If NOVIDOK = False Then

            ' _findRowJedanPoJedan0 gives the position in TrgKnjDV of the row with Idb equal to
            ' IDB. Current is read from that position.
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            DUGME = True
            btnOdustani.Enabled = False
            TrgKnjCM.Position = TekPozTrgKnj
            Dim RowV As DataRowView
            Dim RedTK As DataRow
            RowV = TrgKnjCM.Current
            RedTK = RowV.Row

            ImePartnera = RedTK("NazivPartnera")
            IDPartnPartnera = RedTK("IDPartn")
            RbTK = RedTK("RbTK")

            PocetniDatum = RedTK("datum")
            ' A missing date falls back to today; DateValue drops the time part.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)

            ' Same lock rule as in C1TrueDBGrid1_ButtonClick: only a document that is not the last
            ' one and has TZabrIzmjene set is locked.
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
            ' A VezniIdb above 0 shows the linked document's label.
            If Not IsDBNull(RedTK("VezniIdb")) Then
                If RedTK("VezniIdb") > 0 Then
                    lblIdbVezni.Visible = True
                    Label3.Visible = True
                End If
            End If
            C1TrueDBGrid1.TabIndex = 0

        Else

            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj

            Dim RowV As DataRowView
            Dim RedTK As Object
            RowV = TrgKnjCM.Current
            RedTK = RowV.Row

            PocetniDatum = RedTK.Item("datum")

            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)
            ImePartnera = ""
            IDPartnPartnera = -1

            If VEZANAPOVRATNICA = True Then  'VEZANAPOVRATNICA
                Dim PosTrgKnjPrim As Object = _findRowJedanPoJedan0(IDBPrimke.ToString, "Idb", TrgKnjPrimCM, TrgKnjPrimDV)
                Dim RowV0 As DataRowView
                Dim RedTKPrim As DataRow
                Dim DDrv As DataRowView
                Dim ItemRow2 As DataRow

                RowV0 = TrgKnjCM.Current
                RedTKPrim = RowV0.Row

                ' Moves TrgKnjPrimCM to the receipt header. Its partner is copied into this
                ' document's header, and EndEdit commits the change so the bound text boxes show
                ' it.
                TrgKnjPrimCM.Position = PosTrgKnjPrim  'prebaci u novu poziciju
                'Red u knjizi transakcija pocetne pozicije dopuni sa partnerom sa nove pozicije
                'Radi se o TrgKnjRecord!!!
                Dim RedTKPocetni As DataRowView
                Dim RedTKNovi As DataRowView
                RedTKPocetni = TrgKnjCM.Current
                RedTKNovi = TrgKnjPrimCM.Current
                RedTKPocetni.Item("NazivPartnera") = RedTKNovi.Item("NazivPartnera") ' partner iz doc.primke
                RedTKPocetni.Item("IDPartn") = RedTKNovi.Item("IDPartn")
                RedTKPocetni.EndEdit()

                ' Only the receipt's items are read. Each becomes a new DokStavke row with Tip 8
                ' and Idb IDB.
                DokStavkePrimDV.RowFilter = "Idb=" & Str(IDBPrimke)
                For Each DDrv In DokStavkePrimDV
                    ItemRow2 = DDrv.Row
                    ' Ids is built as "8" & IDB & (Count+1). Each added row matches DokStavkeDV's
                    ' filter, so Count grows: for IDB 57 with no items, the rows get "8571",
                    ' "8572" and so on.
                    Dim Count2 As Object = DokStavkeDV.Count + 1
                    Dim Br As Integer = 8
                    Dim Ids1 As Object = Br.ToString & IDB.ToString & Count2.ToString
                    Dim Jed_mj2 As Object = 1
                    Dim RedP2 As DataRow
                    RedP2 = dsPovratnicaNab.Tables("DokStavke").NewRow
                    ' Defaults are set first, then replaced by the receipt's values. Izlaz takes
                    ' the receipt quantity and Ulaz is set to 0.
                    RedP2.Item("Sifra") = ""
                    RedP2.Item("Tip") = 8
                    RedP2.Item("Idb") = IDB
                    RedP2.Item("Ids") = Ids1
                    RedP2.Item("BrSkl") = SklBroj
                    'Novi popravak 12.02.2016    (
                    RedP2.Item("Naziv") = " "
                    RedP2.Item("Red_br") = RedBrDok
                    RedP2.Item("Mjera") = 1
                    RedP2.Item("Kolicina") = 0
                    RedP2.Item("Jed_cj") = 0
                    RedP2.Item("NC") = 0
                    RedP2.Item("RabatPost") = 0
                    RedP2.Item("Jed_cjVal") = 0
                    RedP2.Item("Vrednost") = 0
                    RedP2.Item("VrednostVal") = 0
                    RedP2.Item("ZavTrPost") = 0
                    RedP2.Item("ZavTrIzn") = 0
                    RedP2.Item("MarzaPost") = 0
                    RedP2.Item("MarzaIzn") = 0

                    RedP2.Item("Sifra") = ItemRow2("Sifra")
                    'osnovni podaci u slučaju povratnice
                    RedP2.Item("Naziv") = ItemRow2("Naziv")
                    RedP2.Item("Jed_mj") = ItemRow2("Jed_mj")
                    RedP2.Item("Mjera") = ItemRow2("Mjera")
                    RedP2.Item("Artikl") = ItemRow2("Artikl")
                    RedP2.Item("Spec") = ItemRow2("Spec")
                    RedP2.Item("PC") = ItemRow2("PC")
                    RedP2.Item("PocPC") = ItemRow2("PC")
                    RedP2.Item("PocStanje") = ItemRow2("PocStanje")
                    RedP2.Item("StopaPDV") = ItemRow2("StopaPDV")
                    'Kraj Novi popravak 12.02.2016    )

                    RedP2.Item("Kolicina") = ItemRow2("Kolicina")
                    RedP2.Item("DugujeN") = ItemRow2("DugujeN")
                    RedP2.Item("DugujeP") = ItemRow2("DugujeP")
                    RedP2.Item("PotrazujeN") = ItemRow2("PotrazujeN")
                    RedP2.Item("PotrazujeP") = ItemRow2("PotrazujeP")
                    RedP2.Item("PDV") = ItemRow2("PDV")
                    RedP2.Item("PVSaPDV") = ItemRow2("PVSaPDV")
                    RedP2.Item("Vrednost") = ItemRow2("Vrednost")
                    RedP2.Item("NV") = ItemRow2("NV")
                    RedP2.Item("NC") = ItemRow2("NC")
                    RedP2.Item("PC") = ItemRow2("PC")
                    RedP2.Item("PV") = ItemRow2("PV")
                    RedP2.Item("Jed_cj") = ItemRow2("Jed_cj")
                    RedP2.Item("Izlaz") = DDrv("Kolicina")
                    RedP2.Item("Ulaz") = 0
                    dsPovratnicaNab.Tables("DokStavke").Rows.Add(RedP2)
                    RedP2.EndEdit()
                    Jed_mj2 = Jed_mj2 + 1
                Next

                ' RedTK is this document's header. When its VezniIdb is above 0, the label shows
                ' IDBPrimke.
                If Not IsDBNull(RedTK.Item("VezniIdb")) Then
                    If RedTK.Item("VezniIdb") > 0 Then
                        lblIdbVezni.Visible = True
                        Label3.Visible = True
                        lblIdbVezni.Text = IDBPrimke
                    End If
                End If
            End If


            ' For a new document, ZADNJIDOK True lifts the edit lock checks, DUGME is cleared and
            ' cancel is enabled.
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
        End If

        ' RedBrDok is the same number written into Red_br of every new item row.
        lblRB.Text = RedBrDok.ToString
    End Sub

End Class
