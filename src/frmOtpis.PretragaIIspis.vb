' Handles article lookup and printing for the write-off form. While the user types in the Sifra or
' Naziv column of the item grid, the Change handler searches RobaDV3 and shows the Table3 pick
' list on the match. KeyDown moves between the grid and the list. Enter or a double-click copies
' the chosen article into the current DokStavke row, and Escape in the list clears that row.
' Printing saves the document and refills the single Dummy row the report reads, then sets shared
' report variables before calling the screen or printer routine. A checkbox switches the grid and
' header fields between editable and locked.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid.C1TrueDBGrid
Imports System.Data.OleDb
Imports DataAccessLayer.PristupPodacima
Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

    'Selekcija artikala preko tehnike UDV (user defined view)

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        ' The data field of the current display column is looked up, so the checks below work by
        ' field name rather than by column index.
        Dim ck = C1TrueDBGrid1.Col
        Dim nn = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ck).DataColumn.DataField

        ' Outside the Sifra and Naziv columns, typing is swallowed when there are no rows or the
        ' current row has no article code yet, so other values can only be entered after an
        ' article is chosen.
        If nn <> "Sifra" And nn <> "Naziv" Then
            Dim c As DataRowView

            If DokStavkeCM.Count = 0 Then e.Handled = True : Exit Sub
            c = DokStavkeCM.Current

            If IsDBNull(c.Item("Sifra")) OrElse Trim(c.Item("Sifra")) = "" Then

                e.Handled = True
            End If
        End If
        ' Both comma and dot become a dot, in any column, so decimal values are always typed with
        ' a dot.
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        End If

    End Sub

    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change

        Dim ck = C1TrueDBGrid1.Col
        Dim nn = C1TrueDBGrid1.Columns.Item(ck).datafield
        TPozDS = DokStavkeCM.Position
        If nn = "Sifra" Then
            Dim Trazi
            Dim PozNadjeno

            ' The view is sorted on the searched column before the search, and the position
            ' returned in that sorted order is then applied to RobaCM3. For example, typing in
            ' Sifra with a result of 4 makes position 4 current; clearing the cell hides the list
            ' even when a position is found.
            RobaDV3.Sort = "Sifra"
            Trazi = C1TrueDBGrid1.Columns.Item("Sifra").Text
            PozNadjeno = -1
            PozNadjeno = Funkcije.NadjiPozDVLike(RobaDV3, nn, Trazi)

            If PozNadjeno > -1 Then

                If Trazi = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True

                    RobaCM3.Position = PozNadjeno
                End If
            Else
                ' No match hides the list, so stale suggestions are not offered.
                Table3.Visible = False
            End If
        End If

        If nn = "Naziv" Then
            Dim Trazi
            Dim PozNadjeno

            ' Same flow as for Sifra, but searching and sorting by name.
            RobaDV3.Sort = "Naziv"
            Trazi = C1TrueDBGrid1.Columns.Item("Naziv").Text
            PozNadjeno = -1
            PozNadjeno = Funkcije.NadjiPozDVLike(RobaDV3, nn, Trazi)

            If PozNadjeno > -1 Then
                If Trazi = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = PozNadjeno
                End If
            Else
                Table3.Visible = False
            End If
        End If

    End Sub
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        'za grid
        Dim ck = C1TrueDBGrid1.Col
        Dim nn = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ck).DataColumn.DataField
        If nn = "Sifra" Or nn = "Naziv" Then
            ' While the list is shown, every key in these columns is marked handled, so the grid
            ' does not act on it; Up and Down instead give the list focus and step its position.
            If Table3.Visible = True Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position += 1
                End If
                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position -= 1

                End If
                e.Handled = True

            End If
            ' Enter only hands focus to the list; the copy itself happens in the list's own
            ' KeyPress handler.
            If e.KeyCode = Keys.Enter Then
                If Table3.Visible = True Then
                    Table3.Focus()

                End If
            End If
            ' Escape in the grid only hides the list and leaves the row contents as they are.
            If e.KeyCode = Keys.Escape Then
                If Table3.Visible = True Then
                    Table3.Visible = False

                End If
            End If
        End If
    End Sub

    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()
    End Sub

    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress

        ' All keys are consumed, so typing in the list never edits it; only Enter and Escape do
        ' anything.
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If

    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' The highlight colour shows which control holds focus: black while the list is active,
        ' dark grey otherwise.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub

    Private Sub PreslikajartiklIzTable3()

        Dim dt As DataTable = dsOtpis.Tables.Item("DokStavke").Copy
        Dim r As DataRowView
        Dim p As DataRowView
        Dim Sif
        Dim Naz

        ' The target is the current item row and the source is the article selected in the list,
        ' so both need a current row.
        r = DokStavkeCM.Current
        p = RobaCM3.Current

        Dim DSPoz = DokStavkeCM.Position
        Dim Kol = -1

        Sif = p.Item("Sifra")
        Naz = p.Item("Naziv")
        If Trim(Sif) <> "" Then
            Dim dv As New DataView
            Dim cm As CurrencyManager
            dv = New DataView
            dv.Table = dt
            dv.RowFilter = DokStavkeDV.RowFilter
            cm = Me.BindingContext(dv)

        End If

        r.Item("Sifra") = p.Item("Sifra")
        r.Item("Naziv") = p.Item("Naziv")
        r.Item("Jed_mj") = p.Item("Jed_mj")
        r.Item("Mjera") = p.Item("Mjera")
        r.Item("Artikl") = p.Item("Artikl")
        r.Item("Spec") = p.Item("Spec")
        r.Item("PC") = p.Item("PC")
        ' PocPC gets the same article price as PC, so both start equal.
        r.Item("PocPC") = p.Item("PC")
        r.Item("StopaPDV") = p.Item("StopaPDV")
        ' The stock value is read from the article column whose name is held in GTekKol, so which
        ' quantity is shown depends on that value.
        r.Item("FiktStanje") = p.Item(GTekKol)
        ' Amount columns are reset to zero, because a new article replaces whatever was on the
        ' row.
        r.Item("DugujeN") = 0
        r.Item("DugujeP") = 0
        r.Item("PotrazujeN") = 0
        r.Item("PotrazujeP") = 0

        Table3.Visible = False



        ' After the copy the cursor moves to Kolicina, found through its display column index, so
        ' the quantity can be typed next.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind
        C1TrueDBGrid1.Focus()

    End Sub

    Private Sub UpisiPraznineURed()
        'ovo je ako je stisnuo escape
        On Error Resume Next

        ' With no visible item rows there is no current row to clear.
        If DokStavkeDV.Count = 0 Then
            Exit Sub
        End If
        Dim r As DataRowView 'DokStavke
        Dim p As DataRowView

        r = DokStavkeCM.Current
        p = RobaCM.Current

        r.Item("Sifra") = ""
        r.Item("Naziv") = ""
        r.Item("Jed_mj") = ""
        ' Mjera goes back to 1 rather than 0, unlike the other numeric fields.
        r.Item("Mjera") = 1
        r.Item("Artikl") = ""
        r.Item("Spec") = ""
        r.Item("PC") = 0
        r.Item("PocPC") = 0
        r.Item("StopaPDV") = 0
        r.Item("DugujeN") = 0
        r.Item("DugujeP") = 0
        r.Item("PotrazujeN") = 0
        r.Item("PotrazujeP") = 0


        Table3.Visible = False
        C1TrueDBGrid1.Focus()

        dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        ' The cursor lands on Sifra.
        C1TrueDBGrid1.Col = ind

    End Sub



    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Private Sub Stampaj(ByVal DEST)

        Dim PUTRPT
        Dim s As String
        ' The path is built two folder levels above the application base folder.
        s = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim ParentFolder As String
        ParentFolder = System.IO.Directory.GetParent(s).FullName
        ParentFolder = System.IO.Directory.GetParent(ParentFolder).FullName
        PUTRPT = ParentFolder & "\Knjig"

        Cursor.Current = Cursors.WaitCursor

        ' The document is saved to the database and the Dummy row refreshed before the report
        ' runs, so the report sees current data.
        Call spremiPostavuUBazu(Me, dsOtpis)
        spremiDummy()

        ImeReporta = "OTPIS"
        ' The layout number comes from the list selection: index 0 gives 1, so the file name is
        ' OTPIS1.rpt. Trim drops the leading space that Str puts before positive numbers.
        OBLIK = ListBox1.SelectedIndex + 1

        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        PunoImeReporta = TekPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        dsRPT = dsOtpis ' sinhrono

        ' Report records are limited to document type 14 and the current IDB.
        ReportFormula = "{DokStavke.Tip}=" & Str(14) & " AND {DokStavke.Idb}=" + Str(IDB)

        ' A value of 0 shows the report on screen; any other value sends it to the printer.
        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If

    End Sub

    Sub spremiDummy()
        Dim CM As CurrencyManager
        Dim DV As New DataView
        Dim pod
        Dim r As DataRow
        Dim rv As DataRowView
        Dim p As DataRowView
        ' The view counts Dummy rows, and the binding context supplies the current row when one
        ' exists.
        DV.Table = dsOtpis.Tables("Dummy")
        CM = Me.BindingContext(dsOtpis.Tables("Dummy"))

        ' An empty table gets a new row that is added only after it is filled; otherwise the
        ' current row is edited in place.
        If DV.Count = 0 Then
            pod = True
            r = dsOtpis.Tables("Dummy").NewRow()
        Else
            pod = False
            rv = CM.Current
            r = rv.Row
        End If

        ' Every text and number field is cleared first, so no value from a previous print survives
        ' into fields that are not set below.
        r.Item("Text1") = ""
        r.Item("Text2") = ""
        r.Item("Text3") = ""
        r.Item("Text4") = ""
        r.Item("Text5") = ""
        r.Item("Text6") = ""
        r.Item("Text7") = ""
        r.Item("Text8") = ""
        r.Item("Text9") = ""
        r.Item("Text10") = ""
        r.Item("Text11") = ""
        r.Item("Text12") = ""
        r.Item("Text13") = ""
        r.Item("Text14") = ""
        r.Item("Text15") = ""
        r.Item("Text16") = ""
        r.Item("Text17") = ""
        r.Item("Text18") = ""
        r.Item("Text19") = ""
        r.Item("Text20") = ""
        r.Item("Text21") = ""
        r.Item("Text22") = ""
        r.Item("Text23") = ""
        r.Item("Text24") = ""
        r.Item("Text25") = ""
        r.Item("Text26") = ""
        r.Item("Text27") = ""
        r.Item("Text28") = ""
        r.Item("Text29") = ""
        r.Item("Text30") = ""
        r.Item("Text31") = ""
        r.Item("Text32") = ""
        r.Item("Text33") = ""
        r.Item("Text34") = ""
        r.Item("Text35") = ""
        r.Item("Text36") = ""
        r.Item("Text37") = ""
        r.Item("Text38") = ""
        r.Item("Text39") = ""
        r.Item("Text40") = ""
        r.Item("Text41") = ""
        r.Item("Text42") = ""
        r.Item("Text43") = ""
        r.Item("Text44") = ""
        r.Item("Text45") = ""
        r.Item("Memo") = ""

        r.Item("Broj1") = 0
        r.Item("Broj2") = 0
        r.Item("Broj3") = 0
        r.Item("Broj4") = 0
        r.Item("Broj5") = 0
        r.Item("Broj6") = 0
        r.Item("Broj7") = 0
        r.Item("Broj8") = 0
        r.Item("Broj9") = 0
        r.Item("Broj10") = 0
        r.Item("Broj11") = 0
        r.Item("Broj12") = 0
        r.Item("Broj13") = 0
        r.Item("Broj14") = 0
        r.Item("Broj15") = 0
        r.Item("Broj16") = 0
        r.Item("Broj17") = 0
        r.Item("Broj18") = 0
        r.Item("Broj19") = 0
        r.Item("Broj20") = 0

        ' Only the header values the report uses are then filled: date, document number,
        ' warehouse, the two label values and the extra text.
        r.Item("Text1") = txtDatum.Text
        r.Item("Text3") = txtDokument.Text
        r.Item("Text4") = TekSkladiste

        r.Item("Text6") = lblRB.Text
        r.Item("Text7") = lblIDB.Text


        r.Item("Memo") = TDodTekst


        If pod = True Then
            dsOtpis.Tables("Dummy").Rows.Add(r)
        End If
        ' EndEdit closes the edit on the row, whether it is new or existing.
        r.EndEdit()

        ' Dummy must end up with a single row. If two are present, the one at position 1 is
        ' deleted. AcceptChanges then runs only on Dummy, so pending changes in the other tables
        ' of dsOtpis are kept.
        If DV.Count = 2 Then
            CM.Position = 1
            p = CM.Current
            p.Delete()
            dsOtpis.Tables("Dummy").AcceptChanges()
        End If
    End Sub


    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        ' Checked unlocks the first grid split and enables adding, deleting and header editing;
        ' unchecked locks them again and greys the fields, so the colour shows whether the
        ' document can be changed.
        If chkOmogIzm.Checked = True Then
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

End Class
