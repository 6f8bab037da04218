''' <summary>
''' Edits five discount percentages held in the shared preslRabat1 to preslRabat5 variables, with
''' preslSifra and preslNaziv shown as labels. Load copies the shared values into the five text
''' boxes. Each box accepts only digits and lets the Up and Down arrows move focus. FormClosing
''' checks every box and writes the values back only when none exceeds 100. Because the write-back
''' sits in FormClosing, it runs on any close that passes the check, whether or not btnOK started
''' it.
''' </summary>
Public Class frmRabSkala

    ''' <summary>
    ''' Boxes are checked in order from 1 to 5, and only the first one over 100 is reported. Setting
    ''' e.Cancel keeps the form open with focus on that box so it can be corrected. Val reads
    ''' leading digits, so an empty box counts as 0, "100" passes and "150" is rejected.
    ''' </summary>
    Private Sub frmRabSkala_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Val(Me.txtRabat1.Text) > 100 Then
            MsgBox("Neispravno upisan rabat 1", , "Nordaza")
            Me.txtRabat1.Focus()
            e.Cancel = True
        ElseIf Val(Me.txtRabat2.Text) > 100 Then
            MsgBox("Neispravno upisan rabat 2", , "Nordaza")
            Me.txtRabat2.Focus()
            e.Cancel = True
        ElseIf Val(Me.txtRabat3.Text) > 100 Then
            MsgBox("Neispravno upisan rabat 3", , "Nordaza")
            Me.txtRabat3.Focus()
            e.Cancel = True
        ElseIf Val(Me.txtRabat4.Text) > 100 Then
            MsgBox("Neispravno upisan rabat 4", , "Nordaza")
            Me.txtRabat4.Focus()
            e.Cancel = True
        ElseIf Val(Me.txtRabat5.Text) > 100 Then
            MsgBox("Neispravno upisan rabat 5", , "Nordaza")
            Me.txtRabat5.Focus()
            e.Cancel = True
        Else
            ' Reached only when all five values are 100 or less. Each box is parsed again with
            ' Val, so the shared variables receive numbers, not text.
            preslRabat1 = Val(Me.txtRabat1.Text)
            preslRabat2 = Val(Me.txtRabat2.Text)
            preslRabat3 = Val(Me.txtRabat3.Text)
            preslRabat4 = Val(Me.txtRabat4.Text)
            preslRabat5 = Val(Me.txtRabat5.Text)
        End If
    End Sub

    ''' <summary>
    ''' The shared numbers are converted to text for the boxes before the form is passed to
    ''' SrediDugmadImages.
    ''' </summary>
    Private Sub RabSkala_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblSifra.Text = preslSifra
        Me.lblNaziv.Text = preslNaziv
        Me.txtRabat1.Text = preslRabat1
        Me.txtRabat2.Text = preslRabat2
        Me.txtRabat3.Text = preslRabat3
        Me.txtRabat4.Text = preslRabat4
        Me.txtRabat5.Text = preslRabat5
        Call SrediDugmadImages(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' ZDekl.PONISTI is set to False before Close raises FormClosing. The discount values
        ' themselves are saved there, not here.
        ZDekl.PONISTI = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Down sends Tab and Up sends Shift+Tab, since "+" means Shift in SendKeys, moving focus
    ''' forward or back in tab order. e.Handled stops the text box from also acting on the arrow
    ''' key. Boxes 2 to 5 repeat this pattern.
    ''' </summary>
    Private Sub txtRabat1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRabat1.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub
    Private Sub txtRabat1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat1.KeyPress
        ' IsNumeric accepts a single digit but not a minus sign or decimal separator, so typed
        ' input is limited to whole non-negative numbers. Backspace is let through so digits can
        ' still be deleted. Any other key beeps and is dropped through e.Handled.
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub
    Private Sub txtRabat1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRabat1.TextChanged

    End Sub

    Private Sub txtRabat2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub txtRabat2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRabat2.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtRabat2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat2.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtRabat2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRabat2.TextChanged

    End Sub

    Private Sub txtRabat3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRabat3.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtRabat3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat3.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtRabat3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRabat3.TextChanged

    End Sub

    Private Sub txtRabat4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRabat4.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtRabat4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat4.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtRabat4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRabat4.TextChanged

    End Sub

    Private Sub txtRabat5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' On the last box, Down still sends Tab, so focus leaves the discount boxes for the next
    ''' control in tab order.
    ''' </summary>
    Private Sub txtRabat5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRabat5.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtRabat5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat5.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Like the other TextChanged handlers, this one does nothing, so edits reach the shared
    ''' variables only through FormClosing.
    ''' </summary>
    Private Sub txtRabat5_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRabat5.TextChanged

    End Sub
End Class
