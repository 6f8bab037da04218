' Edits the shared description preslOpis in a text box, shown beside two labels, and copies it
' back when the form closes.
Imports System.Data.SqlClient

Public Class frmOpis


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub


    Private Sub frmOpis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Copied on every close, so OK and the window's close button both keep edits.
        preslOpis = txtOpis.Text
    End Sub

    Private Sub Opis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtOpis.Text = preslOpis
        lblDokument.Text = preslDokOpis
        lblSpec.Text = preslSpecOpis
        Prevedi(Me, 0, JEZIK)
        SrediDugmadImages(Me)
    End Sub

End Class
