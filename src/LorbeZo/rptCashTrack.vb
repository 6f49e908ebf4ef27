' Adapts an rptCashTrack so shared report-making code can create the report, reach its header
' labels, bind its data, set the session number and show or hide its footer, through the
' IReportInfoData and ICustomiser interfaces. The report must be assigned to Rpt before any other
' member is used.
Imports System.ComponentModel
Imports LorbeZo.ReportObjects
Imports LorbeZo.Reportmakers
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraReports

Partial Public Class rptCashTrack

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "CustomiseMaker"
    Public Class RptInfo
        Implements LorbeZo.IReportInfoData
        Implements Reportmakers.RptWatchDataMaker.ICustomiser

        ''' <summary>
        ''' Every member except GetNewRpt dereferences this field, so calling them before Rpt is set
        ''' raises a NullReferenceException.
        ''' </summary>
        Private _rpt As rptCashTrack

        Public Property Rpt As DevExpress.XtraReports.UI.XtraReport Implements LorbeZo.IReportInfoData.Rpt
            Get
                Return _rpt
            End Get
            Set(value As DevExpress.XtraReports.UI.XtraReport)
                ' Narrows the XtraReport to rptCashTrack, so assigning a report of another class
                ' fails at this conversion.
                _rpt = value
            End Set
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements LorbeZo.IReportInfoData.Header
            Get
                Return _rpt.xrlHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements LorbeZo.IReportInfoData.DateTimeHeader
            Get
                Return _rpt.xrlDateFilter
            End Get
        End Property

        Public Function GetNewRpt() As DevExpress.XtraReports.UI.XtraReport Implements LorbeZo.IReportInfoData.GetNewRpt
            ' The new report is not stored in _rpt; assign it to Rpt to customise it.
            Return New rptCashTrack
        End Function

        Public Sub SetDataSource(obj As Object) Implements LorbeZo.IReportInfoData.SetDataSource
            _rpt.WatchGroupDataBindingSource.DataSource = obj
        End Sub

        Public Sub SetDataSource2(obj As Object) Implements LorbeZo.IReportInfoData.SetDataSource2

        End Sub

        Public Function GetBounddata1fromReport() As Object Implements LorbeZo.IReportInfoData.GetBounddata1fromReport
            Return _rpt.WatchGroupDataBindingSource.DataSource
        End Function

        Public Sub SetSessionNo(sessionNo As Long) Implements RptWatchDataMaker.ICustomiser.SetSessionNo
            _rpt.CurrentResetNo.Value = sessionNo
        End Sub
        Public Sub MakeRptFooterVisible(vis As Boolean) Implements RptWatchDataMaker.ICustomiser.MakeRptFooterVisible
            _rpt.ReportFooter.Visible = vis
        End Sub
    End Class

#End Region
End Class
