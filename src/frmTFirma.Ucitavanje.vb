Option Strict Off
Option Explicit On
Partial Public Class frmTFirma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the company table, binds the form to the row of the current company, fills in default
    ''' VAT rates and copies tax-advisor fields into ZDekl. Every step runs inside one Try.
    ''' SQLSPOJEN becomes True only if the whole sequence succeeds, and the closing handler exits
    ''' without any name check or save when it is not True. Any exception shows its message and
    ''' leaves SQLSPOJEN False.
    ''' </summary>
    Private Sub frmTFirma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim prefBaze As Object
            ' The first assignment is always overwritten by the If below. For the one user name
            ' compared there, the bookkeeping database gets the EXT_ prefix: PrefiksBaza &
            ' "EXT_KnjigZ" instead of PrefiksBaza & "KnjigZ". The goods database in the closing
            ' handler follows the same rule.
            prefBaze = ZDekl.PrefiksBaza + "KnjigZ"

            If ZDekl.TImeKrsnk <> "Jalnedor" Then
                prefBaze = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                prefBaze = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If

            ' Both arrays are used from index 1, and index 0 is left unused. The loader receives 1
            ' together with arrays filled only at index 1, so query 1 fills the table named in
            ' impTablicuP(1).
            StrSQLP(1) = "SELECT * FROM Firme"
            Dim impTablicuP(1) As String
            impTablicuP(1) = "Firme"

            DAcc = New DataAccessLayer.DataAccess ' ovo je lokalna klasa'

            ' Authent = 1 builds both strings with Windows integrated security, and any other
            ' value uses LoginID and Password. TConnStr2 targets the bookkeeping database chosen
            ' above, and TConnStr3 targets the list database named by IMELISTMDB.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + prefBaze + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + prefBaze + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            ' The web path sets credentials and URL before calling, and PreAuthenticate sends the
            ' credentials with the first request. Both paths Merge the result into dsFirme rather
            ' than replacing its contents.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Credential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Credential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsFirme.Merge(ws.XMLDataSet(1, StrSQLP, impTablicuP, prefBaze, TConnStr2))
            Else
                dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLP, impTablicuP, prefBaze, TConnStr2))
            End If

            lblRb.Text = ZDekl.RbFirme

            ' Each query and its table name share an index (1 to 4). They are filled before
            ' dodajBazuListe runs further down.
            StrSQLListe(1) = "SELECT * FROM Postava"
            ImenaTablicaListe(1) = "Postava"

            StrSQLListe(2) = "SELECT * FROM Skladista"
            ImenaTablicaListe(2) = "Skladista"

            StrSQLListe(3) = "SELECT * FROM ListTbr"
            ImenaTablicaListe(3) = "ListTbr"

            StrSQLListe(4) = "SELECT * FROM Roba"
            ImenaTablicaListe(4) = "Roba"

            '================
            FirmeDV = New DataView
            ' The view covers the whole Firme table with no filter. The CurrencyManager is taken
            ' from the form's BindingContext for this same view object, so it and every text box
            ' bound to FirmeDV below share one current position.
            With FirmeDV
                .Table = dsFirme.Tables("Firme")
            End With
            FirmeCM = CType(Me.BindingContext.Item(FirmeDV), CurrencyManager)

            ' The search finds the view position of the row whose Rbr equals RbFirme as text.
            ' Setting Position makes that row the one shown and edited by all bound controls.
            TekPozTFirm = _findRowJedanPoJedan0(ZDekl.RbFirme.ToString, "Rbr", FirmeCM, FirmeDV)
            FirmeCM.Position = TekPozTFirm
            '================
            '================
            If ZDekl.NOVAFIRMA = False Then
                ' For an existing company, Cancel is disabled and DUGME is True, so any close of
                ' the window takes the confirmed path in the closing handler (name check,
                ' databases, save).
                btnOdustani.Enabled = False
                Me.Text = "Firma"
                DUGME = True
                ZDekl.PROMJENA = False
            Else
                ' For a new company DUGME is False, so closing asks whether to abandon it unless
                ' OK first sets DUGME True.
                btnOdustani.Enabled = True
                Me.Text = "Nova firma"
                DUGME = False
                ZDekl.PROMJENA = True
            End If
            '================
            '================
            txtNaziv.DataBindings.Add(New Binding("Text", FirmeDV, "Naziv"))
            ' Each binding ties a text box's Text to a column of the current FirmeDV row. Edits
            ' therefore go to that row through FirmeCM, and the closing handler later reads the
            ' text boxes, not the row.
            txtMjesto.DataBindings.Add(New Binding("Text", FirmeDV, "Grad"))
            txtPostBroj.DataBindings.Add(New Binding("Text", FirmeDV, "Post_broj"))
            txtAdresa.DataBindings.Add(New Binding("Text", FirmeDV, "Adresa"))
            txtDrzava.DataBindings.Add(New Binding("Text", FirmeDV, "Drzava"))
            txtTel.DataBindings.Add(New Binding("Text", FirmeDV, "Telefon"))
            txtFax.DataBindings.Add(New Binding("Text", FirmeDV, "Fax"))
            txtZiroRn.DataBindings.Add(New Binding("Text", FirmeDV, "Ziroracun"))
            txtMatbr.DataBindings.Add(New Binding("Text", FirmeDV, "MaticniBr"))
            txtRegBr.DataBindings.Add(New Binding("Text", FirmeDV, "RBMIO"))

            txtSifraDjel.DataBindings.Add(New Binding("Text", FirmeDV, "Sifradjel"))
            txtNazivDjel.DataBindings.Add(New Binding("Text", FirmeDV, "Nazivdjel"))
            txtNadlPorUp.DataBindings.Add(New Binding("Text", FirmeDV, "NadlPorUp"))
            txtOpcina.DataBindings.Add(New Binding("Text", FirmeDV, "Opcina"))
            txtZupanija.DataBindings.Add(New Binding("Text", FirmeDV, "Zupanija"))
            txtEmail.DataBindings.Add(New Binding("Text", FirmeDV, "Email"))
            txtBanka.DataBindings.Add(New Binding("Text", FirmeDV, "Banka"))
            txtWww.DataBindings.Add(New Binding("Text", FirmeDV, "Www"))
            txtVlasnik.DataBindings.Add(New Binding("Text", FirmeDV, "Vlasnik"))
            txtJMBGVlasnika.DataBindings.Add(New Binding("Text", FirmeDV, "JMBGVlasnika"))
            txtMobilni.DataBindings.Add(New Binding("Text", FirmeDV, "Mobilni"))
            txtOIB.DataBindings.Add(New Binding("Text", FirmeDV, "OIB"))
            txtPDVBr.DataBindings.Add(New Binding("Text", FirmeDV, "PDVBr"))
            txtStopaPdv.DataBindings.Add(New Binding("Text", FirmeDV, "StopaPdv"))
            txtStopaPPdv.DataBindings.Add(New Binding("Text", FirmeDV, "StopaPdvP"))
            txtStopaPdvPolj.DataBindings.Add(New Binding("Text", FirmeDV, "StopaPdvPolj"))

            txtSifSjedFirme.DataBindings.Add(New Binding("Text", FirmeDV, "SifSjedFirme"))
            txtIban.DataBindings.Add(New Binding("Text", FirmeDV, "Iban"))
            txtSwift.DataBindings.Add(New Binding("Text", FirmeDV, "Swift"))
            txtIspostava.DataBindings.Add(New Binding("Text", FirmeDV, "Ispostava"))
            txtSifraOpcine.DataBindings.Add(New Binding("Text", FirmeDV, "SifraOpcine"))

            ' With an empty view there is no current row and Current throws. The Catch then
            ' reports the error and leaves SQLSPOJEN False.
            Dim pom As DataRowView = FirmeCM.Current
            Dim pomRow As DataRow = pom.Row

            ' Null rates are filled first, then zero ones. Val reads "0" or "" as 0. A stored rate
            ' of 0 is therefore replaced by the ZDekl default, while for example 25 is kept.
            If pomRow.IsNull("StopaPdv") = True Then pomRow("StopaPdv") = ZDekl.StopaPDV
            If pomRow.IsNull("StopaPDVP") = True Then pomRow("StopaPDVP") = ZDekl.StopaPDVP
            If pomRow.IsNull("StopaPdvPolj") = True Then pomRow("StopaPdvPolj") = ZDekl.StopaPDVPolj
            If Val(pomRow("StopaPdv")) = 0 Then pomRow("StopaPdv") = ZDekl.StopaPDV
            If Val(pomRow("StopaPDVP")) = 0 Then pomRow("StopaPDVP") = ZDekl.StopaPDVP
            If Val(pomRow("StopaPdvPolj")) = 0 Then pomRow("StopaPdvPolj") = ZDekl.StopaPDVPolj
            ' The rates were written straight into the DataRow, so Refresh is needed for the bound
            ' rate text boxes to show them.
            FirmeCM.Refresh()

            ' The list database name is saved before dodajBazuListe runs. Cancel and the "Yes,
            ' abandon" answer in the closing handler put it back into IMELISTMDB.
            PrevImeListMdb = ZDekl.IMELISTMDB

            dodajBazuListe()

            ' Only modules 4, 5, 6, 9 and 11 prepare warehouses. Every other module hides the
            ' warehouse group.
            If ZDekl.TMODUL = 5 Or ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Or ZDekl.TMODUL = 6 Or ZDekl.TMODUL = 9 Then SrediSkladista() Else grpSkladiste.Visible = False

            If ZDekl.TMODUL = 16 Then DodajTableAdres.DodajTablePolja()

            Dim pOdnosUPdv As DataRowView = FirmeCM.Current

            ' A null ObvPDVa is shown as being in the VAT system. The closing handler stores
            ' rbJesteUPdv.Checked back as OBVPDVAFIRME, so a null becomes True once the company is
            ' confirmed.
            If Not IsDBNull(pOdnosUPdv("ObvPDVa")) Then
                If pOdnosUPdv("ObvPDVa") = True Then
                    rbJesteUPdv.Checked = True
                Else
                    rbtNijeUPdv.Checked = True
                End If
            Else
                rbJesteUPdv.Checked = True
            End If

            ' Each advisor field is cleared before it is read. A null column then leaves an empty
            ' value instead of the previous company's value.
            ZDekl.NazivPorZast = ""
            If Not IsDBNull(pOdnosUPdv("NazivPorZast")) Then
                ZDekl.NazivPorZast = pOdnosUPdv("NazivPorZast")
            End If

            ZDekl.MjestPorZast = ""
            If Not IsDBNull(pOdnosUPdv("MjestPorZast")) Then
                ZDekl.MjestPorZast = pOdnosUPdv("MjestPorZast")
            End If

            ZDekl.AdresaPorZast = ""
            If Not IsDBNull(pOdnosUPdv("AdresaPorZast")) Then
                ZDekl.AdresaPorZast = pOdnosUPdv("AdresaPorZast")
            End If

            ZDekl.OIBPorZast = ""
            If Not IsDBNull(pOdnosUPdv("OIBPorZast")) Then
                ZDekl.OIBPorZast = pOdnosUPdv("OIBPorZast")
            End If


            ' The match is exact after trimming, so only that exact name is greyed. The KeyPress
            ' and KeyDown handlers for txtNaziv use the same test to block typing into it.
            If Trim(txtNaziv.Text) = "Probna firma" Then
                txtNaziv.BackColor = Color.Gainsboro
            End If

            ' The button is hidden for TVERZIJA 1, 4 and 8 and stays as designed for any other
            ' value.
            If ZDekl.TVERZIJA = 8 Or ZDekl.TVERZIJA = 4 Or ZDekl.TVERZIJA = 1 Then btnRiroRni.Visible = False

            Prevedi(Me, 0, ZDekl.JEZIK)
            SrediDugmadImages(Me)
            ' This is reached only when every step above succeeded. It is the single place that
            ' enables saving on close.
            SQLSPOJEN = True
        Catch Err As Exception
            MessageBox.Show(Err.Message)

            SQLSPOJEN = False
        End Try

    End Sub

    ''' <summary>
    ''' For the test company every typed character is swallowed, so the name cannot be changed by
    ''' typing. For any other name a keystroke sets PROMJENA.
    ''' </summary>
    Private Sub txtNaziv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNaziv.KeyPress
        If Trim(txtNaziv.Text) = "Probna firma" Then
            e.Handled = True
        Else
            PROMJENA = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a statement that drops the Liste9 database if it exists and sends it through the web
    ''' service using TConnStr2. Credentials are set here, but the URL is not, so the call goes to
    ''' whatever ws.Url already holds. Any result other than 5 shows the error message and stops.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim StrSQL As String

        Try

            StrSQL = "IF EXISTS (SELECT * FROM master..sysdatabases WHERE Name = 'Liste9')" & vbCrLf & "DROP DATABASE Liste9"


            Dim Credential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = Credential

            If ws.obaviSQLkomandu(StrSQL, TConnStr2) <> 5 Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Exit Sub
            End If


        Catch Err As Exception
            MessageBox.Show(Err.Message)

            Exit Sub

        End Try

    End Sub


    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    ''' <summary>
    ''' These values are set before Close. The closing handler then asks for confirmation, and
    ''' answering No keeps the window open with PONISTI still True and IMELISTMDB already restored.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        ZDekl.PONISTI = True
        ZDekl.IMELISTMDB = PrevImeListMdb
        Me.Close()
    End Sub

    ''' <summary>
    ''' DUGME True sends the close through the name check, the database check and the save in the
    ''' closing handler. If that handler cancels, for example on an empty name, the window stays
    ''' open with these flags already set.
    ''' </summary>
    Private Sub btnOK_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        ZDekl.KOPIJA = False
        ZDekl.PONISTI = False
        Me.Close()
    End Sub

    Private Sub txtMjesto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMjesto.TextChanged

    End Sub

    Private Sub txtNaziv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNaziv.TextChanged

    End Sub

    ''' <summary>
    ''' For the test company every key is marked handled. Otherwise Down sends Tab and Up sends
    ''' Shift+Tab, so the arrows move focus forward and back in tab order.
    ''' </summary>
    Private Sub txtNaziv_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNaziv.KeyDown

        If Trim(txtNaziv.Text) = "Probna firma" Then
            e.Handled = True
        Else
            If e.KeyCode = Keys.Down Then
                e.Handled = True
                SendKeys.Send("{Tab}")
            End If
            If e.KeyCode = Keys.Up Then
                e.Handled = True
                SendKeys.Send("+{Tab}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Most text boxes use this same arrow mapping. Down and Up are marked handled so the text box
    ''' does not also process them itself.
    ''' </summary>
    Private Sub txtMjesto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMjesto.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtNadlPorUp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNadlPorUp.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtNazivDjel_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNazivDjel.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtOpcina_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOpcina.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtPostBroj_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPostBroj.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtRegBr_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegBr.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtSifraDjel_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSifraDjel.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtZupanija_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZupanija.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtZiroRn_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZiroRn.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' On the last field, Down moves focus straight to OK instead of tabbing, while Up still goes
    ''' back.
    ''' </summary>
    Private Sub txtWww_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWww.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            btnOK.Focus()
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtAdresa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdresa.TextChanged

    End Sub

    Private Sub txtAdresa_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAdresa.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtDrzava_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDrzava.TextChanged

    End Sub

    Private Sub txtDrzava_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDrzava.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtFax_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFax.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtTel_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTel.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub txtMatbr_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMatbr.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtEmail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtBanka_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBanka.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtWww_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWww.TextChanged

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when attached to an event. Comma and
    ''' period are both turned into a period, so typing 25,5 stores "25.5" and Val later reads 25.5.
    ''' Any other non-numeric character except Backspace is dropped. The two KeyPress handlers below
    ''' apply the same rule to the other two rates.
    ''' </summary>
    Private Sub txtStopaPdv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And (e.KeyChar <> Chr(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtStopaPdv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub txtStopaPPdv_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And (e.KeyChar <> Chr(Keys.Back)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtStopaPPdv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtStopaPdvPolj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        ElseIf Not IsNumeric(e.KeyChar) And (e.KeyChar <> Chr(Keys.Back)) Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtStopaPdvPolj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPostBroj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPostBroj.TextChanged

    End Sub

End Class
