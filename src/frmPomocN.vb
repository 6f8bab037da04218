' Loads help topics into a tree and shows the chosen topic's HTML page in the embedded browser.
' The load handler first merges the Pomoc table from the local AdPomoc database. It then clears
' those rows and reloads the table from pomoc.xml under PomocPath, sorted by RBSort.
' FormirajStablo turns the sorted rows into a two-level tree, and the load handler then reselects
' the node named by SelectedNodeName1 and SelectedNodeName2. Selecting a node builds a file path
' from its tag and navigates the browser there.
Option Strict Off
Option Explicit On 

Imports System.Globalization.CultureInfo
Imports System.IO
Imports DataAccessLayer
Imports Proizvodnja.RensaVia
Public Class frmPomocN
    Private TekPath As String
    ''' <summary>
    ''' Both stay -1 unless the load handler finds a node with the remembered name, and both must be
    ''' found before a selection is restored.
    ''' </summary>
    Dim SelectedNodeIndex1 = -1, SelectedNodeIndex2 = -1
    Public WithEvents DAcc As DataAccess
    Private ws As New FenmeFen()
    Private TConnStr2
    Private PomocDV As DataView
    Private PomocCM As CurrencyManager
    ''' <summary>
    ''' Only index 1 of these arrays is filled, in the load handler, and the two arrays are passed
    ''' to XMLDataSetLok together.
    ''' </summary>
    Private StrSQLP(1) As String
    Private ImenaTablica(1) As String

    Private Sub frmPomocN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Authent is forced to 1 here, so both connection-string checks below take the
        ' integrated-security branch.
        Authent = 1
        Dim TrenutniKorisnik, ImeFajla As String
        Dim TmpNode, TmpNode2
        If Authent = 1 Then
            TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";Integrated Security=SSPI"
        Else
            TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";" & "User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        DAcc = New DataAccess
        FormirajBazuAdPomoc("AdPomoc")
        TrenutniKorisnik = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        StrSQLP(1) = "SELECT * FROM Pomoc"
        ImenaTablica(1) = "Pomoc"
        If Authent = 1 Then
            ' Replaces the first connection string, so the table is read from the local AdPomoc
            ' database rather than from ImeServera.
            TConnStr2 = "Server=(local); DataBase=AdPomoc;Integrated Security=SSPI"
        Else
            TConnStr2 = "Server=(local); DataBase=AdPomoc;User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        dsPomoc.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, "AdPomoc", TConnStr2))
        PomocDV = New DataView
        With PomocDV
            .Table = dsPomoc.Tables("Pomoc")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "RBSort"    'zbog refaktoringa
        End With
        PomocCM = Me.BindingContext(PomocDV)
        ' Drops the rows merged from the database so that pomoc.xml alone supplies the table, and
        ' the view is then rebuilt on the reloaded table.
        dsPomoc.Clear()
        ' Without the file, no tree is built and Prevedi is not called.
        If Not File.Exists(Path.Combine(PomocPath, "pomoc.xml")) Then
            MsgBox("Nema fajla " & PomocPath & "\pomoc.xml")
        Else
            dsPomoc.ReadXml(Path.Combine(PomocPath, "pomoc.xml"))
            PomocDV = New DataView
            With PomocDV
                .Table = dsPomoc.Tables("Pomoc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "RBSort"    'zbog refaktoringa
            End With
            PomocCM = Me.BindingContext(PomocDV)
            PomocDV.Sort = "RBSort"

            FormirajStablo()
            ' The child name is looked up under every parent. When several parents have a child
            ' with that name, the last one scanned sets SelectedNodeIndex2, which is then used as
            ' an index under SelectedNodeIndex1.
            If SelectedNodeName1 > "" Then
                For TmpNode = 0 To TreeView1.Nodes.Count - 1
                    If TreeView1.Nodes(TmpNode).name = SelectedNodeName1 Then
                        SelectedNodeIndex1 = TmpNode
                    End If
                    For TmpNode2 = 0 To TreeView1.Nodes(TmpNode).nodes.Count - 1
                        If TreeView1.Nodes(TmpNode).nodes(TmpNode2).name = SelectedNodeName2 Then
                            SelectedNodeIndex2 = TmpNode2
                        End If
                    Next
                Next
                If SelectedNodeIndex1 > -1 And SelectedNodeIndex2 > -1 Then
                    TreeView1.SelectedNode = TreeView1.Nodes(SelectedNodeIndex1).Nodes(SelectedNodeIndex2)
                End If
                TreeView1.Focus()
            End If
            Prevedi(Me, 0, JEZIK)
        End If
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        Dim tagName, AdrHTML
        tagName = e.Node.Name
        ' The tag holds the row's AdresaHTML value set in FormirajStablo; for "x.htm" the browser
        ' opens PomocPath\x.htm as a file URI.
        AdrHTML = e.Node.Tag
        tagName = ""
        tagName = PomocPath & "\" & AdrHTML
        If tagName <> "" Then
            WebBrowser1.Navigate(New System.Uri(tagName))
            WebBrowser1.Focus()
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TreeView1.BeginUpdate()
        ' Builds a fixed sample tree with two roots, where the first root has a four-level chain
        ' under its second child.
        TreeView1.Nodes.Add("Parent")
        TreeView1.Nodes(0).Nodes.Add("Child 1")
        TreeView1.Nodes(0).Nodes.Add("Child 2")
        TreeView1.Nodes(0).Nodes(1).Nodes.Add("Grandchild")
        TreeView1.Nodes(0).Nodes(1).Nodes(0).Nodes.Add("Great Grandchild")
        TreeView1.Nodes.Add("Parent2")
        TreeView1.Nodes(1).Nodes.Add("Child 21")
        TreeView1.Nodes(1).Nodes.Add("Child 22")
        TreeView1.EndUpdate()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub FormirajStablo()
        ' An error in any row is skipped, so a child row that comes before every parent row does
        ' not stop the build.
        On Error Resume Next
        Dim TmpDRV As DataRowView
        Dim TmpDRV2 As DataRowView
        Dim Tmprow, Tmprow2 As DataRow
        Dim TmpReset As Object
        Dim i = -1, j = -1
        TreeView1.BeginUpdate()
        TreeView1.Nodes.Clear()
        ' Rows arrive in RBSort order, and each child row attaches to the latest parent above it.
        ' For ParentChild values 0,1,1,0,1, the first root gets two children and the second gets
        ' one. TmpReset restarts at -1 for each parent, so child indexes begin at 0.
        For Each TmpDRV In PomocDV
            Tmprow = TmpDRV.Row
            If Tmprow("ParentChild") = 0 Then ' parent
                TreeView1.Nodes.Add(Tmprow("Tekst").ToString())
                i += 1
                TreeView1.Nodes(i).Name = Tmprow("Ime")
                TreeView1.Nodes(i).tag = Tmprow("AdresaHTML")
                TmpReset = -1
            End If
            If Tmprow("ParentChild") = 1 Then ' Parents children
                TreeView1.Nodes(i).Nodes.Add(Tmprow("Tekst").ToString())
                TmpReset += 1
                TreeView1.Nodes(i).Nodes(TmpReset).Name = Tmprow("Ime")
                TreeView1.Nodes(i).Nodes(TmpReset).tag = Tmprow("AdresaHTML")
            End If
        Next
        ' The view is disposed once the tree holds each row's name, text and page address.
        PomocDV.Dispose()
        TreeView1.EndUpdate()
    End Sub
  
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    End Sub
 
End Class
