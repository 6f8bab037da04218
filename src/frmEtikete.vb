' Builds a list of labels to print and sends it to a report. On load it reads the UredTab table
' into dsKnjig and the Etikete table into dsRobList, either through the FenmeFen web service or
' through DataAccessLayer. Etikete rows with Tip=1 are the templates; each is copied BrKom times
' into Tip=2 rows, and the grid edits those copies. Adding, deleting and bulk-inserting rows keep
' Tip=2 rows numbered 1..n through Renumeriraj. Printing selects a report file by layout number
' and filters it to Tip=2. Connection details, the chosen layout and the report paths are held in
' shared variables from other modules.
Imports System.Data.OleDb
Imports System.IO
Public Class frmEtikete
    Dim LayOutFile
    ''' <summary>
    ''' Shows the Tip=1 template rows, sorted by Red_br; their BrKom sets how many copies are
    ''' generated.
    ''' </summary>
    Dim EtiketeDV1 As DataView
    ''' <summary>
    ''' Shows the Tip=2 working rows, sorted by Red_br. This view is bound to the grid and is the
    ''' target of every add, delete, renumber and print.
    ''' </summary>
    Dim EtiketeDV2 As DataView
    Dim UredTabDV As DataView
    Dim EtiketeCM1 As CurrencyManager
    Dim EtiketeCM2 As CurrencyManager
    Dim UredTabCM As CurrencyManager
    Public glForm As frmGlavna
    ''' <summary>
    ''' Only index 1 of these arrays is filled, and the count 1 is passed to the loaders along with
    ''' them.
    ''' </summary>
    Dim StrSQLP(1) As String, ImenaTablica(1) As String
    Dim StrSQLListe(2) As String, ImenaTablicaListe(2) As String
    Dim TConn2
    Dim TConnStr2
    Dim TConnStr3
    ''' <summary>
    ''' Web service client, used only when PREKO_WEB_SERVISA is True.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen
    Dim TekPath
    Private Sub frmEtikete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase()
            PONISTI = True
            DAcc = New DataAccessLayer.DataAccess
            Dim pom1
            pom1 = PrefiksBaza + "KnjigZ"
            ' The Extol setting selects the EXT_ variant of the KnjigZ database; any other value
            ' keeps the plain name.
            If TImeKrsnk <> "Extol" Then
                pom1 = PrefiksBaza + "KnjigZ"
            Else
                pom1 = PrefiksBaza + "EXT_KnjigZ"
            End If
            ' Authent=1 builds Windows-integrated connection strings; any other value puts LoginID
            ' and Password into them.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + pom1 + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + pom1 + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            StrSQLP(1) = "SELECT * FROM UredTab"

            ImenaTablica(1) = "UredTab"


            StrSQLListe(1) = "SELECT * FROM Etikete"

            ImenaTablicaListe(1) = "Etikete"


            ' Both branches merge the same two queries into the shared datasets, so the code below
            ' runs the same whichever source was used.
            If PREKO_WEB_SERVISA = True Then

                ' The web service call passes the database name and connection string, so the
                ' server opens the database on the client's behalf.
                Dim auth1 As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = auth1
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsKnjig.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, pom1, TConnStr2))

                dsRobList.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else

                dsKnjig.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, pom1, TConnStr2))

                dsRobList.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If
            ' UredTab rows are read in Red_br order, which sets the order in which their titles
            ' fill grid columns further down.
            UredTabDV = New DataView
            With UredTabDV
                .Table = dsKnjig.Tables("UredTab")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            EtiketeDV1 = New DataView
            With EtiketeDV1
                .Table = dsRobList.Tables("Etikete")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = "Tip=1"
                .Sort = "Red_br"
            End With
            EtiketeCM1 = Me.BindingContext(EtiketeDV1)

            EtiketeDV2 = New DataView
            With EtiketeDV2
                .Table = dsRobList.Tables("Etikete")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = "Tip=2"
                .Sort = "Red_br"
            End With
            EtiketeCM2 = Me.BindingContext(EtiketeDV2)
            ' The grid is bound to the Tip=2 view only, so the Tip=1 templates never appear in it.
            C1TrueDBGrid1.SetDataBinding(EtiketeDV2, "", True)
            ' Column 0 is never relabelled. Each enabled ETdod flag takes the next column from 1
            ' up. For example, with only ETdod1 and ETdod3 set, column 1 becomes "Ime firme" and
            ' column 2 becomes "Dobavljač".
            Dim Kolona As Object = 0
            If ETdod1 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Ime firme"
                Kolona = Kolona + 1
            End If
            If ETdod2 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Dokument"
                Kolona = Kolona + 1
            End If
            If ETdod3 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Dobavljač"
                Kolona = Kolona + 1
            End If
            If ETdod4 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Broj.kalk."
                Kolona = Kolona + 1
            End If
            If ETdod5 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Dod.tekst1"
                Kolona = Kolona + 1
            End If
            If ETdod6 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Dod.tekst2"
                Kolona = Kolona + 1
            End If
            If ETdod7 = 1 Then
                C1TrueDBGrid1.Columns.Item(Kolona + 1).Caption = "Dod.tekst3"
                Kolona = Kolona + 1
            End If

            ' UredTab titles are placed from column BrojDodEt+1 onward, one for each row whose
            ' Oznaka is 1. BrojDo ends as the last column that got a title.
            Dim BrojDo = BrojDodEt
            Dim row1 As DataRowView
            For Each row1 In UredTabDV
                With row1.Row
                    Dim Oznaka = .Item("Oznaka")
                    Dim Naslov = .Item("Naslov")
                    If Oznaka = 1 Then
                        C1TrueDBGrid1.Columns.Item(BrojDo + 1).Caption = Naslov
                        BrojDo = BrojDo + 1
                    End If
                End With
            Next
            Dim ii
            ' Every grid column after the last titled one is hidden.
            For ii = BrojDo + 1 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ii).Visible = False
            Next
            Dim row2 As DataRowView
            Dim j As Integer = 0
            ' The loop bound is read once at the start. Each pass deletes the row the currency
            ' manager is currently on, so all existing Tip=2 rows are removed before they are
            ' regenerated from the templates.
            For j = 0 To EtiketeDV2.Count - 1
                row2 = EtiketeCM2.Current
                row2.Delete()
            Next

            Dim Redoslijed
            Redoslijed = 1
            Dim i2
            Dim brKom
            Dim rowN As DataRowView

            ' Each template is expanded into BrKom copies, and Redoslijed keeps running across
            ' templates. For example, templates with BrKom 3 and 2 give five Tip=2 rows numbered 1
            ' to 5. A BrKom of 0 adds nothing for that template.
            For Each rowN In EtiketeDV1

                With rowN.Row
                    brKom = 0
                    brKom = .Item("BrKom")
                    For i2 = 1 To brKom
                        Dim RowNew = dsRobList.Tables("Etikete").NewRow
                        RowNew.Item("Red_br") = Redoslijed
                        RowNew.Item("Tip") = 2
                        RowNew.Item("Tekst1") = .Item("Tekst1")
                        RowNew.Item("Tekst2") = .Item("Tekst2")
                        RowNew.Item("Tekst3") = .Item("Tekst3")
                        RowNew.Item("Tekst4") = .Item("Tekst4")
                        RowNew.Item("Tekst5") = .Item("Tekst5")
                        RowNew.Item("Tekst6") = .Item("Tekst6")
                        RowNew.Item("Tekst7") = .Item("Tekst7")
                        RowNew.Item("Tekst8") = .Item("Tekst8")
                        RowNew.Item("Tekst9") = .Item("Tekst9")
                        RowNew.Item("Tekst10") = .Item("Tekst10")
                        RowNew.Item("Tekst11") = .Item("Tekst11")
                        RowNew.Item("Tekst12") = .Item("Tekst12")
                        RowNew.Item("Tekst13") = .Item("Tekst13")
                        RowNew.Item("Tekst14") = .Item("Tekst14")
                        RowNew.Item("Tekst15") = .Item("Tekst15")
                        RowNew.Item("Tekst16") = .Item("Tekst16")
                        RowNew.Item("Tekst17") = .Item("Tekst17")
                        RowNew.Item("Tekst18") = .Item("Tekst18")
                        RowNew.Item("Tekst19") = .Item("Tekst19")
                        RowNew.Item("Tekst20") = .Item("Tekst20")

                        dsRobList.Tables("Etikete").Rows.Add(RowNew)
                        RowNew.EndEdit()
                        Redoslijed = Redoslijed + 1
                    Next
                    .EndEdit()
                End With

            Next
            ' These eight entries correspond to report files Etikete1.rpt through Etikete8.rpt,
            ' through SelectedIndex+1 in Stampaj.
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.Items.Add("4.oblik")
            ListBox1.Items.Add("5.oblik")
            ListBox1.Items.Add("6.oblik")
            ListBox1.Items.Add("7.oblik")
            ListBox1.Items.Add("8.oblik")
            ListBox1.SetSelected(0, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    ''' <summary>
    ''' The cell border shows whether the current column can be edited: a solid border means it is
    ''' locked, a dotted border means it can be changed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange

        Try
            Dim ItemTekst1
            Dim ItemTekst2
            ItemTekst1 = C1TrueDBGrid1.Col
            ' The display column index is turned into its data field name, and the field name is
            ' then used to look up the Locked flag.
            ItemTekst2 = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ItemTekst1).DataColumn.DataField

            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ItemTekst2).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Appends one blank Tip=2 row, numbered one past the last row, and stops once Red_br reaches
    ''' 15.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            Dim RedLast As DataRowView
            Dim TekRBr, ZadRbr, PoslZapis

            PoslZapis = 15
            ' The first check uses the current row, and the second uses the last row in Red_br
            ' order. An empty view gives PoslZapis 0, so the first row gets 1.
            If EtiketeDV2.Count > 0 Then
                RedLast = EtiketeCM2.Current
                TekRBr = RedLast.Item("Red_br")
                If TekRBr = 15 Then
                    C1TrueDBGrid1.Focus()
                    PONISTI = True
                    Exit Sub
                Else
                    ' The view is sorted by Red_br, so its last item holds the highest number. For
                    ' example, if the last row is 7, the new row gets 8.
                    RedLast = EtiketeDV2.Item(EtiketeDV2.Count - 1)
                    PoslZapis = RedLast.Item("Red_br")
                End If
            Else
                ZadRbr = 1
                PoslZapis = 0
            End If
            If PoslZapis = 15 Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                Exit Sub
            End If

            Dim RowNew = dsRobList.Tables("Etikete").NewRow
            RowNew.Item("Red_br") = PoslZapis + 1
            RowNew.Item("Tip") = 2
            dsRobList.Tables("Etikete").Rows.Add(RowNew)
            RowNew.EndEdit()


            Dim lastRecord = EtiketeCM2.Position
            ' Count is one past the last index. The currency manager keeps Position inside its row
            ' range, so this selects the last row, which is the new one because of the sort.
            EtiketeCM2.Position = EtiketeDV2.Count
            With C1TrueDBGrid1
                .Col = 0
                .Focus()
                ' PONISTI is cleared between the focus and the move to column 2, so the shared
                ' flag is False while the cursor is placed on the new row.
                PONISTI = False
                .Col = 2

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The row is read before the empty check. With no rows the method only returns focus to the
    ''' grid and exits.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim BrisiRed As DataRowView = EtiketeCM2.Current

            If EtiketeDV2.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Briši redak?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                BrisiRed.Delete()
                C1TrueDBGrid1.Focus()
                ' Renumbering after a delete closes the gap. For example, deleting row 3 of 1..5
                ' turns rows 4 and 5 into 3 and 4.
                Renumeriraj()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Walks the Tip=2 view in its current Red_br order and gives the rows 1, 2, 3 and so on.
    ''' btnBrisi and Button1 both depend on this to keep numbering continuous.
    ''' </summary>
    Public Sub Renumeriraj()
        Dim imali
        imali = 1
        Dim rowN As DataRowView
        Dim RedN As DataRow
        For Each rowN In EtiketeDV2
            RedN = rowN.Row
            RedN.Item("Red_br") = imali
            RedN.EndEdit()
            imali = imali + 1
        Next
    End Sub
    ''' <summary>
    ''' DEST 0 sends the report to the screen; any other value sends it to the printer.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Cursor.Current = Cursors.WaitCursor
        Dim outpath
        Dim sPath
        Dim Folder1
        Dim TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase()
        Folder1 = TekPath
        ' If network reports are enabled, MrezniReportiDir is used in place of the application
        ' folder as the base.
        If MREZNIREPORTI = True Then Folder1 = MrezniReportiDir
        ' The path goes up two levels from the base folder, then down into Knjig\KnjigReporti.
        outpath = System.IO.Directory.GetParent(Folder1).FullName
        outpath = System.IO.Directory.GetParent(outpath).FullName
        sPath = outpath + "\Knjig"
        ImeReporta = "Etikete"
        OBLIK = ListBox1.SelectedIndex + 1
        ' Str puts a leading space before a positive number, so Trim is needed. For example, with
        ' the second list item selected, OBLIK is 2 and the file is Etikete2.rpt rather than
        ' "Etikete 2.rpt".
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        RPTSortField1 = "Red_br"
        RPTSortField2 = ""
        RPTSortField3 = ""
        PunoImeReporta = sPath + "\KnjigReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        ' The formula limits the report to the generated Tip=2 rows, even though dsRPT also holds
        ' the templates.
        ReportFormula = "{Etikete.Tip}=2"

        dsRPT = dsRobList
        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If
    End Sub
    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' Swaps the clickable label for lblDimenzije, which is moved to the same vertical position.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        lblDimenzije.Visible = True
        lblDimenzije.Top = Label1.Top
        Label1.Visible = False
    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave
        Label1.ForeColor = Color.Black
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        Label1.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Builds the same report path as Stampaj but only hands the file to OtvoriReport. It does not
    ''' set the sort fields, the formula or the dataset.
    ''' </summary>
    Private Sub mnuOtvoriReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOtvoriReport.Click
        Try
            Dim outpath
            Dim sPath
            Dim Folder1
            Dim TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase()
            Folder1 = TekPath
            If MREZNIREPORTI = True Then Folder1 = MrezniReportiDir
            outpath = System.IO.Directory.GetParent(Folder1).FullName
            outpath = System.IO.Directory.GetParent(outpath).FullName
            sPath = outpath + "\Knjig"
            ImeReporta = "Etikete"
            OBLIK = ListBox1.SelectedIndex + 1
            ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            PunoImeReporta = sPath + "\KnjigReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            OtvoriReport(PunoImeReporta)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows Panel1, which holds the controls for inserting blank rows.
    ''' </summary>
    Private Sub lblPocni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPocni.Click
        Panel1.Visible = True
        Panel1.Left = 15
    End Sub

    Private Sub lblPocni_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPocni.MouseLeave
        lblPocni.ForeColor = Color.Black
    End Sub

    Private Sub lblPocni_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPocni.MouseMove
        lblPocni.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Only digits and Backspace are accepted, so Val in Button1 reads a plain count. Pasted text
    ''' is not filtered here.
    ''' </summary>
    Private Sub txtBroj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBroj.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBroj_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBroj.TextChanged

    End Sub

    ''' <summary>
    ''' Inserts txtBroj blank Tip=2 rows and then renumbers every row. Empty text gives Val 0, so
    ''' nothing is added.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim brojCrtica

        brojCrtica = Val(txtBroj.Text)
        Dim i
        For i = 1 To brojCrtica


            Dim RowNew = dsRobList.Tables("Etikete").NewRow
            ' Red_br 0 sorts the new blank rows ahead of every existing row before Renumeriraj
            ' assigns the final numbers.
            RowNew.Item("Red_br") = 0
            RowNew.Item("Tip") = 2
            RowNew.Item("Tekst1") = ""
            RowNew.Item("Tekst2") = ""
            RowNew.Item("Tekst3") = ""
            RowNew.Item("Tekst4") = ""
            RowNew.Item("Tekst5") = ""
            RowNew.Item("Tekst6") = ""
            RowNew.Item("Tekst7") = ""
            RowNew.Item("Tekst8") = ""
            RowNew.Item("Tekst9") = ""
            RowNew.Item("Tekst10") = ""
            RowNew.Item("Tekst11") = ""
            RowNew.Item("Tekst12") = ""
            RowNew.Item("Tekst13") = ""
            RowNew.Item("Tekst14") = ""
            RowNew.Item("Tekst15") = ""
            RowNew.Item("Tekst16") = ""
            RowNew.Item("Tekst17") = ""
            RowNew.Item("Tekst18") = ""
            RowNew.Item("Tekst19") = ""
            RowNew.Item("Tekst20") = ""

            dsRobList.Tables("Etikete").Rows.Add(RowNew)
            RowNew.EndEdit()

        Next
        Renumeriraj()
        ' Puts the cursor back on the first row after the bulk insert.
        EtiketeCM2.Position = 0
    End Sub

End Class
