''' <summary>
''' Adapts an rptOneMachineData report to the DevReports report-info interface so shared code can
''' reach its date label, two data sources and its header, details, group footer and summary tables
''' without knowing the report type. The report is created lazily the first time any member needs
''' it, unless one was passed to the constructor. Header, GroupFooterTable2 and Detail return
''' Nothing.
''' </summary>
Public Class rptOneMachineData

    Public Class ReportInfo
        Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData)
        ''' <summary>
        ''' Backing report. It stays Nothing after the parameterless constructor until Rpt or
        ''' InitRpt creates one.
        ''' </summary>
        Private _rpt As rptOneMachineData
        Sub New()
        End Sub
        ''' <summary>
        ''' Wraps an existing report, so first access uses that instance instead of building a new
        ''' one.
        ''' </summary>
        Sub New(ByVal rpt As rptOneMachineData)
            _rpt = rpt
        End Sub

        Public Property Ad() As ReportObjects.ADLogic
        Public ReadOnly Property Rpt() As rptOneMachineData Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).Rpt
            Get
                ' Every other member reads the report through this property, so the first access
                ' to any of them builds a default report when none was supplied.
                If IsNothing(_rpt) Then InitRpt()
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header() As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfoBase.Header
            Get
                ' Returns Nothing, so interface callers get no header label from this adapter.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader() As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfoBase.DateTimeHeader
            Get
                Return Rpt.xrldates
            End Get
        End Property

        Public Property Datasource1() As Object Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).Datasource1
            Get
                Return Rpt.ObjectDataSource1.DataSource
            End Get
            Set(ByVal value As Object)
                ' Setting goes through Rpt, so assigning data before any other access first
                ' creates the report.
                Rpt.ObjectDataSource1.DataSource = value
            End Set
        End Property

        ''' <summary>
        ''' The second data source maps to ADBindingSource rather than to an object data source.
        ''' </summary>
        Public Property Datasource2() As Object Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).Datasource2
            Get
                Return Rpt.ADBindingSource.DataSource
            End Get
            Set(ByVal value As Object)
                Rpt.ADBindingSource.DataSource = value
            End Set
        End Property
        Public ReadOnly Property PageHeaderTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).PageHeaderTable
            Get
                Return Rpt.XrPageHeaderTable
            End Get
        End Property

        Public ReadOnly Property DetailsTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).DetailsTable
            Get
                Return Rpt.XrDetailstable
            End Get
        End Property
        Public ReadOnly Property GroupFooterTable1 As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).GroupFooterTable1
            Get
                Return Rpt.XrGroupfooterTable
            End Get
        End Property
        Public ReadOnly Property GroupFooterTable2 As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).GroupFooterTable2
            Get
                ' Returns Nothing, so callers get no second group footer table from this adapter.
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property ReportSummaryTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).ReportSummaryTable
            Get
                Return Rpt.XrtReportFooterTable
            End Get
        End Property

        Public ReadOnly Property Detail As DevExpress.XtraReports.UI.DetailBand Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).Detail
            Get
                ' Returns Nothing rather than a band of the report.
                Return Nothing
            End Get
        End Property

        Public Function InitRpt() As rptOneMachineData Implements DevReports.IReportInfoWithColumns(Of rptOneMachineData).InitRpt
            ' Always replaces _rpt with a new report, discarding one given to the constructor.
            ' Later member access then targets the new instance.
            _rpt = New rptOneMachineData()
            Return _rpt
        End Function

    End Class

End Class
