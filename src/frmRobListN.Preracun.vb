' Handles the actions of the article-list form on the rows of RobaDV, the view bound to
' C1TrueDBGrid1. These actions cover currency price conversion, discount scales, article images,
' filling empty prices, labels, owners and reports. Data reaches the modal dialogs through shared
' variables (PONISTI, the presl* values, KKolicine, SSifre, TOZN), which are set before ShowDialog
' and read after it closes. Row edits are committed with EndEdit, and only the image and zero-fill
' paths then call SpremiDataSet. Most actions first refuse to run when DEMO is set or TVERZIJA is
' 8, 4 or 1.
Imports System.data
Imports System.data.OleDb
Imports System.IO
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts prices between local money and the currency rate TTecaj, after frmPreracunCena sets
    ''' PONISTI, FIXDIN, VLPCENE and PreslSifraGrupeCene. FIXDIN chooses the direction and VLPCENE
    ''' chooses PC or MPC. An empty PreslSifraGrupeCene means every row in the view; otherwise only
    ''' rows whose SifraGrupe matches are changed.
    ''' </summary>
    Private Sub btnPreracun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreracun.Click
        If DEMO = True Then
            MsgBox("U demo verziji nedostupno")
            Exit Sub
        End If
        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
            MsgBox("U ovoj verziji nedostupno")
            Exit Sub
        End If
        Dim frmPC As New frmPreracunCena
        frmPC.ShowDialog()
        frmPC.Dispose()
        If PONISTI = True Then Exit Sub
        ' A PONISTI value of 7 clears PCVal in every row and skips the conversion.
        If PONISTI = 7 Then
            For Each drv As DataRowView In RobaDV
                Dim dr As DataRow = drv.Row
                dr.Item("PCVal") = 0
                dr.EndEdit()
            Next
            Exit Sub
        End If
        If RobaDV.Count = 0 Then Exit Sub
        ' A rate of zero or below skips the conversion entirely, which also avoids dividing by
        ' zero in 1 / TTecaj.
        If TTecaj > 0 Then
            ' Stays in force for the rest of the method, so a failing row is skipped instead of
            ' aborting the loop; Err is cleared before each calculation so an earlier row's error
            ' cannot block this one.
            On Error Resume Next
            Dim sgr = ""
            If FIXDIN = True Then
                If PreslSifraGrupeCene = "" Then
                    For Each drv As DataRowView In RobaDV
                        Dim dr As DataRow = drv.Row
                        sgr = dr.Item("SifraGrupe")
                        If VLPCENE = True Then
                            Err.Clear()
                            ' Format "fixed" rounds to two decimals before CDbl reads the value
                            ' back. For example, PC 100 at rate 7.5 gives 100 * (1/7.5) = 13.333,
                            ' stored as 13.33.
                            Dim NVal = CDbl(Format(dr.Item("PC") * (1 / TTecaj), "fixed"))
                            If Err.Number = 0 Then dr.Item("PCVal") = NVal
                        Else
                            Err.Clear()
                            Dim MPVal = CDbl(Format(dr.Item("MPC") * (1 / TTecaj), "fixed"))
                            If Err.Number = 0 Then dr.Item("PCVal") = MPVal
                        End If
                        dr.EndEdit()
                    Next
                Else
                    For Each drv As DataRowView In RobaDV
                        Dim dr As DataRow = drv.Row
                        sgr = dr.Item("SifraGrupe")
                        If PreslSifraGrupeCene = sgr Then
                            If VLPCENE = True Then
                                Err.Clear()
                                Dim NVal = CDbl(Format(dr.Item("PC") * (1 / TTecaj), "fixed"))
                                If Err.Number = 0 Then dr.Item("PCVal") = NVal
                            Else
                                Err.Clear()
                                Dim MPVal = CDbl(Format(dr.Item("MPC") * (1 / TTecaj), "fixed"))
                                If Err.Number = 0 Then dr.Item("PCVal") = MPVal
                            End If
                            dr.EndEdit()
                        End If
                    Next
                End If
            Else
                If PreslSifraGrupeCene = "" Then
                    For Each drv As DataRowView In RobaDV
                        Dim dr As DataRow = drv.Row
                        If VLPCENE = True Then
                            Err.Clear()
                            ' Dividing by 1/TTecaj multiplies by the rate. For example, PCVal 10
                            ' at 7.5 gives PC 75.00, and with StopaPDV 25 PCsaPDV becomes 75 *
                            ' 1.25 = 93.75.
                            Dim NVal = CDbl(Format(dr.Item("PCVal") / (1 / TTecaj), "fixed"))
                            If Err.Number = 0 Then
                                dr.Item("PC") = NVal
                                dr.Item("PCsaPDV") = NVal * (1 + dr.Item("StopaPDV") / 100)
                            End If
                        Else
                            Err.Clear()
                            ' In the MPC branch only MPC changes; PCsaPDV is not recalculated
                            ' here.
                            Dim MPVal = CDbl(Format(dr.Item("PCVal") / (1 / TTecaj), "fixed"))
                            If Err.Number = 0 Then dr.Item("MPC") = MPVal
                        End If
                        dr.EndEdit()
                    Next
                Else
                    For Each drv As DataRowView In RobaDV
                        Dim dr As DataRow = drv.Row
                        sgr = dr.Item("SifraGrupe")
                        If PreslSifraGrupeCene = sgr Then
                            If VLPCENE = True Then
                                Err.Clear()
                                Dim NVal = CDbl(Format(dr.Item("PCVal") / (1 / TTecaj), "fixed"))
                                If Err.Number = 0 Then
                                    dr.Item("PC") = NVal
                                    dr.Item("PCsaPDV") = NVal * (1 + dr.Item("StopaPDV") / 100)
                                End If
                            Else
                                Err.Clear()
                                Dim MPVal = CDbl(Format(dr.Item("PCVal") / (1 / TTecaj), "fixed"))
                                If Err.Number = 0 Then dr.Item("MPC") = MPVal
                            End If
                            dr.EndEdit()
                        End If
                    Next
                End If
            End If
            ' Labels the PCVal column with the currency name and moves the grid cursor to it,
            ' using the form-level dc and ind.
            Me.C1TrueDBGrid1.Columns("PCVal").Caption = "Cijena u " + VALUTA
            dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("PCVal")
            ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        End If
        Me.C1TrueDBGrid1.Focus()

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A result of -1 means no row was found; any other value is used as a currency manager
        ' position.
        Dim pos = _findRowJedanPoJedan0("32", "Artikl", RobaCM, RobaDV)
        If pos = -1 Then
            MsgBox("Nema")
        Else
            RobaCM.Position = pos
            Dim drv0 As DataRowView = RobaCM.Current
            Dim dr0 As DataRow = drv0.Row
            MsgBox(dr0.Item("Naziv"))
        End If
    End Sub

    Private Sub nadji()

    End Sub

    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        nadji()
    End Sub

    ''' <summary>
    ''' Copies the five discounts of the current row into preslRabat1..5, with DBNull read as 0, for
    ''' frmRabSkala to edit.
    ''' </summary>
    Private Sub mnuRabSkala_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRabSkala.Click
        If DEMO = True Then
            MsgBox("U demo verziji nedostupno")
            Exit Sub
        End If
        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
            MsgBox("U ovoj verziji nedostupno")
            Exit Sub
        End If
        If RobaDV.Count = 0 Then
            Me.C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        Dim drv0 As DataRowView = RobaCM.Current
        preslRabat1 = 0
        preslRabat2 = 0
        preslRabat3 = 0
        preslRabat4 = 0
        preslRabat5 = 0
        If IsDBNull(drv0.Item("Rabat1")) = False Then preslRabat1 = drv0.Item("Rabat1")
        If IsDBNull(drv0.Item("Rabat2")) = False Then preslRabat2 = drv0.Item("Rabat2")
        If IsDBNull(drv0.Item("Rabat3")) = False Then preslRabat3 = drv0.Item("Rabat3")
        If IsDBNull(drv0.Item("Rabat4")) = False Then preslRabat4 = drv0.Item("Rabat4")
        If IsDBNull(drv0.Item("Rabat5")) = False Then preslRabat5 = drv0.Item("Rabat5")
        preslSifra = drv0.Item("Sifra")
        preslNaziv = drv0.Item("Naziv")
        Dim frmRS As New frmRabSkala
        frmRS.ShowDialog()
        frmRS.Dispose()
        ' The values are written back whatever the dialog did, so discounts that were DBNull
        ' become 0 after any visit. The change is only committed to the row here and not saved to
        ' the data source.
        drv0.Item("Rabat1") = preslRabat1
        drv0.Item("Rabat2") = preslRabat2
        drv0.Item("Rabat3") = preslRabat3
        drv0.Item("Rabat4") = preslRabat4
        drv0.Item("Rabat5") = preslRabat5
        drv0.EndEdit()

    End Sub

    ''' <summary>
    ''' Lets frmSlikaArtikla pick an image path for the current row through preslSlikaArtiklaPath.
    ''' </summary>
    Private Sub btnSlikaArtikla_Click(sender As System.Object, e As System.EventArgs) Handles btnSlikaArtikla.Click
        If RobaDV.Count = 0 Then Exit Sub
        Dim Pozicija = RobaCM.Position
        Dim drv As DataRowView = RobaCM.Current
        If IsDBNull(drv.Item("SlikaArtiklaPath")) = False Then
            preslSlikaArtiklaPath = drv.Item("SlikaArtiklaPath")
        Else
            preslSlikaArtiklaPath = ""
        End If
        Dim frmSlikaArt As New frmSlikaArtikla
        frmSlikaArt.ShowDialog()
        frmSlikaArt.Dispose()
        ' The row is changed only when the returned path names an existing file, so an empty or
        ' missing path leaves it as it was.
        If File.Exists(preslSlikaArtiklaPath) Then
            ' Restores the position taken before the dialog so the path goes to the same row, and
            ' again after saving so the grid stays on that row.
            RobaCM.Position = Pozicija
            drv = RobaCM.Current
            drv.Item("SlikaArtiklaPath") = preslSlikaArtiklaPath
            drv.EndEdit()
            SpremiDataSet()
            RobaCM.Position = Pozicija
        End If
    End Sub

    ''' <summary>
    ''' Adds the demo and version checks in front of the image button handler, which itself has
    ''' none.
    ''' </summary>
    Private Sub mnuSlika_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlika.Click
        If DEMO = True Then
            MsgBox("U demo verziji nedostupno")
            Exit Sub
        End If
        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
            MsgBox("U ovoj verziji nedostupno")
            Exit Sub
        End If
        Call btnSlikaArtikla_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Replaces DBNull in PCsaPDV, PC and MPC with 0 in every row in the view, then saves the data
    ''' set. frmStatus stays open during the loop.
    ''' </summary>
    Public Sub UpisiPCove0()
        ' Any row that fails to update is skipped without a message.
        On Error Resume Next
        Dim frmPC As New frmStatus
        frmPC.Show("Sređujem listu artikala ..." & Chr(13) & _
        "Upisujem nule za PC ..." & Chr(13) & "Pričekajte... ")
        For Each drv As DataRowView In RobaDV
            Dim dr As DataRow = drv.Row
            If IsDBNull(dr.Item("PCsaPDV")) Then dr.Item("PCsaPDV") = 0
            If IsDBNull(dr.Item("PC")) Then dr.Item("PC") = 0
            If IsDBNull(dr.Item("MPC")) Then dr.Item("MPC") = 0
            dr.EndEdit()
        Next
        frmPC.Close()
        SpremiDataSet()
        Me.C1TrueDBGrid1.Focus()

    End Sub
    Private Sub btnAmbalaza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAmbalaza.Click
        Dim frmAmb As New frmAmbalaza
        frmAmb.ShowDialog()
        frmAmb.Dispose()
    End Sub

    ''' <summary>
    ''' Prepares shared state for printing labels and then runs three dialogs in order: field list,
    ''' label count and labels. A cancel in any of them, signalled through PONISTI, stops the chain.
    ''' </summary>
    Private Sub btnEtikete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtikete.Click
        If DEMO = True Then
            MsgBox("U demo verziji nedostupno")
            Exit Sub
        End If

        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
            MsgBox("Nedostupno u ovoj verziji.")
            Exit Sub
        End If
        TIPET = 1  '1-proizvodstvo
        VrstaET = 2  'Robe
        LayOutFile = "RobListLyt.xml"
        LayoutPath = App_path() + "\" + LayOutFile
        ' When LISTROBUSL is 1, the current grid layout is saved to RobListLyt.xml in the
        ' application folder.
        If LISTROBUSL = 1 Then C1TrueDBGrid1.SaveLayout(LayoutPath)
        ' One quantity per view row, each starting at 1; indexes 0 through Count are filled.
        ReDim KKolicine(RobaDV.Count + 1)
        For i = 0 To RobaDV.Count
            KKolicine(i) = 1
        Next
        ' TOZN 0 means no grid rows are selected; TOZN 1 means SSifre marks the selected rows.
        If C1TrueDBGrid1.SelectedRows.Count = 0 Then
            TOZN = 0
        Else
            TOZN = 1
            ReDim SSifre(RobaDV.Count + 1)

            Dim k As Long
            For k = 0 To RobaDV.Count
                SSifre(k) = ""
            Next

            If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                Dim rowIndex As Long
                Dim drv As DataRowView
                ' SSifre is indexed by view row, holding Sifra for selected rows and "" for the
                ' rest. For example, selecting rows 0 and 3 fills SSifre(0) and SSifre(3).
                For Each rowIndex In C1TrueDBGrid1.SelectedRows
                    drv = RobaDV(rowIndex)
                    SSifre(rowIndex) = drv.Item("Sifra")
                Next
            End If
        End If
        Dim frmLP As New frmListPolj
        frmLP.ShowDialog()
        frmLP.Dispose()
        If PONISTI = True Then Exit Sub
        Dim frmBE As New frmBrojEtiketa
        frmBE.ShowDialog()
        frmBE.Dispose()
        If PONISTI = True Then Exit Sub
        Dim frmET As New frmEtikete
        frmET.ShowDialog()
        frmET.Dispose()
        If PONISTI = True Then Exit Sub
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    ''' <summary>
    ''' Passes the current row's Sifra and Naziv to frmVlasnici through preslSifra and preslNaziv.
    ''' </summary>
    Private Sub mnuVlasnici_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVlasnici.Click
        If RobaDV.Count = 0 Then
            Me.C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        Dim drv0 As DataRowView = RobaCM.Current
        preslSifra = drv0.Item("Sifra")
        preslNaziv = drv0.Item("Naziv")
        Dim frmVl As New frmVlasnici
        frmVl.ShowDialog()
        frmVl.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the report file name from ImeReporta and the list position plus one; for example,
    ''' index 0 gives RobList1.rpt.
    ''' </summary>
    Private Sub mnuOtvoriReport_Click(sender As System.Object, e As System.EventArgs) Handles mnuOtvoriReport.Click
        Try
            ImeReporta = "RobList"
            OBLIK = ListBox1.SelectedIndex + 1
            ' Str puts a leading space before positive numbers, and Trim removes it.
            ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            Dim RepPath

            RepPath = TekPath

            ' The network report folder replaces TekPath when MREZNIREPORTI is set.
            If MREZNIREPORTI = True Then RepPath = MrezniReportiDir

            ' TMODUL picks the subfolder (4 or 11, 5, 6, 9). For any other value, PunoImeReporta
            ' keeps its earlier value when it is passed to OtvoriReport.
            If TMODUL = 4 Or TMODUL = 11 Then
                PunoImeReporta = RepPath + "MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            End If
            If TMODUL = 5 Then
                PunoImeReporta = RepPath + "RobReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            End If
            If TMODUL = 6 Then
                PunoImeReporta = RepPath + "MaloprReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            End If
            If TMODUL = 9 Then
                PunoImeReporta = RepPath + "UgostReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
            End If
            OtvoriReport(PunoImeReporta)
        Catch ex As Exception
            ' Any error while building the path or opening the report is shown as a message
            ' instead of being thrown.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ContextMenuStrip2_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
End Class
