''' <summary>
''' Shows Dekl.AMBJCJ in txtKolicina when the form loads and writes the edited text back on OK or
''' Enter. ZDekl.PONISTI is set to False on load and on OK and set to True on btnOdustani, so after
''' the form closes the caller can tell a confirmed value from a cancelled one.
''' </summary>
Public Class frmAmbalaza
    Private Sub txtKolicina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKolicina.KeyPress
        ' A comma is rewritten to a period before the digit test, so typing "1,5" puts "1.5" in
        ' the box; because this is the first branch, the period is not swallowed by the ElseIf
        ' below.
        If e.KeyChar = ","c Or e.KeyChar = "."c Then
            e.KeyChar = "."c
        ElseIf Not IsNumeric(e.KeyChar) And e.KeyChar <> Chr(Keys.Back) Then
            e.Handled = True
        End If
        ' Enter is not numeric, so the branch above has already set Handled; this check still runs
        ' and submits the value through btnOK_Click.
        If e.KeyChar = Chr(Keys.Enter) Then
            btnOK_Click(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKolicina_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKolicina.TextChanged

    End Sub

    Private Sub Ambalaza_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtKolicina.Text = Dekl.AMBJCJ
        ZDekl.PONISTI = False
        Dim SlikaOK, SlikaOdustani As Bitmap
        SlikaOK = btnOK.Image
        ' MakeTransparent changes the bitmap object that the button's Image property returns, so
        ' the button shows the result.
        SlikaOK.MakeTransparent()
        SlikaOdustani = btnOdustani.Image
        SlikaOdustani.MakeTransparent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dekl.AMBJCJ = txtKolicina.Text
        ZDekl.PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

End Class
