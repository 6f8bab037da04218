''' <summary>
''' Asks about one mismatch of stock against the card (text in TPoruka). The answer goes back in
''' PONISTI: 1 correct, 2 skip, 3 correct this and the rest without asking, 4 stop. Closing skips.
''' </summary>
Public Class frmUskladiStanja

    Private Sub frmUskladiStanja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PONISTI = 2
        lblPoruka.Text = TPoruka
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub Odgovor(ByVal Izbor As Integer)
        PONISTI = Izbor
        Me.Close()
    End Sub

    Private Sub btnIspravi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIspravi.Click
        Odgovor(1)
    End Sub

    Private Sub btnPreskoci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreskoci.Click
        Odgovor(2)
    End Sub

    Private Sub btnIspraviSve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIspraviSve.Click
        Odgovor(3)
    End Sub

    Private Sub btnPrekini_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrekini.Click
        Odgovor(4)
    End Sub
End Class
