' Copies the company and preset settings held in ZDekl, plus Dekl.TekSkladiste, into the single
' settings row of the dataset's "Postava" table. If the table is empty, a new row is built and
' added; otherwise the row at the form's current binding position is overwritten. When the table
' then holds exactly two rows, the row not just written is deleted and the dataset's changes are
' accepted.
Option Strict Off
Option Explicit On 
Imports C1.Win.C1TrueDBGrid
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Drawing.Printing
Imports DataAccessLayer
Imports BHButtons
Imports System.Windows.Forms

Partial Module Funkcije


   ''' <summary>
   ''' Both arguments are late bound: tform must expose BindingContext, and tds must expose
   ''' Tables("Postava").
   ''' </summary>
   Sub spremiPostavuUBazu(ByVal tform As Object, ByVal tds As Object)

      Dim novi
      Dim PostavaDV As DataView = New DataView
      PostavaDV.Table = tds.Tables("Postava")
      Dim PostavaCM As CurrencyManager = CType(tform.BindingContext(tds.Tables("Postava")), CurrencyManager)

      Dim dr As System.Data.DataRow
      Dim drv As System.Data.DataRowView
      ' With rows present, the row edited is whichever one the form's CurrencyManager points at,
      ' not necessarily the first.
      If PostavaDV.Count = 0 Then
         novi = True
         dr = tds.Tables("Postava").NewRow
      Else
         novi = False
         drv = CType(PostavaCM.Current, System.Data.DataRowView)
         dr = drv.Row
      End If
      dr.Item("ImeFirme") = ZDekl.ime_firme
      dr.Item("Adresa") = ZDekl.adr_firme
      dr.Item("Grad") = ZDekl.grad
      dr.Item("Ziroracun") = ZDekl.rac_firme
      dr.Item("GradZirRac") = ZDekl.adr_firme
      dr.Item("MaticniBr") = ZDekl.matbr_firme
      dr.Item("Nazivdjel") = ZDekl.nazivdj_firme
      dr.Item("SifraDjel") = ZDekl.sifradj_firme
      dr.Item("NadlPorUp") = ZDekl.nadlpup_firme
      dr.Item("Post_broj") = ZDekl.postbr_firme
      dr.Item("Opcina") = ZDekl.opcina_firme
      dr.Item("Zupanija") = ZDekl.zupanija_firme
      dr.Item("Telefon") = ZDekl.tel_firme
      dr.Item("Fax") = ZDekl.fax_firme
      dr.Item("Drzava") = ZDekl.drzava_firme
      dr.Item("Mobilni") = ZDekl.mobilni_firme
      dr.Item("OIB") = ZDekl.OIB_firme
      dr.Item("PorBr") = ZDekl.porbr_firme
      dr.Item("Jedinica") = ZDekl.JedStr
      dr.Item("Odjel") = ZDekl.OdjStr
      dr.Item("Email") = ZDekl.email_firme
      dr.Item("Drzava") = ZDekl.drzava_firme
      dr.Item("Banka") = ZDekl.banka_firme
      dr.Item("RBMIO") = ZDekl.regbr_firme
      dr.Item("Www") = ZDekl.www_firme
      dr.Item("Godina") = ZDekl.GODINA.ToString
      ' Jedinica and Odjel are each assigned twice; the lines setting them from JEDINICA and ODJEL
      ' run last and win over the JedStr and OdjStr values set above.
      dr.Item("Jedinica") = ZDekl.JEDINICA.ToString
      dr.Item("JedStr") = ZDekl.JedStr
      dr.Item("Odjel") = ZDekl.ODJEL.ToString
      dr.Item("OdjStr") = ZDekl.OdjStr

      dr.Item("Paritet") = ZDekl.preslParitet
      dr.Item("NacinPlac") = ZDekl.preslNacinPlac
      dr.Item("OsigurPlac") = ZDekl.preslOsigurPlac
      dr.Item("NarPotp") = ZDekl.preslNarPotp
      dr.item("MestoIzdavanja") = ZDekl.preslMestoIzdavanja
      dr.Item("RobuIzdao") = ZDekl.preslRobuIzdao
      dr.Item("RacunIzdao") = ZDekl.preslRacunIzdao
      dr.Item("OdgovornoLice") = ZDekl.preslOdgovornoLice
      dr.Item("RobuPrimio") = ZDekl.preslRobuPrimio
      dr.Item("RacunPrimio") = ZDekl.preslRacunPrimio
      dr.Item("PozivNaBroj") = ZDekl.preslPozivNaBroj

      dr.Item("TekSkladiste") = Dekl.TekSkladiste
      dr.Item("JMBGVlasnika") = ZDekl.JMBGVlasnika
      dr.Item("Vlasnik") = ZDekl.Vlasnik
      dr.Item("NazivPorZast") = ZDekl.NazivPorZast
      dr.Item("MjestPorZast") = ZDekl.MjestPorZast
      dr.Item("AdresaPorZast") = ZDekl.AdresaPorZast
      dr.Item("OIBPorZast") = ZDekl.OIBPorZast
      ' A new row is attached to the table only after all its fields are filled.
      If novi = True Then tds.Tables("Postava").Rows.Add(dr)
      dr.EndEdit()
      ' With rows A at position 0 and B at 1, if B was just written the position moves to 0 and A
      ' is deleted; otherwise B is deleted.
      If PostavaDV.Count = 2 Then
         If CType(PostavaCM.List(1), System.Data.DataRowView).Row Is dr Then
            PostavaCM.Position = 0
         Else
            PostavaCM.Position = 1
         End If
         drv = CType(PostavaCM.Current, System.Data.DataRowView)
         drv.Delete()
         ' AcceptChanges runs on the whole dataset, so the deletion and the edits above are
         ' committed and the rows marked unchanged.
         tds.AcceptChanges()
         Exit Sub
      End If
   End Sub
End Module
