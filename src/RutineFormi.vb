Imports System.Data.SqlClient
Imports System.Net

Partial Class frmArtikl
    ''' <summary>
    ''' The excise rate is the sum of the boxes that hold a rate (their lblP shown); the other
    ''' boxes hold amounts (ONEN) and are left out.
    ''' </summary>
    Private Sub izrStopuTrosarine()
        Dim Stopa As Double = 0
        If lblP1.Visible Then Stopa += Val(TextBox1.Text)
        If lblP2.Visible Then Stopa += Val(TextBox2.Text)
        If lblP3.Visible Then Stopa += Val(TextBox3.Text)
        If lblP4.Visible Then Stopa += Val(TextBox4.Text)
        If lblP5.Visible Then Stopa += Val(TextBox5.Text)
        txtStopaTrosarine.Text = Trim(Str(Stopa))
    End Sub
End Class

Partial Class frmWebServisInit
    ''' <summary>Loads the Cloud subscribers (Korisnici) once, as frmWServerPeriod does.</summary>
    Public Sub UcitajDS()
        Try
            If DSucitan = True Then Exit Sub
            frmStatusMessage2 = New frmStatus
            frmStatusMessage2.Show("Tražim SQL Server ..." + vbCr + prc("Pričekajte... "))
            tconstr2 = "Data Source=" + DeKriptiraj(":6157=5=7<<@") + "; Initial Catalog=Cloud; User ID=sa; Password=" + DeKriptiraj("nLnw}t_O,s<") + "; Network Library=dbmssocn;"
            DAcc = New DataAccessLayer.DataAccess
            StrSQLP(1) = "SELECT * FROM Korisnici where SrbHrv>-3"
            ImenaTablica(1) = "Korisnici"
            dsKorisnici.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, tconstr2))
            KorisniciDV = New DataView
            With KorisniciDV
                .Table = dsKorisnici.Tables("Korisnici")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Idb"
            End With
            KorisniciCM = CType(Me.BindingContext.Item(KorisniciDV), CurrencyManager)
            frmStatusMessage2.close()
            DSucitan = True
        Catch ex As Exception
            frmStatusMessage2.close()
            MessageBox.Show("Ne mogu pronaći Nordaza.NET WEB SQL Server." & vbCr & vbCr & "Provjerite vezu s internetom.")
            tPost = 0
            lokalniSQL = 1
            demoSQL = "1"
        End Try
    End Sub

    ''' <summary>
    ''' Calls HelloWorld on the web service the chosen mode will use (for the web-service mode
    ''' with the address and credentials typed in). The direct mode needs no service.
    ''' </summary>
    Private Function TestirajWebServis() As Boolean
        If rbtPrekoWebServisa.Checked Then
            IP_webservisa = txtIP_webservisa.Text
            CrdntKorisnIme = txtCrdntKorisnIme.Text
            CrdntLozinka = txtCrdntLozinka.Text
        ElseIf Not rbtInternetSQL.Checked Then
            Return True
        End If
        Try
            Dim wsT As New RensaVia.FenmeFen
            wsT.PreAuthenticate = True
            wsT.Credentials = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            wsT.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            wsT.HelloWorld()
            Return True
        Catch ex As Exception
            MsgBox("Neuspješan test web servisa." & vbCr & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>The Cloud server's clock, so the expiry check does not trust the local one.</summary>
    Private Sub DajVrijeme()
        Using cn As New SqlConnection(tconstr2), cmd As New SqlCommand("SELECT GETDATE()", cn)
            cn.Open()
            tnow = cmd.ExecuteScalar()
        End Using
    End Sub

    ''' <summary>MB taken on the Cloud server by the subscriber's databases (prefix a + prefix + _).</summary>
    Private Function UkVelicina() As Long
        Dim Prefiks As String = ZDekl.RPrefiks
        If Prefiks = "" Then Prefiks = ZDekl.SQLPrefiks
        Using cn As New SqlConnection(tconstr2), cmd As New SqlCommand("SELECT ISNULL(SUM(CAST(size AS bigint)), 0) * 8 / 1024 FROM sys.master_files WHERE DB_NAME(database_id) LIKE @Prefiks", cn)
            cmd.Parameters.AddWithValue("@Prefiks", "a" + Prefiks + "[_]%")
            cn.Open()
            Return CLng(cmd.ExecuteScalar())
        End Using
    End Function
