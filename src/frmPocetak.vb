Imports System.Windows.Forms.DialogResult
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Drawing.Image
Imports System.IO

''' <summary>
''' Startup and login window for the main form glForm. On load it makes sure an XML settings file
''' exists next to the executable, adds any missing keys, copies every setting into shared globals,
''' and styles glForm from those values. The login button then finds the SQL Server, creates any
''' missing databases, and checks the employee code. It then applies per-employee permissions to
''' glForm's menus, reads and updates the usage rows in the IntData table, and closes the form. The
''' DUGME flag tells the Closing handler whether that close continues into the application or ends
''' the whole process.
''' </summary>
Public Class frmPocetak
    ''' <summary>
    ''' Full path of the settings file. Load sets it to the same MatIni.XML path as the global
    ''' PostavaPath. UcitajPostavu loads from it, and DodajPostavu and NadopuniPostavu save to it.
    ''' </summary>
    Dim mstrModifyFile As String
    ''' <summary>
    ''' Untyped copy of the application base directory, used only to build PostavaPath in Load.
    ''' </summary>
    Dim TekPath
    Public glForm As frmGlavna
    Public WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Login-in-progress flag. Load and the cancel button set it False and button1 sets it True.
    ''' frmPocetak_FormClosing ends the process whenever it is still False at close time.
    ''' </summary>
    Dim DUGME
    ''' <summary>
    ''' View and currency manager over the Zaposleni table in dsZaposleni. ProvjeriSifruZaposlenog
    ''' rebuilds both on every login attempt and uses them to look up the typed code.
    ''' </summary>
    Dim dvZaposleni As DataView
    Dim RobaDV As DataView
    ''' <summary>
    ''' Currency manager over RobaDV. ProveriListuArtikala rebuilds it each time it runs.
    ''' </summary>
    Dim ZaposleniCM As CurrencyManager
    Dim RobaCM As CurrencyManager

    ''' <summary>
    ''' Parallel one-based arrays that hold a query and its table name. Index 1 is Zaposleni and
    ''' index 2 is Roba, and element 0 is never filled. SpremiDataSet reuses StrSQLP(2) when writing
    ''' Roba back, so ProvjeriSifruZaposlenog must have run first.
    ''' </summary>
    Dim StrSQLP(2) As String
    Dim ImenaTablica(2) As String
    ''' <summary>
    ''' Web-service proxy shared by several methods. Each method sets PreAuthenticate, Credentials
    ''' and Url again just before calling it.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow
    Dim TRed_br
    ''' <summary>
    ''' Connection string for the lists database IMELISTMDB. ProvjeriSifruZaposlenog sets it and
    ''' SpremiDataSet reuses it to save Roba.
    ''' </summary>
    Dim TConnStr2
    Dim KONTR
    Dim TConnStr3
    ''' <summary>
    ''' Runs on every activation. When web-service mode is both enabled and requested and WSERVER is
    ''' 1, it switches to SQL login with fixed server values, shows a fixed label instead of a
    ''' server name, and disables the server-picker button. In any other case it changes only
    ''' PREKO_WEB_SERVISA, or nothing.
    ''' </summary>
    Private Sub frmPocetak_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If VRZ_WEBSERVIS = True Then
            If POCWS = True Then
                If WSERVER = 1 Then
                    ' Authent 2 selects the "User Id=...;Password=..." form of every connection
                    ' string built in this class. Authent 1 selects Windows integrated security.
                    Authent = 2
                    ImeServera = DeKriptiraj(":6157=5=7<<@")
                    LoginID = "sa"
                    Password = DeKriptiraj("nLnw}t_O,s<")
                    PREKO_WEB_SERVISA = True
                    txtServer.Text = "Nordaza.NET Server"
                    Button13.Enabled = False
                Else
                    PREKO_WEB_SERVISA = False
                End If
            End If
        End If

        ' Focus returns to the code box after each activation, so the user can type the code at
        ' once.
        txtSifra.Focus()

    End Sub
    ''' <summary>
    ''' Clears the global POCETAKP whenever this form loses activation. button1 clears it as well.
    ''' </summary>
    Private Sub frmPocetak_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        POCETAKP = False
    End Sub
    ''' <summary>
    ''' Loads settings and prepares both this form and glForm. Any exception is only shown in a
    ''' message box, and the form stays open.
    ''' </summary>
    Private Sub frmPocetak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strBazePath As String

            ' ApplicationBase normally ends with a directory separator, so plain concatenation
            ' yields a file inside that directory, for example "C:\App\" & "MatIni.XML".
            strBazePath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            mstrModifyFile = strBazePath & "MatIni.XML"

            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            PostavaPath = TekPath & "MatIni.XML"

            ' Until a login succeeds, closing this form must end the program, so the flag starts
            ' False.
            DUGME = False

            SQLSPOJEN = False

            ' The currency defaults are reset on every load. Nothing in this form reads them from
            ' the settings file.
            OsnValuta = "Din"
            VALUTA = "Din"
            RbVal = 1

            ' The order matters. KreirajPostavu writes a complete file only if it is missing or
            ' empty, NadopuniPostavu appends keys older files lack, and UcitajPostavu then reads
            ' every key. Reading first would make XmlDocument.Load throw on a missing file.
            KreirajPostavu()

            NadopuniPostavu()

            UcitajPostavu()

            ' In web-service mode the stored server and credentials are replaced by fixed values.
            ' Otherwise, any stored server or password equal to those fixed values is reset to
            ' "(local)" and an empty password, so a local login does not reuse them.
            If WSERVER = 1 Then

                Authent = 2
                ImeServera = DeKriptiraj(":6157=5=7<<@")
                LoginID = "sa"
                Password = DeKriptiraj("nLnw}t_O,s<")
                PREKO_WEB_SERVISA = True
                txtServer.Text = "Nordaza.NET Server"
                Button13.Enabled = False
            Else
                Dim mservername = DeKriptiraj(":6157=5=7<<@")
                Dim mpassword = DeKriptiraj("nLnw}t_O,s<")
                If ImeServera = mservername Then ImeServera = "(local)"
                If Password = mpassword Then Password = ""

            End If

            If WSERVER = 0 Then txtServer.Text = ImeServera

            glForm.lblGodina.Text = GODINA
            glForm.lblSkladiste.Text = TekSkladiste

            ' DataBase= is left empty, so this string names only the server. Methods that need a
            ' specific database build their own string with its name. Authent 1 uses integrated
            ' security, and any other value uses LoginID and Password.
            If Authent = 1 Then
                TConnStr = "Server=" & ImeServera & "; DataBase=" & ";Integrated Security=SSPI"
            Else
                TConnStr = "Server=" & ImeServera & "; DataBase=" & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If


            ' A fresh data-access object. button1 and ProvjeriSifruZaposlenog replace it again
            ' before their own queries.
            DAcc = New DataAccessLayer.DataAccess
            SrediDugmadImages(Me)

            ' Both branches give the same height. They differ only in whether the "start as demo"
            ' box is offered and in the server text shown.
            If DEMO = True Then
                Me.Height = 175
                chkStartDemo.Visible = False
                txtServer.Text = "(local)"
            Else
                Me.Height = 175
                chkStartDemo.Visible = True
            End If
            Dim strPath As String
            Dim strBin As String
            ' Help folder two levels above ApplicationBase. With "C:\App\bin\", the first
            ' GetParent returns "C:\App\bin" because of the trailing separator, the second returns
            ' "C:\App", and PomocPath becomes "C:\App\Pomoc".
            strBin = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            strPath = Directory.GetParent(strBin).FullName
            strPath = Directory.GetParent(strPath).FullName
            PomocPath = Path.Combine(strPath, "Pomoc")

            ' The PictureBox loads the logo itself through ImageLocation. The separate FromFile
            ' only reads the height and is disposed at once, which releases the file lock
            ' Image.FromFile takes. An empty setting clears ImageLocation.
            If LokacijaSlike <> "" Then
                If System.IO.File.Exists(LokacijaSlike) Then
                    glForm.PictureBox2.ImageLocation = LokacijaSlike
                    ' A path that does not exist skips this block, so the default "0" written by
                    ' DodajPostavu shows no logo as long as no file of that name exists.
                    Dim img As System.Drawing.Image = System.Drawing.Image.FromFile(LokacijaSlike)
                    Dim PreslHightSlike = img.Height
                    img.Dispose()
                    glForm.PictureBox2.SizeMode = PictureBoxSizeMode.AutoSize
                End If
            Else
                glForm.PictureBox2.ImageLocation = LokacijaSlike
            End If

            ' "0" means no background image, and UcitajPostavu maps an empty value to it. This
            ' image is not disposed because glForm keeps displaying it, so the file stays open
            ' while it is shown.
            If LokacijaPozadine <> "0" Then
                If System.IO.File.Exists(LokacijaPozadine) Then
                    Dim img As System.Drawing.Image = System.Drawing.Image.FromFile(LokacijaPozadine)
                    ' Any earlier background image on glForm is replaced without being disposed
                    ' here.
                    glForm.BackgroundImage = img
                End If
            Else
                glForm.BackgroundImage = Nothing
            End If

            ' With a background image, the logo, labels and user panel are all hidden. Without
            ' one, the demo and version labels follow DEMO, and a saved colour other than white
            ' hides the logo pictures again.
            If LokacijaPozadine <> "0" Then

                glForm.PictureBox1.Visible = False
                glForm.Label2.Visible = False
                glForm.PictureBox2.Visible = False
                glForm.pnlKorisnik.Visible = False
                glForm.lblDemo.Visible = False
                glForm.lblVerzija.Visible = False

            Else
                glForm.PictureBox1.Visible = True
                glForm.Label2.Visible = True
                glForm.PictureBox2.Visible = True
                If DEMO = True Then
                    glForm.pnlKorisnik.Visible = False
                    glForm.lblDemo.Visible = True
                    glForm.lblVerzija.Visible = False
                Else
                    glForm.pnlKorisnik.Visible = True
                    glForm.lblDemo.Visible = False
                    glForm.lblVerzija.Visible = True
                End If

                ' An ARGB value of 0 means no colour was saved: an empty BojaPozadine reads as 0,
                ' and so does the default "0". Any other integer is applied to glForm.
                If preslBojaPozadineARGB <> 0 Then
                    preslBojaPozadine = System.Drawing.Color.FromArgb(preslBojaPozadineARGB)
                    glForm.BackColor = preslBojaPozadine
                    ' ToArgb is compared because Color equality also compares names, so a colour
                    ' built from white's ARGB value would not equal Color.White.
                    If glForm.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                        glForm.PictureBox1.Visible = True
                        glForm.Label2.Visible = True
                        glForm.PictureBox2.Visible = True
                    Else
                        glForm.PictureBox1.Visible = False
                        glForm.Label2.Visible = False
                        glForm.PictureBox2.Visible = False
                    End If
                End If
            End If

            ' The dictionary must be loaded before Prevedi can translate the form's texts from
            ' language 0 into the selected JEZIK.
            UcitajRjecnik()
            Prevedi(Me, 0, JEZIK)

        Catch ex As System.Exception
            ' A failure anywhere above, for example a malformed settings file, is only reported,
            ' and the form stays open for another attempt.
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Cancel button. With DUGME False, the Closing handler ends the process.
    ''' </summary>
    Private Sub BouncingHoverButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button2.Click
        DUGME = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Creates the settings file only when it is absent or zero bytes long. An existing non-empty
    ''' file is left untouched even if keys are missing, because NadopuniPostavu handles those.
    ''' </summary>
    Private Sub KreirajPostavu()
        If System.IO.File.Exists(PostavaPath) Then
            Dim fiBAZA As FileInfo = New FileInfo(PostavaPath)
            If fiBAZA.Length > 0 Then
                Exit Sub

            End If
        End If

        ' The new document holds an XML declaration, a comment, and a root element named "xml"
        ' with an empty Postava child. DodajPostavu then fills Postava with defaults.
        Dim doc As XmlDocument
        Dim elRoot As XmlElement
        Dim elUsers As XmlElement
        Dim com As XmlComment
        Dim pi As XmlProcessingInstruction

        doc = New XmlDocument()

        ' Add the XML declaration:
        pi = doc.CreateProcessingInstruction( _
          "xml", "version='1.0'")
        doc.AppendChild(pi)

        ' Add a comment:
        com = doc.CreateComment("Financijsko postava")
        doc.AppendChild(com)

        ' Add the root element:
        elRoot = doc.CreateElement("xml")
        doc.AppendChild(elRoot)

        ' Add the Postava element under the root:
        elUsers = elRoot.AppendChild( _
          doc.CreateElement("Postava"))
        ' The skeleton must be saved before DodajPostavu runs, because DodajPostavu reloads the
        ' file from PostavaPath rather than reusing this document.
        doc.Save(PostavaPath)

        ' Reloads the file just saved and appends one Stavka element per setting with its default
        ' value.
        DodajPostavu()

    End Sub
    Private Sub UcitajPostavu()
        Dim node As XmlNode
        Dim stavka As XmlElement

        ' Load the record:
        Dim doc As XmlDocument
        doc = New XmlDocument()
        ' Load throws if the file is missing, so KreirajPostavu must run first. Load's Catch
        ' reports any such error.
        doc.Load(mstrModifyFile)

        ' Open the Document's element
        Dim elemdocumntsA As XmlNode
        ' The Postava element is only checked for presence. The individual keys are read with
        ' document-wide queries.
        elemdocumntsA = doc.SelectSingleNode("//Postava")

        If Not elemdocumntsA Is Nothing Then

            Dim eleDocA As XmlElement
            If TypeOf elemdocumntsA Is XmlElement Then
                eleDocA = DirectCast(elemdocumntsA, XmlElement)

            End If


            ' All keys follow this pattern: select the node, cast it to XmlElement, and take
            ' InnerText, which is empty for an element with no text.
            node = doc.SelectSingleNode("//Stavka[@type='RbFirme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                RbFirme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='ime_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                ime_firme = stavka.InnerText
            End If


            node = doc.SelectSingleNode("//Stavka[@type='ImeServera']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                ImeServera = stavka.InnerText
            End If

            node = doc.SelectSingleNode("//Stavka[@type='adr_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                adr_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='rac_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                rac_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='matbr_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                matbr_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='TekSkladiste']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                TekSkladiste = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='SklBroj']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                SklBroj = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='Kopija']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                Dim prekoX = stavka.InnerText
                ' CBool accepts "0" as False, "1" as True, and "True"/"False". Any other text
                ' throws an InvalidCastException, which Load's handler catches.
                KOPIJA = CBool(prekoX)
            End If
            node = doc.SelectSingleNode("//Stavka[@type='Godina']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                GODINA = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='Authent']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                ' Authent receives the element text and is converted implicitly. The value "1"
                ' makes connection strings use integrated security.
                Authent = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='LoginID']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                LoginID = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='Password']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                Password = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='StopaPDV']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                ' Val reads leading digits and always uses a period as the decimal sign, so "18"
                ' gives 18, "7.5" gives 7.5, and an empty or non-numeric text gives 0.
                StopaPDV = Val(stavka.InnerText)
            End If
            node = doc.SelectSingleNode("//Stavka[@type='Jedinica']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                JEDINICA = Val(stavka.InnerText)
            End If
            node = doc.SelectSingleNode("//Stavka[@type='JedStr']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                JedStr = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='Odjel']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                ODJEL = Val(stavka.InnerText)
            End If

            node = doc.SelectSingleNode("//Stavka[@type='OdjStr']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                OdjStr = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='StopaPDVP']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                StopaPDVP = Val(stavka.InnerText)
            End If
            node = doc.SelectSingleNode("//Stavka[@type='StopaPDVPolj']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                StopaPDVPolj = Val(stavka.InnerText)
            End If
            node = doc.SelectSingleNode("//Stavka[@type='tel_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                tel_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='fax_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                fax_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='grad']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                grad = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='sifradj_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                sifradj_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='nazivdj_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                nazivdj_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='nadlpup_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                nadlpup_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='opcina_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                opcina_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='zupanija_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                zupanija_firme = stavka.InnerText
            End If
            node = doc.SelectSingleNode("//Stavka[@type='postbr_firme']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                postbr_firme = stavka.InnerText
            End If
            ' An empty colour becomes 0, which Load treats as no colour. Other text is converted
            ' implicitly, so a non-numeric value throws.
            node = doc.SelectSingleNode("//Stavka[@type='BojaPozadine']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                If stavka.InnerText = "" Then
                    preslBojaPozadineARGB = 0
                Else
                    preslBojaPozadineARGB = stavka.InnerText
                End If
            End If
            node = doc.SelectSingleNode("//Stavka[@type='LokacijaSlike']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                If stavka.InnerText = "" Then
                    LokacijaSlike = ""
                Else
                    LokacijaSlike = stavka.InnerText
                End If
            End If
            ' An empty value becomes "0", the same marker DodajPostavu writes, and Load reads it
            ' as no background image.
            node = doc.SelectSingleNode("//Stavka[@type='LokacijaPozadine']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                If stavka.InnerText = "" Then
                    LokacijaPozadine = "0"
                Else
                    LokacijaPozadine = stavka.InnerText
                End If
            End If
            node = doc.SelectSingleNode("//Stavka[@type='LAYOUTIPRIKAZ']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                If stavka.InnerText = "" Then
                    LAYOUTIPRIKAZ = 0
                Else
                    LAYOUTIPRIKAZ = stavka.InnerText
                End If
            End If
            ' An empty value falls back to "2", the same default that DodajPostavu and
            ' NadopuniPostavu write.
            node = doc.SelectSingleNode("//Stavka[@type='BrProizPoDok']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                If stavka.InnerText = "" Then
                    BRPROIZPODOK = "2"
                Else
                    BRPROIZPODOK = stavka.InnerText
                End If
            End If
            ' The language defaults to HRV before reading, so a file without a Jezik element still
            ' produces a valid language. A present element is parsed with Val.
            JEZIK = HRV
            node = doc.SelectSingleNode("//Stavka[@type='Jezik']")
            If Not node Is Nothing Then
                stavka = DirectCast(node, XmlElement)
                JEZIK = Val(stavka.InnerText)
            End If
        Else
            ' Without a Postava element, no setting is read and the globals keep their earlier
            ' values.
            MsgBox("Postava nije pronađena")
        End If
    End Sub
    ''' <summary>
    ''' Appends a default Stavka element for each setting under Postava. InsertTextNode returns the
    ''' new element, and each element then gets its type attribute, which UcitajPostavu's XPath
    ''' queries match on.
    ''' </summary>
    Private Sub DodajPostavu()
        ' Load the XML data:
        Dim doc As New XmlDocument()
        doc.Load(PostavaPath)

        ' Open the Document's root element
        Dim elemdocuments As XmlNode
        elemdocuments = doc.SelectSingleNode("//Postava")

        ' Add a node to the root element:
        Dim eleDoc As XmlElement
        Dim el As XmlElement

        If Not elemdocuments Is Nothing Then
            If TypeOf elemdocuments Is XmlElement Then
                eleDoc = DirectCast(elemdocuments, _
                 XmlElement)

            End If

            ' eleDoc is assigned only when Postava is an element. Every insert below relies on
            ' that.
            el = InsertTextNode(doc, eleDoc, _
             "Stavka", "Probna firma")
            el.SetAttribute("type", "ime_firme")
            el = InsertTextNode(doc, eleDoc, _
             "Stavka", "1")
            el.SetAttribute("type", "RbFirme")
            el = InsertTextNode(doc, eleDoc, _
              "Stavka", "(local)")
            el.SetAttribute("type", "ImeServera")
            el = InsertTextNode(doc, eleDoc, _
               "Stavka", "1")
            el.SetAttribute("type", "Authent")
            el = InsertTextNode(doc, eleDoc, _
                "Stavka", "")
            el.SetAttribute("type", "LoginID")
            el = InsertTextNode(doc, eleDoc, _
                 "Stavka", "")
            el.SetAttribute("type", "Password")
            el = InsertTextNode(doc, eleDoc, _
              "Stavka", "Ulica 1")
            el.SetAttribute("type", "adr_firme")
            el = InsertTextNode(doc, eleDoc, _
             "Stavka", "1234567")
            el.SetAttribute("type", "matbr_firme")
            el = InsertTextNode(doc, eleDoc, _
           "Stavka", "Skladište1")
            el.SetAttribute("type", "TekSkladiste")
            el = InsertTextNode(doc, eleDoc, _
          "Stavka", "1")
            el.SetAttribute("type", "SklBroj")
            el = InsertTextNode(doc, eleDoc, _
      "Stavka", "0")
            el.SetAttribute("type", "Kopija")

            ' The default year is the current calendar year as text. It becomes part of the yearly
            ' database names built in button1.
            el = InsertTextNode(doc, eleDoc, _
    "Stavka", (Year(Now)).ToString)
            el.SetAttribute("type", "Godina")
            el = InsertTextNode(doc, eleDoc, _
           "Stavka", "18")
            el.SetAttribute("type", "StopaPDV")
            el = InsertTextNode(doc, eleDoc, _
          "Stavka", "1")
            el.SetAttribute("type", "Jedinica")
            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "Jedinica1")
            el.SetAttribute("type", "JedStr")
            el = InsertTextNode(doc, eleDoc, _
  "Stavka", "1")
            el.SetAttribute("type", "Odjel")
            el = InsertTextNode(doc, eleDoc, _
"Stavka", "Odeljenje1")
            el.SetAttribute("type", "OdjStr")
            el = InsertTextNode(doc, eleDoc, _
"Stavka", "8")
            el.SetAttribute("type", "StopaPDVP")
            el = InsertTextNode(doc, eleDoc, _
"Stavka", "10")
            el.SetAttribute("type", "StopaPDVPolj")
            el = InsertTextNode(doc, eleDoc, _
  "Stavka", "")
            el.SetAttribute("type", "tel_firme")
            el = InsertTextNode(doc, eleDoc, _
  "Stavka", "")
            el.SetAttribute("type", "fax_firme")

            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "")
            el.SetAttribute("type", "grad")
            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "")
            el.SetAttribute("type", "sifradj_firme")
            el = InsertTextNode(doc, eleDoc, _
"Stavka", "")
            el.SetAttribute("type", "nazivdj_firme")
            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "")
            el.SetAttribute("type", "nadlpup_firme")
            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "")
            el.SetAttribute("type", "opcina_firme")
            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "")
            el.SetAttribute("type", "zupanija_firme")
            el = InsertTextNode(doc, eleDoc, _
 "Stavka", "")
            el.SetAttribute("type", "postbr_firme")
            el = InsertTextNode(doc, eleDoc, _
"Stavka", "0")
            el.SetAttribute("type", "BojaPozadine")

            el = InsertTextNode(doc, eleDoc, _
"Stavka", "0")
            el.SetAttribute("type", "LokacijaSlike")

            el = InsertTextNode(doc, eleDoc, _
"Stavka", "0")
            el.SetAttribute("type", "LokacijaPozadine")

            el = InsertTextNode(doc, eleDoc, _
"Stavka", "0")
            el.SetAttribute("type", "LAYOUTIPRIKAZ")

            el = InsertTextNode(doc, eleDoc, _
"Stavka", "2")
            el.SetAttribute("type", "BrProizPoDok")

            doc.Save(mstrModifyFile)

            el = InsertTextNode(doc, eleDoc, _
   "Stavka", "1")
            el.SetAttribute("type", "Jezik")
        Else
            MsgBox("Postava " & PostavaPath & " nije pronadjena")
        End If
    End Sub

    ''' <summary>
    ''' Login button. It connects to SQL Server, creates any missing databases, checks the employee
    ''' code, applies permissions, and refreshes usage data. It then closes this form so the program
    ''' continues with glForm. On any exception it only shows a message and leaves the form open.
    ''' </summary>
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Dim fSTATUS As New frmStatus
        Try



            Dim varPostoji
            Dim PostojiMDB


            POCETAKP = False

            ' DUGME is set before any work, so that the final Me.Close does not end the process. A
            ' wrong code sets it back to False.
            DUGME = True
            Cursor.Current = Cursors.WaitCursor

            Dim MIME = 45
            ' The web-service override is applied twice, here and again after the server is read
            ' from the text box. The text box value would otherwise replace the fixed server.
            If WSERVER = 1 Then
                Authent = 2
                ImeServera = DeKriptiraj(":6157=5=7<<@")
                LoginID = "sa"
                Password = DeKriptiraj("nLnw}t_O,s<")
                PREKO_WEB_SERVISA = True
                TBrojFirmiKrsnk = WMaxBrFirmi
            Else
                PREKO_WEB_SERVISA = False
            End If

            ' The demo start is honoured only when its checkbox is visible, which is the case only
            ' when DEMO was False at load.
            If chkStartDemo.Visible = True And chkStartDemo.Checked = True Then
                glForm.pnlKorisnik.Visible = False
                If LokacijaPozadine = "0" Or LokacijaPozadine = "" Then
                    glForm.lblDemo.Visible = True
                    glForm.lblVerzija.Visible = False
                End If
                ' The demo switch also stores a query filter fragment limiting rows to Idb of 10
                ' or less, and sets TVERZIJA to 5.
                SQLdemo = " And Idb<=10"
                TVERZIJA = 5
                DEMO = True
            End If

            ' Database names join PrefiksBaza, a kind, and the company number RbFirme; the yearly
            ' ones also add "_" and GODINA. With an empty prefix and company 3, the names are
            ' "ListeZ3", "UraIraZ3_" plus the year, and "MatZ3_" plus the year.
            IMELISTMDB = PrefiksBaza & "ListeZ" & RbFirme.ToString
            IMEUIMDB = PrefiksBaza & "UraIraZ" & RbFirme.ToString & "_" & GODINA.ToString
            IMEMDB = PrefiksBaza & "MatZ" & RbFirme.ToString & "_" & GODINA.ToString
            ' The server comes from the text box, which cannot be typed into. Only Load and the
            ' Button13 dialog set it.
            ImeServera = txtServer.Text

            If WSERVER = 1 Then
                Authent = 2
                ImeServera = DeKriptiraj(":6157=5=7<<@")
                LoginID = "sa"
                Password = DeKriptiraj("nLnw}t_O,s<")
                PREKO_WEB_SERVISA = True
            End If

            LAYOUTIPRIKAZ = 0
            VRZ_NOVIKUPDOB = True
            ' Status messages are shown only while SQLSPOJEN is False, that is, before the first
            ' successful connection.
            If SQLSPOJEN = False Then fSTATUS.Show("Tražim SQL Server...")


            ' If no server answers, the status window closes and the method returns. In
            ' web-service mode the user gets a message, and otherwise gets the frmSQLNeRadi2
            ' dialog.
            If ImaLiSQLServer() = False Then
                fSTATUS.Close()

                If WSERVER = 1 Then

                    MsgBox("Ne mogu pronaći SQL server." & vbCr & vbCr _
                              & "Provjerite vezu sa WEB SQL Serverom.")
                Else
                    Dim fSQL As New frmSQLNeRadi2
                    fSQL.ShowDialog()
                    fSQL.Dispose()

                End If
                Exit Sub
            End If


            ' The server-only connection string is rebuilt because ImeServera may have changed
            ' since Load.
            If Authent = 1 Then
                TConnStr = "Server=" & ImeServera & "; DataBase=" & ";Integrated Security=SSPI"
            Else
                TConnStr = "Server=" & ImeServera & "; DataBase=" & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If
            If SQLSPOJEN = False Then fSTATUS.Show("Spajam se na SQL Server")

            ' AdInitZ, which holds the IntData usage table, is created first. When WSERVER is 0,
            ' ProcitajblokPodatke reads it right away.
            If BazaPostoji(PrefiksBaza & "AdInitZ") = False Then
                fSTATUS.Show("Formiram bazu podataka " & PrefiksBaza & "AdInitZ")
                FormirajBazuAdInit("AdInitZ")
            End If
            If WSERVER = 0 Then ProcitajblokPodatke()


            ' A brand-new KnjigZ means a fresh installation. A sample company is added, and its
            ' ListeZ1 and yearly UraIraZ1 databases are dropped if present and then created empty.
            If BazaPostoji(PrefiksBaza & "KnjigZ") = False Then
                fSTATUS.Show("Formiram bazu podataka " & PrefiksBaza & "KnjigZ")
                FormirajBazuKnjig(PrefiksBaza & "KnjigZ")

                fSTATUS.Show("Dodajem probnu firmu")

                DodajProbnuFirmu()
                If BazaPostoji(PrefiksBaza & "ListeZ1") = True Then
                    fSTATUS.Show("Brišem bazu podataka " & PrefiksBaza & "ListeZ1")
                    BrisiBazu(PrefiksBaza & "ListeZ1")
                End If

                FormirajBazuListe(PrefiksBaza & "ListeZ1")
                Dim LocalIME = PrefiksBaza & "UraIraZ1" & "_" & GODINA.ToString
                If BazaPostoji(LocalIME) = True Then
                    fSTATUS.Show("Brišem bazu podataka " & "UraIraZ1")
                    BrisiBazu(LocalIME)
                End If

                FormirajBazuUraIra(LocalIME)
            End If
            ' The yearly MatZ1 database for the first company is created when missing. When the
            ' current company is number 1, IMEMDB is pointed at that name.
            Dim LocalIME2 = PrefiksBaza & "MatZ1" & "_" & GODINA.ToString
            If BazaPostoji(LocalIME2) = False Then
                If BazaPostoji(LocalIME2) = True Then
                    fSTATUS.Show("Brišem bazu podataka " & LocalIME2)
                    BrisiBazu(LocalIME2)
                End If
                fSTATUS.Show("Formiram bazu podataka " & LocalIME2)
                FormirajBazuMat(1, GODINA)
                If RbFirme = 1 Then    'ako je prva firma stavi to kao IMEMDB
                    IMEMDB = LocalIME2
                End If
            End If
            ' The lists database of the current company is created when missing.
            ' ProvjeriSifruZaposlenog reads Zaposleni and Roba from it.
            If BazaPostoji(IMELISTMDB) = False Then
                fSTATUS.Show("Formiram bazu podataka " & IMELISTMDB)
                FormirajBazuListe(IMELISTMDB)
            End If

            ' The existence check for the yearly database goes through the web service or the
            ' local data layer. A result of 0 or 1 creates the database, and any other value
            ' leaves it as is.
            If PREKO_WEB_SERVISA = True Then
                varPostoji = ws.BazaPostoji(IMEUIMDB, TConnStr)
            Else
                varPostoji = DAcc.BazaPostojiLok(IMEUIMDB, TConnStr)
            End If
            If varPostoji = 0 Or varPostoji = 1 Then
                fSTATUS.Show("Formiram bazu podataka " & IMEUIMDB)
                FormirajBazuUraIra(IMEUIMDB)
            End If
            fSTATUS.Close()

            ' If the current company's materials database is missing, glForm is disabled through
            ' omoguci. PostojiMDB False then skips the permission step and NadopuniBazu.
            If BazaPostoji(IMEMDB) = False Then
                omoguci(glForm, False)
                PostojiMDB = False
            Else
                PostojiMDB = True
            End If

            If SQLSPOJEN = False Then fSTATUS.Close()
            SQLSPOJEN = True
            ' An unchecked box sets NEPROVERAVAJBAZE, which skips both database upgrade calls,
            ' NadopuniBazuGlavna here and NadopuniBazu later.
            If chkProvjeriBaze.Checked = False Then
                NEPROVERAVAJBAZE = True
            Else
                NEPROVERAVAJBAZE = False
            End If

            If NEPROVERAVAJBAZE = False Then
                NadopuniBazuGlavna()

            End If

            ' A failed code check leaves the form open for another attempt. Because DUGME is set
            ' back to False, closing the form instead ends the process.
            If ProvjeriSifruZaposlenog() = False Then
                txtSifra.Focus()
                DUGME = False
                Exit Sub
            End If


            ' UPIS PRAVA NA KORIŠTENJE

            If PostojiMDB = True Then

                ' Permissions are read from the DozvTemp table of the materials database and
                ' filtered to the employee TIDZap that ProvjeriSifruZaposlenog found.
                DAcc = New DataAccessLayer.DataAccess
                Dim tConStr As String
                If Authent = 1 Then
                    tConStr = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
                Else
                    tConStr = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
                End If

                ' These locals hide the class fields of the same names. Only index 1 is used, and
                ' the count 1 is passed to the data call.
                Dim StrSQLP(2) As String
                Dim ImenaTablica(2) As String
                StrSQLP(1) = "SELECT * FROM DozvTemp"
                ImenaTablica(1) = "DozvTemp"
                ' For the web service, credentials and the service URL are set on the shared proxy
                ' right before the call. The local path uses the DataAccess object created above.
                If PREKO_WEB_SERVISA = True Then
                    Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = nc
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    dsDozvole.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, tConStr))
                Else

                    dsDozvole.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, tConStr))
                End If

                Dim dvDozvole As New DataView
                With dvDozvole
                    .Table = dsDozvole.Tables("DozvTemp")
                    .AllowDelete = True
                    .AllowEdit = True
                    .AllowNew = True
                    ' Str puts a leading space before a positive number, so TIDZap 7 gives the
                    ' filter "IDZap = 7", which DataView parses normally.
                    .RowFilter = "IDZap =" & Str(TIDZap)
                End With

                ' The currency manager is taken from the form's BindingContext, but the loop below
                ' walks the view directly.
                Dim DozvoleCM As CurrencyManager = BindingContext(dvDozvole)

                ' Row-by-row restrictions apply only when STATDOZV is 2. Any other status, such as
                ' the 4 set for demo logins or missing values, leaves every menu enabled.
                If STATDOZV = 2 Then

                    Dim fstatus2 As New frmStatus


                    fstatus2.Show("Zadajem odabrane dozvole.")
                    Dim TRAZIpODSTATUS = ""
                    Dim Datintstat = False

                    For Each dRow As DataRowView In dvDozvole
                        Dim tt As DataRow = dRow.Row
                        TRAZIpODSTATUS = tt("Sifra")
                        Datintstat = tt("Dozvola")
                        ' Only rows whose Dozvola is False disable anything. Sifra picks the menu
                        ' and toolbar items to disable, unknown codes fall through with no effect,
                        ' and "Izdatnice" and "IntIzd" disable the same two items.
                        If tt("Dozvola") = False Then
                            Select Case TRAZIpODSTATUS
                                Case "Info"
                                    glForm.mnuInfo.Enabled = False
                                Case "Firme"
                                    glForm.mnuFirme.Enabled = False
                                    glForm.tlbFirme.Enabled = False
                                Case "Skladista"
                                    glForm.mnuSkladista.Enabled = False
                                    glForm.lblSkladiste.Enabled = False
                                Case "Zaposleni"
                                    glForm.mnuZaposleni.Enabled = False
                                Case "Art"
                                    glForm.mnuListArt.Enabled = False
                                    glForm.tlbListArt.Enabled = False
                                Case "Grupe"
                                    glForm.mnuListaGrupa.Enabled = False
                                Case "KupDob"
                                    glForm.mnuKupDob.Enabled = False
                                    glForm.tlbKupDob.Enabled = False
                                Case "Popisi"
                                    glForm.mnuInvent.Enabled = False
                                Case "PocSt"
                                    glForm.mnuPocSt.Enabled = False
                                Case "Primke"
                                    glForm.mnuPrimke.Enabled = False
                                    glForm.tlbPrimke.Enabled = False
                                Case "Povratnice"
                                    glForm.mnuPovratnice.Enabled = False
                                    glForm.tlbPovrat.Enabled = False
                                Case "Medjusklasnice"
                                    glForm.mnuMedjuskl.Enabled = False
                                    glForm.tlbMedj.Enabled = False
                                Case "Otpis"
                                    glForm.mnuOtpis.Enabled = False
                                Case "Izdatnice"
                                    glForm.mnuIntIzd.Enabled = False
                                    glForm.tlbOtpremnice.Enabled = False
                                Case "IntIzd"
                                    glForm.mnuIntIzd.Enabled = False
                                    glForm.tlbOtpremnice.Enabled = False
                                Case "ZakljGod"
                                    glForm.mnuZakljuci.Enabled = False
                                Case "BrisiGod"
                                    glForm.mnuBrisiGod.Enabled = False
                                Case "Arhiviranje"
                                    glForm.mnuArhiviranje.Enabled = False
                                Case "Poravnanje"
                                    glForm.mnuNastimavanje.Enabled = False
                                Case "Skladiste"
                                    glForm.mnuSkladiste.Enabled = False
                                    glForm.tlbRoba.Enabled = False
                                Case "Kartice"
                                    glForm.mnuKartice.Enabled = False
                                    glForm.tlbKartice.Enabled = False
                                Case "Dnevnik"
                                    glForm.mnuDnevnik.Enabled = False
                                    glForm.tlbDnevnik.Enabled = False
                                Case "Godina"
                                    glForm.mnuGodina.Enabled = False
                                    glForm.lblGodina.Enabled = False
                                Case "Opcije"
                                    glForm.mnuOpcije.Enabled = False
                                Case "Kopija"
                                    glForm.mnuKopija.Enabled = False
                                Case "ListTbr"
                                    glForm.mnuListaTarifnihBrojeva.Enabled = False
                                Case "OpcijeProizv"
                                    glForm.mnuOpcijeProizvodnje.Enabled = False
                                Case "RadNal"
                                    glForm.mnuRadniNalozi.Enabled = False
                                    glForm.tlbRadniNalozi.Enabled = False
                                Case "Predatnice"
                                    glForm.mnuPredatnice.Enabled = False
                                    glForm.tlbPredatnice.Enabled = False
                                Case "ObrProm"
                                    glForm.mnuObracunavanje.Enabled = False
                                Case "ListProiz"
                                    glForm.mnuListaProizvoda.Enabled = False
                                Case "PromMat"
                                    glForm.mnuPrometMaterijala.Enabled = False
                                Case "SpremiXML"
                                    glForm.mnuSpremiXML.Enabled = False
                                Case "SpremiZap"
                                    glForm.mnuSnimiZapakuj.Enabled = False

                            End Select
                        End If

                    Next
                    fstatus2.Close()
                End If
            End If
            ' The demo label appears only when no background image is set, matching the visibility
            ' rules in Load.
            If DEMO = True Then

                If LokacijaPozadine = "0" Or LokacijaPozadine = "" Then
                    glForm.lblDemo.Visible = True
                Else
                    glForm.lblDemo.Visible = False
                End If

            Else
                glForm.lblDemo.Visible = False
            End If

            ' With a SQL prefix and demoSQL "0", the demo label is shown and the version label
            ' hidden, again only without a background image.
            If SQLPrefiks <> "" Then
                If demoSQL = "0" Then
                    If LokacijaPozadine = "0" Or LokacijaPozadine = "" Then
                        glForm.lblDemo.Visible = True
                        glForm.lblVerzija.Visible = False
                    Else
                        glForm.lblDemo.Visible = False

                    End If
                End If
            End If

            ' The window title combines the company name with DemoTekst, which
            ' ProvjeriSifruZaposlenog fills for demo logins.
            glForm.Text = "Proizvodnja: " & ime_firme & DemoTekst

            ' In copy mode, a marker is added to the title, the copy label is shown, and the menu
            ' offers the switch back. Otherwise the menu offers the switch into copy mode.
            If Not KOPIJA Then
                glForm.Text = "Proizvodnja: " & ime_firme & DemoTekst
                glForm.lblKopija.Visible = False
                glForm.mnuKopija.Text = "Prijelaz u kopiju"

            Else
                glForm.Text = "Proizvodnja: " & ime_firme & DemoTekst & "  (KOPIJA)"
                glForm.lblKopija.Visible = True
                glForm.mnuKopija.Text = "Prijelaz u original"

            End If
            ' Applies the current warehouse number read from the settings.
            OdrediGTekKol(SklBroj)

            ' Re-reads the usage rows after login, still only when WSERVER is 0, so the flags and
            ' counters reflect this session.
            If WSERVER = 0 Then ProcitajblokPodatke()

            If NEPROVERAVAJBAZE = False Then
                If PostojiMDB = True Then
                    NadopuniBazu()
                End If

            End If
            ' ZabrIzmjene on the employee row turns VRZ_UPRAVLJANJERECIMA off for the session.
            If TZabrIzmjene = True Then
                VRZ_UPRAVLJANJERECIMA = False
            End If
            VRZ_NOVIKUPDOB = True
            ' Licensed-version options and user data are loaded only when not in demo mode.
            If DEMO = False Then
                UkljuciOpcijeUVerziju()

                ProcitajKorisnika(TBrojKrsnk)
                PodesiVerziju(glForm)

            End If
            ' UpisiIntDDatum updates the daily usage counter only for local servers (WSERVER 0).
            PromijeniFormate()
            If WSERVER = 0 Then
                Call UpisiIntDDatum()
            End If
            BrisiDummy(dsDummy, Me)
            ' ProveriListuArtikala works on the Roba table that ProvjeriSifruZaposlenog loaded
            ' into dsZaposleni, so it must run after the code check.
            ProveriListuArtikala()
            SkiniEnableLUA()
            ' DUGME is True at this point, so closing continues into glForm instead of ending the
            ' process.
            Me.Close()
        Catch ex As System.Exception
            ' The status window may already be closed and disposed, so it is closed here only if
            ' it still exists.
            If Not fSTATUS.IsDisposed Then fSTATUS.Close()
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Swallows every key, which makes the server box read-only from the keyboard. Button13 is the
    ''' only way to change it.
    ''' </summary>
    Private Sub txtServer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServer.KeyPress
        e.Handled = True
    End Sub
    Private Sub txtServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged

    End Sub
    ''' <summary>
    ''' Opens the server login dialog. When that dialog leaves PONISTI False, the server it stored
    ''' in ImeServera is shown.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim frLogin As New frmLoginN
        frLogin.ShowDialog()
        frLogin.Dispose()
        If PONISTI = False Then
            txtServer.Text = ImeServera
        End If

    End Sub
    ''' <summary>
    ''' Handles the Closing event. While DUGME is False, the End statement stops the whole process
    ''' at once, so closing this form before a successful login exits the application.
    ''' </summary>
    Private Sub frmPocetak_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If DUGME = False Then
            End
        End If

    End Sub

    ''' <summary>
    ''' Disables glForm's controls through omoguci.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        omoguci(glForm, False)
    End Sub

    ''' <summary>
    ''' Sends a fixed database backup command through the web service or the local data layer. A
    ''' return value of 5 counts as success, and anything else shows an error message.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Dim SqlCom As String = "BACKUP DATABASE Fin6_2005 TO DISK='C:\Privr\privr8\Baza.bak' WITH INIT"
            Dim ws As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                ws.Credentials = System.Net.CredentialCache.DefaultCredentials
                ' This local proxy hides the shared field. It uses the current Windows user's
                ' default credentials and keeps its own Url.
                If ws.obaviSQLkomandu(SqlCom, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(SqlCom, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If


        Catch ex As System.Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Sends the matching fixed restore command, with the same return-code rule of 5 for success.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            Dim SqlCom As String = "RESTORE DATABASE Fin6_2005 FROM DISK='C:\Privr\privr8\Baza.bak'"
            Dim ws As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                ws.Credentials = System.Net.CredentialCache.DefaultCredentials
                If ws.obaviSQLkomandu(SqlCom, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(SqlCom, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If


        Catch ex As System.Exception
            MessageBox.Show(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Adds the sample company on demand, the same call button1 makes for a new installation.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        DodajProbnuFirmu()
    End Sub
    ''' <summary>
    ''' Handles keys that KeyPress never sees. F3 clears UPOZDEMO, Delete is mirrored into the
    ''' hidden code text, and F5 opens the frmBlokada dialog centred on screen.
    ''' </summary>
    Private Sub txtSifra_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSifra.KeyDown
        If e.KeyCode = Keys.F3 Then
            UPOZDEMO = False
        End If

        ' KeyPress does not fire for Delete, so the removal has to be applied to strSifra here to
        ' keep it in step with the asterisks.
        If e.KeyCode = Keys.Delete Then
            ' Positions are clamped to strSifra's length. With "abcd" and the caret at 1, Delete
            ' gives "acd". With a selection starting at 1 of length 2, it gives "ad".
            Dim poc As Integer = Math.Min(txtSifra.SelectionStart, Len(strSifra))
            Dim duz As Integer = Math.Min(txtSifra.SelectionLength, Len(strSifra) - poc)
            If duz > 0 Then
                strSifra = strSifra.Remove(poc, duz)
            ElseIf poc < Len(strSifra) Then
                strSifra = strSifra.Remove(poc, 1)
            End If
        End If

        ' F5 opens frmBlokada as a modal dialog and disposes it on return.
        If e.KeyCode = Keys.F5 Then
            Dim BlokK As New frmBlokada
            BlokK.StartPosition = FormStartPosition.CenterScreen
            BlokK.ShowDialog()
            BlokK.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' The real characters of the typed code. The text box only ever shows asterisks, so
    ''' ProvjeriSifruZaposlenog searches with this string and checks emptiness on the text box.
    ''' </summary>
    Dim strSifra As String = ""
    ''' <summary>
    ''' Keeps strSifra in step with the masked box. Any character other than Backspace (8) and Enter
    ''' (13) replaces the selection in strSifra, and the box shows "*" instead. With "12" and the
    ''' caret at 2, typing 3 gives "123" and the box shows three asterisks.
    ''' </summary>
    Private Sub txtSifra_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSifra.KeyPress
        Dim poc As Integer = Math.Min(txtSifra.SelectionStart, Len(strSifra))
        Dim duz As Integer = Math.Min(txtSifra.SelectionLength, Len(strSifra) - poc)
        ' Enter is neither stored nor masked, so it adds nothing to the code.
        If Not e.KeyChar = Chr(8) Then
            If Not e.KeyChar = Chr(13) Then
                strSifra = strSifra.Remove(poc, duz).Insert(poc, e.KeyChar.ToString)
                e.KeyChar = "*"
            End If
        Else
            ' Backspace removes the selected span, or else the single character before the caret.
            ' At position 0 with nothing selected, it changes nothing.
            If duz > 0 Then
                strSifra = strSifra.Remove(poc, duz)
            ElseIf poc >= 1 Then
                strSifra = strSifra.Remove(poc - 1, 1)
            End If
        End If
    End Sub

    Private Sub txtSifra_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSifra.TextChanged

    End Sub
    ''' <summary>
    ''' Creates a fixed schema folder if it does not exist yet.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim str = "C:\NordazaXMLScheme"
        If Not System.IO.Directory.Exists(str) Then
            MkDir(str)
        End If
    End Sub
    ''' <summary>
    ''' Reads the IntData usage rows from the AdInitZ database. The row with Code 3 sets BlokDatum,
    ''' BlokKrsnk and ECONOMIC_RADNI. The row with Code 911 sets RentDatum, the day counter
    ''' GBROJDANA and DEMORENT. Any missing row is created with defaults.
    ''' </summary>
    Public Sub ProcitajblokPodatke()
        ' A short machine key: the first five characters of the disk serial, converted by
        ' PretvoriSerijskiBrojUBroj and trimmed. Later it is compared with the first three
        ' characters of the stored Accent value.
        Dim SerBrojCPV = SerijskiBrojHardDiska()
        Dim pomSer = Strings.Left(SerBrojCPV, 5)
        pomSer = Trim(PretvoriSerijskiBrojUBroj(pomSer))


        ' Default values kept when no Code 3 row exists. The same values are written into the new
        ' row by DodajIntData.
        BlokDatum = "01.01.1389"
        BlokKrsnk = "Nista"
        Dim StrSQLP(1) As String
        Dim ImenaTablica(1) As String
        Dim tConStr As String
        Dim nc As System.Net.NetworkCredential


        ' Unlike the other IntData methods, this connection string includes PrefiksBaza in the
        ' database name.
        If Authent = 1 Then
            tConStr = "Server=" & ImeServera & "; DataBase=" & PrefiksBaza & "AdInitZ" & ";Integrated Security=SSPI"
        Else
            tConStr = "Server=" & ImeServera & "; DataBase=" & PrefiksBaza & "AdInitZ" & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        StrSQLP(1) = "SELECT * FROM IntData"
        ImenaTablica(1) = "IntData"
        If PREKO_WEB_SERVISA = True Then
            nc = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = nc
            ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

            ' Merge folds the fetched rows into the shared dsAdInit rather than replacing it. The
            ' view below therefore works on whatever IntData rows that dataset now holds.
            dsAdInit.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        Else

            dsAdInit.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        End If

        Dim CurrDV As New DataView
        With CurrDV
            .Table = dsAdInit.Tables("IntData")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With

        Dim CurrCM As CurrencyManager = BindingContext(CurrDV)
        ' _findRowJedanPoJedan0 returns the position of the row whose Code matches, or -1. An
        ' empty table and a missing Code 3 row both lead to DodajIntData.
        If CurrDV.Count > 0 Then
            Dim IntPos1 = _findRowJedanPoJedan0(3, "Code", CurrCM, CurrDV)
            If IntPos1 > -1 Then
                CurrCM.Position = IntPos1
                Dim intdatretirano As DataRowView = CurrCM.Current
                BlokDatum = DeKriptiraj((intdatretirano("Data")))

                BlokKrsnk = DeKriptiraj((intdatretirano("Alert")))
                Dim RKEYP = DeKriptiraj(intdatretirano("KeyMode"))
                ' ECONOMIC_RADNI becomes True only when KeyMode decrypts to one fixed marker text.
                ' UpisiIntDDatum returns at once while it is True.
                ECONOMIC_RADNI = False
                If RKEYP = "U kurac" Then
                    ECONOMIC_RADNI = True
                End If

            Else
                Call DodajIntData(BlokDatum, BlokKrsnk)
            End If
        Else
            Call DodajIntData(BlokDatum, BlokKrsnk)
        End If

        '-------------------------DEMO RENT---------------------------
        Dim IntDemo = _findRowJedanPoJedan0(911, "Code", CurrCM, CurrDV)
        ' The Code 911 row is searched in the same view, which already contains any row
        ' DodajIntData just added to the table.
        If IntDemo > -1 Then
            CurrCM.Position = IntDemo
            Dim ZatintdatretiranDemo As DataRowView = CurrCM.Current

            RentDatum = DeKriptiraj((ZatintdatretiranDemo("Cach")))

            GBROJDANA = (ZatintdatretiranDemo("Sign"))
            ' The stored Sign is offset by 2511. A freshly created row has Sign 2512, which gives
            ' GBROJDANA 1.
            GBROJDANA = GBROJDANA - 2511

            Dim GAccent = DeKriptiraj(ZatintdatretiranDemo("Accent"))
            ' If the first three characters of Accent differ from the machine key, GBROJDANA is
            ' forced to 6500. On a match, a final "2" clears DEMORENT. Any other final character
            ' sets it, unless TBrojKrsnk is non-zero.
            If Strings.Left(GAccent, 3) <> pomSer Then
                GBROJDANA = 6500
            Else
                ' DodajIntDataProiz writes Accent as the machine key followed by "1", so a freshly
                ' created row sets DEMORENT when TBrojKrsnk is 0.
                If Strings.Right(GAccent, 1) = "2" Then
                    DEMORENT = False
                Else
                    DEMORENT = True
                    If TBrojKrsnk <> 0 Then
                        DEMORENT = False

                    End If
                End If
            End If

        Else
            ' Without a Code 911 row, a new one is written and RentDatum becomes today's short
            ' date in the current culture.
            Call DodajIntDataProiz(BlokDatum, BlokKrsnk)
            Dim itm As Date
            itm = DateValue(Now)
            RentDatum = itm.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Ensures IntData holds a Code 3 row. It refetches the table, adds the row with encrypted
    ''' fixed fields and the given date and name only when absent, and then writes any pending
    ''' changes back through the web service or the local data layer.
    ''' </summary>
    Public Sub DodajIntData(ByVal TDat, ByVal TIme)
        Dim StrSQLP(1) As String
        Dim ImenaTablica(1) As String

        Dim tConStr As String
        Dim TRow As DataRow

        If Authent = 1 Then
            tConStr = "Server=" & ImeServera & "; DataBase=" & "AdInitZ" & ";Integrated Security=SSPI"
        Else
            tConStr = "Server=" & ImeServera & "; DataBase=" & "AdInitZ" & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        StrSQLP(1) = "SELECT * FROM IntData"


        ImenaTablica(1) = "IntData"

        If PREKO_WEB_SERVISA = True Then
            Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = nc
            ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

            dsAdInit.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        Else

            dsAdInit.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        End If


        Dim CurrDV As New DataView
        With CurrDV
            .Table = dsAdInit.Tables("IntData")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With
        Dim CurrCM As CurrencyManager = BindingContext(CurrDV)
        ' The row is added only when the search returns -1, so calling this method twice does not
        ' add a second Code 3 row.
        Dim IntPos1 = _findRowJedanPoJedan0(3, "Code", CurrCM, CurrDV)
        If IntPos1 = -1 Then
            ' Every text column is stored encrypted by Kriptiraj, while Code and Sign stay plain
            ' numbers.
            TRow = dsAdInit.Tables("IntData").NewRow()
            TRow("Code") = 3
            TRow("Cach") = Kriptiraj("Nordaza")
            TRow("Data") = (Kriptiraj(TDat))
            TRow("Sign") = 64
            TRow("Accent") = Kriptiraj("Kobilica")
            TRow("Alert") = Kriptiraj(TIme)
            TRow("KeyC") = Kriptiraj(TSerBrojKrsnk)
            TRow("KeyMode") = Kriptiraj("Jebi ga")
            dsAdInit.Tables("IntData").Rows.Add(TRow)
            TRow.EndEdit()

        End If
        ' EndCurrentEdit commits any pending edit on the table, so that HasChanges also sees it.
        BindingContext(dsAdInit.Tables("IntData")).EndCurrentEdit()
        If (dsAdInit.HasChanges()) Then

            Dim ws As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLP(1), "AdInitZ", "IntData", dsAdInit, tConStr)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), "AdInitZ", "IntData", dsAdInit, tConStr)

            End If
            ' AcceptChanges marks the rows as saved, so later HasChanges checks on the shared
            ' dsAdInit do not send them again.
            dsAdInit.AcceptChanges()
        End If

    End Sub


    ''' <summary>
    ''' Loads Zaposleni and Roba into dsZaposleni and decides whether login may proceed. It sets
    ''' STATDOZV, TZabrIzmjene, TRedBrZap and TIDZap for later steps. After an exception it returns
    ''' Nothing, which the caller's "= False" test treats as a failed check.
    ''' </summary>
    Private Function ProvjeriSifruZaposlenog()
        Try

            TZabrIzmjene = False
            Dim VratiBool As Boolean = True
            DAcc = New DataAccessLayer.DataAccess


            ' Fills the class-level arrays, not locals. SpremiDataSet later reuses StrSQLP(2) to
            ' save Roba.
            StrSQLP(1) = "SELECT * FROM Zaposleni"
            ImenaTablica(1) = "Zaposleni"

            StrSQLP(2) = "SELECT * FROM Roba"
            ImenaTablica(2) = "Roba"

            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                dsZaposleni.Merge(ws.XMLDataSet(2, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr2))

            Else


                dsZaposleni.Merge(DAcc.XMLDataSetLok(2, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr2))
            End If

            ' A demo with no code typed, or a rent-demo without a user count (TBrojKrsnk 0), logs
            ' in without any lookup. STATDOZV 4 means no restrictions, and DemoTekst marks the
            ' title.
            If DEMO = True And Trim(txtSifra.Text) = "" Then

                DemoTekst = " - (DEMO verzija)"
                ProvjeriSifruZaposlenog = True
                STATDOZV = 4         'znaci da je sve odobreno ako nije zadana sifra
                TZabrIzmjene = False

                Exit Function
            Else
                DemoTekst = ""
                ' Only when TBrojKrsnk is 0 can DEMORENT grant this bypass. Otherwise the normal
                ' lookup below runs.
                If TBrojKrsnk = 0 Then
                    If DEMORENT = True Then
                        DemoTekst = " - (DEMO verzija)"
                        ProvjeriSifruZaposlenog = True
                        STATDOZV = 4         'znaci da je sve odobreno ako nije zadana sifra
                        TZabrIzmjene = False

                        Exit Function
                    Else
                        DemoTekst = ""
                    End If
                End If

            End If

            ' The view is sorted by Red_br. The lookup below searches it by Sifra through the
            ' currency manager.
            dvZaposleni = New DataView
            With dvZaposleni
                .Table = dsZaposleni.Tables("Zaposleni")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            ZaposleniCM = BindingContext(dvZaposleni)
            ' An empty Zaposleni table gets a default supervisor row in memory, so that there is
            ' at least one code to match.
            If dvZaposleni.Count = 0 Then
                Dim trow As DataRow
                trow = dsZaposleni.Tables(0).NewRow
                trow("Red_br") = 1
                trow("Ime") = "Nadzornik"
                trow("Sifra") = 121212
                dsZaposleni.Tables(0).Rows.Add(trow)
                trow.EndEdit()
            End If

            ' Outside demo mode, an empty code is refused with a message. Otherwise strSifra is
            ' matched against the Sifra column.
            If DEMO = False Then
                If Trim(txtSifra.Text) = "" Then
                    MsgBox("Niste upisali šifru.")
                    ProvjeriSifruZaposlenog = False   'ukoliko ne postoji ne dozvoli ulaz
                    TRedBrZap = 1 'admin
                    Exit Function
                Else

                    ' The lookup uses strSifra, the real characters, because txtSifra.Text
                    ' contains only asterisks.
                    Dim IntPos1 = _findRowJedanPoJedan0(strSifra, "Sifra", ZaposleniCM, dvZaposleni)
                    If IntPos1 > -1 Then
                        ZaposleniCM.Position = IntPos1
                        Dim vdrv As DataRowView = ZaposleniCM.Current

                        MsgBox("       Prijavljen: " & vdrv("Ime") & "       ", , "Prijava")
                        STATDOZV = vdrv("StatDozv")
                        TZabrIzmjene = vdrv("ZabrIzmjene")
                        If IsDBNull(STATDOZV) = True Then STATDOZV = 4
                        If IsDBNull(TZabrIzmjene) = True Then TZabrIzmjene = False
                        TRedBrZap = vdrv("Red_br")
                        TIDZap = vdrv("IDZap")
                        VratiBool = True

                    Else
                        ' An unmatched code shows a message and returns False, so button1 keeps
                        ' the form open.
                        MsgBox("Pogrešna šifra.")
                        VratiBool = False

                    End If
                End If
            Else
                ' In demo mode with a code typed, a match loads that employee's rights. If nothing
                ' matches, VratiBool stays True and login still proceeds.
                If Trim(txtSifra.Text) <> "" Then
                    Dim IntPos11 = _findRowJedanPoJedan0(strSifra, "Sifra", ZaposleniCM, dvZaposleni)
                    If IntPos11 > -1 Then
                        ZaposleniCM.Position = IntPos11
                        Dim vdrv As DataRowView = ZaposleniCM.Current

                        MsgBox("       Prijavljen: " & vdrv("Ime") & "       ")
                        STATDOZV = vdrv("StatDozv")
                        TZabrIzmjene = vdrv("ZabrIzmjene")
                        If IsDBNull(STATDOZV) = True Then STATDOZV = 4
                        If IsDBNull(TZabrIzmjene) = True Then TZabrIzmjene = False
                        TRedBrZap = vdrv("Red_br")
                        TIDZap = vdrv("IDZap")
                        VratiBool = True


                    End If


                Else
                    STATDOZV = 4
                    TRedBrZap = 1
                    TIDZap = 1
                End If
            End If

            ' Reached only when no earlier Exit Function ran.
            ProvjeriSifruZaposlenog = VratiBool


        Catch ex As Exception
            ' Any data or lookup error is shown, and the function ends without setting a return
            ' value.
            MessageBox.Show(ex.Message)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Walks every Roba row and copies Normativ into GotProizv wherever GotProizv is null. If at
    ''' least one row changed, it saves through SpremiDataSet. A status window stays open during the
    ''' scan.
    ''' </summary>
    Sub ProveriListuArtikala()
        Dim StatusLUA As New frmStatus
        System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
        StatusLUA.Show("Proveravam listu artikala..." & Chr(13) & "Pričekajte nekoliko minuta...")


        RobaDV = New DataView
        With RobaDV
            .Table = dsZaposleni.Tables("Roba")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "Sifra"
        End With
        RobaCM = BindingContext(RobaDV)

        Dim TRAZIpODSTATUS As Object = ""
        Dim TIMA As Object = False
        ' Iterates the sorted view. Edits go to the underlying rows, so they show up in
        ' dsZaposleni.HasChanges.
        For Each dRow As DataRowView In RobaDV
            Dim tt As DataRow = dRow.Row
            TRAZIpODSTATUS = tt("Sifra")
            ' Only null GotProizv values are filled. Rows that already have a value keep it.
            If IsDBNull(tt("GotProizv")) Then
                tt("GotProizv") = tt("Normativ")
                tt.EndEdit()
                TIMA = True

            End If

        Next
        ' TIMA records whether any row changed, so an unchanged list causes no write.
        If TIMA = True Then
            SpremiDataSet()
        End If
        StatusLUA.Close()
    End Sub
    ''' <summary>
    ''' Writes pending dsZaposleni changes back to the Roba table of the lists database, using
    ''' StrSQLP(2) and TConnStr2 from ProvjeriSifruZaposlenog. PROMJENA reports whether anything was
    ''' written, and errors are only shown.
    ''' </summary>
    Sub SpremiDataSet()
        Dim ws As RensaVia.FenmeFen
        Dim nc As System.Net.NetworkCredential
        Try


            ' Commits the current edit on the Roba binding first, so that HasChanges includes it.
            BindingContext(dsZaposleni.Tables("Roba")).EndCurrentEdit()

            If dsZaposleni.HasChanges() Then

                ' PROMJENA is set True before the write, so it is already True if the update
                ' throws.
                PROMJENA = True

                System.Windows.Forms.Cursor.Current() = Cursors.WaitCursor
                ws = New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    nc = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = nc
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                    ws.UpdateDst(StrSQLP(2), IMELISTMDB, "Roba", dsZaposleni, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(2), IMELISTMDB, "Roba", dsZaposleni, TConnStr2)

                End If

                ' AcceptChanges after the write makes the next HasChanges call return False until
                ' new edits are made.
                dsZaposleni.AcceptChanges()
            Else
                PROMJENA = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Upgrades older settings files by appending each missing key with its default value. It saves
    ''' after every addition, so keys written before a later failure are kept.
    ''' </summary>
    Private Sub NadopuniPostavu()
        ' Load the XML data:
        Dim doc As New XmlDocument()
        doc.Load(PostavaPath)

        ' Open the Document's root element
        Dim elemdocuments As XmlNode
        elemdocuments = doc.SelectSingleNode("//Postava")

        ' Add a node to the root element:
        Dim eleDoc As XmlElement
        Dim el As XmlElement

        ' eleDoc, which every insertion below uses, is set only when Postava is an element.
        If Not elemdocuments Is Nothing Then
            If TypeOf elemdocuments Is XmlElement Then
                eleDoc = DirectCast(elemdocuments, XmlElement)
            End If

            ' The elemdocuments variable is reused to test each key. A non-null result means the
            ' key already exists and is left alone.
            elemdocuments = doc.SelectSingleNode("//Stavka[@type='BojaPozadine']")
            If elemdocuments Is Nothing Then
                el = InsertTextNode(doc, eleDoc, "Stavka", "0")
                el.SetAttribute("type", "BojaPozadine")
                doc.Save(mstrModifyFile)
            End If
            elemdocuments = doc.SelectSingleNode("//Stavka[@type='LokacijaSlike']")
            If elemdocuments Is Nothing Then
                el = InsertTextNode(doc, eleDoc, "Stavka", "0")
                el.SetAttribute("type", "LokacijaSlike")
                doc.Save(mstrModifyFile)
            End If

            elemdocuments = doc.SelectSingleNode("//Stavka[@type='LokacijaPozadine']")
            If elemdocuments Is Nothing Then
                el = InsertTextNode(doc, eleDoc, "Stavka", "0")
                el.SetAttribute("type", "LokacijaPozadine")
                doc.Save(mstrModifyFile)
            End If

            elemdocuments = doc.SelectSingleNode("//Stavka[@type='LAYOUTIPRIKAZ']")
            If elemdocuments Is Nothing Then
                el = InsertTextNode(doc, eleDoc, "Stavka", "0")
                el.SetAttribute("type", "LAYOUTIPRIKAZ")
                doc.Save(mstrModifyFile)
            End If

            elemdocuments = doc.SelectSingleNode("//Stavka[@type='BrProizPoDok']")
            If elemdocuments Is Nothing Then
                el = InsertTextNode(doc, eleDoc, "Stavka", "2")
                el.SetAttribute("type", "BrProizPoDok")
                doc.Save(mstrModifyFile)
            End If

            ' Files created by DodajPostavu also get their Jezik element from this step,
            ' defaulting to "1".
            elemdocuments = doc.SelectSingleNode("//Stavka[@type='Jezik']")
            If elemdocuments Is Nothing Then
                el = InsertTextNode(doc, eleDoc, "Stavka", "1")
                el.SetAttribute("type", "Jezik")
                doc.Save(mstrModifyFile)
            End If
        Else
            MsgBox("Postava " & PostavaPath & " nije pronadjena")
        End If
    End Sub

    ''' <summary>
    ''' Maintains the daily usage counter in the Code 911 IntData row. On the first run it resets
    ''' the counter to 1; after that it adds one on each new calendar day. Nothing happens while
    ''' ECONOMIC_RADNI is True.
    ''' </summary>
    Public Sub UpisiIntDDatum()

        If ECONOMIC_RADNI = True Then
            Exit Sub
        End If
        Dim Trow As DataRow
        Dim StrSQLP(1) As String
        Dim ImenaTablica(1) As String
        Dim tConStr As String
        If Authent = 1 Then
            tConStr = "Server=" & ImeServera & "; DataBase=" & "AdInitZ" & ";Integrated Security=SSPI"
        Else
            tConStr = "Server=" & ImeServera & "; DataBase=" & "AdInitZ" & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        StrSQLP(1) = "SELECT * FROM IntData"
        ImenaTablica(1) = "IntData"
        If PREKO_WEB_SERVISA = True Then
            Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = nc
            ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

            dsAdInit.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        Else

            dsAdInit.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        End If


        Dim CurrDV As New DataView
        With CurrDV
            .Table = dsAdInit.Tables("IntData")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With
        Dim CurrCM As CurrencyManager = BindingContext(CurrDV)
        ' If no Code 911 row exists, nothing is edited. Only pending edits made elsewhere would
        ' then be written below.
        Dim IntPos11 = _findRowJedanPoJedan0(911, "Code", CurrCM, CurrDV)
        If IntPos11 > -1 Then

            CurrCM.Position = IntPos11
            Dim DRV As DataRowView = CurrCM.Current

            Trow = DRV.Row
            Dim RKEYMODE = ""

            ' KeyMode holds either the initial marker text or the date of the last counted day,
            ' both encrypted.
            RKEYMODE = DeKriptiraj((Trow("KeyMode")))
            ' Only the first 10 characters are kept before they are compared or parsed as a date.
            If Len(RKEYMODE) > 10 Then
                RKEYMODE = Strings.Left(RKEYMODE, 10)
            End If


            ' Counter equals Sign minus 2511, for example Sign 2515 gives 4.
            GBROJDANA = (Trow("Sign"))
            GBROJDANA = GBROJDANA - 2511

            GKeyc = (Trow("Keyc"))

            ' One of the two fixed marker texts means counting has not started. KeyMode becomes
            ' today's date, and Sign becomes 2512, so the counter is 1.
            If RKEYMODE = "Jebi ga" Or RKEYMODE = "U kurac" Then
                Trow("KeyMode") = Kriptiraj(Now.ToShortDateString)
                Trow("Sign") = 2512
            Else
                ' On a new day the counter grows by one and is stored with the offset, so Sign
                ' 2515 becomes 2516. DateValue throws if the stored text is not a date, and both
                ' sides use the current culture's short date format.
                If Now.ToShortDateString <> DateValue(RKEYMODE).ToShortDateString Then
                    Dim GBrDana = (Trow("Sign"))
                    GBROJDANA = GBROJDANA + 1
                    Trow("Sign") = GBROJDANA + 2511
                    Trow("KeyMode") = Kriptiraj(Now.ToShortDateString)

                End If


            End If

            ' The changes are made directly on the row, and EndEdit ends any edit before the
            ' HasChanges check below.
            Trow.EndEdit()

        End If
        ' Pending changes are written back, and AcceptChanges then marks them as saved in the
        ' shared dsAdInit.
        BindingContext(dsAdInit.Tables("IntData")).EndCurrentEdit()
        If (dsAdInit.HasChanges()) Then

            Dim ws As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLP(1), "AdInitZ", "IntData", dsAdInit, tConStr)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), "AdInitZ", "IntData", dsAdInit, tConStr)

            End If

            dsAdInit.AcceptChanges()
        End If


    End Sub

    ''' <summary>
    ''' Adds a new Code 911 row without checking whether one already exists. ProcitajblokPodatke
    ''' calls it only after its search found none.
    ''' </summary>
    Public Sub DodajIntDataProiz(ByVal TDat, ByVal TIme)
        ' The same machine key as in ProcitajblokPodatke, so the Accent written here matches on
        ' this computer.
        Dim SerBrojCPV = SerijskiBrojHardDiska()
        Dim pomSer = Strings.Left(SerBrojCPV, 5)
        pomSer = Trim(PretvoriSerijskiBrojUBroj(pomSer))

        Dim StrSQLP(1) As String
        Dim ImenaTablica(1) As String

        Dim tConStr As String
        Dim TRow As DataRow

        If Authent = 1 Then
            tConStr = "Server=" & ImeServera & "; DataBase=" & "AdInitZ" & ";Integrated Security=SSPI"
        Else
            tConStr = "Server=" & ImeServera & "; DataBase=" & "AdInitZ" & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        StrSQLP(1) = "SELECT * FROM IntData"
        ImenaTablica(1) = "IntData"
        If PREKO_WEB_SERVISA = True Then
            Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = nc
            ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

            dsAdInit.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        Else

            dsAdInit.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, "AdInitZ", tConStr))
        End If

        Dim CurrDV As New DataView
        With CurrDV
            .Table = dsAdInit.Tables("IntData")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With
        Dim CurrCM As CurrencyManager = BindingContext(CurrDV)
        ' The row starts with the same encrypted fixed fields as the Code 3 row. Some of them are
        ' overwritten below.
        TRow = dsAdInit.Tables("IntData").NewRow()
        TRow("Code") = 911
        TRow("Cach") = Kriptiraj("Nordaza")
        TRow("Data") = (Kriptiraj(TDat))
        TRow("Sign") = 64
        ' Accent is the machine key followed by "1". ProcitajblokPodatke compares its first three
        ' characters with the key and reads the last one as the demo flag.
        TRow("Accent") = Kriptiraj(pomSer & "1")
        TRow("Alert") = Kriptiraj(TIme)
        TRow("KeyC") = Kriptiraj(TSerBrojKrsnk)
        TRow("KeyMode") = Kriptiraj("Jebi ga")
        ' Sign is overwritten to 2512, so the counter starts at 1, the same value UpisiIntDDatum
        ' sets when it starts counting.
        TRow("Sign") = 2512
        Dim itm As Date
        itm = DateValue(Now)
        Dim InItm = itm.ToShortDateString
        ' Cach ends up as today's short date, which ProcitajblokPodatke later decrypts into
        ' RentDatum.
        TRow("Cach") = Kriptiraj(InItm)
        dsAdInit.Tables("IntData").Rows.Add(TRow)
        TRow.EndEdit()
        BindingContext(dsAdInit.Tables("IntData")).EndCurrentEdit()
        If (dsAdInit.HasChanges()) Then

            Dim ws As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLP(1), "AdInitZ", "IntData", dsAdInit, tConStr)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), "AdInitZ", "IntData", dsAdInit, tConStr)

            End If

            dsAdInit.AcceptChanges()
        End If


    End Sub
    Private Sub chkProvjeriBaze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProvjeriBaze.CheckedChanged

    End Sub

    ''' <summary>
    ''' Clicking the checkbox sends focus back to the code box, so typing can go on.
    ''' </summary>
    Private Sub chkProvjeriBaze_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProvjeriBaze.Click
        txtSifra.Focus()

    End Sub


    ''' <summary>
    ''' Opens the language dialog and retranslates this form only when JEZIK changed. Prevedi
    ''' receives the old language so it can map the current texts to the new ones.
    ''' </summary>
    Private Sub lblJezik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblJezik.Click
        Dim StariJezik = JEZIK
        Dim fJezici As New frmJezici
        fJezici.ShowDialog()
        fJezici.Dispose()
        ' Compared with the value saved before the dialog, because frmJezici changes the global
        ' JEZIK directly.
        If JEZIK <> StariJezik Then
            Prevedi(Me, StariJezik, JEZIK)
        End If

    End Sub

    ''' <summary>
    ''' Ends the hover effect: black text and a hidden underline line.
    ''' </summary>
    Private Sub lblJezik_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblJezik.MouseLeave
        lblJezik.ForeColor = Color.Black
        lblCrta.Visible = False
    End Sub

    ''' <summary>
    ''' Hover effect: blue text and a visible underline line while the mouse is over the language
    ''' label.
    ''' </summary>
    Private Sub lblJezik_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblJezik.MouseMove
        lblJezik.ForeColor = Color.Blue

        lblCrta.Visible = True
    End Sub
End Class
