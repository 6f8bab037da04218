Imports System.Data.SqlClient

Namespace Global.DataAccessLayer

    ''' <summary>
    ''' Local counterpart of the RensaVia web service: the same calls, run straight against SQL
    ''' Server over the connection string the caller passes. Arrays of SELECTs and table names are
    ''' 1-based, as the callers fill them.
    ''' </summary>
    Public Class DataAccess

        Public Function XMLDataSetLok(ByVal Br As Integer, ByVal StrSqlPolj() As Object, ByVal ImTab() As Object, ByVal IMEBAZE As String, ByVal T_CONNECTION_STRING As String) As DataSet
            Dim ds As New DataSet
            Using cn As New SqlConnection(T_CONNECTION_STRING)
                For i As Integer = 1 To Br
                    Using da As New SqlDataAdapter(CStr(StrSqlPolj(i)), cn)
                        ' With the key the callers' Merge into their long-lived DataSets updates rows instead of adding them again.
                        da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                        da.Fill(ds, CStr(ImTab(i)))
                    End Using
                Next
            End Using
            Return ds
        End Function

        ''' <summary>Writes the inserts, updates and deletes of table IMTAB back through its SELECT.</summary>
        Public Sub UpdateDstLok(ByVal StrSqlPolj As String, ByVal IMEBAZE As String, ByVal IMTAB As String, ByVal XTDS As DataSet, ByVal SConn As String)
            ' An inserted row takes the server's IDENTITY key (new rows first get keys below zero, so none
            ' collides), so that a later update or delete of it through the same DataSet finds it.
            Dim kljuc = XTDS.Tables(IMTAB)?.PrimaryKey.FirstOrDefault(Function(c) c.AutoIncrement)
            Dim zasticen = kljuc IsNot Nothing AndAlso kljuc.ReadOnly
            If kljuc IsNot Nothing Then
                kljuc.ReadOnly = False
                Dim n = 0
                For Each r As DataRow In kljuc.Table.Select("", "", DataViewRowState.Added)
                    n -= 1 : r(kljuc) = n
                Next
            End If
            Using cn As New SqlConnection(SConn)
                Using da As New SqlDataAdapter(StrSqlPolj, cn)
                    Using cb As New SqlCommandBuilder(da)
                        AddHandler da.RowUpdated, Sub(s, e)
                                                      If kljuc Is Nothing OrElse e.StatementType <> StatementType.Insert OrElse e.Status <> UpdateStatus.Continue Then Return
                                                      Using id As New SqlCommand("SELECT @@IDENTITY", cn)
                                                          e.Row(kljuc) = id.ExecuteScalar()
                                                      End Using
                                                  End Sub
                        Try
                            da.Update(XTDS, IMTAB)
                        Finally
                            If kljuc IsNot Nothing Then kljuc.ReadOnly = zasticen
                        End Try
                    End Using
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Runs a command or batch. Returns 5 on success (as the web service's "5") and 0 on any
        ''' failure; the callers test for 5 and give their own message.
        ''' </summary>
        Public Function obaviSQLkomanduLok(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String) As Integer
            Try
                ' DROP / RESTORE / ALTER DATABASE need the database free of this program's idle pooled connections.
                If Text.RegularExpressions.Regex.IsMatch(TekSqlString, "\b(DROP|RESTORE|ALTER)\s+DATABASE\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Then SqlConnection.ClearAllPools()
                Using cn As New SqlConnection(T_CONNECTION_STRING)
                    Using cmd As New SqlCommand(TekSqlString, cn)
                        ' BACKUP / RESTORE / CREATE DATABASE may run longer than the default 30 s.
                        cmd.CommandTimeout = 0
                        cn.Open()
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                Return 5
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' 5 when the database exists, 1 when the server has no such database, 0 when the server
        ''' cannot be reached (the callers treat 0 and 1 as missing).
        ''' </summary>
        Public Function BazaPostojiLok(ByVal ImeBaze As String, ByVal T_CONNECTION_STRING As String) As Integer
            Try
                Using cn As New SqlConnection(T_CONNECTION_STRING)
                    Using cmd As New SqlCommand("SELECT COUNT(*) FROM master..sysdatabases WHERE name = @ImeBaze", cn)
                        cmd.Parameters.AddWithValue("@ImeBaze", ImeBaze)
                        cn.Open()
                        If CInt(cmd.ExecuteScalar()) > 0 Then Return 5
                        Return 1
                    End Using
                End Using
            Catch
                Return 0
            End Try
        End Function

    End Class

End Namespace
