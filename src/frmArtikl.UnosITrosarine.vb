' Handles keyboard input and derived values for the article form: price and tax fields, vehicle
' data, group and excise-rate lookups. Up and Down arrows in most fields become Tab and Shift+Tab,
' so the arrows walk the tab order. KeyPress filters limit numeric boxes to digits and backspace,
' turning a typed comma into a period so Val can read it. Some boxes swallow every keypress and
' are filled only by code. The net and gross price boxes recompute each other only when KRECI
' selects that direction. Lookup buttons set shared ZDekl fields, show a modal dialog, then read
' ZDekl.PONISTI and the returned values to fill text boxes and call izrStopuTrosarine.
Partial Public Class frmArtikl
    Inherits System.Windows.Forms.Form


    Private Sub txtBrojVrata_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBrojVrata.TextChanged

    End Sub

    ''' <summary>
    ''' Marking the arrow key as handled keeps the box from acting on it as well. SendKeys then
    ''' moves focus to the next control in tab order for Down, or the previous one for Up ("+"
    ''' stands for Shift). The same pattern repeats for the other fields below.
    ''' </summary>
    Private Sub txtMPC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMPC.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtMPC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMPC.KeyPress
        ' A comma or period is rewritten to a period and let through before the digit check,
        ' because Val reads only "." as a decimal separator: Val("12,5") gives 12, while
        ' Val("12.5") gives 12.5.
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        ' IsNumeric on a single character passes only digits; ChrW(Keys.Back) is the backspace
        ' character, kept so the user can still delete. Anything else, such as letters or a minus
        ' sign, is discarded by setting Handled.
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtMPC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMPC.TextChanged

    End Sub

    Private Sub txtGodinaProizvodnje_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGodinaProizvodnje.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub txtGodinaProizvodnje_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGodinaProizvodnje.KeyPress
        ' Integer-only field: no decimal-point branch here, so "." and "," are refused and beep
        ' like any other non-digit.
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtGodinaProizvodnje_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGodinaProizvodnje.TextChanged

    End Sub

    ''' <summary>
    ''' Same comma-to-period rule as txtMPC, needed because txtPCsaPDV_TextChanged parses this box
    ''' with Val.
    ''' </summary>
    Private Sub txtPCsaPDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPCsaPDV.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtSifra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSifra.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtSifra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSifra.KeyPress
        ' The box refuses all typing while its BackColor is Gainsboro, so that color acts as a
        ' read-only flag; changing the color elsewhere changes whether the code can be edited.
        If Me.txtSifra.BackColor = Color.Gainsboro Then e.Handled = True
    End Sub

    Private Sub txtSifra_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSifra.TextChanged

    End Sub

    Private Sub txtNaziv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNaziv.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtNaziv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNaziv.TextChanged

    End Sub

    Private Sub txtMjera_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMjera.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtMjera_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMjera.TextChanged

    End Sub

    Private Sub txtMasa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMasa.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Whole numbers only, with a beep on any refused character, the same as the year field.
    ''' </summary>
    Private Sub txtMasa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMasa.KeyPress
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtMasa_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMasa.TextChanged

    End Sub

    Private Sub txtSpec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSpec.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtSpec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpec.TextChanged

    End Sub

    ''' <summary>
    ''' Gross-to-net direction: this runs only when KRECI is 3. txtPC_TextChanged writes into this
    ''' box while KRECI is 1, and the gate stops that write from bouncing back into txtPC.
    ''' </summary>
    Private Sub txtPCsaPDV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPCsaPDV.TextChanged

        If KRECI <> 3 Then
            Exit Sub
        Else
            Dim a As Object
            Dim X As Object 'PC
            Dim z As Object 'PC bez pdv-a
            Dim obrPDV As Object
            obrPDV = Val(Me.txtStopaPDV.Text)
            a = Val(txtPCsaPDV.Text)
            ' X = a / (1 + rate/100) strips the tax from the gross price. With a = 125 and rate
            ' 25: 1 / 1.25 = 0.8, and 0.8 * 125 = 100.
            X = (1 / (1 + (obrPDV / 100))) * a
            z = a - X
            ' Written only when the rate is above zero, so an empty or zero rate box leaves txtPC
            ' unchanged. The value is formatted with two decimals and a "." separator, for example
            ' "100.00", which matches what Val and the KeyPress filters expect.
            If obrPDV > 0 Then txtPC.Text = CDbl(X).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    Private Sub txtObujam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtObujam.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Digits and backspace only; a refused character beeps and is dropped.
    ''' </summary>
    Private Sub txtObujam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObujam.KeyPress
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtObujam_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtObujam.TextChanged

    End Sub

    ''' <summary>
    ''' Every keypress is swallowed, so this box changes only when code sets its Text. The same
    ''' holds for txtModel, txtDrzava and txtGrupa below.
    ''' </summary>
    Private Sub txtTipAuta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipAuta.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtTipAuta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipAuta.TextChanged

    End Sub

    ''' <summary>
    ''' Typing is blocked entirely; the text can only be set by code.
    ''' </summary>
    Private Sub txtModel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModel.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtModel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModel.TextChanged

    End Sub

    ''' <summary>
    ''' Typing is blocked entirely; the text can only be set by code.
    ''' </summary>
    Private Sub txtDrzava_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDrzava.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtDrzava_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDrzava.TextChanged

    End Sub

    Private Sub txtRegistBroj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegistBroj.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtRegistBroj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegistBroj.TextChanged

    End Sub

    Private Sub txtDatumReg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatumReg.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' On every value change the picker is switched to the short date pattern, so its display takes
    ''' that format as soon as a date is chosen.
    ''' </summary>
    Private Sub txtDatumReg_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatumReg.ValueChanged
        Me.txtDatumReg.Format = DateTimePickerFormat.Short
    End Sub

    Private Sub txtSnaga_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSnaga.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Digits and backspace only, with a beep on rejection.
    ''' </summary>
    Private Sub txtSnaga_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSnaga.KeyPress
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtSnaga_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSnaga.TextChanged

    End Sub

    Private Sub txtMjestaZaSjedenje_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMjestaZaSjedenje.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Digits and backspace only, with a beep on rejection.
    ''' </summary>
    Private Sub txtMjestaZaSjedenje_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMjestaZaSjedenje.KeyPress
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtMjestaZaSjedenje_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMjestaZaSjedenje.TextChanged

    End Sub

    Private Sub txtStopaPDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStopaPDV.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' The rate is read with Val by both price handlers, so a comma is turned into a period here
    ''' for the decimal part to count.
    ''' </summary>
    Private Sub txtStopaPDV_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaPDV.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtStopaPDV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPDV.TextChanged

    End Sub

    Private Sub txtTbr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTbr.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtTbr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTbr.TextChanged

    End Sub

    ''' <summary>
    ''' Net-to-gross direction, gated on KRECI = 1, the value txtGramaza_KeyDown and
    ''' txtMPCVal_KeyDown assign. Writing txtPCsaPDV fires txtPCsaPDV_TextChanged, which exits at
    ''' once because KRECI is not 3.
    ''' </summary>
    Private Sub txtPC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPC.TextChanged
        If KRECI <> 1 Then
            Exit Sub
        Else
            Dim a As Object
            Dim X As Object
            Dim obrPDV As Object
            a = Val(txtPC.Text)
            obrPDV = Val(Me.txtStopaPDV.Text)
            ' Tax amount is rate/100 times the net price and is added back. With a = 100 and rate
            ' 25: X = 25, C = 125, and the box shows "125.00". An empty rate gives Val 0, so the
            ' gross price equals the net price.
            X = (obrPDV / 100) * a
            Dim C As Object = a + X
            txtPCsaPDV.Text = CDbl(C).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    Private Sub txtUCDbroj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUCDbroj.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtUCDbroj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUCDbroj.TextChanged

    End Sub

    Private Sub txtDatumUCD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatumUCD.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' As with txtDatumReg, the short date format is applied on each value change.
    ''' </summary>
    Private Sub txtDatumUCD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatumUCD.ValueChanged
        Me.txtDatumUCD.Format = DateTimePickerFormat.Short
    End Sub

    ''' <summary>
    ''' Despite its name, this handles txtGrupa and blocks all typing, so the group code arrives
    ''' only through Button5_Click.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGrupa.KeyPress
        e.Handled = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGrupa.TextChanged
    End Sub

    ''' <summary>
    ''' PRESLIKAJ is set before frmGrupe opens, and the dialog hands back its result through shared
    ''' fields, not through the form object. That is why the values can still be read after Dispose.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ZDekl.PRESLIKAJ = True
        Dim frm As New frmGrupe
        frm.ShowDialog()
        frm.Dispose()
        ' PONISTI True clears the group box. Otherwise the group code left in Dekl.PreslSifraGrupe
        ' is copied in.
        If ZDekl.PONISTI = False Then
            txtGrupa.Text = Dekl.PreslSifraGrupe
        Else : txtGrupa.Text = ""
        End If
        txtGrupa.Focus()
    End Sub

    Private Sub txtNapomena1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtNapomena1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtNapomena2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtNapomena2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtStopaPPotr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStopaPPotr.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Comma becomes period so Val can parse the rate; other non-digits except backspace are
    ''' dropped.
    ''' </summary>
    Private Sub txtStopaPPotr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaPPotr.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtStopaPPotr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPPotr.TextChanged

    End Sub

    Private Sub txtGramaza_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGramaza.KeyDown
        ' Any key in this box, arrows included, sets KRECI to 1. That enables the net-to-gross
        ' calculation in txtPC_TextChanged.
        KRECI = 1
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtGramaza_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGramaza.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtGramaza_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGramaza.TextChanged

    End Sub

    ''' <summary>
    ''' Like txtGramaza, any key here sets KRECI to 1 before the arrow handling.
    ''' </summary>
    Private Sub txtMPCVal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMPCVal.KeyDown
        KRECI = 1
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtMPCVal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMPCVal.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtMPCVal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMPCVal.Resize

    End Sub

    Private Sub txtMPCVal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMPCVal.TextChanged

    End Sub

    ''' <summary>
    ''' izrStopuTrosarine runs on every KeyDown, which fires before the pressed key changes the
    ''' text. The call here therefore sees the old contents, and the TextChanged handler below runs
    ''' it again with the new ones.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        izrStopuTrosarine()
    End Sub

    Private Sub TextBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub TextBox1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' While POC is 1, text changes skip the recalculation. Otherwise every edit, including
        ' text set by Button11_Click, triggers izrStopuTrosarine.
        If POC = 1 Then Exit Sub Else izrStopuTrosarine()

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

    End Sub

    ''' <summary>
    ''' Comma-to-period rule again, since these rate boxes feed izrStopuTrosarine.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

        ' Recalculates on every change unless POC is 1, the same as TextBox1 through TextBox5.
        If POC = 1 Then Exit Sub Else izrStopuTrosarine()
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

    End Sub

    ''' <summary>
    ''' Comma becomes period; other non-digits except backspace are discarded.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

        ' Each change, including the ones Button9_Click makes, recalculates unless POC is 1.
        If POC = 1 Then Exit Sub Else izrStopuTrosarine()
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

    End Sub

    ''' <summary>
    ''' Comma becomes period; other non-digits except backspace are discarded.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

        ' Recalculates on each change unless POC is 1.
        If POC = 1 Then Exit Sub Else izrStopuTrosarine()
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

    End Sub

    ''' <summary>
    ''' Comma becomes period; other non-digits except backspace are discarded.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

        ' Recalculates on each change unless POC is 1.
        If POC = 1 Then Exit Sub Else izrStopuTrosarine()
    End Sub

    ''' <summary>
    ''' PreslTIPTBL = 1 is set before frmStopeTrošarina opens, alongside PRESLIKAJ, and the dialog
    ''' returns its pick in ZDekl.preslStopaPPotr. The other rate buttons follow the same pattern
    ''' with table numbers 2 to 5.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        ZDekl.PRESLIKAJ = True
        ZDekl.PreslTIPTBL = 1
        Dim frm As New frmStopeTrošarina
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            ' Assigning the text already fires TextBox1_TextChanged, which recalculates unless POC
            ' is 1. The explicit call that follows makes the recalculation happen even when POC is
            ' 1.
            TextBox1.Text = ZDekl.preslStopaPPotr
            TextBox1.Focus()
            izrStopuTrosarine()
        End If
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        ZDekl.PRESLIKAJ = True
        ZDekl.PreslTIPTBL = 3
        ' The CO2 text goes into ZDekl.TCO2 before the dialog opens, so the dialog can read it
        ' along with table number 3.
        ZDekl.TCO2 = txtCO2.Text
        Dim frm As New frmStopeTrošarina
        frm.ShowDialog()
        frm.Dispose()

        If ZDekl.PONISTI = False Then
            ' tTipTros3 picks how the dialog's result is used. With 1, a rate goes into TextBox3
            ' and this slot's amount preslONEN3 is zeroed. With 2, the amount itself is shown. If
            ' it is neither, nothing is filled even though the dialog was not cancelled.
            If ZDekl.tTipTros3 = 1 Then
                TextBox3.Text = ZDekl.preslStopaPPotr
                TextBox3.Focus()
                ZDekl.preslONEN3 = 0
                ' The total is the sum of the three amount slots. For example, with ONEN2 = 10.5,
                ' ONEN3 = 0 and ONEN4 = 4, txtONEN shows "14.50". The TextChanged recalculation
                ' fired above ran before this total was updated; the explicit call below runs
                ' after it.
                ZDekl.preslUkONEN = ZDekl.preslONEN2 + ZDekl.preslONEN3 + ZDekl.preslONEN4
                txtONEN.Text = CDbl(ZDekl.preslUkONEN).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
                izrStopuTrosarine()
                lblP3.Visible = True
            End If

            If ZDekl.tTipTros3 = 2 Then
                ' In amount mode the box shows preslONEN3 with two decimals, and lblP3 is hidden
                ' instead of shown.
                TextBox3.Text = CDbl(ZDekl.preslONEN3).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
                TextBox3.Focus()
                ZDekl.preslUkONEN = ZDekl.preslONEN2 + ZDekl.preslONEN3 + ZDekl.preslONEN4
                txtONEN.Text = CDbl(ZDekl.preslUkONEN).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
                lblP3.Visible = False
                izrStopuTrosarine()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same flow as Button9_Click, but for table 2, which feeds TextBox2, preslONEN2, lblP2 and
    ''' tTipTros2.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        ZDekl.PRESLIKAJ = True
        ZDekl.PreslTIPTBL = 2
        ZDekl.TCO2 = txtCO2.Text
        Dim frm As New frmStopeTrošarina
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            If ZDekl.tTipTros2 = 1 Then
                TextBox2.Text = ZDekl.preslStopaPPotr
                TextBox2.Focus()
                ' Rate mode zeroes this slot's amount before the total is summed. A rate chosen
                ' after an amount therefore drops that amount from txtONEN: with ONEN2 = 5 and
                ' ONEN3 = 7, the total goes from 12 to 7.
                ZDekl.preslONEN2 = 0
                ZDekl.preslUkONEN = ZDekl.preslONEN2 + ZDekl.preslONEN3 + ZDekl.preslONEN4
                txtONEN.Text = CDbl(ZDekl.preslUkONEN).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
                lblP2.Visible = True
                izrStopuTrosarine()

            End If
            If ZDekl.tTipTros2 = 2 Then
                ' Amount mode shows preslONEN2 and recomputes the same three-slot total, then
                ' hides lblP2.
                TextBox2.Text = CDbl(ZDekl.preslONEN2).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
                TextBox2.Focus()
                ZDekl.preslUkONEN = ZDekl.preslONEN2 + ZDekl.preslONEN3 + ZDekl.preslONEN4
                txtONEN.Text = CDbl(ZDekl.preslUkONEN).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
                lblP2.Visible = False
                izrStopuTrosarine()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Table 4 fills TextBox4 with the returned rate. There is no mode check and no amount total,
    ''' unlike tables 2 and 3.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ZDekl.PRESLIKAJ = True
        ZDekl.PreslTIPTBL = 4
        Dim frm As New frmStopeTrošarina
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            TextBox4.Text = ZDekl.preslStopaPPotr
            TextBox4.Focus()
            izrStopuTrosarine()

        End If
    End Sub

    ''' <summary>
    ''' Table 5 works the same as table 4 but fills TextBox5.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ZDekl.PRESLIKAJ = True
        ZDekl.PreslTIPTBL = 5
        Dim frm As New frmStopeTrošarina
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            TextBox5.Text = ZDekl.preslStopaPPotr
            TextBox5.Focus()
            izrStopuTrosarine()

        End If
    End Sub


    Private Sub Label38_Click(sender As System.Object, e As System.EventArgs) Handles Label38.Click

    End Sub

    ''' <summary>
    ''' Comma becomes period and other non-digits except backspace are dropped, the same as the
    ''' other decimal fields.
    ''' </summary>
    Private Sub txtStopaTrosarine_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaTrosarine.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "." : Exit Sub
        If IsNumeric(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub txtStopaTrosarine_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtStopaTrosarine.TextChanged

    End Sub
End Class
