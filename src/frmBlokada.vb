''' <summary>
''' Licence block notice. PONISTI stays True (the caller ends the program) unless the licensed
''' user still has days left and clicks Nastavi.
''' </summary>
Public Class frmBlokada

    Private Sub frmBlokada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set first, so closing the window by any route other than Nastavi leaves the block in
        ' force.
        PONISTI = True
        lblPodaci.Text = TImeKrsnk & vbCrLf & TSerBrojKrsnk & vbCrLf & BlokDatum & vbCrLf & PreostaliBrojDanaBlokada
        If SmijeNastaviti() Then
            lblPoruka.Text = "Licenca programa ističe za " & PreostaliBrojDanaBlokada & " dana." & vbCr & "Javite se distributeru radi produženja licence."
        Else
            lblPoruka.Text = "Program je blokiran: ovaj korisnik nema licencu ili je licenca istekla." & vbCr & "Javite se distributeru."
            btnNastavi.Enabled = False
        End If
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Function SmijeNastaviti() As Boolean
        ' Val reads the leading number of the day count and gives 0 for text without one, so "0",
        ' "-2" or "abc" all block, while "12 dana" reads as 12 and allows continuing.
        Return TImeKrsnk = BlokKrsnk AndAlso Val(PreostaliBrojDanaBlokada) > 0
    End Function

    Private Sub btnNastavi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNastavi.Click
        ' Checked again here rather than relying on the button's Enabled state.
        If SmijeNastaviti() Then PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnKraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKraj.Click
        PONISTI = True
        Me.Close()
    End Sub
End Class
