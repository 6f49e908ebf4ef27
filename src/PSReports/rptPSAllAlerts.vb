' Colours the alert report's detail cells by row: every BeforePrint handler for a table cell
' passes the cell to Formatcell, which takes the current data row as a PSAlertDataDir and copies
' that row's Colour into the cell's fore colour. The nested ReportInfo class exposes this report
' through IReportInfo, so outside code can create the report and then reach its title label,
' date-time label and object data source. InitRpt must run before any other ReportInfo member,
' since each of them reads the report it stores.
Imports System.ComponentModel
Imports PSDAL.OBJ
Imports DevReports
Imports DevExpress.XtraReports.UI

Public Class rptPSAllAlerts
    Inherits DevExpress.XtraReports.UI.XtraReport


    Private Sub tableCell8_BeforePrint(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Call Formatcell(sender, e)
    End Sub

    Private Sub XrTableCell23_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell23.BeforePrint
        Call Formatcell(sender, e)
    End Sub

    Private Sub XrTableCell21_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell21.BeforePrint
        Call Formatcell(sender, e)
    End Sub

    Private Sub XrTableCell25_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell25.BeforePrint
        Call Formatcell(sender, e)
    End Sub

    ''' <summary>
    ''' Shared by all the cell handlers, so the colour rule lives in one place. It does nothing when
    ''' the sender is not a table cell or the current row is not a PSAlertDataDir, so those cells
    ''' keep their designed colour.
    ''' </summary>
    Private Sub Formatcell(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim cell As DevExpress.XtraReports.UI.XRTableCell = TryCast(sender, DevExpress.XtraReports.UI.XRTableCell)
        If cell IsNot Nothing Then
            ' GetCurrentRow returns the record being printed, so each row's cells get that row's
            ' own colour.
            Dim row As PSAlertDataDir = TryCast(Me.GetCurrentRow, PSAlertDataDir)
            If row IsNot Nothing Then
                ' The style-priority flag for fore colour is cleared before the row's colour is
                ' assigned to the cell.
                cell.StylePriority.UseForeColor = False
                cell.ForeColor = row.Colour
            End If
        End If
    End Sub
    Private Sub XrTableCell2_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell2.BeforePrint
        Call Formatcell(sender, e)
    End Sub

    Private Sub XrTableCell7_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell7.BeforePrint
        Call Formatcell(sender, e)
    End Sub

    Private Sub XrTableCell3_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell3.BeforePrint
        Call Formatcell(sender, e)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub XrTableCell5_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell5.BeforePrint
        Call Formatcell(sender, e)

    End Sub

    Private Sub XrTableCell6_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell6.BeforePrint
        Call Formatcell(sender, e)

    End Sub

    Private Sub XrTableCell8_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell8.BeforePrint
        Call Formatcell(sender, e)

    End Sub

    Private Sub XrTableCell9_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell9.BeforePrint
        Call Formatcell(sender, e)

    End Sub

    Private Sub XrTableCell10_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell10.BeforePrint
        Call Formatcell(sender, e)

    End Sub

    Private Sub XrTableCell11_BeforePrint(sender As Object, e As CancelEventArgs) Handles XrTableCell11.BeforePrint
        Call Formatcell(sender, e)

    End Sub

    Private Sub XrTableCell4_BeforePrint(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Call Formatcell(sender, e)
    End Sub

    ''' <summary>
    ''' Holds one report instance in _rpt, which stays Nothing until InitRpt sets it.
    ''' </summary>
    Public Class ReportInfo
        Implements IReportInfo(Of rptPSAllAlerts)
        Dim _rpt As rptPSAllAlerts

        ReadOnly Property Rpt As rptPSAllAlerts Implements IReportInfo(Of rptPSAllAlerts).Rpt
            Get
                Return _rpt
            End Get
        End Property

        ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements IReportInfo(Of rptPSAllAlerts).Header
            Get
                Return _rpt.xrTitle
            End Get
        End Property

        ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements IReportInfo(Of rptPSAllAlerts).DateTimeHeader
            Get
                Return _rpt.XrDateTime
            End Get

        End Property

        ''' <summary>
        ''' Passes straight through to the report's ObjectDataSource1, so a value set here becomes
        ''' the report's bound data.
        ''' </summary>
        Property Datasource1 As Object Implements IReportInfo(Of rptPSAllAlerts).Datasource1
            Get
                Return _rpt.ObjectDataSource1.DataSource
            End Get
            Set(ByVal value As Object)
                _rpt.ObjectDataSource1.DataSource = value
            End Set
        End Property

        ''' <summary>
        ''' This report uses one data source, so this slot always reads Nothing and the setter
        ''' ignores any value.
        ''' </summary>
        Property Datasource2 As Object Implements IReportInfo(Of rptPSAllAlerts).Datasource2
            Get
                Return Nothing
            End Get
            Set(ByVal value As Object)
            End Set
        End Property


        ''' <summary>
        ''' Each call creates a fresh report and replaces the stored one, so later property reads
        ''' use the newest instance.
        ''' </summary>
        Function InitRpt() As rptPSAllAlerts Implements IReportInfo(Of rptPSAllAlerts).InitRpt
            _rpt = New rptPSAllAlerts
            Return _rpt
        End Function
    End Class
End Class
