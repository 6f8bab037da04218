' Asks for a piece count for a product and returns it through the shared Dekl.PreslBROJKOMADA. On
' load, it fills the labels and the text box from shared Dekl and ZDekl values. ZDekl.PONISTI is
' set to True at load, so closing the form any other way counts as cancelling. Only OK with
' non-blank text clears it, so callers should check PONISTI after the form closes.
Imports System.Data.OleDb

Public Class frmBrojKomada


    Private Sub frmBrojKomada_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblSifra.Text = ZDekl.preslSifraProizvoda
        lblNaziv.Text = ZDekl.preslNazivProizvoda
        'Ako je vrsta usluge narucivanje prozora: ...................................Narudzbenica
        'u label-u Šifra ispisuje se ID broja radnog naloga
        'u label-u Naziv ispisuje se naručena kolicina
        If Dekl.preslKolicina > 0 Then
            Label8.Text = "ID br.rad.naloga:"
            lblSifra.Text = Dekl.PreslIDBRadNal
            Label1.Text = "Naruč.br.kom."
            lblNaziv.Text = Dekl.preslKolicina
            Label2.Visible = True
            Label3.Visible = True
            lblIzdatBrKom.Visible = True
            lblIzdatBrKom.Text = Dekl.PreslBrKomIzd
        Else
            lblOstIzd.Visible = False
            Label3.Visible = False
            lblIzdatBrKom.Visible = False
            Label2.Visible = False
        End If
        ' If the ordered quantity holds DBNull, the count defaults to 1, and INIKolicina and
        ' OSTIZD are both set to 1.
        If IsDBNull(Dekl.preslKolicina) Then
            txtBrojKomada.Text = "1"
            Dekl.INIKolicina = 1
            Dekl.OSTIZD = 1
        Else
            If Dekl.TipProzora = 1 Then 'samo rucno formiranje radnog naloga
                txtBrojKomada.Text = Dekl.preslKolicina
                ' A zero quantity still shows 1 in the box, but INIKolicina and OSTIZD stay 0.
                If Dekl.preslKolicina = 0 Then
                    txtBrojKomada.Text = "1"
                End If
                Dekl.INIKolicina = Dekl.preslKolicina
                Dekl.OSTIZD = Dekl.preslKolicina
            End If
            If Dekl.TipProzora = 2 Then 'narucivanje prozora
                ' The remaining count is ordered minus issued. For example, 10 ordered with 4
                ' issued shows 6 and sets OSTIZD to 6. With 10 issued, the box shows 1 but OSTIZD
                ' stays 0.
                txtBrojKomada.Text = Dekl.preslKolicina - Dekl.PreslBrKomIzd
                If Dekl.preslKolicina - Dekl.PreslBrKomIzd = 0 Then
                    txtBrojKomada.Text = "1"
                End If
                Dekl.INIKolicina = Dekl.preslKolicina
                Dekl.OSTIZD = Dekl.preslKolicina - Dekl.PreslBrKomIzd
            End If
        End If

        lblOstIzd.Text = Dekl.OSTIZD

        ZDekl.PONISTI = True

        Funkcije.SrediDugmadImages(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ZDekl.PONISTI = False
        ' Blank text keeps PONISTI True. Otherwise, Val reads the leading digits of the text as
        ' the count.
        If Trim(txtBrojKomada.Text) = "" Then
            ZDekl.PONISTI = True
        Else
            ZDekl.PONISTI = False
            Dekl.PreslBROJKOMADA = Val(txtBrojKomada.Text)
        End If
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

    Private Sub txtBrojKomada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrojKomada.KeyPress
        ' Keystrokes other than digits and Backspace beep and are discarded.
        If Not IsNumeric(e.KeyChar) And AscW(e.KeyChar) <> Keys.Back Then
            Beep()
            e.Handled = True
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnOK.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtBrojKomada_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBrojKomada.TextChanged
    End Sub

End Class
