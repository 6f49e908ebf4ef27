' Nested ReportInfo adapts a rptMemberSummary report to the DevReports column-report interfaces by
' handing out its tables, detail band and object data source. The report comes either from the
' constructor argument or from InitRpt, and every member that reads _rpt or Rpt needs one of these
' to have run first. The group footer properties return Nothing.
Imports DevExpress.Data.Filtering
Imports PSReports

Public Class rptMemberSummary

    Public Class ReportInfo
        Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary)
        ''' <summary>
        ''' Holds the wrapped report. While it is Nothing, Datasource1, Detail and the table
        ''' properties throw NullReferenceException.
        ''' </summary>
        Private _rpt As rptMemberSummary

        ''' <summary>
        ''' Leaves _rpt as Nothing, so call InitRpt before using any other member.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(rpt As rptMemberSummary)
            _rpt = rpt
        End Sub

        Public ReadOnly Property Rpt As rptMemberSummary Implements DevReports.IReportInfo(Of rptMemberSummary).Rpt
            Get
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfo(Of rptMemberSummary).Header
            Get

            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfo(Of rptMemberSummary).DateTimeHeader
            Get

            End Get
        End Property

        ''' <summary>
        ''' Passes straight through to ObjectDataSource1, so a value set here becomes the data the
        ''' report binds to.
        ''' </summary>
        Public Property Datasource1 As Object Implements DevReports.IReportInfo(Of rptMemberSummary).Datasource1
            Get
                Return _rpt.ObjectDataSource1.DataSource
            End Get
            Set(value As Object)
                _rpt.ObjectDataSource1.DataSource = value
            End Set
        End Property

        Public Property Datasource2 As Object Implements DevReports.IReportInfo(Of rptMemberSummary).Datasource2
            Get

            End Get
            Set(value As Object)

            End Set
        End Property

        ''' <summary>
        ''' Hands back the report's own control, not a copy, so changes made by interface users show
        ''' up in the report.
        ''' </summary>
        Public ReadOnly Property PageHeaderTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary).PageHeaderTable
            Get
                Return Rpt.xrTablePageHeader
            End Get
        End Property

        Public ReadOnly Property DetailsTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary).DetailsTable
            Get
                Return Rpt.xrTableDetail
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing, so interface users get no first group footer table from this report.
        ''' </summary>
        Public ReadOnly Property GroupFooterTable1 As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary).GroupFooterTable1
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ReportSummaryTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary).ReportSummaryTable
            Get
                ' Its one cell counts GMID with a report-running summary.
                Return Rpt.XrTableReportFooter
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable2 As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary).GroupFooterTable2
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Detail As DevExpress.XtraReports.UI.DetailBand Implements DevReports.IReportInfoWithColumns(Of rptMemberSummary).Detail
            Get
                Return _rpt.Detail
            End Get
        End Property

        ''' <summary>
        ''' Each call builds a new report and replaces the previous one, so tables obtained earlier
        ''' belong to the discarded report.
        ''' </summary>
        Public Function InitRpt() As rptMemberSummary Implements DevReports.IReportInfo(Of rptMemberSummary).InitRpt
            _rpt = New rptMemberSummary()

            Return _rpt
        End Function

    End Class

End Class
