' Handles the item grid of a document form: it checks product codes as they are typed, stops new
' rows while an earlier row has no code, fills rows from a product or work-order picker, and sets
' defaults on new rows. The handlers share form-level state. PONISTI carries the cancel result
' from KontrolaSifre and from the picker dialogs. The presl* fields carry the chosen item's data
' once NadjiSifruURobi runs. PredatniceCM/PredatniceDV decide which row receives the values. Rows
' get their defaults in OnAddNew, and the button handler then overwrites them.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing while Table3 is shown, and acts only when the edited column is bound to Sifra.
    ''' KontrolaSifre reports its verdict through PONISTI, which decides whether the edit is
    ''' cancelled. PRONADJENASIFRA records the outcome for other code.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        If Table3.Visible = True Then
            Exit Sub
        End If

        Dim kol
        Dim brojpoz, sifra As Object, PredTableCopy As DataTable
        Dim cx
        kol = C1TrueDBGrid1.Col
        ' The grid column index is turned into its bound field name, so the check does not depend
        ' on where the column sits in the display.
        brojpoz = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(kol).DataColumn.DataField
        If brojpoz = "Sifra" Then
            cx = PredatniceCM.Position
            sifra = C1TrueDBGrid1.Columns.Item("Sifra").Text
            PredTableCopy = dsPredatnice.Tables("Predatnice").Copy
            If Trim(sifra) <> "" Then
                Dim dvreadonly As New DataView

                dvreadonly = New DataView
                dvreadonly.Table = PredTableCopy
                dvreadonly.RowFilter = PredatniceDV.RowFilter
                Dim cmreadonly As CurrencyManager
                cmreadonly = BindingContext(dvreadonly)


                PredatniceCM.Position = cx
            End If

            KontrolaSifre(sifra)
            If PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If
            ' A blank code always wins: the edit is accepted even if KontrolaSifre set PONISTI,
            ' and the code is marked as not found.
            If Trim(sifra) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If

        End If


    End Sub
    ''' <summary>
    ''' Blocks a new row when the current row's code is blank, or when the last row's code is blank
    ''' or null. ZadnjaSifra starts with a non-blank value, so an empty view, or a null code in the
    ''' current row, lets the insert go ahead. Example: 3 rows, current code "A1", last row code
    ''' null gives ZadnjaSifra "" and Pozicija 2, so the insert is cancelled and the cursor goes to
    ''' row 2.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        Dim kol As Object = C1TrueDBGrid1.Col
        Dim br_poz As Object = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(kol).DataColumn.DataField
        Dim red As DataRowView
        Dim Pozicija, TSifra, ZadnjaSifra As Object
        Pozicija = 0
        ZadnjaSifra = "xxyy"
        If PredatniceDV.Count > 0 Then
            red = PredatniceCM.Current
            TSifra = red.Item("Sifra")
            If Not IsDBNull(TSifra) Then
                If Trim(TSifra) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    Pozicija = PredatniceCM.Position
                    ZadnjaSifra = ""
                Else
                    red = PredatniceDV.Item(PredatniceDV.Count - 1)
                    Pozicija = PredatniceDV.Count - 1
                    ZadnjaSifra = red.Item("Sifra")
                    If IsDBNull(ZadnjaSifra) Then ZadnjaSifra = ""
                End If
            End If
        End If
        If Trim(ZadnjaSifra) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            ' Moves back to the offending row and puts the cursor on the Sifra column through its
            ' display index.
            PredatniceCM.Position() = Pozicija
            dc = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Sifra")
            ind = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind


        End If
    End Sub
    ''' <summary>
    ''' Ignored in HighlightCell mode. It is also ignored when TZabrIzmjene forbids changes, unless
    ''' ZADNJIDOK is set.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As System.Object, ByVal e As ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        If C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell Then
            Exit Sub
        End If
        Dim cx
        cx = PredatniceCM.Position
        If ZADNJIDOK = False Then
            If TZabrIzmjene = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        ' On the add-new row a blank row is created first, and cx follows the new position so the
        ' picked values land in it.
        If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
            If DEMO = True Then
                ' With 11 or more rows already present, this sets PONISTI and stops before any row
                ' is added.
                If PredatniceDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            DodajPrazanRed()
            PredatniceCM.Position = PredatniceDV.Count
            cx = PredatniceCM.Position
        End If

        Dim kol As Object = C1TrueDBGrid1.Col
        Dim br__poz As Object = C1TrueDBGrid1.Columns.Item(kol).datafield
        ' PRESLIKAVANJE
        If br__poz = "Sifra" Then
            PRESLIKAJ = True
            Dim frmlst3 As New frmListaProizvoda
            frmlst3.ShowDialog()
            frmlst3.Dispose()
            If PONISTI = False Then
                preslSifra = preslSifraProizvoda
                Call NadjiSifruURobi(preslSifra)
                PredatniceCM.Position = cx
                Dim red As DataRowView
                red = PredatniceCM.Current
                red.Item("Sifra") = preslSifra
                red.Item("Naziv") = preslNaziv
                red.Item("Jed_mj") = preslJed_mj
                red.Item("Mjera") = preslMjera
                red.Item("Artikl") = preslArtikl
                red.Item("Spec") = preslSpec
                red.Item("PC") = preslPC
                red.Item("MPC") = preslMPC
                red.Item("StopaPDV") = preslStopaPDV
                ' A product picked directly starts with FiktStanje 0, unlike a work-order row.
                red.Item("FiktStanje") = 0

                red.EndEdit()
            End If

            ' Runs even after a cancelled pick: the cursor moves to Kolicina, and Sifra and RNIdb
            ' are locked so the row's source cannot be retyped.
            dc = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Kolicina")
            ind = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RNIdb").Locked = True
        End If
        ' The work-order picker refuses an order with no product code. When the issued piece count
        ' is zero, it asks for confirmation first.
        If br__poz = "RNIdb" Then
            PRESLIKAJ = 3
            Dim frmRN As New frmListRadNal
            frmRN.ShowDialog()
            frmRN.Dispose()
            If PONISTI = True Then
                Exit Sub
            End If
            preslSifra = preslSifraProizvoda
            If Trim(preslSifraProizvoda) = "" Then
                MsgBox("Radni nalog ID broj" & Str(PreslIDBRadNal) & " nema zadatu šifru" & Chr(13) & "prozvoda. Taj radni nalog ne može" & Chr(13) & "biti preslikan u predatnicu.", vbOKOnly, "Nordaza")
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If PreslBrKomIzd = 0 Then
                Dim ocisti As Boolean = MsgBox("Za radni nalog ID broj" & Str(PreslIDBRadNal) & " nema ni jedan broj" & Chr(13) & "komada po izdatnicama. Želite li ga" & Chr(13) & "ipak preslikati u predatnicu?", vbOKCancel, "Nordaza") = MsgBoxResult.Cancel
                If ocisti = True Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
            End If
            ' The unit-price divisor is the issued piece count when it is positive, otherwise
            ' preslKolicina. Example: PreslUkVr 500 with 20 issued pieces gives Jed_cj 25. With 0
            ' issued and preslKolicina 50, it gives 10.
            Dim komada_inic
            If IsDBNull(PreslBrKomIzd) Then
                komada_inic = preslKolicina
            ElseIf PreslBrKomIzd > 0 Then
                komada_inic = PreslBrKomIzd
            Else
                komada_inic = preslKolicina
            End If
            NadjiSifruURobi(preslSifra)
            PredatniceCM.Position = cx

            Dim red2 As DataRowView
            red2 = PredatniceCM.Current
            red2.Item("RNIdb") = PreslIDBRadNal
            red2.Item("Sifra") = preslSifra
            red2.Item("Naziv") = preslNaziv
            red2.Item("Jed_mj") = preslJed_mj
            red2.Item("Mjera") = preslMjera
            red2.Item("Artikl") = preslArtikl
            red2.Item("Spec") = preslSpec
            red2.Item("PC") = preslPC
            red2.Item("MPC") = preslMPC
            red2.Item("StopaPDV") = preslStopaPDV
            ' Order quantity minus pieces already booked to the warehouse, e.g. 50 − 30 = 20.
            red2.Item("FiktStanje") = preslKolicina - PreslBrKomSkl

            ' Skips the division when the divisor is not positive, which leaves Jed_cj at its
            ' current value.
            If komada_inic > 0 Then red2.Item("Jed_cj") = PreslUkVr / komada_inic
            red2.EndEdit()

            dc = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Kolicina")
            ind = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RNIdb").Locked = True
        End If

    End Sub
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        'U RS postoji ugrađeni automatizam za prazne vrijednosti
        'Tek kada se upiše nešto u šifru,posebnim dokazima podataka onda baza očekuje za naziv vrijednost koja nije NULL

        PredatniceDV.Sort = ""

        Dim brred, bzk
        brred = PredatniceDV.Count + 1
        'OVDJE BAŠ TREBA PAZITI NA STRING
        bzk = 2.ToString + ZDekl.IDB.ToString + brred.ToString

        Dim red4 As DataRowView
        red4 = PredatniceCM.Current
        ' Sifra starts blank, so the insert and column checks treat the row as not yet coded. Idb,
        ' BrSkl and Red_br tie the row to the current document, and the amount fields start at
        ' zero.
        red4.Item("Sifra") = ""
        red4.Item("Idb") = IDB
        red4.Item("BrSkl") = SklBroj
        red4.Item("Naziv") = " "
        red4.Item("Red_br") = RedBrDok
        red4.Item("Mjera") = 1
        red4.Item("Kolicina") = 0
        red4.Item("Jed_cj") = 0
        red4.Item("Iznos") = 0
        red4.Item("PC") = 0
        red4.Item("MPC") = 0
        red4.EndEdit()
    End Sub
End Class
