Namespace Report
    Public Enum ActivationTypes
        OnAlert = 1
        Scheduled = 2
        MemberSessionAlert = 3
        ReportCoulmn = 4
        manual = 5
        IsNonMember = 6
        ' frmAlertmachineHistoryTest saves its AML report layout as Personal; getamlreports (EReportSv.vb, for AMLReportMaker.Init and that screen) reads it as onChange, and GetScheduledreports leaves these out as 1 ("not AMLChangeReports").
        Personal = OnAlert
        ' GetoneScheduledamlreport reads Scheduled in EReportSv.WithoutGetoneByReportTypes.vb, scheduledReports in EReportSv.vb, schedule in EGMService.vb;
        schedule = Scheduled
        scheduledReports = Scheduled
        onChange = Personal
    End Enum

    ''' <summary>
    ''' Numbering starts at 1; an unset value (0) matches neither style.
    ''' </summary>
    Public Enum AMLReportStyles
        OldandUgly = 1
        NewMoreModern = 2
        [New] = 3
        AMLXPOReport = 4
    End Enum
End Namespace

''' <summary>
''' Values are not in order of length (Month 2, Day 4, Week 5), so comparing them does not rank
''' periods.
''' </summary>
Public Enum ReportFrequency
    Day = 4
    Week = 5
    Month = 2
End Enum

Namespace PlaySafe
    ''' <summary>
    ''' A report has several fiters.
    ''' Filter1PKs, is used to filter, and exclude pokies. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IEReport
        Inherits Report.IReportProfileBase
        Property ReportActivationType As Report.ActivationTypes
        Property LastEndDateSent As Date
        Property Enabled As Boolean
        Property ReservedBool As Boolean
        Property ActiveFilter As String
        Property FrequencyType As ReportFrequency
        Property FrequencyNum As Short
        Property StartDateTime As Date
        ReadOnly Property GetTableName As String
        ReadOnly Property PrimaryKeyName As String
        Shadows ReadOnly Property Interval As DateInterval
        ''' <summary>
        ''' A Usergroup 
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Property Filter1PKs As String


        ''' <summary>
        ''' amount threshold for player alerts / ammount matched for AML reports
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Property Filter2PKs As String

        ''' <summary>
        ''' The PKs of the reciptients
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Property UserIds As String

    End Interface

End Namespace
