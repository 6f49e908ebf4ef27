' Defines a DevExpress report whose partial declaration here holds its designer controls (labels,
' three single-row tables, a subreport, a calculated field and a formatting rule) plus a nested
' adapter, RptInfo. RptInfo wraps one instance of this report and exposes its header labels, two
' binding-source data feeds, a session number and footer visibility through IReportInfoData and
' ICustomiser, so report-making code can configure the report without knowing its concrete type. A
' caller typically gets a fresh report from GetNewRpt, assigns it to Rpt, and only then uses the
' other members, because every member except GetNewRpt and the Rpt property dereferences the
' wrapped report and fails with a null reference if none is set.
Partial Public Class rptILGA3
    Inherits DevExpress.XtraReports.UI.XtraReport

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the partial class can attach to these
    ''' controls with Handles clauses; renaming one means updating those clauses too.
    ''' </summary>
    Friend WithEvents XrLabel37 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents sessionstringshort As DevExpress.XtraReports.UI.CalculatedField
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
    Friend WithEvents XrTable1 As DevExpress.XtraReports.UI.XRTable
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
    Friend WithEvents XrTableCell33 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell34 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell35 As DevExpress.XtraReports.UI.XRTableCell
    ''' <summary>
    ''' The subreport is a separate report embedded in this layout; its data is supplied
    ''' independently of the two binding sources set through RptInfo.
    ''' </summary>
    Friend WithEvents XrSubreport1 As DevExpress.XtraReports.UI.XRSubreport
    Friend WithEvents XrTableCell32 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents FormattingRule1 As DevExpress.XtraReports.UI.FormattingRule
    Friend WithEvents XrTableCell21 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell22 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell23 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel

    ''' <summary>
    ''' Holds at most one report at a time in _rpt; swapping reports means assigning Rpt again, and
    ''' the previous instance is simply dropped.
    ''' </summary>
    Public Class RptInfo
        Implements IReportInfoData, LorbeZo.Reportmakers.RptWatchDataMaker.ICustomiser

        Private _rpt As rptILGA3

        Public Property Rpt As DevExpress.XtraReports.UI.XtraReport Implements IReportInfoData.Rpt
            Get
                Return _rpt
            End Get
            Set(value As DevExpress.XtraReports.UI.XtraReport)
                ' CType throws InvalidCastException when the value is an XtraReport of another
                ' class, so only rptILGA3 instances (or Nothing) can be assigned here.
                _rpt = CType(value, rptILGA3)
            End Set
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements IReportInfoData.Header
            Get
                ' xrlHeader and xrlDateFilter are declared in the other part of the partial class,
                ' which is why these getters can reach them by name.
                Return _rpt.xrlHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements IReportInfoData.DateTimeHeader
            Get
                Return _rpt.xrlDateFilter
            End Get
        End Property

        Public Function GetNewRpt() As DevExpress.XtraReports.UI.XtraReport Implements IReportInfoData.GetNewRpt
            ' Returns a new report without storing it, so the caller must still assign the result
            ' to Rpt before using this wrapper's other members.
            Return New rptILGA3()
        End Function

        Public Sub SetDataSource(obj As Object) Implements IReportInfoData.SetDataSource
            ' Replacing the DataSource makes controls bound through WatchGroupDataBindingSource
            ' read the new object when the report is next built.
            _rpt.WatchGroupDataBindingSource.DataSource = obj
        End Sub

        Public Sub SetDataSource2(obj As Object) Implements IReportInfoData.SetDataSource2
            ' Feeds the second binding source; this is independent of SetDataSource, so either can
            ' be set without the other.
            _rpt.AlertDataBindingSource.DataSource = obj
        End Sub

        Public Function GetBounddata1fromReport() As Object Implements IReportInfoData.GetBounddata1fromReport
            ' Reads back whatever object SetDataSource last stored, or the binding source's
            ' initial DataSource if SetDataSource was never called.
            Return _rpt.WatchGroupDataBindingSource.DataSource
        End Function

        Public Sub SetSessionNo(SessionNo As Long) Implements LorbeZo.Reportmakers.RptWatchDataMaker.ICustomiser.SetSessionNo
            ' The session number is stored in CurrentSession_ID.Value, from which expressions in
            ' the report can read it while rendering.
            _rpt.CurrentSession_ID.Value = SessionNo
        End Sub

        Public Sub MakeRptFooterVisible(vis As Boolean) Implements LorbeZo.Reportmakers.RptWatchDataMaker.ICustomiser.MakeRptFooterVisible
            ' Toggles the whole report footer band, including everything placed on it.
            _rpt.ReportFooter.Visible = vis
        End Sub
    End Class

    ''' <summary>
    ''' Adds no members, so it behaves exactly like XRChart.
    ''' </summary>
    Private Class Mychart
        Inherits DevExpress.XtraReports.UI.XRChart
    End Class
End Class
