' Exposes two meter-data records for display by adding Decimal views of their raw meter counters,
' each divided by 100, together with machine, site and venue values read through EGM_Parent.
' PresAMC builds on AACurrentMeterData, and PresWGD builds on WGD. Both publish the same set of
' funds-in and funds-out property names, so either record can feed the same fields. Where the base
' record lacks a counter, the value is made from other counters or fixed at zero. No property
' changes state, so they can be read in any order.
Imports DAL.OBJ
Imports LorbeZo

Namespace DebugViews

Public Class PresAMC
    Inherits AACurrentMeterData

    Public PMS As LorbeZo.DebugViews.PresMemberSession

    Public ReadOnly Property MachineId As String
        Get
            ' The null-conditional gives Nothing when EGM_Parent is absent, while SiteName and
            ' Venueid below give an empty string instead.
            Return EGM_Parent?.MachineID
        End Get
    End Property
#Region "Meter m essages"

    Public ReadOnly Property CashInDec As Decimal
        Get
            ' Every Dec property scales by dividing by 100, so a raw value of 12345 reads as
            ' 123.45.
            Return Cash_In / 100
        End Get
    End Property

    Public ReadOnly Property DebitElectronicDec As Decimal
        Get
            Return ElectronicFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property DebitNonElectronicDec As Decimal
        Get
            Return Debit_Non_Electronic / 100
        End Get
    End Property

    Public ReadOnly Property TotalFundsInDec As Decimal
        Get
            Return TotalFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property TotalFundsOutDec As Decimal
        Get

            ' The three counters are added before scaling: 500 + 250 + 1000 gives 1750, which
            ' reads as 17.50.
            Return (Credit_Cash + Credit_Electronic + HandpayAndVoucher) / 100

        End Get
    End Property

    Public ReadOnly Property TicketFundsOutDec As Decimal
        Get
            Return TicketsOut / 100
        End Get
    End Property

    Public ReadOnly Property TicketFundsinDec As Decimal
        Get
            Return TicketedFundsIn / 100
        End Get
    End Property

    Public ReadOnly Property TurnoverDec As Decimal
        Get
            Return Turnover / 100
        End Get
    End Property

    Public ReadOnly Property GameAndSAPWonDec As Decimal
        Get
            Return GameAndSAPWon / 100
        End Get
    End Property

    Public ReadOnly Property CashableDec As Decimal
        Get
            Return Cashable / 100
        End Get
    End Property

    Public ReadOnly Property Credit_CashDec As Decimal
        Get
            Return Credit_Cash / 100
        End Get
    End Property

    Public ReadOnly Property Credit_ElectronicDec As Decimal
        Get
            Return Credit_Electronic / 100
        End Get
    End Property

    Public ReadOnly Property HandpayAndVoucherDec As Decimal
        Get
            Return HandpayAndVoucher / 100
        End Get
    End Property
#End Region

    Public ReadOnly Property SiteName As String
        Get
            Return If(EGM_Parent IsNot Nothing, EGM_Parent.SiteName, "")
        End Get
    End Property

    Public ReadOnly Property Venueid As String
        Get
            Return If(EGM_Parent IsNot Nothing, EGM_Parent.VenueId, "")
        End Get
    End Property
End Class


Public Class PresWGD
    Inherits ReportObjects.WGD

    Public ReadOnly Property MachineId As String
        Get
            Return EGM_Parent?.MachineID
        End Get
    End Property


#Region "Meter messages"

    Public ReadOnly Property CashInDec As Decimal
        Get
            Return Cash_In / 100
        End Get
    End Property

    Public ReadOnly Property DebitElectronicDec As Decimal
        Get
            ' Fixed at zero so PresWGD offers the same property names as PresAMC, whose value
            ' comes from ElectronicFundsIn.
            Return 0
        End Get
    End Property

    Public ReadOnly Property DebitNonElectronicDec As Decimal
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property TotalFundsInDec As Decimal
        Get
            ' Here total funds in is the sum of cash in and ticketed funds in, for example (2000 +
            ' 500) / 100 = 25.
            Return (Cash_In + TicketedFundsIn) / 100
        End Get
    End Property

    Public ReadOnly Property TotalFundsOutDec As Decimal
        Get
            ' Unlike PresAMC, which adds three credit counters, this reads one Funds_Out counter.
            Return Funds_Out / 100
        End Get
    End Property

    Public ReadOnly Property TicketFundsOutDec As Decimal
        Get
            Return TicketsOut / 100
        End Get
    End Property

    Public ReadOnly Property TicketFundsinDec As Decimal
        Get
            Return TicketedFundsIn / 100
        End Get
    End Property
#End Region

    Public ReadOnly Property SiteName As String
        Get
            Return If(EGM_Parent IsNot Nothing, EGM_Parent.SiteName, "")
        End Get
    End Property

    Public ReadOnly Property Venueid As String
        Get
            Return If(EGM_Parent IsNot Nothing, EGM_Parent.VenueId, "")
        End Get
    End Property

    Public Overrides ReadOnly Property GetTypeLookup() As Type
        Get
            ' Overrides the lookup type reported by the WGD base class to WatchGroupDataDirect.
            Return GetType(WatchGroupDataDirect)
        End Get
    End Property
End Class
End Namespace
