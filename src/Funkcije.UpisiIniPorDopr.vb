Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Net

Partial Module Funkcije

#Region "Procjedura za upis šifrarnika"
    ''' <summary>
    ''' Loads the PorDopr and PlaKonstante tables of the firm's lists database into tDs. It then
    ''' seeds default rows into either table that came back empty and makes sure a KoefEU constant
    ''' exists. Any added rows are written back through the same channel that loaded them: the web
    ''' service or local data access. TFrm is used only for its BindingContext, which supplies the
    ''' currency managers.
    ''' </summary>
    Public Sub UpisiIniPorDopr(ByVal tDs As DataSet, ByVal TFrm As Form)
        ' Both arrays have upper bound 2 but are filled from index 1, matching the table count 2
        ' passed to the loaders and the MtrString(1) and MtrString(2) used for saving; index 0
        ' stays unset.
        Dim MtrString(2), NzvTbls(2) As String
        Dim KonStrListe As Object
        Dim red1, red2 As DataRow
        Dim PorDoprDV, PlaKonstanteDV As DataView
        Dim PorDoprCM, PlaKonstanteCM As CurrencyManager
        Dim ovaKorisIme As NetworkCredential

        ' The lists database name is PrefiksBaza, then "ListeZ" ("EXT_ListeZ" for the one user
        ' name compared here), then the firm number. For example, prefix "a" and firm 3 give
        ' "aListeZ3".
        If TImeKrsnk <> "Extol" Then
            IMELISTMDB = PrefiksBaza + "ListeZ" + RbFirme.ToString()
        Else
            IMELISTMDB = PrefiksBaza + "EXT_ListeZ" + RbFirme.ToString()
        End If

        MtrString(1) = "SELECT * FROM PorDopr"
        NzvTbls(1) = "PorDopr"

        MtrString(2) = "SELECT * FROM PlaKonstante"
        NzvTbls(2) = "PlaKonstante"


        ' Authent 1 selects Windows integrated security; any other value puts LoginID and Password
        ' into the connection string. The same string is used for loading and for saving below.
        If Authent = 1 Then
            KonStrListe = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
        Else
            KonStrListe = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If

        ' A new data access object replaces DAcc on every call; the local branch uses it both to
        ' load and to save.
        DAcc = New DataAccessLayer.DataAccess


        ' In web-service mode the proxy gets the stored credentials and address before the call,
        ' and the connection string travels with the request so the service opens the same
        ' database. Merge adds the returned tables and rows to whatever tDs already holds.
        If PREKO_WEB_SERVISA = True Then
            ovaKorisIme = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = ovaKorisIme
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            tDs.Merge(ws.XMLDataSet(2, MtrString, NzvTbls, IMELISTMDB, KonStrListe))
        Else
            tDs.Merge(DAcc.XMLDataSetLok(2, MtrString, NzvTbls, IMELISTMDB, KonStrListe))
        End If

        ' An unfiltered view over PorDopr whose Count decides whether defaults are seeded; with
        ' RowFilter empty, Count is every row that is not deleted.
        PorDoprDV = New DataView
        With PorDoprDV
            .Table = tDs.Tables("PorDopr")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .RowFilter = ""
        End With
        ' This currency manager is not used again here; the PlaKonstante one below is what the
        ' KoefEU search walks.
        PorDoprCM = CType(TFrm.BindingContext(PorDoprDV), CurrencyManager)

        ' Same setup for PlaKonstante; its view and currency manager are passed to the KoefEU
        ' search below.
        PlaKonstanteDV = New DataView
        With PlaKonstanteDV
            .Table = tDs.Tables("PlaKonstante")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .RowFilter = ""
        End With
        PlaKonstanteCM = CType(TFrm.BindingContext(PlaKonstanteDV), CurrencyManager)

        ' Seeding is all-or-nothing: it happens only when PorDopr has no rows, and a table with
        ' even one row is left untouched. Four Tip 1 "MIO" rows at 20 (Zdrav 1 to 4) come first.
        ' Then, for each Zdrav 1 to 4, four Tip 2 rows follow, numbered by Red_br 1 to 4:
        ' Zdravstvo 15, Nesreća na radu 0.5, Zapošljavanje 1.6, Doprinos za invalide 0.1.
        If PorDoprDV.Count = 0 Then

            ' Rows.Add leaves each new row in the Added state, which makes tDs.HasChanges true
            ' below so the defaults are saved.
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 1
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 1
            red1.Item("Zdrav") = 1
            red1.Item("Naziv") = "MIO"
            red1.Item("Stopa") = 20
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 2
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 1
            red1.Item("Zdrav") = 2
            red1.Item("Naziv") = "MIO"
            red1.Item("Stopa") = 20
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 3
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 1
            red1.Item("Zdrav") = 3
            red1.Item("Naziv") = "MIO"
            red1.Item("Stopa") = 20
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 4
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 1
            red1.Item("Zdrav") = 4
            red1.Item("Naziv") = "MIO"
            red1.Item("Stopa") = 20
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            ' The Tip 2 rows start here for Zdrav 1; Red_br gives their order within one Zdrav
            ' value, from 1 to 4.
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 5
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 1
            red1.Item("Naziv") = "Zdravstvo"
            red1.Item("Stopa") = 15
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 6
            red1.Item("Red_br") = 2
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 1
            red1.Item("Naziv") = "Nesreća na radu"
            red1.Item("Stopa") = 0.5
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 7
            red1.Item("Red_br") = 3
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 1
            red1.Item("Naziv") = "Zapošljavanje"
            red1.Item("Stopa") = 1.6
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 8
            red1.Item("Red_br") = 4
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 1
            red1.Item("Naziv") = "Doprinos za invalide"
            red1.Item("Stopa") = 0.1
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()

            ' The Tip 2 block repeats for Zdrav 2, with the same ID values 5 to 8 as the Zdrav 1
            ' block; the rows differ only in Zdrav.
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 5
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 2
            red1.Item("Naziv") = "Zdravstvo"
            red1.Item("Stopa") = 15
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 6
            red1.Item("Red_br") = 2
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 2
            red1.Item("Naziv") = "Nesreća na radu"
            red1.Item("Stopa") = 0.5
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 7
            red1.Item("Red_br") = 3
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 2
            red1.Item("Naziv") = "Zapošljavanje"
            red1.Item("Stopa") = 1.6
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 8
            red1.Item("Red_br") = 4
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 2
            red1.Item("Naziv") = "Doprinos za invalide"
            red1.Item("Stopa") = 0.1
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()

            ' Same four Tip 2 rows for Zdrav 3, again with IDs 5 to 8.
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 5
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 3
            red1.Item("Naziv") = "Zdravstvo"
            red1.Item("Stopa") = 15
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 6
            red1.Item("Red_br") = 2
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 3
            red1.Item("Naziv") = "Nesreća na radu"
            red1.Item("Stopa") = 0.5
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 7
            red1.Item("Red_br") = 3
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 3
            red1.Item("Naziv") = "Zapošljavanje"
            red1.Item("Stopa") = 1.6
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 8
            red1.Item("Red_br") = 4
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 3
            red1.Item("Naziv") = "Doprinos za invalide"
            red1.Item("Stopa") = 0.1
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()

            ' Same four Tip 2 rows for Zdrav 4; PorDopr ends with 20 seeded rows, 4 of Tip 1 and
            ' 16 of Tip 2.
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 5
            red1.Item("Red_br") = 1
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 4
            red1.Item("Naziv") = "Zdravstvo"
            red1.Item("Stopa") = 15
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 6
            red1.Item("Red_br") = 2
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 4
            red1.Item("Naziv") = "Nesreća na radu"
            red1.Item("Stopa") = 0.5
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 7
            red1.Item("Red_br") = 3
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 4
            red1.Item("Naziv") = "Zapošljavanje"
            red1.Item("Stopa") = 1.6
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
            red1 = tDs.Tables("PorDopr").NewRow()
            red1.Item("ID") = 8
            red1.Item("Red_br") = 4
            red1.Item("Tip") = 2
            red1.Item("Zdrav") = 4
            red1.Item("Naziv") = "Doprinos za invalide"
            red1.Item("Stopa") = 0.1
            tDs.Tables("PorDopr").Rows.Add(red1)
            red1.EndEdit()
        End If

        ' Same all-or-nothing rule for PlaKonstante: 14 constants with Red_br 1 to 14, each
        ' identified by Sifra, the key the KoefEU search below uses.
        If PlaKonstanteDV.Count = 0 Then
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 1
            red2.Item("Sifra") = "FOsn1"
            red2.Item("Naziv") = "Osnovica por 1"
            ' Iznos holds plain amounts, such as bases, the deduction and the maximum base, and
            ' also rates and coefficients, all in one column. For example, PorezSt1 is 25,
            ' KoefSkrb2 is 2.5 and IznMaxOsn is 31860.
            red2.Item("Iznos") = 3600
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 2
            red2.Item("Sifra") = "FOsn2"
            red2.Item("Naziv") = "Osnovica por 2"
            red2.Item("Iznos") = 10800
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 3
            red2.Item("Sifra") = "PorezSt0"
            red2.Item("Naziv") = "Poreska stopa 0"
            red2.Item("Iznos") = 12
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 4
            red2.Item("Sifra") = "PorezSt1"
            red2.Item("Naziv") = "Poreska stopa 1"
            red2.Item("Iznos") = 25
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 5
            red2.Item("Sifra") = "PorezSt2"
            red2.Item("Naziv") = "Poreska stopa 2"
            red2.Item("Iznos") = 40
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 6
            red2.Item("Sifra") = "PorIznPrem"
            red2.Item("Naziv") = "Premija"
            red2.Item("Iznos") = 35
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 7
            red2.Item("Sifra") = "IIStupStp"
            red2.Item("Naziv") = "Stopa za II stup MIO"
            red2.Item("Iznos") = 5
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 8
            red2.Item("Sifra") = "IznMaxOsn"
            red2.Item("Naziv") = "Maksimalna osnovica"
            red2.Item("Iznos") = 31860
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 9
            red2.Item("Sifra") = "OsnOsOdb"
            red2.Item("Naziv") = "Osnovno osobni odbitak"
            red2.Item("Iznos") = 1800
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 10
            red2.Item("Sifra") = "KoefSkrb1"
            red2.Item("Naziv") = "KoefSkrb1"
            red2.Item("Iznos") = 3
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 11
            red2.Item("Sifra") = "KoefSkrb2"
            red2.Item("Naziv") = "KoefSkrb2"
            red2.Item("Iznos") = 2.5
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 12
            red2.Item("Sifra") = "KoefSkrb3"
            red2.Item("Naziv") = "KoefSkrb3"
            red2.Item("Iznos") = 2
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 13
            red2.Item("Sifra") = "KoefSkrb4"
            red2.Item("Naziv") = "KoefSkrb4"
            red2.Item("Iznos") = 4
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
            ' The KoefEU row is seeded here too, so on an empty table the search below finds it.
            ' The fallback insert then runs only for a table that already had rows but no KoefEU.
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 14
            red2.Item("Sifra") = "KoefEU"
            red2.Item("Naziv") = "Koeficijent doprinosa u EU"
            red2.Item("Iznos") = 20
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
        End If
        ' Kept as Object, so the comparison with -1 below is late-bound.
        Dim PozKoefEU As Object
        'za konstantu KoefEU

        PozKoefEU = _findRowJedanPoJedan0("KoefEU", "Sifra", PlaKonstanteCM, PlaKonstanteDV)
        ' The search result is taken as -1 when no row of PlaKonstanteDV has Sifra "KoefEU".
        If PozKoefEU = -1 Then
            ' G_KoefEU is set to the default 20 only in this missing case; when the row exists,
            ' its Iznos is not read here.
            G_KoefEU = 20
            ' The added row repeats the seeded KoefEU values (Red_br 14, Iznos 20), so both paths
            ' leave the same constant in the table.
            red2 = tDs.Tables("PlaKonstante").NewRow()
            red2.Item("Red_br") = 14
            red2.Item("Sifra") = "KoefEU"
            red2.Item("Naziv") = "Koeficijent doprinosa u EU"
            red2.Item("Iznos") = 20
            tDs.Tables("PlaKonstante").Rows.Add(red2)
            red2.EndEdit()
        End If

        ' HasChanges is true only when some row was added above or tDs already held pending
        ' changes, so an already complete database causes no write.
        If tDs.HasChanges Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If PREKO_WEB_SERVISA = True Then
                ovaKorisIme = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = ovaKorisIme
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Each table is saved by name together with the SELECT it was loaded with, and
                ' with the same database name and connection string.
                ws.UpdateDst(MtrString(1), IMELISTMDB, "PorDopr", tDs, KonStrListe)
                ' In web mode the PorDopr changes are accepted right after their save, before
                ' PlaKonstante is sent.
                tDs.Tables("PorDopr").AcceptChanges()
                ws.UpdateDst(MtrString(2), IMELISTMDB, "PlaKonstante", tDs, KonStrListe)
            Else
                ' The local branch saves both tables and leaves accepting to the common step
                ' below.
                DAcc.UpdateDstLok(MtrString(1), IMELISTMDB, "PorDopr", tDs, KonStrListe)
                DAcc.UpdateDstLok(MtrString(2), IMELISTMDB, "PlaKonstante", tDs, KonStrListe)
            End If

            ' AcceptChanges marks every row Unchanged, so a later save of tDs does not insert the
            ' defaults again.
            tDs.AcceptChanges()

        End If

    End Sub

#End Region

End Module
