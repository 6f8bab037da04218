Imports System.Net
Imports System.Net.Mail
Imports C1.Win.C1TrueDBGrid

Partial Class frmArtikl
    ''' <summary>First activation only: the cursor goes to the code, or to the name when the code is given (grey).</summary>
    Private Sub frmArtikl_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' A Static local keeps its value for this form instance between calls, so the cursor is
        ' placed only on the first activation; later activations, such as coming back from a
        ' dialog, leave it where the user had it.
        Static Aktiviran As Boolean
        If Aktiviran Then Exit Sub
        Aktiviran = True
        If txtSifra.BackColor = Color.Gainsboro Then txtNaziv.Focus() Else txtSifra.Focus()
    End Sub

    ''' <summary>
    ''' OK and Odustani leave KONTR False. Any other close (the title-bar X, or after a failed OK)
    ''' is a cancel, so the caller must not add the article.
    ''' </summary>
    Private Sub frmArtikl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Testing Is Nothing first means an unset KONTR counts like True. This handler only ever
        ' sets PONISTI to True and never clears it, so after a False KONTR, PONISTI keeps the
        ' value it had before the close.
        If KONTR Is Nothing OrElse KONTR = True Then ZDekl.PONISTI = True
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
    End Sub
End Class

Partial Class frmGlavna
    ''' <summary>The start-up check of the screen: under 1024 wide the user is warned.</summary>
    Private Sub frmGlavna_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ScreenResolution()
    End Sub
End Class

