' Replacement written for this project: stands in for ComponentOne's C1TrueDBGrid data grid control,
' built on the WinForms DataGridView (one split, C1-style columns, events, filter bar, layouts).
' Layouts (PropBag from the .resx, LoadLayout/SaveLayout) are XML: <Layout><Column DataField="Sifra" Button="True"/>
' <Column DataField="Naziv"/></Layout>. The columns come in the order given, then the data's fields the
' layout does not name. Each Column may also give Caption, Width, Visible, Locked, Align, HeadAlign and
' NumberFormat; Button="True" draws the button at the right of the cells whose click raises ButtonClick.
Imports System.ComponentModel
Imports System.Xml.Linq

Namespace C1.Win.C1TrueDBGrid

    ''' <summary>
    ''' DataGridView's own public members, such as Rows, CurrentCell and its cell events, are
    ''' reachable on this stub as well. C1TrueDBGrid has its own base classes and offers none of
    ''' them, so calling code that uses them works here but not with the real grid.
    ''' </summary>
    Public Class C1TrueDBGrid
        Inherits DataGridView

        Public Event RowColChange(sender As Object, e As RowColChangeEventArgs)
        Public Event BeforeRowColChange(sender As Object, e As CancelEventArgs)
        Public Event BeforeColEdit(sender As Object, e As BeforeColEditEventArgs)
        Public Event BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs)
        Public Event AfterColUpdate(sender As Object, e As ColEventArgs)
        Public Event ButtonClick(sender As Object, e As ColEventArgs)
        Public Event HeadClick(sender As Object, e As ColEventArgs)
        Public Event BeforeInsert(sender As Object, e As CancelEventArgs)
        Public Event OnAddNew(sender As Object, e As EventArgs)
        Public Event AfterInsert(sender As Object, e As EventArgs)
        Public Event AfterDelete(sender As Object, e As EventArgs)
        ''' <summary>Text typed into the cell editor changed.</summary>
        Public Event Change(sender As Object, e As EventArgs)
        Public Event FilterChange(sender As Object, e As EventArgs)
        Public Shadows Event Sort(sender As Object, e As FilterEventArgs)
        ' Raised for keys typed in the grid and in its cell editor alike.
        Public Shadows Event KeyDown As KeyEventHandler
        Public Shadows Event KeyPress As KeyPressEventHandler

        Private ReadOnly mColumns As C1DataColumnCollection
        Private ReadOnly mSelected As SelectedRowCollection
        Private ReadOnly filterBoxes As New Dictionary(Of C1DataColumn, TextBox)
        Private mMarquee As MarqueeEnum = MarqueeEnum.DottedCellBorder
        Private mAllowUpdate As Boolean = True, mAllowSort As Boolean = True, mAllowFilter As Boolean = True
        Private mFilterBar, mAlternating, mExtend, mEmptyRows, syncing, editDirty, resetQueued, cleared, inAfter As Boolean
        Private mCol As Integer, mRowHeight As Integer = 15, lastRow As Integer = -1, lastCol As Integer = -1
        Private addedRow As Integer = -1, pendingAfter As Integer = -1, anchorRow As Integer = -1
        Private editor As Control
        Private boundCm As CurrencyManager
        Private baseFilter As String, appliedFilter As String
        Private ReadOnly styles As New Dictionary(Of String, Style)
        Private Const FilterHeight As Integer = 20

        Public ReadOnly Property Splits As SplitCollection
        Public ReadOnly Property RowDivider As GridLines
        Public ReadOnly Property PrintInfo As PrintInfo
        Public ReadOnly Property PreviewInfo As New PreviewInfo
        Public ReadOnly Property Images As New List(Of Image)
        Public Property AllowColSelect As Boolean = True
        Public Property AllowRowSelect As Boolean = True
        ''' <summary>
        ''' CaptionHeight, RowSubDividerColor, ExpandColor, CollapseColor, GroupByCaption and the
        ''' Caption, Footer, Group and Inactive styles are only kept in this stub, and nothing here
        ''' reads them. C1 draws its caption bar, footers, grouping area and row subdividers with
        ''' them.
        ''' </summary>
        Public Property CaptionHeight As Integer = 17
        Public Property RowSubDividerColor As Color
        Public Property ExpandColor As Color
        Public Property CollapseColor As Color
        Public Property GroupByCaption As String = ""
        Public Property CaptionStyle As New Style
        Public Property EditorStyle As New Style
        Public Property FooterStyle As New Style
        Public Property GroupStyle As New Style
        Public Property InactiveStyle As New Style

        Public Sub New()
            mColumns = New C1DataColumnCollection(Me)
            mSelected = New SelectedRowCollection(Me)
            Splits = New SplitCollection(Me)
            RowDivider = New GridLines(Me)
            PrintInfo = New PrintInfo(Me)
            For Each s In {"", "H", "E", "O", "L", "S", "R", "F"}
                Hook(s, Nothing)
            Next
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = True
            MultiSelect = False
            RowHeadersWidth = 17
            ApplyMarquee()
        End Sub

