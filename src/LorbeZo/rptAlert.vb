' The alert list layout that AMReportLogic's
' ScheduledALMListReportmaker and AlertReportmaker fill (columns come from their TableColumnBuilder).
Imports DevExpress.XtraReports.UI

''' <summary>Alert list: report header, page header and detail tables and a site group header.</summary>
Public Class rptAlert
    Inherits XtraReport

    Friend ReportHeader As New ReportHeaderBand
    Friend PageHeader As New PageHeaderBand
    Friend GroupHeader1 As New GroupHeaderBand
    Friend Detail As New DetailBand
    Friend xrlReportname As New XRLabel
    Friend xrldatetime As New XRLabel
    Friend xrTablePageHeader As New XRTable
    Friend xrTableDetail As New XRTable

    ''' <summary>
    ''' Each table starts with one empty XRTableRow and 2-unit left and right padding (none top or
    ''' bottom), so a column builder has a row ready in both the page header and the detail band.
    ''' </summary>
    Public Sub New()
        For Each t In {xrTablePageHeader, xrTableDetail}
            t.Rows.Add(New XRTableRow)
            t.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 0, 0)
        Next
        ' The name and date labels sit in the report header, so they print once, at the top of the
        ' first page, not on every page.
        ReportHeader.Controls.AddRange(New XRControl() {xrlReportname, xrldatetime})
        PageHeader.Controls.Add(xrTablePageHeader)
        Detail.Controls.Add(xrTableDetail)
        ' The bands are added in print order: report header, page header, site group header, then
        ' detail. GroupHeader1 gets no controls and no group fields here.
        Bands.AddRange(New Band() {ReportHeader, PageHeader, GroupHeader1, Detail})
    End Sub

    ''' <summary>
    ''' Wraps an rptAlert for code that works with the DevReports info interfaces. _rpt stays
    ''' Nothing until the Rpt setter runs, so every getter and method below throws until then.
    ''' </summary>
    Public Class RptInfo
        Implements IReportInfoWithColumns
        Private _rpt As rptAlert

        Public Property Rpt As XtraReport Implements IReportInfoData.Rpt
            Get
                Return _rpt
            End Get
            Set(value As XtraReport)
                ' CType throws InvalidCastException for any other XtraReport type, while Nothing
                ' passes and clears the wrapped report.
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

        ''' <summary>
        ''' Does nothing on purpose: the alert layout binds a single data source, so a second one is
        ''' dropped.
        ''' </summary>
        Public Sub SetDataSource2(obj As Object) Implements IReportInfoData.SetDataSource2
        End Sub

        Public Function GetBounddata1fromReport() As Object Implements IReportInfoData.GetBounddata1fromReport
            Return _rpt.DataSource
        End Function

        ''' <summary>
        ''' Builds a fresh report but does not store it. The caller must assign the result through
        ''' Rpt before the other members work.
        ''' </summary>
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

        ''' <summary>
        ''' Neither group footer slot has a table, because the layout has no group footer band.
        ''' </summary>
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

        ''' <summary>The alert list has no totals (its makers supply no custom sums).</summary>
        Public ReadOnly Property ReportSummaryTable As XRTable Implements IReportInfoWithColumns.ReportSummaryTable
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The site group header shows only when the venue has several sites.</summary>
        Public Sub SetGroupHeadervisible(visible As Boolean)
            ' Only toggles band visibility, so the grouping itself still applies when the band is
            ' hidden.
            _rpt.GroupHeader1.Visible = visible
        End Sub

        ''' <summary>An empty period prints the headers without detail rows.</summary>
        Public Sub hidedetails()
            ' No member here shows the band again, so a hidden detail band stays hidden for this
            ' report instance.
            _rpt.Detail.Visible = False
        End Sub
    End Class
End Class
