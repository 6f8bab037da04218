' Loads the form's data when it opens. It builds paired arrays of queries and table names and
' picks a connection string by authentication mode. It then fetches the rows either through a web
' service or through a local data-access object and wraps the resulting tables in DataViews tied
' to CurrencyManagers and the grid. Ucitaj then either creates a new header row, when no Tip 0
' header exists, or locks the grid on the existing one. Any exception closes the form after Load
' returns.
Imports System.Data.SqlClient
Imports System.Net

Partial Public Class frmPocStanje
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets the views, currency managers and connection strings that Ucitaj and the rest of the
    ''' form rely on, so a failure anywhere leaves the form closed rather than half loaded.
    ''' </summary>
    Private Sub frmPocStanje_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Bounds become 0..900 by 0..3, and the deleted-item counter is reset to 0 further
            ' down.
            ReDim ObrisaneStavke(900, 3)

            ' Slots 1 to 5 pair a query with a table name, and the count 5 passed to XMLDataSet or
            ' XMLDataSetLok must match the filled slots. Str pads positive numbers with a space,
            ' so warehouse 7 gives "BrSkl= 7".
            StrSQLP(1) = "SELECT * " & _
                            "FROM TrgKnj " & _
                            "WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"

            StrSQLP(2) = "SELECT * " & _
                            "FROM DokStavke " & _
                            "WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"

            StrSQLP(3) = "SELECT * " & _
                            "FROM Postava"
            ImenaTablica(3) = "Postava"

            StrSQLP(4) = "SELECT * " & _
                            "FROM Dummy"
            ImenaTablica(4) = "Dummy"

            StrSQLP(5) = "SELECT * " & _
                            "FROM DokStavke " & _
                            "WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ' Loading the Tip 3 rows under a separate name puts them in their own DataTable
            ' instead of merging them into DokStavke.
            ImenaTablica(5) = "DokStavkeZpc"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM ListPart WHERE Tip = 2"
            ImenaTablicaListe(2) = "ListPart"

            ' Authent 1 uses Windows integrated security; any other value embeds LoginID and
            ' Password. Both databases share the same credentials either way.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & _
                  IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & _
                  IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & _
                 IMEMDB & ";User Id=" & LoginID & ";Password=" & Password & ";"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & _
                 IMELISTMDB & ";User Id=" & LoginID & ";Password=" & Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            If PREKO_WEB_SERVISA = True Then
                Dim objCrdntl As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = objCrdntl
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' The table names passed here become the DataTable keys that the views below look
                ' up by name.
                dsPocStanje.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsPocStanje.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            '-------------------------------------------------------------------------------------
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsPocStanje.Tables("TrgKnj")
                .Sort = "RbTK"
            End With

            ' Taking the manager from the form's BindingContext ties it to the later bindings of
            ' txtDatum and lblIDB on the same view.
            TrgKnjCM = CType(BindingContext(TrgKnjDV), CurrencyManager)

            Dim BrTK1 As Object
            ' Counted before the Tip 0 filter is applied, so all header rows of the warehouse
            ' count. One row gives NOVIDOK True, two give False.
            BrTK1 = TrgKnjDV.Count
            If BrTK1 <= 1 Then
                NOVIDOK = True
            Else
                NOVIDOK = False
            End If
            ' From here on TrgKnjDV shows only Tip 0 headers, and Ucitaj tests this filtered
            ' count.
            TrgKnjDV.RowFilter = "Tip=" & Str(0)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsPocStanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = "Tip=" & Str(0)
            End With

            DokStavkeCM = CType(BindingContext(DokStavkeDV), CurrencyManager)
            Me.C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)
            Dim BrDok1 As Object
            BrDok1 = DokStavkeDV.Count

            ListPartDV = New DataView
            With ListPartDV
                .Table = dsListe.Tables("ListPart")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Ime_partnera"
            End With
            ListPartCM = CType(BindingContext(ListPartDV), CurrencyManager)
            '-------------------------------------------------------------------------------------

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsPocStanje.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With

            DokStavkeZpcCM = CType(BindingContext(DokStavkeZpcDV), CurrencyManager)
            Dim BrDokZpc1 As Object
            BrDokZpc1 = DokStavkeZpcDV.Count

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With

            RobaCM = CType(BindingContext(RobaDV), CurrencyManager)

            'OBRISANO NEMA NISTA----------------------------------------------------------------------------------------
            UkBrojObrisanih = 0

            ' Must run after every view and manager above exists, because Ucitaj reads TrgKnjDV,
            ' TrgKnjCM and DokStavkeCM.
            Ucitaj()

            IzrUk()

            DokStavkeDV.RowFilter = "Tip=" & Str(0)

            '---------- veziranje textboxeva i numericboxeva sa sirovinama i bottomdc data uredjenim u rowfilteru

            txtDatum.DataBindings.Add(New Binding("Text", TrgKnjDV, "Datum"))
            lblIDB.DataBindings.Add(New Binding("Text", TrgKnjDV, "Idb"))

            PostaviTextBox1()

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            SrediDugmadImages(Me)

            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NV").Visible = False
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = False

            ' Limits the date to 1 January through 31 December of GODINA. A non-numeric GODINA
            ' makes CInt throw, which lands in the Catch.
            Me.txtDatum.MinDate = New Date(CInt(GODINA), 1, 1)
            Me.txtDatum.MaxDate = New Date(CInt(GODINA), 12, 31)

            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            UcitavanjeNeuspjelo = True
            ' BeginInvoke posts Close so that it runs after the Load handler has returned, not
            ' from inside it.
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the header for the current warehouse and sets IDB and RbTK, either by creating a new
    ''' header or by reading the existing one.
    ''' </summary>
    Private Sub Ucitaj()
        ' The count is taken under the Tip 0 filter, so only Tip 0 headers matter here.
        If TrgKnjDV.Count = 0 Then 'ako ne postoji nijedan dokument
            chkOmogIzm.Visible = False
            NOVOPOCST = True
            OdrediRBTKiIdPocStanje()
            RbTK = 1

            ' The new header gets Tip 0, RbTK 1, IdbZPC -1 and a date of 1 January of GODINA. It
            ' is saved with SpremiDataSet and then reloaded with query 1 so the table matches the
            ' database.
            Dim newRow As DataRow = dsPocStanje.Tables("TrgKnj").NewRow
            newRow("Tip") = 0
            newRow("Idb") = NoviIDB
            newRow("VezniIdb") = 0
            newRow("BrSkl") = SklBroj
            newRow("RbTK") = RbTK
            newRow("IdbZPC") = -1
            newRow("Datum") = New Date(CInt(GODINA), 1, 1).ToShortDateString
            newRow("RucnaNiv") = 1
            dsPocStanje.Tables("TrgKnj").Rows.Add(newRow)
            newRow.EndEdit()
            SpremiDataSet()
            RefreshTable(dsPocStanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            'OMOGUCI DODAVANJE ZAGLAVLJA
            IDB = NoviIDB

            DUGME = False
            ZADNJIDOK = True

            btnOdustani.Enabled = True
        Else
            chkOmogIzm.Visible = True
            NOVOPOCST = False
            ' The position found in the filtered header view is also applied to DokStavkeCM as the
            ' same number.
            TekPozTrgKnj = _findRowJedanPoJedan0(0.ToString, "Tip", TrgKnjCM, TrgKnjDV)
            DUGME = True

            btnOdustani.Enabled = False

            DokStavkeCM.Position = TekPozTrgKnj
            ' Reads IdbZPC, Idb and RbTK from the header row that TrgKnjCM now points to.
            Dim drv As DataRowView = CType(Me.TrgKnjCM.Current, DataRowView)

            Dim dr As DataRow = drv.Row
            TekIDBZPC = dr("IdbZPC")
            IDB = dr("Idb")
            RbTK = dr("RbTK")

            ' With an existing header the grid is locked and greyed, and adding, deleting and date
            ' editing are switched off.
            Me.C1TrueDBGrid1.Splits(0, 0).Locked = True
            Me.C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            Me.btnDodaj.Enabled = False
            Me.btnBrisi.Enabled = False
            Me.btnBrisiretke.Enabled = False
            txtDatum.Enabled = False
        End If

        Me.C1TrueDBGrid1.TabIndex = 0
    End Sub

End Class
