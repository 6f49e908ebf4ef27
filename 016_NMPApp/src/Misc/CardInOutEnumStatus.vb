Namespace Misc
    ''' <summary>
    ''' Complete_OK (7) equals Card_Out_Only Or Card_In_Only (1 Or 6); 4 and 5 are unused.
    ''' A member session (TempMemberSessions) is open at 6 and closed at 7, the names its code uses for them included.
    ''' </summary>
    Public Enum CardInOutStatus
        Card_Out_Only = 1
        MachineId_Not_Matched = 2
        Card_Out_Before_Card_In = 3
        Card_In_Only = 6
        Complete_OK = 7
        moneyblocked6 = Card_In_Only
        CardIn = Card_In_Only
        None = 10
        sclosedthroughbutton = Complete_OK
        Card_In = 12
        Session_Complete = 13
        MemberCardOut = 14
        cardinmachoutmemb = 15
        cardoutnomove = 16
        unknownmachinemember = 17
        Open = Card_In_Only
        InNowOn = Card_In_Only
        OutNowOn = Complete_OK
        CurrentlyIn = Card_In_Only
        Card_Out = 22
        NotDefined = 23
        ands_OK = 24
        Incomplete = 25
        CardOut = Complete_OK
        carded = 27
        cardoutforsure = 28
        closed = 29
        nocardout = 30
    End Enum

    Public Enum CardMatchingTypes
        UseOldMatching = 0
        UseNonElectronicNonRounded = 1
        UseNonElectronicAllAmount = 2
        UseElectronicandNonElectronicAllAmounts = 3
        UseElectronic = 4
        jackpots = 5
        ticketCash = 6
        cardless = 7
        none = 8
        pinpads = 9
    End Enum
End Namespace
