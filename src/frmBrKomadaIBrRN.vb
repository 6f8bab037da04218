''' <summary>
''' Dialog that shows a preselected product's code and name and asks for a piece count and an RN
''' number. Keystroke handlers limit both text boxes to digits and Backspace, make Up/Down act as
''' Shift+Tab/Tab, and pass Enter from the count box to the RN box and then to OK. Results go back
''' through shared fields: PONISTI is set True on load and becomes False only when OK is pressed
''' with a non-blank count, which also stores both values in Dekl.
''' </summary>
Public Class frmBrKomadaIBrRN

    ''' <summary>
    ''' Marking the arrow key handled stops the text box from also processing it before focus moves.
    ''' </summary>
    Private Sub txtBrojKomada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBrojKomada.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtBrojKomada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrojKomada.KeyPress
        ' IsNumeric on one character passes only digits, so letters, spaces, signs and separators
        ' beep and are dropped; Backspace and Enter go on to the next check.
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Enter) Then
            Beep()
            e.Handled = True
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            txtBrojRN.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub txtBrojKomada_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBrojKomada.TextChanged

    End Sub

    Private Sub txtBrojRN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBrojRN.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtBrojRN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrojRN.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Enter) Then
            Beep()
            e.Handled = True
        End If
        ' Enter moves focus to OK, so the user can confirm from the keyboard.
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnOK.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtBrojRN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBrojRN.TextChanged

    End Sub

    ''' <summary>
    ''' PONISTI starts True so that closing the form without OK reports cancellation.
    ''' </summary>
    Private Sub frmBrKomadaIBrRN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblSifra.Text = ZDekl.preslSifraProizvoda
        lblNaziv.Text = ZDekl.preslNazivProizvoda
        lblStanje.Text = "-"
        txtBrojKomada.Text = "0"
        ZDekl.PONISTI = True
        Funkcije.SrediDugmadImages(Me)
    End Sub

    ''' <summary>
    ''' Only a blank count cancels; Val reads the leading number, so "12" gives 12 and an empty RN
    ''' box gives 0.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ZDekl.PONISTI = False
        If Trim(txtBrojKomada.Text) = "" Then
            ZDekl.PONISTI = True
        Else
            ZDekl.PONISTI = False
            Dekl.PreslBROJKOMADA = Val(txtBrojKomada.Text)
            Dekl.PreslRNBroj = Val(txtBrojRN.Text)
        End If
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

End Class
