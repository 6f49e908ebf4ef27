' Adds a session id, a multi-session flag and funds-out figures to the session totals.
Imports NMPApp.PlaySafe

Public Interface ISessionTotalsEX
    Inherits ISessionTotals

    Property Session_Id As Long

    'Computed overridable 
    Property IsMultisession As Boolean
    ReadOnly Property CashOutReceivedOrDormant As Boolean


    ReadOnly Property NetFundsOut As Long
    ReadOnly Property LastTicketedFundsOut As Long

End Interface
