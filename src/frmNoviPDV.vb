''' <summary>
''' Edits two pairs of rates stored on the shared ZDekl object and reports through ZDekl.PONISTI
''' whether they were accepted. Loading the form fills two boxes from ZDekl and marks the dialog as
''' cancelled. Four identical KeyPress filters keep the boxes to digits, one decimal dot and
''' Backspace. OK parses all four boxes into ZDekl, copies the two checkbox states and clears
''' PONISTI. Cancel simply closes the form.
''' </summary>
Public Class frmNoviPDV

    Private Sub frmNoviPDV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting PONISTI here means every way of closing the form except OK, including the
        ' window's close box, leaves it True.
        ZDekl.PONISTI = True
        txtStopaPdv.Text = ZDekl.StopaPDV
        txtStopaPPdv.Text = ZDekl.StopaPDVP
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub


    ''' <summary>
    ''' Comma and dot both become a dot because Val in btnOK_Click reads only a dot as the decimal
    ''' separator, so typing "17,5" yields 17.5. Any other non-digit except Backspace is discarded.
    ''' </summary>
    Private Sub txtStopaPdv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaPdv.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And AscW(e.KeyChar) <> Keys.Back Then 'AscW(e.KeyChar) <> Keys.Back omogućava brisanje pomoću tastera backspace
            e.Handled = True
        End If
    End Sub
    Private Sub txtStopaPdv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPdv.TextChanged

    End Sub
    ''' <summary>
    ''' Same filter as txtStopaPdv_KeyPress.
    ''' </summary>
    Private Sub txtStopaPdvN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaPdvN.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And AscW(e.KeyChar) <> Keys.Back Then 'AscW(e.KeyChar) <> Keys.Back omogućava brisanje pomoću tastera backspace
            e.Handled = True
        End If
    End Sub
    Private Sub txtStopaPdvN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPdvN.TextChanged

    End Sub
    ''' <summary>
    ''' Same filter as txtStopaPdv_KeyPress.
    ''' </summary>
    Private Sub txtStopaPPdv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaPPdv.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And AscW(e.KeyChar) <> Keys.Back Then 'AscW(e.KeyChar) <> Keys.Back omogućava brisanje pomoću tastera backspace
            e.Handled = True
        End If
    End Sub
    Private Sub txtStopaPPdv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPPdv.TextChanged

    End Sub
    ''' <summary>
    ''' Same filter as txtStopaPdv_KeyPress.
    ''' </summary>
    Private Sub txtStopaPPdvN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopaPPdvN.KeyPress
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And AscW(e.KeyChar) <> Keys.Back Then 'AscW(e.KeyChar) <> Keys.Back omogućava brisanje pomoću tastera backspace
            e.Handled = True
        End If
    End Sub
    Private Sub txtStopaPPdvN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPPdvN.TextChanged

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Val stops at the first character it cannot read and returns 0 for empty text, so a blank
        ' box stores 0 instead of raising an error.
        ZDekl.StpPDV1St = Val(txtStopaPdv.Text)
        ZDekl.StpPDV1Nv = Val(txtStopaPdvN.Text)
        ZDekl.StpPDV2St = Val(txtStopaPPdv.Text)
        ZDekl.StpPDV2Nv = Val(txtStopaPPdvN.Text)
        If chkVel.Checked = True Then
            ZDekl.PromjPDVvel = True
        Else
            ZDekl.PromjPDVvel = False
        End If
        If chkMal.Checked = True Then
            ZDekl.PromjPDVmal = True
        Else
            ZDekl.PromjPDVmal = False
        End If
        ' This is the only place PONISTI becomes False, which marks the values written above as
        ' confirmed.
        ZDekl.PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' Sets the same cancelled state that Load already set.
        ZDekl.PONISTI = True
        Me.Close()
    End Sub


End Class
