''' <summary>One data row of the test report.</summary>
Public Class Sale
    ''' <summary>
    ''' Site is the field rptSales groups on and the one the test columns give GroupIndex 0.
    ''' Machine, Amount and Id are the other column fields the tests set.
    ''' </summary>
    Public Property Site As String
    Public Property Machine As String
    Public Property Amount As Double
    Public Property Id As Integer
End Class

''' <summary>A report column, as the saved layouts hand them to the builders.</summary>
Public Class Col
    Implements IColumn
    ''' <summary>
    ''' FieldName names the Sale property that a column binds to. For example, the Machine column
    ''' ends up as the detail cell expression "[Machine]".
    ''' </summary>
    Public Property FieldName As String Implements IColumn.FieldName
    Public Property Caption As String = "" Implements IColumn.Caption
    ''' <summary>
    ''' With these defaults, a column left unset has width 1, an empty format and no summary, and it
    ''' is not grouped (GroupIndex -1).
    ''' </summary>
    Public Property RelativeWidth As Double = 1 Implements IColumn.RelativeWidth
    Public Property SumType As SummaryItemType = SummaryItemType.None Implements IColumn.SumType
    Public Property FormatType As MivaLio.Columns.FormatType Implements IColumn.FormatType
    Public Property SFormat As String = "" Implements IColumn.SFormat
    Public Property GroupIndex As Integer = -1 Implements IColumn.GroupIndex
    ''' <summary>
    ''' Order here is VisibleIndex order, not list order: Machine (0) prints before Amount (1). The
    ''' tests give Id -1, and it then shows up only in the CSV made with hidden values.
    ''' </summary>
    Public Property VisibleIndex As Integer Implements IColumn.VisibleIndex
    Public Property SortOrder As ColSortOrder Implements IColumn.SortOrder
    ''' <summary>
    ''' Saveme and SetFormat have empty bodies, so the builders get each column exactly as the test
    ''' sets it.
    ''' </summary>
    Public Sub Saveme(obj As Object) Implements IColumn.Saveme
    End Sub
    Public Sub SetFormat(pdcol As ComponentModel.PropertyDescriptorCollection) Implements IColumn.SetFormat
    End Sub
End Class

