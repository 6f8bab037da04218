' Fills and clears rows of the document-items grid and prepares the form's report for printing.
' Picking an article from the lookup list (Table3, through RobaCM3) copies its fields into the
' current DokStavke row, while UpisiPraznineURed blanks that row; both then hide the lookup and
' move the grid cursor to the next column to type in. Printing first writes header values from the
' form into the Dummy table through spremiDummy, then builds the report file name and record
' filter and sends the report to screen or printer. The check box switches whether the grid and
' header fields can be edited.
Option Explicit On
Imports System
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads its source from RobaCM3.Current and its target from DokStavkeCM.Current, so the lookup
    ''' and the grid must both be positioned on the wanted rows before the call.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()

        Dim tmpStavke As DataTable = dsPovratnicaNab.Tables("DokStavke").Copy
        Dim DokStavkeDR As DataRowView = DokStavkeCM.Current
        Dim TabReadOnRowDR As DataRowView = RobaCM3.Current
        Dim poz, ind As Object

        poz = DokStavkeCM.Position
        ind = -1

        Dim idroba, nazroba As Object
        idroba = TabReadOnRowDR("Sifra")
        nazroba = TabReadOnRowDR("Naziv")

        If Trim(idroba) <> "" Then
            Dim DokStavkeDV1 As New DataView
            DokStavkeDV1 = New DataView
            DokStavkeDV1.Table = tmpStavke
            DokStavkeDV1.RowFilter = DokStavkeDV.RowFilter
            Dim indeksPoRoba As CurrencyManager = _
             CType(BindingContext(DokStavkeDV1), CurrencyManager)
        End If

        ' Article data come straight from the lookup row. PocPC gets the same PC value as PC, and
        ' the DugujeN, DugujeP, PotrazujeN and PotrazujeP columns are reset to 0.
        DokStavkeDR("Sifra") = TabReadOnRowDR("Sifra")
        DokStavkeDR("Naziv") = TabReadOnRowDR("Naziv")
        DokStavkeDR("Jed_mj") = TabReadOnRowDR("Jed_mj")
        DokStavkeDR("Mjera") = TabReadOnRowDR("Mjera")
        DokStavkeDR("Artikl") = TabReadOnRowDR("Artikl")
        DokStavkeDR("Spec") = TabReadOnRowDR("Spec")
        DokStavkeDR("PC") = TabReadOnRowDR("PC")
        DokStavkeDR("PocPC") = TabReadOnRowDR("PC")
        DokStavkeDR("StopaPDV") = TabReadOnRowDR("StopaPDV")
        DokStavkeDR("DugujeN") = 0
        DokStavkeDR("DugujeP") = 0
        DokStavkeDR("PotrazujeN") = 0
        DokStavkeDR("PotrazujeP") = 0


        Table3.Visible = False

        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
        ' Me.ind writes the form-level field, not the local ind declared above. Setting Col from
        ' it puts the cursor on Kolicina, so the quantity is typed next.
        Me.ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)

        C1TrueDBGrid1.Col = Me.ind
        C1TrueDBGrid1.Focus()
    End Sub
    Private Sub UpisiPraznineURed()
        ' Any assignment below that fails is skipped silently and the following lines still run,
        ' so the row can end up only partly blanked.
        On Error Resume Next
        ' With no visible rows there is no current row to blank, so the method returns before
        ' touching the grid or Table3.
        If DokStavkeDV.Count = 0 Then Exit Sub
        Dim DokStavkeDR As DataRowView = DokStavkeCM.Current
        Dim TabReadOnRowDR As DataRowView = RobaCM.Current
        DokStavkeDR("Sifra") = ""
        DokStavkeDR("Naziv") = ""
        DokStavkeDR("Jed_mj") = ""
        ' Mjera is set to 1, unlike the other numeric columns, which get 0.
        DokStavkeDR("Mjera") = 1
        DokStavkeDR("Artikl") = ""
        DokStavkeDR("Spec") = ""
        DokStavkeDR("PC") = 0
        DokStavkeDR("PocPC") = 0
        DokStavkeDR("StopaPDV") = 0
        DokStavkeDR("DugujeN") = 0
        DokStavkeDR("DugujeP") = 0
        DokStavkeDR("PotrazujeN") = 0
        DokStavkeDR("PotrazujeP") = 0


        Table3.Visible = False
        C1TrueDBGrid1.Focus()

        ' Here dc receives the integer index of the Sifra column, not the column object as in
        ' PreslikajartiklIzTable3. The ind set below is the form field, because no local ind is
        ' declared in this method.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra"))
        ind = dc

        ' The cursor goes to Sifra.
        C1TrueDBGrid1.Col = ind
    End Sub
    ''' <summary>
    ''' DEST 0 shows the report on screen and any other value sends it to the printer; the two
    ''' button handlers below pass 0 and 1.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim Stavke As String
        Dim AppPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim dirinfo As System.IO.DirectoryInfo = System.IO.Directory.GetParent(AppPath)
        Dim path As String = dirinfo.FullName
        dirinfo = System.IO.Directory.GetParent(path)
        path = dirinfo.FullName
        Stavke = path & "\Knjig"

        Cursor.Current = Cursors.WaitCursor

        ' Form state is saved and Dummy is refilled before the report properties are set, because
        ' ZDekl.dsRPT is pointed at this same data set.
        spremiPostavuUBazu(Me, dsPovratnicaNab)
        spremiDummy()

        ZDekl.ImeReporta = "POVNAB"
        ' OBLIK is the 1-based layout number from ListBox1. Str puts a leading space before
        ' positive numbers, so Trim is needed: with the second entry selected, OBLIK is 2 and the
        ' file name becomes POVNAB2.rpt.
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = TekPath + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.dsRPT = dsPovratnicaNab
        ' Keeps rows of type 8 for the current IDB. With IDB 15 the string is {DokStavke.Tip}= 8
        ' AND {DokStavke.Idb}= 15, with the spaces that Str adds.
        ZDekl.ReportFormula = "{DokStavke.Tip}=" & Str(8) & " AND {DokStavke.Idb}=" & Str(ZDekl.IDB)
        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If
    End Sub

    ''' <summary>
    ''' Keeps one Dummy row whose text and number fields carry header values to the report. An
    ''' existing current row is reused; otherwise a new row is created and added after it is filled.
    ''' </summary>
    Sub spremiDummy()
        Dim writeNew
        Dim dv As New DataView
        dv.Table = dsPovratnicaNab.Tables("Dummy")
        Dim cm As CurrencyManager = CType(Me.BindingContext(dsPovratnicaNab.Tables("Dummy")), CurrencyManager)
        Dim dr As DataRow
        If dv.Count = 0 Then
            writeNew = True
            dr = dsPovratnicaNab.Tables("Dummy").NewRow
        Else
            writeNew = False
            Dim drv As DataRowView = cm.Current
            dr = drv.Row
        End If

        ' Every Text, Memo and Broj field is cleared first so values from an earlier print do not
        ' carry over. Only Text1 to Text4, Text6 and Text7 are then filled from the form, so Text5
        ' stays empty.
        dr("Text1") = ""
        dr("Text2") = ""
        dr("Text3") = ""
        dr("Text4") = ""
        dr("Text5") = ""
        dr("Text6") = ""
        dr("Text7") = ""
        dr("Text8") = ""
        dr("Text9") = ""
        dr("Text10") = ""
        dr("Text11") = ""
        dr("Text12") = ""
        dr("Text13") = ""
        dr("Text14") = ""
        dr("Text15") = ""
        dr("Text16") = ""
        dr("Text17") = ""
        dr("Text18") = ""
        dr("Text19") = ""
        dr("Text20") = ""
        dr("Text21") = ""
        dr("Text22") = ""
        dr("Text23") = ""
        dr("Text24") = ""
        dr("Text25") = ""
        dr("Text26") = ""
        dr("Text27") = ""
        dr("Text28") = ""
        dr("Text29") = ""
        dr("Text30") = ""
        dr("Text31") = ""
        dr("Text32") = ""
        dr("Text33") = ""
        dr("Text34") = ""
        dr("Text35") = ""
        dr("Text36") = ""
        dr("Text37") = ""
        dr("Text38") = ""
        dr("Text39") = ""
        dr("Text40") = ""
        dr("Text41") = ""
        dr("Text42") = ""
        dr("Text43") = ""
        dr("Text44") = ""
        dr("Text45") = ""

        dr("Memo") = ""


        dr("Broj1") = 0
        dr("Broj2") = 0
        dr("Broj3") = 0
        dr("Broj4") = 0
        dr("Broj5") = 0
        dr("Broj6") = 0
        dr("Broj7") = 0
        dr("Broj8") = 0
        dr("Broj9") = 0
        dr("Broj10") = 0
        dr("Broj11") = 0
        dr("Broj12") = 0
        dr("Broj13") = 0
        dr("Broj14") = 0
        dr("Broj15") = 0
        dr("Broj16") = 0
        dr("Broj17") = 0
        dr("Broj18") = 0
        dr("Broj19") = 0
        dr("Broj20") = 0

        dr("Text1") = txtDatum.Text
        dr("Text2") = txtDobavljac.Text
        dr("Text3") = txtDokument.Text
        dr("Text4") = TekSkladiste
        dr("Text6") = lblRB.Text
        dr("Text7") = lblIDB.Text

        ' A new row joins the table only after all its columns are set; a reused row is already in
        ' it.
        If writeNew = True Then
            dsPovratnicaNab.Tables("Dummy").Rows.Add(dr)
        End If
        dr.EndEdit()

        ' If two rows exist, the second is removed. AcceptChanges applies only to Dummy, so
        ' pending changes in DokStavke are kept.
        If dv.Count = 2 Then
            cm.Position = 1
            Dim drv As DataRowView = cm.Current
            drv.Delete()
            dsPovratnicaNab.Tables("Dummy").AcceptChanges()
        End If


    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        ' Checked unlocks the grid split and the header fields and shows them white; unchecked
        ' locks them with a Gainsboro background. txtDatum is only enabled or disabled, with no
        ' colour change.
        If chkOmogIzm.Checked Then
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.White
            txtDobavljac.BackColor = Color.White
            txtDobavljac.Enabled = True
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnBrisiretke.Enabled = True
            btnDobavljac.Enabled = True
            txtDatum.Enabled = True
            txtDokument.BackColor = Color.White
            txtDokument.Enabled = True

        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            txtDobavljac.BackColor = Color.Gainsboro
            txtDobavljac.Enabled = False
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnBrisiretke.Enabled = False
            btnDobavljac.Enabled = False
            txtDatum.Enabled = False
            txtDokument.BackColor = Color.Gainsboro

            txtDokument.Enabled = False
        End If

    End Sub

End Class
