' Backs the receipt form's item grid: deleting rows, recomputing running balances and totals,
' copying an article from the lookup grid Table3 into the current row, filling the Dummy table and
' starting a report, and switching editing on or off. Deleted items are kept in ObrisaneStavke,
' 1-based, with UkBrojObrisanih as the count. SrediObrisaneStavke later replays that list to
' recompute each item's card and write the resulting balances back into the goods view. Printing
' saves through spremiPostavuUBazu, refreshes the Dummy row, then sets shared report variables
' before calling the screen or paper report routine.
Imports Proizvodnja.Funkcije
Imports System.Drawing.Printing

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared with upper bound 5, so each array has six elements, indices 0 to 5.
    ''' </summary>
    Dim StrSQLP(5) As String, ImenaTablica(5) As String
    ''' <summary>
    ''' Upper bound 2 gives three elements per array.
    ''' </summary>
    Dim StrSQLListe(2) As String, ImenaTablicaListe(2) As String

    Dim ws As New RensaVia.FenmeFen

    Dim RobaDV3 As New DataView


    ''' <summary>
    ''' Treats each row's whole Kolicina as inflow with zero outflow, then rebuilds the row's
    ''' running balances from the preceding row. Any exception shows its message and ends the loop,
    ''' leaving the rows after the failing one unchanged.
    ''' </summary>
    Sub ObracunajzaBrisati()
        Try
            For Each DRV As DataRowView In DokStavkeDV
                Dim DR As DataRow = DRV.Row
                Dim Sifra As Object = DR("Sifra")
                Dim Tip As Object = DR("Tip")
                Dim Idb As Object = DR("Idb")
                Dim Cnt As Object = DR("Counter")
                Dim IdS As Object = DR("Ids") ' U OVOE SE NALAZI PRAVI IDB SKLADISTA
                '
                DR("Ulaz") = DR("Kolicina")
                DR("Izlaz") = 0
                '
                ProcitajPrethodniRedN(Me, dsPrimka.Tables("DokStavke"), Sifra, DokStavkeDV, DokStavkeCM, IdS, 0)
                ' New balances are the preceding values plus this row's amounts, e.g. PrethStanje
                ' 10 and Kolicina 5 give Stanje 15.
                DR("NSaldo") = PrethNSaldo + DR("NV")
                DR("PSaldo") = PrethPSaldo + DR("PV")
                DR("Stanje") = PrethStanje + DR("Kolicina")

                DR.EndEdit()

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Must run after deletions have been recorded; column 2 of ObrisaneStavke holds the Sifra used
    ''' both for recomputing the card and for finding the goods row.
    ''' </summary>
    Sub SrediObrisaneStavke()
        Dim i, j, k
        Dim RedZaKarticu As DataRow
        Dim IR
        Dim DR As DataRowView
        Dim pokazivacUmemoriji

        For i = 1 To UkBrojObrisanih
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(i, 2), dsPrimka.Tables("DokStavkeZpc"), Me)

            ' DataView.Find searches on the view's Sort key, so RobaDV must be sorted by the Sifra
            ' column; -1 means the item is absent and its write-back is skipped.
            IR = RobaDV.Find(ObrisaneStavke(i, 2))
            If IR > -1 Then
                ' Moving RobaCM also moves the current row of every control bound to it.
                RobaCM.Position = IR
                DR = RobaCM.Current
                RedZaKarticu = DR.Row
                RedZaKarticu.Item(GTekKol) = PreslStanje
                RedZaKarticu.Item(GTekSaldP) = PreslPSaldo
                RedZaKarticu.Item(GTekSaldN) = PreslNSaldo
                RedZaKarticu.EndEdit()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere; it lists the Sifra of each
    ''' recorded deletion.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i
        For i = 1 To UkBrojObrisanih
            MsgBox(ObrisaneStavke(i, 2))
        Next
    End Sub

    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        ' Ends any active cell edit before rows are removed.
        C1TrueDBGrid1.EditActive = False
        If (DokStavkeDV.Count > 0) Then
            Dim msg As New System.Text.StringBuilder
            With msg
                .Append("Želite li obrisati sve retke u primci?")
            End With

            If MessageBox.Show(msg.ToString, _
                "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then

                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        ' From here any runtime error is skipped silently, so a failed delete leaves the loop
        ' running.
        On Error Resume Next
        Dim i As Integer
        Dim DRV As DataRowView
        ' The bound is fixed at the starting count. Each Delete drops the row from the view, so
        ' Current is read again instead of indexing.
        For i = 0 To DokStavkeDV.Count - 1 Step 1
            DRV = DokStavkeCM.Current
            ' AndAlso keeps Trim from running on DBNull; rows with an empty Sifra are deleted but
            ' not recorded. Example: three rows with one blank Sifra add 2 to UkBrojObrisanih.
            If Not IsDBNull(DRV("Sifra")) AndAlso Trim(DRV("Sifra")) <> "" Then
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = DRV("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = DRV("Sifra")
            End If

            DRV.Delete()
        Next
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        btnDodaj_Click(sender, e)
    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        btnBrisi_Click(sender, e)
    End Sub

    Private Sub BrišisveretkeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišisveretkeToolStripMenuItem.Click
        btnBrisiretke_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Returns "Sifra-Naziv" for the first goods row with Oznaka = 1 whose Sifra is already found
    ''' among the document items, otherwise an empty string. A null Oznaka counts as 0.
    ''' </summary>
    Function KontrolaDuplogArtikla()
        Dim Naziv As Object = "", Sifra As Object = "", IsDuplo As Object = False
        For Each DRV As DataRowView In RobaDV
            Dim DR As DataRow = DRV.Row

            Dim Provjera As Object = 0
            If Not IsDBNull(DR("Oznaka")) Then Provjera = DR("Oznaka")

            If Provjera = 1 Then
                If DR("Oznaka") = 1 Then
                    Sifra = DR("Sifra")
                    Naziv = DR("Naziv")

                    ' A result above -1 is taken as a match in DokStavkeDV and stops the scan.
                    Dim p As Object = _findRowJedanPoJedan0(Sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                    If p > -1 Then
                        IsDuplo = True
                        Exit For
                    End If
                End If
            End If

        Next


        If IsDuplo = True Then
            Return Sifra + "-" + Naziv
        End If

        Return ""
    End Function


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Table3.Visible = True
    End Sub

    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' Marks Up and Down as handled so the date control's own handling of those keys is
        ' suppressed.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then e.Handled = True
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Public Sub New()
        MyBase.New()

        'Ovaj poziv je potreban dizajneru..
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Zeroes the five totals, then sums every visible item row; only the sum of Vrednost is shown.
    ''' With no rows it returns before the label is updated. A null in any summed column throws, and
    ''' the message is shown with the totals only partly summed.
    ''' </summary>
    Sub IzrUk()
        Try
            Dim DV As DataView = DokStavkeDV
            Dim SumOV, SpremnoZaStavku
            UkUlIznNV = 0 : UkUlIznPV = 0 : UkPVSaPDV = 0 : UkPVBPDV = 0 : UkPDV = 0
            Dim UkVrednost As Object = 0
            Dim i As Integer
            If DokStavkeDV.Count = 0 Then Exit Sub
            For Each DRV As DataRowView In DV
                Dim DR As DataRow = DRV.Row
                UkUlIznNV = UkUlIznNV + DR("NV")
                ' UkUlIznPV and UkPVSaPDV both accumulate PVSaPDV.
                UkUlIznPV = UkUlIznPV + DR("PVSaPDV")
                UkPVSaPDV = UkPVSaPDV + DR("PVSaPDV")
                UkPVBPDV = UkPVBPDV + DR("PV")
                UkPDV = UkPDV + DR("PDV")
                UkVrednost = UkVrednost + DR("Vrednost")
            Next
            ' "Standard" gives thousands separators and two decimals, e.g. 100.5 + 20 shows as
            ' 120.50 under the current culture.
            lblUkVrednost.Text = Format(UkVrednost, "Standard")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Table3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.Click

    End Sub

    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()
    End Sub

    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        ' Every key is marked handled; only Enter (copy the article) and Escape (blank the row)
        ' act.
        e.Handled = True
        Select Case e.KeyChar
            Case ChrW(Keys.Enter) : PreslikajartiklIzTable3()
            Case ChrW(Keys.Escape) : UpisiPraznineURed()
        End Select

    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' A black highlight shows Table3 has focus; dark gray shows it has lost it.
        Table3.HighLightRowStyle.BackColor = Color.Black

    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub
    ''' <summary>
    ''' Copies the article selected in Table3 (through RobaCM3) into the current document row,
    ''' zeroes its ledger amounts, hides Table3 and moves the grid cursor to Kolicina for entry.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()


        Dim dt As DataTable = dsPrimka.Tables("DokStavke").Copy
        Dim DRauto As DataRowView = DokStavkeCM.Current
        Dim DRVdvRobe As DataRowView = RobaCM3.Current

        'DEKLAR
        Dim counter As Object = DokStavkeCM.Position
        Dim indikator As Object = -1 'indikator je -1 ako se radi o prebacivanju iz robe (Table3) a veći ako se radi o brisanju stavke iz primke 
        Dim r
        '
        Dim sifra As Object = DRVdvRobe("Sifra")
        Dim naziv As Object = DRVdvRobe("Naziv")
        If Trim(sifra) <> "" Then
            '
            Dim DVS As New DataView
            DVS = New DataView
            DVS.Table = dt
            DVS.RowFilter = DokStavkeDV.RowFilter
            Dim CMD As CurrencyManager = BindingContext(DVS)

        End If

        DRauto("Sifra") = DRVdvRobe("Sifra")
        DRauto("Naziv") = DRVdvRobe("Naziv")
        DRauto("Jed_mj") = DRVdvRobe("Jed_mj")
        DRauto("Mjera") = DRVdvRobe("Mjera")
        DRauto("Artikl") = DRVdvRobe("Artikl")
        DRauto("Spec") = DRVdvRobe("Spec")

        DRauto("PC") = DRVdvRobe("PC")
        ' PocPC starts equal to the article's PC.
        DRauto("PocPC") = DRVdvRobe("PC")
        DRauto("StopaPDV") = DRVdvRobe("StopaPDV")

        DRauto("DugujeN") = 0
        DRauto("DugujeP") = 0
        DRauto("PotrazujeN") = 0
        DRauto("PotrazujeP") = 0

        Table3.Visible = False
        ' dc and ind are form-level fields shared with UpisiPraznineURed.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind

        C1TrueDBGrid1.Focus()


    End Sub

    ''' <summary>
    ''' Escape path from Table3: resets the current item to empty text and zero amounts, with Mjera
    ''' set to 1, then returns the cursor to the Sifra column. Errors are ignored; an empty view
    ''' returns at once.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        On Error Resume Next
        If DokStavkeDV.Count = 0 Then Return
        Dim DRauto As DataRowView = DokStavkeCM.Current
        Dim DRVdvRobe As DataRowView = RobaCM.Current



        DRauto("Sifra") = ""
        DRauto("Naziv") = ""
        DRauto("Jed_mj") = ""
        DRauto("Mjera") = 1
        DRauto("Artikl") = ""
        DRauto("Spec") = ""

        DRauto("PC") = 0
        DRauto("PocPC") = 0
        DRauto("StopaPDV") = 0

        DRauto("DugujeN") = 0
        DRauto("DugujeP") = 0
        DRauto("PotrazujeN") = 0
        DRauto("PotrazujeP") = 0

        Table3.Visible = False

        C1TrueDBGrid1.Focus()
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' DEST 0 sends the report to the screen; any other value sends it to the printer.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim KnjigPath As String
        Dim rootPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim myParent As String = IO.Directory.GetParent(rootPath).FullName
        myParent = IO.Directory.GetParent(myParent).FullName
        KnjigPath = myParent + "\Knjig"
        Cursor.Current = Cursors.WaitCursor

        ' Data is saved first, then the Dummy row is rebuilt, so the report reads current values.
        spremiPostavuUBazu(Me, dsPrimka)
        spremiDummy()
        IMEREPORTA = "PRIJEMNICA"
        ' Selected index 1 gives OBLIK 2 and the file PRIJEMNICA2.rpt; with no selection the index
        ' is -1, so OBLIK is 0.
        OBLIK = ListBox1.SelectedIndex + 1

        ' Str puts a leading space before positive numbers, so Trim is needed to keep it out of
        ' the file name.
        IMEFAJLREPORT = IMEREPORTA + Trim(Str(OBLIK)) + ".rpt"
        PUNOIMEREPORTA = TekPath + "\MatReporti\" + IMEREPORTA + Trim(Str(OBLIK)) + ".rpt"


        dsRPT = dsPrimka

        RPTSortTableIme = ""
        RPTSortField1 = ""
        RPTSortField2 = ""
        RPTSortField3 = ""

        ' Limits the report to rows of Tip 1 belonging to the current document; Str's leading
        ' space yields text like "{DokStavke.Tip}= 1 AND {DokStavke.Idb}= 42".
        ReportFormula = "{DokStavke.Tip}=" + Str(1) + " AND " + "{DokStavke.Idb}=" + Str(IDB)


        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If

    End Sub
    ''' <summary>
    ''' Ensures the Dummy table holds one header row for the report. It reuses the current row or
    ''' creates one, clears all Text, Memo and Broj fields, then writes date, supplier, document,
    ''' warehouse and the two label values.
    ''' </summary>
    Sub spremiDummy()
        Dim dn
        Dim dr As DataRow
        Dim dvDummy As New DataView
        dvDummy.Table = dsPrimka.Tables("Dummy")
        Dim cmDummy As CurrencyManager
        cmDummy = BindingContext(dsPrimka.Tables("Dummy"))
        ' dn records whether the row is new, so it is added to the table only once.
        If dvDummy.Count = 0 Then
            dn = True
            dr = dsPrimka.Tables("Dummy").NewRow
        Else
            dn = False
            Dim drv As DataRowView = cmDummy.Current
            dr = drv.Row
        End If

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


        ' Fields cleared above are overwritten here; Text5 stays empty.
        dr("Text1") = txtDatum.Text
        dr("Text2") = txtDobavljac.Text
        dr("Text3") = txtDokument.Text
        dr("Text4") = TekSkladiste
        dr("Text5") = ""
        dr("Text6") = lblRB.Text
        dr("Text7") = lblIDB.Text

        If dn = True Then dsPrimka.Tables("Dummy").Rows.Add(dr)
        dr.EndEdit()


        ' A second row, if present, is removed; AcceptChanges then applies only to Dummy, so
        ' pending changes in the other tables of dsPrimka are kept.
        If dvDummy.Count = 2 Then
            cmDummy.Position = 1
            Dim drv As DataRowView = cmDummy.Current
            drv.Delete()
            dsPrimka.Tables("Dummy").AcceptChanges()
        End If

    End Sub



    ''' <summary>
    ''' Checked unlocks the grid, header inputs and row buttons with white backgrounds; unchecked
    ''' locks them and paints them Gainsboro.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        If chkOmogIzm.Checked = True Then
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
