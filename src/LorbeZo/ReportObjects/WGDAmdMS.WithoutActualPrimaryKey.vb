' Overrides the cash-in, funds-out and games-played figures of a session row so they are computed
' from individual meter values read with GetValue. The Dec variants divide those results by 100.
' Meter values are held as Object, so their sums and differences are late-bound. Setters store the
' value under the property's own name, while getters compute from meter keys instead.
Imports DAL.OBJ

Namespace ReportObjects
Public Class WGDAmdMS
    Inherits MemberSessions.WGDMS
    Implements WgdAllGetter.IOverridesCashAndFundsOut
    ''' <summary>
    ''' Supplies, through ToString, the meter names used as GetValue keys in Funds_Out.
    ''' </summary>
    Private aprop As AACurrentMeterData.lProp = AACurrentMeterData.Prop

    Public Overrides Function ToString() As String
        Return MyBase.ToString
    End Function
    Public Overrides Property Cash_In As Long Implements WgdAllGetter.IOverridesCashAndFundsOut.Cash_In
        Set(Value As Long)
            MyBase.SetValue(Value, NameOf(Cash_In))
        End Set
        Get
            Dim dvb = CType(GetValue(0, "Debit_Non_Electronic"), Object)
            Dim ticketedIn As Object = CType(GetValue(0, "TicketedFundsIn"), Object)
            ' A zero TicketedFundsIn falls back to Tickets_In. For example, Debit_Non_Electronic
            ' 5000 with Tickets_In 2000 gives 3000, and Cash_InDec gives 30.
            If ticketedIn = 0 Then
                ticketedIn = CType(GetValue(0, "Tickets_In"), Object)
            End If
            Return dvb - ticketedIn
        End Get

    End Property

    Public Overrides ReadOnly Property ElectronicFundsInDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.ElectronicFundsInDec
        Get
            Dim val = CType(GetValue(0, "Debit_Electronic"), Object)
            Return val / 100
        End Get
    End Property
    Public Overrides ReadOnly Property TicketedFundsInDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.TicketedFundsInDec
        Get
            Dim ticketed = CType(GetValue(0, "TicketedFundsIn"), Object)
            If ticketed = 0 Then
                ticketed = CType(GetValue(0, "Tickets_In"), Object)
            End If
            Return ticketed / 100
        End Get
    End Property
    Public Overrides ReadOnly Property FundWithdrawnDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.FundWithdrawnDec
        Get
            ' Removes ticket payouts from the funds-out total before scaling.
            Return (Funds_Out - MyBase.TicketsOut) / 100
        End Get
    End Property
    Public Overrides Property Games_Played As Long Implements WgdAllGetter.IOverridesCashAndFundsOut.Games_Played
        Set(Value As Long)
            MyBase.SetValue(Value, NameOf(Games_Played))
        End Set
        Get
            ' Reads the key "GamesPlayed", not "Games_Played", which is the name the setter stores
            ' under.
            Return CType(GetValue(0, NameOf(GamesPlayed)), Object)
        End Get
    End Property
    Public Overrides ReadOnly Property Cash_InDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.Cash_InDec
        Get
            Return Cash_In / 100
        End Get
    End Property


    Public Overrides Property Funds_Out As Long Implements WgdAllGetter.IOverridesCashAndFundsOut.Funds_Out
        Set(Value As Long)
            MyBase.SetValue(Value, NameOf(Funds_Out))
        End Set
        Get
            Dim tickets As Object = CType(GetValue(0, aprop.Credit_Electronic.ToString), Object)
            Dim cshred As Object = CType(GetValue(0, aprop.Credit_Cash.ToString), Object)
            Dim handp As Object = CType(GetValue(0, aprop.HandpayAndVoucher.ToString), Object)
            ' Funds out is the sum of the electronic credit, cash credit and handpay-and-voucher
            ' meters.
            Return tickets + cshred + handp
        End Get
    End Property
    Public Overrides ReadOnly Property Funds_OutDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.Funds_OutDec
        Get
            Return Funds_Out / 100
        End Get
    End Property
    Public Overrides ReadOnly Property MachineID As String
        Get
            Return MyBase.MachineID
        End Get
    End Property
End Class

End Namespace
