' Wraps an RptNewMulti report so shared report-making code can reach its labels and data sources
' through IReportInfoData and ICustomiser. The nested RptInfo keeps one report in mRpt. GetNewRpt
' or the Rpt setter must run before the other members, because each of them reads through mRpt.
Imports DAL.OBJ
Imports NMPDAL
Imports PSDAL
Imports PSReports

Public Class RptNewMulti

    Public Class RptInfo
        Implements IReportInfoData
        Implements LorbeZo.Reportmakers.RptWatchDataMaker.ICustomiser

        Private mRpt As RptNewMulti

        Public Property Rpt As DevExpress.XtraReports.UI.XtraReport Implements IReportInfoData.Rpt
            Get
                Return mRpt
            End Get
            Set(ByVal Value As DevExpress.XtraReports.UI.XtraReport)
                ' CType throws InvalidCastException for any report that is not an RptNewMulti,
                ' while Nothing passes through and is stored.
                mRpt = CType(Value, RptNewMulti)
            End Set
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements IReportInfoData.Header
            Get
                Return mRpt.xrlHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements IReportInfoData.DateTimeHeader
            Get
                Return mRpt.xrlDateFilter
            End Get
        End Property

        Public Function GetNewRpt() As DevExpress.XtraReports.UI.XtraReport Implements IReportInfoData.GetNewRpt
            ' Replaces the held report, so later calls act on this new instance and no longer on
            ' any earlier one.
            mRpt = New RptNewMulti
            Return mRpt
        End Function

        Public Sub SetDataSource(obj As Object) Implements IReportInfoData.SetDataSource
            ' Any exception, including one raised when mRpt is Nothing, is caught and ignored, so
            ' the binding source just keeps its previous data.
            Try
                mRpt.WatchGroupDataBindingSource.DataSource = obj
            Catch ex As Exception

            End Try

        End Sub

        Public Sub SetDataSource2(obj As Object) Implements IReportInfoData.SetDataSource2
            Try
                mRpt.AlertDataDataSource.DataSource = obj
            Catch ex As Exception

            End Try

        End Sub

        Public Function GetBounddata1fromReport() As Object Implements IReportInfoData.GetBounddata1fromReport
            ' This has no Try block, so it throws if no report has been set.
            Return mRpt.WatchGroupDataBindingSource.DataSource
        End Function

        Public Sub SetSessionNo(sessionNo As Long) Implements LorbeZo.Reportmakers.RptWatchDataMaker.ICustomiser.SetSessionNo

        End Sub

        Public Sub MakeRptFooterVisible(vis As Boolean) Implements LorbeZo.Reportmakers.RptWatchDataMaker.ICustomiser.MakeRptFooterVisible

        End Sub

    End Class

End Class
