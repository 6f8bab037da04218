''' <summary>
''' Loads a warehouse's document headers (TrgKnj, in several filtered copies) and item rows from
''' IMEMDB, plus the Roba list from IMELISTMDB, through either the web service or DataAccessLayer
''' depending on PREKO_WEB_SERVISA, and lets the user recalculate them. Each calculation button
''' follows the same pattern. It saves the shared DataView RowFilters, narrows them to one document,
''' runs ObračunajPrometDokumenta, SrediNivelacije or Zbroji over the narrowed views, and restores
''' the filters. It then writes with SpremiDataSet or SpremiDataSetZpc and passes each table name
''' and its load query to RefreshTable. UpisiPonovoTrgKnj relies on Zbroji filling the shared Uk
''' totals just before it copies them into a header row. Saving always comes before RefreshTable so
''' pending edits are written first.
''' </summary>
Public Class frmObracunavanje
    ''' <summary>
    ''' Connection strings built in Load: TConnStr2 targets IMEMDB (documents) and TConnStr3 targets
    ''' IMELISTMDB (Roba); every read and write in the form uses one of them.
    ''' </summary>
    Dim TConnStr2, TConnStr3
    ''' <summary>
    ''' One-based arrays, so index 0 is unused. Query i belongs to table name i, and the count 7
    ''' passed to XMLDataSet must match. SpremiDataSet and RefreshTable reuse these same queries per
    ''' table, so the indices must stay aligned.
    ''' </summary>
    Dim StrSQLP(7) As String
    Dim ImenaTablica(7) As String
    ''' <summary>
    ''' Same pairing as StrSQLP/ImenaTablica, with a single entry for the Roba list.
    ''' </summary>
    Dim StrSQLListe(1) As String
    Dim ImenaTablicaListe(1) As String
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Used for loading and saving whenever PREKO_WEB_SERVISA is False.
    ''' </summary>
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' TrgKnj0DV feeds the grid and drives all per-document loops; TrgKnjDV, DokStavkeDV and the
    ''' Zpc views are temporarily refiltered to one document while it is processed. Each view has a
    ''' matching CurrencyManager on the next line.
    ''' </summary>
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, TrgKnjZpcDV, TrgKnj0DV As DataView
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM, TrgKnjZpcCM, TrgKnj0CM As CurrencyManager
    Dim RobaDV3 As New DataView
    Dim RobaCM3 As CurrencyManager
    ''' <summary>
    ''' TPoz keeps the grid position so it can be restored after RefreshTable moves the current row.
    ''' </summary>
    Dim TekPath, TPoz, TekRedBrDok, TPozG As Object
    Dim sqlPeriod As Object
    Dim sqlRPPeriod As Object
    ''' <summary>
    ''' Running totals written by Zbroji and read by UpisiPonovoTrgKnj. Zbroji resets all of these,
    ''' along with further totals it uses, before each summing pass.
    ''' </summary>
    Dim UkPVSaPDV = 0, UkPVbezRab = 0, UkNV = 0, UkRabat = 0, UkNPVBPDV = 0, UkPVBPDVUl, UkPDVUl, UkPVSaPDVUl As Object, UKPDVPovNab = 0, UkPVSaPDVIzl, UkPVBPDVizl, UkPDVIzl, UkIzlIznNV, TekTKDatum As Object, UkPV = 0
    Dim PRIKAZ
    Dim marked() As Long

    ''' <summary>
    ''' Pending edits are written when the form closes. A failure is only shown, and the close is
    ''' not cancelled.
    ''' </summary>
    Private Sub frmObracunavanje_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            SpremiDataSet()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the queries and connection strings, loads both datasets, and creates the views and
    ''' currency managers. It then renumbers TrgKnj0 and binds the grid. Every other handler assumes
    ''' this has completed.
    ''' </summary>
    Private Sub frmObracunavanje_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Resets the shared ObrisaneStavke array to 901 by 4 empty slots each time the form
            ' loads.
            ReDim ObrisaneStavke(900, 3)
            ' Str puts a leading space before positive numbers, e.g. "BrSkl= 5", which SQL
            ' accepts. Tip 3 headers go only into TrgKnjZpc (query 6) and are kept out of TrgKnj
            ' (query 1). TrgKnj0 (query 7) holds every header of the warehouse.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj) & " And Tip not in (" & Str(3) & ")"
            ImenaTablica(1) = "TrgKnj"
            ' This query has no Tip condition, so Tip 3 item rows appear both here and in
            ' DokStavkeZpc (query 5).
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"
            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(5) = "DokStavkeZpc"
            StrSQLP(6) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(6) = "TrgKnjZpc"
            StrSQLP(7) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(7) = "TrgKnj0"
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            ' Authent 1 selects Windows integrated security; any other value embeds LoginID and
            ' Password in the string.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If
            DAcc = New DataAccessLayer.DataAccess

            ' Both branches produce the same table names, so the views below do not depend on
            ' which source was used.
            If PREKO_WEB_SERVISA = True Then
                Dim cc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsObracunavanje.Merge(ws.XMLDataSet(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsObracunavanje.Merge(DAcc.XMLDataSetLok(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsObracunavanje.Tables("TrgKnj")
                .Sort = "RbTK"
                .RowFilter = ""
            End With
            ' The CurrencyManager must come from the same DataView object the grid is bound to;
            ' otherwise Position and Current would refer to a different list.
            TrgKnjCM = DirectCast(Me.BindingContext.Item(TrgKnjDV), CurrencyManager)
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsObracunavanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""  'filter je per dokument iz TrgKnj.Red_br
            End With
            DokStavkeCM = DirectCast(Me.BindingContext.Item(DokStavkeDV), CurrencyManager)
            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsObracunavanje.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = DirectCast(Me.BindingContext.Item(DokStavkeZpcDV), CurrencyManager)
            ' aa only reads the item count and is not used afterwards.
            Dim aa = DokStavkeZpcDV.Count
            TrgKnjZpcDV = New DataView
            With TrgKnjZpcDV
                .Table = dsObracunavanje.Tables("TrgKnjZpc")
                ' Sorted on Idb because btnObracunaRBTK looks up rows with
                ' TrgKnjZpcDV.Find(IdbZPC), and Find searches the Sort key.
                .Sort = "Idb"
                .RowFilter = ""
            End With
            TrgKnjZpcCM = DirectCast(Me.BindingContext.Item(TrgKnjZpcDV), CurrencyManager)
            TrgKnj0DV = New DataView
            With TrgKnj0DV
                .Table = dsObracunavanje.Tables("TrgKnj0")
                .Sort = "RbTK" ' Morao sam namjestiti Sort jer rowFilter zbog  nekog razloga ne heshira na Idb
                ' Only rows that renumeriraj marked with PVirm 1 are shown in the grid. In modules
                ' 4 and 11 the next lines clear this filter so every header is listed.
                .RowFilter = "PVirm=1"
            End With
            If TMODUL = 4 Or TMODUL = 11 Then
                TrgKnj0DV.RowFilter = ""
            End If
            TrgKnj0CM = DirectCast(Me.BindingContext.Item(TrgKnj0DV), CurrencyManager)
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = DirectCast(BindingContext(RobaDV), CurrencyManager)
            Label1.Text = ""
            If TMODUL = 4 Or TMODUL = 11 Then
                ' In modules 4 and 11 the user cannot start btnSrediNivRed.
                btnSrediNivRed.Visible = False
            End If
            ' Runs before the grid is bound, so RbTrgKnj, RbTrgKnj2 and PVirm are filled in when
            ' the rows are first displayed.
            renumeriraj()
            C1TrueDBGrid1.SetDataBinding(TrgKnj0DV, "", True)
            ' These technical columns are hidden here; Alt+D in the grid shows them again.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RbTK").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tip").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Counter").Visible = False
            SrediDugmadImages(Me)
            ' With STATDOZV 3 these four calculation buttons are disabled; the delete buttons stay
            ' enabled.
            If STATDOZV = 3 Then
                btnObracunajSve.Enabled = False
                btnObracunajRed.Enabled = False
                btnSrediNivRed.Enabled = False
                btnObracunaRBTK.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Alt+D reveals the hidden columns and RbTrgKnj. Nothing hides them again until the form is
    ''' reopened.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        If e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt Then
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tip").Visible = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RbTK").Visible = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Counter").Visible = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RbTrgKnj").Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Walks TrgKnj0DV in its RbTK order and gives every row RbTrgKnj2 = 1, 2, 3 …. Rows with
    ''' RbTrgKnj -1 keep -1, and their PVirm depends on TipNaplate being 4. Every other row gets
    ''' PVirm 1 and RbTrgKnj equal to its sequence number. Example: rows with RbTrgKnj 5, -1, 0
    ''' become 1, -1, 3, with RbTrgKnj2 1, 2, 3. The -1 row still uses up a number.
    ''' </summary>
    Private Sub renumeriraj()
        Try
            With TrgKnj0DV
                ' An empty view leaves all rows untouched.
                If TrgKnj0DV.Count = 0 Then
                    Exit Sub
                Else
                    Dim MaxVel As Object = 0
                    Dim BrojObr As Object = 1
                    For Each Row As DataRowView In TrgKnj0DV
                        With Row.Row
                            ' Nulls are replaced by 0 so the comparisons below do not fail on
                            ' DBNull.
                            If IsDBNull(.Item("RbTrgKnj")) Then .Item("RbTrgKnj") = 0
                            If IsDBNull(.Item("TipNaplate")) Then .Item("TipNaplate") = 0
                            If .Item("RbTrgKnj") = -1 Then
                                If .Item("TipNaplate") = 4 Then
                                    .Item("PVirm") = 1
                                Else
                                    .Item("PVirm") = 0
                                End If
                            Else
                                .Item("PVirm") = 1
                                .Item("RbTrgKnj") = MaxVel + 1
                            End If
                            .Item("RbTrgKnj2") = MaxVel + 1
                            .EndEdit()
                            MaxVel += 1
                        End With
                    Next
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Recalculates only the document under the grid cursor. It calculates its items, marks the row
    ''' with Obrc "X", saves, and then rewrites that one header's totals through
    ''' UpisiPonovoTrgKnj(Idb).
    ''' </summary>
    Private Sub btnObracunajRed_Click(sender As Object, e As System.EventArgs) Handles btnObracunajRed.Click
        Try
            ' When TrgKnjDV is empty, nothing is calculated and focus returns to the grid.
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            ' The position is saved because RefreshTable and UpisiPonovoTrgKnj both change the
            ' current row; it is restored after each of them.
            TPoz = Me.C1TrueDBGrid1.BindingContext(TrgKnj0DV).Position
            Cursor.Current = Cursors.WaitCursor
            Dim drvv As DataRowView = DirectCast(TrgKnj0CM.Current, DataRowView)
            Dim IDBKLJUC As Object = drvv.Item("Idb")
            ' The key is read before the refresh so it is still available after TrgKnj0 rows may
            ' have been replaced.
            Dim IDBBK As Object = drvv.Item("Idb")
            Dim TipBK As Object = drvv.Item("Tip")
            RedBrDok = drvv.Item("Red_br")
            Dim tfilterIzv, tfilterDokSt As Object 'filteri jer se u TrgKnj nalaze svi tipovi dokumenata
            tfilterIzv = TrgKnjDV.RowFilter
            tfilterDokSt = DokStavkeDV.RowFilter
            ' Example: Tip 2 gives "Tip= 2 AND RbTrgKnj>-1". The DokStavke filter then limits
            ' items to this Tip and document Idb, which is the set ObračunajPrometDokumenta works
            ' on.
            TrgKnjDV.RowFilter = "Tip=" & Str(TipBK) & " AND RbTrgKnj>-1"  'Za ispravnu sumu Pproditi pri obračunu u TrgKnj dokumenata koji ne ulaze u trgovaèku knjigu
            DokStavkeDV.RowFilter = "Tip=" & Str(TipBK) & " AND Idb=" & Str(IDBKLJUC)
            ObračunajPrometDokumenta(TipBK, Me, dsObracunavanje.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsObracunavanje.Tables("DokStavkeZpc"), IDBKLJUC)

            With drvv.Row
                .Item("Obrc") = "X"
                .EndEdit()
            End With
            ' Restored immediately so later handlers see the user's filters again.
            TrgKnjDV.RowFilter = tfilterIzv
            DokStavkeDV.RowFilter = tfilterDokSt
            RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7)) 'Filteri nad dataview-ovima se ne vide tj. ne apliciraju na dataset, pa SpremiDataSet ne vidi promjene, pa se mora osvježiti 
            TrgKnj0CM.Position = TPoz
            SpremiDataSet()
            UpisiPonovoTrgKnj(IDBBK)
            TrgKnj0CM.Position = TPoz
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds automatic nivelacije. It deletes the old ones through btnBrisiNivelacije_Click,
    ''' then runs SrediNivelacije twice with a save and refresh between, because the second pass
    ''' must see what the first pass wrote. Finally it renumbers, saves and refreshes.
    ''' </summary>
    Private Sub btnSrediNivRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSrediNivRed.Click
        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            ' OBRNIV and ImeTblTrgKnj are shared settings that are switched for the duration of
            ' this handler and restored at its end. On an exception the Catch only shows the
            ' message, so the restore lines are not reached.
            Dim TOBRNIV = OBRNIV
            OBRNIV = True
            Dim tfilter As Object = TrgKnj0DV.RowFilter
            ImeTblTrgKnj = "TrgKnj0"
            btnBrisiNivelacije_Click(sender, e)
            Dim drvv As DataRowView = DirectCast(TrgKnj0CM.Current, DataRowView)
            Dim TIP = drvv.Item("Tip")
            ' GTIP is shared state that carries the current document's Tip to code outside this
            ' handler.
            GTIP = TIP
            Label1.Text = "Prvi put..."
            SrediNivelacije(DokStavkeDV, TrgKnj0DV, DokStavkeCM, TrgKnj0CM, dsObracunavanje, "", dsObracunavanje.Tables("TrgKnj0"))
            SpremiDataSet()
            RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7)) 'Filteri nad dataview-ovima se ne vide tj. ne apliciraju na dataset, pa SpremiDataSet ne vidi promjene, pa se mora osvježiti 
            Label1.Text = "Drugi i posljednji put put..."
            SrediNivelacije(DokStavkeDV, TrgKnj0DV, DokStavkeCM, TrgKnj0CM, dsObracunavanje, "", dsObracunavanje.Tables("TrgKnj0"))
            Label1.Text = ""
