' Form-side logic that saves a document dataset to the database, prints the form's document
' through a report, and fills its lines from work orders. Printing goes from Stampaj to
' spremiDummy, which loads header text into the single row of the Dummy table, and then hands
' dsPredatnice and an Idb record filter to the shared report routines. btnListaRN_Click opens the
' work-order list and copies each product of the chosen order into a line, pulling article data
' through NadjiSifruURobi into the shared Presl* variables. PoveziSRadNalozima writes line
' quantities back to the work orders and their products. Much state lives in form or module fields
' such as IDB, PONISTI and the Presl* values, so these methods rely on the form's data views being
' loaded.
Imports System.Data.SqlClient
Imports System.Math
Imports DataAccessLayer

Partial Public Class frmPredatnica
   Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes pending edits from bound controls into the datasets. Only when dsPrimka has changes
    ''' does it write TrgKnj and then DokStavke, using the SQL texts at StrSQLPPrim(1) and
    ''' StrSQLPPrim(2), either through the web service or locally through DAcc. Any exception is
    ''' shown in a message box.
    ''' </summary>
    Public Sub SpremiDataSetPrim()
        Try
            Me.BindingContext(dsPrimka.Tables("TrgKnj")).EndCurrentEdit() ' promjene iz forme idu u dataset
            Me.BindingContext(dsPrimka.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsPrimka.HasChanges Then
                ' PROMJENA is set as soon as changes exist, before the save is attempted, so it
                ' stays True even when saving fails.
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim servis As New RensaVia.FenmeFen
                ' The web-service route authenticates with the stored credentials and builds the
                ' service URL from IP_webservisa.
                If PREKO_WEB_SERVISA = True Then
                    Dim Cr As Net.NetworkCredential = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    servis.PreAuthenticate = True
                    servis.Credentials = Cr
                    servis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    servis.UpdateDst(StrSQLPPrim(1), IMEMDB, "TrgKnj", dsPrimka, TConnStrPrim)
                    ' On this route TrgKnj's changes are accepted before DokStavke is sent, so the
                    ' second call gets a dataset in which only the item rows are still marked as
                    ' changed.
                    dsPrimka.Tables("TrgKnj").AcceptChanges()
                    servis.UpdateDst(StrSQLPPrim(2), IMEMDB, "DokStavke", dsPrimka, TConnStrPrim)
                Else
                    DAcc.UpdateDstLok(StrSQLPPrim(1), IMEMDB, "TrgKnj", dsPrimka, TConnStrPrim)
                    DAcc.UpdateDstLok(StrSQLPPrim(2), IMEMDB, "DokStavke", dsPrimka, TConnStrPrim)
                End If
                ' Marks everything as saved only after both tables were written; if either call
                ' throws, this step is skipped.
                dsPrimka.AcceptChanges()
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub
    ''' <summary>
    ''' DEST 0 sends the report to the screen and any other value sends it to the printer. The
    ''' layout number comes from the list box: index 0 gives OBLIK 1 and the file PREDATNICA1.rpt
    ''' under TekPath\MatReporti.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim PunoIme As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim NewName1 As String = System.IO.Directory.GetParent(PunoIme).FullName
        NewName1 = System.IO.Directory.GetParent(NewName1).FullName
        Dim NewPath As String = NewName1 + "\Knjig"
        Cursor.Current = Cursors.WaitCursor
        ' The form's settings are stored and the Dummy header row is refreshed before the report
        ' reads dsPredatnice through dsRPT.
        spremiPostavuUBazu(Me, dsPredatnice)
        spremiDummy()
        ImeReporta = "PREDATNICA"
        OBLIK = ListBox1.SelectedIndex + 1
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        PunoImeReporta = TekPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        dsRPT = dsPredatnice
        ' Restricts the report to the current document. Str adds a leading space to a positive
        ' number, so IDB 15 yields {Predatnice.Idb}= 15.
        ReportFormula = "{Predatnice.Idb}=" + Str(IDB)
        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If
    End Sub
   ''' <summary>
   ''' Keeps Dummy as one row of header text for the report. The current row is reused if the table
   ''' has rows; otherwise a new one is made. Every Text, Memo and Broj field is cleared first so no
   ''' value from an earlier document survives, and then Text1 to Text6 take the date, labels,
   ''' warehouse and document fields.
   ''' </summary>
   Public Sub spremiDummy()
      Dim DVDummy As New DataView
      Dim vacant
      Dim RedDummy As DataRow
      Dim Dummy_CurEntry As DataRowView
      Dim CmDummy As CurrencyManager
      DVDummy.Table = DsPredatnice.Tables("Dummy")
      CmDummy = BindingContext(DsPredatnice.Tables("Dummy"))
      If (DVDummy.Count = 0) Then
         vacant = True
         RedDummy = DsPredatnice.Tables("Dummy").NewRow
      Else
         vacant = False
         Dummy_CurEntry = CmDummy.Current
         RedDummy = Dummy_CurEntry.Row
      End If
      RedDummy.Item("Text1") = ""
      RedDummy.Item("Text2") = ""
      RedDummy.Item("Text3") = ""
      RedDummy.Item("Text4") = ""
      RedDummy.Item("Text5") = ""
      RedDummy.Item("Text6") = ""
      RedDummy.Item("Text7") = ""
      RedDummy.Item("Text8") = ""
      RedDummy.Item("Text9") = ""
      RedDummy.Item("Text10") = ""
      RedDummy.Item("Text11") = ""
      RedDummy.Item("Text12") = ""
      RedDummy.Item("Text13") = ""
      RedDummy.Item("Text14") = ""
      RedDummy.Item("Text15") = ""
      RedDummy.Item("Text16") = ""
      RedDummy.Item("Text17") = ""
      RedDummy.Item("Text18") = ""
      RedDummy.Item("Text19") = ""
      RedDummy.Item("Text20") = ""
      RedDummy.Item("Text21") = ""
      RedDummy.Item("Text22") = ""
      RedDummy.Item("Text23") = ""
      RedDummy.Item("Text24") = ""
      RedDummy.Item("Text25") = ""
      RedDummy.Item("Text26") = ""
      RedDummy.Item("Text27") = ""
      RedDummy.Item("Text28") = ""
      RedDummy.Item("Text29") = ""
      RedDummy.Item("Text30") = ""
      RedDummy.Item("Text31") = ""
      RedDummy.Item("Text32") = ""
      RedDummy.Item("Text33") = ""
      RedDummy.Item("Text34") = ""
      RedDummy.Item("Text35") = ""
      RedDummy.Item("Text36") = ""
      RedDummy.Item("Text37") = ""
      RedDummy.Item("Text38") = ""
      RedDummy.Item("Text39") = ""
      RedDummy.Item("Text40") = ""
      RedDummy.Item("Text41") = ""
      RedDummy.Item("Text42") = ""
      RedDummy.Item("Text43") = ""
      RedDummy.Item("Text44") = ""
      RedDummy.Item("Text45") = ""
      RedDummy.Item("Memo") = ""
      RedDummy.Item("Broj1") = 0
      RedDummy.Item("Broj2") = 0
      RedDummy.Item("Broj3") = 0
      RedDummy.Item("Broj4") = 0
      RedDummy.Item("Broj5") = 0
      RedDummy.Item("Broj6") = 0
      RedDummy.Item("Broj7") = 0
      RedDummy.Item("Broj8") = 0
      RedDummy.Item("Broj9") = 0
      RedDummy.Item("Broj10") = 0
      RedDummy.Item("Broj11") = 0
      RedDummy.Item("Broj12") = 0
      RedDummy.Item("Broj13") = 0
      RedDummy.Item("Broj14") = 0
      RedDummy.Item("Broj15") = 0
      RedDummy.Item("Broj16") = 0
      RedDummy.Item("Broj17") = 0
      RedDummy.Item("Broj18") = 0
      RedDummy.Item("Broj19") = 0
      RedDummy.Item("Broj20") = 0

      RedDummy.Item("Text1") = txtDatum.Text
      RedDummy.Item("Text2") = lblRB.Text
      RedDummy.Item("Text3") = lblIDB.Text
      RedDummy.Item("Text4") = TekSkladiste
      RedDummy.Item("Text5") = txtDokument.Text
      RedDummy.Item("Text6") = txtImeSkl2.Text
      ' A new row is added only after it is filled, because a reused row is already in the table.
      If vacant = True Then
         DsPredatnice.Tables("Dummy").Rows.Add(RedDummy)
      End If
      RedDummy.EndEdit()
      ' If the table holds two rows, the second one (position 1) is deleted so only one header row
      ' reaches the report.
      If DVDummy.Count = 2 Then
         CmDummy.Position = 1
         Dummy_CurEntry = CmDummy.Current
         Dummy_CurEntry.Delete()
         ' This accepts changes only on Dummy, so pending note lines of DsPredatnice are kept.
         DsPredatnice.Tables("Dummy").AcceptChanges()
      End If
   End Sub
   Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
      Stampaj(0)
   End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub
    ''' <summary>
    ''' Looks TValue up with RobaDV.Find, which matches against the view's sort key, and copies the
    ''' found article's fields into the shared Presl* variables. A blank value or no match leaves
    ''' those variables unchanged, so callers then see the previous article's data.
    ''' </summary>
    Private Sub NadjiSifruURobi(ByVal TValue)
        Dim PositionFromSifre
        Try
            If Trim(TValue) <> "" Then
                PositionFromSifre = -1
                PositionFromSifre = RobaDV.Find(TValue)
                If PositionFromSifre > -1 Then
                    PreslSifra = RobaDV(PositionFromSifre).Item("Sifra")
                    PreslNaziv = RobaDV(PositionFromSifre).Item("Naziv")
                    PreslArtikl = RobaDV(PositionFromSifre).Item("Artikl")
                    PreslSpec = RobaDV(PositionFromSifre).Item("Spec")
                    PreslJed_mj = RobaDV(PositionFromSifre).Item("Jed_mj")
                    PreslBarKod = RobaDV(PositionFromSifre).Item("BarKod")
                    PreslPC = RobaDV(PositionFromSifre).Item("PC")
                    PreslMPC = RobaDV(PositionFromSifre).Item("MPC")
                    PreslPCVal = RobaDV(PositionFromSifre).Item("PCval")
                    PreslProizvodac = RobaDV(PositionFromSifre).Item("Proizvodac")
                    PreslMjera = RobaDV(PositionFromSifre).Item("Mjera")
                    ' A zero measure is turned into 1, so callers never get a zero Mjera.
                    If PreslMjera = 0 Then PreslMjera = 1
                    PreslTipPoreza = RobaDV(PositionFromSifre).Item("TipPoreza")
                    PreslPCsaPDV = RobaDV(PositionFromSifre).Item("PCsaPDV")
                    PreslStopaPDV = RobaDV(PositionFromSifre).Item("StopaPDV")
                    PreslMinKol = RobaDV(PositionFromSifre).Item("MinKol")
                    PreslSifraGrupe = RobaDV(PositionFromSifre).Item("SifraGrupe")
                    ' Stock and balance are read from columns whose names are held in GTekKol and
                    ' GTekSaldN rather than from fixed names.
                    PreslStanje = RobaDV(PositionFromSifre).Item(GTekKol)
                    PreslSaldoN = RobaDV(PositionFromSifre).Item(GTekSaldN)
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Checking the box unlocks the grid and enables the add and delete buttons and the header
    ''' fields. Clearing it locks them again and greys them out.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        If chkOmogIzm.Checked Then
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.White
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnBrisiretke.Enabled = True
            txtDatum.Enabled = True
            txtDokument.BackColor = Color.White
            txtDokument.Enabled = True
        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnBrisiretke.Enabled = False
            txtDatum.Enabled = False
            txtDokument.BackColor = Color.Gainsboro
            txtDokument.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' For each line, finds its work order by RNIdb through ListRadNalDV.Find, which moves
    ''' ListRadNalCM to that order as a side effect. It then sets the order's Status to x and its
    ''' BrKomSkl to the line's quantity. When several lines share one order, the last line processed
    ''' sets the order's BrKomSkl.
    ''' </summary>
    Public Sub PoveziSRadNalozima()
        Dim POS = -1
        Dim IDBRadNal
        Dim SIFRabota As Object = ""
        Dim SifProiz As Object = ""

        Dim drK As DataRowView
        Dim drV As DataRow
        Dim DVR As DataRowView
        ' A line's work order product gets as BrKomSkl the sum of the saved notes' lines for that
        ' order and product, so saving a note again does not count its quantities twice.
        For Each DVR In PredatniceDV
            drV = DVR.Row
            IDBRadNal = DVR("RNIdb")
            SIFRabota = drV("Sifra")
            POS = ListRadNalDV.Find(IDBRadNal)
            If POS > -1 Then
                ListRadNalCM.Position = POS
                drK = ListRadNalCM.Current
                drK.Item("BrKomSkl") = DVR("Kolicina")
                drK.Item("Status") = "x"
                drK.EndEdit()
                ' The product view stays filtered to this order after the method returns.
                RadNalProizvDV.RowFilter = "Idb=" + Str(IDBRadNal)
                For Each drK In RadNalProizvDV
                    drV = drK.Row
                    SifProiz = drV.Item("SifProiz")
                    If SIFRabota = SifProiz Then
                        ' Example: two lines for order 7 and product A, with quantities 3 and 4,
                        ' give the product a BrKomSkl of 7. The sum covers the matching rows of
                        ' the Predatnice table, not just the current line.
                        drV.Item("BrKomSkl") = dsPredatnice.Tables("Predatnice").Compute("SUM(Kolicina)", "RNIdb=" + Str(IDBRadNal) + " AND Sifra='" + SifProiz + "'")
                        drV.EndEdit()
                    End If
                Next
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' PRESLIKAJ is set to 3 before the list dialog opens. After the dialog closes, a True PONISTI
    ''' ends the method; otherwise every product of the order in PreslIDBRadNal becomes a line.
    ''' </summary>
    Private Sub btnListaRN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListaRN.Click
        Dim vacant, SIFRabota
        Dim StaraPosic = PredatniceCM.Position
        Dim NekaF As New frmListRadNal
        Dim RedRN As DataRow
        Dim RED As DataRow
        Dim FIZ
        PRESLIKAJ = 3
        NekaF.ShowDialog()
        NekaF.Dispose()
        IF PONISTI = True Then Exit Sub
        SIFRabota = ""
        RadNalProizvDV.RowFilter = "Idb=" + Str(PreslIDBRadNal)
        For Each DRV As DataRowView In RadNalProizvDV
            RedRN = DRV.Row
            SIFRabota = RedRN("SifProiz")
            PreslBrKomIzd = RedRN("BrKomIzd")
            PreslKolicina = RedRN("Kolicina")
            PreslBrKomSkl = RedRN("BrKomSkl")
            PreslUkVr = RedRN("UkRNPVr")
            ' The quantity taken is the issued count when it is present and positive, and
            ' otherwise the planned quantity. For example, Kolicina 10 with BrKomIzd 8 gives 8,
            ' and with BrKomIzd 0 or null it gives 10.
            If IsDBNull(PreslBrKomIzd) Then
                FIZ = preslKolicina
            ElseIf PreslBrKomIzd > 0 Then
                FIZ = PreslBrKomIzd
            Else
                FIZ = PreslKolicina
            End If
            Call NadjiSifruURobi(SIFRabota)
            vacant = False
            ' The current line is reused only while its Sifra is empty. A filled current line, or
            ' an empty table, causes a new row to be made, so once the first product fills a blank
            ' line the remaining products are appended.
            IF PredatniceDV.Count > 0 Then
                Dim drVC As DataRowView
                drVC = PredatniceCM.Current
                RED = drVC.Row
                If RED("Sifra") <> "" Then vacant = True
            Else
                vacant = True
            End If
            If vacant = True Then
                RED = DsPredatnice.Tables("Predatnice").NewRow
            End If
            RED.Item("Idb") = IDB
            RED.Item("BrSkl") = SklBroj
            RED.Item("RNIdb") = PreslIDBRadNal
            RED.Item("Sifra") = SIFRabota
            RED.Item("Naziv") = preslNaziv
            RED.Item("Jed_mj") = preslJed_mj
            RED.Item("Mjera") = preslMjera
            RED.Item("Artikl") = preslArtikl
            RED.Item("Spec") = preslSpec
            RED.Item("PC") = preslPC
            RED.Item("MPC") = preslMPC
            RED.Item("StopaPDV") = preslStopaPDV
            ' The expression reduces to minus PreslBrKomSkl: fiz 8 and BrKomSkl 3 give 8 - 3 - 8 =
            ' -3.
            RED.Item("FiktStanje") = fiz - PreslBrKomSkl - fiz
            ' A result whose text is NaN or one of the infinity spellings is stored as 0.
            If RED.Item("FiktStanje").ToString = "NaN" Or RED.Item("FiktStanje").ToString = "+beskonačnost" Or RED.Item("FiktStanje").ToString = "-beskonačnost" Then
                RED.Item("FiktStanje") = 0
            End If
            ' The unit price is the order product's total value spread over the quantity, so
            ' UkRNPVr 250 over 8 gives 31.25 and an Iznos of 250. With a zero quantity, Jed_cj
            ' keeps whatever value the row already had.
            If FIZ > 0 Then
                RED.Item("Jed_cj") = PreslUkVr / fiz
            End If
            RED.Item("Kolicina") = fiz
            RED.Item("Iznos") = RED.Item("Jed_cj") * RED.Item("Kolicina")
            ' A new row is added to the table only after all of its fields are set.
            If vacant = True Then
                DsPredatnice.Tables("Predatnice").Rows.Add(RED)
            End If
            RED.EndEdit()
        Next
    End Sub
End Class
