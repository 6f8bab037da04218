' Replacement written for this project: stands in for the C1 TrueDBGrid column and split types
' (C1DataColumn, C1DisplayColumn, Split and their collections, SelectedRows).
Namespace C1.Win.C1TrueDBGrid

    Public Class DataColumn
        Public Overridable Property DataField As String
    End Class

    ''' <summary>A grid column: data side (field, caption, format, value items, current value).</summary>
    Public Class C1DataColumn
        Inherits DataColumn
        Friend ReadOnly Owner As C1TrueDBGrid
        Friend Grid As DataGridViewColumn
        Friend Hint As Integer = -1
        Friend ReadOnly Display As C1DisplayColumn
        Private mField As String = "", mCaption As String, mFormat As String = "", mFilter As String = ""
        Public ReadOnly Property ValueItems As New ValueItems

        Friend Sub New(owner As C1TrueDBGrid, field As String)
            Me.Owner = owner
            mField = If(field, "")
            Display = New C1DisplayColumn(Me)
            AddHandler ValueItems.Changed, Sub(s, e) ApplyValueItems()
        End Sub

        Friend ReadOnly Property Bound As Boolean
            Get
                Return Grid IsNot Nothing AndAlso Grid.DataGridView Is Owner
            End Get
        End Property

        Public Overrides Property DataField As String
            Get
                Return mField
            End Get
            Set(value As String)
                mField = If(value, "")
                If Bound Then Grid.DataPropertyName = mField
            End Set
        End Property

        Public Property Caption As String
            Get
                If Bound Then Return Grid.HeaderText
                Return If(mCaption, mField)
            End Get
            Set(value As String)
                mCaption = value
                If Bound Then Grid.HeaderText = value
            End Set
        End Property

        Public Property NumberFormat As String
            Get
                Return mFormat
            End Get
            Set(value As String)
                mFormat = If(value, "")
                If Bound Then Grid.DefaultCellStyle.Format = NetFormat(mFormat)
            End Set
        End Property

        Private Shared Function NetFormat(f As String) As String
            Select Case f.ToLowerInvariant()
                Case "short date" : Return "d"
                Case "long date" : Return "D"
                Case "short time" : Return "t"
                Case "long time" : Return "T"
                Case "general number", "edit mask" : Return ""
                Case "standard" : Return "N2"
                Case "fixed" : Return "F2"
                Case "currency" : Return "C2"
                Case "percent" : Return "P2"
            End Select
            Return f
        End Function

        ''' <summary>Text typed in the filter bar for this column.</summary>
        Public Property FilterText As String
            Get
                Return mFilter
            End Get
            Set(value As String)
                mFilter = If(value, "")
                Owner.FilterTextSet(Me)
            End Set
        End Property

        Friend Sub SetFilterFromBar(value As String)
            mFilter = value
        End Sub

        ''' <summary>Text of the current row's cell (the editor's text while it is being edited).</summary>
        Public Property Text As String
            Get
                Return CStr(Owner.CurrentValue(Me, True))
            End Get
            Set(value As String)
                Owner.SetCurrentValue(Me, value, True)
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Owner.CurrentValue(Me, False)
            End Get
            Set(value As Object)
                Owner.SetCurrentValue(Me, value, False)
            End Set
        End Property

        Public Function CellValue(row As Integer) As Object
            If Not Bound OrElse row < 0 OrElse row >= Owner.Rows.Count Then Return Nothing
            Return Owner.Rows(row).Cells(Grid.Index).Value
        End Function

        ''' <summary>Binds this column to a DataGridView column and pushes its settings onto it.</summary>
        Friend Sub Attach(gc As DataGridViewColumn)
            Grid = gc
            gc.Tag = Me
            If mField = "" Then mField = gc.DataPropertyName
            If mCaption IsNot Nothing Then gc.HeaderText = mCaption
            If mFormat <> "" Then gc.DefaultCellStyle.Format = NetFormat(mFormat)
            gc.SortMode = If(Owner.AllowSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
            Display.Push()
            ApplyValueItems()
        End Sub

        Private Sub ApplyValueItems()
            If Bound Then Owner.InvalidateColumn(Grid.Index)
        End Sub

        ''' <summary>The cell is shown as a check box: True when its value maps to a True display value.</summary>
        Friend Function CheckState(value As Object) As Boolean?
            If ValueItems.Presentation <> PresentationEnum.CheckBox Then Return Nothing
            Dim i = ValueItems.Find(value)
            Return i >= 0 AndAlso ValueItems.Same(ValueItems.Values(i).DisplayValue, True)
        End Function
    End Class

    ''' <summary>The display side of a column in the grid's split.</summary>
    Public Class C1DisplayColumn
        Private ReadOnly col As C1DataColumn
        Private mVisible As Boolean = True, mWidth As Integer?, mButton As Boolean
        Public ReadOnly Property Style As New Style
        Public ReadOnly Property HeadingStyle As New Style

        Friend Sub New(col As C1DataColumn)
            Me.col = col
            AddHandler Style.Changed, Sub(s, e) Push()
            AddHandler HeadingStyle.Changed, Sub(s, e) Push()
        End Sub

        Public ReadOnly Property DataColumn As C1DataColumn
            Get
                Return col
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return If(col.Bound, col.Grid.Visible, mVisible)
            End Get
            Set(value As Boolean)
                mVisible = value
                If col.Bound AndAlso col.Grid.Visible <> value Then
                    col.Grid.Visible = value
                    col.Owner.ColumnsChanged()
                End If
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return If(col.Bound, col.Grid.Width, If(mWidth, 100))
            End Get
            Set(value As Integer)
                mWidth = Math.Max(value, 0)
                If col.Bound Then SetWidth()
            End Set
        End Property

        Private Sub SetWidth()
            Dim w = Math.Max(mWidth.Value, 2)
            If col.Grid.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill Then col.Grid.MinimumWidth = w
            col.Grid.Width = w
            col.Owner.ColumnsChanged()
        End Sub

        Public Property Locked As Boolean

        ''' <summary>Shows a button at the right of the cells; a click on it raises ButtonClick.</summary>
        Public Property Button As Boolean
            Get
                Return mButton
            End Get
            Set(value As Boolean)
                mButton = value
                If col.Bound Then col.Owner.InvalidateColumn(col.Grid.Index)
            End Set
        End Property

        Friend Sub Push()
            If Not col.Bound Then Return
            Dim g = col.Grid
            If g.Visible <> mVisible Then g.Visible = mVisible
            If mWidth.HasValue Then SetWidth()
            g.DefaultCellStyle.BackColor = Style.BackColor
            g.DefaultCellStyle.Alignment = Style.Alignment()
            g.HeaderCell.Style.BackColor = HeadingStyle.BackColor
            g.HeaderCell.Style.Alignment = HeadingStyle.Alignment()
        End Sub
    End Class

    Public Class C1DataColumnCollection
        Implements IEnumerable(Of C1DataColumn)
        Private ReadOnly owner As C1TrueDBGrid
        Friend List As New List(Of C1DataColumn)

        Friend Sub New(owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>By position, or by field name (then caption).</summary>
        Default Public ReadOnly Property Item(index As Object) As C1DataColumn
            Get
                Return owner.ColumnByKey(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of C1DataColumn) Implements IEnumerable(Of C1DataColumn).GetEnumerator
            Return New List(Of C1DataColumn)(List).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The split's columns in display order.</summary>
    Public Class C1DisplayColumnCollection
        Implements IEnumerable(Of C1DisplayColumn)
        Private ReadOnly owner As C1TrueDBGrid

        Friend Sub New(owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return owner.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As C1DisplayColumn
            Get
                If TypeOf index Is String Then Return owner.ColumnByKey(index).Display
                Dim i = CInt(index)
                owner.ColumnByKey(i)
                Return owner.DisplayOrder()(i).Display
            End Get
        End Property

        Public Function IndexOf(column As C1DisplayColumn) As Integer
            Dim order = owner.DisplayOrder()
            For i = 0 To order.Count - 1
                If order(i).Display Is column Then Return i
            Next
            Return -1
        End Function

        Public Function GetEnumerator() As IEnumerator(Of C1DisplayColumn) Implements IEnumerable(Of C1DisplayColumn).GetEnumerator
            Dim l As New List(Of C1DisplayColumn)
            For Each c In owner.DisplayOrder() : l.Add(c.Display) : Next
            Return l.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Split
        Private ReadOnly owner As C1TrueDBGrid
        Public ReadOnly Property DisplayColumns As C1DisplayColumnCollection

        Friend Sub New(owner As C1TrueDBGrid)
            Me.owner = owner
            DisplayColumns = New C1DisplayColumnCollection(owner)
        End Sub

        Public Property Locked As Boolean

        ''' <summary>The split shares the grid's style.</summary>
        Public ReadOnly Property Style As Style
            Get
                Return owner.Style
            End Get
        End Property

        Public ReadOnly Property HorizontalOffset As Integer
            Get
                Return owner.HorizontalScrollingOffset
            End Get
        End Property

        ''' <summary>The bound rows.</summary>
        Public ReadOnly Property Rows As System.Collections.IList
            Get
                Return owner.DataList()
            End Get
        End Property

        Public Function GetCellBounds(row As Integer, col As Integer) As Rectangle
            Dim c = owner.DisplayOrder()(col)
            If Not c.Bound Then Return Rectangle.Empty
            Return owner.GetCellDisplayRectangle(c.Grid.Index, row, False)
        End Function
    End Class

    ''' <summary>
    ''' This stub always holds exactly one split: Count is fixed at 1 and the indexer rejects
    ''' anything but (0) or (0, 0). The C1 TrueDBGrid Splits collection, by contrast, can hold
    ''' several splits side by side.
    ''' </summary>
    Public Class SplitCollection
        Private ReadOnly split As Split

        Friend Sub New(owner As C1TrueDBGrid)
            split = New Split(owner)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return 1
            End Get
        End Property

        ''' <summary>The grid has a single split, (0) or (0, 0).</summary>
        Default Public ReadOnly Property Item(row As Integer, Optional col As Integer = 0) As Split
            Get
                If row <> 0 OrElse col <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(row))
                Return split
            End Get
        End Property
    End Class

    ''' <summary>Rows picked with the record selectors.</summary>
    Public Class SelectedRowCollection
        Implements IEnumerable(Of Integer)
        Private ReadOnly owner As C1TrueDBGrid
        Friend ReadOnly List As New List(Of Integer)

        Friend Sub New(owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Integer
            Get
                Return List(index)
            End Get
        End Property

        Public Function Add(row As Integer) As Integer
            If Not List.Contains(row) Then List.Add(row) : owner.Invalidate()
            Return List.IndexOf(row)
        End Function

        Public Sub Clear()
            If List.Count = 0 Then Return
            List.Clear()
            owner.Invalidate()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Integer) Implements IEnumerable(Of Integer).GetEnumerator
            Return New List(Of Integer)(List).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
