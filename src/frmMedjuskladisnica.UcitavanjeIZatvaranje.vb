Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

    Private UcitavanjeNeuspjelo As Boolean = False

    ''' <summary>
    ''' Runs on every close. A failed load, a cancel with DUGME False, and an existing document
    ''' whose chkOmogIzm is unchecked all close without saving. Otherwise the entry is checked, the
    ''' target database is resolved, RbTK is settled, and the document is computed and saved. Any
    ''' failed check sets e.Cancel, so the form stays open for correction.
    ''' </summary>
    Private Sub frmMedjuskladisnica_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Set by the Load handler's catch. The form then closes without validating or saving
            ' anything.
            If UcitavanjeNeuspjelo Then
                ' A new document whose load failed is flagged with PONISTI, so it gets discarded.
                If Dekl.NOVIDOK Then ZDekl.PONISTI = True
                Exit Sub
            End If
            If DUGME = True Then
                ' An existing document is saved only after the user ticks chkOmogIzm. If it is
                ' unticked, the form closes and nothing is written.
                If Dekl.NOVIDOK = False Then
                    If chkOmogIzm.Checked = False Then Exit Sub
                End If
                ' A result above zero means a check failed. KONTR 2 points the user to the date
                ' field.
                If Kontrola() > 0 Then  ''''''ako nisu popunjena sva obavezna ili neka druga ispravna polja
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                End If
                If Trim(txtImeSkl2.Text) = "" Then  ''''''kod međuskladišnice samo za odredišno skladište
                    MsgBox("Niste upisali odredišno skladište.")
                    e.Cancel = True
                    txtImeSkl2.Focus()
                    Exit Sub
                End If
                TDatum = txtDatum.Text
                ' The target database name is a prefix for TipSkl2, then RbFirme, "_" and GODINA.
                ' For example, TipSkl2 1 with RbFirme 4 gives "ROBZ4_" followed by the year. For
                ' any other TipSkl2 the name stays empty and no existence check runs.
                IMEMDBODR = "" : If TipSkl2 = 1 Then IMEMDBODR = "ROBZ" & ZDekl.RbFirme.ToString & "_" & ZDekl.GODINA.ToString
                If TipSkl2 = 2 Then IMEMDBODR = "MATZ" & ZDekl.RbFirme.ToString & "_" & ZDekl.GODINA.ToString
                If TipSkl2 = 3 Then IMEMDBODR = "MALOPRZ" & ZDekl.RbFirme.ToString & "_" & ZDekl.GODINA.ToString
                If TipSkl2 = 1 Then
                    ' The close is refused if the target bookkeeping database is missing. Nothing
                    ' is computed or saved in that case.
                    If Funkcije.BazaPostoji(IMEMDBODR) = False Then
                        MsgBox("Ne postoji veleprodajno knjigovodstvo za firmu " + ZDekl.ime_firme + "." + Chr(13) + "(Baza podataka: " + IMEMDBODR + ")")
                        C1TrueDBGrid1.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                If TipSkl2 = 2 Then
                    If Funkcije.BazaPostoji(IMEMDBODR) = False Then
                        MsgBox("Ne postoji materijalno knjigovodstvo za firmu " + ZDekl.ime_firme + "." + Chr(13) + "(Baza podataka: " + IMEMDBODR + ")")
                        C1TrueDBGrid1.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                If TipSkl2 = 3 Then
                    If Funkcije.BazaPostoji(IMEMDBODR) = False Then
                        MsgBox("Ne postoji maloprodajalno knjigovodstvo za firmu " + ZDekl.ime_firme + "." + Chr(13) + "(Baza podataka: " + IMEMDBODR + ")")
                        C1TrueDBGrid1.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                ' A new document always gets a fresh RbTK, with mode 2 when its date differs from
                ' PocetniDatum and mode 1 otherwise. An existing document gets a new one only if
                ' its date was changed.
                If Dekl.NOVIDOK = True Then
                    If DateValue(TDatum) <> DateValue(PocetniDatum) Then  ''''''u slučaju kada je datum unosa druga godina
                        Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    Else
                        Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 1)
                    End If
                Else
                    If DateValue(TDatum) <> DateValue(PocetniDatum) Then  ''''''u slučaju kada je datum unosa druga godina, može bit samo u slučaju da je reg retroaktivna 
                        Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    End If
                End If
                ' If RbTK is still the default value, it is computed with mode 2 so the document
                ' never saves without one.
                If Dekl.RbTK = Nothing Then
                    Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                End If
                ' Keeps the chosen RbTK. Dekl.RbTK is set back to it before the second Spremi,
                ' whatever the steps in between left in it.
                Dim RbTkn = Dekl.RbTK  ''''''privremeno uzima trenutni ili novo izracunati RBTK za rac.skladiste
                ' Totals are computed before the first Spremi. The stock steps below then work on
                ' the saved state.
                IzrUk()
                Spremi()
                ''''''opcija 6.12.2005. (prebacivanje rasporeda rbs ispravljenih stavki dokumenta svih tipova na kraj skupa stavki dokumenta
                SrediObrisaneStavke()
                ' The document's turnover, NV and the target warehouse are computed in this order,
                ' between the two Spremi calls. The second Spremi therefore sees their results.
                SkladisneFunkcije.ObračunajPrometDokumenta(2, Me, dsMedjuskladisnice.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsMedjuskladisnice.Tables("DokStavkeZpc"), ZDekl.IDB)
                SkladisneFunkcije.IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                ObracunajOdredisnoSkladiste()
                '' NE VOLIM I OVAJ POSTUPAK VRACANJA Dekl.RbTK ali ne vidjeh drugi način - slijedi
                Dekl.RbTK = RbTkn  ''''''kod unosa novog prvo spremanje zbog vracanja totala u dokstavke i dokstavkeZPC te budzetskih kontranacina
                ' The second Spremi uses the restored RbTK and the recalculated items.
                ' SpremiDataSet then writes them to the database.
                Spremi()
                SpremiDataSet()
                ' Cleared so that the document is kept.
                ZDekl.PONISTI = False
            End If
            ' DUGME False means the cancel button, or a new document closed without OK. Answering
            ' No keeps the form open, and Yes flags the document with PONISTI.
            If DUGME = False Then  '''''ako se radi o trenutnoj međuskaldišnici
                If MessageBox.Show("Jeste li sigurni da želite odustati od nove međuskladišnice?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                Else
                    ZDekl.PONISTI = True
                End If
            End If
        Catch errVar As Exception
            MessageBox.Show(errVar.Message)
            ' After any exception the form stays open, so the user can retry or cancel.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Loads the warehouse's documents and lists, and builds the views and bindings. It then calls
    ''' Ucitaj to position on the document and sets edit rights. Any failure defers Close and marks
    ''' the load as failed.
    ''' </summary>
    Private Sub frmMedjuskladisnica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Bounds 0..900 and 0..3. Deleted lines are recorded from index 1, so up to 900 fit.
            ReDim Dekl.ObrisaneStavke(900, 3)
            ' The arrays are 1-based and matched by index to ImenaTablica. Entry 5 loads Tip 3
            ' lines into a table named DokStavkeZpc. SpremiDataSet saves only entries 1 to 4.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(5) = "DokStavkeZpc"
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            ''''''''najnoviji dodatak za punjenje partnera
            StrSQLListe(2) = "SELECT * FROM ListPart WHERE Tip = 1"
            ImenaTablicaListe(2) = "ListPart"
            ' Authent 1 uses Windows integrated security. Any other value uses the stored SQL
            ' login.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + _
                            "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + _
                            "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess()

            ' The counts 5 and 2 passed to both loaders must match the filled entries of the query
            ' and name arrays.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim cred As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cred
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                'napuni data skupove koji ce se koristiti u objektu
                dsMedjuskladisnice.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsMedjuskladisnice.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''FORMIRAJ KNJIGOVODSTVA'''''''''''''''''''''''''''''''''''''''''''''''
            TrgKnjDV = New DataView
            ' Shows only transfer headers (Tip 2) sorted by Red_br. Ucitaj finds the document's
            ' position by Idb in this view.
            With TrgKnjDV
                .Table = dsMedjuskladisnice.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" & Str(2)
            End With
            TrgKnjCM = BindingContext(TrgKnjDV)
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsMedjuskladisnice.Tables("DokStavke")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                ' Shows only the lines of the current document. DodajPrazanRed creates rows with
                ' Tip 2 and this Idb, so new rows appear here.
                .RowFilter = "Tip=" & Str(2) & " AND Idb=" & Str(ZDekl.IDB)
            End With
            DokStavkeCM = BindingContext(DokStavkeDV)
            ''''''''''''''''puni podrtni dio DataGridima'''''''''''''''''''''''''''''''''''''''''
            ''''''''''''''''''''relacija 1:N za puni datagrid
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim sds = DokStavkeDV.Count  ''''''za testiranje je li prazan dataset dokstavke
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = BindingContext(RobaDV)
            ''''''''''''dataview roba za tabelu proizvodima 3 - samo one za usluge
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            ' The lookup list in Table3 offers only items with RobUsl 1 and Normativ 0.
            RobaDV3.RowFilter = "RobUsl=1 AND Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = BindingContext(RobaDV3)
            ''''''''''''''''''''''''dataview za listu partnera
            ListPartDV = New DataView
            With ListPartDV
                .Table = dsListe.Tables("ListPart")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                .Sort = "Ime_partnera"
            End With
            ListPartCM = BindingContext(ListPartDV)
            ''''''''''''dataview za DokStavkeZpc tabelu JEDAN ZA OBA
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            DokStavkeZpcDV = New DataView
            ' Has no filter, so it shows every Tip 3 line of the warehouse.
            With DokStavkeZpcDV
                .Table = dsMedjuskladisnice.Tables("DokStavkeZpc")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
            End With
            DokStavkeZpcCM = BindingContext(DokStavkeZpcDV)
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dekl.UkBrojObrisanih = 0
            Dekl.IDBPRIM = -1
            Ucitaj()
            ''''''''''''
            txtDatum.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Datum"))
            txtImeSkl1.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "ImeSkl1"))
            txtImeSkl2.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "ImeSkl2"))
            lblIDB.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Idb"))
            txtDokument.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Dokument"))

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            '''''''''''''''''''''''''''''
            txtDatum.MinDate = New Date(ZDekl.GODINA, 1, 1)
            txtDatum.MaxDate = New Date(ZDekl.GODINA, 12, 31)

            Funkcije.SrediDugmadImages(Me)

            'postavka NOVIDOK tj koji je OIS zbog kojeg je frm otvorenaa
            If Dekl.NOVIDOK = False Then
                chkOmogIzm.Visible = True
                C1TrueDBGrid1.Splits(0, 0).Locked = True : C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                Button1.Enabled = False
                btnBrisiretke.Enabled = False
                txtDatum.Enabled = False
                txtDokument.BackColor = Color.Gainsboro
                txtDokument.Enabled = False
            Else
                chkOmogIzm.Visible = False
            End If

            'postavka razine omogućenosti izmjene
            If ZDekl.STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If

        Catch errVar As Exception
            MessageBox.Show(errVar.Message)
            UcitavanjeNeuspjelo = True
            ' Close is queued instead of called directly, so it runs after Load returns.
            ' FormClosing then sees UcitavanjeNeuspjelo.
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub

    ''' <summary>
    ''' Finds the document's header by ZDekl.IDB and copies its partner, RbTK, date and target
    ''' warehouse into shared fields. FormClosing and the edit handlers rely on these fields. It
    ''' also sets DUGME and the edit locks for existing or new documents.
    ''' </summary>
    Private Sub Ucitaj()
        If Dekl.NOVIDOK = False Then
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            DUGME = True
            btnOdustani.Enabled = False
            ' The position is set before Current is read, so the values below come from this
            ' document's header.
            TrgKnjCM.Position = TekPozTrgKnj
            Dim currentRowView As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            Dim currentRow As DataRow = currentRowView.Row
            ZDekl.ImePartnera = currentRow("NazivPartnera")
            ZDekl.IDPartnPartnera = currentRow("IDPartn") ''''''treba li
            Dekl.RbTK = currentRow("RbTK")
            PocetniDatum = currentRow("datum")
            ' An empty date becomes today. FormClosing compares the entered date with PocetniDatum
            ' to decide whether RbTK is recomputed.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now) ''''''ako je poč. dat ISPRAVAN tj prazan

            'od kuda u kuda se radi
            ImeSkl2 = currentRow("ImeSkl2")
            TipSkl2 = currentRow("TipSkl2")
            Red_brSkl2 = currentRow("BrSkl2")
            ' Builds the stock column names from the target warehouse number, e.g. BrSkl2 3 gives
            ' "TekKOl3".
            odrediGTekKol2(Red_brSkl2)

            'ima li pridruzenog zag.knjizenja
            Dekl.IDBPRIM = currentRow("IDBPRIM")  'ako postoji , i u kojem je dokumentu

            'zabrana izmjena
            If ZDekl.ZADNJIDOK = False Then
                If ZDekl.TZabrIzmjene = True Then
                    txtDatum.Enabled = False
                    C1TrueDBGrid1.Splits(0, 0).Locked = True
                    C1TrueDBGrid1.AllowAddNew = False
                    btnDodaj.Enabled = False
                    btnBrisi.Enabled = False
                    btnOdustani.Enabled = False
                    btnBrisiretke.Enabled = False
                End If
            End If

            ' Once a target warehouse is filled in, Button1 is disabled.
            If Not Trim(txtImeSkl2.Text) = "" Then Button1.Enabled = False
            C1TrueDBGrid1.TabIndex = 0
        Else
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            Dim currentRowView As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            Dim currentRow As Object = currentRowView.Row
            PocetniDatum = currentRow.Item("datum")
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now) ''''''ako je poč. dat ISPRAVAN tj prazan
            TrgKnjCM.Position = TekPozTrgKnj
            ' A new document starts with no partner: an empty name and id -1.
            ZDekl.ImePartnera = ""
            ZDekl.IDPartnPartnera = -1
            ' Starts as False, so closing without OK asks whether to drop the new document. btnOK
            ' sets it to True.
            DUGME = False
            ' Setting ZADNJIDOK keeps the change lock above from applying to a new document.
            ZDekl.ZADNJIDOK = True ''''omogućuje izmjene
            btnOdustani.Enabled = True
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''UPUT NOV DOK POSTAV
        lblRB.Text = Dekl.RedBrDok.ToString
    End Sub

End Class
