' Checks and extends the SQL Server schema for vehicle, work-order and related data, showing a
' status form while it runs. Each table step builds a T-SQL batch that switches to a database
' named by a module-level variable and creates the table only when sysobjects holds no user table
' of that name. The batch then goes either to the FenmeFen web service proxy or to DAcc locally,
' as PREKO_WEB_SERVISA decides. Between and after the table batches come long runs of DodajPolje
' and ProsiriPolje calls, each naming a database variable, a table, a column and a SQL type,
' placed after the batch that creates the table they name. Every step runs in order inside one Try
' with no Catch. A result other than 5 only shows a message and moves on, while an exception skips
' the remaining steps and reaches the caller once the status form is closed.
Partial Module Funkcije

    ''' <summary>
    ''' Takes no arguments and works entirely from module-level state: IMELISTMDB, IMEMDB and
    ''' IMEUIMDB for database names, TConnStr for the connection, PREKO_WEB_SERVISA for the
    ''' transport, and CrdntKorisnIme, CrdntLozinka and IP_webservisa for the web path. All of these
    ''' must be set before the call. The database names are concatenated into the SQL text as bare
    ''' identifiers, so a name that is not a valid identifier breaks the USE statement and the
    ''' sysobjects lookup in every batch.
    ''' </summary>
    Public Sub NadopuniBazuAutoservis()
        ' The form is created and shown before the Try, so the Finally below only closes a form
        ' that was actually shown.
        Dim frmS As New frmStatus
        frmS.Show("Provjeravam bazu podataka za autoservis ...")
        ' There is no Catch block. An exception from any step, such as a failed service call,
        ' stops the remaining steps and propagates to the caller after Finally runs.
        Try

        ' USE and IF NOT EXISTS sit in one batch, so the table check and CREATE run against the
        ' database just selected. Type 'u' restricts the sysobjects match to user tables. An
        ' existing Marke table is left exactly as it is, so changing the column list here affects
        ' only databases where the table is still missing. Counter is an IDENTITY clustered
        ' primary key filled by the server, while Idb is an ordinary bigint the program must
        ' supply itself.
        Dim s As String =