#Region "Styles"
        Private Sub Hook(which As String, value As Style)
            Dim old As Style = Nothing
            If styles.TryGetValue(which, old) Then RemoveHandler old.Changed, AddressOf StylePartChanged
            value = If(value, New Style)
            AddHandler value.Changed, AddressOf StylePartChanged
            styles(which) = value
            ApplyStyles()
        End Sub

        Private Sub StylePartChanged(sender As Object, e As EventArgs)
            ApplyStyles()
        End Sub

        Public Property Style As Style
            Get
                Return styles("")
            End Get
            Set(value As Style)
                Hook("", value)
            End Set
        End Property

        Public Property HeadingStyle As Style
            Get
                Return styles("H")
            End Get
            Set(value As Style)
                Hook("H", value)
            End Set
        End Property

        Public Property EvenRowStyle As Style
            Get
                Return styles("E")
            End Get
            Set(value As Style)
                Hook("E", value)
            End Set
        End Property

        Public Property OddRowStyle As Style
            Get
                Return styles("O")
            End Get
            Set(value As Style)
                Hook("O", value)
            End Set
        End Property

        Public Property HighLightRowStyle As Style
            Get
                Return styles("L")
            End Get
            Set(value As Style)
                Hook("L", value)
            End Set
        End Property

        ''' <summary>Colour of the rows picked with the record selectors.</summary>
        Public Property SelectedStyle As Style
            Get
                Return styles("S")
            End Get
            Set(value As Style)
                Hook("S", value)
            End Set
        End Property

        Public Property RecordSelectorStyle As Style
            Get
                Return styles("R")
            End Get
            Set(value As Style)
                Hook("R", value)
            End Set
        End Property

        Public Property FilterBarStyle As Style
            Get
                Return styles("F")
            End Get
            Set(value As Style)
                Hook("F", value)
            End Set
        End Property

        Private Shared Function Pick(c As Color, fallback As Color) As Color
            Return If(c.IsEmpty, fallback, c)
        End Function

        ''' <summary>
        ''' Of these styles only BackColor and alignment reach the DataGridView here, plus Locked
        ''' through IsLocked. Any other setting a C1 Style carries, such as ForeColor or Font, is
        ''' not applied in this stub, though C1 paints cells with it.
        ''' </summary>
        Private Sub ApplyStyles()
            If styles.Count < 8 Then Return
            Dim d = DefaultCellStyle
            d.BackColor = Pick(styles("").BackColor, SystemColors.Window)
            d.Alignment = If(styles("").Alignment() = DataGridViewContentAlignment.NotSet, DataGridViewContentAlignment.MiddleLeft, styles("").Alignment())
            d.SelectionBackColor = Pick(styles("L").BackColor, SystemColors.Highlight)
            RowsDefaultCellStyle.BackColor = If(mAlternating, styles("E").BackColor, Color.Empty)
            AlternatingRowsDefaultCellStyle.BackColor = If(mAlternating, Pick(styles("O").BackColor, Color.FromArgb(235, 240, 248)), Color.Empty)
            EnableHeadersVisualStyles = styles("H").BackColor.IsEmpty
            ColumnHeadersDefaultCellStyle.BackColor = Pick(styles("H").BackColor, SystemColors.Control)
            ColumnHeadersDefaultCellStyle.Alignment = If(styles("H").Alignment() = DataGridViewContentAlignment.NotSet, DataGridViewContentAlignment.MiddleLeft, styles("H").Alignment())
            RowHeadersDefaultCellStyle.BackColor = Pick(styles("R").BackColor, SystemColors.Control)
            For Each tb In filterBoxes.Values
                tb.BackColor = Pick(styles("F").BackColor, SystemColors.Window)
            Next
            Invalidate()
        End Sub

        Private ReadOnly Property Highlighting As Boolean
            Get
                Return mMarquee = MarqueeEnum.HighlightCell OrElse mMarquee = MarqueeEnum.HighlightRow OrElse mMarquee = MarqueeEnum.HighlightRowRaiseCell
            End Get
        End Property

        Public Property MarqueeStyle As MarqueeEnum
            Get
                Return mMarquee
            End Get
            Set(value As MarqueeEnum)
                mMarquee = value
                ApplyMarquee()
            End Set
        End Property

        Private Sub ApplyMarquee()
            ' HighlightRowRaiseCell is treated here exactly like HighlightRow: the whole row is
            ' highlighted, but the current cell is not drawn raised, as C1 draws it.
            Dim rowMode = mMarquee = MarqueeEnum.HighlightRow OrElse mMarquee = MarqueeEnum.HighlightRowRaiseCell
            Dim sm = If(rowMode, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            If SelectionMode <> sm Then SelectionMode = sm
            EditMode = If(mMarquee = MarqueeEnum.FloatingEditor, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
            Invalidate()
        End Sub

        Public Property AlternatingRows As Boolean
            Get
                Return mAlternating
            End Get
            Set(value As Boolean)
                mAlternating = value
                ApplyStyles()
            End Set
        End Property
#End Region

#Region "Columns and binding"
        Public Shadows ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return mColumns
            End Get
        End Property

        ''' <summary>Value of a cell: row, then column.</summary>
        Default Public Shadows ReadOnly Property Item(row As Integer, col As Integer) As Object
            Get
                Return If(ColumnByKey(col).CellValue(row), DBNull.Value)
            End Get
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String, holdFields As Boolean)
            EndEdit()
            syncing = True
            Try
                If Not holdFields Then
                    AutoGenerateColumns = True
                    MyBase.Columns.Clear()
                End If
                MyBase.DataSource = Nothing
                MyBase.DataMember = If(dataMember, "")
                MyBase.DataSource = dataSource
            Finally
                syncing = False
            End Try
            lastRow = -1 : lastCol = -1
            appliedFilter = Nothing
            mSelected.List.Clear()
            SyncColumns()
            ApplyFilter()
        End Sub

        ' Some runtimes add a grid row twice for one new record; the rows are then rebuilt from the list.
        Private Sub ListChangedAfterGrid(sender As Object, e As ListChangedEventArgs)
            Dim cm = boundCm
            If resetQueued OrElse cm Is Nothing OrElse Not IsHandleCreated OrElse Rows.Count <= cm.Count + If(AllowUserToAddRows, 1, 0) Then Return
            resetQueued = True
            BeginInvoke(New MethodInvoker(Sub()
                                              resetQueued = False
                                              If Rows.Count > cm.Count + If(AllowUserToAddRows, 1, 0) Then cm.Refresh()
                                          End Sub))
        End Sub

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If boundCm IsNot Nothing Then RemoveHandler boundCm.ListChanged, AddressOf ListChangedAfterGrid
            boundCm = Manager()
            If boundCm IsNot Nothing Then AddHandler boundCm.ListChanged, AddressOf ListChangedAfterGrid
            If e.ListChangedType = ListChangedType.Reset Then mSelected.List.Clear()
            SyncColumns()
        End Sub

        ''' <summary>Pairs each DataGridView column with a C1 column, keeping the settings made before binding.</summary>
        Private Sub SyncColumns()
            If syncing Then Return
            syncing = True
            Try
                Dim old As New List(Of C1DataColumn)(mColumns.List), fresh As New List(Of C1DataColumn)
                Dim gcs(MyBase.Columns.Count - 1) As DataGridViewColumn
                MyBase.Columns.CopyTo(gcs, 0)
                For Each gc In gcs
                    Dim c = TryCast(gc.Tag, C1DataColumn)
                    If c Is Nothing OrElse c.Grid IsNot gc OrElse Not old.Contains(c) Then
                        c = Claim(old, gc)
                        c.Attach(gc)
                    End If
                    old.Remove(c)
                    fresh.Add(c)
                Next
                ' Columns named by the form before binding but absent from the data stay as unbound columns.
                For Each c In old
                    If c.Grid IsNot Nothing OrElse c.DataField = "" OrElse gcs.Length = 0 Then Continue For
                    Dim gc As New DataGridViewTextBoxColumn With {.Name = c.DataField, .HeaderText = c.Caption}
                    MyBase.Columns.Add(gc)
                    c.Attach(gc)
                    fresh.Add(c)
                Next
                mColumns.List = fresh
            Finally
                syncing = False
            End Try
            ColumnsChanged()
        End Sub

        Private Function Claim(old As List(Of C1DataColumn), gc As DataGridViewColumn) As C1DataColumn
            For Each c In old
                If Not c.Bound AndAlso c.DataField <> "" AndAlso String.Equals(c.DataField, gc.DataPropertyName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            For Each c In old
                If Not c.Bound AndAlso c.DataField = "" AndAlso c.Hint = gc.Index Then Return c
            Next
            Return New C1DataColumn(Me, gc.DataPropertyName)
        End Function

        ''' <summary>Column by position or by field name (then caption). A name not known yet gets a column, as a layout would give.</summary>
        Friend Function ColumnByKey(key As Object) As C1DataColumn
            Dim l = mColumns.List
            If TypeOf key Is String Then
                Dim s = CStr(key)
                For Each c In l
                    If String.Equals(c.DataField, s, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                For Each c In l
                    If String.Equals(c.Caption, s, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Dim n As New C1DataColumn(Me, s)
                l.Add(n)
                If MyBase.Columns.Count > 0 Then
                    Dim gc As New DataGridViewTextBoxColumn With {.Name = s, .HeaderText = s}
                    syncing = True
                    MyBase.Columns.Add(gc)
                    syncing = False
                    n.Attach(gc)
                    ColumnsChanged()
                End If
                Return n
            End If
            Dim i = CInt(key)
            If i >= l.Count AndAlso MyBase.Columns.Count = 0 Then
                For k = l.Count To i
                    l.Add(New C1DataColumn(Me, "") With {.Hint = k})
                Next
            End If
            Return l(i)
        End Function

        Friend Function ByGrid(x As Integer) As C1DataColumn
            If x < 0 OrElse x >= MyBase.Columns.Count Then Return Nothing
            Return TryCast(MyBase.Columns(x).Tag, C1DataColumn)
        End Function

        ''' <summary>The columns in the order they are shown.</summary>
        Friend Function DisplayOrder() As List(Of C1DataColumn)
            Dim l As New List(Of C1DataColumn)(mColumns.List)
            Dim key = Function(c As C1DataColumn) If(c.Bound, c.Grid.DisplayIndex, 100000 + mColumns.List.IndexOf(c))
            l.Sort(Function(a, b) key(a).CompareTo(key(b)))
            Return l
        End Function

        Private Function ToCellType(v As Object, t As Type) As Object
            If v Is Nothing OrElse t Is Nothing OrElse t.IsInstanceOfType(v) Then Return v
            Try
                Return CTypeDynamic(v, If(Nullable.GetUnderlyingType(t), t))
            Catch ex As InvalidCastException
                Return v
            End Try
        End Function

        ''' <summary>The bound list (the rows of the data source).</summary>
        Friend Function DataList() As System.Collections.IList
            Dim cm = Manager()
            Return If(cm Is Nothing, New Object() {}, cm.List)
        End Function

        Private Function Manager() As CurrencyManager
            If DataSource Is Nothing OrElse BindingContext Is Nothing Then Return Nothing
            Return TryCast(BindingContext(DataSource, DataMember), CurrencyManager)
        End Function

        ''' <summary>First or last visible column on screen.</summary>
        Private Function EdgeColumn(last As Boolean) As DataGridViewColumn
            Dim r As DataGridViewColumn = Nothing
            For Each gc As DataGridViewColumn In MyBase.Columns
                If gc.Visible AndAlso (r Is Nothing OrElse (gc.DisplayIndex > r.DisplayIndex) = last) Then r = gc
            Next
            Return r
        End Function

        Friend Sub ColumnsChanged()
            If syncing Then Return
            Dim last = EdgeColumn(True)
            For Each gc As DataGridViewColumn In MyBase.Columns
                Dim fill = mExtend AndAlso gc Is last
                If fill = (gc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill) Then Continue For
                If fill Then
                    gc.MinimumWidth = Math.Max(gc.Width, 5)
                    gc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Else
                    gc.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                    gc.MinimumWidth = 5
                End If
            Next
            LayoutFilterBar()
            If mExtend Then PerformLayout()
        End Sub

        ''' <summary>The grid's layout string: the columns' fields, captions, widths, visibility, locks, alignment and buttons.</summary>
        Public Property PropBag As String
            Get
                Return LayoutXml().ToString(SaveOptions.DisableFormatting)
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then Return
                Try
                    ApplyLayout(XElement.Parse(value))
                Catch ex As Xml.XmlException
                End Try
            End Set
        End Property

        Public Sub SaveLayout(filename As String)
            LayoutXml().Save(filename)
        End Sub

        Public Sub LoadLayout(filename As String)
            Using r = IO.File.OpenText(filename)
                ApplyLayout(XElement.Load(r))
            End Using
        End Sub

        Private Function LayoutXml() As XElement
            Dim root As New XElement("Layout")
            For Each c In DisplayOrder()
                Dim d = c.Display
                root.Add(New XElement("Column", New XAttribute("DataField", c.DataField), New XAttribute("Caption", c.Caption),
                    New XAttribute("Width", d.Width), New XAttribute("Visible", d.Visible), New XAttribute("Locked", d.Locked),
                    New XAttribute("Align", CInt(d.Style.HorizontalAlignment)), New XAttribute("HeadAlign", CInt(d.HeadingStyle.HorizontalAlignment)),
                    New XAttribute("NumberFormat", c.NumberFormat), New XAttribute("Button", d.Button)))
            Next
            Return root
        End Function

        ''' <summary>Replaces the columns with those of a layout; fields present in the data source show their data.</summary>
        Private Sub ApplyLayout(root As XElement)
            Dim items As New List(Of XElement)
            For Each x In root.Descendants()
                If x.Attribute("DataField") IsNot Nothing Then items.Add(x)
            Next
            If items.Count = 0 Then Return
            EndEdit()
            syncing = True
            Try
                ' Binding adds the data's other fields after these (the DataGridView skips fields already bound).
                MyBase.Columns.Clear()
                mColumns.List.Clear()
                For Each x In items
                    Dim a = Function(n As String) x.Attribute(n)?.Value
                    Dim c As New C1DataColumn(Me, a("DataField")) With {.Hint = mColumns.List.Count}
                    If a("Caption") IsNot Nothing Then c.Caption = a("Caption")
                    If a("NumberFormat") IsNot Nothing Then c.NumberFormat = a("NumberFormat")
                    If a("Width") IsNot Nothing Then c.Display.Width = CInt(a("Width"))
                    If a("Visible") IsNot Nothing Then c.Display.Visible = CBool(a("Visible"))
                    If a("Locked") IsNot Nothing Then c.Display.Locked = CBool(a("Locked"))
                    If a("Align") IsNot Nothing Then c.Display.Style.HorizontalAlignment = CType(CInt(a("Align")), AlignHorzEnum)
                    If a("HeadAlign") IsNot Nothing Then c.Display.HeadingStyle.HorizontalAlignment = CType(CInt(a("HeadAlign")), AlignHorzEnum)
                    If a("Button") IsNot Nothing Then c.Display.Button = CBool(a("Button"))
                    mColumns.List.Add(c)
                    MyBase.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c.DataField, .DataPropertyName = c.DataField, .HeaderText = c.Caption})
                Next
            Finally
                syncing = False
            End Try
            SyncColumns()
        End Sub
#End Region

#Region "Position"
        ''' <summary>Index of the current column in display order.</summary>
        Public Property Col As Integer
            Get
                Dim x = CurrentCellAddress.X
                If x < 0 Then Return mCol
                Return DisplayOrder().IndexOf(ByGrid(x))
            End Get
            Set(value As Integer)
                mCol = value
                MoveTo(Row, value)
            End Set
        End Property

        ''' <summary>Index of the current row; equal to the row count on the add-new row.</summary>
        Public Property Row As Integer
            Get
                Return Math.Max(CurrentCellAddress.Y, 0)
            End Get
            Set(value As Integer)
                MoveTo(value, Col)
            End Set
        End Property

        Private Sub MoveTo(r As Integer, dcol As Integer)
            If r < 0 OrElse r >= Rows.Count Then Return
            Dim order = DisplayOrder(), x = -1
            If dcol >= 0 AndAlso dcol < order.Count AndAlso order(dcol).Bound AndAlso order(dcol).Grid.Visible Then x = order(dcol).Grid.Index
            If x < 0 Then x = CurrentCellAddress.X
            If x < 0 Then
                Dim f = EdgeColumn(False)
                If f Is Nothing Then Return
                x = f.Index
            End If
            ' Under Mono a row added above the current cell moves the cell but not its address: compare both.
            If CurrentCellAddress.X = x AndAlso CurrentCellAddress.Y = r AndAlso CurrentCell.RowIndex = r Then Return
            Try
                CurrentCell = Rows(r).Cells(x)
            Catch ex As InvalidOperationException
                ' Moving from inside the grid's own cell events is not allowed: move once they are over.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(
                    Sub()
                        Try
                            If r < Rows.Count AndAlso x < MyBase.Columns.Count Then CurrentCell = Rows(r).Cells(x)
                        Catch ex2 As InvalidOperationException
                        End Try
                    End Sub))
            End Try
        End Sub

        Public Sub MoveNext()
            MoveTo(Row + 1, Col)
        End Sub

        Public Sub MovePrevious()
            MoveTo(Row - 1, Col)
        End Sub

        ''' <summary>First column shown at the left (display order).</summary>
        Public Property LeftCol As Integer
            Get
                Dim c = ByGrid(FirstDisplayedScrollingColumnIndex)
                Return If(c Is Nothing, 0, DisplayOrder().IndexOf(c))
            End Get
            Set(value As Integer)
                Dim order = DisplayOrder()
                For k = Math.Max(value, 0) To order.Count - 1
                    If order(k).Bound AndAlso order(k).Grid.Visible AndAlso Not order(k).Grid.Frozen Then
                        Try
                            FirstDisplayedScrollingColumnIndex = order(k).Grid.Index
                        Catch ex As InvalidOperationException
                        End Try
                        Return
                    End If
                Next
            End Set
        End Property

        ''' <summary>Top of a row relative to the grid (0 when the row is not shown).</summary>
        Public Function RowTop(row As Integer) As Integer
            If row < 0 OrElse row >= Rows.Count Then Return 0
            Return GetRowDisplayRectangle(row, False).Top
        End Function

        Public Property AddNewMode As AddNewModeEnum
            Get
                Dim y = CurrentCellAddress.Y
                If y >= 0 AndAlso y = NewRowIndex Then Return AddNewModeEnum.AddNewCurrent
                If y >= 0 AndAlso y = addedRow Then Return AddNewModeEnum.AddNewPending
                Return AddNewModeEnum.NoAddNew
            End Get
            Set(value As AddNewModeEnum)
                If value = AddNewModeEnum.AddNewCurrent AndAlso NewRowIndex >= 0 Then MoveTo(NewRowIndex, Col)
            End Set
        End Property

        Public Shadows ReadOnly Property SelectedRows As SelectedRowCollection
            Get
                Return mSelected
            End Get
        End Property
