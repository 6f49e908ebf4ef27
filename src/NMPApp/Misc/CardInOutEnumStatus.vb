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
        ' The open and closed member session as PresMemberSession shows it (TempMemSessDirect).
        Card_In = Card_In_Only
        Session_Complete = Complete_OK
        ' A member session closed by its card-out (ServiceFuncs.LastMeterdataLogic reads what TMSLogic.SetCardOutSave writes as OutNowOn).
        MemberCardOut = Complete_OK
        ' A card movement (ServiceFuncs.CardInoutHandler CardMvtLogic): a card-in matched to an earlier card-out, a card-out with no
        ' card-in, a card-in with no card-out yet.
        cardinmachoutmemb = Card_Out_Before_Card_In
        cardoutnomove = Card_Out_Only
        unknownmachinemember = Card_In_Only
        Open = Card_In_Only
        InNowOn = Card_In_Only
        OutNowOn = Complete_OK
        CurrentlyIn = Card_In_Only
        Card_Out = Complete_OK     ' CardMovement.SetCardOutSave closes a card-in with its card-out
        NotDefined = 23
        ' GetAllOkorIncomplete (CardMovementDirectSv.vb; ands_OK in its .2.vb) takes every movement from this one up: the
        ' complete ones and those still without a card-out, which CardMovementDirect.AddToTime counts up to now.
        Incomplete = Card_In_Only
        ands_OK = Incomplete
        CardOut = Complete_OK
        ' TempMemSessDirectSv.NoCardOutStatus.vb and TempMemSessDirectSv.WithoutFindOldSessions.vb name the open (6) and closed (7) sessions of TempMemSessDirectSv.vb so.
        carded = Card_In_Only
        cardoutforsure = Complete_OK
        closed = Complete_OK
        nocardout = Card_In_Only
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