"USE " & IMELISTMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMELISTMDB & ".dbo.sysobjects " &
"WHERE Name = 'Marke' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE Marke (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Naziv NVarChar(20)," &
"CONSTRAINT [Marke_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        '11 Marke
        Dim FenmeFen As New RensaVia.FenmeFen
        ' kred is assigned only in the web-service branches. The FenmeFen proxy created on the
        ' line above is reused for every table batch in this method.
        Dim kred As Net.NetworkCredential
        ' The flag is re-read before each batch, but nothing in this method changes it, so all
        ' batches in one run take the same branch.
        If PREKO_WEB_SERVISA = True Then
            ' A new credential object is built from the module-level user name and password values
            ' each time a web batch is sent.
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ' With PreAuthenticate set, the proxy can send the credentials with later requests
            ' instead of waiting for an authentication challenge on each one.
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            ' The batch and TConnStr go to the service together. The USE inside the batch picks
            ' the database, not the connection string. The web result is compared with the string
            ' "5". Any other value shows the message, then execution continues with the next step.
            If Not FenmeFen.obaviSQLkomandu(s, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            ' On the local path the same batch goes through DAcc, and its result is compared with
            ' the number 5 instead of a string.
            If Not DAcc.obaviSQLkomanduLok(s, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '10 TipoviAuta
        Dim s6 As String =
"USE " & IMELISTMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMELISTMDB & ".dbo.sysobjects " &
"WHERE Name = 'TipoviAuta' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE TipoviAuta (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Naziv NVarChar(20)," &
"Drzava NVarChar(20)," &
"CONSTRAINT [TipoviAuta_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' The TipoviAuta batch repeats the Marke pattern in IMELISTMDB. Its IdbMarke column is not
        ' in this CREATE list; it is named later in the DodajPolje run, after this batch has had
        ' its chance to create the table.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s6, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            ' Same local path as for Marke. A non-5 result here leaves TipoviAuta possibly
            ' missing, and the DodajPolje call for TipoviAuta further down still runs.
            If Not DAcc.obaviSQLkomanduLok(s6, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '12 ModeliAuta
        Dim s8 As String =
"USE " & IMELISTMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMELISTMDB & ".dbo.sysobjects " &
"WHERE Name = 'ModeliAuta' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE ModeliAuta (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Naziv NVarChar(20)," &
"KodProizvodjaca NVarChar(20)," &
"TvornOznakaTipa NVarChar(20)," &
"OblikKaroserije Int," &
"EUnorma NVarChar(30)," &
"VINOznaka NVarChar(15)," &
"GodinaProizvodnje NVarChar(10)," &
"Proizvodac NVarChar(30)," &
"Klasa NVarChar(30)," &
"UrudzBroj NVarChar(30)," &
"DatumHomologacije smalldatetime," &
"BrojRjesenja NVarChar(10)," &
"TipMotora NVarChar(10)," &
"Snaga NVarChar(10)," &
"Obujam NVarChar(10)," &
"VrstaGoriva NVarChar(20)," &
"Nosivost NVarChar(10)," &
"Duzina NVarChar(10)," &
"Tezina NVarChar(10)," &
"Sirina NVarChar(10)," &
"Visina NVarChar(10)," &
"DopustenaMasa NVarChar(10)," &
"RaspPoOsovinama NVarChar(10)," &
"MasaPrikljVozila NVarChar(10)," &
"OpterecenjeKuke NVarChar(10)," &
"BrojEUHomologacije NVarChar(80)," &
"DopustDimGuma1 NVarChar(10)," &
"DopustDimGuma2 NVarChar(10)," &
"MaksBrojOkret NVarChar(10)," &
"MaksBrzina NVarChar(10)," &
"CO2 NVarChar(10)," &
"Norma NVarChar(10)," &
"Oprema NVarChar(50)," &
"Opcija NVarChar(50)," &
"CONSTRAINT [ModeliAuta_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' ModeliAuta is created with some narrow widths that later calls name at larger sizes. For
        ' example, Proizvodac is NVarChar(30) here, and the ProsiriPolje call further down names
        ' it with NVarChar(100). That later call must follow this batch.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s8, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            ' The local result for the ModeliAuta batch is checked the same way. The message text
            ' is identical to the other steps, so it does not say which table was involved.
            If Not DAcc.obaviSQLkomanduLok(s8, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '13 BojeAuta
        Dim s10 As String =
"USE " & IMELISTMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMELISTMDB & ".dbo.sysobjects " &
"WHERE Name = 'BojeAuta' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE BojeAuta (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Sifra NVarChar(10)," &
"Naziv NVarChar(40)," &
"CONSTRAINT [BojeAuta_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' BojeAuta gets Sifra at 10 and Naziv at 40 characters. No later call in this method names
        ' BojeAuta, so these widths hold only where the table is created by this batch.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s10, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If Not DAcc.obaviSQLkomanduLok(s10, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '14 ListRadNal
        Dim s12 As String =
"USE " & IMEMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMEMDB & ".dbo.sysobjects " &
"WHERE Name = 'ListRadNal' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE ListRadNal (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"RbSort double precision," &
"Red_br int," &
"RbTrgKnj int," &
"RbTrgKnj2 int," &
"BrSkl int," &
"Tip int," &
"TipRn Int," &
"RbTK double precision," &
"Devizna bit," &
"Dok NVarChar(30)," &
"Opis NVarChar(30)," &
"Datum smalldatetime," &
"NazivPartnera NVarChar(100)," &
"SifraPartnera NVarChar(30)," &
"IDPartn int," &
"Matbr NVarChar(15)," &
"Sjediste NVarChar(100)," &
"StrBroj NVarChar(80)," &
"Dokument NVarChar(50)," &
"UlIznNV double precision," &
"UlIznPV double precision," &
"PVBPDV double precision," &
"PVSaPDV double precision," &
"PDV double precision," &
"PV double precision," &
"UlPVBPDV double precision," &
"UlPDV double precision," &
"DatNar smalldatetime," &
"DatVal smalldatetime," &
"DatDPO smalldatetime," &
"DatIsp smalldatetime," &
"BrojNarudzbe NVarChar(30)," &
"OsnOpst double precision," &
"OsnPos double precision," &
"PDVOpst double precision," &
"PDVPos double precision," &
"OslPor1 double precision," &
"OslPor2 double precision," &
"IznOpst double precision," &
"IznPos double precision," &
"Iznos double precision," &
"Val NVarChar(10)," &
"Tecaj double precision," &
"ValIzn double precision," &
"ValBr int," &
"RbVal int," &
"Paritet NVarChar(50)," &
"NacinPlac NVarChar(50)," &
"OsigurPlac NVarChar(50)," &
"NarPotp NVarChar(50)," &
"MestoIzdavanja NVarChar(50)," &
"RobuIzdao NVarChar(50)," &
"RacunIzdao NVarChar(50)," &
"OdgovornoLice NVarChar(50)," &
"RobuPrimio NVarChar(50)," &
"RacunPrimio NVarChar(50)," &
"PozivNaBroj NVarChar(50)," &
"IdbDodTekst int," &
"DodTekst NVarChar(3000)," &
"ImeDodTekst NVarChar(30)," &
"Vozila int," &
"Sifra NVarChar(30)," &
"NazivArtikla NVarChar(100)," &
"Artikl NVarChar(50)," &
"Spec NVarChar(50)," &
"UCDbroj NVarChar(15)," &
"Marka NVarChar(20)," &
"TipAuta NVarChar(20)," &
"Model NVarChar(20)," &
"Boja NVarChar(20)," &
"BojaG NVarChar(40)," &
"SifraBoje NVarChar(10)," &
"BrojSasije NVarChar(20)," &
"OblikKaroserije NVarChar(20)," &
"BrojVrata NVarChar(20)," &
"GodinaProizvodnje NVarChar(20)," &
"MjestaZaSjedenje NVarChar(20)," &
"Masa NVarChar(20)," &
"Snaga NVarChar(20)," &
"Obujam NVarChar(20)," &
"RegistBroj NVarChar(10)," &
"DatumReg NVarChar(60)," &
"UkUkMPC double precision," &
"ImeRadnika NVarChar(80)," &
"IdRadnika int," &
"DatumUCD NVarChar(20)," &
"OpisGl VarChar(4000)," &
"CONSTRAINT [ListRadNal_Counter] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' ListRadNal and the tables after it are created in IMEMDB, not IMELISTMDB. Only this step
        ' and RadniNalozi prefix the failure message with the table name.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s12, TConnStr) = "5" Then _
                MsgBox("ListRadNal Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            ' ListRadNal is checked in IMEMDB on the local path too. Columns like ImeRadnika,
            ' IdRadnika, DatumUCD, OpisGl and BojaG are in the CREATE list above and are also
            ' named again in the DodajPolje run below.
            If Not DAcc.obaviSQLkomanduLok(s12, TConnStr) = 5 Then _
                MsgBox("ListRadNal Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '15 RadniNalozi
        Dim s14 As String =
"USE " & IMEMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMEMDB & ".dbo.sysobjects " &
"WHERE Name = 'RadniNalozi' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE RadniNalozi (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Ids NVarChar(15)," &
"Red_br int," &
"Rb int," &
"RbSort int," &
"RbRn int," &
"RbOt int," &
"BrSkl int," &
"Tip int," &
"RbTK double precision," &
"RobUsl int," &
"Datum smalldatetime," &
"Sadrzaj NVarChar(100)," &
"Sifra NVarChar(30)," &
"Naziv NVarChar(3000)," &
"BarKod NVarChar(15)," &
"Artikl NVarChar(50)," &
"Spec NVarChar(50)," &
"Jed_mj NVarChar(5)," &
"Mjera double precision," &
"Kolicina double precision," &
"NarucKol double precision," &
"OstaloKol double precision," &
"Jed_cj double precision," &
"Jed_cjVal double precision," &
"PVVal double precision," &
"NC double precision," &
"StopaPDV double precision," &
"RabatPost double precision," &
"Rabat double precision," &
"Vrednost double precision," &
"VrednostVal double precision," &
"NV double precision," &
"MarzaPost double precision," &
"MarzaIzn double precision," &
"PC double precision," &
"PCbezPDV double precision," &
"PV double precision," &
"PVbezPDV double precision," &
"TipPoreza NVarChar(30)," &
"PDV double precision," &
"PorezNaplacen NVarChar(30)," &
"JcjVal double precision," &
"NazivPartnera NVarChar(100)," &
"SifraPartnera NVarChar(30)," &
"IDPartn int," &
"TipPresl int," &
"IdbPresl bigint," &
"Stanje double precision," &
"PocPC double precision," &
"PocStanje double precision," &
"Val NVarChar(10)," &
"Tecaj double precision," &
"ValIzn double precision," &
"ValBr int," &
"RbVal int," &
"MPC double precision," &
"UkMPC double precision," &
"IdRadnika int," &
"Napomena1 NVarChar(300)," &
"Napomena2 NVarChar(300)," &
"CONSTRAINT [RadniNalozi_Counter] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' RadniNalozi in IMEMDB. Its CREATE list already has IdRadnika, Napomena1 and Napomena2,
        ' which the DodajPolje run also names for this table.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s14, TConnStr) = "5" Then _
                MsgBox("RadniNalozi Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            ' On the local path, a non-5 result for RadniNalozi shows the table-prefixed message
            ' and the method continues.
            If Not DAcc.obaviSQLkomanduLok(s14, TConnStr) = 5 Then _
                MsgBox("RadniNalozi Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '16 ListaIzdHom
        Dim s16 As String =
"USE " & IMEMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMEMDB & ".dbo.sysobjects " &
"WHERE Name = 'ListaIzdHom' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE ListaIzdHom (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Datum smalldatetime," &
"Opis NVarChar(100)," &
"Broj NVarChar(30)," &
"IdbHom bigint," &
"BrojSasije NVarChar(20)," &
"MjestoDatum NVarChar(50)," &
"IdbMarke bigint," &
"IdbTipa bigint," &
"IdbModela bigint," &
"CONSTRAINT [ListaIzdHom_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' ListaIzdHom in IMEMDB. BojaG is not in this CREATE list; it is named for this table in
        ' the DodajPolje run that follows.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s16, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If Not DAcc.obaviSQLkomanduLok(s16, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '17 ListaPredbilj
        Dim s18 As String =
"USE " & IMEMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMEMDB & ".dbo.sysobjects " &
"WHERE Name = 'ListaPredbilj' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE ListaPredbilj (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Datum smalldatetime," &
"Vrijeme NVarChar(10)," &
"Broj NVarChar(30)," &
"Opis NVarChar(2000)," &
"Sifra NVarChar(30)," &
"IDVlasnik bigint," &
"Vlasnik NVarChar(30)," &
"AdresaVlasnika NVarChar(100)," &
"GradVlasnika NVarChar(40)," &
"OIBVlasnika NVarChar(20)," &
"Kupac NVarChar(100)," &
"SifraPartnera NVarChar(30)," &
"IDPartn int," &
"ImePrezime NVarChar(80)," &
"Adresa NVarChar(40)," &
"Telefon NVarChar(20)," &
"OIB NVarChar(20)," &
"CONSTRAINT [ListaPredbilj_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' ListaPredbilj in IMEMDB. This is the last table batch before the column calls. Two more
        ' table batches, StopeTrosarina and Akcije, come after them.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s18, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If Not DAcc.obaviSQLkomanduLok(s18, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        '18 Dodatna polja
        DodajPolje(IMELISTMDB, "TipoviAuta", "IdbMarke", "bigint")

        ' These calls target ModeliAuta in IMELISTMDB, which the batch above has already tried to
        ' create. Calls for the same table run top to bottom in the order written.
        DodajPolje(IMELISTMDB, "ModeliAuta", "IdbMarke", "bigint")
        DodajPolje(IMELISTMDB, "ModeliAuta", "IdbTipa", "bigint")
        DodajPolje(IMELISTMDB, "ModeliAuta", "NazivMarke", "NVarChar(20)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "NazivTipa", "NVarChar(20)")

        ' Each call passes the type as raw SQL text, so the exact spelling, such as NVarChar(15)
        ' or bigint, is what reaches the database.
        DodajPolje(IMELISTMDB, "ModeliAuta", "BrojHom", "NVarChar(15)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "RedBrHom", "bigint")
        DodajPolje(IMELISTMDB, "ModeliAuta", "Datum", "NVarChar(15)")

        DodajPolje(IMELISTMDB, "ModeliAuta", "UkljMasa", "int")
        DodajPolje(IMELISTMDB, "ModeliAuta", "BrojVrata", "NVarChar(20)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "MjestaZaSjedenje", "NVarChar(20)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "TrgovackiNaziv", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M05_2", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "AdresaProizvodaca", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M06_1", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M06_2", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M09_1", "NVarChar(40)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M09_2", "NVarChar(40)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "Izdavac1", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "Izdavac2", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "MjestoDatum", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M1_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M1_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M3", "NVarChar(20)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M4", "NVarChar(20)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M41_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M41_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "RaspPoOsovinama2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "RaspPoOsovinama3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M181", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M183", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M184", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M19", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M20", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M20", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M22", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M23", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M231", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M24", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M26", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M27_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M27_3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M30_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M30_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M30_3", "NVarChar(10)")
        ' M35_1 to M35_3 are named here with NVarChar(10). The ProsiriPolje calls further down
        ' name the same three columns with NVarChar(30), so those calls must stay after these.
        DodajPolje(IMELISTMDB, "ModeliAuta", "M35_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M35_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M35_3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M36", "NVarChar(40)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M38", "NVarChar(40)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M40", "NVarChar(40)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M41", "NVarChar(40)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M421", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M423", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M46_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M46_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M46_3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M48", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M11_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M11_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M11_3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M11_4", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M11_5", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M11_6", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_4", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_5", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_6", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M12_7", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M2_1", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M2_2", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M2_3", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M2_4", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M2_5", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M2_6", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M481", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_11", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_12", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_21", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_22", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_31", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_32", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_41", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_42", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_5", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M49_6", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M51", "NVarChar(10)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M52", "NVarChar(300)")

        ' Worked widths for this group: Proizvodac is 30 in the CREATE list and named with 100
        ' here; M3 is named at 20 above and 100 here; M20 and M22 go from 10 to 100;
        ' AdresaProizvodaca goes from 30 to 100.
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "Proizvodac", "NVarChar(100)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "AdresaProizvodaca", "NVarChar(100)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M3", "NVarChar(100)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M20", "NVarChar(100)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M22", "NVarChar(100)")

        ' These repeat the earlier M35_1 to M35_3 columns at 30, and the three DodajPolje lines
        ' after them introduce the separate M35_1D to M35_3D columns at the same width.
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M35_1", "NVarChar(30)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M35_2", "NVarChar(30)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M35_3", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M35_1D", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M35_2D", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "M35_3D", "NVarChar(30)")

        ' M06_1 and M06_2 were named at NVarChar(50) in the run above and are named here with
        ' NVarChar(100).
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M06_1", "NVarChar(100)")
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M06_2", "NVarChar(100)")

        ' This targets ListaIzdHom in IMEMDB, whose CREATE batch ran earlier in this method.
        DodajPolje(IMEMDB, "ListaIzdHom", "BojaG", "NVarChar(40)")

        ' TrgKnj also appears in the following calls but has no CREATE batch in this method, so
        ' those calls rely on it already existing in IMEMDB.
        DodajPolje(IMEMDB, "ListRadNal", "Reklamacija", "int")
        DodajPolje(IMEMDB, "TrgKnj", "Reklamacija", "int")
        DodajPolje(IMEMDB, "ListRadNal", "BojaG", "NVarChar(40)")
        DodajPolje(IMEMDB, "ListRadNal", "ImeRadnika", "NVarChar(80)")
        DodajPolje(IMEMDB, "ListRadNal", "IdRadnika", "int")
        DodajPolje(IMEMDB, "RadniNalozi", "IdRadnika", "int")
        DodajPolje(IMEMDB, "ListRadNal", "IDVlasnik", "bigint")
        DodajPolje(IMEMDB, "ListRadNal", "Vlasnik", "NVarChar(100)")
        DodajPolje(IMEMDB, "ListRadNal", "AdresaVlasnika", "NVarChar(100)")
        DodajPolje(IMEMDB, "ListRadNal", "GradVlasnika", "NVarChar(40)")
        DodajPolje(IMEMDB, "ListRadNal", "OIBVlasnika", "NVarChar(20)")
        DodajPolje(IMEMDB, "ListRadNal", "Narudzba", "NVarChar(20)")
        DodajPolje(IMEMDB, "ListRadNal", "DatumUCD", "NVarChar(20)")
        DodajPolje(IMEMDB, "ListRadNal", "OpisGl", "VarChar(4000)")
        DodajPolje(IMEMDB, "ListRadNal", "DatumDolaska", "datetime")
        ' Oprema, Opcija and Proizvodac are already in the ModeliAuta CREATE list. GodProizv is a
        ' separate column from the GodinaProizvodnje column in that list.
        DodajPolje(IMELISTMDB, "ModeliAuta", "Oprema", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "Opcija", "NVarChar(50)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "Proizvodac", "NVarChar(30)")
        DodajPolje(IMELISTMDB, "ModeliAuta", "GodProizv", "NVarChar(10)")

        ' Narudzba is named for ListRadNal with NVarChar(20) above, and this call names it with
        ' NVarChar(80), so it must come after that DodajPolje call. For TrgKnj, Narudzba is only
        ' named here.
        ProsiriPolje(IMEMDB, "ListRadNal", "Narudzba", "NVarChar(80)")
        ProsiriPolje(IMEMDB, "TrgKnj", "Narudzba", "NVarChar(80)")
        DodajPolje(IMEMDB, "ListRadNal", "Kilometraza", "NVarChar(20)")
        DodajPolje(IMEMDB, "TrgKnj", "Kilometraza", "NVarChar(20)")
        DodajPolje(IMEMDB, "RadniNalozi", "Napomena1", "NVarChar(300)")
        DodajPolje(IMEMDB, "RadniNalozi", "Napomena2", "NVarChar(300)")
        DodajPolje(IMEMDB, "ListRadNal", "EmailKorisnika", "NVarChar(40)")
        DodajPolje(IMEMDB, "ListRadNal", "TelKorisnika", "NVarChar(100)")

        ProsiriPolje(IMELISTMDB, "ModeliAuta", "M48", "NVarChar(50)")
        ProsiriPolje(IMEMDB, "ListRadNal", "TelKorisnika", "NVarChar(100)")
        ProsiriPolje(IMEMDB, "TrgKnj", "TelKorisnika", "NVarChar(100)")

        ' Vlasnik in IMELISTMDB has no CREATE batch in this method, so these calls rely on it
        ' existing already.
        DodajPolje(IMELISTMDB, "Vlasnik", "Napomena1", "NVarChar(300)")
        DodajPolje(IMELISTMDB, "Vlasnik", "Napomena2", "NVarChar(300)")
        DodajPolje(IMEMDB, "ListRadNal", "Napomena1", "NVarChar(300)")
        DodajPolje(IMEMDB, "ListRadNal", "Napomena2", "NVarChar(300)")
        DodajPolje(IMEMDB, "ListRadNal", "IDBrRn", "bigint")
        DodajPolje(IMEMDB, "ListRadNal", "DatumReg2", "smalldatetime")

        ' DatumReg is named with NVarChar(60) across tables in three databases. ListRadNal already
        ' declares it as NVarChar(60) in its CREATE list. Predracuni is reached through IMEUIMDB,
        ' and Roba and Vlasnik through IMELISTMDB.
        ProsiriPolje(IMEMDB, "TrgKnj", "DatumReg", "NVarChar(60)")
        ProsiriPolje(IMEMDB, "RnStavke", "DatumReg", "NVarChar(60)")
        ProsiriPolje(IMEMDB, "ListRadNal", "DatumReg", "NVarChar(60)")
        ProsiriPolje(IMEUIMDB, "Predracuni", "DatumReg", "NVarChar(60)")
        ProsiriPolje(IMELISTMDB, "Roba", "DatumReg", "NVarChar(60)")
        ProsiriPolje(IMELISTMDB, "Vlasnik", "DatumReg", "NVarChar(60)")

        ' These TrgKnj columns use different types from the ModeliAuta BrojHom and RedBrHom
        ' columns: here BrojHom is NVarChar(30), not NVarChar(15).
        DodajPolje(IMEMDB, "TrgKnj", "RedBrHom", "bigint")
        DodajPolje(IMEMDB, "TrgKnj", "BrojHom", "NVarChar(30)")
        DodajPolje(IMEMDB, "TrgKnj", "DatumHom", "NVarChar(30)")

        ' ModeliAuta and Roba each get StopaTros1 through StopaTros5 as double precision, five
        ' columns per table, with the same names and type on both.
        DodajPolje(IMELISTMDB, "ModeliAuta", "StopaTros1", "double precision")
        DodajPolje(IMELISTMDB, "ModeliAuta", "StopaTros2", "double precision")
        DodajPolje(IMELISTMDB, "ModeliAuta", "StopaTros3", "double precision")
        DodajPolje(IMELISTMDB, "ModeliAuta", "StopaTros4", "double precision")
        DodajPolje(IMELISTMDB, "ModeliAuta", "StopaTros5", "double precision")

        DodajPolje(IMELISTMDB, "Roba", "StopaTros1", "double precision")
        DodajPolje(IMELISTMDB, "Roba", "StopaTros2", "double precision")
        DodajPolje(IMELISTMDB, "Roba", "StopaTros3", "double precision")
        DodajPolje(IMELISTMDB, "Roba", "StopaTros4", "double precision")
        DodajPolje(IMELISTMDB, "Roba", "StopaTros5", "double precision")

        ' BrojEUHomologacije is already NVarChar(80) in the ModeliAuta CREATE list, the same size
        ' named here.
        ProsiriPolje(IMELISTMDB, "ModeliAuta", "BrojEUHomologacije", "NVarChar(80)")

        ' Text64 through Text100 on Dummy in IMEUIMDB make 37 calls, all NVarChar(100). Dummy has
        ' no CREATE batch in this method.
        DodajPolje(IMEUIMDB, "Dummy", "Text64", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text65", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text66", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text67", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text68", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text69", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text70", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text71", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text72", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text73", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text74", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text75", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text76", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text77", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text78", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text79", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text80", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text81", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text82", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text83", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text84", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text85", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text86", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text87", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text88", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text89", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text90", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text91", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text92", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text93", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text94", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text95", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text96", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text97", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text98", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text99", "NVarChar(100)")
        DodajPolje(IMEUIMDB, "Dummy", "Text100", "NVarChar(100)")

        ' Predracuni in IMEUIMDB gets one text column and four double precision columns.
        DodajPolje(IMEUIMDB, "Predracuni", "Oprema", "NVarChar(50)")
        DodajPolje(IMEUIMDB, "Predracuni", "PCbezRab", "double precision")
        DodajPolje(IMEUIMDB, "Predracuni", "PVbezRab", "double precision")
        DodajPolje(IMEUIMDB, "Predracuni", "IznBPDV", "double precision")
        DodajPolje(IMEUIMDB, "Predracuni", "IznPDV", "double precision")

        ' StopeTrosarina in IMELISTMDB is created here, after the long column run, and the
        ' DodajPolje calls for it come right after this batch.
        Dim s19 As String =
"USE " & IMELISTMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMELISTMDB & ".dbo.sysobjects " &
"WHERE Name = 'StopeTrosarina' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE StopeTrosarina (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Tip int," &
"Naziv NVarChar(40)," &
"Stopa double precision," &
"CONSTRAINT [StopeTrosarina_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' Same transport choice as the earlier batches. The proxy and its credentials are set up
        ' again even though nothing in this method changed them since the last web call.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s19, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If Not DAcc.obaviSQLkomanduLok(s19, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If

        ' These run whether the batch above returned 5 or not. If StopeTrosarina could not be
        ' created, the outcome of these calls depends on DodajPolje. On a fresh database the table
        ' has just been created, with Tip, Naziv and Stopa already present.
        DodajPolje(IMELISTMDB, "StopeTrosarina", "Od", "double precision")
        DodajPolje(IMELISTMDB, "StopeTrosarina", "Do", "double precision")
        DodajPolje(IMELISTMDB, "StopeTrosarina", "ONV", "double precision")
        DodajPolje(IMELISTMDB, "StopeTrosarina", "Iznos", "double precision")
        DodajPolje(IMELISTMDB, "StopeTrosarina", "DoT", "NVarChar(5)")

        ' Akcije in IMEMDB holds Naziv up to 1000 characters and an int Oznaka. It is the last
        ' step before Finally.
        Dim s19A As String =
"USE " & IMEMDB & "" & vbCrLf &
"IF NOT EXISTS (SELECT * FROM " & IMEMDB & ".dbo.sysobjects " &
"WHERE Name = 'Akcije' " &
"AND TYPE = 'u')" & vbCrLf &
"BEGIN" & vbCrLf &
"CREATE TABLE Akcije (" &
"Counter bigint IDENTITY," &
"Idb bigint," &
"Red_br bigint," &
"Naziv NVarChar(1000)," &
"Oznaka int," &
"CONSTRAINT [Akcije_COUNTER] PRIMARY KEY CLUSTERED" &
"(Counter))" & vbCrLf &
"END"

        ' The web path for Akcije. After this check, whatever the result, control falls through to
        ' Finally and the status form closes.
        If PREKO_WEB_SERVISA = True Then
            kred = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            FenmeFen.PreAuthenticate = True
            FenmeFen.Credentials = kred
            FenmeFen.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            If Not FenmeFen.obaviSQLkomandu(s19A, TConnStr) = "5" Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            ' The local check for Akcije is the final step. A non-5 result still ends the method
            ' normally, with no error returned to the caller.
            If Not DAcc.obaviSQLkomanduLok(s19A, TConnStr) = 5 Then _
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If


        ' Reached after every step has run, whether or not any of them reported a failure, and
        ' also when a call throws.
        Finally
            frmS.Close()
        End Try

    End Sub

End Module
