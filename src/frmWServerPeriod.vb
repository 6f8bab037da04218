Imports System.Data.SqlClient

''' <summary>
''' Form that loads customer rows from a remote SQL Server "Cloud" database and shows licence
''' details for one prefix. On load, UcitajDS fills dsKorisnici through DataAccess and builds a
''' DataView with a CurrencyManager over the Korisnici table. NadjiPrefiks then searches that view
''' for SQLPrefiks, moves the currency manager to the matching row, and copies its fields into
''' shared variables and labels. NadjiPrefiks uses KorisniciDV and KorisniciCM, which only UcitajDS
''' sets, so UcitajDS must run first.
''' </summary>
Public Class frmWServerPeriod
    Dim tPost = 0
    Dim DUGME = False
    Dim ImeServera = ""
    Dim IMEMDB = "Cloud"
    ''' <summary>
    ''' Only slot 1 of each array is used: the query and its table name are passed as a pair to
    ''' XMLDataSetLok with a count of 1.
    ''' </summary>
    Dim StrSQLP(5) As String ' string SQL uputa
    Dim ImenaTablica(5) As String ' niz s imenima tablica
    Dim KorisniciCM As CurrencyManager
    Dim KorisniciDV As DataView

    ''' <summary>
    ''' DataAccess koji dohvaća podatke iz baze podataka
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    Dim vrm = 0
    Dim tconstr2
    Dim tSMTPServer = ""
    Dim tAccountName = ""
    Dim tPassword = ""
    Dim tFromMail = ""
    Dim frmStatusMessage2
    ''' <summary>
    ''' Set to True only after a complete load, so a failed load can be retried on the next call.
    ''' </summary>
    Dim DSucitan = False
    Dim SSQLPostavaDodana = False

    Private Sub frmWServerPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Demo stays the default until NadjiPrefiks overwrites SQLdemo from the Demo column of
            ' a found row.
            SQLdemo = 1
            lblBrojDana.Text = ""
            lblEmail.Text = ""
            lblDemoPrefiks.Text = ""
            lblLicenca.Text = ""
            lblDatumPrvePrijave.Text = ""
            lblDatumIsteka.Text = ""
            lblDatumZadnjeUplate.Text = ""
            UcitajDS()
            If NadjiPrefiks(SQLPrefiks) = False Then
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub UcitajDS()
        Try
            ' Stops the same rows from being merged into dsKorisnici a second time.
            If DSucitan = True Then Exit Sub
            frmStatusMessage2 = New frmStatus
            frmStatusMessage2.Show("Tražim SQL Server ..." + vbCr + prc("Pričekajte... "))

            Dim tIme_servera As Object = DeKriptiraj(":6157=5=7<<@")
            Dim tPassw As Object = DeKriptiraj("nLnw}t_O,s<")
            ' The server name and password come from the two DeKriptiraj calls; the catalog is
            ' fixed to Cloud and dbmssocn selects the TCP/IP network library.
            tconstr2 = "Data Source=" + tIme_servera + "; Initial Catalog=Cloud; User ID=sa; Password=" + tPassw + "; Network Library=dbmssocn;"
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
            ' The currency manager comes from the form's BindingContext for this exact view, so
            ' its positions follow the view's sort order.
            KorisniciCM = CType(Me.BindingContext.Item(KorisniciDV), CurrencyManager)
            frmStatusMessage2.close()
            DSucitan = True
        Catch ex As Exception
            frmStatusMessage2.close()
            Dim tporuka As Object = "Ne mogu pronaći Nordaza.NET WEB SQL Server." & vbCr & vbCr
            tporuka += "Provjerite vezu s internetom."
            MessageBox.Show(tporuka)
            ' The error is shown and recorded in shared flags rather than rethrown, so Load
            ' carries on to NadjiPrefiks.
            tPost = 0
            lokalniSQL = 1
            demoSQL = "1"
        End Try
    End Sub

    Public Function NadjiPrefiks(ByVal tprefiks) As Object
        Try
            Dim tnadjen As Boolean = False
            Dim SQLrezultat
            ' DataView.Find searches the sort key, so the sort switches from Idb to Prefiks. The
            ' filter is cleared so that the index Find returns matches a CurrencyManager position
            ' over the same rows. For example, if Find returns 3, Position becomes 3 and Current
            ' is the fourth row in Prefiks order.
            KorisniciDV.Sort = "Prefiks"
            KorisniciDV.RowFilter = ""
            SQLrezultat = -1
            SQLrezultat = KorisniciDV.Find(tprefiks)
            If SQLrezultat > -1 Then
                Dim tcode As Object = ""
                Dim tDatumZadnjeUplate As Object = ""
                Dim tdatumIsteka
                Dim tDatumPrijave
                Dim DatumizDB As DataRow
                Dim drv As DataRowView
                Dim drr
                KorisniciCM.Position = SQLrezultat
                drv = KorisniciCM.Current
                DatumizDB = drv.Row
                tcode = DatumizDB("Code")
                tDatumZadnjeUplate = DateValue(DatumizDB("DatumZadnjeUplate")).ToShortDateString
                SQLPrefiks = DatumizDB("Prefiks")
                RPrefiks = DatumizDB("RPrefiks")
                ' RPrefiks can be DBNull, so it is replaced with an empty string before it is
                ' joined into the label text.
                If IsDBNull(RPrefiks) Then
                    RPrefiks = ""
                End If
                SQLEmail = DatumizDB("Email")
                SQLdemo = DatumizDB("Demo")
                tDatumPrijave = DateValue(tDatumZadnjeUplate)
                tdatumIsteka = DateValue(DatumizDB("DatumIsteka")).ToShortDateString
                ' Counts whole days from now to the expiry date, and an expired licence is clamped
                ' to zero. For example, an expiry five days ago gives -5, which is shown as "0
                ' dana".
                drr = DateDiff("d", Now, tdatumIsteka)
                If drr < 0 Then
                    drr = 0
                End If
                lblBrojDana.Text = drr.ToString & " dana"
                lblEmail.Text = SQLEmail
                lblDemoPrefiks.Text = SQLPrefiks + "  " + RPrefiks
                ' Only Demo values 1 and 2 set the licence label; any other value leaves the empty
                ' text set in Load.
                If SQLdemo = 1 Then
                    lblLicenca.Text = "DEMO licenca"
                End If
                If SQLdemo = 2 Then
                    lblLicenca.Text = "Radna licenca - registrirani Cloud korisnik"
                End If
                lblDatumPrvePrijave.Text = DateValue(DatumizDB("DatumPrijave")).ToShortDateString
                lblDatumIsteka.Text = tdatumIsteka
                lblDatumZadnjeUplate.Text = DateValue(DatumizDB("DatumZadnjeUplate")).ToShortDateString
                tnadjen = True
            Else
                Dim tporuka
                tporuka = "Prefiks " + tprefiks + " nije pronađen u našoj bazi."
                MsgBox(tporuka)
                tnadjen = False
            End If
            ' Returns True when the prefix is found and False when it is not. The catch block sets
            ' no value, so after an exception the function returns Nothing.
            NadjiPrefiks = tnadjen
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MsgBox("Neuspješna potvrda prefiksa." & vbCr & "Provjerite da li ste ispravno upisali ime servera" & vbCr & "korisničko ime i lozinku.")
        End Try
    End Function

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub
End Class
