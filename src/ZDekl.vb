''' <summary>
''' Declares the program's shared state as public module-level constants, fields and arrays, with no
''' methods, so code anywhere in the project can read or overwrite any of them and the last
''' assignment wins. Most fields have no As clause and are therefore typed Object; they start as
''' Nothing unless an initializer stores a boxed value such as 0, -1, "", "1" or True. Integer
''' constant groups give small fixed codes that variables are compared against, while long blocks of
''' numeric fields hold amounts, taxes and totals that start at 0 or Nothing until other code fills
''' them. Fixed-size arrays are allocated here with explicit upper bounds, and drzave carries a
''' country table with ISO 3166-1 codes. Nothing in this module resets a field, so a value written
''' during a run stays until something overwrites it.
''' </summary>
Module ZDekl
    ''' <summary>
    ''' GODINA and TMODULS share the As Object clause, and VERZIJA has no clause, so it is Object as
    ''' well. TMODUL starts at -1, a value that none of the module constants below uses, so it
    ''' matches no module code until assigned.
    ''' </summary>
    Public GODINA, TMODULS As Object, TMODUL = -1, VERZIJA
    ''' <summary>
    ''' LOCAL, LAN and VPN are the distinct codes 0, 1 and 2. Because 0 is also the default of an
    ''' unassigned Integer, an Integer that was never set compares equal to LOCAL.
    ''' </summary>
    Public Const LOCAL = 0
    Public Const LAN = 1
    Public Const VPN = 2
    ''' <summary>
    ''' URA and IRA reuse the numbers 0 and 1 that LOCAL and LAN already have, so only the constant
    ''' name tells which set a variable belongs to; comparing a value with a constant from another
    ''' set compiles but mixes meanings.
    ''' </summary>
    Public Const URA = 0
    Public Const IRA = 1
    ''' <summary>
    ''' The module codes run 0, 1 and then 3 through 19, so no constant in this group has the value
    ''' 2. MADRES (16) is also used further down to size the NaziviOblika array, so changing it
    ''' changes that array's length.
    ''' </summary>
    Public Const MKNJIG = 0
    Public Const MFIN = 1
    Public Const MPLA = 3
    Public Const MMAT = 4
    Public Const MROB = 5
    Public Const MMLP = 6
    Public Const MMLPOS = 7
    Public Const MOBRT = 8
    Public Const MUGOST = 9
    Public Const MVIRM = 10
    Public Const MPROIZ = 11
    Public Const MHON = 12
    Public Const MOSNSR = 13
    Public Const MSZR = 14
    Public Const MKONTR = 15
    Public Const MADRES = 16
    Public Const MBLAG = 17
    Public Const MPUTN = 18
    Public Const MKAM = 19
    ''' <summary>
    ''' HRV through ALB are the consecutive codes 0 to 6. JEZIK, declared further down, starts at 0,
    ''' the same value as HRV.
    ''' </summary>
    Public Const HRV = 0
    Public Const ENG = 1
    Public Const GER = 2
    Public Const ITA = 3
    Public Const ESP = 4
    Public Const SLO = 5
    Public Const ALB = 6

    ''' <summary>
    ''' The VRZ_ switches are declared without As, so each one is an Object holding a boxed Boolean.
    ''' The twenty on these first lines start True and the nine after them start False, and because
    ''' they are Public any code can flip them at run time.
    ''' </summary>
    Public VRZ_KOLONAARTIKL = True
    Public VRZ_KOLONASPEC = True
    Public VRZ_BROJKOMUJMJ = True
    Public VRZ_PRESLIKAJURACUN = True
    Public VRZ_DATUMDOSPECA = True
    Public VRZ_DATUMDPO = True
    Public VRZ_OBRPDV = True
    Public VRZ_LEVEKOLONE = True
    Public VRZ_UPRDUGMAD = True
    Public VRZ_DEVIZNIIZLRN = True
    Public VRZ_OTVSTAVKE = True
    Public VRZ_AVANSI = True
    Public VRZ_UPRAVLJANJERECIMA = True
    Public VRZ_UBACIRED = True
    Public VRZ_IZDVAJANJE = True
    Public VRZ_PRETRAZIVANJE = True
    Public VRZ_UKUPNIPRIKAZ = True
    Public VRZ_FAKTURE = True
    Public VRZ_KUPDOB = True
    Public VRZ_UPISUURAIRA = True
    Public VRZ_AUTOSERVIS = False
    Public VRZ_OMOGIZMJLA = False
    Public VRZ_OMOGIZMJRBRN = False
    Public VRZ_StampajHub3 = False
    Public VRZ_StampajSEPA = False
    Public VRZ_SIFRAPDV1 = False
    Public VRZ_SIFRAPDV2 = False
    Public VRZ_SIFRAPDV3 = False
    Public VRZ_NEPLRAC = False
    ''' <summary>
    ''' None of these connection and login fields has a type or an initializer, so each reads as
    ''' Nothing until some code assigns it.
    ''' </summary>
    Public PREKO_WEB_SERVISA, ImeServera, Authent, LoginID, Password
    Public VALUTA, PRESLPARTN, PONISTI, PRESLIKAJ, AUT
    ''' <summary>
    ''' The partner fields on this line and the next two hold one partner's data at a time in
    ''' globals. Loading another partner means overwriting each field, and any field that is not
    ''' rewritten keeps the value from the previous partner.
    ''' </summary>
    Public StrBrojPartnera, BrojPartnera, ImePartnera, Kategorija, NacinPlacPartnera, OsigurPlacPartnera
    Public EmailPartnera, WwwPartnera, POCST, MatbrPartnera, RegBrojPartnera, SifraDjelPartnera, SjPartnera, PostBrPartnera, FaxPartnera, TelPartnera, DrzPartnera, OsPartnera
    ''' <summary>
    ''' In this list the As Object clause covers every name up to BankaPartnera. IDPartnPartnera
    ''' starts at -1, and the IBAN, SWIFT and country-code fields start as empty strings rather than
    ''' Nothing.
    ''' </summary>
    Public PreslNazivKom, PreslRbKom, Adresa_partnera, ZiroRnPartnera, ObvPDVaPartnera, PoljopPartnera, InoTipPartnera, OIBPartnera, BankaPartnera As Object, IDPartnPartnera = -1, IbanPartnera = "", SwiftPartnera = "", KodDrzavePartnera = ""
    Public TECAJ, RbVal, StopaPDV, PreslDatum, OBLIK
    Public ImeReporta, ReportFormula, PunoImeReporta, ImeFajlReport

    ''' <summary>
    ''' DEMO is a typed Boolean, so without an initializer it starts False.
    ''' </summary>
    Public DEMO As Boolean  ''če je DEMO tada je True, ako je normalna verzija tada je False
    ''' <summary>
    ''' DEMOPORUKA and DEMOPORUKA3 only hold the message text, which names limits of 10 and 3 rows;
    ''' no row count is checked in this module.
    ''' </summary>
    Public Const DEMOPORUKA = "U DEMO verziji ne može više od 10 redaka."
    Public Const DEMOPORUKA3 = "U DEMO verziji ne može više od 3 retka."
    Public LayoutPath As String

    ''' <summary>
    ''' VidKolone(100) has an upper bound of 100, so it gives 101 Object slots, indexed 0 to 100,
    ''' each Nothing at start.
    ''' </summary>
    Public VidKolone(100)
    Public LAYOUTIPRIKAZ As Boolean
    ''' <summary>
    ''' All three names take the trailing As String, so Atekst1 is a String too. Each starts as
    ''' Nothing, not as an empty string.
    ''' </summary>
    Public UrImeTable, UrImeBaze, Atekst1 As String
    ''' <summary>
    ''' KupDobci has empty parentheses, so it is a String array reference that stays Nothing until
    ''' ReDim or an assignment gives it storage. MaxKD has no clause and is an Object.
    ''' </summary>
    Public KupDobci() As String, MaxKD
    ''' <summary>
    ''' IDB and preslIdbKonRn are Long and start at 0.
    ''' </summary>
    Public IDB As Long, preslIdbKonRn As Long
    ''' <summary>
    ''' The As clauses split this line into three groups: KOPIJA is Boolean, StopaPDVP and
    ''' StopaPDVPolj are Object, and PocDatum and ZavDatum are Date, starting at Date's default of
    ''' midnight on 1 January of year 1.
    ''' </summary>
    Public KOPIJA As Boolean, StopaPDVP, StopaPDVPolj As Object, PocDatum, ZavDatum As Date
    Public RbFirme
    Public ime_firme, adr_firme, rac_firme, matbr_firme
    ''' <summary>
    ''' iban_firme and swift_firme start as empty strings, while tel_firme, fax_firme and grad have
    ''' no initializer and start as Nothing.
    ''' </summary>
    Public iban_firme = "", swift_firme = "", tel_firme, fax_firme, grad
    Public sifradj_firme, nazivdj_firme, nadlpup_firme, postbr_firme, opcina_firme, zupanija_firme, mobilni_firme, pib_firme, OIB_firme
    ''' <summary>
    ''' porbr_firme through regbr_firme share the As Object clause. TSifSjedFirme stands apart with
    ''' its own initializer and starts as an empty string.
    ''' </summary>
    Public porbr_firme, email_firme, drzava_firme, banka_firme, www_firme, regbr_firme As Object, TSifSjedFirme = ""
    Public OBVPDVAFIRME
    Public PostavaPath
    ''' <summary>
    ''' The shared As Boolean makes both NOVAFIRMA and SQLSPOJEN Boolean, so each starts False.
    ''' </summary>
    Public NOVAFIRMA, SQLSPOJEN As Boolean

    Public PROMJENA, IMELISTMDB, IMEUIMDB, JEDINICA, JedStr, ODJEL, OdjStr, IMEMDB, IMEFINMDB, IMEROBMDB, RBPartnera

    Public TConnStr
    ''' <summary>
    ''' dsRPT is a typed DataSet reference that is Nothing until a DataSet is assigned, so reading
    ''' its Tables before that throws a NullReferenceException.
    ''' </summary>
    Public dsRPT As DataSet

    ''' <summary>
    ''' The fields on this line and the next have no type and no initializer, so each is an Object
    ''' holding Nothing until set. Nothing in this module builds or checks their contents.
    ''' </summary>
    Public PreslOdjel, KUPDOB, TIPP, PreslIme, DemoTekst, PreslIDB, PreslIDB2, DODAVANJE, PreslSQLPeriod, PreslSQLOrgJed, PreslSQLOdj, PreslSQLPrethPeriod
    Public PreslSQLPeriodRP, PreslSQLOrgJedRP, PreslSQLOdjRP, PreslSQLPrethPeriodRP, PreslNSaldo, PreslPSaldo, PreslStanje, RbTKZPC

    Public TipDodavanja, preslOpis, preslDokOpis, preslSpecOpis, RabKatPartnera, TipRabPartnera, RabatPartnera
    ''' <summary>
    ''' preslRedBrZap through preslIDZap share As Object. TIDZap and TRedBrZap start at -1 instead
    ''' of Nothing, so a test for -1 tells whether they have been set since start-up, as long as no
    ''' code stores -1 in them.
    ''' </summary>
    Public preslRedBrZap, STATDOZV, preslSTATDOZV, TImeZap, preslIDZap As Object, TIDZap = -1, TRedBrZap = -1

    ''' <summary>
    ''' The Pohrana fields up to PohranaImeFirme share As Object. Only PohranaFilter is a String,
    ''' and it starts as an empty string.
    ''' </summary>
    Public ImeHelpFajla, PohranaPath, PohranaFajl, PohranaDir, PohranaTip, PohranaImeTipa, PohranaDatum, PohranaImeFirme As Object, PohranaFilter As String = ""
    Public NOVAUFA
    Public PreslPDVOpst, PreslPDVPos
    Public GlobalGRESKA
    ''' <summary>
    ''' Every name on this line takes the trailing As Double, so all eighteen fields (six Izn, six
    ''' Por1 and six Por2) are Double and start at 0.0.
    ''' </summary>
    Public IznUR, IznPolj, IznPr, IznUv, IznIzuz, IznAv, Por1UR, Por1Polj, Por1Pr, Por1Uv, Por1Izuz, Por1Av, Por2UR, Por2Polj, Por2Pr, Por2Uv, Por2Izuz, Por2Av As Double
    ''' <summary>
    ''' The As clauses split this line: UkIzn through UkUv1 are Double, UkIzuz1 and UkAv1 are Object
    ''' and start as Nothing, and NeopPolj is Double again. Arithmetic that mixes an Object total
    ''' with a Double total goes through late binding.
    ''' </summary>
    Public UkIzn, UkPor, UkPor11, UkPor12, UkUR1, UkPolj1, UkPr1, Uk111, UkUv1 As Double, UkIzuz1, UkAv1 As Object, NeopPolj As Double
    ''' <summary>
    ''' The amount and tax fields on this line and the next are all Double and start at 0.0.
    ''' </summary>
    Public IznURMOdb, IznPrMOdb, Por1URMOdb, Por1PRMOdb As Double
    Public IznPoljMOdb, IznUvMOdb, Por1PoljMOdb, Por1UvMOdb As Double
    ''' <summary>
    ''' On this line IznAvMOdb and IznIzuzMOdb are Object, while Por1IzuzMOdb and Por1AvMOdb are
    ''' Double, so the Av and Izuz amounts and their taxes do not share a type.
    ''' </summary>
    Public IznAvMOdb, IznIzuzMOdb As Object, Por1IzuzMOdb, Por1AvMOdb As Double

    ''' <summary>
    ''' NeopUr through NeopAv share As Object and start as Nothing. PorUk, UkPP, UkPP12 and UkIznos
    ''' are Double and start at 0.0.
    ''' </summary>
    Public NeopUr, NeopUv, NeopPr, UkNeop, NeopIzuz, NeopAv As Object, PorUk, UkPP, UkPP12, UkIznos As Double ' Dodao pp za pp tabelu

    Public StSRAZPORODB, TOIB2, TJMBG, TipUplPDV

    ''' <summary>
    ''' The totals on this line and the next two have no As clause and no initializer, so each is an
    ''' Object that reads as Nothing until first assigned.
    ''' </summary>
    Public NPOUR, NPOVP, NPOPr, NPOUk, OPIUR, OPIVP, OPIPr, OPIUk, OPOUR, OPOVP, OPOPr, OPOUk, POOUR, POOVP, POOPr, POOUk, POPUR, POPVP, POPPr, POPUk
    Public KPOUR, KPOVP, KPOPr, KPOUk, KPPUR, KPPVP, KPPPr, KPPUk
    Public UkUR, UkVP, UkPr, Uk11

    Public St0UR, St0VP, St0Pr, St0UK
    ''' <summary>
    ''' T001 to T061 start as Nothing, while the TN001 series further down starts at 0. Code that
    ''' reads both series cannot assume they start from the same value.
    ''' </summary>
    Public T001, T002, T003, T004, T005, T006, T007, T008, T009, T010, T011, T012, T013, T014, T015, T016, T017, T018, T019, T020
    Public T021, T022, T023, T024, T025, T026, T027, T028, T029, T030, T031, T032, T033, T034, T035, T036, T037, T038, T039, T040
    Public T041, T042, T043, T044, T045, T046, T047, T048, T049, T050, T051, T052, T053, T054, T055, T056, T057, T058, T059, T060, T061
    Public T103, T104, T105, T106, T107, T108, T109, T110, NOVIOBRAZAC
    ''' <summary>
    ''' The fields on this line follow one seven-part pattern for each suffix IR, Av, Iz, Sops,
    ''' Ispr, Mlp and Uk: OsnOpst, PDVOpst, OsnPos, PDVPos, OslPor1, OslPor2 and an Uk total,
    ''' followed by sums named UkXIzn and UkXPDV. All of them are untyped and start as Nothing.
    ''' </summary>
    Public OsnOpstIR, PDVOpstIR, OsnPosIR, PDVPosIR, OslPor1IR, OslPor2IR, UkIR, OsnOpstAv, PDVOpstAv, OsnPosAv, PDVPosAv, OslPor1Av, OslPor2Av, UkAv, OsnOpstIz, PDVOpstIz, OsnPosIz, PDVPosIz, OslPor1Iz, OslPor2Iz, UkIz, OsnOpstSops, PDVOpstSops, OsnPosSops, PDVPosSops, OslPor1Sops, OslPor2Sops, UkSops, OsnOpstIspr, PDVOpstIspr, OsnPosIspr, PDVPosIspr, OslPor1Ispr, OslPor2Ispr, UkIspr, OsnOpstMlp, PDVOpstMlp, OsnPosMlp, PDVPosMlp, OslPor1Mlp, OslPor2Mlp, UkMlp, OsnOpstUk, PDVOpstUk, OsnPosUk, PDVPosUk, OslPor1Uk, OslPor2Uk, UkUk, UkIRIzn, UkAvIzn, UkIzIzn, UkIIzn, UkIRPDV, UkAvPDV, UkIzPDV, UkIPDV, UkI, UkSopsIzn, UkIsprIzn, UkMlpIzn, UkSopsPDV, UkIsprPDV, UkMlpPDV

    Public PrethNSaldo, PrethPSaldo, PrethStanje, PrethIDB, PrethTip, PretPrethPSaldo, PrethJedCj, PrethPC
    Public RBUPLPOR
    Public ImeFajlaSch, ImeBazeSch, NazivZiroRn, BrZiro
    ''' <summary>
    ''' RPTSortField1 through HeadClickField share As Object. RPTSortDirection is the only one with
    ''' an initializer, and it starts at 1.
    ''' </summary>
    Public RPTSortField1, RPTSortField2, RPTSortField3, RPTSortTableIme, HeadClickField As Object, RPTSortDirection = 1
    Public c1keykod
    Public BrisiRBFirmme, BrisiIMELISTMDB, BrisiImeFirme, BrisiIMEUIMDB
    Public OBRISANACITAVAFIRMA
    Public GTekKol, GTekSaldN, GTekSaldP, GTbr1, GTbr2, GTbr3
    Public TTekIDBZPCGl, UkObrNV
    ''' <summary>
    ''' DozvoliRobUsl closes the As Object group. preslOpMarza starts at 0, while TZabrIzmjene and
    ''' PreslZabrIzmjene start as Nothing.
    ''' </summary>
    Public PRIKAZUJ_USLUGE, PRIKAZUJ_NORMATIV, preslRobUsl, DozvoliRobUsl As Object, preslOpMarza = 0, TZabrIzmjene, PreslZabrIzmjene
    Public ZADNJIDOK, PreslIDPartn
    Public SER_BROJ
    ''' <summary>
    ''' MKorisnici(300, 20) As String allocates a 301 by 21 grid of Strings, indexed 0 to 300 and 0
    ''' to 20, with each element Nothing. TBrojKrsnk is an Integer starting at 0, and MrezaKrsnk
    ''' starts at 1, the same number as the LAN constant.
    ''' </summary>
    Public MKorisnici(300, 20) As String, TImeKrsnk = "", TSerBrojKrsnk, TGradKrsnk, TAdresaKrsnk, TBrojFirmiKrsnk, WebServisKrsnk As Object, TBrojKrsnk As Integer, MrezaKrsnk = 1
    ''' <summary>
    ''' BlokDatum starts as text in an Object rather than as a Date value. BlokKrsnk starts as the
    ''' text "Nista".
    ''' </summary>
    Public BlokDatum = "01.01.1459", BlokKrsnk = "Nista"
    Public preslNormativ, preslSifraNorm, preslNazivNorm

    Public TVERZIJA, TESTMODE
    Public IznUvOb, IznUvAv, IznUvIzuz, PDVUvOb, PDVUvAv, PDVUvIzuz, IznPoljOb, IznPoljAv, IznPoljIzuz, PDVPoljOb, PDVPoljAv, PDVPoljIzuz, IznOstOb, IznOstAv, IznOstIzuz, PDVOstOb, PDVOstAv, PDVOstIzuz
    Public IznUkOb, PDVUkOb, IznUkAv, PDVUkAv, IznUkIzuz, PDVUkIzuz, IznUkUl, PDVUKUl, IznUvUk, PDVUvUk, IznPoljUk, PDVPoljUk, IznOstUk, PDVOstUk
    Public preslUvoz, preslPolj, preslTipAvansa, preslIznosUDin
    ''' <summary>
    ''' TKntKupZem through ZirKonto share As Object and start as Nothing, while the four EU account
    ''' fields start as empty strings.
    ''' </summary>
    Public TKntKupZem, TKntDobZem, KupKonto, DobKonto, BlagKonto, ZirKonto As Object, KupKontoRobEU = "", KupKontoUslEU = "", DobKontoRobEU = "", DobKontoUslEU = ""
    Public LAPath, LANaziv, PomocDir
    Public preslParitet, preslNacinPlac, preslOsigurPlac, preslNarPotp, preslMestoIzdavanja
    Public preslRobuIzdao, preslRacunIzdao, preslOdgovornoLice, preslRobuPrimio, preslRacunPrimio, preslPozivNaBroj

    Public IP_webservisa, NacinPristupaWS
    ''' <summary>
    ''' Both CrdntKorisnIme and CrdntLozinka take the As String clause and start as Nothing.
    ''' </summary>
    Public CrdntKorisnIme, CrdntLozinka As String
    Public IMEVIRMMDB, UkBrVirmana, UkBrVirmana2
    ''' <summary>
    ''' VirmPodaci and VirmPodaci2 are each 2 by 9 String grids, indexed 0 to 1 and 0 to 8.
    ''' PreslIzdvTipSkl starts at 0 and ArhiviranjeIzModula starts at False.
    ''' </summary>
    Public VirmPodaci(1, 8) As String, VirmPodaci2(1, 8) As String, PreslIzdvTipSkl = 0, ArhiviranjeIzModula = False
    Public RBARH, IDARH, ArhivaPath, ArhivaNaziv, GAktiviraj, GModul, GFirma, GBrFirme, GGodina, VERZIJAARH, NOVA, ArhivaPathDan
    Public ArhivaDatum, TipArhive, IDDnArh, DnArhDatum, DnArhNaziv, ArhiveDatum, ArhiveModul, ArhiveFirma, ArhiveStaza, ArhiveFajl, ArhiveGodina
    Public TipRestauriranja
    ''' <summary>
    ''' Each of these three constant pairs starts at 1, so 0, the default of an unassigned Integer,
    ''' matches none of them and can stand for "no choice made".
    ''' </summary>
    Public Const DNEVNA = 1, POJEDINACNA = 2
    Public Const SKRAC = 1, PUNA = 2
    Public Const UL = 1, IZL = 2
    ''' <summary>
    ''' IdbFakt, TipFakt and PreslTipUplate share As Object and start as Nothing. SelectedNodeName1
    ''' and SelectedNodeName2 start as empty strings.
    ''' </summary>
    Public IdbFakt, TipFakt, PreslTipUplate As Object, SelectedNodeName1 = "", SelectedNodeName2 = ""
    ''' <summary>
    ''' PočPOZDRAV contains the letter č, which VB identifiers allow, and every reference must spell
    ''' it the same way. TTecaj starts at 1, so any amount multiplied by it stays unchanged until
    ''' another rate is stored.
    ''' </summary>
    Public TMachineName As Object, PočPOZDRAV = 1, VLPCENE = True, FIXDIN = True, TTecaj = 1
    Public PomocPath, preslAdresaBanke, preslMatbrBanke
    ''' <summary>
    ''' ImeTblTrgKnj starts as the text "TrgKnj" and TImeKomerc as "Nadzornik". NIMELIST, last on
    ''' the line, has no initializer and starts as Nothing.
    ''' </summary>
    Public OBRACUNAVAJ = True, OTVOBRCN = False, TekTekst = "", ImeTblTrgKnj = "TrgKnj", OBRNIV = True, TRbKomerc = 0, TImeKomerc = "Nadzornik", PROMO = False, preslGotProizv = 0, TScreenWidth = 0, REGISTROVAN = 0, NIMELIST
    ''' <summary>
    ''' preslBojaPozadine and preslBojaPozadineARGB share As Object. LokacijaPozadine starts as the
    ''' text "0", not the number 0.
    ''' </summary>
    Public preslSlikaArtiklaPath = "", PRELIKAJVALUTU = False, preslBojaPozadine, preslBojaPozadineARGB As Object, LokacijaSlike = "", LokacijaPozadine = "0", NEPROVERAVAJBAZE = 0, brkrk = 0, PreslSifraGrupeCene = ""
    Public VRZ_IZMJENA_KOL_U_NIVELACIJAMA = False
    ''' <summary>
    ''' RentDatum and RentDatum2 are held as text, like BlokDatum. The remaining fields on this line
    ''' start at 0 or False.
    ''' </summary>
    Public IZNAJMLJEN = 0, RentDatum = "01.02.1459", RentDatum2 = "01.03.1459", PRESLIKAJ_ULRN = False, GBROJDANA = 0, VERZIJAWINDOWSA = 0
    ''' <summary>
    ''' SkladOznaka(100) and MaxRbSkl fall under As Object, which gives a 101-slot Object array and
    ''' one Object field. DEMORENT starts True, while SAMOPREGLEDAVANJE starts False.
    ''' </summary>
    Public SkladOznaka(100), MaxRbSkl As Object, SAMOZBIRNO = 0, PRIKAZIZBSKL = 0, DEMORENT = True, SAMOPREGLEDAVANJE = False
    '------- Dodana su polja za iznos, porez na iznos za oslobodjenje od obracunavanja PDV-a
    Public IznsObSt1 = 0, IznsObSt2 = 0, PDVObSt1 = 0, PDVObSt2 = 0, ObNepodOp = 0, ObOslPorIzv = 0, ObOslPorUTuzem = 0, ObOslPorOst = 0, ObIznSt0 = 0, UkIznsOb = 0
    ''' <summary>
    ''' Each row in this block, including the one above, repeats the same ten fields for a different
    ''' prefix (Ob, VP, Prdjm, Izvz and UK_): St1 and St2 amounts and taxes, NepodOp, OslPorIzv,
    ''' OslPorUTuzem, OslPorOst, IznSt0 and a total. Every one of them starts at 0, stored in an
    ''' Object.
    ''' </summary>
    Public IznsVPSt1 = 0, IznsVPSt2 = 0, PDVVPSt1 = 0, PDVVPSt2 = 0, VPNepodOp = 0, VPOslPorIzv = 0, VPOslPorUTuzem = 0, VPOslPorOst = 0, VPIznSt0 = 0, UkIznsVP = 0
    Public IznsPrdjmSt1 = 0, IznsPrdjmSt2 = 0, PDVPrdjmSt1 = 0, PDVPrdjmSt2 = 0, PrdjmNepodOp = 0, PrdjmOslPorIzv = 0, PrdjmOslPorUTuzem = 0, PrdjmOslPorOst = 0, PrdjmIznSt0 = 0, UkIznsPrdjm = 0
    Public IznsIzvzSt1 = 0, IznsIzvzSt2 = 0, PDVIzvzSt1 = 0, PDVIzvzSt2 = 0, IzvzNepodOp = 0, IzvzOslPorIzv = 0, IzvzOslPorUTuzem = 0, IzvzOslPorOst = 0, IzvzIznSt0 = 0, UkIznsIzvz = 0
    Public UK_IznsSt1 = 0, UK_IznsSt2 = 0, UK_PDVSt1 = 0, UK_PDVSt2 = 0, UK_NepodOp = 0, UK_OslPorIzv = 0, UK_OslPorUTuzem = 0, UK_OslPorOst = 0, UK_IznSt0 = 0, UK_UkIzns = 0
    ''' <summary>
    ''' The _23 and _25 variants on this line and the next two exist only for St1 amounts and taxes,
    ''' not for St2 or St3.
    ''' </summary>
    Public UK_IznsSt1_23 = 0, UK_IznsSt1_25 = 0, IznsObSt1_23 = 0, IznsObSt1_25 = 0, PDVObSt1_23 = 0, PDVObSt1_25 = 0, UK_PDVSt1_23 = 0, UK_PDVSt1_25 = 0
    Public IznsVPSt1_23 = 0, IznsVPSt1_25 = 0, PDVVPSt1_23 = 0, PDVVPSt1_25 = 0, IznsPrdjmSt1_23 = 0, IznsPrdjmSt1_25 = 0, PDVPrdjmSt1_23 = 0, PDVPrdjmSt1_25 = 0
    Public IznsIzvzSt1_23 = 0, IznsIzvzSt1_25 = 0, PDVIzvzSt1_23 = 0, PDVIzvzSt1_25 = 0
    ''' <summary>
    ''' This row repeats a seven-field pattern (OsnSt1, PDVSt1, OsnSt2, PDVSt2, OslPor1, OslPor2 and
    ''' a total) for Ob, VP and Prdjm. The VP total is named UkVPr; UkVP is a separate untyped field
    ''' declared earlier that starts as Nothing.
    ''' </summary>
    Public OsnSt1Ob = 0, PDVSt1Ob = 0, OsnSt2Ob = 0, PDVSt2Ob = 0, OslPor1Ob = 0, OslPor2Ob = 0, UkOb = 0, OsnSt1VP = 0, PDVSt1VP = 0, OsnSt2VP = 0, PDVSt2VP = 0, OslPor1VP = 0, OslPor2VP = 0, UkVPr = 0, OsnSt1Prdjm = 0, PDVSt1Prdjm = 0, OsnSt2Prdjm = 0, PDVSt2Prdjm = 0, OslPor1Prdjm = 0, OslPor2Prdjm = 0, UkPrdjm = 0
    ''' <summary>
    ''' The same pattern continues for Uvz. After it come _1 and _2 splits of each PDVSt1 and PDVSt2
    ''' field and a Rob variant of the Uvz fields; the matching Usl variant is on the next line.
    ''' </summary>
    Public OsnSt1Uvz = 0, PDVSt1Uvz = 0, OsnSt2Uvz = 0, PDVSt2Uvz = 0, OslPor1Uvz = 0, OslPor2Uvz = 0, UkUvz = 0, PDVSt1Ob_1 = 0, PDVSt1Ob_2 = 0, PDVSt2Ob_1 = 0, PDVSt2Ob_2 = 0, PDVSt1VP_1 = 0, PDVSt1VP_2 = 0, PDVSt2VP_1 = 0, PDVSt2VP_2 = 0, PDVSt1Prdjm_1 = 0, PDVSt1Prdjm_2 = 0, PDVSt2Prdjm_1 = 0, PDVSt2Prdjm_2 = 0, PDVSt1Uvz_1 = 0, PDVSt1Uvz_2 = 0, PDVSt2Uvz_1 = 0, PDVSt2Uvz_2 = 0, OsnSt1UvzRob = 0, PDVSt1UvzRob = 0, OsnSt2UvzRob = 0, PDVSt2UvzRob = 0
    Public OsnSt1UvzUsl = 0, PDVSt1UvzUsl = 0, OsnSt2UvzUsl = 0, PDVSt2UvzUsl = 0
    Public OsnSt1UvzRob_23 = 0, OsnSt1UvzRob_25 = 0, PDVSt1UvzRob_23 = 0, PDVSt1UvzRob_25 = 0, UK_PdvOpst_23 = 0, PDVSt1Ob_23 = 0, PDVSt1VP_23 = 0, PDVSt1Prdjm_23 = 0, PDVSt1Uvz_23 = 0
    Public UK_PdvOpst_25 = 0, PDVSt1Ob_25 = 0, PDVSt1VP_25 = 0, PDVSt1Prdjm_25 = 0, PDVSt1Uvz_25 = 0, UK_PdvOpst_1_23 = 0, PDVSt1Ob_1_23 = 0, PDVSt1VP_1_23 = 0, PDVSt1Prdjm_1_23 = 0, PDVSt1Uvz_1_23 = 0, UK_PdvOpst_2_23 = 0, PDVSt1Ob_2_23 = 0, PDVSt1VP_2_23 = 0, PDVSt1Prdjm_2_23 = 0, PDVSt1Uvz_2_23 = 0
    ''' <summary>
    ''' PDVSt1Uvz_2_25, last on this line, has no initializer, so it starts as Nothing while every
    ''' other field on the line starts at 0.
    ''' </summary>
    Public UK_PdvOpst_1_25 = 0, PDVSt1Ob_1_25 = 0, PDVSt1VP_1_25 = 0, PDVSt1Prdjm_1_25 = 0, PDVSt1Uvz_1_25 = 0, UK_PdvOpst_2_25 = 0, PDVSt1Ob_2_25 = 0, PDVSt1VP_2_25 = 0, PDVSt1Prdjm_2_25 = 0, PDVSt1Uvz_2_25
    Public OsnSt1UvzUsl_23 = 0, PDVSt1UvzUsl_23 = 0, OsnSt1UvzUsl_25 = 0, PDVSt1UvzUsl_25 = 0, UK_OsnOpst_23 = 0, UK_OsnOpst_25 = 0, OsnSt1Ob_23 = 0, OsnSt1VP_23 = 0, OsnSt1Prdjm_23 = 0, OsnSt1Uvz_23 = 0, OsnSt1Ob_25 = 0, OsnSt1VP_25 = 0, OsnSt1Prdjm_25 = 0, OsnSt1Uvz_25 = 0
    Public UK_OsnOpst = 0, UK_PdvOpst = 0, UK_OsnPos = 0, UK_PDVPos = 0, UK_OslPor1 = 0, UK_OslPor2 = 0, UK_UkIzns2 = 0, UK_PdvOpst_1 = 0, UK_PdvOpst_2 = 0, IznUvRob1 = 0, IznUvRob2 = 0, PorUvRob1 = 0, PorUvRob2 = 0, IznUvUsl1 = 0, IznUvUsl2 = 0, PorUvUsl1 = 0, PorUvUsl2 = 0, UK_PdvPos_1 = 0, UK_PdvPos_2 = 0
    ''' <summary>
    ''' None of the fields on this line has an initializer, so they start as Nothing, while the five
    ''' fields on the next line start at 0.
    ''' </summary>
    Public UkOpstRobKP, OsnOpstRob1KP, PDVOpstRob1KP, UkOpstUslKP, OsnOpstUsl1KP, PDVOpstUsl1KP, UkPosRobKP, OsnPosRob1KP, PDVPosRob1KP, UkPosUslKP, OsnPosUsl1KP, PDVPosUsl1KP, OslPorIzvRob, OslPorIzvUsl, OslPorUTuzemRob, OslPorUTuzemUsl, OslPorOstRob
    Public OslPorOstUsl = 0, NePodOpRob = 0, NePodOpUsl = 0, IznSt0Rob = 0, IznSt0Usl = 0
    '════════════════════════════
    Public OsnSt3Ob = 0, PDVSt3Ob = 0, OsnSt3VP = 0, PDVSt3VP = 0, OsnSt3Prdjm = 0, PDVSt3Prdjm = 0, OsnSt3Uvz = 0, PDVSt3Uvz = 0, UK_OsnSpec = 0, UK_PDVSpec = 0, UK_PdvSpec_1 = 0, UK_PdvSpec_2 = 0, OsnSt3UvzRob = 0, PDVSt3UvzRob = 0, OsnSt3UvzUsl = 0, PDVSt3UvzUsl = 0
    ''' <summary>
    ''' The St3 fields on this line and the two around it mirror the St1 and St2 layout. This line
    ''' holds the Uvz Rob and Usl parts and the _1 and _2 splits, the next line adds _3 splits of
    ''' the St1 and St2 tax fields, and all of them start at 0.
    ''' </summary>
    Public IznUvRob3 = 0, PorUvRob3 = 0, IznUvUsl3 = 0, PorUvUsl3 = 0, PDVSt3Ob_1 = 0, PDVSt3Ob_2 = 0, PDVSt3VP_1 = 0, PDVSt3VP_2 = 0, PDVSt3Prdjm_1 = 0, PDVSt3Prdjm_2 = 0, PDVSt3Uvz_1 = 0, PDVSt3Uvz_2 = 0
    Public PDVSt1Ob_3 = 0, PDVSt2Ob_3 = 0, PDVSt1VP_3 = 0, PDVSt2VP_3 = 0, PDVSt1Prdjm_3 = 0, PDVSt2Prdjm_3 = 0, PDVSt1Uvz_3 = 0, PDVSt2Uvz_3 = 0
    Public IznsObSt3 = 0, PDVObSt3 = 0, IznsVPSt3 = 0, PDVVPSt3 = 0, IznsPrdjmSt3 = 0, PDVPrdjmSt3 = 0, IznsIzvzSt3 = 0, PDVIzvzSt3 = 0, UK_IznsSt3 = 0, UK_PDVSt3 = 0
    '════════════════════════════
    Public preslAmbalaza = 0, JMBGVlasnika = "", Vlasnik = ""
    Public GTipUplateObrt = 1, ZatvFirma = ""

    ''' <summary>
    ''' Each LISTET string here and on the next line is 22 characters of 0 and 1, held in a typed
    ''' String, so positions 1 to 22 are in range when reading single characters. LISTETUK starts
    ''' empty.
    ''' </summary>
    Public LISTET1 As String = "1001001000100000000000", LISTET2 As String = "0101000000000000000000", LISTET3 As String = "0101000000000000000000", LISTET4 As String = "0100010000100000000000"
    Public LISTET5 As String = "0110000000000000000010", LISTET6 As String = "0101000000000000000000", LISTET7 As String = "1100111000000000000000", LISTETUK As String = ""
    ''' <summary>
    ''' LISTETDOD1 to LISTETDOD7 each start as eight characters, seven zeros followed by a space,
    ''' and the space is part of the value. LISTETDOD itself starts empty.
    ''' </summary>
    Public LISTETDOD As String = "", LISTETDOD1 As String = "0000000 ", LISTETDOD2 As String = "0000000 ", LISTETDOD3 As String = "0000000 ", LISTETDOD4 As String = "0000000 ", LISTETDOD5 As String = "0000000 "
    Public LISTETDOD6 As String = "0000000 ", LISTETDOD7 As String = "0000000 "
    Public TIPET = 1, VrstaET = 1
    ''' <summary>
    ''' LISTET21 to LISTET23 start with the same text as LISTET1 to LISTET3. SSifre and KKolicine
    ''' share the final As String, so both are String arrays that stay Nothing until they are sized.
    ''' </summary>
    Public LISTET21 As String = "1001001000100000000000", LISTET22 As String = "0101000000000000000000", LISTET23 As String = "0101000000000000000000", TOZN = 0, SSifre(), KKolicine() As String, STARTAJRADNU = False

    ''' <summary>
    ''' The text fields on this line start empty and the count fields start at 0, but TDatumReg,
    ''' last on the line, has no initializer and starts as Nothing.
    ''' </summary>
    Public preslDrzava = "", TUCDbroj = "", TMarka = "", TTipAuta = "", TModel = "", TBoja = "", TSifraBoje = "", TBrojSasije = "", TRegistBroj = "", TOblikKaroserije = 0, TBrojVrata = 0, TGodinaProizvodnje = 0, TMjestaZaSjedenje = 0, TMasa = 0, TSnaga = 0, TObujam = 0, TDatumReg
    ''' <summary>
    ''' PreslIdbMarke, PreslIdbTipa and PreslIdbModela start at -1 rather than 0, so an unset value
    ''' differs from a 0-based index.
    ''' </summary>
    Public ARTIKLENABLED = True, TDatumUCD = "", PreslIdbMarke = -1, PreslIdbTipa = -1, PreslIdbModela = -1

    ''' <summary>
    ''' The seven ETdod numbers here pair by suffix with the seven ETtext strings on the next line
    ''' and with LISTETDOD1 to LISTETDOD7; BrojDodEt starts at 0.
    ''' </summary>
    Public PreslNazivMarke = "", PreslNazivTipa = "", PreslNazivModela = "", ETdod1 = 0, ETdod2 = 0, ETdod3 = 0, ETdod4 = 0, ETdod5 = 0, ETdod6 = 0, ETdod7 = 0
    Public ETtext1 = "", ETtext2 = "", ETtext3 = "", ETtext4 = "", ETtext5 = "", ETtext6 = "", ETtext7 = "", BrojDodEt = 0, IZ_ZIRORn = 0, IniZatvDat = "", IniBRZr = 0, ZatvRBRn = ""
    Public PreslRokPlacanja = 0, STAMPKARTICE = 0, tR1R2 = 0, ECONOMIC = False, ECONOMIC_RADNI = False, BASIC = False, preslZirRacun = "", preslNazivBanke = "", preslSwiftCode = "", preslIban = "", preslKodDrzave = ""
    Public ZArtikl = "", MREZNIREPORTI = 0, MrezniReportiDir = "", PRIKAZUJUSLUGE = False, preslSifraProizvoda = "", preslNazivProizvoda = ""
    Public ZTIPSKL = 0, ZBrojSkl = 0, ZImeSkladista = ""
    Public SQLDnevnikDok = "", SQLRPDnevnikDok = "", strDnevnikDok = "", strDnevnikArt = "", SQLDnevnikArt = "", SQLRPDnevnikArt = "", SQLRPDnevnikArt2 = "", strDnevnikKupDob = "", strRPDnevnikKupDob = ""
    Public TekRbVirm = 0, TekVirmPos = 0, preslJedZavod = "", preslNalogodavac = "", preslZiroracun = "", preslMjestDat = "", preslVodBrDi = "", preslZrnNDI = "", preslNazivNal = "", preslSjedNal = "", preslDatumVal = "", preslOznIzDok = "", TipACCESSBaze = 1, pcstGod = "", pcstSkl = ""
    Public preslR1R2 = 0, KAKO_OTVORI = 0, ONEMUPRRED = False, PreslIDOTP = -1, TPoruka = ""
    ''' <summary>
    ''' IzbDokumenti(25) As Integer allocates 26 Integer slots, indexed 0 to 25, all starting at 0.
    ''' </summary>
    Public IzbDokumenti(25) As Integer, TPohranaPath = "", StpPDV1St = 0, StpPDV2St = 0, StpPDV1Nv = 0, StpPDV2Nv = 0, PromjPDVvel = False, PromjPDVmal = False, PreslIdDnevnik = ""
    Public MREZNIRAD = False, preslNapomena1 = "", preslNapomena2 = "", VISEGODINA = False, preslSamoGodina = True
    Public preslStopaPPotr = 0, preslOIBSkl = "", preslOznPoslProst = "", preslUlica = "", preslKucBroj = "", preslDodKucBroj = "", preslBrojPoste = "", preslNaselje = "", preslOpcina = "", preslRadVr = "", TOznPoslProst = "", preslDatPoc = ""
    Public preslFiskalizirano = "", OIBOperatera = "", TPrinterName = "", TPrinterNameNalj = "", GPrinterName = "", SPREMIISPIS = 0
    Public Mail_AttachPath = "", Mail_ToEmail = ""
    Public UkSpecRob = 0, OsnSpecRob1 = 0, OsnSpecRob2 = 0, PDVSpecRob1 = 0, PDVSpecRob2 = 0, UkSpecUsl = 0, OsnSpecUsl1 = 0, OsnSpecUsl2 = 0, PDVSpecUsl1 = 0, PDVSpecUsl2 = 0, OsnSpec = 0
    Public PDVSpec = 0, IznSpec = 0, PDVSpec2 = 0, UkSpecRobKP = 0, OsnSpecRob1KP = 0, PDVSpecRob1KP = 0, UkSpecUslKP = 0, OsnSpecUsl1KP = 0, PDVSpecUsl1KP = 0, OdbSpec = 0
    Public PreslGramaza = 0, PreslMPCVal = 0, OznSveRobList = False, IZBFIRM = False, IZBLISTE = False, IzbRbFirme = 1, IzbNazivFirme = "", PreslVeza = ""
    ''' <summary>
    ''' NaziviOblika is sized by MADRES - 1, that is 16 - 1 = 15, so it has 16 String slots indexed
    ''' 0 to 15. The codes MADRES through MKAM fall outside it, and changing MADRES resizes the
    ''' array.
    ''' </summary>
    Public UkRbSif = 1, NaziviOblika(MADRES - 1) As String, TStopaTros1 = 0, TStopaTros2 = 0, TStopaTros3 = 0, TStopaTros4 = 0, TStopaTros5 = 0, PreslTIPTBL = 1, preslStopaTros = 0, SkladisteOtpremnice = -1, NOVIPDV = True
    '  Nove PDV porezne stope
    ' ============================================
    Public PD_TuzemniPrijenosRob = 0, PD_TuzemniPrijenosUsl = 0, PD_IspDobrDrugDrz = 0, PD_UnutarEURob = 0, PD_UnutarEURob2 = 0, PD_UnutarEURob3 = 0, PD_UnutarEUUsl = 0, PD_ObUslBezSjedEU = 0, PD_SastPostDrugDrzRob = 0, PD_SastPostDrugDrzUsl = 0, PD_IspNPSEU = 0, PD_UTuzemRob = 0, PD_UTuzemUsl = 0, PD_IzvIspRob = 0, PD_IzvIspUsl = 0, PD_OstOslRob = 0, PD_OstOslUsl = 0
    ''' <summary>
    ''' For each prefix (Ob, VP, Prdjm, Izvz and Uk) this block declares NePodlOpor fields numbered
    ''' 11 to 20, ten per row, and all of them start at 0.
    ''' </summary>
    Public ObNePodlOpor11 = 0, ObNePodlOpor12 = 0, ObNePodlOpor13 = 0, ObNePodlOpor14 = 0, ObNePodlOpor15 = 0, ObNePodlOpor16 = 0, ObNePodlOpor17 = 0, ObNePodlOpor18 = 0, ObNePodlOpor19 = 0, ObNePodlOpor20 = 0
    Public VPNePodlOpor11 = 0, VPNePodlOpor12 = 0, VPNePodlOpor13 = 0, VPNePodlOpor14 = 0, VPNePodlOpor15 = 0, VPNePodlOpor16 = 0, VPNePodlOpor17 = 0, VPNePodlOpor18 = 0, VPNePodlOpor19 = 0, VPNePodlOpor20 = 0
    Public PrdjmNePodlOpor11 = 0, PrdjmNePodlOpor12 = 0, PrdjmNePodlOpor13 = 0, PrdjmNePodlOpor14 = 0, PrdjmNePodlOpor15 = 0, PrdjmNePodlOpor16 = 0, PrdjmNePodlOpor17 = 0, PrdjmNePodlOpor18 = 0, PrdjmNePodlOpor19 = 0, PrdjmNePodlOpor20 = 0
    Public IzvzNePodlOpor11 = 0, IzvzNePodlOpor12 = 0, IzvzNePodlOpor13 = 0, IzvzNePodlOpor14 = 0, IzvzNePodlOpor15 = 0, IzvzNePodlOpor16 = 0, IzvzNePodlOpor17 = 0, IzvzNePodlOpor18 = 0, IzvzNePodlOpor19 = 0, IzvzNePodlOpor20 = 0
    Public UkNePodlOpor11 = 0, UkNePodlOpor12 = 0, UkNePodlOpor13 = 0, UkNePodlOpor14 = 0, UkNePodlOpor15 = 0, UkNePodlOpor16 = 0, UkNePodlOpor17 = 0, UkNePodlOpor18 = 0, UkNePodlOpor19 = 0, UkNePodlOpor20 = 0
    Public PrethAdresa3 = "", PrethAdresa4 = "", prethOIB2 = "", prethKontakt = ""
    ''' <summary>
    ''' TN001 to TN079 start at 0 in Objects, which differs from the T001 series declared earlier
    ''' that starts as Nothing.
    ''' </summary>
    Public TN001 = 0, TN002 = 0, TN003 = 0, TN004 = 0, TN005 = 0, TN006 = 0, TN007 = 0, TN008 = 0, TN009 = 0, TN010 = 0, TN011 = 0, TN012 = 0, TN013 = 0, TN014 = 0, TN015 = 0, TN016 = 0, TN017 = 0, TN018 = 0, TN019 = 0, TN020 = 0
    Public TN021 = 0, TN022 = 0, TN023 = 0, TN024 = 0, TN025 = 0, TN026 = 0, TN027 = 0, TN028 = 0, TN029 = 0, TN030 = 0, TN031 = 0, TN032 = 0, TN033 = 0, TN034 = 0, TN035 = 0, TN036 = 0, TN037 = 0, TN038 = 0, TN039 = 0, TN040 = 0
    Public TN041 = 0, TN042 = 0, TN043 = 0, TN044 = 0, TN045 = 0, TN046 = 0, TN047 = 0, TN048 = 0, TN049 = 0, TN050 = 0, TN051 = 0, TN052 = 0, TN053 = 0, TN054 = 0, TN055 = 0, TN056 = 0, TN057 = 0, TN058 = 0, TN059 = 0, TN060 = 0
    ''' <summary>
    ''' TN080 alone starts as an empty string, not 0, so numeric use of it goes through a
    ''' string-to-number conversion.
    ''' </summary>
    Public TN061 = 0, TN062 = 0, TN063 = 0, TN064 = 0, TN065 = 0, TN066 = 0, TN067 = 0, TN068 = 0, TN069 = 0, TN070 = 0, TN071 = 0, TN072 = 0, TN073 = 0, TN074 = 0, TN075 = 0, TN076 = 0, TN077 = 0, TN078 = 0, TN079 = 0, TN080 = ""
    ''' <summary>
    ''' _05, _13 and _25 variants exist for TN045, TN046 and TN049 to TN054. TN034 and TN035 have
    ''' only a _0 variant, and TekTIPEU starts at 1.
    ''' </summary>
    Public TN045_05 = 0, TN045_13 = 0, TN045_25 = 0, TN046_05 = 0, TN046_13 = 0, TN046_25 = 0, TN049_05 = 0, TN049_13 = 0, TN049_25 = 0, TN050_05 = 0, TN050_13 = 0, TN050_25 = 0, TN051_05 = 0, TN051_13 = 0, TN051_25 = 0
    Public TN052_05 = 0, TN052_13 = 0, TN052_25 = 0, TN053_05 = 0, TN053_13 = 0, TN053_25 = 0, TN054_05 = 0, TN054_13 = 0, TN054_25 = 0, TN034_0 = 0, TN035_0 = 0, TekTIPEU = 1
    '---- PDV-S -----
    Public UkPD_URH_Izn_st1 = 0, UkPD_URH_Izn_st2 = 0, UkPD_URH_Izn_st3 = 0, UkPD_URH_Por_st1 = 0, UkPD_URH_Por_st2 = 0, UkPD_URH_Por_st3 = 0
    ''' <summary>
    ''' For UEU goods and services, BezSjUEU and TuzemPrijenos, the amount and tax fields come in
    ''' _st1, _st2 and _st3 versions, matching the URH fields on the line above.
    ''' </summary>
    Public UkPD_UEU_IznRob_st1 = 0, UkPD_UEU_IznRob_st2 = 0, UkPD_UEU_IznRob_st3 = 0, UkPD_UEU_IznUsl_st1 = 0, UkPD_UEU_IznUsl_st2 = 0, UkPD_UEU_IznUsl_st3 = 0
    Public UkPD_UEU_PorRob_st1 = 0, UkPD_UEU_PorRob_st2 = 0, UkPD_UEU_PorRob_st3 = 0, UkPD_UEU_PorUsl_st1 = 0, UkPD_UEU_PorUsl_st2 = 0, UkPD_UEU_PorUsl_st3 = 0
    Public UkPD_BezSjUEU_Izn_st1 = 0, UkPD_BezSjUEU_Izn_st2 = 0, UkPD_BezSjUEU_Izn_st3 = 0, UkPD_BezSjUEU_Por_st1 = 0, UkPD_BezSjUEU_Por_st2 = 0, UkPD_BezSjUEU_Por_st3 = 0
    Public UkPD_TuzemPrijenos_Izn_st1 = 0, UkPD_TuzemPrijenos_Izn_st2 = 0, UkPD_TuzemPrijenos_Izn_st3 = 0, UkPD_TuzemPrijenos_Por_st1 = 0, UkPD_TuzemPrijenos_Por_st2 = 0, UkPD_TuzemPrijenos_Por_st3 = 0
    Public UkPD_BezSjUEU_IznUsl_st1 = 0, UkPD_BezSjUEU_IznUsl_st2 = 0, UkPD_BezSjUEU_IznUsl_st3 = 0, UkPD_BezSjUEU_PorUsl_st1 = 0, UkPD_BezSjUEU_PorUsl_st2 = 0, UkPD_BezSjUEU_PorUsl_st3 = 0
    ''' <summary>
    ''' Each UkPDP field pairs an Izn amount with a Por tax for one group. The lines that follow
    ''' split the URH, UEU and BezSjUEU pairs further into _Osn, _Pos and _Spec parts.
    ''' </summary>
    Public UkPDP_URH_Izn = 0, UkPDP_URH_Por = 0, UkPDP_UEU_Izn_Rob = 0, UkPDP_UEU_Por_Rob = 0, UkPDP_UEU_Izn_Usl = 0, UkPDP_UEU_Por_Usl = 0, UkPDP_BezSjUEU_Izn = 0, UkPDP_BezSjUEU_Por = 0, UkPDP_Uvoz_Izn = 0, UkPDP_Uvoz_Por = 0, UkPDP_TuzPrijenos_Izn = 0, UkPDP_TuzPrijenos_Por = 0
    Public NazivPorZast = "", MjestPorZast = "", AdresaPorZast = "", OIBPorZast = "", Ispostava = ""
    Public TIP_PDVS_ZP = 1, MjesecpPDVSZP = "", GodinaPDVSZP = "", ObSastPDVSZP = "", PotpisPDVSZP = "", TelPDVSZP = ""
    ''' <summary>
    ''' StrSQLRjc and ImenaTablicaRjc each hold two Strings, indexes 0 and 1. dsRjecnik stays
    ''' Nothing until assigned, RJECNIKUCITAN starts False and TIdJOPPDA starts at -1.
    ''' </summary>
    Public JEZIK = 0, dsRjecnik As DataSet, StrSQLRjc(1) As String, ImenaTablicaRjc(1) As String, RJECNIKUCITAN = False, TIdJOPPDA = -1, tSifraOpcine = "", VRZ_JOPPD = False
    ''' <summary>
    ''' dpreslSnaga and preslSnaga are separate fields, so writing one leaves the other unchanged.
    ''' Every field on this line starts as an empty string.
    ''' </summary>
    Public preslMarka = "", preslTipAuta = "", preslModel = "", preslDatumReg = "", preslBojaG = "", preslGodinaProizvodnje = "", preslMasa = "", dpreslSnaga = "", preslRegistBroj = "", preslSnaga = "", preslObujam = "", preslBrojSasije = "", TCO2 = ""
    Public PreostaliBrojDanaBlokada = 0, UkPDP_URH_Izn_Osn = 0, UkPDP_URH_Izn_Pos = 0, UkPDP_URH_Izn_Spec = 0, UkPDP_URH_Por_Osn = 0, UkPDP_URH_Por_Pos = 0, UkPDP_URH_Por_Spec = 0
    Public UkPDP_UEU_Izn_Osn = 0, UkPDP_UEU_Izn_Pos = 0, UkPDP_UEU_Izn_Spec = 0, UkPDP_UEU_Por_Osn = 0, UkPDP_UEU_Por_Pos = 0, UkPDP_UEU_Por_Spec = 0
    Public UkPDP_UEU_Izn_Rob_Osn = 0, UkPDP_UEU_Izn_Rob_Pos = 0, UkPDP_UEU_Izn_Rob_Spec = 0, UkPDP_UEU_Por_Rob_Osn = 0, UkPDP_UEU_Por_Rob_Pos = 0, UkPDP_UEU_Por_Rob_Spec = 0
    Public UkPDP_UEU_Izn_Usl_Osn = 0, UkPDP_UEU_Izn_Usl_Pos = 0, UkPDP_UEU_Izn_Usl_Spec = 0, UkPDP_UEU_Por_Usl_Osn = 0, UkPDP_UEU_Por_Usl_Pos = 0, UkPDP_UEU_Por_Usl_Spec = 0
    Public UkPDP_BezSjUEU_Izn_Osn = 0, UkPDP_BezSjUEU_Izn_Pos = 0, UkPDP_BezSjUEU_Izn_Spec = 0, UkPDP_BezSjUEU_Por_Osn = 0, UkPDP_BezSjUEU_Por_Pos = 0, UkPDP_BezSjUEU_Por_Spec = 0
    Public UkPDP_BezSjUEU_IznUsl_Osn = 0, UkPDP_BezSjUEU_IznUsl_Pos = 0, UkPDP_BezSjUEU_IznUsl_Spec = 0, UkPDP_BezSjUEU_PorUsl_Osn = 0, UkPDP_BezSjUEU_PorUsl_Pos = 0, UkPDP_BezSjUEU_PorUsl_Spec = 0
    ''' <summary>
    ''' IdRef and preslIdRef start at -1, GKeyc starts empty, and the remaining fields start at 0.
    ''' </summary>
    Public UkPD_UnutarEURob3 = 0, dnp1 = 0, dnp2 = 0, mjp1 = 0, mjp2 = 0, GKeyc = "", TOSNPOR = 0, IdRef = -1, preslIdRef = -1
    ''' <summary>
    ''' Upl fields run from Upl0 to Upl52, each with a _1 and a _2 member; only Upl1 also has a _3.
    ''' All of them start at 0.
    ''' </summary>
    Public Upl0_1 = 0, Upl0_2 = 0, Upl1_1 = 0, Upl1_2 = 0, Upl1_3 = 0, Upl2_1 = 0, Upl2_2 = 0, Upl3_1 = 0, Upl3_2 = 0, Upl4_1 = 0, Upl4_2 = 0, Upl5_1 = 0, Upl5_2 = 0, Upl6_1 = 0, Upl6_2 = 0, Upl7_1 = 0, Upl7_2 = 0, Upl8_1 = 0, Upl8_2 = 0, Upl9_1 = 0, Upl9_2 = 0, Upl10_1 = 0, Upl10_2 = 0
    Public Upl11_1 = 0, Upl11_2 = 0, Upl12_1 = 0, Upl12_2 = 0, Upl13_1 = 0, Upl13_2 = 0, Upl14_1 = 0, Upl14_2 = 0, Upl15_1 = 0, Upl15_2 = 0, Upl16_1 = 0, Upl16_2 = 0, Upl17_1 = 0, Upl17_2 = 0, Upl18_1 = 0, Upl18_2 = 0, Upl19_1 = 0, Upl19_2 = 0, Upl20_1 = 0, Upl20_2 = 0
    Public Upl21_1 = 0, Upl21_2 = 0, Upl22_1 = 0, Upl22_2 = 0, Upl23_1 = 0, Upl23_2 = 0, Upl24_1 = 0, Upl24_2 = 0, Upl25_1 = 0, Upl25_2 = 0, Upl26_1 = 0, Upl26_2 = 0, Upl27_1 = 0, Upl27_2 = 0, Upl28_1 = 0, Upl28_2 = 0, Upl29_1 = 0, Upl29_2 = 0, Upl30_1 = 0, Upl30_2 = 0
    Public Upl31_1 = 0, Upl31_2 = 0, Upl32_1 = 0, Upl32_2 = 0, Upl33_1 = 0, Upl33_2 = 0, Upl34_1 = 0, Upl34_2 = 0, Upl35_1 = 0, Upl35_2 = 0, Upl36_1 = 0, Upl36_2 = 0, Upl37_1 = 0, Upl37_2 = 0, Upl38_1 = 0, Upl38_2 = 0, Upl39_1 = 0, Upl39_2 = 0, Upl40_1 = 0, Upl40_2 = 0
    Public Upl41_1 = 0, Upl41_2 = 0, Upl42_1 = 0, Upl42_2 = 0, Upl43_1 = 0, Upl43_2 = 0, Upl44_1 = 0, Upl44_2 = 0, Upl45_1 = 0, Upl45_2 = 0, Upl46_1 = 0, Upl46_2 = 0, Upl47_1 = 0, Upl47_2 = 0, Upl48_1 = 0, Upl48_2 = 0, Upl49_1 = 0, Upl49_2 = 0, Upl50_1 = 0, Upl50_2 = 0
    Public Upl51_1 = 0, Upl51_2 = 0, Upl52_1 = 0, Upl52_2 = 0
    ''' <summary>
    ''' gTable is a typed DataTable reference and stays Nothing until a table is assigned.
    ''' </summary>
    Public gTable As DataTable
    Public TIPPRIKAZA = 0, TIP_REF_RN = 0
    '  =================================================================
    '  Dodatni potrebni podaci
    Public NSerBrojKrsnk = "6:4:;:"     ' Prazan Setting za serijske brojeve
    ''' <summary>
    ''' G_KoefEU is a field, not a constant, so it starts at 20 but any code can change it at run
    ''' time.
    ''' </summary>
    Public G_KoefEU = 20
    ''' <summary>
    ''' The login, prefix and path fields on this line start as empty strings. WSERVER starts at 0
    ''' and SQLDemoW at 1.
    ''' </summary>
    Public WSERVER = 0, PrefiksBaza = "", PostavaSQLPath = "", trent = "", SQLLoginID = "", SQLPassword = "", SQLPrefiks = "", SQLEmail = "", SQLDemoW = 1
    ''' <summary>
    ''' demoSQL starts as the text "0", while lokalniSQL starts as the number 0. WMaxBrFirmi and
    ''' WMaxProstor start at 3 and 50, and POCPC starts True.
    ''' </summary>
    Public RPrefiks = "", lokalniSQL = 0, demoSQL = "0", IZARHIVAXML = False, WMaxBrFirmi = 3, WMaxProstor = 50, POCPC = True, ODBLOKIRANO = False, SlobodnoProstora = 0
    ''' <summary>
    ''' The opz fields form two sets, with suffixes 1 and 2. Set 1 has telefon and fax fields that
    ''' set 2 lacks, and BrojRacuna follows set 2.
    ''' </summary>
    Public opz_imeiprezime1 = "", opz_mjesto1 = "", opz_ulica1 = "", opz_broj1 = "", opz_adresa1 = "", opz_email1 = "", opz_oib1 = "", opz_telefon1 = "", opz_fax1 = ""
    Public opz_imeiprezime2 = "", opz_mjesto2 = "", opz_ulica2 = "", opz_broj2 = "", opz_adresa2 = "", opz_email2 = "", opz_oib2 = "", BrojRacuna = ""
    Public TIznUpl = 0, TDatUpl As Object, TZatvoreno = "Otv."
    ''' <summary>
    ''' preslVrstaNaloga and preslNacIzvr start as the text "1", and preslSifraVrstePosla on the
    ''' next line starts as "100". They are strings, so comparing them with numbers goes through a
    ''' conversion.
    ''' </summary>
    Public preslVrstaNaloga = "1", preslNacIzvr = "1", preslOIBposl = "", preslMatbrposl = "", preslIntsifposl = "", preslOIBupl = "", preslIBANplat = "", preslOznVal = "", preslRacNakn = ""
    Public preslAdresaPosl = "", preslNazivPosl = "", preslSifraVrstePosla = "100"
    ''' <summary>
    ''' drzave is a two-dimensional String array with four columns per row: the English country
    ''' name, the ISO 3166-1 alpha-2 code, the alpha-3 code and the numeric code. Numeric codes are
    ''' stored without leading zeros, so Afghanistan's is "4" rather than "004", and a lookup with a
    ''' zero-padded code has to adjust it first. drzave(0, 1) is "AF", GetLength(0) gives the number
    ''' of rows and GetLength(1) is 4.
    ''' </summary>
    Public drzave(,) As String = {
        {"Afghanistan", "AF", "AFG", "4"},
        {"Aland Islands", "AX", "ALA", "248"},
        {"Albania", "AL", "ALB", "8"},
        {"Algeria", "DZ", "DZA", "12"},
        {"American Samoa", "AS", "ASM", "16"},
        {"Andorra", "AD", "AND", "20"},
        {"Angola", "AO", "AGO", "24"},
        {"Anguilla", "AI", "AIA", "660"},
        {"Antarctica", "AQ", "ATA", "10"},
        {"Antigua and Barbuda", "AG", "ATG", "28"},
        {"Argentina", "AR", "ARG", "32"},
        {"Armenia", "AM", "ARM", "51"},
        {"Aruba", "AW", "ABW", "533"},
        {"Australia", "AU", "AUS", "36"},
        {"Austria", "AT", "AUT", "40"},
        {"Azerbaijan", "AZ", "AZE", "31"},
        {"Bahamas", "BS", "BHS", "44"},
        {"Bahrain", "BH", "BHR", "48"},
        {"Bangladesh", "BD", "BGD", "50"},
        {"Barbados", "BB", "BRB", "52"},
        {"Belarus", "BY", "BLR", "112"},
        {"Belgium", "BE", "BEL", "56"},
        {"Belize", "BZ", "BLZ", "84"},
        {"Benin", "BJ", "BEN", "204"},
        {"Bermuda", "BM", "BMU", "60"},
        {"Bhutan", "BT", "BTN", "64"},
        {"Bolivia (Plurinational State of)", "BO", "BOL", "68"},
        {"Bonaire, Sint Eustatius and Saba", "BQ", "BES", "535"},
        {"Bosnia and Herzegovina", "BA", "BIH", "70"},
        {"Botswana", "BW", "BWA", "72"},
        {"Bouvet Island", "BV", "BVT", "74"},
        {"Brazil", "BR", "BRA", "76"},
        {"British Indian Ocean Territory", "IO", "IOT", "86"},
        {"Brunei Darussalam", "BN", "BRN", "96"},
        {"Bulgaria", "BG", "BGR", "100"},
        {"Burkina Faso", "BF", "BFA", "854"},
        {"Burundi", "BI", "BDI", "108"},
        {"Cabo Verde", "CV", "CPV", "132"},
        {"Cambodia", "KH", "KHM", "116"},
        {"Cameroon", "CM", "CMR", "120"},
        {"Canada", "CA", "CAN", "124"},
        {"Cayman Islands", "KY", "CYM", "136"},
        {"Central African Republic", "CF", "CAF", "140"},
        {"Chad", "TD", "TCD", "148"},
        {"Chile", "CL", "CHL", "152"},
        {"China", "CN", "CHN", "156"},
        {"Christmas Island", "CX", "CXR", "162"},
        {"Cocos (Keeling) Islands", "CC", "CCK", "166"},
        {"Colombia", "CO", "COL", "170"},
        {"Comoros", "KM", "COM", "174"},
        {"Congo", "CG", "COG", "178"},
        {"Congo (Democratic Republic of the)", "CD", "COD", "180"},
        {"Cook Islands", "CK", "COK", "184"},
        {"Costa Rica", "CR", "CRI", "188"},
        {"Cote d'Ivoire", "CI", "CIV", "384"},
        {"Croatia", "HR", "HRV", "191"},
        {"Cuba", "CU", "CUB", "192"},
        {"Curaçao", "CW", "CUW", "531"},
        {"Cyprus", "CY", "CYP", "196"},
        {"Czech Republic", "CZ", "CZE", "203"},
        {"Denmark", "DK", "DNK", "208"},
        {"Djibouti", "DJ", "DJI", "262"},
        {"Dominica", "DM", "DMA", "212"},
        {"Dominican Republic", "DO", "DOM", "214"},
        {"Ecuador", "EC", "ECU", "218"},
        {"Egypt", "EG", "EGY", "818"},
        {"El Salvador", "SV", "SLV", "222"},
        {"Equatorial Guinea", "GQ", "GNQ", "226"},
        {"Eritrea", "ER", "ERI", "232"},
        {"Estonia", "EE", "EST", "233"},
        {"Ethiopia", "ET", "ETH", "231"},
        {"Falkland Islands (Malvinas)", "FK", "FLK", "238"},
        {"Faroe Islands", "FO", "FRO", "234"},
        {"Fiji", "FJ", "FJI", "242"},
        {"Finland", "FI", "FIN", "246"},
        {"France", "FR", "FRA", "250"},
        {"French Guiana", "GF", "GUF", "254"},
        {"French Polynesia", "PF", "PYF", "258"},
        {"French Southern Territories", "TF", "ATF", "260"},
        {"Gabon", "GA", "GAB", "266"},
        {"Gambia", "GM", "GMB", "270"},
        {"Georgia", "GE", "GEO", "268"},
        {"Germany", "DE", "DEU", "276"},
        {"Ghana", "GH", "GHA", "288"},
        {"Gibraltar", "GI", "GIB", "292"},
        {"Greece", "GR", "GRC", "300"},
        {"Greenland", "GL", "GRL", "304"},
        {"Grenada", "GD", "GRD", "308"},
        {"Guadeloupe", "GP", "GLP", "312"},
        {"Guam", "GU", "GUM", "316"},
        {"Guatemala", "GT", "GTM", "320"},
        {"Guernsey", "GG", "GGY", "831"},
        {"Guinea", "GN", "GIN", "324"},
        {"Guinea-Bissau", "GW", "GNB", "624"},
        {"Guyana", "GY", "GUY", "328"},
        {"Haiti", "HT", "HTI", "332"},
        {"Heard Island and McDonald Islands", "HM", "HMD", "334"},
        {"Holy See", "VA", "VAT", "336"},
        {"Honduras", "HN", "HND", "340"},
        {"Hong Kong", "HK", "HKG", "344"},
        {"Hungary", "HU", "HUN", "348"},
        {"Iceland", "IS", "ISL", "352"},
        {"India", "IN", "IND", "356"},
        {"Indonesia", "ID", "IDN", "360"},
        {"Iran (Islamic Republic of)", "IR", "IRN", "364"},
        {"Iraq", "IQ", "IRQ", "368"},
        {"Ireland", "IE", "IRL", "372"},
        {"Isle of Man", "IM", "IMN", "833"},
        {"Israel", "IL", "ISR", "376"},
        {"Italy", "IT", "ITA", "380"},
        {"Jamaica", "JM", "JAM", "388"},
        {"Japan", "JP", "JPN", "392"},
        {"Jersey", "JE", "JEY", "832"},
        {"Jordan", "JO", "JOR", "400"},
        {"Kazakhstan", "KZ", "KAZ", "398"},
        {"Kenya", "KE", "KEN", "404"},
        {"Kiribati", "KI", "KIR", "296"},
        {"Korea (Democratic People's Republic of)", "KP", "PRK", "408"},
        {"Korea (Republic of)", "KR", "KOR", "410"},
        {"Kuwait", "KW", "KWT", "414"},
        {"Kyrgyzstan", "KG", "KGZ", "417"},
        {"Lao People's Democratic Republic", "LA", "LAO", "418"},
        {"Latvia", "LV", "LVA", "428"},
        {"Lebanon", "LB", "LBN", "422"},
        {"Lesotho", "LS", "LSO", "426"},
        {"Liberia", "LR", "LBR", "430"},
        {"Libya", "LY", "LBY", "434"},
        {"Liechtenstein", "LI", "LIE", "438"},
        {"Lithuania", "LT", "LTU", "440"},
        {"Luxembourg", "LU", "LUX", "442"},
        {"Macao", "MO", "MAC", "446"},
        {"Macedonia (the former Yugoslav Republic of)", "MK", "MKD", "807"},
        {"Madagascar", "MG", "MDG", "450"},
        {"Malawi", "MW", "MWI", "454"},
        {"Malaysia", "MY", "MYS", "458"},
        {"Maldives", "MV", "MDV", "462"},
        {"Mali", "ML", "MLI", "466"},
        {"Malta", "MT", "MLT", "470"},
        {"Marshall Islands", "MH", "MHL", "584"},
        {"Martinique", "MQ", "MTQ", "474"},
        {"Mauritania", "MR", "MRT", "478"},
        {"Mauritius", "MU", "MUS", "480"},
        {"Mayotte", "YT", "MYT", "175"},
        {"Mexico", "MX", "MEX", "484"},
        {"Micronesia (Federated States of)", "FM", "FSM", "583"},
        {"Moldova (Republic of)", "MD", "MDA", "498"},
        {"Monaco", "MC", "MCO", "492"},
        {"Mongolia", "MN", "MNG", "496"},
        {"Montenegro", "ME", "MNE", "499"},
        {"Montserrat", "MS", "MSR", "500"},
        {"Morocco", "MA", "MAR", "504"},
        {"Mozambique", "MZ", "MOZ", "508"},
        {"Myanmar", "MM", "MMR", "104"},
        {"Namibia", "NA", "NAM", "516"},
        {"Nauru", "NR", "NRU", "520"},
        {"Nepal", "NP", "NPL", "524"},
        {"Netherlands", "NL", "NLD", "528"},
        {"New Caledonia", "NC", "NCL", "540"},
        {"New Zealand", "NZ", "NZL", "554"},
        {"Nicaragua", "NI", "NIC", "558"},
        {"Niger", "NE", "NER", "562"},
        {"Nigeria", "NG", "NGA", "566"},
        {"Niue", "NU", "NIU", "570"},
        {"Norfolk Island", "NF", "NFK", "574"},
        {"Northern Mariana Islands", "MP", "MNP", "580"},
        {"Norway", "NO", "NOR", "578"},
        {"Oman", "OM", "OMN", "512"},
        {"Pakistan", "PK", "PAK", "586"},
        {"Palau", "PW", "PLW", "585"},
        {"Palestine, State of", "PS", "PSE", "275"},
        {"Panama", "PA", "PAN", "591"},
        {"Papua New Guinea", "PG", "PNG", "598"},
        {"Paraguay", "PY", "PRY", "600"},
        {"Peru", "PE", "PER", "604"},
        {"Philippines", "PH", "PHL", "608"},
        {"Pitcairn", "PN", "PCN", "612"},
        {"Poland", "PL", "POL", "616"},
        {"Portugal", "PT", "PRT", "620"},
        {"Puerto Rico", "PR", "PRI", "630"},
        {"Qatar", "QA", "QAT", "634"},
        {"Reunion", "RE", "REU", "638"},
        {"Romania", "RO", "ROU", "642"},
        {"Russian Federation", "RU", "RUS", "643"},
        {"Rwanda", "RW", "RWA", "646"},
        {"Saint Barthélemy", "BL", "BLM", "652"},
        {"Saint Helena, Ascension and Tristan da Cunha", "SH", "SHN", "654"},
        {"Saint Kitts and Nevis", "KN", "KNA", "659"},
        {"Saint Lucia", "LC", "LCA", "662"},
        {"Saint Martin (French part)", "MF", "MAF", "663"},
        {"Saint Pierre and Miquelon", "PM", "SPM", "666"},
        {"Saint Vincent and the Grenadines", "VC", "VCT", "670"},
        {"Samoa", "WS", "WSM", "882"},
        {"San Marino", "SM", "SMR", "674"},
        {"Sao Tome and Principe", "ST", "STP", "678"},
        {"Saudi Arabia", "SA", "SAU", "682"},
        {"Senegal", "SN", "SEN", "686"},
        {"Serbia", "RS", "SRB", "688"},
        {"Seychelles", "SC", "SYC", "690"},
        {"Sierra Leone", "SL", "SLE", "694"},
        {"Singapore", "SG", "SGP", "702"},
        {"Sint Maarten (Dutch part)", "SX", "SXM", "534"},
        {"Slovakia", "SK", "SVK", "703"},
        {"Slovenia", "SI", "SVN", "705"},
        {"Solomon Islands", "SB", "SLB", "90"},
        {"Somalia", "SO", "SOM", "706"},
        {"South Africa", "ZA", "ZAF", "710"},
        {"South Georgia and the South Sandwich Islands", "GS", "SGS", "239"},
        {"South Sudan", "SS", "SSD", "728"},
        {"Spain", "ES", "ESP", "724"},
        {"Sri Lanka", "LK", "LKA", "144"},
        {"Sudan", "SD", "SDN", "729"},
        {"Suriname", "SR", "SUR", "740"},
        {"Svalbard and Jan Mayen", "SJ", "SJM", "744"},
        {"Swaziland", "SZ", "SWZ", "748"},
        {"Sweden", "SE", "SWE", "752"},
        {"Switzerland", "CH", "CHE", "756"},
        {"Syrian Arab Republic", "SY", "SYR", "760"},
        {"Taiwan, Province of China[a]", "TW", "TWN", "158"},
        {"Tajikistan", "TJ", "TJK", "762"},
        {"Tanzania, United Republic of", "TZ", "TZA", "834"},
        {"Thailand", "TH", "THA", "764"},
        {"Timor-Leste", "TL", "TLS", "626"},
        {"Togo", "TG", "TGO", "768"},
        {"Tokelau", "TK", "TKL", "772"},
        {"Tonga", "TO", "TON", "776"},
        {"Trinidad and Tobago", "TT", "TTO", "780"},
        {"Tunisia", "TN", "TUN", "788"},
        {"Turkey", "TR", "TUR", "792"},
        {"Turkmenistan", "TM", "TKM", "795"},
        {"Turks and Caicos Islands", "TC", "TCA", "796"},
        {"Tuvalu", "TV", "TUV", "798"},
        {"Uganda", "UG", "UGA", "800"},
        {"Ukraine", "UA", "UKR", "804"},
        {"United Arab Emirates", "AE", "ARE", "784"},
        {"United Kingdom of Great Britain and Northern Ireland", "GB", "GBR", "826"},
        {"United States of America", "US", "USA", "840"},
        {"United States Minor Outlying Islands", "UM", "UMI", "581"},
        {"Uruguay", "UY", "URY", "858"},
        {"Uzbekistan", "UZ", "UZB", "860"},
        {"Vanuatu", "VU", "VUT", "548"},
        {"Venezuela (Bolivarian Republic of)", "VE", "VEN", "862"},
        {"Viet Nam", "VN", "VNM", "704"},
        {"Virgin Islands (British)", "VG", "VGB", "92"},
        {"Virgin Islands (U.S.)", "VI", "VIR", "850"},
        {"Wallis and Futuna", "WF", "WLF", "876"},
        {"Western Sahara", "EH", "ESH", "732"},
        {"Yemen", "YE", "YEM", "887"},
        {"Zambia", "ZM", "ZMB", "894"},
        {"Zimbabwe", "ZW", "ZWE", "716"}
    }
    '---- Troškovi -----
    Public tGIdGrupe As Integer, tTipTros1 = 1, tTipTros2 = 1, tTipTros3 = 1, tTipTros4 = 1, tTipTros5 = 1
    ''' <summary>
    ''' preslCO2 closes the As Object group and starts as Nothing, while the ONEN fields and OslPorN
    ''' start at 0.
    ''' </summary>
    Public preslONEN = 0, preslONEN2 = 0, preslONEN3 = 0, preslONEN4 = 0, preslUkONEN = 0, preslONEN1 = 0, preslONEN5 = 0, preslCO2 As Object, OslPorN = 0
    '20.08.2015
    Public preslOznZatv = 0, preslIznosDok = 0, preslIznosIzvod = 0


End Module
