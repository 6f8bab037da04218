Public Class frmArhive
    Dim IZLAZ
    Dim TekPath
    Dim TConnStr2
    Dim StrSQLP(3), ImenaTablica(3) As String
    Dim ws As New Proizvodnja.RensaVia.FenmeFen

    Private WithEvents DAcc As DataAccessLayer.DataAccess

    Dim ListaArhivaDV As DataView          'upotreba pogleda nad tablicom ListaArhiva
    Dim DnevneArhiveDV As DataView        'upotreba pogleda nad tablicom DnevneArhiveDV
    Dim ArhiveDV As DataView              'upotreba pogleda nad tablicom Arhiva

    Dim ListaArhivaCM As CurrencyManager
    Dim DnevneArhiveCM As CurrencyManager
    Dim ArhiveCM As CurrencyManager

    Dim TRBArh        'tekući redni broj složene arhive
    Dim ImeDana       'tekući naziv mjeseca u punom textualnom obliku

    Dim IDBDn          'tekući id dnevne arhive u ListaArhiva iz forme Liste Dnevnih Arhiva
    Dim TBrModula      'tekući broj modula
    Dim TNModul        'tekući naziv modula
    Dim TRBFirme       'tekući redni broj firme
    Dim TImeFirme      'tekući naziv firme
    Dim TImeBaze       'tekući naziv  baze

    Dim TRedBr         'tekući redni broj firme
    Dim sqlID, sqlFirma, sqlModul, sqlGodina, sqlArh

    Private Sub frmArhive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' IZLAZ records whether this form was opened from the main menu or from a module.
            If ZDekl.ArhiviranjeIzModula = False Then                'ako se radi o arhiviranju periodičnih podataka
                IZLAZ = True                                    'TRUE-Automatski vraća u glavni izbornik
            Else                                             'ako se radi o kopiranju,FALSE
                IZLAZ = False                                   'FALSE-Automatski vraća u "stari" izbornik TEK-PODVARIJANTAI
            End If
            TRBArh = 1
            sqlFirma = ""
            sqlModul = ""
            sqlGodina = ""
            sqlArh = " AND IDListArh=" & Str(Zdekl.IDARH)

            ' The arrays are filled from index 1 to 3 and index 0 is left unset. The count of 3
            ' passed to the loaders equals the filled entries.
            StrSQLP(1) = "SELECT * FROM ListaArhiva"
            ImenaTablica(1) = "ListaArhiva"
            StrSQLP(2) = "SELECT * FROM DnevneArhive"
            ImenaTablica(2) = "DnevneArhive"
            StrSQLP(3) = "SELECT * FROM Arhive"
            ImenaTablica(3) = "Arhive"
            If ZDekl.Authent = 1 Then                            ' Konekcija na lokalnu bazu preko WindowsNT autentikacije
                TConnStr2 = "Server=" + (ImeServera) + "; DataBase=" + (PrefiksBaza) + "Arhiva" + ";Integrated Security=SSPI"
            Else                                                 ' Konekcija na lokalnu bazu preko NIJE autentikacije

                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "Arhiva" + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            'TXT/XML dio u ostataku procedure
            If ZDekl.IZARHIVAXML = False Then
                If (ZDekl.PREKO_WEB_SERVISA = True) Then
                    Dim crdntls As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = crdntls
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' Merge adds to whatever dsArhive already holds. The tables are read later by
                    ' the names in ImenaTablica.
                    dsArhive.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, PrefiksBaza + "Arhiva", TConnStr2))
                Else
                    dsArhive.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, PrefiksBaza + "Arhiva", TConnStr2))
                End If
            End If

            If ZDekl.IZARHIVAXML = True Then
                dsArhive.ReadXml(IO.Path.Combine(TekPath, "Arhiva.XML"))
            End If

            ListaArhivaDV = New DataView                                                    'pogled nad tablicom ListaArhiva
            With (ListaArhivaDV)
                .Table = dsArhive.Tables("ListaArhiva")
                .Sort = "RbArh"
            End With
            ListaArhivaCM = Me.BindingContext(ListaArhivaDV)

            DnevneArhiveDV = New DataView                                                    'pogled nad tablicom DnevneArhive
            With (DnevneArhiveDV)
                .Table = dsArhive.Tables("DnevneArhive")
                .Sort = "Red_br"
                ' Only daily archives that belong to the current archive list entry are shown.
                .RowFilter = "IDListArh=" & Str(ZDekl.IDARH)     'naziv je uveden u slučaju kopiranja u postojeću arhivu gdje je u listu arhiva ubačen ručni unos
            End With
            DnevneArhiveCM = Me.BindingContext(DnevneArhiveDV)

            ArhiveDV = New DataView                                       'pogled nad tablicom Arhiva
            With (ArhiveDV)
                .Table = dsArhive.Tables("Arhive")
                ' The sort order is by date, then firm, then module.
                .Sort = "Datum, Firma,Modul"
            End With
            ArhiveCM = Me.BindingContext(ArhiveDV)

            C1TrueDBGrid1.SetDataBinding(ArhiveDV, "", True)

            If TipArhive = 1 Then
                lblNaziv.Text = ArhivaNaziv
                lblDirektorij.Text = ArhivaPath
                lblTip.Text = "Dnevna arhiva   " + DnArhNaziv + "   za datum   " + DnArhDatum
                ' A daily archive limits the grid to one IDDnArh. The archive list button is
                ' disabled because the list is fixed by that daily archive.
                sqlID = "IDDnArh=" & Str(Zdekl.IDDnArh)
                btnLista.Enabled = False
            Else
                Dim ZADIZ As Object

                ' A negative result means the current IDARH is not in ListaArhiva. In that case
                ' the ZDekl archive name and path stay as they were.
                ZADIZ = (Funkcije._findRowLike(ZDekl.IDARH, "ID", ListaArhivaCM))
                If (ZADIZ > -1) Then                  'ako će nešto vratiti
                    ListaArhivaCM.Position = ZADIZ
                    Dim rowvw As DataRowView
                    rowvw = ListaArhivaCM.Current

                    ZDekl.RBARH = rowvw("RbArh")
                    ZDekl.IDARH = rowvw("ID")
                    ZDekl.ArhivaPath = rowvw("Staza")
                    ZDekl.ArhivaNaziv = rowvw("Naziv")
                End If
                lblNaziv.Text = ArhivaNaziv
                lblDirektorij.Text = ArhivaPath
                lblTip.Text = "Čitava arhiva"
                ' "IDDnArh>-1" matches every daily archive. It exists so the filter always starts
                ' with a real condition that the " AND " fragments can follow.
                sqlID = "IDDnArh>-1"
            End If

            ' sqlID has no leading " AND " and the other four fragments all start with one, so
            ' sqlID must stay first and never be empty. The same five-part filter is rebuilt after
            ' every change, so keep all copies of this line in step.
            ArhiveDV.RowFilter = sqlID + sqlFirma + sqlModul + sqlGodina + sqlArh

            Dim IMEbaze = PrefiksBaza + "KnjigZ"
            ' The "Extol" installation reads firms from the EXT_KnjigZ database instead of KnjigZ.
            If TImeKrsnk <> "Extol" Then
                IMEbaze = PrefiksBaza + "KnjigZ"
            Else
                IMEbaze = PrefiksBaza + "EXT_KnjigZ"
            End If

            'PREUZIMANJE PODATAKA O FIRMAMA
            TRedBr = 1

            Dim StrSQLP2(1), ImenaTablica2(1) As String
            StrSQLP2(1) = "SELECT * FROM Firme"
            ImenaTablica2(1) = "Firme"
            Dim ConnStr7
            If ZDekl.Authent = 1 Then                            ' Konekcija na bazu preko WindowsNT autentikacije
                ConnStr7 = "Server=" + (ImeServera) + "; DataBase=" + (IMEbaze) + ";Integrated Security=SSPI"
            Else                                                 ' Konekcija na bazu preko NIJE autentikacije
                ConnStr7 = "Server=" + ImeServera + "; DataBase=" + IMEbaze + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            If (ZDekl.PREKO_WEB_SERVISA = True) Then
                Dim crdntls2 As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crdntls2
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Firms are loaded the same way as the archives: through the web service or
                ' locally, with a connection string built for this database.
                dsFirme.Merge(ws.XMLDataSet(1, StrSQLP2, ImenaTablica2, IMEbaze, ConnStr7))
            Else
                dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLP2, ImenaTablica2, IMEbaze, ConnStr7))
            End If

            Dim FirmeDV As New DataView
            With (FirmeDV)                                             'dataview firmi
                .Table = dsFirme.Tables("Firme")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rbr"
            End With
            Dim FirmeCM As CurrencyManager = Me.BindingContext(FirmeDV)  '"FirmeCM." - CurrencyManager firmi

            cmbFirma.Text = "Sve"
            ' "Sve" is the first item and means no firm filter.
            cmbFirma.Items.Add("Sve")
            Dim R As DataRowView
            For Each R In FirmeDV
                Dim rw = R.Row
                TRBFirme = rw("Rbr")
                TImeFirme = rw("Naziv")
                cmbFirma.Items.Add(TImeFirme)
            Next

            cmbModul.Text = "Sve"
            cmbModul.Items.Add("Sve")
            cmbModul.Items.Add("Zajednički podaci")
            cmbModul.Items.Add("Financijsko knjigovodstvo")
            cmbModul.Items.Add("Robno knjigovodstvo")
            cmbModul.Items.Add("Maloprodaja")
            cmbModul.Items.Add("Materijalno/proizvodnja")
            cmbModul.Items.Add("Obračun plaća")
            cmbModul.Items.Add("Obračun drugih prihoda")
            cmbModul.Items.Add("Obračun osnovnih sredstava")
            cmbModul.Items.Add("Obrtničko knjigovodstvo")
            cmbModul.Items.Add("Ugostiteljstvo")

            lblGodina.Text = "Sve"


            'PUNJENJE PODATAKA O FIRMAMA IZ PRETHODNE VARIJANTE RADA
            If ZDekl.ArhiviranjeIzModula = True Then

                Dim TextFill
                Dim Modul

                TextFill = ""

                Modul = ZDekl.TMODUL

                ' TMODUL numbers are not the BrModula numbers used in
                ' cmbModul_SelectedIndexChanged_1. For example, TMODUL 5 gives "Robno
                ' knjigovodstvo", which maps to BrModula 2. Codes 4 and 11 share one text.
                Select Case Modul
                    Case 1
                        TextFill = "Financijsko knjigovodstvo"
                    Case 5
                        TextFill = "Robno knjigovodstvo"
                    Case 6
                        TextFill = "Maloprodaja"
                    Case 4, 11
                        TextFill = "Materijalno/proizvodnja"
                    Case 3
                        TextFill = "Obračun plaća"
                    Case 12
                        TextFill = "Obračun drugih prihoda"
                    Case 13
                        TextFill = "Obračun osnovnih sredstava"
                    Case 14
                        TextFill = "Obrtničko knjigovodstvo"
                    Case 15
                        TextFill = "Kontrolnik o spoljnotrgovinskim poslovima"
                    Case 17
                        TextFill = "Blagajničko poslovanje"
                    Case 18
                        TextFill = "Putni nalozi"
                    Case 19
                        TextFill = "Obračun kamata"
                    Case 9
                        TextFill = "Ugostiteljstvo"
                End Select

                cmbFirma.Text = ZDekl.ime_firme
                cmbModul.Text = TextFill
                lblGodina.Text = ZDekl.GODINA

                ' Modules 3 and 12 are never filtered by year.
                If ZDekl.TMODUL = 3 Or ZDekl.TMODUL = 12 Then     'ovo je jedini slučaj gdje se ne radi arhiviranje po godinama
                    sqlGodina = ""
                Else
                    ' Rows with Godina 0 are always kept next to the chosen year. For example,
                    ' GODINA 7 gives " AND Godina In (0,7)".
                    sqlGodina = " AND Godina In (0," & Trim(ZDekl.GODINA) & ")"
                End If

                ' 5000 means the whole period. It is checked after the module test, so it clears
                ' the year filter for every module.
                If ZDekl.GODINA = 5000 Then             'ako je 5000 arhivira čitavo razdoblje bez obzira na godinu
                    sqlGodina = ""
                End If
                ArhiveDV.RowFilter = sqlID + sqlFirma + sqlModul + sqlGodina + sqlArh  'sa svim povratnim podacima

                ' In this archive version the firm, year and archive list stay fixed to the values
                ' passed in from the module.
                If ZDekl.VERZIJAARH = 1 Then
                    btnGodina.Enabled = False
                    cmbFirma.Enabled = False
                    btnLista.Enabled = False
                End If

            End If

            Call SrediDugmadImages(Me)
            Call Prevedi(Me, 0, JEZIK)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Typing is blocked so the text is always one of the list items. The filter handlers depend on
    ''' exact item texts.
    ''' </summary>
    Private Sub cmbFirma_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbFirma.KeyPress
        e.Handled = True
    End Sub

    Private Sub cmbFirma_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFirma.SelectedIndexChanged
        Dim Poz As Integer
        Dim NFirme
        Poz = cmbFirma.SelectedIndex
        NFirme = cmbFirma.SelectedItem
        If NFirme.ToString <> "Sve" Then
            ' Doubling apostrophes keeps a company name like O'Brien from breaking the quoted
            ' DataView filter expression.
            sqlFirma = " AND Firma='" & Trim(NFirme.ToString).Replace("'", "''") & "'"
        Else
            sqlFirma = ""
        End If
        ArhiveDV.RowFilter = sqlID + sqlFirma + sqlModul + sqlGodina + sqlArh
    End Sub
    Private Sub cmbModul_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub cmbModul_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbModul.KeyPress
        e.Handled = True
    End Sub
    Private Sub cmbModul_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbModul.SelectedIndexChanged
        Dim Poz As Integer
        Dim BModula, NModule
        Poz = cmbModul.SelectedIndex
        NModule = cmbModul.SelectedItem
        BModula = -1
        ' These texts must match the cmbModul items exactly. Any text with no case leaves BModula
        ' at -1, which means no module filter.
        Select Case NModule.ToString
            Case "Sve"
                BModula = -1
            Case "Zajednički podaci"
                BModula = 0
            Case "Financijsko knjigovodstvo"
                BModula = 1
            Case "Robno knjigovodstvo"
                BModula = 2
            Case "Maloprodaja"
                BModula = 3
            Case "Materijalno/proizvodnja"
                BModula = 4
            Case "Obračun plaća"
                BModula = 5
            Case "Obračun drugih prihoda"
                BModula = 6
            Case "Obračun osnovnih sredstava"
                BModula = 7
            Case "Obrtničko knjigovodstvo"
                BModula = 8
            Case "Ugostiteljstvo"
                BModula = 12
        End Select


        If BModula > -1 Then
            sqlModul = " AND BrModula=" & Trim(BModula.ToString)
        Else
            sqlModul = ""
        End If
        ArhiveDV.RowFilter = sqlID + sqlFirma + sqlModul + sqlGodina + sqlArh
    End Sub
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click

        If ZDekl.ArhiviranjeIzModula = False Then
            ' Leaving archiving from the main menu ends the whole application with End. Only a
            ' call from a module reaches Me.Close.
            If MessageBox.Show("Napuštate arhiviranje?" & vbCr & "Jeste li sigurni?", "Arhiviranje - izlaz", MessageBoxButtons.YesNo) = DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            Else
                End
            End If
        End If

        Me.Close()

    End Sub

    Private Sub btnRestauriraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestauriraj.Click
        If DEMO = True Then
            MsgBox(prc("U DEMO verziji nema restauriranja arhive."))
        Else
            Dim Odb As frmRestauriram
            Dim rowvw As DataRowView
            ' The restore works on the row under the grid cursor. ArhiveCM tracks ArhiveDV, which
            ' is bound to the grid.
            If ArhiveCM.Position < 0 Then
                Exit Sub
            End If
            rowvw = ArhiveCM.Current

            ZDekl.ArhiveFirma = rowvw("Firma")          'iz formularne varijable u deklaraciju
            ZDekl.ArhiveDatum = rowvw("Datum")          'iz formularne varijable u deklaraciju
            ZDekl.ArhiveModul = rowvw("Modul")          'iz formularne varijable u deklaraciju
            ZDekl.ArhiveStaza = rowvw("Staza")          'iz formularne varijable u deklaraciju
            ZDekl.ArhiveFajl = rowvw("imeFajla")          'iz formularne varijable u deklaraciju
            ZDekl.ArhiveGodina = rowvw("Godina")          'iz formularne varijable u deklaraciju
            ' These ZDekl fields are set before frmRestauriram is shown. That way the dialog sees
            ' the row chosen here.
            ZDekl.TipRestauriranja = 2

            Odb = New frmRestauriram
            Odb.ShowDialog()
            Odb.Dispose()

            ' PONISTI False means the dialog was not cancelled.
            If ZDekl.PONISTI = False Then
                MsgBox(prc("Podaci iz arhive uspješno restaurirani."), MsgBoxStyle.Information, "Restauracija - završetak")
            End If
        End If
    End Sub
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub btnGodina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGodina.Click
        If lblGodina.Text <> "Sve" Then
            ' A chosen year is passed to the dialog as its preset. "Sve" is never passed.
            Dekl.PreslGodina = lblGodina.Text
        End If

        Dim Odb = New frmGodina
        Odb.ShowDialog()
        Odb.Dispose()

        If ZDekl.PONISTI = False Then
            lblGodina.Text = Dekl.PreslGodina
        End If

        ' PONISTI 5 resets the year filter to all years.
        If ZDekl.PONISTI = 5 Then
            lblGodina.Text = "Sve"
        End If

        If lblGodina.Text <> "Sve" Then
            sqlGodina = " AND Godina In (0," & Trim(lblGodina.Text) & ")"
        Else
            sqlGodina = ""
        End If

        ArhiveDV.RowFilter = sqlID + sqlFirma + sqlModul + sqlGodina + sqlArh
    End Sub

    Private Sub btnLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLista.Click
        Dim OdbListaArhiva = New frmListaArhiva
        OdbListaArhiva.ShowDialog()
        OdbListaArhiva.Dispose()
        ' If no archive was chosen, the labels keep their current values.
        If Not IsDBNull(Zdekl.ArhivaNaziv) Then
            lblNaziv.Text = ArhivaNaziv
        End If
        If Not IsDBNull(Zdekl.ArhivaPath) Then
            lblDirektorij.Text = ArhivaPath
        End If

        ' The grid filter follows the archive chosen in the list dialog through IDARH.
        sqlArh = " AND IDListArh=" & Str(Zdekl.IDARH)
        DnevneArhiveDV = New DataView                                                    'pogled nad tablicom DnevneArhive
        DnevneArhiveDV.Table = dsArhive.Tables("DnevneArhive")
        DnevneArhiveDV.Sort = "Red_br"
        DnevneArhiveDV.RowFilter = "IDListArh=" & Str(Zdekl.IDARH)     'naziv je uveden u slučaju kopiranja u postojeću arhivu gdje je u listu arhiva ubačen ručni unos
        DnevneArhiveCM = Me.BindingContext(DnevneArhiveDV)
        ArhiveDV.RowFilter = sqlID + sqlFirma + sqlModul + sqlGodina + sqlArh

    End Sub

    Private Sub btnNatrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNatrag.Click
        Close()

    End Sub

    Private Sub grpArhive_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpArhive.Enter

    End Sub
End Class