End Class

Partial Class frmRobListN
    ''' <summary>Default tariff numbers: 1 and 2 without VAT, 3 with 25 %, 4 with 10 %.</summary>
    Private Sub DodajTarifneBrojeve()
        Dim Stope() As Integer = {0, 0, 25, 10}
        For i As Integer = 1 To 4
            Dim NoviRed As DataRow = dsRobList.Tables("ListTbr").NewRow
            NoviRed("Red_br") = i
            NoviRed("Tbr") = i
            NoviRed("StopaPDV") = Stope(i - 1)
            NoviRed("StopaPPotr") = 0
            dsRobList.Tables("ListTbr").Rows.Add(NoviRed)
        Next
    End Sub

    ''' <summary>The report needs one Dummy row; it is made (or reused) with every field blank.</summary>
    Private Sub spremiDummy()
        Dim DummyDV As New DataView(dsRobList.Tables("Dummy"))
        Dim DummyRow As DataRow
        If DummyDV.Count = 0 Then DummyRow = dsRobList.Tables("Dummy").NewRow Else DummyRow = DummyDV(0).Row
        For i As Integer = 1 To 45
            DummyRow("Text" & i) = ""
        Next
        DummyRow("Memo") = ""
        For i As Integer = 1 To 20
            DummyRow("Broj" & i) = 0
        Next
        If DummyDV.Count = 0 Then dsRobList.Tables("Dummy").Rows.Add(DummyRow)
        DummyRow.EndEdit()
    End Sub
End Class

