' Edits four text values kept on ZDekl (name, place, address and OIB) in a small dialog. Load
' copies the stored values into the text boxes, positions the form and calls Prevedi. The OK and
' Cancel buttons set the DUGME flag and then close the form. FormClosing writes the text back to
' ZDekl only when DUGME is True, so Cancel or the window's close box leaves ZDekl unchanged.
Imports Proizvodnja.Funkcije

Public Class frmPorZast
    ''' <summary>
    ''' Declared without a type, so it is an Object flag that Load, OK and Cancel set to True or
    ''' False.
    ''' </summary>
    Private DUGME

    Private Sub frmPorZast_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' FormClosing runs after every Close call, so this flag is the only thing that tells OK
        ' apart from Cancel.
        If DUGME = True Then
            ZDekl.NazivPorZast = txtNazivPorZast.Text
            ZDekl.MjestPorZast = txtMjestPorZast.Text
            ZDekl.AdresaPorZast = txtAdresaPorZast.Text
            ZDekl.OIBPorZast = txtOIBPorZast.Text
        End If
    End Sub

    Private Sub frmPorZast_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtNazivPorZast.Text = ZDekl.NazivPorZast
            txtMjestPorZast.Text = ZDekl.MjestPorZast
            txtAdresaPorZast.Text = ZDekl.AdresaPorZast
            txtOIBPorZast.Text = ZDekl.OIBPorZast

            ' With a 1920-pixel working width and a 400-pixel form, Left = (1920 - 400) / 2 + 185
            ' = 945, which is right of centre.
            Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2 + 185
            ' With a 1040-pixel working height and a 300-pixel form, Top = (1040 - 300) / 4 - 70 =
            ' 115.
            Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 4 - 70
            Prevedi(Me, 0, ZDekl.JEZIK)

            DUGME = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Down moves focus forward as Tab would, and Up moves it back ("+" is Shift in SendKeys).
    ''' Setting Handled stops the text box from acting on the arrow itself.
    ''' </summary>
    Private Sub txtNazivPorZast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNazivPorZast.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtNazivPorZast_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNazivPorZast.TextChanged

    End Sub

    Private Sub txtMjestPorZast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMjestPorZast.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtMjestPorZast_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMjestPorZast.TextChanged

    End Sub

    Private Sub txtAdresaPorZast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAdresaPorZast.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtAdresaPorZast_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdresaPorZast.TextChanged

    End Sub

    Private Sub txtOIBPorZast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOIBPorZast.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtOIBPorZast_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOIBPorZast.TextChanged

    End Sub

End Class
