Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing


''' <summary>
''' Edits one chart-of-accounts row: Load fills dsKonPlan with two copies of the KonPlan table,
''' either via the FenmeFen web service or via DataAccess, depending on PREKO_WEB_SERVISA. It then
''' either positions KonPlanCM on the existing account or appends a new row prefilled from shared
''' globals. The text boxes and partner labels are bound to that table, so KonPlanCM.Position
''' decides which row they show. On closing, DUGME picks the path: True validates, checks for a
''' duplicate Konto against the sorted KonPlan2 copy and writes changes back. False asks the user to
''' confirm discarding the new account.
''' </summary>
Public Class frmPojKonto
    ''' <summary>
    ''' Both arrays are used from index 1, so slot 0 stays empty; the count passed to the loaders
    ''' (2) matches the filled slots.
    ''' </summary>
    Private StrSQLP(2), ImenaTablica(2) As String
    ''' <summary>
    ''' TPoz holds the bound row's position and is reused on close as the Rows index that receives
    ''' KonStr.
    ''' </summary>
    Private TPoz As Object, KonPlanCM As CurrencyManager

    ''' <summary>
    ''' Holds a Boolean: True means the form closes through the save path, False through the
    ''' cancel-confirmation path.
    ''' </summary>
    Private DUGME As Object
    Dim ws As New RensaVia.FenmeFen
    Private dr As DataRow
    Private TConnStr2 As Object
    Private KonPlanCM2 As CurrencyManager
    Private KonPlanDV2 As DataView
    ''' <summary>
    ''' Replaced by a new instance each time ProvjeriImaliKnjizenja runs.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    Private Sub frmPojKonto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim KonPlanDV As DataView
            StrSQLP(1) = "SELECT * FROM KonPlan"
            ImenaTablica(1) = "KonPlan"
            StrSQLP(2) = "SELECT * FROM KonPlan"
            ImenaTablica(2) = "KonPlan2"
            DAcc = New DataAccessLayer.DataAccess()

            ' Authent = 1 selects Windows integrated login; any other value embeds LoginID and
            ' Password in the connection string.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            If PREKO_WEB_SERVISA = True Then
                Dim credential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = credential
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Both queries go into one call, so KonPlan and KonPlan2 are separate copies of
                ' the same rows merged into dsKonPlan.
                dsKonPlan.Merge(ws.XMLDataSet(2, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr2))
            Else
                dsKonPlan.Merge(DAcc.XMLDataSetLok(2, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr2))
            End If

            KonPlanDV = New DataView
            KonPlanDV.Table = dsKonPlan.Tables("KonPlan")
            ' The text box bindings below use the same table object, so they share this
            ' CurrencyManager and follow its Position.
            KonPlanCM = BindingContext(dsKonPlan.Tables(0))
            KonPlanDV.Sort = "Counter"
            'Ja otvaram
            KonPlanDV2 = New DataView
            With KonPlanDV2
                .Table = dsKonPlan.Tables("KonPlan2")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Konto"
            End With
            ' KonPlanDV2 is sorted by Konto so that Find in the closing handler can look up a
            ' typed Konto; the new row goes only into KonPlan, so it never finds itself there.
            KonPlanCM2 = BindingContext(KonPlanDV2)

            If NOVI = False Then
                ' Positions the manager on the row whose Counter equals TekCounter; the bindings
                ' added later then display that row.
                TPoz = _findRowJedanPoJedan0(TekCounter.ToString, "Counter", KonPlanCM, KonPlanDV)
                KonPlanCM.Position = TPoz
                Dim dv As DataRowView = KonPlanCM.Current
                dr = dv.Row
                Dim a As Object = dr.Item("Konto")

                btnOdustani.Enabled = False
                Me.Text = "Konto"

                ' An existing account saves on any close, so Cancel is disabled and DUGME starts
                ' True.
                DUGME = True
                PROMJENA = False



            Else
                'Kreiram novi redak datarow i prepisujem stvari sa statusne linije
                KonPlanDV.Sort = "Konto"

                btnOdustani.Enabled = True

                Me.Text = "Novi konto"

                DUGME = False
                PROMJENA = True

                ' Both checks turn a missing partner ID (DBNull, or a value equal to Nothing) into
                ' -1 before it is stored in IDPartn.
                If IsDBNull(IDPartnPartnera) Then IDPartnPartnera = -1
                If IDPartnPartnera = Nothing Then IDPartnPartnera = -1

                dr = dsKonPlan.Tables("KonPlan").NewRow

                dr("Konto") = PreslKonto
                dr("Opis") = preslOpis
                dr("Ime_partnera") = ImePartnera
                dr("Sjediste") = SjPartnera
                dr("Post_broj") = PostBrPartnera
                dr("Adresa") = Adresa_partnera
                dr("OIB") = OIBPartnera
                dr("IDPartn") = IDPartnPartnera

                dr("Tip") = TIPP

                ' When a Konto was passed in, focus skips straight to the description.
                If Trim(PreslKonto) <> "" Then txtOpis.Select()

                dsKonPlan.Tables("KonPlan").Rows.Add(dr)
                dr.EndEdit()
                ' The added row is last in the table's default view, so Count - 1 selects it; for
                ' 10 existing rows the new one is at position 10.
                KonPlanCM.Position = dsKonPlan.Tables(0).DefaultView.Count - 1
                TPoz = KonPlanCM.Position

            End If


            ' Bindings are added after Position is set, so the controls open on the chosen or
            ' newly added row.
            Me.txtKonto.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Konto"))
            Me.txtOpis.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Opis"))
            Me.txtBilj.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Bilj"))

            Me.lblImePartnera.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Ime_partnera"))
            Me.lblSediste.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Sjediste"))
            Me.lblPostBroj.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Post_broj"))
            Me.lblAdresa.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "Adresa"))
            Me.lblOIB.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "OIB"))
            Me.lblIDPartn.DataBindings.Add(New Binding("Text", Me.dsKonPlan.Tables(0), "IDPartn"))


            'napravio transparentnima liku

            Dim bitmap As Bitmap
            bitmap = CType(btnOdustani.Image, Bitmap)
            bitmap.MakeTransparent()

            bitmap = CType(btnOK.Image, Bitmap)
            bitmap.MakeTransparent()

            bitmap = CType(btnDobavljac.Image, Bitmap)
            bitmap.MakeTransparent()

            ' For an existing account, Konto becomes read-only once postings exist for PreslKonto
            ' in the FinZ database.
            If NOVI = False Then
                If ProvjeriImaliKnjizenja(PreslKonto) = True Then
                    txtKonto.Enabled = False
                End If
            End If
            btnKupDob.Visible = False
            ' Marks a successful load; the closing handler does nothing when this is False.
            SQLSPOJEN = True


            GroupBox1.Visible = False
            Prevedi(Me, 0, JEZIK)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Any failure during load leaves SQLSPOJEN False, so closing skips validation and
            ' saving.
            SQLSPOJEN = False
            Exit Sub


        End Try

    End Sub

    Private Sub frmPojKonto_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' Lets a form whose load failed close without validation or save attempts.
            If SQLSPOJEN = False Then Exit Sub

            Dim frmStat As New frmStatus, frmSt As New frmStatus
            Dim TKonto

            'Prvo uzmi tekuci textbox iz zagrada
            BindingContext.Item(dsKonPlan.Tables("KonPlan")).EndCurrentEdit()

            ' True on OK or for an existing account; each failed check cancels the close and
            ' focuses the offending box.
            If DUGME = True Then
                If txtKonto.Text = "" Then
                    MsgBox("Niste upisali konto.", , "Nordaza")
                    txtKonto.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                If txtOpis.Text = "" Then
                    MsgBox("Niste upisali opis konta.", , "Nordaza")
                    txtOpis.Focus()
                    e.Cancel = True
                    Exit Sub
                End If

                If NOVI = True Then
                    ' Duplicate check only for new accounts; Find returns -1 when no KonPlan2 row
                    ' has this Konto.
                    Dim PozKonta = KonPlanDV2.Find(txtKonto.Text)
                    If PozKonta > -1 Then
                        MsgBox("Konto " + txtKonto.Text + " je već upisan.")
                        e.Cancel = True
                        Exit Sub
                    End If
                End If







                Cursor.Current = Cursors.WaitCursor

                If dsKonPlan.HasChanges Then
                    PROMJENA = True
                    'Textbox sa statusne prebacuje se u dataset(KonPlan.Tables(KonPlan)
                    If Len(Trim(txtKonto.Text)) = 1 Then TKonto = Trim(txtKonto.Text)
                    If Len(Trim(txtKonto.Text)) = 2 Then TKonto = " " & Trim(txtKonto.Text)
                    If Len(Trim(txtKonto.Text)) = 3 Then TKonto = "    " & Trim(txtKonto.Text)
                    If Len(Trim(txtKonto.Text)) = 4 Then TKonto = "       " & Trim(txtKonto.Text)
                    If Len(Trim(txtKonto.Text)) = 5 Then TKonto = "       " & Trim(txtKonto.Text)
                    If Len(Trim(txtKonto.Text)) >= 6 Then TKonto = "       " & Trim(txtKonto.Text)
                    ' TPoz comes from load, so the padded value lands on the row the form has been
                    ' editing.
                    dsKonPlan.Tables("KonPlan").Rows(TPoz).Item("KonStr") = TKonto





                    Dim _ConnStr
                    If Authent = 1 Then
                        _ConnStr = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
                    Else
                        _ConnStr = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                    End If

                    If PREKO_WEB_SERVISA = True Then
                        Dim credential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = credential
                        ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        ' Writes the pending changes of the KonPlan table back using the same
                        ' SELECT that loaded it.
                        ws.UpdateDst(StrSQLP(1), IMELISTMDB, "KonPlan", dsKonPlan, _ConnStr)
                    Else
                        DAcc.UpdateDstLok(StrSQLP(1), IMELISTMDB, "KonPlan", dsKonPlan, _ConnStr)
                    End If



                Else
                    PROMJENA = False
                End If
                ' Publishes the saved Konto and description back to the shared globals for the
                ' caller.
                PONISTI = False
                preslOpis = txtOpis.Text
                PreslKonto = txtKonto.Text

            End If

            If DUGME = False Then
                ' Answering No cancels the close, but PONISTI is still set to True below.
                If MessageBox.Show("Jeste li sigurni da želite odustati od novog konta?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                End If
                PONISTI = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A local instance shadows the field, and its Url is not assigned here, unlike the other
        ' web-service calls.
        Dim ws As New RensaVia.FenmeFen
        Dim credential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        ws.PreAuthenticate = True
        ws.Credentials = credential
        Dim Str As Object = ws.HelloWorld()("Nordaza 7")
        MsgBox(Str)
    End Sub

    ''' <summary>
    ''' OK forces the save path in the closing handler, even for a new account.
    ''' </summary>
    Private Sub btnOK_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel routes the close to the discard confirmation.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Arrow keys move focus: Down acts as Tab, Up as Shift+Tab; Handled stops the text box from
    ''' processing the arrow itself.
    ''' </summary>
    Private Sub txtKonto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKonto.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub


    Private Sub txtKonto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKonto.TextChanged

    End Sub

    Private Sub txtOpis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOpis.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtOpis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpis.TextChanged

    End Sub

    Private Sub txtBilj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBilj.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtBilj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBilj.TextChanged

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' This local TPoz shadows the field. The method writes a fixed text into Bilj of the
        ' current row and commits it, so HasChanges becomes True.
        Dim TPoz = Me.KonPlanCM.Position
        Dim dv As DataRowView
        dv = KonPlanCM.Current
        dv("Bilj") = "biljrr"
        dv.EndEdit()

    End Sub



    ''' <summary>
    ''' Returns True when GlkPodDat in the current firm/year FinZ database has rows for TKonto,
    ''' otherwise False. Side effects: it sets the global IMEFINMDB and replaces DAcc.
    ''' </summary>
    Public Function ProvjeriImaliKnjizenja(ByVal TKonto)
        Dim IMAL As Object
        IMAL = False

        Dim StrSQL(1), ImenaTablica(1) As String

        ' For example, with RbFirme 3 and GODINA 5 the name is PrefiksBaza followed by "FinZ3_5".
        IMEFINMDB = PrefiksBaza + "FinZ" + RbFirme.ToString + "_" + GODINA.ToString

        ' Single quotes in the Konto are doubled so the value stays inside the SQL string literal.
        StrSQL(1) = "SELECT * FROM GlkPodDat WHERE Konto='" + Replace(Convert.ToString(TKonto), "'", "''") + "' "
        ImenaTablica(1) = "GlkPodDat"
        DAcc = New DataAccessLayer.DataAccess()

        Dim TConnectionString As Object
        If Authent = 1 Then
            TConnectionString = "Server=" + ImeServera + "; DataBase=" + IMEFINMDB + ";Integrated Security=SSPI"
        Else
            TConnectionString = "Server=" + ImeServera + "; DataBase=" + IMEFINMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If

        If PREKO_WEB_SERVISA = True Then
            Dim credential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = credential
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ' Merge adds to whatever dsGlk already holds, so the count below covers every
            ' GlkPodDat row merged so far, not only this call's.
            dsGlk.Merge(ws.XMLDataSet(1, StrSQL, ImenaTablica, IMEFINMDB, TConnectionString))
        Else
            dsGlk.Merge(DAcc.XMLDataSetLok(1, StrSQL, ImenaTablica, IMEFINMDB, TConnectionString))
        End If


        Dim RacCount As New DataView
        With RacCount
            .Table = dsGlk.Tables("GlkPodDat")


        End With

        If RacCount.Count > 0 Then
            IMAL = True
        End If


        Return IMAL


    End Function
    'Provjerava ako je ista na prejenosu u FinZ baze ako jeste vraca true Inace false
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub btnDobavljac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDobavljac.Click

        Try
            ' Izaberi Partner, stavi kviu,vrati da je partner u ZDekl.Partner

            KUPDOB = 0 'da označi da želim SAMO dobavljače
            PRESLPARTN = True 'označava da nakon odabira partnera mijenjamo partnera u pojedinačnom kontu
            Dim FrmLKupDob As New frmListKupDob
            FrmLKupDob.ShowDialog()
            FrmLKupDob.Dispose()

            ' PONISTI False means a partner was chosen and its data is shown; otherwise the labels
            ' are cleared and IDPartn shows -1, the same no-partner marker used at load.
            If PONISTI = False Then

                Me.lblImePartnera.Text = ImePartnera
                Me.lblOIB.Text = OIBPartnera
                Me.lblSediste.Text = SjPartnera
                Me.lblAdresa.Text = Adresa_partnera
                Me.lblPostBroj.Text = PostBrPartnera
                Me.lblIDPartn.Text = IDPartnPartnera
            Else

                Me.lblImePartnera.Text = ""
                Me.lblOIB.Text = ""
                Me.lblSediste.Text = ""
                Me.lblAdresa.Text = ""
                Me.lblPostBroj.Text = ""
                Me.lblIDPartn.Text = "-1"

            End If
            Me.txtKonto.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Clears the displayed partner, with the same values the cancelled-selection branch uses.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.lblImePartnera.Text = ""
        Me.lblOIB.Text = ""
        Me.lblSediste.Text = ""
        Me.lblAdresa.Text = ""
        Me.lblPostBroj.Text = ""
        Me.lblIDPartn.Text = "-1"

    End Sub




    ''' <summary>
    ''' Load hides GroupBox1; this button swaps itself for the group box.
    ''' </summary>
    Private Sub btnKupDob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKupDob.Click
        Me.btnKupDob.Visible = False
        Me.GroupBox1.Visible = True

    End Sub
End Class