145:
            Dim m As New frmStatus
            m.Show("Renumeriram..." & vbCr & vbCr & "Pričekajte...")
            ' Renumbering after the nivelacije are rebuilt gives the new rows RbTrgKnj2 and PVirm
            ' values.
            renumeriraj()
            SpremiDataSet()
            RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7)) 'Filteri nad dataview-ovima se ne vide tj. ne apliciraju na dataset, pa SpremiDataSet ne vidi promjene, pa se mora osvježiti 
            m.Close()
            ImeTblTrgKnj = "TrgKnj"
            OBRNIV = TOBRNIV
            ' Restores the grid filter saved at the start.
            TrgKnj0DV.RowFilter = tfilter
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes pending edits back to the database and sets the shared PROMJENA flag to show whether
    ''' the document tables had changes. Each table is sent with its original load query. The status
    ''' window is closed on both the success and the error path.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim m As frmStatus = Nothing
        Try
            m = New frmStatus
            m.Show("Snimam..." & vbCr & vbCr & "Pričekajte...")
            ' EndCurrentEdit commits any edit still open on the table's binding, so HasChanges
            ' below counts it.
            Me.BindingContext(dsObracunavanje.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsObracunavanje.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsObracunavanje.HasChanges() Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                ' This local instance hides the form-level ws, so the credentials and URL must be
                ' set again here.
                Dim ws As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim cc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = cc
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    ' Order is TrgKnj, DokStavke, DokStavkeZpc, TrgKnj0. TrgKnj and TrgKnj0 are
                    ' separate copies of overlapping database rows, and each copy is written with
                    ' its own query. The web path accepts each table right after its update; the
                    ' last one is covered by the dataset-wide AcceptChanges below.
                    ws.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsObracunavanje, TConnStr2)
                    dsObracunavanje.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsObracunavanje, TConnStr2)
                    dsObracunavanje.Tables("DokStavke").AcceptChanges()
                    ws.UpdateDst(StrSQLP(5), IMEMDB, "DokStavkeZpc", dsObracunavanje, TConnStr2)
                    dsObracunavanje.Tables("DokStavkeZpc").AcceptChanges()
                    ws.UpdateDst(StrSQLP(7), IMEMDB, "TrgKnj0", dsObracunavanje, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsObracunavanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsObracunavanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "DokStavkeZpc", dsObracunavanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(7), IMEMDB, "TrgKnj0", dsObracunavanje, TConnStr2)
                End If
                ' After this, HasChanges is False, so a second call with no new edits writes
                ' nothing.
                dsObracunavanje.AcceptChanges()
            Else
                PROMJENA = False
            End If
            'Lista
            If dsListe.HasChanges() Then
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim cc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = cc
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If

            m.Close()
        Catch ex As Exception
            If m IsNot Nothing Then m.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
    End Sub

    ''' <summary>
    ''' Recalculates every header currently visible in TrgKnj0DV, one at a time. After the loop it
    ''' saves and refreshes all five document tables, then rewrites every header's totals with
    ''' UpisiPonovoTrgKnj(-1).
    ''' </summary>
    Private Sub btnObracunajSve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObracunajSve.Click
        Dim m As New frmStatus
        m.Show("Obračunavam ..." & vbCr & vbCr & "Pričekajte...")
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        Dim tfilterIzv, tfilterDokSt As Object
        tfilterIzv = TrgKnjDV.RowFilter
        tfilterDokSt = DokStavkeDV.RowFilter
        ProgressBar1.Visible = True
        ' brojDok is fixed before the loop and drives both the label and the progress bar.
        Dim b = 0, brojDok As Integer = TrgKnj0DV.Count
        Dim IDBKLJUC, TipBK, NiTipBK
        Dim drbk As DataRow
        For Each drvv As DataRowView In TrgKnj0DV
            drbk = drvv.Row
            IDBKLJUC = drbk.Item("Idb")
            TipBK = drbk.Item("Tip")
            If IDBKLJUC = 33 Then
                NiTipBK = 7 'Početni popis u tkz. obrnutom smjeru
            End If
            TrgKnjDV.RowFilter = "Tip=" & Str(TipBK) & " AND RbTrgKnj>-1"  'Za ispravnu sumu Pproditi pri obračunu u TrgKnj dokumenata koji ne ulaze u trgovaèku knjigu
            ' For Tip 3 headers whose RucnaNiv is null or 1, the items are filtered as Tip 21
            ' rows; otherwise the header's own Tip is used.
            If TipBK = 3 Then
                Dim rucniNiv = drbk.Item("RucnaNiv")
                If IsDBNull(rucniNiv) OrElse rucniNiv = 1 Then
                    DokStavkeDV.RowFilter = "Tip=" & Str(21) & " AND Idb=" & Str(IDBKLJUC)
                Else
                    DokStavkeDV.RowFilter = "Tip=" & Str(TipBK) & " AND Idb=" & Str(IDBKLJUC)
                End If
            Else
                DokStavkeDV.RowFilter = "Tip=" & Str(TipBK) & " AND Idb=" & Str(IDBKLJUC)
            End If
            Label1.Text = "Obračunavam " & (b + 1).ToString & "/" & brojDok.ToString
            ' DoEvents repaints the label during the loop. It also lets other queued UI events run
            ' before the loop continues.
            Application.DoEvents()
            ObračunajPrometDokumenta(TipBK, Me, dsObracunavanje.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsObracunavanje.Tables("DokStavkeZpc"), IDBKLJUC)
            drbk.Item("Obrc") = "X"
            drbk.EndEdit()
            TrgKnjDV.RowFilter = tfilterIzv
            DokStavkeDV.RowFilter = tfilterDokSt
            Application.DoEvents()
            b = b + 1
            If b <= brojDok Then
                ' Example: with 3 documents, after the first one the value is 1/3*100 = 33.33…,
                ' which VB rounds to 33 when storing it in the Integer Value.
                ProgressBar1.Value = (b / brojDok) * 100
            End If
            ProgressBar1.Refresh()
        Next
        Label1.Text = ""
        ' Existing comment applies; the full save and the five refreshes follow once the status
        ' window is closed.
        RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7)) 'Filteri nad dataview-ovima se ne vide tj. ne apliciraju na dataset, pa SpremiDataSet ne vidi promjene, pa se mora osvježiti 
        TrgKnjDV.RowFilter = tfilterIzv
        DokStavkeDV.RowFilter = tfilterDokSt
        ProgressBar1.Visible = False
        m.Close()
        SpremiDataSet()
        RefreshTable(dsObracunavanje, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
        RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7))
        RefreshTable(dsObracunavanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
        RefreshTable(dsObracunavanje, "TrgKnjZpc", TConnStr2, IMEMDB, StrSQLP(6))
        RefreshTable(dsObracunavanje, "DokStavkeZpc", TConnStr2, IMEMDB, StrSQLP(5))
        UpisiPonovoTrgKnj(-1)
    End Sub


    ''' <summary>
    ''' Assigns RbTK in date order. TrgKnj0 is sorted by Datum, Idb, Counter with no filter, and
    ''' each eligible header and its items get RbTK equal to its position in that order. A second
    ''' pass then places each linked Zpc document just before its source document.
    ''' </summary>
    Private Sub btnObracunaRBTK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObracunaRBTK.Click
        ProgressBar1.Visible = False
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
        ProgressBar1.Step = 1
        Dim tfilterIzvTK, tfilterIzvDS As Object
        tfilterIzvTK = TrgKnj0DV.RowFilter
        tfilterIzvDS = DokStavkeDV.RowFilter
        Dim sortTK As Object = TrgKnj0DV.Sort
        TrgKnj0DV.Sort = "Datum, Idb, Counter"
        TrgKnj0DV.RowFilter = ""
        ProgressBar1.Visible = True
        ' BrojObr grows for every row, including rows that are skipped. Example: sorted rows Tip
        ' 1, Tip 3 with RucnaNiv 0, Tip 2 get RbTK 1, unchanged, 3. Both branches below give
        ' BrojObr + 1.
        Dim BrojObr As Integer = 0, Etp As Integer = TrgKnj0DV.Count
        For Each drbK As DataRowView In TrgKnj0DV
            Dim dr As DataRow = drbK.Row
            Dim IDBKLJUC, TipBK As Object, DatDok = dr.Item("Datum")
            IDBKLJUC = dr.Item("Idb")
            TipBK = dr.Item("Tip")
            If IDBKLJUC = 64 Then
                Dim PPP = 5
            End If
            Dim prebaciURBTK = False
            ' A Tip 3 header is numbered only when RucnaNiv is null or 1, matching the Tip 21 item
            ' filter used in btnObracunajSve.
            If TipBK = 3 Then
                If Not IsDBNull(drbK("RucnaNiv")) AndAlso drbK("RucnaNiv") <> 1 Then
                    prebaciURBTK = False
                Else
                    prebaciURBTK = True
                End If
            Else
                prebaciURBTK = True
            End If
            If prebaciURBTK = True Then
                Dim BrojRBTK
                If BrojObr = 0 Then
                    BrojRBTK = 1
                Else
                    BrojRBTK = BrojObr + 1
                End If
                Dim GrupId2 As Object = -1
                If TipBK = 3 Then
                    GrupId2 = 21
                Else
                    GrupId2 = TipBK
                End If
                DokStavkeDV.RowFilter = "Tip=" & Str(GrupId2) & " AND Idb=" & Str(IDBKLJUC)
                For Each drv As DataRowView In DokStavkeDV
                    Dim dr0 As DataRow = drv.Row
                    dr0.Item("RbTK") = BrojRBTK
                    ' Items take the header's date as well as its number, so their dates follow
                    ' the header.
                    dr0.Item("Datum") = DatDok
                    dr0.EndEdit()
                Next
                dr.Item("RbTK") = BrojRBTK
                dr.EndEdit()
            End If
            ' Null RucnaNiv is written as 1 after the check above, so the next run treats the row
            ' as before.
            If IsDBNull(dr.Item("RucnaNiv")) Then
                dr.Item("RucnaNiv") = 1
                dr.EndEdit()
            End If
            DokStavkeDV.RowFilter = tfilterIzvDS
            BrojObr += 1
            ' Etp > 0 here, because the loop body only runs when the view has rows.
            ProgressBar1.Value = BrojObr / Etp * 100
            ProgressBar1.Refresh()
        Next
        TrgKnj0DV.RowFilter = tfilterIzvTK
        DokStavkeDV.RowFilter = tfilterIzvDS
        ' The first pass is saved before the second pass starts.
        SpremiDataSet()
        tfilterIzvTK = TrgKnjDV.RowFilter
        ' Tip 3 headers are excluded here because they are the Zpc documents being placed.
        TrgKnjDV.RowFilter = "Tip<>" & Str(3)
        ProgressBar1.Value = 0
        BrojObr = 0
        For Each drbK As DataRowView In TrgKnjDV
            Dim dr As DataRow = drbK.Row
            Dim IDBV, TipV As Object, DatDok = dr.Item("Datum"), IDBZPC = dr.Item("IdbZPC"), rbtkZPC = dr.Item("RbTK") 'i zpc dokumente numeriraj sa 3 ispostano RBtK_ZPC iz DokStavkeV
            IDBV = dr.Item("Idb")
            TipV = dr.Item("Tip")
            ' Find returns -1 when no TrgKnjZpc row has this Idb; those headers are skipped.
            Dim PozZPC = TrgKnjZpcDV.Find(IDBZPC)
            If PozZPC > -1 Then
                TrgKnjZpcCM.Position = PozZPC
                Dim drvv As DataRowView = DirectCast(TrgKnjZpcCM.Current, DataRowView)
                Dim IDBZPCN As Object = drvv.Item("Idb")
                Dim rowv As DataRow = drvv.Row
                ' Example: a source document with RbTK 7 gives its Zpc header and items 6.9999, so
                ' they sort immediately before it.
                rowv.Item("RbTK") = rbtkZPC - 0.0001
                rowv.EndEdit()
                ' This filter is left in place afterwards. Later loops over DokStavkeZpcDV see
                ' only this Idb until another filter is set.
                DokStavkeZpcDV.RowFilter = "Idb = " & Str(IDBZPC)
                For Each drdsz As DataRowView In DokStavkeZpcDV
                    Dim rowvDS As DataRow = drdsz.Row
                    rowvDS.Item("RbTK") = rbtkZPC - 0.0001
                    rowvDS.EndEdit()
                Next
            End If
            BrojObr += 1
            ' Etp counts TrgKnj0 rows while this loop walks TrgKnjDV, so the ratio can exceed 100.
            ' The guard stops updating at 100, because a Value above Maximum throws.
            If (BrojObr / Etp * 100) < 100 Then ProgressBar1.Value = (BrojObr / Etp * 100)
            ProgressBar1.Refresh()
        Next
        ProgressBar1.Visible = False
        ' The Zpc tables are written first, and then the general save runs.
        SpremiDataSetZpc()
        TrgKnjDV.RowFilter = tfilterIzvTK
        TrgKnj0DV.Sort = sortTK
        SpremiDataSet()
        RefreshTable(dsObracunavanje, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
        RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7))
        RefreshTable(dsObracunavanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
        RefreshTable(dsObracunavanje, "TrgKnjZpc", TConnStr2, IMEMDB, StrSQLP(6))
        RefreshTable(dsObracunavanje, "DokStavkeZpc", TConnStr2, IMEMDB, StrSQLP(5))
    End Sub

    ''' <summary>
    ''' Writes only DokStavkeZpc and TrgKnjZpc, but both the HasChanges check and the closing
    ''' AcceptChanges cover the whole dataset. Pending edits in other tables stop counting as
    ''' changes after this call.
    ''' </summary>
    Public Sub SpremiDataSetZpc()
        Try
            If dsObracunavanje.HasChanges() Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim cc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = cc
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(5), IMEMDB, "DokStavkeZpc", dsObracunavanje, TConnStr2)
                    dsObracunavanje.Tables("DokStavkeZpc").AcceptChanges()
                    ws.UpdateDst(StrSQLP(6), IMEMDB, "TrgKnjZpc", dsObracunavanje, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "DokStavkeZpc", dsObracunavanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), IMEMDB, "TrgKnjZpc", dsObracunavanje, TConnStr2)
                End If
                dsObracunavanje.AcceptChanges()
            Else
                PROMJENA = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' TTKDV is late-bound and must be a DataView with Tip, RbTK, Idb, Red_br and Opis columns.
    ''' Headers of Tip 3 in RbTK order get Red_br 1, 2, … and Opis "Nivelacija br. 1" (Str adds the
    ''' space). Their Tip 3 rows in DokStavkeZpc and Tip 21 rows in DokStavke get the same number
    ''' and a matching Sadrzaj.
    ''' </summary>
    Public Sub RenumNivelacije(ByVal TTKDV As Object)
        Dim tSortNiv As Object = TTKDV.Sort
        With TTKDV
            ' The caller's sort is restored at the end, but this Tip 3 row filter is left on the
            ' view.
            .RowFilter = "Tip=" & Str(3)
            .Sort = "RbTK"
        End With

        Dim BrNiv = 1
        For Each drv As DataRowView In TTKDV
            Dim dr As DataRow = drv.Row
            Dim Idb = dr.Item("Idb")
            ' Red_br is not the sort key, so changing it does not reorder the view while it is
            ' being enumerated.
            dr.Item("Red_br") = BrNiv
            dr.Item("Opis") = "Nivelacija br." & Str(BrNiv)
            dr.EndEdit()
            DokStavkeZpcDV.RowFilter = "Tip=" & Str(3) & " AND IDB=" & Str(Idb)
            For Each dvv As DataRowView In DokStavkeZpcDV
                Dim drr As DataRow = dvv.Row
                drr.Item("Red_br") = BrNiv
                drr.Item("Sadrzaj") = "Niv br." & Str(BrNiv)
                drr.EndEdit()
            Next
            ' DokStavkeDV's filter is saved and restored for each header; the DokStavkeZpcDV
            ' filter is not restored.
            Dim tfDokSt As Object = DokStavkeDV.RowFilter
            DokStavkeDV.RowFilter = "Tip=" & Str(21) & " AND IDB=" & Str(Idb)
            For Each dvv As DataRowView In DokStavkeDV
                Dim drr As DataRow = dvv.Row
                drr.Item("Red_br") = BrNiv
                drr.Item("Sadrzaj") = "Niv br." & Str(BrNiv)
                drr.EndEdit()
            Next
            DokStavkeDV.RowFilter = tfDokSt
            BrNiv += 1
        Next
        TTKDV.Sort = tSortNiv
    End Sub

    ''' <summary>
    ''' Renumbers the Zpc headers, saves, and refreshes both header tables.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RenumNivelacije(TrgKnjZpcDV)
        SpremiDataSet()
        RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7))
        RefreshTable(dsObracunavanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
    End Sub

    ''' <summary>
    ''' Deletes TrgKnjZpc headers whose RucnaNiv is set and not 1; rows with null or 1 are kept. It
    ''' saves first so earlier edits are written by SpremiDataSet, because SpremiDataSetZpc later
    ''' accepts all pending changes.
    ''' </summary>
    Private Sub btnBrisiNivelacije_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiNivelacije.Click
        Dim m As New frmStatus
        m.Show("Brišem stare nivelacije..." & vbCr & vbCr & "Pričekajte...")
        SpremiDataSet()
        ' The loop runs backwards because a deleted row leaves the view, which shifts the indexes
        ' of the rows after it.
        For i As Integer = TrgKnjZpcDV.Count - 1 To 0 Step -1
            Dim drv As DataRowView = TrgKnjZpcDV(i)
            If Not IsDBNull(drv.Item("RucnaNiv")) AndAlso drv.Item("RucnaNiv") <> 1 Then drv.Delete()
        Next
        Dim drvv As DataRowView = DirectCast(TrgKnjCM.Current, DataRowView)
        Dim TIP = drvv.Item("Tip")
        SpremiDataSetZpc()
        RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7)) 'Brise se sve u TK iz nivelacije uključ. cekice; prilikom obr. cijena u TK ih dodaje ponovo
        RefreshTable(dsObracunavanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1)) 'Brise se sve u TK iz nivelacije uključ. cekice; prilikom obr. cijena u TK ih dodaje ponovo
        m.Close()
    End Sub

    ''' <summary>
    ''' Deletes every row visible in DokStavkeZpcDV under its current filter. The loop count is
    ''' fixed at the start, and each pass deletes whichever row the CurrencyManager holds as
    ''' current.
    ''' </summary>
    Private Sub btnBrisiNivelacijeIzKartica_Click(sender As Object, e As EventArgs) Handles btnBrisiNivelacijeIzKartica.Click
        Dim m As New frmStatus
        m.Show("Brišem nivelacije iz kartica ..." & vbCr & vbCr & "Pričekajte...")
        For i As Object = 0 To DokStavkeZpcDV.Count - 1
            Dim drv As DataRowView = DirectCast(DokStavkeZpcCM.Current, DataRowView)
            drv.Delete()
        Next
        m.Close()
        ' The Zpc tables are written first, then the remaining tables, and then three tables are
        ' refreshed.
        SpremiDataSetZpc()
        SpremiDataSet()
        RefreshTable(dsObracunavanje, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
        RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7))
        RefreshTable(dsObracunavanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TrgKnjDV.RowFilter = "Opis<>'Rn'"
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Rewrites the summary columns of each TrgKnj0 header from the sum of its items. GTIDB -1
    ''' processes every header; any other value processes only the header whose Idb equals it.
    ''' Example: GTIDB 12 skips every row except Idb 12.
    ''' </summary>
    Public Sub UpisiPonovoTrgKnj(ByVal GTIDB)
        Dim m As frmStatus = Nothing
        Try
            m = New frmStatus 'dugo traje
            m.Show("Upisujem u trgovačku knjigu ..." & vbCr & vbCr & "Pričekajte...")
            ProgressBar1.Visible = False
            ProgressBar1.Maximum = 100
            ProgressBar1.Value = 0
            ProgressBar1.Step = 1
            Dim tfilterIzvTK, tfilterIzvDS As Object
            tfilterIzvTK = TrgKnjDV.RowFilter
            tfilterIzvDS = DokStavkeDV.RowFilter
            ProgressBar1.Visible = True
            ' Here e is a local count. b counts only processed documents, so a single-document run
            ' shows "1/n".
            Dim b = 0, e As Integer = TrgKnj0DV.Count
            For Each drbK As DataRowView In TrgKnj0DV
                Dim dr As DataRow = drbK.Row
                Dim IDBKLJUC, TipBK
                IDBKLJUC = dr.Item("Idb")
                TipBK = dr.Item("Tip")
                If GTIDB > -1 Then
                    If GTIDB <> IDBKLJUC Then GoTo SljedeciDokument
                End If
                If IDBKLJUC = 33 Then
                    Dim PPP = 7
                End If
                TrgKnjDV.RowFilter = "Tip=" & Str(TipBK) & " AND RbTrgKnj>-1"
                ' Tip 16 headers are summed from their Tip 17 and 18 items, which Zbroji splits
                ' into inflow and outflow totals.
                If TipBK <> 16 Then
                    DokStavkeDV.RowFilter = "Tip=" & Str(TipBK) & " AND Idb=" & Str(IDBKLJUC)
                Else
                    DokStavkeDV.RowFilter = "Tip In (17,18) AND Idb=" & Str(IDBKLJUC)
                End If
                Label1.Text = "Obračunavam " & (b + 1).ToString & "/" & e.ToString
                Application.DoEvents()
                ' Zbroji fills the shared Uk totals that the Select below reads, so it must run
                ' right before it.
                Zbroji(DokStavkeDV)
                ' Each Tip maps the totals to specific columns and signs; any Tip not listed keeps
                ' its columns unchanged.
                Select Case TipBK
                    Case 0, 1
                        dr.Item("UlIznNV") = UkUlIznNV
                        dr.Item("UlIznPV") = UkUlIznPV
                        dr.Item("PVBPDV") = 0
                        dr.Item("PDV") = 0
                        dr.Item("PV") = 0
                        dr.Item("NV") = 0
                        dr.Item("Marza") = 0
                        dr.Item("UlPVBPDV") = UkPVBPDV
                        dr.Item("UlPDV") = UkPDV
                        dr.Item("Marza") = 0
                    Case 5 'Pocetno stanje MP
                        dr.Item("Marza") = 0
                        dr.Item("UlIznNV") = 0
                        dr.Item("UlIznPV") = 0
                        dr.Item("PVBPDV") = UkPVBPDV
                        dr.Item("PDV") = UkPDV
                        dr.Item("PV") = UkPVSaPDV
                        dr.Item("PVbezRab") = UkPVbezRab
                        dr.Item("UlPVBPDV") = 0
                        dr.Item("UlPDV") = 0
                        dr.Item("NV") = UkNV
                    Case 14 'PSMO
                        dr.Item("UlIznNV") = -UkNV
                        dr.Item("UlIznPV") = -UkPVSaPDV
                        dr.Item("NV") = 0
                        dr.Item("PVBPDV") = 0
                        dr.Item("PDV") = 0
                        dr.Item("PV") = 0
                        dr.Item("UlPVBPDV") = -UkPVBPDV
                        dr.Item("UlPDV") = -UkPDV
                        dr.Item("PV") = 0
                        ' The TMODUL 6 branch overrides the UlIznPV and UlPDV values set just
                        ' above. Cases 8 and 2 follow the same pattern.
                        If TMODUL = 6 Then
                            dr.Item("UlIznPV") = -UkPV
                            dr.Item("UlPDV") = -UKPDVPovNab
                        Else
                            dr.Item("UlIznPV") = -UkPVSaPDV
                            dr.Item("UlPDV") = UkUlPDV
                        End If
                    Case 8 'Primka izmjene naruèenog stanja
                        dr.Item("UlIznNV") = -UkUlIznNV
                        dr.Item("NV") = 0
                        dr.Item("UlIznPV") = -UkPVSaPDV
                        dr.Item("PVBPDV") = 0
                        dr.Item("UlPVBPDV") = -UkPVBPDV
                        dr.Item("PDV") = 0
                        dr.Item("UlPDV") = -UkPDV
                        dr.Item("PV") = 0
                        If TMODUL = 6 Then
                            dr.Item("UlIznPV") = -UkPV
                            dr.Item("UlPDV") = -UKPDVPovNab
                        Else
                            dr.Item("UlIznPV") = -UkPVSaPDV
                            dr.Item("UlPDV") = UkUlPDV
                        End If
                    Case 6  'Primka naruzbe
                        dr.Item("UlIznNV") = 0
                        dr.Item("NV") = -UkUlIznNV
                        dr.Item("UlIznPV") = 0
                        dr.Item("UlPVBPDV") = 0
                        dr.Item("UlPDV") = 0
                        dr.Item("UlIznPV") = 0
                        dr.Item("UlPDV") = 0
                        If TMODUL = 6 Then
                            dr.Item("PDV") = -UKPDVPovNab
                            dr.Item("PV") = -UkPV
                            dr.Item("PVBPDV") = -UkPVBPDV
                        Else
                            dr.Item("PDV") = -UkPDV
                            dr.Item("PV") = -UkPVSaPDV
                            ' UKPDVPovNab only grows in Zbroji's TMODUL 6 branches, so here it is
                            ' 0. Example: UkPVBPDV 100 gives PVBPDV -100.
                            dr.Item("PVBPDV") = -(UkPVBPDV - UKPDVPovNab)
                        End If
                    Case 2 'Otpremnica
                        dr.Item("UlIznNV") = -UkNV
                        dr.Item("UlIznPV") = -UkPVSaPDV
                        dr.Item("NV") = 0
                        dr.Item("PVBPDV") = 0
                        dr.Item("PDV") = 0
                        dr.Item("PV") = 0
                        dr.Item("UlPVBPDV") = -UkPVBPDV
                        dr.Item("UlPDV") = -UkPDV
                        If TMODUL = 6 Then
                            dr.Item("UlIznPV") = -UkPV
                            dr.Item("UlPDV") = -UKPDVPovNab
                        Else
                            dr.Item("UlIznPV") = -UkPVSaPDV
                            dr.Item("UlPDV") = UkUlPDV
                        End If
                    Case 23 'Inventurni manjak
                        dr.Item("UlIznNV") = 0
                        dr.Item("UlIznPV") = 0
                        dr.Item("NV") = UkUlIznNV
                        dr.Item("PVBPDV") = UkPVBPDV
                        dr.Item("PDV") = UkPDV
                        dr.Item("PV") = UkPVSaPDV
                        dr.Item("UlPVBPDV") = 0
                        dr.Item("UlPDV") = 0
                        dr.Item("Marza") = 0
                        If TMODUL = 6 Then
                            dr.Item("PDV") = UKPDVPovNab
                            dr.Item("PV") = UkPV
                            dr.Item("PVBPDV") = UkPVBPDV
                        Else
                            dr.Item("PDV") = UkPDV
                            dr.Item("PV") = UkPVSaPDV
                            dr.Item("PVBPDV") = UkPVBPDV - UKPDVPovNab
                        End If
                    Case 16 'Zbirnica IZ
                        ' Example: outflow NV 500 and inflow NV 300 give NV 200; the other
                        ' differences below follow the same outflow-minus-inflow rule.
                        dr.Item("NV") = UkIzlIznNV - UkUlIznNV 'TJ. IZLAZ REPROMATERIJALA ZBOG PRODUZIVOG REPROMATERIJALA U LAGERU (NEMA NAKNADNOG PRIJEMA) A ZADUZEN JE PROMETOM IZ PRETHODNE FAZE
                        dr.Item("SlobVez") = 0
                        If TMODUL = 6 Then
                            dr.Item("PV") = UkPVBPDVizl - UkPVBPDVUl
                            dr.Item("PDV") = UkPDVIzl - UkPDVUl
                            dr.Item("PVBPDV") = UkPVBPDV
                        Else
                            dr.Item("PVBPDV") = UkPVBPDVizl - UkPVBPDVUl
                            dr.Item("PDV") = UkPDVIzl - UkPDVUl
                            dr.Item("PV") = UkPVSaPDVIzl - UkUlIznPV
                        End If
                    Case 21
                        dr.Item("UlIznNV") = UkUlIznNV
                        dr.Item("UlIznPV") = UkUlIznPV
                        dr.Item("PVBPDV") = 0
                        dr.Item("PDV") = 0
                        dr.Item("PV") = 0
                        dr.Item("NV") = 0
                        dr.Item("UlPVBPDV") = UkPVBPDV
                        dr.Item("UlPDV") = UkPDV
                End Select
                dr.EndEdit()
                Application.DoEvents()
                b = b + 1
                If b <= e Then
                    ProgressBar1.Value = (b / e) * 100
                End If
                ProgressBar1.Refresh()
