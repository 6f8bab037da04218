' The partial frmGlavna handles the main window's menu, toolbar and label events for choosing the
' working year, company, warehouse, copy mode, partners and employees. Most click handlers open a
' modal dialog and dispose it. They then read shared ZDekl values the dialog may have changed, and
' refresh labels or the window title from them. After a year is picked, database names are built
' from prefix, module, company number and year, and each one whose existence check returns 0 or 1
' is created behind a status form. Labels forward clicks to menu handlers and change colour while
' the mouse is over them.
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports DataAccessLayer
Imports System.Math

Partial Public Class frmGlavna
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each time the main form loses activation, a new frmPostava is shown and closed at once, so
    ''' its load and close code runs. No reference to it is kept.
    ''' </summary>
    Private Sub frmGlavna_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Dim frm As frmPostava = New frmPostava
        frm.Show()
        frm.Close()
    End Sub

    Private Sub tlbRekap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub tlbFirme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuFirme_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Has no Handles clause. It sets the year through frmGodina, then makes sure the current
    ''' module's database and the UraIra database exist for that company and year.
    ''' </summary>
    Private Sub mnuGodina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DAcc = New DataAccess
        Dim frmSt As frmStatus = New frmStatus
        ' PreslGodina is seeded with the current year before the dialog, so if the dialog leaves
        ' it alone, GODINA is written back unchanged below.
        PreslGodina = ZDekl.GODINA
        Dim frm As frmGodina
        ' frm is a fresh local, so this branch always runs and the dialog is always new.
        If frm Is Nothing Then
            frm = New frmGodina()
            frm.glForm = Me
        End If
        frm.ShowDialog()
        frm.Dispose()
        ZDekl.GODINA = PreslGodina
        lblGodina.Text = ZDekl.GODINA

        If ZDekl.TMODUL = 1 Then
            ' The name is prefix + module tag + company number + "_" + year. For example, company
            ' 3 gives PrefiksBaza + "Fin3_" + the year.
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "Fin" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim stBB As Object
            ' Existence is checked either through the web service or locally through DAcc, with
            ' the same name and connection string.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                stBB = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
            Else
                stBB = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            ' stBB is an Object, so this comparison is late-bound. Only results 0 or 1 lead to
            ' creating the database; any other value leaves it as is.
            If stBB = 0 Or stBB = 1 Then
                frmSt.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuFin(ZDekl.RbFirme, ZDekl.GODINA)
                frmSt.Close()
                ' omoguci(Me, True) runs only after a database was created here.
                omoguci(Me, True)
            End If
        End If

        If ZDekl.TMODUL = 5 Then
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "Rob" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim stBB As Object
            If ZDekl.PREKO_WEB_SERVISA = True Then
                stBB = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
            Else
                stBB = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            If stBB = 0 Or stBB = 1 Then
                frmSt.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuRob(ZDekl.RbFirme, ZDekl.GODINA)
                frmSt.Close()
                omoguci(Me, True)
            End If
        End If

        If ZDekl.TMODUL = 6 Then
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "MaloprZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim stBB As Object
            If ZDekl.PREKO_WEB_SERVISA = True Then
                stBB = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
            Else
                stBB = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            If stBB = 0 Or stBB = 1 Then
                frmSt.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuMalopr(ZDekl.RbFirme, ZDekl.GODINA)
                frmSt.Close()
                omoguci(Me, True)
            End If
        End If

        ' Modules 4 and 11 share the same MatZ database name.
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "MatZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim stBB As Object
            If ZDekl.PREKO_WEB_SERVISA = True Then
                stBB = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
            Else
                stBB = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            If stBB = 0 Or stBB = 1 Then
                frmSt.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuMat(ZDekl.RbFirme, ZDekl.GODINA)
                frmSt.Close()
                omoguci(Me, True)
            End If
        End If

        ' This check runs for every module, after any module-specific database, and it uses
        ' IMEUIMDB rather than IMEMDB.
        ZDekl.IMEUIMDB = ZDekl.PrefiksBaza + "UraIraZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
        Dim stUU As Object
        If ZDekl.PREKO_WEB_SERVISA = True Then
            stUU = ws.BazaPostoji(ZDekl.IMEUIMDB, ZDekl.TConnStr)
        Else
            stUU = DAcc.BazaPostojiLok(ZDekl.IMEUIMDB, ZDekl.TConnStr)
        End If
        If stUU = 0 Or stUU = 1 Then
            frmSt.Show("Formiram bazu podataka " + ZDekl.IMEUIMDB)
            FormirajBazuUraIra(ZDekl.IMEUIMDB)
            frmSt.Close()
            omoguci(Me, True)
        End If
    End Sub

    Private Sub tlbRoba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' KUPDOB and PRESLPARTN are cleared before the list opens. DeklVer.VRZ_NOVIKUPDOB chooses
    ''' which partner list form is shown.
    ''' </summary>
    Private Sub mnuKupDob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ZDekl.KUPDOB = 0
        ZDekl.PRESLPARTN = False
        If DeklVer.VRZ_NOVIKUPDOB = True Then
            Dim frm As frmListKupDob
            frm = New frmListKupDob
            frm.ShowDialog()
            frm.Dispose()
        Else
            Dim frm As frmListPartN
            frm = New frmListPartN
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
    Private Sub tlbKupDob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        mnuKupDob_Click(sender, e)
    End Sub

    Private Sub mnuZaposleni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' PRESLIKAJ is reset before the employee list opens.
        PRESLIKAJ = False
        Dim frm As frmListaZaposlenih
        frm = New frmListaZaposlenih
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Same steps as mnuSkladista_Click_1. This version is reached through lblSkladiste_Click.
    ''' </summary>
    Private Sub mnuSkladista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZDekl.DODAVANJE = True
        ZDekl.PRESLIKAJ = False
        Dim frm As frmSkladista
        frm = New frmSkladista
        frm.glForm = Me
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub mnuKopija_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As frmKopija
        frm = New frmKopija
        frm.ShowDialog()
        frm.Dispose()

        ' Once frmKopija closes, KOPIJA sets the title suffix, the label's visibility and the menu
        ' text. The menu always offers switching to the other mode.
        If ZDekl.KOPIJA = False Then
            Me.Text = "Proizvodnja: " + ZDekl.ime_firme + ZDekl.DemoTekst
            lblKopija.Visible = False
            mnuKopija.Text = "Prijelaz u kopiju"
        Else
            Me.Text = "Proizvodnja: " + ZDekl.ime_firme + ZDekl.DemoTekst + "  (KOPIJA)"
            lblKopija.Visible = True
            mnuKopija.Text = "Prijelaz u original"
        End If

    End Sub
    Private Sub lblKopija_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblKopija.Click
        mnuKopija_Click(sender, e)
    End Sub

    Private Sub lblKopija_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKopija.DoubleClick

    End Sub

    Private Sub lblKopija_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblKopija.MouseLeave
        ' Pairs with MouseMove, which turns the label blue while the pointer is over it.
        lblKopija.ForeColor = Color.Coral
    End Sub

    Private Sub lblKopija_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblKopija.MouseMove
        lblKopija.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Opens the company list centred. After it closes, the warehouse label shows TekSkladiste. If
    ''' the database named by IMEMDB exists, NadopuniBazu runs and then NadopuniBazuGlavna.
    ''' </summary>
    Private Sub mnuFirme_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFirme.Click

        Dim frm As frmListaFirmi

        Try
            If frm Is Nothing Then
                frm = New frmListaFirmi()
                frm.glForm = Me
            End If
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.ShowDialog()
            frm.Dispose()

            lblSkladiste.Text = TekSkladiste

            If BazaPostoji(ZDekl.IMEMDB) = True Then
                NadopuniBazu()

                NadopuniBazuGlavna()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub tlbFirme_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbFirme.Click

        mnuFirme_Click_1(sender, e)
    End Sub

    ''' <summary>
    ''' Bound to the menu item. Both warehouse handlers set DODAVANJE to True and PRESLIKAJ to False
    ''' before opening frmSkladista.
    ''' </summary>
    Private Sub mnuSkladista_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSkladista.Click
        ZDekl.DODAVANJE = True
        ZDekl.PRESLIKAJ = False
        Dim frm As frmSkladista
        frm = New frmSkladista
        frm.glForm = Me
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' lblSkladiste has two Click handlers. This one is empty, and both run on each click.
    ''' </summary>
    Private Sub lblSkladiste_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSkladiste.Click

    End Sub
    Private Sub lblSkladiste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSkladiste.Click

        mnuSkladista_Click(sender, e)
    End Sub

    Private Sub lblSkladiste_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSkladiste.MouseLeave

        lblSkladiste.ForeColor = System.Drawing.Color.MediumBlue
    End Sub

    Private Sub lblSkladiste_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSkladiste.MouseMove

        lblSkladiste.ForeColor = System.Drawing.Color.Red
    End Sub

    Private Sub lblGodina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGodina.Click
        ' Calls mnuGodina_Click_1, not the mnuGodina_Click above.
        mnuGodina_Click_1(sender, e)

    End Sub

    Private Sub lblGodina_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGodina.MouseLeave
        ' The year label turns MediumBlue when the pointer leaves and red while it moves over it,
        ' like the warehouse label.
        lblGodina.ForeColor = System.Drawing.Color.MediumBlue
    End Sub

    Private Sub lblGodina_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblGodina.MouseMove
        lblGodina.ForeColor = System.Drawing.Color.Red
    End Sub

End Class
