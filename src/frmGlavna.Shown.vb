' Runs the main form's one-time startup when it is first shown. It loads the users and the current
' user, then switches the labels and the Dekl.SQLdemo filter between demo and full mode. It then
' shows the modal starting dialog and runs the blocking checks: BlokirajMe for owned copies, and a
' rent-date window for rented ones. Last, it fills the version, title and language labels and
' translates the form. State is shared through ZDekl and module flags: POCETAKP gates the
' sequence, and ODBLOKIRANO stops frmBlokada from appearing twice.
Partial Public Class frmGlavna
    Inherits System.Windows.Forms.Form

  '#####################################################################################################################
  '#####################################################################################################################
  '#####################################################################################################################
  Public Sub BlokirajMe()
    ' The two TImeKrsnk values listed here skip every blocking check.
    If ZDekl.TImeKrsnk <> "Nordaza" And ZDekl.TImeKrsnk <> "Extol" Then
      If DeklVer.VRZ_BLOKADA = True Then
       Dim BlokDatum
       BlokDatum = DateValue(ZDekl.BlokDatum)
       ' DateDiff counts calendar days, so a block date five days ahead gives 5 + 1 = 6 remaining,
       ' which is under 10 and shows the dialog below; past dates are clamped to 0.
       ZDekl.PreostaliBrojDanaBlokada = DateDiff("d", Now(), BlokDatum) + 1
       If ZDekl.PreostaliBrojDanaBlokada < 0 Then ZDekl.PreostaliBrojDanaBlokada = 0
       Dim ckdbst
       ' Authent = 1 uses Windows integrated security, and any other value uses the stored SQL
       ' login and password.
       If ZDekl.Authent = 1 Then
         ckdbst = "Server=" + (ZDekl.ImeServera) + "; DataBase=" + ("KnjigZ") + ";Integrated Security=SSPI"
       Else
         ckdbst = "Server=" + (ZDekl.ImeServera) + "; DataBase=" + ("KnjigZ") + ";User Id=" + (ZDekl.LoginID) + ";" + "Password=" + (ZDekl.Password) + ";"
       End If
       Dim pOK
       pOK = False
       ' If the Girme table exists in KnjigZ, the remaining days are zeroed and the dialog is
       ' forced.
       If TablicaPostoji("Girme", "KnjigZ", ckdbst) = True Then pOK = True
       If ZDekl.GBROJDANA > 187 Then ZDekl.PreostaliBrojDanaBlokada = 0
       If pOK = True Then ZDekl.PreostaliBrojDanaBlokada = 0
       ' For rented copies, BlokKrsnk is aligned to the current name so a name mismatch alone
       ' never triggers the dialog.
       If ZDekl.IZNAJMLJEN = 1 Then If ZDekl.TImeKrsnk <> ZDekl.BlokKrsnk Then ZDekl.BlokKrsnk = ZDekl.TImeKrsnk
       If ZDekl.TImeKrsnk <> ZDekl.BlokKrsnk Or ZDekl.PreostaliBrojDanaBlokada < 10 Or pOK = True Then
           ' Once the dialog has been shown, later calls return here, so it appears at most once.
           If ZDekl.ODBLOKIRANO = True Then Exit Sub
           Dim bfrmBlokada As New frmBlokada
           bfrmBlokada.StartPosition = FormStartPosition.CenterScreen
           bfrmBlokada.ShowDialog()
           bfrmBlokada.Dispose()
           ZDekl.ODBLOKIRANO = True
           ' End stops the whole program at once when the dialog set PONISTI.
           If ZDekl.PONISTI = True Then End
       End If
      End If
    End If
  End Sub
  '#####################################################################################################################
  '#####################################################################################################################
  '#####################################################################################################################
  Private Sub frmGlavna_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    ' POCETAKP is cleared below, so this sequence runs only on the first Shown event.
    If POCETAKP = True Then
      TMODUL = 11
      DEMO = True 'Ulazna procedura **********************************************************
      DEMO = False 'Ulazna procedura **********************************************************
      UPOZDEMO = True
      TESTMODE = False 'Ulazna procedura **********************************************************
      If DEMO = True Then VRZ_BLOKADA = False
      lblKorisnik.Text = ""
      VRZ_WEBSERVIS = False
      If VRZ_WEBSERVIS = True Then
        If POCWS = True Then
          TBrojKrsnk = 0
          Dim bfrmWebServisInit As New frmWebServisInit
          bfrmWebServisInit.ShowDialog()
          bfrmWebServisInit.Dispose()
          bfrmWebServisInit.Close()
          POCWS = False
        End If
      Else
        TBrojKrsnk = 0
      End If
      lblKorisnik.Text = ""
      UzmiKorisnike()
      TBrojKrsnk = 0
      ' ProcitajInterxp is read only for WSERVER = 0.
      If WSERVER = 0 Then If TBrojKrsnk = 0 Then ProcitajInterxp()
      ProcitajKorisnika(TBrojKrsnk)
      lblKorisnik.Text = ""
      If ZDekl.TImeKrsnk <> "" Then lblKorisnik.Text = ZDekl.TImeKrsnk
      ' Val turns non-numeric text into 0. Every statement after Then on this line is conditional
      ' and turns off web-service access, including Authent = 1 for the later connection string.
      If Val(ZDekl.WebServisKrsnk) = 0 Then ZDekl.PREKO_WEB_SERVISA = False : ZDekl.NacinPristupaWS = 0 : ZDekl.Authent = 1 : ZDekl.LoginID = "" : ZDekl.Password = "" : POCWS = False
      If DEMO = True Then
        pnlKorisnik.Visible = False
        lblDemo.Visible = True
        lblVerzija.Visible = False
        ' Demo mode keeps a SQL condition limiting Idb to 10 or less, and full mode clears it.
        Dekl.SQLdemo = " And Idb<=10"
        TVERZIJA = 5
      Else
        pnlKorisnik.Visible = True
        lblDemo.Visible = False
        lblVerzija.Visible = True
        lblVerzija.Left = lblDemo.Left
        Dekl.SQLdemo = ""
      End If
      Dim bfrmPocetak As New frmPocetak
      bfrmPocetak.glForm = Me
      bfrmPocetak.StartPosition = FormStartPosition.CenterScreen
      bfrmPocetak.ShowDialog()
      bfrmPocetak.Dispose()
      ' The frmSrediViseProizv dialog is shown only when the database exists and BRPROIZPODOK is
      ' 2.
      If BazaPostoji(ZDekl.IMEMDB) = True Then
        If BRPROIZPODOK = 2 Then
          Dim bfrmSrediViseProizv As New frmSrediViseProizv
          bfrmSrediViseProizv.ShowDialog()
          bfrmSrediViseProizv.Dispose()
        End If
      End If
      POCETAKP = False

      If WSERVER = 0 Then
        If ZDekl.IZNAJMLJEN = 0 Then
          BlokirajMe()
          mnuPeriodIznajm.Visible = False
        Else
          ' Both the message and the marker assignment are conditional; the marker forces the rent
          ' dialog below.
          If ZDekl.GBROJDANA > 187 Then MsgBox("Isteklo vam je vreme ...") : ZDekl.RentDatum = "Nordaza"
          If ZDekl.RentDatum.ToString <> "Nordaza" Then
            ' An unparsable rent date is replaced by the marker, so DateValue below always gets a
            ' valid date.
            If IsDate(ZDekl.RentDatum) = False Then ZDekl.RentDatum = "Nordaza"
          End If
          If ZDekl.RentDatum.ToString = "Nordaza" Then
            Dim bfrmRentBlokada As New frmRentBlokada
            bfrmRentBlokada.ShowDialog()
            bfrmRentBlokada.Dispose()
          Else
            Dim BRdatum As Object = DateValue(ZDekl.RentDatum)
            Dim BlokDatum As Object = BRdatum.adddays(180)
            ' The window is 180 days from RentDatum; a date 175 days ago gives 5 + 1 = 6
            ' remaining, under 10, so the dialog opens.
            Dim PreostaliBrojDana As Object = DateDiff("d", Now(), BlokDatum) + 1
            If PreostaliBrojDana < 10 Or ZDekl.GKeyc = "dwr" Then
              Dim bfrmRentBlokada As New frmRentBlokada
              bfrmRentBlokada.ShowDialog()
              bfrmRentBlokada.Dispose()
            End If
          End If

          ' In rent demo the day limit is 34 and the rent dialog is always shown; otherwise the
          ' owned-copy check runs.
          If ZDekl.DEMORENT = True Then
            If ZDekl.GBROJDANA > 34 Then MsgBox("Isteklo vam je vreme ...") : ZDekl.RentDatum = "Nordaza"
            If ZDekl.RentDatum.ToString <> "Nordaza" Then
              Dim BRdatum As Object = DateValue(ZDekl.RentDatum)
              Dim BlokDatum As Object = BRdatum.adddays(30)
              Dim PreostaliBrojDana As Object = DateDiff("d", Now(), BlokDatum) + 1
            End If
            Dim bfrmRentBlokada As New frmRentBlokada
            bfrmRentBlokada.ShowDialog()
            bfrmRentBlokada.Dispose()
          Else
            BlokirajMe()
          End If

          mnuPeriodIznajm.Visible = True

        End If

      Else
        UkljuciOpcijeUVerziju()
        PodesiVerziju(Me)
        ZDekl.DemoTekst = ""
      End If

      If ZDekl.WSERVER = 1 Then ZDekl.trent = "Cloud" Else ZDekl.trent = ""

      ' Only TVERZIJA values 1, 4, 5 and 7 set the labels; any other value leaves them unchanged.
      If ZDekl.TVERZIJA = 1 Then lblVerzija.Text = "BASIC paket" : lblDemo.Text = "DEMO BASIC paket"
      If ZDekl.TVERZIJA = 4 Then lblVerzija.Text = "FULL paket" : lblDemo.Text = "DEMO FULL paket"
      If ZDekl.TVERZIJA = 5 Then lblVerzija.Text = "EXPERT paket" : lblDemo.Text = "DEMO EXPERT paket"
      If ZDekl.TVERZIJA = 7 Then
        lblVerzija.Text = PrevediRijec("A-RENT paket " + ZDekl.trent, HRV, ZDekl.JEZIK)
        lblDemo.Text = PrevediRijec("DEMO verzija A-RENT paket " + ZDekl.trent, HRV, ZDekl.JEZIK)
        ' The colon-joined statements all belong to Then; only the DemoTekst reset belongs to
        ' Else.
        If ZDekl.DEMORENT = True Then lblVerzija.Visible = False : lblDemo.Visible = True : lblDemo.Left = lblVerzija.Left : pnlKorisnik.Visible = False Else ZDekl.DemoTekst = ""
        If ZDekl.DEMO = True Then lblDemo.Text = "DEMO - verzija"
      End If

      Me.Text = "Proizvodnja: " + ZDekl.ime_firme + ZDekl.DemoTekst

      POCETAKP = False
      If ZDekl.SAMOPREGLEDAVANJE = True Then ZDekl.STATDOZV = 3
      ' JEZIK values 0 to 6 name the language; other values leave the label unchanged.
      Select Case ZDekl.JEZIK
        Case 0
          lblJezik.Text = "Croatian"
        Case 1
          lblJezik.Text = "English"
        Case 2
          lblJezik.Text = "German"
        Case 3
          lblJezik.Text = "Italian"
        Case 4
          lblJezik.Text = "Spanish"
        Case 5
          lblJezik.Text = "Slovenian"
        Case 6
          lblJezik.Text = "Albanian"
      End Select
      ' Translation runs last so it covers the label texts set above.
      Prevedi(Me, 0, ZDekl.JEZIK)
    End If

  End Sub

End Class
