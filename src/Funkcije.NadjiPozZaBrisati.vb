' Finds the row index holding a given value, one function over a table column and one over a view
' field. Both return -1 on no match, on a Nothing first argument, or after showing an error
' message. A third returns the application base directory.
Imports System.Data.SqlClient


Partial Module Funkcije

    Function NadjiPozZaBrisati(ByVal TDs, ByVal TTbl, ByVal TCol, ByVal TRijec)
        Try
            Dim nasao As Boolean = False
            If TDs Is Nothing Then Return -1
            Dim temp As String = TRijec
            Dim i As Integer = 0
            For i = 0 To TTbl.Rows.Count - 1
                If IsDBNull(TTbl.Rows(i).Item(TCol)) Then Continue For
                ' Exit For leaves i on the matching row; the loop itself compares exactly, case
                ' included.
                If TTbl.Rows(i).Item(TCol) = temp Then nasao = True : Exit For
            Next
            ' With no match, i has run past the last row, so the flag decides the result.
            Return If(nasao, i, -1)


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return -1
        End Try
    End Function

    Function NadjiPozDVZaBrisati(ByVal TDv, ByVal TField, ByVal TRijec)
        Try
            Dim nasao As Boolean = False
            If TDv Is Nothing Then Return -1

            Dim temp As String = TRijec
            Dim i As Integer = 0
            For i = 0 To TDv.Count - 1
                If IsDBNull(TDv(i).Item(TField)) Then Continue For
                ' UCase on both sides makes "abc" match "ABC".
                If UCase(TDv(i).Item(TField)) = UCase(temp) Then nasao = True : Exit For
            Next
            Return If(nasao, i, -1)


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return -1
        End Try
    End Function

    Function App_path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

End Module
