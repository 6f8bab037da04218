''' <summary>
''' Shows the program version and the company, year, server and database in use.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblPodaci.Text = "Proizvodnja" & vbCrLf & My.Application.Info.Version.ToString & vbCrLf & ime_firme & vbCrLf & GODINA & vbCrLf & ImeServera & vbCrLf & IMEMDB
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub
End Class