''' <summary>A report laid out as the column reports are: header, site groups, detail, totals.</summary>
Public Class rptSales
    Inherits XtraReport
    ''' <summary>
    ''' These are public fields so that ReportInfo can hand each table and the detail band to the
    ''' builders.
    ''' </summary>
    Public ReadOnly Title As New XRLabel
    Public ReadOnly HeaderTable As New XRTable
    Public ReadOnly RowsTable As New XRTable
    Public ReadOnly SiteTotalTable As New XRTable
    Public ReadOnly TotalTable As New XRTable
    Public ReadOnly DetailBand1 As New DetailBand

    Public Sub New()
        ' Each table starts with one empty row, and the builders put their cells into it. The
        ' tests read Rows(0).Cells.
        For Each t In {HeaderTable, RowsTable, SiteTotalTable, TotalTable}
            t.Rows.Add(New XRTableRow)
        Next
        Dim rh As New ReportHeaderBand
        rh.Controls.Add(Title)
        Dim ph As New PageHeaderBand
        ph.Controls.Add(HeaderTable)
        Dim gh As New GroupHeaderBand
        ' Grouping on Site prints the detail rows site by site. Each site's rows are followed by
        ' the group footer that holds SiteTotalTable.
        gh.GroupFields.Add(New GroupField("Site"))
        Dim site As New XRLabel
        ' The label's text is worked out at BeforePrint, e.g. Site "North" prints "Site North".
        site.ExpressionBindings.Add(New ExpressionBinding("BeforePrint", "Text", "'Site ' + [Site]"))
        gh.Controls.Add(site)
        DetailBand1.Controls.Add(RowsTable)
        Dim gf As New GroupFooterBand
        gf.Controls.Add(SiteTotalTable)
        Dim rf As New ReportFooterBand
        rf.Controls.Add(TotalTable)
        ' Bands are added in print order: report header, page header, site group header, detail,
        ' site group footer, report footer.
        Bands.AddRange({rh, ph, gh, DetailBand1, gf, rf})
    End Sub

    ''' <summary>
    ''' Maps the builders' interface slots onto the tables of one rptSales. _rpt is Nothing until
    ''' InitRpt runs, so reading Header, Datasource1 or the table properties before then throws
    ''' NullReferenceException.
    ''' </summary>
    Public Class ReportInfo
        Implements DevReports.IReportInfoWithColumns(Of rptSales)
        Private _rpt As rptSales
        Public ReadOnly Property Rpt As rptSales Implements DevReports.IReportInfo(Of rptSales).Rpt
            Get
                Return _rpt
            End Get
        End Property
        Public Function InitRpt() As rptSales Implements DevReports.IReportInfo(Of rptSales).InitRpt
            _rpt = New rptSales
            Return _rpt
        End Function
        Public ReadOnly Property Header As XRLabel Implements DevReports.IReportInfoBase.Header
            Get
                Return _rpt.Title
            End Get
        End Property
        ''' <summary>
        ''' This auto-property is never set, so it stays Nothing and the report has no date-time
        ''' label.
        ''' </summary>
        Public ReadOnly Property DateTimeHeader As XRLabel Implements DevReports.IReportInfoBase.DateTimeHeader
        ''' <summary>
        ''' Reads and writes go straight to the report's own DataSource rather than to a separate
        ''' field.
        ''' </summary>
        Public Property Datasource1 As Object Implements DevReports.IReportInfoBase.Datasource1
            Get
                Return _rpt.DataSource
            End Get
            Set(value As Object)
                _rpt.DataSource = value
            End Set
        End Property
        ''' <summary>
        ''' This property is only stored; nothing in rptSales reads it.
        ''' </summary>
        Public Property Datasource2 As Object Implements DevReports.IReportInfoBase.Datasource2
        Public ReadOnly Property PageHeaderTable As XRTable Implements DevReports.IReportInfoWithColumns(Of rptSales).PageHeaderTable
            Get
                Return _rpt.HeaderTable
            End Get
        End Property
        Public ReadOnly Property DetailsTable As XRTable Implements DevReports.IReportInfoWithColumns(Of rptSales).DetailsTable
            Get
                Return _rpt.RowsTable
            End Get
        End Property
        Public ReadOnly Property GroupFooterTable1 As XRTable Implements DevReports.IReportInfoWithColumns(Of rptSales).GroupFooterTable1
            Get
                Return _rpt.SiteTotalTable
            End Get
        End Property
        ''' <summary>
        ''' Never set, so it stays Nothing: the report has only the one Site group level.
        ''' </summary>
        Public ReadOnly Property GroupFooterTable2 As XRTable Implements DevReports.IReportInfoWithColumns(Of rptSales).GroupFooterTable2
        Public ReadOnly Property ReportSummaryTable As XRTable Implements DevReports.IReportInfoWithColumns(Of rptSales).ReportSummaryTable
            Get
                Return _rpt.TotalTable
            End Get
        End Property
        Public ReadOnly Property Detail As DetailBand Implements DevReports.IReportInfoWithColumns(Of rptSales).Detail
            Get
                Return _rpt.DetailBand1
            End Get
        End Property
    End Class
End Class

''' <summary>A column report maker over a fixed list of sales.</summary>
Public Class SalesMaker
    Inherits DevReports.ReportmakerGrid(Of rptSales, Sale)
    ''' <summary>
    ''' GetDatasource1 returns this list itself. A test that edits Rows(0).Machine after NewMaker
    ''' therefore sees the edit in the built report.
    ''' </summary>
    Public Rows As New List(Of Sale)
    Public Overrides Function GetDatasource1() As Object
        Return Rows
    End Function
    Public Overrides Sub Init()
    End Sub
    ''' <summary>
    ''' Each call makes a fresh ReportInfo, and its InitRpt makes a new rptSales.
    ''' </summary>
    Protected Overrides Function GetNewRptInfo() As DevReports.IReportInfo(Of rptSales)
        Return New rptSales.ReportInfo
    End Function
    Protected Overrides Function GetReportnameNoDates() As String
        ' The attachments take their names from this: Sales.pdf and Sales.csv in the tests.
        Return "Sales"
    End Function
    ''' <summary>
    ''' Exposes the protected _tcb so the tests can hand it to the CSV attachment creators.
    ''' </summary>
    Public ReadOnly Property ColumnBuilder As DevReports.Columns.TableColumnBuilder
        Get
            Return _tcb
        End Get
    End Property
End Class
