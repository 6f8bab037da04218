Imports DataAccessLayer
Imports System.Data.SqlClient
Imports System.Net
Imports System.Data
Imports C1.Win.C1TrueDBGrid
Imports System.Timers

Public Class frmListaFirmi

    ''' <summary>
    ''' View over the Firme table, sorted by Rbr; the next-number logic in btnNova and every
    ''' FirmeDV.Find call depend on that sort key.
    ''' </summary>
    Dim FirmeDV As DataView
    ''' <summary>
    ''' Currency manager for FirmeDV in this form's binding context; its Current row is the one that
    ''' open, delete and pick act on.
    ''' </summary>
    Dim FirmeCM As CurrencyManager
    Public glForm As frmGlavna
    ''' <summary>
    ''' Only index 1 is filled (query and table name); the arrays are passed whole to XMLDataSet and
    ''' XMLDataSetLok together with a table count of 1.
    ''' </summary>
    Dim StrSQLP(1), ImenaTablica(1) As String
    ''' <summary>
    ''' TConnStr2 is built once in Load and reused when saving and when refreshing the Firme table.
    ''' </summary>
    Dim TConn2, TConnStr2 As Object
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    ''' <summary>
    ''' Characters typed into the grid build up here for the type-ahead search; Timer2 clears it
    ''' after two seconds without typing.
    ''' </summary>
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' Created in Load; SpremiDataSet and BrisiUFinGlkPodDat use it on the local path, so Load must
    ''' have run before they are called.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    Public Sub New()
        MyBase.New()

        'Ovaj poziv je potreban dizajneru obrazaca.
        InitializeComponent()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        'Dodajte sve kodove za inicijalizaciju nakon poziva InitializeComponent
    End Sub

    ''' <summary>
    ''' Pending edits are saved first; if changes are still pending afterwards (SpremiDataSet
    ''' reports errors but does not rethrow them), OdustaniOdZatvaranja decides whether closing is
    ''' cancelled.
    ''' </summary>
    Private Sub frmListaFirmi_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        SpremiDataSet()
        If dsFirme.HasChanges AndAlso OdustaniOdZatvaranja() Then e.Cancel = True

    End Sub
    ''' <summary>
    ''' Loads the company list and sets up binding, permissions and the selection panel; any
    ''' exception is shown in a message box rather than stopping the form.
    ''' </summary>
    Private Sub ListaFirmi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TFirmeTbl As DataTable
        Dim TUpozorenje As frmStatus
        Dim PrefiksBazeKnjigZ As Object
        Dim TSpojen As Boolean
        Dim NetCrd As NetworkCredential
        Try
            Timer2.Interval = 2000
            TUpozorenje = New frmStatus
            TSpojen = False
            ' The connecting notice appears only on the first connection; TSpojen records that
            ' this call opened it, so only this call closes it.
            If SQLSPOJEN = False Then
                TUpozorenje.Show("Spajam se na SQL Server")
                TSpojen = True
            End If

            Timer2.Interval = 2000

            DAcc = New DataAccess

            PrefiksBazeKnjigZ = PrefiksBaza + "KnjigZ"


            ' One particular user name reads the EXT_ variant of the database; every other user
            ' reads the plain KnjigZ database, so the assignment just above is always replaced
            ' here.
            If TImeKrsnk <> "Jalnedor" Then
                PrefiksBazeKnjigZ = PrefiksBaza + "KnjigZ"
            Else
                PrefiksBazeKnjigZ = PrefiksBaza + "EXT_KnjigZ"
            End If


            ' Authent 1 means Windows integrated security; any other value puts the SQL login and
            ' password into the connection string.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + PrefiksBazeKnjigZ + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + PrefiksBazeKnjigZ + ";User Id=" + LoginID + ";" + _
                        "Password=" + Password + ";"
            End If
            '
            StrSQLP(1) = "SELECT * FROM Firme"

            ImenaTablica(1) = "Firme"

            ' Both paths return a DataSet built from the same query, table names and connection
            ' string, and it is merged into dsFirme, which the designer supplies.
            If PREKO_WEB_SERVISA = True Then
                NetCrd = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = NetCrd
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsFirme.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, PrefiksBazeKnjigZ, TConnStr2))
            Else
                dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, PrefiksBazeKnjigZ, TConnStr2))
            End If
            '
            TFirmeTbl = dsFirme.Tables("Firme")

            ' The view is sorted by Rbr so the last row has the highest number and Find can locate
            ' a company by its Rbr.
            FirmeDV = New DataView
            With FirmeDV
                .Table = dsFirme.Tables("Firme")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rbr"
            End With
            C1TrueDBGrid2.SetDataBinding(FirmeDV, "", True)

            ' This is the same manager that findrow reaches through the grid's DataSource with an
            ' empty member, so the grid selection and FirmeCM.Current stay together.
            FirmeCM = CType(Me.BindingContext(FirmeDV), CurrencyManager)

            ' Closes the notice only if this call opened it and the connection flag was still
            ' unset.
            If TSpojen = True Then
                If SQLSPOJEN = False Then
                    TUpozorenje.Close()
                End If
            End If
            SQLSPOJEN = True

            ' Selects the row whose Naziv exactly matches ime_firme.
            findrow(ime_firme)

            ' Permission level 3 can only browse and open; creating and deleting are disabled.
            If STATDOZV = 3 Then
                btnNova.Enabled = False
                btnBrisi.Enabled = False
            End If

            ' On the server variant, the number of companies allowed comes from WMaxBrFirmi.
            If WSERVER = 1 Then
                TBrojFirmiKrsnk = WMaxBrFirmi
            End If
            '
            PONISTI = False
            Panel1.Left = 12

            ' The panel appears only when the form is opened to pick a company (IZBFIRM).
            If IZBFIRM = False Then
                Panel1.Visible = False
            Else
                Panel1.Visible = True
            End If
            '
            Prevedi(Me, 0, JEZIK)

            SrediDugmadImages(Me)

        Catch ex As Exception
            If TSpojen = True AndAlso TUpozorenje IsNot Nothing Then
                TUpozorenje.Close()
            End If
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Me.Close()


    End Sub

    ''' <summary>
    ''' Copies the Rbr of the current row into the shared RbFirme without opening anything.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrRowFirme As DataRowView
        Dim rd As Integer


        CurrRowFirme = CType(FirmeCM.Current, DataRowView)
        RbFirme = CurrRowFirme("Rbr")


    End Sub

    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Double-clicking opens the company only when opening is allowed.
    ''' </summary>
    Private Sub C1TrueDBGrid2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.DoubleClick

        If btnOtvori.Enabled = True Then
            btnOtvori_Click(sender, e)
        End If

    End Sub

    Private Sub C1TrueDBGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.Click

    End Sub

    ''' <summary>
    ''' Type-ahead: each key is added to _searchString, and the search moves to the next row whose
    ''' second column starts with it, ignoring case. Example: rows Alfa, Beta, Bravo with row 0
    ''' selected; typing B starts at row 1 and stops on Beta; typing r within two seconds makes
    ''' "Br", the search starts at row 2 and stops on Bravo.
    ''' </summary>
    Private Sub C1TrueDBGrid2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid2.KeyPress
        Dim Rijeci As Integer
        Dim i As Integer
        Dim startRow As Integer
        Dim TrenRij As String

        If e.KeyChar = Chr(Keys.Enter) Then
            btnOtvori_Click(sender, e)
        End If

        ' Marking every key as handled stops the grid from treating typed characters as cell
        ' edits; Enter has already opened the company and is not added to the search text.
        e.Handled = True
        If e.KeyChar = Chr(Keys.Enter) Then Exit Sub
        _searchString += e.KeyChar


        Rijeci = C1TrueDBGrid2.Splits(0).Rows.Count
        ' With no rows the search has nothing to scan, but the timer is still started so the typed
        ' text is cleared.
        If Rijeci = 0 Then
            Timer2.Enabled = True
            Exit Sub
        End If
        startRow = C1TrueDBGrid2.Row
        ' The search starts after the current row and wraps around; the current row itself is
        ' never tested, and when nothing matches the loop ends back on the start row, so the
        ' selection does not move.
        i = (startRow + 1) Mod Rijeci
        While (i <> startRow)

            TrenRij = C1TrueDBGrid2.Item(i, 1).ToString()

            ' Values shorter than the search text are skipped so Substring cannot run past their
            ' end.
            If (_searchString.Length <= TrenRij.Length) Then
                If (TrenRij.Substring(0, _searchString.Length).ToUpper() = _searchString.ToUpper()) Then
                    Exit While
                End If
            End If
            i = (i + 1) Mod Rijeci
        End While
        C1TrueDBGrid2.Row = i

        ' Turning the timer off and on again restarts the two-second window on every key press.
        Timer2.Enabled = False
        Timer2.Enabled = True

    End Sub

    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed

        ' Clears the search text once typing pauses and stops the timer until the next key press.
        _searchString = String.Empty
        Timer2.Enabled = False

    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim PPrijenos As Object
        ' Searches the Naziv column for a fixed word through _findRowJedanPoJedan0 and shows what
        ' it returns.
        PPrijenos = _findRowJedanPoJedan0("Četiri", "Naziv", FirmeCM, FirmeDV)
        MsgBox(PPrijenos)

    End Sub

    ''' <summary>
    ''' Positions the grid on the first row whose Naziv equals the given text exactly, using the
    ''' IBindingList.Find that the DataView implements.
    ''' </summary>
    Private Sub findrow(ByVal rijec As String)

        Dim PropDesc As System.ComponentModel.PropertyDescriptor
        Dim Lista As System.ComponentModel.IBindingList
        Dim ndx As Integer

        Dim cm As CurrencyManager = CType(Me.BindingContext(C1TrueDBGrid2.DataSource, C1TrueDBGrid2.DataMember), CurrencyManager)

        PropDesc = cm.GetItemProperties()("Naziv")
        Lista = CType(cm.List, System.ComponentModel.IBindingList)
        ndx = Lista.Find(PropDesc, rijec)
        cm.Position = ndx

    End Sub

    ''' <summary>
    ''' Opens the selected company: RbFirme is set from the current row, the licence limit is
    ''' checked, this list is closed, and frmTFirma is shown modally.
    ''' </summary>
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Dim CurrRowFirme As DataRowView
        Dim TFirme As frmTFirma
        Dim TkF As Object

        Try
            TkF = C1TrueDBGrid2.BindingContext(FirmeDV).Position
            Cursor.Current = Cursors.WaitCursor

            CurrRowFirme = CType(FirmeCM.Current, DataRowView)
            RbFirme = CurrRowFirme("Rbr")


            ' In module 10 (unless DEMO), the limit applies to the company's position in the
            ' Rbr-sorted list, not to its Rbr. With a limit of 3, the fourth row is refused even
            ' if its Rbr is 4 or higher.
            If TMODUL = 10 Then
                If DEMO = False Then
                    If RedniBrojFirme(RbFirme) > TBrojFirmiKrsnk Then
                        MsgBox(Prc("Korisnik") + " " + TImeKrsnk + " " + Prc("ima maksimalan broj dozvoljenih firmi:") + " " + TBrojFirmiKrsnk.ToString())
                        Exit Sub
                    End If
                End If
            End If
            ' The list closes before frmTFirma opens, which also triggers the save in FormClosing.
            Me.Close()
            '
            NOVAFIRMA = False
            TFirme = New frmTFirma
            TFirme.StartPosition = FormStartPosition.CenterScreen
            TFirme.glvnForm = glForm
            TFirme.ShowDialog()
            TFirme.Dispose()
            '
            If TMODUL = 5 Or TMODUL = 4 Or TMODUL = 11 Or TMODUL = 6 Or TMODUL = 9 Then
                OdrediGTekKol(Dekl.SklBroj)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected company after checks: it must not be the company currently in use and
    ''' must not have Rbr 1. The databases to remove are named in shared globals for frmBrisiFirmu,
    ''' and the row is removed from dsFirme only if that dialog sets OBRISANACITAVAFIRMA.
    ''' </summary>
    Private Sub btnBriši_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Dim CurrRowFirme, DRV As DataRowView
        Dim TUpozorenje, TUp As Object
        Dim TUp2 As Object
        Dim BrisiFirmu As frmBrisiFirmu
        Dim CurrRowFirmeTR As DataRowView
        Try
            ' Counts the rows through the dataset-and-member binding, a different manager from
            ' FirmeCM; the row that is acted on still comes from FirmeCM.
            If Me.BindingContext(dsFirme, "Firme").Count > 0 Then
                Cursor.Current = Cursors.WaitCursor

                CurrRowFirme = CType(FirmeCM.Current, DataRowView)

                BrisiRBFirmme = CurrRowFirme("Rbr")
                BrisiImeFirme = CurrRowFirme("Naziv")
                '
                If TImeKrsnk <> "Jalnedor" Then
                    BrisiIMELISTMDB = PrefiksBaza + "ListeZ" + BrisiRBFirmme.ToString()
                    BrisiIMEUIMDB = PrefiksBaza + "UraIraZ" + BrisiRBFirmme.ToString() + "_" + GODINA.ToString()
                Else
                    BrisiIMELISTMDB = PrefiksBaza + "EXT_ListeZ" + BrisiRBFirmme.ToString()
                    BrisiIMEUIMDB = PrefiksBaza + "EXT_UraIraZ" + BrisiRBFirmme.ToString() + "_" + GODINA.ToString()
                End If

                TUpozorenje = ("Ne možete obrisati firmu na kojoj trenutno radite." & Chr(13) & _
                               Chr(13) & "Otvorite drugu firmu, npr. firmu 'Probna firma'" & Chr(13) & _
                              "pa onda pokušajte da brišete baze podataka za firmu ") + BrisiImeFirme

                If BrisiRBFirmme = RbFirme Then
                    MsgBox(TUpozorenje)
                    C1TrueDBGrid2.Focus()

                    Exit Sub
                End If

                TUp2 = "Ne možete obrisati firmu s rednim brojem 1." & Chr(13) & Chr(13) & _
                    "Prvi red je rezervisan za firmu 'Probna firma'"

                If BrisiRBFirmme = 1 Then
                    MsgBox(TUp2)
                    C1TrueDBGrid2.Focus()
                    Exit Sub
                End If
                '
                BrisiFirmu = New frmBrisiFirmu
                BrisiFirmu.ShowDialog()
                BrisiFirmu.Dispose()

                '
                If OBRISANACITAVAFIRMA = True Then
                    CurrRowFirmeTR = CType(FirmeCM.Current, DataRowView)
                    CurrRowFirmeTR.Delete()
                    C1TrueDBGrid2.Focus()
                End If
                Exit Sub
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a company. A blank row with the next Rbr is added and saved at once, then frmTFirma
    ''' edits it. If the user cancels (PONISTI), the table is refreshed, the blank row is deleted
    ''' and the previous RbFirme is restored.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Dim CurrRowFirme As DataRowView

        Dim TRow As DataRow
        Dim idNmbr As Object
        Dim TFirme As frmTFirma
        Dim BrRbFirme, BrojRed, TInd2 As Object
        Dim PrefiksBazeKnjigZ, TRbFirme, TInd3, TInd4 As Object
        Dim TekstUpoz As Object
        Try

            If WSERVER = 1 Then
                ' On the cloud server variant, creating is refused when two units of space or
                ' fewer remain.
                If SlobodnoProstora <= 2 Then
                    TekstUpoz = "Potrošili ste svoj prostor rezerviran na Cloud servisu. "

                    TekstUpoz = TekstUpoz + Chr(13) + Chr(13) + "Da biste oslobodili prostor, možete obrisati neku"
                    TekstUpoz = TekstUpoz + Chr(13) + "od firmi (modula, godina) koji Vam nisu više potrebni,"
                    TekstUpoz = TekstUpoz + Chr(13) + "ili zatražite od proizvođača da Vam dodijeli još prostora."
                    MsgBox(TekstUpoz)
                    Exit Sub
                End If
            End If

            TRbFirme = RbFirme
            '

            NOVAFIRMA = True
            Cursor.Current = Cursors.WaitCursor
            '
            If FirmeDV.Count > 0 Then
                CurrRowFirme = FirmeDV.Item(FirmeDV.Count - 1)
                BrojRed = FirmeDV.Count

                BrRbFirme = CurrRowFirme("Rbr")
                BrRbFirme = BrRbFirme + 1

            Else

                BrRbFirme = 1
            End If

            '
            If DEMO = False Then
                ' Outside DEMO the number of rows may not reach TBrojFirmiKrsnk, and PROMO builds
                ' are additionally capped at three companies.
                If FirmeDV.Count >= TBrojFirmiKrsnk Then
                    MsgBox("Korisnik " + TImeKrsnk + " ima maksimalan broj dozvoljenih firmi: " + TBrojFirmiKrsnk.ToString())
                    Exit Sub
                End If
            End If
            '
            If PROMO = True Then
                If FirmeDV.Count >= 3 Then
                    MsgBox("PROMO verzija ima maksimalan broj dozvoljenih firmi 3.")
                    Exit Sub
                End If
            End If
            '
            RbFirme = BrRbFirme
            '
            '' ovdje se prvi put dodaje red, za razliku od PoduzPodat.vb
            '
            TRow = dsFirme.Tables("Firme").NewRow()
            TRow("Rbr") = RbFirme
            TRow("Naziv") = ""


            dsFirme.Tables("Firme").Rows.Add(TRow)
            TRow.EndEdit()

            ' The blank row is saved before frmTFirma opens, so that form finds the company under
            ' RbFirme in the database.
            SpremiDataSet()

            TFirme = New frmTFirma

            TFirme.StartPosition = FormStartPosition.CenterScreen
            TFirme.glvnForm = glForm
            TFirme.ShowDialog()
            TFirme.Dispose()
            '
            If PONISTI = False Then

                If TImeKrsnk <> "Jalnedor" Then
                    PrefiksBazeKnjigZ = PrefiksBaza + "KnjigZ"
                Else
                    PrefiksBazeKnjigZ = PrefiksBaza + "EXT_KnjigZ"
                End If


                ' The table is reloaded from the database so the dataset matches what frmTFirma
                ' saved; the new company has the highest Rbr and sorts last.
                RefreshTable(dsFirme, "Firme", TConnStr2, PrefiksBazeKnjigZ, StrSQLP(1))

                FirmeCM.Position = FirmeDV.Count

                Me.Close()
            Else
                '
                'OBRISI PRAZNI RED JER SMO KLIKNULI NA BTNPONISTI
                If TImeKrsnk <> "Jalnedor" Then
                    TInd2 = PrefiksBaza + "KnjigZ"
                Else
                    TInd2 = PrefiksBaza + "EXT_KnjigZ"
                End If
                RefreshTable(dsFirme, "Firme", TConnStr2, TInd2, StrSQLP(1))
                '
                TInd3 = FirmeDV.Find(RbFirme.ToString())
                FirmeCM.Position = TInd3
                '
                CurrRowFirme = FirmeCM.Current
                Dim Rw As DataRow

                Rw = CurrRowFirme.Row
                Rw.Delete()
                '
                RbFirme = TRbFirme

                TInd4 = FirmeDV.Find(RbFirme.ToString())
                FirmeCM.Position = TInd4


            End If
            ' SklBroj falls back to 1 when it is Nothing or DBNull, so OdrediGTekKol always
            ' receives a value.
            If Dekl.SklBroj Is Nothing Then
                Dekl.SklBroj = 1
            End If

            If IsDBNull(Dekl.SklBroj) Then
                Dekl.SklBroj = 1
            End If

            OdrediGTekKol(Dekl.SklBroj)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub

    Private Sub OtvoriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtvoriToolStripMenuItem.Click
        btnOtvori_Click(sender, e)

    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub BrišiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišiToolStripMenuItem.Click
        btnBriši_Click(sender, e)
    End Sub

    Private Sub NovaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NovaToolStripMenuItem.Click

        btnNova_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Removes, from the current company's FinZ database for GODINA, the GlkPodDat rows of type
    ''' TTip whose Idb equals TIDB, and writes the deletions back. It does nothing if that database
    ''' does not exist.
    ''' </summary>
    Public Sub BrisiUFinGlkPodDat(ByVal TIDB As Object, ByVal TTip As Object)
        Dim NewConn2, ConnStr2, TSQLP, TTabela, LCurrency As Object
        Dim CurrViewUfa As CurrencyManager
        Dim i As Object
        Dim BazaFinZR As Object
        Dim TBaza As Object
        Dim ws1 As Proizvodnja.RensaVia.FenmeFen
        Dim TRowGlkPodDat As DataRowView
        Dim NetCrd As NetworkCredential
        Dim TDataView As DataView
        '
        'Izbror stavaka se radi na servisu. 
        '
        BazaFinZR = PrefiksBaza + "FinZ" + RbFirme.ToString() + "_" + GODINA.ToString()
        '
        If BazaPostoji(BazaFinZR) = False Then
            Exit Sub
        End If

        Dim ar(1), brtbl(1) As String

        ' Rows are selected by TIP on the server, with single quotes doubled; the Idb filter is
        ' applied later on the client.
        ar(1) = "SELECT * FROM GlkPodDat WHERE TIP='" + Replace(Convert.ToString(TTip), "'", "''") + "'"
        brtbl(1) = "GlkPodDat"

        If Authent = 1 Then
            ConnStr2 = "Server=" + ImeServera + "; DataBase=" + BazaFinZR + ";Integrated Security=SSPI"
        Else
            ConnStr2 = "Server=" + ImeServera + "; DataBase=" + BazaFinZR + ";User Id=" + LoginID + ";" + _
                     "Password=" + Password + ";"
        End If
        '
        ws1 = New Proizvodnja.RensaVia.FenmeFen
        If PREKO_WEB_SERVISA = True Then
            NetCrd = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws1.PreAuthenticate = True
            ws1.Credentials = NetCrd
            ws1.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsKnjUfaIfaFin.Merge(ws1.XMLDataSet(1, ar, brtbl, BazaFinZR, ConnStr2))
        Else
            dsKnjUfaIfaFin.Merge(DAcc.XMLDataSetLok(1, ar, brtbl, BazaFinZR, ConnStr2))
        End If

        TDataView = New DataView

        With TDataView
            .Table = dsKnjUfaIfaFin.Tables("GlkPodDat")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With

        CurrViewUfa = CType(Me.BindingContext(TDataView), CurrencyManager)

        TDataView.RowFilter = "Idb = " + Str(TIDB)

        ' Each pass deletes whatever row is current. A deleted row leaves the filtered view, so
        ' the next row becomes current, and the count taken before the loop equals the number of
        ' rows to delete.
        For i = 0 To TDataView.Count - 1
            TRowGlkPodDat = CType(CurrViewUfa.Current, DataRowView)
            TRowGlkPodDat.Delete()
        Next

        Me.BindingContext(dsKnjUfaIfaFin.Tables("GlkPodDat")).EndCurrentEdit()

        ' Changes are sent with the same query used for loading, then accepted so the next update
        ' does not send the same deletions again. The rows were merged into dsKnjUfaIfaFin, so
        ' they add to whatever it already held.
        If dsKnjUfaIfaFin.HasChanges Then

            If PREKO_WEB_SERVISA = True Then
                NetCrd = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws1.PreAuthenticate = True
                ws1.Credentials = NetCrd
                ws1.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ws1.UpdateDst(ar(1), BazaFinZR, "GlkPodDat", dsKnjUfaIfaFin, ConnStr2)
            Else
                DAcc.UpdateDstLok(ar(1), BazaFinZR, "GlkPodDat", dsKnjUfaIfaFin, ConnStr2)
            End If
            '
            dsKnjUfaIfaFin.AcceptChanges()
        End If
        '
    End Sub
    ''' <summary>
    ''' Saves pending changes to the Firme table. First the current grid edit is committed, then
    ''' changes are sent through the web service or DAcc, then accepted. PROMJENA records whether
    ''' anything was saved.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim Upoz As frmStatus
        Dim TBaza As Object
        Dim ws1 As Proizvodnja.RensaVia.FenmeFen
        Dim NetCrd As NetworkCredential
        Try
            Upoz = New frmStatus
            Upoz.Show(Prc("Snimam ...") + Chr(13) + Prc("Pričekajte... "))
            ' Without EndCurrentEdit, a cell still being edited in the grid would not count in
            ' HasChanges and would be lost.
            Me.BindingContext(dsFirme.Tables("Firme")).EndCurrentEdit()
            If dsFirme.HasChanges Then
                If TImeKrsnk <> "Jalnedor" Then
                    TBaza = PrefiksBaza + "KnjigZ"
                Else
                    TBaza = PrefiksBaza + "EXT_KnjigZ"
                End If
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                ws1 = New Proizvodnja.RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    NetCrd = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws1.PreAuthenticate = True
                    ws1.Credentials = NetCrd
                    ws1.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"


                    ws1.UpdateDst(StrSQLP(1), TBaza, "Firme", dsFirme, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), TBaza, "Firme", dsFirme, TConnStr2)
                End If
                ' Changes are accepted only after a successful update; if the update throws, they
                ' stay pending and FormClosing sees them.
                dsFirme.AcceptChanges()
            Else
                PROMJENA = False
            End If
            Upoz.Close()
        Catch ex As Exception
            If Upoz IsNot Nothing Then
                Upoz.Close()
            End If
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row with the next Rbr and a fixed name, saves it at once, and moves the selection
    ''' past the end of the list; RbFirme is set to the new number.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim TRow As DataRow

        Dim CurrRowFirme As DataRowView
        If FirmeDV.Count > 0 Then
            CurrRowFirme = FirmeDV.Item(FirmeDV.Count - 1)
            RbFirme = CurrRowFirme("Rbr")
            RbFirme = RbFirme + 1
        Else

            RbFirme = 1

        End If

        TRow = dsFirme.Tables("Firme").NewRow()
        TRow("Rbr") = RbFirme
        TRow("Naziv") = "Test3222"

        dsFirme.Tables("Firme").Rows.Add(TRow)
        TRow.EndEdit()
        SpremiDataSet()
        FirmeCM.Position = FirmeDV.Count

    End Sub

    ''' <summary>
    ''' Reloads the table, finds the previously selected company by Rbr, and deletes it from the
    ''' dataset only; the deletion is saved by the next SpremiDataSet call.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim TRow As DataRow
        Dim TCurrentCell As Object
        Dim CurrRowFirme As DataRowView
        Dim TFromPath As Object
        Dim TRbFirmeTR, TPosFRM As Object
        TCurrentCell = FirmeCM.Position

        CurrRowFirme = CType(FirmeCM.Current, DataRowView)
        RbFirme = CurrRowFirme("Rbr")

        TFromPath = PrefiksBaza + "KnjigZ"

        If TImeKrsnk <> "Jalnedor" Then
            TFromPath = PrefiksBaza + "KnjigZ"
        Else
            TFromPath = PrefiksBaza + "EXT_KnjigZ"
        End If

        RefreshTable(dsFirme, "Firme", TConnStr2, TFromPath, StrSQLP(1))

        TPosFRM = FirmeDV.Find(RbFirme.ToString())
        FirmeCM.Position = TPosFRM
        '
        CurrRowFirme = CType(FirmeCM.Current, DataRowView)
        TRow = CurrRowFirme.Row
        TRow.Delete()
    End Sub

    ''' <summary>
    ''' Calls the service's HelloWorld on a fixed address and shows the answer in Label3, or a
    ''' failure text.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            Dim ws11 As New Proizvodnja.RensaVia.FenmeFen
            Dim str As String
            ws11.Url = "http://devserver.example/RensaVia/FenmeFen.asmx"

            str = ws11.HelloWorld()


            Label3.Text = str
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Label3.Text = "Conversion failed."
        End Try
    End Sub
    ''' <summary>
    ''' Returns the 1-based position, in Rbr order, of the row with the given Rbr, or 0 when it is
    ''' absent. Example: with Rbr values 1, 2 and 5, asking for 5 gives 3. btnOtvori compares this
    ''' position with the licence limit.
    ''' </summary>
    Function RedniBrojFirme(ByVal TRbFirme) As Object
        Dim TRB As Object = 0
        Dim RedniBr As Object = 1
        Dim CurrRowFirmeTR As DataRowView
        Dim TRow As DataRow
        Dim RbrFirme As Object
        For Each CurrRowFirmeTR In FirmeDV
            TRow = CurrRowFirmeTR.Row
            RbrFirme = TRow("Rbr")
            If RbrFirme = TRbFirme Then
                TRB = RedniBr
                Exit For
            Else
                RedniBr = RedniBr + 1
            End If

        Next
        RedniBrojFirme = TRB
    End Function

    ''' <summary>
    ''' Tells the help form which topic nodes to open before showing it modally.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        SelectedNodeName1 = "ndUvod"
        SelectedNodeName2 = "ndFirme1"
        Dim LstF As New frmPomocN
        LstF.ShowDialog()
        LstF.Dispose()
    End Sub
    Private Sub listafirmi_HelpButtonClicked(ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        'When the help button is clicked on the main form, open the help form
        'and cancel the help button click so it is not
        'processed further
        Button8_Click(sender, e)
        'Cancel to prevent additional processing.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Closes the list with PONISTI set, so the caller knows the choice was cancelled; Load resets
    ''' the flag to False.
    ''' </summary>
    Private Sub BouncingHoverButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BouncingHoverButton1.Click
        PONISTI = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hands the selected company to the caller through IzbRbFirme and IzbNazivFirme, with PONISTI
    ''' cleared to mark a completed choice.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        Dim CurrRowFirme As DataRowView

        Cursor.Current = Cursors.WaitCursor

        CurrRowFirme = CType(FirmeCM.Current, DataRowView)
        IzbRbFirme = CurrRowFirme("Rbr")
        IzbNazivFirme = CurrRowFirme("Naziv")
        PONISTI = False

        Me.Close()

    End Sub

    ''' <summary>
    ''' F3 deletes the current row after confirmation, with the same guards as btnBrisi: the button
    ''' must be enabled, and the row may not be the company in use or Rbr 1. It skips frmBrisiFirmu,
    ''' removes only the dataset row, and leaves saving to SpremiDataSet.
    ''' </summary>
    Private Sub C1TrueDBGrid2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid2.KeyDown
        Dim CurrRowFirme As DataRowView
        If e.KeyCode = Keys.F3 Then
            If btnBrisi.Enabled = False Then
                Exit Sub
            End If
            CurrRowFirme = CType(FirmeCM.Current, DataRowView)
            If CurrRowFirme Is Nothing OrElse CurrRowFirme("Rbr") = RbFirme OrElse CurrRowFirme("Rbr") = 1 Then
                Exit Sub
            End If
            If MessageBox.Show("Jeste li sigurni da želite obrisati firmu ?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
            CurrRowFirme = CType(FirmeCM.Current, DataRowView)
            CurrRowFirme.Delete()
        End If
    End Sub

End Class
