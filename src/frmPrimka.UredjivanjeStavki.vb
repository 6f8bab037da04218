' Handlers for the item grid on the form, working on the current DokStavkeCM row. BeforeColEdit
' places Table3 beside the cell being edited. For the Sifra column, BeforeColUpdate calls
' KontrolaSifre and sets PRONADJENASIFRA. AfterColUpdate then reads that flag to copy the
' Dekl.presl* values into the row. For numeric columns it recalculates the dependent amounts and
' finishes with IzrUk. Both update handlers do nothing while Table3 is visible.
Imports System.Data.SqlClient
Imports DataAccessLayer.PristupPodacima
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form

#Region "TrueDBGrid"
#End Region

    ''' <summary>
    ''' Recomputes the current row's derived columns depending on which data field was just edited.
    ''' Each branch ends with EndEdit, so the values are committed before IzrUk runs. Any exception
    ''' is shown in a message box rather than propagated.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Dim red As DataRowView
        Dim mjera, rabat, k, FIELD, pdv
        Dim marzaIzn, marzaPost, nabCijena, nabVrijednost, prodCijena, prodVrijednost
        Dim marzaIzn2, marzaPost2, nabCijena2, nabVrijednost2, prodCijena2, prodVrijednost2

        Try
            ' While Table3 is visible, no recalculation happens for the edit.
            If Table3.Visible = True Then Exit Sub
            k = C1TrueDBGrid1.Col
            ' k is the display column index, so FIELD is the bound DataField name that the
            ' branches below compare against.
            FIELD = C1TrueDBGrid1.Splits(0).DisplayColumns(k).DataColumn.DataField

            red = DokStavkeCM.Current
            mjera = red("Mjera")
            ' A null or zero Mjera is replaced by 1, so later divisions by mjera cannot divide by
            ' zero. For example, Mjera 0, Kolicina 5 and PC 10 give PV 50.
            If IsDBNull(mjera) Then mjera = 1
            If mjera = 0 Then mjera = 1
            ' rabat becomes a multiplier. RabatPost 15 gives 1 - 0.15 = 0.85, and a null RabatPost
            ' gives 1, which leaves amounts unreduced.
            If Not IsDBNull(red("RabatPost")) Then
                rabat = red("RabatPost")
                rabat = rabat / 100
                rabat = 1 - rabat
            Else
                rabat = 1
            End If
            If Not IsDBNull(red("StopaPDV")) Then
                ' StopaPDV is rounded to two decimals, with midpoints going away from zero, and is
                ' used as a percentage. For example, 25 gives the factor 1.25 for PVSaPDV and 0.25
                ' for PDV.
                pdv = Math.Round(CDbl(red("StopaPDV")), 2, MidpointRounding.AwayFromZero)
            Else
                pdv = 0
            End If

            If FIELD = "Sifra" Then
                ' PRONADJENASIFRA is set in BeforeColUpdate, which runs first for the same edit.
                ' The Dekl.presl* values are copied only when the code was accepted there.
                If PRONADJENASIFRA = True Then
                    red("Naziv") = Dekl.preslNaziv
                    red("Jed_mj") = Dekl.preslJed_mj
                    red("Artikl") = Dekl.preslArtikl
                    red("Spec") = Dekl.preslSpec
                    red("PC") = Dekl.preslPC
                    red("MPC") = Dekl.preslMPC
                    red("PocPC") = Dekl.preslPC
                    red("StopaPDV") = Dekl.preslStopaPDV
                    red("DugujeN") = 0
                    red("DugujeP") = 0
                    red("PotrazujeN") = 0
                    red("PotrazujeP") = 0
                    red.EndEdit()
                    ' After filling the row, moves the current column to the index just before
                    ' Kolicina's. dc and ind are form-level.
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If

            If FIELD = "Kolicina" Then
                ' Worked example: Kolicina 10, NabJcj 4, RabatPost 20 (rabat 0.8), Mjera 1, PC 6
                ' and StopaPDV 25 give Vrednost 32, NV 32, PV 60, PVSaPDV 75 and PDV 15.
                If IsDBNull(red("Kolicina")) Then red("Kolicina") = 0
                If IsDBNull(red("PC")) Then red("PC") = 0
                red("Vrednost") = red("NabJcj") * rabat * red("Kolicina") / mjera
                red("PV") = red("Kolicina") * red("PC") / mjera
                red("PVSaPDV") = red("Kolicina") * red("PC") / mjera * (1 + pdv / 100)
                red("PDV") = red("Kolicina") * red("PC") / mjera * (pdv / 100)
                red("NV") = red("Kolicina") * red("NabJcj") * rabat / mjera
                red("Ulaz") = red("Kolicina")
                red("Izlaz") = 0
                red.EndEdit()
            End If

            If FIELD = "NabJcj" Then
                If IsDBNull(red("NabJcj")) Then red("NabJcj") = 0
                ' Jed_cj mirrors the entered NabJcj, while NC below holds the reduced unit amount
                ' NabJcj * rabat.
                red("Jed_cj") = red("NabJcj")
                red("Vrednost") = red("NabJcj") * rabat * red("Kolicina") / mjera
                red("PV") = red("Kolicina") * red("PC") / mjera
                red("PVSaPDV") = red("Kolicina") * red("PC") / mjera * (1 + pdv / 100)
                red("PDV") = red("Kolicina") * red("PC") / mjera * (pdv / 100)
                red("NV") = red("Kolicina") * red("NabJcj") * rabat / mjera
                red("NC") = red("NabJcj") * rabat
                red.EndEdit()
            End If

            If FIELD = "RabatPost" Then
                ' rabat was already derived at the top of the method from the edited RabatPost, so
                ' the recalculation uses the new value. A cleared value is stored as 0, matching
                ' rabat 1.
                If IsDBNull(red("RabatPost")) Then red("RabatPost") = 0
                red("Vrednost") = red("NabJcj") * rabat * red("Kolicina") / mjera
                red("PV") = red("Kolicina") * red("PC") / mjera
                red("PVSaPDV") = red("Kolicina") * red("PC") / mjera * (1 + pdv / 100)
                red("PDV") = red("Kolicina") * red("PC") / mjera * (pdv / 100)
                red("NV") = red("Kolicina") * red("NabJcj") * rabat / mjera
                red("NC") = red("NabJcj") * rabat
                red.EndEdit()
            End If

            If FIELD = "Vrednost" Then
                If IsDBNull(red("Vrednost")) Then red("Vrednost") = 0
                ' Works backwards from an entered total. Vrednost 32, Kolicina 10, Mjera 1 and
                ' rabat 0.8 give NabJcj 4 and NC 3.2. With Kolicina 0 the unit fields are left
                ' unchanged. With rabat 0 (RabatPost 100), NabJcj and Jed_cj are kept, which
                ' avoids dividing by zero.
                If red("Kolicina") <> 0 Then
                    If rabat <> 0 Then
                        red("Jed_cj") = red("Vrednost") * mjera / red("Kolicina") / rabat
                        red("NabJcj") = red("Vrednost") * mjera / red("Kolicina") / rabat
                    End If
                    red("NC") = red("Vrednost") * mjera / red("Kolicina")
                End If
                red("PV") = red("Kolicina") * red("PC") / mjera
                red("PVSaPDV") = red("Kolicina") * red("PC") / mjera * (1 + pdv / 100)
                red("PDV") = red("Kolicina") * red("PC") / mjera * (pdv / 100)
                ' For a positive Kolicina, NV is rebuilt from the recalculated NabJcj. Otherwise
                ' it is Vrednost divided by mjera.
                If red("Kolicina") > 0 Then
                    red("NV") = red("Kolicina") * red("NabJcj") * rabat / mjera
                Else
                    red("NV") = red("Vrednost") / mjera
                End If
                red.EndEdit()
            End If

            If FIELD = "PC" Then
                If IsDBNull(red("PC")) Then red("PC") = 0
                marzaPost = 0
                prodCijena = red("PC")
                prodVrijednost = red("Kolicina") * red("PC") / mjera
                ' Vrednost is rounded to two decimals through the Fixed format and also becomes
                ' NV. MarzaIzn is PV minus this amount, and MarzaPost is that difference as a
                ' percentage of it. For example, PV 60 and Vrednost 32 give 28 and 87.5.
                nabVrijednost = CDbl(Format(red("Vrednost"), "Fixed"))
                marzaIzn = prodVrijednost - nabVrijednost
                ' MarzaPost stays 0 unless both Vrednost and NabJcj are positive. Both margin
                ' columns are written only when NabJcj is positive.
                If nabVrijednost > 0 Then
                    If red("NabJcj") > 0 Then marzaPost = marzaIzn / nabVrijednost * 100
                End If
                If red("Kolicina") > 0 Then
                    nabCijena = Val(Format(nabVrijednost / red("Kolicina"), "Fixed"))
                Else
                    nabCijena = 0
                End If
                red("NV") = nabVrijednost
                red("PV") = prodVrijednost
                red("PVSaPDV") = prodVrijednost * (1 + pdv / 100)
                red("PDV") = prodVrijednost * (pdv / 100)
                If red("NabJcj") > 0 Then red("MarzaIzn") = CDbl(Format(marzaIzn, "Fixed"))
                If red("NabJcj") > 0 Then red("MarzaPost") = CDbl(Format(marzaPost, "Fixed"))
                red.EndEdit()
            End If

            If FIELD = "PV" Then
                If IsDBNull(red("PV")) Then red("PV") = 0
                marzaPost2 = 0
                prodVrijednost2 = red("PV")
                If red("Kolicina") <> 0 Then
                    ' PC is derived back from PV: PV 60, Mjera 1 and Kolicina 10 give 6. With
                    ' Kolicina 0 the current PC is kept. The margins follow the same rules as the
                    ' PC branch.
                    prodCijena2 = red("PV") * mjera / red("Kolicina")
                Else
                    prodCijena2 = red("PC")
                End If
                nabVrijednost2 = CDbl(Format(red("Vrednost"), "Fixed"))
                marzaIzn2 = prodVrijednost2 - nabVrijednost2
                If nabVrijednost2 > 0 Then
                    If red("NabJcj") > 0 Then marzaPost2 = marzaIzn2 / nabVrijednost2 * 100
                End If
                If red("Kolicina") > 0 Then
                    nabCijena2 = Val(Format(nabVrijednost2 / red("Kolicina"), "Fixed"))
                Else
                    nabCijena2 = 0
                End If
                If red("NabJcj") > 0 Then red("MarzaIzn") = CDbl(Format(marzaIzn2, "Fixed"))
                If red("NabJcj") > 0 Then red("MarzaPost") = CDbl(Format(marzaPost2, "Fixed"))
                red("PC") = prodCijena2
                red("PVSaPDV") = prodVrijednost2 * (1 + pdv / 100)
                red("PDV") = prodVrijednost2 * (pdv / 100)
                red.EndEdit()
            End If

            ' IzrUk runs after every committed column edit, including columns with no branch
            ' above.
            IzrUk()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Positions Table3 just below the row being edited. Horizontally it sits at the grid's left
    ''' plus the record selector width, and for Naziv it is also shifted by the first display
    ''' column's width. Vertically it sits one row height below the row's top, plus a small offset.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim k
        Dim cEdit
        Dim topPoz
        k = C1TrueDBGrid1.Col
        Select Case C1TrueDBGrid1.Splits(0).DisplayColumns(k).DataColumn.DataField
            Case "Sifra"
                cEdit = Me.C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + 2
            Case "Naziv"
                cEdit = Me.C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 5
        End Select
        topPoz = Me.C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + 1 * C1TrueDBGrid1.RowHeight + 4
        Table3.Location = New System.Drawing.Point(cEdit, topPoz)
    End Sub

    ''' <summary>
    ''' Checks the code typed into Sifra before the grid commits it. If ZDekl.PONISTI is set after
    ''' KontrolaSifre, the edit is cancelled and PRONADJENASIFRA is cleared. Otherwise the flag is
    ''' set, so AfterColUpdate fills the row.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate

        Dim k, FIELD
        Dim kontrola
        Dim sif
        Dim pozicija
        Dim DSdokStavke As DataTable
        Dim CMPri As CurrencyManager
        Dim DVPri As DataView

        If Table3.Visible = True Then Exit Sub
        k = C1TrueDBGrid1.Col
        FIELD = C1TrueDBGrid1.Splits(0).DisplayColumns(k).DataColumn.DataField

        If FIELD = "Sifra" Then
            pozicija = DokStavkeCM.Position
            ' Columns("Sifra").Text holds the text being edited, not yet the committed value.
            sif = Me.C1TrueDBGrid1.Columns("Sifra").Text
            DSdokStavke = dsPrimka.Tables("DokStavke").Copy
            If Not Trim(sif) = "" Then
                DVPri = New DataView 'ovo sam dodao
                'ovo da bi zadnji red pro nasao
                DVPri = New DataView
                DVPri.Table = DSdokStavke
                DVPri.RowFilter = Me.DokStavkeDV.RowFilter
                CMPri = BindingContext(DVPri)
                ' Restores the DokStavkeCM position saved in pozicija before the code check runs.
                DokStavkeCM.Position = pozicija
            End If

            KontrolaSifre(sif)
            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If

            ' A blank code is never cancelled and never counts as found, which overrides the
            ' result above. This lets the cell be left empty without filling the row.
            If Trim(sif) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If

    End Sub

End Class
