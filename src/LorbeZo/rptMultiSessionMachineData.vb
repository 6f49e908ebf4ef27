' Defines a report plus a nested ReportInfo adapter that exposes the report's header label, two
' data sources and several tables through IReportInfoWithColumns. ReportInfo builds the report
' lazily on first use of Rpt unless one was passed to its constructor, and every other property
' reads through Rpt, so they all share one instance. The report can attach a BeforePrint handler
' to each detail-row cell, which tints a cell green or red from the current row's ticket values.
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI
Imports LorbeZo.ReportObjects
Imports DevReports
Imports MivaLio

Public Class rptMultiSessionMachineData

#Region "Init"
    Public Class ReportInfo
        Implements IReportInfoWithColumns(Of rptMultiSessionMachineData)

        ''' <summary>
        ''' Stays Nothing until the report constructor argument or InitRpt sets it.
        ''' </summary>
        Private _rpt As rptMultiSessionMachineData

        Public Sub New()
        End Sub

        Public Sub New(report As rptMultiSessionMachineData)
            _rpt = report
        End Sub

        Public ReadOnly Property Rpt As rptMultiSessionMachineData Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).Rpt
            Get
                ' Lazy creation means the parameterless constructor costs nothing until a property
                ' is read.
                If _rpt Is Nothing Then
                    InitRpt()
                End If
                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header As XRLabel Implements IReportInfoBase.Header
            Get
                Return Rpt.xrlHeader
            End Get
        End Property

        ''' <summary>
        ''' Returns the same xrlHeader label as Header, so text written through either property
        ''' lands on one label.
        ''' </summary>
        Public ReadOnly Property DateTimeHeader As XRLabel Implements IReportInfoBase.DateTimeHeader
            Get
                Return Rpt.xrlHeader
            End Get
        End Property

        ''' <summary>
        ''' Wraps ObjectDataSource1, while Datasource2 wraps ADBindingSource; each setter rebinds
        ''' the shared report instance.
        ''' </summary>
        Public Property Datasource1 As Object Implements IReportInfoBase.Datasource1
            Get
                Return Rpt.ObjectDataSource1.DataSource
            End Get
            Set(value As Object)
                Rpt.ObjectDataSource1.DataSource = value
            End Set
        End Property
        'needed report to initialize CLS... Thats why its deffered 
        Property Ad As ReportObjects.ADLogic
        Property Datasource2 As Object Implements IReportInfoBase.Datasource2
            Get
                Return Rpt.ADBindingSource.DataSource
            End Get
            Set(value As Object)
                Rpt.ADBindingSource.DataSource = value
            End Set
        End Property

        Public ReadOnly Property PageHeaderTable() As XRTable Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).PageHeaderTable
            Get
                Return Rpt.XrPageHeaderTable
            End Get
        End Property

        Public ReadOnly Property DetailsTable() As XRTable Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).DetailsTable
            Get
                Return Rpt.XrDetailstable
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable1() As XRTable Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).GroupFooterTable1
            Get
                Return Rpt.XrGroupfooterTable
            End Get
        End Property

        ''' <summary>
        ''' Always Nothing, so callers of GroupFooterTable2 must handle a missing table.
        ''' </summary>
        Public ReadOnly Property GroupFooterTable2() As XRTable Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).GroupFooterTable2
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ReportSummaryTable() As XRTable Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).ReportSummaryTable
            Get
                Return Rpt.XrtReportFooterTable
            End Get
        End Property

        ''' <summary>
        ''' Also always Nothing rather than a band from the report.
        ''' </summary>
        Public ReadOnly Property Detail As DetailBand Implements IReportInfoWithColumns(Of rptMultiSessionMachineData).Detail
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Unconditionally replaces _rpt, so calling it after the report was configured drops those
        ''' settings and hands back a fresh report.
        ''' </summary>
        Function InitRpt() As rptMultiSessionMachineData Implements IReportInfo(Of rptMultiSessionMachineData).InitRpt
            _rpt = New rptMultiSessionMachineData()
            Return _rpt
        End Function
    End Class
#End Region

    ''' <summary>
    ''' InitializeComponent does not attach the cell handlers; AddHandlersToCells must be called
    ''' separately.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' AddHandler does not check for duplicates, so calling this twice makes each cell run the
    ''' handler twice per print.
    ''' </summary>
    Sub AddHandlersToCells()
        For Each c As XRTableCell In XrDetailsTableRow.Cells
            'Hook up event handler. Note that you can hook up multiple
            'handlers to the same event, or hook up a single handler
            'to multiple events.
            AddHandler c.BeforePrint, AddressOf XrTableCellupdateTime_BeforePrint
        Next
    End Sub

    Private Sub XrTableCellupdateTime_BeforePrint(ByVal sender As Object,
                                                  ByVal e As CancelEventArgs)
        Dim c As XRTableCell = CType(sender, XRTableCell)
        ' Access the cell's expression-bindings.
        Dim bindings As System.Collections.ObjectModel.Collection(Of ExpressionBinding) = c.ExpressionBindings
        ' Cells with no expression bindings are left with whatever colour they already have.
        If bindings.Count <> 0 Then
            ' Access the cell's binding.
            Dim binding As ExpressionBinding = bindings(0)
            If binding IsNot Nothing Then
                ' Access the binding's expression and extract a field name from it.
                Dim result = FindBetween(binding.Expression, "["c, "]"c, False)
                c.Report.GetCurrentRow()
                ' Handle the event by assigning a new background color to the cell.

                Select Case result
                    Case WGD.EProp.TicketedFundsInDec.ToString
                        ' The threshold ignores tiny noise: a value of 0.00005 prints white, while
                        ' 0.5 prints green.
                        If Convert.ToDouble(c.Report.GetCurrentColumnValue(WGD.EProp.TicketedFundsInDec.ToString())) > 0.0001 Then
                            c.BackColor = Color.FromArgb(200, 255, 200) ' Some shade of Green
                        Else
                            ' The reset is needed because one cell object prints every row, so a
                            ' colour set for one row would otherwise carry into the next.
                            c.BackColor = Color.White    'Else nothing

                        End If
                    ' Same rule as above with a red tint, applied to the tickets-out column.
                    Case WGD.EProp.TicketsOutDec.ToString
                        If Convert.ToDouble(c.Report.GetCurrentColumnValue(WGD.EProp.TicketsOutDec.ToString())) > 0.0001 Then
                            c.BackColor = Color.FromArgb(255, 200, 200) ' Some shade of Red
                        Else
                            c.BackColor = Color.White 'Else nothing

                        End If
                End Select

            End If
        End If
    End Sub


End Class
