' Edits the shared BRPROIZPODOK setting through two radio buttons: loading checks rbtVise when the
' setting is 2 and rbtJedan otherwise, and closing writes back 2 or 1.
Imports System.Drawing.Printing
Imports DataAccessLayer
Imports System.Data.SqlClient

Public Class frmOpcijeProiz

    ''' <summary>
    ''' This runs on every close, through btnOK or the window, so the choice is always saved.
    ''' </summary>
    Private Sub frmOpcijeProiz_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If rbtVise.Checked = True Then
            BRPROIZPODOK = 2
        Else
            BRPROIZPODOK = 1
        End If

    End Sub

    Private Sub frmOpcijeProiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If BRPROIZPODOK = 2 Then
            rbtVise.Checked = True
        Else
            rbtJedan.Checked = True
        End If

        SrediDugmadImages(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
