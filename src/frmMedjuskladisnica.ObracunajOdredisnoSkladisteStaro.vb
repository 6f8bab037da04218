Imports DataAccessLayer
Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja.Funkcije
Imports Proizvodnja.Dekl
Imports Proizvodnja.General
Imports Proizvodnja.RensaVia
Imports Proizvodnja.ZDekl

Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

#Region "Varijable i funkcije zajedničke za više funkcija forme"

#End Region
#Region "sastavi dokument medjuskladisnice u komisionu (Vlasnistvo robe pripada primatelju ) - može i obratno"

    ''' <summary>
    ''' Builds the receipt for destination warehouse Red_brSkl2 from the rows in DokStavkeDV. It
    ''' loads that warehouse's TrgKnj and DokStavke into dsPrimka and deletes an earlier receipt
    ''' with Idb Dekl.IDBPRIM, recalculating the cards of its codes. It adds a new header and one
    ''' entry item per source row, then runs the turnover calculation with the destination globals
    ''' set. Finally it renumbers RedBrKalk and Red_br, saves and reloads DokStavke. Errors are
    ''' shown in a message box.
    ''' </summary>
    Private Sub ObracunajOdredisnoSkladiste_STARO()
        Dim CMTrgKnjPrim, CMDokStavkePrim, CMDokStavkeZpcPrim, CMTrgKnjIdbPrim As CurrencyManager
        Dim DVPomocniPrim, DVDokStavkePomocniPrim, DVDokStavkeZpcPomocniPrim, DVPomocniIdbPrim As DataView
        Dim GRPom, vGTekSaldP As Object
        Dim Idb, Sifra, RbSortPrim, RedBrKalkPrim As Object
        Dim Red_brPrim, vGTekSaldN, TrgKnjFilter, TekSifNadIDBDer As Object
        Dim rwTrgKnjPrim, rwDokStavkePrim As DataRowView
        Dim rTrgKnjPrim, rDokStavkePrim As DataRow
        Dim BrSifri, rtmp As Object
        Dim DokStavkeFilter, IdbZPCNovi, DokStavkeSort As Object
        Dim oCredentials As System.Net.NetworkCredential
        Dim VrDatum As Object
        Dim I, L As Long
        Dim K As Object

        Try
            ' MatrKIsz collects codes of deleted items from row 1 upward, with the Idb in column 1
            ' and the code in column 2; more than 900 non-blank codes would index past the array
            ' and end the run through the Catch.
            Dim MatrKIsz(,) As String
            ' Red_brPrim stays -1 unless a branch below sets it; a receipt that cannot be found
            ' keeps -1 here, and its header then sorts first in the Red_br renumbering at the end.
            Red_brPrim = -1
            ReDim MatrKIsz(900, 3)
            ' The third query reads DokStavke again but keeps only Tip=3 rows, loaded as the
            ' separate table DokStavkeZpc; Str adds a leading space before positive numbers.
            StrSQLPPrim(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Red_brSkl2)
            ImenaTablicaPrim(1) = "TrgKnj"
            StrSQLPPrim(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Red_brSkl2)
            ImenaTablicaPrim(2) = "DokStavke"
            StrSQLPPrim(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Red_brSkl2) & " And Tip=" & Str(3)
            ImenaTablicaPrim(3) = "DokStavkeZpc"
            ' The connection string targets the destination database IMEMDBODR, using Windows
            ' authentication when Authent is 1 and a SQL login otherwise.
            If ZDekl.Authent = 1 Then
                TConnStrPrim = "Server=" & ZDekl.ImeServera & "; DataBase=" & IMEMDBODR & ";Integrated Security=SSPI"
            Else
                TConnStrPrim = "Server=" & ZDekl.ImeServera & "; DataBase=" & IMEMDBODR & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If
            DAcc = New DataAccessLayer.DataAccess
            ' Either source returns a DataSet built from the three queries and names, which is
            ' merged into dsPrimka; the web-service path only adds credentials and the service
            ' address.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                oCredentials = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka) ' Web.Services.Protocols.SoapHttpClientProtocol
                ws.PreAuthenticate = True
                ws.Credentials = oCredentials
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsPrimka.Merge(ws.XMLDataSet(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            Else
                dsPrimka.Merge(DAcc.XMLDataSetLok(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            End If

            ' Receipt headers (Tip=1) of TrgKnj sorted by RbTK; CMTrgKnjPrim follows this view, so
            ' its Position and Current select rows of it.
            DVPomocniPrim = New DataView : With DVPomocniPrim : .Table = dsPrimka.Tables("TrgKnj") : .Sort = "RbTK" : .RowFilter = "Tip=" & Str(1) : End With
            CMTrgKnjPrim = BindingContext.Item(DVPomocniPrim) 'ovo je trgovačka knjiga na primljeno
            ' This view covers the whole DokStavke table and is narrowed to one receipt's items
            ' when needed.
            DVDokStavkePomocniPrim = New DataView : With DVDokStavkePomocniPrim : .Table = dsPrimka.Tables("DokStavke") : .AllowDelete = True : .AllowEdit = True : .AllowNew = True : End With
            CMDokStavkePrim = Me.BindingContext.Item(DVDokStavkePomocniPrim)
            RedBrKalkPrim = DVDokStavkePomocniPrim.Count 'ovo je za primku kod nas je Red_br ul. partije dok je primljeno opet sa Idb
            DVDokStavkeZpcPomocniPrim = New DataView : With DVDokStavkeZpcPomocniPrim : .Table = dsPrimka.Tables("DokStavkeZpc") : .AllowDelete = True : .AllowEdit = True : .AllowNew = True : End With
            CMDokStavkeZpcPrim = Me.BindingContext.Item(DVDokStavkeZpcPomocniPrim)
            ' Only the new-document branch replaces this -1, so a rebuilt or not-found receipt is
            ' written with RbSort -1.
            RbSortPrim = -1 'postoji mogučnost da prvo Idb bude medjuskladišnica i da se racuni onda preskaču....tada bi Sort mjenjao raspored
            ' New document or no receipt id: Idb, Red_br and RbSort are each the highest value
            ' over all TrgKnj rows plus 1, e.g. highest Idb 41 gives 42; a null Red_br or RbSort
            ' gives 0 and an empty table gives 1. The filter is cleared so rows of every Tip
            ' count, and GRPom and TekSifNadIDBDer hold filter and sort until they are put back.
            If Dekl.NOVIDOK = True Or IsDBNull(Dekl.IDBPRIM) Then
                GRPom = DVPomocniPrim.RowFilter
                TekSifNadIDBDer = DVPomocniPrim.Sort
                DVPomocniPrim.RowFilter = ""
                DVPomocniPrim.Sort = "Idb"
                If DVPomocniPrim.Count > 0 Then
                    rwTrgKnjPrim = DVPomocniPrim.Item(DVPomocniPrim.Count - 1)
                    Dekl.IDBPRIM = rwTrgKnjPrim("Idb")
                    Dekl.IDBPRIM = Dekl.IDBPRIM + 1
                Else
                    Dekl.IDBPRIM = 1
                End If
                Red_brPrim = 0
                DVPomocniPrim.Sort = "Red_br"
                If DVPomocniPrim.Count > 0 Then
                    rwTrgKnjPrim = DVPomocniPrim.Item(DVPomocniPrim.Count - 1)
                    Red_brPrim = rwTrgKnjPrim("Red_br")
                    If Not IsDBNull(Red_brPrim) Then
                        Red_brPrim = Red_brPrim + 1
                    Else
                        Red_brPrim = 0
                    End If
                Else
                    Red_brPrim = 1
                End If
                DVPomocniPrim.Sort = "RbSort"
                If DVPomocniPrim.Count > 0 Then
                    rwTrgKnjPrim = DVPomocniPrim.Item(DVPomocniPrim.Count - 1)
                    RbSortPrim = rwTrgKnjPrim("RbSort")
                    If Not IsDBNull(RbSortPrim) Then
                        RbSortPrim = RbSortPrim + 1
                    Else
                        RbSortPrim = 0
                    End If
                Else
                    RbSortPrim = 1
                End If
                DVPomocniPrim.RowFilter = (GRPom)
                DVPomocniPrim.Sort = TekSifNadIDBDer
            Else
                ' TekSifNadIDBDer first holds the found position, -1 when the receipt is missing,
                ' and is reused below for the saved sort.
                TekSifNadIDBDer = Funkcije._findRowJedanPoJedan0(Dekl.IDBPRIM, "Idb", CMTrgKnjPrim, DVPomocniPrim) 'sve za brisanje zaglavlja i obračun kartice
                ' A missing receipt gets only a fresh Idb; Red_br and RbSort keep -1.
                If TekSifNadIDBDer = -1 Then
                    MsgBox("1454 Ne mogu naći primku " & Dekl.IDBPRIM.ToString)
                    GRPom = DVPomocniPrim.RowFilter
                    TekSifNadIDBDer = DVPomocniPrim.Sort

                    DVPomocniPrim.RowFilter = ""
                    DVPomocniPrim.Sort = "Idb"
                    If DVPomocniPrim.Count > 0 Then
                        rwTrgKnjPrim = DVPomocniPrim.Item(DVPomocniPrim.Count - 1)
                        Dekl.IDBPRIM = rwTrgKnjPrim("Idb")
                        Dekl.IDBPRIM = Dekl.IDBPRIM + 1
                    Else
                        Dekl.IDBPRIM = 1
                    End If
                    DVPomocniPrim.RowFilter = (GRPom)
                    DVPomocniPrim.Sort = TekSifNadIDBDer
                Else
                    ' The receipt was found: its IdbZPC (or -1 when null) and Red_br are kept, and
                    ' the header is deleted so a new one can take its place with the same Red_br.
                    CMTrgKnjPrim.Position = TekSifNadIDBDer
                    rwTrgKnjPrim = CMTrgKnjPrim.Current
                    rTrgKnjPrim = rwTrgKnjPrim.Row
                    IdbZPCNovi = -1
                    If rTrgKnjPrim.IsNull("IdbZPC") = False Then IdbZPCNovi = rTrgKnjPrim("IdbZPC")
                    Red_brPrim = rTrgKnjPrim("Red_br")
                    rwTrgKnjPrim.Delete()
                    BrSifri = 0
                    GRPom = DVDokStavkePomocniPrim.RowFilter
                    DVDokStavkePomocniPrim.RowFilter = "Idb = " & Str(Dekl.IDBPRIM) & " And Tip=" & Str(1)
                    ' Each Delete removes the current row from the filtered view, so Current moves
                    ' on; the loop runs the count taken at its start and removes every item of the
                    ' old receipt, recording each non-blank code.
                    For I = 0 To DVDokStavkePomocniPrim.Count - 1
                        rwDokStavkePrim = CMDokStavkePrim.Current
                        Sifra = rwDokStavkePrim.Item("Sifra")
                        If Trim(rwDokStavkePrim("Sifra")) <> "" Then
                            BrSifri = BrSifri + 1
                            MatrKIsz(BrSifri, 1) = rwDokStavkePrim("Idb")
                            MatrKIsz(BrSifri, 2) = rwDokStavkePrim("Sifra")
                        End If
                        rwDokStavkePrim.Delete()
                    Next
                    DVDokStavkePomocniPrim.RowFilter = (GRPom)
                    GRPom = DVPomocniPrim.RowFilter : TekSifNadIDBDer = DVPomocniPrim.Sort
                    DokStavkeFilter = DVDokStavkePomocniPrim.RowFilter : DokStavkeSort = DVDokStavkePomocniPrim.Sort
                    ' When the old receipt had a linked Tip=3 record that still exists, all Tip=3
                    ' rows whose NivIdbRacuna equals this receipt's Idb are deleted with the same
                    ' current-row loop.
                    If IdbZPCNovi > -1 Then
                        DVPomocniPrim.RowFilter = "Tip=" & Str(3) : rtmp = Funkcije._findRowJedanPoJedan0((IdbZPCNovi).ToString, "Idb", CMTrgKnjPrim, DVPomocniPrim) 'sad moramo videti da li ga vec ima
                        If rtmp > -1 Then
                            DVPomocniPrim.RowFilter = "NivIdbRacuna = " & Str(Dekl.IDBPRIM) & " And Tip=" & Str(3)
                            For L = 0 To DVPomocniPrim.Count - 1
                                rwDokStavkePrim = CMTrgKnjPrim.Current
                                rwDokStavkePrim.Delete()
                            Next
                        End If
                    End If
                    ' Filters and sorts are put back before the cards are recalculated through
                    ' this view and its manager.
                    DVPomocniPrim.RowFilter = (GRPom) : DVPomocniPrim.Sort = TekSifNadIDBDer
                    DVDokStavkePomocniPrim.RowFilter = (DokStavkeFilter) : DVDokStavkePomocniPrim.Sort = (DokStavkeSort)
                    ' Each recorded code's card is recalculated without the deleted items; a code
                    ' that appears in several items is recalculated once per appearance.
                    For K = 1 To BrSifri
                        ObračunajKarticu(DVDokStavkePomocniPrim, CMDokStavkePrim, MatrKIsz(K, 2), dsPrimka.Tables("DokStavkeZpc"), Me)
                    Next
                End If
            End If
            ' From here the item view shows only the new receipt's items, which IzrUkPrim,
            ' SpremiPrim and the turnover calculation work on.
            DVDokStavkePomocniPrim.RowFilter = "Tip=" & Str(1) & " AND Idb=" & Str(Dekl.IDBPRIM) : TekIDBZPCPrim = 0 : RbTKPrim = 0
            rTrgKnjPrim = dsPrimka.Tables("TrgKnj").NewRow
            rTrgKnjPrim.Item("BrSkl") = Red_brSkl2
            rTrgKnjPrim.Item("Idb") = Dekl.IDBPRIM
            rTrgKnjPrim.Item("VezniIdb") = 0
            rTrgKnjPrim.Item("Tip") = 1
            rTrgKnjPrim.Item("Red_br") = Red_brPrim
            rTrgKnjPrim.Item("RbSort") = RbSortPrim
            rTrgKnjPrim.Item("IdbZPC") = -1
            rTrgKnjPrim.Item("RbTK") = -1
            If TipSkl2 = 3 Then
                rTrgKnjPrim.Item("SlobVez") = 1
            Else
                rTrgKnjPrim.Item("SlobVez") = 0 'nije slobodna vez racun nego se vezuje za stavke
            End If
            ' DateValue throws on an unparseable date, which ends the run through the Catch; RbTK
            ' -1 is replaced by OdrediRbTKN below.
            rTrgKnjPrim.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
            rTrgKnjPrim.Item("Dokument") = "Medj ID br." & ZDekl.IDB.ToString & " sa skl.br. " & Dekl.SklBroj.ToString
            rTrgKnjPrim.Item("RucnaNiv") = 1
            dsPrimka.Tables("TrgKnj").Rows.Add(rTrgKnjPrim)
            rTrgKnjPrim.EndEdit()
            ' DokStavkeDV is used with whatever filter it already has; each row becomes an entry
            ' item (Tip=1) of the new receipt, with Ulaz equal to its Kolicina and Izlaz 0.
            For Each rwDokStavkePrim In DokStavkeDV
                Sifra = rwDokStavkePrim.Item("Sifra")
                rDokStavkePrim = dsPrimka.Tables("DokStavke").NewRow
                rDokStavkePrim.Item("Sifra") = rwDokStavkePrim.Item("Sifra")
                rDokStavkePrim.Item("Jed_mj") = rwDokStavkePrim.Item("Jed_mj")
                rDokStavkePrim.Item("Tip") = 1
                rDokStavkePrim.Item("Idb") = Dekl.IDBPRIM
                rDokStavkePrim.Item("BrSkl") = Red_brSkl2
                rDokStavkePrim.Item("Naziv") = rwDokStavkePrim.Item("Naziv")
                rDokStavkePrim.Item("StopaPDV") = rwDokStavkePrim.Item("StopaPDV")
                rDokStavkePrim.Item("UlPDVPost") = rwDokStavkePrim.Item("StopaPDV")
                rDokStavkePrim.Item("Red_br") = Red_brPrim
                rDokStavkePrim.Item("Mjera") = 1
                rDokStavkePrim.Item("Kolicina") = rwDokStavkePrim.Item("Kolicina")
                rDokStavkePrim.Item("Jed_cj") = rwDokStavkePrim.Item("Jed_cj")
                rDokStavkePrim.Item("NC") = rwDokStavkePrim.Item("NC")
                rDokStavkePrim.Item("NabJcj") = rwDokStavkePrim.Item("Jed_cj")
                rDokStavkePrim.Item("RabatPost") = 0
                rDokStavkePrim.Item("Vrednost") = rwDokStavkePrim.Item("Vrednost")
                rDokStavkePrim.Item("NV") = rwDokStavkePrim.Item("NV")
                ' The price comes from MPC for warehouse type 3, otherwise from PC for modules 4
                ' and 5 and from VPC for module 6. VrDatum holds this price here and is reused
                ' later for the saved warehouse number.
                If TipSkl2 = 3 Then
                    rDokStavkePrim.Item("PC") = rwDokStavkePrim.Item("MPC")
                    rDokStavkePrim.Item("PocPC") = rwDokStavkePrim.Item("MPC")
                    VrDatum = rwDokStavkePrim.Item("MPC")
                Else
                    If ZDekl.TMODUL = 5 Then
                        rDokStavkePrim.Item("PC") = rwDokStavkePrim.Item("PC")
                        rDokStavkePrim.Item("PocPC") = rwDokStavkePrim.Item("PC")
                        VrDatum = rwDokStavkePrim.Item("PC")
                    End If
                    If ZDekl.TMODUL = 6 Then
                        rDokStavkePrim.Item("PC") = rwDokStavkePrim.Item("VPC")
                        rDokStavkePrim.Item("PocPC") = rwDokStavkePrim.Item("VPC")
                        VrDatum = rwDokStavkePrim.Item("VPC")
                    End If
                    If ZDekl.TMODUL = 4 Then
                        rDokStavkePrim.Item("PC") = rwDokStavkePrim.Item("PC")
                        rDokStavkePrim.Item("PocPC") = rwDokStavkePrim.Item("PC")
                        VrDatum = rwDokStavkePrim.Item("PC")
                    End If
                End If
                ' PV is quantity times price, with a null price counted as 0, e.g. 12 × 2.50 gives
                ' 30.
                If IsDBNull(VrDatum) = True Then VrDatum = 0
                rDokStavkePrim.Item("PV") = rwDokStavkePrim.Item("Kolicina") * VrDatum
                rDokStavkePrim.Item("PVSaPDV") = 0
                rDokStavkePrim.Item("PDV") = 0
                rDokStavkePrim.Item("Ulaz") = rwDokStavkePrim.Item("Kolicina")
                rDokStavkePrim.Item("Izlaz") = 0
                rDokStavkePrim.Item("Jed_cjVal") = 0
                rDokStavkePrim.Item("ZavTrPost") = 0
                rDokStavkePrim.Item("ZavTrIzn") = 0
                rDokStavkePrim.Item("MarzaPost") = 0
                rDokStavkePrim.Item("MarzaIzn") = 0
                rDokStavkePrim.Item("DugujeN") = 0
                rDokStavkePrim.Item("DugujeP") = 0
                rDokStavkePrim.Item("PotrazujeN") = 0
                rDokStavkePrim.Item("PotrazujeP") = 0
                If TipSkl2 = 3 Then KalkulirajRed(rDokStavkePrim)
                dsPrimka.Tables("DokStavke").Rows.Add(rDokStavkePrim)
                rDokStavkePrim.EndEdit()
            Next
            ' A view of all TrgKnj rows sorted by Idb locates the new header by Find on the sort
            ' key; deleted rows are not in the view, so the removed old header is not matched.
            DVPomocniIdbPrim = New DataView : DVPomocniIdbPrim.Table = dsPrimka.Tables("TrgKnj") : DVPomocniIdbPrim.RowFilter = "" : DVPomocniIdbPrim.Sort = "Idb"
            CMTrgKnjIdbPrim = BindingContext.Item(DVPomocniIdbPrim) 'ovo je trgovačka knjiga na primljeno
            ' For an existing document the values come from the header just added, so
            ' TekIDBZPCPrim and RbTKPrim become -1 and PocetniDatum becomes the entered date.
            If Dekl.NOVIDOK = False Then
                TekPozTrgKnjPrim = DVPomocniIdbPrim.Find(Dekl.IDBPRIM.ToString) 'nadji u tabeli dobavljača fakturu sa idb
                CMTrgKnjIdbPrim.Position = TekPozTrgKnjPrim
                rwTrgKnjPrim = CMTrgKnjIdbPrim.Current : rTrgKnjPrim = rwTrgKnjPrim.Row
                TekIDBZPCPrim = rTrgKnjPrim("IdbZPC") : RbTKPrim = rTrgKnjPrim("RbTK") : PocetniDatum = rTrgKnjPrim("datum")
            Else
                TekPozTrgKnjPrim = DVPomocniIdbPrim.Find(Dekl.IDBPRIM.ToString) 'nadji u tabeli dobavljača fakturu sa idb
                CMTrgKnjIdbPrim.Position = TekPozTrgKnjPrim : TekIDBZPCPrim = 0
            End If
            ' OdrediRbTKN may change the header filter, so the filter is saved and restored around
            ' it.
            TrgKnjFilter = DVPomocniPrim.RowFilter
            RbTKPrim = OdrediRbTKN(TDatum, DVPomocniPrim, CMTrgKnjPrim, Dekl.IDBPRIM, 2) 'sredi sve rbtk i vrati zadnji
            DVPomocniPrim.RowFilter = TrgKnjFilter
            IzrUkPrim(DVDokStavkePomocniPrim) 'a onda spremi 2 dataview-a
            SpremiPrim(CMTrgKnjIdbPrim, DVPomocniIdbPrim, DVDokStavkePomocniPrim)
            ' The turnover routine reads Dekl.SklBroj and the ZDekl card globals, so they are
            ' pointed at the destination warehouse. They are restored on the line after the call.
            ' If the call throws, control goes to the Catch with them still holding the
            ' destination values.
            VrDatum = Dekl.SklBroj : Dekl.SklBroj = Red_brSkl2 'Karticu za loco....
            GRPom = ZDekl.GTekKol : vGTekSaldN = ZDekl.GTekSaldN : vGTekSaldP = ZDekl.GTekSaldP 'držimo vrijednosti globalnih varijabli
            ZDekl.GTekKol = GTekKOl2 : ZDekl.GTekSaldN = GTekSaldN2 : ZDekl.GTekSaldP = GTekSaldP2
            ObračunajPrometDokumenta(1, Me, dsPrimka.Tables("DokStavke"), DVDokStavkePomocniPrim, CMDokStavkePrim, RobaDV, RobaCM, dsPrimka.Tables("DokStavkeZpc"), Dekl.IDBPRIM)
            Dekl.SklBroj = VrDatum : ZDekl.GTekKol = GRPom : ZDekl.GTekSaldN = vGTekSaldN : ZDekl.GTekSaldP = vGTekSaldP

            GRPom = DVPomocniPrim.RowFilter
            ' For warehouse type 3 only free-linked receipt headers are counted.
            If TipSkl2 = 3 Then DVPomocniPrim.RowFilter = "Tip=" & Str(1) & " AND SlobVez=1"

            'preračunaj i RedBrKalk u prijemu
            DVPomocniPrim.Sort = "RedBrKalk" : RedBrKalkPrim = 1
            ' Renumbers RedBrKalk 1..n in the existing RedBrKalk order; a header with no RedBrKalk
            ' yet sorts first and takes 1.
            For Each rwTrgKnjPrim In DVPomocniPrim
                rTrgKnjPrim = rwTrgKnjPrim.Row : rTrgKnjPrim.Item("RedBrKalk") = RedBrKalkPrim : rTrgKnjPrim.EndEdit()
                RedBrKalkPrim = RedBrKalkPrim + 1
            Next
            DVPomocniPrim.RowFilter = GRPom

            'preračunaj i RedBrKalk i opis u prijemnim stavkama
            GRPom = DVPomocniPrim.RowFilter
            ' All receipt headers are renumbered 1..n by Red_br, closing gaps left by deleted
            ' receipts. Each header's items get the same Red_br. With number 3, Opis reads "Primka
            ' br. 3" and Sadrzaj reads "Pr. br.3 " plus the partner name, cut to 100 characters.
            DVPomocniPrim.RowFilter = "Tip=" & Str(1)
            RedBrKalkPrim = 1
            For Each rwTrgKnjPrim In DVPomocniPrim
                rTrgKnjPrim = rwTrgKnjPrim.Row : Idb = rTrgKnjPrim.Item("Idb")
                rTrgKnjPrim = rwTrgKnjPrim.Row
                rTrgKnjPrim.Item("Red_br") = RedBrKalkPrim
                rTrgKnjPrim.Item("Opis") = "Primka br." & Str(RedBrKalkPrim)
                rTrgKnjPrim.EndEdit()

                DVDokStavkePomocniPrim.RowFilter = "Idb = " & Str(Idb) & " And Tip=" & Str(1)
                For Each rwDokStavkePrim In DVDokStavkePomocniPrim
                    rDokStavkePrim = rwDokStavkePrim.Row
                    rDokStavkePrim.Item("Red_br") = RedBrKalkPrim
                    rDokStavkePrim.Item("Sadrzaj") = Strings.Left("Pr. br." & RedBrKalkPrim.ToString & " " & (rDokStavkePrim.Item("NazivPartnera")), 100)
                    rDokStavkePrim.EndEdit()
                Next
                RedBrKalkPrim = RedBrKalkPrim + 1
            Next
            DVPomocniPrim.RowFilter = GRPom
            ' The changes are saved and only DokStavke is reloaded from the database with its
            ' original query; TrgKnj keeps the rows held in memory.
            SpremiDataSetPrim()
            RefreshTable(dsPrimka, "DokStavke", TConnStrPrim, IMEMDBODR, StrSQLPPrim(2))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region
    End Class
