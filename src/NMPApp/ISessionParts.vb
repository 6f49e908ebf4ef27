''' <summary>
''' The meter message a total was last updated from.
''' </summary>
Public Interface IMessage_ID
    Property Message_ID As Long
    Property ResetNo As Long
End Interface

Public Interface IMoney
    Property Cashable As Long
End Interface

Public Interface ICreditedMoney
    ReadOnly Property CreditedMoneyDec As Double
End Interface

''' <summary>
''' The money figures a totals log line is written from.
''' </summary>
Public Interface ITotalsLogSource
    Property Cash_In As Long
    Property ElectronicFundsIn As Long
    Property FundsOut As Long
End Interface

Public Interface IMemberDataLocal
    Property MemberName As String
End Interface

Public Interface IWatchGroupDataEx
    Property UpdateTime As Date
    Property Message_ID As Long
    Property ResetNo As Long
    Property Cashable As Long
    ReadOnly Property CashOutReceivedOrDormant As Boolean
    Property IsMultisession As Boolean
End Interface
