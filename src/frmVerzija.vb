''' <summary>
''' Form keeping a reference to the main form; its Load does nothing.
''' </summary>
Public Class frmVerzija

    Public glForm As frmGlavna
    Private Sub frmVerzija_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
