Option Strict Off
Option Explicit On

Imports DataAccessLayer

Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs an incremental search as the user types. The first search is tried, and its -1 result
    ''' falls back to _findRowLike2 with the same text and field. With TipSiR SIROKO the field is
    ''' the grid's current column, otherwise column 2, and with TipSiR USKO the search always uses
    ''' Ime_partnera.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox1.TextChanged
        Dim TBR, Col As Object
        Dim TBR2 As Object
        Dim ImePolja As Object
        ' Any failing line is skipped. If a search throws, TBR keeps -1, so the fallback search
        ' runs or the position stays where it was.
        On Error Resume Next

        TBR = -1
        Col = C1TrueDBGrid1.Col
        TBR2 = TextBox1.Text

        If TipSiR = SIROKO Then
            ImePolja = C1TrueDBGrid1.Splits.Item(0).DisplayColumns(Col).DataColumn.DataField
        Else
            ImePolja = C1TrueDBGrid1.Splits.Item(0).DisplayColumns(2).DataColumn.DataField
        End If

        ' Clearing the box returns before any search, so the grid keeps its current row.
        If Trim(TBR2) = "" Then Exit Sub
        If TipSiR <> USKO Then
            TBR = Funkcije._findRowLike(TBR2, ImePolja, ListPartCM)
            If TBR = -1 Then TBR = _findRowLike2(TBR2, ImePolja, ListPartCM)
        Else
            TBR = Funkcije._findRowLike(TBR2, "Ime_partnera", ListPartCM)
            If TBR = -1 Then TBR = _findRowLike2(TBR2, "Ime_partnera", ListPartCM)
        End If

        ' Only a found index moves both the currency manager and the grid row, and switches the
        ' marquee to highlight the whole row.
        If TBR > -1 Then
            ListPartCM.Position = TBR
            C1TrueDBGrid1.Row = TBR
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        End If
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim Ind
        Dim Drv As DataRowView
        c1keykod = eventArgs.KeyValue
        ' Up arrow on the first grid row moves focus to the search box above the grid.
        If C1TrueDBGrid1.Row = 0 Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
                TextBox1.Focus()
            End If
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then PrikaziVlasnike()

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            If System.Windows.Forms.MessageBox.Show("Upisujete vlasnike?" & Chr(13) & "Jeste li sigurni da želite?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
            UpisiVlasnike()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            If System.Windows.Forms.MessageBox.Show("Brišete sve?" & Chr(13) & "Jeste li sigurni da želite?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
            ' The upper bound is read once at loop entry, so the loop runs as many times as the
            ' view had rows when it started, each time deleting whichever row is current.
            For Ind = 0 To ListPartDV.Count - 1
                Drv = ListPartCM.Current
                Drv.Delete()
            Next
            ' Delete only marks rows. SpremiDataSet sends the deletions before the reload fetches
            ' the table again.
            SpremiDataSet()
            Funkcije.RefreshTable(dsPartneri, "ListPart", TConnStr2, IMELISTMDB, StrSQLP(1))
        End If
    End Sub

    Private Sub btnSacuvaj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSacuvaj.Click
        Dim F_PH As frmPohranaFajla
        Dim dd As Date
        If MsgBox("Ovim ćete listu kupaca i dobavljača spremiti u zaseban" & Chr(13) & "fajl za prijenos u drugu firmu ili drugo računalo." & Chr(13) & Chr(13) & "Jeste li sigurni da to želite?", MsgBoxStyle.YesNo, "Spremanje liste kupaca i dobavljača") = MsgBoxResult.No Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        ' The DEMO build blocks the export. The message appears only when UPOZDEMO is set.
        If DEMO = True Then
            If UPOZDEMO = True Then
                MsgBox("U DEMO verziji ova opcija je nedostupna.")
            End If
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        ' These shared Pohrana values are set before frmPohranaFajla opens. TekPath is joined
        ' directly to the file name, so it must end with a path separator.
        PohranaFajl = "KupciDobavljaci.xml"
        PohranaDir = TekPath
        PohranaPath = TekPath & "KupciDobavljaci.xml"
        PohranaFilter = "XML files (*.xml)|*.xml"
        PohranaTip = 1
        PohranaImeTipa = "Lista kupaca i dobavljača"
        dd = Now
        PohranaDatum = dd.ToShortDateString
        PohranaImeFirme = ime_firme
        ' The Dummy row is filled first, so the written XML carries the type name, date and
        ' company along with every other table in dsPartneri.
        spremiDummy()
        dsPartneri.WriteXml(PohranaPath)
        F_PH = New frmPohranaFajla
        F_PH.ShowDialog()
        F_PH.Dispose()
    End Sub

    Private Sub btnUcitaj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUcitaj.Click
        Dim Ss As Object
        Dim FormaUcitajListu As frmUcitListPartn
        ' The sort is captured before the import dialog and reapplied after the reload, so the
        ' user's ordering survives.
        Ss = ListPartDV.Sort
        FormaUcitajListu = New frmUcitListPartn
        FormaUcitajListu.ShowDialog()
        FormaUcitajListu.Dispose()
        RefreshTable(dsPartneri, "ListPart", TConnStr2, IMELISTMDB, StrSQLP(1))
        ListPartDV.Sort = Ss
    End Sub

    ''' <summary>
    ''' Keeps one header row in Dummy. It creates the row when the table is empty, otherwise it
    ''' reuses the current row. All Text fields are blanked and all Broj fields zeroed, then Broj1,
    ''' Text1, Text2 and Text3 are set.
    ''' </summary>
    Public Sub spremiDummy()
        Dim DV As New DataView
        Dim DRV As DataRowView
        Dim DR As DataRow
        Dim PrvBr As Object
        Dim CM As CurrencyManager

        DV.Table = dsPartneri.Tables("Dummy")
        CM = BindingContext(dsPartneri.Tables("Dummy"))
        If DV.Count = 0 Then
            PrvBr = True
            DR = dsPartneri.Tables("Dummy").NewRow
        Else
            PrvBr = False
            DRV = CM.Current()
            DR = DRV.Row
        End If

        DR.Item("Text1") = ""
        DR.Item("Text2") = ""
        DR.Item("Text3") = ""
        DR.Item("Text4") = ""
        DR.Item("Text5") = ""
        DR.Item("Text6") = ""
        DR.Item("Text7") = ""
        DR.Item("Text8") = ""
        DR.Item("Text9") = ""
        DR.Item("Text10") = ""
        DR.Item("Text11") = ""
        DR.Item("Text12") = ""
        DR.Item("Text13") = ""
        DR.Item("Text14") = ""
        DR.Item("Text15") = ""
        DR.Item("Text16") = ""
        DR.Item("Text17") = ""
        DR.Item("Text18") = ""
        DR.Item("Text19") = ""
        DR.Item("Text20") = ""
        DR.Item("Text21") = ""
        DR.Item("Text22") = ""
        DR.Item("Text23") = ""
        DR.Item("Text24") = ""
        DR.Item("Text25") = ""
        DR.Item("Text26") = ""
        DR.Item("Text27") = ""
        DR.Item("Text28") = ""
        DR.Item("Text29") = ""
        DR.Item("Text30") = ""
        DR.Item("Text31") = ""
        DR.Item("Text32") = ""
        DR.Item("Text33") = ""
        DR.Item("Text34") = ""
        DR.Item("Text35") = ""
        DR.Item("Text36") = ""
        DR.Item("Text37") = ""
        DR.Item("Text38") = ""
        DR.Item("Text39") = ""
        DR.Item("Text40") = ""
        DR.Item("Text41") = ""
        DR.Item("Text42") = ""
        DR.Item("Text43") = ""
        DR.Item("Text44") = ""
        DR.Item("Text45") = ""
        DR.Item("Memo") = ""
        DR.Item("Broj1") = 0
        DR.Item("Broj2") = 0
        DR.Item("Broj3") = 0
        DR.Item("Broj4") = 0
        DR.Item("Broj5") = 0
        DR.Item("Broj6") = 0
        DR.Item("Broj7") = 0
        DR.Item("Broj8") = 0
        DR.Item("Broj9") = 0
        DR.Item("Broj10") = 0
        DR.Item("Broj11") = 0
        DR.Item("Broj12") = 0
        DR.Item("Broj13") = 0
        DR.Item("Broj14") = 0
        DR.Item("Broj15") = 0
        DR.Item("Broj16") = 0
        DR.Item("Broj17") = 0
        DR.Item("Broj18") = 0
        DR.Item("Broj19") = 0
        DR.Item("Broj20") = 0

        ' An unset PohranaTip or PohranaImeTipa leaves Broj1 at 0 and Text1 at "".
        If PohranaTip IsNot Nothing Then
            DR.Item("Broj1") = PohranaTip
        End If
        If PohranaImeTipa IsNot Nothing Then
            DR.Item("Text1") = PohranaImeTipa
        End If
        DR.Item("Text2") = Today()
        DR.Item("Text3") = ime_firme

        ' Only a newly created row is added. A reused row is already in the table.
        If PrvBr = True Then dsPartneri.Tables("Dummy").Rows.Add(DR)

        DR.EndEdit()

        ' An exact count of 2 trims the table: the row at position 1 is deleted, and AcceptChanges
        ' removes it from Dummy.
        If DV.Count = 2 Then
            CM.Position = 1
            DRV = CM.Current()
            DRV.Delete()
            dsPartneri.Tables("Dummy").AcceptChanges()
        End If

    End Sub

    ''' <summary>
    ''' Ends pending edits, then sends the five tables in a fixed order, each paired with the
    ''' StrSQLP entry of the same index: 1 ListPart, 2 KonPlan, 3 ListaKupDobKonta, 4 Postava, 5
    ''' Dummy.
    ''' </summary>
    Private Sub SpremiDataSet()
        Dim F_STAT As frmStatus = Nothing
        Try

            F_STAT = New frmStatus
            F_STAT.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))
            If ListPartCM IsNot Nothing Then ListPartCM.EndCurrentEdit()
            BindingContext(dsPartneri.Tables("Dummy")).EndCurrentEdit()
            ' The position returns to the first row. Callers such as Button7 and Stampaj reselect
            ' by Idb afterwards.
            If ListPartDV.Count > 0 Then ListPartCM.Position = 0

            ' With no pending changes nothing is sent, and only the status window is closed.
            If dsPartneri.HasChanges Then
                Cursor.Current = Cursors.WaitCursor

                ' The web path accepts each table right after its own update. The local path
                ' accepts everything once at the end. On an exception the remaining updates are
                ' skipped, but tables already accepted stay accepted.
                If PREKO_WEB_SERVISA = True Then

                    Dim cred As System.Net.NetworkCredential
                    cred = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = cred
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ws.UpdateDst(StrSQLP(1), IMELISTMDB, "ListPart", dsPartneri, TConnStr2)
                    dsPartneri.Tables("ListPart").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), IMELISTMDB, "KonPlan", dsPartneri, TConnStr2)
                    dsPartneri.Tables("KonPlan").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), IMELISTMDB, "ListaKupDobKonta", dsPartneri, TConnStr2)
                    dsPartneri.Tables("ListaKupDobKonta").AcceptChanges()
                    ws.UpdateDst(StrSQLP(4), IMELISTMDB, "Postava", dsPartneri, TConnStr2)
                    dsPartneri.Tables("Postava").AcceptChanges()
                    ws.UpdateDst(StrSQLP(5), IMELISTMDB, "Dummy", dsPartneri, TConnStr2)

                Else

                    DAcc.UpdateDstLok(StrSQLP(1), IMELISTMDB, "ListPart", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMELISTMDB, "KonPlan", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMELISTMDB, "ListaKupDobKonta", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMELISTMDB, "Postava", dsPartneri, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMELISTMDB, "Dummy", dsPartneri, TConnStr2)

                End If

                dsPartneri.AcceptChanges()

            End If
            F_STAT.Close()
        Catch ex As Exception
            ' The status window is closed on failure too, before the error text is shown.
            If F_STAT IsNot Nothing Then F_STAT.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Controls are only hidden or disabled here, never shown again, so a later call with a flag
    ''' turned True does not restore them.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        If VRZ_KUPDOB = False Then
            Button2.Visible = False
        End If
        If VRZ_AUTOSERVIS = False Then
            btnVlasnik.Visible = False
            lblUpisiVlasnike.Visible = False
            lblVlasnici.Visible = False
        End If
        If VRZ_SNIMIKUPDOB = False Then
            btnSacuvaj.Enabled = False
            btnUcitaj.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The value passed in is matched against Idb, which btnBrisi supplies. First it deletes the
    ''' KonPlan entry of every linked Konto, then the link rows themselves. These are marked
    ''' deletions that reach storage through SpremiDataSet.
    ''' </summary>
    Public Sub BrišiKontaKupDob(ByVal TStrBrojPartnera)
        Dim DRV1 As DataRowView
        Dim DV1 As DataView
        Dim DR1 As DataRow
        Dim IBRPartn, RB1 As Object
        Dim IdBr, IBroj As Object
        Dim CM1 As CurrencyManager
        Dim Drv As DataRowView
        IBRPartn = Val(TStrBrojPartnera)
        DV1 = New DataView
        With DV1
            .Table = dsPartneri.Tables("ListaKupDobKonta")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            ' Val turns non-numeric input into 0, and Str adds a leading space for positive
            ' numbers, so 15 gives the valid filter "Idb =  15".
            .RowFilter = "Idb = " + Str(IBRPartn)
            .Sort = "Konto"
        End With
        CM1 = BindingContext(DV1)
        For Each DRV1 In DV1
            DR1 = DRV1.Row
            IdBr = DR1.Item("Konto")
            IBroj = -1
            ' Find returns -1 when nothing matches, and it searches by KonPlanDV's sort key, so
            ' that view must be sorted by the konto value.
            IBroj = KonPlanDV.Find(IdBr)
            If IBroj > -1 Then
                Drv = KonPlanDV(IBroj)
                Drv.Delete()
            End If
        Next
        ' Count is read once, so each link row counted at entry gets one pass, deleting CM1's
        ' current row.
        For RB1 = 0 To DV1.Count - 1
            DRV1 = CM1.Current
            DRV1.Delete()
        Next
    End Sub

    Private Sub Stampaj(ByVal DEST)
        Cursor.Current = Cursors.WaitCursor


        ' The report folder is reached by going up twice with GetParent from the application base,
        ' or from MrezniReportiDir when MREZNIREPORTI is set, then into Knjig\KnjigReporti.
        Dim PPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        If MREZNIREPORTI = True Then PPath = MrezniReportiDir
        Dim FPath As String = System.IO.Directory.GetParent(PPath).FullName
        FPath = System.IO.Directory.GetParent(FPath).FullName
        Dim reportDir As String = FPath + "\Knjig"

        Dim IdR
        spremiDummy()
        spremiPostavuUBazu(Me, dsPartneri)

        ImeReporta = "ListPart"
        ' The layout number is the list selection plus 1, and Trim removes Str's leading space.
        ' Selecting index 1 gives ListPart2.rpt, while no selection gives 0 and ListPart0.rpt.
        OBLIK = ListBox1.SelectedIndex + 1
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        RPTSortField1 = "StrBroj"
        PunoImeReporta = reportDir + "\KnjigReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"

        ReportFormula = ""
        ' sqlRPTip comes from the type radio buttons, so the printout follows the grid filter: ""
        ' for all, "{ListPart.Tip}=3" for KupDob.
        ReportFormula = sqlRPTip
        dsRPT = dsPartneri
        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If

        ' After printing, the row with Idb IDPartnPartnera is reselected if it is found.
        IdR = _findRowJedanPoJedan0(IDPartnPartnera, "Idb", ListPartCM, ListPartDV)
        If IdR >= 0 Then
            ListPartCM.Position = IdR
        End If
    End Sub

    Private Sub btnNaEkran_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Private Sub Button7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button7.Click
        Dim TBookmark
        RefreshTable(dsPartneri, "ListPart", TConnStr2, IMELISTMDB, StrSQLP(1))
        TBookmark = _findRowJedanPoJedan0(IDPartnPartnera, "Idb", ListPartCM, ListPartDV)
        If TBookmark >= 0 Then
            ListPartCM.Position = TBookmark
        End If
    End Sub

    Private Sub Button8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button8.Click
        SelectedNodeName1 = "ndUvod" : SelectedNodeName2 = "ndKupDob1"
        Dim F_POM As frmPomocN
        F_POM = New frmPomocN
        F_POM.ShowDialog()
        F_POM.Dispose()
    End Sub

    Private Sub Button9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button9.Click
        SpremiDataSet()
        C1TrueDBGrid1.Focus()
    End Sub

    Public Function ProvjeriImaLiKupDob()
    End Function

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking, and this handler does not test
    ''' Checked. TIPP, the view filter and the report formula change together.
    ''' </summary>
    Private Sub rbtSvi_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtSvi.CheckedChanged
        TIPP = 1
        ListPartDV.RowFilter = ""
        C1TrueDBGrid1.Focus()
        sqlRPTip = ""
    End Sub

    Private Sub rbtKupDob_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtKupDob.CheckedChanged
        TIPP = 3
        ListPartDV.RowFilter = "Tip = 3"
        C1TrueDBGrid1.Focus()
        sqlRPTip = "{ListPart.Tip}=3"
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub

    Private Sub frmListKupDob_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Button8_Click(sender, e)
        ' Cancel stops the form's built-in help mode after the help window has been shown.
        e.Cancel = True
    End Sub


    Private Sub btnVlasnik_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnVlasnik.Click
        Dim DRV As DataRowView
        ' The partner's Broj, Idb, Tip and name go into shared fields for frmVlasnikArtikala, and
        ' PRESLIKAJ asks it to return values.
        DRV = CType(ListPartCM.Current, DataRowView)
        RBPartnera = DRV.Item("Broj")
        IDPartnPartnera = DRV.Item("Idb")
        TIPP = DRV.Item("Tip")
        ImePartnera = DRV.Item("Ime_partnera")
        PRESLIKAJ = True
        Dim F_VAB As frmVlasnikArtikala
        F_VAB = New frmVlasnikArtikala
        F_VAB.ShowDialog()
        F_VAB.Dispose()
        ' A PONISTI of False from the dialog copies the returned presl values into the current
        ' row. They reach storage only at the next SpremiDataSet.
        If PONISTI = False Then
            DRV("Sifra") = preslSifra
            DRV("Naziv") = preslNaziv
            DRV("Marka") = preslMarka
            DRV("TipAuta") = preslTipAuta
            DRV("Model") = preslModel
            DRV("BojaG") = preslBojaG
            DRV("BrojSasije") = preslBrojSasije
            DRV("GodinaProizvodnje") = preslGodinaProizvodnje
            DRV("Masa") = preslMasa
            DRV("Snaga") = preslSnaga
            DRV("Obujam") = preslObujam
            DRV("RegistBroj") = preslRegistBroj
            DRV("DatumReg") = preslDatumReg
            DRV.EndEdit()
        End If
    End Sub
End Class
