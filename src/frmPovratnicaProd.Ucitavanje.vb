Imports BHBut
Imports System.Web.Services.Protocols
Imports System
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports System.Data.SqlClient


Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

    Private Sub frmPovratnicaProd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' ObrisaneStavke is resized to 901 by 4 slots, starting at index 0. btnBrisi logs
            ' deletions from index 1 upward, with Idb in slot 1 and Sifra in slot 2, so entries 1
            ' to 900 are usable.
            ReDim ObrisaneStavke(900, 3)

            ' Each StrSQLP index pairs with the ImenaTablica entry of the same index. Str puts a
            ' leading space before a non-negative number, so warehouse 3 gives "WHERE BrSkl= 3",
            ' which is still valid SQL. SpremiDataSet later writes back indexes 1 to 4, 6 and 7,
            ' but never 5.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            ' DokStavkeZpc holds the same DokStavke rows filtered to Tip 3. It is loaded into its
            ' own table and is never written back.
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(5) = "DokStavkeZpc"
            ' The Tip 23 header and lines become TrgKnjOtpr and DokStavkeOtpr. Ucitaj copies from
            ' them when the return is linked to a delivery.
            StrSQLP(6) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(23)
            ImenaTablica(6) = "TrgKnjOtpr"
            StrSQLP(7) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(23)
            ImenaTablica(7) = "DokStavkeOtpr"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM ListPart"
            ImenaTablicaListe(2) = "ListPart"

            ' Authent 1 uses Windows integrated security; any other value uses the SQL login.
            ' TConnStr2 reaches the document database and TConnStr3 the catalogue database, both
            ' on the same server.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            ' Both branches fill the datasets with the same arrays. The first argument is how many
            ' entries to read, 7 for documents and 2 for the catalogue, matching the filled
            ' indexes above.
            If PREKO_WEB_SERVISA = True Then

                Dim ZahtjevSaWS As System.Net.NetworkCredential = New System.Net.NetworkCredential(CStr(CrdntKorisnIme), CStr(CrdntLozinka))
                ws.PreAuthenticate = True
                ws.Credentials = ZahtjevSaWS
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsPovratnicaProd.Merge(ws.XMLDataSet(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsPovratnicaProd.Merge(DAcc.XMLDataSetLok(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If


            ' Only Tip 6 headers appear, sorted by RbTK. Ucitaj moves TrgKnjCM within this view,
            ' and the header text boxes bound below follow that position.
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsPovratnicaProd.Tables("TrgKnj")
                .Sort = "RbTK"
                .RowFilter = "Tip=" & Str(6)
            End With
            TrgKnjCM = CType(Me.BindingContext(TrgKnjDV), CurrencyManager)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsPovratnicaProd.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The grid shows only Tip 6 lines of the current IDB. Rows added with Tip 6 and
                ' Idb = IDB appear in it at once and raise DokStavkeDV.Count, which the Ids
                ' numbering relies on.
                .RowFilter = "Tip=" & Str(6) & " AND Idb=" & Str(IDB)
            End With
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim Brojac As Object = DokStavkeDV.Count

            ' RobaDV has no filter, so the ALL copy in ButtonClick sees every catalogue row marked
            ' in Oznaka.
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)

            ' RobaDV3 limits the live search to rows with RobUsl=1 and Normativ=0. Its sort starts
            ' on Sifra and is switched by the grid's Change handler.
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            RobaDV3.RowFilter = "RobUsl=1 AND Normativ=0" 'odredjuje nad kojom robom radimo promjene
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = CType(Me.BindingContext(RobaDV3), CurrencyManager)

            ListPartDV = New DataView
            With ListPartDV
                .Table = dsListe.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The partner view keeps only Tip 1 and 3 partners, sorted by name.
                .RowFilter = "Tip In (1,3)"
                .Sort = "Ime_partnera"
            End With
            ListPartCM = CType(Me.BindingContext(ListPartDV), CurrencyManager)

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsPovratnicaProd.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(Me.BindingContext(DokStavkeZpcDV), CurrencyManager)
            Dim BrojacZpc As Object = DokStavkeZpcDV.Count

            ' Resetting the counter makes the first logged deletion land at index 1.
            UkBrojObrisanih = 0

            TrgKnjOtprDV = New DataView
            With TrgKnjOtprDV
                .Table = dsPovratnicaProd.Tables("TrgKnjOtpr")
            End With
            TrgKnjOtprCM = CType(Me.BindingContext(TrgKnjOtprDV), CurrencyManager)
            Dim BrojOtprRedaka As Object = TrgKnjOtprDV.Count

            DokStavkeOtprDV = New DataView
            With DokStavkeOtprDV
                .Table = dsPovratnicaProd.Tables("DokStavkeOtpr")
            End With
            DokStavkeOtprCM = CType(Me.BindingContext(DokStavkeOtprDV), CurrencyManager)

            ' Ucitaj must run after the views and currency managers exist, since it positions
            ' TrgKnjCM and may add DokStavke rows. It also runs before the header bindings are
            ' added.
            Ucitaj()

            txtDatum.DataBindings.Add(New Binding("Text", TrgKnjDV, "Datum"))
            txtDokument.DataBindings.Add(New Binding("Text", TrgKnjDV, "Dokument"))
            txtDobavljac.DataBindings.Add(New Binding("Text", TrgKnjDV, "NazivPartnera"))
            lblIDPartn.DataBindings.Add(New Binding("Text", TrgKnjDV, "IDPartn"))
            lblIDB.DataBindings.Add(New Binding("Text", TrgKnjDV, "Idb"))
            lblIdbVezni.DataBindings.Add(New Binding("Text", TrgKnjDV, "VezniIdb"))


            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            Call SrediDugmadImages(Me)

            ' Called without an argument, MakeTransparent takes the bitmap's lower-left pixel
            ' colour as the transparent colour.
            Dim tempImage As Bitmap = btnDobavljac.Image
            tempImage.MakeTransparent()

            ' Dates are limited to the working year, for example 1 January to 31 December of
            ' ZDekl.Godina.
            txtDatum.MinDate = New DateTime(ZDekl.Godina, 1, 1)
            txtDatum.MaxDate = New DateTime(ZDekl.Godina, 12, 31)

            ' An existing document opens with the grid locked and the editing controls disabled
            ' and greyed. chkOmogIzm is shown only in this case.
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


            ' Totals are computed after Ucitaj, so lines copied from a delivery are included.
            IzrUk()

            ' STATDOZV 3 shows chkOmogIzm but disables it; btnDodaj also exits at once for this
            ' status.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If
        Catch ex As Exception
            ' Any failure during loading shows the message and closes the form.
            MessageBox.Show(ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Positions TrgKnjCM on the header whose Idb equals IDB and copies its values into shared
    ''' variables. An existing document only gets locking; a new one may first receive copied
    ''' delivery lines.
    ''' </summary>
    Private Sub Ucitaj()

        If NOVIDOK = False Then
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            ' DUGME is set as if OK was pressed, and cancelling is disabled for an existing
            ' document.
            DUGME = True
            btnOdustani.Enabled = False
            TrgKnjCM.Position = TekPozTrgKnj
            Dim drv As DataRowView = TrgKnjCM.Current
            Dim drow As DataRow = drv.Row
            ' ImePartnera and IDPartnPartnera are the same variables btnDobavljac fills from the
            ' partner dialog.
            ImePartnera = drow("NazivPartnera")
            IDPartnPartnera = drow("IDPartn")
            TekIDBZPC = drow("IdbZPC")

            RbTK = drow("RbTK")
            PocetniDatum = drow("datum")
            ' A DBNull date falls back to today's date.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)

            ' A document that is not the last one, with changes forbidden, gets every edit path
            ' disabled. ButtonClick repeats this same test.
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
            ' A new document starts with no partner: an empty name, ID -1 and TekIDBZPC 0.
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            Dim drv As DataRowView = TrgKnjCM.Current
            Dim drow As Object = drv.Row
            PocetniDatum = drow.Item("datum")
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)
            ImePartnera = ""
            IDPartnPartnera = -1
            TekIDBZPC = 0
            If VEZANAPOVRATNICA = True Then
                ' ZahtjevID is the position of the delivery header whose Idb equals IDBOtpremnice
                ' within TrgKnjOtprDV.
                Dim ZahtjevID As Object = _findRowJedanPoJedan0(IDBOtpremnice.ToString, "Idb", TrgKnjOtprCM, TrgKnjOtprDV)

                Dim drv1 As DataRowView = TrgKnjCM.Current
                Dim drow1 As DataRow = drv1.Row

                TrgKnjOtprCM.Position = ZahtjevID
                ' drowZahtjevDV is the new return's own header, and it takes the partner from the
                ' delivery header.
                Dim drowZahtjevDV As DataRowView = TrgKnjCM.Current
                Dim drowZahtjevCM As DataRowView = TrgKnjOtprCM.Current

                drowZahtjevDV("NazivPartnera") = drowZahtjevCM("NazivPartnera")
                drowZahtjevDV("IDPartn") = drowZahtjevCM("IDPartn")
                drowZahtjevDV.EndEdit()

                ' Only the lines of the chosen delivery are walked.
                DokStavkeOtprDV.RowFilter = "Idb=" & Str(IDBOtpremnice)
                Dim AAdv As DataRowView
                Dim ADrow As DataRow
                For Each AAdv In DokStavkeOtprDV
                    ADrow = AAdv.Row

                    ' The Ids is "6" followed by IDB and the line count plus one. For example, IDB
                    ' 25 with no lines gives "6251"; the added row joins DokStavkeDV, so the next
                    ' line gets "6252".
                    Dim BrojStavki As Object = DokStavkeDV.Count + 1
                    Dim NoviIDS As Object = "6" & IDB.ToString & BrojStavki.ToString

                    Dim redbr As Object = 1

                    Dim DRowNovi As DataRow
                    DRowNovi = dsPovratnicaProd.Tables("DokStavke").NewRow
                    ' Defaults are set first, then overwritten by delivery values. Fields set
                    ' twice, such as Kolicina, NC, PC, Jed_cj and Vrednost, keep the delivery
                    ' value.
                    DRowNovi("Sifra") = ""
                    DRowNovi("Tip") = 6
                    DRowNovi("Idb") = IDB
                    DRowNovi("Ids") = NoviIDS
                    DRowNovi("BrSkl") = SklBroj
                    DRowNovi("Naziv") = " "
                    DRowNovi("Red_br") = RedBrDok
                    DRowNovi("Mjera") = 1
                    DRowNovi("Kolicina") = 0
                    DRowNovi("Jed_cj") = 0
                    DRowNovi("NC") = 0
                    DRowNovi("RabatPost") = 0
                    DRowNovi("Jed_cjVal") = 0
                    DRowNovi("Vrednost") = 0
                    DRowNovi("VrednostVal") = 0
                    DRowNovi("ZavTrPost") = 0
                    DRowNovi("ZavTrIzn") = 0
                    DRowNovi("MarzaPost") = 0
                    DRowNovi("MarzaIzn") = 0
                    DRowNovi("Sifra") = ADrow("Sifra")
                    DRowNovi("Naziv") = ADrow("Naziv")
                    DRowNovi("Jed_mj") = ADrow("Jed_mj")
                    DRowNovi("Mjera") = ADrow("Mjera")
                    DRowNovi("Artikl") = ADrow("Artikl")
                    DRowNovi("Spec") = ADrow("Spec")
                    DRowNovi("PC") = ADrow("PC")
                    DRowNovi("PocPC") = ADrow("PC")
                    DRowNovi("PocStanje") = ADrow("PocStanje")
                    DRowNovi("StopaPDV") = ADrow("StopaPDV")
                    DRowNovi("Kolicina") = ADrow("Kolicina")
                    DRowNovi("DugujeN") = ADrow("DugujeN")
                    DRowNovi("DugujeP") = ADrow("DugujeP")
                    DRowNovi("PotrazujeN") = ADrow("PotrazujeN")
                    DRowNovi("PotrazujeP") = ADrow("PotrazujeP")
                    DRowNovi("PDV") = ADrow("PDV")
                    DRowNovi("PVSaPDV") = ADrow("PVSaPDV")
                    DRowNovi("Vrednost") = ADrow("Vrednost")
                    DRowNovi("NV") = ADrow("NV")
                    DRowNovi("NC") = ADrow("NC")
                    DRowNovi("PC") = ADrow("PC")
                    DRowNovi("PV") = ADrow("PV")
                    DRowNovi("Jed_cj") = ADrow("Jed_cj")
                    ' Izlaz is zero and Ulaz takes the delivery line's quantity.
                    DRowNovi("Izlaz") = 0
                    DRowNovi("Ulaz") = AAdv.Item("Kolicina")

                    ' The row goes into the table before EndEdit; from then on it is visible in
                    ' DokStavkeDV.
                    dsPovratnicaProd.Tables("DokStavke").Rows.Add(DRowNovi)
                    DRowNovi.EndEdit()


                    redbr = redbr + 1
                Next


                ' drow is the new return's header. The link labels are shown only when its
                ' VezniIdb is a positive number.
                If Not IsDBNull(drow.Item("VezniIdb")) Then
                    If drow.Item("VezniIdb") > 0 Then
                        lblIdbVezni.Visible = True
                        Label3.Visible = True
                        lblIdbVezni.Text = IDBOtpremnice
                    End If
                End If

            End If
            ' ZADNJIDOK True keeps the TZabrIzmjene lock in ButtonClick from blocking the new
            ' document, and cancelling is allowed again.
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True

        End If

        ' Both branches end by showing RedBrDok.
        lblRB.Text = RedBrDok.ToString
    End Sub

End Class
