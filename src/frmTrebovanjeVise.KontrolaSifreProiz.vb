' Validates product and article codes on a requisition form and keeps the product grid's editing
' state in step with the cursor. The grid's row/column handler adds a product row when the cursor
' reaches the add-new position. Otherwise it locks SifProiz once a code is present and sets the
' marquee to show whether the current cell is editable. Both lookup routines find a code in a
' sorted view, copy that row into the shared presl* fields and set PONISTI, which signals whether
' the entry is rejected.
Imports System.Data.SqlClient
Imports System.Math
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Runs on every cursor move in C1TrueDBGrid2. A filled SifProiz is locked so an existing row's
    ''' code cannot be retyped, and an empty one stays open; the marquee shows a highlighted cell
    ''' when locked and a solid border when editable.
    ''' </summary>
    Private Sub C1TrueDBGrid2_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid2.RowColChange
        Try
            Dim red As Object
            Dim Item As Object
            Dim col As Object
            Dim Value As Object
            Dim ImaliZapisa As Object

            col = Me.C1TrueDBGrid2.Col
            Item = Me.C1TrueDBGrid2.Columns(col).datafield()
            ImaliZapisa = TrebProizvDV.Count()
            red = Me.C1TrueDBGrid2.Row()

            ' Editing is allowed when NOVIDOK is True or chkOmogIzm is checked; with both off,
            ' this empty branch skips the auto-add. Row is zero-based, so red equal to the count
            ' means the cursor is past the last record: with 3 records (rows 0 to 2), reaching row
            ' 3 adds a product and returns before any locking.
            If (NOVIDOK = False) And (chkOmogIzm.Checked = False) Then
            ElseIf red = ImaliZapisa Then
                btnDodProizv_Click(sender, e)
                Me.C1TrueDBGrid2.LeftCol = 0
                Exit Sub
            End If

            ' An empty view has nothing to lock, so the grid scrolls back to the first column;
            ' AllowAddNew keeps its previous value.
            If TrebProizvDV.Count = 0 Then
                Me.C1TrueDBGrid2.LeftCol = 0
                Exit Sub
            ElseIf C1TrueDBGrid2.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                Me.C1TrueDBGrid2.LeftCol = 0
                Me.C1TrueDBGrid2.Col = 1
                Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                Exit Sub
            ElseIf Item = "SifProiz" Then
                Value = Me.C1TrueDBGrid2.Columns("SifProiz").Text
                If Me.C1TrueDBGrid2.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                    Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                    Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If Value <> "" Then
                        Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = True
                        Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                        Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            ElseIf Item = "Naziv" Then
                Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            Else
                Value = Me.C1TrueDBGrid2.Columns("SifProiz").Text
                ' Unlike the SifProiz branch, the text is trimmed here, so a code of only blanks
                ' counts as empty.
                If Trim(Value) <> "" Then
                    Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = True
                    Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = False
                    Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If
            ' Replaces the marquee chosen above with one based on the lock state of the cursor's
            ' column, and allows adding rows only while the view has records.
            If TrebProizvDV.Count > 0 Then
                If Me.C1TrueDBGrid2.Splits(0, 0).DisplayColumns(Item).locked = True Then
                    Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
                Me.C1TrueDBGrid2.AllowAddNew = True
            Else
                Me.C1TrueDBGrid2.MarqueeStyle = MarqueeEnum.NoMarquee
                Me.C1TrueDBGrid2.AllowAddNew = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks an article code against RobaDV, whose Find searches the view's sort key and returns
    ''' -1 when nothing matches. PONISTI ends True for an unknown code, a service or a composite
    ''' article, and False for a valid or blank code; after a shown exception it keeps its previous
    ''' value.
    ''' </summary>
    Private Sub KontrolaSifreP(ByVal TValue As Object)
        Try
            If Trim(TValue) <> "" Then
                Try
                    Dim Pozicija As Object
                    Pozicija = -1
                    Pozicija = RobaDV.Find(TValue)
                    If Pozicija > -1 Then
                        ' The presl* fields are filled before the service and composite checks, so
                        ' a rejected code still overwrites them.
                        Preslsifra = RobaDV(Pozicija).Item("Sifra")
                        preslnaziv = RobaDV(Pozicija).Item("Naziv")
                        preslartikl = RobaDV(Pozicija).Item("Artikl")
                        preslspec = RobaDV(Pozicija).Item("Spec")
                        preslJed_mj = RobaDV(Pozicija).Item("Jed_mj")
                        preslbarkod = RobaDV(Pozicija).Item("BarKod")
                        preslPC = RobaDV(Pozicija).Item("PC")
                        preslPCval = RobaDV(Pozicija).Item("PCval")
                        preslproizvodac = RobaDV(Pozicija).Item("Proizvodac")
                        preslmjera = RobaDV(Pozicija).Item("Mjera")
                        ' A Mjera of 0 is stored as 1; other values, such as 2.5, pass unchanged.
                        If preslmjera = 0 Then
                            preslmjera = 1
                        End If
                        preslTipPoreza = RobaDV(Pozicija).Item("TipPoreza")
                        preslPCsaPDV = RobaDV(Pozicija).Item("PCsaPDV")
                        preslStopaPDV = RobaDV(Pozicija).Item("StopaPDV")
                        preslminkol = RobaDV(Pozicija).Item("MinKol")
                        PreslSifraGrupe = RobaDV(Pozicija).Item("SifraGrupe")
                        preslRobUsl = RobaDV(Pozicija).Item("RobUsl")
                        preslNormativ = RobaDV(Pozicija).Item("Normativ")

                        PONISTI = False
                        ' RobUsl = 0 marks a service and Normativ = 1 a composite article; either
                        ' is refused, and the service message wins when both hold.
                        If RobaDV(Pozicija).Item("RobUsl") = 0 Then
                            MsgBox("Šifra " + Preslsifra + " je upotrebljena za uslugu " + preslnaziv + ".")
                            PONISTI = True
                            Exit Sub
                        ElseIf RobaDV(Pozicija).Item("Normativ") = 1 Then
                            MsgBox("Šifra " + Preslsifra + " je upotrebljena za složeni artikal " + preslnaziv + ".")
                            PONISTI = True
                            Exit Sub
                        End If
                    Else
                        ' For an unknown code, the presl* fields keep the values from the last
                        ' successful lookup.
                        MsgBox("Šifre " + TValue + " nema u listi artikala")
                        PONISTI = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                ' A blank code is not an error, so PONISTI is cleared and no fields change.
                PONISTI = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same lookup as KontrolaSifreP but against RobaDV4. It also records the code and name in
    ''' preslSifraProizvoda and preslnazivproizvoda and skips the RobUsl and Normativ checks, so any
    ''' found code is accepted.
    ''' </summary>
    Private Sub KontrolaSifreProiz(ByVal TValue As Object)
        Try

            If Trim(TValue) <> "" Then
                Try
                    Dim Pozicija As Object
                    Pozicija = -1

                    Pozicija = RobaDV4.Find(TValue)
                    If Pozicija > -1 Then

                        preslSifraProizvoda = RobaDV4(Pozicija).Item("Sifra")
                        preslnazivproizvoda = RobaDV4(Pozicija).Item("Naziv")

                        Preslsifra = RobaDV4(Pozicija).Item("Sifra") ' da se ne mjenja na koja iz grida
                        preslnaziv = RobaDV4(Pozicija).Item("Naziv") ' da se ne mjenja na koja iz grida
                        preslartikl = RobaDV4(Pozicija).Item("Artikl")
                        preslspec = RobaDV4(Pozicija).Item("Spec")
                        preslJed_mj = RobaDV4(Pozicija).Item("Jed_mj")
                        preslbarkod = RobaDV4(Pozicija).Item("BarKod")
                        preslPC = RobaDV4(Pozicija).Item("PC")
                        preslPCval = RobaDV4(Pozicija).Item("PCval")
                        preslproizvodac = RobaDV4(Pozicija).Item("Proizvodac")
                        preslmjera = RobaDV4(Pozicija).Item("Mjera")
                        If preslmjera = 0 Then
                            preslmjera = 1
                        End If
                        preslTipPoreza = RobaDV4(Pozicija).Item("TipPoreza")
                        preslPCsaPDV = RobaDV4(Pozicija).Item("PCsaPDV")
                        preslStopaPDV = RobaDV4(Pozicija).Item("StopaPDV")
                        preslminkol = RobaDV4(Pozicija).Item("MinKol")
                        PreslSifraGrupe = RobaDV4(Pozicija).Item("SifraGrupe")
                        preslRobUsl = RobaDV4(Pozicija).Item("RobUsl")
                        preslNormativ = RobaDV4(Pozicija).Item("Normativ")

                        PONISTI = False
                    Else
                        MsgBox("Šifre " + TValue + " nema u listi proizvoda.")
                        PONISTI = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                PONISTI = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region
End Class
