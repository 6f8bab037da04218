Imports DataAccessLayer
''' <summary>
''' Lets the user review and edit the label rows (Etikete) to be printed for goods (Roba), and saves
''' them back to the list database. On load it builds connection strings, fills the shared datasets
''' dsKnjig and dsRobList through either the web service proxy or the local data access layer, and
''' empties the label table. It then captions the grid columns from the optional-text flags and the
''' UredTab rows with Oznaka = 1, and can fill one label per selected article. The buttons add,
''' delete, renumber and star-mark rows. Saving goes through SpremiDataSet, and PONISTI tells the
''' caller whether the form ended with a successful save.
''' </summary>
Public Class frmBrojEtiketa
    Dim LayOutFile
    ''' <summary>
    ''' UredTab rows, sorted by Red_br, give the caption and the Roba column name for each extra
    ''' grid column; their order decides the column order.
    ''' </summary>
    Dim UredTabDV As DataView
    Dim RobaDV As DataView
    Dim EtiketeDV As DataView
    Dim UredTabCM As CurrencyManager
    Dim RobaCM As CurrencyManager
    Dim EtiketeCM As CurrencyManager
    Public glForm As frmGlavna

    ''' <summary>
    ''' The query and table-name arrays are filled from index 1, leaving index 0 empty; the count
    ''' passed to XMLDataSet / XMLDataSetLok matches the number of filled entries.
    ''' </summary>
    Dim StrSQLP(1) As String
    Dim ImenaTablica(1) As String
    Dim StrSQLListe(2) As String
    Dim ImenaTablicaListe(2) As String
    Dim TConn2
    ''' <summary>
    ''' TConnStr2 points at the KnjigZ catalog and TConnStr3 at the list database; SpremiDataSet
    ''' reuses TConnStr3, so Load must run first.
    ''' </summary>
    Dim TConnStr2
    Dim TConnStr3
    ''' <summary>
    ''' Set only at the end of a SpremiDataSet run that raised no exception; btnEtikete_Click reads
    ''' it to decide whether to close.
    ''' </summary>
    Dim SpremanjeUspjelo As Boolean


    Dim ws As New RensaVia.FenmeFen


    Private Sub frmBrojEtiketa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Pripadnost As Object
        Dim TXNaslov As Object
        Dim TXTip As Object
        Dim i As Integer
        Dim Ficeri As Object
        Dim BrFiceri As Object
        Dim BrKolone As Object
        Dim CRed As System.Data.DataRowView
        Dim i2 As Object
        Dim RowR As System.Data.DataRowView
        Dim DRowR As System.Data.DataRow
        Dim DRowK As System.Data.DataRow
        Dim nAslov11 As Object
        Dim TabPrez As Object
        Dim Oozn As Object
        Dim DRow As System.Data.DataRowView
        Dim DDRow As System.Data.DataRow
        Dim NadjenaKol As Object
        Dim PoljeKolone As Object
        Dim ImeTipa As Object
        Dim IndKol As Object
        Dim DRow2 As System.Data.DataRowView
        Dim Povratna As Object
        Try
            ' Starts out as cancelled, so closing the form by any path other than a successful
            ' btnEtikete save leaves PONISTI True.
            PONISTI = True
            DAcc = New DataAccessLayer.DataAccess

            Dim NazivKat = PrefiksBaza + "KnjigZ"
            If TImeKrsnk <> "Extol" Then
                NazivKat = PrefiksBaza + "KnjigZ"
            Else
                NazivKat = PrefiksBaza + "EXT_KnjigZ"
            End If

            ' Authent = 1 selects Windows integrated security; any other value puts LoginID and
            ' Password into both connection strings.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + NazivKat + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + NazivKat + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            StrSQLP(1) = "SELECT * FROM UredTab"
            ImenaTablica(1) = "UredTab"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            StrSQLListe(2) = "SELECT * FROM Etikete"
            ImenaTablicaListe(2) = "Etikete"

            If PREKO_WEB_SERVISA = True Then

                Dim Credentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Merging adds the loaded tables into the shared datasets rather than replacing
                ' them, so earlier contents of dsKnjig and dsRobList stay.
                dsKnjig.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, NazivKat, TConnStr2))
                dsRobList.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsKnjig.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, NazivKat, TConnStr2))
                dsRobList.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If


            UredTabDV = New DataView
            With UredTabDV
                .Table = dsKnjig.Tables("UredTab")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With

            RobaDV = New DataView
            With RobaDV
                .Table = dsRobList.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The sort on Sifra is required by RobaDV.Find below, which searches the sort key.
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)
            ' Clears every article's Oznaka mark so only the codes in SSifre end up marked.
            For Each DRow In RobaDV
                DDRow = DRow.Row
                DDRow("Oznaka") = 0
                DDRow.EndEdit()
            Next

            Ficeri = 0
            If TOZN = 1 Then
                For Ficeri = 0 To UBound(SSifre)
                    ' Find returns the row's index in the view, or -1 if absent; setting the
                    ' currency manager's position to that index makes Current the matching row.
                    Povratna = RobaDV.Find("" & SSifre(Ficeri))
                    If Povratna > -1 Then
                        RobaCM.Position = CType(Povratna, Integer)
                        DRow2 = RobaCM.Current
                        DRow2("Oznaka") = 1
                        DRow2.EndEdit()
                    End If
                Next
            End If
            EtiketeDV = New DataView

            With EtiketeDV
                .Table = dsRobList.Tables("Etikete")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True

            End With
            EtiketeCM = CType(Me.BindingContext(EtiketeDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(EtiketeDV, "", True)
            ' Count is read once; each Delete removes the current row from the view, so Current
            ' moves on to the next row until the table is empty. The deletions stay pending and
            ' are written to the database on save.
            For i = 0 To EtiketeDV.Count - 1
                CRed = EtiketeCM.Current
                CRed.Delete()
            Next

            ' Optional text columns start at grid column 2, leaving columns 0 and 1 as they are.
            ' Example: ETdod1 = 1, ETdod2 = 0, ETdod3 = 1 captions column 2 "Ime firme" and column
            ' 3 "Dobavljač".
            BrKolone = 0
            If ETdod1 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Ime firme"
                BrKolone = BrKolone + 1
            End If

            If ETdod2 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Dokument"
                BrKolone = BrKolone + 1
            End If

            If ETdod3 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Dobavljač"
                BrKolone = BrKolone + 1
            End If

            If ETdod4 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Broj.kalk."
                BrKolone = BrKolone + 1
            End If

            If ETdod5 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Dod.tekst1"
                BrKolone = BrKolone + 1
            End If

            If ETdod6 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Dod.tekst2"
                BrKolone = BrKolone + 1
            End If

            If ETdod7 = 1 Then
                C1TrueDBGrid1.Columns(BrKolone + 2).Caption = "Dod.tekst3"
                BrKolone = BrKolone + 1
            End If


            ' UredTab columns start at BrojDodEt + 2, not at BrKolone + 2, so they follow the
            ' optional columns only when BrojDodEt equals the number of ETdod flags set to 1.
            BrFiceri = BrojDodEt
            For Each DRow In UredTabDV
                DDRow = DRow.Row
                Pripadnost = DDRow("Oznaka")
                TXNaslov = DDRow("Naslov")
                If Pripadnost = 1 Then
                    C1TrueDBGrid1.Columns(BrFiceri + 2).Caption = TXNaslov
                    BrFiceri = BrFiceri + 1
                End If
            Next
            ' Every grid column past the last captioned one is hidden.
            For i2 = BrFiceri + 2 To C1TrueDBGrid1.Columns.Count - 1
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns(i2).Visible = False
            Next
            If TOZN = 1 Then
                ' With TOZN = 1 the view, and so the label fill below, is limited to the articles
                ' marked from SSifre.
                RobaDV.RowFilter = "Oznaka = 1"
            End If

            If TIPET = 1 Then


                ' One label row per visible article, with Red_br numbered from 1 in Sifra order
                ' and BrKom taken from the quantity list via KolicinaPoSifri.
                BrFiceri = 1
                For Each RowR In RobaDV
                    DRowK = RowR.Row
                    DRowR = dsRobList.Tables("Etikete").NewRow
                    DRowR("Red_br") = BrFiceri
                    DRowR("BrKom") = KolicinaPoSifri(DRowK("Sifra"))
                    DRowR("Tip") = 1

                    If ETdod1 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        ' The target field is found by searching the captions set above; if a
                        ' caption appears more than once, the last matching column wins.
                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Ime firme" Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext1
                    End If

                    If ETdod2 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Dokument" Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext2
                    End If

                    If ETdod3 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Dobavljač" Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext3
                    End If

                    If ETdod4 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Broj.kalk." Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext4
                    End If

                    If ETdod5 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Dod.tekst1" Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext5
                    End If

                    If ETdod6 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Dod.tekst2" Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext6
                    End If

                    If ETdod7 = 1 Then
                        nAslov11 = -1
                        TabPrez = ""

                        For Oozn = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(Oozn).Caption = "Dod.tekst3" Then
                                nAslov11 = Oozn
                                TabPrez = C1TrueDBGrid1.Columns(Oozn).DataField
                            End If
                        Next
                        DRowR(TabPrez) = ETtext7
                    End If

                    ' Each UredTab row with Oznaka = 1 copies the article's value from the Roba
                    ' column named in Ime into the grid column captioned with Naslov.
                    For Each DRow In UredTabDV
                        DDRow = DRow.Row
                        Pripadnost = DDRow("Oznaka")
                        TXNaslov = DDRow("Naslov")
                        TXTip = DDRow("Ime")
                        NadjenaKol = -1
                        PoljeKolone = ""
                        For IndKol = 0 To C1TrueDBGrid1.Columns.Count - 1

                            If C1TrueDBGrid1.Columns(IndKol).Caption = TXNaslov Then
                                NadjenaKol = IndKol
                                PoljeKolone = C1TrueDBGrid1.Columns(IndKol).DataField
                            End If
                        Next
                        If Pripadnost = 1 Then
                            If NadjenaKol > -1 Then
                                ImeTipa = DRowK(TXTip).GetType.Name
                                ' Double values are stored as text in the "Standard" format, e.g.
                                ' 1234.5 becomes 1,234.50 under a culture that uses a comma
                                ' thousands separator and a point decimal.
                                If ImeTipa = "Double" Then
                                    DRowR(PoljeKolone) = Format(DRowK(TXTip), "Standard")
                                Else
                                    DRowR(PoljeKolone) = DRowK(TXTip)
                                End If

                            End If
                        End If
                    Next

                    dsRobList.Tables("Etikete").Rows.Add(DRowR)
                    DRowR.EndEdit()
                    BrFiceri = BrFiceri + 1
                Next
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnEtikete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtikete.Click
        ' The form closes only after a save that ended without an exception; on failure it stays
        ' open with the error already shown.
        SpremiDataSet()
        If Not SpremanjeUspjelo Then Exit Sub
        PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub
    Public Sub SpremiDataSet()
        Dim frmStat As frmStatus = Nothing
        SpremanjeUspjelo = False
        Try
            frmStat = New frmStatus
            frmStat.Show("Snimam ..." & Chr(13) & "Pričekajte... ")
            ' Commits any edit still open in the grid so HasChanges sees it.
            Me.BindingContext(EtiketeDV).EndCurrentEdit()
            If dsRobList.HasChanges Then
                ' PROMJENA records for the caller whether anything was written to the database.
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then

                    Dim Credentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                    ws.PreAuthenticate = True
                    ws.Credentials = Credentials
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' Only the Etikete table is sent back, using its SELECT query together with
                    ' the list database connection.
                    ws.UpdateDst(StrSQLListe(2), IMELISTMDB, "Etikete", dsRobList, TConnStr3)

                Else

                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Etikete", dsRobList, TConnStr3)

                End If
                ' Marks the written rows as unchanged, so a second save does not send them again.
                dsRobList.AcceptChanges()


            Else
                PROMJENA = False
            End If
            SpremanjeUspjelo = True
            frmStat.Close()

        Catch ex As Exception
            If frmStat IsNot Nothing Then frmStat.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub
    ''' <summary>
    ''' On each cell move, sets the marquee to a highlighted cell for locked columns and a solid
    ''' border otherwise, then moves Button1 over the new column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim PomCol
        Dim PomName

        Try
            PomCol = C1TrueDBGrid1.Col
            PomName = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(PomCol).DataColumn.DataField

            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(PomName).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If
            PostaviDugZvjez()

            ' Button1 stays disabled on columns 0 and 1, the columns the optional texts never
            ' fill.
            If PomCol < 2 Then
                Button1.Enabled = False
            Else
                Button1.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends a label row whose Red_br is one more than the last row's in the view, e.g. 8 after
    ''' 7, with BrKom and Tip set to 1. STATDOZV = 3 blocks adding.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Dim CRed As System.Data.DataRow
        Dim TTRed
        Dim Red
        Dim Pos
        Dim CRedN As DataRowView
        Dim BRKOM
        Try

            If STATDOZV = 3 Then Exit Sub
            Red = 15
            If EtiketeDV.Count > 0 Then
                CRedN = EtiketeCM.Current
                TTRed = CRedN("Red_br")
                ' Red_br 15 is the cap: adding stops when either the current row or the last row
                ' already has number 15, and PONISTI is set True.
                If TTRed = 15 Then
                    C1TrueDBGrid1.Focus()
                    PONISTI = True
                    Exit Sub
                End If
                CRedN = EtiketeDV.Item(EtiketeDV.Count - 1)
                Red = CRedN("Red_br")


            Else
                BRKOM = 1
                Red = 1

            End If
            If Red = 15 Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                Exit Sub
            End If
            CRed = dsRobList.Tables("Etikete").NewRow
            CRed("Red_br") = Red + 1
            CRed("BrKom") = 1
            CRed("Tip") = 1
            dsRobList.Tables("Etikete").Rows.Add(CRed)
            CRed.EndEdit()

            Pos = EtiketeCM.Position
            ' A position past the end is clamped by the currency manager, so this selects the new
            ' last row.
            EtiketeCM.Position = EtiketeDV.Count

            ' Moving to column 0, focusing and then moving to column 2 leaves the cursor in the
            ' first column that takes optional text.
            C1TrueDBGrid1.Col = 0
            C1TrueDBGrid1.Focus()
            PONISTI = False
            C1TrueDBGrid1.Col = 2

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current label row after a Yes/No confirmation, then renumbers the rest.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Dim CRed As DataRowView
        Try
            If EtiketeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            CRed = EtiketeCM.Current
            If MessageBox.Show("Briši redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
            CRed.Delete()
            C1TrueDBGrid1.Focus()
            Renumeriraj()

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites Red_br as 1, 2, 3 … in the view's order, which follows the table because EtiketeDV
    ''' has no sort. Example: after deleting row 2 of 1, 2, 3 the rows read 1, 2.
    ''' </summary>
    Public Sub Renumeriraj()
        Dim CRed As System.Data.DataRowView
        Dim MyRow As DataRow
        Dim Red = 1
        For Each CRed In EtiketeDV
            MyRow = CRed.Row
            MyRow("Red_br") = Red
            MyRow.EndEdit()
            Red = Red + 1
        Next
    End Sub

    ''' <summary>
    ''' Places Button1 over the current grid column, as wide as that column.
    ''' </summary>
    Private Sub PostaviDugZvjez()

        Dim Kol, PoljeKol, LijevoDugmeta, TekKol
        TekKol = C1TrueDBGrid1.Col
        Dim VelKol = 0
        ' Adds the width plus one pixel of each visible column left of the current one. Example:
        ' visible widths 40 and 60 give VelKol = 41 + 61 = 102.
        For Kol = 0 To TekKol - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Kol).visible = True Then
                PoljeKol = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Kol).datacolumn.datafield
                VelKol = VelKol + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Kol).Width + 1
            End If
        Next

        ' Grid Left plus record-selector width plus VelKol, minus the horizontal scroll offset.
        ' With Left 10, selector 20 and no scroll, the example above gives 132.
        LijevoDugmeta = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + VelKol - C1TrueDBGrid1.Splits(0).HorizontalOffset
        Button1.Left = LijevoDugmeta
        Button1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(TekKol).Width


    End Sub

    ''' <summary>
    ''' In every label row, toggles a leading and a trailing "*" on the value in the current column.
    ''' Null or blank values are skipped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim CRed As System.Data.DataRowView
        Dim HHH, RedEtikete As System.Data.DataRow
        Dim ColNo, RowVal As Object
        Try
            For Each CRed In EtiketeDV
                ColNo = C1TrueDBGrid1.Col
                RedEtikete = CRed.Row
                ColNo = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ColNo).DataColumn.DataField
                RowVal = RedEtikete.Item(ColNo)
                If IsDBNull(RowVal) OrElse Trim(RowVal) = "" Then Continue For
                ' The two ends are toggled one after the other: "ABC" becomes "*ABC*", "*ABC*"
                ' becomes "ABC", and "*ABC" becomes "ABC*".
                If Strings.Left(RowVal, 1) <> "*" Then

                    RedEtikete.Item(ColNo) = "*" + RedEtikete.Item(ColNo)
                    RedEtikete.EndEdit()
                Else
                    RedEtikete.Item(ColNo) = Strings.Right(RedEtikete.Item(ColNo), Len(RedEtikete.Item(ColNo)) - 1)
                    RedEtikete.EndEdit()
                End If
                If Strings.Right(RedEtikete.Item(ColNo), 1) <> "*" Then

                    RedEtikete.Item(ColNo) = RedEtikete.Item(ColNo) + "*"
                    RedEtikete.EndEdit()
                Else
                    RedEtikete.Item(ColNo) = Strings.Left(RedEtikete.Item(ColNo), Len(RedEtikete.Item(ColNo)) - 1)
                    RedEtikete.EndEdit()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the KKolicine quantity at the first index whose SSifre code equals TSifra, or 1 when
    ''' no code matches.
    ''' </summary>
    Public Function KolicinaPoSifri(ByVal TSifra As Object)
        On Error GoTo Fsgr

        Dim E, F
        F = RobaDV.Count
        KolicinaPoSifri = 1
        ' Indexes run from 0 through RobaDV.Count inclusive. Any runtime error, including an index
        ' beyond SSifre or KKolicine, jumps to Fsgr and returns 1.
        For E = 0 To F
            If SSifre(E) = TSifra Then
                KolicinaPoSifri = KKolicine(E)
                Exit Function
            End If
        Next




        Exit Function
Fsgr:
        KolicinaPoSifri = 1
    End Function

End Class
