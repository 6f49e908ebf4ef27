' Prints a report whose header labels, header panel border and detail rows are coloured at print
' time from the values of ColourValue and LastWgd_ID. None of the colouring happens until
' InitColours is called, because that method is what attaches the BeforePrint handlers. The nested
' ReportInfo lets shared reporting code reach the report's header label, tables and two binding
' sources, and set its data. Its InitRpt creates a new report and replaces whichever one it held
' before.
Imports CommonReports.CommonReportFunctions.Report
Imports CommonReports.CommonReportFunctions
Imports DevExpress.XtraReports.UI
Imports PropertyPack
Imports System.Drawing

Partial Public Class rptNonMemberSessions

    Private _reprtInfo As ReportInfo

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"

#End Region

    ''' <summary>
    ''' Call this once before printing. Each call attaches the handlers again, so calling it twice
    ''' makes every handler run twice per print.
    ''' </summary>
    Friend Sub InitColours()
        AddHandler XrPanelReportH.BeforePrint, AddressOf XrPanelReportH_BeforePrint
        AddHandler lbHeader.BeforePrint, AddressOf lbHeader_BeforePrint
        ' These labels share the header handler, which casts the sender to XRLabel and sets both
        ' its fore colour and border colour, so only labels can be wired this way.
        AddHandler xrlDate.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlLosspercentage.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlfundsin.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlGamesPlayed.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlTimeAtMachineDesc.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlmemberId.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlMemberName.BeforePrint, AddressOf lbHeader_BeforePrint

        ' Every cell in the detail row gets the same handler, so a whole row is always one colour.
        For Each cell As XRTableCell In tableRowDetail.Cells
            AddHandler cell.BeforePrint, AddressOf XrTableCellupdateTime_BeforePrint
        Next
    End Sub

    ''' <summary>
    ''' Compares the current row's WatchGroupData_ID with LastWgd_ID. For example, if LastWgd_ID is
    ''' 120, a row with ID 118 takes the ColourValue colour and a row with ID 121 prints black.
    ''' </summary>
    Private Sub XrTableCellupdateTime_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim cell As XRTableCell = CType(sender, XRTableCell)
        Dim wgdId As Double = Convert.ToDouble(cell.Report.GetCurrentColumnValue("WatchGroupData_ID"))
        ' The integer is read as ARGB, so its high byte is alpha; a value whose top byte is zero
        ' gives a fully transparent colour.
        Dim colour As Integer = CInt(ColourValue.Value)
        If wgdId <= LastWgd_ID.Value Then
            cell.ForeColor = Color.FromArgb(colour)
            Return
        End If
        ' The same cell object prints every row, so without this reset a colour set for an earlier
        ' row would carry over to later ones.
        cell.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Only the border of the header panel is recoloured; its background and contents are left as
    ''' they are.
    ''' </summary>
    Private Sub XrPanelReportH_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim colour As Integer = CInt(ColourValue.Value)
        CType(sender, XRPanel).BorderColor = Color.FromArgb(colour)
    End Sub

    Private Sub lbHeader_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim colour As Integer = CInt(ColourValue.Value)
        Dim label As XRLabel = CType(sender, XRLabel)
        label.ForeColor = Color.FromArgb(colour)
        label.BorderColor = Color.FromArgb(colour)
    End Sub

    Private Sub rptNonMemberSessions_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.BeforePrint

    End Sub

    ''' <summary>
    ''' Maps the interface's members onto this report's controls: Datasource1 reads and writes
    ''' WGDBindingSource, and Datasource2 reads and writes PSAddBindingSource.
    ''' </summary>
    Public Class ReportInfo
        Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions)

        Sub New()

        End Sub

        ''' <summary>
        ''' The parameterless constructor leaves _rpt as Nothing, so the properties that use it
        ''' throw NullReferenceException until InitRpt has run.
        ''' </summary>
        Sub New(rpt As rptNonMemberSessions)
            _rpt = rpt
        End Sub

        Private _rpt As rptNonMemberSessions
        ReadOnly Property Rpt As rptNonMemberSessions _
            Implements DevReports.IReportInfo(Of rptNonMemberSessions).Rpt
            Get
                Return _rpt
            End Get
        End Property

        ReadOnly Property Header As XRLabel _
            Implements DevReports.IReportInfoBase.Header
            Get
                Return _rpt.lbHeader
            End Get
        End Property

        ReadOnly Property DateTimeHeader As XRLabel _
            Implements DevReports.IReportInfoBase.DateTimeHeader
            Get

            End Get
        End Property

        Property Datasource1 As Object _
            Implements DevReports.IReportInfoBase.Datasource1
            Get
                Return _rpt.WGDBindingSource.DataSource
            End Get
            Set(value As Object)
                _rpt.WGDBindingSource.DataSource = value
            End Set
        End Property

        Property Datasource2 As Object _
            Implements DevReports.IReportInfoBase.Datasource2
            Get
                Return _rpt.PSAddBindingSource.DataSource
            End Get
            Set(value As Object)
                _rpt.PSAddBindingSource.DataSource = value
            End Set
        End Property

        ReadOnly Property PageHeaderTable As XRTable _
            Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions).PageHeaderTable
            Get

                Return _rpt.xrtTablePageHeader

            End Get
        End Property

        ReadOnly Property DetailsTable As XRTable _
            Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions).DetailsTable
            Get
                Return _rpt.xrtDetails
            End Get
        End Property

        ReadOnly Property GroupFooterTable1 As XRTable _
            Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions).GroupFooterTable1
            Get
                Return _rpt.XrtGroopFooter
            End Get
        End Property

        ReadOnly Property GroupFooterTable2 As XRTable _
            Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions).GroupFooterTable2
            Get
                ' There is no second group footer table, so callers get Nothing here.
                Return Nothing
            End Get
        End Property

        ReadOnly Property ReportSummaryTable As XRTable _
            Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions).ReportSummaryTable
            Get
                Return _rpt.XrTReportFooter
            End Get
        End Property

        ReadOnly Property Detail As DetailBand _
            Implements DevReports.IReportInfoWithColumns(Of rptNonMemberSessions).Detail
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Does not call InitColours, so the caller must call it separately to get the print-time
        ''' colouring.
        ''' </summary>
        Public Function InitRpt() As rptNonMemberSessions Implements DevReports.IReportInfo(Of rptNonMemberSessions).InitRpt
            _rpt = New rptNonMemberSessions

            Return _rpt
        End Function
    End Class
End Class
