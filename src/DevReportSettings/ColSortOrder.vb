''' <summary>
''' Sort of a report column. The numbers are those of the report and grid sort orders, which take
''' it by value. UnSorted is the same as None.
''' </summary>
Public Enum ColSortOrder
    None = 0
    UnSorted = 0
    Ascending = 1
    Descending = 2
End Enum
