''' <summary>
''' Lets the user browse, add, delete and pick warehouse rows, and edit the fiscal premises data of
''' a row. Load fills dsSkladista with the Skladista and Roba tables and dsKartica with DokStavke,
''' either through ws or through DAcc. It then builds sorted DataViews with CurrencyManagers and
''' binds the grid to the warehouse view. Grid navigation and the buttons act on SkladistaCM.Current
''' and hand the chosen row to the rest of the program through shared variables such as SklBroj,
''' TekSkladiste and the presl values, while PONISTI and DUGME record how the form was left. Once
''' the view exists, closing runs SpremiDataSet, which writes back only the Skladista table and lets
''' a failed save cancel the close.
''' </summary>
Public Class frmSkladista
    ''' <summary>
    ''' Sorted by Red_br and, after Load, filtered by warehouse type; the grid and SkladistaCM both
    ''' sit on this view.
    ''' </summary>
    Dim SkladistaDV As DataView
    ''' <summary>
    ''' Only read when deleting, to check whether any Roba row still has stock in the warehouse's
    ''' TekKol column.
    ''' </summary>
    Dim RobaDV As DataView
    ''' <summary>
    ''' Only read when deleting; its RowFilter is set to the warehouse number and left that way
    ''' afterwards.
    ''' </summary>
    Dim DokStavkeDV As DataView
    Dim SkladistaCM As CurrencyManager
    Dim RobaCM As CurrencyManager
    Dim DokStavkeCM As CurrencyManager

    Public glForm As frmGlavna
#Region "Dekleracije"
    ''' <summary>
    ''' Slots 1 and 2 hold the Skladista and Roba queries; the count passed along with them is 2.
    ''' </summary>
    Private StrSQLListe(2) As String
    Private ImenaTablicaListe(2) As String
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow, TRed_br As Object
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Slot 1 holds the DokStavke query, which is loaded with a count of 1.
    ''' </summary>
    Private StrSQLP(1) As String, ImenaTablica(1) As String
    ''' <summary>
    ''' TConnStr3 points at the list database and TConnStr2 at the main database. OMOGIZM is flipped
    ''' by CheckBox1, and DUGME is set to True by the closing buttons.
    ''' </summary>
    Dim TConnStr3, TConnStr2, OMOGIZM, DUGME As Object
    ''' <summary>
    ''' Set by SpremiDataSet when a save throws; FormClosing reads it to decide whether to offer
    ''' cancelling the close.
    ''' </summary>
    Private SpremanjeNeuspjelo As Boolean
