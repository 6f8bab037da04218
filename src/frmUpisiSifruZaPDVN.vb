Imports System.IO
''' <summary>
''' Checks a typed code against a number derived from the shown date and Label3, and on a match
''' writes a marker file in the parent of the system directory; PONISTI stays True unless the code
''' is accepted.
''' </summary>
Public Class frmUpisiSifruZaPDVN
    Private Sub frmUpisiSifruZaPDVN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The code is checked against this date, fixed when the form opens.
        lblDatum.Text = Now.ToShortDateString
        'languages
        Prevedi(Me, 0, JEZIK)
        'endlanguages
        PONISTI = True
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sDate As Object = DateValue(lblDatum.Text)
        ' Day and month are joined unpadded, so 5 March gives "53".
        Dim sDateVal As Object = DateAndTime.Day(sDate).ToString & Month(sDate).ToString
        Dim XcodeFlag As Object
        XcodeFlag = Val(sDateVal)
        Dim intSerialVal As Object = Val(Label3.Text)
        Dim XcodeTmp As Object
        ' With 53 and Label3 at 100, 5300 times 31 is 164300, whose last four digits plus 20 give
        ' 4320.
        XcodeTmp = (Int(XcodeFlag * intSerialVal) * 31)
        XcodeTmp = Microsoft.VisualBasic.Right(XcodeTmp.ToString, 4)
        XcodeTmp = Int(XcodeTmp) + 20
        If txtCode.Text <> XcodeTmp Then
            MsgBox("Neispravna šifra.", MsgBoxStyle.OkOnly, "Error")
            txtCode.Focus()
            PONISTI = True
        Else
            MsgBox("Šifra prihvaćena.")
            Dim FilePath As Object
            FilePath = Path.GetDirectoryName(Environment.SystemDirectory)
            ' Output mode replaces any existing file.
            FileOpen(1, FilePath + "\" + "adpdvn.adc", OpenMode.Output)
            PrintLine(1, "14580009900")
            FileClose(1)
            ' False tells the caller the code was accepted.
            PONISTI = False
            Me.Close()
        End If
    End Sub
End Class
