' The layout that its report maker in Reportmakers fills
' (columns come from the maker's TableColumnBuilder).
Imports DevExpress.XtraReports.UI

''' <summary>
''' Built exactly like rptMemAllTrans: report header, page header, detail, group footer and report
''' footer bands, each holding the label or table a maker fills.
''' </summary>
Public Class rptMemberSessionSummary
    Inherits XtraReport

    Friend ReportHeader As New ReportHeaderBand
    Friend PageHeader As New PageHeaderBand
    Friend Detail As New DetailBand
    Friend GroupFooter1 As New GroupFooterBand
    Friend ReportFooter As New ReportFooterBand
    ''' <summary>
    ''' XrlMemberName has no ReportInfo accessor, so a maker sets it through Rpt.
    ''' </summary>
    Friend XrlMemberName As New XRLabel
    Friend xrldatetime As New XRLabel
    Friend xrlReportname As New XRLabel
    Friend xrTablePageHeader As New XRTable
    Friend xrTableDetail As New XRTable
    Friend xrTableGroupFooter As New XRTable
    Friend xrTableReportFooter As New XRTable

    ''' <summary>
    ''' Every table gets a single empty row and 2-unit left and right padding, so a column builder
    ''' can add cells to it straight away.
    ''' </summary>
    Public Sub New()
        For Each t In {xrTablePageHeader, xrTableDetail, xrTableGroupFooter, xrTableReportFooter}
            t.Rows.Add(New XRTableRow)
            t.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0)
        Next
        ' All three labels live in the report header, so they print once per report.
        ReportHeader.Controls.AddRange(New XRControl() {xrlReportname, XrlMemberName, xrldatetime})
        PageHeader.Controls.Add(xrTablePageHeader)
        Detail.Controls.Add(xrTableDetail)
        GroupFooter1.Controls.Add(xrTableGroupFooter)
        ReportFooter.Controls.Add(xrTableReportFooter)
        ' AddRange fixes the print order of the bands: report header, page header, detail, group
        ' footer, then report footer.
        Bands.AddRange(New Band() {ReportHeader, PageHeader, Detail, GroupFooter1, ReportFooter})
    End Sub

    ''' <summary>
    ''' Holds no report until InitRpt runs. Before that, every property but Datasource2 throws
    ''' NullReferenceException.
    ''' </summary>
    Public Class ReportInfo
        Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary)
        Private _rpt As rptMemberSessionSummary

        Public ReadOnly Property Rpt As rptMemberSessionSummary Implements DevReports.IReportInfo(Of rptMemberSessionSummary).Rpt
            Get
                Return _rpt
            End Get
        End Property

        ''' <summary>
        ''' Replaces any report held before, so columns and data bound to the earlier instance do
        ''' not carry over. Build columns after this call.
        ''' </summary>
        Public Function InitRpt() As rptMemberSessionSummary Implements DevReports.IReportInfo(Of rptMemberSessionSummary).InitRpt
            _rpt = New rptMemberSessionSummary()
            Return _rpt
        End Function

        Public ReadOnly Property Header As XRLabel Implements DevReports.IReportInfoBase.Header
            Get
                Return _rpt.xrlReportname
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As XRLabel Implements DevReports.IReportInfoBase.DateTimeHeader
            Get
                Return _rpt.xrldatetime
            End Get
        End Property

        ''' <summary>
        ''' Maps straight to the report's DataSource. Setting it before InitRpt throws.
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
        ''' An auto-property that nothing here passes on to the report.
        ''' </summary>
        Public Property Datasource2 As Object Implements DevReports.IReportInfoBase.Datasource2

        Public ReadOnly Property PageHeaderTable As XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary).PageHeaderTable
            Get
                Return _rpt.xrTablePageHeader
            End Get
        End Property

        Public ReadOnly Property DetailsTable As XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary).DetailsTable
            Get
                Return _rpt.xrTableDetail
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable1 As XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary).GroupFooterTable1
            Get
                Return _rpt.xrTableGroupFooter
            End Get
        End Property

        ''' <summary>
        ''' The layout has one group footer band, so the second group footer slot returns Nothing.
        ''' </summary>
        Public ReadOnly Property GroupFooterTable2 As XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary).GroupFooterTable2
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The report footer table takes the grand totals, while the group footer table takes the
        ''' per-group subtotals.
        ''' </summary>
        Public ReadOnly Property ReportSummaryTable As XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary).ReportSummaryTable
            Get
                Return _rpt.xrTableReportFooter
            End Get
        End Property

        Public ReadOnly Property Detail As DetailBand Implements DevReports.IReportInfoWithColumns(Of rptMemberSessionSummary).Detail
            Get
                Return _rpt.Detail
            End Get
        End Property
    End Class
End Class