SljedeciDokument:
26:
            Next
            ' The filters are restored before saving so the user's views are back in place after
            ' the refreshes.
            TrgKnjDV.RowFilter = tfilterIzvTK
            DokStavkeDV.RowFilter = tfilterIzvDS
            Label1.Text = ""
            ProgressBar1.Visible = False
            m.Close()
            SpremiDataSet()
            RefreshTable(dsObracunavanje, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
            RefreshTable(dsObracunavanje, "TrgKnj0", TConnStr2, IMEMDB, StrSQLP(7))
            RefreshTable(dsObracunavanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            RefreshTable(dsObracunavanje, "TrgKnjZpc", TConnStr2, IMEMDB, StrSQLP(6))
            RefreshTable(dsObracunavanje, "DokStavkeZpc", TConnStr2, IMEMDB, StrSQLP(5))
        Catch ex As Exception
            If m IsNot Nothing Then m.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every total and, unless DokStavkeDV is empty, adds up the rows of TDsv. Tip 17 rows
    ''' go to the inflow (Ul) totals, Tip 18 rows to the outflow (Izl) totals, and all other Tips to
    ''' the general totals. The callers shown pass DokStavkeDV, so the emptiness check and the
    ''' summed view are the same.
    ''' </summary>
    Public Sub Zbroji(ByVal TDsv As Object)
        Try
            Dim TrgDV As DataView = TDsv
            Dim BrojSt
            BrojSt = 0
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDV = 0
            UkPVBPDV = 0
            UkPDV = 0
            UkNV = 0
            UkRabat = 0
            UkPVbezRab = 0
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDVUl = 0
            UkPVBPDVUl = 0
            UkPDVUl = 0
            UkPVSaPDVIzl = 0
            UkPVBPDVizl = 0
            UkPDVIzl = 0
            UkIzlIznNV = 0
            UKPDVPovNab = 0
            UkPV = 0
            UkNPVBPDV = 0
            UkUlPDV = 0
            ' With no items all totals stay 0, so UpisiPonovoTrgKnj writes zeros for that header.
            If DokStavkeDV.Count = 0 Then Exit Sub
            For Each dksv As DataRowView In TrgDV
                With dksv.Row
                    If .Item("Tip") = 17 Then
                        ' NV and other columns added without an IsDBNull check must not be null,
                        ' or the late-bound addition throws. The Catch below shows the error and
                        ' rethrows it, so the caller's Catch shows it as well.
                        UkUlIznNV += .Item("NV")
                        UkUlIznPV += .Item("PVSaPDV")
                        UkPVSaPDVUl += .Item("PVSaPDV")
                        UkPVBPDVUl += .Item("PV")
                        UkPDVUl += .Item("PDV")
                        Dim MPVSPDV As Object = 0
                        If Not IsDBNull(.Item("PV")) Then
                            MPVSPDV = .Item("PV")
                        Else
                            MPVSPDV = 0
                        End If
                        If TMODUL = 6 Then
                            ' IPDV is PV without VAT. Example: PV 125 at StopaPDV 25 gives IPDV
                            ' 100, so 25 is added to UKPDVPovNab and UkPVBPDV is reduced by 100.
                            Dim IPDV = .Item("PV") / (1 + (.Item("StopaPDV") / 100))
                            If IPDV > 0 Then
                                UKPDVPovNab += .Item("PV") - IPDV
                                MPVSPDV -= (.Item("PV") - IPDV)
                                UkPVBPDV -= MPVSPDV
                            End If
                        Else
                            UkPVBPDV += MPVSPDV
                        End If
                    ElseIf .Item("Tip") = 18 Then
                        UkIzlIznNV += .Item("NV")
                        ' PVSaPDV is grossed up by the rate here. Example: 100 at 25 adds 125.
                        UkPVSaPDVIzl += (.Item("PVSaPDV") * (1 + (.Item("StopaPDV") / 100)))
                        UkPVBPDVizl += .Item("PV")
                        UkPDVIzl += .Item("PDV")
                        Dim PVizl As Object = 0
                        If Not IsDBNull(.Item("PV")) Then
                            PVizl = .Item("PV")
                        Else
                            PVizl = 0
                        End If
                        UkPV += PVizl
                        If TMODUL = 6 Then
                            Dim IPDV = .Item("PV") / (1 + (.Item("StopaPDV") / 100))
                            UKPDVPovNab += (.Item("PV") - IPDV)
                            PVizl -= (.Item("PV") - IPDV)
                            UkPVBPDV += PVizl
                        Else
                            UkPVBPDV += PVizl
                        End If
                    Else
                        UkNV += .Item("NV")
                        UkUlIznNV += .Item("NV")
                        Dim PVsPDV As Object = 0
                        If Not IsDBNull(.Item("PVSaPDV")) Then
                            PVsPDV = .Item("PVSaPDV")
                        Else
                            PVsPDV = 0
                        End If
                        UkUlIznPV += PVsPDV
                        UkPVSaPDV += PVsPDV
                        Dim PVBPDV As Object = 0
                        If Not IsDBNull(.Item("PV")) Then
                            PVBPDV = .Item("PV")
                        Else
                            PVBPDV = 0
                        End If
                        UkPV += PVBPDV
                        If TMODUL = 6 Then
                            ' In module 6 the net part is added to UkPVBPDV and the VAT part to
                            ' UKPDVPovNab. Example: PV 125 at 25 adds 100 and 25.
                            Dim IPDV = .Item("PV") / (1 + (.Item("StopaPDV") / 100))
                            UKPDVPovNab += .Item("PV") - IPDV
                            UkPVBPDV += IPDV
                        Else
                            UkPVBPDV += PVBPDV
                        End If
                        Dim PDV As Object = 0
                        If Not IsDBNull(.Item("PDV")) Then
                            PDV = .Item("PDV")
                        Else
                            PDV = 0
                        End If
                        UkPDV += PDV
                        Dim UlPDV As Object = 0
                        If Not IsDBNull(.Item("UlPDV")) Then
                            UlPDV = .Item("UlPDV")
                        Else
                            UlPDV = 0
                        End If
                        UkUlPDV += UlPDV
                    End If
                End With
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Throw
        End Try
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        UpisiPonovoTrgKnj(-1)
    End Sub

    Private Sub Button1_Click_2(sender As Object, e As EventArgs)
        UpisiPonovoTrgKnj(-1)
    End Sub


End Class
