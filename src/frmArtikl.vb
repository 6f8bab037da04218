Partial Public Class frmArtikl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load reads the ListTbr table into dsArtikl, either through the web service or on this
    ''' computer, and binds a DataView and CurrencyManager to it. It then fills the controls from
    ''' the shared Dekl and ZDekl values: one set of defaults for a new item and the stored values
    ''' for an existing one. Last, it adjusts the layout by the version flags. An exception skips
    ''' every step after the failing one and is only shown in a message box, so the form still
    ''' opens.
    ''' </summary>
    Private Sub frmArtikl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' StrSQLP and ImenaTablica are parallel arrays used from index 1, and the count
            ' argument 1 passed below matches them. The result of query 1 is stored under the
            ' table name in slot 1, and the DataView later finds it by that name.
            StrSQLP(1) = "SELECT * FROM ListTbr"
            ImenaTablica(1) = "ListTbr"

            'Lokalni ili Authent
            If ZDekl.Authent = 1 Then
                ' Authent = 1 selects Windows integrated security. Any other value builds a SQL
                ' login with the user name and password written into the string. Both the local
                ' and the web-service path receive the same string.
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If

            'deklaracija objekta
            DAcc = New DataAccessLayer.DataAccess
            ' In the web-service branch the connection string itself is sent to the service, which
            ' opens the database with it. The credentials here only authenticate the HTTP call.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                'Ovo je:preko web servisa
                Dim myCreds As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' PreAuthenticate sends the credentials with the first request instead of waiting
                ' for an authentication challenge.
                ws.PreAuthenticate = True
                ws.Credentials = myCreds
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' Merge adds the returned ListTbr table to dsArtikl without replacing the dataset
                ' object, so anything already bound to dsArtikl stays attached.
                dsArtikl.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr3))
            Else
                '.....................................
                'Ovo je: sa ovog racunala
                dsArtikl.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr3))
                '.....................................
            End If

            'odredi strukturu za DV koji su vezani
            ListTbrDV = New DataView
            ' The CurrencyManager comes from the form's BindingContext for this exact view, so
            ' every control bound to the same view shares one current position.
            With ListTbrDV
                .Table = dsArtikl.Tables("ListTbr")
            End With
            'odredi CM koji se odnose na ove DV
            ListTbrCM = CType(Me.BindingContext(ListTbrDV), CurrencyManager)

            ' The list order matches the codes 1 to 4 that TOblikKaroserije is mapped to further
            ' down.
            cmbOblikKaroserije.Items.Add("Zatvorena-putnička")
            cmbOblikKaroserije.Items.Add("Otvorena-teretna")
            cmbOblikKaroserije.Items.Add("Terenska")
            cmbOblikKaroserije.Items.Add("Bus")

            ' NOVI = False means an existing item is being edited, so its values are copied from
            ' the preslXxx fields into the boxes.
            If Dekl.NOVI = False Then

                txtSifra.Text = Dekl.preslSifra
                txtNaziv.Text = Dekl.preslNaziv
                ' The DBNull guard skips the assignment, so the box keeps its designer text
                ' instead of receiving a database null.
                If Not IsDBNull(Dekl.preslArtikl) Then
                    txtArtikl.Text = Dekl.preslArtikl
                End If
                If Not IsDBNull(Dekl.preslSpec) Then
                    txtSpec.Text = Dekl.preslSpec
                End If
                txtJed_mj.Text = Dekl.preslJed_mj
                txtBarKod.Text = Dekl.preslBarKod
                txtPC.Text = Dekl.preslPC
                txtMPC.Text = Dekl.preslMPC
                txtPCVal.Text = Dekl.preslPCVal
                txtProizvodac.Text = Dekl.preslProizvodac
                txtMjera.Text = Dekl.preslMjera
                txtPCsaPDV.Text = Dekl.preslPCsaPDV

                '28.01.2010.
                If IsDBNull(Dekl.preslStopaPDV) Then
                    'ako se poveca neka stopa PDV i porezi, treba iskljuciti
                    'opciju "Prosirenje veceg broja kombinacija poreza na 5 tarifu" da bi se
                    'ovo obavilo pravilno
                    Dekl.preslStopaPDV = ZDekl.StopaPDV
                End If
                ' When the rate was DBNull, the global ZDekl.StopaPDV is written back into
                ' Dekl.preslStopaPDV, so later readers of that shared field also see the default.
                txtStopaPDV.Text = Dekl.preslStopaPDV

                'Stopa PPOTR
                If IsDBNull(ZDekl.preslStopaPPotr) Then
                    ' A missing PPOTR rate is stored back as 0, both for this box and for any
                    ' later reader of the shared value.
                    ZDekl.preslStopaPPotr = 0
                End If
                txtStopaPPotr.Text = ZDekl.preslStopaPPotr
                txtMinKol.Text = Dekl.preslMinKol
                ComboBox1.Text = (Dekl.preslTipPoreza)
                '28.01.2010.
                If Not IsDBNull(Dekl.PreslTbr) Then
                    txtTbr.Text = Dekl.PreslTbr
                End If


                ' A grey code box marks the item as existing. The & in "Po&ništi" makes Alt+N the
                ' shortcut.
                txtSifra.BackColor = Color.Gainsboro
                btnOdustani.Text = "Po&ništi"

                ' Only 0 means a service; every other value, including unexpected ones, shows
                ' "Roba".
                If ZDekl.preslRobUsl = 0 Then
                    cmbRobUsl.Text = "Usluga"
                Else
                    cmbRobUsl.Text = "Roba"
                End If

                txtGrupa.Text = Dekl.PreslSifraGrupe

                'Pomocne veliko glupo pravilo CO2 + Model ; Marka + Naziv ; Tip,Marka,Model+Naziv ; Sifra+Naziv_Ostalo ; Naziv_Ostalo+Marka

                'PREUZIMANJE SIFRE NA MJESTO PAZI  ZDekl.TModel, ZDekl.Tboja -  je tekuca sifra  

                'preuzimanje marke
                txtMarka.Text = ZDekl.TMarka

                'preuzimanje tipa_auta
                txtTipAuta.Text = ZDekl.TTipAuta

                'preuzimanje modela
                txtModel.Text = ZDekl.TModel

                'preuzimanje boje
                txtBoja.Text = ZDekl.TBoja

                'preuzimanje broja sasije
                txtBrojSasije.Text = ZDekl.TBrojSasije

                'preuzimanje oblika_karoserije
                If ZDekl.TOblikKaroserije = 1 Then
                    ' Each code 1 to 4 selects its matching list item. Any other code leaves the
                    ' combo text empty.
                    cmbOblikKaroserije.Text = "Zatvorena-putnička"
                End If
                If ZDekl.TOblikKaroserije = 2 Then
                    cmbOblikKaroserije.Text = "Otvorena-teretna"
                End If
                If ZDekl.TOblikKaroserije = 3 Then
                    cmbOblikKaroserije.Text = "Terenska"
                End If
                If ZDekl.TOblikKaroserije = 4 Then
                    cmbOblikKaroserije.Text = "Bus"
                End If

                ' Only the value 1 checks the box. Nothing here unchecks it, so otherwise it keeps
                ' its designer state.
                If ZDekl.preslOpMarza = 1 Then
                    chkOpMarza.Checked = True
                End If

                'preuzimanje drzave
                txtDrzava.Text = ZDekl.preslDrzava

                'preuzimanje broja vrata
                txtBrojVrata.Text = ZDekl.TBrojVrata

                'preuzimanje godine proizvodnje
                txtGodinaProizvodnje.Text = ZDekl.TGodinaProizvodnje

                'preuzimanje broja mjesta za sjedenje
                txtMjestaZaSjedenje.Text = ZDekl.TMjestaZaSjedenje

                'preuzimanje mase
                txtMasa.Text = ZDekl.TMasa

                'preuzimanje snage
                txtSnaga.Text = ZDekl.TSnaga

                'preuzimanje obujam
                txtObujam.Text = ZDekl.TObujam

                'preuzimanje datum registracije
                If IsDate(ZDekl.TDatumReg) Then
                    ' A DateTimePicker cannot hold an empty date. When the stored value is not a
                    ' date, a custom format of a single space makes the picker show blank instead
                    ' of today.
                    txtDatumReg.Text = ZDekl.TDatumReg
                Else
                    txtDatumReg.CustomFormat = " "
                    txtDatumReg.Format = DateTimePickerFormat.Custom
                End If


                'preuzimanje reg. broja
                txtRegistBroj.Text = ZDekl.TRegistBroj

                'preuzimanje ucd broja
                txtUCDbroj.Text = ZDekl.TUCDbroj

                'preuzimanje datum ucd
                If IsDate(ZDekl.TDatumUCD) Then
                    txtDatumUCD.Text = ZDekl.TDatumUCD
                Else
                    txtDatumUCD.CustomFormat = " "
                    txtDatumUCD.Format = DateTimePickerFormat.Custom
                End If

                'PREUZIMANJE NAPOMENE
                txtNapomena2.Text = ZDekl.preslNapomena2

                txtNapomena1.Text = ZDekl.preslNapomena1

                ' A DBNull excise rate becomes an empty string, so the text box shows nothing.
                If IsDBNull(ZDekl.preslStopaTros) Then
                    ZDekl.preslStopaTros = ""
                End If

                txtStopaTrosarine.Text = ZDekl.preslStopaTros
                txtGramaza.Text = ZDekl.PreslGramaza   'obavezno
                txtMPCVal.Text = ZDekl.PreslMPCVal

                txtCO2.Text = ZDekl.TCO2  'obavezno


                ' For each of the five excise slots, a type of 1 keeps label lblPn visible and
                ' shows the rate TStopaTrosN. Any other type hides the label and shows the amount
                ' preslONENn.
                If ZDekl.tTipTros1 <> 1 Then
                    lblP1.Visible = False
                End If
                If ZDekl.tTipTros2 <> 1 Then
                    lblP2.Visible = False
                End If
                If ZDekl.tTipTros3 <> 1 Then
                    lblP3.Visible = False
                End If
                If ZDekl.tTipTros4 <> 1 Then
                    lblP4.Visible = False
                End If
                If ZDekl.tTipTros5 <> 1 Then
                    lblP5.Visible = False
                End If

                ' "fixed" formatting gives two decimals. For example, tTipTros1 = 0 and preslONEN1
                ' = 12.5 show 12.50 (with the culture's decimal separator), while tTipTros1 = 1
                ' shows TStopaTros1 unformatted.
                If ZDekl.tTipTros1 <> 1 Then
                    TextBox1.Text = Format(ZDekl.preslONEN1, "fixed")
                Else
                    TextBox1.Text = ZDekl.TStopaTros1
                End If

                If ZDekl.tTipTros2 <> 1 Then
                    TextBox2.Text = Format(ZDekl.preslONEN2, "fixed")
                Else
                    TextBox2.Text = ZDekl.TStopaTros2
                End If

                If ZDekl.tTipTros3 <> 1 Then
                    TextBox3.Text = Format(ZDekl.preslONEN3, "fixed")
                Else
                    TextBox3.Text = ZDekl.TStopaTros3
                End If

                If ZDekl.tTipTros4 <> 1 Then
                    TextBox4.Text = Format(ZDekl.preslONEN4, "fixed")
                Else
                    TextBox4.Text = ZDekl.TStopaTros4
                End If

                If ZDekl.tTipTros5 <> 1 Then
                    TextBox5.Text = Format(ZDekl.preslONEN5, "fixed")
                Else
                    TextBox5.Text = ZDekl.TStopaTros5
                End If

                ' The total is formatted the same way as the individual amounts.
                txtONEN.Text = Format(ZDekl.preslUkONEN, "fixed")

            Else

                ' For a new item the next code is proposed as the previous one plus 1; for
                ' example, "1041" becomes 1042. A non-numeric previous code leaves the box blank.
                If IsNumeric(Dekl.preslSifra) Then
                    txtSifra.Text = Dekl.preslSifra + 1
                End If
                txtMjera.Text = "1"  '07.02.07.
                txtJed_mj.Text = "kom"
                btnOdustani.Text = "Od&ustani"
                Dekl.preslTipPoreza = "0"
                cmbRobUsl.Text = "Roba"
                ' These shared flags stay set after the form closes, so every excise slot of a new
                ' item is treated as a rate.
                ZDekl.tTipTros1 = 1
                ZDekl.tTipTros2 = 1
                ZDekl.tTipTros3 = 1
                ZDekl.tTipTros4 = 1
                ZDekl.tTipTros5 = 1


                ' A new item starts with both date pickers blank, using the same single-space
                ' format trick as above.
                txtDatumReg.CustomFormat = " "
                txtDatumReg.Format = DateTimePickerFormat.Custom
                txtDatumUCD.CustomFormat = " "
                txtDatumUCD.Format = DateTimePickerFormat.Custom
            End If
            ' DODAJ is checked after the NOVI branch, so it overrides that branch's code.
            ' preslSifra is shown unchanged (not plus 1) and the code box is greyed.
            If Dekl.DODAJ = True Then
                txtSifra.Text = Dekl.preslSifra
                txtMjera.Text = "1"
                txtJed_mj.Text = "kom"
                btnOdustani.Text = "Od&ustani"
                Dekl.preslTipPoreza = "0"
                cmbRobUsl.Text = "Roba"
                txtSifra.BackColor = Color.Gainsboro
            End If

            If ZDekl.PRIKAZUJ_NORMATIV = False Then
                btnNormativ.Enabled = False
            End If

            ' The items are added after ComboBox1.Text may already have been set to the raw code.
            ' Codes "0", "1" and "3" replace that text with the matching item; any other code
            ' leaves the raw text as it was.
            ComboBox1.Items.Add("Po stopi 1")
            ComboBox1.Items.Add("Po stopi 2")
            ComboBox1.Items.Add("Oslobođeno poreza")

            cmbRobUsl.Items.Add("Roba")
            cmbRobUsl.Items.Add("Usluga")

            If Dekl.preslTipPoreza = "0" Then
                ComboBox1.Text = ("Po stopi 1")
            End If
            If Dekl.preslTipPoreza = "1" Then
                ComboBox1.Text = ("Po stopi 2")
            End If
            If Dekl.preslTipPoreza = "3" Then
                ComboBox1.Text = ("Oslobođeno poreza")
            End If

            ' As with the other checkboxes, only 1 checks it.
            If ZDekl.preslAmbalaza = 1 Then
                chkAmbalaza.Checked = True
            End If

            'Formatiranje
            txtPC.Text = Format(txtPC.Text, "Fixed")
            txtMPC.Text = Format(txtMPC.Text, "Fixed")
            txtPCVal.Text = Format(txtPCVal.Text, "Fixed")
            txtPCsaPDV.Text = Format(txtPCsaPDV.Text, "Fixed")

            If Trim(txtPC.Text) = "" Then
                txtPC.Text = "0.00"
            End If
            If Trim(txtMPC.Text) = "" Then
                txtMPC.Text = "0.00"
            End If
            If Trim(txtPCVal.Text) = "" Then
                txtPCVal.Text = "0.00"
            End If
            If Trim(txtPCsaPDV.Text) = "" Then
                txtPCsaPDV.Text = "0.00"
            End If
            If Trim(txtMinKol.Text) = "" Then
                txtMinKol.Text = "0"
            End If
            ' Panel1 is reset to a fixed base before PodesiVerzijuUProzoru moves it up, so the
            ' shift is always applied from 152.
            Panel1.Top = 152

            PodesiVerzijuUProzoru()

            If ZDekl.DozvoliRobUsl = False Then
                cmbRobUsl.Enabled = False
            End If

            'Postavi ikonice na dugmad
            SrediDugmadImages(Me)
            ' When ARTIKLENABLED is False, both OK and cancel are disabled, so the form can only
            ' be left through its window controls.
            If ZDekl.ARTIKLENABLED = False Then
                btnOK.Enabled = False
                btnOdustani.Enabled = False
            End If

            ' For UGOSTITELJ "1" the VAT box is narrowed and moved left to make room for the PPOTR
            ' label and box.
            If Dekl.UGOSTITELJ = "1" Then
                txtStopaPDV.Left = 323
                txtStopaPDV.Width = 44
                lblStopaPPotr.Visible = True
                txtStopaPPotr.Visible = True

            Else
                txtStopaPDV.Left = 359
                txtStopaPDV.Width = 124
            End If

            ' Weight and foreign-currency retail price are shown only in the ZLATAR version. The
            ' AUTOSERVIS check runs afterwards and brings back the weight fields only.
            If VRZ_ZLATAR = False Then

                lblGramaza.Visible = False
                txtGramaza.Visible = False
                lblMPCVal.Visible = False
                txtMPCVal.Visible = False

            End If

            If VRZ_AUTOSERVIS = True Then
                lblGramaza.Visible = True
                txtGramaza.Visible = True
            End If

            'Ucitaj slike na dugmad u transparentnom modu
            Dim bitSnimka As Bitmap
            ' MakeTransparent() with no argument makes the colour of the image's bottom-left pixel
            ' transparent, changing the button bitmap in place.
            bitSnimka = btnOK.Image
            bitSnimka.MakeTransparent()
            bitSnimka = btnOdustani.Image
            bitSnimka.MakeTransparent()

            ' POC is reset only when every earlier step succeeded, because an exception jumps
            ' straight to the Catch.
            POC = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Hides rows according to the version flags, moving Panel1 up and shrinking the form by 26
    ''' pixels per hidden row. With both column flags False: Panel1 goes from 152 to 100 and the
    ''' height drops by 52. With only the Spec column, Spec moves up into the Artikl row. With both
    ''' flags True, nothing moves.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        '********************************************************************
        'Prilagodba polja ovisno o verziji programa
        '********************************************************************

        If VRZ_KOLONAARTIKL = True And VRZ_KOLONASPEC = False Then
            Label4.Visible = False
            txtSpec.Visible = False
            Panel1.Top = Panel1.Top - 26
            Me.Height = Me.Height - 26
        End If
        If VRZ_KOLONAARTIKL = False And VRZ_KOLONASPEC = True Then
            Label4.Top = Label4.Top - 26
            txtSpec.Top = txtSpec.Top - 26
            Label2.Visible = False
            txtArtikl.Visible = False
            Panel1.Top = Panel1.Top - 26
            Me.Height = Me.Height - 26
        End If

        If VRZ_KOLONAARTIKL = False And VRZ_KOLONASPEC = False Then
            Label4.Visible = False
            txtSpec.Visible = False
            Label2.Visible = False
            txtArtikl.Visible = False
            'poziciono
            Panel1.Top = Panel1.Top - 26 - 26
            Me.Height = Me.Height - 26 - 26
        End If
        ' These flags only hide or disable controls and leave positions unchanged.
        If VRZ_BROJKOMUJMJ = False Then
            Label3.Visible = False
            txtMjera.Visible = False
        End If
        If VRZ_TIPARTROBUSL = False Then
            cmbRobUsl.Visible = False
            Label17.Visible = False
        End If
        If VRZ_NORMATIV = False Then
            btnNormativ.Visible = False
        End If
        If VRZ_BARKOD = False Then
            txtBarKod.Enabled = False
            Label11.ForeColor = Color.Gray
        End If

        ' The AUTOSERVIS layout keeps the form wide with the buttons on the right. Otherwise the
        ' form is narrowed to 506 and centred horizontally on the primary screen; for example, a
        ' 1920 wide screen gives Left = 707.
        If ZDekl.VRZ_AUTOSERVIS = True Then
            btnOdustani.Left = 727
            btnOK.Left = 836
        Else
            btnOdustani.Left = 379
            btnOK.Left = 271
            Me.Width = 506
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        End If

    End Sub

    ''' <summary>
    ''' A name is required. The code and name are copied into both the ZDekl norm fields and the
    ''' shared Dekl fields, and JePROIZVOD is cleared, before fmTipArtikla opens modally and reads
    ''' them.
    ''' </summary>
    Private Sub btnNormativ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNormativ.Click
        If Trim(txtNaziv.Text) = "" Then
            MsgBox("Niste upisali naziv.", MsgBoxStyle.OkOnly)
            txtNaziv.Focus()
        Else
            ZDekl.preslSifraNorm = txtSifra.Text
            ZDekl.preslNazivNorm = txtNaziv.Text
            Dekl.preslSifra = ZDekl.preslSifraNorm
            Dekl.preslNaziv = ZDekl.preslNazivNorm
            Dekl.JePROIZVOD = False
            Dim frmTip As New fmTipArtikla
            frmTip.ShowDialog()
            frmTip.Dispose()
            ' After the dialog the code box is greyed, marking the code as already in use.
            txtSifra.BackColor = Color.Gainsboro
        End If
    End Sub

    ''' <summary>
    ''' KONTR = False and ZDekl.PONISTI = True let the code that opened this form detect that the
    ''' user cancelled.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        KONTR = False
        ZDekl.PONISTI = True
        Close()
    End Sub

End Class
