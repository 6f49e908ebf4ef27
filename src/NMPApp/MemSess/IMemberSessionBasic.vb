Namespace MemSess
    ''' <summary>
    ''' A member's (or a non-member's) session at one machine, as the history screens show it.
    ''' </summary>
    Public Interface IMemberSessionBasic
        Property CardTimeStart As Date
        Property CardTimeFinish As Date
        Property CardOutTime As Date
        Property FirstUpdateTime As Date
        Property LastWGDUpdateTime As Date
        Property MemberId As String
        Property MemberName As String
        Property TempMember_ID As Long
        Property MemberSession_ID As Long
        Property LastWatchGroupData_ID As Long
        Property EGM_ID As Integer
        Property NetTotalFundsInd As Double
        ReadOnly Property NetWinLoss As Long
        ReadOnly Property TotaFundsIn As Long
        Property FundsOut As Long
        ReadOnly Property HasCardOut As Boolean
        Property TimedOutLowCashable As Boolean
    End Interface
End Namespace
