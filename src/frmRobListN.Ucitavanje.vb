Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer
Imports System.IO
Imports System.Net

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

#Region "Deklaracije"

#End Region

#Region "Load Forme"

    ''' <summary>
    ''' Builds the row filters, loads seven tables in one call, binds the views and grids, then
    ''' adjusts controls by edition flags. The whole body sits in one Try, so an exception shows
    ''' only its message and skips every step after the failing one.
    ''' </summary>
    Private Sub frmRobListN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Timer2.Interval = 2000

            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' ---------------------------
            ' DEMO ograničenja
            ' ---------------------------
            If DEMO = True Then
                ' Each filter part comes in two forms. The _R string uses DataView RowFilter
                ' syntax and goes into RobaDV.RowFilter below. The _RP string uses the report's
                ' {Roba.Field} syntax, as RPFilterStr does. In demo mode both limit rows to
                ' Counter up to 11.
                sqlDEMO_R = " AND Counter<=11"
                sqlDEMO_RP = " AND {Roba.Counter}<=11"
                If UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_R = ""
                sqlDEMO_RP = ""
            End If
            ' The group and normativ parts start empty and are only concatenated later, so empty
            ' means no restriction.
            sqlGrupa = ""
            sqlGrupaRP = ""
            sqlNormativ = ""
            sqlNormativRP = ""
            lblRobUsl.Text = "Sve"
            lblNormIzb.Text = "Sve"

            ' Slots 1 to 7 each pair a query with the table name it fills. The count 7 passed to
            ' XMLDataSet or XMLDataSetLok below matches these seven slots.
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM Postava"
            ImenaTablicaListe(2) = "Postava"

            StrSQLListe(3) = "SELECT * FROM Dummy"
            ImenaTablicaListe(3) = "Dummy"

            StrSQLListe(4) = "SELECT * FROM ListGrp"
            ImenaTablicaListe(4) = "ListGrp"

            StrSQLListe(5) = "SELECT * FROM ListUsl"
            ImenaTablicaListe(5) = "ListUsl"

            StrSQLListe(6) = "SELECT * FROM ListTbr"
            ImenaTablicaListe(6) = "ListTbr"

            StrSQLListe(7) = "SELECT * FROM Normativ"
            ImenaTablicaListe(7) = "Normativ"


            ' Authent 1 selects integrated security, and any other value uses LoginID and
            ' Password. TConnStr3 targets IMELISTMDB, the database the list tables are read from.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccess
            Dim Server As New RensaVia.FenmeFen

            ' Both branches make the same call, remote or local, and merge the returned dataset
            ' into dsRobList. Merge adds to whatever the dataset already holds; dsRobList is not
            ' cleared here.
            If PREKO_WEB_SERVISA = True Then
                Dim Kredit As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                Server.PreAuthenticate = True
                Server.Credentials = Kredit
                Server.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsRobList.Merge(Server.XMLDataSet(7, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsRobList.Merge(DAcc.XMLDataSetLok(7, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

#Region "ROBA"
            ' Roba - Tablica
            RobaDV = New DataView
            ' The article view is editable and starts with the saved sort order SORTLAStr.
            With RobaDV
                .Table = dsRobList.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = Dekl.SORTLAStr
            End With
            ' RobaCM tracks the current article. BeforeColEdit, AfterColUpdate,
            ' PrekopirajPodatkeIzModela and the add handlers all read or move it.
            RobaCM = CType(BindingContext(RobaDV), CurrencyManager)

            C1TrueDBGrid1.SetDataBinding(RobaDV, "", True)

#End Region

#Region "ListGrp"
            ' ListGrp - Tablica
            ListGrpDV = New DataView
            ' ListGrp and ListTbr are lookup views. ListTbrDV is searched by StopaPDV in
            ' AfterColUpdate to fill Tbr.
            With ListGrpDV
                .Table = dsRobList.Tables("ListGrp")
                .Sort = "Sifra"
            End With
            ListGrpCM = CType(BindingContext(ListGrpDV), CurrencyManager)
#End Region

#Region "ListTbr"
            ' ListTbr - Tablica
            ListTbrDV = New DataView
            With ListTbrDV
                .Table = dsRobList.Tables("ListTbr")
                .Sort = "Tbr"
            End With
            ListTbrCM = CType(BindingContext(ListTbrDV), CurrencyManager)
#End Region

#Region "ListUsl"

            ' ListUsl - Tablica
            ListUslDV = New DataView
            ' The service list is editable and bound to the second grid, ordered by Red_br.
            With ListUslDV
                .Table = dsRobList.Tables("ListUsl")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            ListUslCM = CType(BindingContext(ListUslDV), CurrencyManager)
            C1TrueDBGrid2.SetDataBinding(ListUslDV, "", True)


#End Region

#Region "Normativ"

            ' Normativ - Tablica
            NormativDV = New DataView
            ' NormativDV is not bound to a grid. AfterColUpdate filters it by Sifra to push MPC
            ' changes into the normativ rows.
            With NormativDV
                .Table = dsRobList.Tables("Normativ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            NormativCM = CType(BindingContext(NormativDV), CurrencyManager)

#End Region

#Region "Postavljanje TextBox-a"

            PostaviTextBox1()

            ' In either copy mode the service list becomes read-only: add-new is off, the priced
            ' columns are greyed, two buttons are disabled and the split is locked. Only mode 5
            ' shows the service-list label.
            If PRESLIKAJ = True Or PRESLIKAJ = 5 Then
                chkOmogIzmj.Checked = False
                rbIzdvoji.Checked = True

                C1TrueDBGrid2.AllowAddNew = False
                C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.HighlightCell
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Naziv").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Jed_mj").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("PCbezPDV").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("TipPoreza").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("StopaPDV").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("PCsaPDV").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Refresh()
                BouncingHoverButton3.Enabled = False
                BouncingHoverButton4.Enabled = False
                C1TrueDBGrid2.Splits(0, 0).Locked = True

                If PRESLIKAJ = 5 Then
                    lblListaUsl.Visible = True
                Else
                    lblListaUsl.Visible = False
                End If
            Else
                chkOmogIzmj.Checked = True
            End If

            ' LISTROBUSL 1 shows the article list and hides the service-list group. Otherwise the
            ' group is shown, placed at 12,23 further down.
            If LISTROBUSL = 1 Then
                lblListArt.BorderStyle = BorderStyle.FixedSingle
                lblListaUsl.BorderStyle = BorderStyle.None
                grpListaUsl.Visible = False
            Else
                lblListArt.BorderStyle = BorderStyle.None
                lblListaUsl.BorderStyle = BorderStyle.FixedSingle
                grpListaUsl.Visible = True
            End If

            ' An empty ListTbr is filled before any Tbr lookup in AfterColUpdate can run against
            ' it.
            If ListTbrDV.Count = 0 Then
                DodajTarifneBrojeve()
            End If

            If FPrinter = 2 Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Jed_mj").Button = True
            End If

            ' PONISTI starts True. btnDodaj sets it False once a row has been added.
            PONISTI = True

            grpListaUsl.Left = 12
            grpListaUsl.Top = 23
            ' The stock column is repointed at whichever field ZDekl.GTekKol names, so the same
            ' grid column can show different quantity fields.
            C1TrueDBGrid1.Splits(0).DisplayColumns("Stanje na skladištu").DataColumn.DataField = ZDekl.GTekKol

            ' RobUsl>-5 admits every RobUsl value above -5. Otherwise only RobUsl=1 rows pass and
            ' the toggle button is disabled.
            If PRIKAZUJ_USLUGE = True Then
                sqlRobUsl = "RobUsl>-5"
                sqlRobUslRP = "{Roba.RobUsl}>-5"
            Else
                sqlRobUsl = "RobUsl=1"
                sqlRobUslRP = "{Roba.RobUsl}=1"
                lblRobUsl.Text = "Samo roba"
                btnRobUsl.Enabled = False
            End If

            ' Hiding normativs adds GotProizv=0 to both filter forms and disables both normativ
            ' buttons.
            If PRIKAZUJ_NORMATIV = False Then
                btnNormIzb.Enabled = False
                lblNormIzb.Text = "Samo jednostavni"
                sqlNormativ = " AND GotProizv=0"
                sqlNormativRP = " AND {Roba.GotProizv}=0"
                btnNormativ.Enabled = False
            End If

            ' TMODUL 6 always shows the packaging button. Otherwise it is hidden only when
            ' VRZ_POVRATNANAKNADA is False, and in any other case it keeps its designer
            ' visibility.
            If TMODUL = 6 Then
                btnAmbalaza.Visible = True
            ElseIf VRZ_POVRATNANAKNADA = False Then
                btnAmbalaza.Visible = False
            End If

            ' Only the RobUsl part lacks a leading " AND ", so the string stays valid whichever
            ' other parts are empty. For example, "RobUsl=1" & " AND GotProizv=0" & "" & " AND
            ' Counter<=11".
            RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlGrupa + sqlDEMO_R
            ' A preselected code moves the current row to it. A result of -1 means no match, and
            ' the position stays where it was.
            If ZDekl.ZArtikl <> "" Then
                Dim iPointer = _findRowJedanPoJedan0(ZDekl.ZArtikl, "Sifra", RobaCM, RobaDV)
                If iPointer > -1 Then RobaCM.Position = iPointer
            End If

            GroupBox2.Visible = False
            GroupBox1.Height = 97
            PodesiVerzijuUProzoru()
            ZDekl.PohranaTip = 2
            ZDekl.PohranaImeTipa = "Lista artikala"


            btnPreracun.Visible = True

            If SORTLA = 1 Then chkSpremiSort.Checked = True


            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            ' btnLayout toggles from this file as its starting layout, so both must agree on which
            ' file is loaded first.
            LayOutFile = "RobListLyt.xml"
            LayoutPath = App_path() + "\" + LayOutFile

            ' The saved layout is loaded only for the article list, and only when LAYOUTIPRIKAZ is
            ' set and the file exists. Otherwise the designer layout stays.
            If LISTROBUSL = 1 Then
                If LAYOUTIPRIKAZ And File.Exists(LayoutPath) Then
                    C1TrueDBGrid1.LoadLayout(LayoutPath)
                End If
            End If

            ' Each column is checked with ColumnExistsTDB before its display column is touched, so
            ' a layout without that column is left as it is.
            If UGOSTITELJ = "0" Then
                If ColumnExistsTDB(C1TrueDBGrid1, "StopaPPotr") = True Then
                    C1TrueDBGrid1.Splits(0).DisplayColumns("StopaPPotr").Visible = False
                End If
            End If

            If VRZ_AUTOSERVIS = True Then
                If ColumnExistsTDB(C1TrueDBGrid1, "StopaTros") = True Then
                    C1TrueDBGrid1.Splits(0).DisplayColumns("StopaTros").Visible = True
                End If
            ElseIf ColumnExistsTDB(C1TrueDBGrid1, "StopaTros") = True Then
                C1TrueDBGrid1.Splits(0).DisplayColumns("StopaTros").Visible = False
            End If

            ' When VRZ_ZLATAR is False, Gramaza and MPCVal are hidden along with the search
            ' button. Otherwise the label button is hidden and both Zebra buttons move up to its
            ' Top.
            If VRZ_ZLATAR = False Then
                If ColumnExistsTDB(C1TrueDBGrid1, "Gramaza") = True Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Gramaza").Visible = False
                If ColumnExistsTDB(C1TrueDBGrid1, "MPCVal") = True Then C1TrueDBGrid1.Splits(0, 0).DisplayColumns("MPCVal").Visible = False
                btnTraziUDrugom.Visible = False
            Else
                btnEtikete.Visible = False
                btnEtiketeZebra.Top = btnEtikete.Top
                btnZebra.Top = btnEtikete.Top
            End If

            SrediDugmadImages(Me)

            ' While chkOmogIzm is visible, the grid opens read-only: no update or add, a locked
            ' and greyed split, and the add, delete and open commands disabled.
            If chkOmogIzm.Visible = True Then
                C1TrueDBGrid1.AllowUpdate = False
                C1TrueDBGrid1.Style.BackColor = Color.Gainsboro
                C1TrueDBGrid1.Splits(0).Locked = True
                Dim tmp = C1TrueDBGrid1.Col
                If C1TrueDBGrid1.Splits(0).Locked Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                ElseIf C1TrueDBGrid1.Splits(0).DisplayColumns.Item(tmp).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If

                C1TrueDBGrid1.AllowAddNew = False
                C1TrueDBGrid1.Splits(0).Style.backColor = Color.Gainsboro
                btnNovi.Enabled = False
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                btnOtvori.Enabled = False
                mnuDodaj.Enabled = False
                mnuBrisi.Enabled = False
                If ZDekl.STATDOZV = 3 Then
                    btnDodaj.Enabled = False
                    btnNovi.Enabled = False
                    BouncingHoverButton4.Enabled = False
                    C1TrueDBGrid1.AllowAddNew = False
                End If
            End If

            Me.Height = 658

            If OznSveRobList = False Then mnuOznSve.Visible = False
#End Region

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Adds a blank row straight into the grid for in-place typing, without the frmArtikl dialog.
    ''' STATDOZV 3 jumps to the exit label and adds nothing.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            If ZDekl.STATDOZV = 3 Then GoTo Proslo
            If ZDekl.DEMO Then
                ' In demo mode, more than ten listed rows block the add and set PONISTI.
                If RobaDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            ' With no sort the view keeps table order, so the appended row shows last. Moving the
            ' position to the end below then lands on it.
            RobaDV.Sort = ""

            Dim workRow As DataRow
            workRow = dsRobList.Tables("Roba").NewRow()
            ' Every field the grid and filters read gets a non-null default. Mjera is assigned
            ' twice and ends as 1. RobUsl 1 and GotProizv 0 let the row pass the RobUsl and
            ' GotProizv filter parts.
            workRow("Sifra") = ""
            workRow("Naziv") = ""
            workRow("Artikl") = ""
            workRow("Jed_mj") = ""
            workRow("BarKod") = ""
            workRow("PC") = 0
            workRow("MPC") = 0
            workRow("PCVal") = 0
            workRow("Proizvodac") = ""
            workRow("Mjera") = 0
            workRow("PCsaPDV") = 0
            workRow("StopaPDV") = 0
            workRow("StopaPPotr") = 0
            workRow("MinKol") = 0
            workRow("TipPoreza") = "0"
            workRow("Mjera") = 1
            workRow("DodanArt") = 2
            workRow("Rabat1") = 0
            workRow("Rabat2") = 0
            workRow("Rabat3") = 0
            workRow("Rabat4") = 0
            workRow("Rabat5") = 0
            For i = 1 To 50
                workRow("TekKol" & i.ToString) = 0
                workRow("TekSaldN" & i.ToString) = 0
                workRow("TekSaldP" & i.ToString) = 0
            Next
            workRow("RobUsl") = 1
            workRow("FPUpd") = 1
            workRow("Normativ") = 0
            workRow("GotProizv") = 0
            workRow("Ambalaza") = 0
            ' Rb is the row count before the add, plus one. With 7 rows the new row gets 8.
            workRow("Rb") = RobaDV.Table.Rows.Count + 1

            dsRobList.Tables("Roba").Rows.Add(workRow)
            workRow.EndEdit()

            Dim tmp2 = RobaCM.Position
            ' Count is one past the last index. The manager stops at the last row, which is the
            ' new one because the sort was cleared.
            RobaCM.Position = RobaDV.Count
            C1TrueDBGrid1.Col = 0
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            ' Sifra is unlocked so the code can be typed. AfterColUpdate locks it again after the
            ' first edit.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Splits(0).Locked = False

            PONISTI = False
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

' Reached by the STATDOZV 3 jump, and also after a caught exception, since the Catch falls through
' to it.
Proslo: Exit Sub

    End Sub

End Class
