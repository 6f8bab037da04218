Imports System.IO
Imports System.Net
Imports System.Data.SqlClient

Partial Module Funkcije

    ''' <summary>
    ''' Loads every row of table TImeTable from database TIMEMDB, deletes them all through the
    ''' form's binding, and writes the deletions back to the server. Loading and saving both go
    ''' through the remote service when PREKO_WEB_SERVISA is True, and through the local
    ''' DataAccessLayer otherwise. Nothing happens when BazaPostoji reports that the database is
    ''' missing.
    ''' </summary>
    Public Sub BrisiDummyIzDataseta(ByVal TIMEMDB, ByVal tfrm, ByVal TImeTable)
        On Error GoTo 0
        Dim SQL() As String, TableName() As String
        Dim j As Integer

        Dim ds As New DataSet()
        Dim ws As New RensaVia.FenmeFen
        Dim dvData As System.Data.DataView

        If BazaPostoji(TIMEMDB) = False Then Exit Sub

        Dim cm As CurrencyManager
        Dim cursor_
        ' Only index 1 of each array is filled, and index 0 stays Nothing.
        ReDim SQL(1), TableName(1)

        SQL(1) = "SELECT * FROM " + TImeTable
        TableName(1) = TImeTable

        ' With Authent = 1 the connection uses Windows integrated security. Any other value uses
        ' the SQL login held in LoginID and Password.
        If Authent = 1 Then
            cursor_ = "Server=" + ImeServera + "; DataBase=" + TIMEMDB + ";Integrated Security=SSPI"
        Else
            cursor_ = "Server=" + ImeServera + "; DataBase=" + TIMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If
        DAcc = New DataAccessLayer.DataAccess()

        ' The loaded table is merged into the empty ds, so ds.Tables(TImeTable) exists before the
        ' view is bound to it.
        If PREKO_WEB_SERVISA = True Then
            Dim myCredential2 As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = myCredential2
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ds.Merge(ws.XMLDataSet(1, SQL, TableName, TIMEMDB, cursor_))
        Else
            ds.Merge(DAcc.XMLDataSetLok(1, SQL, TableName, TIMEMDB, cursor_))
        End If

        dvData = New System.Data.DataView()
        dvData.Table = ds.Tables(TImeTable)
        ' The CurrencyManager comes from the form's BindingContext, so Current is the row the
        ' form's binding points at.
        cm = CType(tfrm.BindingContext(dvData), CurrencyManager)
        On Error Resume Next
        Dim Red As DataRowView
        ' The loop bound is fixed at the starting row count. A deleted row leaves the view, so
        ' Current moves to a remaining row and each pass removes one row; with 3 rows, three
        ' passes empty the view. Under Resume Next, a failed Delete is skipped silently.
        For j = 0 To dvData.Count - 1

            Red = cm.Current
            Red.Delete()
        Next       ' j
        On Error GoTo 0

        ' HasChanges is False when the table was already empty, and then nothing is sent to the
        ' server.
        If ds.HasChanges = True Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If PREKO_WEB_SERVISA = True Then
                Dim myCredential2 As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential2
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(SQL(1), TIMEMDB, TImeTable, ds, cursor_)
            Else
                DAcc.UpdateDstLok(SQL(1), TIMEMDB, TImeTable, ds, cursor_)
            End If

            ' This runs after the update, so the deleted rows are dropped from ds only once they
            ' have been sent.
            ds.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Reads one row of tblName so that Fill builds the table's columns. The result is True when a
    ''' column named fldName is among them.
    ''' </summary>
    Public Function DoesFieldExist(tblName As String, fldName As String, cnnStr As String) As Boolean

        Using cnADO As New SqlClient.SqlConnection(cnnStr)
        cnADO.Open()
        Dim schemaTable As New DataTable ' // <--This is a System.Data.DataTable
        Dim sql As [String] = "Select TOP 1 * from " + tblName
        Dim da As New SqlClient.SqlDataAdapter(sql, cnADO)
        da.Fill(schemaTable)
        ' // Retrieve column schema into a DataTable
        Dim intColumNo As Integer
        ' IndexOf gives -1 when the column is absent.
        intColumNo = schemaTable.Columns.IndexOf(fldName)
        If intColumNo = -1 Then
            'Das Tabellenfeld gibt es nicht
            DoesFieldExist = False
        Else
            DoesFieldExist = True
        End If
        schemaTable.Dispose()
        cnADO.Close()
        cnADO.Dispose()
        Return DoesFieldExist
        End Using
    End Function


    ''' <summary>
    ''' Only whether the fixed folder path exists is checked; its contents are not looked at.
    ''' </summary>
    Public Function SQL2012Postoji() As Boolean
        'Ako ima instaliran SQL 2012 u putanji:   C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Microsoft SQL Server 2012 postoji folder "SQL Server 2012" koji nije prazan (sadrži 2 prečice)


        Dim PUTANJA As String = "C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Microsoft SQL Server 2012"
        Dim returnValue

        returnValue = -1
        Dim folderExists As Boolean
        folderExists = Directory.Exists(PUTANJA)
        If folderExists Then
            returnValue = 1
        End If

        If returnValue = -1 Then
            SQL2012Postoji = False
        Else
            SQL2012Postoji = True
        End If
    End Function

    ''' <summary>
    ''' Returns CHARACTER_MAXIMUM_LENGTH for one column, found through GetSchema with restrictions
    ''' on catalog, owner "dbo", table and column. When no column matches, Rows(0) throws. A NULL
    ''' length, as for non-character types, fails the Integer conversion.
    ''' </summary>
    Public Function DuzinaPolja(ByVal tconnectionString, ByVal yourdatabasename, ByVal yourtablename, ByVal yourcolumnname)

        Dim returnvalue = 0
        Using connection As SqlConnection = New SqlConnection(tconnectionString)
            connection.Open()
            Dim MAXLenght As Integer

            Dim database As String = yourdatabasename
            Dim owner As String = "dbo"
            Dim table As String = yourtablename
            Dim column As String = yourcolumnname
            Dim restrictions() As String = New String() {database, owner, table, column}
            Dim schema As DataTable

            schema = connection.GetSchema("COLUMNS", restrictions)
            MAXLenght = schema.Rows(0)("CHARACTER_MAXIMUM_LENGTH")
            connection.Close()
            returnvalue = MAXLenght
        End Using

        Return returnvalue
    End Function

    ''' <summary>
    ''' Writes a two-part description of the data set's structure to TLokacija as
    ''' "&lt;TIMeBaze&gt;_sbz.XML". Table rows (Vrsta 1) come first, then column rows (Vrsta 2),
    ''' numbered on by one running Red_br. For tables A with two columns and B with one, A and B get
    ''' 1 and 2, A's columns get 3 and 4, and B's column gets 5.
    ''' </summary>
    Public Sub SpremiSchemuBz(ByVal TIMeBaze As String, ByVal TLokacija As String, ByVal dsDatasetT As DataSet)

        Try

            Dim datacolumntemp As DataColumn
            Dim datatabletemp As DataTable
            Dim tabela As DataTable
            Dim cursor_

            ' This connection string is built the same way as in BrisiDummyIzDataseta and is used
            ' only for the DuzinaPolja lookups.
            If Authent = 1 Then
                cursor_ = "Server=" + ImeServera + "; DataBase=" + TIMeBaze + ";Integrated Security=SSPI"
            Else
                cursor_ = "Server=" + ImeServera + "; DataBase=" + TIMeBaze + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            datatabletemp = New DataTable
            datatabletemp.TableName = "Table1"
            datatabletemp.Columns.Add("Red_br", GetType(Integer))
            datatabletemp.Columns.Add("Vrsta", GetType(Integer))
            datatabletemp.Columns.Add("ImeTable", GetType(String))
            datatabletemp.Columns.Add("ImePolja", GetType(String))
            datatabletemp.Columns.Add("Tip", GetType(String))
            datatabletemp.Columns.Add("Duzina", GetType(String))

            Dim T1 As Integer
            T1 = 1

            '1. Tabele

            For Each tabela In dsDatasetT.Tables
                Dim Ime As Object
                Ime = tabela.TableName
                datatabletemp.Rows.Add(T1, 1, Ime, "", "", "")
                T1 = T1 + 1
            Next
            '2. Polja

            For Each tabela In dsDatasetT.Tables
                Dim IMeTabele As Object

                IMeTabele = tabela.TableName

                For Each datacolumntemp In tabela.Columns
                    Dim MEtaimepolja As Object
                    Dim TTip As Object
                    Dim duzina As String
                    MEtaimepolja = datacolumntemp.ColumnName
                    TTip = datacolumntemp.DataType
                    duzina = ""
                    ' Only string columns get a length, read from the server. Every other type
                    ' keeps an empty Duzina.
                    If TTip.fullname = "System.String" Then
                        Dim RetObject As Object
                        RetObject = DuzinaPolja(cursor_, TIMeBaze, IMeTabele, MEtaimepolja)
                        duzina = RetObject.ToString
                    End If


                    datatabletemp.Rows.Add(T1, 2, IMeTabele, MEtaimepolja, TTip, duzina)
                    T1 = T1 + 1
                Next
            Next

            Dim Ime_ As String
            Ime_ = TIMeBaze + "_sbz.XML"
            datatabletemp.WriteXml(IO.Path.Combine(TLokacija, Ime_))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a database's size in MB, read from sys.master_files, where size counts 8 KB pages.
    ''' For example, 1280 pages × 8 = 10240 KB, and 10240 / 1024 = 10 MB. On an error a message box
    ''' appears and the result stays Nothing.
    ''' </summary>
    Public Function VelicinaBazeS(ByVal TImeBaze)

        Try
            Dim LoginID As String = "sa"
            Dim NazivBaze = TImeBaze
            ' No database is named, so the login's default database is used. The query names the
            ' target through @NazivBaze.
            Dim KonStr = "Server=" + DeKriptiraj(":6157=5=7<<@") + "; DataBase=" + ";User Id=" + LoginID + ";" + "Password=" + DeKriptiraj("nLnw}t_O,s<") + ";"

            Dim sql As String

            sql = "SELECT (size*8)/1024 SizeMB"
            sql = sql & " FROM sys.master_files"
            sql = sql & " WHERE DB_NAME(database_id) = @NazivBaze"


            Dim sqlConnection2 As New SqlConnection(KonStr)


            Dim cmd As New SqlCommand
            Dim returnValue

            cmd.CommandText = sql

            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@NazivBaze", If(NazivBaze, ""))
            cmd.Connection = sqlConnection2

            sqlConnection2.Open()

            ' ExecuteScalar returns only the first row's value, and sys.master_files holds one row
            ' per database file.
            returnValue = cmd.ExecuteScalar
            sqlConnection2.Close()
            VelicinaBazeS = returnValue
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the database_size figure from sp_spaceused as a number. On an error a message box
    ''' appears and the result is left unset.
    ''' </summary>
    Function VelicinaBaze(ByVal TImeBaze As String)
        Try
            Dim LoginID As String = "sa"
            Dim NazivBaze = TImeBaze
            Dim sqlConnection1 As SqlConnection
            Dim cmd As SqlCommand
            Dim reader As SqlDataReader

            Dim targs As String

            Dim KonStr = "Server=" + DeKriptiraj(":6157=5=7<<@") + "; DataBase=" + NazivBaze + ";User Id=" + LoginID + ";" + "Password=" + DeKriptiraj("nLnw}t_O,s<") + ";"

            sqlConnection1 = New SqlConnection(KonStr)
            sqlConnection1.Open()
            cmd = New SqlCommand
            cmd.Connection = sqlConnection1
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "sp_spaceused"
            reader = cmd.ExecuteReader()
            reader.Read()
            ' Column 1 of sp_spaceused's first result set is database_size, text such as "12.50
            ' MB".
            targs = reader.GetString(1)
            reader.Close()
            sqlConnection1.Close()
            ' Dropping the last two characters removes "MB" and leaves "12.50 ". Val reads up to
            ' the space and gives 12.5.
            targs = Left(targs, Len(targs) - 2)
            Dim Rezult As Double = Val(targs)
            VelicinaBaze = Rezult
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Function
End Module
