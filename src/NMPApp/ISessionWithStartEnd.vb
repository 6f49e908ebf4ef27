''' <summary>
''' CardTimeStart, CardTimeFinish, LastWatchGroupData_ID, MemberSession_ID, LastWGDUpdateTime
''' and TimedOutLowCashable match IMemberSessionEx members by name and type, so one class can
''' back both with single properties.
''' </summary>
Public Interface ISessionWithStartEnd
    Inherits IWatchGroupData

#Region "SessinDef Inside"

    ''' <summary>
    ''' CardIn time + additional period of extended play
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CardTimeStart As DateTime


    ''' <summary>
    ''' CardOutTime
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CardTimeFinish As DateTime

    ''' <summary>
    ''' Long total, unlike the Double totals in ISessionTotals.
    ''' </summary>
    Property TotalFundsIn As Long


    Property PSAlertData_ID As Long
#End Region


    ' is going to be used all over the place.
    'Using this as a pseudonym. can foreach the whole list.
    Property FinalSessList As List(Of ISessionWithStartEnd)




    '"SessionWatchTable" basic stuff. Report result row
    Property LastWatchGroupData_ID As Long


    Property Session_ID As Long


#Region "misc"


    ''' <summary>
    ''' In member matching, reset number as per the midms3 db rows.
    ''' reset means you take the whole connection from the start of
    ''' an excel GM tables poll to the next.
    ''' The tables contain cumulative amounts, so as you have to add the amounts up, the 
    ''' cumulative totals have to be reduced to the  total for each connection.
    ''' 
    ''' </summary>
    Property ResetNo As Long

    ''' <summary>
    ''' Member ID in midms3 DB of the overall session
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used between resets for amount calculation</remarks>

    Property MemberSession_ID As Long


    Property LastWGDUpdateTime As DateTime


    ''' <summary>
    ''' Same name and type as IMemberSessionEx.TimedOutLowCashable.
    ''' </summary>
    Property TimedOutLowCashable As Boolean

#End Region

End Interface
