Imports Microsoft.Win32
Imports DataAccessLayer
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Partial Module Funkcije

    ''' <summary>
    ''' Brings the payment-order database of the current company up to the columns listed below and
    ''' creates Grupe when absent; the ZDekl values for prefix, company number, server, login and
    ''' web-service switch must already be set.
    ''' </summary>
    Public Sub NadopuniBazuVirmani()
        ' The name is the prefix, a client-dependent middle part and the company number: with
        ' RbFirme 3 and TImeKrsnk "BRALAREN" it is PrefiksBaza + "BRALAREN_Virm3", and any other
        ' client than the two named gets "VirmZ3", the same as this first assignment.
        Dim TBaza = ZDekl.PrefiksBaza + "VirmZ" + ZDekl.RbFirme.ToString
        If ZDekl.TImeKrsnk = "Jalnedor" Then
            TBaza = ZDekl.PrefiksBaza + "Ext_Virm" + ZDekl.RbFirme.ToString
        ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
            TBaza = ZDekl.PrefiksBaza + "BRALAREN_Virm" + ZDekl.RbFirme.ToString
        Else
            TBaza = ZDekl.PrefiksBaza + "VirmZ" + ZDekl.RbFirme.ToString
        End If
        ' A missing database ends the routine before any window opens or any SQL runs.
        If BazaPostoji(TBaza) = False Then Exit Sub

        ' The status form is shown before the Try, and the Finally closes it whether the schema
        ' calls finish or throw.
        Dim Status As New frmStatus
        Status.TopMost = True
        Status.Show("Nadopunjujem bazu podataka virmani...")
        Status.TopMost = True
        Try

        ' Each call passes database, table, column and SQL type in that order; the calls run one
        ' after another, so an exception in one skips every later call up to the Finally.
        DodajPolje(TBaza, "Virmani", "Oznaka", "Int")
        DodajPolje(TBaza, "Virmani", "BrStr", "Int")
        DodajPolje(TBaza, "Virmani", "Naslov", "NVarChar(100)")
        DodajPolje(TBaza, "Virmani", "Primatelj", "NVarChar(100)")
        DodajPolje(TBaza, "Virmani", "NacinIzvrsenja", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "Sifra1", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "Sifra2", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "Sifra3", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "Iznos", "double precision")
        DodajPolje(TBaza, "Virmani", "VodBrDi", "NVarChar(7)")
        DodajPolje(TBaza, "Virmani", "ZrnNDI", "NVarChar(30)")
        DodajPolje(TBaza, "Virmani", "NazivNal", "NVarChar(100)")
        DodajPolje(TBaza, "Virmani", "SjedNal", "NVarChar(50)")

        DodajPolje(TBaza, "ListaSetova", "DatumVal", "smalldatetime")
        DodajPolje(TBaza, "ListaSetova", "OznIzDok", "NVarChar(10)")
        DodajPolje(TBaza, "ListaSetova", "JedZavod", "NVarChar(10)")
        DodajPolje(TBaza, "ListaSetova", "Nalogodavac", "NVarChar(100)")
        DodajPolje(TBaza, "ListaSetova", "Datum", "NVarChar(20)")
        DodajPolje(TBaza, "ListaSetova", "Ziroracun", "NVarChar(30)")
        DodajPolje(TBaza, "ListaSetova", "MjestDat", "NVarChar(50)")
        DodajPolje(TBaza, "ListaSetova", "VodBrDi", "NVarChar(7)")
        DodajPolje(TBaza, "ListaSetova", "ZrnNDI", "NVarChar(30)")
        DodajPolje(TBaza, "ListaSetova", "NazivNal", "NVarChar(100)")
        DodajPolje(TBaza, "ListaSetova", "SjedNal", "NVarChar(50)")
        ' ProsiriPolje, below, only alters a column that already exists, here setting BrRnPlat to
        ' NVarChar(100); if the column is missing nothing changes.
        ProsiriPolje(TBaza, "Virmani", "BrRnPlat", "NVarChar(100)")
        DodajPolje(TBaza, "Virmani", "ValPlac", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "ModelPlatH3", "NVarChar(4)")
        ProsiriPolje(TBaza, "Virmani", "BrRnPrim", "NVarChar(100)")
        DodajPolje(TBaza, "Virmani", "ModelPrimH3", "NVarChar(4)")
        DodajPolje(TBaza, "Virmani", "SifNamjH3", "NVarChar(4)")
        DodajPolje(TBaza, "Virmani", "OpiH3_1", "NVarChar(50)")
        DodajPolje(TBaza, "Virmani", "OpiH3_2", "NVarChar(50)")
        DodajPolje(TBaza, "Virmani", "OpiH3_3", "NVarChar(50)")
        DodajPolje(TBaza, "Virmani", "OpiH3_4", "NVarChar(50)")
        DodajPolje(TBaza, "ListaSetova", "HUB3", "Int")
        DodajPolje(TBaza, "Postava", "Vlasnik", "NVarChar(50)")
        DodajPolje(TBaza, "Postava", "JMBGVlasnika", "NVarChar(30)")
        DodajPolje(TBaza, "Postava", "NazivPorZast", "NVarChar(80)")
        DodajPolje(TBaza, "Postava", "MjestPorZast", "NVarChar(40)")
        DodajPolje(TBaza, "Postava", "AdresaPorZast", "NVarChar(100)")
        DodajPolje(TBaza, "Postava", "OIBPorZast", "NVarChar(30)")

        'nisu u vezi sa Hub3
        DodajPolje(TBaza, "ListaSetova", "VrstaNaloga", "NVarChar(2)")
        DodajPolje(TBaza, "ListaSetova", "NacIzvr", "NVarChar(2)")
        DodajPolje(TBaza, "ListaSetova", "OIBposl", "NVarChar(11)")
        DodajPolje(TBaza, "ListaSetova", "Matbrposl", "NVarChar(11)")
        DodajPolje(TBaza, "ListaSetova", "Intsifposl", "NVarChar(11)")
        DodajPolje(TBaza, "ListaSetova", "OIBupl", "NVarChar(11)")
        DodajPolje(TBaza, "ListaSetova", "IBANplat", "NVarChar(21)")
        DodajPolje(TBaza, "ListaSetova", "OznVal", "NVarChar(3)")
        DodajPolje(TBaza, "ListaSetova", "RacNakn", "NVarChar(21)")
        DodajPolje(TBaza, "ListaSetova", "AdresaPosl", "NVarChar(70)")
        DodajPolje(TBaza, "ListaSetova", "NazivPosl", "NVarChar(70)")
        'nisu u vezi sa Hub3
        'S309
        DodajPolje(TBaza, "Virmani", "S309IBANRNPRIM", "NVarChar(34)")
        DodajPolje(TBaza, "Virmani", "S309NAZIVPRIM", "NVarChar(70)")
        DodajPolje(TBaza, "Virmani", "S309ADRPRIM", "NVarChar(35)")
        DodajPolje(TBaza, "Virmani", "S309SJEDPRIM", "NVarChar(35)")
        DodajPolje(TBaza, "Virmani", "S309SFZEMPRIM", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "S309BRMODPLAT", "NVarChar(4)")
        DodajPolje(TBaza, "Virmani", "S309PNBPLAT", "NVarChar(22)")
        DodajPolje(TBaza, "Virmani", "S309SIFNAM", "NVarChar(4)")
        DodajPolje(TBaza, "Virmani", "S309OPISPL", "NVarChar(140)")
        DodajPolje(TBaza, "Virmani", "S309IZN", "double precision")

        DodajPolje(TBaza, "Virmani", "S309BRMODPRIM", "NVarChar(4)")
        DodajPolje(TBaza, "Virmani", "S309PNBPRIM", "NVarChar(22)")
        DodajPolje(TBaza, "Virmani", "S309BICBANPRIM", "NVarChar(11)")
        DodajPolje(TBaza, "Virmani", "S309NAZBANPRIM", "NVarChar(70)")
        DodajPolje(TBaza, "Virmani", "S309ADRBNPRIM", "NVarChar(35)")
        DodajPolje(TBaza, "Virmani", "S309SJEDBNPRIM", "NVarChar(35)")
        DodajPolje(TBaza, "Virmani", "S309SFZEMBNPRIM", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "S309VRSTAPRIM", "NVarChar(1)")
        DodajPolje(TBaza, "Virmani", "S309VALPOKR", "NVarChar(3)")
        DodajPolje(TBaza, "Virmani", "S309TROSOP", "NVarChar(1)")
        DodajPolje(TBaza, "Virmani", "S309OZNHITN", "NVarChar(1)")
        DodajPolje(TBaza, "Virmani", "S309SIFPRIM", "NVarChar(3)")
        'S309
        'Virmani Grupno
        DodajPolje(TBaza, "Virmani", "IdGrupe", "bigint")

        ' Connection string aimed at TBaza itself, used only for the Grupe step; Authent 1 selects
        ' Windows integrated security, any other value a SQL login with LoginID and Password.
        Dim L_LokalniServer As Object = ""

        If ZDekl.Authent = 1 Then
            L_LokalniServer = "Server=" + ZDekl.ImeServera + "; DataBase=" + TBaza + ";Integrated Security=SSPI"
        Else
            L_LokalniServer = "Server=" + ZDekl.ImeServera + "; DataBase=" + TBaza + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
        End If
        Dim komanda As String
        ' The batch switches to TBaza and creates Grupe only when sysobjects has no user table of
        ' that name, so a repeat run leaves an existing Grupe and its rows as they are; Counter is
        ' an identity clustered primary key, numbering rows 1, 2, 3 by default.
        komanda = "USE " + TBaza + "" _
        & vbCrLf & "IF NOT EXISTS (SELECT * FROM " + TBaza + ".dbo.sysobjects " & "WHERE Name = 'Grupe' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
        "CREATE TABLE Grupe (" & _
         "Counter bigint IDENTITY," & _
         "IdSeta bigint," & _
         "IdGrupe bigint," & _
        "Red_br bigint," & _
        "Naziv NVarChar(20)," & _
        "S301IBANPLAT NVarChar(34)," & _
        "S301VALPL NVarChar(3)," & _
        "S301RNNAK NVarChar(34)," & _
        "S301VALNAK NVarChar(3)," & _
        "S301DATIZVR NVarChar(10)," & _
        "S301SIFNAM NVarChar(4)," & _
        "CONSTRAINT [Grupe_COUNTER] PRIMARY KEY CLUSTERED" & _
        "(Counter))" & _
        "END"

        ' A fresh proxy instance is made here, whereas ProsiriPolje uses the shared ws.
        Dim wss As New RensaVia.FenmeFen

        ' Both paths report success as 5, a string from the web service and a number from DAcc;
        ' any other value only shows a message, and the routine still goes on to the Grupe
        ' columns.
        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim ps As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            wss.PreAuthenticate = True
            wss.Credentials = ps
            wss.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If wss.obaviSQLkomandu(komanda, L_LokalniServer) <> "5" Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        Else
            If DAcc.obaviSQLkomanduLok(komanda, L_LokalniServer) <> 5 Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If

        'Grupe S301
        DodajPolje(TBaza, "Grupe", "S301BICBANPLAT", "NVarChar(11)")
        DodajPolje(TBaza, "Grupe", "S301NAZIVPLAT", "NVarChar(70)")
        DodajPolje(TBaza, "Grupe", "S301ADRPLAT", "NVarChar(35)")
        DodajPolje(TBaza, "Grupe", "S301SJEDPLAT", "NVarChar(35)")
        DodajPolje(TBaza, "Grupe", "S301OIBPLAT", "NVarChar(11)")
        'Grupe S301

        Finally
            Status.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Calls EndEdit on every row so edits begun with BeginEdit are committed to the rows' current
    ''' values; an empty table does nothing.
    ''' </summary>
    Public Sub TUpdateRetke(ByVal TDataTable As DataTable)
        For Each Redak As DataRow In TDataTable.Rows
            Redak.EndEdit()
        Next
    End Sub
    ''' <summary>
    ''' Parameters are untyped and joined into T-SQL as given; the batch switches to TBAZA, checks
    ''' syscolumns for TPolje in TTablica, and only then runs ALTER COLUMN through exec, so a call
    ''' for an absent column or table changes nothing.
    ''' </summary>
    Public Sub ProsiriPolje(ByVal TBAZA, ByVal TTablica, ByVal TPolje, ByVal TTip)
        Dim Komanda As String = "USE " & TBAZA & vbCrLf & _
        "IF EXISTS (SELECT 1 FROM syscolumns " & _
        "WHERE id=object_id('" + TTablica + "')" & _
        "AND NAME = '" + TPolje + "')" & vbCrLf & _
        "BEGIN" & vbCrLf & _
        "exec('ALTER TABLE [dbo].[" + TTablica + "] ALTER COLUMN " & TPolje + " " + TTip + "')" & _
        "END"

        ' Unlike the CREATE step above, this sends ZDekl.TConnStr; the USE line at the start of
        ' the batch sets the database the ALTER applies to.
        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim ps As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = ps
            ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ' Failure gives a message box only; no error reaches the caller, which goes on with
            ' the next column.
            If ws.obaviSQLkomandu(Komanda, ZDekl.TConnStr) <> "5" Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

        Else
            If DAcc.obaviSQLkomanduLok(Komanda, ZDekl.TConnStr) <> 5 Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If

    End Sub

End Module
