' Manages the product rows of a document form: a second grid is bound to the TrebProizv rows, and
' edits to a product's count columns are copied onto the matching item rows in DokStavkeDV. A
' checkbox switches both grids and the related buttons between editable (white) and locked (gray).
' A code edit runs in two steps: BeforeColUpdate checks the code and sets PRONADJENASIFRA, then
' AfterColUpdate fills in the name and calls DodajMaterijale only when that flag is True.
' BeforeColEdit saves the old BrojKom in PrevBrojKom, so AfterColUpdate can apply only the change
' to FiktStanje. ZDekl.PONISTI carries the cancel signal between these steps and the dialogs they
' open.
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

#Region "Deklaracije"

#End Region

    ''' <summary>
    ''' Every control set to True in the checked branch is set back to False in the unchecked
    ''' branch. The one difference is btnPovezi: it is enabled only while TPOVEZANO is False, but it
    ''' is always disabled on uncheck.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        Select Case chkOmogIzm.Checked
            Case True
                C1TrueDBGrid1.Splits(0, 0).Locked = False
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.White
                C1TrueDBGrid1.AllowAddNew = True
                btnDodaj.Enabled = True
                btnBrisi.Enabled = True
                btnBrisiRedove.Enabled = True
                txtDatum.Enabled = True
                txtDokument.BackColor = Color.White
                txtDokument.Enabled = True
                btnListaNormativa.Enabled = True
                btnListRn.Enabled = True

                If TPOVEZANO = False Then ' ako nije povezana sa R/N 
                    btnPovezi.Enabled = True
                End If

                C1TrueDBGrid2.Splits(0).Locked = False
                C1TrueDBGrid2.AllowAddNew = True
                C1TrueDBGrid2.Splits(0, 0).Style.BackColor = Color.White
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Style.BackColor = Color.White
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Naziv").Style.BackColor = Color.White
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("BrojKom").Style.BackColor = Color.White
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("IdbRn").Style.BackColor = Color.White

                btnDodProizv.Enabled = True
                btnBrisProizv.Enabled = True
            Case False
                C1TrueDBGrid1.Splits(0, 0).Locked = True
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
                C1TrueDBGrid1.AllowAddNew = False
                btnDodaj.Enabled = False
                btnBrisi.Enabled = False
                btnBrisiRedove.Enabled = False
                txtDatum.Enabled = False
                txtDokument.BackColor = Color.Gainsboro
                txtDokument.Enabled = False
                btnListaNormativa.Enabled = False
                btnListRn.Enabled = False
                btnPovezi.Enabled = False

                C1TrueDBGrid2.Splits(0).Locked = True
                C1TrueDBGrid2.AllowAddNew = False
                C1TrueDBGrid2.Splits(0, 0).Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Naziv").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("BrojKom").Style.BackColor = Color.Gainsboro
                C1TrueDBGrid2.Splits(0, 0).DisplayColumns("IdbRn").Style.BackColor = Color.Gainsboro

                btnDodProizv.Enabled = False
                btnBrisProizv.Enabled = False
        End Select
    End Sub
    Private Sub btnListRn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListRn.Click

        ' The flag is set before the list dialog opens, so the dialog can see it while it runs.
        ZDekl.PRESLIKAJ = True

        ' The dialog can overwrite ZDekl.IDB while it is open. The current value is saved here and
        ' restored afterwards, so later rows are still written under this document's Idb.
        Dim SIFRA As Object = ZDekl.IDB
        Dim LIST As New frmListRadNal
        LIST.ShowDialog()
        LIST.Dispose()
        ZDekl.IDB = SIFRA

        ' The dialog sets ZDekl.PONISTI when it is cancelled. Only a confirmed choice copies the
        ' selection in and allows linking.
        If ZDekl.PONISTI = True Then
        Else
            PreslikajRadniNalog()
            btnPovezi.Enabled = True
        End If
    End Sub
    Private Sub btnDodProizv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodProizv.Click
        Try
            ' STATDOZV = 3 blocks adding rows here and also in DodajPrazanRedProizv.
            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If

            'PODATKE POVLAČI PRETHODNOG REDA OSIM BROJKOM
            Dim SifProizPrevRed As Object = "xxyy"
            ' These placeholder values are not blank. With an empty grid, the blank-name check
            ' below passes, and the first row gets Red_br 1 because ZadRedBr stays 0.
            Dim NazivProizvPrevRed As Object = "xdyxs"
            Dim BrojKomPrevRed As Object
            ZadRedBr = 0

            If TrebProizvDV.Count > 0 Then
                Dim dr As DataRowView = TrebProizvCM.Current
                SifProizPrevRed = dr("SifProiz")
                ' The Naziv of the current row is read into BrojKomPrevRed. A name of exactly one
                ' space is rejected.
                BrojKomPrevRed = dr("Naziv")
                If IsDBNull(BrojKomPrevRed) = False Then
                    If BrojKomPrevRed = " " Then
                        C1TrueDBGrid2.Focus()
                        ZDekl.PONISTI = True
                        MsgBox("Niste upisali naziv u prethodnom redu.")
                        ZDekl.PONISTI = True
                        Exit Sub
                    Else
                        ' Numbering and the name check then use the last row in the view, not the
                        ' current row. For example, if the last row has Red_br 4, the new row gets
                        ' 5. If the current row's Naziv is DBNull, this block is skipped, so
                        ' ZadRedBr stays 0 and the new row gets Red_br 1.
                        dr = TrebProizvDV(TrebProizvDV.Count - 1)
                        SifProizPrevRed = dr("SifProiz")
                        ZadRedBr = dr("Red_br")
                        NazivProizvPrevRed = dr("Naziv")
                    End If
                End If
            End If
            '- - - - - - - -PODATKE POVLAČI PRETHODNOG REDA - - - - - - - - - - - -
            If Trim(NazivProizvPrevRed) = "" Then
                C1TrueDBGrid2.Focus()
                ZDekl.PONISTI = True
                MsgBox("Niste upisali naziv u prethodnom redu.")
                ZDekl.PONISTI = True
                Exit Sub
            End If

            If ZDekl.DEMO = True Then
                ' The check runs before the add, so a grid with 10 rows can still get an 11th.
                If TrebProizvDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If


            ' DodajPrazanRedProizv reads the ZadRedBr set above, so this call must come after the
            ' checks.
            DodajPrazanRedProizv()
            Dim PozicijaPrevRed As Object = TrebProizvCM.Position
            ' After the add, Count already includes the new row. The position is set to move the
            ' grid onto the appended row before focusing the code column.
            TrebProizvCM.Position = TrebProizvDV.Count
            dc = C1TrueDBGrid2.Splits(0).DisplayColumns("SifProiz")
            ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid2.Col = ind
            C1TrueDBGrid2.Focus()
            ZDekl.PONISTI = False

            ' The code column is unlocked so the user can type the product code into the new row
            ' at once.
            C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
            C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DodajPrazanRedProizv()
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        Else
            ' The new row is filled with empty strings and zeros instead of DBNull. The numeric
            ' columns can then be used in AfterColUpdate's arithmetic straight away.
            Dim BrTrebProizv As Object = TrebProizvDV.Count + 1
            Dim NRTrebProizv As DataRow = dsTrebovanje.Tables("TrebProizv").NewRow
            NRTrebProizv("Idb") = ZDekl.IDB
            ' Red_br continues from the last row's number, not from the row count.
            NRTrebProizv("Red_br") = ZadRedBr + 1
            NRTrebProizv("SifProiz") = ""
            NRTrebProizv("Naziv") = ""
            NRTrebProizv("Kolicina") = 0
            NRTrebProizv("NarBrKom") = 0
            NRTrebProizv("IzdBrKom") = 0
            NRTrebProizv("OstZaIzd") = 0
            NRTrebProizv("BrojKom") = 0
            dsTrebovanje.Tables("TrebProizv").Rows.Add(NRTrebProizv)
            NRTrebProizv.EndEdit()
        End If
    End Sub

    Private Sub C1TrueDBGrid2_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid2.AfterColUpdate
        Try
            Dim y As Object = C1TrueDBGrid2.Col
            ' The data field of the current column picks which branch below runs. Only one field
            ' can match on each call.
            Dim kol As Object = C1TrueDBGrid2.Splits(0).DisplayColumns.Item(y).DataColumn.DataField
            Dim drv As DataRowView = TrebProizvCM.Current

            If kol = "SifProiz" Then
                ' PRONADJENASIFRA comes from BeforeColUpdate. It is True only when the code passed
                ' both checks and is not blank.
                If PRONADJENASIFRA = True Then
                    drv.Item("Naziv") = Dekl.preslNaziv
                    drv.Item("IzdBrKom") = 0
                    drv.Item("NarBrKom") = 1
                    drv.Item("BrojKom") = 1
                    drv.EndEdit()
                    dc = C1TrueDBGrid2.Splits(0).DisplayColumns("BrojKom")
                    ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
                    ' The cursor lands on the column just left of BrojKom, then DodajMaterijale
                    ' runs for the new product.
                    C1TrueDBGrid2.Col = ind - 1
                    DodajMaterijale()
                End If
            End If

            ' Changing NarBrKom rescales NarKol on each item row whose SifProiz equals this
            ' product's code. For example, NormKol 2.5 with NarBrKom 4 gives NarKol 10. Rows with
            ' no NormKol or a NormKol of 0 are left unchanged.
            If kol = "NarBrKom" Then
                If IsDBNull(drv("NarBrKom")) Then
                    drv.Item("NarBrKom") = 0
                End If
                Dim BrKomPROIZV As Object = drv.Item("NarBrKom")
                Dim PROIZVOD As Object = drv.Item("SifProiz")
                Dim a As Object = 0
                For Each drvSt As DataRowView In DokStavkeDV
                    Dim dokStavke As DataRow = drvSt.Row
                    Dim SIFRAMAT As Object
                    If IsDBNull(dokStavke("SifProiz")) Then
                        SIFRAMAT = ""
                    Else
                        SIFRAMAT = dokStavke("SifProiz")
                    End If
                    'PRESNIMAVANJE KOLICINE ZA SVE AKO U SASTAVNICI POSTOJI PROIZ KOJI SE IZDAJE.
                    If SIFRAMAT = PROIZVOD Then
                        If IsDBNull(dokStavke("NormKol")) = False Then
                            If dokStavke("NormKol") > 0 Then
                                dokStavke("NarKol") = dokStavke("NormKol") * BrKomPROIZV
                                dokStavke.EndEdit()
                            End If
                        End If
                    End If
                Next
            End If

            If kol = "BrojKom" Then
                If IsDBNull(drv("BrojKom")) Then
                    drv.Item("BrojKom") = 0
                End If

                Dim BrKomPROIZV As Object = drv.Item("BrojKom")
                Dim PROIZVOD As Object = drv.Item("SifProiz")
                ' PrevBrojKom was saved in BeforeColEdit. For example, if BrojKom goes from 3 to
                ' 5, the change is 2.
                Dim PromjnaBRKOM As Object = drv.Item("BrojKom") - PrevBrojKom

                ' This is the amount still left to issue. For example, NarBrKom 10, IzdBrKom 3 and
                ' BrojKom 4 give OstZaIzd 3.
                drv.Item("OstZaIzd") = drv.Item("NarBrKom") - drv.Item("IzdBrKom") - drv.Item("BrojKom")

                Dim a As Object = 0

                For Each drvSt As DataRowView In DokStavkeDV
                    Dim dokStavke As DataRow = drvSt.Row
                    Dim SIFRAMAT As Object
                    If IsDBNull(dokStavke("SifProiz")) Then
                        SIFRAMAT = ""
                    Else
                        SIFRAMAT = dokStavke("SifProiz")
                    End If

                    Dim Mjera As Object = dokStavke("Mjera")

                    ' A missing or zero Mjera is treated as 1, so the divisions below never divide
                    ' by zero.
                    If IsDBNull(Mjera) Then
                        Mjera = 1
                    End If
                    If Mjera = 0 Then
                        Mjera = 1
                    End If
                    Dim PostotakRabata As Object = 1
                    If IsDBNull(dokStavke("RabatPost")) = False Then
                        PostotakRabata = dokStavke("RabatPost")
                        ' This turns a percentage into a price factor. For example, RabatPost 15
                        ' gives 1 - 0.15 = 0.85. With no rebate the factor stays 1.
                        PostotakRabata = PostotakRabata / 100
                        PostotakRabata = 1 - PostotakRabata
                    End If

                    Dim StopaPDV As Object
                    If IsDBNull(dokStavke("StopaPDV")) = False Then
                        ' Format "Fixed" rounds the rate to two decimals before it is used.
                        StopaPDV = CDbl(Format(dokStavke("StopaPDV"), "Fixed"))
                    Else
                        StopaPDV = 0
                    End If
                    'PRESNIMAVANJE KOLICINE ZA SVE AKO U SASTAVNICI POSTOJI PROIZ KOJI SE IZDAJE.

                    If SIFRAMAT = PROIZVOD Then
                        If IsDBNull(dokStavke("NormKol")) = False Then

                            ' The item quantity is NormKol times the new BrojKom. For example,
                            ' NormKol 2 and BrojKom 5 give Kolicina 10.
                            Dim kolKom As Object = dokStavke("NormKol") * BrKomPROIZV
                            dokStavke("Kolicina") = kolKom
                            dokStavke("IzdKolN") = kolKom

                            ' Only the change in BrojKom times NormKol is used here. Editing the
                            ' same row again therefore never subtracts the full quantity twice.
                            ' For example, going from 3 to 5 with NormKol 2 gives 4.
                            PromjenaStanja = PromjnaBRKOM * dokStavke("NormKol")
                            If IsDBNull(dokStavke("Kolicina")) Then
                                dokStavke("Kolicina") = 0
                            End If

                            dokStavke("Vrednost") = dokStavke("Jed_cj") * PostotakRabata * dokStavke("Kolicina") / Mjera
                            dokStavke("PV") = (dokStavke("Kolicina") * dokStavke("PC")) / Mjera
                            ' For example, Kolicina 10, PC 5, Mjera 1 and StopaPDV 25 give PV 50,
                            ' PDV 12.5 and PVSaPDV 62.5.
                            dokStavke("PVSaPDV") = ((dokStavke("Kolicina") * dokStavke("PC")) / Mjera) * (1 + (StopaPDV / 100))
                            dokStavke("PDV") = ((dokStavke("Kolicina") * dokStavke("PC")) / Mjera) * (StopaPDV / 100)
                            dokStavke("NV") = (dokStavke("Kolicina") * dokStavke("Jed_cj") * PostotakRabata) / Mjera

                            ' Each recalculated row is booked only as an outgoing quantity.
                            dokStavke("Izlaz") = dokStavke("Kolicina")
                            dokStavke("Ulaz") = 0

                            If ZDekl.preslRobUsl = 1 Then
                                ' Only the change is subtracted, so FiktStanje matches the net
                                ' result of all edits to BrojKom.
                                dokStavke("FiktStanje") = dokStavke("FiktStanje") - PromjenaStanja
                            End If
                            dokStavke.EndEdit()
                        End If
                    End If

                Next
            End If


            ' The IdbRn value of the product row is copied to each of its item rows.
            If kol = "IdbRn" Then
                If IsDBNull(drv("IdbRn")) Then
                    drv.Item("IdbRn") = 0
                End If

                Dim BrKomPROIZV As Object = drv.Item("IdbRn")
                Dim PROIZVOD As Object = drv.Item("SifProiz")
                Dim a As Object = 0

                For Each drvSt As DataRowView In DokStavkeDV
                    Dim dokStavke As DataRow = drvSt.Row
                    Dim SIFRAMAT As Object
                    If IsDBNull(dokStavke("SifProiz")) Then
                        SIFRAMAT = ""
                    Else
                        SIFRAMAT = dokStavke("SifProiz")
                    End If
                    'PRESNIMAVANJE KOLICINE ZA SVE AKO U SASTAVNICI POSTOJI PROIZ KOJI SE IZDAJE.
                    If SIFRAMAT = PROIZVOD Then
                        dokStavke("IdbRn") = BrKomPROIZV
                        dokStavke.EndEdit()
                    End If
                Next

            End If
            ' The product row is committed and IzrUk is called after every column update,
            ' whichever branch ran.
            drv.EndEdit()
            IzrUk()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub C1TrueDBGrid2_BeforeColEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid2.BeforeColEdit
        Dim drv As DataRowView = TrebProizvCM.Current


        ' This runs before any column is edited, so PrevBrojKom always holds the row's BrojKom
        ' from before the current edit. The BrojKom branch of AfterColUpdate relies on it.
        PrevBrojKom = drv.Item("BrojKom")
    End Sub
    Private Sub C1TrueDBGrid2_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid2.BeforeColUpdate
        Dim y As Object = C1TrueDBGrid2.Col
        Dim kol As Object = C1TrueDBGrid2.Splits(0).DisplayColumns.Item(y).DataColumn.DataField
        If kol = "SifProiz" Then
            Dim idxKol As Object = TrebProizvCM.Position
            Dim sifra As Object = C1TrueDBGrid2.Columns("SifProiz").Text
            ' On a duplicate code the edit is cancelled. PRONADJENASIFRA False only stops
            ' AfterColUpdate from filling in the name and materials.
            If KontrolaDuplogProizvoda(sifra) = True Then
                MsgBox("Proizvod sa šifrom " + sifra + " već postoji" + Chr(13) + "u ovoj izdatnici.")
                ' The grid position saved before the check is restored, so the cursor stays on the
                ' row where the duplicate was typed.
                TrebProizvCM.Position = idxKol
                dc = C1TrueDBGrid2.Splits(0).DisplayColumns("SifProiz")
                ind = C1TrueDBGrid2.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid2.Col = ind - 1
                e.Cancel = True
                PRONADJENASIFRA = False
                Exit Sub
            Else
                ' KontrolaSifreProiz reports rejection through ZDekl.PONISTI. When it does, the
                ' edit is cancelled and no name or items are filled in.
                KontrolaSifreProiz(sifra)
                If ZDekl.PONISTI = True Then
                    e.Cancel = True
                    PRONADJENASIFRA = False
                Else
                    PRONADJENASIFRA = True
                End If


                ' A blank code is checked last and overrides any cancel above. The blank value is
                ' accepted, but AfterColUpdate fills in nothing.
                If Trim(sifra) = "" Then
                    e.Cancel = False
                    PRONADJENASIFRA = False
                End If
            End If
        End If
    End Sub

End Class
