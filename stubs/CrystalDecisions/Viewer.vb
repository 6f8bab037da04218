' Stand-in written for this project: replaces the Crystal Reports CrystalReportViewer control.
' It shows the report's rows as a plain table, with print and export (CSV) buttons.
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly mGrid As New DataGridView
        Private ReadOnly mBar As New ToolStrip
        Private ReadOnly mPrint As New ToolStripButton("Print")
        Private ReadOnly mExport As New ToolStripButton("Export")
        Private mSource As Object
        Private mSel As String = ""
        Private mViewSel As String = ""

        ''' <summary>
        ''' These three properties are only stored and change nothing on screen. There is no group
        ''' tree or view switching here, unlike the Crystal Reports viewer.
        ''' </summary>
        Public Property ActiveViewIndex As Integer = -1
        Public Property DisplayGroupTree As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True

        Public Sub New()
            mGrid.Dock = DockStyle.Fill
            mGrid.ReadOnly = True
            mGrid.AllowUserToAddRows = False
            mGrid.AllowUserToDeleteRows = False
            mGrid.BackgroundColor = SystemColors.Window
            mBar.GripStyle = ToolStripGripStyle.Hidden
            mBar.Items.AddRange({mPrint, mExport})
            Controls.Add(mGrid)
            Controls.Add(mBar)
            AddHandler mPrint.Click, AddressOf PrintClick
            AddHandler mExport.Click, AddressOf ExportClick
        End Sub

        Public Property ShowPrintButton As Boolean
            Get
                Return mPrint.Available
            End Get
            Set(value As Boolean)
                mPrint.Available = value
            End Set
        End Property

        Public Property ShowExportButton As Boolean
            Get
                Return mExport.Available
            End Get
            Set(value As Boolean)
                mExport.Available = value
            End Set
        End Property

        Public Property SelectionFormula As String
            Get
                Return mSel
            End Get
            Set(value As String)
                mSel = If(value, "")
                If Report IsNot Nothing AndAlso mSel <> "" Then Report.RecordSelectionFormula = mSel
                ShowRows()
            End Set
        End Property

        Public Property ViewTimeSelectionFormula As String
            Get
                Return mViewSel
            End Get
            Set(value As String)
                mViewSel = If(value, "")
                ShowRows()
            End Set
        End Property

        Public Property ReportSource As Object
            Get
                Return mSource
            End Get
            Set(value As Object)
                mSource = value
                If Report IsNot Nothing AndAlso mSel <> "" Then Report.RecordSelectionFormula = mSel
                ShowRows()
            End Set
        End Property

        Private ReadOnly Property Report As ReportDocument
            Get
                Return TryCast(mSource, ReportDocument)
            End Get
        End Property

        Private Sub ShowRows()
            mGrid.DataSource = If(Report Is Nothing, Nothing, Report.View(mViewSel))
        End Sub

        Private Sub PrintClick(sender As Object, e As EventArgs)
            If Report Is Nothing Then Return
            Using d As New PrintDialog
                d.AllowSomePages = True
                d.UseEXDialog = True
                If d.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim ps = d.PrinterSettings, some = ps.PrintRange = Drawing.Printing.PrintRange.SomePages
                Report.PrintRows(Report.View(mViewSel), ps, If(some, ps.FromPage, 0), If(some, ps.ToPage, 0))
            End Using
        End Sub

        Private Sub ExportClick(sender As Object, e As EventArgs)
            If Report Is Nothing Then Return
            Using d As New SaveFileDialog
                ' Only CSV or text output is offered, while the Crystal Reports viewer exports to
                ' formats such as PDF and Word.
                d.Filter = "CSV (*.csv)|*.csv|Text (*.txt)|*.txt"
                If d.ShowDialog(Me) = DialogResult.OK Then ReportDocument.ExportRows(Report.View(mViewSel), d.FileName)
            End Using
        End Sub
    End Class
End Namespace
