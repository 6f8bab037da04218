''' <summary>
''' Shows the licensed user read by ProcitajKorisnika.
''' </summary>
Public Class frmKorisnik

    ''' <summary>
    ''' Each of the five shared values goes on its own line, joined with vbCrLf, so the label shows
    ''' them in the order they are concatenated here.
    ''' </summary>
    Private Sub frmKorisnik_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblPodaci.Text = TImeKrsnk & vbCrLf & TAdresaKrsnk & vbCrLf & TGradKrsnk & vbCrLf & TSerBrojKrsnk & vbCrLf & TBrojFirmiKrsnk
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub
End Class
