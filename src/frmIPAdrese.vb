Imports System.Net

''' <summary>
''' Lists this computer's name and IP addresses, which other computers use to reach its SQL Server.
''' </summary>
Public Class frmIPAdrese

    Private Sub frmIPAdrese_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblRacunalo.Text = Dns.GetHostName()
            For Each adr As IPAddress In Dns.GetHostAddresses(lblRacunalo.Text)
                lstAdrese.Items.Add(adr.ToString)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub
End Class
