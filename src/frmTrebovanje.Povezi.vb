' Links the items of a requisition document to work orders: each item with a work order id is
' added into that order's material rows at the item's last purchase price, and the order's totals
' in the work order list are raised. NadjiSifruURobi copies an article's fields from the goods
' view into the form's presl fields. ZadnjaNC finds the price by filtering a shared view of
' document items and leaves that filter set. The click handler clears the work order view's filter
' while it works and restores it afterwards, then settles the deviation for the order of the last
' item it handled.
Imports C1.Win.C1TrueDBGrid
Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up a code through RobaDV's sort key and, on a match, fills the presl fields; any error
    ''' is shown in a message box rather than raised.
    ''' </summary>
    Private Sub NadjiSifruURobi(ByVal TValue As Object)
        Dim TRAZIM As Object

        ' A code missing from the list (or blank) gets empty values, not those of the code looked up before it.
        IsprazniPreslArtikl()
        Try
            ' A blank code is not looked up.
            If Trim(TValue) <> "" Then
                TRAZIM = -1
                ' Find returns -1 when the key is missing, and then the other presl values keep
                ' what they held before.
                TRAZIM = RobaDV.Find(TValue)

                If TRAZIM > -1 Then
                    preslSifra = RobaDV(TRAZIM)("Sifra")
                    preslNaziv = RobaDV(TRAZIM)("Naziv")
                    preslArtikl = RobaDV(TRAZIM)("Artikl")
                    preslSpec = RobaDV(TRAZIM)("Spec")
                    preslJed_mj = RobaDV(TRAZIM)("Jed_mj")
                    preslBarKod = RobaDV(TRAZIM)("BarKod")
                    preslPC = RobaDV(TRAZIM)("PC")
                    preslPCVal = RobaDV(TRAZIM)("PCval")
                    preslProizvodac = RobaDV(TRAZIM)("Proizvodac")
                    preslMjera = RobaDV(TRAZIM)("Mjera")
                    ' A zero Mjera is stored as 1; any other value is kept as read.
                    If preslMjera = 0 Then
                        preslMjera = 1
                    End If
                    preslTipPoreza = RobaDV(TRAZIM)("TipPoreza")
                    preslPCsaPDV = RobaDV(TRAZIM)("PCsaPDV")
                    preslStopaPDV = RobaDV(TRAZIM)("StopaPDV")
                    preslMinKol = RobaDV(TRAZIM)("MinKol")
                    PreslSifraGrupe = RobaDV(TRAZIM)("SifraGrupe")
                    PreslRobUsl = RobaDV(TRAZIM)("RobUsl")
                    ' The stock value comes from whichever column GTekKol names, not from a fixed
                    ' column.
                    PreslStanje = RobaDV(TRAZIM).Item(GTekKol)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    Private Sub btnPovezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPovezi.Click
        Dim x As DataRowView
        Dim row As DataRow
        Dim TRAZIM, TRAZIM1 As Object
        Dim TRAZIM2, TRAZIM3 As Object
        Dim Sifra As Object
        Dim drr As DataRow
        Dim drow As DataRowView
        Dim pos1 As Object
        Dim xfilter As Object
        Dim TCijena As Object

        ' The current filter is saved here and put back after the loop, because the loop refilters
        ' the view for each order.
        xfilter = RadniNaloziDV.RowFilter
        RadniNaloziDV.RowFilter = ""

        TPOVEZANO = 1
        ' Disabling the button keeps a second click from adding the same quantities again, since
        ' every pass adds to existing totals.
        btnPovezi.Enabled = False




        '-PRIKAZI RADNE NALOGE U KOJIMA SU UTROSENI MATERIJALI

        TCijena = 0
        TRAZIM = -1
        For Each x In DokStavkeDV
            row = x.Row
            Sifra = row("Sifra")
            TRAZIM = row("IdbRn")
            ' The default price is the last purchase price up to the document date.
            TCijena = ZadnjaNC(Sifra, txtDatum.Text)
            If IsDBNull(TRAZIM) = False Then
                '1
                RadniNaloziDV.RowFilter = "Idb=" + Str(TRAZIM)
                RadniNaloziDV.Sort = "Rb"
                TRAZIM1 = _findRowJedanPoJedan0(Sifra, "Sifra", RadniNaloziCM, RadniNaloziDV)
                ' On a match the item is added to the existing material row: existing Kolicina 5
                ' plus an item of 3 at price 10 gives Kolicina 8 and raises Vrijednost by 30.
                If TRAZIM1 > -1 Then
                    RadniNaloziCM.Position = TRAZIM1
                    drow = RadniNaloziCM.Current
                    drr = drow.Row
                    TRAZIM2 = drr("Kolicina")
                    If IsDate(TRAZIM2) Then
                        TCijena = ZadnjaNC(Sifra, TRAZIM2)

                    End If

                    drr("Jed_cj") = TCijena
                    drr("Kolicina") = drr("Kolicina") + row("Kolicina")
                    drr("IzdKolN") = drr("IzdKolN") + row("IzdKolN")
                    drr("Vrijednost") = drr("Vrijednost") + TCijena * row("Kolicina")
                    drr("IzdNormVr") = drr("IzdNormVr") + row("IzdKolN") * TCijena
                    drr.EndEdit()

                Else
                    '2
                    drr = dsTrebovanje.Tables("RadniNalozi").NewRow
                    drr("Idb") = TRAZIM
                    ' Rb continues the numbering within the filtered order, so with 4 rows shown
                    ' the new row gets 5.
                    drr("Rb") = RadniNaloziDV.Count + 1
                    drr("Sifra") = row("Sifra")
                    drr("Naziv") = row("Naziv")
                    drr("Jed_mj") = row("Jed_mj")
                    drr("Jed_cj") = TCijena
                    drr("Kolicina") = row("Kolicina")
                    drr("IzdNormVr") = row("Kolicina") * TCijena
                    drr("Vrijednost") = row("Kolicina") * TCijena
                    drr("NormVrijed") = 0
                    drr("NarKol") = 0
                    drr("IzdKolN") = row("IzdKolN")
                    ' This second assignment is the one kept, so IzdNormVr holds IzdKolN times the
                    ' price rather than Kolicina times it.
                    drr("IzdNormVr") = row("IzdKolN") * TCijena

                    dsTrebovanje.Tables("RadniNalozi").Rows.Add(drr)
                    drr.EndEdit()
                End If
                '3
                'Nadji u list.radnih naloga i azuriraj UKUPNU VRIJEDNOST
                pos1 = _findRowJedanPoJedan0(TRAZIM.ToString, "Idb", ListRadNalCM, ListRadNalDV)
                If pos1 > -1 Then
                    ListRadNalCM.Position = pos1
                    drow = ListRadNalCM.Current
                    drr = drow.Row
                    ' A null total is replaced by the item's value instead of being added to.
                    If Not IsDBNull(drr("UkVr")) Then
                        drr("ukVr") = drr("UkVr") + TCijena * row("Kolicina")
                    Else
                        drr("ukVr") = TCijena * row("Kolicina")
                    End If
                    If Not IsDBNull(drr("UkIzdNormVr")) Then
                        drr("UkIzdNormVr") = drr("UkIzdNormVr") + row("IzdKolN") * TCijena
                    Else
                        drr("UkIzdNormVr") = row("IzdKolN") * TCijena
                    End If
                    drr.EndEdit()
                End If
            End If
        Next
        RadniNaloziDV.RowFilter = xfilter

        '----------------------------------------
        TRAZIM3 = 0

        ' TRAZIM still holds the last item's work order id, so only that order is settled. With no
        ' items it is -1, and for a null id ToString gives an empty string.
        pos1 = _findRowJedanPoJedan0(TRAZIM.ToString, "Idb", ListRadNalCM, ListRadNalDV)

        If pos1 > -1 Then
            ListRadNalCM.Position = pos1
            drow = ListRadNalCM.Current
            drr = drow.Row

            ' The deviation is the issued norm value minus the total value. For example, 100 and
            ' 120 give -20, stored as OdstPlus 20 and OdstMinus 0, while 120 and 100 give
            ' OdstMinus 20.
            TRAZIM3 = drr("UkIzdNormVr") - drr("UkVr")
            If Not IsDBNull(drr("BrKomIzd")) Then
                drr("BrKomIzd") = drr("BrKomIzd") + PreslBROJKOMADA
            Else
                drr("BrKomIzd") = PreslBROJKOMADA
            End If


            If TRAZIM3 >= 0 Then
                drr("OdstMinus") = TRAZIM3
                drr("OdstPlus") = 0
            Else
                drr("OdstPlus") = -TRAZIM3
                drr("OdstMinus") = 0
            End If
            drr.EndEdit()
        End If
        '----------------------------------------
    End Sub
    Public Function ZadnjaNC(ByVal TSifra As Object, ByVal TDatum As Object) As Object
        Dim xNC As Object
        Dim row As DataRowView
        Dim iRet, TDatZak As Object


        ' The date literal takes the month and day from TDatum but the year from GODINA, in
        ' month/day order. For example, 15 March becomes 3/15 followed by GODINA.
        iRet = Month(TDatum).ToString + "/" + DateAndTime.Day(TDatum).ToString + "/" + GODINA.ToString

        TDatZak = " AND Datum <= #" + iRet + "#"

        xNC = 0
        ' Single quotes in the code are doubled so the filter string stays valid, and rows of type
        ' 3 are left out.
        DokStavkeDV3.RowFilter = "Sifra='" + Replace(Convert.ToString(TSifra), "'", "''") + "'" + TDatZak + " AND Tip not in(3)"
        If DokStavkeDV3.Count > 0 Then
            ' The last row in the view's current order supplies the price, and with no match the
            ' price is 0. The filter stays on DokStavkeDV3 after the function returns.
            row = DokStavkeDV3.Item(DokStavkeDV3.Count - 1)
            xNC = row("NC")
        Else
            xNC = 0
        End If
        Return xNC
    End Function

End Class
