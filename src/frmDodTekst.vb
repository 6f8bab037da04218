''' <summary>
''' Edits a shared text and flag. Load copies preslDodTekst and UVEKISTIDODTEKST into the controls,
''' and FormClosing writes both back, so edits are saved however the form closes.
''' </summary>
Public Class frmDodTekst


    Private Sub frmDodTekst_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        preslDodTekst = txtDodTekst.Text
        UVEKISTIDODTEKST = chkUvekIsti.Checked
    End Sub

    Private Sub frmDodTekst_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtDodTekst.Text = CStr(preslDodTekst)
        chkUvekIsti.Checked = CBool(UVEKISTIDODTEKST)
    End Sub


    Private Sub txtDodTekst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDodTekst.TextChanged

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Closing raises FormClosing, which stores the edits.
        Me.Close()
    End Sub

    Private Sub chkUvekIsti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUvekIsti.CheckedChanged

    End Sub
End Class
