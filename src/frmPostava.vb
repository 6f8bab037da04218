''' <summary>
''' On load, the form passes each current setting to PromijeniStavku, together with
''' ZDekl.PostavaPath and a key name, one call per key. The values come from the shared ZDekl and
''' Dekl members. The form itself keeps no state.
''' </summary>
Public Class frmPostava

    
    Private Sub frmPostava_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The four connection keys (LoginID, Password, Authent, ImeServera) are passed only when
        ' ZDekl.WSERVER is 0; for any other value they are skipped, while every key from here on
        ' is still passed.
        If ZDekl.WSERVER = 0 Then Call PromijeniStavku(ZDekl.PostavaPath, "LoginID", ZDekl.LoginID)
        If ZDekl.WSERVER = 0 Then Call PromijeniStavku(ZDekl.PostavaPath, "Password", ZDekl.Password)
        If ZDekl.WSERVER = 0 Then Call PromijeniStavku(ZDekl.PostavaPath, "Authent", ZDekl.Authent)
        If ZDekl.WSERVER = 0 Then Call PromijeniStavku(ZDekl.PostavaPath, "ImeServera", ZDekl.ImeServera)

        Call PromijeniStavku(ZDekl.PostavaPath, "Godina", ZDekl.GODINA)
        Call PromijeniStavku(ZDekl.PostavaPath, "StopaPDV", ZDekl.StopaPDV)
        Call PromijeniStavku(ZDekl.PostavaPath, "Jedinica", ZDekl.JEDINICA)
        Call PromijeniStavku(ZDekl.PostavaPath, "JedStr", ZDekl.JedStr)
        Call PromijeniStavku(ZDekl.PostavaPath, "Odjel", ZDekl.ODJEL)
        Call PromijeniStavku(ZDekl.PostavaPath, "OdjStr", ZDekl.OdjStr)
        Call PromijeniStavku(ZDekl.PostavaPath, "RbFirme", ZDekl.RbFirme)
        Call PromijeniStavku(ZDekl.PostavaPath, "ime_firme", ZDekl.ime_firme)
        Call PromijeniStavku(ZDekl.PostavaPath, "StopaPDVP", ZDekl.StopaPDVP)
        Call PromijeniStavku(ZDekl.PostavaPath, "StopaPDVPolj", ZDekl.StopaPDVPolj)

        ' These two keys take their values from Dekl, not ZDekl.
        Call PromijeniStavku(ZDekl.PostavaPath, "TekSkladiste", Dekl.TekSkladiste)
        Call PromijeniStavku(ZDekl.PostavaPath, "SklBroj", Dekl.SklBroj)
        Call PromijeniStavku(ZDekl.PostavaPath, "Kopija", ZDekl.KOPIJA)
        ' The key name here differs from the source field: "BojaPozadine" receives
        ' ZDekl.preslBojaPozadineARGB.
        Call PromijeniStavku(ZDekl.PostavaPath, "BojaPozadine", ZDekl.preslBojaPozadineARGB)
        Call PromijeniStavku(ZDekl.PostavaPath, "LokacijaSlike", ZDekl.LokacijaSlike)
        Call PromijeniStavku(ZDekl.PostavaPath, "LokacijaPozadine", ZDekl.LokacijaPozadine)

        Call PromijeniStavku(ZDekl.PostavaPath, "BrProizPoDok", Dekl.BRPROIZPODOK)
        Call PromijeniStavku(ZDekl.PostavaPath, "Jezik", ZDekl.JEZIK)

    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
