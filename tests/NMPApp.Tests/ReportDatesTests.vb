Imports MivaLio.DateTimes

''' <summary>
''' The scheduled reports' periods are laid out from the schedule's start in steps of its interval.
''' </summary>
Public Class ReportDatesTests
    <Fact>
    Public Sub Periods_AreAlignedOnTheScheduleStart()
        Dim start = #1/1/2026 08:30:00 AM#
        Dim cur = ReportDates.GetCurrentPeriod(start, DateInterval.Day, #3/10/2026 07:00:00 AM#)
        Assert.Equal(#3/9/2026 08:30:00 AM#, cur.ReportStartDate)
        Assert.Equal(#3/10/2026 08:30:00 AM#, cur.ReportEndDate)

        ' Exactly on a boundary the new period has begun.
        cur = ReportDates.GetCurrentPeriod(start, DateInterval.Day, #3/10/2026 08:30:00 AM#)
        Assert.Equal(#3/10/2026 08:30:00 AM#, cur.ReportStartDate)

        Dim last = ReportDates.GetLastFullPeriod(start, DateInterval.Month, #3/10/2026 07:00:00 AM#, 2)
        Assert.Equal(#1/1/2026 08:30:00 AM#, last.ReportStartDate)
        Assert.Equal(#3/1/2026 08:30:00 AM#, last.ReportEndDate)
    End Sub
End Class
