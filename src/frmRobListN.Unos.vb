Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Data.OleDb
Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    Private Sub btnNovi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovi.Click
        If DEMO Then
            ' In demo mode adding is refused once the view holds more than 10 rows, and PONISTI is
            ' set True so the action counts as cancelled.
            If RobaDV.Count > 10 Then
                MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                PONISTI = True
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        '############################
        SpremiDataSet()
        '############################
        If RobaDV.Count > 0 Then
            ' Before the dialog opens, preslSifra is preset to the Sifra of the last row in the
            ' view, or to a fixed string when the view is empty.
            With RobaDV(RobaDV.Count - 1)
                preslSifra = .Item("Sifra")
            End With
        Else
            preslSifra = "xyxyyqn"
        End If
        '############################
        NOVI = True
        DODAJ = False
        DozvoliRobUsl = True
        preslNormativ = 0
        Dim ctl As New frmArtikl
        ctl.ShowDialog()
        ctl.Dispose()
        ' A row is added only when the dialog left PONISTI False.
        If PONISTI = False Then
            Dim dvMy As DataView
            ' This is a separate view over the whole table, sorted by Sifra and unfiltered. Find
            ' therefore searches every row regardless of RobaDV's filter, and it returns -1 when
            ' the code is absent.
            dvMy = New DataView
            dvMy.Table = dsRobList.Tables("Roba")
            dvMy.Sort = "Sifra"
            dvMy.RowFilter = ""

            Dim r As DataRow
            Dim pronadi
            Dim cm As CurrencyManager
            Dim mojRed As DataRowView
            ' The CurrencyManager follows dvMy's sort order, so setting Position to Find's index
            ' yields the duplicate row whose Naziv is shown.
            cm = CType(Me.BindingContext(dvMy), CurrencyManager)
            pronadi = dvMy.Find(preslSifra)
            If pronadi > -1 Then
                cm.Position = CInt(pronadi)
                mojRed = cm.Current
                MsgBox("Artikl sa šifrom " + preslSifra + " već postoji u listi artikala." + Chr(13) + _
                "To je " + mojRed.Item("Naziv"))
                ' A duplicate code cancels the add and exits without returning focus to the grid.
                PONISTI = True
                Exit Sub
            End If
            '############################################################
            ZArtikl = preslSifra
            '############################################################

            r = dsRobList.Tables("Roba").NewRow() '...napuni novi redak
            ' Rabat1-5 and all 50 counter triples start at zero. For example, i = 7 clears
            ' TekKol7, TekSaldN7 and TekSaldP7.
            With r
                .Item("Sifra") = preslSifra
                .Item("Naziv") = preslNaziv
                .Item("Artikl") = preslArtikl
                .Item("Spec") = preslSpec
                .Item("Jed_mj") = preslJed_mj
                .Item("BarKod") = preslBarKod
                .Item("PC") = preslPC
                .Item("MPC") = preslMPC
                .Item("PCVal") = preslPCVal
                .Item("Proizvodac") = preslProizvodac
                .Item("Mjera") = preslMjera
                .Item("TipPoreza") = preslTipPoreza
                .Item("PCsaPDV") = preslPCsaPDV
                .Item("StopaPDV") = preslStopaPDV
                .Item("MinKol") = preslMinKol
                .Item("RobUsl") = preslRobUsl
                .Item("DodanArt") = 2
                .Item("Rabat1") = 0
                .Item("Rabat2") = 0
                .Item("Rabat3") = 0
                .Item("Rabat4") = 0
                .Item("Rabat5") = 0
                For i = 1 To 50
                    .Item("TekKol" & i.ToString) = 0
                    .Item("TekSaldN" & i.ToString) = 0
                    .Item("TekSaldP" & i.ToString) = 0
                Next
                .Item("Tbr") = PreslTbr
                .Item("FPUpd") = 1
                .Item("Normativ") = preslNormativ
                ' Without a normativ, GotProizv is forced to 0 whatever the dialog supplied.
                If preslNormativ = 0 Then preslGotProizv = 0
                .Item("GotProizv") = preslGotProizv
                .Item("Ambalaza") = preslAmbalaza
                ' Rb is one more than the number of rows in the underlying table, not in the
                ' filtered view. With 12 table rows and 5 visible, Rb becomes 13.
                .Item("Rb") = RobaDV.Table.Rows.Count + 1
                .Item("SifraGrupe") = PreslSifraGrupe
                .Item("Gramaza") = PreslGramaza
                .Item("MPCVal") = PreslMPCVal
                ' Vehicle fields are filled only in autoservis mode. DatumReg and DatumUCD are
                ' written only when they are not DBNull, otherwise they keep the column default.
                If VRZ_AUTOSERVIS = True Then
                    .Item("UCDbroj") = TUCDbroj
                    .Item("Marka") = TMarka
                    .Item("TipAuta") = TTipAuta
                    .Item("Model") = TModel
                    .Item("BojaG") = TBoja
                    .Item("SifraBoje") = TSifraBoje
                    .Item("BrojSasije") = TBrojSasije
                    .Item("RegistBroj") = TRegistBroj
                    .Item("OblikKaroserije") = TOblikKaroserije
                    .Item("BrojVrata") = TBrojVrata
                    .Item("GodinaProizvodnje") = TGodinaProizvodnje
                    .Item("MjestaZaSjedenje") = TMjestaZaSjedenje
                    .Item("Masa") = TMasa
                    .Item("Snaga") = TSnaga
                    .Item("Obujam") = TObujam
                    .Item("RegistBroj") = TRegistBroj
                    .Item("IdbMarke") = PreslIdbMarke
                    .Item("IdbTipa") = PreslIdbTipa
                    .Item("IdbModela") = PreslIdbModela
                    If Not IsDBNull(TDatumReg) Then .Item("DatumReg") = TDatumReg
                    If Not IsDBNull(TDatumUCD) Then .Item("DatumUCD") = TDatumUCD
                    .Item("CO2") = TCO2
                    .Item("Napomena1") = preslNapomena1
                    .Item("Napomena2") = preslNapomena2
                    PrekopirajPodatkeIzModela()
                End If
            End With
            ' The row joins the table, and so RobaDV, before its edit is ended.
            dsRobList.Tables("Roba").Rows.Add(r)


            r.EndEdit()

            '...podesi index u currency manager-u
            Dim pos
            pos = RobaCM.Position
            ' RobaDV.Count is one past the last index. CurrencyManager clamps Position to the last
            ' row, so the grid lands on the last row in the view's order, in column 0.
            RobaCM.Position = RobaDV.Count
            C1TrueDBGrid1.Col = 0
            '...pomaknuli smo djelo čarolije na početak, a ne kraj :)
        End If
        C1TrueDBGrid1.Focus()
    End Sub
    '############################################################################################################
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        ' Once any cell on split 0 has been edited, the Sifra column is locked.
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
        Dim Rrow As DataRowView
        ' All changes apply to the row current in RobaCM, which is assumed to be the row just
        ' edited in the grid.
        Rrow = RobaCM.Current
        Dim stupacN As Object
        Dim PC As Object
        Dim PCsapdv As Object
        Dim stopapdv As Object
        Dim ind
        ind = C1TrueDBGrid1.Col
        Dim row
        row = RobaDV.Count
        Dim kol, stup
        stup = C1TrueDBGrid1.Row
        ' stup ends up holding the edited column's DataField, and that name chooses the branch
        ' below.
        stup = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ind).DataColumn.DataField
        PreslSifra = Rrow("Sifra")
        ' Every edit marks the row with DodanArt = 2.
        Rrow("DodanArt") = 2
        stopapdv = Rrow("StopaPDV")
        PCsapdv = Rrow("PCsaPDV")
        PC = Rrow("PC")
        ' DBNull values become 0 so the price arithmetic below cannot fail on empty cells.
        If IsDBNull(PC) Then PC = 0
        If IsDBNull(PCsapdv) Then PCsapdv = 0
        If IsDBNull(stopapdv) Then stopapdv = 0

        Select Case stup

            ' Editing the code or name resets Mjera, TipPoreza, StopaPDV and Jed_mj to defaults. A
            ' numeric Sifra is also copied into NumKol through Val.
            Case "Sifra", "Artikl", "Naziv"

                PreslSifra = Rrow("Sifra")

                Rrow("Mjera") = 1  '...inače šuti
                Rrow("TipPoreza") = "0"
                Rrow("StopaPDV") = ZDekl.StopaPDV
                Rrow("Jed_mj") = "kom"
                If stup = "Sifra" Then
                    '1.4 Novo
                    If IsNumeric(Rrow("Sifra")) Then
                        Rrow("NumKol") = Val(Rrow(stup))
                    End If
                End If
                Dim nađen
                ' Tbr is looked up in the tax list by the row's VAT rate. If no entry matches, Tbr
                ' falls back to 3.
                nađen = _findRowJedanPoJedan0(Rrow("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)
                If nađen = -1 Then
                    Rrow("Tbr") = 3
                Else
                    Dim rowViewTbr As DataRowView
                    Dim trow As DataRow
                    Dim tTbr
                    ListTbrCM.Position = CInt(nađen)
                    rowViewTbr = ListTbrCM.Current
                    trow = rowViewTbr.Row
                    tTbr = trow("Tbr")
                    Rrow("Tbr") = tTbr
                End If

            Case "Sifra"                                                '...post edit druga
                For i = 1 To 50
                    Rrow("TekKol" & i.ToString) = 0
                    Rrow("TekSaldN" & i.ToString) = 0
                    Rrow("TekSaldP" & i.ToString) = 0
                Next

            Case "Pc", "PC"
                If IsDBNull(PC) Then PC = 0
                ' The price with VAT is derived from the net price. For example, PC 100 at 25 %
                ' gives 125.
                PCsapdv = PC + (stopapdv / 100) * PC
                Rrow("PCsaPDV") = PCsapdv

            Case "TipPoreza"

                ' Tax types "0" to "3" map to ZDekl.StopaPDV, StopaPDVP, StopaPDVPolj and 0. The
                ' stored PCsaPDV is then recomputed from the rate just written to the row.
                If Rrow("TipPoreza") = "0" Then
                    Rrow("StopaPDV") = ZDekl.StopaPDV
                    PCsapdv = PC * (1 + ZDekl.StopaPDV / 100)

                End If
                If Rrow("TipPoreza") = "1" Then
                    Rrow("StopaPDV") = ZDekl.StopaPDVP
                    PCsapdv = PC * (1 + ZDekl.StopaPDVP / 100)
                End If
                If Rrow("TipPoreza") = "2" Then
                    Rrow("StopaPDV") = ZDekl.StopaPDVPolj
                    PCsapdv = PC * (1 + ZDekl.StopaPDVPolj / 100)
                End If
                If Rrow("TipPoreza") = "3" Then
                    Rrow("StopaPDV") = 0
                    PCsapdv = PC
                End If

                stopapdv = Rrow("StopaPDV")
                PCsapdv = Rrow("PCsaPDV")
                PC = Rrow("PC")
                If IsDBNull(PC) Then PC = 0
                PCsapdv = PC + ((stopapdv / 100) * PC)
                Rrow("PCsaPDV") = PCsapdv
                Dim nađen
                ' After a tax type change, Tbr is re-resolved from the new rate, using the same
                ' fallback of 3.
                nađen = _findRowJedanPoJedan0(Rrow("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)
                If nađen = -1 Then
                    Rrow("Tbr") = 3
                Else
                    Dim rowViewTbr As DataRowView
                    Dim trow As DataRow
                    Dim tTbr
                    ListTbrCM.Position = CInt(nađen)
                    rowViewTbr = ListTbrCM.Current
                    trow = rowViewTbr.Row
                    tTbr = trow("Tbr")
                    Rrow("Tbr") = tTbr
                End If


            Case "PCsaPDV"
                If IsDBNull(PCsapdv) Then PCsapdv = 0
                ' This reverses the VAT calculation. For example, 125 at 25 % gives PC 100, and a
                ' rate of 0 makes PC equal to PCsaPDV.
                PC = PCsapdv / (1 + (stopapdv / 100))
                Rrow("PC") = PC
            Case "StopaPDV"

                ' The rate is read back from the row, so the gross price follows the newly typed
                ' rate.
                stopapdv = Rrow("StopaPDV")
                PC = Rrow("PC")
                If IsDBNull(PC) Then PC = 0
                If IsDBNull(stopapdv) Then stopapdv = 0
                PCsapdv = PC + ((stopapdv / 100) * PC)
                Rrow("PCsaPDV") = PCsapdv
            Case "Tbr"
                ' Choosing a Tbr takes its rate from preslStopaPDV and maps the preslTipPoreza
                ' label to a code. A label that matches none of the four leaves TipPoreza
                ' unchanged.
                Rrow("StopaPDV") = preslStopaPDV
                Rrow("StopaPPotr") = ZDekl.preslStopaPPotr

                If preslTipPoreza = "Po stopi 1" Then
                    Rrow("TipPoreza") = "0"
                End If
                If preslTipPoreza = "Po stopi 2" Then
                    Rrow("TipPoreza") = "1"
                End If
                If preslTipPoreza = "Po stopi 3" Then
                    Rrow("TipPoreza") = "2"
                End If
                If preslTipPoreza = "Oslobođeno poreza" Then
                    Rrow("TipPoreza") = "3"
                End If
                stopapdv = preslStopaPDV
                PC = Rrow("PC")
                If IsDBNull(PC) Then PC = 0
                PCsapdv = PC + ((stopapdv / 100) * PC)
                Rrow("PCsaPDV") = PCsapdv

            Case "MPC"
                ' FPUpd becomes 3 unless it is 1, the value btnNovi gives new rows.
                If Rrow("FPUpd") <> 1 Then Rrow("FPUpd") = 3

                Dim MPC
                MPC = Rrow("MPC")
                ' Quotes in the code are doubled so the filter expression stays valid. The filter
                ' remains on NormativDV after the loop.
                NormativDV.RowFilter = "Sifra='" + Replace(Convert.ToString(PreslSifra), "'", "''") + "'"
                For Each NormativDRV As DataRowView In NormativDV
                    Dim p As DataRow
                    p = NormativDRV.Row
                    p.Item("MPC") = MPC
                    ' Each normativ line's total is its quantity times the new MPC. For example,
                    ' Kolicina 2 and MPC 10 give UkMPC 20.
                    p.Item("UkMPC") = p.Item("Kolicina") * MPC
                    p.EndEdit()
                Next

        End Select
        ' This commits all field changes made above to the row as a single edit.
        Rrow.EndEdit()

        '################
        If DEMO Then
            ' In demo mode, reaching 10 rows after an edit turns off adding new rows in the grid.
            If RobaDV.Count >= 10 Then
                MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                C1TrueDBGrid1.AllowAddNew = False
                Exit Sub
            End If
        End If
        '###########################

    End Sub

End Class
