' Opens the company-list dialog modally from a menu click, after giving it a reference back to
' this main form; the other event handlers here are empty.
Imports System.Windows.Forms.Screen
Imports Microsoft.Win32

Partial Class frmGlavna
    Inherits System.Windows.Forms.Form

    Private WithEvents DAcc As DataAccessLayer.DataAccess


    Private Sub mnuFirme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FirmeForm As frmListaFirmi
        Try
            ' FirmeForm is a local that starts as Nothing on every call, so each click builds a
            ' new dialog.
            If FirmeForm Is Nothing Then
                FirmeForm = New frmListaFirmi
                FirmeForm.glForm = Me
            End If
            FirmeForm.StartPosition = FormStartPosition.CenterScreen
            FirmeForm.ShowDialog()
            ' ShowDialog blocks until the dialog closes, so Dispose runs only once the user is
            ' finished with it.
            FirmeForm.Dispose()
        Catch ex As Exception
            ' Any error while creating or showing the dialog is shown to the user rather than
            ' passed up.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripMenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmGlavna_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmGlavna_BindingContextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BindingContextChanged

    End Sub
End Class
