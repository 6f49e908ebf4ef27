' Missing from the first commit: the alert list layout that 001_AMReportLogic's
' ScheduledALMListReportmaker and AlertReportmaker fill (columns come from their TableColumnBuilder).
Imports DevExpress.XtraReports.UI

''' <summary>Alert list: report header, page header and detail tables, a site group header and a summary table.</summary>
Public Class rptAlert
    Inherits XtraReport

    Friend ReportHeader As New ReportHeaderBand
    Friend PageHeader As New PageHeaderBand
    Friend GroupHeader1 As New GroupHeaderBand
    Friend Detail As New DetailBand
    Friend ReportFooter As New ReportFooterBand
    Friend xrlReportname As New XRLabel
    Friend xrldatetime As New XRLabel
    Friend xrTablePageHeader As New XRTable
    Friend xrTableDetail As New XRTable
    Friend xrTableGroupFooter As New XRTable
    Friend xrTableReportFooter As New XRTable

    Public Sub New()
        ReportHeader.Controls.AddRange(New XRControl() {xrlReportname, xrldatetime})
        PageHeader.Controls.Add(xrTablePageHeader)
        Detail.Controls.Add(xrTableDetail)
        ReportFooter.Controls.Add(xrTableReportFooter)
        Bands.AddRange(New Band() {ReportHeader, PageHeader, GroupHeader1, Detail, ReportFooter})
    End Sub

    Public Class RptInfo
        Implements IReportInfoWithColumns
        Private _rpt As rptAlert

        Public Property Rpt As XtraReport Implements IReportInfoData.Rpt
            Get
                Return _rpt
            End Get
            Set(value As XtraReport)
                _rpt = CType(value, rptAlert)
            End Set
        End Property

        Public ReadOnly Property Header As XRLabel Implements IReportInfoData.Header
            Get
                Return _rpt.xrlReportname
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As XRLabel Implements IReportInfoData.DateTimeHeader
            Get
                Return _rpt.xrldatetime
            End Get
        End Property

        Public Sub SetDataSource(obj As Object) Implements IReportInfoData.SetDataSource
            _rpt.DataSource = obj
        End Sub

        Public Sub SetDataSource2(obj As Object) Implements IReportInfoData.SetDataSource2
        End Sub

        Public Function GetBounddata1fromReport() As Object Implements IReportInfoData.GetBounddata1fromReport
            Return _rpt.DataSource
        End Function

        Public Function GetNewRpt() As XtraReport Implements IReportInfoData.GetNewRpt
            Return New rptAlert
        End Function

        Public ReadOnly Property PageHeaderTable As XRTable Implements IReportInfoWithColumns.PageHeaderTable
            Get
                Return _rpt.xrTablePageHeader
            End Get
        End Property

        Public ReadOnly Property DetailsTable As XRTable Implements IReportInfoWithColumns.DetailsTable
            Get
                Return _rpt.xrTableDetail
            End Get
        End Property

        Public ReadOnly Property Detail As DetailBand Implements IReportInfoWithColumns.Detail
            Get
                Return _rpt.Detail
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable1 As XRTable Implements IReportInfoWithColumns.GroupFooterTable1
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable2 As XRTable Implements IReportInfoWithColumns.GroupFooterTable2
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ReportSummaryTable As XRTable Implements IReportInfoWithColumns.ReportSummaryTable
            Get
                Return _rpt.xrTableReportFooter
            End Get
        End Property

        ''' <summary>The site group header shows only when the venue has several sites.</summary>
        Public Sub SetGroupHeadervisible(visible As Boolean)
            _rpt.GroupHeader1.Visible = visible
        End Sub

        ''' <summary>An empty period prints the headers without detail rows.</summary>
        Public Sub hidedetails()
            _rpt.Detail.Visible = False
        End Sub
    End Class
End Class
