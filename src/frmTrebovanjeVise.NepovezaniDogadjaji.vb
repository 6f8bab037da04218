' Handles the item grid of a requisition form and keeps the document's rows in DokStavkeDV
' consistent as the user adds rows, picks goods from a list and moves between cells. OnAddNew and
' the copy paths in ButtonClick fill rows with defaults and an Ids built from the document type,
' IDB and a running row number. BeforeInsert and KeyPress refuse work on rows whose Sifra is still
' blank. RowColChange decides per cell whether Sifra is locked and sets the marquee style, and
' ButtonClick reads that style back, treating HighlightCell as a locked cell. IzrUk totals the
' rows into the form's summary fields.
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja.Funkcije

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

#Region "IzrUk"
    ''' <summary>
    ''' Rebuilds the three totals on every call: it zeroes them, then sums PVSaPDV, PV and PDV over
    ''' every row in the view, so an empty view leaves all three at zero. If a row's value cannot be
    ''' added, the message is shown and the totals keep whatever was summed before that row.
    ''' </summary>
    Sub IzrUk()
        Try
            With DokStavkeDV
                UkPVSaPDV = 0
                UkPVBPDV = 0
                UkPDV = 0
                If DokStavkeDV.Count = 0 Then
                    Exit Sub
                End If
                For Each drv As DataRowView In DokStavkeDV
                    Dim dr As DataRow = drv.Row
                    UkPVSaPDV += dr("PVSaPDV")
                    UkPVBPDV += dr("PV")
                    UkPDV += dr("PDV")
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Blocks a new row while a code is missing. When rows exist and the current Sifra is not null,
    ''' a blank code cancels the insert at the current position. A filled code makes the last row's
    ''' code the one that is checked.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs)
        Dim curCol As Object = C1TrueDBGrid1.Col()
        Dim CurrentCol = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(curCol).DataColumn.DataField
        Dim poz = Me.DokStavkeCM.Position ' ovo je morla pozicija na kojoj se desio BeforeInsert
        Dim POZ1, Sif
        ' PoslSifra starts as a non-blank marker, so an empty list or a null Sifra in the current
        ' row lets the insert go ahead.
        Dim PoslSifra = "xxyy"
        If Me.DokStavkeDV.Count > 0 Then ' ako postoje stavke
            With DirectCast(Me.DokStavkeCM.Current, DataRowView)
                Sif = .Item("Sifra")
                If Not IsDBNull(Sif) Then ' ako šifra nije prazna
                    If Trim(Sif) = "" Then ' ako je šifra u poslednjoj stavci prazna - dakle prekinuti dodavanje stavke
                        Me.C1TrueDBGrid1.Focus()
                        e.Cancel = True ' prekini dodavanje stavke
                        POZ1 = Me.DokStavkeCM.Position ' ovo je morla prethodna pozicija (mada je ova nova)
                        PoslSifra = ""
                    Else
                        With DirectCast(Me.DokStavkeDV(Me.DokStavkeDV.Count - 1), DataRowView) ' zapamti poz u POZ
                            POZ1 = Me.DokStavkeDV.Count - 1
                            PoslSifra = .Item("Sifra")
                        End With
                    End If
                End If
            End With
        End If
        ' On a blank code the insert is cancelled, the position goes back to POZ1 and the grid
        ' moves to the Sifra column so the code can be typed. Otherwise the position captured on
        ' entry is restored.
        If Trim(PoslSifra) = "" Then ' ako je prethodni  kod prazan - prekini dodavanje stavke
            Me.C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom redu.")
            e.Cancel = True
            Me.DokStavkeCM.Position = POZ1
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ' The Sifra index is found through its display column, so the cursor lands on it
            ' whatever the column order is.
            ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            Me.C1TrueDBGrid1.Col = ind ' ovo je da bi kursor bio u šifri ?!?!
        Else
            Me.DokStavkeCM.Position = poz ' ovo je morla pozicija na kojoj se desio BeforeInsert
        End If

    End Sub
    ''' <summary>
    ''' Opens the goods list for the Sifra cell and copies the chosen goods into the grid.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs)
        ' ovdje otvaramo pregledač robe
        If Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell Then
            ' HighlightCell is the style RowColChange gives locked cells, so a click there does
            ' nothing.
            Exit Sub
            ' AKO JE GRID LOCKED - NE RADI NIŠTA
        End If
        Dim POZ = Me.DokStavkeCM.Position()
        ' Editing is refused only when the document is not the last one and changes are forbidden.
        If ZDekl.ZADNJIDOK = False Then
            If ZDekl.TZabrIzmjene = True Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        ' On the add-new row a real empty row is added first, and POZ is read again after moving
        ' to the end, so the copy below writes into that row. In demo mode more than 10 rows sets
        ' PONISTI and stops.
        If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
            If ZDekl.DEMO Then
                If Me.DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            Call DodajPrazanRed()
            Me.DokStavkeCM.Position = Me.DokStavkeDV.Count
            POZ = Me.DokStavkeCM.Position()
        End If

        Dim curCol = C1TrueDBGrid1.Col
        Dim cur = C1TrueDBGrid1.Columns(curCol).datafield
        ' The flags are set before the modal list opens, and Roba in dsListe is refreshed after it
        ' closes and is disposed. The choice is then read from PONISTI, TIPPRESLIKAVANJA and the
        ' presl values.
        If cur = "Sifra" Then
            ZDekl.PRESLIKAJ = True
            ZDekl.PRIKAZUJ_USLUGE = False
            ZDekl.PRIKAZUJ_NORMATIV = False
            Dekl.LISTROBUSL = 1
            Dim FrmRL As New frmRobListN
            FrmRL.ShowDialog()
            FrmRL.Dispose()
            ' ovo bi došlo odmah iza pozivanja liste iz button_click - poziva se prilikom zatvaranja spiska robe
            RefreshTable(Me.dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
            If ZDekl.PONISTI = False Then
                ' Type 1 copies one chosen item into the row at POZ. PocPC takes the same price as
                ' PC, the debit, credit and quantity counters are reset to zero, and FiktStanje is
                ' filled only when preslRobUsl is 1.
                If Dekl.TIPPRESLIKAVANJA = 1 Then
                    Me.DokStavkeCM.Position = POZ
                    With DirectCast(Me.DokStavkeCM.Current, DataRowView)
                        .Item("Sifra") = Dekl.preslSifra
                        .Item("Naziv") = Dekl.preslNaziv
                        .Item("Jed_mj") = Dekl.preslJed_mj
                        .Item("Mjera") = Dekl.preslMjera
                        .Item("Artikl") = Dekl.preslArtikl
                        .Item("Spec") = Dekl.preslSpec
                        .Item("PC") = Dekl.preslPC
                        .Item("PocPC") = Dekl.preslPC
                        If ZDekl.preslRobUsl = 1 Then
                            .Item("FiktStanje") = ZDekl.PreslStanje
                        End If
                        .Item("StopaPDV") = Dekl.preslStopaPDV

                        .Item("DugujeN") = 0
                        .Item("DugujeP") = 0
                        .Item("PotrazujeN") = 0
                        .Item("PotrazujeP") = 0
                        .Item("NarKol") = 0
                        .Item("IzdKolN") = 0
                        .Item("Norm") = 0
                        .EndEdit()
                    End With
                End If
                ' Type 2 copies every RobaDV row whose Oznaka is 1; a null Oznaka counts as 0 and
                ' is skipped.
                If Dekl.TIPPRESLIKAVANJA = 2 Then
                    Dim POZ1 = Me.DokStavkeCM.Position()  ' ovo je zbog origin. pozicije -u njoj je copy/paste obavljen
                    Me.DokStavkeCM.Position = POZ1
                    Dim ZADR = 1
                    ' ZADR counts the copied items. Only the first one reuses an existing row, the
                    ' one at the saved position POZ1; every later one becomes a new row.
                    For Each drv As DataRowView In Me.RobaDV ' kod kopiranja viških artikala u bude se desiti A.nezapoceta virf artikal; B. finaliziran virf +  264.A cijenu u obje situacije kopiramo samo 264.A cjenu
                        Dim dr As DataRow = drv.Row
                        Dim Ozn = 0
                        If Not IsDBNull(dr("Oznaka")) Then Ozn = dr("Oznaka")
                        If Ozn = 1 Then ' ovo je jedan od virfova i treba da bude iskopiran, a sifra 101, 201, 301...
                            Dim nIDS, RedBrKop
                            ' Trace with 3 rows in the view: the first copy reuses the row at POZ1
                            ' and gets 3+1=4. The second still sees 3 and gets 3+2=5, then its row
                            ' is added. The third sees 4 and gets 6. Ids joins C_trebovanje, IDB
                            ' and this number as text.
                            RedBrKop = Me.DokStavkeDV.Count + If(ZADR > 1, 2, 1)
                            nIDS = C_trebovanje.ToString & ZDekl.IDB.ToString & RedBrKop.ToString
                            Dim DN As DataRow
                            If ZADR > 1 Then
                                DN = Me.dsTrebovanje.Tables("DokStavke").NewRow()
                            Else
                                Me.DokStavkeCM.Position = POZ1
                                Dim drv1 As DataRowView = DirectCast(Me.DokStavkeCM.Current, DataRowView)
                                DN = drv1.Row
                            End If
                            ' Each row is first reset to defaults, then its goods columns are
                            ' overwritten from the marked row. PocStanje, and FiktStanje when
                            ' preslRobUsl is 1, take the stock from the column named by
                            ' ZDekl.GTekKol.
                            DN("Sifra") = ""
                            DN("Tip") = C_trebovanje
                            DN("Idb") = ZDekl.IDB
                            DN("Ids") = nIDS
                            DN("BrSkl") = Dekl.SklBroj
                            DN("Naziv") = " "
                            DN("Red_br") = Dekl.RedBrDok
                            DN("Mjera") = 1
                            DN("Kolicina") = 0   ' PRIVREMENO DO IZBORA NORMATIVA !!!
                            DN("Jed_cj") = 0
                            DN("NC") = 0
                            DN("RabatPost") = 0
                            DN("Vrednost") = 0
                            DN("NV") = 0
                            DN("PC") = 0
                            DN("PV") = 0
                            DN("PVSaPDV") = 0
                            DN("PDV") = 0
                            DN("PocPC") = 0
                            DN("PocStanje") = 0
                            DN("Jed_cjVal") = 0
                            DN("Vrednost") = 0
                            DN("VrednostVal") = 0
                            DN("ZavTrPost") = 0
                            DN("ZavTrIzn") = 0
                            DN("MarzaPost") = 0
                            DN("MarzaIzn") = 0
                            DN("Sifra") = dr("Sifra")
                            DN("Naziv") = dr("Naziv")
                            DN("Jed_mj") = dr("Jed_mj")
                            DN("Mjera") = dr("Mjera")
                            DN("Artikl") = dr("Artikl")
                            DN("Spec") = dr("Spec")
                            DN("PC") = dr("PC")
                            DN("PocPC") = dr("PC")
                            DN("PocStanje") = dr.Item(ZDekl.GTekKol)
                            DN("StopaPDV") = dr("StopaPDV")
                            If ZDekl.preslRobUsl = 1 Then
                                DN("FiktStanje") = dr.Item(ZDekl.GTekKol)
                            End If
                            DN("DugujeN") = 0
                            DN("DugujeP") = 0
                            DN("PotrazujeN") = 0
                            DN("PotrazujeP") = 0
                            DN("NarKol") = 0
                            DN("IzdKolN") = 0
                            DN("Norm") = 0
                            ' Only the new rows are added to DokStavke; the reused first row
                            ' already belongs to the table.
                            If ZADR > 1 Then Me.dsTrebovanje.Tables("DokStavke").Rows.Add(DN)
                            DN.EndEdit()
                            ZADR = ZADR + 1
                        End If
                    Next
                End If
                ' After either copy type the cursor moves to Kolicina and Sifra is locked, so a
                ' filled row's code cannot be typed over.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                Me.C1TrueDBGrid1.Col = ind
                Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True

            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the grid's new row with defaults. Sifra is left blank until goods are chosen, and the
    ''' value and quantity columns start at zero.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With the sort cleared, the view follows table order before its row count is used for
        ' numbering.
        Me.DokStavkeDV.Sort = ""      'hvata se
        Dim nIDS, RedBrSaSND
        ' A count of 5 gives Ids ending in 6, after the type and IDB.
        RedBrSaSND = Me.DokStavkeDV.Count + 1
        nIDS = C_trebovanje.ToString & ZDekl.IDB.ToString & RedBrSaSND.ToString

        With DirectCast(Me.DokStavkeCM.Current, DataRowView)
            .Item("Sifra") = ""
            .Item("Tip") = C_trebovanje
            .Item("Idb") = ZDekl.IDB
            .Item("Ids") = nIDS
            .Item("BrSkl") = Dekl.SklBroj
            .Item("Naziv") = " "
            .Item("Red_br") = Dekl.RedBrDok
            .Item("Mjera") = 1
            .Item("Kolicina") = 0   ' PRIVREMENO DO IZBORA NORMATIVA !!!
            .Item("Jed_cj") = 0
            .Item("NC") = 0
            .Item("RabatPost") = 0
            .Item("Vrednost") = 0
            .Item("NV") = 0
            .Item("PC") = 0 ' nema veze sto ovo ne diram u post. iz prodaje - ovo se koristi za ulazne dokumente - a u prodaji se ipak popunjavaju svi, uključivo i doc. koji je pravljen iz lag. i koj uđe u ulaz.
            .Item("PocPC") = 0
            .Item("PV") = 0
            .Item("PVSaPDV") = 0
            .Item("PDV") = 0
            .Item("NarKol") = 0
            .Item("IzdKolN") = 0
            .Item("Norm") = 0
            .EndEdit()
        End With
    End Sub
    ''' <summary>
    ''' Decides per cell whether Sifra can be edited and which marquee style shows it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs)
        Try
            Dim curCol, R, PK, Col, NovaPoz
            ' Any move hides a visible Table3 and restores the stored position TPozDS before
            ' UpisiPraznineURed runs.
            If Me.Table3.Visible = True Then
                Me.Table3.Visible = False
                Me.DokStavkeCM.Position = TPozDS
                UpisiPraznineURed()
            End If
            curCol = C1TrueDBGrid1.Col()
            Col = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(curCol).DataColumn.DataField
            R = DokStavkeDV.Count
            If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then Me.C1TrueDBGrid1.Col = 2
            PK = Me.C1TrueDBGrid1.Row
            ' A grid row equal to the row count is past the last data row. If it already has a
            ' code, an empty row is added so entry can go on; in demo mode, more than 10 rows
            ' stops this.
            If PK = R Then
                ' A blank code exits here, which skips all the lock and style settings below.
                If Trim(Me.C1TrueDBGrid1.Columns("Sifra").Text) = "" Then
                    Exit Sub
                End If
                If ZDekl.DEMO Then
                    If Me.DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                End If
                Call DodajPrazanRed()
                Me.DokStavkeCM.Position = Me.DokStavkeDV.Count
                NovaPoz = Me.DokStavkeCM.Position()
            End If
            ' The base style follows the column's lock state, and a grid with no rows shows no
            ' marquee at all.
            If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(Col).locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
            If R = 0 Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee
            End If
            ' Sifra stays editable on the add-new row or while it is blank, and is locked once it
            ' holds a code.
            If Col = "Sifra" Then
                Dim r1 = Me.C1TrueDBGrid1.Columns("Sifra").Text()
                If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                    Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If r1 <> "" Then
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            Else
                If Col = "Naziv" Then
                    Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False 'ovo mora da bi moglo da ide simile u lookup
                Else
                    ' In any other column, a blank Sifra locks Sifra and highlights it, while a
                    ' filled one unlocks it.
                    Dim r2 = Me.C1TrueDBGrid1.Columns("Sifra").Text()
                    If Trim(r2) = "" Then
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            End If
            ' FiktStanje is always shown highlighted, so ButtonClick treats it as locked.
            If Col = "FiktStanje" Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            End If
            ' A locked split overrides every earlier choice and greys the grid background.
            If Me.C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Me.C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' In columns other than Sifra and Naziv, keystrokes are discarded while the current row has no
    ''' code, so values cannot be entered before goods are chosen.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim curCol, Col1
        curCol = C1TrueDBGrid1.Col()
        Col1 = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(curCol).DataColumn.DataField
        If Col1 <> "Sifra" And Col1 <> "Naziv" Then
            With DirectCast(Me.DokStavkeCM.Current, DataRowView)
                If Trim(.Item("Sifra").ToString()) = "" Then
                    e.Handled = True
                End If
            End With
        End If
        ' A comma and a period both come through as a period, so either key types a decimal point.
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        End If
    End Sub
End Class
