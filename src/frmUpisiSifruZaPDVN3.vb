''' <summary>
''' Shows an unlock challenge number and checks the code typed against it. On load, a number from 1
''' to 9999 is stored through Kriptiraj in a file in the system directory's parent folder, so
''' reopening shows the same number. OK derives the expected code from that number and today's date;
''' only a match writes adpdv3.adc and clears PONISTI.
''' </summary>
Public Class frmUpisiSifruZaPDVN3

    Private Sub frmUpisiSifruZaPDVN3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Upis As String
        Dim rand As Integer = Int((9999 * Rnd()) + 1)
        Dim Putanja As Object = System.IO.Path.GetDirectoryName(Environment.SystemDirectory)
        Dim StreamRead As System.IO.StreamReader
        Dim Tekst, Linija As Object

        Upis = Putanja + "\" + "adpdvsif3.adc"

        If (Not System.IO.File.Exists(Upis)) Then

            Tekst = Kriptiraj(rand)
            FileOpen(1, Upis, OpenMode.Output)
            PrintLine(1, Tekst)
            FileClose(1)
        Else
            '*** Text file is present, so read it
            StreamRead = New System.IO.StreamReader(Upis, System.Text.Encoding.Default)
            Linija = StreamRead.ReadLine()
            rand = DeKriptiraj(Linija)
        End If
        Label3.Text = rand

        lblDatum.Text = Now.ToShortDateString

        Prevedi(Me, 0, JEZIK)
        ' Set here so that any close other than an accepted code leaves PONISTI True.
        PONISTI = True
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim n, m2, i, cetr As Object
        Dim m1 As Object = DateValue(lblDatum.Text)

        ' Day and month are joined as text, not added: 5 March gives "53", so n = 53.
        m2 = DateAndTime.Day(m1).ToString + Month(m1).ToString
        n = Val(m2)

        i = Val(Label3.Text)
        Dim j As Object = Int(n * i) * 31
        cetr = Microsoft.VisualBasic.Right(j.ToString, 4)
        ' Example: n = 53 and i = 1234 give 53 * 1234 * 31 = 2027462; its last four digits, 7462,
        ' plus 20 give an expected code of 7482.
        cetr = Int(cetr) + 20

        Dim Upis As Object

        If txtCode.Text <> cetr Then
            MsgBox("Neispravna šifra.", , "Error")
            txtCode.Focus()
            PONISTI = True
        Else
            MsgBox("Šifra prihvaćena.")

            Upis = System.IO.Path.GetDirectoryName(Environment.SystemDirectory)

            FileOpen(1, Upis + "\" + "adpdv3.adc", OpenMode.Output)
            PrintLine(1, "875456512")
            FileClose(1)

            PONISTI = False

            Me.Close()
        End If
    End Sub

End Class
