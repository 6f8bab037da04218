' Checks and completes the data of a document whose header row sits in TrgKnjDV and whose item
' rows sit in DokStavkeDV: an entered item code, the item rows, and the supplier, and it finally
' writes the header and item fields. Item and supplier checks read catalogue views (RobaDV,
' ListPartDV) and pass their results through the shared Dekl and ZDekl fields. ZDekl.PONISTI tells
' the caller whether to reject the entry. When a code or supplier is missing, the user may create
' it in a modal form; a new item is then written to storage and its table reloaded. Kontrola must
' run before Spremi, because it stores the date text that Spremi parses.
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks TValue up in RobaDV, whose sort key decides which column Find matches, and reports the
    ''' outcome through ZDekl.PONISTI: False accepts the code and True tells the caller to reject
    ''' it. A blank value is accepted without any lookup.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)
        Try
            If Trim(TValue) <> "" Then
                Try
                    Dim i As Integer = -1
                    i = RobaDV.Find(TValue)
                    If i > -1 Then
                        ' On a match each catalogue field is copied into the Dekl.presl* fields
                        ' for the caller to use; these stay filled even when one of the checks
                        ' below rejects the code.
                        Dekl.preslSifra = RobaDV.Item(i)("Sifra")
                        Dekl.preslNaziv = RobaDV.Item(i)("Naziv")
                        Dekl.preslArtikl = RobaDV.Item(i)("Artikl")
                        Dekl.preslSpec = RobaDV.Item(i)("Spec")
                        Dekl.preslJed_mj = RobaDV.Item(i)("Jed_mj")
                        Dekl.preslBarKod = RobaDV.Item(i)("BarKod")
                        Dekl.preslPC = RobaDV.Item(i)("PC")
                        Dekl.preslMPC = RobaDV.Item(i)("MPC")
                        Dekl.preslPCVal = RobaDV.Item(i)("PCval")
                        Dekl.preslProizvodac = RobaDV.Item(i)("Proizvodac")
                        Dekl.preslMjera = RobaDV.Item(i)("Mjera")
                        ' A zero Mjera is replaced by 1, so callers never receive zero here.
                        If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1
                        Dekl.preslTipPoreza = RobaDV.Item(i)("TipPoreza")
                        Dekl.preslPCsaPDV = RobaDV.Item(i)("PCsaPDV")
                        Dekl.preslStopaPDV = RobaDV.Item(i)("StopaPDV")
                        Dekl.preslMinKol = RobaDV.Item(i)("MinKol")
                        Dekl.PreslSifraGrupe = RobaDV.Item(i)("SifraGrupe")
                        ' PONISTI is cleared before the checks, so a rejection left over from an
                        ' earlier call does not carry into this one.
                        ZDekl.PONISTI = False
                        ' Rows with RobUsl 0 and rows with Normativ 1 are refused. New rows
                        ' created below get RobUsl 1 and Normativ 0, so they would pass both
                        ' checks.
                        If RobaDV.Item(i)("RobUsl") = 0 Then
                            MsgBox("Šifra " & Dekl.preslSifra & " je upotrebljena za uslugu " & Dekl.preslNaziv & ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If
                        If RobaDV.Item(i)("Normativ") = 1 Then
                            MsgBox("Šifra " & Dekl.preslSifra & " je upotrebljena za složeni artikal " & Dekl.preslNaziv & ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If
                    Else
                        If MessageBox.Show("Šifre " & TValue & " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                            ZDekl.PONISTI = True
                            Exit Sub
                        Else
                            ' NOVI, DODAJ, the typed code and DozvoliRobUsl False are set before
                            ' frmArtikl opens. After it closes, the code reads PONISTI and the
                            ' Dekl.presl* fields to build the new row.
                            Dekl.NOVI = True
                            Dekl.DODAJ = True
                            Dekl.preslSifra = TValue
                            ZDekl.DozvoliRobUsl = False
                            Dim frm = New frmArtikl
                            frm.ShowDialog()
                            frm.Dispose()
                            If ZDekl.PONISTI = False Then
                                Dim Nvi As DataRow
                                Nvi = dsListe.Tables("Roba").NewRow
                                Nvi("Sifra") = Dekl.preslSifra
                                Nvi("Naziv") = Dekl.preslNaziv
                                Nvi("Artikl") = Dekl.preslArtikl
                                Nvi("Spec") = Dekl.preslSpec
                                Nvi("Jed_mj") = Dekl.preslJed_mj
                                Nvi("BarKod") = Dekl.preslBarKod
                                Nvi("PC") = Dekl.preslPC
                                Nvi("MPC") = Dekl.preslMPC
                                Nvi("PCVal") = Dekl.preslPCVal
                                Nvi("Proizvodac") = Dekl.preslProizvodac
                                Nvi("Mjera") = Dekl.preslMjera
                                Nvi("PCsaPDV") = Dekl.preslPCsaPDV
                                Nvi("StopaPDV") = Dekl.preslStopaPDV
                                Nvi("MinKol") = Dekl.preslMinKol
                                Nvi("Tbr") = Dekl.PreslTbr
                                ' TipPoreza follows the VAT rate. The checks run in order, so a
                                ' later match wins: a rate of 0 that also equals ZDekl.StopaPDV
                                ' ends as "3". A rate matching none of the three leaves the column
                                ' unset.
                                If Dekl.preslStopaPDV = ZDekl.StopaPDV Then Nvi("TipPoreza") = "0"
                                If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then Nvi("TipPoreza") = "1"
                                If Dekl.preslStopaPDV = 0 Then Nvi("TipPoreza") = "3"
                                Nvi("Rabat1") = 0
                                Nvi("Rabat2") = 0
                                Nvi("Rabat3") = 0
                                Nvi("Rabat4") = 0
                                Nvi("Rabat5") = 0
                                ' Zeroes the 50 numbered sets of TekKol, TekSaldN and TekSaldP
                                ' columns, 150 columns in all.
                                For ij As Integer = 1 To 50
                                    Nvi("TekKol" & ij.ToString) = 0
                                    Nvi("TekSaldN" & ij.ToString) = 0
                                    Nvi("TekSaldP" & ij.ToString) = 0
                                Next
                                Nvi("RobUsl") = 1
                                Nvi("Normativ") = 0 'default vrijednost je 0
                                Nvi("GotProizv") = 0 'default vrijednost je 0
                                ' Rb continues the view's numbering: with 120 rows in RobaDV the
                                ' new row gets 121.
                                Nvi("Rb") = RobaDV.Count + 1
                                dsListe.Tables("Roba").Rows.Add(Nvi)
                                Nvi.EndEdit()
                                ' The new row goes either to the web service, with the stored
                                ' credentials and an address built from ZDekl.IP_webservisa, or
                                ' through the local data layer. AcceptChanges then marks the
                                ' dataset unchanged, so the same row is not sent again.
                                If dsListe.HasChanges Then
                                    Cursor.Current = Cursors.WaitCursor
                                    Dim WS As New RensaVia.FenmeFen
                                    If ZDekl.PREKO_WEB_SERVISA = True Then
                                        Dim mrezniKorisnik As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                                        WS.PreAuthenticate = True
                                        WS.Credentials = mrezniKorisnik
                                        WS.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                                        WS.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    Else
                                        DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    End If
                                    dsListe.AcceptChanges()
                                End If
                                ' Reloads Roba from storage so RobaDV includes the saved row.
                                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure during the lookup, the dialog or the save rejects the code.
                    ZDekl.PONISTI = True
                    MessageBox.Show(ex.Message)
                End Try
            Else
                ZDekl.PONISTI = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the item rows in order and returns 0 when all have both Sifra and Naziv. It returns 2
    ''' for the first row with a blank Sifra, 1 for the first with a blank Naziv, and 3 when that
    ''' row has no Counter yet. Rows before the first bad row are renumbered in Rb and RnNivSort
    ''' from 1, and the scan stops at the bad row. On an exception the message is shown and the
    ''' caller gets Nothing.
    ''' </summary>
    Public Function Kontrola()
        Try
            KONTR = 0
            Dim TipKoda As Integer = 0
            Dim TRb As Integer = 1
            ' Holds the bad row's Counter. -1 means no bad row was found, and a DBNull copied from
            ' the row means a freshly added row.
            Dim CounterOgranicenRed As Object = -1
            For Each r As DataRowView In DokStavkeDV
                Dim Nvi As DataRow
                Nvi = r.Row
                Dim TSifra = r("Sifra")
                If IsDBNull(TSifra) Then TSifra = ""
                ' Sifra is tested before Naziv, so a row missing both returns 2.
                If Trim(TSifra) = "" Then
                    CounterOgranicenRed = r("Counter")
                    TipKoda = 2
                    Exit For
                End If
                Dim TNaziv = r("Naziv")
                If IsDBNull(TNaziv) Then TNaziv = ""
                If Trim(TNaziv) = "" Then
                    CounterOgranicenRed = r("Counter")
                    TipKoda = 1
                    Exit For
                End If
                Nvi("Rb") = TRb
                Nvi("RnNivSort") = TRb
                TRb = TRb + 1
            Next
            ' A DBNull Counter marks a new empty row. The cursor moves to the last row, and the
            ' value becomes -2 so that the block below is skipped.
            If IsDBNull(CounterOgranicenRed) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite  red.")
                CounterOgranicenRed = -2
                DokStavkeCM.Position = dsPrimka.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 0
                TipKoda = 3
                C1TrueDBGrid1.Focus()
            End If
            ' A bad row with a real Counter is located by that value through DokStavkeCM and
            ' selected in the grid after the message.
            If CounterOgranicenRed > -1 Then
                If TipKoda = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                If TipKoda = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                _findRowJedanPoJedan0(CounterOgranicenRed, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If
            ' TDatum is stored even when a row fails; Spremi parses it later with DateValue.
            TDatum = txtDatum.Text

            Return TipKoda
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Fills the header row for ZDekl.IDB and every item row with date, description, partner and
    ''' RbTK. No update to storage is made here, only edits to the in-memory rows.
    ''' </summary>
    Private Sub Spremi()
        Try
            TrgKnjDV.Sort = "Red_br"
            ' Str(1) gives " 1", so the filter reads Tip= 1 and only rows of Tip 1 stay in view
            ' while the header row is looked up.
            TrgKnjDV.RowFilter = "Tip=" & Str(1)
            TekPozTrgKnj = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            Dim DataView As DataRowView
            DataView = TrgKnjCM.Current
            ' Only the incoming columns (UlIznNV, UlIznPV, UlPVBPDV, UlPDV) take the totals;
            ' margin and outgoing values are set to 0.
            DataView("Marza") = 0
            DataView("Datum") = DateValue(TDatum).ToShortDateString
            ' Str adds a leading space to positive numbers, so document 15 gives "Primka br. 15".
            DataView("Opis") = "Primka br." & Str(Dekl.RedBrDok)
            DataView("RbTK") = Dekl.RbTK
            DataView("UlIznNV") = UkUlIznNV
            DataView("UlIznPV") = UkUlIznPV
            DataView("PVBPDV") = 0
            DataView("PDV") = 0
            DataView("PV") = 0
            DataView("NV") = 0
            DataView("UlPVBPDV") = UkPVBPDV
            DataView("UlPDV") = UkPDV
            DataView.EndEdit()
            For Each r As DataRowView In DokStavkeDV
                Dim StRow As DataRow
                StRow = r.Row
                Dim TSifra = StRow("Sifra")
                StRow("Datum") = DateValue(TDatum).ToShortDateString
                ' Sadrzaj is cut to 100 characters, e.g. "Pr. br.15 " followed by the partner
                ' name; ToString adds no space after "br.".
                StRow("Sadrzaj") = Strings.Left(("Pr. br." & Dekl.RedBrDok.ToString & " ") + ZDekl.ImePartnera, 100)
                StRow("NazivPartnera") = ZDekl.ImePartnera
                StRow("SifraPartnera") = ZDekl.StrBrojPartnera
                StRow("IDPartn") = ZDekl.IDPartnPartnera
                StRow("RbTK") = Dekl.RbTK
                ' The item's Vrednost and PV are copied to the debit columns DugujeN and DugujeP.
                StRow("DugujeN") = StRow("Vrednost")
                StRow("DugujeP") = StRow("PV")
                StRow.EndEdit()
                ' For a new document, each item found in the catalogue takes this row's PC as its
                ' price. RobaCM.Position uses the index from RobaDV.Find, so both must follow the
                ' same sorted view. The local RobaDV declared below hides the field only inside
                ' this block.
                If Dekl.NOVIDOK = True Then
                    Dim i = RobaDV.Find(TSifra)
                    If i > -1 Then
                        RobaCM.Position = i
                        Dim RobaDV As DataRowView
                        RobaDV = RobaCM.Current
                        Dim RobaR As DataRow
                        RobaR = RobaDV.Row
                        RobaR("PC") = StRow("PC")
                        If Not IsDBNull(RobaR("StopaPDV")) Then
                            Dim T = Val(Format(RobaR("StopaPDV"), "Fixed"))
                        Else
                            Dim T = 0
                        End If
                        RobaR.EndEdit()
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the supplier name typed in txtDobavljac against a freshly reloaded partner list. A
    ''' blank name is accepted with a rebate category of 0. A known name copies the partner's data
    ''' into ZDekl and into the current header row. An unknown name lets the user create a partner,
    ''' or is rejected with PONISTI = True.
    ''' </summary>
    Private Sub KontrolaPartnera()
        Dim Sif As String = Trim(txtDobavljac.Text)
        If Sif = "" Then
            ZDekl.PONISTI = False
            ZDekl.RabKatPartnera = 0
            Exit Sub
        End If
        RefreshTable(dsListe, "ListPart", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(2))
        ListPartDV.Sort = "Ime_partnera"
        Dim i As Integer = -1
        ' Find matches the whole name against the Ime_partnera sort key, so only an exact name is
        ' found.
        i = ListPartDV.Find(Sif)
        If i = -1 Then
            If MessageBox.Show("Toga dobavljača (" & Sif & ") nema u listi. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' The new Idb is the highest Idb across all types, plus one.
                ' If that is 40, the new one gets 41; an empty list gives 1.
                ListPartDV.Sort = "Idb"
                ListPartDV.RowFilter = ""
                If ListPartDV.Count > 0 Then
                    Dim datarowview As DataRowView = ListPartDV.Item(ListPartDV.Count - 1)
                    ZDekl.IDPartnPartnera = datarowview.Item("Idb")
                    ZDekl.IDPartnPartnera = ZDekl.IDPartnPartnera + 1
                Else
                    ZDekl.IDPartnPartnera = 1
                End If
                ' The next Broj counts only Tip 2 partners: a highest Broj of 12 gives 13. The
                ' view keeps this sort and filter afterwards.
                ListPartDV.Sort = "Broj"
                ListPartDV.RowFilter = "Tip=2"
                If ListPartDV.Count > 0 Then
                    Dim datarowview As DataRowView = ListPartDV.Item(ListPartDV.Count - 1)
                    ZDekl.RBPartnera = datarowview.Item("Broj")
                    ZDekl.RBPartnera = ZDekl.RBPartnera + 1
                Else
                    ZDekl.RBPartnera = 1
                End If
                ZDekl.ImePartnera = Sif
                Dekl.NOVI = True
                ' TIPP 2, together with the prepared Idb, Broj and name, is set before the partner
                ' form chosen by DeklVer.VRZ_NOVIKUPDOB is shown.
                ZDekl.TIPP = 2
                If DeklVer.VRZ_NOVIKUPDOB = True Then
                    Dim frm = New frmKupDob
                    frm.ShowDialog()
                    frm.Dispose()
                Else
                    Dim frm = New frmPartner
                    frm.ShowDialog()
                    frm.Dispose()
                End If
                ' After the dialog, an accepted partner's name and Idb are shown on the form. The
                ' header row is not touched on this path.
                If ZDekl.PONISTI = False Then
                    txtDobavljac.Text = ZDekl.ImePartnera
                    lblIDPartn.Text = ZDekl.IDPartnPartnera

                End If
            Else
                ZDekl.PONISTI = True
            End If
        Else
            ZDekl.PONISTI = False
            ' For a known partner, the header row for ZDekl.IDB gets the partner name and Idb. The
            ' ZDekl fields hold the rest, which Spremi later writes into each item row.
            TekPozTrgKnj = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            Dim datarowview As DataRowView = TrgKnjCM.Current
            datarowview("NazivPartnera") = ListPartDV.Item(i)("Ime_partnera")
            datarowview("IDPartn") = ListPartDV.Item(i)("Idb")
            datarowview.EndEdit()
            ZDekl.ImePartnera = ListPartDV.Item(i)("Ime_partnera")
            ZDekl.StrBrojPartnera = ListPartDV.Item(i)("StrBroj")
            ZDekl.SjPartnera = ListPartDV.Item(i)("Sjediste")
            ZDekl.MatbrPartnera = ListPartDV.Item(i)("Matbr")
            ZDekl.OIBPartnera = ListPartDV.Item(i)("OIB")
            ZDekl.IDPartnPartnera = ListPartDV.Item(i)("Idb")
            ZDekl.RabKatPartnera = ListPartDV.Item(i)("RabKat")
            ZDekl.Adresa_partnera = ListPartDV.Item(i)("Adresa")
            ZDekl.PostBrPartnera = ListPartDV.Item(i)("Post_broj")
            ZDekl.OsPartnera = ListPartDV.Item(i)("Ime_osobe")
        End If
    End Sub

End Class
