Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports System.Net

''' <summary>
''' The form restores a dated archive of the SQL Server database. Around the restore it can also
''' unpack a compressed backup, create an empty database, add tables that have only a key column,
''' and write a table-by-table dataset back to the server. Every SQL command goes through one of two
''' paths: the FenmeFen web service when ZDekl.PREKO_WEB_SERVISA is True, or the local DataAccess
''' object otherwise.
''' </summary>
Public Class frmRestauriram
    ''' <summary>
    ''' Both arrays are filled from index 1 by UcitajTabliceIzBaze, which sets UkBr to the number of
    ''' entries. Valid indices end at 100, so at most 100 table names fit.
    ''' </summary>
    Dim StrSQLP(100), ImenaTablica(100) As String
    ''' <summary>
    ''' ImeBazeG is the database name used to build the connection strings in UcitajTabliceIzBaze
    ''' and SpremiDataSet.
    ''' </summary>
    Dim ImeBazeG, UkBr As Object
    Dim imeXMLFajla_ds As Object = ""
    Dim imeXMLFajla_sbz As Object = ""
    ''' <summary>
    ''' The instance is replaced on each call to Restauriraj and FormirajNovuBazu. DodajNovuTablu
    ''' and SpremiDataSet use it on their local path without creating it.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' The Click handler for btnOK is attached here by hand instead of through a Handles clause.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    ''' <summary>
    ''' When TipRestauriranja is 1, the labels show the whole daily archive for every firm and
    ''' module. Otherwise they show one firm, date and module. When WSERVER is 1, the XML option is
    ''' forced and the SQL option is disabled.
    ''' </summary>
    Private Sub Restauriram_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If ZDekl.TipRestauriranja = 1 Then
            Me.lblFirma.Text = "Sve"
            Me.lblDatum.Text = CStr(ZDekl.ArhiveDatum)
            Me.lblModul.Text = "Svi"
            Me.Label1.Text = "Restauriram čitavu dnevnu arhivu za:"
        Else
            Me.Label1.Text = "Restauriram bazu podataka za:"
            Me.lblFirma.Text = CStr(ZDekl.ArhiveFirma)
            Me.lblDatum.Text = CStr(ZDekl.ArhiveDatum)
            Me.lblModul.Text = CStr(ZDekl.ArhiveModul)
        End If

        If ZDekl.WSERVER = 1 Then
            Me.rbtSQL.Checked = False
            Me.rbtSQL.Enabled = False
            Me.rbtXML.Checked = True
        End If
        Call Funkcije.SrediDugmadImages(CType(Me, Form))
        Call Funkcije.Prevedi(Me, 0, ZDekl.JEZIK)
        ' PONISTI is set True on load, and btnNatrag sets it True again before closing.
        ZDekl.PONISTI = True
        Me.Height = 196

    End Sub

    Private Sub btnNatrag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNatrag.Click
        ZDekl.PONISTI = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' The code builds one RESTORE DATABASE statement. A "]" in the name is doubled inside the
    ''' brackets, and a quote in the path is doubled inside the literal, so a name a]b becomes
    ''' [a]]b]. It runs against ZDekl.TConnStr, which UcitajTabliceIzBaze overwrites, so the call
    ''' order decides which server and login are used. Any result other than 5 is reported as a
    ''' failure.
    ''' </summary>
    Private Sub Restauriraj(ByVal ImeFajla, ByVal ImeBaze)
        DAcc = New DataAccessLayer.DataAccess
        Dim strSQL1 As String
        strSQL1 = "RESTORE DATABASE [" & Replace(CStr(ImeBaze), "]", "]]") & "] FROM DISK='" & Replace(CStr(ImeFajla), "'", "''") & "'"

        Dim objService As New RensaVia.FenmeFen

        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim networkCred As NetworkCredential
            networkCred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

            objService.PreAuthenticate = True
            objService.Credentials = networkCred

            objService.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If objService.obaviSQLkomandu(strSQL1, ZDekl.TConnStr) <> 5 Then
                MsgBox("Restauriranje neuspješno.")
            End If
        Else
            If DAcc.obaviSQLkomanduLok(strSQL1, ZDekl.TConnStr) <> 5 Then
                MsgBox("Restauriranje neuspješno.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A file compressed with Deflate is expanded next to itself, with only its last extension
    ''' removed. For example, arh\baza.bak.z becomes arh\baza.bak. FileMode.Create overwrites a file
    ''' that already exists at that path.
    ''' </summary>
    Private Sub UnCompressFile(ByVal pFileName)
        Dim compressedFile As FileStream = New FileStream(pFileName, FileMode.Open)
        Dim fileName, directoryName As Object
        fileName = System.IO.Path.GetFileNameWithoutExtension(pFileName)
        directoryName = System.IO.Path.GetDirectoryName(pFileName)

        Dim originalFile As FileStream = New FileStream(IO.Path.Combine(directoryName, fileName), FileMode.Create)
        Dim decompressedstream As Stream = New System.IO.Compression.DeflateStream(compressedFile, System.IO.Compression.CompressionMode.Decompress)
        Dim buffer(4095) As Byte
        Dim bytesRead As Integer
        ' The loop reads 4096-byte chunks and writes only bytesRead bytes of each one. It stops
        ' when Read returns 0 at the end of the stream.
        While True
            bytesRead = decompressedstream.Read(buffer, 0, buffer.Length)
            If bytesRead = 0 Then
                Exit While
            End If
            originalFile.Write(buffer, 0, bytesRead)
        End While
        decompressedstream.Close()
        compressedFile.Close()
        originalFile.Close()
    End Sub


    ''' <summary>
    ''' The connection string leaves DataBase empty, so the command runs in the login's default
    ''' database. The IF NOT EXISTS guard makes a repeated call with the same name do nothing.
    ''' </summary>
    Public Sub FormirajNovuBazu(ByVal TIMEBAZE As String)
        Dim strStringKonekcije

        Dim networkCred As NetworkCredential
        Dim ImeKreiraneBazeStrSQL As String

        Try
            DAcc = New DataAccessLayer.DataAccess
            If ZDekl.Authent = 1 Then
                strStringKonekcije = "Server=" + ZDekl.ImeServera + "; DataBase=" + ";Integrated Security=SSPI"
            Else
                strStringKonekcije = "Server=" + ZDekl.ImeServera + "; DataBase=" + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            networkCred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

            ImeKreiraneBazeStrSQL = "IF NOT EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" & Replace(TIMEBAZE, "'", "''") & "')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE DATABASE [" & Replace(TIMEBAZE, "]", "]]") & "]" & vbCrLf & "END"

            Dim objService As New RensaVia.FenmeFen
            objService.PreAuthenticate = True
            objService.Credentials = networkCred

            If ZDekl.PREKO_WEB_SERVISA = True Then
                objService.PreAuthenticate = True
                objService.Credentials = networkCred
                objService.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objService.obaviSQLkomandu(ImeKreiraneBazeStrSQL, strStringKonekcije) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeKreiraneBazeStrSQL, strStringKonekcije) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The script switches to the target database. It creates the table only if no user table (type
    ''' 'u') with that name exists. The table has just a bigint IDENTITY column, Counter, with a
    ''' clustered primary key named after the table. For example, table Artikli gets the constraint
    ''' Artikli_Counter.
    ''' </summary>
    Public Sub DodajNovuTablu(ByVal tImeBaze As Object, ByVal tImeTable As Object)
        Dim strStringKonekcije
        Dim ImeConstrainta
        Dim objService As RensaVia.FenmeFen
        Dim networkCred As NetworkCredential
        Dim ConstrStr As Object

        Try
            ImeConstrainta = tImeTable + "_Counter"
            networkCred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)


            ConstrStr = "USE [" & Replace(CStr(tImeBaze), "]", "]]") & "]" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM [" & Replace(CStr(tImeBaze), "]", "]]") & "].dbo.sysobjects " & _
            "WHERE Name = '" & Replace(CStr(tImeTable), "'", "''") & "' " & "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE [" & Replace(CStr(tImeTable), "]", "]]") & "] (" & "Counter bigint IDENTITY," & "CONSTRAINT [" & Replace(CStr(ImeConstrainta), "]", "]]") & "] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
            objService = New RensaVia.FenmeFen

            If ZDekl.Authent = 1 Then
                strStringKonekcije = "Server=" + ZDekl.ImeServera + "; DataBase=" + tImeBaze + ";Integrated Security=SSPI"
            Else
                strStringKonekcije = "Server=" + ZDekl.ImeServera + "; DataBase=" + tImeBaze + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            If ZDekl.PREKO_WEB_SERVISA = True Then
                objService.PreAuthenticate = True
                objService.Credentials = networkCred
                objService.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objService.obaviSQLkomandu(ConstrStr, strStringKonekcije) <> 5 Then
                    MsgBox(tImeTable + " " + "Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' This branch calls DAcc as it was set by an earlier Restauriraj or
                ' FormirajNovuBazu. If DAcc is not set, the resulting exception is caught and
                ' shown below.
                If DAcc.obaviSQLkomanduLok(ConstrStr, strStringKonekcije) <> 5 Then
                    MsgBox(tImeTable + " " + "Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ZDekl.TConnStr is overwritten with a connection to ImeBazeG. Every later call that reads it,
    ''' Restauriraj included, then targets this database.
    ''' </summary>
    Public Sub UcitajTabliceIzBaze()
        Dim strStringSQL As String
        Dim objCnConnection As SqlConnection
        Dim objCmCommand As SqlCommand
        Dim Reader As SqlDataReader
        Dim Sljed_Broj As Object, ImeTabele As String

        ' information_schema.tables lists views as well as tables, so views get a SELECT entry
        ' too.
        strStringSQL = "select * from information_schema.tables"

        If ZDekl.Authent = 1 Then
            ZDekl.TConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
        Else
            ZDekl.TConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
        End If
        objCnConnection = New SqlConnection(ZDekl.TConnStr)
        objCmCommand = New SqlCommand(strStringSQL, objCnConnection)
        objCnConnection.Open()

        Reader = objCmCommand.ExecuteReader
        Sljed_Broj = 1
        ' sysconstraints and syssegments are skipped without taking a slot. For example, with
        ' three rows and one of them skipped, Sljed_Broj ends at 3 and UkBr at 2.
        Do While Reader.Read = True
            ImeTabele = Trim(Reader("Table_name").ToString)
            If ImeTabele <> "sysconstraints" And ImeTabele <> "syssegments" Then
                StrSQLP(Sljed_Broj) = "SELECT * FROM " & ImeTabele
                ImenaTablica(Sljed_Broj) = ImeTabele
                Sljed_Broj = Sljed_Broj + 1
            End If
        Loop
        UkBr = Sljed_Broj - 1
        Reader.Close()
        objCnConnection.Close()
    End Sub

    ''' <summary>
    ''' UcitajTabliceIzBaze must run first, because the loop uses UkBr and the arrays. If UkBr is 0,
    ''' no table is sent.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim strStringKonekcije
        Dim objService As RensaVia.FenmeFen
        Dim networkCred As NetworkCredential
        Dim i As Object
        Dim status As frmStatus

        Try
            status = New frmStatus
            status.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))

            If ZDekl.Authent = 1 Then
                strStringKonekcije = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeBazeG + ";Integrated Security=SSPI"
            Else
                strStringKonekcije = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeBazeG + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            ' Nothing is sent unless dsDataset holds pending changes.
            If dsDataset.HasChanges() Then

                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                objService = New RensaVia.FenmeFen

                ' Each table is sent with its own SELECT text and table name, so the update can
                ' map that table of the dataset back to the server.
                For i = 1 To UkBr
                    If ZDekl.PREKO_WEB_SERVISA = True Then
                        networkCred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

                        objService.PreAuthenticate = True
                        objService.Credentials = networkCred

                        objService.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        objService.UpdateDst(StrSQLP(i), ImeBazeG, ImenaTablica(i), dsDataset, strStringKonekcije)
                    Else
                        DAcc.UpdateDstLok(StrSQLP(i), ImeBazeG, ImenaTablica(i), dsDataset, strStringKonekcije)
                    End If
                Next i
                ' AcceptChanges runs only after every table has been sent. It marks all rows
                ' unchanged, so a second call sends nothing until new edits are made.
                dsDataset.AcceptChanges()

            End If
            status.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


End Class
