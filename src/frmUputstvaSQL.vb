''' <summary>
''' On load, points the embedded browser at one fixed remote help page, so the form just displays
''' that page.
''' </summary>
Public Class frmUputstvaSQL
    Private Sub UputstvaSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure while building the address or navigating is silently skipped, leaving the
        ' browser empty.
        On Error Resume Next
        Dim pUri As Object
        pUri = New System.Uri("http://www.vendor.example/Net2/Instalacija-download/Instalacija-download-Hrvatska/UpustvaSQL.htm")
        Me.WebBrowser1.Url = pUri
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub
End Class
