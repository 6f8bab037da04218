' Handles row and column moves in the requisition grid and copies a work order into the
' requisition dataset. On each move, the grid handler locks or unlocks cells and picks the cell
' marquee. In edit mode, it appends an empty row when the cursor passes the last item.
' DodajProizvodUStariD writes the product shown in the labels into TrebProizv and stamps its code
' on every item. PreslikajRadniNalog fills TrebProizv from the filtered work order products. It
' then builds DokStavke rows from the matching work order lines, using presl* values in shared
' form state.
Imports Proizvodnja.VB6
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DataAccessLayer.DataAccessLayer
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

#Region " Vars "
#End Region

#Region " T3 "

    Private Sub C1TrueDBGrid1_RowColChange1(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        ' Errors are only shown in a message box and not rethrown, so a failed move leaves the
        ' grid in whatever state the steps before the error set.
        Try
            ' If the Table3 popup is still open, it is hidden and the item cursor is put back to
            ' the saved position TPozDS before the grid state is worked out.
            If Table3.Visible = True Then
                Table3.Visible = False
                DokStavkeCM.Position = TPozDS
                UpisiPraznineURed()
            End If

            Dim imepolja
            Dim ColName = C1TrueDBGrid1.Col

            imepolja = C1TrueDBGrid1.Splits(0).DisplayColumns(ColName).DataColumn.DataField


            Dim ukupnoredaka = DokStavkeDV.Count

            ' In add-new mode the cursor jumps to column 1 so entry of a new row starts at the
            ' first editable column.
            If C1TrueDBGrid1.AddNewMode = 1 Then
                C1TrueDBGrid1.Col = 1
            End If

            ' Rows can only be appended when the document is new or the change checkbox is ticked;
            ' otherwise this block is skipped.
            If NOVIDOK = False And chkOmogIzm.Checked = False Then
            Else
                Dim Position = C1TrueDBGrid1.Row
                ' Row equal to the item count means the cursor sits past the last item. For
                ' example, with 3 items, Row 3 is the add-new position. An empty row is appended
                ' only if that row already has a Sifra.
                If Position = ukupnoredaka Then
                    If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then
                        Exit Sub
                    End If
                    ' In DEMO mode more than 10 items stops the append and sets PONISTI for other
                    ' handlers to read.
                    If DEMO = True Then
                        If DokStavkeDV.Count > 10 Then
                            MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                            PONISTI = True
                            Exit Sub
                        End If
                    End If
                    DodajPrazanRed()
                    ' Moves the currency manager onto the freshly added row, whose index equals
                    ' the new count minus one after the append.
                    DokStavkeCM.Position = DokStavkeDV.Count
                    Dim PosLast = DokStavkeCM.Position
                End If

            End If

            ' The marquee steps below overwrite each other in order, so the last matching rule
            ' wins: FiktStanje and a locked split always end highlighted.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(imepolja).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If
            If ukupnoredaka = 0 Then C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee

            ' On Sifra, a row that already has a code gets its code column locked. A row that is
            ' empty or being added stays editable.
            If imepolja = "Sifra" Then

                Dim sad = C1TrueDBGrid1.Columns("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = 1 Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                ElseIf sad <> "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If

            ElseIf imepolja = "Naziv" Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            Else
                ' For other columns the Sifra lock is flipped the other way: a blank code locks
                ' Sifra and a filled code unlocks it.
                Dim sad = C1TrueDBGrid1.Columns("Sifra").Text
                If Trim(sad) = "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            End If

            ' With no items, the marquee is hidden and adding rows through the grid is turned off.
            If DokStavkeDV.Count > 0 Then
                If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(imepolja).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
                C1TrueDBGrid1.AllowAddNew = True
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                C1TrueDBGrid1.AllowAddNew = False
            End If

            If imepolja = "FiktStanje" Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If

            ' A locked split is also shaded gray to show that nothing can be edited.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "Proracuni"
    Private Sub GroupBox5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox5.Enter

    End Sub
#End Region


#Region "DataSet"

    ''' <summary>
    ''' Marks the requisition with the product from the labels when the work order has no product,
    ''' or when its first product has a blank code. A blank label code cancels this.
    ''' </summary>
    Sub DodajProizvodUStariD()
        Dim ProizvoduRN As Boolean = False

        If RadNalProizvDV.Count = 0 Then
            ProizvoduRN = True
        Else
            ' Only the first work order product row is checked.
            RadNalProizvCM.Position = 0
            Dim drv As DataRowView = RadNalProizvCM.Current
            Dim dr = drv.Row
            If Trim(dr("SifProiz")) = "" Then ProizvoduRN = True
        End If

        If Trim(lblSifraProizvoda.Text) = "" Then ProizvoduRN = False

        Dim DodanRNProizv As Boolean = False

        If ProizvoduRN = True Then
            ' The branch is chosen by the work order product count, not the TrebProizv count. With
            ' no work order products a new row is added; otherwise the current TrebProizv row is
            ' overwritten.
            If RadNalProizvDV.Count = 0 Then
                DodanRNProizv = True
                Dim dr2 = dsTrebovanje.Tables("TrebProizv").NewRow()

                dr2("Idb") = ZDekl.IDB
                ' Red_br is one past ZadRedBr.
                dr2("Red_br") = ZadRedBr + 1
                dr2("SifProiz") = lblSifraProizvoda.Text
                dr2("Naziv") = lblNazivProizvoda.Text
                dr2("NarBrKom") = Val(lblNarBrKom.Text)
                dr2("IzdBrKom") = Val(lblIzdBrKom.Text)
                If DodanRNProizv = True Then
                    dsTrebovanje.Tables("TrebProizv").Rows.Add(dr2)
                End If
                dr2.EndEdit()
            Else
                DodanRNProizv = False
                Dim trProiz As DataRowView = TrebProizvCM.Current
                Dim dr1 = trProiz.Row

                dr1("Idb") = ZDekl.IDB
                dr1("Red_br") = ZadRedBr + 1
                dr1("SifProiz") = lblSifraProizvoda.Text
                dr1("Naziv") = lblNazivProizvoda.Text
                dr1("NarBrKom") = Val(lblNarBrKom.Text)
                dr1("IzdBrKom") = Val(lblIzdBrKom.Text)
                dr1.EndEdit()
            End If
        End If

        ' Every item in DokStavkeDV gets the same product code so items stay tied to the one
        ' product.
        If ProizvoduRN = True Then
            For Each drvStavka As DataRowView In DokStavkeDV
                Dim s As DataRow = drvStavka.Row
                s("SifProiz") = lblSifraProizvoda.Text
                s.EndEdit()
            Next
        End If
    End Sub


    ''' <summary>
    ''' Copies the work order selected by PreslIDBRadNal into this requisition. First its product
    ''' rows go into TrebProizv, then the component lines of each product go into DokStavke with
    ''' scaled quantities and prices.
    ''' </summary>
    Sub PreslikajRadniNalog()
        Dim drvIzd As DataRowView = TrgKnjCM.Current
        drvIzd("SifraProizvoda") = ZDekl.preslSifraProizvoda
        drvIzd("NazivProizvoda") = ZDekl.preslNazivProizvoda
        drvIzd.EndEdit()


        ''''''RadNalProiz
        RadNalProizvDV.RowFilter = "Idb=" & Str(PreslIDBRadNal)
        For Each RDV As DataRowView In RadNalProizvDV

            Dim drrnp As DataRow = RDV.Row
            Dim radnalSifProiz = Trim(drrnp("SifProiz"))
            Dim DodajNoviProizvod As Boolean = False
            ' A current TrebProizv row with a blank code is reused, so an empty placeholder row
            ' gets filled. Otherwise, or when the table is empty, a new row is appended.
            If TrebProizvDV.Count = 0 Then
                DodajNoviProizvod = True
            Else
                Dim TP1 As DataRowView = TrebProizvCM.Current
                Dim TPSifProiz = TP1("SifProiz")

                If IsDBNull(TPSifProiz) OrElse Trim(TPSifProiz) = "" Then
                    DodajNoviProizvod = False
                Else
                    DodajNoviProizvod = True
                End If
            End If

            Dim DrTrebProiz As Data.DataRow
            If DodajNoviProizvod = True Then
                DrTrebProiz = dsTrebovanje.Tables("TrebProizv").NewRow()
            Else
                Dim TP As DataRowView = TrebProizvCM.Current
                DrTrebProiz = TP.Row
            End If

            If DodajNoviProizvod = True Then
                DrTrebProiz = dsTrebovanje.Tables("TrebProizv").NewRow()
            End If

            DrTrebProiz("Red_br") = drrnp("Red_br")
            DrTrebProiz("Idb") = ZDekl.IDB
            DrTrebProiz("SifProiz") = radnalSifProiz
            DrTrebProiz("Naziv") = drrnp("Naziv")
            DrTrebProiz("IzdBrKom") = drrnp("BrKomIzd")
            DrTrebProiz("NarBrKom") = drrnp("Kolicina")
            ' Remaining pieces are the ordered minus the issued count. For example, Kolicina 10
            ' and BrKomIzd 4 give OstZaIzd 6 and BrojKom 6. The next line then leaves OstZaIzd at
            ' 6 - 6 = 0, since the whole remainder is taken.
            DrTrebProiz("OstZaIzd") = drrnp("Kolicina") - drrnp("BrKomIzd")
            DrTrebProiz("BrojKom") = drrnp("Kolicina") - drrnp("BrKomIzd")
            DrTrebProiz("OstZaIzd") = DrTrebProiz("OstZaIzd") - DrTrebProiz("BrojKom")
            DrTrebProiz("IdbRN") = drrnp("Idb")

            If DodajNoviProizvod = True Then
                dsTrebovanje.Tables("TrebProizv").Rows.Add(DrTrebProiz)
            End If

            RDV.EndEdit()
        Next
        '''''DOK STAVKE
        RadniNaloziDV.RowFilter = "Idb=" & Str(PreslIDBRadNal)
        ' The outer loop walks the same product rows filtered above. Each product's remaining
        ' piece count scales its component lines.
        For Each RDV2 As DataRowView In RadNalProizvDV
            'KOLIKO JE ostalo za izdati bruto tj component koji se izdaje
            Dim DrRNP As DataRow = RDV2.Row
            Dim RNPSIfra = Trim(DrRNP("SifProiz"))
            ' For example, 10 ordered and 4 issued make PreslBROJKOMADA 6.
            PreslBROJKOMADA = DrRNP("Kolicina") - DrRNP("BrKomIzd")
            For Each RDV As DataRowView In RadniNaloziDV
                Dim DR As DataRow = RDV.Row
                preslSifra = Trim(DR("Sifra"))
                preslNaziv = Trim(DR("Naziv"))
                Dim oznaka = DR("Oznaka")
                Dim pr
                pr = "8xx7"
                ' A null SifProiz leaves pr at its preset literal, so the comparison below does
                ' not meet DBNull.
                If IsDBNull(DR("SifProiz")) = False Then
                    pr = DR("SifProiz")
                End If

                If pr = RNPSIfra Then
                    ' When TIPPRESLIKAVANJA is 1, every line of the matching product is copied.
                    ' Otherwise only lines whose Oznaka is 1 are copied.
                    If TIPPRESLIKAVANJA = 1 Then
                        oznaka = 1
                    End If


                    If oznaka = 1 Then

                        ' Called with the component code before the presl* values are read below;
                        ' those values are not assigned in this method.
                        NadjiSifruURobi(preslSifra)

                        Dim DodajNovi As Boolean = False
                        ' Same reuse rule as for products: a current item with a blank Sifra is
                        ' filled in, otherwise a new item row is appended.
                        If DokStavkeDV.Count = 0 Then
                            DodajNovi = True
                        Else
                            Dim TekRed As DataRowView = DokStavkeCM.Current
                            Dim PomSifra = TekRed("Sifra")
                            If IsDBNull(PomSifra) OrElse Trim(PomSifra) = "" Then
                                DodajNovi = False
                            Else
                                DodajNovi = True
                            End If
                        End If

                        Dim drds As DataRow
                        If DodajNovi = True Then
                            drds = dsTrebovanje.Tables("DokStavke").NewRow()
                        Else
                            Dim drdspom As DataRowView = DokStavkeCM.Current
                            drds = drdspom.Row
                        End If

                        If DodajNovi = True Then
                            drds = dsTrebovanje.Tables("DokStavke").NewRow()
                        End If

                        ' Items are booked as outgoing: Izlaz takes the quantity and Ulaz is 0.
                        drds("Tip") = 23
                        drds("BrSkl") = SklBroj
                        drds("Naziv") = " "
                        drds("Red_br") = RedBrDok

                        drds("Idb") = ZDekl.IDB
                        drds("SifProiz") = DR("SifProiz")
                        drds("Sifra") = preslSifra

                        drds("Naziv") = preslNaziv
                        drds("Jed_mj") = preslJed_mj
                        If IsDBNull(PreslStanje) = True Then PreslStanje = 0
                        ' FiktStanje is only kept when preslRobUsl is 1.
                        If preslRobUsl = 1 Then
                            drds("FiktStanje") = PreslStanje
                        End If
                        drds("Artikl") = preslArtikl
                        drds("Spec") = preslSpec
                        drds("PC") = preslPC
                        drds("PocPC") = preslPC
                        drds("StopaPDV") = preslStopaPDV
                        drds("Mjera") = preslMjera


                        drds("NarKol") = DR("NarKol")
                        drds("NormKol") = DR("NormKol")
                        If IsDBNull(DR("NormKol")) = True Then DR("NormKol") = 0
                        ' A zero INIKolicina is replaced by 1, so the divisions below cannot
                        ' divide by zero.
                        If INIKolicina = 0 Then INIKolicina = 1
                        ' Copy type 1 scales the norm by the remaining pieces. For example,
                        ' NormKol 2, INIKolicina 1 and 6 pieces give Kolicina 12. Other types take
                        ' NormKol as it stands, and IzdKolN becomes NormKol minus the line's
                        ' Kolicina.
                        If TIPPRESLIKAVANJA = 1 Then
                            drds("Kolicina") = (DR("NormKol") / INIKolicina) * PreslBROJKOMADA
                            drds("IzdKolN") = (DR("NormKol") / INIKolicina) * PreslBROJKOMADA
                        Else
                            drds("Kolicina") = DR("NormKol")
                            drds("IzdKolN") = DR("NormKol") - DR("Kolicina")
                        End If
                        drds("IdbRN") = DR("Idb")
                        ' With BRPROIZPODOK 2 the stock change equals the item quantity. Otherwise
                        ' it is NarKol scaled like the quantity, or 0 when NarKol is null.
                        If BRPROIZPODOK = 2 Then
                            PromjenaStanja = drds("Kolicina")
                        Else
                            If IsDBNull(DR("NarKol")) = True Then
                                PromjenaStanja = 0
                            Else
                                PromjenaStanja = (DR("NarKol") / INIKolicina) * PreslBROJKOMADA
                            End If
                        End If
                        If IsDBNull(drds("Kolicina")) Then drds("Kolicina") = 0
                        If IsDBNull(drds("PC")) Then drds("PC") = 0
                        ' For example, Kolicina 12, PC 5 and StopaPDV 25 give PV 60, PDV 15 and
                        ' PVSaPDV 75.
                        drds("PV") = drds("Kolicina") * drds("PC")
                        drds("PVSaPDV") = drds("Kolicina") * drds("PC") * (1 + preslStopaPDV / 100)
                        drds("PDV") = drds("Kolicina") * drds("PC") * (preslStopaPDV / 100)
                        drds("Izlaz") = drds("Kolicina")
                        drds("Ulaz") = 0

                        Dim fiktstanje = 0
                        If IsDBNull(drds("FiktStanje")) = False Then
                            fiktstanje = drds("FiktStanje")
                        Else
                            fiktstanje = 0
                        End If

                        ' The projected stock drops by the stock change. For example, 100 on hand
                        ' with a change of 12 leaves 88.
                        If preslRobUsl = 1 Then
                            drds("FiktStanje") = fiktstanje - PromjenaStanja
                        End If
                        drds("Jed_cj") = 0
                        If DodajNovi = True Then
                            dsTrebovanje.Tables("DokStavke").Rows.Add(drds)
                        End If
                        RDV.EndEdit()
                    End If
                End If
            Next
        Next

    End Sub

#End Region
End Class
