Namespace DateTimes
    ''' <summary>
    ''' The start and end of the period a report covers. Periods are laid out from a schedule's
    ''' start time in steps of one interval (a day, a week, a month).
    ''' </summary>
    Public Class ReportDates
        Public Property ReportStartDate As Date
        Public Property ReportEndDate As Date

        Public Sub New()
        End Sub

        Public Sub New(startdate As Date, enddate As Date)
            ReportStartDate = startdate
            ReportEndDate = enddate
        End Sub

        Public ReadOnly Property ReportStartTime As Date
            Get
                Return ReportStartDate
            End Get
        End Property

        ''' <summary>
        ''' Raised when a Set... method moves the period. update is False for the noUpdate setters: a
        ''' listener shows the new dates but does not act on them.
        ''' </summary>
        Public Event DatesChanged(rd As ReportDates, update As Boolean)

        Public Sub SetStartDate(dt As Date)
            ReportStartDate = dt
            RaiseEvent DatesChanged(Me, True)
        End Sub

        Public Sub SetStartDatenoUpdate(dt As Date)
            ReportStartDate = dt
            RaiseEvent DatesChanged(Me, False)
        End Sub

        Public Sub SetendDatenoUpdate(dt As Date)
            ReportEndDate = dt
            RaiseEvent DatesChanged(Me, False)
        End Sub

        ''' <summary>
        ''' The period starts at dtfrom and lasts count intervals.
        ''' </summary>
        Public Sub SetstartDateandInterval(dtfrom As Date, interval As DateInterval, count As Integer)
            ReportStartDate = dtfrom
            ReportEndDate = DateAdd(interval, count, dtfrom)
        End Sub

        ''' <summary>
        ''' The last period boundary, laid out from start in steps of interval, at or before dtnow.
        ''' </summary>
        Private Shared Function LastBoundary(start As Date, interval As DateInterval, dtnow As Date) As Date
            Dim k = DateDiff(interval, start, dtnow)
            Do While DateAdd(interval, k, start) > dtnow
                k -= 1
            Loop
            Do While DateAdd(interval, k + 1, start) <= dtnow
                k += 1
            Loop
            Return DateAdd(interval, k, start)
        End Function

        ''' <summary>
        ''' The period that holds dtnow: it began at the last boundary and ends one interval later.
        ''' </summary>
        Public Shared Function GetCurrentPeriod(start As Date, interval As DateInterval, dtnow As Date) As ReportDates
            Dim rd As New ReportDates
            rd.SetstartDateandInterval(LastBoundary(start, interval, dtnow), interval, 1)
            Return rd
        End Function

        ''' <summary>
        ''' The periodcount whole periods that ended at the last boundary before dtnow.
        ''' </summary>
        Public Shared Function GetLastFullPeriod(start As Date, interval As DateInterval, dtnow As Date, periodcount As Integer) As ReportDates
            Dim dtend = LastBoundary(start, interval, dtnow)
            Return New ReportDates(DateAdd(interval, -periodcount, dtend), dtend)
        End Function

        Public Function GetDateFromToString(withtime As Boolean) As String
            Dim fmt = If(withtime, CR.DateFMT.LongDate, CR.DateFMT.ShortDate)
            Return "From " & Format(ReportStartDate, fmt) & " To " & Format(ReportEndDate, fmt)
        End Function

        Public Function GetFullDatesToString() As String
            Return GetDateFromToString(True)
        End Function

        ''' <summary>
        ''' The period in a form fit for a file name.
        ''' </summary>
        Public ReadOnly Property GetfileStartDateFromToString As String
            Get
                Return CR.DateFMT.GetFiledateTimeFull(ReportStartDate) & "_" & CR.DateFMT.GetFiledateTimeFull(ReportEndDate)
            End Get
        End Property
    End Class
End Namespace
