' Drives the line grid of an inter-warehouse transfer form. Typing in the code or name column
' searches the article list and shows it in the Table3 dropdown, the arrow and Enter keys move
' into that dropdown, and choosing an article copies its fields into the current line. Row and
' column changes add a blank line after a filled new row, lock or unlock the code cell and pick
' the cell marquee. The form field TPozDS, saved on each edit, lets a row change return to the
' edited line and blank it if the dropdown was left open. Button1 picks the target warehouse, and
' IzrUkPrim totals the lines' values using that warehouse's type.
Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim NoviRed As Object

            ' If the user leaves a cell while the dropdown is still open, it is hidden, the line
            ' position saved by the Change handler is restored and that line is blanked, so an
            ' unconfirmed search never leaves partial article data in a line.
            If Table3.Visible Then
                Table3.Visible = False
                DokStavkeCM.Position = TPozDS
                UpisiPraznineURed()
            End If

            Dim imeKol As Object
            imeKol = C1TrueDBGrid1.Col

            Dim trKol As Object
            trKol = C1TrueDBGrid1.Splits(0).DisplayColumns(imeKol).DataColumn.DataField

            Dim jelNoviRed As Object
            ' The grid row equal to the line count is the add-new row past the last data row; for
            ' example, with 3 lines rows 0 to 2 hold data and Row 3 is the new row.
            jelNoviRed = DokStavkeDV.Count

            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 1
            End If

            '' POCETAK - DODAVANJE NOVOG REDA I POMICANJE U NJEGA

            If C1TrueDBGrid1.Row = jelNoviRed Then
                '''''''''''''''''''''''''''''''''  new row
                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then Exit Sub

                ' The count is checked before the blank line is added, so with exactly 10 lines an
                ' 11th is still added and the refusal comes only once 11 exist.
                If ZDekl.DEMO = True Then
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                End If

                DodajPrazanRed()
                DokStavkeCM.Position = DokStavkeDV.Count
                NoviRed = DokStavkeCM.Position
            End If

            ' This is a first choice: a locked column highlights the whole cell and an editable
            ' one draws a border.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(trKol).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If
            If jelNoviRed = 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            End If

            ' On the code column, a line that already holds a code is locked outside add-new mode,
            ' so its article cannot be retyped; an empty code stays editable.
            If trKol = "Sifra" Then
                Dim vrijed As Object
                vrijed = C1TrueDBGrid1.Columns("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                Else
                    If vrijed <> "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    End If
                End If
            Else
                If trKol = "Naziv" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
                Else
                    Dim vrijed As Object
                    vrijed = C1TrueDBGrid1.Columns("Sifra").Text
                    ' On columns other than code and name, the code cell's lock is set from
                    ' whether the current line has a code: locked when empty, unlocked when
                    ' filled.
                    If Trim(CStr(vrijed)) = "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    End If
                End If
            End If

            ' These columns always use the highlight marquee, whatever the lock checks above
            ' chose.
            If trKol = "PV" Or trKol = "PC" Or trKol = "FiktStanje" Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If

            ' When the whole split is locked, its background also turns gray so the read-only
            ' state is visible.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If

            ' This last check sets the marquee the grid keeps, whatever the earlier checks in this
            ' handler chose; with no document lines no marquee is shown.
            If jelNoviRed = 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            ElseIf C1TrueDBGrid1.Splits(0, 0).DisplayColumns(trKol).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If

        Catch ex As Exception
            ' Any exception in this handler only shows its message, and the rest of the handler is
            ' skipped.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim imeKol As Object

        imeKol = C1TrueDBGrid1.Col
        Dim trKol As Object
        trKol = C1TrueDBGrid1.Splits(0).DisplayColumns(imeKol).DataColumn.DataField

        ' On every column except code and name, keystrokes are swallowed when there is no line or
        ' the current line has no code, so quantities cannot be typed before an article is chosen.
        If trKol <> "Sifra" And trKol <> "Naziv" Then
            Dim drv As DataRowView
            If DokStavkeCM.Count = 0 Then e.Handled = True : Exit Sub
            drv = CType(DokStavkeCM.Current, DataRowView)

            ' OrElse stops the check at a null code, so Trim is never called on DBNull.
            If IsDBNull(drv("Sifra")) OrElse Trim(drv("Sifra")) = "" Then
                e.Handled = True
            End If
        End If

        ' A comma becomes a period, so either decimal key types the same separator.
        If (e.KeyChar = ",") Or (e.KeyChar = ".") Then
            e.KeyChar = CType(".", Char)
        End If


    End Sub

    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
        Dim imeKol As Object

        imeKol = C1TrueDBGrid1.Col
        Dim trKol As Object
        trKol = C1TrueDBGrid1.Columns(imeKol).datafield
        ' The current line position is kept so RowColChange can come back to this line if the
        ' dropdown is abandoned.
        TPozDS = DokStavkeCM.Position

        If trKol = "Sifra" Then
            ' The article view is re-sorted by the column being searched before each lookup; a
            ' result above -1 counts as a match and moves the dropdown to that row.
            RobaDV3.Sort = "Sifra"
            Dim trBroj As Object
            trBroj = C1TrueDBGrid1.Columns("Sifra").Text

            Dim pozicija As Object
            pozicija = -1
            pozicija = NadjiPozDVLike(RobaDV3, trKol, trBroj)

            If pozicija > -1 Then
                ' Even with a match, empty text hides the dropdown, so clearing the cell closes
                ' it.
                If trBroj = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = CInt(pozicija)
                End If
            Else
                Table3.Visible = False
            End If
        End If

        ' The name column repeats the code search, sorting and matching by name instead.
        If trKol = "Naziv" Then
            RobaDV3.Sort = "Naziv"
            Dim trBroj As Object
            trBroj = C1TrueDBGrid1.Columns("Naziv").Text

            Dim pozicija As Object
            pozicija = -1
            pozicija = NadjiPozDVLike(RobaDV3, trKol, trBroj)

            If pozicija > -1 Then
                If trBroj = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = CInt(pozicija)
                End If
            Else
                Table3.Visible = False
            End If
        End If

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim imeKol As Object
        imeKol = C1TrueDBGrid1.Col
        Dim trKol As Object
        trKol = C1TrueDBGrid1.Splits(0).DisplayColumns(imeKol).DataColumn.DataField

        ' While the dropdown is open, Up and Down move focus into it and step its selected article
        ' by one. Handled is set for every key, so the grid does not also move its own row.
        If trKol = "Sifra" Or trKol = "Naziv" Then
            If Table3.Visible = True Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position + 1
                End If
                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position - 1
                End If
                e.Handled = True
            End If
            If e.keycode = Keys.Enter Then
                If Table3.Visible = True Then
                    Table3.Focus()
                End If
            End If
            ' Escape only hides the dropdown and keeps the typed text. Because the dropdown is
            ' then hidden, the next row change does not blank the line.
            If e.keycode = Keys.Escape Then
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
        ' All characters are swallowed here. Enter copies the selected article into the line, and
        ' Escape blanks the line and returns to the code column.
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then 'ENTER
            PreslikajartiklIzTable3()
        End If
        If e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If
    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' The dropdown's highlight colour shows whether it has focus: black while focused and dark
        ' gray otherwise.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' Copies the article selected in the dropdown (RobaCM3) into the current document line
    ''' (DokStavkeCM), then moves the cursor to the quantity column.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()
        Dim trenDS As DataTable

        trenDS = dsMedjuskladisnice.Tables("DokStavke").Copy

        Dim drvDS As DataRowView
        drvDS = CType(DokStavkeCM.Current, DataRowView)

        Dim drv3 As DataRowView
        drv3 = CType(RobaCM3.Current, DataRowView)

        Dim trPozDS As Object
        trPozDS = DokStavkeCM.Position

        Dim trPoz As Object
        trPoz = -1

        Dim trSifra As Object
        Dim trNaziv As Object
        trSifra = drv3("Sifra")
        trNaziv = drv3("Naziv")

        If Trim(trSifra) <> "" Then
            Dim objDVIndels As DataView
            objDVIndels = New DataView
            objDVIndels = New DataView
            objDVIndels.Table = trenDS
            objDVIndels.RowFilter = DokStavkeDV.RowFilter

            Dim objCMIndels As CurrencyManager
            objCMIndels = CType(BindingContext(objDVIndels), CurrencyManager)

        End If

        drvDS("Sifra") = drv3("Sifra")
        drvDS("Naziv") = drv3("Naziv")
        drvDS("Jed_mj") = drv3("Jed_mj")
        drvDS("Mjera") = drv3("Mjera")
        drvDS("Artikl") = drv3("Artikl")
        drvDS("Spec") = drv3("Spec")
        If ZDekl.TMODUL = 6 Then ' Kod hotela ide MPC u PC jer je zalihe u hotelu po MPC
            drvDS("PC") = drv3("MPC")
            drvDS("PocPC") = drv3("MPC")
        Else
            drvDS("PC") = drv3("PC")
            drvDS("PocPC") = drv3("PC")
        End If

        drvDS("MPC") = drv3("MPC")
        drvDS("StopaPDV") = drv3("StopaPDV")
        ' The debit and credit amounts are reset to zero for the newly chosen article.
        drvDS("DugujeN") = 0
        drvDS("DugujeP") = 0
        drvDS("PotrazujeN") = 0
        drvDS("PotrazujeP") = 0

        Dim GTekKol As Object 'Stanje u mjestu Skladiste na tekuci datum
        ' The stock column's name is read from ZDekl.GTekKol, and a null stock counts as zero.
        If Not IsDBNull(drv3(ZDekl.GTekKol)) Then
            GTekKol = drv3(ZDekl.GTekKol)
        Else
            GTekKol = 0
        End If

        ' The unit cost is stock value divided by quantity; for example, a value of 150 over 30
        ' units gives 5. A stock of zero or less gives 0, which avoids dividing by zero.
        If GTekKol > 0 Then
            drvDS("Jed_cj") = drv3(ZDekl.GTekSaldN) / GTekKol
        Else
            drvDS("Jed_cj") = 0
        End If

        drvDS("FiktStanje") = GTekKol

        Table3.Visible = False

        ' dc and ind are form fields that UpisiPraznineURed also uses to move the cursor to a
        ' column by name.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = CInt(ind)
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Clears the article fields of the current line. On Error Resume Next means a failing
    ''' assignment is skipped and the remaining fields are still cleared.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        On Error Resume Next

        If DokStavkeDV.Count = 0 Then Exit Sub
        Dim drvDS As DataRowView
        drvDS = CType(DokStavkeCM.Current, DataRowView)

        Dim drv3 As DataRowView
        drv3 = CType(RobaCM.Current, DataRowView)

        drvDS("Sifra") = ""
        drvDS("Naziv") = ""
        drvDS("Jed_mj") = ""
        ' The measure is reset to 1 rather than 0, while the prices and amounts go to 0.
        drvDS("Mjera") = 1
        drvDS("Artikl") = ""
        drvDS("Spec") = ""
        drvDS("PC") = 0
        drvDS("PocPC") = 0
        drvDS("StopaPDV") = 0
        drvDS("DugujeN") = 0
        drvDS("DugujeP") = 0
        drvDS("PotrazujeN") = 0
        drvDS("PotrazujeP") = 0

        ' Focus returns to the grid on the code column, ready for a new search.
        Table3.Visible = False
        C1TrueDBGrid1.Focus()
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind

    End Sub

    Private Sub txtImeSkl1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImeSkl1.KeyPress
        ' Warehouse names cannot be typed and are only filled from the warehouse picker.
        e.Handled = True 'zabranjeno pisanje po txtBoxu
    End Sub

    Private Sub txtImeSkl1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImeSkl1.TextChanged
    End Sub

    Private Sub txtImeSkl2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtImeSkl2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImeSkl2.KeyPress
        e.Handled = True 'zabranjeno pisanje po txtBoxu
    End Sub

    Private Sub txtImeSkl2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImeSkl2.TextChanged
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' PRESLIKAJ tells the modal frmSkladista to hand its chosen warehouse back through the
        ' Dekl fields. PONISTI being False afterwards is taken to mean a warehouse was chosen.
        ZDekl.DODAVANJE = False
        ZDekl.PRESLIKAJ = True   'Na formi FRMSKLADISTA preslikaj mi vrijednosti

        Dim frmSkl2 As New frmSkladista
        frmSkl2.ShowDialog()
        frmSkl2.Dispose()

        If ZDekl.PONISTI = False Then
            ' A target equal to the source warehouse is refused, and focus returns to the target
            ' box.
            If Dekl.preslRedBrSkl = Dekl.SklBroj Then
                MsgBox("Ne možete prebacivati robu na isto skladište.")
                txtImeSkl2.Focus()
            Else
                ImeSkl2 = Dekl.preslImeSkl
                Red_brSkl2 = Dekl.preslRedBrSkl
                odrediGTekKol2(Red_brSkl2)

                ' TipSkl2 decides how IzrUkPrim treats VAT on the lines' sale values.
                TipSkl2 = Dekl.preslTipSkl

                txtImeSkl2.Text = CStr(ImeSkl2)
                txtImeSkl2.Focus()
            End If
        End If
    End Sub

    Sub IzrUkPrim(ByVal tdv As DataView)
        Try
            Dim dvs As DataView
            Dim drv As DataRowView
            Dim dr As DataRow
            dvs = tdv

            Dim UkPVsPDV As Object
            Dim UkPVbPDV As Object

            ' The totals are zeroed before the early exit, so a document with no lines leaves all
            ' of them at zero. That exit checks DokStavkeDV, whatever view is passed in.
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDVPrim = 0
            UkPVBPDVPrim = 0
            UkPDVPrim = 0

            If DokStavkeDV.Count = 0 Then Exit Sub

            For Each drv In dvs
                dr = drv.Row
                ' For a target of type 3, PV already includes VAT; for example, 125 at 25% gives
                ' 100 net and 25 VAT. UkUlIznPV is summed only in this case.
                If TipSkl2 = 3 Then 'Trgovine
                    UkUlIznNV = UkUlIznNV + dr("NV")
                    UkUlIznPV = UkUlIznPV + dr("PVSaPDV")

                    UkPVsPDV = dr("PV")
                    UkPVbPDV = dr("PV") / (1 + dr("StopaPDV") / 100)

                    UkPVSaPDVPrim = UkPVSaPDVPrim + UkPVsPDV
                    UkPVBPDVPrim = UkPVBPDVPrim + UkPVbPDV
                    UkPDVPrim = UkPDVPrim + UkPVsPDV - UkPVbPDV
                Else 'Proizvodni pogon+ostalo
                    ' For other types, PV is net and VAT is added on top; for example, 100 at 25%
                    ' gives 125 gross and 25 VAT.
                    UkUlIznNV = UkUlIznNV + dr("NV")
                    UkPVsPDV = dr("PV") * (1 + dr("StopaPDV") / 100)
                    UkPVbPDV = dr("PV")
                    UkPVSaPDVPrim = UkPVSaPDVPrim + UkPVsPDV
                    UkPVBPDVPrim = UkPVBPDVPrim + UkPVbPDV
                    UkPDVPrim = UkPDVPrim + (+UkPVsPDV) - UkPVbPDV
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
