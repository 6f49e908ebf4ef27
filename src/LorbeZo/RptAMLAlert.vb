' Colours a DevExpress report at print time from an ADLogic object held in the report's ad
' property. The nested ReportInfo class exposes the report's labels, tables and data sources
' through IReportInfoWithColumns, and builds the report on first use with its own Ad value.
' Initcolours must run before printing: it stores ad and attaches the BeforePrint handlers, and
' without it every control keeps its designer colours. Header labels and bands take ad.GetColor
' whenever ad is set. Table cells take it only when the current WGD row's UpdateTime is not later
' than ad.updatedTime, and otherwise print black.
Imports System.ComponentModel

Public Class RptAMLAlert

    ''' <summary>
    ''' Adapter that hands the controls and data sources of one RptAMLAlert to code that works
    ''' through IReportInfoWithColumns.
    ''' </summary>
    Public Class ReportInfo
        Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert)
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Stores the given report, so Rpt returns it without calling InitRpt and Ad is not copied
        ''' into it.
        ''' </summary>
        Public Sub New(rpt As RptAMLAlert)
            _rpt = rpt
        End Sub
        Private _rpt As RptAMLAlert

        ''' <summary>
        ''' Read only inside InitRpt, so setting Ad after the report exists leaves that report's ad
        ''' unchanged.
        ''' </summary>
        Public Property Ad As ReportObjects.ADLogic

        Public ReadOnly Property Rpt As RptAMLAlert Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).Rpt
            Get
                ' Builds the report lazily, which means reading any property below that goes
                ' through Rpt creates a report when none exists yet.
                If _rpt Is Nothing Then
                    InitRpt()
                End If
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).Header
            Get
                Return Rpt.xrlHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).DateTimeHeader
            Get

            End Get
        End Property

        ''' <summary>
        ''' Forwards to the report's ObjectDataSource1, while Datasource2 forwards to
        ''' ADBindingSource; the getters and setters of both create the report on demand.
        ''' </summary>
        Public Property Datasource1 As Object Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).Datasource1
            Get
                Return Rpt.ObjectDataSource1.DataSource
            End Get
            Set(value As Object)
                Rpt.ObjectDataSource1.DataSource = value
            End Set
        End Property

        Public Property Datasource2 As Object Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).Datasource2
            Get
                Return Rpt.ADBindingSource.DataSource
            End Get
            Set(value As Object)
                Rpt.ADBindingSource.DataSource = value
            End Set
        End Property

        Public ReadOnly Property PageHeaderTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).PageHeaderTable
            Get
                Return Rpt.XrPageHeaderTable
            End Get
        End Property

        Public ReadOnly Property DetailsTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).DetailsTable
            Get
                Return Rpt.XrDetailstable
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable1 As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).GroupFooterTable1
            Get
                Return Rpt.XrGroupfooterTable
            End Get
        End Property

        ''' <summary>
        ''' Callers get Nothing here, as they also do from ReportSummaryTable and Detail, and must
        ''' handle it.
        ''' </summary>
        Public ReadOnly Property GroupFooterTable2 As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).GroupFooterTable2
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ReportSummaryTable As DevExpress.XtraReports.UI.XRTable Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).ReportSummaryTable
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Detail As DevExpress.XtraReports.UI.DetailBand Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).Detail
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Replaces any existing report on every call, so the earlier instance and its data sources
        ''' are dropped; the new report gets Ad as it is at call time, which may be Nothing.
        ''' </summary>
        Public Function InitRpt() As RptAMLAlert Implements DevReports.IReportInfoWithColumns(Of RptAMLAlert).InitRpt
            _rpt = New RptAMLAlert
            _rpt.ad = Ad

            Return _rpt
        End Function

    End Class

    Private _reportInfo As ReportInfo

    ''' <summary>
    ''' Drives every colour choice below, and when it is Nothing each handler falls back to black or
    ''' to its non-ad branch.
    ''' </summary>
    Public Property ad As ReportObjects.ADLogic

    Friend Sub Initcolours(ad As ReportObjects.ADLogic)
        Me.ad = ad
        ' Only the cells of row 0 in the details and group footer tables get the row-time rule;
        ' any other rows keep their designer colours.
        For Each tbc As DevExpress.XtraReports.UI.XRTableCell In XrDetailstable.Rows(0).Cells
            AddHandler tbc.BeforePrint, AddressOf XrTableCellupdateTime_BeforePrint
        Next
        For Each tbc As DevExpress.XtraReports.UI.XRTableCell In XrGroupfooterTable.Rows(0).Cells
            AddHandler tbc.BeforePrint, AddressOf XrTableCellupdateTime_BeforePrint
        Next
        ' Every label attached from here on gets lbHeader_BeforePrint, which ignores the current
        ' row and colours purely on whether ad is set.
        AddHandler xrlHeader.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLUpdateTime.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLCashinatalert.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlHeader.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLCashinatalert.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlTickets.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlFundsout.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlgamesplayed.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlturnover.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlgsapwon.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlaveragebet.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlTicketsout.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlCashable.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrPanelHeader.BeforePrint, AddressOf XrPanelHeader_BeforePrint
        AddHandler XrLabelUpdateTime.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelTurnover.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelgamesPlayed.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelTurnover.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrLabelTicketsIn.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelAverageBet.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrLabelFundsWithdrawn.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelticketsout.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelCashable.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler XrLabelGamesandSapWon.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrLabelCashIn.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler ReportHeader.BeforePrint, AddressOf ReportHeader_BeforePrint
    End Sub

    Private Sub ReportHeader_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)

        ' The implicit conversion needs sender to be a ReportHeaderBand, and any other type throws
        ' InvalidCastException here.
        Dim xrl As DevExpress.XtraReports.UI.ReportHeaderBand = sender
        If ad IsNot Nothing Then
            xrl.BorderColor = ad.GetColor
            Return
        End If

        ' With no ad the border falls back to black.
        xrl.BorderColor = Color.Black
    End Sub

    Private Sub XrPanelHeader_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Dim xrl As DevExpress.XtraReports.UI.XRPanel = sender
        ' When ad is set the panel's border takes ad's colour; otherwise only its text colour is
        ' set to black.
        If ad IsNot Nothing Then
            xrl.BorderColor = ad.GetColor
            Return
        End If

        xrl.ForeColor = Color.Black
    End Sub

    Private Sub XrTableCellupdateTime_BeforePrint(sender As Object, e As CancelEventArgs)

        ' TryCast makes a non-cell sender return quietly instead of throwing.
        Dim tbc As DevExpress.XtraReports.UI.XRTableCell = TryCast(sender, DevExpress.XtraReports.UI.XRTableCell)
        If tbc Is Nothing Then Return

        ' GetCurrentRow gives the data row being printed; if that row is not a WGD, row is Nothing
        ' and the cell prints black.
        Dim row As ReportObjects.WGD = TryCast(tbc.Report.GetCurrentRow, ReportObjects.WGD)
        If ad IsNot Nothing AndAlso row IsNot Nothing Then
            ' Equal values count as coloured: a row whose UpdateTime equals ad.updatedTime gets
            ' ad.GetColor, and one greater than it prints black.
            If row.UpdateTime <= ad.updatedTime Then
                tbc.ForeColor = ad.GetColor
                Return
            End If
        End If
        tbc.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' Applies the same rule as the cell handler, but to a label: ad's colour only when the current
    ''' WGD row's UpdateTime is not later than ad.updatedTime.
    ''' </summary>
    Private Sub lbHeader_BeforePrintwithcheck(sender As Object, e As CancelEventArgs)

        Dim xrl As DevExpress.XtraReports.UI.XRLabel = sender
        If ad IsNot Nothing Then
            Dim row As ReportObjects.WGD = TryCast(xrl.Report.GetCurrentRow, ReportObjects.WGD)
            If ad IsNot Nothing AndAlso row IsNot Nothing Then
                If row.UpdateTime <= ad.updatedTime Then
                    xrl.ForeColor = ad.GetColor
                    Return
                End If
            End If
        End If
        xrl.ForeColor = Color.Black
    End Sub

    Private Sub lbHeader_BeforePrint(sender As Object, e As CancelEventArgs)

        ' The conversion requires an XRLabel sender; any other control type throws
        ' InvalidCastException.
        Dim xrl As DevExpress.XtraReports.UI.XRLabel = sender
        ' No row check here, so every label using this handler is coloured whenever ad is set,
        ' whatever the data.
        If ad IsNot Nothing Then
            xrl.ForeColor = ad.GetColor
            Return
        End If

        xrl.ForeColor = Color.Black
    End Sub

End Class
