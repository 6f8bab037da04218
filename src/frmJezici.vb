''' <summary>
''' Dialog for choosing the interface language: loading fills the combo box and selects the entry
''' matching the numeric ZDekl.JEZIK, each selection change retranslates this form as a preview, and
''' only OK writes the choice back to ZDekl.JEZIK. Cancel closes without changing ZDekl.JEZIK. The
''' dictionary label opens a separate dictionary form modally.
''' </summary>
Public Class frmJezici

    Private PrevCMBText = ""
    Private Sub btnRjecnik_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Rječnik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBLRjecnik.Click
        Dim Rjecnik As New frmRjecnik
        ' ShowDialog blocks until the dictionary form closes, and a form shown this way is not
        ' disposed on close, hence the explicit Dispose.
        Rjecnik.ShowDialog()
        Rjecnik.Dispose()

    End Sub

    Private Sub frmJezici_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UcitajRjecnik()
        ComboBox1.Items.Add("English")
        ComboBox1.Items.Add("German")
        ComboBox1.Items.Add("Italian")
        ComboBox1.Items.Add("Spanish")
        ComboBox1.Items.Add("Croatian")
        ComboBox1.Items.Add("Slovenian")
        ComboBox1.Items.Add("Albanian")

        ' This numeric order (Croatian is 0) differs from the list order above, so the mapping
        ' goes by name. A value outside 0 to 6 matches no case and selects nothing.
        Select Case ZDekl.JEZIK
            Case 0
                ComboBox1.Text = "Croatian"
            Case 1
                ComboBox1.Text = "English"
            Case 2
                ComboBox1.Text = "German"
            Case 3
                ComboBox1.Text = "Italian"
            Case 4
                ComboBox1.Text = "Spanish"
            Case 5
                ComboBox1.Text = "Slovenian"
            Case 6
                ComboBox1.Text = "Albanian"
        End Select

        PrevCMBText = ComboBox1.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Matches by display name and assigns the named constants as they stand.
        If ComboBox1.Text = "Croatian" Then ZDekl.JEZIK = HRV
        If ComboBox1.Text = "English" Then ZDekl.JEZIK = ENG
        If ComboBox1.Text = "German" Then ZDekl.JEZIK = GER
        If ComboBox1.Text = "Italian" Then ZDekl.JEZIK = ITA
        If ComboBox1.Text = "Spanish" Then ZDekl.JEZIK = ESP
        If ComboBox1.Text = "Slovenian" Then ZDekl.JEZIK = SLO
        If ComboBox1.Text = "Albanian" Then ZDekl.JEZIK = ALB

        Me.Close()

    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        Me.Close()
    End Sub

    Private Sub LBLRjecnik_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBLRjecnik.MouseLeave
        ' With MouseMove this makes the label act like a link: blue while hovered, black once the
        ' pointer leaves.
        LBLRjecnik.ForeColor = Color.Black
    End Sub

    Private Sub LBLRjecnik_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBLRjecnik.MouseMove
        LBLRjecnik.ForeColor = Color.Blue
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Falls back to English (1) when the text matches no name; "German", for example, gives 2.
        Dim JEZK = 1
        If ComboBox1.Text = "Croatian" Then JEZK = 0
        If ComboBox1.Text = "English" Then JEZK = 1
        If ComboBox1.Text = "German" Then JEZK = 2
        If ComboBox1.Text = "Italian" Then JEZK = 3
        If ComboBox1.Text = "Spanish" Then JEZK = 4
        If ComboBox1.Text = "Slovenian" Then JEZK = 5
        If ComboBox1.Text = "Albanian" Then JEZK = 6

        ' Translates the form's controls first, then the label, caption and dictionary link by
        ' their own codes "01" to "03".
        Prevedi(Me, 0, JEZK)

        Label1.Text = PrevediCode(Label1.Text, "01", JEZK)
        Text = PrevediCode(Text, "02", JEZK)
        LBLRjecnik.Text = PrevediCode(LBLRjecnik.Text, "03", JEZK)


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Refresh()
    End Sub


End Class
