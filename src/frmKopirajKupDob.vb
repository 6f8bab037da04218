Public Class frmKopirajKupDob
    Private Sub frmKopirajKupDob_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Setting the flag on load means closing the form any way other than through OK leaves
            ' it set to True.
            PONISTI = True
            Call Prevedi(Me, 0, JEZIK)
            Call SrediDugmadImages(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' If neither radio button is checked, TIPP keeps whatever value it had before.
        If rbtKupci.Checked = True Then
            TIPP = 1
        End If

        If rbtDobavljaci.Checked = True Then
            TIPP = 2
        End If

        ' Only this handler clears the flag, after TIPP is set.
        PONISTI = False
        Me.Close()
    End Sub
End Class
