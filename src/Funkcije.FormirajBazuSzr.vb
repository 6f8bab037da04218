' Creates a per-firm, per-year SQL Server database and six tables in it, but only where they do
' not exist yet, and then makes sure a schema file exists on disk. The database name is built from
' a shared prefix, a tag chosen by a shared setting, and the two arguments. Each step then sends
' one T-SQL batch that checks the system catalog before creating anything, so a second run leaves
' existing objects untouched. A shared flag decides, step by step, whether each batch goes through
' a web service proxy or a local call. A result other than 5 only shows a message box, and the
' next step still runs. At the end the name is stored in shared fields, and a form is shown
' modally if the schema file is absent.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Partial Module Funkcije

    ''' <summary>
    ''' Rbf and TGOD are used only to build the database name. Nothing is returned, and every
    ''' outcome is reported through message boxes, so a caller cannot tell from this method whether
    ''' the database and tables ended up usable.
    ''' </summary>
    Public Sub FormirajBazuSzr(Rbf As Int32, TGOD As Int32)

        ' Declared as Object, so the concatenations below are late-bound and need Option Strict
        ' Off to compile. Every value assigned to it is a String.
        Dim ImeBaze As Object
        Dim SqlKomanda As String
        ' Also Object, and passed straight to File.Exists near the end. That too compiles only
        ' because Option Strict is Off.
        Dim DatotekaSheme As Object
        Dim RasklKomanda As String
        Dim SqlKDozvTemp As String
        Dim SqlKDummy As String
        ' Object like ImeBaze. It only ever holds a String and is passed to the web service call
        ' or the local call as the batch text.
        Dim SqlKomandaTrg As Object
        Dim SqlKKnjPrihRash As String
        Dim SqlKPKnjPrihRash As String
        ' Any exception thrown while building, sending or checking the file jumps to the Catch at
        ' the end and skips every later step. A batch that just returns a code other than 5 does
        ' not throw, so the method carries on.
        Try
            ImeBaze = ZDekl.PrefiksBaza + "SzrZ" + Rbf.ToString + "_" + TGOD.ToString
            ' Only these two exact values of TImeKrsnk pick a different tag. With prefix P, Rbf =
            ' 3 and TGOD = 15, the first gives PEXT_Szr3_15 and the second gives
            ' PBRALAREN_Szr3_15.
            If ZDekl.TImeKrsnk = "Jalnedor" Then
                ImeBaze = ZDekl.PrefiksBaza + "EXT_Szr" + Rbf.ToString + "_" + TGOD.ToString
            ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
                ImeBaze = ZDekl.PrefiksBaza + "BRALAREN_Szr" + Rbf.ToString + "_" + TGOD.ToString
            Else
                ' Every other value uses the SzrZ tag, which gives PSzrZ3_15 for the same inputs.
                ' All later batches and the shared field set at the end use whichever name was
                ' chosen here.
                ImeBaze = ZDekl.PrefiksBaza + "SzrZ" + Rbf.ToString + "_" + TGOD.ToString
            End If
            ' The batch looks up the name in master..sysdatabases and runs CREATE DATABASE only
            ' when no row matches, so calling again for the same firm and year changes nothing
            ' here. The name goes in without brackets, so it must be a plain identifier; otherwise
            ' the lookup literal and the CREATE statement could stop referring to the same name.
            SqlKomanda = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & ("WHERE Name = '" + ImeBaze + "')") & vbNewLine & "BEGIN" & vbNewLine & "CREATE DATABASE " + ImeBaze + "" & vbNewLine & "END"


            ' One proxy object is created even when the local path is taken. It is reused for all
            ' the table batches below, and its credentials and address are set again before each
            ' web service call.
            Dim dbManager As New Proizvodnja.RensaVia.FenmeFen

            ' The flag is read again before every step, so within one run all batches follow the
            ' same path unless the flag changes while the method is running.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE

                ' The credentials come from shared user name and password fields. The same three
                ' settings are applied in the same order before each of the seven web service
                ' calls in this method, so a change to one copy has to be repeated in all of them.
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                ' The service address is rebuilt from the shared host field each time. The
                ' connection string TConnStr travels with the batch as a second argument.
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web service result is compared with the string 5, and the local result below
                ' is compared with the number 5. Any other value shows a message and the method
                ' goes on to the table steps anyway.
                If dbManager.obaviSQLkomandu(SqlKomanda, ZDekl.TConnStr) <> "5" Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path: the same batch and connection string are passed to DAcc instead of
                ' the proxy.
                If DAcc.obaviSQLkomanduLok(SqlKomanda, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            '******************************************************************************************
            '                                   MateDozvola
            '******************************************************************************************
            SqlKDozvTemp = "USE " + ImeBaze + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'DozvTemp' " & _
                   "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & _
                   "CREATE TABLE DozvTemp (" & _
                      "IDZap Int," & _
                      "Sifra NVarChar(20)," & _
                      "Counter bigint IDENTITY," & _
                      "Opcija NVarChar(100)," & _
                      "Dozvola BIT," & _
                      "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" & _
                      "(Counter))" & _
                       "END"

            ' Sends the DozvTemp batch built above. It switches to the new database with USE,
            ' looks in sysobjects for a user table (TYPE u) with that name, and creates the table
            ' only if none is found. Because of that check, columns later added to the string
            ' never reach a database that already has the table. Like the other tables, it is
            ' keyed on a bigint IDENTITY Counter as the clustered primary key, and each key
            ' constraint has its own name because constraint names must be unique within a schema.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Each failure message starts with the table name, and that prefix is the only way
                ' the user can tell which step failed.
                If dbManager.obaviSQLkomandu(SqlKDozvTemp, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DozvTemp Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path for DozvTemp. It uses the same check and message as the web service
                ' branch.
                If DAcc.obaviSQLkomanduLok(SqlKDozvTemp, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DozvTemp Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            '******************************************************************************************
            '                                   Dummy
            '******************************************************************************************
            SqlKDummy = "USE " + ImeBaze + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                "WHERE Name = 'Dummy' " & _
                "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & _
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

            ' Sends the Dummy batch, a wide general-purpose table with 45 NVarChar(100) text
            ' columns, 20 double precision columns and one NVarChar(3000) Memo. Every column
            ' except Counter is nullable, so rows can fill any subset of them.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The Dummy step is reported separately, so a failure here does not stop Postava,
                ' TrgKnj or the two KnjPrihRash tables from being attempted.
                If dbManager.obaviSQLkomandu(SqlKDummy, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path for Dummy.
                If DAcc.obaviSQLkomanduLok(SqlKDummy, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' SqlKomanda is reused now that the database batch has been sent. In Postava, ImeFirme
            ' is the only column declared NOT NULL, so every insert must supply it. Several text
            ' columns are very short, for example Sifra at 4 and Post_broj at 7 characters, and
            ' longer values fail with a truncation error under SQL Server's default settings.
            SqlKomanda = "USE " + ImeBaze + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                  "WHERE Name = 'Postava' " & _
                  "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & _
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
                        "PozivNaBroj NVarChar(50)," & _
                        "Vlasnik NVarChar(30)," & _
                        "JMBGVlasnika NVarChar(30)," & _
                        "NazivPorZast NVarChar(80)," & _
                        "MjestPorZast NVarChar(40)," & _
                        "AdresaPorZast NVarChar(100)," & _
                        "OIBPorZast NVarChar(30)," & _
                        "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                  "END"

            ' Sends the Postava batch the same way as the earlier tables. Its text is reused from
            ' SqlKomanda, so the database batch from the start is no longer available after this
            ' point.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The message for this step has no space between the table name and the rest of
                ' the text. The logic is the same as in the other steps.
                If dbManager.obaviSQLkomandu(SqlKomanda, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path for Postava.
                If DAcc.obaviSQLkomanduLok(SqlKomanda, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            '******************************************************************************************prom 25.03.2013
            '                                TrgKnj  na kraju samo jedna tabela
            '******************************************************************************************
            SqlKomandaTrg = "USE " + ImeBaze + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                "WHERE Name = 'TrgKnj' " & _
                "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & _
                "CREATE TABLE TrgKnj (" & _
                  "Counter bigint IDENTITY," & _
                  "Idb bigint," & _
                  "RbSort double precision," & _
                  "Red_br int," & _
                  "Brstr int," & _
                  "RbTrgKnj int," & _
                  "RbTrgKnj2 int," & _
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
                  "NarPotp NVarChar(50)," & _
                  "IdbDodTekst int," & _
                  "DodTekst NVarChar(3000)," & _
                  "ImeDodTekst NVarChar(30)," & _
                  "IntOzn NVarChar(30)," & _
                       "CONSTRAINT [TRGKNJ_Counter] PRIMARY KEY CLUSTERED" & _
                       "(Counter))" & _
                      "END"

            ' Sends the single TrgKnj table. Its links to other rows (Idb, IDBPRIM, VezniIdb,
            ' IdbRacuna, IdbZPC) are bigint, its dates are smalldatetime, which keeps time only to
            ' the minute, and its amounts and rates are double precision. DodTekst allows up to
            ' 3000 characters.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' A failure here is reported as TrgKnj and does not stop the two KnjPrihRash
                ' tables from being attempted.
                If dbManager.obaviSQLkomandu(SqlKomandaTrg, ZDekl.TConnStr) <> "5" Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path for TrgKnj.
                If DAcc.obaviSQLkomanduLok(SqlKomandaTrg, ZDekl.TConnStr) <> 5 Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' Every amount column in KnjPrihRash is double precision, so totals read from it are
            ' binary floating point and can show small rounding differences. IdbFin and IdbSzr are
            ' bigint like the other Idb columns, and Red_br is bigint here while it is int in
            ' Postava and TrgKnj.
            SqlKKnjPrihRash = "USE " + ImeBaze + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                "WHERE Name = 'KnjPrihRash' " & _
                "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & _
                    "CREATE TABLE KnjPrihRash (" & _
                       "Counter bigint IDENTITY," & _
                       "Idb bigint," & _
                       "Red_br bigint," & _
                       "BrStr int," & _
                       "Datum smalldatetime," & _
                       "Opis NVarChar(50)," & _
                       "PrihRobSaPdvOpst double precision," & _
                       "PrihRobSaPdvPos double precision," & _
                       "PrihRobBezPdv double precision," & _
                       "PrihUslSaPdv double precision," & _
                       "PrihUslBezPdv double precision," & _
                       "PrihOst double precision," & _
                       "PrihUk double precision," & _
                       "PDVObr double precision," & _
                       "PDVPreth double precision," & _
                       "PDVUpl double precision," & _
                       "RashNVRob double precision," & _
                       "RashVrProiz double precision," & _
                       "RashRuC double precision," & _
                       "RashObrPDV double precision," & _
                       "RashPV double precision," & _
                       "RashTrosk double precision," & _
                       "RashTroskProiz double precision," & _
                       "RashOst double precision," & _
                       "RashUk double precision," & _
                       "ZrUpl double precision," & _
                       "ZrIspl double precision," & _
                       "IdbFin bigint," & _
                       "IdbSzr bigint," & _
                       "Isprava  NVarChar(20)," & _
                       "PrimGot double precision," & _
                       "PrimZR double precision," & _
                       "PrimNar double precision," & _
                       "PrimPDV double precision," & _
                       "UkPrim double precision," & _
                       "IzdGot double precision," & _
                       "IzdZR double precision," & _
                       "IzdNar double precision," & _
                       "IzdPDV double precision," & _
                       "Izdaci19 double precision," & _
                       "UkIzd double precision," & _
                       "StopaPDV double precision," & _
                       "CONSTRAINT [KnjPrihRash_Counter] PRIMARY KEY CLUSTERED" & _
                       "(Counter))" & _
                      "END"

            ' Sends the KnjPrihRash batch and uses the same result check as the previous steps.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Failure is reported with the table name at the start of the message, with no
                ' space before the rest of the text.
                If dbManager.obaviSQLkomandu(SqlKKnjPrihRash, ZDekl.TConnStr) <> "5" Then
                    MsgBox("KnjPrihRashNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path for KnjPrihRash.
                If DAcc.obaviSQLkomanduLok(SqlKKnjPrihRash, ZDekl.TConnStr) <> 5 Then
                    MsgBox("KnjPrihRashNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' PKnjPrihRash repeats, with identical types, the block of columns from IdbSzr through
            ' StopaPDV that ends KnjPrihRash, and adds Idb and its own Counter. A type or width
            ' change in one of the two strings is not carried over to the other.
            SqlKPKnjPrihRash = "USE " + ImeBaze + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
            "WHERE Name = 'PKnjPrihRash' " & _
            "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & _
                "CREATE TABLE PKnjPrihRash (" & _
                   "Counter bigint IDENTITY," & _
                   "Idb bigint," & _
                   "IdbSzr bigint," & _
                   "Isprava  NVarChar(20)," & _
                   "PrimGot double precision," & _
                   "PrimZR double precision," & _
                   "PrimNar double precision," & _
                   "PrimPDV double precision," & _
                   "UkPrim double precision," & _
                   "IzdGot double precision," & _
                   "IzdZR double precision," & _
                   "IzdNar double precision," & _
                   "IzdPDV double precision," & _
                   "Izdaci19 double precision," & _
                   "UkIzd double precision," & _
                   "StopaPDV double precision," & _
                   "CONSTRAINT [PKnjPrihRash_Counter] PRIMARY KEY CLUSTERED" & _
                   "(Counter))" & _
                  "END"

            ' Sends the PKnjPrihRash batch, the last table step. After it the method turns to the
            ' schema file whatever the table results were.
            If ZDekl.PREKO_WEB_SERVISA = True Then 'imade se u obzir da je web servis ce biti samo na serveri server provjeri ce ga sam na PRIVATE
                Dim impersonator As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                dbManager.PreAuthenticate = True 'ovo je kljucno ovako ga preta-uterigisi,jer inace nece pro'ci ne radi,ne stavljaj poredak iznad reference, jer preta-uterizaciju mora predchoditi referencu (impersonator inace nece raditi, tj. nece pokazati tocan iznod,' postupak je slijedec'                               
                dbManager.Credentials = impersonator
                dbManager.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' As with every step, a result other than 5 only produces the message.
                If dbManager.obaviSQLkomandu(SqlKPKnjPrihRash, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PKnjPrihRashNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Local path for PKnjPrihRash.
                If DAcc.obaviSQLkomanduLok(SqlKPKnjPrihRash, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PKnjPrihRashNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' The file name and the database name are written to shared fields before the file
            ' check and the dialog. They stay set after this method returns, so the last call
            ' decides what they hold.
            ZDekl.ImeFajlaSch = "SzrSch"
            ZDekl.ImeBazeSch = ImeBaze
            ' The path is a fixed folder on drive C joined by plain concatenation, so the file
            ' must sit directly in that folder under exactly this name, with no extension added.
            DatotekaSheme = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch

            ' The form is shown only when the file is missing. ShowDialog blocks until the user
            ' closes the form, and Dispose then releases it. If the file still does not exist
            ' afterwards, the next call to this method shows the form again.
            If File.Exists(DatotekaSheme) = False Then
                Dim Sh As New frmFormirajSchemu
                Sh.ShowDialog()
                Sh.Dispose()
            End If


        Catch ex As Exception
            ' Only the exception text is shown. Nothing is logged or rethrown, so the caller goes
            ' on as if the method had finished, and objects created before the failure stay in
            ' place.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Module
