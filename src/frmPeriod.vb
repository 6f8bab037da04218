' Fills two date pickers from the shared PocDatum and ZavDatum values on load, and writes the
' chosen range back to them on close. PONISTI is set True on load and is cleared only by a
' successful OK, so callers can tell a confirmed range from a cancelled one. When VISEGODINA is
' set, the form grows to show a checkbox whose state OK copies into preslSamoGodina.
Imports System.Windows.Forms.Form
Imports BHBut

Public Class frmPeriod
    Dim POC
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' Cancel still copies the picker dates back, but PONISTI stays True, so callers can treat
        ' them as unconfirmed.
        PONISTI = True
        PocDatum = CDate(txtPocDatum.Text)
        ZavDatum = CDate(txtZavDatum.Text)
        Me.Close()
    End Sub

    Private Sub frmPeriod_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        POC = True
        PONISTI = True
        txtPocDatum.Value = Date.Parse(PocDatum)
        txtZavDatum.Value = Date.Parse(ZavDatum)

        ' odredjeno je da se pita za medjuperiod/samogodinu obracuna
        If VISEGODINA = True Then
            ' The extra height makes room for the checkbox; the shorter 163 height goes with
            ' hiding it.
            Me.Height = 190
            chkSamoGodina.Visible = True
            chkSamoGodina.Text = "Samo godina " & GODINA.ToString
            chkSamoGodina.Checked = True
        Else
            Me.Height = 163
            chkSamoGodina.Visible = False
        End If

        Dim B As Bitmap
        B = btnOK.Image
        B.MakeTransparent()

        B = btnOdustani.Image
        B.MakeTransparent()

        Call Prevedi(Me, 0, JEZIK)
        POC = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The checks run in order and stop at the first failure, focusing the offending picker
        ' before anything is written back.
        If IsDate(txtPocDatum.Text) = False Then
            MsgBox("Pogrešno upisan početni datum.")
            txtPocDatum.Focus()
            Exit Sub
        End If

        If IsDate(txtZavDatum.Text) = False Then
            MsgBox("Pogrešno upisan završni datum.")
            txtZavDatum.Focus()
            Exit Sub
        End If

        ' Equal start and end dates pass; only a start later than the end is rejected.
        If CDate(txtPocDatum.Text) > CDate(txtZavDatum.Text) Then
            MsgBox("Pogrešno upisan period." & vbCr & "Početni datum je veći od završnog.")
            txtZavDatum.Focus()
            Exit Sub
        End If

        PocDatum = CDate(txtPocDatum.Text)
        ZavDatum = CDate(txtZavDatum.Text)

        If chkSamoGodina.Checked = True Then
            preslSamoGodina = True
        Else
            preslSamoGodina = False
        End If

        PONISTI = False
        Me.Close()
    End Sub

    Private Sub txtPocDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPocDatum.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            ' Down sends Tab and Up sends Shift+Tab, so arrows move between fields; setting
            ' Handled keeps the picker from also acting on the key.
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtPocDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPocDatum.ValueChanged

    End Sub

    Private Sub txtZavDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtZavDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZavDatum.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtZavDatum_ValueChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZavDatum.ValueChanged

    End Sub
End Class
