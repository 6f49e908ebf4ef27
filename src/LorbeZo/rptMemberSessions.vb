' Builds a member-sessions report with a nested ReportInfo adapter. The adapter hands shared
' report code the header label, two binding-source data sources and the page-header, detail,
' group-footer and summary tables, through the IReportInfoWithColumns interfaces. InitRpt creates
' a new report for the adapter to wrap, while the one-argument constructor wraps an existing
' report. InitColours attaches BeforePrint handlers that convert ColourValue.Value to an ARGB
' integer and use it to colour the panel border, header labels and detail cells.
Imports DevExpress.XtraReports.UI
Imports DevReports
Imports System.ComponentModel

Public Class rptMemberSessions
    Inherits XtraReport

    Private _reprtInfo As ReportInfo

    Public Class ReportInfo
        Implements IReportInfoWithColumns(Of rptMemberSessions)
        Private _rpt As rptMemberSessions

        ''' <summary>
        ''' With this constructor _rpt stays Nothing, so the properties that reach into the report
        ''' have no instance to read until InitRpt runs.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal rpt As rptMemberSessions)
            _rpt = rpt
        End Sub

        Public ReadOnly Property Rpt() As rptMemberSessions Implements IReportInfo(Of rptMemberSessions).Rpt
            Get
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header() As XRLabel Implements IReportInfoBase.Header
            Get
                Return _rpt.lbHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader() As XRLabel Implements IReportInfoBase.DateTimeHeader
            Get
                ' This report exposes no date-time header label, so callers receive Nothing here.
                Return Nothing
            End Get
        End Property

        Public Property Datasource1() As Object Implements IReportInfoBase.Datasource1
            Get
                ' Datasource1 is backed by WGDBindingSource and Datasource2 by PSAddBindingSource,
                ' so setting either rebinds the bands bound to that source.
                Return _rpt.WGDBindingSource.DataSource
            End Get
            Set(ByVal value As Object)
                _rpt.WGDBindingSource.DataSource = value
            End Set
        End Property

        Public Property Datasource2() As Object Implements IReportInfoBase.Datasource2
            Get
                Return _rpt.PSAddBindingSource.DataSource
            End Get
            Set(ByVal value As Object)
                _rpt.PSAddBindingSource.DataSource = value
            End Set
        End Property

        Public ReadOnly Property PageHeaderTable() As XRTable Implements IReportInfoWithColumns(Of rptMemberSessions).PageHeaderTable
            Get
                Return _rpt.xrtTablePageHeader
            End Get
        End Property

        Public ReadOnly Property DetailsTable() As XRTable Implements IReportInfoWithColumns(Of rptMemberSessions).DetailsTable
            Get
                Return _rpt.tableDetail
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable1() As XRTable Implements IReportInfoWithColumns(Of rptMemberSessions).GroupFooterTable1
            Get
                Return _rpt.xrtGroupfooter
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable2() As XRTable Implements IReportInfoWithColumns(Of rptMemberSessions).GroupFooterTable2
            Get
                ' There is only one group footer table, so the second slot returns Nothing.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ReportSummaryTable() As XRTable Implements IReportInfoWithColumns(Of rptMemberSessions).ReportSummaryTable
            Get
                Return _rpt.XrTReportFooter
            End Get
        End Property

        Public ReadOnly Property Detail() As DetailBand Implements IReportInfoWithColumns(Of rptMemberSessions).Detail
            Get
                Return _rpt.Detail
            End Get
        End Property

        ''' <summary>
        ''' This replaces any report given to the constructor; later property reads go to the new
        ''' instance.
        ''' </summary>
        Public Function InitRpt() As rptMemberSessions Implements IReportInfo(Of rptMemberSessions).InitRpt
            _rpt = New rptMemberSessions
            Return _rpt
        End Function

    End Class

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each call adds another set of handlers, so calling it twice runs every handler twice per
    ''' print.
    ''' </summary>
    Friend Sub InitColours()
        AddHandler XrPanelReportH.BeforePrint, AddressOf XrPanelReportH_BeforePrint
        AddHandler lbHeader.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlDate.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlLosspercentage.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlfundsin.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlGamesPlayed.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlTimeAtMachineDesc.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlmemberId.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlMemberName.BeforePrint, AddressOf lbHeader_BeforePrint

        ' Every detail cell shares one handler, so all cells in a row receive the same colour.
        For Each tblCell As XRTableCell In Me.tableRowDetail.Cells
            AddHandler tblCell.BeforePrint, AddressOf XrTableCellupdateTime_BeforePrint
        Next
    End Sub

    Private Sub XrPanelReportH_BeforePrint(sender As Object, e As CancelEventArgs)
        ' The value is read as a packed ARGB integer; for example -16776961 (0xFF0000FF) gives
        ' opaque blue.
        Dim clr As Integer = CInt(ColourValue.Value)
        CType(sender, XRPanel).BorderColor = System.Drawing.Color.FromArgb(clr)
    End Sub

    Private Sub XrTableCellupdateTime_BeforePrint(sender As Object, e As CancelEventArgs)
        Dim thisCell As XRTableCell = CType(sender, XRTableCell)
        ' Nothing converts to 0 here. The row ID is compared against LastWgd_ID: with LastWgd_ID
        ' at 120, row 118 takes the configured colour and row 121 prints black.
        Dim rowSessionId As Double = Convert.ToDouble(thisCell.Report.GetCurrentColumnValue("WatchGroupData_ID"))
        Dim clr As Integer = CInt(ColourValue.Value)
        If rowSessionId <= LastWgd_ID.Value Then
            thisCell.ForeColor = System.Drawing.Color.FromArgb(clr)
        Else
            thisCell.ForeColor = System.Drawing.Color.Black
        End If
    End Sub

    Private Sub lbHeader_BeforePrint(sender As Object, e As CancelEventArgs)
        Dim clr As Integer = CInt(ColourValue.Value)
        With CType(sender, XRLabel)
            .ForeColor = System.Drawing.Color.FromArgb(clr)
            ' The background is forced to transparent whatever the designer set, so only the text
            ' colour changes.
            .BackColor = System.Drawing.Color.Transparent
        End With
    End Sub

End Class
