' Numbers the two ticket directions: TicketIn is 1 and TicketOut is 2.
Imports NMPApp.Promotions

Namespace OBJ

    Public Enum TicketDataType
        TicketIn = 1
        TicketOut = 2
    End Enum
End Namespace