Partial Class frmRestauriram
    ''' <summary>
    ''' Restores the chosen archive (TipRestauriranja 2) or every database of the daily archive
    ''' folder (1), from the SQL backup (name.kompres) or from name_ds.XML with its schema
    ''' name_sbz.XML. The archive file name is the database name.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Staza As String = CStr(ZDekl.ArhiveStaza)
        Dim Nastavak As String = If(rbtSQL.Checked, ".kompres", "_ds.XML")
        Dim StariConnStr = ZDekl.TConnStr
        Dim status As New frmStatus
        Try
            Dim Baze As New List(Of String)
            If ZDekl.TipRestauriranja = 1 Then
                For Each f As String In IO.Directory.GetFiles(Staza, "*" + Nastavak)
                    f = IO.Path.GetFileName(f)
                    Baze.Add(f.Substring(0, f.Length - Nastavak.Length))
                Next
            Else
                Baze.Add(CStr(ZDekl.ArhiveFajl))
            End If
            DAcc = New DataAccessLayer.DataAccess
            For Each ImeBaze As String In Baze
                lblFajl.Text = ImeBaze
                status.Show(prc("Restauriram ...") + Chr(13) + ImeBaze)
                If rbtSQL.Checked Then
                    UnCompressFile(IO.Path.Combine(Staza, ImeBaze + Nastavak))
                    Restauriraj(IO.Path.Combine(Staza, ImeBaze), ImeBaze)
                    IO.File.Delete(IO.Path.Combine(Staza, ImeBaze))
                Else
                    RestaurirajXML(Staza, ImeBaze)
                End If
            Next
            ZDekl.PONISTI = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ZDekl.TConnStr = StariConnStr
            status.Close()
        End Try
        Me.Close()
    End Sub

    ''' <summary>Drops the database, builds its tables from the schema file and loads the rows.</summary>
    Private Sub RestaurirajXML(ByVal Staza As String, ByVal ImeBaze As String)
        imeXMLFajla_ds = IO.Path.Combine(Staza, ImeBaze + "_ds.XML")
        imeXMLFajla_sbz = IO.Path.Combine(Staza, ImeBaze + "_sbz.XML")
        BrisiBazu(ImeBaze)
        If GlobalGRESKA = True Then Throw New Exception(prc("Nije uspjelo brisanje baze podataka") + " " + ImeBaze)
        FormirajNovuBazu(ImeBaze)
        Dim Shema As New DataSet
        Shema.ReadXml(imeXMLFajla_sbz)
        For Each r As DataRow In Shema.Tables(0).Rows
            If r("Vrsta") = "1" Then DodajNovuTablu(ImeBaze, r("ImeTable"))
            If r("Vrsta") = "2" AndAlso r("ImePolja") <> "Counter" Then
                Dim Tip As String = "NVarChar(100)"
                Select Case r("Tip")
                    Case "System.Boolean" : Tip = "BIT"
                    Case "System.DateTime" : Tip = "smalldatetime"
                    Case "System.Decimal", "System.Double" : Tip = "double precision"
                    Case "System.Int16", "System.Int32" : Tip = "INT"
                    Case "System.Int64" : Tip = "BIGINT"
                    Case "System.String" : Tip = "NVarChar(" + r("Duzina") + ")"
                End Select
                DodajPolje(ImeBaze, r("ImeTable"), r("ImePolja"), Tip)
            End If
        Next
        ImeBazeG = ImeBaze
        UcitajTabliceIzBaze()
        dsDataset.Tables.Clear()
        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim wsX As New RensaVia.FenmeFen
            wsX.PreAuthenticate = True
            wsX.Credentials = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            wsX.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(wsX.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeG, ZDekl.TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeG, ZDekl.TConnStr))
        End If
        dsDataset.ReadXml(imeXMLFajla_ds)
        SpremiDataSet()
    End Sub
End Class

Partial Class frmVratiStanje
    ''' <summary>
    ''' Deletes, newest first, every document dated after the chosen day, each one as
    ''' btnVratiZaKorak deletes the last document.
    ''' </summary>
    Private Sub btnVratiNaDatum_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fDatum As New frmDatum
        fDatum.ShowDialog()
        fDatum.Dispose()
        If PONISTI = True Then Exit Sub
        Dim NaDatum As Date = PocDatum.Date
        If MessageBox.Show("Obrisat će se svi dokumenti nakon " + NaDatum.ToShortDateString + "." + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        Do While TrgKnjDV.Count > 0
            Dim TekTKRedak As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
            If IsDBNull(TekTKRedak("Datum")) OrElse CDate(TekTKRedak("Datum")).Date <= NaDatum Then Exit Do
            TEKTIP = TekTKRedak("Tip")
            Dim TekIDB = TekTKRedak("Idb")
            Dim P_FILTER = TrgKnjDV.RowFilter
            BrisiRed(TEKTIP, TekIDB)
            TrgKnjDV.RowFilter = P_FILTER
            Dim red = Funkcije._findRowJedanPoJedan0(TekIDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            If red = -1 Then Exit Do
            TrgKnjCM.Position = red
            CType(TrgKnjCM.Current, DataRowView).Delete()
        Loop
        SpremiDataSet()
    End Sub
End Class

Partial Class frmObracunavanje
    Dim UkPDV = 0, UkPVBPDV = 0, UkUlIznNV = 0, UkUlIznPV = 0, UkUlPDV = 0
End Class

Partial Class frmTrebovanjeVise
    ''' <summary>Document type of a requisition (Tip in TrgKnj and DokStavke).</summary>
    Const C_trebovanje As Integer = 23
End Class

Partial Class frmPovratnicaProd
    ''' <summary>Set while all lines are being deleted.</summary>
    Dim leavedatum As Boolean
End Class
