Imports System.Windows.Forms.SendKeys
Imports System.Net
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load builds the queries and connection strings, fills dsOtpis and dsListe through the web
    ''' service or the local data layer, binds views to the grids and text boxes, and then sets up
    ''' the rows and controls through Ucitaj and IzrUk. Any exception shows its message, sets
    ''' UcitavanjeNeuspjelo and closes the form.
    ''' </summary>
    Private Sub frmOtpis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' btnBrisi_Click fills these rows from index 1 upward, counted by UkBrojObrisanih,
            ' which is reset to 0 further down.
            ReDim Dekl.ObrisaneStavke(900, 3)

            ' StrSQLP(n) pairs with ImenaTablica(n). SpremiDataSet reuses StrSQLP(1) to StrSQLP(4)
            ' as the update commands for the same tables, so the order must stay as it is.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            ' Str puts a leading space before a non-negative number, so this gives "...BrSkl= 7
            ' And Tip= 3", which is still valid SQL. This table is DokStavke again, filtered to
            ' Tip 3 and loaded under its own name, DokStavkeZpc.
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(5) = "DokStavkeZpc"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM ListPart WHERE Tip = 1"
            ImenaTablicaListe(2) = "ListPart"

            ' Authent 1 selects Windows integrated security, and any other value uses the SQL
            ' login. TConnStr2 reaches the document database and TConnStr3 reaches the list
            ' database, and SpremiDataSet saves with the same two strings.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' The counts 5 and 2 tell XMLDataSet how many entries of each query array to run. Both
            ' branches merge their results into the same two DataSets.
            If PREKO_WEB_SERVISA = True Then

                Dim cn = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cn
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsOtpis.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsOtpis.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            ' Ucitaj finds the header row by its position in this Tip 14 view, and the header text
            ' boxes bind to whichever row is current here.
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsOtpis.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" & Str(14)
            End With
            TrgKnjCM = BindingContext(TrgKnjDV)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsOtpis.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The grid shows only lines with Tip 14 and the current IDB. DodajPrazanRed sets
                ' both fields on new rows, so they stay visible.
                .RowFilter = "Tip=" & Str(14) & " AND Idb=" & Str(IDB)
            End With
            DokStavkeCM = BindingContext(DokStavkeDV)
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim ukupno = DokStavkeDV.Count

            ListPartDV = New DataView
            With ListPartDV
                .Table = dsListe.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Ime_partnera"
            End With
            ListPartCM = BindingContext(ListPartDV)

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsOtpis.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = BindingContext(DokStavkeZpcDV)

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = BindingContext(RobaDV)

            ' Table3 is the item lookup list. BeforeColEdit moves it under the edited cell, and
            ' AfterColUpdate does nothing while it is visible.
            With RobaDV3
                .Table = dsListe.Tables("Roba")
                .Sort = "Sifra"
                .RowFilter = "RobUsl=1 AND Normativ=0"
            End With
            Table3.SetDataBinding(RobaDV3, "", True)

            RobaCM3 = BindingContext(RobaDV3)

            UkBrojObrisanih = 0

            ' Ucitaj positions TrgKnjCM, so it must run after the views are bound. IzrUk then
            ' computes totals from the loaded lines.
            Ucitaj()

            IzrUk()

            ' These bindings are added after Ucitaj has set the position, so they show this
            ' document's header row.
            txtDatum.DataBindings.Add(New Binding("Text", TrgKnjDV, "Datum"))
            txtDokument.DataBindings.Add(New Binding("Text", TrgKnjDV, "Dokument"))
            lblIDB.DataBindings.Add(New Binding("Text", TrgKnjDV, "Idb"))

            'Radi podešavanje izgleda izveštaja
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            ' The date picker accepts only dates within the year GODINA.
            txtDatum.MinDate = New Date(GODINA, 1, 1)
            txtDatum.MaxDate = New Date(GODINA, 12, 31)

            SrediDugmadImages(Me)

            ' An existing document opens read-only. FormClosing saves it only if the user ticks
            ' chkOmogIzm.
            If NOVIDOK = False Then
                chkOmogIzm.Visible = True
                C1TrueDBGrid1.Splits(0, 0).Locked = True
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                btnBrisiretke.Enabled = False
                txtDatum.Enabled = False
                txtDokument.BackColor = Color.Gainsboro
                txtDokument.Enabled = False
            Else
                chkOmogIzm.Visible = False
            End If

            ' With STATDOZV 3, btnDodaj and DodajPrazanRed exit early, and the checkbox is shown
            ' but cannot be ticked.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If

        Catch ex As Exception
            ' BeginInvoke posts Close to run after Load returns. FormClosing then sees
            ' UcitavanjeNeuspjelo, skips saving, and sets PONISTI for a new document.
            MessageBox.Show(ex.Message)
            UcitavanjeNeuspjelo = True
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try


    End Sub
    ''' <summary>
    ''' Ucitaj moves TrgKnjCM to the header row whose Idb equals IDB and stores its date in
    ''' PocetniDatum, or today if the date is DBNull. FormClosing compares against PocetniDatum to
    ''' decide whether RbTK must be recalculated.
    ''' </summary>
    Private Sub Ucitaj()

        If NOVIDOK = False Then

            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            ' With DUGME True, closing the window takes the OK path in FormClosing. For an
            ' unedited existing document that path exits without saving, so there is no discard
            ' prompt.
            DUGME = True
            btnOdustani.Enabled = False

            TrgKnjCM.Position = TekPozTrgKnj
            Dim RowPoz As DataRowView = TrgKnjCM.Current
            Dim Row As DataRow = RowPoz.Row
            ImePartnera = Row("NazivPartnera")
            IDPartnPartnera = Row("IDPartn")
            RbTK = Row("RbTK")
            PocetniDatum = Row("datum")
            If IsDBNull(PocetniDatum) Then
                PocetniDatum = DateValue(Now)
            End If


            ' When editing is forbidden, this also blocks adding rows through the grid and
            ' disables cancel.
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
                End If
            End If

            C1TrueDBGrid1.TabIndex = 0

        Else
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            Dim RowPoz As DataRowView = TrgKnjCM.Current
            Dim Row As DataRow = RowPoz.Row
            PocetniDatum = Row.Item("datum")
            If IsDBNull(PocetniDatum) Then
                PocetniDatum = DateValue(Now)
            End If

            ' A new document starts with no partner. DUGME False means closing the window asks
            ' before discarding.
            ImePartnera = ""
            IDPartnPartnera = -1
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
        End If

        lblRB.Text = RedBrDok.ToString
    End Sub


    ''' <summary>
    ''' AfterColUpdate recalculates the current line's derived values according to which column was
    ''' edited, then refreshes the totals. A Mjera of DBNull or 0 becomes 1 so the divisions below
    ''' never divide by zero.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Try
            Dim red As Integer
            Dim Row As DataRowView
            Dim Mjera As Object
            Dim cijena, stopapdv

            If Table3.Visible = True Then Exit Sub

            red = C1TrueDBGrid1.Col
            Dim fld As Object = C1TrueDBGrid1.Splits(0).DisplayColumns(red).DataColumn.DataField
            Row = DokStavkeCM.Current

            Mjera = Row.Item("Mjera")


            If IsDBNull(Mjera) Then Mjera = 1
            If Mjera = 0 Then Mjera = 1

            ' cijena is the discount factor: a RabatPost of 10 gives 1 - 0.1 = 0.9, and no
            ' discount leaves it at 1.
            cijena = 1
            If IsDBNull(Row.Item("RabatPost")) = False Then
                cijena = Row.Item("RabatPost")
                cijena = cijena / 100
                cijena = 1 - cijena
            End If

            If IsDBNull(Row.Item("StopaPDV")) = False Then


                ' Format "Fixed" rounds the rate to two decimals before it is converted back to a
                ' Double.
                stopapdv = CDbl(Format(Row.Item("StopaPDV"), "Fixed"))

            Else

                stopapdv = 0

            End If


            ' When a matching code was found, the item data held in Dekl is copied into the line
            ' and the ledger amounts are cleared. The cursor is then set one column left of
            ' Kolicina.
            If fld = "Sifra" Then

                If PRONADJENASIFRA = True Then

                    Row("Naziv") = Dekl.preslNaziv
                    Row("Jed_mj") = Dekl.preslJed_mj
                    Row("FiktStanje") = ZDekl.PreslStanje
                    Row("Artikl") = Dekl.preslArtikl
                    Row("Spec") = Dekl.preslSpec
                    Row("PC") = Dekl.preslPC
                    Row("MPC") = Dekl.preslMPC
                    Row("PocPC") = Dekl.preslPC

                    Row("StopaPDV") = Dekl.preslStopaPDV

                    Row("DugujeN") = 0
                    Row("DugujeP") = 0
                    Row("PotrazujeN") = 0
                    Row("PotrazujeP") = 0

                    Row.EndEdit()


                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind - 1

                End If

            End If

            ' Example: Kolicina 4, Jed_cj 10, RabatPost 10, Mjera 1, PC 15 and StopaPDV 25 give
            ' Vrednost 36, PV 60, PVSaPDV 75, PDV 15 and NV 36. Ulaz becomes -4.
            If fld = "Kolicina" Then
                If IsDBNull(Row.Item("Kolicina")) Then Row.Item("Kolicina") = 0

                ' PrevKol is the quantity captured when the edit began. Going from 1 to 4 gives a
                ' change of 3, so FiktStanje drops by 3, and repeated edits adjust it by the
                ' difference only.
                PromjenaStanja = (Row.Item("Kolicina") - PrevKol)

                Row.Item("Vrednost") = (Row.Item("Jed_cj") * cijena * Row.Item("Kolicina")) / Mjera
                Row("PV") = (Row.Item("Kolicina") * Row.Item("PC")) / Mjera
                Row("PVSaPDV") = ((Row.Item("Kolicina") * Row.Item("PC")) / Mjera) * (1 + (stopapdv / 100))
                Row("PDV") = ((Row.Item("Kolicina") * Row.Item("PC")) / Mjera) * (stopapdv / 100)
                Row("NV") = (Row.Item("Kolicina") * Row.Item("Jed_cj")) * cijena / Mjera
                Row.Item("Izlaz") = 0
                Row.Item("Ulaz") = -Row.Item("Kolicina")
                Row.Item("FiktStanje") -= PromjenaStanja

                Row.EndEdit()

            End If


            ' A price edit recalculates the same values as a quantity edit and also stores NC as
            ' the discounted unit price, for example 10 × 0.9 = 9.
            If fld = "Jed_cj" Then
                If IsDBNull(Row.Item("Jed_cj")) Then Row.Item("Jed_cj") = 0

                Row.Item("Vrednost") = (Row.Item("Jed_cj") * cijena * Row.Item("Kolicina")) / Mjera

                Row("PV") = (Row.Item("Kolicina") * Row.Item("PC")) / Mjera
                Row("PVSaPDV") = ((Row.Item("Kolicina") * Row.Item("PC")) / Mjera) * (1 + (stopapdv / 100))
                Row("PDV") = ((Row.Item("Kolicina") * Row.Item("PC")) / Mjera) * (stopapdv / 100)

                Row("NV") = (Row.Item("Kolicina") * Row.Item("Jed_cj")) * cijena / Mjera

                Row("NC") = Row.Item("Jed_cj") * cijena

                Row.EndEdit()


            End If

            ' A selling-price edit touches only the selling value and its tax figures. Purchase
            ' values and stock are left unchanged.
            If fld = "PC" Then
                If IsDBNull(Row.Item("PC")) Then Row.Item("PC") = 0

                Row("PV") = (Row.Item("Kolicina") * Row.Item("PC")) / Mjera
                Row("PVSaPDV") = ((Row.Item("Kolicina") * Row.Item("PC")) / Mjera) * (1 + (stopapdv / 100))
                Row("PDV") = ((Row.Item("Kolicina") * Row.Item("PC")) / Mjera) * (stopapdv / 100)

                Row.EndEdit()
            End If

            ' PV is worked backwards into PC, for example PV 60, Mjera 1 and Kolicina 4 give PC
            ' 15. With a quantity of 0, PV is kept but PC and the tax figures are not
            ' recalculated.
            If fld = "PV" Then
                If IsDBNull(Row.Item("PV")) Then Row.Item("PV") = 0

                If Row.Item("Kolicina") <> 0 Then

                    Row("PC") = (Row.Item("PV")) * Mjera / Row.Item("Kolicina")
                    Row("PVSaPDV") = (Row.Item("PV")) * (1 + (stopapdv / 100))
                    Row("PDV") = (Row.Item("PV")) * (stopapdv / 100)

                End If
                Row.EndEdit()
            End If

            ' Totals are refreshed after every column edit, including edits to columns that none
            ' of the cases above handle.
            IzrUk()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
