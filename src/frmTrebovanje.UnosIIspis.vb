' Handles item entry and printing for a requisition form. Typing in the Sifra or Naziv column of
' C1TrueDBGrid1 searches the article view RobaDV3 and opens the pop-up list Table3. Arrow keys,
' Enter, Escape and double-click move between the grid and the list. Choosing an article copies it
' into the current DokStavke row, and Escape blanks that row. RowColChange adds a blank row at the
' end of the grid and sets column locks and marquee style, using TPozDS, saved by the Change
' handler, to get back to the edited row when the list is dropped. Printing fills the single Dummy
' row with header values and hands dsTrebovanje to the report routines.
Option Strict Off
Option Explicit On

Imports DataAccessLayer
Imports System.Windows.Forms
Imports System.IO
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every cursor move. If the lookup list is still open, the edit was abandoned: the
    ''' position saved in TPozDS is restored and that row is blanked before the new cell is handled.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try

            If Table3.Visible Then
                Table3.Visible = False
                DokStavkeCM.Position = TPozDS
                UpisiPraznineURed()

            End If

            Dim pozcol, pozcol1, NazivPolja, broj, TRow, pozicija, skl, nabcij
            pozcol = C1TrueDBGrid1.Col
            pozcol1 = C1TrueDBGrid1.Splits(0).DisplayColumns(pozcol).DataColumn.DataField
            broj = DokStavkeDV.Count

            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 1
            End If

            TRow = C1TrueDBGrid1.Row
            ' A row index equal to the row count means the cursor is on the grid's new-row line. A
            ' blank row is added only when the current Sifra text is filled. In DEMO mode, once
            ' the view holds 11 or more rows, it sets ZDekl.PONISTI and stops instead.
            If (TRow = broj) Then

                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then
                    Exit Sub
                End If

                If ZDekl.DEMO Then
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                End If

                DodajPrazanRed()
                DokStavkeCM.Position = DokStavkeDV.Count
                pozicija = DokStavkeCM.Position
            End If

            ' A locked cell gets a full highlight instead of an edit border. With no rows, no
            ' marquee is drawn at all.
            If (C1TrueDBGrid1.Splits(0, 0).DisplayColumns(pozcol1).locked = True) Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder

            End If

            If (broj = 0) Then C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee


            ' Sifra stays editable on the add-new row and while it is empty, but is locked once it
            ' holds a code. Naziv is always left editable.
            If pozcol1 = "Sifra" Then
                skl = C1TrueDBGrid1.Columns("Sifra").Text

                If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If Not skl = "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If

            ElseIf pozcol1 = "Naziv" Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False

            Else
                ' In any other column, the lock on Sifra is set from whether the current row's
                ' Sifra is blank.
                skl = C1TrueDBGrid1.Columns("Sifra").Text
                If Trim(skl) = "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If

            End If
            ' FiktStanje always shows the highlight marquee, overriding the choices made above.
            If pozcol1 = "FiktStanje" Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            End If

            ' A locked split overrides everything: highlighted marquee and a grey background.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro

            End If

        Catch ex As Exception
            ' Errors are only shown in a message box; nothing is rethrown.
            MessageBox.Show(ex.Message)
        End Try


    End Sub


    ''' <summary>
    ''' Blocks typing in every column except Sifra and Naziv while the grid has no rows or the
    ''' current row has no article code. So quantities and prices can be entered only after an
    ''' article is chosen.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim pozcol, pozcol1
        Dim red As DataRowView
        pozcol = C1TrueDBGrid1.Col
        pozcol1 = C1TrueDBGrid1.Splits(0).DisplayColumns(pozcol).DataColumn.DataField
        If (pozcol1 <> "Sifra" And pozcol1 <> "Naziv") Then
            If DokStavkeCM.Count = 0 Then
                e.Handled = True
            Else
                red = DokStavkeCM.Current
                If IsDBNull(red("Sifra")) OrElse Trim(red("Sifra")) = "" Then e.Handled = True
            End If

        End If

        ' Comma and period both become a period, so either key enters the same decimal separator.
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "."
    End Sub

    ''' <summary>
    ''' Fires on each keystroke in a cell. The row position is saved first in TPozDS, so
    ''' RowColChange can return to this row if the user leaves while the list is open.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
        Dim pozcol, pozcol1, pozicija, vr1, nRnID, pozicija3, vr2
        pozcol = C1TrueDBGrid1.Col
        pozcol1 = C1TrueDBGrid1.Columns(pozcol).datafield
        TPozDS = (DokStavkeCM.Position)

        ' The article view is re-sorted by Sifra before the search, so the index found refers to
        ' that order and is used as RobaCM3's position. The list opens only for non-empty text
        ' with a result above -1; otherwise it is hidden.
        If pozcol1 = "Sifra" Then
            RobaDV3.Sort = "Sifra"
            vr1 = C1TrueDBGrid1.Columns("Sifra").Text

            pozicija3 = -1

            pozicija3 = NadjiPozDVLike(RobaDV3, pozcol1, vr1)

            If pozicija3 > -1 Then
                If vr1 = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = pozicija3
                End If
            Else
                Table3.Visible = False
            End If
        End If


        ' Same search as for Sifra, with the view sorted by Naziv.
        If pozcol1 = "Naziv" Then
            RobaDV3.Sort = "Naziv"

            vr2 = C1TrueDBGrid1.Columns("Naziv").Text
            pozicija = -1
            pozicija = NadjiPozDVLike(RobaDV3, pozcol1, vr2)

            If pozicija > -1 Then
                If vr2 = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = pozicija

                End If
            Else
                Table3.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' While the list is open, Up and Down move focus into Table3 and step its selection by one.
    ''' Every key is marked handled, so the grid itself does not change rows; PONISTI is set to 5 on
    ''' these keys.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim pozcol, pozcol1, pozicija, pozicija3
        pozcol = C1TrueDBGrid1.Col
        pozcol1 = C1TrueDBGrid1.Splits(0).DisplayColumns(pozcol).DataColumn.DataField
        If pozcol1 = "Sifra" Or pozcol1 = "Naziv" Then

            If (Table3.Visible = True) Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position + 1
                End If

                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position - 1
                End If
                e.Handled = True

            End If

            ' Enter here only moves focus to the list; the article is taken when Enter is pressed
            ' inside Table3.
            If e.KeyCode = Keys.Enter AndAlso Table3.Visible = True Then
                Table3.Focus()
            End If

            ' Escape hides the list but leaves the typed text in the cell.
            If e.KeyCode = Keys.Escape AndAlso Table3.Visible = True Then
                Table3.Visible = False

            End If

        End If

    End Sub

    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick

        PreslikajartiklIzTable3()

    End Sub

    ''' <summary>
    ''' All keys are swallowed, so the list never edits its own data. Enter takes the highlighted
    ''' article and Escape blanks the grid row.
    ''' </summary>
    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        e.Handled = True

        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If

    End Sub

    ''' <summary>
    ''' Focus shows in the highlight colour: black while the list has focus, dark grey after it
    ''' loses it.
    ''' </summary>
    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        Table3.HighLightRowStyle.BackColor = Color.Black

    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' Copies the article selected in RobaCM3 into the current DokStavke row. It then moves the
    ''' cursor to Kolicina, so the quantity is typed next.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()

        Dim red As DataRowView, stopa, mj, RW, CW, MyDataSet, i, Rid, iDataView2, iCurrencyManager2, j, poc, cij, pozicija, broj, kol, nab, cij1, jed, vr1, vr2, KK, oo, pozreda
        Dim redd As DataRowView

        MyDataSet = dsTrebovanje.Tables("DokStavke").Copy()
        red = DokStavkeCM.Current
        redd = RobaCM3.Current

        poc = DokStavkeCM.Position
        iCurrencyManager2 = -1

        vr1 = redd("Sifra")
        vr2 = redd("Naziv")

        If Not (Trim(vr1) = "") Then
            iDataView2 = New DataView
            iDataView2 = New DataView
            iDataView2.Table = MyDataSet
            iDataView2.RowFilter = DokStavkeDV.RowFilter
            iCurrencyManager2 = CType(Me.BindingContext(iDataView2), CurrencyManager)

        End If


        red("Sifra") = redd("Sifra")
        red("Naziv") = redd("Naziv")
        red("Jed_mj") = redd("Jed_mj")
        red("Mjera") = redd("Mjera")
        red("Artikl") = redd("Artikl")
        red("Spec") = redd("Spec")
        red("PC") = redd("PC")
        ' PocPC gets the same price as PC, so the price at the moment of choosing is kept
        ' alongside the editable one.
        red("PocPC") = redd("PC")
        red("StopaPDV") = redd("StopaPDV")
        ' Stock is copied only when RobUsl equals 1, from the column named by GTekKol. For other
        ' articles, FiktStanje keeps whatever it held.
        If redd("RobUsl") = 1 Then
            red("FiktStanje") = redd(GTekKol)
        End If

        ' Debit and credit amounts are reset to zero for the newly chosen article.
        red("DugujeN") = 0
        red("DugujeP") = 0
        red("PotrazujeN") = 0
        red("PotrazujeP") = 0
        Table3.Visible = False

        ' dc and ind are shared with UpisiPraznineURed. Col needs the display index of Kolicina,
        ' not its data field name.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Resets the current row to an empty article: text fields to empty strings, Mjera to 1 and
    ''' amounts to 0. It then closes the list and returns the cursor to Sifra. With On Error Resume
    ''' Next, any failing step is skipped and the rest still runs.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        On Error Resume Next
        Dim pozcol1, pozicija, rid, i, etok, mm, red, redd As DataRowView, StTabl As String, dtDV As DataView, dtCM As CurrencyManager
        Dim CvRB As DataColumn

        ' With no rows there is no current row to clear.
        If DokStavkeDV.Count = 0 Then Exit Sub

        red = DokStavkeCM.Current
        redd = RobaCM.Current

        red("Sifra") = ""
        red("Naziv") = ""
        red("Jed_mj") = ""
        red("Mjera") = 1
        red("Artikl") = ""
        red("Spec") = ""
        red("PC") = 0
        red("PocPC") = 0
        red("StopaPDV") = 0
        red("DugujeN") = 0
        red("DugujeP") = 0
        red("PotrazujeN") = 0
        red("PotrazujeP") = 0
        Table3.Visible = False

        C1TrueDBGrid1.Focus()

        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        ' Puts the cursor on Sifra.
        C1TrueDBGrid1.Col = ind

    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' Saves the form's settings, refreshes the Dummy row, then picks the report file from
    ''' ListBox1. DEST 0 shows the report on screen; any other value prints it.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim app As String

        app = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

        Dim strParentFolder As String = Directory.GetParent(app).FullName
        Dim strGrandParentFolder As String = Directory.GetParent(strParentFolder).FullName
        app = strGrandParentFolder & "\Knjig"

        Cursor.Current = Cursors.WaitCursor

        spremiPostavuUBazu(Me, dsTrebovanje)

        spremiDummy()

        ImeReporta = "TREBOVANJE"
        ' OBLIK is the selected index plus 1, so index 0 gives TREBOVANJE1.rpt under
        ' TekPath\MatReporti. With nothing selected the index is -1 and OBLIK becomes 0. Str puts
        ' a leading space before positive numbers, hence Trim.
        OBLIK = ListBox1.SelectedIndex + 1
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        PunoImeReporta = TekPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        dsRPT = dsTrebovanje
        ' Limits the report to DokStavke rows of Tip 23 that belong to the current IDB. Str leaves
        ' a space before each number, e.g. "{DokStavke.Tip}= 23 AND {DokStavke.Idb}= 57" for IDB
        ' 57.
        ReportFormula = "{DokStavke.Tip}=" + Str(23) + " AND {DokStavke.Idb}=" & Str(IDB)

        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If

    End Sub

    ''' <summary>
    ''' Holds the header values for the report in a single Dummy row. The existing row is reused, or
    ''' a new one is made when the table is empty. Every Text, Broj and Memo field is cleared first,
    ''' so nothing from an earlier print carries over. Then the date, document, warehouse, lblRB,
    ''' lblIDB and extra text are written; the other fields stay blank or zero.
    ''' </summary>
    Public Sub spremiDummy()
        'Koristi ukoliko tabelom Dummy prenosimo u report Dummy vrijednosti
        Dim i, novired As Boolean, p_order, idrac, dummyDV As DataView, dummyCM As CurrencyManager, reddum As DataRow, reddum1 As DataRowView, poz
        Dim DateTimePickerValue As Date

        dummyDV = New DataView
        dummyDV.Table = dsTrebovanje.Tables("Dummy")
        ' dummyDV supplies the row count, while dummyCM supplies the current row and, below, the
        ' second row to delete.
        dummyCM = CType(Me.BindingContext(dsTrebovanje.Tables("Dummy")), CurrencyManager)

        If dummyDV.Count = 0 Then
            novired = True
            reddum = dsTrebovanje.Tables("Dummy").NewRow
        Else
            novired = False
            reddum1 = dummyCM.Current
            reddum = reddum1.Row
        End If

        reddum("Text1") = ""
        reddum("Text2") = ""
        reddum("Text3") = ""
        reddum("Text4") = ""
        reddum("Text5") = ""
        reddum("Text6") = ""
        reddum("Text7") = ""
        reddum("Text8") = ""
        reddum("Text9") = ""
        reddum("Text10") = ""
        reddum("Text11") = ""
        reddum("Text12") = ""
        reddum("Text13") = ""
        reddum("Text14") = ""
        reddum("Text15") = ""
        reddum("Text16") = ""
        reddum("Text17") = ""
        reddum("Text18") = ""
        reddum("Text19") = ""
        reddum("Text20") = ""
        reddum("Text21") = ""
        reddum("Text22") = ""
        reddum("Text23") = ""
        reddum("Text24") = ""
        reddum("Text25") = ""
        reddum("Text26") = ""
        reddum("Text27") = ""
        reddum("Text28") = ""
        reddum("Text29") = ""
        reddum("Text30") = ""
        reddum("Text31") = ""
        reddum("Text32") = ""
        reddum("Text33") = ""
        reddum("Text34") = ""
        reddum("Text35") = ""
        reddum("Text36") = ""
        reddum("Text37") = ""
        reddum("Text38") = ""
        reddum("Text39") = ""
        reddum("Text40") = ""
        reddum("Text41") = ""
        reddum("Text42") = ""
        reddum("Text43") = ""
        reddum("Text44") = ""
        reddum("Text45") = ""
        reddum("Memo") = ""
        reddum("Broj1") = 0
        reddum("Broj2") = 0
        reddum("Broj3") = 0
        reddum("Broj4") = 0
        reddum("Broj5") = 0
        reddum("Broj6") = 0
        reddum("Broj7") = 0
        reddum("Broj8") = 0
        reddum("Broj9") = 0
        reddum("Broj10") = 0
        reddum("Broj11") = 0
        reddum("Broj12") = 0
        reddum("Broj13") = 0
        reddum("Broj14") = 0
        reddum("Broj15") = 0
        reddum("Broj16") = 0
        reddum("Broj17") = 0
        reddum("Broj18") = 0
        reddum("Broj19") = 0
        reddum("Broj20") = 0

        reddum("Text1") = Me.txtDatum.Text
        reddum("Text3") = Me.txtDokument.Text
        reddum("Text4") = TekSkladiste
        reddum("Text6") = lblRB.Text
        reddum("Text7") = lblIDB.Text
        reddum("Memo") = TDodTekst

        ' Only a newly created row is added; a reused row is already in the table.
        If novired = True Then
            dsTrebovanje.Tables("Dummy").Rows.Add(reddum)

        End If

        ' EndEdit closes the row's edit, so the written values are committed before the row count
        ' is checked below.
        reddum.EndEdit()

        ' If the table ever holds two rows, the second is deleted. AcceptChanges works only on
        ' Dummy, so pending edits in DokStavke and every other table are kept.
        If dummyDV.Count = 2 Then
            dummyCM.Position = 1
            reddum1 = dummyCM.Current
            reddum1.Delete()
            dsTrebovanje.Tables("Dummy").AcceptChanges()
        End If

    End Sub


    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub Table3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.Click

    End Sub
End Class
