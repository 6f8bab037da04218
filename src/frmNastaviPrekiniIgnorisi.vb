' Shows preslOpis in Label1 and offers three buttons, each writing a code to the shared PONISTI
' field and then closing the form: btnNastavi writes 0, btnIgnorisi writes 2 and btnOdustani
' writes 3.
Imports System.Drawing.Printing
Imports DataAccessLayer
Imports System.Data.SqlClient

Public Class frmNastaviPrekiniIgnorisi

    Private Sub btnNastavi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNastavi.Click
        ' Closing the form any other way leaves PONISTI at the value it held before.
        PONISTI = 0
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = 3
        Me.Close()
    End Sub

    Private Sub BouncingHoverButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnorisi.Click
        PONISTI = 2
        Me.Close()
    End Sub

    Private Sub frmNastaviPrekiniIgnorisi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = preslOpis
        SrediDugmadImages(Me)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
