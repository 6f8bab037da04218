' Stores and reads named values in an XML file, and searches bound tables and views for rows by a
' key. Each XML routine loads the file at TPth, requires a Postava element and addresses an item
' as a Stavka element by its type attribute; the writing routines save the whole file back. The
' search routines scan a DataTable, a DataView or a CurrencyManager's list by exact, normalized or
' prefix match and return a row index or -1, and several of them move the CurrencyManager's
' position to that result. The sorted searches briefly set DataView.Sort to the searched field so
' that DataView.Find can be used, then restore the caller's sort, some of them translating the
' index through PozicijaPoSortu.
Imports System.Xml
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel
Imports C1.Win.C1TrueDBGrid

Partial Module Funkcije

    ''' <summary>
    ''' Sets the text of the first Stavka whose type attribute equals Naziv; nothing is added when
    ''' no such item exists, and with On Error Resume Next a failed load or save is passed over
    ''' silently. The file is rewritten whenever a Postava element exists, even if no item matched.
    ''' </summary>
    Public Sub PromijeniStavku(ByVal TPth, ByVal Naziv, ByVal Vrijednost)
        On Error Resume Next
        Dim xDoc As New XmlDocument

        xDoc.Load(TPth)

        Dim xNode As XmlNode = xDoc.SelectSingleNode("//Postava")

        Dim objects As XmlElement
        If xNode IsNot Nothing Then
            If TypeOf (xNode) Is XmlElement Then
                objects = xNode
            End If

            ' The Stavka search runs over the whole document, not just under Postava; Postava only
            ' decides whether the search is made at all.
            xNode = xDoc.SelectSingleNode("//Stavka[@type='" + Naziv + "']")

            If xNode IsNot Nothing Then
                Dim Stavka As XmlElement = xNode
                Stavka.InnerText = Vrijednost
            End If

            xDoc.Save(TPth)


        Else
        End If

    End Sub

    ''' <summary>
    ''' Appends a new Stavka under Postava without checking for an existing one, so two calls with
    ''' the same Naziv leave two items, and the SelectSingleNode lookups then see only the first in
    ''' document order. Unlike PromijeniStavku, load and save errors reach the caller.
    ''' </summary>
    Public Sub dodaj_stavku(ByVal TPth, ByVal Naziv, ByVal Vrijednost)
        Dim xDoc As New XmlDocument

        xDoc.Load(TPth)
        Dim xNode As XmlNode = xDoc.SelectSingleNode("//Postava")

        Dim objects As XmlElement
        If xNode IsNot Nothing Then
            If TypeOf (xNode) Is XmlElement Then
                objects = xNode
            End If

            Dim newListItem As XmlElement
            newListItem = InsertTextNode(xDoc, objects, "Stavka", Vrijednost)
            newListItem.SetAttribute("type", Naziv)
            xDoc.Save(TPth)

        Else
        End If

    End Sub

    ''' <summary>
    ''' Creates an element named strTag holding strText as one text node, appends it as the last
    ''' child of xNode and returns it, so the caller can set attributes before saving.
    ''' </summary>
    Function InsertTextNode(ByVal xDoc As XmlDocument, ByVal xNode As XmlNode, ByVal strTag As String, ByVal strText As String) As XmlElement
        Dim node As XmlNode = xDoc.CreateElement(strTag)
        node.AppendChild(xDoc.CreateTextNode(strText))
        xNode.AppendChild(node)
        Return node
    End Function


    ''' <summary>
    ''' Shows the item's text in a message box; when the item or Postava is absent nothing is shown.
    ''' </summary>
    Public Sub ProcitajStavku(ByVal TPth, ByVal Naziv)

        Dim xDoc As New XmlDocument

        xDoc.Load(TPth)

        Dim xNode As XmlNode = xDoc.SelectSingleNode("//Postava")
        Dim objects As XmlElement
        If xNode IsNot Nothing Then
            If TypeOf (xNode) Is XmlElement Then
                objects = xNode
            End If
            xNode = xDoc.SelectSingleNode("//Stavka[@type='" + Naziv + "']")

            If xNode IsNot Nothing Then
                Dim Stavka As XmlElement = xNode
                MsgBox(Stavka.InnerText, MsgBoxStyle.OkOnly)
            End If

        Else
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when Postava exists and a Stavka of type Naziv exists anywhere in the
    ''' document; otherwise False.
    ''' </summary>
    Public Function StavkaPostoji(ByVal TPth, ByVal Naziv)
        Dim xDoc As New XmlDocument

        xDoc.Load(TPth)

        Dim xNode As XmlNode = xDoc.SelectSingleNode("//Postava")
        Dim objects As XmlElement
        If xNode IsNot Nothing Then
            If TypeOf (xNode) Is XmlElement Then
                objects = xNode
            End If

            xNode = xDoc.SelectSingleNode("//Stavka[@type='" + Naziv + "']")

            If xNode IsNot Nothing Then
                Dim Stavka As XmlElement = xNode
                StavkaPostoji = True
            Else
                StavkaPostoji = False
            End If

        Else
            StavkaPostoji = False
        End If
    End Function

    ''' <summary>
    ''' Returns the index in TTbl.Rows of the first row whose TCol text starts with Rijec, or -1;
    ''' any exception is shown to the user and also gives -1.
    ''' </summary>
    Public Function NadjiPozLikeZaBrisati(ByVal TDs, ByVal TTbl, ByVal TCol, ByVal Rijec)

        Dim Nadjen As Boolean
        Dim c As Integer
        Dim r As String
        Dim SadrzajPolja As String
        Try

            Nadjen = False
            r = Rijec

            For c = 0 To TTbl.Rows.Count - 1
                If IsDBNull(TTbl.Rows(c).Item(TCol)) Then Continue For
                SadrzajPolja = TTbl.Rows(c).Item(TCol)
                ' This is a case-sensitive prefix match in Rows order, and an empty Rijec matches
                ' the first row. DBNull cells are skipped.
                If Left(SadrzajPolja, Len(r)) = r Then
                    Nadjen = True
                    Exit For
                End If

            Next c
            ' After Exit For, c still holds the matching index; had the loop run out, c would be
            ' Rows.Count, which is why the Nadjen flag decides the result. For rows "Ana", "Bor",
            ' "Borna" and Rijec "Bor", c is 1.
            If Nadjen Then NadjiPozLikeZaBrisati = c Else NadjiPozLikeZaBrisati = -1
            Exit Function

        Catch Err As Exception
            MessageBox.Show(Err.Message)
            NadjiPozLikeZaBrisati = -1
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Case-insensitive prefix search over a DataView in its current order, giving the view index
    ''' or -1. A DBNull cell is compared as a fixed placeholder text instead of being skipped.
    ''' </summary>
    Public Function NadjiPozDVLike(ByVal TDv, ByVal TField, ByVal Rijec)
        Try
            Dim Nadjen As Boolean
            Dim SadrzajPolja As String
            Dim r As String
            Dim c As Integer
            Nadjen = False
            ' A missing view gives -1, and so does any later error, through the Catch.
            If TDv Is Nothing Then NadjiPozDVLike = -1 : Exit Function
            r = Rijec
            For c = 0 To TDv.Count - 1
                If Not IsDBNull(TDv(c).Item(TField)) Then
                    SadrzajPolja = TDv(c).Item(TField)
                Else : SadrzajPolja = "xxyyxx"
                End If
                ' For Rijec "bo" and a cell "Borna", Left gives "Bo", both sides upper-case to
                ' "BO", and that row matches.
                If UCase(Left(SadrzajPolja, Len(r))) = UCase(r) Then
                    Nadjen = True
                    Exit For
                End If
            Next c
            If Nadjen Then NadjiPozDVLike = c Else NadjiPozDVLike = -1
            Exit Function

        Catch Err As Exception
            NadjiPozDVLike = -1
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Finds through IBindingList.Find the first list item whose field property equals rijec, moves
    ''' the CurrencyManager there and returns that index.
    ''' </summary>
    Function _findRowStara(ByVal rijec As String, ByVal field As String _
      , ByVal TCM As CurrencyManager, ByVal TDV As DataView) As Object
        Dim pd As System.ComponentModel.PropertyDescriptor = TCM.GetItemProperties()(field)
        Dim bindinglist As IBindingList = TCM.List
        Dim iPoz As Integer
        iPoz = bindinglist.Find(pd, rijec)
        TCM.Position = iPoz
        Return iPoz
    End Function
    ''' <summary>
    ''' Exact search on field that keeps the caller's sort: the view is re-sorted by field so
    ''' DataView.Find can be used, then the found row is located again under the original sort.
    ''' </summary>
    Function _findRow_NovZbrst(ByVal rijec As String, ByVal field As String _
       , ByVal TCM As CurrencyManager, ByVal TDV As DataView) As Object

        'stara pozicija prije traženja
        Dim OldPos
        OldPos = TCM.Position
        Dim TempSort As Object = TDV.Sort
        Dim iF2 ' drugo polje
        Dim VrF2 As Object ' vrijednost drugog polja
        iF2 = ""
        Dim OldF1 ' staro polje zadnjeg indeksa
        Dim OldV1 ' vrijednost polja zadnjeg indeksa
        OldV1 = ""
        Dim UpoK
        Dim UpoV
        UpoK = ""
        UpoV = ""

        Dim i2Sort
        Dim UPoz As Integer
        Dim UP As Integer
        Dim UK(1) ' ukupni niz ključeva
        Dim Kljuc
        Dim NovaPoz As Integer

        Dim NewD
        ' For Sort "Naziv, Sifra", i2Sort is 6, so OldF1 and iF2 become "Naziv", OldV1 becomes
        ' "Sifra" and NewD is True; with no comma the whole sort stays in OldF1.
        i2Sort = InStr(TempSort, ",")
        NewD = False

        If i2Sort <> 0 Then
            OldF1 = Left(TempSort, i2Sort - 1)
            iF2 = Trim(Left(TempSort, i2Sort - 1))
            OldV1 = Trim(Right(TempSort, Len(TempSort) - i2Sort))
            NewD = True
        Else
            OldF1 = TempSort

        End If

        TDV.Sort = field
        UPoz = TDV.Find(rijec)
        If UPoz > -1 Then
            UP = UPoz
        Else
            ' When the text key is not found, a numeric rijec is retried as a number, so "12" can
            ' find 12 in a numeric column.
            Kljuc = rijec
            If IsNumeric(rijec) Then Kljuc = Val(rijec)
            UP = TDV.Find(Kljuc)
        End If

        ' With a single-column sort, the found row's index under the original sort is returned
        ' and the cursor is not moved.
        If NewD = False Then
            _findRow_NovZbrst = PozicijaPoSortu(TDV, UP, TempSort)
            Exit Function
        End If

        If UP > -1 Then
            ' This position is set while the view is still sorted by field, so, with TCM over this
            ' view, TCM.Current is the found row.
            TCM.Position = UP

            Dim DRV As DataRowView
            Dim DR As DataRow
            Dim Brojac
            DRV = TCM.Current
            DR = DRV.Row
            ' DataRow.Item throws when the table has no column named Counter, so this path needs
            ' one.
            Brojac = DR.Item("Counter")
            If Trim(TempSort) <> "" Then
                VrF2 = DR.Item(OldF1)
                TDV.Sort = TempSort

                If NewD = False Then
                    NovaPoz = TDV.Find(VrF2)
                Else
                    UpoK = DR.Item(iF2)
                    UpoV = DR.Item(OldV1)
                    ' DataView.Find with an array matches the sort columns in order, so UK holds
                    ' the row's values of the first and second sort column; the result is that
                    ' row's index under the restored sort, or that of another row sharing both
                    ' values.
                    UK(0) = UpoK
                    UK(1) = UpoV

                    NovaPoz = TDV.Find(UK)
                End If


                TCM.Position = NovaPoz
                _findRow_NovZbrst = NovaPoz
            Else
                TDV.Sort = TempSort
                _findRow_NovZbrst = _findRowJedanPoJedan0(rijec, field, TCM, TDV)

            End If

        Else
            _findRow_NovZbrst = -1
        End If


        ' Restores the caller's sort on the two-column paths, the -1 result included; the
        ' single-column path has already restored it in PozicijaPoSortu.
        TDV.Sort = TempSort
    End Function
    ''' <summary>Sorts TDV by Sort and gives the index there of the row that stood at Poz before (-1 where Poz is -1).</summary>
    Private Function PozicijaPoSortu(ByVal TDV As DataView, ByVal Poz As Integer, ByVal Sort As Object) As Integer
        Dim DRn As DataRow = Nothing
        If Poz > -1 Then DRn = TDV(Poz).Row
        ' The sort is applied before the -1 check, so the caller's sort comes back even when
        ' nothing was found.
        TDV.Sort = Sort
        If DRn Is Nothing Then Return -1
        For Poz = 0 To TDV.Count - 1
            ' Rows are compared by reference, so the exact row is found even when other rows share
            ' its key values.
            If TDV(Poz).Row Is DRn Then Return Poz
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Exact search that sorts by field for DataView.Find and moves the CurrencyManager to the
    ''' result, -1 included.
    ''' </summary>
    Function _findRowJedanPoJedan0N(ByVal rijec As String, ByVal field As String _
            , ByVal TCM As CurrencyManager, ByVal TDV As DataView) As Object

        'stara pozicija prije traženja
        Dim OldPos
        OldPos = TCM.Position
        Dim OldSort As Object = TDV.Sort

        ' DataView.Find searches only the sort key columns, so the view must be sorted by field
        ' before the call.
        TDV.Sort = field
        Dim TekPoz As Integer
        ' The position returned and set is the found row's under the original sort.
        TekPoz = PozicijaPoSortu(TDV, TDV.Find(rijec), OldSort)

        TCM.Position = TekPoz
        _findRowJedanPoJedan0N = TekPoz

        TCM.Position = TekPoz
    End Function

    ''' <summary>
    ''' Linear scan in view order returning the view index of the first row whose field equals rijec
    ''' as text, or -1; it neither moves the CurrencyManager nor changes the sort.
    ''' </summary>
    Function _findRowJedanPoJedanZaBrisati(ByVal rijec As String, ByVal field As String _
       , ByVal TCM As CurrencyManager, ByVal TDV As DataView, ByVal Prazno As String) As Object

        Dim DRV As DataRowView
        Dim DR As DataRow
        Dim VrijednostPolja
        Dim DB
        _findRowJedanPoJedanZaBrisati = -1
        DB = 0

        For Each DRV In TDV
            DR = DRV.Row
            VrijednostPolja = DRV.Item(field)
            If Not IsDBNull(VrijednostPolja) Then
            ' A numeric value not ending in a dot is rewritten as a plain number, so a stored "01"
            ' becomes "1" and matches rijec "1", while "1." stays as it is.
            If Right(VrijednostPolja, 1) <> "." Then
                'kada je brojčana vrijednost pred tačkom je nula ispred, kao na pimjer 01
                If IsNumeric(VrijednostPolja) Then VrijednostPolja = Format(VrijednostPolja, "General number")
            End If
            If rijec = VrijednostPolja Then
                _findRowJedanPoJedanZaBrisati = DB
                Exit For
            End If
            End If
            ' DB counts every row, DBNull rows too, so it stays equal to the view index.
            DB = DB + 1
        Next

    End Function

    ''' <summary>
    ''' Linear scan in view order comparing by the cell's kind: numbers by normalized form, dates by
    ''' day, other text ignoring case and outer spaces; it moves the CurrencyManager to the view
    ''' index found, or to -1.
    ''' </summary>
    Function _findRowJedanPoJedan0(ByVal rijec As String, ByVal field As String _
   , ByVal TCM As CurrencyManager, ByVal TDV As DataView) As Object

        Dim DRV As DataRowView
        Dim DR As DataRow
        Dim VrijednostPolja
        ' The function result serves as scratch space for normalized values during the loop and is
        ' overwritten with TekPoz at the end.
        _findRowJedanPoJedan0 = ""
        Dim TekPoz
        TekPoz = -1

        ' An empty search word is replaced by a fixed word, so it is not matched against cells
        ' that were DBNull and became empty.
        If rijec = "" Then rijec = "xxGrijak43211"

        Dim DB
        DB = 0
        For Each DRV In TDV
            DR = DRV.Row
            VrijednostPolja = DRV.Item(field)
            'kada je brojčana vrijednost pred tačkom je nula ispred, kao na pimjer 01
            If IsDBNull(VrijednostPolja) Then VrijednostPolja = ""
            If Right(VrijednostPolja, 1) <> "." Then
                If IsNumeric(VrijednostPolja) Then VrijednostPolja = Format(VrijednostPolja, "General number")
            End If
            If IsNumeric(VrijednostPolja) Then
                If IsNumeric(rijec) Then
                    ' For rijec "007" and a cell 7, both sides format as "7" and the row matches.
                    _findRowJedanPoJedan0 = Format(rijec, "General number")
                    If _findRowJedanPoJedan0 = VrijednostPolja Then
                        TekPoz = DB
                        Exit For
                    End If
                End If

                If rijec = VrijednostPolja Then
                    TekPoz = DB
                    Exit For
                End If
            ElseIf IsDate(VrijednostPolja) Then
                If IsDate(rijec) Then
                    Dim DatVal As Date
                    ' Both sides are parsed with DateValue and compared as short date strings, so
                    ' differently written forms of the same day match and any time of day is
                    ' dropped.
                    DatVal = DateValue(rijec)
                    _findRowJedanPoJedan0 = DatVal.ToShortDateString
                    DatVal = DateValue(VrijednostPolja)
                    VrijednostPolja = DatVal.ToShortDateString
                    If _findRowJedanPoJedan0 = VrijednostPolja Then
                        TekPoz = DB
                        Exit For
                    End If
                End If

                If rijec = VrijednostPolja Then
                    TekPoz = DB
                    Exit For
                End If
            Else
                ' Text that is neither numeric nor a date is compared after Trim and UCase, so "
                ' ana " matches "ANA".
                If UCase(Trim(rijec)) = UCase(Trim(VrijednostPolja)) Then
                    TekPoz = DB
                    Exit For
                End If

            End If
            DB = DB + 1
        Next

        TCM.Position = TekPoz

        _findRowJedanPoJedan0 = TekPoz

    End Function

    ''' <summary>
    ''' Case-insensitive prefix search over the CurrencyManager's list through the field's property
    ''' descriptor, skipping DBNull values; it returns the list index or -1 and moves the position
    ''' there.
    ''' </summary>
    Function _findRowLike(ByVal rijec As String, ByVal field As String _
           , ByVal TCM As CurrencyManager) As Object
        Dim iPoz As Integer
        iPoz = -1
        Dim bindinglist As IBindingList = TCM.List
        Dim pd As System.ComponentModel.PropertyDescriptor
        pd = TCM.GetItemProperties()(field)
        Dim VrijednostPolja As Object
        For DB = 0 To bindinglist.Count - 1
            VrijednostPolja = pd.GetValue(bindinglist(DB))
            If IsDBNull(VrijednostPolja) = False Then
                If UCase(Left(VrijednostPolja, Len(rijec))) = UCase(rijec) Then
                    iPoz = DB
                    Exit For
                End If
            End If
        Next DB
        _findRowLike = iPoz

        TCM.Position = iPoz

    End Function

End Module
