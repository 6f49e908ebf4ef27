Namespace Misc
    ''' <summary>
    ''' Complete_OK (7) equals Card_Out_Only Or Card_In_Only (1 Or 6); 4 and 5 are unused.
    ''' </summary>
    Public Enum CardInOutStatus
        Card_Out_Only = 1
        MachineId_Not_Matched = 2
        Card_Out_Before_Card_In = 3
        Card_In_Only = 6
        Complete_OK = 7
        moneyblocked6 = 8
        CardIn = 9
        None = 10
        sclosedthroughbutton = 11
        Card_In = 12
        Session_Complete = 13
        MemberCardOut = 14
        cardinmachoutmemb = 15
        cardoutnomove = 16
        unknownmachinemember = 17
        Open = 18
        InNowOn = 19
        OutNowOn = 20
        CurrentlyIn = 21
        Card_Out = 22
        NotDefined = 23
        ands_OK = 24
        Incomplete = 25
        CardOut = 26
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
