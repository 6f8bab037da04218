''' <summary>
''' Partner card of the older partner list (frmListPartN); it edits the ListPart row exactly as
''' frmKupDob does.
''' </summary>
Public Class frmPartner
    Inherits frmKupDob

    Private Sub frmPartner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = prc("Partner")
    End Sub
End Class
