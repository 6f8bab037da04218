' Replacement written for this project: stands in for the C1 TrueDBGrid control's helper types
' (enums, event arguments, styles, value items, print settings) used by the forms.
Imports System.Collections.ObjectModel
Imports System.Drawing.Printing

Namespace C1.Win.C1TrueDBGrid

    Public Enum MarqueeEnum
        DottedCellBorder
        SolidCellBorder
        HighlightCell
        HighlightRow
        HighlightRowRaiseCell
        NoMarquee
        FloatingEditor
    End Enum

    Public Enum LineStyleEnum
        None
        [Single]
        Raised
    End Enum

    Public Enum RowSizingEnum
        None
        AllRows
        NoSizing = None
    End Enum

    Public Enum AddNewModeEnum
        NoAddNew
        AddNewCurrent
        AddNewPending
        AddCurrentRow = AddNewCurrent
    End Enum

    Public Enum PresentationEnum
        Normal
        CheckBox
    End Enum

    Public Enum AlignHorzEnum
        General
        Near
        Center
        Far
    End Enum

    Public Enum AlignVertEnum
        Center
        Top
        Bottom
    End Enum

    Public Class RowColChangeEventArgs
        Inherits EventArgs
        Public ReadOnly LastRow As Integer, LastCol As Integer
        Public Sub New(lastRow As Integer, lastCol As Integer)
            Me.LastRow = lastRow : Me.LastCol = lastCol
        End Sub
    End Class

    Public Class ColEventArgs
        Inherits EventArgs
        Public ReadOnly ColIndex As Integer, Column As C1DisplayColumn
        Public Sub New(colIndex As Integer, column As C1DisplayColumn)
            Me.ColIndex = colIndex : Me.Column = column
        End Sub
    End Class

    Public Class BeforeColEditEventArgs
        Inherits ColEventArgs
        Public Cancel As Boolean
        Public Sub New(colIndex As Integer, column As C1DisplayColumn)
            MyBase.New(colIndex, column)
        End Sub
    End Class

    Public Class BeforeColUpdateEventArgs
        Inherits BeforeColEditEventArgs
        Public ReadOnly OldValue As Object
        Public Sub New(colIndex As Integer, column As C1DisplayColumn, oldValue As Object)
            MyBase.New(colIndex, column)
            Me.OldValue = oldValue
        End Sub
    End Class

    Public Class CancelEventArgs
        Inherits EventArgs
        Public Cancel As Boolean
    End Class

    Public Class FilterEventArgs
        Inherits EventArgs
        ''' <summary>The sort or filter expression the grid applied.</summary>
        Public ReadOnly Condition As String
        Public Sub New(condition As String)
            Me.Condition = condition
        End Sub
    End Class

    ''' <summary>Cell appearance; a change is pushed to whatever grid part the style belongs to.</summary>
    Public Class Style
        Private mBack As Color, mLocked As Boolean, mH As AlignHorzEnum, mV As AlignVertEnum
        Friend Event Changed As EventHandler

        Private Sub Touch()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property BackColor As Color
            Get
                Return mBack
            End Get
            Set(value As Color)
                mBack = value : Touch()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return mLocked
            End Get
            Set(value As Boolean)
                mLocked = value : Touch()
            End Set
        End Property

        Public Property HorizontalAlignment As AlignHorzEnum
            Get
                Return mH
            End Get
            Set(value As AlignHorzEnum)
                mH = value : Touch()
            End Set
        End Property

        Public Property VerticalAlignment As AlignVertEnum
            Get
                Return mV
            End Get
            Set(value As AlignVertEnum)
                mV = value : Touch()
            End Set
        End Property

        Friend Function Alignment() As DataGridViewContentAlignment
            If mH = AlignHorzEnum.General AndAlso mV = AlignVertEnum.Center Then Return DataGridViewContentAlignment.NotSet
            ' General is folded into Near here, since General (0) and Near (1) both give h = 0,
            ' and General with Center vertical returns NotSet, which keeps the DataGridView
            ' default. So numbers are not right-aligned as they are under General in C1
            ' TrueDBGrid, where General places text at the left and numbers at the right.
            Dim h = Math.Max(0, CInt(mH) - 1)
            Dim v = If(mV = AlignVertEnum.Top, 0, If(mV = AlignVertEnum.Center, 1, 2))
            Return CType((1 << h) * CInt(16 ^ v), DataGridViewContentAlignment)
        End Function
    End Class

    Public Class ValueItem
        Public Property Value As Object
        Public Property DisplayValue As Object
        Public Sub New(value As Object, displayValue As Object)
            Me.Value = value : Me.DisplayValue = displayValue
        End Sub
    End Class

    Public Class ValueItemCollection
        Inherits Collection(Of ValueItem)
        Friend Event Changed As EventHandler
        Protected Overrides Sub InsertItem(index As Integer, item As ValueItem)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Value translation of a column: shown as a check box or as display texts, cycled by clicks.</summary>
    Public Class ValueItems
        Private mPres As PresentationEnum
        Friend Event Changed As EventHandler
        Public Property Translate As Boolean
        Public Property CycleOnClick As Boolean
        Public ReadOnly Property Values As New ValueItemCollection

        Public Sub New()
            AddHandler Values.Changed, Sub(s, e) RaiseEvent Changed(Me, e)
        End Sub

        Public Property Presentation As PresentationEnum
            Get
                Return mPres
            End Get
            Set(value As PresentationEnum)
                mPres = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Function Find(value As Object) As Integer
            For i = 0 To Values.Count - 1
                If Same(Values(i).Value, value) Then Return i
            Next
            Return -1
        End Function

        Friend Shared Function Same(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing OrElse IsDBNull(a) OrElse IsDBNull(b) Then Return a Is b
            Return String.Equals(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Public Class GridLines
        Private ReadOnly owner As C1TrueDBGrid
        Private mColor As Color = Color.Empty, mStyle As LineStyleEnum = LineStyleEnum.Single
        Friend Sub New(owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(value As Color)
                mColor = value
                If Not value.IsEmpty Then owner.GridColor = value
            End Set
        End Property

        Public Property Style As LineStyleEnum
            Get
                Return mStyle
            End Get
            Set(value As LineStyleEnum)
                mStyle = value
                owner.CellBorderStyle = If(value = LineStyleEnum.None, DataGridViewCellBorderStyle.None,
                    If(value = LineStyleEnum.Raised, DataGridViewCellBorderStyle.Raised, DataGridViewCellBorderStyle.Single))
            End Set
        End Property
    End Class

    Public Class PreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double = 100
    End Class

    ''' <summary>Prints the grid's visible columns and rows as a plain table.</summary>
    Public Class PrintInfo
        Private ReadOnly owner As C1TrueDBGrid
        Public Property PageSettings As PageSettings
        Public Property ShowOptionsDialog As Boolean

        Friend Sub New(owner As C1TrueDBGrid)
            Me.owner = owner
        End Sub

        Public Sub PrintData()
            Dim doc = MakeDocument()
            If doc IsNot Nothing Then doc.Print()
        End Sub

        Public Sub PrintPreview()
            Dim doc = MakeDocument()
            If doc Is Nothing Then Return
            Using dlg As New PrintPreviewDialog
                Dim p = owner.PreviewInfo
                dlg.Document = doc
                If Not p.Size.IsEmpty Then
                    dlg.StartPosition = FormStartPosition.Manual
                    dlg.Location = p.Location
                    dlg.Size = p.Size
                End If
                If p.ZoomFactor > 0 Then dlg.PrintPreviewControl.Zoom = p.ZoomFactor / 100
                dlg.ShowDialog()
            End Using
        End Sub

        Private Function MakeDocument() As PrintDocument
            Dim doc As New PrintDocument
            If PageSettings IsNot Nothing Then doc.DefaultPageSettings = PageSettings
            If ShowOptionsDialog Then
                Using d As New PageSetupDialog With {.Document = doc}
                    If d.ShowDialog() <> DialogResult.OK Then Return Nothing
                End Using
            End If
            Dim row = 0
            AddHandler doc.BeginPrint, Sub(s, e) row = 0
            AddHandler doc.PrintPage, Sub(s, e) row = PrintPage(e, row)
            Return doc
        End Function

        Private Function PrintPage(e As PrintPageEventArgs, row As Integer) As Integer
            Dim cols As New List(Of DataGridViewColumn)
            For Each c In owner.DisplayOrder()
                If c.Grid IsNot Nothing AndAlso c.Grid.Visible Then cols.Add(c.Grid)
            Next
            Dim m = e.MarginBounds, total = 0
            For Each c In cols : total += c.Width : Next
            Dim k = If(total > m.Width, m.Width / total, 1.0)
            Dim f = owner.Font, h = CInt(f.GetHeight(e.Graphics)) + 4, y = m.Top
            Using bold As New Font(f, FontStyle.Bold), fmt As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                Dim line = Sub(cells As Func(Of DataGridViewColumn, String), ft As Font)
                               Dim x As Single = m.Left
                               For Each c In cols
                                   Dim w = CSng(c.Width * k)
                                   e.Graphics.DrawString(cells(c), ft, Brushes.Black, New RectangleF(x, y, w, h), fmt)
                                   e.Graphics.DrawRectangle(Pens.Gray, x, y, w, h)
                                   x += w
                               Next
                               y += h
                           End Sub
                line(Function(c) c.HeaderText, bold)
                Dim count = owner.Rows.Count - If(owner.NewRowIndex >= 0, 1, 0)
                While row < count AndAlso y + h <= m.Bottom
                    Dim r = owner.Rows(row)
                    line(Function(c) CStr(If(r.Cells(c.Index).FormattedValue, "")), f)
                    row += 1
                End While
                e.HasMorePages = row < count
            End Using
            Return row
        End Function
    End Class

End Namespace
