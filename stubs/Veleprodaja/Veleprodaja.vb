' Stand-in written for this project for the suite's wholesale bookkeeping program (module 5), which
' this machine does not have. It does only that program's first start for the company and year open
' in Proizvodnja, read from the program's settings file MatIni.XML (the path given as argument, else
' the one beside this program): the wholesale warehouse in the company's warehouse list, as
' frmSkladista adds it for module 5, and the year's wholesale books, made by Proizvodnja's own
' FormirajBazuRob.
Public Module Veleprodaja

    Public Sub Main(args As String())
        Dim postava As New XmlDocument
        postava.Load(If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MatIni.XML")))
        Dim stavka = Function(ime As String) postava.SelectSingleNode("//Stavka[@type='" & ime & "']").InnerText
        ' What frmPocetak reads and sets at the login, for the wholesale module.
        ZDekl.TMODUL = 5
        ZDekl.PREKO_WEB_SERVISA = False
        ZDekl.RbFirme = stavka("RbFirme")
        ZDekl.GODINA = stavka("Godina")
        ZDekl.ImeServera = stavka("ImeServera")
        ZDekl.Authent = stavka("Authent")
        ZDekl.LoginID = stavka("LoginID")
        ZDekl.Password = stavka("Password")
        If ZDekl.Authent = 1 Then
            ZDekl.TConnStr = "Server=" & ZDekl.ImeServera & "; DataBase=" & ";Integrated Security=SSPI"
        Else
            ZDekl.TConnStr = "Server=" & ZDekl.ImeServera & "; DataBase=" & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
        End If
        ZDekl.IMELISTMDB = ZDekl.PrefiksBaza & "ListeZ" & ZDekl.RbFirme.ToString

        Funkcije.FormirajBazuRob(ZDekl.RbFirme, ZDekl.GODINA)

        ' The warehouse list gets a wholesale warehouse (Tip 1) after the last one, unless it has one.
        Using cn As New SqlConnection(New SqlConnectionStringBuilder(ZDekl.TConnStr) With {.InitialCatalog = ZDekl.IMELISTMDB}.ConnectionString)
            cn.Open()
            If CInt(New SqlCommand("SELECT COUNT(*) FROM Skladista WHERE Tip = 1", cn).ExecuteScalar()) = 0 Then
                Dim n = CInt(New SqlCommand("SELECT COALESCE(MAX(Red_br), 0) + 1 FROM Skladista", cn).ExecuteScalar())
                Dim cmd As New SqlCommand("INSERT INTO Skladista (Red_br, ImeSkl, Tip, ImeTipa) VALUES (@n, @ime, 1, 'Veleprodaja')", cn)
                cmd.Parameters.AddWithValue("@n", n)
                cmd.Parameters.AddWithValue("@ime", "Skladište" & n)
                cmd.ExecuteNonQuery()
            End If
        End Using
        Console.WriteLine("Veleprodaja: firma " & ZDekl.RbFirme & ", godina " & ZDekl.GODINA & ": veleprodajno skladište i baza " &
                          ZDekl.PrefiksBaza & "RobZ" & ZDekl.RbFirme & "_" & ZDekl.GODINA & " postoje.")
    End Sub

End Module
