' Lets the user pick articles from the goods grid, either the current row or a multi-row
' selection, and hands the choice to the rest of the program through the shared Dekl and ZDekl
' fields and the Oznaka column rather than through return values. A search box laid over the
' current grid column moves the RobaCM cursor to the first row matching the typed text, and a
' timer clears the pending search string. Two labels switch between the articles view and a
' services list, whose add and delete buttons keep its Red_br numbers consecutive. The confirm and
' exit buttons both set OK_KLIKNUT and close the form, with PONISTI telling the caller whether the
' choice was cancelled.
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column index of Naziv in C1TrueDBGrid2, stored by DodajRedUsl when it moves the cursor to
    ''' the new row's name cell.
    ''' </summary>
    Dim ind As Object


    ''' <summary>
    ''' Places TextBox1 over the grid's current column. Its left edge is the sum of the widths of
    ''' the visible columns before Col, each plus one pixel for the divider, shifted by the grid's
    ''' left edge and record selector width, minus the split's horizontal scroll. For example,
    ''' visible widths 50 and 80 before column 2 give 51 + 81 = 132.
    ''' </summary>
    Private Sub PostaviTextBox1()
        'ove kordinate namjesta unutar _Click gdje otvara formu za search

        Dim i, iWidth, DeltaL, DeltaR, DeltaW
        Dim iCol As Object = C1TrueDBGrid1.Col

        iWidth = 0
        For i = 0 To iCol - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                DeltaL = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield
                iWidth = iWidth + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next i

        DeltaR = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + iWidth - C1TrueDBGrid1.Splits(0).HorizontalOffset

        ' textbox za search
        TextBox1.Left = DeltaR
        ' The width comes from the current column itself, whether or not that column is visible.
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(iCol).Width

    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Down arrow hands focus to the grid so the user can continue from the row the search
        ' found.
        If e.KeyCode = Keys.Down Then
            Me.C1TrueDBGrid1.Focus()
        End If

    End Sub

    'odavde pac rucno sortiranje
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus

        ' Clearing on focus loss makes each search start from an empty box. It also raises
        ' TextChanged, which returns early on blank text.
        TextBox1.Text = ""

    End Sub

    'sortiranje se vrsi u ovoj proceduri
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Errors are skipped statement by statement rather than stopping the search or reaching
        ' the user.
        On Error Resume Next
        Dim iCol As Object = Me.C1TrueDBGrid1.Col
        Dim ser_string As Object = Me.TextBox1.Text()
        Dim fld As Object = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(iCol).DataColumn.DataField
        ' Blank or whitespace-only text leaves the position unchanged.
        If Trim(ser_string) = "" Then Exit Sub
        Dim varPos As Object = -1
        ' Searches the current column's data field in RobaCM's list. Any result above -1 is
        ' treated as a row position, so the currency manager and the grid row both move to it and
        ' the whole row is highlighted.
        varPos = Funkcije._findRowLike(ser_string, fld, RobaCM)
        If varPos > -1 Then
            RobaCM.Position = varPos
            Me.C1TrueDBGrid1.Row = varPos
            Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
        End If

    End Sub

    Private Sub Timer2_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        ' Clears the accumulated search string and stops the timer, so it fires only once each
        ' time it is armed.
        Me._searchString = String.Empty
        Me.Timer2.Enabled = False
    End Sub



    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        'ova procedura je s usb 29/11/2010
        Try
            Dim frm As frmStatus
            Dim itm As DataRowView
            Dim DRRowView As DataRowView

            '2019
            If RobaDV.Count = 0 Then
                ' With an empty list there is nothing to copy. The choice is marked cancelled and
                ' the method exits inside the Try, so the form stays open and OK_KLIKNUT is not
                ' set.
                ZDekl.PONISTI = True
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            ' With no multi-row selection, the current row of RobaCM is copied field by field into
            ' Dekl and ZDekl. TIPPRESLIKAVANJA 1 tells the caller which of the two hand-over modes
            ' was used.
            If Me.C1TrueDBGrid1.SelectedRows.Count = 0 Then
                'jedan item master
                ZDekl.PONISTI = False
                Dekl.TIPPRESLIKAVANJA = 1
                With RobaDV
                    DRRowView = DirectCast(RobaCM.Current, DataRowView)
                    Dekl.preslSifra = DRRowView("Sifra")
                    ZDekl.ZArtikl = Dekl.preslSifra
                    Dekl.preslNaziv = DRRowView("Naziv")
                    Dekl.preslArtikl = DRRowView("Artikl")
                    Dekl.preslSpec = DRRowView("Spec")
                    Dekl.preslJed_mj = DRRowView("Jed_mj")
                    Dekl.preslBarKod = DRRowView.Item("BarKod")
                    ' Nullable numeric columns default to 0 and text columns to an empty string.
                    ' Columns read without an IsDBNull check, such as Sifra, Naziv and Tbr, are
                    ' assigned as they are.
                    Dekl.preslPC = 0
                    If Not IsDBNull(DRRowView("PC")) Then
                        Dekl.preslPC = DRRowView("PC")
                    End If
                    Dekl.preslPCVal = 0
                    If Not IsDBNull(DRRowView("PCval")) Then
                        Dekl.preslPCVal = DRRowView("PCval")
                    End If
                    Dekl.preslProizvodac = DRRowView("Proizvodac")

                    Dekl.preslMjera = DRRowView("Mjera")
                    ' Mjera is replaced by 1 when it is null or 0, so a 0 or DBNull never stays in
                    ' Dekl.preslMjera.
                    If IsDBNull(Dekl.preslMjera) Then
                        Dekl.preslMjera = 1
                    End If
                    If Dekl.preslMjera = 0 Then
                        Dekl.preslMjera = 1
                    End If
                    Dekl.preslTipPoreza = DRRowView("TipPoreza")
                    Dekl.preslPCsaPDV = 0
                    If Not IsDBNull(DRRowView("PCsaPDV")) Then
                        Dekl.preslPCsaPDV = DRRowView("PCsaPDV")
                    End If
                    Dekl.preslStopaPDV = 0
                    If Not IsDBNull(DRRowView("StopaPDV")) Then
                        Dekl.preslStopaPDV = DRRowView("StopaPDV")
                    End If
                    ZDekl.preslStopaPPotr = 0
                    If Not IsDBNull(DRRowView("StopaPPotr")) Then
                        ZDekl.preslStopaPPotr = DRRowView("StopaPPotr")
                    End If

                    Dekl.preslMinKol = 0
                    If Not IsDBNull(DRRowView.Item("MinKol")) Then
                        Dekl.preslMinKol = DRRowView.Item("MinKol")
                    End If
                    Dekl.PreslTbr = DRRowView("Tbr")
                    Dekl.PreslSifraGrupe = DRRowView("SifraGrupe")

                    Dekl.preslMPC = 0
                    If Not IsDBNull(DRRowView("MPC")) Then
                        Dekl.preslMPC = DRRowView("MPC")
                    End If

                    ' The stock and balance columns have no fixed names; ZDekl.GTekKol and
                    ' ZDekl.GTekSaldN hold the names of the columns to read.
                    If (Not IsDBNull(DRRowView.Item(ZDekl.GTekKol))) Then
                        ZDekl.PreslStanje = DRRowView.Item(ZDekl.GTekKol)
                    Else
                        ZDekl.PreslStanje = 0
                    End If

                    If Not IsDBNull(DRRowView.Item(ZDekl.GTekSaldN)) Then
                        Dekl.preslSaldoN = DRRowView.Item(ZDekl.GTekSaldN)
                    Else
                        Dekl.preslSaldoN = 0
                    End If

                    ZDekl.preslRobUsl = DRRowView("RobUsl")
                    If Not IsDBNull(DRRowView.Item("Normativ")) Then
                        ZDekl.preslNormativ = DRRowView.Item("Normativ")
                    Else
                        ZDekl.preslNormativ = 0
                    End If
                    If Not IsDBNull(DRRowView.Item("GotProizv")) Then
                        ZDekl.preslGotProizv = DRRowView.Item("GotProizv")
                    Else
                        ZDekl.preslGotProizv = 0
                    End If
                    If Not IsDBNull(DRRowView.Item("Napomena1")) Then
                        ZDekl.preslNapomena1 = DRRowView.Item("Napomena1")
                    Else
                        ZDekl.preslNapomena1 = ""
                    End If
                    If Not IsDBNull(DRRowView.Item("Napomena2")) Then
                        ZDekl.preslNapomena2 = DRRowView.Item("Napomena2")
                    Else
                        ZDekl.preslNapomena2 = ""
                    End If
                    'X3 API
                    If Not IsDBNull(DRRowView.Item("Gramaza")) Then
                        ZDekl.PreslGramaza = DRRowView.Item("Gramaza")
                    Else
                        ZDekl.PreslGramaza = 0
                    End If
                    'X3 API
                    If Not IsDBNull(DRRowView.Item("MPCVal")) Then
                        ZDekl.PreslMPCVal = DRRowView.Item("MPCVal")
                    Else
                        ZDekl.PreslMPCVal = 0
                    End If
                    If Not IsDBNull(DRRowView.Item("StopaTros")) Then
                        ZDekl.preslStopaTros = DRRowView.Item("StopaTros")
                    Else
                        ZDekl.preslStopaTros = 0
                    End If
                    Dekl.preslRabat1 = 0
                    Dekl.preslRabat2 = 0
                    Dekl.preslRabat3 = 0
                    Dekl.preslRabat4 = 0
                    Dekl.preslRabat5 = 0
                    If Not IsDBNull(DRRowView.Item("Rabat1")) Then Dekl.preslRabat1 = DRRowView.Item("Rabat1")
                    If Not IsDBNull(DRRowView.Item("Rabat2")) Then Dekl.preslRabat2 = DRRowView.Item("Rabat2")
                    If Not IsDBNull(DRRowView.Item("Rabat3")) Then Dekl.preslRabat3 = DRRowView.Item("Rabat3")
                    If Not IsDBNull(DRRowView.Item("Rabat4")) Then Dekl.preslRabat4 = DRRowView.Item("Rabat4")
                    If Not IsDBNull(DRRowView.Item("Rabat5")) Then Dekl.preslRabat5 = DRRowView.Item("Rabat5")
                    ' Vehicle fields are reset to empty names and -1 ids before the optional
                    ' autoservis branch fills them. preslBrojSasije and TBoja are assigned only
                    ' inside that branch.
                    ZDekl.PreslNazivMarke = ""
                    ZDekl.PreslNazivTipa = ""
                    ZDekl.PreslNazivModela = ""
                    ZDekl.PreslIdbMarke = -1
                    ZDekl.PreslIdbTipa = -1
                    ZDekl.PreslIdbModela = -1
                    ZDekl.preslONEN = 0

                    If ZDekl.VRZ_AUTOSERVIS = True Then
                        ZDekl.PreslNazivMarke = DRRowView.Item("Marka")
                        ZDekl.PreslNazivTipa = DRRowView.Item("TipAuta")
                        ZDekl.PreslNazivModela = DRRowView.Item("Model")
                        ZDekl.PreslIdbMarke = DRRowView.Item("IdbMarke")
                        ZDekl.PreslIdbTipa = DRRowView.Item("IdbTipa")
                        ZDekl.PreslIdbModela = DRRowView.Item("IdbModela")
                        ZDekl.preslBrojSasije = DRRowView.Item("BrojSasije")
                        ZDekl.TBoja = DRRowView.Item("BojaG")
                    End If
                End With
            Else
                'lista itemova
                ZDekl.PONISTI = False
                ' For a multi-row selection nothing is copied into Dekl. The chosen rows are
                ' flagged in the Oznaka column under TIPPRESLIKAVANJA 2, while frmStatus shows a
                ' wait message during the update.
                Dekl.TIPPRESLIKAVANJA = 2
                frm = New frmStatus()
                frm.Show("Označavam artikle u listi artikala." & vbCr & vbCr & "Pričekajte... ")


                '3.3.2020 - zbog duplog refresha nestaje redak koji klikam kursorom?
                'Broj redova neodgovara broju redova u promjeni ! 
                For Each itmR As DataRowView In RobaDV
                    ' Every row in the view is first reset to 0, so flags from an earlier use of
                    ' the form do not carry over.
                    Dim row As DataRow = itmR.Row
                    'za sve -resetiramo oznaku
                    row("Oznaka") = 0
                    row.EndEdit()
                Next
                'za selektirane oznacavamo da ih pamtimo u promjenama
                For Each IndexReda As Object In Me.C1TrueDBGrid1.SelectedRows
                    ' Each entry of SelectedRows is used as an index into RobaDV, so the selection
                    ' refers to rows in the view's current order.
                    itm = RobaDV(IndexReda)
                    Dim row As DataRow = itm.Row
                    row("Oznaka") = 1
                    row.EndEdit()
                Next
                frm.Close()
            End If
            ' Set on both hand-over paths. If any step throws, the message box is shown and the
            ' form still closes, but without this flag.
            OK_KLIKNUT = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reports whether TSifra exists as a Sifra in the Roba table, returned as a Boolean typed
    ''' Object. A copy of the table is sorted by Sifra and DataView.Find returns -1 when no row
    ''' matches. Working on a copy leaves the grid's own view and sort untouched.
    ''' </summary>
    Public Function KontrolaSifre(ByVal TSifra) As Object
        Dim dtRes As DataTable = dsRobList.Tables("Roba").Copy
        Dim CurrencyManager As CurrencyManager
        Dim dvRes As DataView = New DataView
        dvRes = New DataView
        dvRes.Table = dtRes
        CurrencyManager = DirectCast(Me.BindingContext.Item(dvRes), CurrencyManager)
        dvRes.Sort = "Sifra"
        Dim res As Object = dvRes.Find(TSifra)
        If res = -1 Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Exit marks the choice cancelled but still sets OK_KLIKNUT, so a caller has to check
        ' PONISTI and not OK_KLIKNUT alone.
        ZDekl.PONISTI = True
        OK_KLIKNUT = True
        Me.Close()
    End Sub

    Private Sub lblListArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblListArt.Click
        ' Switches to the articles list, boxes the chosen label and records the active list as
        ' LISTROBUSL 1.
        Me.lblListArt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListaUsl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grpListaUsl.Visible = False
        Me.GroupBox1.Visible = True
        Dekl.LISTROBUSL = 1
    End Sub

    Private Sub lblListaUsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblListaUsl.Click
        ' Mirror of lblListArt_Click: shows the services group and sets LISTROBUSL to 2.
        Me.lblListArt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblListaUsl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grpListaUsl.Visible = True
        Me.GroupBox1.Visible = False
        Dekl.LISTROBUSL = 2
    End Sub
#Region "Dodavanje brisanje reda th"
    ''' <summary>
    ''' Appends a blank service row to ListUsl and moves the cursor to its Naziv cell. It refuses
    ''' when STATDOZV is 3, when the current row's Naziv is empty or when the last row's Naziv is
    ''' empty, so at most one unnamed row can be pending. A refusal sets PONISTI and returns focus
    ''' to the articles grid.
    ''' </summary>
    Public Sub DodajRedUsl()
        Dim ROW As DataRow
        Dim ItemDRV As DataRowView
        Try
            If ZDekl.STATDOZV = 3 Then Exit Sub
            Dim red_br, naziv, zadnji_broj
            Dim sifra
            ' Starts non-empty so that an empty list passes the name check below and gets its
            ' first row.
            naziv = "xxyy"
            If ListUslDV.Count > 0 Then
                ItemDRV = DirectCast(ListUslCM.Current, DataRowView)
                sifra = ItemDRV("Naziv")
                If sifra = "" Then
                    Me.C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
                ItemDRV = ListUslDV.Item(ListUslDV.Count - 1)
                naziv = ItemDRV("Naziv")
                red_br = red_br + 1
            Else
                red_br = 1
            End If
            If naziv = "" Then
                Me.C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If
            ' The new Red_br is one more than the last row's number in the view, or 1 when the
            ' list is empty. Rows numbered 1, 2, 3 get a new row 4.
            If ListUslDV.Count > 0 Then
                ItemDRV = ListUslDV.Item(ListUslDV.Count - 1)
                zadnji_broj = ItemDRV("Red_br")
            Else
                zadnji_broj = 0
            End If
            ROW = dsRobList.Tables("ListUsl").NewRow
            ROW.Item("Red_br") = zadnji_broj + 1
            ' New rows start with an empty Naziv, which the checks above use to block a second
            ' blank row. The tax type is the text 0, the VAT rate comes from ZDekl.StopaPDV and
            ' all prices are 0.
            ROW.Item("Naziv") = ""
            ROW.Item("TipPoreza") = "0"
            ROW.Item("StopaPDV") = ZDekl.StopaPDV
            ROW.Item("PCbezPDV") = 0
            ROW.Item("PCsaPDV") = 0
            ROW.Item("MPC") = 0
            dsRobList.Tables("ListUsl").Rows.Add(ROW)
            ROW.EndEdit()
            Dim pozzz = ListUslCM.Position
            ' Aims the cursor at the end of the view, where the new row was added.
            ListUslCM.Position = ListUslDV.Count
            ' Looks up the Naziv display column's index so the grid opens the new row on its name
            ' cell, with a solid cell border.
            dc = Me.C1TrueDBGrid2.Splits(0).DisplayColumns("Naziv")
            ind = Me.C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
            Me.C1TrueDBGrid2.Col = ind
            Me.C1TrueDBGrid2.Focus()
            Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BouncingHoverButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BouncingHoverButton4.Click
        ' The add button only delegates to DodajRedUsl, which is public and so can also be called
        ' from outside this form.
        DodajRedUsl()
    End Sub

    ''' <summary>
    ''' Deletes the current service row after a Yes/No confirmation and renumbers the rest. Nothing
    ''' happens while the grid is on its add-new row or when the list is empty.
    ''' </summary>
    Private Sub BouncingHoverButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BouncingHoverButton3.Click
        Dim itm As DataRowView, rw As DataRow

        Try
            If Me.C1TrueDBGrid2.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If ListUslDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                'nema reka za brisanje 
                Exit Sub
            End If
            If MessageBox.Show("Briši redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

            itm = DirectCast(ListUslCM.Current, DataRowView)
            ' A deleted row drops out of the view, so the renumbering loop below no longer sees
            ' it.
            itm.Delete()
            If ListUslDV.Count = 0 Then
                ' With no rows left, the articles grid's marquee is turned off.
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee

            End If
            ' Renumbers Red_br from 1 in view order so the numbers stay consecutive: deleting row
            ' 2 of 1, 2, 3 leaves 1, 2. DodajRedUsl relies on this, since it numbers each new row
            ' from the last row's Red_br.
            Dim brojac = 1
            For Each itm In ListUslDV
                rw = itm.Row
                rw.Item("Red_br") = brojac
                rw.EndEdit()
                brojac = brojac + 1
            Next
            Me.C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region
End Class
