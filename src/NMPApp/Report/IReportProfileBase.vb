Namespace Report
    ''' <summary>
    ''' What a scheduled report covers: its type, start, interval and filters.
    ''' </summary>
    Public Interface IReportProfileBase
        Property ReportType As ReportTypes
        ReadOnly Property IsPlaysafe As Boolean
        Property BreakDownByMachineType As Boolean
        ReadOnly Property Interval As DateInterval
        Property StartDate As Date
        Property SeverityFiltersString As String
        Property PSAAlertFiltersString As String
        Property Sites As String
        Function GetLastFullPeriodDates(Optional periodcount As Integer = 1) As MivaLio.DateTimes.ReportDates
    End Interface
End Namespace
