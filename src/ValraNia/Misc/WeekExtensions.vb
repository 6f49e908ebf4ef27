''' <summary>
''' The week helpers the screens use on dates.
''' </summary>
Module WeekExtensions
    ''' <summary>Midnight of the first day of dt's week, the week starting on the culture's first day of the week.</summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function FirstDayofWeek(dt As Date) As Date
        Dim first = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek
        Return dt.Date.AddDays(-((7 + dt.DayOfWeek - first) Mod 7))
    End Function
End Module
