' The objects PSAlertBuilder's input takes: the machine, the member's card and the member's session
' row (in the service these are DAL.OBJ.EGM, the member data and the temp member session).
Public Class TEgm
    Implements IEGM
    Public ReadOnly Property SiteName As String = "Site" Implements IEGM.SiteName
    Public Property GMID As String = "GM1" Implements IEGM.GMID
    Public Property MachineId As String = "M1" Implements IEGM.MachineId
    Public Property MachineType As MachineTypes = MachineTypes.EGM Implements IEGM.MachineType
    ''' <summary>
    ''' One property implements both EGM_ID and ID, so both read 7, the same value TSession.EGM_ID
    ''' starts with.
    ''' </summary>
    Public Property EGM_ID As Integer = 7 Implements IEGM.EGM_ID, IEGM.ID
    ''' <summary>
    ''' Site_ID and SiteID likewise share one value.
    ''' </summary>
    Public Property Site_ID As Integer = 1 Implements IEGM.Site_ID, IEGM.SiteID
    Public ReadOnly Property VenueId As String = "V1" Implements IEGM.VenueId
    Public ReadOnly Property MachineTypeString As String = "EGM" Implements IEGM.MachineTypeString
End Class

''' <summary>
''' Implementing members of IMemberInfo and IMemberData here means ITMemberInfo inherits both. Only
''' MemberId and CardTime are set by the tests; every other property keeps its default.
''' </summary>
Public Class TMember
    Implements ITMemberInfo
    Public Property MemberName As String = "Pat" Implements IMemberInfo.MemberName
    ''' <summary>
    ''' No default: Input sets it, and it is the id asserted on raised alerts.
    ''' </summary>
    Public Property MemberId As String Implements IMemberInfo.MemberId
    Public Property CardTime As Date Implements IMemberData.CardTime
    Public Property EGM_ID As Integer Implements IMemberData.EGM_ID
    Public Property NotifyType As NotifyTypes Implements IMemberData.NotifyType
    Public Property Session_ID As Long Implements IMemberData.Session_ID
    Public Property serr As String Implements IMemberData.serr
    Public Property TimeCreated As Date Implements IMemberData.TimeCreated
    Public ReadOnly Property NotTypeString As String = "" Implements IMemberData.NotTypeString
    ''' <summary>
    ''' Read-only auto properties without an initializer keep their type's default, here the zero
    ''' Date and 0.
    ''' </summary>
    Public ReadOnly Property CardTimePlus As Date Implements IMemberData.CardTimePlus
    Public ReadOnly Property MemberData_ID As Long Implements ITMemberInfo.MemberData_ID
    Public Property MachineId As String Implements ITMemberInfo.MachineId
    Public Property ReadTime As Date Implements ITMemberInfo.ReadTime
    Public Property NotifyChars As String Implements ITMemberInfo.NotifyChars
    Public Property ResetNo As Long Implements ITMemberInfo.ResetNo
    Public Property CardFinishTime As Date Implements ITMemberInfo.CardFinishTime
    Public ReadOnly Property IscompletOk As Boolean = True Implements ITMemberInfo.IscompletOk
    ''' <summary>
    ''' SaveMe, SaveSessionId and CheckMachineId do nothing, so no member row is written.
    ''' </summary>
    Public Sub SaveMe() Implements ITMemberInfo.SaveMe
    End Sub
    Public Sub SaveSessionId() Implements ITMemberInfo.SaveSessionId
    End Sub
    Public Sub CheckMachineId() Implements ITMemberInfo.CheckMachineId
    End Sub
End Class

''' <summary>
''' One object serves as the member session, the session with start and end, and its watch-group
''' meters. Members of IWatchGroupData, IMemberSessionBase and IWGDExtra are implemented too, so
''' those are base interfaces of the three listed.
''' </summary>
Public Class TSession
    Implements IMemberSession, ISessionWithStartEnd, IWatchGroupListData
    ''' <summary>
    ''' Meters are in cents, as Input fills them; Cash_In and TotalFundsIn both take the funds-in
    ''' figure.
    ''' </summary>
    Public Property Cash_In As Long Implements IWatchGroupData.Cash_In
    Public Property ElectronicFundsIn As Long Implements IWatchGroupData.ElectronicFundsIn
    Public Property TicketedFundsIn As Long Implements IWatchGroupData.TicketedFundsIn
    Public Property FundsOut As Long Implements IWatchGroupData.FundsOut
    Public Property Turnover As Long Implements IWatchGroupData.Turnover
    Public Property GameAndSAPWon As Long Implements IWatchGroupData.GameAndSAPWon
    Public Property WinsMeter As Long Implements IWatchGroupData.WinsMeter
    Public Property GamesPlayed As Long Implements IWatchGroupData.GamesPlayed
    ''' <summary>
    ''' One value serves both interfaces' CardTimeStart; Input sets it to the session start.
    ''' </summary>
    Public Property CardTimeStart As Date Implements IMemberSessionBase.CardTimeStart, ISessionWithStartEnd.CardTimeStart
    Public Property CardTimeFinish As Date Implements IMemberSessionBase.CardTimeFinish, ISessionWithStartEnd.CardTimeFinish
    Public Property TempMember_ID As Long Implements IMemberSessionBase.TempMember_ID
    Public Property EGM_ID As Integer = 7 Implements IMemberSessionBase.EGM_ID
    ''' <summary>
    ''' The id SessionIdlist returns.
    ''' </summary>
    Public Property MemberSession_ID As Long Implements IMemberSessionBase.MemberSession_ID, ISessionWithStartEnd.MemberSession_ID
    Public ReadOnly Property HasCardOut As Boolean Implements IMemberSessionBase.HasCardOut
    ''' <summary>
    ''' One value behind three interface members.
    ''' </summary>
    Public Property LastWatchGroupData_ID As Long Implements IMemberSessionBase.LastWatchGroupData_ID, ISessionWithStartEnd.LastWatchGroupData_ID, IWatchGroupListData.LastWatchGroupData_ID
    Public Property FirstUpdateTime As Date = #1/1/1900# Implements IMemberSessionBase.FirstUpdateTime, IWatchGroupListData.FirstUpdateTime
    Public Property PrimaryKey As Object Implements IMemberSession.PrimaryKey
    Public Property WasAdded As Boolean Implements IMemberSession.WasAdded
    Public Property TotalFundsIn As Long Implements ISessionWithStartEnd.TotalFundsIn
    Public Property PSAlertData_ID As Long Implements ISessionWithStartEnd.PSAlertData_ID
    ''' <summary>
    ''' Nothing unless set; Input leaves it unset.
    ''' </summary>
    Public Property FinalSessList As List(Of ISessionWithStartEnd) Implements ISessionWithStartEnd.FinalSessList
    Public Property Session_ID As Long Implements ISessionWithStartEnd.Session_ID, IWGDExtra.Session_ID
    Public Property ResetNo As Long Implements ISessionWithStartEnd.ResetNo, IWGDExtra.ResetNo
    Public Property LastWGDUpdateTime As Date Implements ISessionWithStartEnd.LastWGDUpdateTime
    Public Property TimedOutLowCashable As Boolean Implements ISessionWithStartEnd.TimedOutLowCashable
    Public Property UpdateTime As Date Implements IWGDExtra.UpdateTime
    Public Property Message_ID As Long Implements IWGDExtra.Message_ID
    Public Property Cashable As Long Implements IWGDExtra.Cashable
    Public Property LastMeterData_ID As Long Implements IWatchGroupListData.LastMeterData_ID
    Public ReadOnly Property SessionIDs As String = "" Implements IWatchGroupListData.SessionIDs
    Public ReadOnly Property LastUpdateTime As Date Implements IWatchGroupListData.LastUpdateTime
    ''' <summary>
    ''' Never set, so it stays TimeSpan.Zero.
    ''' </summary>
    Public ReadOnly Property TimeAtMachine As TimeSpan Implements IWatchGroupListData.TimeAtMachine
    Public ReadOnly Property NetCashOut As Long Implements IWatchGroupListData.NetCashOut
    Public ReadOnly Property PreviousSessionTicketsIn As Long Implements IWatchGroupListData.PreviousSessionTicketsIn
    ''' <summary>
    ''' A one-entry list of this session's own id, built anew on each call.
    ''' </summary>
    Public Function SessionIdlist() As List(Of Long) Implements IWatchGroupListData.SessionIdlist
        Return New List(Of Long) From {MemberSession_ID}
    End Function
    ''' <summary>
    ''' Always empty, a new list per call.
    ''' </summary>
    Public Function GetEgmList() As List(Of IEGM) Implements IWatchGroupListData.GetEgmList
        Return New List(Of IEGM)
    End Function
End Class
