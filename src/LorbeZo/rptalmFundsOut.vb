' Defines a report and a nested ReportInfo adapter that exposes the report's header label, data
' source and tables through IReportInfoWithColumns, creating the report lazily on first access.
' Handlers attached in the constructor recolour the header labels and the detail cells while
' printing, using the ADLogic held in the report's ad property. Ad must be set on ReportInfo
' before Rpt, Header or Datasource1 is first read, because InitRpt copies Ad into the report only
' when it creates it.
Imports System.ComponentModel
Imports LorbeZo.ReportObjects
Imports DevExpress.XtraReports.UI
Imports DevReports

Partial Public Class rptalmFundsOut

    Public Class ReportInfo
        Implements IReportInfoWithColumns(Of rptalmFundsOut)


        ''' <summary>
        ''' Stays Nothing until the report is passed to the constructor or built by InitRpt.
        ''' </summary>
        Private _rpt As rptalmFundsOut
        Private _Ad As ADLogic

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A report passed in here does not receive Ad, so its ad property keeps whatever value it
        ''' already had.
        ''' </summary>
        Public Sub New(ByVal rpt As rptalmFundsOut)
            _rpt = rpt
        End Sub

        Public Property Ad() As ADLogic
            Get
                Return _Ad
            End Get
            Set(ByVal value As ADLogic)
                _Ad = value
            End Set
        End Property

        Public ReadOnly Property Rpt As rptalmFundsOut _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).Rpt
            Get
                ' Reading Rpt creates the report on first use, so every property below that goes
                ' through Rpt can trigger creation.
                If _rpt Is Nothing Then InitRpt()

                Return _rpt
            End Get
        End Property

        Public ReadOnly Property Header As DevExpress.XtraReports.UI.XRLabel _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).Header
            Get
                ' Going through Rpt means that reading the header can create the report.
                Return Rpt.lbHeader
            End Get
        End Property

        Public ReadOnly Property DateTimeHeader As XRLabel _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).DateTimeHeader
            Get

            End Get
        End Property

        ''' <summary>
        ''' The value goes straight to the report's ObjectDataSource1, so setting it before Ad would
        ''' create the report with ad left as Nothing.
        ''' </summary>
        Public Property Datasource1 As Object _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).Datasource1
            Get
                Return Rpt.ObjectDataSource1.DataSource
            End Get
            Set(value As Object)
                Rpt.ObjectDataSource1.DataSource = value
            End Set
        End Property

        Public Property Datasource2 As Object Implements IReportInfoWithColumns(Of rptalmFundsOut).Datasource2
            Get
                Return Nothing
            End Get
            Set(value As Object)

            End Set
        End Property

        Public ReadOnly Property PageHeaderTable As XRTable _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).PageHeaderTable
            Get
                Return Rpt.table2
            End Get
        End Property

        Public ReadOnly Property DetailsTable As XRTable _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).DetailsTable
            Get
                Return Rpt.tableDetail
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable1 As XRTable _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).GroupFooterTable1
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property GroupFooterTable2 As XRTable _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).GroupFooterTable2
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ReportSummaryTable As XRTable _
            Implements IReportInfoWithColumns(Of rptalmFundsOut).ReportSummaryTable
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Each call replaces any report already held, and the new report sees only the Ad value
        ''' current at this moment.
        ''' </summary>
        Public Function InitRpt() As rptalmFundsOut Implements IReportInfo(Of rptalmFundsOut).InitRpt
            _rpt = New rptalmFundsOut
            _rpt.ad = Ad
            Return _rpt
        End Function

        Public ReadOnly Property Detail As DetailBand Implements IReportInfoWithColumns(Of rptalmFundsOut).Detail
            Get
                Return Nothing
            End Get
        End Property
    End Class
    ''' <summary>
    ''' When this is Nothing, both BeforePrint handlers leave labels unchanged and paint detail
    ''' cells black.
    ''' </summary>
    Public Property ad As ADLogic

    Sub New()
        InitializeComponent()
        AddHandler Me.lbHeader.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlDate.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlLosspercentage.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlfundsin.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlGamesPlayed.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlTimeAtMachineDesc.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlmemberId.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlMemberName.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        AddHandler Me.xrlFundsout.BeforePrint, AddressOf Me.lbHeader_BeforePrint
        ' Only the cells present in the detail row when the constructor runs get the handler;
        ' cells added later are not recoloured.
        For Each cell As XRTableCell In tableRowDetail.Cells
            AddHandler cell.BeforePrint, AddressOf Me.XrTableCellupdateTime_BeforePrint
        Next
    End Sub

    ''' <summary>
    ''' The colour is chosen per cell for each printed row. For example, if ad.updatedTime is 10:00,
    ''' a row with UpdateTime 09:30 gets ad.GetColor and a row with 10:30 gets black. The explicit
    ''' black branch is needed because the same cell object prints every row, so without it a colour
    ''' set for one row would carry over to the next.
    ''' </summary>
    Private Sub XrTableCellupdateTime_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim rCell As XRTableCell
        Dim currentRow As WGD
        rCell = TryCast(sender, XRTableCell)
        If rCell IsNot Nothing Then
            currentRow = TryCast(rCell.Report.GetCurrentRow(), WGD)
            If ad IsNot Nothing AndAlso currentRow IsNot Nothing AndAlso currentRow.UpdateTime <= ad.updatedTime Then
                rCell.ForeColor = ad.GetColor
            Else
                rCell.ForeColor = Drawing.Color.Black
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by all the header labels; with no ad, each label keeps its designer colour.
    ''' </summary>
    Private Sub lbHeader_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim rCell As XRLabel
        rCell = CType(sender, XRLabel)
        If ad IsNot Nothing Then
            rCell.ForeColor = ad.GetColor
        End If
    End Sub
End Class
