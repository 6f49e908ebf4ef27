Imports NMPApp.PlaySafe

Namespace MemSess

    ''' <summary>
    ''' GetSessionsBeforeCurrent returns nothing, so any sessions it finds must be held by the
    ''' implementation for GetTotals until Clearlst is called.
    ''' </summary>
    Public Interface IMEMberSessionBuilder
        ''' <summary>
        ''' Gets the totals before this session
        ''' </summary>
        ''' <param name="tms">The this session</param>
        ''' <remarks></remarks>
        Sub GetSessionsBeforeCurrent(ByVal tms As IMemberSession)
        Function GetTotals(ByVal breakminutes As Integer, ByVal tms As IMemberSession) As ISessionWithStartEnd

        Sub Clearlst()
    End Interface

    ''' <summary>
    ''' In this variant the earlier sessions come back as an IList, and the caller passes that list
    ''' to GettotalsExBreaks instead of the builder holding it.
    ''' </summary>
    Public Interface IMEMberSessionBuilder3
        ''' <summary>
        ''' Gets the totals before this session
        ''' </summary>
        ''' <param name="tms">The this session</param>
        ''' <remarks></remarks>
        Function GetSessionsBeforeCurrent(ByVal tms As IMemberSession) As IList
        Function GettotalsExBreaks(ByVal breakminutes As Integer, ByVal lst As IList) As ISessionWithStartEnd


    End Interface
    ''' <summary>
    ''' NetTotalFundsInd is a settable Double, while NetWinLoss and TotaFundsIn are read-only Long
    ''' values the implementation derives.
    ''' </summary>
    Public Interface IMemberSessionEx
        Inherits IMemberSessionBase

        Property MemberName As String
        Property MemberId As String
        Property CardOutTime As Date

        ' Computed by the iplay and replayed, should also get computed in process
        Property NetTotalFundsInd As Double
        ReadOnly Property NetWinLoss As Long

        ReadOnly Property TotaFundsIn As Long

        ''' <summary>
        ''' The amount paid out by cash out or paid tickets
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Property FundsOut As Long

        Property LastWGDUpdateTime As DateTime

        Property TimedOutLowCashable As Boolean

    End Interface

    Public Interface IMemberSessionBase
        Property CardTimeStart As DateTime
        Property CardTimeFinish As DateTime
        Property TempMember_ID As Long
        Property EGM_ID As Integer

        Property MemberSession_ID As Long

        ''' <summary>
        ''' Read-only, so callers cannot mark a card out; the implementation derives it.
        ''' </summary>
        ReadOnly Property HasCardOut As Boolean

        Property LastWatchGroupData_ID As Long
        Property FirstUpdateTime As DateTime
    End Interface


End Namespace
