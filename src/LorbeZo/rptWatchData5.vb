' Connects a DevExpress report class to a report maker through a nested adapter class. The partial
' class declares two calculated fields, four tables with their rows and cells, and a subreport,
' all WithEvents so that handlers in this class can hook their events. The nested RptInfo holds
' one rptWatchData5 and exposes its header labels, two binding sources, session value and footer
' visibility through IReportInfoData and ICustomiser. A caller can then fill and adjust a report
' without touching its controls. Rpt must be assigned first, because every other member reads _rpt
' and throws a NullReferenceException while it is Nothing.
Imports DevExpress.Data.Filtering
Imports DevExpress.Data.Internal
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraReports.UI
Imports NMP.PrintingPlugin
Imports System.ComponentModel
Imports LorbeZo.Reportmakers.RptWatchDataMaker
Partial Public Class rptWatchData5
    Inherits DevExpress.XtraReports.UI.XtraReport

    Friend WithEvents sessionstring As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents Sessionshortstr As DevExpress.XtraReports.UI.CalculatedField
    ''' <summary>
    ''' Cells are numbered in one sequence across all four tables, so a cell's number does not give
    ''' its column within its row. For example, XrTableCell13 is the first cell declared after
    ''' XrTable2 and XrTableRow2, not the first cell of the first table.
    ''' </summary>
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrSubreport1 As DevExpress.XtraReports.UI.XRSubreport
    Friend WithEvents XrTableRow1 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell1 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell3 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell4 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell5 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell6 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell7 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell8 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell9 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell10 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell11 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell12 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTable2 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow2 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell14 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell15 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell16 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell17 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell18 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell19 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell20 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell21 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell22 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell23 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTable3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell24 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell25 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell26 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell27 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell28 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell29 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell30 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell31 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell32 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell33 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell34 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell35 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTable4 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow4 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell36 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell37 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell38 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell39 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell40 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell41 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell42 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell43 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell44 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell45 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell46 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell47 As DevExpress.XtraReports.UI.XRTableCell

    ''' <summary>
    ''' Adapter that lets generic report-making code work on this report type through interfaces
    ''' alone. Each instance wraps at most one report at a time.
    ''' </summary>
    Public Class RptInfo
        Implements IReportInfoData, ReportMakers.RptWatchDataMaker.ICustomiser

        ''' <summary>
        ''' Typed as the concrete report so the members below can reach its labels, binding sources
        ''' and bands. It stays Nothing until Rpt is set.
        ''' </summary>
        Dim _rpt As rptWatchData5
        Property Rpt As DevExpress.XtraReports.UI.XtraReport Implements IReportInfoData.Rpt
            Get
                Return _rpt
            End Get
            Set(value As DevExpress.XtraReports.UI.XtraReport)
                ' CType throws InvalidCastException for any report that is not an rptWatchData5,
                ' so only this report class is accepted. Assigning Nothing clears the field, and
                ' later member calls then fail.
                _rpt = CType(value, rptWatchData5)
            End Set
        End Property

        ReadOnly Property Header As XRLabel Implements IReportInfoData.Header
            Get
                ' Returns the report's own label object rather than a copy made here, so text set
                ' through Header appears on the wrapped report.
                Return _rpt.xrlHeader
            End Get
        End Property

        ReadOnly Property DateTimeHeader As XRLabel Implements IReportInfoData.DateTimeHeader
            Get
                Return _rpt.xrlDateFilter
            End Get
        End Property

        ''' <summary>
        ''' The new report is not stored in _rpt. A caller that wants to fill or customise it must
        ''' assign it to Rpt afterwards.
        ''' </summary>
        Public Function GetNewRpt() As XtraReport Implements IReportInfoData.GetNewRpt
            Return New rptWatchData5
        End Function

        Public Sub SetDataSource(obj As Object) Implements IReportInfoData.SetDataSource
            ' GetBounddata1fromReport reads this same DataSource property back, so it returns
            ' whatever object was last passed here, or what the report held before.
            _rpt.WatchGroupDataBindingSource.DataSource = obj
        End Sub

        Public Sub SetDataSource2(obj As Object) Implements IReportInfoData.SetDataSource2
            ' The second source goes to a separate binding source, so setting it leaves the first
            ' data source untouched.
            _rpt.AlertDataBindingSource.DataSource = obj
        End Sub

        Public Function GetBounddata1fromReport() As Object Implements IReportInfoData.GetBounddata1fromReport
            Return _rpt.WatchGroupDataBindingSource.DataSource
        End Function

        Public Sub SetSessionNo(sessionNo As Long) Implements ReportMakers.RptWatchDataMaker.ICustomiser.SetSessionNo
            ' Writes the number straight to SessionID.Value with no range check, so zero or
            ' negative session numbers pass through unchanged.
            _rpt.SessionID.Value = sessionNo
        End Sub

        Public Sub MakeRptFooterVisible(vis As Boolean) Implements ReportMakers.RptWatchDataMaker.ICustomiser.MakeRptFooterVisible
            ' Only toggles the footer band's Visible flag. The band's controls and bindings stay
            ' as they are, so the footer can be shown again later.
            _rpt.ReportFooter.Visible = vis
        End Sub

    End Class

    Private Sub XrSubreport1_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrSubreport1.BeforePrint

    End Sub

    Private Class Mychart
        Inherits XRChart

    End Class

End Class
