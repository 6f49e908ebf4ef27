Imports DevExpress.XtraBars
Imports MivaLio.DateTimes

''' <summary>
''' Picks a report period: a start and an end time, or a period from the holder's menus (today,
''' this week, last month, ...) with Next and Previous moving it by one period. DateChanged tells
''' the screen each time the period changes.
''' </summary>
Public Class DateFinder
    Inherits UserControl

    ''' <summary>The screen's bar items that the date finder fills and answers.</summary>
    Public Interface IPeriodHolder
        ReadOnly Property BarPeriodTimes As BarSubItem
        ReadOnly Property BarStartDay As BarSubItem
        ReadOnly Property Form As Form
        ReadOnly Property BarNext As BarButtonItem
        ReadOnly Property BarPrevious As BarButtonItem
    End Interface

    Public Event DateChanged(sender As DateFinder, rd As ReportDates)

    ''' <summary>
    ''' Both pickers show minutes, so a period's end reads as the next period's start. For example,
    ''' Today ends at tomorrow 00:00.
    ''' </summary>
    Private ReadOnly _dtpStart As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Width = 130}
    Private ReadOnly _dtpEnd As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MM/yyyy HH:mm", .Width = 130}
    ''' <summary>
    ''' The one ReportDates this control edits and hands out through RDdates and DateChanged. It
    ''' starts at today 00:00 and ends at tomorrow 00:00.
    ''' </summary>
    Private ReadOnly _rd As New ReportDates(Today, Today.AddDays(1))
    Private _holder As IPeriodHolder
    ''' <summary>
    ''' The unit Next and Previous move by. It is set by the last period chosen from the menu and is
    ''' Day until then.
    ''' </summary>
    Private _interval As DateInterval = DateInterval.Day
    Private _startDay As DayOfWeek = DayOfWeek.Monday
    ''' <summary>
    ''' True while code writes both pickers. It stops each picker's ValueChanged from copying a
    ''' half-updated pair into _rd and raising DateChanged.
    ''' </summary>
    Private _setting As Boolean

    Public Sub New()
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoSize = True}
        flow.Controls.AddRange(New Control() {New Label With {.Text = "From", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}, _dtpStart,
                               New Label With {.Text = "To", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}, _dtpEnd})
        Controls.Add(flow)
        _dtpStart.Value = _rd.ReportStartDate
        _dtpEnd.Value = _rd.ReportEndDate
        AddHandler _dtpStart.ValueChanged, AddressOf OnPickerChanged
        AddHandler _dtpEnd.ValueChanged, AddressOf OnPickerChanged
        ' Keeps the pickers in step when _rd's dates are changed from outside this control.
        AddHandler _rd.DatesChanged, AddressOf OnDatesSet
    End Sub

    Public ReadOnly Property RDdates As ReportDates
        Get
            Return _rd
        End Get
    End Property

    Public Property PeriodHolder As IPeriodHolder
        Get
            Return _holder
        End Get
        Set(value As IPeriodHolder)
            _holder = value
            If value Is Nothing Then Return
            ' PeriodClick matches these captions by their text, so a caption added here needs a
            ' matching Case there.
            FillMenu(value.BarPeriodTimes, {"Today", "Yesterday", "This Week", "Last Week", "This Month", "Last Month"}, AddressOf PeriodClick)
            ' The captions are the DayOfWeek names, so StartDayClick can parse the clicked caption
            ' back into the enum.
            FillMenu(value.BarStartDay, [Enum].GetNames(GetType(DayOfWeek)), AddressOf StartDayClick)
            If value.BarNext IsNot Nothing Then AddHandler value.BarNext.ItemClick, Sub() MovePeriod(1)
            If value.BarPrevious IsNot Nothing Then AddHandler value.BarPrevious.ItemClick, Sub() MovePeriod(-1)
        End Set
    End Property

    Public Sub SetStartEndDate(startdate As Date, enddate As Date)
        _setting = True
        _dtpStart.Value = startdate
        _dtpEnd.Value = enddate
        _setting = False
        ' Runs once after both pickers are written, so DateChanged fires once with the complete
        ' new pair.
        OnPickerChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' When update is False only the pickers follow the new dates, and DateChanged is not raised.
    ''' </summary>
    Private Sub OnDatesSet(rd As ReportDates, update As Boolean)
        _setting = True
        _dtpStart.Value = rd.ReportStartDate
        _dtpEnd.Value = rd.ReportEndDate
        _setting = False
        If update Then RaiseEvent DateChanged(Me, _rd)
    End Sub

    Private Sub OnPickerChanged(sender As Object, e As EventArgs)
        If _setting Then Return
        _rd.ReportStartDate = _dtpStart.Value
        _rd.ReportEndDate = _dtpEnd.Value
        RaiseEvent DateChanged(Me, _rd)
    End Sub

    Private Shared Sub FillMenu(menu As BarSubItem, captions As IEnumerable(Of String), handler As ItemClickEventHandler)
        If menu Is Nothing Then Return
        menu.BeginUpdate()
        ' Clearing first means filling the menu again replaces its items instead of appending to
        ' them.
        menu.LinksPersistInfo.Clear()
        For Each c In captions
            Dim bt As New BarButtonItem With {.Caption = c, .Manager = menu.Manager}
            AddHandler bt.ItemClick, handler
            menu.LinksPersistInfo.Add(New LinkPersistInfo(bt))
        Next
        menu.EndUpdate()
    End Sub

    Private Sub StartDayClick(sender As Object, e As ItemClickEventArgs)
        _startDay = CType([Enum].Parse(GetType(DayOfWeek), e.Item.Caption), DayOfWeek)
        If _holder.BarStartDay IsNot Nothing Then _holder.BarStartDay.Caption = "Week starts " & e.Item.Caption
    End Sub

    Private Sub PeriodClick(sender As Object, e As ItemClickEventArgs)
        ' Counts the days back to the latest week start. With today Wednesday (3) and start Monday
        ' (1), (7+3-1) Mod 7 = 2. With today Sunday (0), (7+0-1) Mod 7 = 6, going back to the
        ' previous Monday. The added 7 keeps the count from going negative.
        Dim weekstart = Today.AddDays(-((7 + Today.DayOfWeek - _startDay) Mod 7))
        Dim monthstart = New Date(Today.Year, Today.Month, 1)
        Select Case e.Item.Caption
            Case "Today" : SetPeriod(Today, DateInterval.Day)
            Case "Yesterday" : SetPeriod(Today.AddDays(-1), DateInterval.Day)
            Case "This Week" : SetPeriod(weekstart, DateInterval.WeekOfYear)
            Case "Last Week" : SetPeriod(weekstart.AddDays(-7), DateInterval.WeekOfYear)
            Case "This Month" : SetPeriod(monthstart, DateInterval.Month)
            Case "Last Month" : SetPeriod(monthstart.AddMonths(-1), DateInterval.Month)
        End Select
        If _holder.BarPeriodTimes IsNot Nothing Then _holder.BarPeriodTimes.Caption = e.Item.Caption
    End Sub

    Private Sub SetPeriod(start As Date, interval As DateInterval)
        _interval = interval
        ' The end is the start plus one interval. For example, This Month chosen in March gives 1
        ' March 00:00 to 1 April 00:00.
        SetStartEndDate(start, DateAdd(interval, 1, start))
    End Sub

    ''' <summary>
    ''' count is 1 for Next and -1 for Previous.
    ''' </summary>
    Private Sub MovePeriod(count As Integer)
        ' Both ends shift by the same number of intervals. Month steps follow DateAdd, which keeps
        ' the day within the target month, so 31 January moves to the end of February.
        SetStartEndDate(DateAdd(_interval, count, _rd.ReportStartDate), DateAdd(_interval, count, _rd.ReportEndDate))
    End Sub
End Class
