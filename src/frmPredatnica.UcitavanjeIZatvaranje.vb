Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form

    Private UcitavanjeNeuspjelo As Boolean = False

#Region "****** FORM CLOSING ******"

    ''' <summary>
    ''' On the confirm path (DUGME True) the document is checked, the target warehouse's database
    ''' must exist, then the items are saved, the target warehouse is settled and work orders are
    ''' linked. On the cancel path (DUGME False) the user must confirm dropping a new document.
    ''' Every early exit that sets e.Cancel keeps the form open with the user's edits intact.
    ''' </summary>
    Private Sub frmPredatnica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Set only when Load failed: every check and save is skipped so the queued Close
            ' cannot be blocked, and a new document is marked cancelled through PONISTI.
            If UcitavanjeNeuspjelo Then
                If NOVIDOK Then PONISTI = True
                Exit Sub
            End If

            If DUGME = True Then

                ' An existing document is saved again only while chkOmogIzm is checked; otherwise
                ' OTVOBRCN is reset to False and the form closes with nothing written.
                If NOVIDOK = False Then
                    OTVOBRCN = True
                    If Not chkOmogIzm.Checked Then OTVOBRCN = False : Exit Sub
                End If

                'KONTROLE
                If Kontrola() > 0 Then
                    ' A nonzero result from Kontrola cancels the close; when KONTR is 2 the focus
                    ' goes to the date field.
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                End If

                ' Trim makes a name of only spaces count as missing.
                If Trim(txtImeSkl2.Text) = "" Then
                    MsgBox("Niste upisali odredišno skladište.")
                    e.Cancel = True
                    txtImeSkl2.Focus()
                    Exit Sub
                End If

                TDatum = txtDatum.Text

                '*********************************************
                IMEMDBODR = ""
                ' The target database name joins a prefix chosen by TipSkl2 with RbFirme and
                ' GODINA, for example TipSkl2 = 1 with company 3 and year Y gives ROBZ3_Y. For any
                ' other TipSkl2 the name stays empty and none of the three existence checks below
                ' runs.
                If TipSkl2 = 1 Then IMEMDBODR = "ROBZ" & RbFirme.ToString & "_" & GODINA.ToString
                If TipSkl2 = 2 Then IMEMDBODR = "MATZ" & RbFirme.ToString & "_" & GODINA.ToString
                If TipSkl2 = 3 Then IMEMDBODR = "MALOPRZ" & RbFirme.ToString & "_" & GODINA.ToString

                ' Each warehouse type checks its own database and names it in the message;
                ' cancelling keeps the form open rather than saving against a database that is not
                ' there.
                If TipSkl2 = 1 Then
                    If BazaPostoji(IMEMDBODR) = False Then
                        MsgBox("Ne postoji veleprodajno knjigovodstvo za firmu " & ime_firme & "." & Chr(13) & "(Baza podataka: " & IMEMDBODR & ")")
                        C1TrueDBGrid1.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                If TipSkl2 = 2 Then
                    If BazaPostoji(IMEMDBODR) = False Then
                        MsgBox("Ne postoji materijalno knjigovodstvo za firmu " & ime_firme & "." & Chr(13) & "(Baza podataka: " & IMEMDBODR & ")")
                        C1TrueDBGrid1.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                If TipSkl2 = 3 Then
                    If BazaPostoji(IMEMDBODR) = False Then
                        MsgBox("Ne postoji maloprodajalno knjigovodstvo za firmu " & ime_firme & "." & Chr(13) & "(Baza podataka: " & IMEMDBODR & ")")
                        C1TrueDBGrid1.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                '**********************************************

                'UPISI U DATABASE
                Call IzrUk()
                ' IzrUk, Spremi, SrediObrisaneStavke and SpremiDataSet run in this order before
                ' Predatnice is passed to RefreshTable with the same StrSQLP(2) query used at
                ' load.
                Call Spremi()
                Call SrediObrisaneStavke()
                Call SpremiDataSet()
                Call RefreshTable(dsPredatnice, "Predatnice", TConnStr2, IMEMDB, StrSQLP(2))

                'OBRACUN ODREDISNOG SKLADISTA (ROBA, ZALIHE, ULAZ, IZLAZ, ZAVISINI TROSKOVI)
                GTIP = 2
                ' Settling the target warehouse and linking work orders run only after the first
                ' save, and Spremi and SpremiDataSet are then called a second time.
                ObracunajOdredisnoSkladiste()
                PoveziSRadNalozima()
                '***********************************

                Call Spremi()
                Call SpremiDataSet()
                ' PONISTI = False reports to the caller that the document was confirmed.
                PONISTI = False
            End If


            If DUGME = False Then

                ' No cancels the close; Yes lets it proceed with PONISTI set to True.
                If MessageBox.Show("Jeste li sigurni da želite odustati od nove predatnice?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True

                Else
                    PONISTI = True

                End If
            End If

        Catch ex As Exception
            ' An error anywhere in the checks or the saving shows its message and keeps the form
            ' open.
            MessageBox.Show(ex.Message)
            e.Cancel = True
        End Try
    End Sub

#End Region

#Region "****** FORM LOAD ******"

    ''' <summary>
    ''' Builds the queries and connection strings, loads both data sets, binds the views and
    ''' controls, then sets the form up for a new or an existing document through Ucitaj. On any
    ''' error it sets UcitavanjeNeuspjelo and queues Close with BeginInvoke, so the close runs after
    ''' Load has returned.
    ''' </summary>
    Private Sub frmPredatnica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            'ObrisaneStavke
            ReDim ObrisaneStavke(900, 3)


            '*** PODESAVANJE SQL UPITA ***

            StrSQLP(1) = "SELECT * FROM ListaPredatnica WHERE BrSkl=" & Str(SklBroj)
            ' Each query in StrSQLP pairs with the table name at the same index in ImenaTablica;
            ' the count 6 passed when loading must match, so a new query needs a new name and a
            ' higher count.
            ImenaTablica(1) = "ListaPredatnica"
            StrSQLP(2) = "SELECT * FROM Predatnice WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "Predatnice"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            StrSQLP(5) = "SELECT * FROM ListRadNal"
            ImenaTablica(5) = "ListRadNal"
            StrSQLP(6) = "SELECT * FROM RadNalProizv"
            ImenaTablica(6) = "RadNalProizv"


            ' The two list queries pair with ImenaTablicaListe the same way and are loaded with a
            ' count of 2.
            StrSQLListe(1) = "SELECT * FROM Roba"           'MasterList
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM ListPart WHERE Tip = 1"           'MasterList
            ImenaTablicaListe(2) = "ListPart"

            '********************************************


            If Authent = 1 Then

                ' Authent = 1 uses Windows authentication; any other value puts LoginID and
                ' Password in the string. TConnStr2 targets the document database IMEMDB and
                ' TConnStr3 the list database IMELISTMDB.
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"

            Else

                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"

            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches pass the same queries, names and connection strings; only the source
            ' differs. Merge adds the returned tables into dsPredatnice and dsListe.
            If PREKO_WEB_SERVISA = True Then
                Dim vjerodajnice As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = vjerodajnice
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                dsPredatnice.Merge(ws.XMLDataSet(6, StrSQLP, ImenaTablica, CStr(IMEMDB), CStr(TConnStr2)))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, CStr(IMELISTMDB), CStr(TConnStr3)))
            Else
                dsPredatnice.Merge(DAcc.XMLDataSetLok(6, StrSQLP, ImenaTablica, CStr(IMEMDB), CStr(TConnStr2)))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, CStr(IMELISTMDB), CStr(TConnStr3)))
            End If

            'ListaPredatnica
            ListaPredatnicaDV = New DataView
            With ListaPredatnicaDV
                .Table = dsPredatnice.Tables("ListaPredatnica")
                .Sort = "Red_br"
            End With
            ListaPredatnicaCM = Me.BindingContext(ListaPredatnicaDV)

            'Predatnice
            PredatniceDV = New DataView
            With PredatniceDV
                .Table = dsPredatnice.Tables("Predatnice")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only items whose Idb equals IDB appear in the grid, and rows added to this view
                ' belong to that document.
                .RowFilter = "Idb=" & Str(IDB)
            End With
            PredatniceCM = Me.BindingContext(PredatniceDV)
            C1TrueDBGrid1.SetDataBinding(PredatniceDV, "", True)

            Dim n
            n = PredatniceDV.Count

            'ListRadNal
            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = dsPredatnice.Tables("ListRadNal")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Idb"
            End With
            ListRadNalCM = Me.BindingContext(ListRadNalDV)


            'RadNalProizv
            RadNalProizvDV = New DataView
            With RadNalProizvDV
                .Table = dsPredatnice.Tables("RadNalProizv")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            RadNalProizvCM = Me.BindingContext(RadNalProizvDV)

            'Roba
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = Me.BindingContext(RobaDV)

            'Roba u DV3
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            ' The lookup list shows only Roba rows with RobUsl=1 and Normativ=0; its sort starts
            ' on Sifra and is switched between Sifra and Naziv while the user types.
            RobaDV3.RowFilter = "RobUsl=1 AND Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = Me.BindingContext(RobaDV3)


            'ListPart
            ListPartDV = New DataView
            With ListPartDV
                .Table = dsListe.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Ime_partnera"
            End With
            ListPartCM = Me.BindingContext(ListPartDV)


            'Stavke
            UkBrojObrisanih = 0 : IDBPRIM = -1
            Call Ucitaj()


            'Red datuma
            txtDatum.DataBindings.Add(New Binding("Text", ListaPredatnicaDV, "Datum"))

            'Red skladista
            txtImeSkl2.DataBindings.Add(New Binding("Text", ListaPredatnicaDV, "ImeSkl2"))

            'Identifikacijski broj
            lblIDB.DataBindings.Add(New Binding("Text", ListaPredatnicaDV, "Idb"))

            'Red dokumenta
            txtDokument.DataBindings.Add(New Binding("Text", ListaPredatnicaDV, "Dokument"))

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            ' The date picker only allows dates from 1 January to 31 December of GODINA.
            txtDatum.MinDate = New Date(CInt(GODINA), 1, 1)
            txtDatum.MaxDate = New Date(CInt(GODINA), 12, 31)

            ' An existing document opens with the items grid locked and greyed, the add and delete
            ' buttons off and the date and document fields disabled; chkOmogIzm is shown so
            ' changes can be allowed.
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

            Call SrediDugmadImages(Me)

            ' With STATDOZV = 3 the checkbox shows but cannot be ticked, so FormClosing never
            ' saves an existing document.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If

            If BRPROIZPODOK = 1 Then btnListaRN.Visible = False
            ' With BRPROIZPODOK = 2 the work order list button is shown and the RNIdb column loses
            ' its cell button and is locked and greyed.
            If BRPROIZPODOK = 2 Then

                btnListaRN.Visible = True
                C1TrueDBGrid1.Splits(0).DisplayColumns("RNIdb").Button = False
                C1TrueDBGrid1.Splits(0).DisplayColumns("RNIdb").Locked = True
                C1TrueDBGrid1.Splits(0).DisplayColumns("RNIdb").Style.BackColor = Color.Gainsboro


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            UcitavanjeNeuspjelo = True
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Positions ListaPredatnicaCM on the header row whose Idb equals IDB and reads its date. An
    ''' existing document also loads its target warehouse and sets DUGME True, so closing saves; a
    ''' new one gets a blank item row and DUGME False, so closing asks before dropping it.
    ''' </summary>
    Private Sub Ucitaj()

        Dim RW As DataRow
        Dim RW2 As Object

        If NOVIDOK = False Then

            TekPozListaPredatnica = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListaPredatnicaCM, ListaPredatnicaDV)
            DUGME = True
            btnOdustani.Enabled = False

            ListaPredatnicaCM.Position = TekPozListaPredatnica
            Dim drvKI As DataRowView = ListaPredatnicaCM.Current

            RW = drvKI.Row
            PocetniDatum = RW("datum")
            ' A header row with no date falls back to today.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)
            ImeSkl2 = RW("ImeSkl2")
            TipSkl2 = RW("TipSkl2")
            Red_brSkl2 = RW("BrSkl2")

            ' The stock column for the target warehouse is chosen from its number, the same call
            ' Button1 makes after a warehouse is picked.
            odrediGTekKol2(Red_brSkl2)

            IDBPRIM = RW("IDBPRIM")

            ' The TZabrIzmjene lock applies only when ZADNJIDOK is False, and it also blocks
            ' adding rows and choosing a warehouse.
            If ZADNJIDOK = False Then
                'ODOBRI PRISTUP ZA IZMJENU PODATAKA OVISNO O STATUSU
                If TZabrIzmjene = True Then
                    txtDatum.Enabled = False
                    txtDokument.Enabled = False
                    C1TrueDBGrid1.Splits(0, 0).Locked = True
                    C1TrueDBGrid1.AllowAddNew = False
                    btnDodaj.Enabled = False
                    btnBrisi.Enabled = False
                    btnOdustani.Enabled = False
                    btnBrisiretke.Enabled = False
                    Button1.Enabled = False
                End If
                '**************************************************************

            End If

            ' Once a target warehouse is stored, Button1 is disabled so the warehouse cannot be
            ' changed.
            If Trim(ImeSkl2 & "") <> "" Then Button1.Enabled = False
            C1TrueDBGrid1.TabIndex = 0

        Else
            TekPozListaPredatnica = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListaPredatnicaCM, ListaPredatnicaDV)
            ListaPredatnicaCM.Position = TekPozListaPredatnica
            Dim drvKI As DataRowView = ListaPredatnicaCM.Current

            RW2 = drvKI.Row
            PocetniDatum = RW2.Item("datum")
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)

            ' A new document starts with one blank item row and the cursor in column 1.
            Call DodajPrazanRed()

            C1TrueDBGrid1.Col = 1
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
        End If

        lblRB.Text = RedBrDok.ToString

    End Sub

End Class
