Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Proizvodnja.RensaVia
Imports System.Net
Imports System.Windows.Forms

''' <summary>
''' Licence-period gate for the current module: shows how many rental days are left and checks an
''' entered code built from today's date, the user serial and a disk-derived ID. On success it
''' stores the new period in the IntData table of the AdInitZ database. Closing it without
''' confirmation ends the whole application.
''' </summary>
Public Class frmRentBlokada
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Local data-access object, created in Load. Used instead of the web service when
    ''' PREKO_WEB_SERVISA is False.
    ''' </summary>
    Public WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Web-service proxy shared by SpremiBlokPodatke and UpisiKeyc for reading IntData. Its URL and
    ''' credentials are set again on every read.
    ''' </summary>
    Dim ws As New FenmeFen
    ''' <summary>
    ''' Last computed code number, as a Long. It is written by btnNastavi_Click and Spusti, and each
    ''' of them recomputes it before use.
    ''' </summary>
    Dim UkBroj As Long
    ''' <summary>
    ''' Confirmation flag read by FormClosing. Only True lets the form close without ending the
    ''' program. It starts as Nothing, which compares equal to False.
    ''' </summary>
    Dim DUGME
    ''' <summary>
    ''' RentDatum as it was when the form loaded. The code buttons use it to tell a first-time start
    ''' (the "Nordaza" text) from an existing period.
    ''' </summary>
    Dim PocRentDatum
    Dim PRODUZUJEM = 0
    ''' <summary>
    ''' Raw hard-disk serial read in Load.
    ''' </summary>
    Dim SB
    ''' <summary>
    ''' First five characters of SB, converted and trimmed. They are shown as the ID number, feed
    ''' into the code and are stored in Accent.
    ''' </summary>
    Dim tSB
    ''' <summary>
    ''' Runs on every close, including Me.Close from the buttons. When DUGME is not True, End stops
    ''' the whole process rather than returning to the caller.
    ''' </summary>
    Private Sub frmRentBlokada_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ako se forma zatvara bez potvrde, izlazi se iz programa
        If DUGME = False Then
            End
        End If
    End Sub
    ''' <summary>
    ''' Fills the labels, turns TMODUL into a module title, then works out the days left from
    ''' RentDatum. The layout depends on DEMORENT and on whether a date exists. When no days remain,
    ''' Keyc is marked through UpisiKeyc.
    ''' </summary>
    Private Sub RentBlokada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DAcc = New DataAccessLayer.DataAccess

        lblIme.Text = TImeKrsnk
        lblMesto.Text = TGradKrsnk
        lblSerBroj.Text = TSerBrojKrsnk
        lblDatum.Text = Now.ToShortDateString()
        ' Captured before the non-date check below, so it keeps the raw stored value. If that
        ' value is neither a date nor "Nordaza", btnNastavi_Click treats the start as not
        ' first-time.
        PocRentDatum = RentDatum

        '
        'stvaranje IDBroja
        '
        SB = SerijskiBrojHardDiska()
        ' Left takes at most five characters and returns a shorter string if the serial is
        ' shorter.
        tSB = Microsoft.VisualBasic.Left(SB, 5)
        tSB = Microsoft.VisualBasic.Trim(PretvoriSerijskiBrojUBroj(tSB))
        lblIDBroj.Text = tSB
        '
        'naslov na formu
        Dim Naslov = ""
        ' Module numbers without a case here, such as 0 or 2, leave the title empty. Case 1 is the
        ' only one passed through PrevediRijec.
        Select Case TMODUL
            Case Is = 0      'RENT = 0
                '
            Case Is = 1      'FIK
                Naslov = PrevediRijec("Financijsko knjigovodstvo", 0, JEZIK)
            Case Is = 3      'OBRACUN - PLACE
                Naslov = "Obračun plaća"
            Case Is = 4      'costing
                Naslov = "Materijalno/proizvodnja"
            Case Is = 5      'VP
                Naslov = "Veleprodaja"
            Case Is = 6      'MP
                Naslov = "Maloprodaja"
            Case Is = 7      'BENZINSKE PUMPE
                Naslov = "Maloprodaja"
            Case Is = 8      'RO
                Naslov = "Obrtničko knjigovodstvo"
            Case Is = 9      'RIBA    
                Naslov = "Ugostiteljstvo"
            Case Is = 10     'VIRMANI
                Naslov = "Virmani"
            Case Is = 11     'COSTING
                Naslov = "Materijalno/proizvodnja"
            Case Is = 12     'FIK
                Naslov = "Obračun drugih prihoda"
            Case Is = 13     'FIK
                Naslov = "Obračun osnovnih sredstava"
            Case Is = 14     'RO
                Naslov = "Obrtničko knjigovodstvo"
            Case Is = 15     'Kontrolnik
                Naslov = "Kontrolnik"
            Case Is = 16     'Adresar
                Naslov = "Adresar"
            Case Is = 17     'Blagajnicko poslovanje
                Naslov = "Blagajničko poslovanje"
            Case Is = 18     'Putni nalozi
                Naslov = "Putni nalozi"
            Case Is = 19     'Obracun kamata
                Naslov = "Obračun kamata"
        End Select
        lblModul.Text = Naslov
        '
        If IsDate(RentDatum.ToString) = False Then
            ' Any non-date value is normalised to the "Nordaza" text, so the branches below only
            ' need to test for that one string.
            If RentDatum.ToString <> "Nordaza" Then
                RentDatum = "Nordaza"
            End If
        End If
        'ovo je potrebno inicijalizirat na 0 ili inicijalnu vr datuma razlike
        Dim BrojDana = 0, txtPORUKA, Poruka, txtPOR
        ' The demo period is counted as 30 days from RentDatum. The full rental period is 180
        ' days.
        If DEMORENT = True Then
            If RentDatum.ToString = "Nordaza" Then
                'ako je prvi puta
                RentDatum = Now
                ' Both dates are set to now, so DateDiff below gives 0. A first start therefore
                ' always ends with UpisiKeyc being called.
                RentDatum2 = Now
                btnProduži.Visible = True
                btnIzlaz.Visible = True
                Panel1.Top = 150
                Me.Height = 254
                txtPORUKA = ("Zatražite od distributera šifru kojom se zadaje prvi period iznajmljivanja od 180 dana:")
                Label8.Text = PrevediCode(txtPORUKA, "zod", JEZIK)
                ' Clamping to zero keeps negative counts off the label and makes the BrojDana = 0
                ' test catch every expired period.
                BrojDana = DateDiff("d", RentDatum2, RentDatum)
                If (BrojDana < 0) Then
                    BrojDana = 0
                End If
                lblBrojDana.Text = BrojDana.ToString
                Poruka = ("Uplati prvih 180 dana")
                btnProduži.Text = PrevediCode(Poruka, "up1", JEZIK)
            Else
                ' DateValue drops the time part, so the day count depends only on calendar days.
                RentDatum = DateValue(RentDatum)
                RentDatum2 = RentDatum.adddays(30)
                Dim DemoDatum = DateValue(RentDatum)
                Dim PRODUZENO = DemoDatum.adddays(30)
                ' The +1 counts today as a remaining day. For example, a demo started 29 days ago
                ' gives DateDiff 0 and shows 1. One started 31 days ago gives -1+1 = 0, which
                ' counts as expired.
                BrojDana = DateDiff("d", Now(), PRODUZENO) + 1
                If (BrojDana < 0) Then
                    BrojDana = 0
                End If
                txtPOR = ("DEMO PROBNI PERIOD ISTEKAO")
                ' The expiry text is set only at zero. Otherwise the label keeps its designer
                ' text.
                If BrojDana = 0 Then
                    lblDemoRent.Text = PrevediCode(txtPOR, "dpi", JEZIK)
                End If
                lblDemoRent.Top = 5
                lblBrojDana.Text = BrojDana.ToString
                txtPORUKA = ("Uplati prvih 180 dana")
                btnProduži.Text = PrevediCode(txtPORUKA, "up1", JEZIK)
                btnProduži.Visible = True
                btnIzlaz.Visible = True
                Panel1.Top = 150
                Me.Height = 254
                txtPORUKA = ("Zatražite od distributera šifru kojom se zadaje prvi period iznajmljivanja od 180 dana:")
                Label8.Text = PrevediCode(txtPORUKA, "zod", JEZIK)
            End If
        Else
            ' Non-demo path. The first start is laid out like the demo first start.
            If RentDatum.ToString = "Nordaza" Then
                'ako je prvi puta
                RentDatum = Now
                RentDatum2 = Now
                btnProduži.Visible = True
                btnIzlaz.Visible = True
                Panel1.Top = 150
                Me.Height = 254
                Poruka = ("Zatražite od distributera šifru kojom se zadaje prvi period iznajmljivanja od 180 dana:")
                Label8.Text = PrevediCode(Poruka, "zod", JEZIK)
                BrojDana = DateDiff("d", RentDatum2, RentDatum)
                If (BrojDana < 0) Then
                    BrojDana = 0
                End If
                lblBrojDana.Text = BrojDana.ToString
                Dim txtUplati = ("Uplati prvih 180 dana")
                btnProduži.Text = PrevediCode(txtUplati, "up1", JEZIK)
            Else
                RentDatum = DateValue(RentDatum)
                ' The period ends 180 days after the stored start. Started 180 days ago gives
                ' DateDiff 0+1 = 1. Started 181 days ago gives 0, which is expired.
                RentDatum2 = RentDatum.adddays(180)
                'ovo sve zbog datuma tipa 07.01.2009 10:56:07+01:00
                BrojDana = DateDiff("d", Now(), RentDatum2) + 1
                'ponovo prilagodimo broj dana ukog ima manje od nulte dana ispisuje -1 a pise 0
                If (BrojDana < 0) Then
                    ' The clamped value is what btnNastavi_Click later reads back from lblBrojDana
                    ' with Val.
                    BrojDana = 0
                End If
                'ispišemo dana preostalih
                lblBrojDana.Text = BrojDana.ToString
                'prikažemo button za produzenje
                btnProduži.Visible = True
                'skrijemo panela
                Panel1.Visible = False
                'promijenimo dimenzije za shrinkanje forme
                Me.Height = 254
                'skrivamo button izlaz
                btnIzlaz.Visible = False
                'ako je broj dana jednak nuli prikažemo button izlaz
                If (BrojDana = 0) Then
                    ' Exit appears only when the period has run out. While days remain, the user
                    ' can only continue or extend.
                    btnIzlaz.Visible = True
                End If

            End If
        End If
        'ako je broj dana jednak nuli upisujemo Keyc
        If (BrojDana = 0) Then
            ' Runs whenever no days remain, on every path above, including the first start.
            UpisiKeyc()

        End If
        '
        'ispis datuma
        lblRentDatum.Text = RentDatum.ToShortDateString()
        ' For a first start, both labels show today, because both dates were set to Now.
        lblRentDatum2.Text = RentDatum2.ToShortDateString()
        '
        Prevedi(Me, 0, JEZIK)
        '

        DUGME = False

    End Sub
