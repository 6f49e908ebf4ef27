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
    ' A member card-out row.
    CardOut = Card_Out
    ' A decoded line with no notify type (FileInputHandler.Decode and InputConHandler.Decode test NOT_SET_).
    NOT_SET_ = Unknown
    None = 8
    ' A member card-in row.
    cardin = Card_In
    MechLogIn = 10
    MechLogOut = 11
    ' An input connection's card-in and card-out (InputConHandler) are the card movements the member sessions take.
    ACTIVATE = cardin
    ' frmMemberData checks that member rows alternate card in, card out.
    NotifyIn = cardin
    [Event] = 14
    NotSet = 15
    Ends = 16
    ' The card-ins and card-outs the ALM report makers' AddTolist write.
    CardsIn = Card_In
    CardsOut = Card_Out
    carded_out = 19
    LockCard = 20
    DEACIVATE = CardOut
    ' TempMemDataDirectSv.QUpdate.vb reads the card-outs that TempMemDataDirectSv.vb reads as cardout.
    ntCardOut = CardOut
    ' TempSesDirectSv.WithoutHasSessionGreater.vb's card-out window (GetPrevSssionIdByTime, GetDataAfter), CardOut in TempSesDirectSv.vb.
    EvenRefused = CardOut
    ResetDown = SiteUnKnown     ' WGD.WithTicketcolourBuilder.vb CheckUpdateSessionId, SiteUnKnown in WGD.vb
    SiteUnKnown = 25
    TicketIn = 26
    Ticketout = 27
    DataNotSupplied = 28
    EAlert = CardOut
    EUnknown = 30
    UnlockCard = 31
    NotifyOut = CardOut
    added = 33
    all = 34
    closed = 35
    ncautobarcode = 36
    sessionstart = cardin     ' TempMemDatasSv.Repeat.vb UpdateSessionId, cardin in TempMemDatasSv.vb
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
