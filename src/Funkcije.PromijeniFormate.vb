Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports System.Data.Common

Partial Module Funkcije

    '-----------------------------------------------------------------------------
    Public Sub PromijeniFormateStar0()
        ' Chr(34) is the double quote. REGEDIT4 files need both the value name and the string data
        ' quoted, as in "sDecimal"=".".
        Dim cm As String = Chr(34)
        Dim S1 As String = cm + "sShortDate" + cm + "=" + cm + "dd.MM.yyyy" + cm
        Dim S2 As String = cm + "sDate" + cm + "=" + cm + "." + cm
        Dim S3 As String = cm + "sDecimal" + cm + "=" + cm + "." + cm
        Dim S4 As String = cm + "sThousand" + cm + "=" + cm + "," + cm
        Dim strPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' OpenMode.Output replaces any earlier rdatum.reg in the application folder. File number 1
        ' must be free.
        FileOpen(1, strPath + "\" + "rdatum.reg", OpenMode.Output)
        PrintLine(1, "REGEDIT4")
        PrintLine(1)
        PrintLine(1, "[HKEY_CURRENT_USER\Control Panel\International]")
        PrintLine(1, S1)
        PrintLine(1, S2)
        PrintLine(1, S3)
        PrintLine(1, S4)
        ' The same values also go to .DEFAULT, the profile Windows uses before anyone logs on.
        PrintLine(1, "[HKEY_USERS\.DEFAULT\Control Panel\International]")
        PrintLine(1, S1)
        PrintLine(1, S2)
        PrintLine(1, S3)
        PrintLine(1, S4)
        FileClose(1)
        Dim ReturnValue As Object
        ' /S imports the file silently, without a confirmation prompt.
        ReturnValue = Shell("regedit.exe /S " + cm + strPath + "\" + "rdatum.reg" + cm, 2)
        Dim s As String = "regedit.exe /S " + cm + strPath + "\" + "rdatum.reg" + cm
        Dim pid As Object = Shell(s, vbHide)
    End Sub

    Public Sub PromijeniFormate()
        ' POSTAVLJANJE FORMATA ZA DATUM I BROJEVE U W2K-OS
        Dim sPath As String = "Software\" + "Nordaza"
        Dim sName As String = "IzvDir"

        Dim strKeyPath As String = "HKEY_CURRENT_USER\Control Panel"
        Dim strValueName As String = "International"
        Dim strKey As String = strKeyPath + "\" + strValueName

        ' SetValue creates the key if it is missing and stores String data as REG_SZ.
        Registry.SetValue(strKey, "sShortDate", "dd.MM.yyyy")
        Registry.SetValue(strKey, "sDate", ".")
        Registry.SetValue(strKey, "sDecimal", ".")
        Registry.SetValue(strKey, "sThousand", ",")

        strKeyPath = "HKEY_USERS\.DEFAULT\Control Panel"
        strValueName = "International"
        strKey = strKeyPath + "\" + strValueName

        Registry.SetValue(strKey, "sShortDate", "dd.MM.yyyy")
        Registry.SetValue(strKey, "sDate", ".")
        Registry.SetValue(strKey, "sDecimal", ".")
        Registry.SetValue(strKey, "sThousand", ",")

    End Sub


End Module
