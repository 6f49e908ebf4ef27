' Builds a history report for one machine over the stored report period. Getdatasource1 reads the
' machine's primary key and loads its rows between the ReportPeriods start and end dates. It then
' derives grouping, session and net-total values and keeps the rows in LstDatasource. BuildReport
' creates a fresh report info, sets up columns once, loads the rows and then feeds them to the
' column builder, member subreport and labels. The header, email subject, footer and report name
' are built from the machine's fields and from ReportPeriods.
Imports LorbeZo.ReportObjects
Imports DAL.OBJ
Imports DevExpress.XtraReports.UI
Imports DevReports
Imports DevReports.ColInfo
Imports DevReports.Columns

Namespace Reportmakers.MachineDataOnly
Public Class OneMachineReportMaker
    Inherits ReportmakerGrid(Of rptOneMachineData, WGD)
    Implements IHistoryDataReport

    ''' <summary>
    ''' The machine supplies the header text and the key used to load its rows.
    ''' </summary>
    Public Sub New(egm As DAL.OBJ.EGM)
        _egm = egm
    End Sub
    Private _egm As EGM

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
    ''' <summary>
    ''' For example, site "North", machine 12 and GMID 40 give "North Machine ID 12 GMID 40 ", which
    ''' ends in a space.
    ''' </summary>
    Public ReadOnly Property Header As String Implements IReportMakerBase.Header
        Get
            Dim str As String
            str = ""
            str = str & _egm.SiteName & " "

            str = str & "Machine ID " & _egm.MachineID & " "
            str = str & "GMID " & _egm.egmElectronicId & " "

            Return str
        End Get
    End Property
    Public Overrides ReadOnly Property EmailFooter As String
        Get
            ' The footer is the header, then a new line, then the period text; ReportPeriods must
            ' not be Nothing here.
            Dim str = "" & Header & vbNewLine
            str = str & ReportPeriods.GetFullDatesToString
            Return str
        End Get
    End Property
    Public Overrides ReadOnly Property EmailSubject As String
        Get

            Dim str = MyBase.EmailSubject
            ' The returned subject is the header followed directly by the period text, and the
            ' trailing space in Header separates the two.
            str = Header & ReportPeriods.GetFullDatesToString
            Return str
        End Get
    End Property
    Protected Overrides Function GetReportnameNoDates() As String
        ' Includes the machine id and the period's file start-date text.
        Return "OneMachineHistory_" & _egm.MachineID & "_" & ReportPeriods.GetfileStartDateFromToString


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

        ' Loads the rows again on every call, which also replaces LstDatasource.
        Return CType(Getdatasource1(), System.Collections.IList)
    End Function

    Public Overrides Function Getdatasource1() As Object
        'get dates engine 
        Dim Reportdates = Me.ReportPeriods


        ' The machine must be a SqlObject, and its primary key is converted to Integer to select
        ' the rows.
        Dim r = CInt(CType(_egm, SQLLib.SqlObject).PrimaryKey)

        ' ReportPeriods is read here, so it must already hold the start and end dates.
        Dim result = WgdAllGetter.Inst.GetForEgmAtDates(Of WGD, WGDAmdN)(r, Reportdates.ReportStartDate, Reportdates.ReportEndDate)
        Egmdict.Inst.UpdateAllParents(result, Nothing)

        ' Sorting runs before the grouping, session and net-total steps, so those steps see rows
        ' in update-time order.
        WGD.Sortbyupdatetime(result)
        WGD.UpdateGroupingProperties(result)
        WGD.SessionObject.UpdateSessionObjects(result)
        WGD.SetNetTotals(result)
        LstDatasource = result
        Return result
    End Function
    Private Property LstDatasource As List(Of WGD)
    Protected Overrides Function GetNewRptInfo() As IReportInfo(Of rptOneMachineData)

        Return New rptOneMachineData.ReportInfo()
    End Function
    Public Sub ClearDtasource()

    End Sub
    Public Overrides Sub SetDateTimeandOtherDetails(rpt As rptOneMachineData)
        ' The date label is set only when both the period and the header control exist.
        If ReportPeriods IsNot Nothing Then
            If _rptInfo.DateTimeHeader IsNot Nothing Then
                _rptInfo.DateTimeHeader.Text = ReportPeriods.GetFullDatesToString
            End If
        End If
        rpt.XrLTopHeader.Text = _egm.SiteName & " One Machine History Report "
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
    ''' Rows are loaded before the column builder and subreport get them. The labels are set last.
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
