' Lets the user fill lookup columns of the goods grid through picker dialogs and controls typing
' in that grid. A button click in a column opens the matching dialog. The handler sets PRESLIKAJ
' first, and after the dialog closes it reads the chosen values from shared module variables
' (PreslIme, Dekl.preslStopaPDV, TStopaTros1 and others) only when PONISTI is False. It then
' writes them into the current row of RobaCM, saves and reloads the table, and restores the row
' position. KeyDown stores the pressed key in c1keykod for KeyPress and runs bulk updates on F7,
' F9 and F10. KeyPress turns a comma into a dot, runs incremental search in IZDVAJANJE mode and
' blocks free typing in lookup-only columns.
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Windows.Forms

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form


    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        If STATDOZV = 3 Then Exit Sub	'Vrati ako je doza odobrena
        Dim Trenutna As Object
        Trenutna = C1TrueDBGrid1.Col
        Dim KojaKolona As Object
        ' Col is a display index, so it is mapped to the bound DataField; every branch below
        ' compares against field names, not captions.
        KojaKolona = C1TrueDBGrid1.Splits(0).DisplayColumns(Trenutna).DataColumn.DataField
        Dim poz
        ' The row position is kept because the Roba table is reloaded at the end of the handler,
        ' and it is restored there.
        poz = RobaCM.Position

        If KojaKolona = "Tbr" Then
            PRESLIKAJ = True
            Dim frmGg As New frmListTBR
            frmGg.ShowDialog()
            frmGg.Dispose()
            ' ListTbr is reloaded after the dialog closes whether or not PONISTI is set.
            Call RefreshTable(dsRobList, "ListTbr", TConnStr3, IMELISTMDB, StrSQLListe(6))
            If PONISTI = False Then
                ' The cell's edit text is cleared and editing ended so the values below come only
                ' from what is written through the DataRowView.
                C1TrueDBGrid1.Columns("Tbr").Text = ""
                C1TrueDBGrid1.EditActive = False

                ' Starts at "Po stopi 1", and each later match overrides it, so if two ZDekl rates
                ' are equal the last match wins. A zero rate always ends as "Oslobođeno poreza".
                ' Example: preslStopaPDV equal to ZDekl.StopaPDVP gives "Po stopi 2", and
                ' TipPoreza is later stored as "1". A rate matching none of them stays "Po stopi
                ' 1".
                Dekl.preslTipPoreza = "Po stopi 1"
                If Dekl.preslStopaPDV = ZDekl.StopaPDV Then Dekl.preslTipPoreza = "Po stopi 1"
                If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then Dekl.preslTipPoreza = "Po stopi 2"
                If Dekl.preslStopaPDV = ZDekl.StopaPDVPolj Then Dekl.preslTipPoreza = "Po stopi 3"

                If Dekl.preslStopaPDV = 0 Then Dekl.preslTipPoreza = "Oslobođeno poreza"

                Dim dr As DataRowView
                dr = RobaCM.Current
                dr.Item("Tbr") = Dekl.PreslTbr
                ' The label is stored as a code: stopa 1, 2 and 3 become "0", "1" and "2", and
                ' tax-exempt becomes "3".
                If Dekl.preslTipPoreza = "Po stopi 1" Then dr.Item("TipPoreza") = "0"
                If Dekl.preslTipPoreza = "Po stopi 2" Then dr.Item("TipPoreza") = "1"
                If Dekl.preslTipPoreza = "Po stopi 3" Then dr.Item("TipPoreza") = "2"
                If Dekl.preslTipPoreza = "Oslobođeno poreza" Then dr.Item("TipPoreza") = "3"
                dr.Item("StopaPDV") = Dekl.preslStopaPDV
                dr.Item("StopaPPotr") = ZDekl.preslStopaPPotr
                Dim cij, noveCij
                cij = dr.Item("PC")
                ' The gross price is PC plus PC times rate/100. For PC 100 and rate 25 this is 100
                ' + 0.25*100 = 125.
                noveCij = cij + ((Dekl.preslStopaPDV / 100) * cij)
                dr.Item("PCsaPDV") = noveCij
                ' EndEdit commits the pending changes to the underlying row before the save at the
                ' end of the handler.
                dr.EndEdit()
            End If
        End If

        If KojaKolona = "Jed_mj" Then
            PRESLIKAJ = True
            Dim frmGg As New frmListaJedMj
            frmGg.ShowDialog()
            frmGg.Dispose()

            If PONISTI = False Then
                C1TrueDBGrid1.Columns("Jed_mj").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr As DataRowView
                dr = RobaCM.Current
                dr.Item("Jed_mj") = PreslJedMj
                dr.EndEdit()
            End If
        End If

        If KojaKolona = "SifraGrupe" Then
            PRESLIKAJ = True
            Dim frmGg As New frmGrupe
            frmGg.ShowDialog()
            frmGg.Dispose()

            If PONISTI = False Then
                C1TrueDBGrid1.Columns("SifraGrupe").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr As DataRowView
                dr = RobaCM.Current
                dr.Item("SifraGrupe") = PreslSifraGrupe
                dr.EndEdit()

                ' ListGrp is reloaded only after a group was chosen and written, unlike ListTbr
                ' above.
                Call RefreshTable(dsRobList, "ListGrp", TConnStr3, IMELISTMDB, StrSQLListe(4))
            End If
        End If

        ' Choosing a brand overwrites brand, type and model names together with their ids and all
        ' five cost rates.
        If KojaKolona = "Marka" Then
            PRESLIKAJ = True
            Dim frmGg As New frmListaMarki
            frmGg.ShowDialog()
            frmGg.Dispose()
            If PONISTI = False Then
                C1TrueDBGrid1.Columns("Marka").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr As DataRowView
                dr = RobaCM.Current
                dr.Item("Marka") = PreslIme
                dr.Item("TipAuta") = PreslNazivTipa
                dr.Item("Model") = PreslNazivModela
                dr.Item("IdbMarke") = PreslIdbMarke
                dr.Item("IdbTipa") = PreslIdbTipa
                dr.Item("IdbModela") = PreslIdbModela
                dr.Item("StopaTros1") = TStopaTros1
                dr.Item("StopaTros2") = TStopaTros2
                dr.Item("StopaTros3") = TStopaTros3
                dr.Item("StopaTros4") = TStopaTros4
                dr.Item("StopaTros5") = TStopaTros5
                ' StopaTros is the plain sum of the five rates. For example, 1, 2, 0, 0, 0 gives
                ' 3.
                dr.Item("StopaTros") = TStopaTros1 + TStopaTros2 + TStopaTros3 + TStopaTros4 + TStopaTros5
                dr.EndEdit()
                ' Runs only after EndEdit, so it works on a committed row.
                Call PrekopirajPodatkeIzModela()
            End If
        End If

        ' A type can only be picked once the row has a brand. A null or empty Marka shows a
        ' message and exits before the save and reload at the end.
        If KojaKolona = "TipAuta" Then
            Dim dr As DataRowView
            dr = RobaCM.Current
            PreslNazivMarke = ""
            If IsDBNull(dr.Item("Marka")) Then
                PreslNazivMarke = ""
            Else
                PreslNazivMarke = dr.Item("Marka")
            End If
            If PreslNazivMarke = "" Then
                MsgBox("Niste upisali marku vozila.")
                Exit Sub
            End If
            ' The row's current ids are handed over through the shared Presl variables, with -1
            ' standing for a missing value.
            PreslIdbMarke = -1
            If Not IsDBNull(dr.Item("IdbMarke")) Then PreslIdbMarke = dr.Item("IdbMarke")
            PreslIdbTipa = -1
            If Not IsDBNull(dr.Item("IdbTipa")) Then PreslIdbTipa = dr.Item("IdbTipa")
            PreslIdbModela = -1
            If Not IsDBNull(dr.Item("IdbModela")) Then PreslIdbModela = dr.Item("IdbModela")

            PRESLIKAJ = True
            Dim frmGg As New frmListaTipovaAuta
            frmGg.ShowDialog()
            frmGg.Dispose()
            If PONISTI = False Then
                C1TrueDBGrid1.Columns("TipAuta").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr1 As DataRowView
                ' The current row is fetched again after the dialog, which runs modally in
                ' between.
                dr1 = RobaCM.Current
                ' The brand and its id are left as they are; only type, model, their ids and the
                ' cost rates are replaced.
                dr1.Item("TipAuta") = PreslIme
                dr1.Item("Model") = PreslNazivModela
                dr1.Item("IdbTipa") = PreslIdbTipa
                dr1.Item("IdbModela") = PreslIdbModela
                dr1.Item("StopaTros1") = TStopaTros1
                dr1.Item("StopaTros2") = TStopaTros2
                dr1.Item("StopaTros3") = TStopaTros3
                dr1.Item("StopaTros4") = TStopaTros4
                dr1.Item("StopaTros5") = TStopaTros5
                dr1.Item("StopaTros") = TStopaTros1 + TStopaTros2 + TStopaTros3 + TStopaTros4 + TStopaTros5
                dr1.EndEdit()
                Call PrekopirajPodatkeIzModela()
            End If
        End If

        ' A model needs both a brand and a type. Either one missing shows its own message and
        ' exits, skipping the save.
        If KojaKolona = "Model" Then
            Dim dr As DataRowView
            dr = RobaCM.Current
            PreslNazivMarke = ""
            If IsDBNull(dr.Item("Marka")) Then
                PreslNazivMarke = ""
            Else
                PreslNazivMarke = dr.Item("Marka")
            End If
            If PreslNazivMarke = "" Then
                MsgBox("Niste upisali marku vozila.")
                Exit Sub
            End If

            PreslNazivTipa = ""
            If IsDBNull(dr.Item("TipAuta")) Then
                PreslNazivTipa = ""
            Else
                PreslNazivTipa = dr.Item("TipAuta")
            End If
            If PreslNazivTipa = "" Then
                MsgBox("Niste upisali tip automobila.")
                Exit Sub
            End If
            PreslIdbMarke = -1
            If Not IsDBNull(dr.Item("IdbMarke")) Then PreslIdbMarke = dr.Item("IdbMarke")
            PreslIdbTipa = -1
            If Not IsDBNull(dr.Item("IdbTipa")) Then PreslIdbTipa = dr.Item("IdbTipa")
            PreslIdbModela = -1
            If Not IsDBNull(dr.Item("IdbModela")) Then PreslIdbModela = dr.Item("IdbModela")

            PRESLIKAJ = True
            Dim frmGg As New frmListaModela
            frmGg.ShowDialog()
            frmGg.Dispose()
            If PONISTI = False Then
                C1TrueDBGrid1.Columns("Model").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr1 As DataRowView
                dr1 = RobaCM.Current
                ' Only the model name, its id and the cost rates change; brand and type stay
                ' unchanged.
                dr1.Item("Model") = PreslIme
                dr1.Item("IdbModela") = PreslIdbModela
                dr1.Item("StopaTros1") = TStopaTros1
                dr1.Item("StopaTros2") = TStopaTros2
                dr1.Item("StopaTros3") = TStopaTros3
                dr1.Item("StopaTros4") = TStopaTros4
                dr1.Item("StopaTros5") = TStopaTros5
                dr1.Item("StopaTros") = TStopaTros1 + TStopaTros2 + TStopaTros3 + TStopaTros4 + TStopaTros5
                dr1.EndEdit()
                Call PrekopirajPodatkeIzModela()
            End If
        End If

        If KojaKolona = "BojaG" Then
            PRESLIKAJ = True
            Dim frmGg As New frmListaBoja
            frmGg.ShowDialog()
            frmGg.Dispose()
            If PONISTI = False Then
                C1TrueDBGrid1.Columns("BojaG").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr As DataRowView
                dr = RobaCM.Current
                ' Colour values come from ZDekl, unlike the other lookups that use unqualified
                ' shared variables.
                dr.Item("BojaG") = ZDekl.PreslIme
                dr.Item("SifraBoje") = ZDekl.TSifraBoje
                dr.EndEdit()
            End If
        End If

        If KojaKolona = "Proizvodac" Then
            PRESLIKAJ = True
            Dim frmGg As New frmListaProizvodjaca
            frmGg.ShowDialog()
            frmGg.Dispose()
            If PONISTI = False Then
                C1TrueDBGrid1.Columns("Proizvodac").Text = ""
                C1TrueDBGrid1.EditActive = False

                Dim dr As DataRowView
                dr = RobaCM.Current
                dr.Item("Proizvodac") = PreslIme
                dr.Item("Drzava") = preslDrzava
                dr.EndEdit()
            End If
        End If

        ' Reached after every branch, including a cancelled dialog or a column with no lookup, so
        ' a click always saves, reloads Roba and restores the position. Only the two early exits
        ' above skip this.
        Call SpremiDataSet()
        Call RefreshTable(dsRobList, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
        RobaCM.Position = poz
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' c1keykod keeps the key value because KeyPress, which reads it, gets only a character. Up on
    ''' the first row moves focus to TextBox1 and clears it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        c1keykod = e.KeyValue
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus() : TextBox1.Text = ""
            End If
        End If
        If e.KeyCode = Keys.F10 Then
            Call UpisiPCove0()
        End If
        If e.KeyCode = Keys.F9 Then
            ' The PDV update runs only when PONISTI is False after the dialog closes.
            Dim frmGg As New frmNoviPDV
            frmGg.ShowDialog()
            frmGg.Dispose()
            If PONISTI = False Then Call UpisiPDVove()
        End If
        If e.KeyCode = Keys.F10 Then
            Call UpisiPCove0()
        End If
        If e.KeyCode = Keys.F7 Then
            ' Answering No leaves without updating the composite product prices.
            If MessageBox.Show("Ažurirate cijene složenih proizvoda?" + Chr(13) + _
                "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
            Call UpisiCijeneNormativa()
        End If
    End Sub
    ''' <summary>
    ''' Several checks below can all apply to one key. Each one only sets e.Handled, so the order
    ''' does not matter except for the search mode's early Exit Sub.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim Trenutna, KojaKolona, KojiRed, TrenutniRed
        Trenutna = C1TrueDBGrid1.Col
        KojiRed = RobaDV.Count
        TrenutniRed = C1TrueDBGrid1.Row
        KojaKolona = C1TrueDBGrid1.Splits(0).DisplayColumns(Trenutna).DataColumn.DataField

        ' TipPoreza accepts only Enter, so its value cannot be typed.
        If e.KeyChar <> Chr(Keys.Enter) Then
            If KojaKolona = "TipPoreza" Then e.Handled = True
        End If
        ' A typed comma becomes a dot appended to the cell text, and the caret moves to the end.
        ' Example: "12" plus "," gives "12.".
        If e.KeyChar = Chr(44) Then
            Dim fromField As C1.Win.C1TrueDBGrid.C1DataColumn = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn
            Dim selectionText = fromField.Text
            fromField.Text = selectionText + Chr(46)
            C1TrueDBGrid1.SelectionStart = Len(fromField.Text) ' Maintain cursor position
            e.Handled = True
        End If

        ' In search mode every key is swallowed. Back, Delete and Enter leave the search string
        ' unchanged, and the checks detect Back and Delete through c1keykod set in KeyDown.
        If IZGLED = IZDVAJANJE Then
            e.Handled = True
            If c1keykod = Keys.Back Or c1keykod = Keys.Delete Or e.KeyChar = Chr(Keys.Enter) Then Exit Sub
            _searchString = _searchString & e.KeyChar


            Me.TextBox1.Text = _searchString
            ' Seacrh entire grid
            Dim rowCount As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
            If rowCount = 0 Then Exit Sub
            Dim curRow As Integer = C1TrueDBGrid1.Row
            ' The search wraps around, starting at the row after the current one. With 5 rows and
            ' current row 3 it checks 4, 0, 1 and 2. If nothing matches, the loop ends with iRow
            ' equal to curRow, so the selection stays put.
            Dim iRow As Integer = (curRow + 1) Mod rowCount

            Dim cellValue As String
            Do While (iRow <> curRow)
                cellValue = Me.C1TrueDBGrid1.Item(iRow, C1TrueDBGrid1.Col).ToString()

                ' The length check keeps Substring from being given more characters than the cell
                ' holds. The comparison is a case-insensitive prefix match.
                If (_searchString.Length <= cellValue.Length) Then
                    If cellValue.Substring(0, _searchString.Length).ToUpper = _searchString.ToUpper Then
                        Exit Do
                    End If
                End If
                iRow = (iRow + 1) Mod rowCount
            Loop

            Me.C1TrueDBGrid1.Row = iRow
            ' Disabling and then enabling Timer2 restarts its interval on every search keystroke.
            Timer2.Enabled = False
            Timer2.Enabled = True
        End If

        If IZGLED = UREDJIVANJE Then 'Ovo izaziva rusenje ukoliko se probaju dodati zapisi kad nema niti jednog zapisa u bazi!!
            ' In edit mode, typing into any column other than Sifra is refused while the current
            ' row's Sifra is null or blank.
            If KojaKolona <> "Sifra" Then
                Dim dr As DataRowView
                dr = RobaCM.Current
                If IsDBNull(dr.Item("Sifra")) OrElse Trim(dr.Item("Sifra")) = "" Then e.Handled = True
            End If
        End If

        ' These lookup columns take only Enter and are filled through the button dialogs above.
        ' Proizvodac is locked only when ZDekl.VRZ_AUTOSERVIS is True.
        If (KojaKolona = "RobUsl") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
        If (KojaKolona = "Marka") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
        If (KojaKolona = "Model") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
        If (KojaKolona = "TipAuta") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
        If (KojaKolona = "BojaG") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
        If ZDekl.VRZ_AUTOSERVIS = True Then
            If (KojaKolona = "Proizvodac") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
        End If
        If (KojaKolona = "OblikKaroserije") And e.KeyChar <> Chr(Keys.Enter) Then e.Handled = True
    End Sub
End Class