Partial Class frmRobListN
    ''' <summary>
    ''' The menu entry runs the button's own handler, so adding and deleting behave the same from
    ''' the context menu and the buttons, and any change to them belongs in btnDodaj_Click or
    ''' btnBrisi_Click.
    ''' </summary>
    Private Sub mnuDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDodaj.Click
        btnDodaj_Click(sender, e)
    End Sub

    Private Sub mnuBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBrisi.Click
        btnBrisi_Click(sender, e)
    End Sub

    ''' <summary>Edits the description (Opis) of the current article, as in frmRoba.</summary>
    Private Sub mnuOpis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpis.Click
        ' With no visible row, for example when the filters leave the view empty, there is no
        ' current row to edit, so the menu does nothing.
        If RobaDV.Count = 0 Then Exit Sub
        Dim RobaRV As DataRowView = RobaCM.Current
        ZDekl.preslSpecOpis = RobaRV("Sifra")
        ZDekl.preslDokOpis = RobaRV("Naziv")
        ZDekl.preslOpis = ""
        If Not IsDBNull(RobaRV("Opis")) Then ZDekl.preslOpis = RobaRV("Opis")
        Dim frm As New frmOpis
        frm.ShowDialog()
        frm.Dispose()
        ' The text is written back even when frmOpis leaves it unchanged, so an article whose Opis
        ' was null then holds an empty string. EndEdit commits it to the row in the DataSet, not
        ' to the database.
        RobaRV("Opis") = ZDekl.preslOpis
        RobaRV.EndEdit()
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
    End Sub

    ''' <summary>Cycles Sve, Samo roba, Samo usluge, like btnNormIzb does for the normative.</summary>
    Private Sub btnRobUsl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRobUsl.Click
        ' Each click moves one step: Sve to Samo roba (RobUsl=1), Samo roba to Samo usluge
        ' (RobUsl=0), and any other text back to Sve. The plain string filters RobaDV, and the RP
        ' string is the same condition in report-formula syntax, with the field in braces.
        If lblRobUsl.Text = "Sve" Then
            lblRobUsl.Text = "Samo roba"
            sqlRobUsl = "RobUsl=1"
            sqlRobUslRP = "{Roba.RobUsl}=1"
        ElseIf lblRobUsl.Text = "Samo roba" Then
            lblRobUsl.Text = "Samo usluge"
            sqlRobUsl = "RobUsl=0"
            sqlRobUslRP = "{Roba.RobUsl}=0"
        Else
            lblRobUsl.Text = "Sve"
            ' RobUsl>-5 stands for all rows while still keeping a condition in the string, so the
            ' other filter parts can be appended after it in every case.
            sqlRobUsl = "RobUsl>-5"
            sqlRobUslRP = "{Roba.RobUsl}>-5"
        End If
        ' The parts are joined with no separator, so sqlNormativ, sqlGrupa and sqlDEMO_R must each
        ' be empty or begin with their own AND; with all three empty and Samo roba chosen, the
        ' filter is just RobUsl=1.
        RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlGrupa + sqlDEMO_R
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        SpremiDataSet()
        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>Writes the list to ListArtikala.xml for another company or computer (read back by frmUcitListArt).</summary>
    Private Sub btnSacuvaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSacuvaj.Click
        If MsgBox("Ovim ćete listu artikala i usluga snimiti u zaseban" & Chr(13) & "fajl za prijenos u drugu firmu ili drugo računalo." & Chr(13) & Chr(13) & "Jeste li sigurni da to želite?", MsgBoxStyle.YesNo, "Snimanje liste artikala i usluga") = MsgBoxResult.No Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        If ZDekl.DEMO = True Then
            If UPOZDEMO = True Then MsgBox("U DEMO verziji ova opcija je nedostupna.")
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        ZDekl.PohranaFajl = "ListArtikala.xml"
        ZDekl.PohranaDir = TekPath
        ZDekl.PohranaPath = TekPath & ZDekl.PohranaFajl
        ZDekl.PohranaFilter = "XML files (*.xml)|*.xml"
        ZDekl.PohranaTip = 2
        ZDekl.PohranaImeTipa = "Lista artikala"
        ZDekl.PohranaDatum = Now.ToShortDateString
        ZDekl.PohranaImeFirme = ZDekl.ime_firme
        spremiDummy()
        ' frmUcitListArt accepts the file only with type 2 in Broj1.
        Dim DummyDV As New DataView(dsRobList.Tables("Dummy"))
        ' DummyDV(0) needs at least one row in Dummy to hold the header fields; with an empty
        ' table this line throws.
        Dim Zaglavlje As DataRow = DummyDV(0).Row
        Zaglavlje("Broj1") = ZDekl.PohranaTip
        Zaglavlje("Text1") = ZDekl.PohranaImeTipa
        Zaglavlje("Text2") = ZDekl.PohranaDatum
        Zaglavlje("Text3") = ZDekl.PohranaImeFirme
        Zaglavlje.EndEdit()
        ' WriteXml with only a path writes the data of every table in dsRobList, the Dummy header
        ' row included, without the schema, and replaces any file already at that path.
        dsRobList.WriteXml(ZDekl.PohranaPath)
        Dim F_PH As New frmPohranaFajla
        F_PH.ShowDialog()
        F_PH.Dispose()
    End Sub

    ''' <summary>frmUcitListArt writes into the list database, so the list is saved first and Roba reloaded after.</summary>
    Private Sub btnUcitaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUcitaj.Click
        SpremiDataSet()
        ' The sort is captured before the reload and applied again after it, so the user's
        ' ordering of the grid survives the refresh.
        Dim OldSort = RobaDV.Sort
        Dim F As New frmUcitListArt
        F.ShowDialog()
        F.Dispose()
        RefreshTable(dsRobList, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
        RobaDV.Sort = OldSort
        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>Shows the stock and balance box (GroupBox2), which sits below the height Load gives the form.</summary>
    Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.Click
        GroupBox2.Visible = True
        Me.ClientSize = New Size(Me.ClientSize.Width, GroupBox2.Bottom + 6)
    End Sub

    Private Sub Label8_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label8.MouseMove
        Label8.ForeColor = Color.Red
    End Sub

    Private Sub Label8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.MouseLeave
        Label8.ForeColor = Color.Black
    End Sub

    ''' <summary>The "X" of the stock and balance box.</summary>
    Private Sub Label9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label9.Click
        GroupBox2.Visible = False
        ' Collapsing sets the outer Height to a fixed 658, while opening sizes the client area
        ' from the box's bottom edge plus a 6-pixel margin; the two are measured differently.
        Me.Height = 658
    End Sub

    Private Sub Label10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label10.Click
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter, grpListaUsl.Enter
    End Sub

    Private Sub C1TrueDBGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click, C1TrueDBGrid2.Click
    End Sub

    ''' <summary>Takes the current service (ListUsl) for the caller, as btnPreslikaj does for an article.</summary>
    Private Sub BouncingHoverButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BouncingHoverButton1.Click
        ' With no service in the list nothing is taken: PONISTI tells the caller to add nothing,
        ' and the form stays open.
        If ListUslDV.Count = 0 Then
            ZDekl.PONISTI = True
            C1TrueDBGrid2.Focus()
            Exit Sub
        End If
        Dim Usl As DataRowView = ListUslCM.Current
        ' A service is handed over with type 1 and no code; a null unit, rate or price becomes an
        ' empty string or 0, so the caller receives no DBNull in those fields.
        Dekl.TIPPRESLIKAVANJA = 1
        Dekl.preslSifra = ""
        Dekl.preslNaziv = Usl("Naziv")
        Dekl.preslJed_mj = If(IsDBNull(Usl("Jed_mj")), "", Usl("Jed_mj"))
        Dekl.preslTipPoreza = Usl("TipPoreza")
        Dekl.preslStopaPDV = If(IsDBNull(Usl("StopaPDV")), 0, Usl("StopaPDV"))
        Dekl.preslPC = If(IsDBNull(Usl("PCbezPDV")), 0, Usl("PCbezPDV"))
        Dekl.preslPCsaPDV = If(IsDBNull(Usl("PCsaPDV")), 0, Usl("PCsaPDV"))
        Dekl.preslMPC = If(IsDBNull(Usl("MPC")), 0, Usl("MPC"))
        ' 0 is the RobUsl value of a service, the same value the Samo usluge filter selects.
        ZDekl.preslRobUsl = 0
        ZDekl.PONISTI = False
        OK_KLIKNUT = True
        Me.Close()
    End Sub

    ''' <summary>Editing of the service list on or off, like chkOmogIzm for the articles.</summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim Uredi As Boolean = chkOmogIzmj.Checked
        Dim Boja As Color = If(Uredi, Color.White, Color.Gainsboro)
        For Each Kolona As String In New String() {"Naziv", "Jed_mj", "PCbezPDV", "TipPoreza", "StopaPDV", "PCsaPDV"}
            C1TrueDBGrid2.Splits(0, 0).DisplayColumns(Kolona).Style.BackColor = Boja
        Next
        C1TrueDBGrid2.Splits(0, 0).Locked = Not Uredi
        C1TrueDBGrid2.AllowAddNew = Uredi
        C1TrueDBGrid2.MarqueeStyle = If(Uredi, MarqueeEnum.SolidCellBorder, MarqueeEnum.HighlightCell)
        C1TrueDBGrid2.Refresh()
        BouncingHoverButton3.Enabled = Uredi
        BouncingHoverButton4.Enabled = Uredi
        ' With STATDOZV 3, existing services can still be edited once editing is on, but
        ' BouncingHoverButton4 stays off and no row can be added.
        If ZDekl.STATDOZV = 3 Then
            BouncingHoverButton4.Enabled = False
            C1TrueDBGrid2.AllowAddNew = False
        End If
    End Sub

    Private Sub C1TrueDBGrid2_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid2.RowColChange
        ' The marquee follows the lock of the whole split or of the current column, so a locked
        ' column shows the highlight even while editing is on.
        If C1TrueDBGrid2.Splits(0).Locked OrElse C1TrueDBGrid2.Splits(0).DisplayColumns.Item(C1TrueDBGrid2.Col).Locked Then
            C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.HighlightCell
        Else
            C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder
        End If
    End Sub

    ''' <summary>Keeps the service prices in step: net and gross follow each other through the VAT rate of the tax type.</summary>
    Private Sub C1TrueDBGrid2_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid2.AfterColUpdate
        Dim Red As DataRowView = ListUslCM.Current
        Dim Stopa = If(IsDBNull(Red("StopaPDV")), 0, Red("StopaPDV"))
        Dim PC = If(IsDBNull(Red("PCbezPDV")), 0, Red("PCbezPDV"))
        Select Case C1TrueDBGrid2.Splits(0).DisplayColumns.Item(C1TrueDBGrid2.Col).DataColumn.DataField
            Case "TipPoreza"
                ' The tax type is compared with 0 to 3 and picks its rate from the matching ZDekl
                ' setting; any other value keeps the row's current rate.
                Select Case Red("TipPoreza")
                    Case "0" : Stopa = ZDekl.StopaPDV
                    Case "1" : Stopa = ZDekl.StopaPDVP
                    Case "2" : Stopa = ZDekl.StopaPDVPolj
                    Case "3" : Stopa = 0
                End Select
                Red("StopaPDV") = Stopa
                ' The rate is a percentage: with a rate of 17 and a net price of 100, the gross
                ' price is 100 * 1.17 = 117.
                Red("PCsaPDV") = PC * (1 + Stopa / 100)
            Case "PCbezPDV", "StopaPDV"
                Red("PCsaPDV") = PC * (1 + Stopa / 100)
            Case "PCsaPDV"
                ' Editing the gross price works backwards without rounding: 117 at 17 percent
                ' gives 100, while 100 gives about 85.47. A null gross price leaves the net price
                ' as it was.
                If Not IsDBNull(Red("PCsaPDV")) Then Red("PCbezPDV") = Red("PCsaPDV") / (1 + Stopa / 100)
        End Select
        Red.EndEdit()
    End Sub
End Class

Partial Class frmWebServisInit
    Private Sub btnTestWebServis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestWebServis.Click
        Call TestirajWebServis()
    End Sub

    ''' <summary>Sends the subscriber's code to the e-mail typed in, through the program's mail account.</summary>
    Private Sub btnTrazi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTrazi.Click
        Dim Email As String = Trim(txtEmail.Text)
        If Email = "" Then
            MsgBox("Niste upisali e-mail.")
            txtEmail.Focus()
            Exit Sub
        End If
        UcitajDS()
        If KorisniciDV Is Nothing Then Exit Sub
        ' The filter is cleared so that every subscriber is searched, and Email is made the sort
        ' because DataView.Find searches the sort column; -1 means no match.
        KorisniciDV.RowFilter = ""
        KorisniciDV.Sort = "Email"
        Dim Poz As Integer = KorisniciDV.Find(Email)
        If Poz = -1 Then
            MsgBox("Email " + Email + " nije pronađen u našoj bazi.")
            Exit Sub
        End If
        If tSMTPServer = "" Then
            MsgBox("Slanje šifre nije podešeno." & vbCr & "Obratite se Vašem Nordaza.NET distributeru.")
            Exit Sub
        End If
        Try
            ' The Using blocks dispose of the message and the client after sending; the body
            ' carries the Code of the row Find returned.
            Using Poruka As New MailMessage(CStr(tFromMail), Email, "Nordaza.NET", "Vaša šifra: " & CStr(KorisniciDV(Poz)("Code")))
                Using Smtp As New SmtpClient(CStr(tSMTPServer))
                    Smtp.Credentials = New NetworkCredential(CStr(tAccountName), CStr(tPassword))
                    Smtp.Send(Poruka)
                End Using
            End Using
            MsgBox("Šifra je poslana na " + Email + ".")
            txtCode.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>Checks the e-mail and code; on success the subscriber is kept in the settings and shown.</summary>
    Private Sub btnPotvrdi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPotvrdi.Click
        If Trim(txtEmail.Text) = "" Then
            MsgBox("Niste upisali e-mail.")
            txtEmail.Focus()
            Exit Sub
        ElseIf Trim(txtCode.Text) = "" Then
            MsgBox("Niste upisali šifru.")
            txtCode.Focus()
            Exit Sub
        End If
        UcitajDS()
        If PotvrdiCode(Trim(txtEmail.Text), Trim(txtCode.Text)) <> True Then Exit Sub
        ' The prefixes and e-mail in ZDekl are written to the settings file at PostavaSQLPath
        ' before NadjiPrefiks runs, so if NadjiPrefiks fails they stay saved while the panels are
        ' left unchanged.
        PromijeniStavkuSQL(ZDekl.PostavaSQLPath, "SQLPrefiks", ZDekl.SQLPrefiks)
        PromijeniStavkuSQL(ZDekl.PostavaSQLPath, "RPrefiks", ZDekl.RPrefiks)
        PromijeniStavkuSQL(ZDekl.PostavaSQLPath, "SQLEmail", ZDekl.SQLEmail)
        If NadjiPrefiks(ZDekl.SQLPrefiks) <> True Then Exit Sub
        ' Val reads the leading number of SQLDemoW; 1 shows the demo panel, and any other value
        ' shows the registered-user panel.
        If Val(ZDekl.SQLDemoW) = 1 Then
            pnlDemo.Visible = True
            lblDemo.Text = "DEMO"
        Else
            pnlKorisnik.Visible = True
            lblDemo.Text = "Registrirani korisnik"
        End If
        pnlDemo2.Visible = False
        pnlDemo4.Visible = False
        pnlDemo.Top = pnlKorisnik.Top
        Button1.Enabled = True
    End Sub

    Private Sub Label16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label16.Click
    End Sub

    Private Sub txtEmail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged, txtCode.TextChanged
    End Sub
End Class
