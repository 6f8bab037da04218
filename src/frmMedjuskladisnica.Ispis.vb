' Saves pending receipt edits and prints the inter-warehouse transfer document. SpremiDataSetPrim
' pushes open edits into the bound tables and, when dsPrimka has changes, writes TrgKnj and then
' DokStavke either through the RensaVia.FenmeFen web service or through DAcc, and accepts the
' changes afterwards. Stampaj refreshes the Dummy row through spremiDummy, fills the ZDekl report
' fields from the list box selection and the current IDB, and sends the report to screen or
' printer. The edit checkbox handler locks or unlocks the grid and the editing controls together.
Option Strict Off
Option Explicit On

Imports DataAccessLayer
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ending the current edits first moves values still sitting in bound controls into their rows,
    ''' so HasChanges also counts the last field the user typed in.
    ''' </summary>
    Public Sub SpremiDataSetPrim()
        Try
            Me.BindingContext(dsPrimka.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsPrimka.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsPrimka.HasChanges Then
                ' PROMJENA is set before saving, so it is already True even if a save below
                ' throws.
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim serv As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    serv.PreAuthenticate = True
                    serv.Credentials = myCredentials
                    serv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    serv.UpdateDst(StrSQLPPrim(1), IMEMDBODR, "TrgKnj", Me.dsPrimka, TConnStrPrim)
                    ' Marking TrgKnj unchanged here means the DokStavke call receives the dataset
                    ' with only DokStavke rows still pending.
                    Me.dsPrimka.Tables("TrgKnj").AcceptChanges()
                    serv.UpdateDst(StrSQLPPrim(2), IMEMDBODR, "DokStavke", Me.dsPrimka, TConnStrPrim)
                Else
                    ' The local path makes both calls on the same dataset without accepting
                    ' changes between them.
                    DAcc.UpdateDstLok(StrSQLPPrim(1), IMEMDBODR, "TrgKnj", Me.dsPrimka, TConnStrPrim)
                    DAcc.UpdateDstLok(StrSQLPPrim(2), IMEMDBODR, "DokStavke", Me.dsPrimka, TConnStrPrim)
                End If

                ' Accepting only after both updates leaves HasChanges False for the next call; if
                ' either update throws, this line is skipped and the rows stay pending.
                dsPrimka.AcceptChanges()
            End If
        Catch ex As Exception
            ' Errors are only shown to the user and are not rethrown to the caller.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' DEST is untyped: 0 sends the report to the screen, and any other value sends it to the
    ''' printer.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        'DEST=0 na ekran   DEST=1  na printer

        Dim PutData As String
        Dim datadir As String
        Dim path As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

        datadir = System.IO.Directory.GetParent(path).FullName
        datadir = System.IO.Directory.GetParent(datadir).FullName
        PutData = datadir & "\Knjig"

        Cursor.Current = Cursors.WaitCursor

        Funkcije.spremiPostavuUBazu(Me, dsMedjuskladisnice)
        ' Refreshes the Dummy row so the report header shows the form's current date, warehouse
        ' names and document numbers.
        Me.spremiDummy()

        ZDekl.ImeReporta = "INTPREN"
        ' The list position picks the layout: index 1 gives OBLIK 2 and the file INTPREN2.rpt,
        ' while no selection (index -1) gives OBLIK 0 and INTPREN0.rpt.
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ' Str puts a leading space before a positive number, and Trim removes it so the file name
        ' has no gap.
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = TekPath + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.dsRPT = Me.dsMedjuskladisnice
        ' For IDB 15 this yields "{DokStavke.Tip}= 2 AND {DokStavke.Idb}= 15", which keeps the
        ' report to this document's type-2 items.
        ZDekl.ReportFormula = "{DokStavke.Tip}=" & Str(2) & " AND {DokStavke.Idb}=" & Str(ZDekl.IDB)

        If DEST = 0 Then
            Funkcije.stampajReportNaEkran(ZDekl.OBLIK)
        Else
            Funkcije.stampajReportNaPapir(ZDekl.OBLIK)
        End If

    End Sub
    ''' <summary>
    ''' Keeps Dummy as a single reused row: if none exists, a new row is built; otherwise the row
    ''' under the currency manager is overwritten.
    ''' </summary>
    Public Sub spremiDummy()
        Dim dodajNoviRed
        Dim novidummyRow As DataRow
        Dim mdummy As New DataView
        mdummy.Table = Me.dsMedjuskladisnice.Tables("Dummy")

        Dim CurMgrd As CurrencyManager
        CurMgrd = CType(BindingContext(Me.dsMedjuskladisnice.Tables("Dummy")), CurrencyManager)

        If mdummy.Count = 0 Then
            dodajNoviRed = True
            novidummyRow = Me.dsMedjuskladisnice.Tables("Dummy").NewRow()
        Else
            dodajNoviRed = False
            ' The row that gets overwritten is the one the currency manager currently points at,
            ' not necessarily the first row in the table.
            Dim TRV As DataRowView = CType(CurMgrd.Current, DataRowView)
            novidummyRow = TRV.Row
        End If


        ' Every column is blanked or zeroed first, so values from an earlier print cannot leak
        ' into this report.
        novidummyRow("Text1") = ""
        novidummyRow("Text2") = ""
        novidummyRow("Text3") = ""
        novidummyRow("Text4") = ""
        novidummyRow("Text5") = ""
        novidummyRow("Text6") = ""
        novidummyRow("Text7") = ""
        novidummyRow("Text8") = ""
        novidummyRow("Text9") = ""
        novidummyRow("Text10") = ""
        novidummyRow("Text11") = ""
        novidummyRow("Text12") = ""
        novidummyRow("Text13") = ""
        novidummyRow("Text14") = ""
        novidummyRow("Text15") = ""
        novidummyRow("Text16") = ""
        novidummyRow("Text17") = ""
        novidummyRow("Text18") = ""
        novidummyRow("Text19") = ""
        novidummyRow("Text20") = ""
        novidummyRow("Text21") = ""
        novidummyRow("Text22") = ""
        novidummyRow("Text23") = ""
        novidummyRow("Text24") = ""
        novidummyRow("Text25") = ""
        novidummyRow("Text26") = ""
        novidummyRow("Text27") = ""
        novidummyRow("Text28") = ""
        novidummyRow("Text29") = ""
        novidummyRow("Text30") = ""
        novidummyRow("Text31") = ""
        novidummyRow("Text32") = ""
        novidummyRow("Text33") = ""
        novidummyRow("Text34") = ""
        novidummyRow("Text35") = ""
        novidummyRow("Text36") = ""
        novidummyRow("Text37") = ""
        novidummyRow("Text38") = ""
        novidummyRow("Text39") = ""
        novidummyRow("Text40") = ""
        novidummyRow("Text41") = ""
        novidummyRow("Text42") = ""
        novidummyRow("Text43") = ""
        novidummyRow("Text44") = ""
        novidummyRow("Text45") = ""
        novidummyRow("Memo") = ""

        novidummyRow("Broj1") = 0
        novidummyRow("Broj2") = 0
        novidummyRow("Broj3") = 0
        novidummyRow("Broj4") = 0
        novidummyRow("Broj5") = 0

        novidummyRow("Broj6") = 0
        novidummyRow("Broj7") = 0
        novidummyRow("Broj8") = 0
        novidummyRow("Broj9") = 0
        novidummyRow("Broj10") = 0

        novidummyRow("Broj11") = 0
        novidummyRow("Broj12") = 0
        novidummyRow("Broj13") = 0
        novidummyRow("Broj14") = 0
        novidummyRow("Broj15") = 0

        novidummyRow("Broj16") = 0
        novidummyRow("Broj17") = 0
        novidummyRow("Broj18") = 0
        novidummyRow("Broj19") = 0
        novidummyRow("Broj20") = 0


        ' Only Text1 and Text4 to Text7 get form values; all other columns stay empty or zero.
        novidummyRow("Text1") = Me.txtDatum.Text
        novidummyRow("Text4") = Me.txtImeSkl1.Text
        novidummyRow("Text5") = Me.txtImeSkl2.Text
        novidummyRow("Text6") = Me.lblRB.Text
        novidummyRow("Text7") = Me.lblIDB.Text

        ' A new row joins the table only after all its columns are filled.
        If dodajNoviRed = True Then Me.dsMedjuskladisnice.Tables("Dummy").Rows.Add(novidummyRow)
        novidummyRow.EndEdit()

        ' If the table holds exactly two rows, the second one is deleted. AcceptChanges then
        ' removes it for good; it runs only on Dummy, so other pending changes in
        ' dsMedjuskladisnice are kept.
        If mdummy.Count = 2 Then
            ' Position 1 is the second row, because positions count from zero.
            CurMgrd.Position = 1
            Dim mdrv As DataRowView = CurMgrd.Current
            mdrv.Delete()
            Me.dsMedjuskladisnice.Tables("Dummy").AcceptChanges()
        End If
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)

    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)

    End Sub

    ''' <summary>
    ''' One checkbox switches the whole editing surface, so the grid and the buttons are always
    ''' locked or unlocked together.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged

        If chkOmogIzm.Checked = True Then
            ' Unlocking the first split lets grid cells be edited, and the white background shows
            ' that editing is on.
            C1TrueDBGrid1.Splits(0, 0).Locked = False

            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.White
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnBrisiretke.Enabled = True
            ' A destination already set stays, as ObracunajOdredisnoSkladiste looks up the
            ' transfer's receipt in it.
            Button1.Enabled = Trim(ImeSkl2 & "") = ""
            txtDatum.Enabled = True
            txtDokument.BackColor = Color.White
            txtDokument.Enabled = True
        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True

            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnBrisiretke.Enabled = False
            ' Unchecking disables Button1 whether or not a destination warehouse is set.
            Button1.Enabled = False
            txtDatum.Enabled = False
            txtDokument.BackColor = Color.Gainsboro
            txtDokument.Enabled = False
        End If

    End Sub
End Class
