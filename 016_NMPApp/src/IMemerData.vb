Imports NMPApp.PlaySafe

''' <summary>
''' Unknown is 0, the default, so a NotifyType never set reads as Unknown. Card_In is 1 here but
''' 6 in SelteToEventTypes.
''' </summary>
Public Enum NotifyTypes
    Card_In = 1
    Card_Out = 2
    Ticket_In = 3
    Ticket_Out = 4

    Unknown = 0
End Enum


'Member data used to retrieve big cards with multiple card in and outs. May be of some use
Public Interface IMemberData
    Inherits IMemberInfo

    ReadOnly Property CardTime As DateTime

    Property EGM_ID As Integer
    Property NotifyType As NotifyTypes
    Property Session_ID As Long

    Property serr As String


    Property TimeCreated As DateTime


    ReadOnly Property NotTypeString As String

    ReadOnly Property CardTimePlus As DateTime

End Interface
