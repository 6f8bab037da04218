Imports System.Xml
Imports Microsoft.Win32

Partial Module Funkcije

    ''' <summary>Asks, when a window whose changes failed to save is closed, whether to close it anyway; True keeps it open.</summary>
    Public Function OdustaniOdZatvaranja() As Boolean
        Return MessageBox.Show("Promjene nisu spremljene. Želite li ipak zatvoriti?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No
    End Function

    ''' <summary>Empties the article's values that a lookup of its code hands on (unit, article, spec, price, VAT, measure 1, kind, stock).</summary>
    Public Sub IsprazniPreslArtikl()
        preslJed_mj = ""
        preslArtikl = ""
        preslSpec = ""
        preslPC = 0
        preslStopaPDV = 0
        preslMjera = 1
        preslRobUsl = 0
        PreslStanje = 0
    End Sub

    ''' <summary>
    ''' The retail database holds the same documents as the materials one (TrgKnj, DokStavke,
    ''' InvListe, work orders...), which the forms read from IMEMDB, so it gets the same tables.
    ''' </summary>
    Public Sub FormirajBazuMalopr(ByVal Rbf As Integer, ByVal TGOD As Integer)
        FormirajBazuMat(Rbf, TGOD, ZDekl.PrefiksBaza + "MaloprZ" + Rbf.ToString + "_" + TGOD.ToString)
    End Sub

    ''' <summary>
    ''' The payroll database has no year in its name, like the fee (Hon) database that was made
    ''' from it, and gets the same tables (Postava, Dummy, Dozvole, DozvTemp, Radnici, Obracuni...).
    ''' </summary>
    Public Sub FormirajBazuPla(ByVal Rbf As Integer, ByVal TGOD As Integer)
        FormirajBazuHon(Rbf, TGOD, ZDekl.PrefiksBaza + "PlaZ" + Rbf.ToString)
    End Sub

    ''' <summary>
    ''' Volume serial of drive C: as Windows reports it (hex text), or "" where there is none
    ''' (no WMI, e.g. Linux). The callers decide what an empty serial means.
    ''' </summary>
    Public Function SerijskiBrojHardDiska() As String
        Try
            Return SerijskiBrojWmi()
        Catch
            Return ""
        End Try
    End Function

    Private Function SerijskiBrojWmi() As String
        Using disk As New System.Management.ManagementObject("win32_logicaldisk.deviceid=""c:""")
            disk.Get()
            Return CStr(disk("VolumeSerialNumber"))
        End Using
    End Function

    ''' <summary>Digits stay, letters A-Z become 10-35: "1A2B3" gives "1102113".</summary>
    Public Function PretvoriSerijskiBrojUBroj(ByVal SerBroj As Object) As String
        Dim Broj As String = ""
        For Each c As Char In UCase(CStr(SerBroj))
            If Char.IsDigit(c) Then
                Broj &= c
            ElseIf c >= "A"c AndAlso c <= "Z"c Then
                Broj &= (AscW(c) - 55).ToString
            End If
        Next
        Return Broj
    End Function

    ''' <summary>
    ''' Switches Windows UAC off (EnableLUA = 0). Only an administrator may do it; for anyone else,
    ''' and off Windows, nothing changes.
    ''' </summary>
    Public Sub SkiniEnableLUA()
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Exit Sub
        Try
            Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLUA", 0, RegistryValueKind.DWord)
        Catch ex As UnauthorizedAccessException
        Catch ex As Security.SecurityException
        End Try
    End Sub

    ''' <summary>
    ''' Reads the regional date and number formats (HKCU\Control Panel\International, which
    ''' PromijeniFormate sets) into the running program's culture; missing values are left as
    ''' they are.
    ''' </summary>
    Public Sub ProcitajInterxp()
        Const Kljuc As String = "HKEY_CURRENT_USER\Control Panel\International"
        Dim ci As Globalization.CultureInfo = CType(Threading.Thread.CurrentThread.CurrentCulture.Clone(), Globalization.CultureInfo)
        Dim v As Object
        v = Registry.GetValue(Kljuc, "sShortDate", Nothing)
        If v IsNot Nothing Then ci.DateTimeFormat.ShortDatePattern = v
        v = Registry.GetValue(Kljuc, "sDate", Nothing)
        If v IsNot Nothing Then ci.DateTimeFormat.DateSeparator = v
        v = Registry.GetValue(Kljuc, "sDecimal", Nothing)
        If v IsNot Nothing Then ci.NumberFormat.NumberDecimalSeparator = v
        v = Registry.GetValue(Kljuc, "sThousand", Nothing)
        If v IsNot Nothing Then ci.NumberFormat.NumberGroupSeparator = v
        Threading.Thread.CurrentThread.CurrentCulture = ci
    End Sub

    ''' <summary>As PromijeniStavku, for the SQL settings file (root PostavaSQL).</summary>
    Public Sub PromijeniStavkuSQL(ByVal TPth, ByVal Naziv, ByVal Vrijednost)
        On Error Resume Next
        Dim xDoc As New XmlDocument
        xDoc.Load(TPth)
        If xDoc.SelectSingleNode("//PostavaSQL") Is Nothing Then Exit Sub
        Dim Stavka As XmlNode = xDoc.SelectSingleNode("//Stavka[@type='" + Naziv + "']")
        If Stavka IsNot Nothing Then Stavka.InnerText = Vrijednost
        xDoc.Save(TPth)
    End Sub

    ''' <summary>Text in a fixed-width column: cut to Duzina and padded; Poravnanje 1 left, 2 right.</summary>
    Public Function Strng(ByVal Tekst As Object, ByVal Duzina As Integer, ByVal Poravnanje As Integer) As String
        Dim s As String = Strings.Left(CStr(Tekst), Duzina)
        If Poravnanje = 2 Then Return s.PadLeft(Duzina)
        Return s.PadRight(Duzina)
    End Function

End Module

''' <summary>Report sort direction, as RPTSortDirection holds it (frmReport: 1 ascending).</summary>
Public Enum enRPTSortOrder
    wwrptSortOrderAscending = 1
    wwrptSortOrderDescending = 2
End Enum
