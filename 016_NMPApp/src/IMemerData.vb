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
    ECard = cardin     ' TMemberInfo's card-in (another version of it reads cardin/cardout)
    CardOut = 6
    NOT_SET_ = 7
    None = 8
    cardin = 9
    MechLogIn = 10
    MechLogOut = 11
    ' An input connection's card-in and card-out (InputConHandler) are the card movements the member sessions take.
    ACTIVATE = cardin
    NotifyIn = 13
    [Event] = 14
    NotSet = 15
    Ends = 16
    CardsIn = 17
    CardsOut = 18
    carded_out = 19
    LockCard = 20
    DEACIVATE = CardOut
    ntCardOut = 22
    EvenRefused = 23
    ResetDown = 24
    SiteUnKnown = 25
    TicketIn = 26
    Ticketout = 27
    DataNotSupplied = 28
    EAlert = CardOut
    EUnknown = 30
    UnlockCard = 31
    NotifyOut = 32
    added = 33
    all = 34
    closed = 35
    ncautobarcode = 36
    sessionstart = 37
    Persist = 38
    CreditsFunds = 39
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
