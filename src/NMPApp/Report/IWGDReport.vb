' Meter totals for a report row, with an average bet added.
Namespace Report
    Public Interface IWGDReport
        Inherits IWatchGroupData

        ReadOnly Property AverageBet As Double
    End Interface
End Namespace
