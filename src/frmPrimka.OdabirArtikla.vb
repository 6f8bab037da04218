Imports System.Data.OleDb
Imports Proizvodnja.Funkcije
Imports System.Drawing.Printing
Imports Proizvodnja.Metode
Imports Proizvodnja.PPDV

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TConnStr2 is passed with every save of the dsPrimka tables, and TConnStr3 with the save and
    ''' refresh of the dsListe tables.
    ''' </summary>
    Private TConnStr2, TConnStr3 As Object

    ''' <summary>
    ''' Cancels adding a grid row while the current line has a blank Sifra, or while the last line's
    ''' Sifra is blank or DBNull; it then warns and puts the cursor back on that row's Sifra column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        'prvi redak je -1
        Dim vc, polje, TSifra, ZadnjaSifra, Pozicija As Object
        vc = Me.C1TrueDBGrid1.Col
        polje = C1TrueDBGrid1.Splits(0).DisplayColumns(vc).DataColumn.DataField
        ' The non-blank sentinel lets the insert through when there are no lines or when the
        ' current Sifra is DBNull, since in those cases neither branch below changes it.
        ZadnjaSifra = "xxyy"
        If DokStavkeDV.Count > 0 Then
            'ima podataka
            Dim dr3 As DataRowView
            dr3 = DokStavkeCM.Current
            TSifra = dr3("Sifra")
            If Not IsDBNull(TSifra) Then
                'if p="" then pozicionira se na C1TB.col="Sifra" za unijeti podatke
                'inače dobija se šifra iz prethodnog retka
                If Trim(TSifra) = "" Then
                    Me.C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    Pozicija = Me.DokStavkeCM.Position
                    ZadnjaSifra = ""
                Else
                    ' A non-blank current code is not enough; the last row of the view is also
                    ' checked, and Pozicija points at it so a blank code there is the one the user
                    ' is sent back to.
                    dr3 = DokStavkeDV(DokStavkeDV.Count - 1)
                    Pozicija = DokStavkeDV.Count - 1
                    ZadnjaSifra = dr3("Sifra")
                    If IsDBNull(ZadnjaSifra) Then ZadnjaSifra = ""
                End If
            End If
        End If
        ' Both blank cases end here: for example, a blank current code leaves Pozicija at the
        ' current row, and a blank last code leaves it at Count - 1.
        If Trim(ZadnjaSifra) = "" Then
            Me.C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            Me.DokStavkeCM.Position = Pozicija
            dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")  'indeks kolone Sifra
            ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        Else
        End If
    End Sub
    ''' <summary>
    ''' When the marquee style is not HighlightCell, a button press checks the edit lock and the
    ''' demo limit and adds a line if the grid is in add-new mode; in the Sifra column it also opens
    ''' the article picker and copies the chosen article or articles into the lines.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        'značenja:
        'StatSifL - status šifralnika: dodajem novi ili popravak
        'StatSifLPos - pozicija u šifralniku; ako je novi onda smatra se da je bila zadnja pozicija
        'SifLDS() - šifrarnik
        Dim fr6 As frmRobListN
        Dim p, n, pnaz, pc
        ' With the HighlightCell marquee style the handler does nothing.
        If Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then
        Else
            'ENTER tipka
            pnaz = DokStavkeCM.Position
            ' Edits are refused only when both hold: the document is not ZADNJIDOK and
            ' TZabrIzmjene is set.
            If ZDekl.ZADNJIDOK = False Then
                If ZDekl.TZabrIzmjene = True Then
                    Me.C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
            End If
            If Me.C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                If ZDekl.DEMO = True Then
                    ' The check runs before the new line is added, so the add is refused once the
                    ' view already holds more than 10 lines, and PONISTI is set.
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                End If
                Me.DodajPrazanRed()
                Me.DokStavkeCM.Position = DokStavkeDV.Count
                pnaz = DokStavkeCM.Position
            End If
            p = Me.C1TrueDBGrid1.Col 'redni broj od 0
            n = C1TrueDBGrid1.Columns(p).datafield
            If n = "Sifra" Then
                ' These global flags are set before the picker opens; ShowDialog is modal, so the
                ' code below runs only after the picker closes.
                ZDekl.PRESLIKAJ = True
                ZDekl.PRIKAZUJ_USLUGE = False
                ZDekl.PRIKAZUJ_NORMATIV = False
                LISTROBUSL = 1
                fr6 = New frmRobListN
                fr6.ShowDialog()
                fr6.Dispose()
                'preslikana šifra
                Funkcije.RefreshTable(dsListe, "Roba", TConnStr3, _
                            IMELISTMDB, StrSQLListe(1))
                ' Nothing is copied when PONISTI is True after the picker closes; otherwise
                ' TIPPRESLIKAVANJA picks a single-article or a multi-article copy.
                If ZDekl.PONISTI = False Then
                    ' Single copy: the current line takes the presl values, and PocPC starts equal
                    ' to PC.
                    If TIPPRESLIKAVANJA = 1 Then
                        'samo jedna šifra
                        Dim dr3 As DataRowView
                        dr3 = DokStavkeCM.Current
                        dr3("Sifra") = preslSifra
                        dr3("Naziv") = preslNaziv
                        dr3("Jed_mj") = preslJed_mj
                        dr3("Mjera") = preslMjera
                        dr3("Artikl") = preslArtikl
                        dr3("Spec") = preslSpec
                        dr3("PC") = preslPC
                        dr3("PocPC") = preslPC
                        dr3("PocStanje") = ZDekl.PreslStanje

                        dr3("StopaPDV") = preslStopaPDV
                        dr3.EndEdit()

                    End If


                    ' Multi copy: each stock row with Oznaka = 1 becomes a line, in RobaDV order.
                    If TIPPRESLIKAVANJA = 2 Then
                        pc = DokStavkeCM.Position
                        'dodani dr3 se preslikavaju

                        DokStavkeCM.Position = pc
                        Dim dr, dr3 As DataRowView
                        Dim RedR As DataRow
                        Dim x As Object
                        Dim str3 As String
                        ' x counts the articles copied so far; the first (x = 1) fills the
                        ' existing line at pc, and each later one becomes a new DokStavke row.
                        x = 1
                        For Each dr In RobaDV
                            RedR = dr.Row
                            If Not IsDBNull(RedR("Oznaka")) Then
                                'pojedinacno se cita iz dokStavkeDS
                                If RedR("Oznaka") = 1 Then
                                    Dim rbrM As Integer = 1
                                    ' The first candidate sequence number is pc + 1 for the first
                                    ' article and Count + 1 for later ones; for example, pc = 2
                                    ' and IDB 57 give Ids "1573".
                                    Dim rbrS As Integer = IIf(x > 1, DokStavkeDV.Count, pc) + 1
                                    str3 = rbrM.ToString + ZDekl.IDB.ToString + rbrS.ToString
                                    'NEW ROW
                                    Dim NoviRed As DataRow
                                    If x > 1 Then
                                        NoviRed = dsPrimka.Tables("DokStavke").NewRow
                                    Else
                                        Me.DokStavkeCM.Position = pc
                                        dr3 = DokStavkeCM.Current
                                        NoviRed = dr3.Row
                                    End If
                                    ' While IdsZauzet reports str3 as taken, the sequence part is
                                    ' raised; for example, "1573" taken leads to "1574".
                                    Do While IdsZauzet(dsPrimka.Tables("DokStavke"), str3, NoviRed)
                                        rbrS = rbrS + 1
                                        str3 = rbrM.ToString + ZDekl.IDB.ToString + rbrS.ToString
                                    Loop
                                    ' Every field gets a default first, and the article fields
                                    ' below then overwrite Sifra, Naziv and Mjera.
                                    NoviRed("Sifra") = ""
                                    NoviRed("Tip") = 1
                                    NoviRed("Idb") = IDB
                                    NoviRed("Ids") = str3
                                    NoviRed("BrSkl") = SklBroj
                                    NoviRed("Naziv") = " "
                                    NoviRed("Red_br") = RedBrDok
                                    NoviRed("Mjera") = 1
                                    NoviRed("Kolicina") = 0
                                    NoviRed("Jed_cj") = 0
                                    NoviRed("NabJcj") = 0
                                    NoviRed("NC") = 0
                                    NoviRed("RabatPost") = 0
                                    NoviRed("Vrednost") = 0
                                    NoviRed("NV") = 0
                                    NoviRed("PC") = 0
                                    NoviRed("PV") = 0
                                    NoviRed("PVSaPDV") = 0
                                    NoviRed("PDV") = 0
                                    NoviRed("PocPC") = 0
                                    NoviRed("PocStanje") = 0
                                    NoviRed("Jed_cjVal") = 0
                                    NoviRed("Vrednost") = 0
                                    NoviRed("VrednostVal") = 0
                                    NoviRed("ZavTrPost") = 0
                                    NoviRed("ZavTrIzn") = 0
                                    NoviRed("MarzaPost") = 0
                                    NoviRed("MarzaIzn") = 0

                                    NoviRed("Sifra") = RedR("Sifra")
                                    NoviRed("Naziv") = RedR("Naziv")
                                    NoviRed("Jed_mj") = RedR("Jed_mj")
                                    NoviRed("Mjera") = RedR("Mjera")
                                    NoviRed("Artikl") = RedR("Artikl")
                                    NoviRed("Spec") = RedR("Spec")
                                    NoviRed("PC") = RedR("PC")
                                    NoviRed("PocPC") = RedR("PC")
                                    ' PocStanje is read from the stock column whose name is held
                                    ' in GTekKol.
                                    NoviRed("PocStanje") = RedR.Item(ZDekl.GTekKol)
                                    NoviRed("StopaPDV") = RedR("StopaPDV")
                                    NoviRed("DugujeN") = 0
                                    NoviRed("DugujeP") = 0
                                    NoviRed("PotrazujeN") = 0
                                    NoviRed("PotrazujeP") = 0
                                    ' Only the rows from the second article on are added to the
                                    ' table; the first is the existing line and is already in it.
                                    If x > 1 Then
                                        dsPrimka.Tables("DokStavke").Rows.Add(NoviRed)
                                    End If

                                    NoviRed.EndEdit()
                                    x = x + 1
                                End If
                            End If
                        Next
                    End If
                    ' After a copy the cursor jumps to Kolicina, and Sifra is locked so the copied
                    ' code can't be overtyped.
                    dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")  'indeks kolone Količina
                    ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True

                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Acts as a live lookup: while Sifra or Naziv is typed, the stock view is searched for the
    ''' typed text and the Table3 list is shown on the match or hidden.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
        'LISTA ROBE
        Dim p1, p As Object
        p1 = Me.C1TrueDBGrid1.Col
        p = Me.C1TrueDBGrid1.Columns(p1).datafield
        'polje Sifra
        TPozDS = Me.DokStavkeCM.Position
        If p = "Sifra" Then
            ' The view is sorted on the typed column before NadjiPozDVLike searches it, and the
            ' position it returns is then given to RobaCM3.
            RobaDV3.Sort = "Sifra"
            Dim x As Object
            Dim MeText As Object
            MeText = Me.C1TrueDBGrid1.Columns("Sifra").Text
            x = -1
            x = NadjiPozDVLike(RobaDV3, p, MeText)
            If x > -1 Then
                ' Empty text hides the list even when the search returns a position.
                If MeText = "" Then
                    Me.Table3.Visible = False
                Else
                    Me.Table3.Visible = True
                    RobaCM3.Position = x
                End If
            Else
                Me.Table3.Visible = False
            End If
        End If
        'polje Naziv
        If p = "Naziv" Then
            RobaDV3.Sort = "Naziv"
            Dim x As Object
            Dim MeText As Object
            MeText = Me.C1TrueDBGrid1.Columns("Naziv").Text
            x = -1
            x = NadjiPozDVLike(RobaDV3, p, MeText)
            If x > -1 Then
                If MeText = "" Then
                    Me.Table3.Visible = False
                Else
                    Me.Table3.Visible = True
                    RobaCM3.Position = x
                End If
            Else
                Me.Table3.Visible = False
            End If
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub
    ''' <summary>
    ''' Saves the receipt: the dsPrimka tables are written first, then the dsListe tables, each set
    ''' through the web service or through DAcc depending on PREKO_WEB_SERVISA. Any error is shown
    ''' in a message box.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            ' Ending the current edits turns grid and field edits that are still open into row
            ' changes, so HasChanges below can see them.
            Me.BindingContext(Me.dsPrimka.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(Me.dsPrimka.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(Me.dsListe.Tables("Roba")).EndCurrentEdit()
            'ovo dolje za promjene u dsPrimci -dataset sastavljen od vise tablica
            If Me.dsPrimka.HasChanges Then
                ' PROMJENA is True only when dsPrimka had pending changes and False otherwise.
                ZDekl.PROMJENA = True
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim MyService As New RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim CrdNetwork As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                    MyService.PreAuthenticate = True
                    MyService.Credentials = CrdNetwork

                    ' The service URL is built from IP_webservisa, and the call is made with the
                    ' stored user name and password as credentials.
                    MyService.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"


                    MyService.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsPrimka, TConnStr2)
                    ' In the web path each table's changes are accepted right after its update
                    ' call, before the next table is sent with the same dsPrimka.
                    dsPrimka.Tables("TrgKnj").AcceptChanges()
                    MyService.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsPrimka, TConnStr2)
                    dsPrimka.Tables("DokStavke").AcceptChanges()
                    MyService.UpdateDst(StrSQLP(3), IMEMDB, "Postava", dsPrimka, TConnStr2)
                    dsPrimka.Tables("Postava").AcceptChanges()
                    MyService.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", dsPrimka, TConnStr2)
                Else
                    ' In the local path no table is accepted on its own; all of them are accepted
                    ' together below.
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsPrimka, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsPrimka, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", dsPrimka, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", dsPrimka, TConnStr2)
                End If


                ' Clears all row states, so the next HasChanges sees only edits made after this
                ' save.
                dsPrimka.AcceptChanges()


            Else
                ZDekl.PROMJENA = False
            End If
            'ovo dolje listSif na drugoj bazi
            'npr. šifrarnik dodsvano ili popravljeno
            'ovo dolje za ših šifralnike tablicu dsLste
            If dsListe.HasChanges Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim MyService As New RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then

                    Dim CrdNetwork As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                    MyService.PreAuthenticate = True
                    MyService.Credentials = CrdNetwork

                    MyService.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' The list tables are written to IMELISTMDB with TConnStr3, in the same way as
                    ' the receipt tables.
                    MyService.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    MyService.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                Else

                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                End If


                dsListe.AcceptChanges()

            End If

        Catch exc As Exception

            ' An error skips the AcceptChanges calls that have not run yet, so those changes stay
            ' pending; tables already accepted in the web path stay accepted.
            MessageBox.Show(exc.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Opens a partner picker and, unless PONISTI is set when it closes, shows the chosen partner's
    ''' name and ID on the form.
    ''' </summary>
    Private Sub btnDobavljac_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDobavljac.Click
        'mora biti oprez - ne smije se poništiti kratka forma

        Try

            ' KUPDOB and PRESLPARTN are set before the picker opens; VRZ_NOVIKUPDOB chooses which
            ' of the two picker forms is shown.
            ZDekl.KUPDOB = 2
            ZDekl.PRESLPARTN = True
            If VRZ_NOVIKUPDOB = True Then
                Dim PartnerF As New frmListKupDob
                PartnerF.ShowDialog()
                PartnerF.Dispose()
            Else
                Dim PartnerF As New frmListPartN
                PartnerF.ShowDialog()
                PartnerF.Dispose()
            End If
            If ZDekl.PONISTI = False Then
                Me.txtDobavljac.Text = ImePartnera
                Me.lblIDPartn.Text = IDPartnPartnera
            End If
            Me.txtDobavljac.Focus()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub
    ''' <summary>
    ''' DUGME is set before Close, so it already holds True while the form closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

End Class
