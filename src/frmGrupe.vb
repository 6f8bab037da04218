Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlTypes
Public Class frmGrupe
    Dim ListGrpDV As DataView
    Dim ListGrpCM As CurrencyManager

    Dim StrSQLP(3) As String
    Dim ImenaTablica(3) As String

    Public glForm As frmGlavna
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow
    Dim TRed_br
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    Dim TConnStr3
    Dim TekPath

    ''' <summary>
    ''' Closing runs Kontrola first. If a row has a code but no name, the close is cancelled and
    ''' focus goes back to the grid so the name can be typed. Otherwise pending edits are saved and
    ''' the ListGrp rows are cleared from the dataset.
    ''' </summary>
    Private Sub frmGrupe_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Kontrola() = True Then
                e.Cancel = True
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            SpremiDataSet()
            Me.dsListGrp.Tables(0).Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If Me.dsListGrp.HasChanges Then
                If OdustaniOdZatvaranja() Then e.Cancel = True
            End If
        End Try
    End Sub

    Private Sub frmGrupe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' TekPath, the application base folder, is the default report location used later by
            ' Stampaj.
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Indexes 1 to 3 of StrSQLP and ImenaTablica pair each query with the table name its
            ' result is stored under. The count 3 passed to the load calls matches them, and index
            ' 0 stays unset. StrSQLP(1) is reused by SpremiDataSet as the select command for
            ' saving ListGrp.
            StrSQLP(1) = "SELECT * FROM ListGrp"
            ImenaTablica(1) = "ListGrp"
            StrSQLP(2) = "SELECT * FROM Postava"
            ImenaTablica(2) = "Postava"
            StrSQLP(3) = "SELECT * FROM Dummy"
            ImenaTablica(3) = "Dummy"
            ' Authent 1 builds a connection string with integrated Windows security. Any other
            ' value puts the login name and password into the string instead.
            If ZDekl.Authent = 1 Then 'sa Integrated Security=SSPI
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";" + "Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";" + "User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccessLayer.DataAccess
            ' The web service proxy and the local data layer take the same query arrays, database
            ' name and connection string. Only the transport differs, chosen by PREKO_WEB_SERVISA.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCreds As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCreds
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Merge copies the returned tables into dsListGrp. This makes ListGrp, Postava and
                ' Dummy reachable by name for the grid, saving, printing and spremiDummy.
                dsListGrp.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsListGrp.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr3))
            End If

            ' ListGrpCM comes from the form's BindingContext for this view, so its Current and
            ' Position follow the grid's row in the view's sort order. Every handler below reads
            ' the selected row through it.
            ListGrpDV = New DataView
            With ListGrpDV
                .Table = Me.dsListGrp.Tables("ListGrp")
                .Sort = "Sifra"
            End With
            ListGrpCM = Me.BindingContext(ListGrpDV)

            With C1TrueDBGrid1
                .SetDataBinding(ListGrpDV, "", True)
                ' An empty table has no cell to highlight, so no marquee is drawn.
                If ListGrpDV.Count > 0 Then
                    .MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    .MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                End If
            End With

            ' Every row's Oznaka is set to 0 so no group starts marked. EndEdit commits each value
            ' to its row.
            Dim count As Integer = 1
            Dim rv As DataRowView
            For Each rv In ListGrpDV
                Dim nRow As DataRow
                nRow = rv.Row
                nRow("Oznaka") = 0
                nRow.EndEdit()
                count += 1
            Next
            ' Oznaka is shown as a checkbox where stored 0 means unchecked and 1 means checked.
            ' CycleOnClick toggles it with a single click, and btnPreslikaj later reads these
            ' values to find the marked groups.
            Dim c1vi As C1.Win.C1TrueDBGrid.ValueItems
            c1vi = C1TrueDBGrid1.Columns("Oznaka").ValueItems
            c1vi.Translate = True
            c1vi.CycleOnClick = True
            c1vi.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.CheckBox
            c1vi.Values.Clear()
            c1vi.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("0", False))
            c1vi.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("1", True))
            ' The three entries pick a report layout. Stampaj turns SelectedIndex 0 to 2 into
            ' OBLIK 1 to 3.
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            ' PONISTI starts True, so any way of leaving the form other than btnPreslikaj reports
            ' to the caller that nothing was chosen.
            ZDekl.PONISTI = True
            SrediDugmadImages(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' DodajRed appends one blank row and moves the grid to it. It refuses when STATDOZV is 3, when
    ''' the current row's name is empty, or when the last row's name is empty, so at most one
    ''' unnamed row waits at a time.
    ''' </summary>
    Public Sub DodajRed()
        Try
            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If
            Dim NewRow As DataRow
            Dim br As Integer
            Dim TekNaziv
            Dim ZadnjiNaziv

            ' With the sort cleared, the view keeps table order. The appended row is then the last
            ' item, which is where Position is sent below.
            ListGrpDV.Sort = ""

            ' The placeholder is not empty, so the empty-name check below passes when the grid has
            ' no rows. For example, with an empty grid, br becomes 1, ZadnjiNaziv keeps the
            ' placeholder and the row is added.
            ZadnjiNaziv = "xxyy"
            If ListGrpDV.Count > 0 Then   'ima li već redaka u gridu
                Dim rv As DataRowView
                rv = ListGrpCM.Current
                TekNaziv = rv.Item("Naziv")
                If TekNaziv = "" Then
                    Me.C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
                ' The last row is checked as well because it can differ from the current one. If
                ' the current row is named but the last row is blank, no row is added and focus
                ' returns to the grid.
                rv = ListGrpDV.Item(ListGrpDV.Count - 1)
                ZadnjiNaziv = rv.Item("Naziv")
                br += 1
            Else 'nema redaka
                br = 1
            End If
            If ZadnjiNaziv = "" Then
                Me.C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If

            ' Sifra and Naziv start as empty strings rather than null. This keeps the Trim
            ' comparisons in Kontrola and the KeyPress handler working on text.
            NewRow = Me.dsListGrp.Tables(0).NewRow
            NewRow("Naziv") = ""
            NewRow("Sifra") = ""
            NewRow("Oznaka") = 0
            Me.dsListGrp.Tables(0).Rows.Add(NewRow)
            NewRow.EndEdit()
            Dim pos
            pos = ListGrpCM.Position
            ' Setting Position to the view's count aims at the end of the view, where the new row
            ' sits while the sort is cleared. Column 0 is then selected so typing starts in the
            ' first column.
            ListGrpCM.Position = ListGrpDV.Count
            C1TrueDBGrid1.Col = 0
            Me.C1TrueDBGrid1.Focus()
            ' A group added is not one picked: PONISTI False goes back to the caller only from Preslikaj.
            ZDekl.PONISTI = True
            C1TrueDBGrid1.Col = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        ' This repeats the STATDOZV test inside DodajRed, so the button does nothing in that case.
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If
        DodajRed()
    End Sub

    ''' <summary>
    ''' The checkbox switches Sifra and Naziv between editable mode and read-only mode. Editable
    ''' means white and unlocked, with Add and Delete enabled. Read-only means grey and locked, with
    ''' both buttons disabled. Oznaka is never locked here, so groups can be marked in either mode.
    ''' </summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim j As Object
        Dim cl As Object
        j = C1TrueDBGrid1.Col
        cl = C1TrueDBGrid1.Columns.Item(j).datafield
        If chkOmogIzmj.Checked = True Then
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(cl).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
        Else 'check=False
            Me.C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = True
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False

        End If
        Me.C1TrueDBGrid1.Focus()
    End Sub

    Public Sub SpremiDataSet()
        ' EndCurrentEdit must run first. A cell still being typed into is not yet in the
        ' DataTable, so HasChanges would miss it.
        If ListGrpCM IsNot Nothing Then ListGrpCM.EndCurrentEdit()
        If Me.dsListGrp.HasChanges Then
            Cursor.Current = Cursors.WaitCursor
            'trenutacha jedina tabela za update base
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCreds As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCreds
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Only ListGrp is written back, using StrSQLP(1) as its select command.
                ' AcceptChanges afterwards clears the change state of every table in dsListGrp, so
                ' a second call saves nothing until new edits are made.
                ws.UpdateDst(StrSQLP(1), ZDekl.IMELISTMDB, "ListGrp", Me.dsListGrp, TConnStr3)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMELISTMDB, "ListGrp", Me.dsListGrp, TConnStr3)
            End If
            dsListGrp.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Delete only marks the current row as Deleted. The database sees the delete on the next
    ''' SpremiDataSet, normally when the form closes. With no rows, the handler just refocuses the
    ''' grid.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Dim rv As DataRowView
        Try
            If ListGrpDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            rv = ListGrpCM.Current
            If MessageBox.Show("Brišete grupu artikala?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
            rv.Delete()
            Me.C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Kontrola returns True when there is an error. It first deletes every row whose code and name
    ''' are both blank. It then looks for the first row with a code but no name, shows a message,
    ''' passes that code to _findRowJedanPoJedan0 and selects column 1. The loop runs backwards so
    ''' that deleting a row does not shift indexes still to be visited.
    ''' </summary>
    Private Function Kontrola()
        Dim greska As Boolean = False
        Dim sifra, naziv
        Dim i
        For i = (ListGrpDV.Count - 1) To 0 Step -1
            Dim rv As DataRowView
            rv = ListGrpDV.Item(i)
            sifra = rv.Item("Sifra") : naziv = rv.Item("Naziv")
            If Trim(sifra) = "" And Trim(naziv) = "" Then
                rv.Delete()
            End If
        Next
        Dim tblCopy As DataTable
        ' The check runs over a copy with AcceptChanges applied, which drops the rows just marked
        ' deleted. Reading values from deleted rows in the original table would throw. For
        ' example, with rows (A1, blank) and (blank, blank), the second row is deleted, the copy
        ' holds only A1, and the missing name is reported.
        tblCopy = dsListGrp.Tables("ListGrp").Copy
        tblCopy.AcceptChanges()
        Dim rw As DataRow
        For Each rw In tblCopy.Rows
            sifra = rw.Item("Sifra") : naziv = rw.Item("Naziv")
            If Trim(sifra) <> "" And Trim(naziv) = "" Then
                MsgBox("Niste upisali naziv.")
                _findRowJedanPoJedan0(sifra, "Sifra", ListGrpCM, ListGrpDV)
                greska = True
                C1TrueDBGrid1.Col = 1
                Exit For
            End If
        Next
        Return greska
    End Function

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Setting PONISTI True tells the caller the form was cancelled.
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The result is returned through shared variables. PreslSifraGrupe and PreslNazivGrupe come
    ''' from the current row. PreslSelectSifraGrupe is a list of codes separated by ", ". Checked
    ''' Oznaka boxes take precedence, and the grid's selected rows are used only when no box is
    ''' checked. An empty view returns with PONISTI unchanged.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        If ListGrpDV.Count = 0 Then Exit Sub
        ZDekl.PONISTI = False
        Dim rv As DataRowView
        rv = ListGrpCM.Current
        PreslSifraGrupe = rv.Item("Sifra")
        PreslNazivGrupe = rv.Item("Naziv")
        PreslSelectSifraGrupe = ""
        Dim rwX As DataRowView
        ' pom becomes True as soon as any row in the view has Oznaka 1.
        Dim pom = False
        For Each rwX In ListGrpDV
            Dim rw As DataRow = rwX.Row
            If rw.Item("Oznaka") = 1 Then
                pom = True
            End If
        Next

        If pom = False Then
            If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                Dim posTD As Long
                Dim rv1 As DataRowView
                Dim sifraProj
                Dim pSelRed
                Dim i
                ' Each SelectedRows entry is a row index into the view, used to read that row's
                ' Sifra. For example, codes 01, 02 and 03 with rows 0 and 2 selected give "01, 03,
                ' ".
                For Each pSelRed In C1TrueDBGrid1.SelectedRows()
                    posTD = CType(pSelRed, Long)
                    rv1 = ListGrpDV.Item(posTD)
                    sifraProj = rv1.Item("Sifra")
                    i = posTD
                    PreslSelectSifraGrupe = PreslSelectSifraGrupe + sifraProj + ", "
                Next
            End If
            If PreslSelectSifraGrupe <> "" Then
                ' Left with the length minus 2 removes the final ", ", so the example above
                ' becomes "01, 03".
                PreslSelectSifraGrupe = Microsoft.VisualBasic.Left(PreslSelectSifraGrupe, (Len(PreslSelectSifraGrupe) - 2))
            End If
        Else
            Dim pomSifra = ""
            ' Codes of every checked row are appended in view order, each followed by ", ".
            For Each rwX In ListGrpDV
                Dim rw As DataRow = rwX.Row
                pomSifra = rw.Item("Sifra")
                If rw.Item("Oznaka") = 1 Then
                    PreslSelectSifraGrupe = PreslSelectSifraGrupe + pomSifra + ", "
                End If
            Next
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keystrokes in the Naziv column are swallowed while the current row's Sifra is blank, so a
    ''' name can only be typed after a code.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim j As Object
        Dim cl As Object
        j = C1TrueDBGrid1.Col
        cl = C1TrueDBGrid1.Columns.Item(j).datafield
        If cl = "Naziv" Then
            Dim rv As DataRowView
            rv = ListGrpCM.Current
            If Trim(rv.Item("Sifra")) = "" Then
                e.Handled = True 'onima oznakama nisu usipan ime grupe
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The marquee follows the current column. Oznaka always gets a cell border because it can be
    ''' toggled. Other columns are highlighted when locked and bordered when editable.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim j As Object
            Dim cl As Object
            j = C1TrueDBGrid1.Col
            cl = C1TrueDBGrid1.Splits(0).DisplayColumns(j).DataColumn.DataField
            If cl = "Oznaka" Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(cl).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    ''' <summary>
    ''' Clicking the label restores the Sifra sort that DodajRed clears, which moves newly added
    ''' rows into code order.
    ''' </summary>
    Private Sub txtSortiraj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSortiraj.Click

        With ListGrpDV
            .Sort = "Sifra"
        End With
    End Sub

    ''' <summary>
    ''' Together with MouseMove, this makes the label behave like a link: blue while the pointer is
    ''' over it, black again after it leaves.
    ''' </summary>
    Private Sub txtSortiraj_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSortiraj.MouseLeave
        txtSortiraj.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub txtSortiraj_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSortiraj.MouseMove
        txtSortiraj.ForeColor = System.Drawing.Color.Blue
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        ' Stampaj takes 0 to show the report on screen and 1 to send it to the printer.
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)

    End Sub

    ''' <summary>
    ''' Stampaj prepares shared state for the print routines in Funkcije. It saves settings through
    ''' spremiPostavuUBazu, resets the Dummy row, then sets the report name, layout, full path and
    ''' sort fields in ZDekl. Finally it hands over dsListGrp as the report data. DEST 0 shows the
    ''' report on screen; any other value prints it.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim AppPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim ParentPath As String = IO.Directory.GetParent(AppPath).FullName
        ParentPath = IO.Directory.GetParent(ParentPath).FullName
        Dim KnjigPath As String = ParentPath + "\Knjig"
        Cursor.Current = Cursors.WaitCursor
        Funkcije.spremiPostavuUBazu(Me, Me.dsListGrp)
        spremiDummy()
        ZDekl.ImeReporta = "ListGrp"
        ZDekl.OBLIK = Me.ListBox1.SelectedIndex + 1
        ' For example, choosing the second entry gives SelectedIndex 1, OBLIK 2 and the file
        ' ListGrp2.rpt. Str puts a leading space before positive numbers, which Trim removes.
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        Dim LOKACIJA = TekPath
        ' Reports come from a network folder when MREZNIREPORTI is set, otherwise from the
        ' application folder. The subfolder depends on TMODUL: 4 or 11 selects MatReporti, 5
        ' selects RobReporti, and 6 selects MaloprReporti. For any other value, PunoImeReporta
        ' keeps whatever it already held.
        If ZDekl.MREZNIREPORTI = True Then
            LOKACIJA = ZDekl.MrezniReportiDir
        End If
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            ZDekl.PunoImeReporta = LOKACIJA + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        End If
        If ZDekl.TMODUL = 5 Then
            ZDekl.PunoImeReporta = LOKACIJA + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        End If
        If ZDekl.TMODUL = 6 Then
            ZDekl.PunoImeReporta = LOKACIJA + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        End If
        ZDekl.RPTSortTableIme = "ListGrp"

        ' With SPECSORTLA 0, the report sorts only on the field whose header was last clicked.
        ' Other values leave the sort fields as they were set elsewhere.
        If SPECSORTLA = 0 Then
            ZDekl.RPTSortField1 = ZDekl.HeadClickField 'sort samo po clicku na header
            ZDekl.RPTSortField2 = ""
            ZDekl.RPTSortField3 = ""
        End If

        ' The direction comes from the view's sort string. "Sifra" gives 1, while "Sifra DESC"
        ' ends in DESC and gives 2.
        If Microsoft.VisualBasic.Right(ListGrpDV.Sort, 4) = "DESC" Then
            ZDekl.RPTSortDirection = 2
        Else
            ZDekl.RPTSortDirection = 1
        End If
        ZDekl.dsRPT = Me.dsListGrp
        If DEST = 0 Then
            Funkcije.stampajReportNaEkran(ZDekl.OBLIK)
        Else
            Funkcije.stampajReportNaPapir(ZDekl.OBLIK)
        End If
    End Sub
    ''' <summary>
    ''' spremiDummy leaves the Dummy table holding a row whose text fields are empty strings and
    ''' whose number fields are 0. If the table already has rows, the current one is reused;
    ''' otherwise a new row is created and added.
    ''' </summary>
    Sub spremiDummy()
        Dim KopirajReport As Object
        Dim dvBr As New DataView

        With dvBr
            .Table = dsListGrp.Tables("Dummy")
        End With
        Dim CMBr As CurrencyManager
        ' CMBr is taken from the BindingContext of the table itself, not of dvBr. Its Current is
        ' therefore the position on the table's default binding.
        CMBr = Me.BindingContext(dsListGrp.Tables("Dummy"))
        Dim NewRow As DataRow
        If dvBr.Count = 0 Then
            KopirajReport = True
            NewRow = dsListGrp.Tables("Dummy").NewRow
        Else
            KopirajReport = False
            Dim rv As DataRowView
            rv = CMBr.Current
            NewRow = rv.Row
        End If
        NewRow("Text1") = ""
        NewRow("Text2") = ""
        NewRow("Text3") = ""
        NewRow("Text4") = ""
        NewRow("Text5") = ""
        NewRow("Text6") = ""
        NewRow("Text7") = ""
        NewRow("Text8") = ""
        NewRow("Text9") = ""
        NewRow("Text10") = ""
        NewRow("Text11") = ""
        NewRow("Text12") = ""
        NewRow("Text13") = ""
        NewRow("Text14") = ""
        NewRow("Text15") = ""
        NewRow("Text16") = ""
        NewRow("Text17") = ""
        NewRow("Text18") = ""
        NewRow("Text19") = ""
        NewRow("Text20") = ""
        NewRow("Text21") = ""
        NewRow("Text22") = ""
        NewRow("Text23") = ""
        NewRow("Text24") = ""
        NewRow("Text25") = ""
        NewRow("Text26") = ""
        NewRow("Text27") = ""
        NewRow("Text28") = ""
        NewRow("Text29") = ""
        NewRow("Text30") = ""
        NewRow("Text31") = ""
        NewRow("Text32") = ""
        NewRow("Text33") = ""
        NewRow("Text34") = ""
        NewRow("Text35") = ""
        NewRow("Text36") = ""
        NewRow("Text37") = ""
        NewRow("Text38") = ""
        NewRow("Text39") = ""
        NewRow("Text40") = ""
        NewRow("Text41") = ""
        NewRow("Text42") = ""
        NewRow("Text43") = ""
        NewRow("Text44") = ""
        NewRow("Text45") = ""
        NewRow("Memo") = ""

        NewRow("Broj1") = 0
        NewRow("Broj2") = 0
        NewRow("Broj3") = 0
        NewRow("Broj4") = 0
        NewRow("Broj5") = 0
        NewRow("Broj6") = 0
        NewRow("Broj7") = 0
        NewRow("Broj8") = 0
        NewRow("Broj9") = 0
        NewRow("Broj10") = 0
        NewRow("Broj11") = 0
        NewRow("Broj12") = 0
        NewRow("Broj13") = 0
        NewRow("Broj14") = 0
        NewRow("Broj15") = 0
        NewRow("Broj16") = 0
        NewRow("Broj17") = 0
        NewRow("Broj18") = 0
        NewRow("Broj19") = 0
        NewRow("Broj20") = 0

        ' Only a newly created row needs Rows.Add; a reused row has already been changed in place.
        If KopirajReport = True Then
            dsListGrp.Tables("Dummy").Rows.Add(NewRow)
        End If

        NewRow.EndEdit()
        ' When the table ends up with exactly two rows, the second is deleted. AcceptChanges then
        ' removes it for good and commits the reset values, so the report reads one row and Dummy
        ' holds no pending changes.
        If dvBr.Count = 2 Then
            CMBr.Position = 1
            Dim rv As DataRowView
            rv = CMBr.Current
            rv.Delete()
            dsListGrp.Tables("Dummy").AcceptChanges()
        End If
    End Sub
End Class
