''' <summary>
''' Copies the partners of an old Nordaza program's database whose Ime_partnera is not yet in
''' ListPart, numbering them after the last Idb and after the last Broj of their Tip.
''' </summary>
Public Class frmUcitListPartnAd
    Inherits frmUcitListArtAd

    Public Sub New()
        MyBase.New()
        Tablica = "ListPart"
        Kljuc = "Ime_partnera"
        Me.Text = "Učitavanje liste kupaca i dobavljača iz starog Nordaza programa"
    End Sub

    Protected Overrides Sub PostaviNoviRed(ByVal Nova As DataTable, ByVal Novi As DataRow)
        Dim Tip As Integer = Val("" & Novi("Tip"))
        If Tip < 1 Or Tip > 3 Then Tip = 1
        Dim MaxIdb As Object = Nova.Compute("Max(Idb)", "")
        Dim MaxBroj As Object = Nova.Compute("Max(Broj)", "Tip = " & Tip)
        Novi("Tip") = Tip
        Novi("Idb") = If(IsDBNull(MaxIdb), 0, MaxIdb) + 1
        Novi("Broj") = If(IsDBNull(MaxBroj), 0, MaxBroj) + 1
        Novi("StrBroj") = Novi("Broj").ToString
    End Sub
End Class
