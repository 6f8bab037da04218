''' <summary>
''' Shows help pages: a tree of topics drives a web browser control, and each topic node's Name maps
''' to an HTML file under PomocPath. On load, the form searches the tree for the names in
''' ZDekl.SelectedNodeName1 and SelectedNodeName2. If both are found, it selects that child node,
''' which raises AfterSelect and so opens its page. The two index fields carry the search result
''' from the loops to the selection step.
''' </summary>
Public Class frmPomoc

    Dim TekPath As String
    ''' <summary>
    ''' Both indexes start at -1, meaning not found. They are Object fields because no As clause is
    ''' given.
    ''' </summary>
    Dim SelectedNodeIndex1 = -1
    Dim SelectedNodeIndex2 = -1

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim nm = e.Node.Name
        Dim path = ""

        ' Only the node names listed here have a page. Any other node leaves path empty.
        Select Case nm
            Case "ndUvod"
                path = PomocPath & "\Uvod.htm"
            Case "ndInstalacija"
                path = PomocPath & "\Instalacija.html"
            Case "ndFirme"
                path = PomocPath & "\Firme.html"

            Case "ndEdicije"
                path = PomocPath & "\Edicije, verzije i paketi.html"
            Case "ndPaketi"
                path = PomocPath & "\Paketi.html"

            Case "ndNavigacija"
                path = PomocPath & "\Navigacija.html"
            Case "ndMrezniRad"
                path = PomocPath & "\Mrezni rad.html"
            Case "ndStrukturaPod"
                path = PomocPath & "\Struktura podataka.html"
            Case "ndKupDob"
                path = PomocPath & "\Kupci i dobavljači.html"
            Case "ndKIRiKPR"
                path = PomocPath & "\KIR i KPR.html"
            Case "ndListaArtikala"
                path = PomocPath & "\Lista artikala.html"

            Case "ndIspisi"
                path = PomocPath & "\Ispisi izvestaja.htm"
            Case "ndPrenosPodataka"
                path = PomocPath & "\Prijenos podataka na drugi računar.html"
            Case "ndArhiviranje"
                path = PomocPath & "\Spremanje u arhivu.html"
            Case "ndSQLServer"
                path = PomocPath & "\SQL Server.htm"

            Case "ndFin"
                path = PomocPath & "\Fin\FinUvod.html"
            Case "ndVasPrvi"
                path = PomocPath & "\Fin\Vaš prvi dokument.html"
            Case "ndOsnKont"
                path = PomocPath & "\Fin\Osnovna konta.html"
            Case "ndPocSt"
                path = PomocPath & "\Fin\Početno stanje.html"
            Case "ndNalozi"
                path = PomocPath & "\Fin\Nalozi za knjženje.html"

            Case "ndVasPrviRob"
                path = PomocPath & "\Rob\Prvi prijem.html"
            Case "ndFakturisanje"
                path = PomocPath & "\Rob\Fakturisanje.html"

            Case "ndVasPrviMat"
                path = PomocPath & "\Mat\Prijem i izdavanje.html"

            Case "ndVasPrviMlp"
                path = PomocPath & "\Malopr\Kalkulacija i prodaja.html"

            Case "ndPla"
                path = PomocPath & "\Pla\PlaUvod.html"
            Case "ndVasPrviPla"
                path = PomocPath & "\Pla\Obracun zarada.html"

            Case "ndRob"
                path = PomocPath & "\Rob\RobUvod.html"
            Case "ndmlp"
                path = PomocPath & "\Malopr\MaloprUvod.html"

        End Select

        ' An empty path means the node has no page, so the browser keeps showing whatever it had
        ' before.
        If path <> "" Then
            ' New Uri needs an absolute path here, and a relative PomocPath would make it throw
            ' UriFormatException. Focus then moves to the browser so keyboard input goes to the
            ' page.
            WebBrowser1.Navigate(New Uri(path))
            WebBrowser1.Focus()
        End If

    End Sub

    Private Sub frmPomoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The search runs only when a first name is set, because the comparison with an empty
        ' string is true for any non-empty name.
        If ZDekl.SelectedNodeName1 > "" Then
            Dim i
            For i = 0 To TreeView1.Nodes.Count - 1
                Dim c = TreeView1.Nodes.Item(i).name
                If c = ZDekl.SelectedNodeName1 Then
                    SelectedNodeIndex1 = i
                End If
                Dim j
                ' Children are searched under every top-level node, not only the one matching the
                ' first name. The last matching child position anywhere in the tree is the one
                ' kept.
                For j = 0 To TreeView1.Nodes.Item(i).nodes.Count - 1
                    Dim d = TreeView1.Nodes.Item(i).nodes(j).name
                    If d = ZDekl.SelectedNodeName2 Then
                        SelectedNodeIndex2 = j
                    End If
                Next
            Next

            If SelectedNodeIndex1 >= 0 AndAlso SelectedNodeIndex2 >= 0 Then
                ' Setting SelectedNode raises AfterSelect, which loads the matching page. When
                ' either name is not found, nothing is selected and no page is opened here.
                TreeView1.SelectedNode = TreeView1.Nodes.Item(SelectedNodeIndex1).Nodes(SelectedNodeIndex2)
            End If
            TreeView1.Focus()
        End If
        ' This runs on every load, after the selection step, whether or not a name was set.
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub

    ''' <summary>
    ''' Walks the same two levels as the load search and shows each top-level and child name in a
    ''' message box. It updates the index fields but never selects a node, so the page shown does
    ''' not change.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i
        For i = 0 To TreeView1.Nodes.Count - 1
            Dim c = TreeView1.Nodes.Item(i).name

            MsgBox(c)

            If c = ZDekl.SelectedNodeName1 Then
                SelectedNodeIndex1 = i
            End If
            Dim j
            For j = 0 To TreeView1.Nodes.Item(i).nodes.Count - 1
                Dim d = TreeView1.Nodes.Item(i).nodes(j).name
                MsgBox(d)

                If d = ZDekl.SelectedNodeName2 Then
                    SelectedNodeIndex2 = j
                End If
            Next
        Next

    End Sub

    Private Sub TreeView1_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.ParentChanged

    End Sub
End Class
