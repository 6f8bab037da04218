' Stand-in written for this project: replaces the CrystalDecisions.CrystalReports.Engine types of Crystal Reports.
' Reports are not rendered: the rows of the data set handed to the report are shown, printed and exported as a plain table.
Imports System.Collections.ObjectModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class LoadSaveReportException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class FieldDefinition
        Public ReadOnly Property Name As String
        Public ReadOnly Property TableName As String
        Friend Sub New(table As String, name As String)
            Me.TableName = table : Me.Name = name
        End Sub
    End Class

    Public Class DatabaseFieldDefinitions
        Inherits KeyedCollection(Of String, FieldDefinition)
        Friend Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Protected Overrides Function GetKeyForItem(item As FieldDefinition) As String
            Return item.Name
        End Function
    End Class

    Public Class Table
        Public ReadOnly Property Name As String
        Public ReadOnly Property Fields As New DatabaseFieldDefinitions
        Private mLogOn As New TableLogOnInfo

        Friend Sub New(t As DataTable)
            Name = t.TableName
            mLogOn.TableName = Name
            For Each c As DataColumn In t.Columns
                Fields.Add(New FieldDefinition(Name, c.ColumnName))
            Next
        End Sub

        Public ReadOnly Property LogOnInfo As TableLogOnInfo
            Get
                Return mLogOn
            End Get
        End Property

        ''' <summary>
        ''' Only stores the info. No database logon happens here, unlike Crystal Reports, which uses
        ''' it to connect the table to its database.
        ''' </summary>
        Public Sub ApplyLogOnInfo(info As TableLogOnInfo)
            mLogOn = info
        End Sub
    End Class

    Public Class Tables
        Inherits KeyedCollection(Of String, Table)
        Friend Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Protected Overrides Function GetKeyForItem(item As Table) As String
            Return item.Name
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class SortField
        Public Property Field As FieldDefinition
        Public Property SortDirection As SortDirection
    End Class

    Public Class SortFields
        Private ReadOnly mList As New List(Of SortField)
        Default Public ReadOnly Property Item(index As Integer) As SortField
            Get
                While mList.Count <= index
                    mList.Add(New SortField)
                End While
                Return mList(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Public ReadOnly Property SortFields As New SortFields
    End Class

    Public Class ReportDocument
        Private mFile As String = ""
        Private mData As DataSet
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public Property RecordSelectionFormula As String = ""

        ''' <summary>
        ''' Only checks that the file exists and keeps its path, which later names the print job.
        ''' The report layout in the file is never read, unlike Crystal Reports, which loads the
        ''' report definition from it.
        ''' </summary>
        Public Sub Load(filename As String)
            If Not File.Exists(filename) Then Throw New LoadSaveReportException("Load report failed: " & filename)
            mFile = filename
        End Sub

        Public Sub SetDataSource(dataSet As Object)
            If TypeOf dataSet Is DataTable Then
                Dim t As DataTable = dataSet
                mData = If(t.DataSet, New DataSet)
                If t.DataSet Is Nothing Then mData.Tables.Add(t)
            Else
                mData = CType(dataSet, DataSet)
            End If
            Database.Tables.Clear()
            For Each t As DataTable In mData.Tables
                Database.Tables.Add(New Table(t))
            Next
        End Sub

        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim ps As New PrinterSettings
            ps.Copies = CShort(Math.Max(1, nCopies)) : ps.Collate = collated
            PrintRows(View(""), ps, startPageN, endPageN)
        End Sub

        ''' <summary>
        ''' ExportFormatType is ignored, so the rows are always written as delimited text even when
        ''' PDF or Word is asked for. Crystal Reports would write that format instead.
        ''' </summary>
        Public Sub Export(options As ExportOptions)
            Dim d = TryCast(options.ExportDestinationOptions, DiskFileDestinationOptions)
            If options.ExportDestinationType <> ExportDestinationType.DiskFile OrElse d Is Nothing Then
                Throw New NotSupportedException("Only export to a disk file is supported.")
            End If
            ExportRows(View(""), d.DiskFileName)
        End Sub

        Public Sub Close()
            mData = Nothing
            Database.Tables.Clear()
        End Sub

        ''' <summary>
        ''' Dispose only calls Close, and the class does not implement IDisposable here, so a Using
        ''' block cannot hold it. Crystal's ReportDocument is a Component and can be disposed that
        ''' way.
        ''' </summary>
        Public Sub Dispose()
            Close()
        End Sub

        ' Rows of the table the selection formula names (else the first table), filtered and sorted.
        Friend Function View(extraFormula As String) As DataView
            If mData Is Nothing OrElse mData.Tables.Count = 0 Then Return New DataView(New DataTable)
            Dim tbl As String = Nothing, f = ""
            For Each s In {RecordSelectionFormula, extraFormula}
                Dim r = RowFilter(s, tbl)
                If r <> "" Then f = If(f = "", "(" & r & ")", f & " AND (" & r & ")")
            Next
            Dim t = If(tbl IsNot Nothing AndAlso mData.Tables.Contains(tbl), mData.Tables(tbl), mData.Tables(0))
            Dim sort = ""
            For i = 0 To DataDefinition.SortFields.Count - 1
                Dim sf = DataDefinition.SortFields(i)
                If sf.Field IsNot Nothing AndAlso String.Equals(sf.Field.TableName, t.TableName, StringComparison.OrdinalIgnoreCase) Then
                    sort &= If(sort = "", "", ", ") & "[" & sf.Field.Name & "]" & If(sf.SortDirection = SortDirection.DescendingOrder, " DESC", "")
                End If
            Next
            Return New DataView(t, f, sort, DataViewRowState.CurrentRows)
        End Function

        ' Crystal record selection syntax ({T.F}, in [..], in date(..) to date(..)) to a DataView row filter.
        Private Shared Function RowFilter(f As String, ByRef tbl As String) As String
            If f Is Nothing OrElse f.Trim = "" Then Return ""
            Const ic = RegexOptions.IgnoreCase
            f = Regex.Replace(f, "(\{[^}]+\})\s+in\s+(date\([^)]*\))\s+to\s+(date\([^)]*\))", "($1 >= $2 AND $1 <= $3)", ic)
            f = Regex.Replace(f, "date\(\s*(\d+)\s*,\s*(\d+)\s*,\s*(\d+)\s*\)", "#$2/$3/$1#", ic)
            f = Regex.Replace(f, "\bin\s*\[([^\]]*)\]", "In ($1)", ic)
            Dim m = Regex.Match(f, "\{([^}.]+)\.")
            If tbl Is Nothing AndAlso m.Success Then tbl = m.Groups(1).Value
            Return Regex.Replace(f, "\{(?:[^}.]+\.)?([^}]+)\}", "[$1]").Replace("""", "'")
        End Function

        Private Shared Function Fmt(o As Object) As String
            If TypeOf o Is Date Then
                Dim d As Date = o
                Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "d", "g"))
            End If
            Return Convert.ToString(o)
        End Function

        Friend Shared Sub ExportRows(v As DataView, fileName As String)
            Dim sep = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            Dim q = Function(s As String) If(s.IndexOfAny((sep & """" & vbCrLf).ToCharArray) >= 0, """" & s.Replace("""", """""") & """", s)
            Dim sb As New StringBuilder
            sb.AppendLine(String.Join(sep, v.Table.Columns.Cast(Of DataColumn).Select(Function(c) q(c.ColumnName))))
            For Each r As DataRowView In v
                sb.AppendLine(String.Join(sep, r.Row.ItemArray.Select(Function(o) q(Fmt(o)))))
            Next
            File.WriteAllText(fileName, sb.ToString, Encoding.UTF8)
        End Sub

        Friend Sub PrintRows(v As DataView, ps As PrinterSettings, firstPage As Integer, lastPage As Integer)
            Dim cols = v.Table.Columns.Cast(Of DataColumn).ToArray
            Dim row = -1, page = 0, xs As New List(Of Single)
            Using doc As New PrintDocument, fnt As New Font("Arial", 8), bold As New Font("Arial", 8, FontStyle.Bold), sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.Trimming = StringTrimming.EllipsisCharacter
                doc.PrinterSettings = ps
                doc.DocumentName = Path.GetFileNameWithoutExtension(mFile)
                AddHandler doc.PrintPage,
                    Sub(s, e)
                        ' Under Mono text on a printer page in its default unit (1/100 inch) lands at 1/72 inch, outside its clip; in points both agree.
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        Dim m = e.MarginBounds, b As New RectangleF(m.X * 0.72F, m.Y * 0.72F, m.Width * 0.72F, m.Height * 0.72F), lh = fnt.GetHeight(e.Graphics) + 2
                        Dim per = Math.Max(1, CInt(Math.Floor(b.Height / lh)) - 1)
                        If row < 0 Then
                            page = Math.Max(0, firstPage - 1) : row = page * per
                            ' Columns as wide as their widest text (at most a third of the page), as many as fit across.
                            xs.Add(b.Left)
                            For Each c In cols
                                Dim w = Math.Min(b.Width / 3, 4 + v.Cast(Of DataRowView).Select(Function(r) Fmt(r(c.Ordinal))).Append(c.ColumnName).Max(Function(t) e.Graphics.MeasureString(t, bold).Width))
                                If xs.Last + w > b.Right Then Exit For
                                xs.Add(xs.Last + w)
                            Next
                        End If
                        page += 1
                        Dim y As Single = b.Top
                        For i = 0 To xs.Count - 2
                            e.Graphics.DrawString(cols(i).ColumnName, bold, Brushes.Black, New RectangleF(xs(i), y, xs(i + 1) - xs(i), lh), sf)
                        Next
                        y += lh
                        e.Graphics.DrawLine(Pens.Black, b.Left, y - 1, b.Right, y - 1)
                        For n = 1 To per
                            If row >= v.Count Then Exit For
                            For i = 0 To xs.Count - 2
                                e.Graphics.DrawString(Fmt(v(row)(i)), fnt, Brushes.Black, New RectangleF(xs(i), y, xs(i + 1) - xs(i), lh), sf)
                            Next
                            row += 1 : y += lh
                        Next
                        e.HasMorePages = row < v.Count AndAlso (lastPage <= 0 OrElse page < lastPage)
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class
End Namespace
