Namespace PlaySafe

    ''' <summary>
    ''' Inherits IWGDExtra and adds read access to a watch group's row ids, sessions, machines, time
    ''' bounds and totals; only LastMeterData_ID can be set.
    ''' </summary>
    Public Interface IWatchGroupListData
        Inherits IWGDExtra

        Property LastMeterData_ID As Long

        Function SessionIdlist() As List(Of Long)
        Function GetEgmList() As List(Of IEGM)

        ReadOnly Property FirstUpdateTime As DateTime
        ReadOnly Property LastWatchGroupData_ID As Long
        ReadOnly Property SessionIDs As String
        ReadOnly Property LastUpdateTime As DateTime
        ''' <summary>
        ''' A TimeSpan, unlike the DateTime bounds FirstUpdateTime and LastUpdateTime.
        ''' </summary>
        ReadOnly Property TimeAtMachine As TimeSpan
        ''' <summary>
        ''' Both totals are Long amounts, the same type IAMLSessionTotals uses for its money
        ''' figures.
        ''' </summary>
        ReadOnly Property NetCashOut As Long
        ReadOnly Property PreviousSessionTicketsIn As Long

    End Interface

End Namespace