#Region "Azuriranje datuma u ADMIN bazi, IntData tabeli"
    ''' <summary>
    ''' Reads IntData, finds the row whose Code is 9 followed by TMODUL, and writes the period start
    ''' plus the identifying fields. It then pushes the changes back, through the web service or
    ''' locally. Passing "0" as TDatum skips the field writes, so nothing changes and no update is
    ''' sent.
    ''' </summary>
    Public Sub SpremiBlokPodatke(ByVal TDatum)
        'ovom procedurom upisujemo u bazu na sql serveru polje KEYC za blokadu
        '
        BlokDatum = "01.01.1459"
        ' Both globals are reset to fixed values on every save.
        BlokKrsnk = "Nista"

        'ovlastimo WebServic
        Dim CrKorisn As NetworkCredential   'login to webservice 
        Dim ds As DataSet
        Dim dv As DataView
        Dim cm As CurrencyManager
        'formiranje Connection Stringa
        Dim SQL(1), tablice(1) As String
        Dim ConnStr As Object

        'formiranje datasetova za update
        'sql komande i popunjavanje datasetova
        'i u slučaju rada preko WebServisa i u slučaju rada lokalno

        If Authent = 1 Then
            ' When Authent is 1 the connection uses Windows authentication. Otherwise it uses the
            ' global login and password. The same string is passed to both the read and the
            ' update.
            ConnStr = ("Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "AdInitZ" + ";Integrated Security=SSPI")
        Else
            ConnStr = "Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "AdInitZ" + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If
        SQL(1) = "SELECT * FROM IntData"
        tablice(1) = "IntData"
        ' Both branches merge the IntData result into the shared dsAdInit dataset, so rows loaded
        ' earlier stay in it too.
        If PREKO_WEB_SERVISA = True Then
            CrKorisn = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = CrKorisn
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ' The web service receives the connection string and runs the query server-side.
            dsAdInit.Merge(ws.XMLDataSet(1, SQL, tablice, "AdInitZ", ConnStr))
        Else
            dsAdInit.Merge(DAcc.XMLDataSetLok(1, SQL, tablice, "AdInitZ", ConnStr))
        End If

        'napravimo DataView i stavimo zastitu
        dv = New DataView

        ' Wrapping the table in a view lets the form's BindingContext supply a CurrencyManager for
        ' positioning.
        With dv
            .Table = dsAdInit.Tables("IntData")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With

        ' The CurrencyManager gives row positions over the view. A row is located by moving
        ' Position and reading Current.
        cm = Me.BindingContext(dv)
        If dv.Count > 0 Then

            Dim Codei As String
            Dim KeySearch As Integer
            Dim pozicija

            'intdata           
            Dim dataRowView As DataRowView
            Dim ar As DataRowCollection
            Dim drv As DataRowView
            Dim dataRow As DataRow

            cm.Position = 0
            ' For example, TMODUL 5 builds "95", and Val gives 95 as the Code to look for. Trim is
            ' applied because TMODUL may carry padding when turned into text.
            Codei = "9" + Trim(TMODUL)
            KeySearch = Val(Codei)
            ' A result of -1 means no matching row, and then nothing is written.
            pozicija = _findRowJedanPoJedan0(KeySearch, "Code", cm, dv)
            If pozicija > -1 Then
                cm.Position = pozicija
                dataRowView = cm.Current
                dataRow = dataRowView.Row                 'entering the Row

                ' Only the string "0" suppresses the writes. btnNastavi_Click always passes a
                ' short date string.
                If TDatum <> "0" Then
                    dataRow.Item("Sign") = 2512
                    ' The period start, the ID with "2" appended and the user serial are each
                    ' stored as returned by Kriptiraj.
                    dataRow.Item("Cach") = Kriptiraj(TDatum)
                    dataRow.Item("Accent") = Kriptiraj(tSB + "2")
                    dataRow.Item("KeyC") = Kriptiraj(TSerBrojKrsnk)
                End If
                ' Ends the row edit so HasChanges below sees the new values.
                dataRow.EndEdit()
            End If

        End If
        ' Closes any pending edit on the table's own binding as well, before the change check.
        Me.BindingContext.Item(dsAdInit.Tables("IntData")).EndCurrentEdit()
        '
        'updating to hintdata
        If dsAdInit.HasChanges() Then
            'uzimljemo servis
            Dim wsUp As New FenmeFen

            'napravimo update
            If PREKO_WEB_SERVISA = True Then
                Dim credentials As NetworkCredential
                credentials = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                wsUp.PreAuthenticate = True
                wsUp.Credentials = credentials
                wsUp.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' A fresh proxy is used for the update, with credentials and URL set the same way
                ' as for the read.
                wsUp.UpdateDst(SQL(1), "AdInitZ", "IntData", dsAdInit, ConnStr)
            Else
                DAcc.UpdateDstLok(SQL(1), "AdInitZ", "IntData", dsAdInit, ConnStr)
            End If
            ' Marks the merged rows as unchanged, so later merges and updates in this session do
            ' not resend them.
            dsAdInit.AcceptChanges()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Confirms the form. An empty code with time left, or any attempt after expiry, closes the
    ''' form without checking a code. Otherwise the entered code is compared with one computed from
    ''' today's date, the serial and the ID. A match starts a new 180-day period, which is saved
    ''' through SpremiBlokPodatke.
    ''' </summary>
    Private Sub btnNastavi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNastavi.Click
        Dim dan, mjesec, datum As String
        Dim pocetnidatum, krajnjidatum
        Dim datum2
        Dim datumpom
        Dim pocetnidan, datumdodaj
        Dim danidodan, mjesecdodatum, datumdodatum As String
        Dim serbroj, upisanaSifra
        Dim algoritam
        Dim SerBroj2
        Dim pozPocRentDatum
        Dim pom1, pom2
        Dim rentdanidoisteka
        ' Only applies while the new-code panel is in use, not the renewal panel.
        If txtCode.Text = "" And Panel2.Visible = False Then
            'ako je upisana šifra prazna i na formi je samo panel1 aktivan tj. unos nove šifre
            If Val(lblBrojDana.Text) > 0 Then
                'ako postoje dani
                DUGME = True
                Me.Close() 'samo izladi
                Exit Sub
            End If
        End If
        ' The start captured at load decides the first-time branch, not the current RentDatum,
        ' which Load may have replaced with now.
        pozPocRentDatum = PocRentDatum.ToString
        If pozPocRentDatum = "Nordaza" Then
            'ako je Nordaza pocetni datum tj. tek se startalo i nema šifre
            If Val(lblBrojDana.Text) = 0 Then
                'ako uopce nema broja dana preostalih tx nema šifre0 i vec je istekao
                'ispiši poruku
                If btnProduži.Visible = True Then
                    'ako je gumb produži vidljiv onda ispiši poruku
                    MsgBox(PrevediRijec("Niste upisali početni period iznajmljivanja.", 0, JEZIK) + Chr(13) + PrevediRijec("Kliknite: Uplati prvih 180 dana", 0, JEZIK))
                    MsgBox(PrevediRijec("Dok ne produžite period podatke", 0, JEZIK) + Chr(13) + PrevediRijec("možete samo pregledavati.", 0, JEZIK))
                    ' Closing with DUGME True keeps the program running, with SAMOPREGLEDAVANJE
                    ' set for the rest of the program to read.
                    DUGME = True
                    SAMOPREGLEDAVANJE = True
                    Me.Close()
                    Exit Sub
                End If
            End If
        Else
            'ako nije nordaza pocetni datum
            If Val(lblBrojDana.Text) = 0 Then
                'ako uopce nema broja dana preostalih tx nema šifre i vec je istekao
                'ispiši poruku
                If btnProduži.Visible = True Then
                    'ako je gumb produži vidljiv onda ispiši poruku
                    If DEMORENT = True Then
                        MsgBox(PrevediRijec("DEMO probni period iznajmljivanja je istekao.", 0, JEZIK) + Chr(13) + PrevediRijec("Kliknite: Uplati prvih 180 dana.", 0, JEZIK))
                    Else
                        MsgBox(PrevediRijec("Vaš period iznajmljivanja je istekao.", 0, JEZIK) + Chr(13) + PrevediRijec("Produžite period.", 0, JEZIK))
                    End If
                    MsgBox(PrevediRijec("Dok ne produžite period podatke", 0, JEZIK) + Chr(13) + PrevediRijec("možete samo pregledavati.", 0, JEZIK))
                    DUGME = True
                    SAMOPREGLEDAVANJE = True
                    Me.Close()
                    Exit Sub
                End If
            End If
        End If
        ' Val reads only leading digits, so a non-numeric ID contributes 0.
        SerBroj2 = Val(lblIDBroj.Text)
        ' The code is built from the day and month numbers joined as text. For example, day 7 and
        ' month 1 give "71". With serial 123 and ID 45 this gives 71*123 = 8733, then 8733*31 =
        ' 270723, then +45 = 270768, and the code is "270768".
        If Panel1.Visible = True Then
            datumpom = DateValue(lblDatum.Text)
            dan = DateAndTime.Day(datumpom).ToString
            mjesec = DateAndTime.Month(datumpom).ToString

            datum = dan + mjesec
            pocetnidatum = Val(datum)
            serbroj = Val(lblSerBroj.Text)
            UkBroj = (Int(pocetnidatum * serbroj) * 31) + SerBroj2
            ' If UkBroj has fewer than six digits, Right returns all of them, so the expected code
            ' is shorter.
            algoritam = Microsoft.VisualBasic.Right(UkBroj.ToString, 6)  'mora biti 6 jer na kraju stavljamo 31.01.1459 kao zadnji datum znakova u UKBROJU je 6
        End If
        '--------------------------------------------------------------
        '+++++++++++++++++++++++++++++++++++++++++++++++
        If Panel2.Visible = True Then
            ' The renewal panel adds the day-month number of txtDatum to today's. For example,
            ' today "71" plus a date giving "152" gives 223 before multiplying. DateValue raises
            ' an error if txtDatum is not a valid date.
            datumpom = DateValue(lblDatum.Text)
            dan = DateAndTime.Day(datumpom).ToString
            mjesec = DateAndTime.Month(datumpom).ToString
            datum = dan + mjesec
            pocetnidan = Val(datum)
            datumpom = DateValue(txtDatum.Text)
            danidodan = DateAndTime.Day(datumpom).ToString
            mjesecdodatum = DateAndTime.Month(datumpom).ToString
            datumdodatum = danidodan + mjesecdodatum
            datumdodaj = Val(datumdodatum)
            pocetnidan = pocetnidan + datumdodaj
            serbroj = Val(lblSerBroj.Text)
            UkBroj = (Int(pocetnidan * serbroj) * 31) + SerBroj2
            algoritam = Microsoft.VisualBasic.Right(UkBroj.ToString, 6)
        End If

        '+++++++++++++++++++++++++++++++++++++++++++++++

        upisanaSifra = ""
        ' The code box is picked by which panel is showing, so it matches the panel used for the
        ' calculation above.
        If Panel1.Visible = True Then
            upisanaSifra = txtCode.Text
        Else : upisanaSifra = txtCode2.Text
        End If
        ' The comparison is a text comparison, so leading or trailing spaces make a correct number
        ' fail.
        If upisanaSifra <> algoritam Then
            If Panel1.Visible = True Then
                MsgBox(PrevediRijec("Upišite ispravnu šifru.", 0, JEZIK) + Chr(13) + PrevediRijec("(ili ostavite prazno)", 0, JEZIK), MsgBoxStyle.OkOnly, PrevediRijec("Neće", 0, JEZIK))
            Else : MsgBox(PrevediRijec("Upišite ispravnu šifru.", 0, JEZIK) + Chr(13), MsgBoxStyle.OkOnly, PrevediRijec("Neće", 0, JEZIK))
            End If
            txtCode.Focus()
            ' The form stays open for another try. DUGME is kept False, so closing it now ends the
            ' program.
            DUGME = False
            Exit Sub
        End If

        ' First-time start: the period begins today, or on the renewal date when Panel2 is used.
        ' The day count here is not clamped.
        If pozPocRentDatum = "Nordaza" Then
            RentDatum = Now
            If Panel2.Visible = True Then
                RentDatum = DateValue(txtDatum.Text)

            End If
            RentDatum2 = RentDatum.adddays(180)
            rentdanidoisteka = DateAndTime.DateDiff("d", Now(), RentDatum2)
            lblBrojDana.Text = rentdanidoisteka.ToString

            'vratiti sve u stare okvire prvog obrasca bez unosa šifre
            'ne zatvoriti nego prebaciti na početnu formu s obrascima
            Panel2.Visible = False
            ' Hiding both panels leaves only the confirm button path, so the next click closes the
            ' form with days left.
            Panel1.Visible = False
            txtCode.Text = ""
        Else 'ako nije nordaza datum onda rentdatum ostaje orginalni datum
            ' The button text tells the paths apart. The translated "first 180 days" text restarts
            ' from today, and so does an already expired period. An active period is extended from
            ' its current end, so no remaining days are lost.
            RentDatum = DateValue(RentDatum)
            'provjera da li je datum rentdatuma prosli ako jeste onda se programski postavlja prvi datum nazad
            Dim TXTUVJET
            TXTUVJET = ("Uplati prvih 180 dana")
            TXTUVJET = PrevediCode(TXTUVJET, "up1", JEZIK)
            If btnProduži.Text = TXTUVJET Then
                RentDatum = Now
            ElseIf RentDatum2 < Now() Then
                RentDatum = Now
            Else
                ' For example, 40 days still left means the new start is the old end. The new end
                ' is then old end + 180, and the label shows about 220 days.
                RentDatum = RentDatum2
            End If

            ' An entered renewal date overrides all three choices above.
            If Panel2.Visible = True Then
                RentDatum = DateValue(txtDatum.Text)

            End If
            ' Unlike Load, no +1 is added here, so the label can show one day fewer than the next
            ' Load will.
            RentDatum2 = RentDatum.adddays(180)

            'ovo sve zbog datuma tipa 07.01.2009 10:56:07+01:00
            Dim BrojDana = DateDiff("d", Now(), RentDatum2)
            'ponovo prilagodimo broj dana ukog ima manje od nulte dana ispisuje -1 a pise 0
            If (BrojDana < 0) Then
                ' A renewal date more than 180 days in the past gives zero here rather than a
                ' negative count.
                BrojDana = 0
            End If
            'ispišemo dana preostalih
            lblBrojDana.Text = BrojDana.ToString

        End If
        'ispis rentdatuma RentDatum
        lblRentDatum.Text = RentDatum.ToShortDateString()
        lblRentDatum2.Text = RentDatum2.ToShortDateString()
        ' The start is stored as a short date string. Load later reads it back through IsDate and
        ' DateValue, so it must stay in a format the current culture parses.
        SpremiBlokPodatke(RentDatum.ToShortDateString())
        btnObnovi.Visible = False
        ' Set after saving, so a failing save leaves DUGME unchanged and closing still ends the
        ' program.
        DUGME = True

        MsgBox(PrevediRijec("Šifra prihvaćena.", 0, JEZIK) + Chr(13) + Chr(13) + PrevediRijec("Kliknite 'Nastavi'", 0, JEZIK))
        ' Clearing the demo flag and text affects the rest of the session.
        DEMORENT = False
        DemoTekst = ""
        Panel2.Visible = False
        Panel1.Visible = False
        txtCode.Text = ""
    End Sub

    ''' <summary>
    ''' Leaving through this button always ends the program, because FormClosing sees DUGME False.
    ''' </summary>
    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        DUGME = False
        Me.Close()    'kraj
    End Sub

    ''' <summary>
    ''' Shows the new-code panel. Outside a first start it refuses when the period start shown is
    ''' today, so a period cannot be extended on the day it began.
    ''' </summary>
    Private Sub btnProduži_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProduži.Click
        If PocRentDatum.ToString <> "Nordaza" Then
            ' Both sides go through DateValue, so only the calendar day is compared.
            If DateValue(Now.ToShortDateString()) = DateValue(lblRentDatum.Text) Then
                MsgBox(PrevediRijec("Danas ne možete produžiti period.", 0, JEZIK) + Chr(13) + Chr(13) + PrevediRijec("Učinite to sutra ili neki drugi dan.", 0, JEZIK) + Chr(13) + PrevediRijec("(svi podaci upisani u DEMO modu ostat i nakon", 0, JEZIK) + Chr(13) + PrevediRijec("upisa šifre, tj. startanja radnog moda.", 0, JEZIK))
                Exit Sub
            End If
        End If
        ' Hiding the button also changes the path in btnNastavi_Click, because its expiry messages
        ' are shown only while this button is visible.
        btnProduži.Visible = False
        Panel1.Visible = True
        btnIzlaz.Visible = True
        btnObnovi.Visible = False
        lblDemoRent.Visible = False
        Panel1.Top = 150
        Me.Height = 254
        txtCode.Focus()
    End Sub

    ''' <summary>
    ''' Shows the renewal panel, where a start date and a second code box are entered. It applies
    ''' the same same-day restriction as btnProduži_Click.
    ''' </summary>
    Private Sub btnObnovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnObnovi.Click
        If PocRentDatum.ToString <> "Nordaza" Then
            If DateValue(Now.ToShortDateString()) = DateValue(lblRentDatum.Text) Then
                MsgBox("Danas ne možete obnoviti period." + vbCr + vbCr + "Učinite to sutra ili neki drugi dan.")
                Exit Sub
            End If
        End If
        ' Panel2 being visible makes btnNastavi_Click use the date-sum formula and read txtCode2.
        btnProduži.Visible = False
        Panel2.Visible = True
        btnIzlaz.Visible = True
        lblDemoRent.Visible = False
        Panel2.Top = 150
        Me.Height = 254
        txtCode.Focus()
    End Sub

    ''' <summary>
    ''' Alt+D in the code box shows a value through Spusti.
    ''' </summary>
    Private Sub txtCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCode.KeyDown
        'na Alt+D prikazujemo šifru
        If e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt Then
            Spusti()
        End If
    End Sub

    Private Sub txtCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged

    End Sub

    ''' <summary>
    ''' Recomputes the Panel1 code from today's date, the serial and the ID, with the same formula
    ''' as btnNastavi_Click. It then shows the result in lblCode and enlarges the form so the label
    ''' is visible.
    ''' </summary>
    Public Sub Spusti()
        Dim brojer
        Dim datumbroj
        Dim dan, mjesec, datum As String
        Dim pocetnidatum
        Dim serbroj

        datumbroj = DateValue(lblDatum.Text)
        dan = DateAndTime.Day(datumbroj).ToString
        mjesec = DateAndTime.Month(datumbroj).ToString
        datum = dan + mjesec
        pocetnidatum = Val(datum)
        serbroj = Val(lblSerBroj.Text)
        ' Overwrites the shared UkBroj, which btnNastavi_Click recomputes before its next
        ' comparison.
        UkBroj = (Int(pocetnidatum * serbroj) * 31) + Val(lblIDBroj.text)
        Dim Sifra = Microsoft.VisualBasic.Right(UkBroj.ToString, 6)
        ' Adding a number to the six-digit text makes VB convert it and add numerically. The label
        ' therefore shows the code plus 2409, not the code itself.
        lblCode.Text = Sifra + 2409
        ' The taller height shows the area holding lblCode.
        Me.Height = 293
    End Sub 'spusti

    Private Sub lblCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCode.Click

    End Sub

    ''' <summary>
    ''' Same shortcut as in txtCode. It always shows the Panel1-style value, even on the renewal
    ''' panel.
    ''' </summary>
    Private Sub txtCode2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCode2.KeyDown
        'na Alt+D prikazujemo šifru
        If e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt Then
            Spusti()
        End If
    End Sub

    Private Sub txtCode2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode2.TextChanged

    End Sub

    Private Sub lblIDBroj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIDBroj.Click

    End Sub

    Private Sub lblSerBroj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSerBroj.Click

    End Sub

#Region "Upis Keyc u intdatu u adini "
    ''' <summary>
    ''' Reads IntData the same way as SpremiBlokPodatke and sets Keyc to "dwr" on the row for 9
    ''' followed by TMODUL. It saves the change and then empties dsAdInit. Load calls it whenever no
    ''' rental days remain.
    ''' </summary>
    Public Sub UpisiKeyc()
        'ovom procedurom upisujemo u bazu na sql serveru polje Keyc
        '
        'ovlastimo WebServic
        Dim CrKorisn As NetworkCredential   'login to webservice 
        Dim ds As DataSet
        Dim dv As DataView
        Dim cm As CurrencyManager
        'formiranje Connection Stringa
        Dim SQL(1), tablice(1) As String
        Dim ConnStr As Object
        'formiranje datasetova za update
        'sql komande i popunjavanje datasetova
        'i u slučaju rada preko WebServisa i u slučaju rada lokalno
        If Authent = 1 Then
            ' The connection choice matches SpremiBlokPodatke, so both methods write to the same
            ' database.
            ConnStr = ("Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "AdInitZ" + ";Integrated Security=SSPI")
        Else
            ConnStr = "Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "AdInitZ" + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If

        SQL(1) = "SELECT * FROM IntData"
        tablice(1) = "IntData"
        ' The proxy and the global dsAdInit are shared with SpremiBlokPodatke.
        If PREKO_WEB_SERVISA = True Then
            CrKorisn = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = CrKorisn
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsAdInit.Merge(ws.XMLDataSet(1, SQL, tablice, "AdInitZ", ConnStr))
        Else
            dsAdInit.Merge(DAcc.XMLDataSetLok(1, SQL, tablice, "AdInitZ", ConnStr))  'ovo je procedura dataaccesslayera (sprema u dataset opet po SQL stringu)
        End If


        'napravimo DataView i stavimo zastitu
        dv = New DataView
        With dv
            .Table = dsAdInit.Tables("IntData")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With


        ' Positions are taken from a fresh view over the merged table, so the row lookup matches
        ' the one used when saving the period.
        cm = Me.BindingContext(dv)
        If dv.Count > 0 Then

            Dim Codei As String
            Dim KeySearch As Integer
            Dim pozicija

            'intdata           
            Dim dataRowView As DataRowView
            Dim ar As DataRowCollection
            Dim drv As DataRowView
            Dim dataRow As DataRow

            cm.Position = 0
            ' For example, TMODUL 12 gives "912", which is searched in the Code column.
            Codei = "9" + Trim(TMODUL)
            KeySearch = Val(Codei)

            ' If the row is missing, nothing changes and HasChanges below stays False.
            pozicija = _findRowJedanPoJedan0(KeySearch, "Code", cm, dv)
            If pozicija > -1 Then
                cm.Position = pozicija
                dataRowView = cm.Current
                dataRow = dataRowView.Row                 'entering the Row

                ' Only Keyc is written. Sign, Cach and Accent keep their stored values.
                dataRow.Item("Keyc") = "dwr"

                dataRow.EndEdit()
            End If

        End If
        '
        Me.BindingContext.Item(dsAdInit.Tables("IntData")).EndCurrentEdit()
        '
        'updating to hintdata
        If dsAdInit.HasChanges() Then
            'uzimljemo servis
            Dim wsUp As New FenmeFen

            'napravimo update
            If PREKO_WEB_SERVISA = True Then
                Dim credentials As NetworkCredential
                credentials = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                wsUp.PreAuthenticate = True
                wsUp.Credentials = credentials
                wsUp.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                wsUp.UpdateDst(SQL(1), "AdInitZ", "IntData", dsAdInit, ConnStr)
            Else
                DAcc.UpdateDstLok(SQL(1), "AdInitZ", "IntData", dsAdInit, ConnStr)
            End If
            dsAdInit.AcceptChanges()
        End If
        ' Unlike SpremiBlokPodatke, this empties the dataset afterwards, so the next read starts
        ' from fresh rows.
        dsAdInit.Clear()
    End Sub
#End Region

    
End Class 'lic
