' Builds a DevExpress funds-out report whose header labels and detail-row cells take their text
' colour, at print time, from one ARGB integer held in the ColourValue parameter. The constructor
' runs InitializeComponent first and only then attaches BeforePrint handlers, because the controls
' it wires up exist only after that call. The nested ReportInfo class adapts a report instance to
' the DevReports.IReportInfo interface, exposing its header label and routing two data sources
' into WGDBindingSource and PSAddBindingSource. Callers must give ReportInfo a report, through its
' constructor or InitRpt, before using any member that reads _rpt.
Imports System.Drawing

Partial Public Class rptFundsOut
    Inherits DevExpress.XtraReports.UI.XtraReport

    ''' <summary>
    ''' Handed out by ReportInfo.Header, and also coloured by lbHeader_BeforePrint like the other
    ''' header labels.
    ''' </summary>
    Friend WithEvents lbHeader As DevExpress.XtraReports.UI.XRLabel
    ''' <summary>
    ''' Every cell in this row at construction time gets XrTableCellupdateTime_BeforePrint, so a
    ''' cell added to the row later stays uncoloured unless it is wired up the same way.
    ''' </summary>
    Friend WithEvents tableRowDetail As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell30 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell32 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell33 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrLabel1 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlLosspercentage As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlDate As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents CalculatedField1 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents CalculatedField2 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents CalculatedField3 As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents XrTableCell31 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents AverageBetReportTotal As DevExpress.XtraReports.UI.CalculatedField
    Friend WithEvents LastWgd_ID As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents XrTableCell2 As DevExpress.XtraReports.UI.XRTableCell
    ''' <summary>
    ''' Read with CInt as a 32-bit ARGB value by both colour handlers, so it must hold an
    ''' integer-convertible value.
    ''' </summary>
    Friend WithEvents ColourValue As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents XrPanel1 As DevExpress.XtraReports.UI.XRPanel
    Friend WithEvents xrlGamesPlayed As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlTimeAtMachineDesc As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlfundsin As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlMemberName As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents xrlmemberId As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents label4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel7 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel6 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel5 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel4 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel3 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrLabel2 As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTable3 As DevExpress.XtraReports.UI.XRTable
    Friend WithEvents XrTableRow3 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell13 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell14 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableRow4 As DevExpress.XtraReports.UI.XRTableRow
    Friend WithEvents XrTableCell16 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell17 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents PageHeader As DevExpress.XtraReports.UI.PageHeaderBand
    Friend WithEvents XrTableCell15 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell18 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell19 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell34 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell35 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell36 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents xrlFundsout As DevExpress.XtraReports.UI.XRLabel
    Friend WithEvents XrTableCell37 As DevExpress.XtraReports.UI.XRTableCell
    Friend WithEvents XrTableCell38 As DevExpress.XtraReports.UI.XRTableCell

    Public Class ReportInfo
        Implements DevReports.IReportInfo(Of rptFundsOut)

        ''' <summary>
        ''' Stays Nothing after the parameterless constructor until InitRpt runs, and Header,
        ''' Datasource1 and Datasource2 all dereference it.
        ''' </summary>
        Private _rpt As rptFundsOut

        ''' <summary>
        ''' Creates a new instance of this report. 
        ''' This constructo simply exists to make it simpler for the calling class to 
        ''' determine the creation required
        ''' </summary>
        ''' <remarks>The build in constructor is called before the rpt variable can be assigned</remarks>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Creates a new instance of this report. 
        ''' </summary>
        Public Sub New(rpt As rptFundsOut)

            _rpt = rpt

        End Sub

        Public ReadOnly Property Rpt As rptFundsOut Implements DevReports.IReportInfo(Of rptFundsOut).Rpt
            Get
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfo(Of rptFundsOut).Header
            Get
                ' Returns the report's own label, so callers that change its text or style change
                ' the printed report directly.
                Return _rpt.lbHeader
            End Get

        End Property

        ''' <summary>
        ''' Gives callers no date label for this report, so they must handle a Nothing result.
        ''' </summary>
        Public ReadOnly Property DateTimeHeader As DevExpress.XtraReports.UI.XRLabel Implements DevReports.IReportInfo(Of rptFundsOut).DateTimeHeader
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Passes straight through to WGDBindingSource, so setting it rebinds that source on the
        ''' current report only.
        ''' </summary>
        Public Property Datasource1 As Object Implements DevReports.IReportInfo(Of rptFundsOut).Datasource1
            Get
                Return _rpt.WGDBindingSource.DataSource
            End Get
            Set(value As Object)
                _rpt.WGDBindingSource.DataSource = value
            End Set
        End Property

        ''' <summary>
        ''' Same pass-through as Datasource1, but for PSAddBindingSource.
        ''' </summary>
        Public Property Datasource2 As Object Implements DevReports.IReportInfo(Of rptFundsOut).Datasource2
            Get
                Return _rpt.PSAddBindingSource.DataSource
            End Get
            Set(value As Object)
                _rpt.PSAddBindingSource.DataSource = value
            End Set
        End Property


        ''' <summary>
        ''' Replaces any report already held, so properties read before this call refer to the old
        ''' instance and those read after it refer to the new one.
        ''' </summary>
        Public Function InitRpt() As rptFundsOut Implements DevReports.IReportInfo(Of rptFundsOut).InitRpt
            _rpt = New rptFundsOut
            Return _rpt
        End Function
    End Class

''' <summary>
''' Runs once per printed detail cell, setting its fore colour from ColourValue.
''' </summary>
Private Sub XrTableCellupdateTime_BeforePrint(sender As Object, e As ComponentModel.CancelEventArgs)
    Dim xrt = DirectCast(sender, DevExpress.XtraReports.UI.XRTableCell)
    Dim WGT As Double = Convert.ToDouble(xrt.Report.GetCurrentColumnValue("WatchGroupData_ID"))
    ' CInt(Nothing) yields 0, which FromArgb turns into fully transparent black, so an unset
    ' parameter makes the text invisible.
    Dim ColValue As Integer = CInt(ColourValue.Value)

    ' FromArgb splits the integer into alpha, red, green and blue bytes; for example -65536
    ' (&HFFFF0000) gives opaque red, while 255 gives alpha 0, which is transparent blue.
    xrt.ForeColor = Color.FromArgb(ColValue)

End Sub

    ''' <summary>
    ''' Shared by nine header labels; DirectCast means it may only be attached to XRLabel controls.
    ''' </summary>
    Private Sub lbHeader_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim ColValue As Integer = CInt(ColourValue.Value)

        Dim xrt = DirectCast(sender, DevExpress.XtraReports.UI.XRLabel)

        xrt.ForeColor = Color.FromArgb(ColValue)

    End Sub


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        AddHandler lbHeader.BeforePrint, AddressOf lbHeader_BeforePrint
        ' Each of these labels gets the same handler, so all of them print in the one colour held
        ' in ColourValue.
        AddHandler xrlDate.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlLosspercentage.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlfundsin.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlGamesPlayed.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlTimeAtMachineDesc.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlmemberId.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlMemberName.BeforePrint, AddressOf lbHeader_BeforePrint
        AddHandler xrlFundsout.BeforePrint, AddressOf lbHeader_BeforePrint

        'Cycle thru the detail band
        For Each xrt As DevExpress.XtraReports.UI.XRTableCell In Me.tableRowDetail.Cells

            AddHandler xrt.BeforePrint, AddressOf XrTableCellupdateTime_BeforePrint

        Next

    End Sub

    Private Sub rptNonMemberSessions_BeforePrint(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.BeforePrint

    End Sub
End Class
