Option Explicit On 
Imports System.IO
Imports System.Data.SqlClient
Imports DataAccessLayer.DataAccess

Public Class frmFormirajSchemu
    Dim TekPath
    Private WithEvents DAcc As New DataAccessLayer.DataAccess
    Dim UkBr
    ''' <summary>
    ''' StrSQLP and ImenaTablica are parallel arrays filled from index 1, so slot 0 is never used,
    ''' and UkBr holds the last filled index.
    ''' </summary>
    Dim StrSQLP(100) As String
    Dim ImenaTablica(100) As String
    Dim ImeDirSch
    ''' <summary>
    ''' Load runs before Activated, so the schema is already written when the form closes itself on
    ''' first showing.
    ''' </summary>
    Private Sub frmFormirajSchemu_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Close()
    End Sub

    Private Sub frmFormirajSchemu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ImeDirSch = "c:\NordazaSchemeZ\"
        Label2.Text = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch + ".XML"
        ' UcitajTabliceIzBaze points ZDekl.TConnStr at the new database; the program's own is put back at the end.
        Dim StariConnStr = ZDekl.TConnStr
        Try
            UcitajSnimi()
        Finally
            ZDekl.TConnStr = StariConnStr
        End Try
    End Sub

    Sub UcitajTabliceIzBaze()
        Dim StrupNazivTabele As String
        Dim brDod

        dsDataset.Clear()

        Dim s = "select * from information_schema.tables"

        ' Authent = 1 selects Windows integrated security; any other value uses the stored SQL
        ' login and password.
        If Authent = 1 Then
            TConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeSch + ";Integrated Security=SSPI"
        Else
            TConnStr = "Server=" + ImeServera + "; DataBase=" + ImeBazeSch + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If
        Dim conn As New SqlConnection(TConnStr)
        Dim cmd As New SqlCommand(s, conn)
        Dim dr As SqlDataReader
        conn.Open()
        dr = cmd.ExecuteReader
        ' Starting at 1 keeps each query and its table name at the same index in both arrays.
        brDod = 1

        While dr.Read()

            StrupNazivTabele = Trim(dr.Item("Table_name").ToString)
            If StrupNazivTabele <> "sysconstraints" And StrupNazivTabele <> "syssegments" Then
                ' Past the initial 100 slots, both arrays grow by one element per extra table.
                If brDod > UBound(StrSQLP) Then
                    ReDim Preserve StrSQLP(brDod)
                    ReDim Preserve ImenaTablica(brDod)
                End If
                ' Doubling closing brackets keeps odd names quoted, so a table named a]b becomes
                ' SELECT * FROM [a]]b].
                StrSQLP(brDod) = "SELECT * FROM [" + Replace(StrupNazivTabele, "]", "]]") + "]"
                ImenaTablica(brDod) = StrupNazivTabele
                brDod = brDod + 1
            End If
        End While

        ' UkBr equals the number of tables kept, or 0 when none are found.
        UkBr = brDod - 1
        dr.Close()
        conn.Close()

    End Sub

    Sub UcitajSnimi()
        UcitajTabliceIzBaze()

        Dim TargetPath As Object
        Dim myFenmeFen As New RensaVia.FenmeFen
        ' Both branches receive the same arrays and the new connection string, and their result is
        ' merged into dsDataset, which was cleared earlier.
        If PREKO_WEB_SERVISA = True Then
            Dim crdntls As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            myFenmeFen.PreAuthenticate = True
            myFenmeFen.Credentials = crdntls
            myFenmeFen.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDataset.Merge(myFenmeFen.XMLDataSet(UkBr, StrSQLP, ImenaTablica, ImeBazeSch, TConnStr))
        Else
            dsDataset.Merge(DAcc.XMLDataSetLok(UkBr, StrSQLP, ImenaTablica, ImeBazeSch, TConnStr))
        End If


        If Not Directory.Exists(ImeDirSch) Then
            MkDir(ImeDirSch)
        End If

        TargetPath = "c:\NordazaSchemeZ\" + ImeFajlaSch + ".XML"
        ' WriteXmlSchema writes only the table structure, not the row data.
        dsDataset.WriteXmlSchema(TargetPath)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


End Class
