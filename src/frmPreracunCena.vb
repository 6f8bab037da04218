''' <summary>
''' Collects the settings for a price recalculation in three steps and hands them back through
''' shared variables rather than a return value. Panel1, Panel2 and Panel3 are shown in turn by the
''' Next button. The rate and currency can be picked from the currency and group dialogs, which
''' report through the same PONISTI flag. Closing by the exit button sets PONISTI to True, and
''' closing by the recalculate button sets it to False, so the caller reads PONISTI first.
''' </summary>
Public Class frmPreracunCena

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' The shared results are reset on every load so that values from an earlier use do not carry
    ''' over. The group box stays hidden until the second step.
    ''' </summary>
    Private Sub frmPreracunCena_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VLPCENE = True
        FIXDIN = True
        TTecaj = 1
        PreslSifraGrupeCene = ""

        grpGrupa.Left = 10
        grpGrupa.Top = 110
        grpGrupa.Visible = False
        Me.Height = 209
        Me.Width = 379

    End Sub

    ''' <summary>
    ''' The second step may only be left with a numeric rate. The recalculate button then takes the
    ''' Next button's place at the same left position.
    ''' </summary>
    Private Sub btnNapred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNapred.Click
        btnPoništi.Visible = False
        If Panel1.Visible = True Then
            Panel1.Visible = False
            Panel2.Visible = True
            Panel2.Top = 1
            grpGrupa.Visible = True
        ElseIf Panel2.Visible Then
            If Not IsNumeric(txtTecaj.Text) Then
                MsgBox("Niste upisali tečaj.")
                txtTecaj.Focus()
                Exit Sub
            End If
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = True
            Panel3.Top = 1
            btnPreracunaj.Visible = True
            btnPreracunaj.Left = btnNapred.Left
            btnNapred.Visible = False
        End If
    End Sub

    Private Sub btnPreracunaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreracunaj.Click
        If rbtVelepr.Checked = True Then
            VLPCENE = True
        Else
            VLPCENE = False

        End If
        If rbtUDin.Checked = True Then
            FIXDIN = True
        Else
            FIXDIN = False
        End If

        ' Val reads the leading number, so "117.25" gives 117.25. This works because the key
        ' filter turns a typed comma into a dot.
        TTecaj = Val(txtTecaj.Text)
        VALUTA = txtVal.Text
        PONISTI = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' PONISTI is read after the currency dialog closes. When it is False, that dialog's VALUTA and
    ''' TECAJ fill the fields.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PRESLIKAJ = True
        DODAVANJE = True
        Dim fValute As New frmValute
        fValute.ShowDialog()
        fValute.Dispose()
        If PONISTI = False Then
            txtVal.Text = VALUTA
            txtTecaj.Text = TECAJ

        Else

        End If
        txtTecaj.Focus()
    End Sub

    Private Sub txtTecaj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTecaj.KeyPress
        ' A comma is turned into a dot so that Val later reads the decimal part; ControlChars.Back lets
        ' Backspace through.
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        Else
            If Not IsNumeric(e.KeyChar) And e.KeyChar <> ControlChars.Back Then e.Handled = True
        End If
    End Sub

    Private Sub txtTecaj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTecaj.TextChanged

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PRESLIKAJ = True
        Dim fGrupe As New frmGrupe
        fGrupe.ShowDialog()
        fGrupe.Dispose()
        ' A cancelled group choice clears any earlier stored group code and its label.
        If PONISTI = False Then
            PreslSifraGrupeCene = PreslSifraGrupe
            lblGrupa.Text = PreslSifraGrupe + "-" + PreslNazivGrupe
        Else
            PreslSifraGrupeCene = ""
            lblGrupa.Text = ""
        End If
    End Sub

    Private Sub btnPoništi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPoništi.Click
        PONISTI = 7
        Me.Close()
    End Sub
End Class
