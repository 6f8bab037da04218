' Makes sure a set of mailing and contact tables exists in the database named by NIMELIST,
' creating each table only when sysobjects has no user table with that name. Each DodajTablu
' method builds one T-SQL batch. It sends the batch either through the FenmeFen web service proxy
' or locally through DataAccess, depending on PREKO_WEB_SERVISA, and shows a message box when the
' returned code is not 5. DodajTablePolja runs all seven table creators first and then adds extra
' columns with DodajPolje. The module-level ws and DAcc are shared by every method, and each call
' reconfigures or replaces them.
Imports System.Net
Imports System.Web.Services.Protocols

Module DodajTableAdres
    Public glForm As frmGlavna
    ''' <summary>
    ''' A single proxy serves the whole module. Each method sets its credentials and URL again
    ''' before every call, so a change to IP_webservisa or the credential globals between calls
    ''' takes effect on the next table.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen

    ''' <summary>
    ''' Every method assigns a new DataAccess instance here first, so nothing carries over from one
    ''' table creation to the next on the local path.
    ''' </summary>
    Public WithEvents DAcc As DataAccessLayer.DataAccess

    Dim StrSQLP(1), ImenaTablica(1) As String
    Dim DUGME As Object, dvZaposleni As DataView, ZaposleniCM As CurrencyManager, MaxRow, TRed_br, TConnStr2, KONTR, TConnStr3
    Dim strSifra As String = ""
    Dim mstrModifyFile As String
    Dim TekPath

    ''' <summary>
    ''' The batch checks only the table name. If ListaTipova already exists with different columns,
    ''' it stays as it is, and any new column has to be added through DodajPolje in DodajTablePolja.
    ''' </summary>
    Public Sub DodajTabluListaTipova()
        DAcc = New DataAccessLayer.DataAccess
        ' The credential is built from CrdntKorisnIme and CrdntLozinka on every call, but only the
        ' web service branch uses it.
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

        ' NIMELIST is joined unquoted into both the USE statement and the three-part sysobjects
        ' name, so it must be a plain identifier. TYPE = 'u' limits the check to user tables.
        ' Counter is an IDENTITY clustered primary key. Constraint names must be unique within a
        ' database, which is why each table gets its own prefix (LST, KNT, LPM, LM, LMM, MSM, AV).
        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'ListaTipova' " & _
            "AND TYPE = 'u')" & vbCrLf & _
            "BEGIN" & vbCrLf & _
            "CREATE TABLE ListaTipova (" & _
             "Counter bigint IDENTITY," & _
             "IDTipa bigint," & _
             "Vrsta Int," & _
             "Red_br Int," & _
             "Naziv NVarChar(80)," & _
             "Oznaka Int," & _
            "CONSTRAINT [LST_Counter] PRIMARY KEY CLUSTERED" & _
            "(Counter))" & _
            "END"

        ' Both branches send the identical batch with the same ZDekl.TConnStr; only the transport
        ' differs.
        If PREKO_WEB_SERVISA = True Then
            With ws
                ' PreAuthenticate sends the credentials with the first request instead of waiting
                ' for a server challenge.
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' Any result other than 5 only raises a message box. Nothing is thrown, so a
                ' caller such as DodajTablePolja goes on to the next table even after a failure.
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaTipova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("ListaTipova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Kontakti gets the same column list as MasMail further down; only the table and constraint
    ''' names differ. Its Poslan column is not created here and is added afterwards by
    ''' DodajTablePolja.
    ''' </summary>
    Public Sub DodajTabluKontakti()
        DAcc = New DataAccessLayer.DataAccess
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'Kontakti' " & _
             "AND TYPE = 'u')" & vbCrLf & _
             "BEGIN" & vbCrLf & _
             "CREATE TABLE Kontakti (" & _
              "Counter bigint IDENTITY," & _
             "IdAdr bigint," & _
             "IDKont bigint," & _
             "IDMail bigint," & _
             "Tip Int," & _
             "Red_br Int," & _
             "Datum smalldatetime," & _
             "Naziv NVarChar(80)," & _
             "Opis VarChar(4000)," & _
             "Oznaka Int," & _
             "NazivAdr NVarChar(80)," & _
             "Email NVarChar(40)," & _
             "CONSTRAINT [KNT_Counter] PRIMARY KEY CLUSTERED" & _
             "(Counter))" & _
             "END"
        ' The web service and local paths follow the same pattern as in DodajTabluListaTipova,
        ' with the table name placed at the start of the message.
        If PREKO_WEB_SERVISA = True Then
            With ws
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Kontakti Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("Kontakti Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub

    ''' <summary>
    ''' ListPoslMailova has no RbrMail column in its CREATE statement. A newly created table and an
    ''' older existing one both receive that column from DodajTablePolja.
    ''' </summary>
    Public Sub DodajTabluListPoslMailova()
        DAcc = New DataAccessLayer.DataAccess
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'ListPoslMailova' " & _
             "AND TYPE = 'u')" & vbCrLf & _
             "BEGIN" & vbCrLf & _
             "CREATE TABLE ListPoslMailova (" & _
             "Counter bigint IDENTITY," & _
             "IDMail bigint," & _
             "Tip Int," & _
             "Red_br Int," & _
             "Datum smalldatetime," & _
             "Sifra NVarChar(30)," & _
             "Naziv NVarChar(80)," & _
             "Opis VarChar(4000)," & _
             "Oznaka Int," & _
             "Path NVarChar(120)," & _
             "Ime NVarChar(80)," & _
             "CONSTRAINT [LPM_Counter] PRIMARY KEY CLUSTERED" & _
             "(Counter))" & _
            "END"
        If PREKO_WEB_SERVISA = True Then
            With ws
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListPoslMailova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("ListPoslMailova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The table creators run before any DodajPolje call, so the column additions on
    ''' ListPoslMailova and Kontakti below find their tables in place on a fresh database.
    ''' </summary>
    Public Sub DodajTablePolja()
        DodajTabluListaTipova()
        DodajTabluKontakti()
        DodajTabluListPoslMailova()
        DodajTabluListaMailova()
        DodajTabluListMasMailova()
        DodajTabluMasMail()
        DodajTabluAlternateViews()
        ' The last creator has already replaced DAcc; this leaves one more fresh instance in the
        ' module field before the column additions.
        DAcc = New DataAccessLayer.DataAccess

        ' ListPart is not created anywhere in this module, so these calls assume it already exists
        ' in NIMELIST.
        DodajPolje(NIMELIST, "ListPart", "IdAdr", "bigint")
        DodajPolje(NIMELIST, "ListPart", "RbAdr", "int")
        DodajPolje(NIMELIST, "ListPart", "Oznaka1", "int")
        DodajPolje(NIMELIST, "ListPart", "OznakaTip1", "int")
        DodajPolje(NIMELIST, "ListPart", "OznakaTip2", "int")

        DodajPolje(NIMELIST, "ListPart", "OznakaMail1", "int")
        DodajPolje(NIMELIST, "ListPart", "OznakaMail2", "int")

        ' RbrMail on ListPoslMailova is bigint, matching the RbrMail column that ListMasMailova
        ' defines directly in its CREATE statement.
        DodajPolje(NIMELIST, "ListPoslMailova", "RbrMail", "bigint")
        ' RbrMailovi is a wide NVarChar(4000) text column on ListPart, unlike the integer flag
        ' columns added above it.
        DodajPolje(NIMELIST, "ListPart", "RbrMailovi", "NVarChar(4000)")
        DodajPolje(NIMELIST, "Kontakti", "Poslan", "NVarChar(2)")
        DodajPolje(NIMELIST, "ListPart", "OznakaMail3", "int")

        DodajPolje(NIMELIST, "ListPart", "OznakaMail3", "int")
    End Sub
    ''' <summary>
    ''' ListaMailova is keyed by IDMl, the same column name AlternateViews uses. Unlike
    ''' ListPoslMailova it has no Tip, Datum or Ime columns.
    ''' </summary>
    Public Sub DodajTabluListaMailova()
        DAcc = New DataAccessLayer.DataAccess
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'ListaMailova' " & _
             "AND TYPE = 'u')" & vbCrLf & _
             "BEGIN" & vbCrLf & _
             "CREATE TABLE ListaMailova (" & _
             "Counter bigint IDENTITY," & _
             "IDMl bigint," & _
             "Red_br Int," & _
             "Sifra NVarChar(30)," & _
             "Naziv NVarChar(80)," & _
             "Opis VarChar(4000)," & _
             "Oznaka Int," & _
             "Path NVarChar(120)," & _
             "CONSTRAINT [LM_Counter] PRIMARY KEY CLUSTERED" & _
             "(Counter))" & _
             "END"
        ' Same transport choice and result check as the other creators; the table name in the
        ' message identifies which batch failed.
        If PREKO_WEB_SERVISA = True Then
            With ws
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaMailova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("ListaMailova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub
    ''' <summary>
    ''' ListMasMailova is the widest table here. It includes RbrMail, the two XML name and path
    ''' columns, and the OdRb and DoRb bigint columns, none of which appear in the other mail
    ''' tables.
    ''' </summary>
    Public Sub DodajTabluListMasMailova()
        DAcc = New DataAccessLayer.DataAccess
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'ListMasMailova' " & _
            "AND TYPE = 'u')" & vbCrLf & _
            "BEGIN" & vbCrLf & _
            "CREATE TABLE ListMasMailova (" & _
             "Counter bigint IDENTITY," & _
             "IDMail bigint," & _
             "Tip Int," & _
             "RbrMail bigint," & _
             "Red_br Int," & _
             "Datum smalldatetime," & _
             "Sifra NVarChar(30)," & _
             "Naziv NVarChar(80)," & _
             "Opis VarChar(4000)," & _
             "Oznaka Int," & _
             "PathMail NVarChar(120)," & _
             "NazivAdrXML NVarChar(80)," & _
             "PathAdrXML NVarChar(120)," & _
             "Ime NVarChar(80)," & _
             "OdRb BigInt," & _
             "DoRb BigInt," & _
             "CONSTRAINT [LMM_Counter] PRIMARY KEY CLUSTERED" & _
             "(Counter))" & _
             "END"
        ' As with every creator, a failure only shows a message, and DodajTablePolja continues to
        ' DodajTabluMasMail.
        If PREKO_WEB_SERVISA = True Then
            With ws
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListMasMailova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("ListMasMailova Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub

    ''' <summary>
    ''' MasMail repeats the Kontakti column layout column for column. A change to one definition is
    ''' not applied to the other.
    ''' </summary>
    Public Sub DodajTabluMasMail()
        DAcc = New DataAccessLayer.DataAccess
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'MasMail' " & _
            "AND TYPE = 'u')" & vbCrLf & _
            "BEGIN" & vbCrLf & _
            "CREATE TABLE MasMail (" & _
             "Counter bigint IDENTITY," & _
             "IdAdr bigint," & _
             "IDKont bigint," & _
             "IDMail bigint," & _
             "Tip Int," & _
             "Red_br Int," & _
             "Datum smalldatetime," & _
             "Naziv NVarChar(80)," & _
             "Opis VarChar(4000)," & _
             "Oznaka Int," & _
             "NazivAdr NVarChar(80)," & _
             "Email NVarChar(40)," & _
             "CONSTRAINT [MSM_Counter] PRIMARY KEY CLUSTERED" & _
             "(Counter))" & _
             "END"
        ' Same web service call and result check as the other creators, reporting MasMail on
        ' failure.
        If PREKO_WEB_SERVISA = True Then
            With ws
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("MasMail Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("MasMail Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub

    ''' <summary>
    ''' In AlternateViews, Naziv is only NVarChar(40), half the 80 characters other tables use. It
    ''' also carries an extra Rbr Int column beside Red_br.
    ''' </summary>
    Public Sub DodajTabluAlternateViews()
        DAcc = New DataAccessLayer.DataAccess
        Dim corNwCredent As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        Dim StrSQL As String = "USE " & NIMELIST & "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " & NIMELIST & ".dbo.sysobjects " & _
            "WHERE Name = 'AlternateViews' " & _
            "AND TYPE = 'u')" & vbCrLf & _
            "BEGIN" & vbCrLf & _
            "CREATE TABLE AlternateViews (" & _
             "Counter bigint IDENTITY," & _
             "IDMl bigint," & _
             "Red_br Int," & _
             "Rbr Int," & _
             "Naziv NVarChar(40)," & _
             "Path NVarChar(120)," & _
             "CONSTRAINT [AV_Counter] PRIMARY KEY CLUSTERED" & _
             "(Counter))" & _
             "END"
        ' This is the last creator DodajTablePolja calls before it starts adding columns.
        If PREKO_WEB_SERVISA = True Then
            With ws
                .PreAuthenticate = True
                .Credentials = corNwCredent
                .Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If .obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("AlternateViews Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
        Else
            ' A failure here on the local path is reported the same way, and the column additions
            ' in DodajTablePolja still run afterwards.
            If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then
                MsgBox("AlternateViews Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        End If
    End Sub

End Module
