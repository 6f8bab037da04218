Imports DataAccessLayer
Public Class frmGodina

  Public glForm As frmGlavna

  Dim ws As New RensaVia.FenmeFen
  Dim TConnStr2
  Private WithEvents DAcc As DataAccess

  ''' <summary>
  ''' Closing only requests a close; the Closing handler below can still cancel it if the year is
  ''' invalid.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    Me.Close()
  End Sub

  Private Sub frmGodina_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Shows the current shared year, which the Closing handler writes back when it accepts the
    ' form.
    Me.txtGodina.Text = PreslGodina
    Prevedi(Me, 0, JEZIK)

  End Sub

  Private Sub frmGodina_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    Dim ek As New frmStatus
    DAcc = New DataAccess
    ' Only the text length is checked, so "202" cancels the close and keeps focus in the box,
    ' while any four characters pass this check.
    If Len(Me.txtGodina.Text) <> 4 Then
      MsgBox(prc("Nepravilno upisana godina."))
      Me.txtGodina.Focus()
      e.Cancel = True
    Else
      ' The flag is stored inverted: an unchecked box sets NEPROVERAVAJBAZE to True.
      If Me.chkProvjeriBaze.Checked = False Then
        NEPROVERAVAJBAZE = True
      Else
        NEPROVERAVAJBAZE = False
      End If
      PreslGodina = Me.txtGodina.Text
      ' Every close takes the year; the archive forms read PONISTI False as a pick.
      PONISTI = False
      Prevedi(Me, 0, JEZIK)
    End If
  End Sub

  Private Sub txtGodina_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGodina.TextChanged

  End Sub

  Private Sub txtGodina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGodina.KeyPress
    ' Lets through only characters IsNumeric accepts plus Backspace; anything else beeps and is
    ' dropped.
    If Not IsNumeric(e.KeyChar) And Not e.KeyChar = ChrW(Keys.Back) Then
      Beep()
      e.Handled = True
    End If
    If e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True
  End Sub

  Private Sub txtGodina2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGodina2.TextChanged

  End Sub

  Private Sub txtGodina_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGodina.ValueChanged

  End Sub
End Class
