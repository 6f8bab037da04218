' Finds, for one item code, the stock row that comes before a given entry and stores its balances,
' stock, prices, Idb and type in the shared ZDekl fields. It also checks whether an Ids value is
' already used among a document's lines. ProcitajPrethodniRedN works on a copy of the caller's
' table, sorted by RbTK and filtered to the code, and walks it through a CurrencyManager. Any
' branch without a predecessor, and any exception, leaves those fields at zero.
Imports DataAccessLayer


Partial Module SkladisneFunkcije

    Private WithEvents DAcc As DataAccess

    Public Sub ProcitajPrethodniRedN(ByVal TForm, ByVal FTable, ByVal FSifra, ByVal TDV, ByVal TCM, ByVal TSIds, ByVal TIP)
        Try
            Dim CSaldaTable As DataTable
            Dim CSaldaView As New DataView
            ' The copy is sorted and filtered, so the caller's table and its bindings keep their
            ' order and position.
            CSaldaTable = FTable.Copy
            CSaldaView = New DataView
            CSaldaView.Table = CSaldaTable
            CSaldaView.Sort = "RbTK"
            CSaldaView.RowFilter = "Sifra='" + FSifra + "'"
            ' A new DataView gets its own CurrencyManager, so setting Position here selects rows
            ' only in this filtered, sorted view.
            Dim TCM1 = CType(TForm.BindingContext(CSaldaView), CurrencyManager)
            Dim TRVM1 As DataRowView, Pos As Object
            ' With TIP 0 the Idb of the first row becomes the value searched for in the Ids
            ' column; the assignment changes only the local copy of TSIds.
            If TIP = 0 Then
                TCM1.Position = 0
                TRVM1 = CType(TCM1.Current, DataRowView)
                TSIds = TRVM1("Idb")
            End If

            ' An empty TDV means no previous entry, so the zero branch runs.
            If TDV.Count > 0 Then
                ' Pos is the entry's index in the RbTK order. For example, Pos 3 makes index 2 the
                ' predecessor.
                Pos = Funkcije._findRowJedanPoJedan0(TSIds, "Ids", TCM1, CSaldaView)
                If Pos > -1 Then
                    ' Pos 0 is the first row for the code, which has no predecessor.
                    If Pos > 0 Then
                        TCM1.Position = Pos - 1
                        TRVM1 = CType(TCM1.Current, DataRowView)
                        ZDekl.PrethNSaldo = TRVM1("NSaldo")
                        ZDekl.PrethPSaldo = TRVM1("PSaldo")
                        ZDekl.PrethStanje = TRVM1("Stanje")
                        If IsDBNull(ZDekl.PrethNSaldo) Then ZDekl.PrethNSaldo = 0
                        If IsDBNull(ZDekl.PrethPSaldo) Then ZDekl.PrethPSaldo = 0
                        If IsDBNull(ZDekl.PrethStanje) Then ZDekl.PrethStanje = 0
                        ZDekl.PrethJedCj = TRVM1("Jed_cj")
                        ZDekl.PrethIDB = TRVM1("Idb")
                        ZDekl.PrethTip = TRVM1("Tip")
                        ZDekl.PrethPC = TRVM1("PC")

                        ' When the predecessor is of type NIVELACIJE and exists at Pos - 1 of at
                        ' least 1, the row at Pos - 2 is also read, and its Jed_cj and PC replace
                        ' the values just read.
                        If ZDekl.PrethTip = Dekl.NIVELACIJE Then
                            If Pos > 1 Then
                                TCM1.Position = Pos - 2
                                TRVM1 = CType(TCM1.Current, DataRowView)
                                ZDekl.PretPrethPSaldo = TRVM1("PSaldo")
                                Dekl.PretPrethStanje = TRVM1("Stanje")
                                If IsDBNull(ZDekl.PrethNSaldo) Then ZDekl.PrethNSaldo = 0
                                If IsDBNull(ZDekl.PrethPSaldo) Then ZDekl.PrethPSaldo = 0
                                If IsDBNull(ZDekl.PrethStanje) Then ZDekl.PrethStanje = 0
                                ZDekl.PrethJedCj = TRVM1("Jed_cj")
                                ZDekl.PrethPC = TRVM1("PC")

                            End If
                        End If
                    Else
                        ZDekl.PrethNSaldo = 0
                        ZDekl.PrethPSaldo = 0
                        ZDekl.PrethStanje = 0
                        ZDekl.PrethJedCj = 0
                        ZDekl.PrethIDB = 0
                        ZDekl.PrethTip = 0
                        ZDekl.PrethPC = 0
                    End If
                Else
                    ' When the search gives a negative position, the last row in the view is used
                    ' as the predecessor.
                    TCM1.Position = TCM1.Count - 1
                    TRVM1 = CType(TCM1.Current, DataRowView)
                    ZDekl.PrethNSaldo = TRVM1("NSaldo")
                    ZDekl.PrethPSaldo = TRVM1("PSaldo")
                    ZDekl.PrethStanje = TRVM1("Stanje")
                    ZDekl.PrethJedCj = TRVM1("Jed_cj")
                    ZDekl.PrethIDB = TRVM1("Idb")
                    ZDekl.PrethTip = TRVM1("Tip")
                    ZDekl.PrethPC = TRVM1("PC")

                    ' Only this branch also turns null Jed_cj and PC into zero.
                    If IsDBNull(ZDekl.PrethNSaldo) Then ZDekl.PrethNSaldo = 0
                    If IsDBNull(ZDekl.PrethPSaldo) Then ZDekl.PrethPSaldo = 0
                    If IsDBNull(ZDekl.PrethStanje) Then ZDekl.PrethStanje = 0
                    If IsDBNull(ZDekl.PrethJedCj) Then ZDekl.PrethJedCj = 0
                    If IsDBNull(ZDekl.PrethPC) Then ZDekl.PrethPC = 0
                End If
            Else
                ZDekl.PrethNSaldo = 0
                ZDekl.PrethPSaldo = 0
                ZDekl.PrethStanje = 0
                ZDekl.PrethJedCj = 0
                ZDekl.PrethIDB = 0
                ZDekl.PrethTip = 0
                ZDekl.PrethPC = 0
            End If
        Catch ex As Exception
            ' Errors are shown, and the previous values are reset to zero as for an entry with no predecessor.
            ZDekl.PrethNSaldo = 0
            ZDekl.PrethPSaldo = 0
            ZDekl.PrethStanje = 0
            ZDekl.PrethJedCj = 0
            ZDekl.PrethIDB = 0
            ZDekl.PrethTip = 0
            ZDekl.PrethPC = 0
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>True where a line of DokStavke other than osim, deleted ones included, already has this Ids.</summary>
    Public Function IdsZauzet(ByVal DokStavke As DataTable, ByVal ids As String, Optional ByVal osim As DataRow = Nothing) As Boolean
        For Each r As DataRow In DokStavke.Rows
            ' osim lets a caller skip the line being edited, so its own Ids doesn't count as
            ' taken.
            If r Is osim Then Continue For
            Dim v As Object
            ' Reading the current version of a deleted row throws, so its Original value is used.
            ' A deleted line that is not yet saved still holds its Ids.
            If r.RowState = DataRowState.Deleted Then
                v = r.Item("Ids", DataRowVersion.Original)
            Else
                v = r.Item("Ids")
            End If
            ' Values are compared as strings, and null Ids never match.
            If Not IsDBNull(v) AndAlso v.ToString = ids Then Return True
        Next
        Return False
    End Function

End Module
