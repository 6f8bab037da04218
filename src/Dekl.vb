Imports System.Windows.Forms
''' <summary>
''' Shared state for the whole program. Fields live as long as the process and keep the last value
''' written, so a form reading a presl field sees whatever the previous caller left there.
''' </summary>
Module Dekl
    Public Const GCONNECTION_ERROR_MSG As String = "Ne  mogu otvoriti tu bazu na SQL Server ili MSDE"
    ''' <summary>
    ''' The document-type codes in this block are all distinct. NADZ to NADZPOS and the printer
    ''' codes below reuse the same small numbers, so a value only means something inside its own
    ''' group.
    ''' </summary>
    Public Const POCSTANJE = 0
    Public Const PRIMKE = 1
    Public Const OTPREMNICE = 5
    Public Const NIVELACIJE = 3
    Public Const OTPISI = 14
    Public Const POVRATNICENAB = 8
    Public Const POVRATNICEPROD = 6
    Public Const MEDJUSKLADISNICE = 2
    Public Const INTIZD = 23
    Public Const ZAKLJ = 20
    Public Const INVENTURE = 16
    Public Const INVplus = 17
    Public Const INVminus = 18
    Public Const DNPROMET = 19
    Public Const RUCNENIVELACIJE = 21
    Public Const ZIRO = 24
    Public Const NALZARAST = 25
    Public Const NADZ = 1
    Public Const ODDOZV = 2
    Public Const SAMOPREGL = 3
    Public Const NADZPOS = 4
    ''' <summary>
    ''' Printer codes are not listed in value order: GALEB2 is 4, after COLIBRI 3.
    ''' </summary>
    Public Const BEZPRINTERA = 0
    Public Const GALEB1 = 1
    Public Const GALEB2 = 4
    Public Const COMTRADE = 2
    Public Const COLIBRI = 3
    Public POCETAKP = True
    Public NaslovEkrana = "Proizvodnja: "
    Public POCWS = True 'ako je True, onda pokazivac za web servis treba dodeliti defauktnu putanju u bazi

    Public OsnValuta As String
    Public LISTROBUSL 'kada se ponudi bilo koji izbor iz inventure ili utv zal, onda ako je LISTROBUSL=1, nastavlja sa daljim programom, a ako je LISTROBUSL0, zaustavlja dalji rad
    Public PreslGodina, SklBroj, TekSkladiste 'promenljiva za tekuce skladiste


    ''' <summary>
    ''' Fields declared without As are Object and late-bound, so they can hold numbers, strings or
    ''' DBNull. The piece-count dialog tests preslKolicina with IsDBNull.
    ''' </summary>
    Public NOVI 'da li je dokument novi ili postoji
    Public NOVIDOK
    Public RBTIP 'preuzima vrednost iz PRIMERN tabele unete pri otvaranju direkorijuma

    Public preslSifra, preslNaziv, preslArtikl, preslSpec, preslJed_mj 'Preuzimaju vrednost iz Popupa za presl. kalk.
    Public preslBarKod, preslPC, preslPCVal, preslProizvodac, preslMjera 'Preuzimaju vrednost iz Popupa za presl. kalk.
    Public preslTipPoreza, preslPCsaPDV, preslStopaPDV, preslMinKol, preslRed_br 'Preuzimaju vrednost iz Popupa za presl. kalk.
    Public preslSaldoN, PreslSifraGrupe, PreslNazivGrupe
    Public RedBrDok, RedBrKalk
    Public UPOZDEMO
    Public UkBrojObrisanih As Long

    Public DODAJ 'da li treba dodati ili izmeniti odgovor kod Nove stavke

    Public preslImeSkl, preslRedBrSkl, preslTipSkl
    Public preslPravilo, preslTipPravila, TIPPRESLIKAVANJA
    Public preslRabat1, preslRabat2, preslRabat3, preslRabat4, preslRabat5
    Public PreslKonto, TekCounter, PreslBroj, PreslTbr, preslMPC, SQLdemo
    Public PretPrethStanje, PretPrethJedCj
    Public PreslJedMj

    Public IDBPRIM, TRnNivSort, IDBRacuna, RBRN, IDBNivelacijeZaRn, GTIP, tOprema, tOpcija, TIPDODOPC, preslDodTekst, preslIdbDodTekst, preslImeDodTekst
    Public TDodTekst, TIdbDodTekst, TImeDodTekst
    Public UkUlIznNV, UkUlIznPV, UkUlIznPVBPDV, UkUlPDV 'ukupno na ulaz nova vrijednost, a na izlazu prodajna vr sa PDV-om, prodajna vrijednost bez PDV-a i ukupan iznos PDV-a
    Public UkPV, UkPVBPDV, UkPDV 'ukupna prodajna vrijednost, prodajna v bez Pdv-a i ukupan iznos PDV-a

    Public TipPovratnice 'ako je 1 povratnice od kupca, ako je 2, povratnice dobavljacu ili vraceno od lokacije
    Public VEZANAPOVRATNICA
    Public IDBPrimke, IDBOtpremnice, TFajlZaPrikaz
    Public tPathFajlZaStampu

    Public UkZavTr 'varijable za strukture tarifa
    Public RbTK, SlijedeciRbTK
    Public FPrinter 'tip printera

    Public PreslIDBOtp 'prevodilac ID-a pri kopiranju dokumenata

    Public UVEKISTIDODTEKST = 0 'ako je 1, dodatni tekst stampaj i ako nema tretmana u Tarifi, ako je 0, onda samo ako ima tretman u tarifi
    Public AMBJCJ = 0 'vrednost 1 znaci da je stampa IZometro u ReportView-u, a vrednost 2 znaci da se on pokrece sa Primer stampa. ako je 0, pokrece se sa Primera
    Public PORTNALJ
    Public BRPROIZPODOK As Integer = 2 'Broj primeraka koji je fiksno definisan za sve poslovne knjige, zavisi od prodjene Pr-ke
    'definicija za reale
    Public GLPT
    'Aktivni Id-evi phoenix baza
    Public FinID
    Public VelID
    Public ArhID

    Public FFONT
    'ID broj radnog naloga
    Public PreslIDBRadNal, RadNalGodina, TipProzora

    Public RBRNL
    ''' <summary>
    ''' The piece-count dialog reads preslKolicina as the ordered count and PreslBrKomIzd as already
    ''' issued, and TipProzora picks its mode (1 or 2). It writes the accepted count to
    ''' PreslBROJKOMADA only when OK is pressed with a non-blank entry.
    ''' </summary>
    Public preslKolicina, PreslBrKomIzd, PreslBROJKOMADA, preslRNKolicina
    ''' <summary>
    ''' The dialog sets INIKolicina to the ordered count and OSTIZD to the remaining count, e.g. 10
    ''' ordered and 4 issued gives 6.
    ''' </summary>
    Public PreslUkVr, PreslBrKomSkl, INIKolicina, OSTIZD
    'promenljive koje se preslikavaju iz kalk posla u radni nalog i definicije narudzbenice
    Public preslSifraProizvodaKopiraj, preslNazivProizvodaKopiraj, PreslRNBroj, PreslValuta 'valuta u kojoj je art definisan
    Public SORTLA = 0, SPECSORTLA = 0 'ako je sort = 1 onda nema sortiranja u laminatu, al sa ista dva zbrajanja
    Public UGOSTITELJ = False 'Varijabla koja se koristi da se uključi tarifa za usluge u ugostiteljstvu
    Public SORTLAStr = ""
    Public PreslSelectSifraGrupe = "" 'Varijabla koja sadrži id biranih grupa (Dodaje se u from uslov)


    Public JePROIZVOD = False, TIPTREBOVANJA = 0
    Public NACINSTAMPANJA

    ''' <summary>
    ''' Bounds are inclusive, so this is one row of four columns. ReDim Preserve can only resize the
    ''' last dimension.
    ''' </summary>
    Public ObrisaneStavke(0, 3) As String 'niz potreban za  brisanje dodatne opreme
End Module
