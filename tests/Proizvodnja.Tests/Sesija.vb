Imports System.Data.SqlClient
Imports Proizvodnja

''' <summary>
''' Logs in once for all tests the way a user does on the login dialog frmPocetak: "L" opens
''' frmLoginN, where the SQL Server stand-in is given with a SQL login, then "Nastavi" creates the
''' company's databases. The main window is not shown: its Shown handler ends in the licence check,
''' and the tests begin behind it.
''' </summary>
<SetUpFixture>
Public Class Sesija

    Friend Shared ReadOnly Server As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_PORT"), "1433")
    Friend Shared Glavna As frmGlavna

    <OneTimeSetUp>
    Public Sub Prijava()
        IO.File.Delete(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MatIni.XML"))
        Ekran.Ponisti()
        Ekran.KadSeOtvori(Of frmLoginN)(Sub(f)
                                            f.txtServer.Text = Server
                                            f.rbtLozinka.Checked = True
                                            f.txtLoginID.Text = "sa"
                                            f.txtLozinka.Text = "lozinka"
                                            f.btnLogiraj.PerformClick()
                                        End Sub)
        Ekran.KadSeOtvori(Of frmPocetak)(Sub(f)
                                             f.Button13.PerformClick()
                                             ' The first employee, whom the login adds to an empty list.
                                             Ekran.Tipkaj(f.txtSifra, "121212")
                                             f.button1.PerformClick()
                                         End Sub)
        ZDekl.TMODUL = 11 ' the module, as the main window's Shown handler sets it
        Glavna = New frmGlavna
        Dim poc As New frmPocetak With {.glForm = Glavna}
        poc.ShowDialog()
        ' The date formats that the login stored, as the main window's Shown handler reads them on
        ' the next start.
        Funkcije.ProcitajInterxp()
        Assert.That(ZDekl.IMEMDB, [Is].EqualTo("MatZ1_" & ZDekl.GODINA), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Runs a query on one of the company's databases, straight through SqlClient, with @p0, @p1... taken from vrijednosti.</summary>
    Friend Shared Function Upit(baza As String, sql As String, ParamArray vrijednosti() As Object) As DataTable
        Dim t As New DataTable
        Using da As New SqlDataAdapter(sql, "Server=" & Server & ";Database=" & baza & ";User Id=sa;Password=lozinka")
            da.SelectCommand.Parameters.AddRange(vrijednosti.Select(Function(v, i) New SqlParameter("@p" & i, v)).ToArray())
            da.Fill(t)
        End Using
        Return t
    End Function

    ''' <summary>Runs sql on baza with @p0, @p1... taken from vrijednosti.</summary>
    Friend Shared Sub Izvrsi(baza As String, sql As String, ParamArray vrijednosti() As Object)
        Using cn As New SqlConnection("Server=" & Server & ";Database=" & baza & ";User Id=sa;Password=lozinka;Pooling=false"), cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddRange(vrijednosti.Select(Function(v, i) New SqlParameter("@p" & i, v)).ToArray())
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
