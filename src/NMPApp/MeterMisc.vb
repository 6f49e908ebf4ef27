''' <summary>
''' Adds an update time, message id, reset number, session id and cashable amount to the meter
''' totals. The PlaySafe interfaces add row and machine ids, and IMeterandWg pairs a watch row id
''' with a meter row id.
''' </summary>
Public Interface IWGDExtra
    Inherits IWatchGroupData

    Property UpdateTime As DateTime
    Property Message_ID As Long
    Property ResetNo As Long
    Property Session_ID As Long
    Property Cashable As Long
End Interface

Namespace PlaySafe
    Public Interface IWatchGroupDataWithId
        Inherits IWGDExtra
        ''' <summary>
        ''' The report Row ID
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Property WatchGroupData_ID As Long  '**report result row.
        Property EGM_ID As Integer
    End Interface

    Public Interface IMeterandWg
        Property WatchGroupData_ID As Long
        Property MeterData_ID As Long
    End Interface
End Namespace
