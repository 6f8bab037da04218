''' <summary>
''' Form that closes itself when its exit button, btnIzlaz, is clicked.
''' </summary>
Public Class frmSQLNeRadi2

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub

    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click

    End Sub
End Class
