' Fills, clears and totals the current line of a return document, and prints the document through
' a report. Choosing an article in the lookup grid Table3 copies its fields onto the line that
' DokStavkeCM points at, and UpisiPraznineURed writes blank defaults instead. IzrUkNVZaBrisati
' sums NV into UkNV, and SpremiNVZaBrisati writes that sum onto the TrgKnj row at TekPozTrgKnj, so
' the sum must run first. Printing saves the form, refreshes the single Dummy row with header
' texts, sets the ZDekl report fields and sends the report to the screen or the printer.
Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the article currently selected through RobaCM3 onto the current document line, then
    ''' hides the lookup and moves the grid to the quantity column.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()
        Dim DT As DataTable
        ' Copy gives a separate snapshot table, so later edits to DokStavke do not show in the
        ' view built on it below.
        DT = dsPovratnicaProd.Tables("DokStavke").Copy

        Dim DokStavkeDR As DataRowView
        Dim RobaDR3 As DataRowView
        Dim RobaDV As DataView
        Dim RobaCM As CurrencyManager

        Dim TekStavka, OldNazivArtikla As Object
        Dim SifraRobe As Object
        Dim NazivRobe As Object

        DokStavkeDR = DokStavkeCM.Current

        RobaDR3 = RobaCM3.Current

        TekStavka = DokStavkeCM.Position
        OldNazivArtikla = -1

        SifraRobe = RobaDR3.Item("Sifra")
        NazivRobe = RobaDR3.Item("Naziv")

        ' When the chosen code is not blank, a view over the snapshot with the same row filter as
        ' DokStavkeDV is registered with the form's binding context.
        If Trim(SifraRobe) <> "" Then
            RobaDV = New DataView
            RobaDV = New DataView
            RobaDV.Table = DT
            RobaDV.RowFilter = DokStavkeDV.RowFilter

            RobaCM = CType(Me.BindingContext.Item(RobaDV), CurrencyManager)

        End If

        DokStavkeDR.Item("Sifra") = RobaDR3.Item("Sifra")
        DokStavkeDR.Item("Naziv") = RobaDR3.Item("Naziv")
        DokStavkeDR.Item("Jed_mj") = RobaDR3.Item("Jed_mj")
        DokStavkeDR.Item("Mjera") = RobaDR3.Item("Mjera")
        DokStavkeDR.Item("Artikl") = RobaDR3.Item("Artikl")
        DokStavkeDR.Item("Spec") = RobaDR3.Item("Spec")
        DokStavkeDR.Item("PC") = RobaDR3.Item("PC")
        ' PocPC takes the same PC as PC, so every freshly chosen line starts with the two prices
        ' equal.
        DokStavkeDR.Item("PocPC") = RobaDR3.Item("PC")
        DokStavkeDR.Item("StopaPDV") = RobaDR3.Item("StopaPDV")
        ' The four amount columns go back to 0, so amounts left by an article chosen earlier on
        ' this line do not stay.
        DokStavkeDR.Item("DugujeN") = 0
        DokStavkeDR.Item("DugujeP") = 0
        DokStavkeDR.Item("PotrazujeN") = 0
        DokStavkeDR.Item("PotrazujeP") = 0

        Table3.Visible = False

        ' dc and ind are form-level fields; selecting the Kolicina column lets the user type the
        ' quantity straight after picking the article.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind
        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Resets the current line to empty values; Mjera gets 1 rather than 0, while every price, rate
    ''' and amount gets 0.
    ''' </summary>
    Private Sub UpisiPraznineURed()

        ' With Resume Next a failing statement is skipped and the rest still run; if RobaCM is
        ' Nothing, for example, the read below fails and the line is still cleared.
        On Error Resume Next
        ' An empty view has no current row to clear.
        If DokStavkeDV.Count = 0 Then Exit Sub
        Dim DokStavkeDR As DataRowView
        DokStavkeDR = DokStavkeCM.Current
        Dim RobaDR As DataRowView

        RobaDR = RobaCM.Current

        DokStavkeDR.Item("Sifra") = ""
        DokStavkeDR.Item("Naziv") = ""
        DokStavkeDR.Item("Jed_mj") = ""
        DokStavkeDR.Item("Mjera") = 1
        DokStavkeDR.Item("Artikl") = ""
        DokStavkeDR.Item("Spec") = ""
        DokStavkeDR.Item("PC") = 0
        DokStavkeDR.Item("PocPC") = 0
        DokStavkeDR.Item("StopaPDV") = 0
        DokStavkeDR.Item("DugujeN") = 0
        DokStavkeDR.Item("DugujeP") = 0
        DokStavkeDR.Item("PotrazujeN") = 0
        DokStavkeDR.Item("PotrazujeP") = 0

        Table3.Visible = False

        C1TrueDBGrid1.Focus()

        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        ' This places the cursor on Sifra.
        C1TrueDBGrid1.Col = ind

    End Sub

    ''' <summary>
    ''' Zeroes the four totals, then adds NV over the rows visible in DokStavkeDV, so its row filter
    ''' applies; only UkNV is summed, and the other three stay 0. Lines with NV 10.5 and 4.25 give
    ''' UkNV 14.75.
    ''' </summary>
    Public Sub IzrUkNVZaBrisati()


        Try
            Dim DokStavkeDR As DataRowView
            Dim DetailsDR As DataRow
            Dim TmpDV As DataView
            TmpDV = DokStavkeDV
            UkPVSaPDV = 0
            UkPVBPDV = 0
            UkPDV = 0
            UkNV = 0

            ' On an empty view the totals stay at 0.
            If DokStavkeDV.Count = 0 Then Exit Sub

            For Each DokStavkeDR In TmpDV
                DetailsDR = DokStavkeDR.Row
                ' A DBNull NV makes the late-bound addition throw; the message box then shows it
                ' and UkNV keeps the partial sum.
                UkNV = UkNV + DetailsDR.Item("NV")

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves TrgKnjCM to TekPozTrgKnj and stores the negated UkNV as NV and PVBPDV minus UkNV as
    ''' Marza; PVBPDV 100 and UkNV 14.75 give NV -14.75 and Marza 85.25.
    ''' </summary>
    Private Sub SpremiNVZaBrisati()
        Try
            TrgKnjCM.Position = TekPozTrgKnj

            Dim TrgKnjDR As DataRowView
            TrgKnjDR = TrgKnjCM.Current
            TrgKnjDR.Item("NV") = -UkNV
            ' Format "Fixed" rounds to two decimals in the current culture and CDbl reads it back,
            ' so 85.257 becomes 85.26.
            TrgKnjDR.Item("Marza") = CDbl(Format(TrgKnjDR.Item("PVBPDV") - UkNV, "Fixed"))

            ' EndEdit commits the edit on the row.
            TrgKnjDR.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        ' 0 sends the report to the screen.
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        ' Any value other than 0 sends the report to the printer.
        Stampaj(1)
    End Sub


    Private Sub Stampaj(ByVal DEST As Object)
        Dim pathIzlaz As String
        Dim workingDirectory As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim ProjectDirectory As String = System.IO.Directory.GetParent(workingDirectory).FullName
        ProjectDirectory = System.IO.Directory.GetParent(ProjectDirectory).FullName
        pathIzlaz = ProjectDirectory + "\Knjig"

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The form's data is saved and the Dummy row refreshed before the report reads the
        ' dataset.
        spremiPostavuUBazu(Me, dsPovratnicaProd)
        spremiDummy()

        ZDekl.ImeReporta = "POVPROD"
        ' The list index is zero-based, so the first entry is form 1.
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1

        ' Str puts a leading space before a positive number, which Trim removes; form 2 gives
        ' POVPROD2.rpt, looked up under TekPath\MatReporti.
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = TekPath + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.dsRPT = dsPovratnicaProd

        'filtriranje pripadnosti reportu 
        ZDekl.ReportFormula = "{DokStavke.Tip}=" & Str(6) & " AND {DokStavke.Idb}=" & Str(ZDekl.IDB)

        ' DEST is compared with 0 only; every other value prints on paper.
        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If

    End Sub

    ''' <summary>
    ''' Keeps exactly one row in Dummy for the report header: a new row when the table is empty,
    ''' otherwise the row current in Dummy's CurrencyManager.
    ''' </summary>
    Public Sub spremiDummy()
        'dodaj jedan redak u Dummy tabelu  ako tabela ne sadrzava redak i postavi vrijednost varijable za buduce azuriranje
        Dim ZeroRow As Object
        Dim DummyRow As DataRow
        Dim DummyCM As CurrencyManager, DummyDVTmp As New DataView
        DummyDVTmp.Table = dsPovratnicaProd.Tables("Dummy")
        DummyCM = CType(Me.BindingContext.Item(dsPovratnicaProd.Tables("Dummy")), CurrencyManager)

        If DummyDVTmp.Count = 0 Then
            ZeroRow = True
            DummyRow = dsPovratnicaProd.Tables("Dummy").NewRow
        Else
            ZeroRow = False
            Dim DummyRowView As DataRowView
            DummyRowView = CType(DummyCM.Current, DataRowView)
            DummyRow = DummyRowView.Row
        End If

        ' All text, memo and number fields are cleared first, so values from an earlier print are
        ' gone; Text5 stays blank afterwards.
        DummyRow("Text1") = ""
        DummyRow("Text2") = ""
        DummyRow("Text3") = ""
        DummyRow("Text4") = ""
        DummyRow("Text5") = ""
        DummyRow("Text6") = ""
        DummyRow("Text7") = ""
        DummyRow("Text8") = ""
        DummyRow("Text9") = ""
        DummyRow("Text10") = ""
        DummyRow("Text11") = ""
        DummyRow("Text12") = ""
        DummyRow("Text13") = ""
        DummyRow("Text14") = ""
        DummyRow("Text15") = ""
        DummyRow("Text16") = ""
        DummyRow("Text17") = ""
        DummyRow("Text18") = ""
        DummyRow("Text19") = ""
        DummyRow("Text20") = ""
        DummyRow("Text21") = ""
        DummyRow("Text22") = ""
        DummyRow("Text23") = ""
        DummyRow("Text24") = ""
        DummyRow("Text25") = ""
        DummyRow("Text26") = ""
        DummyRow("Text27") = ""
        DummyRow("Text28") = ""
        DummyRow("Text29") = ""
        DummyRow("Text30") = ""
        DummyRow("Text31") = ""
        DummyRow("Text32") = ""
        DummyRow("Text33") = ""
        DummyRow("Text34") = ""
        DummyRow("Text35") = ""
        DummyRow("Text36") = ""
        DummyRow("Text37") = ""
        DummyRow("Text38") = ""
        DummyRow("Text39") = ""
        DummyRow("Text40") = ""
        DummyRow("Text41") = ""
        DummyRow("Text42") = ""
        DummyRow("Text43") = ""
        DummyRow("Text44") = ""
        DummyRow("Text45") = ""
        DummyRow("Memo") = ""

        DummyRow("Broj1") = 0
        DummyRow("Broj2") = 0
        DummyRow("Broj3") = 0
        DummyRow("Broj4") = 0
        DummyRow("Broj5") = 0
        DummyRow("Broj6") = 0
        DummyRow("Broj7") = 0
        DummyRow("Broj8") = 0
        DummyRow("Broj9") = 0
        DummyRow("Broj10") = 0
        DummyRow("Broj11") = 0
        DummyRow("Broj12") = 0
        DummyRow("Broj13") = 0
        DummyRow("Broj14") = 0
        DummyRow("Broj15") = 0
        DummyRow("Broj16") = 0
        DummyRow("Broj17") = 0
        DummyRow("Broj18") = 0
        DummyRow("Broj19") = 0
        DummyRow("Broj20") = 0

        ' Header values come straight from the form's text boxes, labels and TekSkladiste.
        DummyRow("Text1") = txtDatum.Text
        DummyRow("Text2") = txtDobavljac.Text
        DummyRow("Text3") = txtDokument.Text
        DummyRow("Text4") = TekSkladiste
        DummyRow("Text6") = lblRB.Text
        DummyRow("Text7") = lblIDB.Text

        If ZeroRow = True Then
            ' The new row is added only after it is filled, and only when the table was empty.
            dsPovratnicaProd.Tables("Dummy").Rows.Add(DummyRow)
        End If
        DummyRow.EndEdit()

        ' With two rows, the second is deleted. AcceptChanges then runs only on Dummy, so pending
        ' changes in the other tables of the dataset are kept.
        If DummyDVTmp.Count = 2 Then
            DummyCM.Position = 1
            Dim DummyRowView As DataRowView
            DummyRowView = CType(DummyCM.Current, DataRowView)
            DummyRowView.Delete()
            dsPovratnicaProd.Tables("Dummy").AcceptChanges()
        End If

    End Sub


    ''' <summary>
    ''' Checked unlocks the grid split and enables the header fields and row buttons on white;
    ''' unchecked locks them and greys them with Gainsboro.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged

        If chkOmogIzm.Checked = True Then
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = System.Drawing.Color.White
            txtDobavljac.BackColor = System.Drawing.Color.White
            txtDobavljac.Enabled = True
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnBrisiretke.Enabled = True
            btnDobavljac.Enabled = True
            txtDatum.Enabled = True
            txtDokument.BackColor = System.Drawing.Color.White
            txtDokument.Enabled = True
        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = System.Drawing.Color.Gainsboro
            txtDobavljac.BackColor = System.Drawing.Color.Gainsboro
            txtDobavljac.Enabled = False
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnBrisiretke.Enabled = False
            btnDobavljac.Enabled = False
            txtDatum.Enabled = False
            txtDokument.BackColor = System.Drawing.Color.Gainsboro
            txtDokument.Enabled = False
        End If


    End Sub

End Class
