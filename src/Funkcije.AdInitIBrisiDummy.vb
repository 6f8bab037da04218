Option Strict Off
Option Explicit On 
Imports System.Data.OleDb
Imports system.data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Drawing.Printing
Partial Module Funkcije
    ''' <summary>
    ''' Creates the database named TInit when the server has none by that name, then the IntData
    ''' table inside it. Each step goes through the web service or runs directly, according to
    ''' PREKO_WEB_SERVISA.
    ''' </summary>
    Public Sub FormirajBazuAdInit(ByVal TInit As Object)
        Try
            ' There are two escaped forms of the name: closing brackets are doubled for the
            ' bracketed identifier and quotes for the string literal, so a]b becomes [a]]b] and
            ' d'x becomes 'd''x'.
            Dim imeBaze As String = Replace(CStr(TInit), "]", "]]")
            Dim imeBazeTekst As String = Replace(CStr(TInit), "'", "''")
            Dim sql As String = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
                                " WHERE Name = '" + imeBazeTekst + "')" & vbNewLine & " BEGIN" & vbNewLine & _
                                " CREATE DATABASE [" + imeBaze + "]" & vbNewLine & " END"

            Dim sSQL As String
            Dim web As New Proizvodnja.RensaVia.FenmeFen
            Dim objZahtjev As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            web.PreAuthenticate = True
            web.Credentials = objZahtjev
            If PREKO_WEB_SERVISA = True Then
                web.PreAuthenticate = True
                web.Credentials = objZahtjev
                web.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' On success the web service returns the text 5 and the local call the number 5. A
                ' failure is only reported, and the table step below still runs.
                If web.obaviSQLkomandu(sql, TConnStr) <> "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(sql, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' USE points the batch at the new database, whatever database TConnStr opens; the
            ' sysobjects check lets the batch run again without error once IntData exists.
            sSQL = "USE [" + imeBaze + "]" & vbNewLine & _
                "IF NOT EXISTS (SELECT * FROM [" + imeBaze + "].dbo.sysobjects " & _
           "WHERE Name = 'IntData') " & _
           "BEGIN" & vbNewLine & "CREATE TABLE IntData (" & _
            "Counter bigint IDENTITY," & _
            "Code Int," & _
            "Cach NVarChar(20)," & _
            "Data NVarChar(20)," & _
            "Sign Int," & _
            "Accent NVarChar(20)," & _
            "Alert NVarChar(100)," & _
            "KeyC NVarChar(20)," & _
            "KeyMode NVarChar(20)," & _
              "CONSTRAINT [ID_Counter] PRIMARY KEY CLUSTERED" & _
               "(Counter))" & _
                                "END"
            If PREKO_WEB_SERVISA = True Then
                web.PreAuthenticate = True
                web.Credentials = objZahtjev
                web.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(sSQL, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu AdInit/IntData.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(sSQL, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu AdInit/IntData.")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of the Dummy table in the IMEMDB database: the rows are merged into tds,
    ''' deleted through the form's binding of a view on them, and the deletes are written back.
    ''' </summary>
    Public Sub BrisiDummy(ByVal tds As Object, ByVal tfrm As Object)
        Dim web As New RensaVia.FenmeFen
        ' When the server has no IMEMDB database, there is nothing to clear.
        If BazaPostoji(ZDekl.IMEMDB) = False Then
            Exit Sub
        End If
        Dim cmb As CurrencyManager
        Dim i As Integer
        Dim nDV As DataView, ndRowV As DataRowView
        ' These are length-2 arrays whose element 0 stays unused, because the data calls read
        ' their SELECTs and table names from index 1.
        Dim tmps() As String = New String(1) {}
        Dim tmpd() As String = New String(1) {}
        Dim ConTuple As Object
        tmps(1) = "SELECT * FROM Dummy"
        tmpd(1) = "Dummy"

        ' Authent 1 means Windows authentication; with any other value the SQL login and password
        ' go into the connection string.
        If ZDekl.Authent = 1 Then
            ConTuple = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
        Else
            ConTuple = "Server=" + ZDekl.ImeServera _
                        + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" _
                        + ZDekl.LoginID + ";" + _
                        "Password=" + ZDekl.Password + ";"
        End If
        DAcc = New DataAccessLayer.DataAccess
        If PREKO_WEB_SERVISA = True Then
            Dim objZahtjev As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            web.PreAuthenticate = True
            web.Credentials = objZahtjev
            web.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            tds.Merge(web.XMLDataSet(1, tmps, tmpd, ZDekl.IMEMDB, ConTuple))
        Else
            tds.Merge(DAcc.XMLDataSetLok(1, tmps, tmpd, ZDekl.IMEMDB, ConTuple))
        End If
        nDV = New DataView
        With nDV
            .Table = tds.Tables("Dummy")
        End With
        cmb = tfrm.BindingContext(nDV)
        On Error Resume Next
        ' Each pass deletes whatever row the CurrencyManager holds as current, and the loop runs
        ' as many times as the view had rows when it began.
        For i = 0 To nDV.Count - 1
            ndRowV = cmb.Current
            ndRowV.Delete()
        Next i
        ' Under On Error Resume Next a failed delete does not stop the loop. Err.GetException
        ' takes the error Err holds, and it is thrown again only after normal error handling is
        ' back, so nothing is written.
        Dim greskaBrisanja As Exception = Err.GetException()
        On Error GoTo 0
        If greskaBrisanja IsNot Nothing Then Throw greskaBrisanja
        If tds.HasChanges = True Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If PREKO_WEB_SERVISA = True Then
                Dim objZahtjev As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = objZahtjev
                web.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                web.UpdateDst(tmps(1), ZDekl.IMEMDB, "Dummy", tds, ConTuple)
            Else
                DAcc.UpdateDstLok(tmps(1), ZDekl.IMEMDB, "Dummy", tds, ConTuple)
            End If
            ' AcceptChanges applies to every table in tds, so once the Dummy deletes are written,
            ' all rows of the DataSet count as unchanged.
            tds.AcceptChanges()
        End If
    End Sub

End Module
