' Loads one requisition-style document and its lookup lists into two datasets, then wires views,
' currency managers and bound controls for the form. The Load handler builds paired query and
' table-name arrays and fetches them either through the web service or through the local data
' access layer. It then creates a DataView and CurrencyManager per table and calls Ucitaj, which
' needs those views to exist because it positions the header view and reads the current grid line.
' For an existing document, Ucitaj reads header fields into the shared ZDekl/Dekl state and may
' lock editing. For a new document of TIPTREBOVANJA 1, it copies the chosen work order's material
' rows into document lines, computing quantity, value and VAT.
Imports System.Data.OleDb
Imports DataAccessLayer
Imports System.Net

Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Connection strings for the data database (IMEMDB) and the list database (IMELISTMDB), built
    ''' in Load and handed to whichever loader is used.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' Set only in the Load exception handler, just before the form is asked to close.
    ''' </summary>
    Private UcitavanjeNeuspjelo As Boolean = False

    ''' <summary>
    ''' Loads header, lines and lists, binds them to the controls, then locks the form according to
    ''' whether the document is new and what the user may do. Any exception is shown as a message
    ''' box, and the form closes.
    ''' </summary>
    Private Sub frmTrebovanje_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase


            ' ReDim without Preserve discards any previous contents, so the deleted-lines array
            ' starts empty (indices 0..900 by 0..3); the counter for it is reset further down.
            ReDim Dekl.ObrisaneStavke(900, 3)
            '--------------------------------------------------

            'Baza Podaci
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            ' Each StrSQLP entry pairs with the ImenaTablica entry of the same index, and that
            ' name becomes the DataTable name the views below look up; the loaders are told there
            ' are 7 pairs.
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"

            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"

            ' Str puts a leading space before positive numbers (Str(3) gives " 3"), which the SQL
            ' accepts. The same DokStavke source is loaded a second time under the name
            ' DokStavkeZpc, limited to Tip 3.
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(5) = "DokStavkeZpc"

            StrSQLP(6) = "SELECT * FROM RadniNalozi"
            ImenaTablica(6) = "RadniNalozi"

            StrSQLP(7) = "SELECT * FROM ListRadNal"
            ImenaTablica(7) = "ListRadNal"

            'Baza Liste
            StrSQLListe(1) = "SELECT * FROM Roba"
            ' Lookup lists come from the separate list database and go into dsListe, not
            ' dsTrebovanje.
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM Normativ"
            ImenaTablicaListe(2) = "Normativ"

            ' Authent 1 selects Windows integrated security; any other value uses the SQL login
            ' and password from ZDekl.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            Me.DAcc = New DataAccessLayer.DataAccess
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredentials As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = objCredentials
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Merge adds the returned tables into the existing datasets, keeping the names
                ' given in ImenaTablica and ImenaTablicaListe.
                Me.dsTrebovanje.Merge(ws.XMLDataSet(7, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2)) 'Baza Podaci
                Me.dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3)) 'Baza Liste

            Else

                Me.dsTrebovanje.Merge(DAcc.XMLDataSetLok(7, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2)) 'Baza Podaci
                Me.dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3)) 'Baza Liste
            End If

            'TrgKnj
            TrgKnjDV = New DataView
            With TrgKnjDV
                ' The header view shows only Tip 23 rows, sorted by Red_br; Ucitaj later finds the
                ' current document in it by Idb.
                .Table = Me.dsTrebovanje.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" + Str(23)
            End With
            TrgKnjCM = DirectCast(Me.BindingContext(TrgKnjDV), CurrencyManager)

            'DokStavke-za grid
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = Me.dsTrebovanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The grid shows only Tip 23 lines of the current document (Idb = ZDekl.IDB), so
                ' rows Ucitaj adds with those values appear in it.
                .RowFilter = "Tip=" + Str(23) + " AND Idb=" + Str(ZDekl.IDB)
            End With
            DokStavkeCM = DirectCast(Me.BindingContext(DokStavkeDV), CurrencyManager)
            Me.C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim z
            z = DokStavkeDV.Count
            'Roba-za grid1
            RobaDV = New DataView
            With RobaDV
                .Table = Me.dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Sifra"
            End With
            RobaCM = DirectCast(Me.BindingContext(RobaDV), CurrencyManager)

            'Roba-za grid3
            Me.RobaDV3.Table = Me.dsListe.Tables("Roba")
            Me.RobaDV3.Sort = "Sifra"
            ' This second view of Roba lists only items whose Normativ is 0.
            Me.RobaDV3.RowFilter = "Normativ=0"
            Me.Table3.SetDataBinding(RobaDV3, "", True)
            Me.RobaCM3 = DirectCast(Me.BindingContext(RobaDV3), CurrencyManager)

            'Normativ-Repromaterijal
            NormativDV = New DataView
            With NormativDV
                .Table = Me.dsListe.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            NormativCM = DirectCast(Me.BindingContext(NormativDV), CurrencyManager)

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = Me.dsTrebovanje.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = DirectCast(Me.BindingContext(DokStavkeZpcDV), CurrencyManager)


            'Za funkciju Popis sadrzaj gj
            DokStavkeDV3 = New DataView
            With DokStavkeDV3
                .Table = Me.dsTrebovanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Unfiltered view over all DokStavke rows, ordered by date and then Counter.
                .Sort = "Datum, Counter"
                .RowFilter = ""
            End With
            DokStavkeCM3 = DirectCast(Me.BindingContext(DokStavkeDV3), CurrencyManager)

            'RadniNalozi za IZLAZ
            RadniNaloziDV = New DataView
            With RadniNaloziDV
                .Table = Me.dsTrebovanje.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
                .RowFilter = ""
            End With
            RadniNaloziCM = DirectCast(Me.BindingContext(RadniNaloziDV), CurrencyManager)

            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = Me.dsTrebovanje.Tables("ListRadNal")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Red_br"
            End With
            ListRadNalCM = DirectCast(Me.BindingContext(ListRadNalDV), CurrencyManager)
            Dekl.UkBrojObrisanih = 0
            ' Must run after every view and CurrencyManager above exists, since it sets
            ' TrgKnjCM.Position and reads DokStavkeCM.Current.
            Ucitaj()

            ' These bindings go through BindingContext(TrgKnjDV), which is TrgKnjCM, so the
            ' controls follow the header row Ucitaj selected.
            Me.txtDatum.DataBindings.Add(New Binding("Text", TrgKnjDV, "Datum"))
            Me.txtDokument.DataBindings.Add(New Binding("Text", TrgKnjDV, "Dokument"))
            Me.lblIDB.DataBindings.Add(New Binding("Text", TrgKnjDV, "Idb"))
            Me.lblSifraProizvoda.DataBindings.Add(New Binding("Text", TrgKnjDV, "SifraProizvoda"))
            Me.lblNazivProizvoda.DataBindings.Add(New Binding("Text", TrgKnjDV, "NazivProizvoda"))
            Me.lblNarBrKom.DataBindings.Add(New Binding("Text", TrgKnjDV, "NarBrKom"))
            Me.lblIzdBrKom.DataBindings.Add(New Binding("Text", TrgKnjDV, "IzdBrKom"))
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            'Postavljamo ogranicenja za najmanje moguci i najveci moguci datum koji se moze odabrati
            Me.txtDatum.MinDate = New Date(ZDekl.GODINA, 1, 1)
            Me.txtDatum.MaxDate = New Date(ZDekl.GODINA, 12, 31)

            ' TIPTREBOVANJA 0 hides the product group box.
            If Dekl.TIPTREBOVANJA = 0 Then 'interna izdatnica
                Me.grpProizvod.Visible = False
            End If
            ' An existing document opens read-only: the grid is locked and greyed, the edit
            ' buttons are disabled and the chkOmogIzm checkbox is shown.
            If Dekl.NOVIDOK = False Then 'Ispisujemo one zapise koje postoje u bazi podataka
                Me.chkOmogIzm.Visible = True
                Me.C1TrueDBGrid1.Splits(0, 0).Locked = True
                Me.C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro

                Me.btnDodaj.Enabled = False
                Me.btnBrisi.Enabled = False
                Me.btnBrisiretke.Enabled = False

                Me.txtDatum.Enabled = False

                Me.txtDokument.BackColor = Color.Gainsboro
                Me.txtDokument.Enabled = False

                Me.btnListaNormativa.Enabled = False
                Me.btnListRn.Enabled = False
                Me.btnPovezi.Enabled = False
            Else
                Me.chkOmogIzm.Visible = False

            End If

            SrediDugmadImages(Me)
            ' Runs after the new/existing branch, so for STATDOZV 3 the checkbox is shown but
            ' disabled even on a new document.
            If ZDekl.STATDOZV = 3 Then
                Me.chkOmogIzm.Visible = True
                Me.chkOmogIzm.Enabled = False
            End If
            ' For TBrojKrsnk 18 the checkbox stays disabled unless ZDekl.DEMO is set.
            If ZDekl.TBrojKrsnk = 18 Then
                If Not ZDekl.DEMO Then
                    Me.chkOmogIzm.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Close is posted with BeginInvoke so it runs after the Load handler has returned,
            ' rather than from inside it.
            MessageBox.Show(ex.Message)
            UcitavanjeNeuspjelo = True
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub
    ''' <summary>
    ''' Selects the current header row by ZDekl.IDB; it then either reads an existing document's
    ''' state or pre-fills lines for a new one, and in both cases finally shows RedBrDok.
    ''' </summary>
    Private Sub Ucitaj()

        If Dekl.NOVIDOK = False Then
            ' The returned position becomes the header CurrencyManager's position, so Current
            ' below is the document's header row.
            TekPozTrgKnj = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", Me.TrgKnjCM, Me.TrgKnjDV)

            DUGME = True
            Me.btnOdustani.Enabled = False
            Me.TrgKnjCM.Position = TekPozTrgKnj
            Dim vr As DataRowView = CType(Me.TrgKnjCM.Current, DataRowView)
            Dim row As DataRow = vr.Row
            ZDekl.ImePartnera = row("NazivPartnera")
            ZDekl.IDPartnPartnera = row("IDPartn")
            Dekl.RbTK = row("RbTK")
            PocetniDatum = row("datum")
            ' A missing header date falls back to today's date.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)
            ' A null Povezano is written back as 0 so the comparison below never sees DBNull; this
            ' also changes the row's value in the dataset.
            If IsDBNull(row("Povezano")) Then row("Povezano") = 0
            If row("Povezano") = 1 Then
                btnPovezi.Enabled = False
                TPOVEZANO = 1
            Else
                TPOVEZANO = 0
            End If

            ' Extra locking happens only when this is not the last document and changes are
            ' forbidden; it also disables AllowAddNew and btnOdustani.
            If ZDekl.ZADNJIDOK = False Then
                If ZDekl.TZabrIzmjene = True Then
                    Me.txtDatum.Enabled = False
                    Me.txtDokument.Enabled = False
                    Me.C1TrueDBGrid1.Splits(0, 0).Locked = True
                    Me.C1TrueDBGrid1.AllowAddNew = False
                    Me.btnDodaj.Enabled = False
                    Me.btnBrisi.Enabled = False
                    Me.btnOdustani.Enabled = False
                    Me.btnBrisiretke.Enabled = False

                    Me.btnListaNormativa.Enabled = False
                    Me.btnListRn.Enabled = False
                End If
            End If
            Me.C1TrueDBGrid1.TabIndex = 0 'Izmjena dokumenta
        Else

            TekPozTrgKnj = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", Me.TrgKnjCM, Me.TrgKnjDV)
            Me.TrgKnjCM.Position = TekPozTrgKnj
            Dim vr As DataRowView = CType(Me.TrgKnjCM.Current, DataRowView)
            Dim tkRow As Object = vr.Row

            PocetniDatum = tkRow.Item("datum")
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)

            '***Novi dokument
            If Dekl.TIPTREBOVANJA = 1 Then 'Ako je Promjena Mjesta Troskova onda popunjavamo naziv proizvoda
                ' Product code and name are copied into the new header row, and EndEdit commits
                ' them to the table.
                Dim vr2 As DataRowView = CType(Me.TrgKnjCM.Current, DataRowView)
                vr2("SifraProizvoda") = ZDekl.preslSifraProizvoda
                vr2("NazivProizvoda") = ZDekl.preslNazivProizvoda
                vr2.EndEdit()

                'Muljanje sa Radnim Nalozima -izlaz!
                Me.RadniNaloziDV.RowFilter = "Idb=" & Str(Dekl.PreslIDBRadNal)
                For Each vr In Me.RadniNaloziDV 'Prolazimo kroz biran rad nal
                    Dim row As DataRow = vr.Row

                    Dekl.preslSifra = Trim(row("Sifra"))
                    Dekl.preslNaziv = Trim(row("Naziv"))
                    Dim oznaka As Object = row("Oznaka")


                    ' With TIPPRESLIKAVANJA 1 every row of the work order is copied, whatever its
                    ' Oznaka.
                    If Dekl.TIPPRESLIKAVANJA = 1 Then oznaka = 1
                    '##################OZNAKA = 1 ############################
                    If oznaka = 1 Then 'Materijal stavljamo u stavke
                        NadjiSifruURobi(Dekl.preslSifra)

                        Dim bvarBrStavke
                        bvarBrStavke = False
                        ' The result decides between a new line and reusing the current grid line.
                        ' An empty grid, or a current line with a non-blank Sifra, means a new
                        ' row. A current line whose Sifra is null or blank is filled in place. So
                        ' one blank line is reused for the first material, and later materials get
                        ' new rows.
                        If Me.DokStavkeDV.Count = 0 Then
                            bvarBrStavke = True
                        Else
                            Dim vr1 As DataRowView = CType(Me.DokStavkeCM.Current, DataRowView)
                            Dim rw As Object = vr1("Sifra")
                            If IsDBNull(rw) = True OrElse Trim(rw) = "" Then
                                bvarBrStavke = False
                            Else
                                bvarBrStavke = True
                            End If
                        End If

                        Dim stavka As DataRow
                        If bvarBrStavke = True Then
                            stavka = dsTrebovanje.Tables("DokStavke").NewRow
                        Else
                            Dim vr1 As Object = CType(Me.DokStavkeCM.Current, DataRowView)
                            stavka = vr1.Row
                        End If

                        If bvarBrStavke = True Then
                            stavka = dsTrebovanje.Tables("DokStavke").NewRow
                        End If
                        ' Tip 23 and Idb = ZDekl.IDB match the grid filter, so the line shows in
                        ' the grid.
                        stavka("Tip") = 23 '"Izdatnica"
                        stavka("BrSkl") = Dekl.SklBroj
                        stavka("Naziv") = " "
                        stavka("Red_br") = Dekl.RedBrDok
                        stavka("Idb") = ZDekl.IDB

                        stavka("Sifra") = Dekl.preslSifra
                        stavka("Naziv") = Dekl.preslNaziv
                        stavka("Jed_mj") = Dekl.preslJed_mj

                        ' A null source stock counts as 0, and it is copied to FiktStanje only
                        ' when preslRobUsl is 1.
                        If IsDBNull(ZDekl.PreslStanje) Then ZDekl.PreslStanje = 0
                        If ZDekl.preslRobUsl = 1 Then
                            stavka("FiktStanje") = ZDekl.PreslStanje
                        End If

                        stavka("Artikl") = Dekl.preslArtikl
                        stavka("Spec") = Dekl.preslSpec
                        stavka("PC") = Dekl.preslPC
                        stavka("PocPC") = Dekl.preslPC

                        stavka("StopaPDV") = Dekl.preslStopaPDV
                        stavka("Mjera") = Dekl.preslMjera

                        stavka("NarKol") = row("NarKol")

                        ' When copying, quantity is scaled: NarKol 10, INIKolicina 5 and
                        ' PreslBROJKOMADA 3 give 10/5*3 = 6. Otherwise Kolicina is NarKol and
                        ' IzdKolN is what remains, for example 10 - 4 = 6. Both formulas need a
                        ' nonzero INIKolicina.
                        If Dekl.TIPPRESLIKAVANJA = 1 Then 'Preslikavanje
                            stavka("Kolicina") = row("NarKol") / Dekl.INIKolicina * Dekl.PreslBROJKOMADA
                            stavka("IzdKolN") = row("NarKol") / Dekl.INIKolicina * Dekl.PreslBROJKOMADA
                        Else
                            stavka("Kolicina") = row("NarKol")
                            stavka("IzdKolN") = row("NarKol") - row("Kolicina")
                        End If

                        stavka("IdbRN") = row("Idb")
                        ' The stock change always uses the scaled formula, whichever branch set
                        ' Kolicina.
                        PromjenaStanja = (row("NarKol") / Dekl.INIKolicina) * Dekl.PreslBROJKOMADA

                        If IsDBNull(stavka("Kolicina")) Then stavka("Kolicina") = 0
                        If IsDBNull(stavka("PC")) Then stavka("PC") = 0
                        ' Null quantity and price were zeroed first. Kolicina 6, PC 2 and StopaPDV
                        ' 25 give PV 12, PVSaPDV 15 and PDV 3.
                        stavka("PV") = stavka("Kolicina") * stavka("PC")

                        stavka("PVSaPDV") = stavka("Kolicina") * stavka("PC") * (1 + (Dekl.preslStopaPDV / 100))

                        stavka("PDV") = stavka("Kolicina") * stavka("PC") * (Dekl.preslStopaPDV / 100)


                        ' The line is recorded as an outflow only: Izlaz equals the quantity and
                        ' Ulaz is 0.
                        stavka("Izlaz") = stavka("Kolicina")
                        stavka("Ulaz") = 0

                        Dim l As Object = 0
                        ' When preslRobUsl is 1, the fictive stock drops by the change: 20 - 6 =
                        ' 14; a null stock counts as 0.
                        If Not IsDBNull(stavka("FiktStanje")) Then l = stavka("FiktStanje") Else l = 0
                        If ZDekl.preslRobUsl = 1 Then
                            stavka("FiktStanje") = l - PromjenaStanja
                        End If

                        stavka("Jed_cj") = 0

                        ' Only a freshly created row needs adding; a reused grid line is already
                        ' in the table.
                        If bvarBrStavke = True Then dsTrebovanje.Tables("DokStavke").Rows.Add(stavka)
                        ' Ends the edit on the work-order view row of this iteration.
                        vr.EndEdit()
                    End If
                Next

            End If

            ' A new document clears DUGME, marks itself as the last document and re-enables
            ' btnOdustani, unlike the existing-document path.
            DUGME = False
            ZDekl.ZADNJIDOK = True
            Me.btnOdustani.Enabled = True


        End If
        ' Shown for both new and existing documents.
        lblRB.Text = Dekl.RedBrDok.ToString

    End Sub
End Class
