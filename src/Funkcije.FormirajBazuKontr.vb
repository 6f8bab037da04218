' Builds a database name from a prefix, a unit number and a year, and creates that database on SQL
' Server if it is missing. It then creates six tables in it (DozvTemp, Dummy, Postava, ListUgPosl,
' Promet, ListTarOzn), each only when no user table of that name exists yet. Every SQL batch goes
' either through the RensaVia.FenmeFen web service or through DAcc.obaviSQLkomanduLok, chosen by
' ZDekl.PREKO_WEB_SERVISA, always with ZDekl.TConnStr. The database step must run first, because
' every table batch starts with USE on that name. Finally the database and a schema file name are
' stored in ZDekl, and a schema form is shown when that file is missing on disk.
Imports C1.Win.C1TrueDBGrid
Imports BHBut
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO


Partial Module Funkcije
    ''' <summary>
    ''' Rbf and TGOD only shape the database name and are appended as decimal text, so repeated
    ''' calls with the same values create nothing already present.
    ''' </summary>
    Public Sub FormirajBazuKontr(ByVal Rbf As Integer, ByVal TGOD As Integer)
        ' A step that does not report success does not stop the later steps, since each one only
        ' shows a message box; only an exception skips the remaining steps and jumps to the
        ' handler at the end.
        Try
            ' Default name: with prefix X, Rbf 3 and TGOD 12 it is XKontr3_12. The If below
            ' assigns the name again in every branch, inserting an extra segment before Kontr for
            ' two particular values of ZDekl.TImeKrsnk.
            Dim ImeBaze = ZDekl.PrefiksBaza + "Kontr" + Rbf.ToString + "_" + TGOD.ToString
            If ZDekl.TImeKrsnk = "Extol" Then
                ImeBaze = ZDekl.PrefiksBaza + "EXT_Kontr" + Rbf.ToString + "_" + TGOD.ToString
            ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
                ImeBaze = ZDekl.PrefiksBaza + "BRALAREN_Kontr" + Rbf.ToString + "_" + TGOD.ToString
            Else
                ImeBaze = ZDekl.PrefiksBaza + "Kontr" + Rbf.ToString + "_" + TGOD.ToString
            End If
            ' The batch looks the name up in master..sysdatabases before CREATE DATABASE, so
            ' running it for an existing database does nothing. The name is pasted into the text
            ' unquoted, so it must form a valid SQL Server identifier as built above.
            Dim Sqlz As String = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & "WHERE Name = '" + ImeBaze + "')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE DATABASE " + ImeBaze + "" & vbCrLf & "END"
            ' One proxy instance is reused for all six web calls; its credentials and URL are set
            ' again before each call, always to the same values from ZDekl.
            Dim adc As New RensaVia.FenmeFen


            ' On the web path the service is handed both the SQL text and ZDekl.TConnStr, and
            ' success is judged only from the value it returns.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentials
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web call's result is compared as the text "5", while the local call below is
                ' compared with the number 5. Any other result only shows the message, and the
                ' method carries on to the table steps.
                If adc.obaviSQLkomandu(Sqlz, ZDekl.TConnStr) <> "5" Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Sqlz, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' USE switches the batch to the new database so CREATE TABLE lands there. The
            ' sysobjects check with TYPE 'u' matches user tables only, and an existing table is
            ' left as it is, so column changes here reach only tables created afresh. Counter is
            ' an identity column and the clustered primary key, as in every table below; each
            ' constraint has its own name because constraint names must be unique within a
            ' database schema.
            Dim SqlzDozvl As String = "USE " + ImeBaze + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & "WHERE Name = 'DozvTemp' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE DozvTemp (" & "IDZap Int," & "Sifra NVarChar(20)," & "Counter bigint IDENTITY," & "Opcija NVarChar(100)," & "Dozvola BIT," & "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentialsDozvl As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentialsDozvl
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If adc.obaviSQLkomandu(SqlzDozvl, ZDekl.TConnStr) <> "5" Then
                    ' The leading 4 in the message, like the 1 for the database step, tells which
                    ' batch did not report success.
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SqlzDozvl, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' Dummy holds generic columns: Text plus Text1 to Text45 (46 text columns of 100
            ' characters), Broj1 to Broj20 as double precision, and a Memo of up to 3000
            ' characters.
            Dim SqzDummy As String = "USE " + ImeBaze + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & "WHERE Name = 'Dummy' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE Dummy (" & "Counter bigint IDENTITY," & "Text NVarChar(100)," & "Text1 NVarChar(100)," & "Text2 NVarChar(100)," & "Text3 NVarChar(100)," & "Text4 NVarChar(100)," & "Text5 NVarChar(100)," & "Text6 NVarChar(100)," & "Text7 NVarChar(100)," & "Text8 NVarChar(100)," & "Text9 NVarChar(100)," & "Text10 NVarChar(100)," & "Text11 NVarChar(100)," & "Text12 NVarChar(100)," & "Text13 NVarChar(100)," & "Text14 NVarChar(100)," & "Text15 NVarChar(100)," & "Text16 NVarChar(100)," & "Text17 NVarChar(100)," & "Text18 NVarChar(100)," & "Text19 NVarChar(100)," & "Text20 NVarChar(100)," & "Text21 NVarChar(100)," & "Text22 NVarChar(100)," & "Text23 NVarChar(100)," & "Text24 NVarChar(100)," & "Text25 NVarChar(100)," & "Text26 NVarChar(100)," & "Text27 NVarChar(100)," & "Text28 NVarChar(100)," & "Text29 NVarChar(100)," & "Text30 NVarChar(100)," & "Text31 NVarChar(100)," & "Text32 NVarChar(100)," & "Text33 NVarChar(100)," & "Text34 NVarChar(100)," & "Text35 NVarChar(100)," & "Text36 NVarChar(100)," & "Text37 NVarChar(100)," & "Text38 NVarChar(100)," & "Text39 NVarChar(100)," & "Text40 NVarChar(100)," & "Text41 NVarChar(100)," & "Text42 NVarChar(100)," & "Text43 NVarChar(100)," & "Text44 NVarChar(100)," & "Text45 NVarChar(100)," & "Broj1 double precision," & "Broj2 double precision," & "Broj3 double precision," & "Broj4 double precision," & "Broj5 double precision," & "Broj6 double precision," & "Broj7 double precision," & "Broj8 double precision," & "Broj9 double precision," & "Broj10 double precision," & "Broj11 double precision," & "Broj12 double precision," & "Broj13 double precision," & "Broj14 double precision," & "Broj15 double precision," & "Broj16 double precision," & "Broj17 double precision," & "Broj18 double precision," & "Broj19 double precision," & "Broj20 double precision," & "Memo NVarChar(3000)," & "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentialsDummy As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentialsDummy
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If adc.obaviSQLkomandu(SqzDummy, ZDekl.TConnStr) <> "5" Then
                    ' The table name at the start of the message identifies this step, as in the
                    ' later steps.
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SqzDummy, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Sqlz from the database step is reused for this batch. ImeFirme is the only column
            ' besides Counter declared NOT NULL, so any insert into Postava must supply it; Sifra
            ' is limited to 4 characters and Post_broj to 7.
            Sqlz = "USE " + ImeBaze + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & "WHERE Name = 'Postava' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE Postava (" & "Counter bigint IDENTITY," & "Red_br int," & "ImeFirme NVarChar(80) NOT NULL," & "Adresa NVarChar(100)," & "Grad NVarChar(50)," & "Sifra NVarChar(4)," & "Ziroracun NVarChar(100)," & "GradZirRac NVarChar(80)," & "MaticniBr NVarChar(20)," & "Sifradjel NVarChar(30)," & "Nazivdjel NVarChar(30)," & "NadlPorUp NVarChar(80)," & "Opcina NVarChar(50)," & "Zupanija NVarChar(50)," & "Telefon NVarChar(50)," & "Fax NVarChar(50)," & "Post_broj NVarChar(7)," & "Drzava NVarChar(15)," & "Email NVarChar(50)," & "Mobilni NVarChar(50)," & "OIB NVarChar(50)," & "PORBr NVarChar(50)," & "Banka NVarChar(30)," & "RBMIO NVarChar(15)," & "TekSkladiste NVarChar(80)," & "SklBroj NVarChar(10)," & "Godina NVarChar(10)," & "Jedinica NVarChar(10)," & "JedStr NVarChar(80)," & "Odjel NVarChar(10)," & "OdjStr NVarChar(80)," & "Www NVarChar(50)," & "Paritet NVarChar(50)," & "NacinPlac NVarChar(50)," & "OsigurPlac NVarChar(50)," & "NarPotp NVarChar(50)," & "MestoIzdavanja NVarChar(50)," & "RobuIzdao NVarChar(50)," & "RacunIzdao NVarChar(50)," & "OdgovornoLice NVarChar(50)," & "RobuPrimio NVarChar(50)," & "RacunPrimio NVarChar(50)," & "PozivNaBroj NVarChar(50)," & "Vlasnik NVarChar(30)," & "JMBGVlasnika NVarChar(30)," & "NazivPorZast NVarChar(80)," & "MjestPorZast NVarChar(40)," & "AdresaPorZast NVarChar(100)," & "OIBPorZast NVarChar(30)," & "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentialsPostav As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentialsPostav
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If adc.obaviSQLkomandu(Sqlz, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Sqlz, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListUgPosl stores DatVal, Datum and DRokPl as smalldatetime, so those values are
            ' kept to the minute and must fall in that type's range.
            Dim SqlzListUgPosl As String = "USE " + ImeBaze + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & "WHERE Name = 'ListUgPosl' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE ListUgPosl (" & "Counter bigint IDENTITY," & "IdUgPosl bigint," & "Red_br bigint," & "RBSort double precision," & "Broj NVarChar(30)," & "Iznos double precision," & "JCD NVarChar(30)," & "Prodavac NVarChar(210)," & "IDPartn bigint," & "IDPartnPosr bigint," & "SifrDjProd NVarChar(30)," & "AdrProd NVarChar(200)," & "BrDevRnProd NVarChar(30)," & "DatVal smalldatetime," & "Kupac NVarChar(210)," & "AdrKup NVarChar(200)," & "DrzKup NVarChar(30)," & "Posrednik NVarChar(210)," & "AdrPosr NVarChar(200)," & "DrzPosr NVarChar(30)," & "ProcProv NVarChar(5)," & "Datum smalldatetime," & "UgValuta NVarChar(30)," & "Paritet NVarChar(50)," & "NacPlac NVarChar(30)," & "BrDatRes NVarChar(50)," & "DRokPl smalldatetime," & "RokNap NVarChar(30)," & "TipUvIz int," & "Godina int," & "UplNapl int," & "UplNaplStr NVarChar(5)," & "CONSTRAINT [ListUgPosl_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentialsListUgPosl As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentialsListUgPosl
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If adc.obaviSQLkomandu(SqlzListUgPosl, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListUgPoslNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SqlzListUgPosl, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListUgPoslNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' In Promet, Kolicina and Vrednost are double precision, while Iznos, Iznos1 to Iznos4
            ' and NetoIznos are text columns, so those amounts are stored as strings. Valuta is
            ' written with two spaces before its type, which SQL Server accepts.
            Dim SqlzProm As String = "USE " + ImeBaze + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & "WHERE Name = 'Promet' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE Promet (" & "Counter bigint IDENTITY," & "Tip int," & "RbSort double precision," & "Rb bigint," & "IdUgPosl bigint," & "IdUpl bigint," & "Sifra NVarChar(30)," & "Naziv NVarChar(100)," & "Tbr NVarChar(5)," & "Jed_mj NVarChar(5)," & "Red_br bigint," & "Datum smalldatetime," & "Kolicina double precision," & "Valuta  NVarChar(20)," & "Vrednost double precision," & "OblikUv NVarChar(30)," & "Broj NVarChar(30)," & "CarIsp NVarChar(30)," & "DatumStr NVarChar(30)," & "NazivBanke NVarChar(80)," & "SifraBanke NVarChar(15)," & "MatBrBanke NVarChar(30)," & "AdrBanke NVarChar(200)," & "BrNal NVarChar(30)," & "Napomena NVarChar(100)," & "Odluka NVarChar(100)," & "NalogBroj NVarChar(30)," & "Iznos NVarChar(30)," & "Nlg1 NVarChar(60)," & "Nlg2 NVarChar(60)," & "Nlg3 NVarChar(60)," & "ZiroRnBr NVarChar(30)," & "MatBrN NVarChar(15)," & "Bnk3 NVarChar(200)," & "UKorist1 NVarChar(120)," & "UKorist2 NVarChar(120)," & "UKorist3 NVarChar(120)," & "SifUKorZemlje NVarChar(30)," & "Kod1 NVarChar(120)," & "Kod2 NVarChar(120)," & "BrRnKor NVarChar(30)," & "SifKodZemlje NVarChar(30)," & "SWIFTKodZemlje NVarChar(30)," & "KorBanka1 NVarChar(120)," & "KorBanka2 NVarChar(120)," & "AdrKorBanka NVarChar(30)," & "SifKorZemlje NVarChar(30)," & "SWIFTKor NVarChar(30)," & "SifOsn1 NVarChar(10)," & "SifOsn2 NVarChar(10)," & "SifOsn3 NVarChar(10)," & "SifOsn4 NVarChar(10)," & "BrUg1 NVarChar(20)," & "BrUg2 NVarChar(20)," & "BrUg3 NVarChar(20)," & "BrUg4 NVarChar(20)," & "GodKontr1 NVarChar(10)," & "GodKontr2 NVarChar(10)," & "GodKontr3 NVarChar(10)," & "GodKontr4 NVarChar(10)," & "OpisTrans1 NVarChar(50)," & "OpisTrans2 NVarChar(50)," & "OpisTrans3 NVarChar(50)," & "OpisTrans4 NVarChar(50)," & "Iznos1 NVarChar(50)," & "Iznos2 NVarChar(50)," & "Iznos3 NVarChar(50)," & "Iznos4 NVarChar(50)," & "NetoIznos NVarChar(50)," & "BrKredPrij NVarChar(20)," & "GodKredita NVarChar(10)," & "PosOznaka NVarChar(20)," & "DatumValute NVarChar(20)," & "Troskovi int," & "PokricePlac int," & "PokriceProv int," & "DatValute int," & "TroskoviStr1 NVarChar(2)," & "TroskoviStr2 NVarChar(2)," & "PokricePlacStr1 NVarChar(2)," & "PokricePlacStr2 NVarChar(2)," & "PokricePlacStr3 NVarChar(2)," & "PokriceProvStr1 NVarChar(2)," & "PokriceProvStr2 NVarChar(2)," & "PokriceProvStr3 NVarChar(2)," & "DatValuteStr NVarChar(2)," & "MestoDatum NVarChar(50)," & "CONSTRAINT [Promet_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentialsProm As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentialsProm
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If adc.obaviSQLkomandu(SqlzProm, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PrometNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SqlzProm, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PrometNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListTarOzn pairs a Tbr code of up to 5 characters with a Naziv; Promet's Tbr column
            ' has the same length.
            Dim SqlzListTar As String = "USE " + ImeBaze + "" & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & "WHERE Name = 'ListTarOzn' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE ListTarOzn (" & "Counter bigint IDENTITY," & "Red_br Int," & "Tbr NVarChar(5)," & "Naziv NVarChar(100)," & "CONSTRAINT [LTO_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentialsListTar As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, CrdntLozinka)
                adc.PreAuthenticate = True
                adc.Credentials = myCredentialsListTar
                adc.Url() = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If adc.obaviSQLkomandu(SqlzListTar, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListTarOzn Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SqlzListTar, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListTarOzn Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' These shared fields in ZDekl are set before the schema check, so they name this
            ' database and file while the form below runs and remain set afterwards.
            ZDekl.ImeFajlaSch = "KontrSch"
            ZDekl.ImeBazeSch = ImeBaze
            ' The path is fixed on drive C and the file name has no extension, for example
            ' c:\NordazaSchemeZ\KontrSch.
            Dim ImePutaSch = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch

            ' Only this exact extensionless path is checked. ShowDialog blocks until the form is
            ' closed, after which it is disposed; when the file already exists no form is shown.
            If Not File.Exists(ImePutaSch) = True Then
                Dim frmFromirSch = New frmFormirajSchemu
                frmFromirSch.ShowDialog()
                frmFromirSch.Dispose()
            End If

        Catch ex As Exception
            ' Only the exception text is shown. Nothing created before the failure is undone,
            ' because each step ran as its own separate batch.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
