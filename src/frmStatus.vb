Public Class frmStatus

    Public Overloads Sub Show(ByVal Message As String)
        On Error Resume Next

        Me.lblStatus.Text = Message
        Me.Show()

        Application.DoEvents()

    End Sub

    ' Under Mono a window without a taskbar button, shown while a modal dialog runs, ignores Close and
    ' stays on screen over the others; it is hidden first.
    Public Shadows Sub Close()
        Me.Hide()
        MyBase.Close()
    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click
        Exit Sub
    End Sub

End Class
