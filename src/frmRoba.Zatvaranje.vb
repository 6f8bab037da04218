' On closing, saves the goods grid's layout to an XML file in the application folder.
Partial Public Class frmRoba
    Inherits System.Windows.Forms.Form

    Private Sub frmRoba_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub frmRoba_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LayOutFile = "RobaLyt.xml"
        ZDekl.LayoutPath = App_path() + "\" + LayOutFile
        C1TrueDBGrid1.SaveLayout(ZDekl.LayoutPath)
    End Sub

End Class
