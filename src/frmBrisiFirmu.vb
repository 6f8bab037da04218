Imports DataAccessLayer.DataAccess
Imports System.Data.SqlTypes
Public Class frmBrisiFirmu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' View over the TBaze table in dsFirme, sorted by Red_br and bound to the grid; it lists the
    ''' databases found for the company named in BrisiImeFirme, and the grid's Oznaka checkbox marks
    ''' a row for deletion.
    ''' </summary>
    Dim TBazeDV As DataView
    ''' <summary>
    ''' Currency manager for TBazeDV, taken from the form's BindingContext. btnNastavi uses its
    ''' Current row to empty the view, and btnBrisi moves its Position to delete rows one by one.
    ''' </summary>
    Dim TBazeCM As CurrencyManager
    '----PRED ------
    Dim StrSQLP(1) As String
    ''' <summary>
    ''' Table names matching StrSQLP by index: ImenaTablica(1) names the table that receives the
    ''' result of StrSQLP(1).
    ''' </summary>
    Dim ImenaTablica(1) As String
    ''' <summary>
    ''' Connection string to the KnjigZ database, built in btnNastavi. DeAttachBazu and Button2 use
    ''' the shared TConnStr instead.
    ''' </summary>
    Dim TConnStr2 As Object
    ''' <summary>
    ''' Local data access object. It is created in btnNastavi, and DeAttachBazu and Button2 create
    ''' it lazily if btnNastavi has not run yet.
    ''' </summary>
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    '------- kraj ---
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    Private Sub frmBrisiFirmu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFirma.Text = BrisiImeFirme
        ' Opens as not deleted, which Izlaz and the X leave as it is; only deleting the whole company sets it.
        OBRISANACITAVAFIRMA = False
        ' Centres the form horizontally and places it a quarter of the way down the working area.
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 4
        ' Starts small, showing only the mode choice and the continue button. btnNastavi enlarges
        ' the form to 491 high when single-database mode is chosen.
        Me.Height = 173
        Me.Width = 381
        Dim bm As Bitmap
        ' The button images are made transparent in place, using the Bitmap's default transparent
        ' colour.
        bm = cmdOznSve.Image
        bm.MakeTransparent()

        bm = cmdBrisiOzn.Image
        bm.MakeTransparent()

        ' GroupBox1 holds the database grid and the mark/unmark buttons. In single mode btnNastavi
        ' makes it visible and moves it to Top 5.
        GroupBox1.Left = 12
        GroupBox1.Top = 74

        Prevedi(Me, 0, JEZIK)
        SrediDugmadImages(Me)

    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        'brisem iz tablice TBaze i iz baze podataka
        Try

            ' Single-database mode removes only the rows whose Oznaka is 1. The company itself
            ' stays, so OBRISANACITAVAFIRMA is kept False.
            If rbtPojedinacno.Checked = True Then
                OBRISANACITAVAFIRMA = False
                Dim frmStatus1 As New frmStatus
                Dim jedRedakoznacen
                jedRedakoznacen = False
                Dim dataR As DataRowView
                Dim DRow As DataRow
                ' First pass over the view only checks whether at least one row is marked, before
                ' anything is deleted.
                For Each dataR In TBazeDV

                    DRow = dataR.Row
                    If DRow("Oznaka") = 1 Then
                        jedRedakoznacen = True

                    End If

                Next
                If jedRedakoznacen = False Then
                    MsgBox(prc("Niste označili ni jedan redak."), , "Nordaza")
                    C1TrueDBGrid2.Focus()
                End If

                frmStatus1.Show(prc("Brišem baze podataka..."))
                ' Second pass deletes each marked database on the server. BrisiBazu reports
                ' failure through the shared GlobalGRESKA flag, which is checked right after every
                ' call.
                For Each dataR In TBazeDV

                    DRow = dataR.Row
                    Dim ImeBaze1 = DRow.Item("ImeBaze")
                    If DRow("Oznaka") = 1 Then
                        frmStatus1.Show(prc("Brišem bazu podataka") & " " & ImeBaze1 & "...")
                        BrisiBazu(ImeBaze1)
                        ' On the first failure, the databases already deleted stay deleted, the
                        ' rest are not tried, and the grid is left unchanged.
                        If GlobalGRESKA = True Then
                            MsgBox(prc("Nije uspjelo brisanje baze podataka") & " " & ImeBaze1 & " ." & Chr(13) & Chr(13) & prc("Netko od korisnika drži tu bazu otvorenom.") & Chr(13) & Chr(13) & "1. Svi korisnici neka izađu van iz programa. Ponovo uđite, pa onda pokušajte obrisati." & Chr(13) & Chr(13) & "2. Otvorite drugu firmu, npr. firmu 'Probna firma', pa onda pokušajte brisati baze podataka za firmu " & BrisiImeFirme, MsgBoxStyle.OkOnly, "Nordaza")
                            frmStatus1.Close()
                            Exit Sub
                        End If

                    End If
                Next
                ' Holds the names of the marked rows. It is sized Count+2 so that the index loop
                ' below, which runs up to the unfiltered Count, never runs past the end. Slots
                ' beyond the marked rows stay empty strings.
                Dim ImenaRedaka(TBazeDV.Count + 1) As String
                Dim n As Object
                For n = 0 To TBazeDV.Count
                    ImenaRedaka(n) = ""
                Next
                ' The filter makes the view show only marked rows, so indexes 0..Count-1 walk
                ' exactly the marked databases. For example, with 5 rows of which 2 are marked,
                ' ImenaRedaka(0) and ImenaRedaka(1) get their names.
                TBazeDV.RowFilter = "Oznaka=1"
                Dim dataR2 As DataRowView
                Dim m As Object
                Dim Marker As Long
                Dim KeyAT As Object
                Dim TrazimIzVektor As Object
                For m = 0 To TBazeDV.Count - 1
                    dataR2 = TBazeDV(m)

                    'trazim tu vrijednost negdje u 0tom stupacu
                    TrazimIzVektor = dataR2.Item("ImeBaze")

                    ImenaRedaka(m) = dataR2.Item("ImeBaze")

                    KeyAT = Marker
                Next
                ' The filter must be cleared before searching, so that positions returned by
                ' _findRowJedanPoJedan0 refer to the full view that TBazeCM walks.
                TBazeDV.RowFilter = ""
                Dim IndexReda As Object = -1
                Dim i As Object
                For i = 0 To TBazeDV.Count - 1
                    ' Looks up each collected name in the ImeBaze column and returns its position
                    ' in the view, or a negative value when nothing matches. Only matches are
                    ' deleted.
                    IndexReda = _findRowJedanPoJedan0(ImenaRedaka(i).ToString, "ImeBaze", TBazeCM, TBazeDV)
                    If IndexReda > -1 Then


                        ' The row is deleted through the currency manager's Current row, so the
                        ' grid drops the databases just removed from the server.
                        TBazeCM.Position = IndexReda
                        'brise i iz tablice TBaze 
                        Dim FDRow As DataRowView = TBazeCM.Current
                        FDRow.Delete()
                    End If
                Next

                frmStatus1.Close()

            End If
            ' Whole-company mode ignores the Oznaka marks and deletes every database in the list,
            ' in view order.
            If rbtCitavo.Checked = True Then
                Dim frmStatus1 As New frmStatus
                frmStatus1.Show("Brišem baze podataka...")
                Dim dataR As DataRowView
                Dim DRow As DataRow
                For Each dataR In TBazeDV

                    DRow = dataR.Row
                    Dim ImeBaze1 = DRow.Item("ImeBaze")

                    frmStatus1.Show("Brišem bazu podataka " & ImeBaze1 & "...")
                    BrisiBazu(ImeBaze1)
                    If GlobalGRESKA = True Then
                        MsgBox(prc("Nije uspjelo brisanje baze podataka") & " " & ImeBaze1 & " ." & Chr(13) & Chr(13) & prc("Netko od korisnika drži tu bazu otvorenom.") & Chr(13) & Chr(13) & "1. Svi korisnici neka izađu van iz programa. Ponovo uđite, pa onda pokušajte obrisati." & Chr(13) & Chr(13) & "2. Otvorite drugu firmu, npr. firmu 'Probna firma', pa onda pokušajte obrisati firmu " & BrisiImeFirme, MsgBoxStyle.OkOnly, "Nordaza")
                        frmStatus1.Close()
                        OBRISANACITAVAFIRMA = False
                        Exit Sub
                    End If
                Next
                ' The flag is set only after every database is deleted without error. Any failure
                ' above resets it to False and exits.
                OBRISANACITAVAFIRMA = True
                frmStatus1.Close()

                ' Closing the form at once in this mode leaves OBRISANACITAVAFIRMA True for
                ' whoever reads it after the form closes.
                Me.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnNastavi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNastavi.Click
        ' Picks the KnjigZ database that holds TBaze. One specific TImeKrsnk value uses the
        ' EXT_KnjigZ name instead.
        Dim ImeBazeKnjizZTekstom = PrefiksBaza & "KnjigZ"
        If TImeKrsnk <> "Extol" Then
            ImeBazeKnjizZTekstom = PrefiksBaza & "KnjigZ"
        Else
            ImeBazeKnjizZTekstom = PrefiksBaza & "EXT_KnjigZ"
        End If
        Dim frmStatus1 As New frmStatus
        DAcc = New DataAccessLayer.DataAccess
        ' Authent = 1 selects Windows integrated security. Any other value puts LoginID and
        ' Password into the connection string.
        If Authent = 1 Then
            TConnStr2 = "Server=" & ImeServera & "; DataBase=" & ImeBazeKnjizZTekstom & ";Integrated Security=SSPI"
        Else
            TConnStr2 = "Server=" & ImeServera & "; DataBase=" & ImeBazeKnjizZTekstom & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If

        StrSQLP(1) = "SELECT * FROM TBaze"
        ImenaTablica(1) = "TBaze"

        'dodano zbog web servisa
        If PREKO_WEB_SERVISA = True Then
            Dim MrezniKorisnik As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = MrezniKorisnik
            ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

            ' The web service and the local layer take the same arguments: the query count,
            ' queries, table names, database name and connection string. Their result is merged
            ' into dsFirme, so TBaze rows end up in the shared dataset either way.
            dsFirme.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ImeBazeKnjizZTekstom, TConnStr2))

        Else
            dsFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ImeBazeKnjizZTekstom, TConnStr2))
        End If

        TBazeDV = New DataView
        With TBazeDV
            ' AllowDelete is needed because both this method and btnBrisi remove rows through the
            ' view.
            .Table = dsFirme.Tables("TBaze")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "Red_br"
        End With

        ' The currency manager must come from the same BindingContext as the grid binding below,
        ' so that Position and Current match the grid's selection.
        TBazeCM = BindingContext.Item(TBazeDV)

        C1TrueDBGrid2.SetDataBinding(TBazeDV, "", True)

        Dim c1vi As C1.Win.C1TrueDBGrid.ValueItems
        ' The Oznaka column is shown as a checkbox. Stored value 0 maps to unchecked and 1 to
        ' checked, and CycleOnClick flips it on a single click. This is why the other methods
        ' compare Oznaka with 1.
        c1vi = Me.C1TrueDBGrid2.Columns.Item("Oznaka").ValueItems
        c1vi.Translate = True
        c1vi.CycleOnClick = True
        c1vi.Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.CheckBox
        c1vi.Values.Clear()
        c1vi.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("0", False))
        c1vi.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("1", True))

        frmStatus1.Show("Formiram listu baza podataka...")

        Dim m As Object
        ' Empties the loaded TBaze rows from the view, one pass per row. The loop bound is
        ' evaluated once, so Current is deleted Count times. The list then holds only the
        ' databases found on the server below.
        For m = 0 To TBazeDV.Count - 1
            Dim dRowView As DataRowView
            dRowView = TBazeCM.Current
            dRowView.Delete()
        Next

        ' Databases that have one instance per company are named prefix + kind + company number,
        ' for example "PListeZ3" with prefix P and BrisiRBFirmme 3.
        Dim ImeBazeListeZ = PrefiksBaza & "ListeZ" & BrisiRBFirmme.ToString
        '-----------BEGIN KNJIG---------------------------
        If BazaPostoji(ImeBazeListeZ) = True Then
            Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
            ' Red_br here is a group code. Because the view is sorted on Red_br, it sets the order
            ' in which the groups appear until the final loop renumbers the rows.
            DRow("Red_br") = 5
            DRow("ImeBaze") = ImeBazeListeZ
            dsFirme.Tables("TBaze").Rows.Add(DRow)
            DRow.EndEdit()
        End If

        Dim ImeBazeUraIraZ
        Dim godina As Object
        ' Yearly databases add "_" and the year, so the loop probes each year from 2000 to 2050
        ' inclusive. For example, prefix P, company 3 and year 2010 probe "PUraIraZ3_2010". Only
        ' databases that BazaPostoji reports as existing are listed.
        For godina = 2000 To 2050 Step 1
            ImeBazeUraIraZ = PrefiksBaza & "UraIraZ" & BrisiRBFirmme.ToString & "_" & godina.ToString
            If BazaPostoji(ImeBazeUraIraZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 5
                DRow("ImeBaze") = ImeBazeUraIraZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next
        '----------END KNJIG-----------------------

        '-----------BEGIN FINANC-------------------

        Dim Put As Object = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim Put2 As String
        Dim Put3 As String
        Put2 = System.IO.Directory.GetParent(Put).FullName
        Put3 = System.IO.Directory.GetParent(Put2).FullName

        Dim ImeBazeFinaZ

        Dim godina1 As Object
        ' The same yearly probe is repeated for each database kind. Only the name part and the
        ' Red_br group code differ.
        For godina1 = 2000 To 2050 Step 1
            ImeBazeFinaZ = PrefiksBaza & "FinZ" & BrisiRBFirmme.ToString & "_" & godina1.ToString
            If BazaPostoji(ImeBazeFinaZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 7
                DRow("ImeBaze") = ImeBazeFinaZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next
        '-------------END FINANC-------------------

        '--------------BEGIN ROBA ZALIHE-----------

        Dim ImeBazeRobaZaliheZ
        Dim godina2 As Object
        For godina2 = 2000 To 2050 Step 1
            ImeBazeRobaZaliheZ = PrefiksBaza & "RobZ" & BrisiRBFirmme.ToString & "_" & godina2.ToString
            If BazaPostoji(ImeBazeRobaZaliheZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 8
                DRow("ImeBaze") = ImeBazeRobaZaliheZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next
        '--------------END ROBA ZALIHE --------

        '------------------BEGIN MATERIJAI ZA PRORACUNE -------------------
        Dim ImeBazeMatZ
        Dim godina3 As Object
        For godina3 = 2000 To 2050 Step 1
            ImeBazeMatZ = PrefiksBaza & "MatZ" & BrisiRBFirmme.ToString & "_" & godina3.ToString
            If BazaPostoji(ImeBazeMatZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 9
                DRow("ImeBaze") = ImeBazeMatZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next
        '----------------------------END MATERIJALI ZA PRORACN-------------


        '-----------------BEGIN MALOPRODAJA -----------------
        Dim ImeBazeMaloprZ
        Dim godina4 As Object
        For godina4 = 2000 To 2050 Step 1
            ImeBazeMaloprZ = PrefiksBaza & "MaloprZ" & BrisiRBFirmme.ToString & "_" & godina4.ToString
            If BazaPostoji(ImeBazeMaloprZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 10
                DRow("ImeBaze") = ImeBazeMaloprZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next

        '------------------

        Dim ImeBazePLaZ
        ' Payroll, transfer orders, fees and fixed assets have one database per company, so they
        ' are probed once without a year.
        ImeBazePLaZ = PrefiksBaza & "PlaZ" & BrisiRBFirmme.ToString
        If BazaPostoji(ImeBazePLaZ) = True Then
            Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
            DRow("Red_br") = 11
            DRow("ImeBaze") = ImeBazePLaZ
            dsFirme.Tables("TBaze").Rows.Add(DRow)
            DRow.EndEdit()
        End If

        Dim ImeBazeVirmZ

        ImeBazeVirmZ = PrefiksBaza & "VirmZ" & BrisiRBFirmme.ToString
        If BazaPostoji(ImeBazeVirmZ) = True Then
            Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
            DRow("Red_br") = 12
            DRow("ImeBaze") = ImeBazeVirmZ
            dsFirme.Tables("TBaze").Rows.Add(DRow)
            DRow.EndEdit()
        End If

        Dim ImeBazeHonZ

        ImeBazeHonZ = PrefiksBaza & "HonZ" & BrisiRBFirmme.ToString
        If BazaPostoji(ImeBazeHonZ) = True Then
            Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
            DRow("Red_br") = 13
            DRow("ImeBaze") = ImeBazeHonZ
            dsFirme.Tables("TBaze").Rows.Add(DRow)
            DRow.EndEdit()
        End If

        Dim ImeBazeOsnsrZ

        ImeBazeOsnsrZ = PrefiksBaza & "OsnsrZ" & BrisiRBFirmme.ToString
        If BazaPostoji(ImeBazeOsnsrZ) = True Then
            Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
            DRow("Red_br") = 10
            DRow("ImeBaze") = ImeBazeOsnsrZ
            dsFirme.Tables("TBaze").Rows.Add(DRow)
            DRow.EndEdit()
        End If

        Dim ImeBazeSzrZ
        Dim godina6 As Object
        For godina6 = 2000 To 2050 Step 1
            ImeBazeSzrZ = PrefiksBaza & "SzrZ" & BrisiRBFirmme.ToString & "_" & godina6.ToString
            If BazaPostoji(ImeBazeSzrZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 10
                DRow("ImeBaze") = ImeBazeSzrZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next
        '---------------------

        Dim ImeBazeBlagZ
        Dim godina7 As Object
        For godina7 = 2000 To 2050 Step 1
            ImeBazeBlagZ = PrefiksBaza & "BlagZ" & BrisiRBFirmme.ToString & "_" & godina7.ToString
            If BazaPostoji(ImeBazeBlagZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 7
                DRow("ImeBaze") = ImeBazeBlagZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next

        '---------------------

        Dim ImeBazePutnZ
        Dim godina8 As Object
        For godina8 = 2000 To 2050 Step 1
            ImeBazePutnZ = PrefiksBaza & "PutnZ" & BrisiRBFirmme.ToString & "_" & godina8.ToString
            If BazaPostoji(ImeBazePutnZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 7
                DRow("ImeBaze") = ImeBazePutnZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next

        '------KAMATE-ZM---

        Dim ImeBazeKamateZ
        Dim godina9 As Object
        For godina9 = 2000 To 2050 Step 1
            ImeBazeKamateZ = PrefiksBaza & "KamateZ" & BrisiRBFirmme.ToString & "_" & godina9.ToString
            If BazaPostoji(ImeBazeKamateZ) = True Then
                Dim DRow As DataRow = dsFirme.Tables("TBaze").NewRow()
                DRow("Red_br") = 7
                DRow("ImeBaze") = ImeBazeKamateZ
                dsFirme.Tables("TBaze").Rows.Add(DRow)
                DRow.EndEdit()
            End If
        Next


        '------------END KAMATE-ZM-----------------
        Dim n As Object = 1
        Dim dataR As DataRowView
        For Each dataR In TBazeDV

            Dim DRow As DataRow
            DRow = dataR.Row
            DRow("Red_br") = n
            DRow("Oznaka") = 0
            DRow.EndEdit()
            n = n + 1
        Next
        frmStatus1.Close()
        ' Single mode needs the grid to choose databases, so the form grows to show GroupBox1.
        If rbtPojedinacno.Checked = True Then
            GroupBox1.Visible = True
            GroupBox1.Top = 5
            Me.Height = 491
        End If
        ' Whole mode shows no grid. The continue button is hidden and Brisi takes its place, so
        ' deletion is the only next step.
        If rbtCitavo.Checked = True Then
            Panel1.Left = 13
            btnNastavi.Visible = False
            btnBrisi.Top = btnNastavi.Top
        End If
    End Sub

    Private Sub C1TrueDBGrid2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.Click


    End Sub

    Private Sub C1TrueDBGrid2_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid2.RowColChange
        'ovom metodom provjeravam stupac(kolonu) u kojem se nalazim
        'i ukoliko je to zabranjeni stupac (kolona)
        'stavljam stil istaknutog retka na zabranjeni, a ukoliko to nije
        'onda stavljam standardni 'istaknuti redak'
        Dim colIndex = C1TrueDBGrid2.Col
        ' Turns the grid's current display column index into its data field name, then looks up
        ' that display column by name in the first split to read its Locked flag.
        Dim ColIme = C1TrueDBGrid2.Splits(0).DisplayColumns(colIndex).DataColumn.DataField
        If C1TrueDBGrid2.Splits(0, 0).DisplayColumns(ColIme).locked = True Then
            ' Locked columns get no marquee, so the cursor does not suggest that the cell can be
            ' edited.
            C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Else
            C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        End If
    End Sub

    Private Sub cmdOznSve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOznSve.Click
        Dim dataR As DataRowView
        Dim DRow As DataRow
        ' Marks every row currently in the view. The filter is empty outside btnBrisi, so this
        ' covers the whole list.
        For Each dataR In TBazeDV
            DRow = dataR.Row
            ' EndEdit commits the change so the grid shows the new checkbox state at once.
            DRow("Oznaka") = 1
            DRow.EndEdit()
        Next
        C1TrueDBGrid2.Focus()
    End Sub

    Private Sub cmdBrisiOzn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrisiOzn.Click
        Dim dataR As DataRowView
        Dim DRow As DataRow
        ' Clears the mark on every row in the view, the opposite of cmdOznSve.
        For Each dataR In TBazeDV
            DRow = dataR.Row
            DRow("Oznaka") = 0
            DRow.EndEdit()
        Next
        C1TrueDBGrid2.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Detaches one fixed database name through DeAttachBazu. Any failure is reported inside
        ' that function.
        DeAttachBazu("Fin2_2008")
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Returns True on any failure and False on success, and also sets GlobalGRESKA on failure. The
    ''' command runs against the shared TConnStr, not TConnStr2.
    ''' </summary>
    Public Function DeAttachBazu(ByVal ImeBazeB)
        'Detachanje baze na serveru kako bi se moglo izbrisati ili fizicki premjestiti
        Try

            Dim GRESKA
            Dim TEKST As String
            GRESKA = False
            ' Single quotes in the name are doubled so the name stays one string literal inside
            ' the EXEC text. The second argument, 'true', is passed unchanged to sp_detach_db.
            TEKST = "EXEC sp_detach_db '" & Replace(CStr(ImeBazeB), "'", "''") & "', 'true'"
            Dim ws As New Proizvodnja.RensaVia.FenmeFen

            If PREKO_WEB_SERVISA = True Then
                'dodajem zbog weba!
                Dim MrezniKorisnik As System.Net.NetworkCredential = _
                     New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                'Prijava na Web server
                ws.PreAuthenticate = True
                ws.Credentials = MrezniKorisnik
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ' Both the web and the local command runners count only a return value of 5 as
                ' success. Any other value is treated as failure.
                If ws.obaviSQLkomandu(TEKST, TConnStr) <> 5 Then
                    GlobalGRESKA = True
                    GRESKA = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
                'KRAJ DODATKA ZBOG WEBA
            Else
                ' Creates DAcc on demand, because this function can run before btnNastavi has
                ' created it.
                If DAcc Is Nothing Then DAcc = New DataAccessLayer.DataAccess
                If DAcc.obaviSQLkomanduLok(TEKST, TConnStr) <> 5 Then
                    GlobalGRESKA = True
                    GRESKA = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If
            Return GRESKA
        Catch ex As Exception
            ' An exception counts as failure in the same way as a non-5 return code: GlobalGRESKA
            ' is set and True is returned.
            GlobalGRESKA = True
            MessageBox.Show(ex.Message)
            Return True
        End Try
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Attachanje baze!
        Try
            Dim GRESKA
            Dim TEKST As String

            GRESKA = False
            ' Attaches a database from a fixed file path by using CREATE DATABASE ... FOR ATTACH.
            ' It runs through the same web or local path as DeAttachBazu.
            TEKST = "CREATE DATABASE Fin2_2008 ON (FILENAME = 'C:\Program Files\Microsoft SQL Server\MSSQL\Data\Fin2_2008.mdf') FOR ATTACH"
            'Dodatak zbog toga sto sam cijelu aplikaciju prebacio na Web servise
            Dim ws As New Proizvodnja.RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                'SADA STAVLJAM ZBOG WEBA
                Dim MrezniKorisnik As System.Net.NetworkCredential = _
                           New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                'Prijava na Web server
                ws.PreAuthenticate = True
                ws.Credentials = MrezniKorisnik
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ' As in DeAttachBazu, any result other than 5 sets GlobalGRESKA and shows a
                ' message. This handler returns nothing, so GlobalGRESKA is its only failure
                ' signal.
                If ws.obaviSQLkomandu(TEKST, TConnStr) <> 5 Then
                    GlobalGRESKA = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
                'KRAJ DODATKA ZBOG WEBA
            Else
                If DAcc Is Nothing Then DAcc = New DataAccessLayer.DataAccess
                If DAcc.obaviSQLkomanduLok(TEKST, TConnStr) <> 5 Then
                    GlobalGRESKA = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

        Catch ex As Exception
            Dim GRESKA = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub rbtCitavo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtCitavo.CheckedChanged

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Closes the form without touching OBRISANACITAVAFIRMA, so the value set during load or by
        ' btnBrisi is kept.
        Me.Close()
    End Sub

    Private Sub rbtPojedinacno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtPojedinacno.CheckedChanged

    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' Cancelling always resets the flag before closing, so the company counts as not deleted.
        OBRISANACITAVAFIRMA = False
        Me.Close()
    End Sub
End Class
