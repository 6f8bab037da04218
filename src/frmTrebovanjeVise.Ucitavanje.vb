Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Net
Imports System.Web.Services.Protocols
Imports System.Security.Principal

Imports DataAccessLayer

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used to load the form's data directly when PREKO_WEB_SERVISA is off; Load creates it in
    ''' either case.
    ''' </summary>
    Private WithEvents DAcc As DataAccess
    ''' <summary>
    ''' Set only by Load's error handler, so that FormClosing skips validation and saving when the
    ''' data never loaded.
    ''' </summary>
    Private UcitavanjeNeuspjelo As Boolean = False

    ''' <summary>
    ''' Saving happens here rather than on a button: the order is validate, then RbTK, IzrUk,
    ''' Spremi, SrediObrisaneStavke, ObračunajPrometDokumenta, IzracunajIUpisiNV, and SpremiDataSet
    ''' last. A failed check or an exception sets e.Cancel, which keeps the form open.
    ''' </summary>
    Private Sub frmTrebovanjeVise_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' When loading failed, a new document is marked with PONISTI and the form closes
            ' without any checks.
            If UcitavanjeNeuspjelo Then
                If NOVIDOK Then PONISTI = True
                Exit Sub
            End If
            If DUGME = True Then
                ' An existing document is saved only while chkOmogIzm is checked; otherwise
                ' OTVOBRCN goes back to False and the form closes without saving.
                If NOVIDOK = False Then
                    OTVOBRCN = True
                    If Not chkOmogIzm.Checked Then
                        OTVOBRCN = False
                        Exit Sub
                    End If
                End If

                ' A positive result from Kontrola cancels the close; KONTR 2 moves focus to the
                ' date.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                End If

                'TRAZI POCETNO STANJE NA DATUM
                Dim ddat
                ddat = txtDatum.Text

                ' A new document takes RbTK with mode 1 when the date still equals PocetniDatum
                ' and with mode 2 when it changed. An existing document recomputes RbTK (mode 2)
                ' only when its date changed; otherwise it keeps the RbTK read in Ucitaj.
                If NOVIDOK = True Then
                    If Not (DateValue(ddat) = DateValue(PocetniDatum)) Then
                        RbTK = OdrediRbTKN(ddat, TrgKnjDV, TrgKnjCM, IDB, 2)
                    Else
                        RbTK = OdrediRbTKN(ddat, TrgKnjDV, TrgKnjCM, IDB, 1)
                    End If
                Else
                    If Not (DateValue(ddat) = DateValue(PocetniDatum)) Then
                        RbTK = OdrediRbTKN(ddat, TrgKnjDV, TrgKnjCM, IDB, 2)
                    End If
                End If

                ' If no branch above produced an RbTK, mode 2 is used as the fallback.
                If RbTK = Nothing Then RbTK = OdrediRbTKN(ddat, TrgKnjDV, TrgKnjCM, IDB, 2)

                IzrUk()
                Spremi()
                SrediObrisaneStavke()
                ' Document type 23 is the same Tip used to filter TrgKnjDV and DokStavkeDV in
                ' Load, and GTIP is set to it afterwards.
                ObračunajPrometDokumenta(23, Me, dsTrebovanje.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsTrebovanje.Tables("DokStavkeZpc"), IDB)
                GTIP = 23
                IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)

                ' SpremiDataSet runs last so that it writes the results of all the calculations
                ' above; PONISTI False marks the document as kept.
                SpremiDataSet()
                PONISTI = False
            End If

            ' With DUGME False (a new, unconfirmed document), No keeps the form open and Yes marks
            ' the document with PONISTI.
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od nove izdatnice?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                Else
                    PONISTI = True
                End If
            End If
        Catch ex As Exception
            ' Any error during validation or saving keeps the form open, so the entered data is
            ' not lost.
            e.Cancel = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query lists and connection strings and loads two datasets, either through the web
    ''' service or locally. It then builds a DataView and CurrencyManager for each table, positions
    ''' on the document through Ucitaj, binds the header controls and locks the form for an existing
    ''' document.
    ''' </summary>
    Private Sub frmTrebovanjeVise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Gives room for indices 0 to 900 by 0 to 3; UkBrojObrisanih is reset below so it can
            ' count the rows recorded here.
            ReDim ObrisaneStavke(900, 3)

            ' Entries 1 to 9 pair each query with the DataTable name it fills; the count 9 passed
            ' to XMLDataSet must match the filled entries. The names are used below as
            ' dsTrebovanje.Tables keys.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM TrebProizv WHERE Idb=" & Str(IDB)
            ImenaTablica(3) = "TrebProizv"
            StrSQLP(4) = "SELECT * FROM Postava"
            ImenaTablica(4) = "Postava"
            StrSQLP(5) = "SELECT * FROM Dummy"
            ImenaTablica(5) = "Dummy"
            ' The Tip 3 rows of the same DokStavke table are loaded a second time under their own
            ' name, DokStavkeZpc, so they stay apart from the Tip 23 rows.
            StrSQLP(6) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(6) = "DokStavkeZpc"
            StrSQLP(7) = "SELECT * FROM RadniNalozi"
            ImenaTablica(7) = "RadniNalozi"
            StrSQLP(8) = "SELECT * FROM ListRadNal"
            ImenaTablica(8) = "ListRadNal"
            StrSQLP(9) = "SELECT * FROM RadNalProizv"
            ImenaTablica(9) = "RadNalProizv"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            StrSQLListe(2) = "SELECT * FROM Normativ"
            ImenaTablicaListe(2) = "Normativ"

            ' Authent 1 uses Windows integrated security; any other value uses the stored login.
            ' TConnStr2 targets IMEMDB (documents) and TConnStr3 targets IMELISTMDB (lists).
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccess

            ' Both paths take the same arguments and return a DataSet that is merged into
            ' dsTrebovanje or dsListe, so the code below does not depend on the source.
            If PREKO_WEB_SERVISA = True Then

                Dim TCrdntls As NetworkCredential
                TCrdntls = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = TCrdntls
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsTrebovanje.Merge(ws.XMLDataSet(9, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))

            Else

                dsTrebovanje.Merge(DAcc.XMLDataSetLok(9, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))

            End If

            'TrgKnj
            TrgKnjDV = New DataView
            ' Only type-23 headers are visible, sorted by Red_br; Ucitaj searches this view for
            ' the current IDB.
            With TrgKnjDV
                .Table = dsTrebovanje.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" & Str(23)
            End With
            ' The controls bound later to TrgKnjDV use this same CurrencyManager from the form's
            ' BindingContext, so setting TrgKnjCM.Position in Ucitaj chooses which header they
            ' display.
            TrgKnjCM = CType(Me.BindingContext.Item(TrgKnjDV), CurrencyManager)

            'DokStavke
            DokStavkeDV = New DataView
            ' Shows only the current document's items (Tip 23 with this Idb); C1TrueDBGrid1 edits
            ' these rows through DokStavkeCM.
            With DokStavkeDV
                .Table = dsTrebovanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = "Tip=" & Str(23) & " AND Idb=" & Str(IDB)
            End With
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim Temp = DokStavkeDV.Count

            'Roba
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)

            'RobaDV3, Table3 - St.NE SIROVINA
            RobaDV3.Table = dsListe.Tables("Roba")
            RobaDV3.Sort = "Sifra"
            RobaDV3.RowFilter = "Normativ=0"
            Table3.SetDataBinding(RobaDV3, "", True)
            RobaCM3 = CType(Me.BindingContext.Item(RobaDV3), CurrencyManager)

            'RobaDV4 - St.Roba za usluge + NOR ROBA
            RobaDV4 = New DataView
            ' Holds the items with both RobUsl=1 and Normativ=1.
            RobaDV4.Table = dsListe.Tables("Roba")
            RobaDV4.Sort = "Sifra"
            RobaDV4.RowFilter = "RobUsl=1 AND Normativ=1"
            RobaCM4 = CType(Me.BindingContext.Item(RobaDV4), CurrencyManager)

            'NormativDV
            NormativDV = New DataView
            With NormativDV
                .Table = dsListe.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            NormativCM = CType(Me.BindingContext(NormativDV), CurrencyManager)

            'DokStavkeZpc
            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsTrebovanje.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(Me.BindingContext(DokStavkeZpcDV), CurrencyManager)

            'DokStavkeDV3
            DokStavkeDV3 = New DataView
            ' Unlike DokStavkeDV, this view has no filter and covers every DokStavke row of the
            ' warehouse, ordered by Datum and then Counter.
            With DokStavkeDV3
                .Table = dsTrebovanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Datum, Counter"
                .RowFilter = ""
            End With
            DokStavkeCM3 = CType(Me.BindingContext(DokStavkeDV3), CurrencyManager)

            'RadniNalozi
            RadniNaloziDV = New DataView
            With RadniNaloziDV
                .Table = dsTrebovanje.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
                .RowFilter = ""
            End With
            RadniNaloziCM = CType(Me.BindingContext(RadniNaloziDV), CurrencyManager)

            'ListRadNal
            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = dsTrebovanje.Tables("ListRadNal")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Red_br"
            End With
            ListRadNalCM = CType(Me.BindingContext(ListRadNalDV), CurrencyManager)

            'RadNalProizv
            RadNalProizvDV = New DataView
            With RadNalProizvDV
                .Table = dsTrebovanje.Tables("RadNalProizv")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
                .RowFilter = "Idb=" & Str(IDB)
            End With
            RadNalProizvCM = CType(Me.BindingContext(RadNalProizvDV), CurrencyManager)

            'TrebProizv
            TrebProizvDV = New DataView
            ' Limited to the products of this document (Idb = IDB) and bound to C1TrueDBGrid2.
            With TrebProizvDV
                .Table = dsTrebovanje.Tables("TrebProizv")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
                .RowFilter = "Idb=" & Str(IDB)
            End With
            TrebProizvCM = CType(Me.BindingContext(TrebProizvDV), CurrencyManager)
            C1TrueDBGrid2.SetDataBinding(TrebProizvDV, "", True)

            ' Resets the counter that goes with ObrisaneStavke.
            UkBrojObrisanih = 0

            ' Ucitaj resets TIPTREBOVANJA to 0, so its value is copied first for the grpProizvod
            ' check below.
            Dim TTipTreb = TIPTREBOVANJA
            ' Must run after TrgKnjCM exists and before the bindings below, because it sets the
            ' position the bound controls show.
            Ucitaj()

            'POVEZIVANJE TEXT BOX-OVA I DRUGIH KONTROLA NA FORMI SA FIELDOVIMA U DATAVIEW-U
            txtDatum.DataBindings.Add(New Binding("Text", TrgKnjDV, "Datum"))
            txtDokument.DataBindings.Add(New Binding("Text", TrgKnjDV, "Dokument"))
            lblIDB.DataBindings.Add(New Binding("Text", TrgKnjDV, "Idb"))
            lblSifraProizvoda.DataBindings.Add(New Binding("Text", TrgKnjDV, "SifraProizvoda"))
            lblNazivProizvoda.DataBindings.Add(New Binding("Text", TrgKnjDV, "NazivProizvoda"))
            lblNarBrKom.DataBindings.Add(New Binding("Text", TrgKnjDV, "NarBrKom"))
            lblIzdBrKom.DataBindings.Add(New Binding("Text", TrgKnjDV, "IzdBrKom"))

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")

            ListBox1.SetSelected(0, True)

            ' Only dates within year GODINA (1 Jan to 31 Dec) can be picked.
            txtDatum.MinDate = New Date(GODINA, 1, 1)
            txtDatum.MaxDate = New Date(GODINA, 12, 31)

            If TTipTreb = 0 Then grpProizvod.Visible = False

            ' An existing document opens read-only; chkOmogIzm is shown, and FormClosing saves
            ' only if it is checked.
            If NOVIDOK = False Then
                chkOmogIzm.Visible = True
                C1TrueDBGrid1.Splits(0, 0).Locked = True
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                btnBrisiRedove.Enabled = False

                txtDatum.Enabled = False
                txtDokument.BackColor = Color.Gainsboro
                txtDokument.Enabled = False

                btnListaNormativa.Enabled = False
                btnListRn.Enabled = False
                btnPovezi.Enabled = False

                C1TrueDBGrid2.Splits(0, 0).Locked = True
                C1TrueDBGrid2.Splits(0, 0).Style.BackColor = Color.Gainsboro

                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Naziv").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("BrojKom").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("IdbRn").Style.BackColor = Color.Gainsboro

                btnDodProizv.Enabled = False
                btnBrisProizv.Enabled = False
            Else
                chkOmogIzm.Visible = False
            End If

            DodajProizvodUStariD()

            'SREDI DUGMAD----------------------------------------
            SrediDugmadImages(Me)

            ' At STATDOZV 3 the box is shown but cannot be changed.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If

            ' With TBrojKrsnk 18 the box is disabled unless DEMO is set.
            If TBrojKrsnk = 18 Then
                If Not DEMO Then chkOmogIzm.Enabled = False
            End If

            C1TrueDBGrid2.Splits(0, 0).DisplayColumns("IzdBrKom").Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Closing is queued with BeginInvoke so that it runs after Load returns; the flag
            ' makes FormClosing skip saving.
            UcitavanjeNeuspjelo = True
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub

    ''' <summary>
    ''' Moves TrgKnjCM to the header whose Idb equals IDB and reads its date and flags into the
    ''' shared fields. It also sets DUGME and the buttons, depending on whether the document is new
    ''' or existing.
    ''' </summary>
    Private Sub Ucitaj()
        If NOVIDOK = False Then

            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            ' DUGME True sends FormClosing into its save branch without asking for confirmation.
            DUGME = True ' NOVIDOK = FALSE automatski znaci da je u pitanju Izmjena
            btnOdustani.Enabled = False
            TrgKnjCM.Position = TekPozTrgKnj
            Dim drv As System.Data.DataRowView
            Dim dr As System.Data.DataRow
            drv = CType(TrgKnjCM.Current, System.Data.DataRowView)
            dr = drv.Row
            ImePartnera = dr.Item("NazivPartnera")
            IDPartnPartnera = dr.Item("IDPartn")
            RbTK = dr.Item("RbTK")

            PocetniDatum = dr.Item("datum")
            ' A null date falls back to today, so that FormClosing's DateValue comparison always
            ' has a value.
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)

            ' A null Povezano is treated as 0; the value 1 disables linking and sets TPOVEZANO to
            ' 1.
            If IsDBNull(dr("Povezano")) Then dr("Povezano") = 0

            If dr("Povezano") = 1 Then
                btnPovezi.Enabled = False
                TPOVEZANO = 1
            Else
                TPOVEZANO = 0
            End If

            ' An existing document that is not the last one is fully locked when TZabrIzmjene is
            ' set.
            If ZADNJIDOK = False Then
                If TZabrIzmjene = True Then
                    txtDatum.Enabled = False
                    txtDokument.Enabled = False
                    C1TrueDBGrid1.Splits(0, 0).Locked = True
                    C1TrueDBGrid1.AllowAddNew = False
                    btnDodaj.Enabled = False
                    btnBrisi.Enabled = False
                    btnOdustani.Enabled = False
                    btnBrisiRedove.Enabled = False
                    btnListaNormativa.Enabled = False
                    btnListRn.Enabled = False
                End If
            End If
            C1TrueDBGrid1.TabIndex = 0

        Else
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            Dim drv As DataRowView
            Dim dr
            drv = CType(TrgKnjCM.Current, DataRowView)
            dr = drv.Row
            PocetniDatum = dr.Item("datum")
            If IsDBNull(PocetniDatum) Then PocetniDatum = DateValue(Now)

            ' For type 1 the work order is copied into the new document right after positioning.
            If TIPTREBOVANJA = 1 Then
                PreslikajRadniNalog()
            End If

            ' DUGME False makes FormClosing ask before closing a new document.
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
        End If
        lblRB.Text = RedBrDok.ToString

        ' Resetting TIPTREBOVANJA makes each later opening start from type 0 unless the caller
        ' sets it again.
        TIPTREBOVANJA = 0
    End Sub

End Class
