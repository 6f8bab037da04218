' Handles the buttons and keyboard input of the article entry form. The OK button requires a code
' and a name, then copies every field into shared Dekl and ZDekl members, sets ZDekl.PONISTI to
' False and closes the form. Each lookup button sets ZDekl.PRESLIKAJ to True and shows a list form
' modally. After the list form closes, the button reads ZDekl.PONISTI and the shared members that
' form left behind to fill its own boxes. The brand, type and model lookups then call
' izrStopuTrosarine. Key handlers turn Up/Down into Shift+Tab/Tab and restrict what may be typed.
' Choosing a ComboBox1 entry sets the rate, looks up a matching tariff row and recalculates
' txtPCsaPDV.
Imports System.Data.SqlClient
Imports DataAccessLayer

Partial Public Class frmArtikl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' KONTR is cleared first and set to True on each failed check, so it shows whether the last
    ''' click was rejected. A rejected click leaves the form open with focus on the empty box. Trim
    ''' makes a box holding only spaces count as empty. Only the code and the name are required.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        KONTR = False
        If Trim(txtSifra.Text) = "" Then
            MsgBox("Niste upisali šifru.")
            txtSifra.Focus()
            KONTR = True
        ElseIf Trim(txtNaziv.Text) = "" Then
            MsgBox("Niste upisali naziv.")
            txtNaziv.Focus()
            KONTR = True
        Else
            ' Text boxes are copied as typed. Numeric boxes go through Val, which reads up to the
            ' first character it cannot parse and uses a period as the decimal separator. So
            ' "12,5" gives 12, "abc" gives 0, and an empty box gives 0.
            Dekl.preslSifra = txtSifra.Text
            Dekl.preslNaziv = txtNaziv.Text
            Dekl.preslArtikl = txtArtikl.Text
            Dekl.preslSpec = txtSpec.Text
            Dekl.preslJed_mj = txtJed_mj.Text
            Dekl.preslBarKod = txtBarKod.Text
            Dekl.preslPC = Val(txtPC.Text)
            Dekl.preslMPC = Val(txtMPC.Text)
            Dekl.preslPCVal = Val(txtPCVal.Text)
            Dekl.preslProizvodac = txtProizvodac.Text
            Dekl.preslMjera = Val(txtMjera.Text)
            ' A blank, zero or unparsable Mjera becomes 1, so preslMjera is never 0 after this. A
            ' negative value is kept as it is.
            If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1

            Dekl.preslPCsaPDV = Val(txtPCsaPDV.Text)
            Dekl.preslStopaPDV = Val(txtStopaPDV.Text)

            ZDekl.preslStopaPPotr = Val(txtStopaPPotr.Text)

            Dekl.preslMinKol = Val(txtMinKol.Text)
            Dekl.PreslTbr = Val(txtTbr.Text)
            ' Stock is always reset to 0 on accept, whatever the shared value held before.
            ZDekl.PreslStanje = 0

            Dekl.PreslSifraGrupe = txtGrupa.Text
            ZDekl.PreslGramaza = Val(txtGramaza.Text)
            ZDekl.PreslMPCVal = Val(txtMPCVal.Text)
            ZDekl.TMarka = txtMarka.Text
            ZDekl.TTipAuta = txtTipAuta.Text
            ZDekl.TModel = txtModel.Text
            ZDekl.TBoja = txtBoja.Text
            ZDekl.TBrojSasije = txtBrojSasije.Text
            ' Exact text match to codes 1 to 4. If the combo text matches none of them,
            ' TOblikKaroserije keeps whatever value it already had.
            If cmbOblikKaroserije.Text = "Zatvorena-putnička" Then ZDekl.TOblikKaroserije = 1
            If cmbOblikKaroserije.Text = "Otvorena-teretna" Then ZDekl.TOblikKaroserije = 2
            If cmbOblikKaroserije.Text = "Terenska" Then ZDekl.TOblikKaroserije = 3
            If cmbOblikKaroserije.Text = "Bus" Then ZDekl.TOblikKaroserije = 4
            ZDekl.preslDrzava = txtDrzava.Text
            ZDekl.TBrojVrata = Val(txtBrojVrata.Text)
            ZDekl.TGodinaProizvodnje = Val(txtGodinaProizvodnje.Text)
            ZDekl.TMjestaZaSjedenje = Val(txtMjestaZaSjedenje.Text)
            ZDekl.TMasa = Val(txtMasa.Text)
            ZDekl.TSnaga = Val(txtSnaga.Text)
            ZDekl.TObujam = Val(txtObujam.Text)
            ZDekl.TRegistBroj = txtRegistBroj.Text
            ZDekl.TDatumReg = txtDatumReg.Text
            ZDekl.TUCDbroj = txtUCDbroj.Text
            ZDekl.TDatumUCD = txtDatumUCD.Text

            ' Each of the five boxes is stored in one of two members, chosen by whether its label
            ' is visible. The member not chosen is left untouched, so it keeps its earlier value.
            If lblP1.Visible = True Then
                ZDekl.TStopaTros1 = Val(TextBox1.Text)
            Else
                ZDekl.preslONEN1 = Val(TextBox1.Text)
            End If

            If lblP2.Visible = True Then
                ZDekl.TStopaTros2 = Val(TextBox2.Text)
            Else
                ZDekl.preslONEN2 = Val(TextBox2.Text)
            End If

            If lblP3.Visible = True Then
                ZDekl.TStopaTros3 = Val(TextBox3.Text)
            Else
                ZDekl.preslONEN3 = Val(TextBox3.Text)
            End If

            If lblP4.Visible = True Then
                ZDekl.TStopaTros4 = Val(TextBox4.Text)
            Else
                ZDekl.preslONEN4 = Val(TextBox4.Text)
            End If

            If lblP5.Visible = True Then
                ZDekl.TStopaTros5 = Val(TextBox5.Text)
            Else
                ZDekl.preslONEN5 = Val(TextBox5.Text)
            End If

            ZDekl.preslStopaTros = Val(txtStopaTrosarine.Text)

            ' IsNumeric guards this member, but preslUkONEN below takes Val of the same text
            ' without a guard. With "12abc" in the box, preslONEN becomes 0 while preslUkONEN
            ' becomes 12.
            If IsNumeric(txtONEN.Text) Then
                ZDekl.preslONEN = Val(txtONEN.Text)
            Else
                ZDekl.preslONEN = 0
            End If

            ZDekl.preslNapomena2 = txtNapomena2.Text
            ZDekl.preslNapomena1 = txtNapomena1.Text

            ' The tax type codes are "0", "1" and "3". Any other combo text leaves preslTipPoreza
            ' at its previous value.
            If ComboBox1.Text = "Po stopi 1" Then Dekl.preslTipPoreza = "0"
            If ComboBox1.Text = "Po stopi 2" Then Dekl.preslTipPoreza = "1"
            If ComboBox1.Text = "Oslobođeno poreza" Then Dekl.preslTipPoreza = "3"

            ' Anything other than exactly "Usluga", including an empty combo, is stored as 1.
            If cmbRobUsl.Text = "Usluga" Then
                ZDekl.preslRobUsl = 0
            Else
                ZDekl.preslRobUsl = 1
            End If

            If chkAmbalaza.Checked = True Then
                ZDekl.preslAmbalaza = 1
            Else
                ZDekl.preslAmbalaza = 0
            End If

            If chkOpMarza.Checked = True Then
                ZDekl.preslOpMarza = 1
            Else
                ZDekl.preslOpMarza = 0
            End If

            ZDekl.preslUkONEN = Val(txtONEN.Text)
            ZDekl.TCO2 = txtCO2.Text

            ' PONISTI = False marks the entry as accepted. It is set just before Close so it
            ' reflects this click and not a cancel from an earlier lookup.
            ZDekl.PONISTI = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the brand list. On a pick, it fills the brand, type, model and the five rate boxes
    ''' from the shared values. On a cancel, only txtMarka is cleared and the type and model stay as
    ''' they were. izrStopuTrosarine runs in both cases.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ZDekl.PRESLIKAJ = True
        Dim frm As New frmListaMarki()
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            txtMarka.Text = ZDekl.PreslIme
            txtTipAuta.Text = ZDekl.PreslNazivTipa
            txtModel.Text = ZDekl.PreslNazivModela
            ' The numeric shared rates reach the Text property through an implicit conversion to
            ' string.
            TextBox1.Text = ZDekl.TStopaTros1
            TextBox2.Text = ZDekl.TStopaTros2
            TextBox3.Text = ZDekl.TStopaTros3
            TextBox4.Text = ZDekl.TStopaTros4
            TextBox5.Text = ZDekl.TStopaTros5

        Else
            txtMarka.Text = ""
        End If

        izrStopuTrosarine()

        txtMarka.Focus()

    End Sub

    ''' <summary>
    ''' Opens the tariff list and, on a pick, fills the tariff number and both rates. It chooses the
    ''' ComboBox1 entry by comparing the returned rate with StopaPDV, StopaPDVP and 0 in that order,
    ''' so when two of these are equal the later check wins. It then recalculates the price with
    ''' tax.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ZDekl.PRESLIKAJ = True
        Dim newListTBR As New frmListTBR()
        newListTBR.ShowDialog()
        newListTBR.Dispose()
        If ZDekl.PONISTI = False Then
            txtTbr.Text = Dekl.PreslTbr
            txtStopaPDV.Text = Dekl.preslStopaPDV
            txtStopaPPotr.Text = ZDekl.preslStopaPPotr

            If Dekl.preslStopaPDV = ZDekl.StopaPDV Then
                ComboBox1.Text = "Po stopi 1"
            End If
            If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then
                ComboBox1.Text = "Po stopi 2"
            End If
            If Dekl.preslStopaPDV = 0 Then
                ComboBox1.Text = "Oslobođeno poreza"
            End If
            ' These boxes are assigned again after ComboBox1 is set. That way the values from the
            ' list are what remain, even if changing ComboBox1 has written other values into them.
            txtTbr.Text = Dekl.PreslTbr
            txtStopaPPotr.Text = ZDekl.preslStopaPPotr
            txtStopaPDV.Focus()

            ' The untyped Dim makes these Object variables. Example: a price of 100 and a rate of
            ' 25 give 25 + 100 = 125, shown as "125.00". InvariantCulture always writes a period,
            ' which matches how Val parses the box later.
            Dim osnovica, iznos, iznosPDV, stopaPDV

            osnovica = Val(txtPC.Text)
            stopaPDV = Val(txtStopaPDV.Text)
            iznos = (stopaPDV / 100) * osnovica

            iznosPDV = osnovica + iznos
            txtPCsaPDV.Text = CDbl(iznosPDV).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        End If

    End Sub

    ''' <summary>
    ''' Opens the colour list. A pick fills txtBoja, and a cancel clears it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ZDekl.PRESLIKAJ = True
        Dim frm As New frmListaBoja()
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            txtBoja.Text = ZDekl.PreslIme
        Else
            txtBoja.Text = ""
        End If
        txtBoja.Focus()

    End Sub

    ''' <summary>
    ''' The type list needs a brand, so the brand text is passed through PreslNazivMarke before the
    ''' list opens. A cancel clears only the type, not the model or the rates.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If txtMarka.Text = "" Then
            MsgBox("Niste upisali marku vozila.")
        Else
            ZDekl.PreslNazivMarke = txtMarka.Text
            ZDekl.PRESLIKAJ = True
            Dim frm As New frmListaTipovaAuta()
            frm.ShowDialog()
            frm.Dispose()
            If ZDekl.PONISTI = False Then
                txtTipAuta.Text = ZDekl.PreslIme
                txtModel.Text = ZDekl.PreslNazivModela
                TextBox1.Text = ZDekl.TStopaTros1
                TextBox2.Text = ZDekl.TStopaTros2
                TextBox3.Text = ZDekl.TStopaTros3
                TextBox4.Text = ZDekl.TStopaTros4
                TextBox5.Text = ZDekl.TStopaTros5

            Else
                txtTipAuta.Text = ""
            End If

            izrStopuTrosarine()

            txtTipAuta.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus backward and forward, with "+" meaning Shift in SendKeys. Handled =
    ''' True stops the box's own processing of the key.
    ''' </summary>
    Private Sub txtMinKol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMinKol.KeyDown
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
    ''' Comma and period are both turned into a period so that Val reads a decimal. Any other
    ''' non-digit except Backspace is dropped, so a minus sign cannot be typed. Several periods are
    ''' not blocked: "1.2.3" would be read by Val as 1.2.
    ''' </summary>
    Private Sub txtMinKol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinKol.KeyPress

        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Empty handler; it has no effect on the value.
    ''' </summary>
    Private Sub txtMinKol_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinKol.TextChanged

    End Sub

    Private Sub txtProizvodac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProizvodac.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtProizvodac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProizvodac.TextChanged

    End Sub

    ''' <summary>
    ''' The model list needs both brand and type, and each missing one gets its own message. On a
    ''' pick, the vehicle details, dates, notes and CO2 come from the shared values. On a cancel,
    ''' only the model box is cleared.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If txtMarka.Text = "" Then
            MsgBox("Niste upisali marku vozila.")
        Else
            If txtTipAuta.Text = "" Then
                MsgBox("Niste upisali tip automobila.")
            Else
                ZDekl.PreslNazivMarke = txtMarka.Text
                ZDekl.PreslNazivTipa = txtTipAuta.Text
                ZDekl.PRESLIKAJ = True
                Dim frm As New frmListaModela()
                frm.ShowDialog()
                frm.Dispose()
                If ZDekl.PONISTI = False Then
                    txtModel.Text = ZDekl.PreslIme
                    TextBox1.Text = ZDekl.TStopaTros1
                    TextBox2.Text = ZDekl.TStopaTros2
                    TextBox3.Text = ZDekl.TStopaTros3
                    TextBox4.Text = ZDekl.TStopaTros4
                    TextBox5.Text = ZDekl.TStopaTros5
                    txtBrojVrata.Text = ZDekl.TBrojVrata
                    txtGodinaProizvodnje.Text = ZDekl.TGodinaProizvodnje
                    txtMjestaZaSjedenje.Text = ZDekl.TMjestaZaSjedenje
                    txtMasa.Text = ZDekl.TMasa
                    txtSnaga.Text = ZDekl.TSnaga
                    txtObujam.Text = ZDekl.TObujam
                    ' A value that is not a date blanks the picker by giving it a single-space
                    ' custom format, while leaving its Value unchanged. The date branch does not
                    ' reset Format, so a picker blanked by an earlier lookup keeps the blank
                    ' format.
                    If IsDate(ZDekl.TDatumReg) Then
                        txtDatumReg.Text = ZDekl.TDatumReg
                    Else
                        txtDatumReg.CustomFormat = " "
                        txtDatumReg.Format = DateTimePickerFormat.Custom
                    End If
                    txtRegistBroj.Text = ZDekl.TRegistBroj
                    txtUCDbroj.Text = ZDekl.TUCDbroj
                    If IsDate(ZDekl.TDatumUCD) Then
                        txtDatumUCD.Text = ZDekl.TDatumUCD
                    Else

                        txtDatumUCD.CustomFormat = " "
                        txtDatumUCD.Format = DateTimePickerFormat.Custom
                    End If

                    txtNapomena2.Text = ZDekl.preslNapomena2
                    txtNapomena1.Text = ZDekl.preslNapomena1
                    txtCO2.Text = ZDekl.preslCO2

                Else
                    txtModel.Text = ""
                End If

                izrStopuTrosarine()

                txtModel.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the producer list. A pick fills the producer and its country, and a cancel clears both
    ''' boxes.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ZDekl.PRESLIKAJ = True
        Dim frm As New frmListaProizvodjaca()
        frm.ShowDialog()
        frm.Dispose()
        If ZDekl.PONISTI = False Then
            txtProizvodac.Text = ZDekl.PreslIme
            txtDrzava.Text = ZDekl.preslDrzava
        Else
            txtProizvodac.Text = ""
            txtDrzava.Text = ""
        End If

        txtProizvodac.Focus()
    End Sub

    ''' <summary>
    ''' Every typed character is discarded, so the brand can be filled in through Button1.
    ''' </summary>
    Private Sub txtMarka_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMarka.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtMarka_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMarka.TextChanged

    End Sub

    ''' <summary>
    ''' KRECI is set on every key down, before the arrow checks; txtPC sets it to 1 and this box
    ''' sets it to 3.
    ''' </summary>
    Private Sub txtPCsaPDV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPCsaPDV.KeyDown
        KRECI = 3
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
    ''' Swallowing typed characters keeps the combo text limited to the entries the list offers.
    ''' </summary>
    Private Sub cmbOblikKaroserije_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbOblikKaroserije.KeyPress
        e.Handled = True
    End Sub

    Private Sub cmbOblikKaroserije_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOblikKaroserije.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the text boxes.
    ''' </summary>
    Private Sub cmbRobUsl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbRobUsl.KeyDown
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
    ''' Typed characters are discarded, so the value comes only from the list.
    ''' </summary>
    Private Sub cmbRobUsl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbRobUsl.KeyPress
        e.Handled = True
    End Sub

    Private Sub cmbRobUsl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRobUsl.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Sets KRECI to 1 on any key, then moves focus on Up and Down.
    ''' </summary>
    Private Sub txtPC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPC.KeyDown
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

    ''' <summary>
    ''' Same filter as txtMinKol: comma becomes a period, and other non-digits except Backspace are
    ''' dropped.
    ''' </summary>
    Private Sub txtPC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPC.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub txtPCVal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPCVal.KeyDown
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
    ''' Same decimal filter as txtPC, so Val can read the foreign-currency price.
    ''' </summary>
    Private Sub txtPCVal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPCVal.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtPCVal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPCVal.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub txtArtikl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtArtikl.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtArtikl_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtArtikl.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub txtJed_mj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJed_mj.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtJed_mj_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJed_mj.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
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
    ''' Typed characters are discarded, so only the three listed entries can set the rate.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Sets the rate text from the chosen entry, then looks for a tariff row whose StopaPDV equals
    ''' that text. If the entry matches none of the three texts, txtStopaPDV keeps its current text
    ''' and that text is used for the lookup.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "Po stopi 1" Then txtStopaPDV.Text = ZDekl.StopaPDV.ToString
        If ComboBox1.Text = "Po stopi 2" Then txtStopaPDV.Text = ZDekl.StopaPDVP.ToString
        If ComboBox1.Text = "Oslobođeno poreza" Then txtStopaPDV.Text = "0"

        Dim PoizRed As Object
        ' The result is used as a position in ListTbrCM, and -1 is taken to mean no match. On -1,
        ' txtTbr and txtStopaPPotr keep their values.
        PoizRed = Funkcije._findRowJedanPoJedan0(txtStopaPDV.Text, "StopaPDV", ListTbrCM, ListTbrDV)
        If PoizRed = -1 Then
            Dim Novi As Object = 3
        Else

            ' Setting Position moves Current to the matched row, so the reads below take it from
            ' that row. Any control bound through ListTbrCM moves along with it.
            ListTbrCM.Position = PoizRed
            Dim cmCM As CurrencyManager
            Dim drvCM As DataRowView
            Dim drCM As DataRow
            Dim RezTbr As Object

            cmCM = ListTbrCM

            drvCM = CType(cmCM.Current, DataRowView)
            drCM = drvCM.Row
            RezTbr = drCM("Tbr")
            txtTbr.Text = RezTbr

            ' A null StopaPPotr leaves the box's previous text in place instead of writing an
            ' empty value.
            If Not IsDBNull(drCM("StopaPPotr")) Then
                txtStopaPPotr.Text = drCM("StopaPPotr")
            End If

        End If

        ' Same calculation as in Button13. For "Oslobođeno poreza" the rate is 0, so a price of 80
        ' shows "80.00".
        Dim osnovica, iznos, iznosPDV, stopaPDV

        osnovica = Val(txtPC.Text)
        stopaPDV = Val(txtStopaPDV.Text)
        iznos = (stopaPDV / 100) * osnovica

        iznosPDV = osnovica + iznos
        txtPCsaPDV.Text = CDbl(iznosPDV).ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub txtBarKod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarKod.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtBarKod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarKod.TextChanged

    End Sub

    ''' <summary>
    ''' Every typed character is discarded, so the colour can be filled in through Button3.
    ''' </summary>
    Private Sub txtBoja_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBoja.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtBoja_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBoja.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub txtBrojSasije_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBrojSasije.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtBrojSasije_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBrojSasije.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus movement as the other boxes.
    ''' </summary>
    Private Sub txtBrojVrata_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBrojVrata.KeyDown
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
    ''' Only digits and Backspace are allowed, with no decimal point, so the door count is typed as
    ''' a whole number. Any rejected key beeps before it is discarded.
    ''' </summary>
    Private Sub txtBrojVrata_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrojVrata.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

End Class