#End Region
    Private Sub frmSkladista_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'Sortiram.
        If SkladistaDV Is Nothing Then Exit Sub
        ' Restores the Red_br order each time the form comes to the front, because grid sorting by
        ' column clicks can change it.
        SkladistaDV.Sort = "Red_br"
    End Sub

    Private Sub frmSkladista_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The view is still Nothing only when Load failed before building it; in that case there
        ' is nothing to save and the close goes ahead.
        If SkladistaDV Is Nothing Then Exit Sub
        SpremiDataSet()
        If SpremanjeNeuspjelo = True Then
            ' The save already reported its error; OdustaniOdZatvaranja decides whether the form
            ' stays open so the unsaved edits are not lost.
            If OdustaniOdZatvaranja() Then e.Cancel = True
        End If
    End Sub

    Private Sub frmSkladista_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim showStatus As Boolean
        Dim frmstat As frmStatus = Nothing
        Try
            frmstat = New frmStatus
            OMOGIZM = False
            showStatus = False
            ' The status window is only shown for the first connection; SQLSPOJEN is set to True
            ' at the end of a successful Load.
            If SQLSPOJEN = False Then
                frmstat.Show("Spajam se na SQL Server")
                showStatus = True
            End If

            StrSQLListe(1) = "SELECT * FROM Skladista"
            ImenaTablicaListe(1) = "Skladista"
            StrSQLListe(2) = "SELECT * FROM Roba"
            ImenaTablicaListe(2) = "Roba"

            StrSQLP(1) = "SELECT * FROM DokStavke"
            ImenaTablica(1) = "DokStavke"
            ' With Authent = 1 Windows integrated security is used; otherwise the stored login and
            ' password go into the connection string.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            DAcc = New DataAccessLayer.DataAccess
            ' Both paths merge the same tables into the same DataSets, so everything below does
            ' not depend on where the data came from.
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsSkladista.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
                dsKartica.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            Else
                dsSkladista.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
                dsKartica.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            End If

            Dim t As DataTable = dsSkladista.Tables.Item(0)
            Dim Rw As DataRow
            Dim dRed_br As Object
            Dim SP1 As Object
            SP1 = ""

            ' The filter starts empty, so dRed_br below is computed over every warehouse, not just
            ' the filtered type.
            SkladistaDV = New DataView
            With SkladistaDV
                .Table = dsSkladista.Tables.Item("Skladista")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = SP1
                .Sort = "Red_br"
            End With
            Me.SkladistaCM = CType(Me.BindingContext.Item(Me.SkladistaDV), CurrencyManager)


            ' Binds the grid to the view itself so that grid rows and SkladistaCM positions match.
            C1TrueDBGrid1.SetDataBinding(SkladistaDV, "", True)


            RobaDV = New DataView
            With RobaDV
                .Table = dsSkladista.Tables.Item("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            Me.RobaCM = CType(Me.BindingContext.Item(Me.RobaDV), CurrencyManager)
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsKartica.Tables.Item("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "RbTK, RnNivSort"
            End With
            Me.DokStavkeCM = CType(Me.BindingContext.Item(Me.DokStavkeDV), CurrencyManager)

            ' The view is sorted by Red_br, so the last row holds the highest number; for rows 1,
            ' 2 and 5 the next number is 6.
            If SkladistaDV.Count > 0 Then
                Dim ROWx As DataRowView
                ROWx = SkladistaDV.Item(SkladistaDV.Count - 1)
                dRed_br = ROWx("Red_br")
                dRed_br += 1
            Else
                dRed_br = 1
            End If
            ' The fiscal buttons stay hidden unless the module is 5 or 6.
            btnFiskaliziraj.Visible = False
            btnFiskalizacije.Visible = False
            '5-veleprodaja
            If TMODUL = 5 Then
                Dim m As Object
                m = _findRowJedanPoJedan0("1", "Tip", SkladistaCM, SkladistaDV)
                If m = -1 Then

                    ' The new row gets the next free number, and its name is that number appended
                    ' to "Skladište", for example "Skladište6". It stays an unsaved addition until
                    ' SpremiDataSet runs.
                    Rw = dsSkladista.Tables.Item(0).NewRow
                    Rw("Red_br") = dRed_br
                    Rw("Tip") = 1
                    Rw("ImeTipa") = "Veleprodaja"
                    Rw("ImeSkl") = "Skladište" + dRed_br.ToString
                    dsSkladista.Tables.Item(0).Rows.Add(Rw)
                    Rw.EndEdit()
                End If

                btnFiskaliziraj.Visible = True
                btnFiskalizacije.Visible = True
            End If
            If TMODUL = 4 Or TMODUL = 11 Then
                Dim m As Object
                m = _findRowJedanPoJedan0("2", "Tip", SkladistaCM, SkladistaDV)
                If m = -1 Then
                    Rw = dsSkladista.Tables.Item(0).NewRow
                    Rw("Red_br") = dRed_br
                    Rw("Tip") = 2
                    Rw("ImeTipa") = "Materijalno"
                    Rw("ImeSkl") = "Skladište" + dRed_br.ToString
                    dsSkladista.Tables.Item(0).Rows.Add(Rw)
                    Rw.EndEdit()
                End If
            End If
            '6 maloprodaja
            If TMODUL = 6 Then
                Dim m As Object
                m = _findRowJedanPoJedan0("3", "Tip", SkladistaCM, SkladistaDV)
                If m = -1 Then
                    Rw = dsSkladista.Tables.Item(0).NewRow
                    Rw("Red_br") = dRed_br
                    Rw("Tip") = 3
                    Rw("ImeTipa") = "Maloprodaja"
                    Rw("ImeSkl") = "Skladište" + dRed_br.ToString
                    dsSkladista.Tables.Item(0).Rows.Add(Rw)
                    Rw.EndEdit()
                End If
                btnFiskaliziraj.Visible = True
                btnFiskalizacije.Visible = True
            End If
            If TMODUL = 9 Then
                Dim m As Object
                m = _findRowJedanPoJedan0("4", "Tip", SkladistaCM, SkladistaDV)
                If m = -1 Then
                    Rw = dsSkladista.Tables.Item(0).NewRow
                    Rw("Red_br") = dRed_br
                    Rw("Tip") = 4
                    Rw("ImeTipa") = "Ugostiteljstvo"
                    Rw("ImeSkl") = "Skladište" + dRed_br.ToString
                    dsSkladista.Tables.Item(0).Rows.Add(Rw)
                    Rw.EndEdit()
                End If
            End If


            If showStatus = True Then
                If SQLSPOJEN = False Then
                    frmstat.Close()
                End If
            End If

            ' In picking mode Preslikaj takes the place of OK, and the edit checkbox is hidden.
            If PRESLIKAJ = False Then
                btnPreslikaj.Visible = False
            Else
                btnPreslikaj.Left = btnOK.Left
                btnOK.Visible = False
                CheckBox1.Visible = False
            End If

            '---------------------
            If DODAVANJE = False Then
                btnDodaj.Visible = False
                btnBrisi.Visible = False
                C1TrueDBGrid1.AllowAddNew = False
                C1TrueDBGrid1.Splits(0, 0).Locked = True
            Else
                btnDodaj.Visible = True
                btnBrisi.Visible = True
                C1TrueDBGrid1.AllowAddNew = True
                C1TrueDBGrid1.Splits(0, 0).Locked = False
            End If
            '---------------------
            If PreslIzdvTipSkl <> 0 Then SP1 = "Tip=" + PreslIzdvTipSkl.ToString
            If PreslIzdvTipSkl = 13 Then SP1 = "Tip In (1,3)"
            SkladistaDV.RowFilter = SP1
            Dim SklIndex As Object
            ' Moves to the warehouse held in SklBroj when it is found in the filtered view;
            ' otherwise the position stays where it was.
            SklIndex = _findRowLike(SklBroj, "Red_br", SkladistaCM)
            If SklIndex > -1 Then SkladistaCM.Position = SklIndex

            ' Whatever was chosen above, the form always opens read-only. Only checking CheckBox1
            ' unlocks the grid and shows Dodaj and Brisi.
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            btnDodaj.Visible = False
            btnBrisi.Visible = False
            C1TrueDBGrid1.AllowAddNew = False

            Dim bt As Bitmap = CType(btnDodaj.Image, Bitmap) : bt.MakeTransparent()
            bt = CType(btnBrisi.Image, Bitmap) : bt.MakeTransparent()
            bt = CType(btnIzlaz.Image, Bitmap) : bt.MakeTransparent() : bt = CType(btnPreslikaj.Image, Bitmap) : bt.MakeTransparent()

            ' From here on SpremiDataSet will run its save, because it exits early while SQLSPOJEN
            ' is False.
            SQLSPOJEN = True : PROMJENA = False
            DUGME = False
            ' Opens as given up (PONISTI True), which the window's X leaves as it is; Preslikaj answers the pick.
            PONISTI = True

            Prevedi(Me, 0, JEZIK)

            SrediDugmadImages(Me)
            ' With STATDOZV = 3 the checkbox is shown but disabled, so editing cannot be switched
            ' on.
            If STATDOZV = 3 Then

                CheckBox1.Visible = True
                CheckBox1.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If frmstat IsNot Nothing Then frmstat.Close()
            PONISTI = True
            ' The close is posted rather than called, so it runs after Load has returned.
            ' FormClosing then skips the save if the view was never built.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Keeps the grid's edit look and the button states in step with the current row. Landing on
    ''' the add-new row triggers DodajRed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim tRowDV As DataRowView
        Try
            Dim n, ContainsPDV, GOR_Col, gorField, DOLJ_Col, DoljField As Object
            n = SkladistaDV.Count
            GOR_Col = C1TrueDBGrid1.Row
            ' With an empty view there is no current row to read, so nothing is updated.
            If n = 0 Then
                Exit Sub
            End If
            DOLJ_Col = C1TrueDBGrid1.Col

            DoljField = C1TrueDBGrid1.Columns.Item(DOLJ_Col).datafield
            ' A solid border marks cells that cannot be edited, either because the whole split is
            ' locked or because the column is locked; a dotted border marks editable cells.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(DoljField).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder

                End If
            End If
            ' Row indexes run from 0 to Count-1, so a Row equal to Count is the grid's add-new
            ' line; with 3 warehouses that is Row 3.
            If GOR_Col = n Then
                DodajRed()
                ' DodajRed leaves PONISTI True when it refused to add a row; the name column then
                ' stays locked and Brisi is disabled.
                If PONISTI = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ImeSkl").Locked = True
                    btnBrisi.Enabled = False
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ImeSkl").Locked = False
                    btnBrisi.Enabled = True
                End If
            Else
                btnBrisi.Enabled = True
            End If

            ContainsPDV = False
            ' OK and Brisi are only enabled on warehouses whose Tip matches the current module,
            ' using the same module-to-type mapping as Load.
            tRowDV = SkladistaCM.Current
            gorField = tRowDV("Tip")
            If TMODUL = 5 Then
                If gorField = 1 Then
                    btnOK.Enabled = True
                    btnBrisi.Enabled = True
                Else
                    btnOK.Enabled = False
                    btnBrisi.Enabled = False
                End If
            End If

            If TMODUL = 4 Or TMODUL = 11 Then
                If gorField = 2 Then
                    btnOK.Enabled = True
                    btnBrisi.Enabled = True
                Else
                    btnOK.Enabled = False
                    btnBrisi.Enabled = False
                End If
            End If
            If TMODUL = 6 Then
                If gorField = 3 Then
                    btnOK.Enabled = True
                    btnBrisi.Enabled = True
                Else
                    btnOK.Enabled = False
                    btnBrisi.Enabled = False
                End If
            End If
            If TMODUL = 9 Then
                If gorField = 4 Then
                    btnOK.Enabled = True
                    btnBrisi.Enabled = True
                Else
                    btnOK.Enabled = False
                    btnBrisi.Enabled = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends a warehouse numbered one past the highest Red_br in the whole table and moves the
    ''' grid onto it. PONISTI reports the outcome: False means a row was added, and True means the
    ''' request was refused.
    ''' </summary>
    Public Sub DodajRed()
        Try

            Dim Rw As DataRow
            Dim n, c As Object
            Dim tRowDV As DataRowView
            ' With STATDOZV = 3 data may not be changed, so nothing is added and PONISTI is left
            ' as it was.
            If STATDOZV = 3 Then
                Exit Sub
            End If

            ' A non-empty default lets the empty-name check below pass when the view has no rows.
            Dim imeSkl As Object = "xxyy"
            If SkladistaDV.Count > 0 Then
                tRowDV = SkladistaCM.Current
                c = tRowDV("ImeSkl")
                ' Refuses a new row while the current warehouse has no name.
                If c = "" Then
                    C1TrueDBGrid1.Focus()
                    PONISTI = True
                    Exit Sub
                End If

                tRowDV = SkladistaDV.Item(SkladistaDV.Count - 1)
                ' The maximum comes from the table, not from the view, so rows hidden by the type
                ' filter still count; if the view shows 1 and 3 but the table holds 7, the new row
                ' gets 8.
                n = dsSkladista.Tables.Item(0).Compute("Max(Red_br)", "")
                imeSkl = tRowDV("ImeSkl")
                n += 1
            Else
                n = 1

            End If

            ' Also refuses when the last row in the view has an empty name.
            If imeSkl = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                Exit Sub
            End If
            Rw = dsSkladista.Tables.Item(0).NewRow
            Rw("Red_br") = n
            ' Str puts a leading space before positive numbers, and Trim removes it, so 8 gives
            ' "Skladište8".
            Rw("ImeSkl") = "Skladište" + Trim(Str(n))
            '5 veleprodaja
            If TMODUL = 5 Then
                Rw("Tip") = 1
                Rw("ImeTipa") = "Veleprodaja"
            End If

            If TMODUL = 4 Or TMODUL = 11 Then
                Rw("Tip") = 2
                Rw("ImeTipa") = "Materijalno"
            End If

            If TMODUL = 6 Then
                Rw("Tip") = 3
                Rw("ImeTipa") = "Maloprodaja"
            End If

            If TMODUL = 9 Then
                Rw("Tip") = 4
                Rw("ImeTipa") = "Ugostiteljstvo"
            End If

            dsSkladista.Tables.Item(0).Rows.Add(Rw)
            Rw.EndEdit()
            Dim mx As Object
            mx = SkladistaCM.Position
            ' The new row has the highest Red_br, so it sorts last; setting the position to Count
            ' lands on it because CurrencyManager clamps the position to the last row.
            SkladistaCM.Position = SkladistaDV.Count
            C1TrueDBGrid1.Col = 1
            C1TrueDBGrid1.Focus()
            PONISTI = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current warehouse only if every guard passes. The deletion just marks the row,
    ''' and it reaches the database when SpremiDataSet runs on closing.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim tRowDV As DataRowView
            Dim rredbr As Object
            ' One warehouse must always remain, and warehouse number 1 can never be deleted.
            If SkladistaDV.Count = 1 Then
                MsgBox("Ne možete obrisati zadnje skladište.")
                Exit Sub
            End If
            tRowDV = SkladistaCM.Current
            rredbr = tRowDV("Red_br")
            If rredbr = 1 Then
                MsgBox("Ne možete obrisati skladište broj 1.")
                Exit Sub
            End If


            If SkladistaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim RadnaJedinica As Object
            Dim SklBr As Object
            RadnaJedinica = tRowDV("Tip")
            SklBr = tRowDV("Red_br")

            Dim ImeKolone As Object
            Dim NemaRobe As Object
            ' Each warehouse has its own stock column in Roba; warehouse 3 is checked in
            ' "TekKol3". A DBNull value counts as 0.
            ImeKolone = "TekKol" + SklBr.ToString
            NemaRobe = True
            Dim Itm1 As DataRowView
            Dim TekKol, UItm1 As Object
            For Each Itm1 In RobaDV
                UItm1 = Itm1.Row
                TekKol = 0
                If Not IsDBNull(UItm1.Item(ImeKolone)) Then
                    TekKol = UItm1.Item(ImeKolone)
                End If
                If TekKol > 0 Then
                    NemaRobe = False
                    Exit For
                End If
            Next
            If NemaRobe = False Then
                MsgBox("Ne možete obrisati skladište na kojem još ima robe.")
                Exit Sub
            End If
            ' Str yields "BrSkl= 3" for 3, and the filter parser accepts the space. Any DokStavke
            ' row for this warehouse blocks the deletion.
            DokStavkeDV.RowFilter = "BrSkl=" + Str(SklBr)
            If DokStavkeDV.Count > 0 Then
                MsgBox("Ne možete obrisati skladište na kojem je bilo prometa.")
                Exit Sub
            End If


            If MessageBox.Show("Brišete skladište?" + vbCr + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
            tRowDV.Delete()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Commits the pending grid edit, sends the Skladista changes through ws or DAcc, and then
    ''' empties the table. An exception sets SpremanjeNeuspjelo and skips the Clear, so the edits
    ''' stay in memory.
    ''' </summary>
    Private Sub SpremiDataSet()
        Dim tstatus1 As frmStatus = Nothing
        Try
            SpremanjeNeuspjelo = False
            tstatus1 = New frmStatus
            tstatus1.Show(prc("Snimam ...") + vbCr + prc("Pričekajte... "))

            ' Leaving here still runs the Finally block, so the status window is closed.
            If SQLSPOJEN = False Then
                Exit Sub
            End If
            ' Without EndCurrentEdit, a cell still being edited would not be in the row yet, and
            ' HasChanges could miss it.
            If SkladistaCM IsNot Nothing Then SkladistaCM.EndCurrentEdit()
            If dsSkladista.HasChanges Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If PREKO_WEB_SERVISA = True Then
                    Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = nc
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ' Only the Skladista table is written back with its original query; Roba and
                    ' DokStavke are only read.
                    ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Skladista", dsSkladista, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Skladista", dsSkladista, TConnStr3)
                End If
            End If
            ' Runs even when there were no changes, so every successful close leaves the table
            ' empty.
            dsSkladista.Tables(0).Clear()
        Catch ex As Exception
            SpremanjeNeuspjelo = True
            MessageBox.Show(ex.Message)
        Finally
            If tstatus1 IsNot Nothing Then tstatus1.Close()
        End Try
    End Sub


    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        If STATDOZV = 3 Then 'preko lib zabranjujemo promjene podataka
            Exit Sub
        End If
        ' Without the multi-warehouse option, adding is refused with a message.
        If VRZ_SKLADISTA = False Then
            MsgBox("Vaša verzija ne omogućuje rad s više skladišta.")
        Else
            DodajRed()
        End If
    End Sub

    ''' <summary>
    ''' Flips edit mode on each change. When it is on, the grid accepts new rows, Dodaj and Brisi
    ''' are shown, and the ImeSkl, KontoSkl and KontoRuc columns become white and editable. When it
    ''' is off, those columns are grey and locked again.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If OMOGIZM = False Then
            OMOGIZM = True
        Else
            OMOGIZM = False
        End If
        If OMOGIZM = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
            C1TrueDBGrid1.Splits(0).DisplayColumns("ImeSkl").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoSkl").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoRuc").Style.BackColor = Color.White
            btnDodaj.Visible = True
            btnBrisi.Visible = True
            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0).DisplayColumns("ImeSkl").Style.Locked = False
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoSkl").Style.Locked = False
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoRuc").Style.Locked = False
            C1TrueDBGrid1.Refresh()
        Else
            Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Splits(0).DisplayColumns("ImeSkl").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoSkl").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoRuc").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            btnDodaj.Visible = False
            btnBrisi.Visible = False
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.Splits(0).DisplayColumns("ImeSkl").Style.Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoSkl").Style.Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("KontoRuc").Style.Locked = True
            C1TrueDBGrid1.Refresh()
        End If
        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Makes the current warehouse the working one by setting TekSkladiste, SklBroj and
    ''' TOznPoslProst, and then recalculates stock through OdrediGTekKol.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Cskl As Object
        DUGME = True

        Dim tRowDV As DataRowView
        tRowDV = SkladistaCM.Current
        Cskl = tRowDV("ImeSkl")
        TekSkladiste = Cskl

        Dim C2 As Object
        C2 = tRowDV("Red_br")
        SklBroj = C2
        TOznPoslProst = tRowDV("OznPoslProst")

        OdrediGTekKol(SklBroj)

        ' From here errors are ignored, so a failure to update the main form's label still lets
        ' the form close.
        On Error Resume Next

        glForm.lblSkladiste.Text = TekSkladiste

        Me.Close()
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Marks the form as cancelled so the caller treats no warehouse as picked.
        DUGME = True
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        Dim tRowDV As DataRowView

        ' With nothing in the view, the form closes as if cancelled.
        If SkladistaDV.Count = 0 Then
            DUGME = True
            PONISTI = True
            Me.Close()
            Exit Sub

        End If

        tRowDV = SkladistaCM.Current

        ' The picked warehouse is handed over through the presl variables, and PONISTI False tells
        ' the caller that a pick was made.
        preslImeSkl = tRowDV("ImeSkl")
        preslRedBrSkl = tRowDV("Red_br")
        preslTipSkl = tRowDV("Tip")

        DUGME = True
        PONISTI = False
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Sortiram.
        SkladistaDV.Sort = "Red_br"

    End Sub

    Private Sub btnFiskaliziraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Passes the current warehouse's name, number and type through the presl variables to the list
    ''' form, which is shown modally.
    ''' </summary>
    Private Sub btnFiskalizacije_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiskalizacije.Click

        If SkladistaDV.Count = 0 Then
            Exit Sub
        End If

        Dim tRowDV As DataRowView
        tRowDV = SkladistaCM.Current
        preslImeSkl = tRowDV("ImeSkl")
        preslRedBrSkl = tRowDV("Red_br")
        preslTipSkl = tRowDV("Tip")
        Dim frm As New frmListFiskSklad
        frm.ShowDialog()
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the current warehouse's fiscal fields into the presl variables, with DBNull turned
    ''' into an empty string. It then lets frmFiskPoslProst edit them modally and writes them back
    ''' to the row.
    ''' </summary>
    Private Sub btnFiskaliziraj_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiskaliziraj.Click
        If SkladistaDV.Count = 0 Then
            Exit Sub
        End If

        Dim tRowDV As DataRowView
        tRowDV = SkladistaCM.Current
        preslImeSkl = tRowDV("ImeSkl")
        preslRedBrSkl = tRowDV("Red_br")
        preslTipSkl = tRowDV("Tip")

        preslFiskalizirano = ""
        preslOIBSkl = ""
        preslOznPoslProst = ""
        preslUlica = ""
        preslKucBroj = ""
        preslDodKucBroj = ""
        preslBrojPoste = ""
        preslNaselje = ""
        preslOpcina = ""
        preslRadVr = ""
        preslDatPoc = ""

        If IsDBNull(tRowDV("Fiskalizirano")) = False Then
            preslFiskalizirano = tRowDV("Fiskalizirano")
        End If
        If IsDBNull(tRowDV("OIBSkl")) = False Then
            preslOIBSkl = tRowDV("OIBSkl")
        End If
        If IsDBNull(tRowDV("OznPoslProst")) = False Then
            preslOznPoslProst = tRowDV("OznPoslProst")
        End If
        If IsDBNull(tRowDV("Ulica")) = False Then
            preslUlica = tRowDV("Ulica")
        End If
        If IsDBNull(tRowDV("KucBroj")) = False Then
            preslKucBroj = tRowDV("KucBroj")
        End If
        If IsDBNull(tRowDV("DodKucBroj")) = False Then
            preslDodKucBroj = tRowDV("DodKucBroj")
        End If
        If IsDBNull(tRowDV("BrojPoste")) = False Then
            preslBrojPoste = tRowDV("BrojPoste")
        End If
        If IsDBNull(tRowDV("Naselje")) = False Then
            preslNaselje = tRowDV("Naselje")
        End If
        If IsDBNull(tRowDV("Opcina")) = False Then
            preslOpcina = tRowDV("Opcina")
        End If

        If IsDBNull(tRowDV("RadVr")) = False Then
            preslRadVr = tRowDV("RadVr")
        End If
        If IsDBNull(tRowDV("DatPoc")) = False Then
            preslDatPoc = tRowDV("DatPoc")
        End If

        Dim frm As New frmFiskPoslProst
        frm.ShowDialog()
        frm.Dispose()

        ' All fields are written back even if the dialog changed nothing. DatPoc is written only
        ' when the value reads as a date, so an empty value leaves the stored one in place.
        tRowDV("Fiskalizirano") = preslFiskalizirano
        tRowDV("OIBSkl") = preslOIBSkl
        tRowDV("OznPoslProst") = preslOznPoslProst
        tRowDV("Ulica") = preslUlica
        tRowDV("KucBroj") = preslKucBroj
        tRowDV("DodKucBroj") = preslDodKucBroj
        tRowDV("BrojPoste") = preslBrojPoste
        tRowDV("Naselje") = preslNaselje
        tRowDV("Opcina") = preslOpcina
        tRowDV("RadVr") = preslRadVr
        If IsDate(preslDatPoc) Then tRowDV("DatPoc") = preslDatPoc

        ' Commits the edit to the row; it reaches the database when SpremiDataSet runs on closing.
        tRowDV.EndEdit()

        ' Keeps the shared premises mark in step with what the dialog returned.
        TOznPoslProst = preslOznPoslProst
    End Sub
End Class
