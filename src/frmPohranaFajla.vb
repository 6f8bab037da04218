''' <summary>
''' Lets the user copy a temporarily stored file (PohranaFajl at PohranaPath) to a location picked
''' in a save dialog, and reports the outcome through the shared PONISTI flag. The form closing
''' handler turns DUGME into PONISTI, the load handler shows the temporary location, and the save
''' button closes the form before showing the dialog.
''' </summary>
Public Class frmPohranaFajla
    ''' <summary>
    ''' Set to 1 only by the save button and read by the closing handler.
    ''' </summary>
    Private DUGME = 0
    Private Sub frmPohranaFajla_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' PONISTI ends up False only when the form is closed by the save button.
        If DUGME = 1 Then
            PONISTI = False
        Else
            PONISTI = True

        End If
    End Sub

    Private Sub frmPohranaFajla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DUGME = 0
        Label1.Text = "Fajl '" + PohranaFajl + "' je privremeno spremljen ovdje: " + Chr(13) + PohranaPath + "."
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSmesti.Click
        Try
            Dim Rezultat
            DUGME = 1
            ' Closing here already sets PONISTI to False, so the cancel and error paths below set
            ' it back to True themselves.
            Me.Close()
            SaveFileDialog1.FileName = PohranaFajl
            SaveFileDialog1.DefaultExt = "xml"
            ' An empty PohranaFilter falls back to an XML-only filter.
            If PohranaFilter <> "" Then
                SaveFileDialog1.Filter = PohranaFilter
            Else
                SaveFileDialog1.Filter = "XML files (*.xml)|*.xml"
            End If
            SaveFileDialog1.InitialDirectory = "c:\"
            Rezultat = SaveFileDialog1.ShowDialog
            If Rezultat <> Windows.Forms.DialogResult.OK Then
                MsgBox("Onda ništa ...", MsgBoxStyle.OkOnly, "Open")
                DUGME = 0
                PONISTI = True
            Else
                Rezultat = SaveFileDialog1.FileName
                ' The chosen path is kept in TPohranaPath after the copy succeeds.
                FileCopy(PohranaPath, Rezultat)
                TPohranaPath = Rezultat
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            DUGME = 0
            PONISTI = True

        End Try
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' Keeping DUGME at 0 makes the closing handler set PONISTI to True.
        DUGME = 0
        Me.Close()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
