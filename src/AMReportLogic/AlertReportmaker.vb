' Builds the alert report by gathering alert rows for a report period, either from the alert data
' service or from a list passed to SetFromList. The header, email subject, file name and CSV text
' are then derived from those rows. _lst is shared state: GetDatasource or SetFromList must fill
' it before BuilderHeader, Header, EmailSubject, HeaderNoSpace or GetCSVdata read it. The period
' comes from explicit ReportDates when they are given, otherwise from the EReport's schedule.
Imports MivaLio.DateTimes
Imports LorbeZo
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports NMPApp
Imports DevReports
Imports CR
Imports CR.CSV

Public Class AlertReportmaker
    Inherits ReportMaker2


    Private _lst As List(Of AlertData)

    Private _er As EReport

    Private _rd As ReportDates

    Private _cfg As SiteConfigSetting

    ''' <summary>
    ''' Set by SetFromList so that GetDatasource returns the list it was given instead of querying
    ''' the service.
    ''' </summary>
    Private _usedirectList As Boolean

    Public Sub New(er As EReport, rd As ReportDates)
        MyBase.New()
        _er = er
        _rd = rd
    End Sub

    Public Sub New(rd As ReportDates)
        MyBase.New()
        _rd = rd
    End Sub

    ''' <summary>
    ''' Shows the per-site group header only when more than one site exists, and hides the detail
    ''' section when there are no alert rows.
    ''' </summary>
    Protected Overrides Sub AfterFirstDatsourceCreated(lst As System.Collections.IList)
        Dim rpt = CType(_rptInfo, LorbeZo.rptAlert.RptInfo)
        rpt.SetGroupHeadervisible(Sitesv.Inst.HasMultipleSites)
        If lst.Count = 0 Then
            rpt.hidedetails()
        End If
    End Sub


    Private ReadOnly Property Cfg As SiteConfigSetting
        Get
            ' Loaded on first use and then reused; if the service returns Nothing, the lookup runs
            ' again on the next access.
            If _cfg Is Nothing Then
                _cfg = DAL.Serv.SiteConfigSettingSv.Inst.GetOne
            End If
            Return _cfg
        End Get
    End Property

    Public Overrides ReadOnly Property ReportFilename As String
        Get
            If Cfg IsNot Nothing Then
                Return Cfg.VenueGroup & "_Alert Report"
            Else
                Return "Alert Report"
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property EmailSubject As String
        Get
            Dim s As String = BuilderHeader()
            If _rd IsNot Nothing Then
                s &= " " & _rd.ReportStartTime.AusLongDate
            End If
            Return s
        End Get
    End Property

    Public Overrides ReadOnly Property Header As String
        Get
            Return BuilderHeader()
        End Get
    End Property
    ''' <summary>
    ''' Starts from the EReport name, or " Alert Report" without one. When rows exist it appends the
    ''' first row's venue id and site name; otherwise it prefixes the venue group. With space "_",
    ''' name N and first row venue V at site S give "N_V_S".
    ''' </summary>
    Private Function BuilderHeader(Optional ByVal space As String = " ") As String
        Dim s As String = " Alert Report"
        If _er IsNot Nothing Then
            s = _er.Name
        End If

        If _lst.Count > 0 Then
            Return s & space & _lst(0).VenueId & space & _lst(0).SiteName

        ElseIf Cfg IsNot Nothing Then
            Return Cfg.VenueGroup & space & s
        Else
            Return s
        End If

    End Function
    Public ReadOnly Property HeaderNoSpace As String
        Get
            Return BuilderHeader("_")
        End Get
    End Property
    Public Overrides Property ReportPeriods As ReportDates
        Get
            ' Explicit dates take priority; otherwise the period containing the current time is
            ' worked out from the EReport's start time and interval.
            If _rd IsNot Nothing Then
                Return _rd
            ElseIf _er IsNot Nothing Then
                Return MivaLio.DateTimes.ReportDates.GetCurrentPeriod(_er.StartDateTime, _er.Interval, Now)
            Else
                Return New ReportDates
            End If
        End Get
        Set(value As ReportDates)
            _rd = value
        End Set
    End Property


    Public Overrides Sub BuildParentDictsandOtherInit()

    End Sub

    Public Sub SetFromList(lst As List(Of AlertData))
        _usedirectList = True
        _lst = lst

    End Sub

    Public Sub SetToLastFullperiod()
        ' Reads _er, so it needs an instance created with the EReport constructor.
        ReportPeriods = _er.GetLastFullPeriodDates(1)
    End Sub

    Public Overrides Function GetDatasource() As System.Collections.IList
        ' Without a direct list, this queries alerts between the period's start and end dates.
        ' With no EReport, the severity and site filters stay Nothing.
        If Not _usedirectList Then
            Dim rd = ReportPeriods

            Dim seveList As List(Of AlertdataReportSeverity) = Nothing
            If _er IsNot Nothing Then
                seveList = Converter.GetEnumlist(Of AlertdataReportSeverity)(_er.Filter1PKs)
            End If

            Dim sites As List(Of Integer) = Nothing
            If _er IsNot Nothing Then
                sites = Converter.Getlist(_er.SitePKs)
            End If
            _lst = DAL.Serv.AlertDataSv.Inst.AlertDataBetweenDesc(rd.ReportStartDate, rd.ReportEndDate, seveList, sites)
        End If
        Return _lst

    End Function

    Public Overrides Function GetCSVdata() As ReportMakerBase.CsvInfo
        Dim csvData As New ReportMakerBase.CsvInfo

        ' Writes one line of column names, then one CRLF-terminated line per alert in list order.
        Dim infos = AlertData.AlertReportColumns()
        csvData.Csv = MivaLio.Columns.CSV.GetColNames(infos) & vbCrLf
        For Each ad In _lst
            csvData.Csv &= MivaLio.Columns.CSV.Getvalues(ad, infos) & vbCrLf
        Next
        csvData.Filedate = ReportPeriods.ReportEndDate
        csvData.Fileshortname = HeaderNoSpace

        Return csvData
    End Function

    Protected Overrides Function GetNewRptInfo() As IReportInfoData
        Return New LorbeZo.rptAlert.RptInfo()
    End Function
End Class
