Public Class frmStatus

    Public Overloads Sub Show(ByVal Message As String)
        On Error Resume Next

        Me.lblStatus.Text = Message
        Me.Show()

        Application.DoEvents()

    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click
        Exit Sub
    End Sub

End Class
