''' <summary>
''' The summary a report column gets. The numbers are those of the grid's own summary types, so a
''' saved grid layout converts to and from this by value.
''' </summary>
Public Enum SummaryItemType
    Sum = 0
    Max = 2
    Count = 3
    Average = 4
    Custom = 5
    None = 6
End Enum
