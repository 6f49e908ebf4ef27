Namespace Tickets
    ''' <summary>
    ''' Funds transfers are 11 and 12 here but 3 and 4 in Ebet.SelteToEventTypes.
    ''' </summary>
    Public Enum Commands
        CRT_Paid = 1
        Ticket_Out = 2
        Ticket_Force_Paid = 3


        Ticket_In_By_CCU = 4
        Ticket_In_Rejected = 5


        Ticket_In_Rejected_By_CCU = 6
        CRT_Paid_Rejected = 7

        CRT_ShortPay = 8
        CRTShortPay_Scanned = 9


        Ticket_In = 10
        Funds_In_Member_To_EGM = 11
        Funds_Out_EGM_To_Member = 12

        ' A ticket row's command: TempGlobalGaming.SetCommand parses the text "Ticket In" as Ticket_In, and the ticket
        ' searches (FindFromTickeInTimeTo, FindFromTickeOutTimeTo) read these rows as TICKETIN/TICKETOUT in
        ' TempGlobalGaming.TicketInOutCommands.vb, cashableticketin/out in TempGlobalGaming.CashableTicketCommands.vb and receiptprinted/receiptscanned in TempGlobalGaming.vb.
        TicketIn = Ticket_In
        Ticketout = Ticket_Out
        TicketOutVoid = 15
        Insert_Ticket_In_Barcode_to_Machine = 16
        Print_Existing_Ticket_Barcode = 17
        InsertExactGTup = 18
        TicketOutResponse = 19
        TickOut = 20
        cashablepclose = 21
        cashableticketin = TicketIn
        cashableticketout = Ticketout
        changemade = 24
        crosscreditticket = 25
        egmmovement = 26
        membercardin = 27
        membercardout = 28
        playermovement = 29
        queuedforprint = 30
        receiptcashed = 31
        receiptprinted = TicketIn
        receiptscanned = Ticketout
        TestWatchFail = InsertExactGTup     ' AACurrentMeterData.vb's inserted ticket, InsertExactGTup in its .3.vb
    End Enum

End Namespace