#End Region

#Region "Behaviour properties"
        Public Property AllowAddNew As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowUpdate As Boolean
            Get
                Return mAllowUpdate
            End Get
            Set(value As Boolean)
                mAllowUpdate = value
                If Not value AndAlso IsCurrentCellInEditMode Then CancelEdit()
            End Set
        End Property

        Public Property AllowSort As Boolean
            Get
                Return mAllowSort
            End Get
            Set(value As Boolean)
                mAllowSort = value
                For Each gc As DataGridViewColumn In MyBase.Columns
                    gc.SortMode = If(value, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                Next
            End Set
        End Property

        Public Property AllowColMove As Boolean
            Get
                Return AllowUserToOrderColumns
            End Get
            Set(value As Boolean)
                AllowUserToOrderColumns = value
            End Set
        End Property

        ''' <summary>
        ''' Any value other than None turns on DataGridView's resizing of one row at a time and
        ''' reads back as AllRows, so IndividualRows is not kept. In C1, AllRows sizes every row
        ''' together and IndividualRows sizes a single row.
        ''' </summary>
        Public Property AllowRowSizing As RowSizingEnum
            Get
                Return If(AllowUserToResizeRows, RowSizingEnum.AllRows, RowSizingEnum.None)
            End Get
            Set(value As RowSizingEnum)
                AllowUserToResizeRows = value <> RowSizingEnum.None
            End Set
        End Property

        Public Property RecordSelectors As Boolean
            Get
                Return RowHeadersVisible
            End Get
            Set(value As Boolean)
                RowHeadersVisible = value
            End Set
        End Property

        Public Property RecordSelectorWidth As Integer
            Get
                Return RowHeadersWidth
            End Get
            Set(value As Integer)
                RowHeadersWidth = Math.Max(value, 4)
            End Set
        End Property

        Public Property ColumnHeaders As Boolean
            Get
                Return ColumnHeadersVisible
            End Get
            Set(value As Boolean)
                ColumnHeadersVisible = value
            End Set
        End Property

        Public Property RowHeight As Integer
            Get
                Return RowTemplate.Height
            End Get
            Set(value As Integer)
                mRowHeight = value
                ' Never lower than the font needs, or the cell text is not drawn at all (raised borders take a pixel more).
                value = Math.Max(value, Font.Height + If(CellBorderStyle = DataGridViewCellBorderStyle.Raised, 6, 5))
                RowTemplate.Height = value
                For Each r As DataGridViewRow In Rows
                    r.Height = value
                Next
            End Set
        End Property

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            RowHeight = mRowHeight
        End Sub

        ''' <summary>Draws empty rows below the last data row.</summary>
        Public Property EmptyRows As Boolean
            Get
                Return mEmptyRows
            End Get
            Set(value As Boolean)
                mEmptyRows = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The last visible column fills the width left over.</summary>
        Public Property ExtendRightColumn As Boolean
            Get
                Return mExtend
            End Get
            Set(value As Boolean)
                mExtend = value
                ColumnsChanged()
            End Set
        End Property

        Public Property EditActive As Boolean
            Get
                Return IsCurrentCellInEditMode
            End Get
            Set(value As Boolean)
                If value Then BeginEdit(False) Else EndEdit()
            End Set
        End Property

        ''' <summary>Caret position in the cell editor.</summary>
        Public Property SelectionStart As Integer
            Get
                Dim tb = TryCast(EditingControl, TextBoxBase)
                Return If(tb Is Nothing, 0, tb.SelectionStart)
            End Get
            Set(value As Integer)
                Dim tb = TryCast(EditingControl, TextBoxBase)
                If tb Is Nothing Then Return
                tb.SelectionStart = Math.Min(Math.Max(value, 0), tb.TextLength)
                tb.SelectionLength = 0
            End Set
        End Property

        Friend Function IsLocked(x As Integer, r As Integer) As Boolean
            Dim c = ByGrid(x)
            Dim adding = r >= 0 AndAlso (r = NewRowIndex OrElse r = addedRow)
            Return styles("").Locked OrElse Splits(0).Locked OrElse (Not mAllowUpdate AndAlso Not adding) OrElse
                (c IsNot Nothing AndAlso (c.Display.Locked OrElse c.Display.Style.Locked))
        End Function
#End Region

#Region "Current cell values"
        Friend Function CurrentValue(c As C1DataColumn, text As Boolean) As Object
            If Not c.Bound Then Return If(text, "", Nothing)
            Dim x = c.Grid.Index, r = CurrentCellAddress.Y
            If IsCurrentCellInEditMode AndAlso CurrentCellAddress.X = x AndAlso EditingControl IsNot Nothing Then Return EditingControl.Text
            If r < 0 Then r = 0
            If r >= Rows.Count Then Return If(text, "", Nothing)
            Dim cell = Rows(r).Cells(x)
            If text Then Return CStr(If(cell.FormattedValue, ""))
            Return cell.Value
        End Function

        Friend Sub SetCurrentValue(c As C1DataColumn, v As Object, text As Boolean)
            Dim r = CurrentCellAddress.Y
            If Not c.Bound OrElse r < 0 Then Return
            Dim x = c.Grid.Index
            If CurrentCellAddress.X = x AndAlso (IsCurrentCellInEditMode OrElse r = NewRowIndex) Then
                If Not IsCurrentCellInEditMode Then BeginEdit(False)
                If EditingControl IsNot Nothing Then
                    EditingControl.Text = CStr(If(v, ""))
                    NotifyCurrentCellDirty(True)
                    Return
                End If
            End If
            If r = NewRowIndex Then Return
            Dim cell = Rows(r).Cells(x)
            If Not text Then
                cell.Value = If(v, DBNull.Value)
                Return
            End If
            Try
                cell.Value = cell.ParseFormattedValue(v, cell.InheritedStyle, Nothing, Nothing)
            Catch ex As FormatException
                cell.Value = v
            Catch ex As ArgumentException
                cell.Value = v
            End Try
        End Sub
#End Region

#Region "Events"
        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            Dim p = CurrentCellAddress
            If p.X < 0 Then cleared = Not syncing
            ' The add-new row of a grid without data (layout columns before binding) is no row of the grid's.
            If syncing OrElse p.X < 0 OrElse (DataSource Is Nothing AndAlso p.Y = NewRowIndex) Then Return
            If cleared Then
                ' The rows were rebuilt (list reset): stay in the column the user was in.
                cleared = False
                Dim order = DisplayOrder()
                If lastCol >= 0 AndAlso lastCol < order.Count AndAlso lastCol <> Col Then
                    syncing = True
                    Try
                        MoveTo(p.Y, lastCol)
                    Finally
                        syncing = False
                    End Try
                    p = CurrentCellAddress
                End If
            End If
            If addedRow >= 0 AndAlso p.Y <> addedRow Then
                addedRow = -1
                RaiseEvent AfterInsert(Me, EventArgs.Empty)
            End If
            Dim c = Col
            If p.Y = lastRow AndAlso c = lastCol Then Return
            Dim a As New RowColChangeEventArgs(lastRow, lastCol)
            lastRow = p.Y : lastCol = c : mCol = c
            RaiseEvent RowColChange(Me, a)
        End Sub

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim vi = ByGrid(e.ColumnIndex)?.ValueItems
            ' Check boxes change by clicks (CycleOnClick), not by typing.
            If IsLocked(e.ColumnIndex, e.RowIndex) OrElse (vi IsNot Nothing AndAlso vi.Presentation = PresentationEnum.CheckBox) Then e.Cancel = True : Return
            If e.RowIndex = NewRowIndex AndAlso Not AddRow(e) Then Return
            Dim c = ByGrid(e.ColumnIndex)
            If c IsNot Nothing Then
                Dim a As New BeforeColEditEventArgs(mColumns.List.IndexOf(c), c.Display)
                RaiseEvent BeforeColEdit(Me, a)
                If a.Cancel Then e.Cancel = True : Return
            End If
            MyBase.OnCellBeginEdit(e)
        End Sub

        ''' <summary>Typing in the add-new row: BeforeInsert, then a new record in the data source, then OnAddNew.</summary>
        Private Function AddRow(e As DataGridViewCellCancelEventArgs) As Boolean
            Dim b As New CancelEventArgs
            RaiseEvent BeforeInsert(Me, b)
            If b.Cancel Then e.Cancel = True : Return False
            Dim cm = Manager()
            Dim cell = CurrentCell
            If cm IsNot Nothing AndAlso cm.Count < Rows.Count Then
                syncing = True
                Try
                    cm.AddNew()
                Finally
                    syncing = False
                End Try
                addedRow = cm.Position
            End If
            RaiseEvent OnAddNew(Me, EventArgs.Empty)
            If cm Is Nothing Then Return True
            addedRow = cm.Position
            lastRow = addedRow
            If CurrentCell Is cell AndAlso cell IsNot Nothing AndAlso cell.RowIndex = addedRow Then Return True
            ' The data source was reset meanwhile: edit the new record's cell instead.
            e.Cancel = True
            syncing = True
            Try
                If addedRow >= 0 AndAlso addedRow < Rows.Count Then CurrentCell = Rows(addedRow).Cells(e.ColumnIndex)
            Catch ex As InvalidOperationException
            Finally
                syncing = False
            End Try
            BeginEdit(True)
            Return False
        End Function

        Protected Overrides Function SetCurrentCellAddressCore(columnIndex As Integer, rowIndex As Integer, setAnchorCellAddress As Boolean,
                                                               validateCurrentCellAddress As Boolean, throughMouseClick As Boolean) As Boolean
            ' Entering the add-new row: the data position goes to the last record first, so that the
            ' position update for the (record-less) add-new row does not pull the grid back.
            Dim cm = Manager()
            If Not syncing AndAlso rowIndex >= 0 AndAlso rowIndex = NewRowIndex AndAlso cm IsNot Nothing AndAlso cm.Count > 0 AndAlso
                cm.Count < Rows.Count AndAlso cm.Position <> cm.Count - 1 Then
                syncing = True
                Try
                    cm.Position = cm.Count - 1
                Finally
                    syncing = False
                End Try
            End If
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCellAddress, throughMouseClick)
        End Function

        ' The add-new row gets its record once typing starts (AddRow), not when it is entered.
        Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
        End Sub

        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            Unhook()
            editor = e.Control
            editDirty = False
            AddHandler editor.TextChanged, AddressOf EditorTextChanged
            AddHandler editor.KeyDown, AddressOf EditorKeyDown
            AddHandler editor.KeyPress, AddressOf EditorKeyPress
            If Not EditorStyle.BackColor.IsEmpty Then e.CellStyle.BackColor = EditorStyle.BackColor
        End Sub

        Private Sub Unhook()
            If editor Is Nothing Then Return
            RemoveHandler editor.TextChanged, AddressOf EditorTextChanged
            RemoveHandler editor.KeyDown, AddressOf EditorKeyDown
            RemoveHandler editor.KeyPress, AddressOf EditorKeyPress
            editor = Nothing
        End Sub

        Private Sub EditorTextChanged(sender As Object, e As EventArgs)
            editDirty = True
            RaiseEvent Change(Me, e)
        End Sub

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
        End Sub

        Private Sub EditorKeyPress(sender As Object, e As KeyPressEventArgs)
            RaiseEvent KeyPress(Me, e)
            EnterKey(e)
        End Sub

        ' A key that starts editing is passed on to the editor, which raises the events for it.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If editor Is Nothing Then RaiseEvent KeyDown(Me, e)
            If Not e.Handled AndAlso e.KeyData <> Keys.Enter Then MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If editor IsNot Nothing Then Return
            RaiseEvent KeyPress(Me, e)
            EnterKey(e)
            If Not e.Handled Then MyBase.OnKeyPress(e)
        End Sub

        ' The DataGridView takes Enter as a dialog key (to the next row) before any KeyDown or KeyPress:
        ' here it goes to the form's handlers, as the other keys do; one that moves the focus away ends it.
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            ' Its Esc cancels the edit without OnCellEndEdit and disposes the editor, which had the focus: the
            ' grid lets the editor go and takes the focus back, so that the next key starts a new edit, as after Enter.
            If keyData = Keys.Escape AndAlso IsCurrentCellInEditMode AndAlso MyBase.ProcessDialogKey(keyData) Then Unhook() : Focus() : Return True
            If keyData <> Keys.Enter Then Return MyBase.ProcessDialogKey(keyData)
            Dim kd As New KeyEventArgs(keyData)
            RaiseEvent KeyDown(Me, kd)
            If kd.Handled OrElse Not ContainsFocus Then Return True
            Dim kp As New KeyPressEventArgs(ChrW(13))
            RaiseEvent KeyPress(Me, kp)
            EnterKey(kp)
            Return True
        End Function

        ' Up and Down during an edit go to the form's KeyDown first, as in the real grid; the form may take them.
        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            If (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso editor IsNot Nothing Then
                RaiseEvent KeyDown(Me, e)
                If e.Handled Then Return True
            End If
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>Enter not taken by the form's handlers ends the edit and moves to the next column.</summary>
        Private Sub EnterKey(e As KeyPressEventArgs)
            If e.Handled OrElse e.KeyChar <> ChrW(13) Then Return
            e.Handled = True
            BeginInvoke(New MethodInvoker(
                Sub()
                    If Not EndEdit() Then Return
                    Dim order = DisplayOrder()
                    For k = Col + 1 To order.Count - 1
                        If order(k).Bound AndAlso order(k).Grid.Visible Then MoveTo(Row, k) : Return
                    Next
                End Sub))
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            Unhook()
            editDirty = False
            MyBase.OnCellEndEdit(e)
            RaiseAfterUpdate(e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnCellValidating(e As DataGridViewCellValidatingEventArgs)
            MyBase.OnCellValidating(e)
            If e.Cancel OrElse syncing Then Return
            Dim c = ByGrid(e.ColumnIndex)
            If c IsNot Nothing AndAlso Not inAfter AndAlso IsCurrentCellInEditMode AndAlso (editDirty OrElse IsCurrentCellDirty) Then
                Dim a As New BeforeColUpdateEventArgs(mColumns.List.IndexOf(c), c.Display, CurrentCell.Value)
                RaiseEvent BeforeColUpdate(Me, a)
                If a.Cancel Then e.Cancel = True : Return
                pendingAfter = e.ColumnIndex
            End If
            Dim b As New CancelEventArgs
            RaiseEvent BeforeRowColChange(Me, b)
            e.Cancel = b.Cancel
        End Sub

        ' AfterColUpdate follows the write of the edited value into the row.
        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            RaiseAfterUpdate(e.ColumnIndex)
        End Sub

        Private Sub RaiseAfterUpdate(x As Integer)
            If pendingAfter <> x OrElse x < 0 Then Return
            pendingAfter = -1
            Dim c = ByGrid(x)
            If c Is Nothing Then Return
            ' A move made by the handler commits the same edit again: that is no new update.
            inAfter = True
            Try
                RaiseEvent AfterColUpdate(Me, New ColEventArgs(mColumns.List.IndexOf(c), c.Display))
            Finally
                inAfter = False
            End Try
        End Sub

        Protected Overrides Sub OnUserDeletedRow(e As DataGridViewRowEventArgs)
            MyBase.OnUserDeletedRow(e)
            RaiseEvent AfterDelete(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnSorted(e As EventArgs)
            MyBase.OnSorted(e)
            Dim s = SortedColumn
            RaiseEvent Sort(Me, New FilterEventArgs(If(s Is Nothing, "", s.DataPropertyName & If(SortOrder = SortOrder.Descending, " DESC", ""))))
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            Dim c = ByGrid(e.ColumnIndex)
            If c IsNot Nothing Then RaiseEvent HeadClick(Me, New ColEventArgs(mColumns.List.IndexOf(c), c.Display))
        End Sub

        ''' <summary>A click on a record selector picks the row (Ctrl adds or removes it, Shift picks a range).</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim h = HitTest(e.X, e.Y)
            Dim r = h.RowIndex
            If h.Type <> DataGridViewHitTestType.RowHeader OrElse Not AllowRowSelect OrElse r < 0 OrElse r = NewRowIndex Then Return
            Dim l = mSelected.List
            If (ModifierKeys And Keys.Control) <> 0 Then
                If Not l.Remove(r) Then l.Add(r)
            ElseIf (ModifierKeys And Keys.Shift) <> 0 AndAlso anchorRow >= 0 Then
                l.Clear()
                For i = Math.Min(anchorRow, r) To Math.Max(anchorRow, r)
                    l.Add(i)
                Next
            Else
                l.Clear()
                l.Add(r)
            End If
            If (ModifierKeys And Keys.Shift) = 0 Then anchorRow = r
            Invalidate()
        End Sub

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            Dim c = ByGrid(e.ColumnIndex)
            If c Is Nothing OrElse e.RowIndex < 0 OrElse e.Button <> MouseButtons.Left Then Return
            mSelected.Clear()
            If c.Display.Button AndAlso e.X >= GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Width - 17 Then
                ' The click on the current cell began its edit: the button's handler writes the cell, the editor's old text does not.
                If IsCurrentCellInEditMode Then CancelEdit()
                RaiseEvent ButtonClick(Me, New ColEventArgs(mColumns.List.IndexOf(c), c.Display))
            Else
                CycleValue(c, e.RowIndex)
            End If
        End Sub

        ''' <summary>A click on a column with CycleOnClick value items moves the cell to the next value.</summary>
        Private Sub CycleValue(c As C1DataColumn, r As Integer)
            Dim vi = c.ValueItems
            If Not vi.CycleOnClick OrElse vi.Values.Count = 0 OrElse r = NewRowIndex OrElse IsLocked(c.Grid.Index, r) Then Return
            Dim cell = Rows(r).Cells(c.Grid.Index)
            Dim old = cell.Value
            Dim a As New BeforeColUpdateEventArgs(mColumns.List.IndexOf(c), c.Display, old)
            RaiseEvent BeforeColUpdate(Me, a)
            If a.Cancel Then Return
            cell.Value = ToCellType(vi.Values((vi.Find(old) + 1) Mod vi.Values.Count).Value, c.Grid.ValueType)
            RaiseEvent AfterColUpdate(Me, New ColEventArgs(a.ColIndex, c.Display))
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            MyBase.OnDataError(False, e)
            If e.Exception IsNot Nothing AndAlso (e.Context And (DataGridViewDataErrorContexts.Commit Or DataGridViewDataErrorContexts.Parsing)) <> 0 Then
                MessageBox.Show(e.Exception.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            e.ThrowException = False
        End Sub
#End Region

#Region "Painting"
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.RowIndex < 0 Then Return
            Dim c = ByGrid(e.ColumnIndex)
            If c IsNot Nothing AndAlso c.ValueItems.Translate AndAlso c.ValueItems.Presentation <> PresentationEnum.CheckBox Then
                Dim i = c.ValueItems.Find(e.Value)
                If i >= 0 Then
                    e.Value = CStr(c.ValueItems.Values(i).DisplayValue)
                    e.FormattingApplied = True
                End If
            End If
            If mSelected.List.Contains(e.RowIndex) Then
                e.CellStyle.BackColor = Pick(styles("S").BackColor, SystemColors.Highlight)
                e.CellStyle.ForeColor = SystemColors.HighlightText
            End If
            If Not Highlighting Then
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.ColumnIndex < 0 Then Return
            If e.RowIndex < 0 Then
                If Not mFilterBar Then Return
                ' Caption in the upper part of the header; the filter box covers the lower part.
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
                Dim r = New Rectangle(e.CellBounds.X + 2, e.CellBounds.Y, e.CellBounds.Width - 4, e.CellBounds.Height - FilterHeight)
                TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, r, e.CellStyle.ForeColor,
                    TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                e.Handled = True
                Return
            End If
            Dim c = ByGrid(e.ColumnIndex)
            Dim btn = c IsNot Nothing AndAlso c.Display.Button
            Dim border = mMarquee = MarqueeEnum.SolidCellBorder AndAlso CurrentCellAddress = New Point(e.ColumnIndex, e.RowIndex)
            Dim check = If(c Is Nothing OrElse e.RowIndex = NewRowIndex, Nothing, c.CheckState(e.Value))
            If Not btn AndAlso Not border AndAlso Not check.HasValue Then Return
            e.Paint(e.ClipBounds, If(check.HasValue, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground, DataGridViewPaintParts.All))
            Dim b = e.CellBounds
            If check.HasValue Then ControlPaint.DrawCheckBox(e.Graphics, b.X + (b.Width - 13) \ 2, b.Y + (b.Height - 13) \ 2, 13, 13,
                If(check.Value, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
            If btn Then ControlPaint.DrawComboButton(e.Graphics, b.Right - 17, b.Top + 1, 16, b.Height - 3, ButtonState.Normal)
            If border Then
                Using p As New Pen(ForeColor, 2)
                    e.Graphics.DrawRectangle(p, b.X + 1, b.Y + 1, b.Width - 3, b.Height - 3)
                End Using
            End If
            e.Handled = True
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not mEmptyRows Then Return
            Dim last = EdgeColumn(True)
            If last Is Nothing Then Return
            Dim right = GetColumnDisplayRectangle(last.Index, False).Right
            Dim top = If(ColumnHeadersVisible, ColumnHeadersHeight, 0)
            Dim bottom = ClientSize.Height - If(HorizontalScrollBar.Visible, HorizontalScrollBar.Height, 0)
            If Rows.Count > 0 Then
                Dim lr = GetRowDisplayRectangle(Rows.Count - 1, True)
                top = If(lr.Height > 0, lr.Bottom, bottom)
            End If
            If right <= 0 OrElse top >= bottom Then Return
            Dim left = If(RowHeadersVisible, RowHeadersWidth, 0)
            Using b As New SolidBrush(DefaultCellStyle.BackColor), p As New Pen(GridColor)
                e.Graphics.FillRectangle(b, left, top, right - left, bottom - top)
                For y = top + RowTemplate.Height - 1 To bottom Step Math.Max(RowTemplate.Height, 2)
                    e.Graphics.DrawLine(p, left, y, right, y)
                Next
                For Each gc As DataGridViewColumn In MyBase.Columns
                    Dim r = GetColumnDisplayRectangle(gc.Index, False)
                    If r.Width > 0 Then e.Graphics.DrawLine(p, r.Right - 1, top, r.Right - 1, bottom)
                Next
            End Using
        End Sub
#End Region

#Region "Filter bar"
        ''' <summary>Shows a row of boxes under the headers; text typed there filters the rows (AllowFilter) and raises FilterChange.</summary>
        Public Property FilterBar As Boolean
            Get
                Return mFilterBar
            End Get
            Set(value As Boolean)
                If value = mFilterBar Then Return
                mFilterBar = value
                ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                ColumnHeadersHeight = Math.Max(ColumnHeadersHeight + If(value, FilterHeight, -FilterHeight), 4)
                Invalidate()
                LayoutFilterBar()
            End Set
        End Property

        Public Property AllowFilter As Boolean
            Get
                Return mAllowFilter
            End Get
            Set(value As Boolean)
                mAllowFilter = value
                ApplyFilter()
            End Set
        End Property

        Private Sub LayoutFilterBar()
            For Each k In New List(Of C1DataColumn)(filterBoxes.Keys)
                If Not mColumns.List.Contains(k) Then filterBoxes(k).Dispose() : filterBoxes.Remove(k)
            Next
            For Each c In mColumns.List
                Dim tb As TextBox = Nothing
                If Not filterBoxes.TryGetValue(c, tb) Then
                    If Not mFilterBar OrElse Not c.Bound Then Continue For
                    tb = New TextBox With {.BorderStyle = BorderStyle.FixedSingle, .AutoSize = False, .Text = c.FilterText,
                        .BackColor = Pick(styles("F").BackColor, SystemColors.Window)}
                    Dim cc = c
                    AddHandler tb.TextChanged, Sub(s, e) FilterTyped(cc, CType(s, TextBox))
                    filterBoxes(c) = tb
                    Controls.Add(tb)
                End If
                Dim r = If(mFilterBar AndAlso c.Bound AndAlso ColumnHeadersVisible, GetColumnDisplayRectangle(c.Grid.Index, False), Rectangle.Empty)
                tb.Visible = r.Width > 0
                If tb.Visible Then tb.SetBounds(r.X, ColumnHeadersHeight - FilterHeight, r.Width, FilterHeight)
            Next
        End Sub

        Private Sub FilterTyped(c As C1DataColumn, tb As TextBox)
            c.SetFilterFromBar(tb.Text)
            ApplyFilter()
            If tb.Focused Then RaiseEvent FilterChange(Me, EventArgs.Empty)
        End Sub

        Friend Sub FilterTextSet(c As C1DataColumn)
            Dim tb As TextBox = Nothing
            If filterBoxes.TryGetValue(c, tb) AndAlso tb.Text <> c.FilterText Then tb.Text = c.FilterText Else ApplyFilter()
        End Sub

        ''' <summary>Adds "field LIKE 'text*'" for every filled filter box to the row filter the data view had.</summary>
        Private Sub ApplyFilter()
            Dim dv = TryCast(DataList(), DataView)
            If dv Is Nothing OrElse dv.Table Is Nothing Then Return
            If dv.RowFilter <> appliedFilter Then baseFilter = dv.RowFilter
            Dim parts As New List(Of String)
            If Not String.IsNullOrEmpty(baseFilter) Then parts.Add("(" & baseFilter & ")")
            For Each c In mColumns.List
                If Not mAllowFilter OrElse c.FilterText = "" OrElse Not dv.Table.Columns.Contains(c.DataField) Then Continue For
                Dim f = "[" & c.DataField.Replace("]", "\]") & "]"
                If dv.Table.Columns(c.DataField).DataType IsNot GetType(String) Then f = "Convert(" & f & ", 'System.String')"
                Dim t As New System.Text.StringBuilder
                For Each ch In c.FilterText
                    If "[]*%".IndexOf(ch) >= 0 Then t.Append("[" & ch & "]") Else If ch = "'"c Then t.Append("''") Else t.Append(ch)
                Next
                parts.Add(f & " LIKE '" & t.ToString() & "*'")
            Next
            appliedFilter = String.Join(" AND ", parts)
            If dv.RowFilter <> appliedFilter Then dv.RowFilter = appliedFilter
        End Sub

        Protected Overrides Sub OnScroll(e As ScrollEventArgs)
            MyBase.OnScroll(e)
            If mFilterBar Then LayoutFilterBar()
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If mFilterBar Then LayoutFilterBar()
        End Sub

        Protected Overrides Sub OnColumnDisplayIndexChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnDisplayIndexChanged(e)
            If mFilterBar AndAlso Not syncing Then LayoutFilterBar()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If mFilterBar Then LayoutFilterBar()
        End Sub
#End Region

    End Class

End Namespace
