Namespace Tickets
    ''' <summary>
    ''' None is 0, the default, so an unset import type reads as None; the three named members take
    ''' 1 to 3.
    ''' </summary>
    Public Enum GamingImportTypes
        None = 0
        Global_Gaming = 1
        Ebet = 2
        Aristocrat = 3

    End Enum
    ''' <summary>
    ''' Unknown, not None, is 0 here, so an unset value reads as Unknown; None (3) and nuthin (8)
    ''' are separate values, so test by the exact member.
    ''' </summary>
    Public Enum TicketImportTypes
        Unknown = 0
        HasTicketingImport = 1
        NoTicketImport = 2
        None = 3
        AllTickets = 4
        Importbyangel = 5
        ImportNoTickets = 6
        KAWGS = 7
        nuthin = 8
    End Enum


End Namespace

Namespace Ebet
    ''' <summary>
    ''' Funds_In_Member_To_EGM is 3 here but 11 in Tickets.Commands, so convert between them by
    ''' name, never by number.
    ''' </summary>
    Public Enum SelteToEventTypes
        Ticket_In = 1
        Ticket_Out = 2
        Funds_In_Member_To_EGM = 3
        Funds_Out_EGM_To_Member = 4
        ''' <summary>
        ''' Card_Out (5) and CardOut (7) are separate values, not aliases; code that matches
        ''' card-outs has to test both.
        ''' </summary>
        Card_Out = 5
        Card_In = 6
        CardOut = 7
        employeeLogOut = 8
        employeeClockOut = 9
        employeeClockIN = 10
        employeeLogIN = 11
        CashoutVoucher = 12
        CashOut = 13
        VoucherRedeem = 14
        AutoPlay = 15
        FundIn = 16
        FundOut = 17
        MemberInTrax = 18
        CashoutHandpay = 19
        CashoutZeroBal = 20
    End Enum

    ''' <summary>
    ''' Codes are not sequential; Ticket_event (190) is the ticket code referred to by
    ''' IAMLSessionTotals.LastTicketedFundsOut.
    ''' </summary>
    Public Enum EventCodes
        ''' <summary>
        ''' Card_In (11) and Card_Out (14) differ from SelteToEventTypes' Card_In (6) and Card_Out
        ''' (5), so these codes cannot be cast to that enum.
        ''' </summary>
        Online = 1
        Card_In = 11
        Offline = 6
        Card_Out = 14
        Cancel_Credit = 68
        ''' <summary>
        ''' A code with no member here can still be held in the enum, so check it with
        ''' Enum.IsDefined before relying on a name.
        ''' </summary>
        Ticket_event = 190
        Credit_Transferred = 183
        CardMovement = 188
    End Enum

    ''' <summary>
    ''' Values run from 0 with 37 and 38 unused; NotRequired is -1 so it never collides with a real
    ''' field.
    ''' </summary>
    Public Enum FieldNames
        NotRequired = -1
        AuditID = 0
        EventTime = 1
        OperatorID = 2
        OperatorName = 3
        DeviceType = 4
        DeviceID = 5
        EpsID = 6
        CardNumber = 7
        EventCode = 8
        SubType = 9
        ExtraData1 = 10
        ExtraData2 = 11
        ExtraData3 = 12
        ExtraData4 = 13
        Meter1 = 14
        Meter2 = 15
        CreditMeter = 16
        GMICredit = 17
        CashValue = 18
        CashBalance = 19
        LckdValue = 20
        LckdBalance = 21
        BptPromoEventID = 22
        BptPointsValue = 23
        BptPointsBalance = 24
        IsUpdatePending = 25
        CCRKeyedOfAt = 26
        CCRPayoutType = 27
        CCRAmount = 28
        CCREventMtr = 29
        CCRLastMtr = 30
        CCRBarCode = 31
        CCRStatus = 32
        MchnSerial = 33
        MchnLocn = 34
        Badge = 35
        ''' <summary>
        ''' Several names look alike but are separate fields: MembName (36) and MemberName (43),
        ''' EventTime (1) and DateTime (46); map each field by its own member.
        ''' </summary>
        MembName = 36
        PromoSDesc = 39
        PromoEventDesc = 40
        ShortDesc = 41
        LongDesc = 42
        MemberName = 43
        EventDesc = 44
        EventSubType = 45
        DateTime = 46
        TKAmount = 47
        MachineLocation = 48
        MeterTotBuyIn = 49
        MeterTotPayIn = 50
        impersonateflag = 51
        NULL_VALUE = 52
        DUMMY = 53
        am_am_amt = 54
        amount = 55
    End Enum
End Namespace
