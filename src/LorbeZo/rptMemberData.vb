' Defines a report whose nested ReportInfo class exposes it through the IReportInfo interface: its
' header label and the data of two binding sources. A ReportInfo holds one report, supplied to its
' constructor or created by InitRpt, and every property reads or writes that held instance.
Imports DevExpress.XtraReports.UI
Imports NMPDAL
Imports DevReports

Public Class rptMemberData

    Sub New()
        InitializeComponent()
    End Sub

    Public Class ReportInfo
        Implements IReportInfo(Of rptMemberData)

        Private _rpt As rptMemberData

        ''' <summary>
        ''' This constructor leaves _rpt as Nothing, so InitRpt must run before Header, Datasource1
        ''' or Datasource2 is used, because each of them dereferences _rpt.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(rpt As rptMemberData)
            _rpt = rpt
        End Sub

        Public ReadOnly Property Rpt As rptMemberData Implements IReportInfo(Of rptMemberData).Rpt
            Get
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header As XRLabel Implements IReportInfo(Of rptMemberData).Header
            Get
                Return _rpt.lbHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As XRLabel Implements IReportInfo(Of rptMemberData).DateTimeHeader
            Get

            End Get
        End Property

        ''' <summary>
        ''' Datasource1 and Datasource2 pass straight through to the DataSource of the report's two
        ''' binding sources, so setting either one rebinds that source on the held report.
        ''' </summary>
        Public Property Datasource1 As Object Implements IReportInfo(Of rptMemberData).Datasource1
            Get
                Return _rpt.WGDBindingSource.DataSource
            End Get
            Set(value As Object)
                _rpt.WGDBindingSource.DataSource = value
            End Set
        End Property

        Public Property Datasource2 As Object Implements IReportInfoBase.Datasource2
            Get
                Return _rpt.PSAddBindingSource.DataSource
            End Get
            Set(value As Object)
                _rpt.PSAddBindingSource.DataSource = value
            End Set
        End Property

        ''' <summary>
        ''' Each call builds a new report and replaces any report held before, including one passed
        ''' to the constructor, so later property calls act on the new instance.
        ''' </summary>
        Public Function InitRpt() As rptMemberData Implements IReportInfo(Of rptMemberData).InitRpt
            _rpt = New rptMemberData()
            Return _rpt
        End Function

    End Class

    Private _reprtInfo As ReportInfo

End Class
