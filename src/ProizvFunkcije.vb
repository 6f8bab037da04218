' Sets which program features are on for the current user and brings the database schema up to
' date. ProcitajKorisnika copies one row of MKorisnici into the user globals, picks a TVERZIJA
' from TBrojKrsnk and calls UkljuciOpcijeUVerziju. That sub hands off to one of six Ukljuci
' profile subs, and each of them writes the same 67 VRZ_ flags. omoguci switches the main form's
' menus and toolbar on or off together. NadopuniBazu adds columns and creates tables through one
' of two routes: the module's web service proxy when PREKO_WEB_SERVISA is True, otherwise
' DodajTableAdres.DAcc, which the table subs it calls create first.
Imports Proizvodnja.Funkcije

Module ProizvFunkcije

    ''' <summary>
    ''' Shared by NadopuniBazu and both table subs. Each web-service path sets its Credentials and
    ''' Url before calling it, and those settings stay on the object afterwards, so a later call
    ''' through ws runs with them.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen 'WEB SERVIS
    ''' <summary>
    ''' Maps TVERZIJA 0 to Fakturisanje0, 1 to Basic, 2 to Fakturisanje, 3 to BezFakturisanja, 4 to
    ''' Full, and both 5 and 7 to Expert. The tests are separate Ifs, but the values exclude each
    ''' other, so at most one profile runs. Any other value, such as 6, calls nothing and leaves
    ''' every VRZ_ flag as it was.
    ''' </summary>
    Public Sub UkljuciOpcijeUVerziju()
        If TVERZIJA = 0 Then Call UkljuciFakturisanje0()
        If TVERZIJA = 2 Then Call UkljuciFakturisanje()
        If TVERZIJA = 5 Then Call UkljuciExpert()
        If TVERZIJA = 1 Then Call UkljuciBasic()
        If TVERZIJA = 3 Then Call UkljuciBezFakturisanja()
        If TVERZIJA = 4 Then Call UkljuciFull()
        If TVERZIJA = 7 Then Call UkljuciExpert()
    End Sub
    ''' <summary>
    ''' Tbr picks the MKorisnici row. Columns 1 to 4 go through DeKriptiraj, columns 5 and 8 through
    ''' Val, and columns 6 and 7 are copied raw. The branches below test TBrojKrsnk, not Tbr, so the
    ''' profile depends on what TBrojKrsnk held before the call.
    ''' </summary>
    Public Sub ProcitajKorisnika(ByVal Tbr)
        'UPISUJE DEKLARACIJE U PROGRAM U SLUCAJU DA KORISNIK POZOVE PROIZV IZ VANJSKOG PROGRAMA BEZ SQLIMGR.

        TImeKrsnk = DeKriptiraj(MKorisnici(Tbr, 1))
        TSerBrojKrsnk = DeKriptiraj(MKorisnici(Tbr, 2))
        TGradKrsnk = DeKriptiraj(MKorisnici(Tbr, 3))
        TAdresaKrsnk = DeKriptiraj(MKorisnici(Tbr, 4))
        TBrojFirmiKrsnk = Val(MKorisnici(Tbr, 5))
        WebServisKrsnk = MKorisnici(Tbr, 6)
        MrezaKrsnk = MKorisnici(Tbr, 7)
        VERZIJAARH = Val(MKorisnici(Tbr, 8))
        ' IZNAJMLJEN starts at 1 and changes only where a branch assigns 0. Numbers 0, 2 and 73,
        ' and every unlisted number, end with 1.
        IZNAJMLJEN = 1
        ' stVer records whether TBrojKrsnk matched a branch that sets it. For an unlisted number
        ' such as 5 it stays 0, and the last line of the sub then resets TBrojKrsnk to 0. That
        ' path never calls UkljuciOpcijeUVerziju, so TVERZIJA and the flags keep their earlier
        ' values.
        Dim stVer As Object = 0
        ' Number 0 gets TVERZIJA 7, which runs UkljuciExpert. stVer stays 0 here, so the final
        ' reset just leaves TBrojKrsnk at 0.
        If TBrojKrsnk = 0 Then
            TVERZIJA = 7
            IZNAJMLJEN = 1
            Call UkljuciOpcijeUVerziju()
        End If
        ' Number 1 gets the Basic profile. It is the only matched number that leaves
        ' VRZ_NOVIKUPDOB untouched, so that flag keeps any earlier value.
        If TBrojKrsnk = 1 Then
            stVer = 1 'KAO EXPERT, FAKTICKI BASIC
            TVERZIJA = 1
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        ' Numbers 2, 6, 13, 19, 20, 30, 37, 43, 45, 56, 73, 79 and 88 all get TVERZIJA 5 (Expert)
        ' and VRZ_NOVIKUPDOB True. They differ only in IZNAJMLJEN and in the extra write for 56.
        ' No profile sub writes VRZ_NOVIKUPDOB or IZNAJMLJEN, so setting those before or after the
        ' call gives the same result.
        If TBrojKrsnk = 2 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
        End If
        If TBrojKrsnk = 6 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 13 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If

        If TBrojKrsnk = 30 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 37 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 19 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 43 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 45 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 56 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            ' Column 2 of row 56 is overwritten after TSerBrojKrsnk was already read from the row,
            ' so this call's TSerBrojKrsnk is unchanged. Only later reads of the row see
            ' NSerBrojKrsnk, and a later call with Tbr 56 would pass it through DeKriptiraj.
            MKorisnici(56, 2) = NSerBrojKrsnk
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 20 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If TBrojKrsnk = 73 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            IZNAJMLJEN = 1
            Call UkljuciOpcijeUVerziju()
        End If
        If TBrojKrsnk = 79 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If

        If TBrojKrsnk = 88 Then
            stVer = 1 'KAO EXPERT
            TVERZIJA = 5
            VRZ_NOVIKUPDOB = True
            Call UkljuciOpcijeUVerziju()
            IZNAJMLJEN = 0
        End If
        If stVer = 0 Then TBrojKrsnk = 0
    End Sub
    ''' <summary>
    ''' frmg is not used. With On Error Resume Next, an error raised while applying the profile is
    ''' ignored and the sub returns normally.
    ''' </summary>
    Public Sub PodesiVerziju(ByVal frmg As frmGlavna)
        On Error Resume Next
        Call UkljuciOpcijeUVerziju()
        Exit Sub
    End Sub

    Public Sub DodajInicijalnoRV(ByVal TFrm As System.Windows.Forms.Form, ByVal Tds As DataSet)
        Dim oRV As System.Data.DataView
    End Sub
    ''' <summary>
    ''' Applies trf to a fixed set of menu items, toolbar buttons and the two year and warehouse
    ''' labels, so one call locks or unlocks the main form's navigation.
    ''' </summary>
    Public Sub omoguci(ByVal frmg As frmGlavna, ByVal trf As Boolean)
        frmg.ObradaMenuItem.Enabled = trf
        frmg.PostavaToolStripMenuItem.Enabled = trf
        frmg.mnuKupDob.Enabled = trf
        frmg.mnuZaposleni.Enabled = trf
        frmg.ObradaMenuItem.Enabled = trf
        frmg.mnuRoba.Enabled = trf
        frmg.mnuListArt.Enabled = trf
        frmg.mnuListaGrupa.Enabled = trf
        frmg.mnuSkladista.Enabled = trf
        frmg.tlbKupDob.Enabled = trf
        frmg.tlbNordaza.Enabled = trf
        frmg.tlbClose.Enabled = trf
        frmg.tlbPrimke.Enabled = trf
        frmg.tlbPovrat.Enabled = trf
        frmg.tlbMedj.Enabled = trf
        frmg.tlbRoba.Enabled = trf
        frmg.lblGodina.Enabled = trf
        frmg.tlbListArt.Enabled = trf
        frmg.lblSkladiste.Enabled = trf
        frmg.tlbOtpremnice.Enabled = trf
        frmg.tlbPredatnice.Enabled = trf
        frmg.tlbRadniNalozi.Enabled = trf
        frmg.tlbDnevnik.Enabled = trf
    End Sub
    ''' <summary>
    ''' Turns every flag off except VRZ_SNIMIZIP. That flag is True in all six profiles.
    ''' </summary>
    Public Sub UkljuciBasic()
        VRZ_SKLADISTA = False
        VRZ_ZAPOSLENI = False
        VRZ_VALUTE = False
        VRZ_ULNAR = False
        VRZ_PREDRACUNI = False
        VRZ_IZVODI = False
        VRZ_PROMETPOKUPDOB = False
        VRZ_POCSTANJE = False
        VRZ_INVENTURE = False
        VRZ_ULKALK = False
        VRZ_PRIMKE = False
        VRZ_OTPREMNICE = False
        VRZ_POVRATNICE = False
        VRZ_MEDJUSKLADISNICE = False
        VRZ_OTPIS = False
        VRZ_INTIZD = False
        VRZ_NIVELACIJE = False
        VRZ_TRGKNJ = False
        VRZ_REKRUC = False
        VRZ_REKPROD = False
        VRZ_ZAKLJ = False
        VRZ_BRISIGOD = False
        VRZ_OBRPDV = False
        VRZ_ARHIVIRANJE = False
        VRZ_PORAVNANJE = False
        VRZ_SKLADISTE = False
        VRZ_KARTICE = False
        VRZ_DNEVNIK = False
        VRZ_KOPIJA = False
        VRZ_SNIMIXML = False
        VRZ_SNIMIZIP = True
        VRZ_SNIMILISTART = False
        VRZ_KOLONAARTIKL = False
        VRZ_KOLONASPEC = False
        VRZ_BROJKOMUJMJ = False
        VRZ_GRUPE = False
        VRZ_BARKOD = False
        VRZ_LISTAUSLUGA = False
        VRZ_TIPARTROBUSL = False
        VRZ_NORMATIV = False
        VRZ_PRODCENE = False
        VRZ_DEVIZNAKALK = False
        VRZ_STANJEULA = False
        VRZ_MINKOL = False
        VRZ_PRESLIKAJURACUN = False
        VRZ_DATUMDOSPECA = False
        VRZ_DATUMDPO = False
        VRZ_LEVEKOLONE = False
        VRZ_UPRDUGMAD = False
        VRZ_DEVIZNIIZLRN = False
        VRZ_OTVSTAVKE = False
        VRZ_AVANSI = False
        VRZ_UPRAVLJANJERECIMA = False
        VRZ_UBACIRED = False
        VRZ_IZDVAJANJE = False
        VRZ_PRETRAZIVANJE = False
        VRZ_UKUPNIPRIKAZ = False
        VRZ_FAKTURE = False
        VRZ_KUPDOB = False
        VRZ_UPISUURAIRA = False
        VRZ_TIPOVIDATUMA = False
        VRZ_BPDV = False
        VRZ_NABCENETRGKNJ = False
        VRZ_ULRN = False
        VRZ_RABAT = False
        VRZ_TIPPOR = False
        VRZ_TIPOVIRACUNA = False
    End Sub
    ''' <summary>
    ''' Turns every flag on. TVERZIJA 5 and 7 both end up here.
    ''' </summary>
    Public Sub UkljuciExpert()
        VRZ_SKLADISTA = True
        VRZ_ZAPOSLENI = True
        VRZ_VALUTE = True
        VRZ_ULNAR = True
        VRZ_PREDRACUNI = True
        VRZ_IZVODI = True
        VRZ_PROMETPOKUPDOB = True
        VRZ_POCSTANJE = True
        VRZ_INVENTURE = True
        VRZ_ULKALK = True
        VRZ_PRIMKE = True
        VRZ_OTPREMNICE = True
        VRZ_POVRATNICE = True
        VRZ_MEDJUSKLADISNICE = True
        VRZ_OTPIS = True
        VRZ_INTIZD = True
        VRZ_NIVELACIJE = True
        VRZ_TRGKNJ = True
        VRZ_REKRUC = True
        VRZ_REKPROD = True
        VRZ_ZAKLJ = True
        VRZ_BRISIGOD = True
        VRZ_OBRPDV = True
        VRZ_ARHIVIRANJE = True
        VRZ_PORAVNANJE = True
        VRZ_SKLADISTE = True
        VRZ_KARTICE = True
        VRZ_DNEVNIK = True
        VRZ_KOPIJA = True
        VRZ_SNIMIXML = True
        VRZ_SNIMIZIP = True
        VRZ_SNIMILISTART = True
        VRZ_KOLONAARTIKL = True
        VRZ_KOLONASPEC = True
        VRZ_BROJKOMUJMJ = True
        VRZ_GRUPE = True
        VRZ_BARKOD = True
        VRZ_LISTAUSLUGA = True
        VRZ_TIPARTROBUSL = True
        VRZ_NORMATIV = True
        VRZ_PRODCENE = True
        VRZ_DEVIZNAKALK = True
        VRZ_STANJEULA = True
        VRZ_MINKOL = True
        VRZ_PRESLIKAJURACUN = True
        VRZ_DATUMDOSPECA = True
        VRZ_DATUMDPO = True
        VRZ_LEVEKOLONE = True
        VRZ_UPRDUGMAD = True
        VRZ_DEVIZNIIZLRN = True
        VRZ_OTVSTAVKE = True
        VRZ_AVANSI = True
        VRZ_UPRAVLJANJERECIMA = True
        VRZ_UBACIRED = True
        VRZ_IZDVAJANJE = True
        VRZ_PRETRAZIVANJE = True
        VRZ_UKUPNIPRIKAZ = True
        VRZ_FAKTURE = True
        VRZ_KUPDOB = True
        VRZ_UPISUURAIRA = True
        VRZ_TIPOVIDATUMA = True
        VRZ_BPDV = True
        VRZ_NABCENETRGKNJ = True
        VRZ_ULRN = True
        VRZ_RABAT = True
        VRZ_TIPPOR = True
        VRZ_TIPOVIRACUNA = True
    End Sub
    ''' <summary>
    ''' Starts from Basic and additionally turns on VRZ_ZAPOSLENI, VRZ_ARHIVIRANJE, VRZ_FAKTURE and
    ''' VRZ_NABCENETRGKNJ.
    ''' </summary>
    Public Sub UkljuciFakturisanje0()
        VRZ_SKLADISTA = False
        VRZ_ZAPOSLENI = True
        VRZ_VALUTE = False
        VRZ_ULNAR = False
        VRZ_PREDRACUNI = False
        VRZ_IZVODI = False
        VRZ_PROMETPOKUPDOB = False
        VRZ_POCSTANJE = False
        VRZ_INVENTURE = False
        VRZ_ULKALK = False
        VRZ_PRIMKE = False
        VRZ_OTPREMNICE = False
        VRZ_POVRATNICE = False
        VRZ_MEDJUSKLADISNICE = False
        VRZ_OTPIS = False
        VRZ_INTIZD = False
        VRZ_NIVELACIJE = False
        VRZ_TRGKNJ = False
        VRZ_REKRUC = False
        VRZ_REKPROD = False
        VRZ_ZAKLJ = False
        VRZ_BRISIGOD = False
        VRZ_OBRPDV = False
        VRZ_ARHIVIRANJE = True
        VRZ_PORAVNANJE = False
        VRZ_SKLADISTE = False
        VRZ_KARTICE = False
        VRZ_DNEVNIK = False
        VRZ_KOPIJA = False
        VRZ_SNIMIXML = False
        VRZ_SNIMIZIP = True
        VRZ_SNIMILISTART = False

        VRZ_KOLONAARTIKL = False
        VRZ_KOLONASPEC = False
        VRZ_BROJKOMUJMJ = False

        VRZ_GRUPE = False
        VRZ_BARKOD = False
        VRZ_LISTAUSLUGA = False
        VRZ_TIPARTROBUSL = False
        VRZ_NORMATIV = False
        VRZ_PRODCENE = False
        VRZ_DEVIZNAKALK = False
        VRZ_STANJEULA = False
        VRZ_MINKOL = False
        VRZ_PRESLIKAJURACUN = False
        VRZ_DATUMDOSPECA = False
        VRZ_DATUMDPO = False
        VRZ_LEVEKOLONE = False
        VRZ_UPRDUGMAD = False
        VRZ_DEVIZNIIZLRN = False
        VRZ_OTVSTAVKE = False
        VRZ_AVANSI = False
        VRZ_UPRAVLJANJERECIMA = False
        VRZ_UBACIRED = False
        VRZ_IZDVAJANJE = False
        VRZ_PRETRAZIVANJE = False
        VRZ_UKUPNIPRIKAZ = False
        VRZ_FAKTURE = True
        VRZ_KUPDOB = False
        VRZ_UPISUURAIRA = False
        VRZ_TIPOVIDATUMA = False
        VRZ_BPDV = False
        VRZ_NABCENETRGKNJ = True
        VRZ_ULRN = False
        VRZ_RABAT = False
        VRZ_TIPPOR = False
        VRZ_TIPOVIRACUNA = False
    End Sub
    ''' <summary>
    ''' Starts from Fakturisanje0 and adds VRZ_PREDRACUNI, VRZ_TRGKNJ, VRZ_PRESLIKAJURACUN,
    ''' VRZ_DATUMDOSPECA, VRZ_AVANSI, VRZ_TIPPOR and VRZ_TIPOVIRACUNA.
    ''' </summary>
    Public Sub UkljuciFakturisanje()
        VRZ_SKLADISTA = False
        VRZ_ZAPOSLENI = True
        VRZ_VALUTE = False
        VRZ_ULNAR = False
        VRZ_PREDRACUNI = True
        VRZ_IZVODI = False
        VRZ_PROMETPOKUPDOB = False
        VRZ_POCSTANJE = False
        VRZ_INVENTURE = False
        VRZ_ULKALK = False
        VRZ_PRIMKE = False
        VRZ_OTPREMNICE = False
        VRZ_POVRATNICE = False
        VRZ_MEDJUSKLADISNICE = False
        VRZ_OTPIS = False
        VRZ_INTIZD = False
        VRZ_NIVELACIJE = False
        VRZ_TRGKNJ = True
        VRZ_REKRUC = False
        VRZ_REKPROD = False
        VRZ_ZAKLJ = False
        VRZ_BRISIGOD = False
        VRZ_OBRPDV = False
        VRZ_ARHIVIRANJE = True
        VRZ_PORAVNANJE = False
        VRZ_SKLADISTE = False
        VRZ_KARTICE = False
        VRZ_DNEVNIK = False
        VRZ_KOPIJA = False
        VRZ_SNIMIXML = False
        VRZ_SNIMIZIP = True
        VRZ_SNIMILISTART = False

        VRZ_KOLONAARTIKL = False
        VRZ_KOLONASPEC = False
        VRZ_BROJKOMUJMJ = False

        VRZ_GRUPE = False
        VRZ_BARKOD = False
        VRZ_LISTAUSLUGA = False
        VRZ_TIPARTROBUSL = False
        VRZ_NORMATIV = False
        VRZ_PRODCENE = False
        VRZ_DEVIZNAKALK = False
        VRZ_STANJEULA = False
        VRZ_MINKOL = False
        VRZ_PRESLIKAJURACUN = True
        VRZ_DATUMDOSPECA = True
        VRZ_DATUMDPO = False
        VRZ_LEVEKOLONE = False
        VRZ_UPRDUGMAD = False
        VRZ_DEVIZNIIZLRN = False
        VRZ_OTVSTAVKE = False
        VRZ_AVANSI = True
        VRZ_UPRAVLJANJERECIMA = False
        VRZ_UBACIRED = False
        VRZ_IZDVAJANJE = False
        VRZ_PRETRAZIVANJE = False
        VRZ_UKUPNIPRIKAZ = False
        VRZ_FAKTURE = True
        VRZ_KUPDOB = False
        VRZ_UPISUURAIRA = False
        VRZ_TIPOVIDATUMA = False
        VRZ_BPDV = False
        VRZ_NABCENETRGKNJ = True
        VRZ_ULRN = False
        VRZ_RABAT = False
        VRZ_TIPPOR = True
        VRZ_TIPOVIRACUNA = True
    End Sub
    ''' <summary>
    ''' Besides Basic, this is the only profile with VRZ_FAKTURE False. Besides Expert, it is the
    ''' only one with VRZ_KUPDOB True.
    ''' </summary>
    Public Sub UkljuciBezFakturisanja()
        VRZ_SKLADISTA = False
        VRZ_ZAPOSLENI = True
        VRZ_VALUTE = True
        VRZ_ULNAR = False
        VRZ_PREDRACUNI = False
        VRZ_IZVODI = True
        VRZ_PROMETPOKUPDOB = True
        VRZ_POCSTANJE = False
        VRZ_INVENTURE = False
        VRZ_ULKALK = False
        VRZ_PRIMKE = False
        VRZ_OTPREMNICE = False
        VRZ_POVRATNICE = False
        VRZ_MEDJUSKLADISNICE = False
        VRZ_OTPIS = False
        VRZ_INTIZD = False
        VRZ_NIVELACIJE = False
        VRZ_TRGKNJ = True
        VRZ_REKRUC = False
        VRZ_REKPROD = False
        VRZ_ZAKLJ = False
        VRZ_BRISIGOD = True
        VRZ_OBRPDV = True
        VRZ_ARHIVIRANJE = True
        VRZ_PORAVNANJE = True
        VRZ_SKLADISTE = False
        VRZ_KARTICE = False
        VRZ_DNEVNIK = False
        VRZ_KOPIJA = False
        VRZ_SNIMIXML = False
        VRZ_SNIMIZIP = True
        VRZ_SNIMILISTART = False

        VRZ_KOLONAARTIKL = False
        VRZ_KOLONASPEC = False
        VRZ_BROJKOMUJMJ = False

        VRZ_GRUPE = False
        VRZ_BARKOD = True
        VRZ_LISTAUSLUGA = False
        VRZ_TIPARTROBUSL = False
        VRZ_NORMATIV = False
        VRZ_PRODCENE = False
        VRZ_DEVIZNAKALK = False
        VRZ_STANJEULA = True
        VRZ_MINKOL = False
        VRZ_PRESLIKAJURACUN = False
        VRZ_DATUMDOSPECA = False
        VRZ_DATUMDPO = False
        VRZ_LEVEKOLONE = False
        VRZ_UPRDUGMAD = False
        VRZ_DEVIZNIIZLRN = False
        VRZ_OTVSTAVKE = True
        VRZ_AVANSI = True
        VRZ_UPRAVLJANJERECIMA = True
        VRZ_UBACIRED = False
        VRZ_IZDVAJANJE = True
        VRZ_PRETRAZIVANJE = False
        VRZ_UKUPNIPRIKAZ = True
        VRZ_FAKTURE = False
        VRZ_KUPDOB = True
        VRZ_UPISUURAIRA = True
        VRZ_TIPOVIDATUMA = True
        VRZ_BPDV = False
        VRZ_NABCENETRGKNJ = True
        VRZ_ULRN = True
        VRZ_RABAT = False
        VRZ_TIPPOR = False
        VRZ_TIPOVIRACUNA = False
    End Sub
    ''' <summary>
    ''' Not the same as Expert. VRZ_SKLADISTA stays False while VRZ_SKLADISTE is True, and
    ''' VRZ_NABCENETRGKNJ is False, which otherwise happens only in Basic.
    ''' </summary>
    Public Sub UkljuciFull()
        VRZ_SKLADISTA = False
        VRZ_ZAPOSLENI = True
        VRZ_VALUTE = True
        VRZ_ULNAR = False
        VRZ_PREDRACUNI = True
        VRZ_IZVODI = False
        VRZ_PROMETPOKUPDOB = False
        VRZ_POCSTANJE = True
        VRZ_INVENTURE = False
        VRZ_ULKALK = True
        VRZ_PRIMKE = True
        VRZ_OTPREMNICE = True
        VRZ_POVRATNICE = False
        VRZ_MEDJUSKLADISNICE = False
        VRZ_OTPIS = False
        VRZ_INTIZD = False
        VRZ_NIVELACIJE = False
        VRZ_TRGKNJ = True
        VRZ_REKRUC = False
        VRZ_REKPROD = False
        VRZ_ZAKLJ = True
        VRZ_BRISIGOD = True
        VRZ_OBRPDV = True
        VRZ_ARHIVIRANJE = True
        VRZ_PORAVNANJE = False
        VRZ_SKLADISTE = True
        VRZ_KARTICE = False
        VRZ_DNEVNIK = True
        VRZ_KOPIJA = False
        VRZ_SNIMIXML = False
        VRZ_SNIMIZIP = True
        VRZ_SNIMILISTART = False

        VRZ_KOLONAARTIKL = False
        VRZ_KOLONASPEC = False
        VRZ_BROJKOMUJMJ = False

        VRZ_GRUPE = False
        VRZ_BARKOD = True
        VRZ_LISTAUSLUGA = False
        VRZ_TIPARTROBUSL = True
        VRZ_NORMATIV = False
        VRZ_PRODCENE = False
        VRZ_DEVIZNAKALK = False
        VRZ_STANJEULA = False
        VRZ_MINKOL = False
        VRZ_PRESLIKAJURACUN = True
        VRZ_DATUMDOSPECA = True
        VRZ_DATUMDPO = False
        VRZ_LEVEKOLONE = False
        VRZ_UPRDUGMAD = False
        VRZ_DEVIZNIIZLRN = False
        VRZ_OTVSTAVKE = True
        VRZ_AVANSI = True
        VRZ_UPRAVLJANJERECIMA = True
        VRZ_UBACIRED = False
        VRZ_IZDVAJANJE = True
        VRZ_PRETRAZIVANJE = False
        VRZ_UKUPNIPRIKAZ = True
        VRZ_FAKTURE = True
        VRZ_KUPDOB = False
        VRZ_UPISUURAIRA = False
        VRZ_TIPOVIDATUMA = False
        VRZ_BPDV = False
        VRZ_NABCENETRGKNJ = False
        VRZ_ULRN = True
        VRZ_RABAT = False
        VRZ_TIPPOR = False
        VRZ_TIPOVIRACUNA = True
    End Sub
    ''' <summary>
    ''' Steps run in this order: add the columns, create RadNalProizv and TrebProizv, then create
    ''' Proizvodjaci and ListJedMj. The local route at the end uses DodajTableAdres.DAcc, which the
    ''' two table subs have just assigned.
    ''' </summary>
    Public Sub NadopuniBazu()
        ' Each call passes a database, table, column name and SQL Server column type. Most target
        ' IMEMDB.
        DodajPolje(IMEMDB, "TrgKnj", "PLGotovina", "double precision")
        DodajPolje(IMEMDB, "TrgKnj", "PLKartica", "double precision")
        DodajPolje(IMEMDB, "TrgKnj", "PLCek", "double precision")
        DodajPolje(IMEMDB, "TrgKnj", "Obrc", "NVarChar(5)")
        DodajPolje(IMEMDB, "ListRadNal", "DodTekst", "NVarChar(3000)")
        DodajPolje(IMEMDB, "TrgKnj", "TipNaplate", "Int")
        DodajPolje(IMEMDB, "TrgKnj", "PVirm", "Int")
        ' This column goes to the IMELISTMDB database, not IMEMDB.
        DodajPolje(IMELISTMDB, "skladista", "Oznaka", "Int")
        DodajPolje(IMEMDB, "RadniNalozi", "SifProiz", "NVarChar(30)")
        DodajPolje(IMEMDB, "DokStavke", "SifProiz", "NVarChar(30)")
        DodajPolje(IMEMDB, "DokStavke", "NormKol", "double precision")
        DodajPolje(IMEMDB, "DokStavke", "UlPDV", "double precision")
        DodajPolje(IMEMDB, "ListRadNal", "Opis", "NVarChar(100)")
        DodajPolje(IMEMDB, "DozvTemp", "RednBroj", "double precision")
        DodajPolje(IMEMDB, "Postava", "NazivPorZast", "NVarChar(80)")
        DodajPolje(IMEMDB, "Postava", "MjestPorZast", "NVarChar(40)")
        DodajPolje(IMEMDB, "Postava", "AdresaPorZast", "NVarChar(100)")
        DodajPolje(IMEMDB, "Postava", "OIBPorZast", "NVarChar(30)")

        ' Besides creating the table, this replaces DodajTableAdres.DAcc with a new DataAccess.
        ' The obaviSQLkomanduLok calls later in this sub depend on that.
        DodajTabluRadNalProizv()

        DodajTabluTrebProizv()


        ' USE switches the batch to IMELISTMDB. The sysobjects check with TYPE 'u' makes the
        ' script rerunnable: if a user table named Proizvodjaci already exists, nothing runs. An
        ' existing table is never altered, so new columns must be added through DodajPolje.
        Dim comand As String = "USE " + IMELISTMDB + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + IMELISTMDB + ".dbo.sysobjects " & _
       "WHERE Name = 'Proizvodjaci' " & _
       "AND TYPE = 'u')" & vbCrLf & _
       "BEGIN" & vbCrLf & _
       "CREATE TABLE Proizvodjaci (" & _
              "Counter bigint IDENTITY," & _
              "Idb bigint," & _
              "Red_br bigint," & _
                           "Naziv NVarChar(30)," & _
                                        "Drzava NVarChar(20)," & _
              "CONSTRAINT [Proizvodjaci_COUNTER] PRIMARY KEY CLUSTERED" & _
              "(Counter))" & _
              "END"

        ' Same two routes as in the table subs. The proxy gets credentials and a URL built from
        ' IP_webservisa, and the local route sends the same command string through DAcc with
        ' TConnStr.
        If PREKO_WEB_SERVISA = True Then
            'WEB SERVISI
            Dim objNetCreds As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = objNetCreds
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ' Any result other than 5 counts as failure and only shows the message. The sub then
            ' goes on to the ListJedMj step either way.
            If ws.obaviSQLkomandu(comand, TConnStr) <> 5 Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        Else
            If DodajTableAdres.DAcc.obaviSQLkomanduLok(comand, TConnStr) <> 5 Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If
        ' frmListaJedMj reads ListJedMj from IMEMDB, which only FormirajBazuUgost created.
        comand = "USE " + IMEMDB + vbCrLf + "IF NOT EXISTS (SELECT * FROM " + IMEMDB + ".dbo.sysobjects WHERE Name = 'ListJedMj' AND TYPE = 'u')" & vbCrLf & _
            "BEGIN" & vbCrLf & "CREATE TABLE ListJedMj (Counter bigint IDENTITY,Broj int,Jed_mj NVarChar(5),CONSTRAINT [LMJ_Counter] PRIMARY KEY CLUSTERED (Counter))" & vbCrLf & "END"
        ' The result is ignored here, so a failure to create ListJedMj shows no message. The web
        ' route reuses the Credentials and Url already set on ws.
        If PREKO_WEB_SERVISA = True Then ws.obaviSQLkomandu(comand, TConnStr) Else DodajTableAdres.DAcc.obaviSQLkomanduLok(comand, TConnStr)

    End Sub
    ''' <summary>
    ''' Creates RadNalProizv in IMEMDB if it is missing. DodajTableAdres.DAcc is replaced on every
    ''' call, even when the web route is taken.
    ''' </summary>
    Public Sub DodajTabluRadNalProizv()

        DodajTableAdres.DAcc = New DataAccessLayer.DataAccess

        Dim objNetCreds As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

        ' Uses the same guarded CREATE pattern. Counter is an identity column and the clustered
        ' primary key under constraint LNP_Counter. Constraint names must be unique within the
        ' database, which is why TrebProizv uses TBP_Counter.
        Dim comand As String = "USE " + IMEMDB + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + IMEMDB + ".dbo.sysobjects " & _
                  "WHERE Name = 'RadNalProizv' " & _
                  "AND TYPE = 'u')" & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "CREATE TABLE RadNalProizv (" & _
                  "Counter bigint IDENTITY," & _
                  "Idb bigint," & _
                  "Red_br Int," & _
                  "SifProiz NVarChar(30)," & _
                  "Naziv NVarChar(100)," & _
                  "Kolicina double precision," & _
                  "BrKomIzd double precision," & _
                  "BrKomSkl double precision," & _
                  "ProsCijena double precision," & _
                  "ProsCenaIzd double precision," & _
                  "UkRNPVr double precision," & _
                  "UkRNPNormVr double precision," & _
                  "UkRNPIzdNormVr double precision," & _
                  "OdstupanjeRNP double precision," & _
                  "Oznaka Int," & _
                  "CONSTRAINT [LNP_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"


        If PREKO_WEB_SERVISA = True Then
            'WEB SERVISI
            ws.PreAuthenticate = True
            ws.Credentials = objNetCreds
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ' As in NadopuniBazu, only a result of 5 counts as success. The table name in the
            ' message tells the two table subs' failures apart.
            If ws.obaviSQLkomandu(comand, TConnStr) <> 5 Then
                MsgBox("RadNalProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        Else
            If DodajTableAdres.DAcc.obaviSQLkomanduLok(comand, TConnStr) <> 5 Then
                MsgBox("RadNalProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Creates TrebProizv in IMEMDB if it is missing, in the same way as DodajTabluRadNalProizv,
    ''' including the fresh DataAccess assigned to DodajTableAdres.DAcc.
    ''' </summary>
    Public Sub DodajTabluTrebProizv()

        DodajTableAdres.DAcc = New DataAccessLayer.DataAccess

        Dim objNetCreds As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

        ' Same guarded pattern. An existing TrebProizv keeps its columns, so any column added to
        ' this definition only reaches new databases.
        Dim comand As String = "USE " + IMEMDB + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + IMEMDB + ".dbo.sysobjects " & _
                  "WHERE Name = 'TrebProizv' " & _
                  "AND TYPE = 'u')" & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "CREATE TABLE TrebProizv (" & _
                  "Counter bigint IDENTITY," & _
                  "Idb bigint," & _
                  "Red_br Int," & _
                  "SifProiz NVarChar(30)," & _
                  "Naziv NVarChar(100)," & _
                  "Kolicina double precision," & _
                  "NarBrKom double precision," & _
                  "IzdBrKom double precision," & _
                  "OstZaIzd double precision," & _
                  "BrojKom double precision," & _
                  "Oznaka Int," & _
                  "IdbRn bigint," & _
                  "CONSTRAINT [TBP_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"


        If PREKO_WEB_SERVISA = True Then
            'WEB SERVISI
            ws.PreAuthenticate = True
            ws.Credentials = objNetCreds
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If ws.obaviSQLkomandu(comand, TConnStr) <> 5 Then
                MsgBox("TrebProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        Else
            If DodajTableAdres.DAcc.obaviSQLkomanduLok(comand, TConnStr) <> 5 Then
                MsgBox("TrebProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If

    End Sub

End Module
