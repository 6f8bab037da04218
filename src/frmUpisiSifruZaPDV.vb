''' <summary>
''' Checks an entered code against one derived from today's date and the number in Label3, and on a
''' match writes a marker file into the parent folder of the system directory. The shared flag
''' PONISTI reports the outcome to the caller: it is set True on load, stays True on cancel or a
''' wrong code, and becomes False only after the file is written.
''' </summary>
Public Class frmUpisiSifruZaPDV

    Private Sub frmUpisiSifruZaPDV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDatum.Text = Now.ToShortDateString

        Prevedi(Me, 0, JEZIK)
        PONISTI = True
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim UKRATA, ZAOKR, broj, i

        broj = DateValue(lblDatum.Text)
        ' Day and month are joined as text, not added, so 5 March gives "53".
        i = DateAndTime.Day(broj).ToString & Month(broj).ToString
        ZAOKR = Val(i)
        broj = Val(Label3.Text)
        UKRATA = Int(ZAOKR * broj) * 31
        ' Only the last four digits of the product times 31 are kept, and 20 is then added to
        ' them.
        i = Microsoft.VisualBasic.Right(UKRATA.ToString, 4)
        i = Int(i) + 20
        If Not IsNumeric(txtCode.Text) OrElse txtCode.Text <> i Then
            MsgBox("Neispravna šifra.", MsgBoxStyle.OkOnly, "Error")
            txtCode.Focus()
            PONISTI = True
        Else
            MsgBox("Šifra prihvaćena.")
            ' GetDirectoryName on the system directory yields its parent folder.
            Dim putanja As Object = IO.Path.GetDirectoryName(System.Environment.SystemDirectory)
            FileOpen(1, putanja + "\" + "adpdv.adc", OpenMode.Output)
            PrintLine(1, "65416798231")
            FileClose(1)
            PONISTI = False
            Me.Close()
        End If
    End Sub

    Private Sub lblDatum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDatum.Click

    End Sub
End Class
