Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Ionic.Zip
Partial Module Funkcije

    ''' <summary>
    ''' Creates the materials database for company number Rbf and year TGOD, then each of its
    ''' tables. Every statement is guarded by IF NOT EXISTS, so a second call on an existing
    ''' database creates only the missing tables and never alters tables already there. A changed
    ''' column list below therefore reaches only newly created databases. Nothing runs in a
    ''' transaction, so a failure part way through leaves the earlier tables in place, and a rerun
    ''' completes the rest.
    ''' </summary>
    Public Sub FormirajBazuMat(ByVal Rbf As Integer, ByVal TGOD As Integer, Optional ByVal ImeBazeZ As String = "")
        ' Every step up to the schema dialog sits in this one Try, so the first exception from any
        ' step ends the run at the Catch below. A step that only returns a value other than 5 does
        ' not throw; it is passed over with a message and the next step still runs.
        Try


            ' ImeBaze is declared Object but only ever receives strings here. With Option Strict
            ' Off, its + joins with the literals and its later uses are bound at run time. t1 is
            ' rebuilt for each table and sent at once, so in every step the command must be built
            ' before the call that uses it.
            Dim ImeBaze As Object, t1 As String
            Dim t2 As String

            ' This value is always replaced by the If below, and every branch ends in Rbf, an
            ' underscore and TGOD. For example, Rbf = 3 and TGOD = 25 with the default stem give
            ' PrefiksBaza + "MatZ3_25".
            ImeBaze = ZDekl.PrefiksBaza + "MatZ" + Rbf.ToString + "_" + TGOD.ToString
            ' Two specific values of ZDekl.TImeKrsnk select a different name stem. Any other
            ' value, including an empty one, falls through to the MatZ stem. Changing a stem here
            ' makes the method create and fill a database under the new name, and any database
            ' under the old name is left as it is.
            If ZDekl.TImeKrsnk = "Jalnedor" Then
                ' For Rbf = 3 and TGOD = 25 this gives PrefiksBaza + "EXT_Mat3_25". PrefiksBaza is
                ' joined to the stem with no separator, so any separator has to be part of
                ' PrefiksBaza itself.
                ImeBaze = ZDekl.PrefiksBaza + "EXT_Mat" + Rbf.ToString + "_" + TGOD.ToString
            ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
                ' With the same inputs this gives PrefiksBaza + "BRALAREN_Mat3_25". All three
                ' stems share the same tail of Rbf, an underscore and TGOD, so only the middle
                ' text tells the databases apart.
                ImeBaze = ZDekl.PrefiksBaza + "BRALAREN_Mat" + Rbf.ToString + "_" + TGOD.ToString
            Else
                ImeBaze = ZDekl.PrefiksBaza + "MatZ" + Rbf.ToString + "_" + TGOD.ToString
            End If
            ' A non-empty ImeBazeZ replaces the computed name whole, so Rbf, TGOD, PrefiksBaza and
            ' TImeKrsnk then play no part in which database is used. For example, ImeBazeZ =
            ' "Arhiva" makes every step below target Arhiva. Passing Nothing acts like the
            ' default, because VB compares Nothing as equal to an empty string.
            If ImeBazeZ <> "" Then ImeBaze = ImeBazeZ
            ' ImeBaze is spliced in bare, both inside the string literal and as the CREATE
            ' DATABASE name, so it must be a plain identifier with no quotes, spaces or brackets.
            ' The check reads master..sysdatabases, so it sees every database on the server named
            ' in ZDekl.TConnStr.
            t1 = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
                "WHERE Name = '" + ImeBaze + "')" & vbNewLine & _
                "BEGIN" & vbNewLine & _
                "CREATE DATABASE " + ImeBaze + "" & vbNewLine & _
                "END"
            ' One service proxy serves every step. Credentials and Url are reassigned before each
            ' call with the same values, so a change to the endpoint or the user must be repeated
            ' in every block, or the steps will reach different places.
            Dim wsi As New Proizvodnja.RensaVia.FenmeFen

            ' The web path compares the reply with the string "5" and the local path compares with
            ' the number 5; only that value counts as success. Any other result, including an
            ' empty reply, just shows a message and the method carries on.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' PreAuthenticate lets later requests carry these credentials without waiting to
                ' be challenged again.
                Dim CrdntWsi As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                ' Credentials is set on the proxy itself, so the same user name and password go
                ' with every later call on wsi until they are replaced.
                wsi.Credentials = CrdntWsi
                ' IP_webservisa is placed between the scheme and the fixed service path exactly as
                ' stored. It may therefore hold a host name, or a host with a port after a colon.
                ' A trailing slash in it would produce a double slash before RensaVia.
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' A failed CREATE DATABASE does not stop the method. Each later USE then fails as
                ' well and shows its own message, one per table.
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    ' The leading 1, 4 or table name in these messages is the only thing telling
                    ' the user which step failed.
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                ' Runs the same command directly, and the local helper's result is compared as a
                ' number.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    ' The local message text is the same as the web one, so it does not show which
                    ' route was taken. It marks only that the CREATE DATABASE step returned
                    ' something other than 5.
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If
            'Formiranje tabela

            'Dozvola
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
               "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
               "WHERE Name = 'DozvTemp' " & _
               "AND TYPE = 'u')" & vbNewLine & _
                "BEGIN" & vbNewLine & _
                "CREATE TABLE DozvTemp (" & _
                "IDZap Int," & _
                "Sifra NVarChar(20)," & _
                "Counter bigint IDENTITY," & _
                "Opcija NVarChar(100)," & _
                "Dozvola BIT," & _
                "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' Each table command begins with USE ImeBaze and also qualifies sysobjects with
            ' ImeBaze, so it runs in the new database whatever catalog ZDekl.TConnStr names. TYPE
            ' = 'u' limits the check to user tables. A view or other object already named DozvTemp
            ' does not count, and CREATE TABLE would then fail on the name.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' Each step builds a new credential from the same two ZDekl fields and puts it on
                ' the proxy in place of the previous one, so every step sends the same user and
                ' password.
                Dim CrdntWsi1 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi1
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    ' MsgBox is modal, so each failing step holds the method until the user
                    ' dismisses it. If the database step and all 14 table steps fail, the user
                    ' clicks through 15 messages in a row before the schema file check is reached.
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Dozvola is BIT, so SQL Server stores any non-zero value written to it as 1 and
                ' zero as 0. It has no NOT NULL, so a row may also leave it NULL, and readers must
                ' treat NULL separately from 0.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If

            ' The Dummy command is held in t2 rather than t1, and nothing reads t2 after its
            ' block. Its columns are generic: 45 text fields, 20 numbers and a 3000-character
            ' memo.
            t2 = "USE " + ImeBaze + "" & vbNewLine & _
                "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
               "WHERE Name = 'Dummy' " & _
               "AND TYPE = 'u')" & vbNewLine & _
                "BEGIN" & vbNewLine & _
                "CREATE TABLE Dummy (" & _
                "Counter bigint IDENTITY," & _
                "Text NVarChar(100)," & _
                "Text1 NVarChar(100)," & _
                "Text2 NVarChar(100)," & _
                "Text3 NVarChar(100)," & _
                "Text4 NVarChar(100)," & _
                "Text5 NVarChar(100)," & _
                "Text6 NVarChar(100)," & _
                "Text7 NVarChar(100)," & _
                "Text8 NVarChar(100)," & _
                "Text9 NVarChar(100)," & _
                "Text10 NVarChar(100)," & _
                "Text11 NVarChar(100)," & _
                "Text12 NVarChar(100)," & _
                "Text13 NVarChar(100)," & _
                "Text14 NVarChar(100)," & _
                "Text15 NVarChar(100)," & _
                "Text16 NVarChar(100)," & _
                "Text17 NVarChar(100)," & _
                "Text18 NVarChar(100)," & _
                "Text19 NVarChar(100)," & _
                "Text20 NVarChar(100)," & _
                "Text21 NVarChar(100)," & _
                "Text22 NVarChar(100)," & _
                "Text23 NVarChar(100)," & _
                "Text24 NVarChar(100)," & _
                "Text25 NVarChar(100)," & _
                "Text26 NVarChar(100)," & _
                "Text27 NVarChar(100)," & _
                "Text28 NVarChar(100)," & _
                "Text29 NVarChar(100)," & _
                "Text30 NVarChar(100)," & _
                "Text31 NVarChar(100)," & _
                "Text32 NVarChar(100)," & _
                "Text33 NVarChar(100)," & _
                "Text34 NVarChar(100)," & _
                "Text35 NVarChar(100)," & _
                "Text36 NVarChar(100)," & _
                "Text37 NVarChar(100)," & _
                "Text38 NVarChar(100)," & _
                "Text39 NVarChar(100)," & _
                "Text40 NVarChar(100)," & _
                "Text41 NVarChar(100)," & _
                "Text42 NVarChar(100)," & _
                "Text43 NVarChar(100)," & _
                "Text44 NVarChar(100)," & _
                "Text45 NVarChar(100)," & _
                "Broj1 double precision," & _
                "Broj2 double precision," & _
                "Broj3 double precision," & _
                "Broj4 double precision," & _
                "Broj5 double precision," & _
                "Broj6 double precision," & _
                "Broj7 double precision," & _
                "Broj8 double precision," & _
                "Broj9 double precision," & _
                "Broj10 double precision," & _
                "Broj11 double precision," & _
                "Broj12 double precision," & _
                "Broj13 double precision," & _
                "Broj14 double precision," & _
                "Broj15 double precision," & _
                "Broj16 double precision," & _
                "Broj17 double precision," & _
                "Broj18 double precision," & _
                "Broj19 double precision," & _
                "Broj20 double precision," & _
                "Memo NVarChar(3000)," & _
                "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' Counter is an identity that starts at 1 and rises by 1 by default. Values taken by
            ' deleted or rolled-back rows are not reused, so gaps in Counter are normal and must
            ' not be read as missing data.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi2 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi2
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Passes t2, not t1. Sending t1 here would rerun the DozvTemp command and leave
                ' Dummy uncreated.
                If wsi.obaviSQLkomandu(t2, ZDekl.TConnStr) <> "5" Then
                    ' The database and DozvTemp messages begin with a digit. This message and the
                    ' later ones begin with the table name, which is the only way the user can
                    ' tell the steps apart.
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The local route also sends t2, so both routes create Dummy from the same text.
                If DAcc.obaviSQLkomanduLok(t2, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            'Postava
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
              "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
             "WHERE Name = 'Postava' " & _
             "AND TYPE = 'u')" & vbNewLine & _
              "BEGIN" & vbNewLine & _
              "CREATE TABLE Postava (" & _
              "Counter bigint IDENTITY," & _
              "Red_br int," & _
              "ImeFirme NVarChar(80) NOT NULL," & _
              "Adresa NVarChar(100)," & _
              "Grad NVarChar(50)," & _
              "Sifra NVarChar(4)," & _
              "Ziroracun NVarChar(100)," & _
              "GradZirRac NVarChar(80)," & _
              "MaticniBr NVarChar(20)," & _
              "Sifradjel NVarChar(30)," & _
              "Nazivdjel NVarChar(30)," & _
              "NadlPorUp NVarChar(80)," & _
              "Opcina NVarChar(50)," & _
              "Zupanija NVarChar(50)," & _
              "Telefon NVarChar(50)," & _
              "Fax NVarChar(50)," & _
              "Post_broj NVarChar(7)," & _
              "Drzava NVarChar(15)," & _
              "Email NVarChar(50)," & _
              "Mobilni NVarChar(50)," & _
              "OIB NVarChar(50)," & _
              "PORBr NVarChar(50)," & _
              "Banka NVarChar(30)," & _
              "RBMIO NVarChar(15)," & _
              "TekSkladiste NVarChar(80)," & _
              "SklBroj NVarChar(10)," & _
              "Godina NVarChar(10)," & _
              "Jedinica NVarChar(10)," & _
              "JedStr NVarChar(80)," & _
              "Odjel NVarChar(10)," & _
              "OdjStr NVarChar(80)," & _
              "Www NVarChar(50)," & _
              "Paritet NVarChar(50)," & _
              "NacinPlac NVarChar(50)," & _
              "OsigurPlac NVarChar(50)," & _
              "NarPotp NVarChar(50)," & _
              "MestoIzdavanja NVarChar(50)," & _
              "RobuIzdao NVarChar(50)," & _
              "RacunIzdao NVarChar(50)," & _
              "OdgovornoLice NVarChar(50)," & _
              "RobuPrimio NVarChar(50)," & _
              "RacunPrimio NVarChar(50)," & _
              "PozivNaBroj NVarChar(50)," +
              "Vlasnik NVarChar(30)," +
              "JMBGVlasnika NVarChar(30)," +
              "NazivPorZast NVarChar(80)," +
              "MjestPorZast NVarChar(40)," +
              "AdresaPorZast NVarChar(100)," +
              "OIBPorZast NVarChar(30)," +
              "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" & _
              "(Counter))" & _
              "END"

            ' ImeFirme is the only NOT NULL column in Postava, so an insert that leaves it out is
            ' rejected. Lines joined with + and with & _ both concatenate plain strings here.
            ' Every column line needs its trailing comma, because the CONSTRAINT clause follows
            ' directly.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' Postava's Sifra allows only 4 characters. Sifra allows 20 in DozvTemp and 30 in
                ' DokStavke, InvListe, RadniNalozi, PrometMaterijala and Predatnice, so a code
                ' copied into Postava from another table must fit in 4 characters.
                Dim CrdntWsi3 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi3
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    ' The name is joined to the text with no space, as "PostavaNe", while the
                    ' TrgKnj message and the later ones put a space after the table name. A search
                    ' of the messages must allow for both forms.
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                ' Under SQL Server's default ANSI_WARNINGS setting, text longer than a column's
                ' NVarChar length is rejected, not cut to fit. For example, a 9-character postal
                ' number sent to Post_broj NVarChar(7) makes the whole insert fail.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If




            'Trgovacka knjiga
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
              "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
             "WHERE Name = 'TrgKnj' " & _
             "AND TYPE = 'u')" & vbNewLine & _
              "BEGIN" & vbNewLine & _
              "CREATE TABLE TrgKnj (" & _
              "Counter bigint IDENTITY," & _
              "Idb bigint," & _
              "RbSort double precision," & _
              "Red_br int," & _
              "Brstr int," & _
              "RbTrgKnj int," & _
              "RbTrgKnj2 int," & _
              "PVirm int," & _
              "BrSkl int," & _
              "Devizna int," & _
              "Val NVarChar(10)," & _
              "Tecaj double precision," & _
              "ValIzn double precision," & _
              "ValBr int," & _
              "DatumUCD smalldatetime," & _
              "DatumZaklj smalldatetime," & _
              "BrojUCD NVarChar(30)," & _
              "BrojZaklj NVarChar(30)," & _
              "ImeSkl1 NVarChar(80)," & _
              "BrSkl2 int," & _
              "ImeSkl2 NVarChar(80)," & _
              "TipSkl2 int," & _
              "IDBPRIM bigint," & _
              "Tip int," & _
              "RbTK double precision," & _
              "RedBrKalk double precision," & _
              "SlobVez int," & _
              "VezniIdb bigint," & _
              "IdbRacuna bigint," & _
              "Opis NVarChar(30)," & _
              "Datum smalldatetime," & _
              "NazivPartnera NVarChar(100)," & _
              "SifraPartnera NVarChar(30)," & _
              "IDPartn int," & _
              "Dokument NVarChar(50)," & _
              "IdbZPC bigint," & _
              "NivRbRacuna bigint," & _
              "NivIdbRacuna bigint," & _
              "AutomatskaNiv int," & _
              "UlIznNV double precision," & _
              "UlIznPV double precision," & _
              "PVBPDV double precision," & _
              "PVSaPDV double precision," & _
              "PDV double precision," & _
              "PV double precision," & _
              "PVbezRab double precision," & _
              "UlPVBPDV double precision," & _
              "UlPDV double precision," & _
              "NV double precision," & _
              "RabKat int," & _
              "DatUplZiro smalldatetime," & _
              "IznUplZiro double precision," & _
              "Marza double precision," & _
              "Rabat double precision," & _
              "RabKatPartnera int," & _
              "TipRabPartnera BIT," & _
              "RabatPartnera double precision," & _
              "RedBrZap int," & _
              "ImeZap NVarChar(100)," & _
              "RucnaNiv int," & _
              "RucnaAutom NVarChar(15)," & _
              "BrojIzvoda int," & _
              "Paritet NVarChar(50)," & _
              "NacinPlac NVarChar(50)," & _
              "OsigurPlac NVarChar(50)," & _
              "NarPotp NVarChar(50)," +
              "IdbDodTekst int," +
              "DodTekst NVarChar(3000)," +
              "ImeDodTekst NVarChar(30)," +
              "SifraProizvoda NVarChar(30)," +
              "NazivProizvoda NVarChar(100)," +
              "NarBrKom int," +
              "IzdBrKom int," +
              "Povezano int," +
              "Obrc NVarChar(5)," +
              "TipNaplate int," +
              "IntOzn NVarChar(30)," +
              "CONSTRAINT [TRGKNJ_Counter] PRIMARY KEY CLUSTERED" & _
              "(Counter))" & _
              "END"

            ' As in every table here, the only key is the clustered identity Counter. Idb and the
            ' other reference columns carry no uniqueness and no foreign key, so duplicates are
            ' stored as given. The smalldatetime columns keep minutes only and reject values
            ' outside that type's range.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' Apart from the identity key, TrgKnj has no NOT NULL column, so a row with only
                ' some columns filled is accepted and the rest read as NULL. Code that sums or
                ' compares the money and count columns must allow for NULL in any of them.
                Dim CrdntWsi4 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi4
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The double precision money columns, such as PVSaPDV and PDV, hold binary
                ' floating-point values. A decimal amount such as 0.1 is kept as its nearest
                ' binary value, so sums over many rows can differ from the exact decimal total in
                ' the last digits.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    ' A failed TrgKnj step does not stop DokStavke and the later tables from being
                    ' created. A database can therefore end up with a later table present while an
                    ' earlier one is missing.
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If


            'Dokument i stavke
            'Stavke za dokumenmt


            t1 = "USE " + ImeBaze + "" & vbNewLine & _
               "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
              "WHERE Name = 'DokStavke' " & _
              "AND TYPE = 'u')" & vbNewLine & _
               "BEGIN" & vbNewLine & _
               "CREATE TABLE DokStavke (" & _
               "Counter bigint IDENTITY," & _
                "Idb bigint," & _
                "IdbZPCDok bigint," & _
                "Ids NVarChar(15)," & _
                "Red_br int," & _
                "Rb int," & _
                 "BrSkl int," & _
                 "Tip int," & _
              "RbTK double precision," & _
                "Firma NVarChar(100)," & _
              "Datum smalldatetime," & _
              "Sadrzaj NVarChar(100)," & _
              "Sifra NVarChar(30)," & _
              "Naziv NVarChar(100)," & _
              "BarKod NVarChar(15)," & _
              "Artikl NVarChar(50)," & _
              "Spec NVarChar(50)," & _
              "SifraGrupe NVarChar(15)," & _
              "Tbr NVarChar(5)," & _
              "Jed_mj NVarChar(5)," & _
              "StopaPDV double precision," & _
              "StopaPPotr double precision," & _
              "Mjera double precision," & _
              "Kolicina double precision," & _
              "Jed_cj double precision," & _
              "Jed_cjVal double precision," & _
              "NabJcj double precision," & _
              "NC double precision," & _
              "RabatPost double precision," & _
              "Vrednost double precision," & _
              "VrednostVal double precision," & _
              "ZavTrPost double precision," & _
              "ZavTrIzn double precision," & _
              "NV double precision," & _
              "MarzaPost double precision," & _
              "MarzaIzn double precision," & _
              "PC double precision," & _
              "PCbezRab double precision," & _
              "PV double precision," & _
              "PVbezRab double precision," & _
              "PDV double precision," & _
              "PPotr double precision," & _
              "PVSaPDV double precision," & _
              "NSaldo double precision," & _
              "PSaldo double precision," & _
               "Ulaz double precision," & _
              "Izlaz double precision," & _
              "Stanje double precision," & _
              "PocPC double precision," & _
              "MPC double precision," & _
              "PocStanje double precision," & _
            "IdbZPC bigint," & _
              "NazivPartnera NVarChar(100)," & _
              "SifraPartnera NVarChar(30)," & _
              "IDPartn int," & _
              "StJed_cj double precision," & _
              "StIznos double precision," & _
              "NovJed_cj double precision," & _
              "NovIznos double precision," & _
              "Povisenje double precision," & _
              "Snizenje double precision," & _
              "Razlika double precision," & _
              "DugujeN double precision," & _
              "DugujeP double precision," & _
              "PotrazujeN double precision," & _
              "PotrazujeP double precision," & _
              "FiktStanje double precision," & _
              "Oznaka int," & _
              "RnNivSort double precision," & _
              "DatumPrijema smalldatetime," & _
              "IdbRn bigint," & _
              "NarKol double precision," & _
              "IzdKolN double precision," & _
              "Norm int," & _
              "UlPDVPost double precision," & _
              "UlPDV double precision," & _
              "VPC double precision," & _
              "TipPresl int," & _
              "SifProiz NVarChar(30)," +
              "NormKol double precision," +
              "CONSTRAINT [DokStavke_Counter] PRIMARY KEY CLUSTERED" & _
              "(Counter))" & _
              "END"

            ' The database keeps no link between DokStavke and the other tables. IdbZPCDok, IdbZPC
            ' and IdbRn are plain numbers that are never checked against any row.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' BarKod allows 15 characters here, the same as in InvListe, RadniNalozi,
                ' PrometMaterijala and Predatnice. A bar code longer than 15 characters cannot be
                ' stored in any of them.
                Dim CrdntWsi5 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi5
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DokStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Datum and DatumPrijema are smalldatetime, so a time with seconds is rounded to
                ' the nearest minute. For example, 10:15:29 is kept as 10:15 and 10:15:30 as
                ' 10:16, and two events within the same minute can compare as equal.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DokStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If


            'InvListe
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
               "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
              "WHERE Name = 'InvListe' " & _
              "AND TYPE = 'u')" & vbNewLine & _
               "BEGIN" & vbNewLine & _
               "CREATE TABLE InvListe (" & _
               "Counter bigint IDENTITY," & _
                "BrSkl int," & _
                "Idb bigint," & _
                "Red_br int," & _
                "Rb int," & _
                "Sifra NVarChar(30)," & _
                "Naziv NVarChar(100)," & _
                "BarKod NVarChar(15)," & _
                "Artikl NVarChar(50)," & _
                "Spec NVarChar(50)," & _
                "SifraGrupe NVarChar(15)," & _
                "Jed_mj NVarChar(5)," & _
                "TekKol double precision," & _
                "TekSaldN double precision," & _
                "TekSaldP double precision," & _
                "InvStanje double precision," & _
                "InvSaldo double precision," & _
                "Razlika double precision," & _
                "CONSTRAINT [INVL_Counter] PRIMARY KEY CLUSTERED" & _
                 "(Counter))" & _
                "END"

            ' InvListe keeps TekKol, InvStanje and Razlika as separate plain columns, with no
            ' computed column or check. Nothing in the database keeps Razlika equal to any
            ' difference of the other two, so whatever writes a row must set all three
            ' consistently.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi6 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi6
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("InvListe Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The InvListe step needs only the database to exist and reads no table made
                ' earlier. Moving it elsewhere in the sequence would not change the schema that
                ' results.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("InvListe Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            'ListRadNal
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
               "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
              "WHERE Name = 'ListRadNal' " & _
              "AND TYPE = 'u')" & vbNewLine & _
               "BEGIN" & vbNewLine & _
               "CREATE TABLE ListRadNal (" & _
               "Counter bigint IDENTITY," & _
                "Idb bigint," & _
                "RbSort double precision," & _
                "Red_br int," & _
                "Tip int," & _
                "RbTK double precision," & _
                "Status  NVarChar(5)," & _
                "Opis NVarChar(100)," & _
                "Dok NVarChar(30)," & _
                "BrSkl int," & _
                "Datum smalldatetime," & _
                "SifraProizvoda NVarChar(30)," & _
                "NazivProizvoda NVarChar(100)," & _
                 "Kolicina double precision," & _
                "UkVr double precision," & _
                "UkNormVr double precision," & _
                "UkIzdNormVr double precision," & _
                "BrKomIzd double precision," & _
                "BrKomSkl double precision," & _
                "OdstPlus double precision," & _
                "OdstMinus double precision," & _
                "CONSTRAINT [ListRadNal_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"

            ' Status is declared with two spaces before NVarChar. SQL Server reads the extra space
            ' as ordinary whitespace, so the column is simply Status NVarChar(5).
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi7 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi7
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListRadNal Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Each table numbers its own rows through its own Counter identity. A Counter
                ' value identifies a row only together with its table, and the same number can
                ' appear in every table here.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListRadNal Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If


            ' Oznaka is NVarChar(3) in this table but int in DokStavke, PrometMaterijala,
            ' RadNalProizv and TrebProizv. A value moved between them is converted, and a text
            ' that is not a whole number fails when written to one of the int columns.
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
               "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
              "WHERE Name = 'RadniNalozi' " & _
              "AND TYPE = 'u')" & vbNewLine & _
               "BEGIN" & vbNewLine & _
               "CREATE TABLE RadniNalozi (" & _
               "Counter bigint IDENTITY," & _
                "Idb bigint," & _
                "Ids NVarChar(15)," & _
                "Red_br int," & _
                "Rb int," & _
                "RbSort int," & _
                "BrSkl int," & _
                "Tip int," & _
                "RbTK double precision," & _
                "RobUsl int," & _
                "TipPresl int," & _
                "IdbPresl bigint," & _
                "Datum smalldatetime," & _
                "Sadrzaj NVarChar(100)," & _
                "Sifra NVarChar(30)," & _
                "Naziv NVarChar(100)," & _
                "BarKod NVarChar(15)," & _
                "Artikl NVarChar(50)," & _
                "Spec NVarChar(50)," & _
                "Jed_mj NVarChar(5)," & _
                "Mjera double precision," & _
                "Kolicina double precision," & _
                "NarKol double precision," & _
                "NormKol double precision," & _
                "IzdKolN double precision," & _
                "Jed_cj double precision," & _
                "NormVrijed double precision," & _
                "IzdNormVr double precision," & _
                "Vrijednost double precision," & _
                "Preslikano NVarChar(5)," & _
                "Normt int," & _
                "Oznaka NVarChar(3)," & _
                "SifProiz NVarChar(30)," & _
                "CONSTRAINT [RadniNalozi_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' RbSort is declared int in this table but double precision in TrgKnj and ListRadNal.
            ' A fractional sort value copied into RadniNalozi loses its fractional part.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' Each PRIMARY KEY constraint is given an explicit name, and SQL Server requires
                ' constraint names to be unique within a database. A new table added to this
                ' method needs a name not used by any earlier step, or its CREATE TABLE fails on
                ' the clash.
                Dim CrdntWsi8 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi8
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("RadniNalozi Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Preslikano, TipPresl and IdbPresl are independent nullable columns with no check
                ' between them. Whether they agree for a row depends only on the code that writes
                ' them.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RadniNalozi Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            'Prometmaterijala
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
             "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
            "WHERE Name = 'PrometMaterijala' " & _
            "AND TYPE = 'u')" & vbNewLine & _
             "BEGIN" & vbNewLine & _
             "CREATE TABLE PrometMaterijala (" & _
             "Counter bigint IDENTITY," & _
                "Rbr int," & _
                "Sifra NVarChar(30)," & _
                "Naziv NVarChar(100)," & _
                "BarKod NVarChar(15)," & _
                "Artikl NVarChar(50)," & _
                "Spec NVarChar(50)," & _
                "SifraGrupe NVarChar(15)," & _
                "Tbr NVarChar(5)," & _
                "Jed_mj NVarChar(5)," & _
                "StopaPDV double precision," & _
                "Mjera double precision," & _
                "Ulaz double precision," & _
                "Izlaz double precision," & _
                "Stanje double precision," & _
                "DugujeN double precision," & _
                "PotrazujeN double precision," & _
                "Oznaka int," & _
                "SaldoN double precision," & _
                "CONSTRAINT [PrometMaterijala_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"

            ' Like DozvTemp, Dummy and Postava, PrometMaterijala has no Idb column. Its rows
            ' cannot be matched to a document by Idb; they carry only Rbr and item columns such as
            ' Sifra.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi9 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi9
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PrometMaterijala Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Column order matters only to SELECT * and to inserts that give no column list.
                ' Such an insert must supply values in exactly this order, with SaldoN last after
                ' Oznaka.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PrometMaterijala Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            'Lista predatnica
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
           "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
           "WHERE Name = 'ListaPredatnica' " & _
           "AND TYPE = 'u')" & vbNewLine & _
            "BEGIN" & vbNewLine & _
            "CREATE TABLE ListaPredatnica (" & _
            "Counter bigint IDENTITY," & _
                "Idb bigint," & _
                "RbSort double precision," & _
                "Red_br int," & _
                "Brstr int," & _
                "RbTrgKnj int," & _
                "RbTrgKnj2 int," & _
                "BrSkl int," & _
                "ImeSkl1 NVarChar(80)," & _
                "BrSkl2 int," & _
                "ImeSkl2 NVarChar(80)," & _
                "TipSkl2 int," & _
                "RbTK double precision," & _
                "Opis NVarChar(30)," & _
                "Datum smalldatetime," & _
                "Dokument NVarChar(50)," & _
                "NV double precision," & _
                "IDBPRIM bigint," & _
                "IdbZPC bigint," & _
                   "CONSTRAINT [ListaPredatnica_Counter] PRIMARY KEY CLUSTERED" & _
                   "(Counter))" & _
                   "END"


            ' ListaPredatnica repeats a subset of the TrgKnj columns with the same names and
            ' types, among them RbSort, RbTrgKnj, BrSkl2, TipSkl2, IDBPRIM and IdbZPC. Those
            ' columns can be copied between the two tables without conversion, and a type change
            ' in one table should be matched in the other.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi10 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi10
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListaPredatnica Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' smalldatetime covers only the years 1900 to 2079, so a Datum outside that span
                ' is rejected when written instead of being stored.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaPredatnica Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            'Predatnice

            t1 = "USE " + ImeBaze + "" & vbNewLine & _
            "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
            "WHERE Name = 'Predatnice' " & _
            "AND TYPE = 'u')" & vbNewLine & _
             "BEGIN" & vbNewLine & _
             "CREATE TABLE Predatnice (" & _
             "Counter bigint IDENTITY," & _
             "Idb bigint," & _
            "Red_br int," & _
            "Rb int," & _
             "RNIdb bigint," & _
             "BrSkl int," & _
             "Datum smalldatetime," & _
             "Sifra NVarChar(30)," & _
             "Naziv NVarChar(100)," & _
             "BarKod NVarChar(15)," & _
             "Artikl NVarChar(50)," & _
             "Spec NVarChar(50)," & _
             "SifraGrupe NVarChar(15)," & _
             "Tbr NVarChar(5)," & _
             "Jed_mj NVarChar(5)," & _
             "StopaPDV double precision," & _
             "Mjera double precision," & _
             "Kolicina double precision," & _
             "Jed_cj double precision," & _
             "PC double precision," & _
             "MPC double precision," & _
             "Iznos double precision," & _
             "FiktStanje double precision," & _
                "CONSTRAINT [Predatnice_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"

            ' RNIdb is a plain nullable bigint with no foreign key, like the other Idb columns
            ' here, so any number is accepted in it whether or not a matching row exists
            ' elsewhere.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi11 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi11
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Predatnice Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    ' Iznos is kept alongside Kolicina and Jed_cj with no computed rule, so the
                    ' database does not make it equal to their product.
                    MsgBox("Predatnice Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            'NALOGZARAST

            t1 = "USE " + ImeBaze + "" & vbNewLine & _
            "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
            "WHERE Name = 'NalogZaRast' " & _
            "AND TYPE = 'u')" & vbNewLine & _
             "BEGIN" & vbNewLine & _
             "CREATE TABLE NalogZaRast (" & _
             "Counter bigint IDENTITY," & _
             "Idb bigint," & _
            "Red_br Int," & _
            "SifraRast NVarChar(30)," & _
            "NazivRast NVarChar(100)," & _
            "Jed_mjRast NVarChar(5)," & _
            "Kolicina double precision," & _
                "CONSTRAINT [NLGRAST_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' NalogZaRast is the narrowest table, with Idb, Red_br, three Rast columns and
            ' Kolicina. Red_br carries no uniqueness, so two rows with the same Idb and Red_br are
            ' both stored.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi12 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi12
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("NalogZaRast Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("NalogZaRast Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If


            ' SifProiz here, in TrebProizv, RadniNalozi and DokStavke, is NVarChar(30), matching
            ' SifraProizvoda in TrgKnj and ListRadNal. A product code of up to 30 characters
            ' therefore fits every table that holds one.
            t1 = "USE " + ImeBaze + "" & vbNewLine & _
          "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
          "WHERE Name = 'RadNalProizv' " & _
          "AND TYPE = 'u')" & vbNewLine & _
           "BEGIN" & vbNewLine & _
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
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi13 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi13
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("RadNalProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RadNalProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If


            'TREBPROIZV

            t1 = "USE " + ImeBaze + "" & vbNewLine & _
           "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
           "WHERE Name = 'TrebProizv' " & _
           "AND TYPE = 'u')" & vbNewLine & _
            "BEGIN" & vbNewLine & _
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

            ' NarBrKom and IzdBrKom are double precision here, while TrgKnj declares columns of
            ' the same names as int. A fractional count written from here into TrgKnj loses its
            ' fractional part in the conversion.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim CrdntWsi14 As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                wsi.PreAuthenticate = True
                wsi.Credentials = CrdntWsi14
                wsi.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If wsi.obaviSQLkomandu(t1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("TrebProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' OstZaIzd is a stored column, not computed from Kolicina or the counts, so it
                ' keeps whatever value was last written to it.
                If DAcc.obaviSQLkomanduLok(t1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("TrebProizv Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If


            End If

            ' These shared fields are set just before the dialog opens, after every table step,
            ' whether or not those steps succeeded.
            ZDekl.ImeFajlaSch = "MatSch"
            ' ImeBazeSch receives the final name, including an ImeBazeZ override, so whatever
            ' reads it next sees the database the steps above targeted.
            ZDekl.ImeBazeSch = ImeBaze
            Dim ImeFajla As Object
            ' The folder is fixed on drive C and the file name has no extension, so File.Exists
            ' looks for a file named exactly MatSch. A file named MatSch.xml in that folder does
            ' not count, and the dialog still opens.
            ImeFajla = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch
            ' The dialog opens only when the file is missing, so an existing file is kept even for
            ' a newly created database. File.Exists also returns False when the path cannot be
            ' checked, for example without read access, and the dialog then opens again.
            If Not (File.Exists(ImeFajla)) Then
                ' The form is created only inside this branch and receives nothing from this
                ' method directly. The only values set just before it are the two ZDekl fields
                ' above.
                Dim frmS As New frmFormirajSchemu
                ' ShowDialog blocks until the form closes, so the method ends only after the user
                ' is done with it. Its result is not read, so closing the form by any means lets
                ' the method finish the same way.
                frmS.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is released
                ' here.
                frmS.Dispose()
            End If

        Catch ex As Exception
            ' Any exception, such as an unreachable web service or a refused connection, skips
            ' every remaining step, including the schema file check. It is only shown, not
            ' rethrown, so the caller cannot tell that the method stopped early.
            MessageBox.Show(ex.Message)

        End Try


    End Sub


End Module
