' Builds a machine-data report for one long session. Getdatasource1 loads rows from one day before
' to one day after the given update time, derives grouping, session and net-total values, and
' keeps the rows in LstDatasource. BuildReport drives the work: it creates a fresh report info,
' sets up columns once and loads the rows. It then feeds those rows to the column builder, the
' member subreport and the header labels. The site name, the report dates and the lower header all
' come from the loaded rows, so they are filled only after a build or a call to Getdatasource.
Imports LorbeZo.ReportObjects
Imports DevExpress.XtraReports.UI
Imports DevReports
Imports DevReports.ColInfo
Imports DevReports.Columns

Namespace Reportmakers.MachineDataOnly
Public Class MultiSessionReportMaker
    Inherits ReportmakerGrid(Of rptMultiSessionMachineData, WGD)
    Implements IHistoryDataReport

    ''' <summary>
    ''' The session id and update time select the rows; the update time is also the centre of the
    ''' two-day load window.
    ''' </summary>
    Public Sub New(longsessionid As Int64, updateTime As Date)
        _longsessionid = longsessionid
        _updateTime = updateTime
    End Sub
    Private _longsessionid As Int64
    Private _updateTime As Date
    ''' <summary>
    ''' Stays empty until Getdatasource1 finds at least one row; the email subject and the report
    ''' name read it.
    ''' </summary>
    Private _siteName As String = ""

    ''' <summary>
    ''' Only the average-bet field gets a custom summary; every other field returns Nothing.
    ''' </summary>
    Public Overrides Function Getcustomsum(fieldname As String, sumruntype As SummaryRunning, level As Integer) As TableColumnBuilder.CustomsumMakerBase
        Select Case fieldname
            Case WGD.EProp.AverageBet
                Return New CustomSums.AverageBetCustom(RPT)

        End Select
        Return Nothing

    End Function
    Public Overrides ReadOnly Property Getheader As String
        Get

            Return Header
        End Get
    End Property
    Public ReadOnly Property Header As String Implements IReportMakerBase.Header
        Get
            Return GetLowerHeader()

        End Get
    End Property
    Public Overrides ReadOnly Property EmailFooter As String
        Get
            Return "" & GetLowerHeader()
        End Get
    End Property
    Public Overrides ReadOnly Property EmailSubject As String
        Get

            Return getTopHeader()
        End Get
    End Property
    Protected Overrides Function GetReportnameNoDates() As String
        Return "MultiSessionMachineData_" & _siteName


    End Function
    ''' <summary>
    ''' Collects distinct machine ids and calendar dates in row order, and shows only the first two
    ''' dates even when the rows span more. For example, rows on two days from machines 5 and 7 give
    ''' "&lt;day 1&gt; and &lt;day 2&gt;, Machine IDs: 5, 7", with long-format dates. With no rows
    ''' the result is just ", Machine ID: ".
    ''' </summary>
    Public Function GetLowerHeader() As String
        Dim lst = LstDatasource
        Dim Machines As New List(Of String)
        Dim dates As New List(Of DateTime)
        Dim str = ""
        If lst IsNot Nothing Then
            For Each wg In lst
                If Not Machines.Contains(wg.MachineID) Then
                    Machines.Add(wg.MachineID)
                End If
                If Not dates.Contains(wg.UpdateTime.Date) Then
                    dates.Add(wg.UpdateTime.Date)
                End If
            Next
        End If
        str = ""
        If dates.Count > 1 Then
            str = str & dates(0).ToString("D") & " and " & dates(1).ToString("D")
        ElseIf dates.Count > 0 Then
            str = str & dates(0).ToString("D")
        End If
        If Machines.Count > 1 Then
            str = str & ", Machine IDs: "
        Else
            str = str & ", Machine ID: "
        End If
        str = str & String.Join(", ", Machines)

        Return str

    End Function
    Private Function getTopHeader() As String
        Return _siteName & " Multi Session Machine Data Report"

    End Function

    Private ReadOnly Property Rpt1 As DevExpress.XtraReports.UI.XtraReport Implements IReportMakerBase.Rpt
        Get
            Return RPT
        End Get
    End Property

    Public Overrides Sub Init()
        Dim totalColWidths As Integer = 0

        ' Column definitions come from the WGD type, and each call replaces the column builder.
        Dim columns = Columm.DefaultWGColumnBuilder.GetColinfos(Of Columm.ColInfo)(GetType(WGD), totalColWidths)

        _tcb = New TableColumnBuilder(GetType(WGD))
        _tcb.SetColumns(Of Columm.ColInfo)(columns)

    End Sub

    ''' <summary>
    ''' The interface entry points forward to the public members, so both paths run the same code.
    ''' </summary>
    Private Sub InitDef() Implements IReportMakerBasewithInit.Init
        Init()
    End Sub

    Private Sub ClearAttachmentsdef() Implements IReportMakerBasewithInit.ClearAttachments
        MyBase.ClearAttachments()
    End Sub

    Private Sub BuildReportdef() Implements IReportMakerBase.BuildReport
        BuildReport()
    End Sub

    ''' <summary>
    ''' Falls back to the last loaded rows when no list is given, and returns Nothing when neither
    ''' exists.
    ''' </summary>
    Public Function GetMemberdata(sessionid As Long, lstwg As System.Collections.IList) As System.Collections.IList Implements IHistoryDataReport.GetMemberdata
        If lstwg Is Nothing Then
            lstwg = LstDatasource
        End If
        If lstwg IsNot Nothing Then
            Return ALMReportMakerBase.GetMemberdata(sessionid, lstwg)
        End If
        Return Nothing
    End Function

    Public Function Getdatasource() As System.Collections.IList Implements IHistoryDataReport.Getdatasource

        ' Loads the rows again on every call, which also replaces LstDatasource, the site name and
        ' the report dates.
        Return CType(Getdatasource1(), System.Collections.IList)
    End Function
    ''' <summary>
    ''' Loads the session data and sets the site name and the report dates
    ''' </summary>
    Public Overrides Function Getdatasource1() As Object
        Dim Reportdates = Me.ReportPeriods

        ' Covers one day on each side of the update time. For example, noon on the 10th loads from
        ' noon on the 9th to noon on the 11th.
        Dim result = WgdAllGetter.Inst.GetFromLongSession(Of WGD, WGDAmdN)(_longsessionid, _updateTime.AddDays(-1), _updateTime.AddDays(1), False)
        WGD.Ticketcolours.AddBackColourstoTickets(result)
        Egmdict.Inst.UpdateAllParents(result, Nothing)

        ' Sorting runs before the grouping, session and net-total steps, so those steps see rows
        ' in update-time order. It also runs before the date range below reads the first and last
        ' rows.
        WGD.Sortbyupdatetime(result)
        WGD.UpdateGroupingProperties(result)
        WGD.SessionObject.UpdateSessionObjects(result)
        WGD.SetNetTotals(result)

        If Me.ReportPeriods Is Nothing Then
            Me.ReportPeriods = New MivaLio.DateTimes.ReportDates()
        End If
        ' With no rows, the site name and report dates keep their earlier values.
        If result.Count > 0 Then
            _siteName = result(0).SiteName
            Me.ReportPeriods.ReportStartDate = result(0).UpdateTime.Date
            Me.ReportPeriods.ReportEndDate = result.Last.UpdateTime.Date
        End If


        ' Kept for the header, member data and subreport, which all read the rows after this call.
        LstDatasource = result
        Return result

    End Function
    Private Property LstDatasource As List(Of WGD)
    Protected Overrides Function GetNewRptInfo() As IReportInfo(Of rptMultiSessionMachineData)

        Return New rptMultiSessionMachineData.ReportInfo()
    End Function
    Public Sub ClearDtasource()

    End Sub
    Public Overrides Sub SetDateTimeandOtherDetails(rpt As rptMultiSessionMachineData)
        rpt.xrlTopheader.Text = getTopHeader()
        rpt.AddHandlersToCells()
    End Sub
    Public Function GetsubReportdata() As List(Of ReportMaker2.SubRptData)
        'get member data

        Dim lstresult As New List(Of ReportMaker2.SubRptData)

        ' Passes -1 together with all loaded rows to build the single member subreport entry.
        Dim membedata = GetMemberdata(-1, LstDatasource)

        lstresult.Add(New ReportMaker2.SubRptData(membedata))
        Return lstresult


    End Function
    Public Overridable Sub SetSubRportDataSource()

        Dim lst = GetsubReportdata()
        If lst IsNot Nothing Then
            For Each item In lst
                ' Searches nested containers for the control by name; an item whose subreport
                ' isn't found is skipped.
                Dim SubR = TryCast(_rptInfo.Rpt.FindControl(item.ControlName, True), XRSubreport)
                If SubR IsNot Nothing Then
                    TryCast(SubR.ReportSource.DataSource, DevExpress.DataAccess.ObjectBinding.ObjectDataSource).DataSource = item.Datasource

                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Rows are loaded before the column builder, subreport and labels get their data, because
    ''' those read the loaded rows and the site name.
    ''' </summary>
    Public Overrides Sub BuildReport()
        ClearAttachments()
        _rptInfo = GetNewRptInfo()

        _rptInfo.InitRpt()

        If Me._tcb IsNot Nothing Then
            BuildColumns(Me._tcb, _rptInfo.Rpt)

        End If
        ' Init runs once per instance; later builds reuse the column builder it created.
        If _wasIitialised = False Then
            Init()
            _wasIitialised = True
        End If
        If Me.Filter <> "" Then
            _rptInfo.Rpt.FilterString = Filter
        End If
        _rptInfo.Datasource1 = Getdatasource1()
        If Me._tcb IsNot Nothing Then
            _tcb.setDS(Me._rptInfo.Datasource1)
        End If
        SetSubRportDataSource()
        _rptInfo.Datasource2 = MyBase.Getdatasource2
        Me.SetDateTimeandOtherDetails(_rptInfo.Rpt)
        If _rptInfo.Header IsNot Nothing Then
            _rptInfo.Header.Text = Me.Getheader

        End If
        WasBuilt = True
    End Sub


End Class
End Namespace
