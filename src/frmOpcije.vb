' Options dialog that loads shared settings (a calculation flag, a background color and two image
' paths) into its controls when it opens and writes them back when it closes. Between those
' points, handlers let the user pick a color with ColorDialog1 and two image files with the shared
' OpenFileDialog1, and clicking a path label clears it. Caption labels turn blue and show an
' underline label while the mouse is over them. Two buttons open other dialogs modally.
Imports System.IO

Public Class frmOpcije
   Public glForm As frmGlavna

   ''' <summary>
   ''' Every way of closing the form, including the title-bar button, runs this handler, so whatever
   ''' the controls hold at that moment becomes the setting; the form offers no discard path.
   ''' </summary>
   Private Sub frmOpcije_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

      OBRNIV = chkObrNiv.Checked

      preslBojaPozadine = lblBoja.BackColor
      ' The color is kept both as a Color and as its signed ARGB integer; for example, opaque
      ' white gives -1 because its value 0xFFFFFFFF overflows Int32 into a negative number.
      preslBojaPozadineARGB = lblBoja.BackColor.ToArgb
      LokacijaSlike = lblDir.Text
      LokacijaPozadine = lblPozadina.Text

      ' An empty background path is stored as "0" rather than as an empty string, so consumers of
      ' LokacijaPozadine must treat "0" as "no background".
      If lblPozadina.Text = "" Then
         LokacijaPozadine = "0"
      Else
         LokacijaPozadine = lblPozadina.Text
      End If

      ' The warning appears on every close while the box is unchecked, even if it was already
      ' unchecked when the form opened; Chr(13) breaks the message into lines.
      If Not chkObrNiv.Checked Then
         Dim Prikaz
         Prikaz = "Skinuli ste oznaku sa" & Chr(13)
         Prikaz += "'Obračunavanje nivelacija odmah poslije dokumenta'" & Chr(13) & Chr(13)
         Prikaz += "To znači da ćete nivelacije obračunavati naknadno opcijom:" & Chr(13)
         Prikaz += "Obrada/Obračunavanje prometa/Obračunaj nivelacije"

         MsgBox(Prikaz)
      End If

   End Sub

   ''' <summary>
   ''' Mirrors the assignments in FormClosing so that settings left untouched survive opening and
   ''' closing the form unchanged.
   ''' </summary>
   Private Sub frmOpcije_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      chkObrNiv.Checked = OBRNIV
      lblBoja.BackColor = preslBojaPozadine
      chkLayouti.Checked = LAYOUTIPRIKAZ

      lblDir.Text = LokacijaSlike
      lblPozadina.Text = LokacijaPozadine

   End Sub

   ''' <summary>
   ''' Closing raises FormClosing, which is where the settings are saved.
   ''' </summary>
   Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
      Me.Close()
   End Sub

   ''' <summary>
   ''' Unlike lblBoja_Click, this seeds the dialog from the label's ForeColor rather than its
   ''' BackColor; AllowFullOpen = False limits the user to the basic palette.
   ''' </summary>
   Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      ColorDialog1.AllowFullOpen = False
      ColorDialog1.ShowHelp = True
      ColorDialog1.Color = lblBoja.ForeColor

      If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
         lblBoja.BackColor = ColorDialog1.Color
      End If


   End Sub

   Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Label2_Click(sender, e)
   End Sub

   Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
      Label1.ForeColor = System.Drawing.Color.Black
      lblCrta1.Visible = False
   End Sub

   Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
      Label1.ForeColor = System.Drawing.Color.Blue
      lblCrta1.Visible = True
   End Sub

   ''' <summary>
   ''' OpenFileDialog1 is shared with Button2_Click, so its filename, filter and start folder are
   ''' set again on every call.
   ''' </summary>
   Private Sub btnDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDir.Click
      Try
         Dim odgovor, jm
         OpenFileDialog1.FileName = PohranaFajl
         OpenFileDialog1.DefaultExt = "jpg"
         OpenFileDialog1.Filter = "Image files (*.BMP, *.JPG, *.GIF)|*.bmp;*.jpg;*.gif"
         OpenFileDialog1.InitialDirectory = "c:\"

         odgovor = OpenFileDialog1.ShowDialog()
         ' Any answer other than OK, such as Cancel, clears the path
         ' that was shown before.
         If odgovor <> Windows.Forms.DialogResult.OK Then
            MsgBox("Onda ništa ...")
            jm = ""
            lblDir.Text = jm
            Exit Sub
         End If
         ' The chosen full path is shown in lblDir and becomes LokacijaSlike when the form closes.
         jm = OpenFileDialog1.FileName
         lblDir.Text = jm
         If File.Exists(lblDir.Text) Then

         End If
      Catch ex As Exception
         MessageBox.Show(ex.Message)
      End Try
   End Sub

   ''' <summary>
   ''' The caption label acts as a second way to run the image-path picker.
   ''' </summary>
   Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
      btnDir_Click(sender, e)
   End Sub

   Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
      Label4.ForeColor = System.Drawing.Color.Black
      lblCrta2.Visible = False
   End Sub

   Private Sub Label4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
      Label4.ForeColor = System.Drawing.Color.Blue
      lblCrta2.Visible = True
   End Sub

   ''' <summary>
   ''' Clicking the path clears it, so closing afterwards stores an empty LokacijaSlike.
   ''' </summary>
   Private Sub lblDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDir.Click
      lblDir.Text = ""
   End Sub

   ''' <summary>
   ''' Same flow as btnDir_Click, but it fills lblPozadina; cancelling clears it, which FormClosing
   ''' then saves as "0".
   ''' </summary>
   Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
      Try
         Dim odgovor, jm
         OpenFileDialog1.FileName = PohranaFajl
         OpenFileDialog1.DefaultExt = "jpg"
         OpenFileDialog1.Filter = "Image files (*.BMP, *.JPG, *.GIF)|*.bmp;*.jpg;*.gif"
         OpenFileDialog1.InitialDirectory = "c:\"

         odgovor = OpenFileDialog1.ShowDialog()
         If odgovor <> Windows.Forms.DialogResult.OK Then
            MsgBox("Onda ništa ...")
            jm = ""
            lblPozadina.Text = jm
            Exit Sub
         End If
         jm = OpenFileDialog1.FileName
         lblPozadina.Text = jm
         If File.Exists(lblPozadina.Text) Then

         End If
      Catch ex As Exception
         MessageBox.Show(ex.Message)
      End Try
   End Sub

   Private Sub lblPozadina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPozadina.Click
      lblPozadina.Text = ""
   End Sub

   ''' <summary>
   ''' ShowDialog blocks until the child form closes, and forms shown modally are not disposed on
   ''' close, hence the explicit Dispose.
   ''' </summary>
   Private Sub btnIPAdrese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIPAdrese.Click
      Dim frmIP As New frmIPAdrese
      frmIP.ShowDialog()
      frmIP.Dispose()
   End Sub

   ''' <summary>
   ''' This is the wired Click handler for Label1, forwarding to the same color picker as lblBoja.
   ''' </summary>
   Private Sub Label1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
      lblBoja_Click(sender, e)
   End Sub

   Private Sub Label1_MouseLeave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
      Label1.ForeColor = System.Drawing.Color.Black
      lblCrta1.Visible = False
   End Sub

   Private Sub Label1_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
      Label1.ForeColor = System.Drawing.Color.Blue
      lblCrta1.Visible = True
   End Sub

   ''' <summary>
   ''' Seeding the dialog with the current color means that accepting without a change keeps it, and
   ''' cancelling leaves the label untouched.
   ''' </summary>
   Private Sub lblBoja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBoja.Click
      ColorDialog1.AllowFullOpen = False
      ColorDialog1.ShowHelp = True
      ColorDialog1.Color = lblBoja.BackColor

      If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
         lblBoja.BackColor = ColorDialog1.Color
      End If
   End Sub

   ''' <summary>
   ''' Caption label for the background path, forwarding to Button2_Click.
   ''' </summary>
   Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
      Button2_Click(sender, e)
   End Sub

   Private Sub Label5_ContextMenuStripChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.ContextMenuStripChanged

   End Sub

   ''' <summary>
   ''' Hover feedback for Label5: the black text and hidden underline are restored when the pointer
   ''' leaves.
   ''' </summary>
   Private Sub Label5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseLeave
      Label5.ForeColor = System.Drawing.Color.Black
      lblCrta3.Visible = False
   End Sub

   Private Sub Label5_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseMove
      Label5.ForeColor = System.Drawing.Color.Blue
      lblCrta3.Visible = True
   End Sub

   Private Sub chkObrNiv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkObrNiv.CheckedChanged

   End Sub

   ''' <summary>
   ''' Same modal-then-Dispose pattern as btnIPAdrese_Click.
   ''' </summary>
   Private Sub btnPopraviNaN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPopraviNaN.Click
      Dim frm As New frmPopraviNaN
      frm.ShowDialog()
      frm.Dispose()
   End Sub
End Class
