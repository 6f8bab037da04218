Imports System
Imports System.Xml
Imports System.Net
Imports System.Security.Principal
Imports System.String


Partial Public Class frmTFirma
  Inherits System.Windows.Forms.Form

  Dim TPoz As Object

  ''' <summary>
  ''' The connection string for the Firme database, used when SpremiDataSet saves dsFirme.
  ''' </summary>
  Dim TConnStr2 As Object
  ''' <summary>
  ''' The lists-database connection string built in dodajBazuListe. Every dsListe update in this
  ''' file passes it.
  ''' </summary>
  Dim TConnStr3 As Object

  ''' <summary>
  ''' The warehouse type code chosen in SrediSkladista from TMODUL: 5 gives 1, 4 or 11 gives 2, 6
  ''' gives 3 and 9 gives 4.
  ''' </summary>
  Dim TTipSkl As Object


#Region "Spremi postavu"
  ''' <summary>
  ''' Writes the company globals into the matching Stavka elements of the layout XML at PostavaPath
  ''' and saves it. A type with no Stavka element is skipped silently; NadopuniPostavu adds the
  ''' tax-representative and Ispostava/SifraOpcine entries beforehand. SelectSingleNode updates only
  ''' the first element of each type. Errors are shown, not rethrown.
  ''' </summary>
  Private Sub SpremiPostavu()
    Try
      Dim ElemNew As XmlElement
      Dim xmld As XmlDocument
      Dim ElemRoot As XmlElement
      Dim SelectedNode As XmlNode

      xmld = New XmlDocument()
      xmld.Load(PostavaPath)
      SelectedNode = xmld.SelectSingleNode("//Postava")
      If SelectedNode IsNot Nothing Then
        If TypeOf SelectedNode Is XmlElement Then
          ElemRoot = CType(SelectedNode, XmlElement)
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='ime_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ' InnerText replaces everything inside the element with this text, and XmlDocument
          ' escapes special characters when it saves.
          ElemNew.InnerText = ime_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='RbFirme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ' RbFirme is converted to text implicitly, so 3 is stored as "3".
          ElemNew.InnerText = RbFirme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='adr_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = adr_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='tel_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = tel_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='fax_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = fax_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='grad']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = grad
        End If

        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='sifradj_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = sifradj_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='nazivdj_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = nazivdj_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='nadlpup_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = nadlpup_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='postbr_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = postbr_firme
        End If

        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='mobilni_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = mobilni_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='OIB_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = OIB_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='matbr_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = matbr_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='porbr_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = porbr_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='opcina_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = opcina_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='zupanija_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = zupanija_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='email_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = email_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='drzava_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = drzava_firme
        End If

        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='rac_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = rac_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='iban_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = iban_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='swift_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = swift_firme
        End If

        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='banka_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = banka_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='www_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = www_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='regbr_firme']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = regbr_firme
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='NazivPorZast']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = NazivPorZast
        End If

        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='MjestPorZast']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = MjestPorZast
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='AdresaPorZast']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = AdresaPorZast
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='OIBPorZast']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = OIBPorZast
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='Ispostava']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ElemNew.InnerText = Ispostava
        End If
        SelectedNode = xmld.SelectSingleNode("//Stavka[@type='SifraOpcine']")
        If Not SelectedNode Is Nothing Then
          ElemNew = CType(SelectedNode, XmlElement)
          ' The SifraOpcine element takes its value from tSifraOpcine.
          ElemNew.InnerText = tSifraOpcine
        End If
        ' The file is saved once, after all updates and only when Postava exists. An exception
        ' partway through leaves the file on disk unchanged.
        xmld.Save(PostavaPath)
      Else
        MsgBox("Postava nije pronađena")
      End If
    Catch e As Exception
      MessageBox.Show(e.Message)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Sends pending changes in dsFirme and dsListe either through the web service or through local
  ''' DAcc, then calls AcceptChanges so the same rows are not sent again. There is no Catch, so a
  ''' failure reaches the caller, but Finally still closes the status form.
  ''' </summary>
  Public Sub SpremiDataSet()
    Dim TmpFrmStatus = New frmStatus
    TmpFrmStatus.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))
    Try
    Dim ImeBaze
    ImeBaze = PrefiksBaza + "KnjigZ"
    ' The suffix becomes "EXT_KnjigZ" only when TImeKrsnk is "Extol". With PrefiksBaza "Pr_" the
    ' name is "Pr_KnjigZ" otherwise and "Pr_EXT_KnjigZ" for "Extol".
    If TImeKrsnk <> "Extol" Then
      ImeBaze = PrefiksBaza + "KnjigZ"
    Else : ImeBaze = PrefiksBaza + "EXT_KnjigZ"
    End If

    ' Commits an edit still open in the bound controls to the row, so that HasChanges below can
    ' see it.
    BindingContext(FirmeDV).EndCurrentEdit()
    Dim KonStr = TConnStr2
    If dsFirme.HasChanges Then
      Cursor.Current = Cursors.WaitCursor
      If PREKO_WEB_SERVISA = True Then 'konekcija preko web servisa
        Dim nc As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        ws.PreAuthenticate = True
        ws.Credentials = nc
        ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

        ' KonStr holds TConnStr2, so both paths use the same Firme connection string.
        ws.UpdateDst(StrSQLP(1), ImeBaze, "Firme", dsFirme, KonStr)
      Else
        DAcc.UpdateDstLok(StrSQLP(1), ImeBaze, "Firme", dsFirme, TConnStr2)
      End If
      ' This is reached only if the update did not throw. After a failure the rows stay pending
      ' and the next call sends them again.
      dsFirme.AcceptChanges()
    End If
    BindingContext(dsListe.Tables("Postava")).EndCurrentEdit()
    BindingContext(dsListe.Tables("Skladista")).EndCurrentEdit()
    If dsListe.HasChanges Then
      Cursor.Current = Cursors.WaitCursor
      If PREKO_WEB_SERVISA = True Then 'konekcija preko web servisa
        Dim nc As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        ws.PreAuthenticate = True
        ws.Credentials = nc
        ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
        ' The StrSQLListe indexes used here are 3 for ListTbr, 4 for Roba and 1 for Postava.
        ' Skladista (index 2) is sent only in SrediSkladista.
        ws.UpdateDst(StrSQLListe(3), IMELISTMDB, "ListTbr", dsListe, TConnStr3)
        ' The web path accepts each table right after its update. If the Roba update fails,
        ' ListTbr is already marked saved while Roba and Postava stay pending.
        dsListe.Tables("ListTbr").AcceptChanges()
        ws.UpdateDst(StrSQLListe(4), IMELISTMDB, "Roba", dsListe, TConnStr3)
        dsListe.Tables("Roba").AcceptChanges()
        ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Postava", dsListe, TConnStr3)

      Else
        DAcc.UpdateDstLok(StrSQLListe(3), IMELISTMDB, "ListTbr", dsListe, TConnStr3)
        DAcc.UpdateDstLok(StrSQLListe(4), IMELISTMDB, "Roba", dsListe, TConnStr3)
        DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Postava", dsListe, TConnStr3)

      End If
      ' Accepts every table in dsListe, Skladista included, after the three updates. In the local
      ' path nothing is accepted if any update throws.
      dsListe.AcceptChanges()
    End If
    Finally
      ' Runs on success and on failure alike. The exception itself still propagates.
      TmpFrmStatus.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Down moves focus forward as Tab does and Up moves it back as Shift+Tab does. Handled stops the
  ''' text box from also acting on the arrow.
  ''' </summary>
  Private Sub txtMobilni_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtMobilni.KeyDown

    If e.KeyCode = Keys.Down Then
      e.Handled = True
      SendKeys.Send("{Tab}")
    End If

    If e.KeyCode = Keys.Up Then
      e.Handled = True
      SendKeys.Send("+{Tab}")
    End If


  End Sub

  Private Sub txtMobilni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMobilni.TextChanged

  End Sub

  Private Sub txtOIB_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtOIB.KeyDown

    If e.KeyCode = Keys.Down Then
      e.Handled = True
      SendKeys.Send("{Tab}")
    End If

    If e.KeyCode = Keys.Up Then
      e.Handled = True
      SendKeys.Send("+{Tab}")
    End If

  End Sub

  Private Sub txtOIB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOIB.TextChanged

  End Sub

  Private Sub txtPDVBr_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPDVBr.KeyDown

    If e.KeyCode = Keys.Down Then
      e.Handled = True
      SendKeys.Send("{Tab}")
    End If

    If e.KeyCode = Keys.Up Then
      e.Handled = True
      SendKeys.Send("+{Tab}")
    End If

  End Sub

  Private Sub txtPDVBr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPDVBr.TextChanged

  End Sub

  ''' <summary>
  ''' Chooses the current warehouse for this module's type, keeping the named one when its type
  ''' matches, reusing another of the same type, or adding a new one. It then sets TekSkladiste,
  ''' SklBroj and lblSkladiste and sends the Skladista table to the database.
  ''' </summary>
  Private Sub SrediSkladista()
    Dim DRow As DataRow
    Dim DRV As DataRowView
    Dim DRowlast As DataRowView
    Dim Pozicija
    Dim ImeTipa
    Dim ReDBR
    ' If TMODUL is not 4, 5, 6, 9 or 11, TTipSkl keeps whatever value it had before and ImeTipa
    ' stays unset.
    If TMODUL = 5 Then ' veleprodaja
      TTipSkl = 1
      ImeTipa = "Veleprodaja"
    End If
    If TMODUL = 4 Or TMODUL = 11 Then
      TTipSkl = 2
      ImeTipa = "Materijalno"
    End If
    If TMODUL = 6 Then ' maloprodaja
      TTipSkl = 3
      ImeTipa = "Maloprodaja"
    End If
    If TMODUL = 9 Then ' ugostiteljstvo
      TTipSkl = 4
      ImeTipa = "Ugostiteljstvo"
    End If
    ' The filter is cleared so that Count and the last row cover every warehouse.
    SkladistaDV.RowFilter = ""
    If SkladistaDV.Count > 0 Then
      ' The view is sorted by Red_br, so the last row holds the highest number. For example,
      ' existing values 1, 2 and 5 give a new Red_br of 6.
      DRowlast = SkladistaDV.Item(SkladistaDV.Count - 1)
      ReDBR = DRowlast.Item("Red_br")
      ReDBR = ReDBR + 1
    Else
      ReDBR = 1
    End If
    ' ReDBR dodijeli zadnjem reu u tablici Skladiste
    'provjera prvo da nije veæ pronaen
    If SkladistaDV.Count > 0 Then
      ' ovisno o tipu firme
      Pozicija = _findRowJedanPoJedan0(TekSkladiste, "ImeSkl", SkladistaCM, SkladistaDV)
      If Pozicija > -1 Then
        ' ako ima ime skladita
        SkladistaCM.Position = Pozicija
        DRV = SkladistaCM.Current
        DRow = DRV.Row
        ' The named warehouse is kept only if its Tip equals this module's type; otherwise another
        ' warehouse of that type is looked for.
        If DRow.Item("Tip") = TTipSkl Then
          TekSkladiste = DRow.Item("ImeSkl")
          lblSkladiste.Text = DRow.Item("ImeSkl")
          SklBroj = DRow.Item("Red_br")
        Else ' drugog tipa

          ' The type is searched as text, so TTipSkl 2 searches the Tip column for "2".
          Pozicija = _findRowJedanPoJedan0(TTipSkl.ToString, "Tip", SkladistaCM, SkladistaDV)
          If Pozicija > -1 Then
            SkladistaCM.Position = Pozicija
            DRV = SkladistaCM.Current
            DRow = DRV.Row
            TekSkladiste = DRow.Item("ImeSkl")
            lblSkladiste.Text = DRow.Item("ImeSkl")
            SklBroj = DRow.Item("Red_br")
          Else ' ak je druag onda se doda novo slad
            ' No warehouse of this type exists, so one named "Skladište" plus the next number is
            ' added, e.g. "Skladište6".
            DRow = dsListe.Tables("Skladista").NewRow
            DRow("Red_br") = ReDBR
            DRow("Tip") = TTipSkl
            DRow("ImeTipa") = ImeTipa
            DRow("ImeSkl") = "Skladište" + ReDBR.ToString
            dsListe.Tables("Skladista").Rows.Add(DRow)
            DRow.EndEdit()
            TekSkladiste = "Skladište" + ReDBR.ToString
            lblSkladiste.Text = "Skladište" + ReDBR.ToString
            SklBroj = ReDBR
          End If

        End If
      Else ' ak nema skladita
        Pozicija = _findRowJedanPoJedan0(TTipSkl.ToString, "Tip", SkladistaCM, SkladistaDV)
        If Pozicija > -1 Then
          DRV = SkladistaCM.Current
          DRow = DRV.Row
          ' A found row with a null ImeSkl gets a generated name, but no new row is added. SklBroj
          ' still comes from that row on the line after.
          If Not IsDBNull(DRow.Item("ImeSkl")) Then
            lblSkladiste.Text = DRow.Item("ImeSkl")
            TekSkladiste = DRow.Item("ImeSkl")
            SklBroj = DRow.Item("Red_br")
          Else
            TekSkladiste = "Skladište" + ReDBR.ToString
            lblSkladiste.Text = "Skladište" + ReDBR.ToString
          End If
          SklBroj = DRow.Item("Red_br")
        Else
          DRow = dsListe.Tables("Skladista").NewRow
          DRow("Red_br") = ReDBR
          DRow("Tip") = TTipSkl
          DRow("ImeTipa") = ImeTipa
          DRow("ImeSkl") = "Skladište" + ReDBR.ToString
          dsListe.Tables("Skladista").Rows.Add(DRow)
          DRow.EndEdit()
          TekSkladiste = "Skladište" + ReDBR.ToString
          lblSkladiste.Text = "Skladište" + ReDBR.ToString
          SklBroj = ReDBR
        End If
      End If
    Else
      ' With an empty table, ReDBR is 1, so the first warehouse is "Skladište1" with Red_br 1.
      DRow = dsListe.Tables("Skladista").NewRow
      DRow("Red_br") = ReDBR
      DRow("Tip") = TTipSkl
      DRow("ImeTipa") = ImeTipa
      DRow("ImeSkl") = "Skladište" + ReDBR.ToString
      dsListe.Tables("Skladista").Rows.Add(DRow)
      DRow.EndEdit()
      TekSkladiste = "Skladište" + ReDBR.ToString
      lblSkladiste.Text = "Skladište" + ReDBR.ToString
      SklBroj = ReDBR
    End If
    BindingContext(dsListe.Tables("Skladista")).EndCurrentEdit()
    ' Only the Skladista table is sent, using StrSQLListe(2). No AcceptChanges follows here, so
    ' its rows stay marked changed until dsListe.AcceptChanges runs in SpremiDataSet.
    If dsListe.HasChanges Then
      Cursor.Current = Cursors.WaitCursor
      If PREKO_WEB_SERVISA = True Then 'konekcija preko web servisa
        Dim nc As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        ws.PreAuthenticate = True
        ws.Credentials = nc
        ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
        ws.UpdateDst(StrSQLListe(2), IMELISTMDB, "Skladista", dsListe, TConnStr3)
      Else
        DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Skladista", dsListe, TConnStr3)
      End If
    End If
  End Sub


End Class
