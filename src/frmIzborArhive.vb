' This form offers two ways to archive and restore. The older buttons bring a running Arhiviranje
' window to the front, or else start Arhiviranje.exe from the parent of the application base
' folder, passing a mode (1 or 2), a program tag, the firm number, the year and the firm name. The
' newer buttons open in-process dialogs, and only when Load has found the Arhiviranje folder. Load
' also creates the Arhiva database if it is missing, creates ArhIni.XML with defaults if it is
' absent, and then reads IDLArh from it into ZDekl.IDARH.
Imports System.Xml

Public Class frmIzborArhive
    ''' <summary>
    ''' Declared without a type, so it holds an Object. It is set only in Load, from whether the
    ''' Arhiviranje folder exists, and both newer button handlers check it before opening their
    ''' dialogs.
    ''' </summary>
    Dim ARHIVIRANJEPOSTOJI = False
    ''' <summary>
    ''' Load sets this to the same path as PostavaPath, so DodajPostavu saves to the file it loaded
    ''' and UcitajPostavu reads that same file.
    ''' </summary>
    Dim mstrModifyFile As String

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnSpremi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpremi.Click
        ' Close is called first, but the rest of the handler still runs after Close returns, so
        ' the launch below still happens.
        Me.Close()
        Dim strArhiviranje As String
        Dim strParentDir As String
        Dim strAppPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        strParentDir = System.IO.Directory.GetParent(strAppPath).FullName
        ' ApplicationBase ends with a separator, so the first GetParent gives the base folder
        ' itself and this second call gives its parent. For example, C:\Prog\Maloprodaja\ becomes
        ' C:\Prog, and the exe is then looked for at C:\Prog\Arhiviranje\Arhiviranje.exe.
        strParentDir = System.IO.Directory.GetParent(strParentDir).FullName 'dodat mi krug, pa uklanjam jedan direktorij vise
        strArhiviranje = strParentDir & "\" & "Arhiviranje\Arhiviranje.exe"
        ' When no window titled Arhiviranje exists, AppActivate raises error 5 and control jumps
        ' to Greska. On success, execution falls through into Greska with Err.Number 0, so nothing
        ' is launched.
        On Error GoTo Greska
        AppActivate("Arhiviranje")
Greska:
        If Err.Number = 5 Then
            If System.IO.File.Exists(strArhiviranje) Then
                ' The exe path is wrapped in Chr(34) quotes so spaces in it survive. The arguments
                ' are mode 1, the tag Maloprodaja, RbFirme, GODINA and ime_firme, separated by
                ' single spaces. For a firm number of 3 the arguments start "1 Maloprodaja 3".
                ' Style 1 opens a normal window with focus.
                ArhID = Shell(Chr(34) & strArhiviranje & Chr(34) & " 1 Maloprodaja " & RbFirme.ToString & " " & GODINA.ToString & " " & ime_firme, 1) 'aktiviranje baze preko modula
            Else
                MsgBox(prc("Ne postoji modul za arhiviranje."))
            End If
            ' Resume Next clears Err and continues at the statement after AppActivate, which is
            ' this same check. It now sees Err.Number 0, so the launch is not repeated.
            Resume Next
        End If
    End Sub


    Private Sub btnUzmiArhivu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUzmiArhivu.Click
        Me.Close()
        Dim strArhiviranje As String
        Dim strParentDir As String
        Dim strAppPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        strParentDir = System.IO.Directory.GetParent(strAppPath).FullName
        strParentDir = System.IO.Directory.GetParent(strParentDir).FullName 'dodat mi krug, pa uklanjam jedan direktorij vise
        strArhiviranje = strParentDir & "\" & "Arhiviranje\Arhiviranje.exe"
        On Error GoTo Greska
        AppActivate("Arhiviranje")
Greska:
        If Err.Number = 5 Then
            If System.IO.File.Exists(strArhiviranje) Then
                ' Identical to the save handler except for mode 2. RbFirme is concatenated without
                ' ToString, which gives the same text.
                ArhID = Shell(Chr(34) & strArhiviranje & Chr(34) & " 2 Maloprodaja " & RbFirme & " " & GODINA.ToString & " " & ime_firme, 1) 'aktiviranje baze preko modula
            Else
                MsgBox(prc("Ne postoji modul za arhiviranje."))
            End If
            Resume Next
        End If
    End Sub

    Private Sub frmIzborArhive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strParentDir, strArhiviranje, strAppPath As String
        ' The Arhiva database is ensured before any settings work, so both paths below can assume
        ' it exists.
        If BazaPostoji("Arhiva") = False Then
            FormirajBazuArhiva()
        End If
        strAppPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        strParentDir = System.IO.Directory.GetParent(strAppPath).FullName
        strParentDir = System.IO.Directory.GetParent(strParentDir).FullName 'dodat mi krug, pa uklanjam jedan direktorij vise
        ' The settings file lives inside the Arhiviranje folder, and that folder is what makes the
        ' newer buttons usable.
        strArhiviranje = IO.Path.Combine(strParentDir, "Arhiviranje")
        PostavaPath = IO.Path.Combine(strArhiviranje, "ArhIni.XML")
        mstrModifyFile = PostavaPath
        ' Only the folder is checked here, not the exe. The older buttons check the exe
        ' themselves.
        If System.IO.Directory.Exists(strArhiviranje) Then
            ARHIVIRANJEPOSTOJI = True
        Else
            ARHIVIRANJEPOSTOJI = False
        End If
        If ARHIVIRANJEPOSTOJI = True Then
            ' KreirajPostavu must run before UcitajPostavu, because the reader loads the file
            ' without checking that it exists.
            KreirajPostavu()
            UcitajPostavu()
        End If
        ' A STATDOZV of 3 disables only the two newer buttons. The older exe-launching buttons
        ' stay enabled.
        If STATDOZV = 3 Then
            btnSpremiN.Enabled = False
            btnUzmiArhivuN.Enabled = False
        End If
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnSpremiN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpremiN.Click
        If ARHIVIRANJEPOSTOJI = False Then
            MsgBox(prc("Ne postoji modul za arhiviranje."))
        Else
            ' The shared ArhiviranjeIzModula flag is set before the dialog opens.
            ArhiviranjeIzModula = True
            Dim frmArhiv As New frmNovaArhiva
            frmArhiv.ShowDialog()
            ' Forms shown with ShowDialog are not disposed when they close, so Dispose is called
            ' explicitly.
            frmArhiv.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the file exists, so an existing file is never changed or given missing
    ''' keys. Otherwise it saves a skeleton containing a declaration, a comment, an xml root and an
    ''' empty Postava element, then hands off to DodajPostavu.
    ''' </summary>
    Private Sub KreirajPostavu()
        'Provjera postojanja postave; Ukoliko postava ne postoji, kreira blanko verziju
        If System.IO.File.Exists(PostavaPath) = True Then
            Exit Sub
        End If
        Dim docPostava As XmlDocument
        Dim elmRoot As XmlElement
        Dim elmPostava As XmlElement
        Dim pi As XmlProcessingInstruction
        Dim strComment As XmlComment
        docPostava = New XmlDocument()
        'Write the Processing Instruction
        pi = docPostava.CreateProcessingInstruction("xml", "version='1.0'")
        docPostava.AppendChild(pi)
        'Write the Comment 
        strComment = docPostava.CreateComment("Arhiva postava")
        docPostava.AppendChild(strComment)
        'Write the Root Element
        elmRoot = docPostava.CreateElement("xml")
        docPostava.AppendChild(elmRoot)
        'Write the Postava Element
        elmPostava = CType(elmRoot.AppendChild(docPostava.CreateElement("Postava")), XmlElement)
        docPostava.Save(PostavaPath)
        DodajPostavu()
    End Sub
    ''' <summary>
    ''' Reloads the skeleton just saved, appends one Stavka per setting under Postava with a type
    ''' attribute naming the setting, and saves the result over the same file.
    ''' </summary>
    Private Sub DodajPostavu()
        Dim docPostava As XmlDocument
        docPostava = New XmlDocument()
        docPostava.Load(PostavaPath)
        Dim elmTag As XmlElement
        Dim elmPostava As XmlElement
        Dim selectedNode As XmlNode
        selectedNode = docPostava.SelectSingleNode("//Postava")
        If Not selectedNode Is Nothing Then
            If TypeOf selectedNode Is XmlElement Then
                elmPostava = CType(selectedNode, XmlElement)
            End If
            'Writes each name-value pair
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "Probna firma")
            elmTag.SetAttribute("type", "ime_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1")
            elmTag.SetAttribute("type", "RbFirme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "(local)")
            elmTag.SetAttribute("type", "ImeServera")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1")
            elmTag.SetAttribute("type", "Authent")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "LoginID")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "Password")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "Ulica 1")
            elmTag.SetAttribute("type", "adr_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1234567")
            elmTag.SetAttribute("type", "matbr_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "Skladište1")
            elmTag.SetAttribute("type", "TekSkladiste")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1")
            elmTag.SetAttribute("type", "SklBroj")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "0")
            elmTag.SetAttribute("type", "Kopija")
            ' The Godina default is the current year at the moment the file is created, not when
            ' it is later read.
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", Year(Now).ToString)
            elmTag.SetAttribute("type", "Godina")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "18")
            elmTag.SetAttribute("type", "StopaPDV")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1")
            elmTag.SetAttribute("type", "Jedinica")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "Jedinica1")
            elmTag.SetAttribute("type", "JedStr")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1")
            elmTag.SetAttribute("type", "Odjel")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "Odjel1")
            elmTag.SetAttribute("type", "OdjStr")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "8")
            elmTag.SetAttribute("type", "StopaPDVP")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "5")
            elmTag.SetAttribute("type", "StopaPDVPolj")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "tel_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "fax_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "grad")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "sifradj_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "nazivdj_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "nadlpup_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "opcina_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "zupanija_firme")
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "")
            elmTag.SetAttribute("type", "postbr_firme")
            ' IDLArh starts at 1, and this is the value UcitajPostavu copies into ZDekl.IDARH on
            ' first use.
            elmTag = InsertTextNode(docPostava, elmPostava, "Stavka", "1")
            elmTag.SetAttribute("type", "IDLArh")
            docPostava.Save(mstrModifyFile)
        Else
            ' This is reached only if the skeleton has no Postava element, and then no defaults
            ' are written.
            MsgBox(prc("Postava") + " " + PostavaPath + " " + prc("nije pronadjena"))
        End If
    End Sub
    ''' <summary>
    ''' Loads the settings and copies the IDLArh value into ZDekl.IDARH. The Postava check only
    ''' decides whether the lookup runs at all.
    ''' </summary>
    Private Sub UcitajPostavu()
        Dim docPostava As XmlDocument
        docPostava = New XmlDocument()
        docPostava.Load(mstrModifyFile)

        Dim elmPostava As XmlElement
        Dim elmTag As XmlElement
        Dim selectedNode As XmlNode
        selectedNode = docPostava.SelectSingleNode("//Postava")
        If Not selectedNode Is Nothing Then
            If TypeOf selectedNode Is XmlElement Then elmPostava = CType(selectedNode, XmlElement)

            ' The XPath searches the whole document, so if IDLArh appears more than once, the
            ' first occurrence wins. If it is absent, ZDekl.IDARH keeps its previous value.
            selectedNode = docPostava.SelectSingleNode("//Stavka[@type='IDLArh']")
            If Not selectedNode Is Nothing Then
                elmTag = CType(selectedNode, XmlElement)
                ZDekl.IDARH = elmTag.InnerText
            End If
        Else
            MsgBox(prc("Postava nije pronađena"))
        End If
    End Sub
    Private Sub btnUzmiArhivuN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUzmiArhivuN.Click
        If ARHIVIRANJEPOSTOJI = False Then
            MsgBox(prc("Ne postoji modul za arhiviranje."))
        Else
            ArhiviranjeIzModula = True
            ' TipArhive is set to 2 here alongside the flag. The new-archive handler does not set
            ' TipArhive.
            TipArhive = 2
            Dim frmArhiv As New frmArhive
            frmArhiv.ShowDialog()
            frmArhiv.Dispose()
        End If
    End Sub
End Class
