' Holds one session's AML totals in memory behind the IAMLSessionTotals interface. The Long
' properties are the interface members and store money as hundredths of a unit. Most ...Dec
' properties are views over them: they divide by 100 on read and multiply by 100 on write, so each
' pair stays in step. TicketedFundsIn reverses this, keeping the decimal TicketedfundsInDec as
' storage and deriving the Long from it.
Imports NMPApp

Namespace Settings.AML
Public Class AmlLocalSessionTotals
    Implements IAMLSessionTotals


#Region "IAmlSessionTotals"

#Region "Readonly"
    Public ReadOnly Property AverageBet As Double
        Get
            ' Scaling the game count by 100 turns hundredths of turnover into whole units per
            ' game. For example, 5000 turnover over 10 games gives 5000 / 1000 = 5.0.
            Dim TGp = TotalGamesPlayed * 100
            ' The Long is converted to Boolean here, so any non-zero count takes the division.
            ' Zero games returns 0 instead of dividing by zero.
            If TGp Then
                AverageBet = TotalTurnover / TGp
            Else
                AverageBet = 0
            End If
        End Get
    End Property
#End Region

#Region "Decimal properties"
    Public Property TurnoverDec As Double
        Get
            TurnoverDec = TotalTurnover / 100
        End Get

        Set(value As Double)
            ' Assigning a Double to the Long rounds to the nearest hundredth, with ties going to
            ' even. So 0.125 becomes 12.5 and is stored as 12, and the other Dec setters behave
            ' the same way.
            TotalTurnover = value * 100
        End Set
    End Property

    Public Property GameAndSAPWonDec As Double
        Get
            GameAndSAPWonDec = TotalGamesandSAPWon / 100
        End Get
        Set(value As Double)
            TotalGamesandSAPWon = value * 100
        End Set
    End Property

    Public Property TicketedfundsOutDec As Double
        Get
            TicketedfundsOutDec = TicketedFundsOut / 100
        End Get
        Set(value As Double)
            TicketedFundsOut = value * 100
        End Set
    End Property

    ''' <summary>
    ''' Backing value for TicketedFundsIn below. Unlike the other pairs, the decimal form is stored
    ''' here and the Long is computed from it.
    ''' </summary>
    Public Property TicketedfundsInDec As Double
    Public Property TicketedFundsIn As Long Implements IAMLSessionTotals.TicketedFundsIn
        Get
            ' CLng rounds, so a stored 12345 read back as 123.45 still returns 12345 even if
            ' 123.45 * 100 comes out slightly below that in floating point.
            Return CLng(TicketedfundsInDec * 100)
        End Get
        Set(value As Long)
            ' Dividing a Long by 100 with / yields a Double, so the hundredths survive.
            TicketedfundsInDec = value / 100
        End Set
    End Property

    Public Property TotalCashTransferedBeteweenSessionsDec As Double
        Get
            TotalCashTransferedBeteweenSessionsDec = CashTransferedBeteweenSessions / 100
        End Get
        Set(value As Double)
            CashTransferedBeteweenSessions = value * 100
        End Set
    End Property

    ''' <summary>
    ''' A plain stored value with no Long counterpart; setting it changes no other total.
    ''' </summary>
    Public Property CashInDec As Double

    ''' <summary>
    ''' Reads the same ElectronicFundsIn as Debit_ElectronicDec, so writes through
    ''' Debit_ElectronicDec show up here.
    ''' </summary>
    Public ReadOnly Property ElectronicFundsInDec As Double
        Get
            ElectronicFundsInDec = ElectronicFundsIn / 100
        End Get
    End Property

    ''' <summary>
    ''' Shares TicketedFundsOut with TicketedfundsOutDec; this is a read-only name for the same
    ''' amount.
    ''' </summary>
    Public ReadOnly Property TicketsToEGMDec As Double
        Get
            TicketsToEGMDec = TicketedFundsOut / 100
        End Get
    End Property

    Public Property Debit_ElectronicDec As Double
        Get
            Debit_ElectronicDec = ElectronicFundsIn / 100
        End Get

        Set(value As Double)
            ElectronicFundsIn = value * 100
        End Set
    End Property

    Public Property Debit_Non_ElectronicDec As Double
        Get
            Debit_Non_ElectronicDec = Debit_Non_Electronic / 100
        End Get

        Set(value As Double)
            Debit_Non_Electronic = value * 100
        End Set
    End Property

    Public Property HandpayAndVoucherDec As Double
        Get
            HandpayAndVoucherDec = HandpayAndVoucher / 100
        End Get
        Set(value As Double)
            HandpayAndVoucher = value * 100
        End Set
    End Property

    Public Property Credit_CashDec As Double
        Get
            Credit_CashDec = Credit_Cash / 100
        End Get
        Set(value As Double)
            Credit_Cash = value * 100
        End Set
    End Property

    Public Property Credit_ElectronicDec As Double
        Get
            Credit_ElectronicDec = Credit_Electronic / 100
        End Get
        Set(value As Double)
            Credit_Electronic = value * 100
        End Set
    End Property

    Public Property LastTicketedfundsoutDec As Double
        Get
            LastTicketedfundsoutDec = LastTicketedFundsOut / 100
        End Get
        Set(value As Double)
            LastTicketedFundsOut = value * 100
        End Set
    End Property
#End Region

#Region "Long properties"
    ''' <summary>
    ''' The Dec properties above read and write these values in hundredths. TotalGamesPlayed is
    ''' instead a count, which AverageBet scales by 100.
    ''' </summary>
    Public Property TotalGamesPlayed As Long Implements IAMLSessionTotals.TotalGamesPlayed
    Public Property ElectronicFundsIn As Long Implements IAMLSessionTotals.ElectronicFundsIn
    Public Property Debit_Non_Electronic As Long Implements IAMLSessionTotals.Debit_Non_Electronic
    Public Property HandpayAndVoucher As Long Implements IAMLSessionTotals.HandpayAndVoucher
    Public Property Credit_Cash As Long Implements IAMLSessionTotals.Credit_Cash
    Public Property Credit_Electronic As Long Implements IAMLSessionTotals.Credit_Electronic
    Public Property TotalTurnover As Long Implements IAMLSessionTotals.TotalTurnover
    Public Property TotalGamesandSAPWon As Long Implements IAMLSessionTotals.TotalGamesandSAPWon
    Public Property TicketedFundsOut As Long Implements IAMLSessionTotals.TicketedFundsOut
    Public Property CashTransferedBeteweenSessions As Long Implements IAMLSessionTotals.CashTransferedBeteweenSessions
    Public Property LastTicketedFundsOut As Long Implements IAMLSessionTotals.LastTicketedFundsOut
    Public Property TotalTicketsIn As Long Implements IAMLSessionTotals.TotalTicketsIn
#End Region

#Region "Other properties"
    ''' <summary>
    ''' An independent stored value that no other property here reads or writes.
    ''' </summary>
    Public Property FundsOutNotToEGMDec As Double

    ''' <summary>
    ''' Separate from CashInDec: no conversion links this Long to it, so each must be set on its
    ''' own.
    ''' </summary>
    Public Property Cash_In As Long
#End Region

#End Region


End Class
End Namespace
