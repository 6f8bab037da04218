Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports BHBut
Imports System.Drawing.Printing
Imports System.Web.Mail
Imports System.Web
Imports System.IO.File
Imports System.IO
Imports System.Drawing.Drawing2D
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Proizvodnja.OLE_Regcode


Partial Module Funkcije
    ''' <summary>
    ''' Creates the database for set number Rbf and six tables in it, one SQL batch per object.
    ''' ZDekl.PREKO_WEB_SERVISA decides whether each batch goes through the web service or through
    ''' DAcc locally. Every batch checks for existence first, so calling this again for the same Rbf
    ''' creates only what is missing and leaves existing tables and their columns as they are. A
    ''' column added here therefore only appears in databases created afterwards. The last step
    ''' records the scheme file and database names in ZDekl and opens frmFormirajSchemu when the
    ''' scheme file is absent.
    ''' </summary>
    Sub FormirajBazuVirm(ByVal Rbf As Integer)
        ' NazBaze holds the database name that every later batch splices into CREATE DATABASE, USE
        ' and the sysobjects lookups, and it is copied to ZDekl.ImeBazeSch at the end.
        Dim NazBaze As Object
        ' An exception in any step below jumps straight to the Catch, so every later step is
        ' skipped, including the scheme file check and the ZDekl assignments.
        Try
            NazBaze = ZDekl.PrefiksBaza + "VirmZ" + Rbf.ToString
            ' The name depends on the customer. With Rbf = 3 and TImeKrsnk = "BRALAREN" it becomes
            ' PrefiksBaza followed by "BRALAREN_Virm3". Any other customer name gets PrefiksBaza
            ' followed by "VirmZ3".
            If ZDekl.TImeKrsnk = "Jalnedor" Then
                ' For TImeKrsnk "Jalnedor" the name takes the Ext_Virm form instead, so with Rbf =
                ' 3 it becomes PrefiksBaza followed by "Ext_Virm3".
                NazBaze = ZDekl.PrefiksBaza + "Ext_Virm" + Rbf.ToString
            ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
                NazBaze = ZDekl.PrefiksBaza + "BRALAREN_Virm" + Rbf.ToString
            Else
                ' Covers every TImeKrsnk value other than the two named ones, an empty value
                ' included, and yields the same VirmZ form as the first assignment.
                NazBaze = ZDekl.PrefiksBaza + "VirmZ" + Rbf.ToString
            End If
            ' Built once from ZDekl.CrdntKorisnIme and ZDekl.CrdntLozinka and handed to the web
            ' service client before each remote call below.
            Dim crdnt As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ' Looks the name up in master..sysdatabases and issues CREATE DATABASE only when no
            ' row matches, so an existing database of that name is reused as it is. NazBaze goes
            ' into the text as a bare identifier, so it must form a valid SQL Server database name
            ' without brackets.
            Dim SQLkom As String = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " + _
                                   "WHERE Name = '" + NazBaze + "')" + _
                                 vbCrLf + "BEGIN" + vbCrLf + "CREATE DATABASE " + NazBaze + "" + vbCrLf + "END"
            ' AdcS is a RensaVia.FenmeFen client object; it is created on both paths, but its Url
            ' is assigned only inside the web branches, just before each remote call.
            Dim AdcS As New RensaVia.FenmeFen()
            AdcS.PreAuthenticate = True
            AdcS.Credentials = crdnt

            ' The dispatch pattern repeats for every batch that follows. When PREKO_WEB_SERVISA is
            ' True the batch is posted to FenmeFen.asmx on the host in ZDekl.IP_webservisa;
            ' otherwise DAcc.obaviSQLkomanduLok runs it. Both paths receive ZDekl.TConnStr as the
            ' connection string.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                ' ZDekl.IP_webservisa is read again for every call, so the endpoint always
                ' reflects its current value and is always addressed over plain http.
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ' The web method's result is compared with the text "5", and the local call's
                ' result with the number 5. Only that value counts as done; any other result just
                ' shows a message box, and the method carries on with the next batch.
                If AdcS.obaviSQLkomandu(SQLkom, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' A failure reported here does not stop the method, so the later batches still
                ' start with USE NazBaze whether or not the database was created.
                If DAcc.obaviSQLkomanduLok(SQLkom, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            '---------------------------- ListaSetova
            Dim SQLkom8 As String = _
                "USE " + NazBaze + "" + vbCrLf + _
                            "IF NOT EXISTS (SELECT * FROM " + NazBaze + ".dbo.sysobjects " + _
                            "WHERE Name = 'ListaSetova' " + _
                            "AND TYPE = 'u')" + vbCrLf + _
                            "BEGIN" + vbCrLf + _
                            "CREATE TABLE ListaSetova (" + _
                            "Counter bigint IDENTITY," + _
                            "IDSeta bigint," + _
                            "Red_br Int," + _
                            "Naziv NVarChar(80)," + _
                            "JedZavod NVarChar(10)," + _
                            "Nalogodavac NVarChar(100)," + _
                            "Datum NVarChar(20)," + _
                            "Ziroracun NVarChar(30)," + _
                            "MjestDat NVarChar(50)," + _
                            "VodBrDi NVarChar(7)," + _
                            "ZrnNDI NVarChar(30)," + _
                            "NazivNal NVarChar(100)," + _
                            "SjedNal NVarChar(50)," + _
                            "DatumVal smalldatetime," + _
                            "OznIzDok NVarChar(50)," + _
                            "Hub3 Int," + _
                            "CONSTRAINT [LST_Counter] PRIMARY KEY CLUSTERED" + _
                            "(Counter))" + _
                            "END"

            ' The ListaSetova batch begins with USE NazBaze because every step runs on the same
            ' TConnStr; without it the table would land in whatever database that connection
            ' opens. The check reads NazBaze.dbo.sysobjects with TYPE 'u', so only an existing
            ' user table of that name prevents creation. Counter is a bigint IDENTITY clustered
            ' primary key, and each table in this method follows that pattern.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                If AdcS.obaviSQLkomandu(SQLkom8, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("ListaSetova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQLkom8, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("ListaSetova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Virmani repeats the ListaSetova column names IDSeta, Red_br, VodBrDi, ZrnNDI,
            ' DatumVal, OznIzDok, NazivNal and SjedNal. OznIzDok is NVarChar(30) here against
            ' NVarChar(50) there, so a value longer than 30 characters fits in ListaSetova but not
            ' in Virmani. Iznos is stored as double precision, while IznosT is text of up to 18
            ' characters.
            Dim SQLkom5 As String = "USE " + NazBaze + "" + vbCrLf + _
                 "IF NOT EXISTS (SELECT * FROM " + NazBaze + ".dbo.sysobjects " + _
                 "WHERE Name = 'Virmani' " + _
                 "AND TYPE = 'u')" + vbCrLf + _
                 "BEGIN" + vbCrLf + _
                 "CREATE TABLE Virmani (" + _
                 "Counter bigint IDENTITY," + _
                 "IDSeta bigint," + _
                 "IDVirm bigint," + _
                 "Red_br Int," + _
                 "Rb Int," + _
                 "BrStr int," + _
                 "Duznik1 NVarChar(50)," + _
                 "Duznik2 NVarChar(50)," + _
                 "Duznik3 NVarChar(50)," + _
                 "Svrha1 NVarChar(50)," + _
                 "Svrha2 NVarChar(50)," + _
                 "Svrha3 NVarChar(50)," + _
                 "Poverilac1 NVarChar(50)," + _
                 "Poverilac2 NVarChar(50)," + _
                 "Poverilac3 NVarChar(50)," + _
                 "SifPlac NVarChar(3)," + _
                 "Valuta NVarChar(5)," + _
                 "Iznos double precision," + _
                 "BrojRacunaDuz NVarChar(50)," + _
                 "ModelDuz NVarChar(2)," + _
                 "PNBDuz NVarChar(50)," + _
                 "BrojRacunaPov NVarChar(50)," + _
                 "ModelPov NVarChar(2)," + _
                 "PNBPov NVarChar(50)," + _
                 "MestoDatum NVarChar(50)," + _
                 "DatumValute NVarChar(50)," + _
                 "Hitno NVarChar(1)," + _
                 "Oznaka int," + _
            "Platitelj1 NVarChar(50)," + _
                "Platitelj2 NVarChar(50)," + _
                "Platitelj3 NVarChar(50)," + _
                "Primalac1 NVarChar(50)," + _
                "Primalac2 NVarChar(50)," + _
                "Primalac3 NVarChar(50)," + _
                "Stat NVarChar(4)," + _
                       "TSifra NVarChar(2)," + _
                       "DatValT NVarChar(12)," + _
                       "DatPodT NVarChar(12)," + _
                       "IznosT NVarChar(18)," + _
                       "Model1 NVarChar(2)," + _
                       "BrRnPlat NVarChar(18)," + _
                       "Platitelj NVarChar(50)," + _
                       "PozBrZad NVarChar(22)," + _
                       "Model2 NVarChar(2)," + _
                       "BrRnPrim NVarChar(18)," + _
                       "PozBrOd NVarChar(22)," + _
                       "Opis NVarChar(70)," + _
                       "DodT1 NVarChar(30)," + _
                       "DodT2 NVarChar(30)," + _
                       "Hitn1 NVarChar(1)," + _
                       "Hitn2 NVarChar(1)," + _
                       "Prijen NVarChar(1)," + _
                       "Upl NVarChar(1)," + _
                       "Ispl NVarChar(1)," + _
                       "Naslov NVarChar(100)," + _
                       "Primatelj NVarChar(100)," + _
                       "NacinIzvrsenja NVarChar(13)," + _
                       "Sifra1 NVarChar(3)," + _
                       "Sifra2 NVarChar(3)," + _
                       "Sifra3 NVarChar(3)," + _
                       "VodBrDi NVarChar(7)," + _
                       "ZrnNDI NVarChar(30)," + _
                       "DatumVal smalldatetime," + _
                       "OznIzDok NVarChar(30)," + _
                       "NazivNal NVarChar(100)," + _
                       "SjedNal NVarChar(50)," + _
                       "ValPlac NVarChar(3)," + _
                       "ModelPlatH3 NVarChar(4)," + _
                       "ModelPrimH3 NVarChar(4)," + _
                       "SifNamjH3 NVarChar(4)," + _
                       "OpiH3_1 NVarChar(50)," + _
                       "OpiH3_2 NVarChar(50)," + _
                       "OpiH3_3 NVarChar(50)," + _
                       "OpiH3_4 NVarChar(50)," + _
                       "CONSTRAINT [Virmani_Counter] PRIMARY KEY CLUSTERED" + _
                       "(Counter))" + _
                       "END"

            ' Failures of the Virmani batch are reported with the prefix "Adresar", not the table
            ' name, so that is the text to look for when this step fails.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                If AdcS.obaviSQLkomandu(SQLkom5, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("Adresar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQLkom5, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("Adresar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Dozvole holds three BIT columns (Info, Firme, ListaSetova) per RedBrZap.
            Dim SQLkom6 As String = "USE " + NazBaze + "" + vbCrLf + _
                 "IF NOT EXISTS (SELECT * FROM " + NazBaze + ".dbo.sysobjects " + _
                 "WHERE Name = 'Dozvole' " + _
                 "AND TYPE = 'u')" + vbCrLf + _
                 "BEGIN" + vbCrLf + _
                 "CREATE TABLE Dozvole (" + _
                 "Counter bigint IDENTITY," + _
                 "RedBrZap Int," + _
                 "Info BIT," + _
                 "Firme BIT," + _
                 "ListaSetova BIT," + _
                 "CONSTRAINT [DZ_Counter] PRIMARY KEY CLUSTERED" + _
                 "(Counter))" + _
                 "END"

            ' A failure here shows a message naming FormirajBazuPla rather than this method.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcS.obaviSQLkomandu(SQLkom6, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQLkom6, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
                End If
            End If

            '---------------------------- DozvolaTemp
            Dim SQLkom1 As String = "USE " + NazBaze + "" + vbCrLf + _
                            "IF NOT EXISTS (SELECT * FROM " + NazBaze + ".dbo.sysobjects " + _
                            "WHERE Name = 'DozvTemp' " + _
                            "AND TYPE = 'u')" + vbCrLf + _
                            "BEGIN" + vbCrLf + _
                            "CREATE TABLE DozvTemp (" + _
                            "IDZap Int," + _
                            "Sifra NVarChar(20)," + _
                            "Counter bigint IDENTITY," + _
                            "Opcija NVarChar(100)," + _
                            "Dozvola BIT," + _
                            "CONSTRAINT [DozvTemp_Counter] PRIMARY KEY CLUSTERED" + _
                            "(Counter))" + _
                            "END"

            ' DozvTemp declares Counter as its third column, but Counter is still the IDENTITY
            ' clustered primary key, exactly as in the other tables.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                If AdcS.obaviSQLkomandu(SQLkom1, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("DozvTempNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQLkom1, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("DozvTempNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            '---------------------------- Dummy
            Dim SQLkom2 As String = "USE " + NazBaze + "" + vbCrLf + _
                            "IF NOT EXISTS (SELECT * FROM " + NazBaze + ".dbo.sysobjects " + _
                            "WHERE Name = 'Dummy' " + _
                            "AND TYPE = 'u')" + vbCrLf + _
                            "BEGIN" + vbCrLf + _
                            "CREATE TABLE Dummy (" + _
                            "Counter bigint IDENTITY," + _
                            "Text NVarChar(150)," + _
                            "Text1 NVarChar(100)," + _
                            "Text2 NVarChar(100)," + _
                            "Text3 NVarChar(100)," + _
                            "Text4 NVarChar(100)," + _
                            "Text5 NVarChar(100)," + _
                            "Text6 NVarChar(100)," + _
                            "Text7 NVarChar(100)," + _
                            "Text8 NVarChar(100)," + _
                            "Text9 NVarChar(100)," + _
                            "Text10 NVarChar(100)," + _
                            "Text11 NVarChar(100)," + _
                            "Text12 NVarChar(100)," + _
                            "Text13 NVarChar(100)," + _
                            "Text14 NVarChar(100)," + _
                            "Text15 NVarChar(100)," + _
                            "Text16 NVarChar(100)," + _
                            "Text17 NVarChar(100)," + _
                            "Text18 NVarChar(100)," + _
                            "Text19 NVarChar(100)," + _
                            "Text20 NVarChar(100)," + _
                            "Text21 NVarChar(100)," + _
                            "Text22 NVarChar(100)," + _
                            "Text23 NVarChar(100)," + _
                            "Text24 NVarChar(100)," + _
                            "Text25 NVarChar(100)," + _
                            "Text26 NVarChar(100)," + _
                            "Text27 NVarChar(100)," + _
                            "Text28 NVarChar(100)," + _
                            "Text29 NVarChar(100)," + _
                            "Text30 NVarChar(100)," + _
                            "Text31 NVarChar(100)," + _
                            "Text32 NVarChar(100)," + _
                            "Text33 NVarChar(100)," + _
                            "Text34 NVarChar(100)," + _
                            "Text35 NVarChar(100)," + _
                            "Text36 NVarChar(100)," + _
                            "Text37 NVarChar(100)," + _
                            "Text38 NVarChar(100)," + _
                            "Text39 NVarChar(100)," + _
                            "Text40 NVarChar(100)," + _
                            "Text41 NVarChar(100)," + _
                            "Text42 NVarChar(100)," + _
                            "Text43 NVarChar(100)," + _
                            "Text44 NVarChar(100)," + _
                            "Text45 NVarChar(100)," + _
                            "Broj1 double precision," + _
                            "Broj2 double precision," + _
                            "Broj3 double precision," + _
                            "Broj4 double precision," + _
                            "Broj5 double precision," + _
                            "Broj6 double precision," + _
                            "Broj7 double precision," + _
                            "Broj8 double precision," + _
                            "Broj9 double precision," + _
                            "Broj10 double precision," + _
                            "Broj11 double precision," + _
                            "Broj12 double precision," + _
                            "Broj13 double precision," + _
                            "Broj14 double precision," + _
                            "Broj15 double precision," + _
                            "Broj16 double precision," + _
                            "Broj17 double precision," + _
                            "Broj18 double precision," + _
                            "Broj19 double precision," + _
                            "Broj20 double precision," + _
                           "Memo NVarChar(3000)," + _
                            "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" + _
                            "(Counter))" + _
                            "END"

            ' Dummy is a wide table of generic columns: Text up to 150 characters, Text1 to Text45
            ' up to 100 characters each, Broj1 to Broj20 as double precision, and Memo up to 3000
            ' characters.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"


                If AdcS.obaviSQLkomandu(SQLkom2, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQLkom2, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' SQLkom3 is declared As Object but holds a string built the same way as the other
            ' batches, and it is passed to both calls in the same way. Postava is the only table
            ' here with an explicit NOT NULL column, ImeFirme, so any insert into it must supply a
            ' company name.
            Dim SQLkom3 As Object = "USE " + NazBaze + "" + vbCrLf + _
                            "IF NOT EXISTS (SELECT * FROM " + NazBaze + ".dbo.sysobjects " + _
                            "WHERE Name = 'Postava' " + _
                            "AND TYPE = 'u')" + vbCrLf + _
                           "BEGIN" + vbCrLf + _
                           "CREATE TABLE Postava (" + _
                           "Counter bigint IDENTITY," + _
                           "Red_br int," + _
                           "ImeFirme NVarChar(80) NOT NULL," + _
                           "Adresa NVarChar(100)," + _
                           "Grad NVarChar(50)," + _
                           "Sifra NVarChar(4)," + _
                           "Ziroracun NVarChar(100)," + _
                           "GradZirRac NVarChar(80)," + _
                           "MaticniBr NVarChar(20)," + _
                           "Sifradjel NVarChar(30)," + _
                           "Nazivdjel NVarChar(30)," + _
                           "NadlPorUp NVarChar(80)," + _
                           "Opcina NVarChar(50)," + _
                           "Zupanija NVarChar(50)," + _
                           "Telefon NVarChar(50)," + _
                           "Fax NVarChar(50)," + _
                           "Post_broj NVarChar(10)," + _
                           "Drzava NVarChar(15)," + _
                           "Email NVarChar(50)," + _
                           "Mobilni NVarChar(50)," + _
                           "OIB NVarChar(50)," + _
                           "PORBr NVarChar(50)," + _
                           "Banka NVarChar(30)," + _
                           "RBMIO NVarChar(15)," + _
                           "TekSkladiste NVarChar(80)," + _
                           "SklBroj NVarChar(10)," + _
                           "Godina NVarChar(10)," + _
                           "Jedinica NVarChar(10)," + _
                           "JedStr NVarChar(80)," + _
                           "Odjel NVarChar(10)," + _
                           "OdjStr NVarChar(80)," + _
                           "Www NVarChar(50)," + _
                           "Paritet NVarChar(50)," + _
                           "NacinPlac NVarChar(50)," + _
                           "OsigurPlac NVarChar(50)," + _
                           "NarPotp NVarChar(50)," + _
                           "MestoIzdavanja NVarChar(50)," + _
                           "RobuIzdao NVarChar(50)," + _
                           "RacunIzdao NVarChar(50)," + _
                           "OdgovornoLice NVarChar(50)," + _
                           "RobuPrimio NVarChar(50)," + _
                           "RacunPrimio NVarChar(50)," + _
                           "PozivNaBroj NVarChar(50)," + _
                           "Vlasnik NVarChar(30)," + _
                           "JMBGVlasnika NVarChar(30)," + _
                           "NazivPorZast NVarChar(80)," + _
                           "MjestPorZast NVarChar(40)," + _
                           "AdresaPorZast NVarChar(100)," + _
                           "OIBPorZast NVarChar(30)," + _
                           "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" + _
                           "(Counter))" + _
                           "END"

            ' Failure messages for this step begin with "Postava", glued directly to the following
            ' text without a space.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                AdcS.PreAuthenticate = True
                AdcS.Credentials = crdnt
                AdcS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcS.obaviSQLkomandu(SQLkom3, ZDekl.TConnStr) <> "5" Then 'obavio komandu
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQLkom3, ZDekl.TConnStr) <> 5 Then 'obavio komandu
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Both ZDekl fields are shared state, and they are set before the file check. They
            ' therefore hold "VirmSch" and this database name whether or not the form opens, and
            ' any later reader sees this call's values.
            ZDekl.ImeFajlaSch = "VirmSch"
            ZDekl.ImeBazeSch = NazBaze

            Dim MySrcF As Object
            ' The path is fixed at drive C and has no file extension. The check looks for exactly
            ' "c:\NordazaSchemeZ\VirmSch".
            MySrcF = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch

            ' The scheme form opens only when that file is missing. ShowDialog blocks until the
            ' user closes the form, after which Dispose releases it. When the file exists, the
            ' method ends without showing anything.
            If Not File.Exists(MySrcF) Then
                Dim FrmSch As New frmFormirajSchemu
                FrmSch.ShowDialog()
                FrmSch.Dispose()
            End If
        Catch ex As Exception
            ' Any exception, whether from a web service call, a local call, the file check or the
            ' form, ends the method here. Only the exception text is shown and nothing is
            ' rethrown, so the caller gets no signal of success or failure.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
