' Edits an archive's name and folder through shared variables: the caller sets NOVA, RBARH,
' ArhivaNaziv and ArhivaPath before showing the form. Load copies them into the controls, and OK
' writes the edited text back and clears PONISTI. Cancel instead sets PONISTI to True.
Imports Proizvodnja.Funkcije
Imports System.IO
Public Class frmPojArhiva

    Private Sub frmPojArhiva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When NOVA is False, cancel is disabled, so an existing archive can only be confirmed.
        If NOVA = False Then
            btnOdustani.Enabled = False
        Else
            Me.Text = "Nova arhiva"
        End If
        lblRb.Text = RBARH
        ' DBNull values are skipped, leaving the designer text in place.
        If Not IsDBNull(ArhivaNaziv) Then txtNaziv.Text = ArhivaNaziv
        If Not IsDBNull(ArhivaPath) Then txtDirektorij.Text = ArhivaPath

        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        PONISTI = False
        ArhivaNaziv = txtNaziv.Text
        ArhivaPath = txtDirektorij.Text
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FolderBrowserDialog1.Description = "Izaberite direktorij u kojem će biti arhiva"
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        ' The dialog starts in the typed folder only if that folder exists.
        If Directory.Exists(txtDirektorij.Text) Then
            FolderBrowserDialog1.SelectedPath = txtDirektorij.Text
        End If
        FolderBrowserDialog1.ShowNewFolderButton = True
        ' Cancelling the dialog keeps the current path.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDirektorij.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
End Class
