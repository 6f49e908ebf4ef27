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

    End Enum

End Namespace
