Imports System.Drawing
Imports NMPApp.PlaySafe

''' <summary>
''' One raised player alert for a member (or anonymous player) at a machine, with the figures at
''' the time of the alert. PSDAL.OBJ.PSAlertData is the stored form.
''' </summary>
Public Interface IPSAData
    Property UpdateTime As DateTime
    Property Site_ID As Integer
    Property MemberId As String
    Property MemberName As String
    Property StartTimeAtMachine As DateTime
    Property EndTimeAtMachine As DateTime
    Property Loss_Percentage As Double
    Property GamesPlayed As Long
    ReadOnly Property SiteName As String
    ReadOnly Property Alertype As AlertTypes
    ReadOnly Property AlertypeString As String
    ReadOnly Property AlertName As String
    ReadOnly Property TimeAtMachineDesc As String
    ReadOnly Property TotalTimatMachineSeconds As Long
    ReadOnly Property Colour As Color
    ReadOnly Property ColourValue As Integer
    ReadOnly Property FundInDesc As String
    ReadOnly Property FundoutDec As Double
    ReadOnly Property Loss_PercentageDesc As String
    ReadOnly Property HasLosssPercentage As Boolean
    ReadOnly Property GamesPlayedDesc As String
    ReadOnly Property FulDescription As String
    ReadOnly Property PartDescription As String
    ''' <summary>
    ''' Key of the rule (PSAlert) that raised this alert.
    ''' </summary>
    ReadOnly Property PSAlertPk As Integer
    ''' <summary>
    ''' This alert's own key.
    ''' </summary>
    ReadOnly Property PlayerAlertMessage_ID As Long
    ReadOnly Property Notification_ID As Integer
    Property PlayerAlert_parent As IPlayerAlert
    ''' <summary>
    ''' CSV lists of the session keys the alert covers: temporary (live) member sessions, and
    ''' stored sessions.
    ''' </summary>
    ReadOnly Property TempMemberSessPKS As String
    ReadOnly Property SessionPKs As String
    ReadOnly Property LastWatchGroupData_ID As Long
    Function GetJsonObject() As Object
End Interface
