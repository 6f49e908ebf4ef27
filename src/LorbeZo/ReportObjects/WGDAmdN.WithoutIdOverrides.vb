' Watch-group row that recomputes cash, ticket, funds-out and games figures from named meter
' values through `GetValue` instead of using base fields. It exposes them through
' `IOverridesCashAndFundsOut`. Each Dec property divides the whole-number figure by 100. Setters
' store the value under the property's own key, while getters read other keys, so a value that is
' set is not what the getter returns.
Imports CR
Imports DAL.OBJ
Namespace ReportObjects

Public Class WGDAmdN
    Inherits WGD
    Implements WgdAllGetter.IOverridesCashAndFundsOut

    ''' <summary>
    ''' This holds the property names whose `ToString` results are the meter keys that `Funds_Out`
    ''' reads.
    ''' </summary>
    Dim aprop As AACurrentMeterData.lProp = AACurrentMeterData.Prop
    Public Overrides ReadOnly Property GetTypeLookup As System.Type
        Get
            Return GetType(DAL.OBJ.WatchGroupDataDirect)
        End Get
    End Property

#Region "totalisers"

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property GroupHeaderString As String
        Get
            Dim s = MyBase.GroupHeaderString
            Return "MachineId " & MachineID & " MachineType " & MachineType & " Session Time: " & SessionTimeString & " GMID: " & GMID
        End Get
    End Property


    Public Overrides Property Cash_In As Long Implements WgdAllGetter.IOverridesCashAndFundsOut.Cash_In
        Get
            ' Non-electronic debit minus tickets in, where tickets fall back to `Tickets_In` when
            ' `TicketedFundsIn` is 0. For example, debit 5000 with `TicketedFundsIn` 0 and
            ' `Tickets_In` 1200 gives 3800.
            Dim CredIn = GetValue(0, "Debit_Non_Electronic")
            Dim Tickets = GetValue(0, "TicketedFundsIn")
            If Tickets = 0 Then
                Tickets = GetValue(0, "Tickets_In")
            End If
            Return CredIn - Tickets
        End Get
        Set(ByVal Value As Long)
            MyBase.SetValue(Value, "Cash_In")
        End Set
    End Property

    Public Overrides ReadOnly Property ElectronicFundsInDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.ElectronicFundsInDec
        Get
            ' This is floating-point division, so 2550 gives 25.5.
            Return GetValue(0, "Debit_Electronic") / 100
        End Get
    End Property

    Public Overrides ReadOnly Property TicketedFundsInDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.TicketedFundsInDec
        Get
            ' This uses the same ticket fallback as `Cash_In`.
            Dim Tickets = GetValue(0, "TicketedFundsIn")
            If Tickets = 0 Then
                Tickets = GetValue(0, "Tickets_In")
            End If
            Return Tickets / 100
        End Get
    End Property

    Public Overrides ReadOnly Property FundWithdrawnDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.FundWithdrawnDec
        Get
            ' The three funds-out meters minus the base `TicketsOut`. For example, 3000 + 500 +
            ' 1500 = 5000, less 1000 tickets out, gives 40.
            Return (Funds_Out - MyBase.TicketsOut) / 100

        End Get


    End Property


    Public Overrides Property Games_Played As Long Implements WgdAllGetter.IOverridesCashAndFundsOut.Games_Played
        Get
            ' This is read from the "GamesPlayed" key, while the setter writes "Games_Played".
            Return GetValue(0, "GamesPlayed")
        End Get
        Set(ByVal Value As Long)
            MyBase.SetValue(Value, "Games_Played")
        End Set
    End Property

    Public Overrides ReadOnly Property Cash_InDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.Cash_InDec
        Get
            Return Cash_In / 100
        End Get
    End Property

    Public Overrides Property Funds_Out As Long Implements WgdAllGetter.IOverridesCashAndFundsOut.Funds_Out

        Get
            ' Funds out is the sum of electronic credit, cash credit and handpay/voucher meters.
            Dim digi = GetValue(0, aprop.Credit_Electronic.ToString)
            Dim athntct = GetValue(0, aprop.Credit_Cash.ToString)
            Dim hndpay = GetValue(0, aprop.HandpayAndVoucher.ToString)
            Return digi + athntct + hndpay
        End Get
        Set(ByVal Value As Long)
            MyBase.SetValue(Value, "Funds_Out")
        End Set

    End Property
    Public Overrides ReadOnly Property Funds_OutDec As Double Implements WgdAllGetter.IOverridesCashAndFundsOut.Funds_OutDec
        Get
            Return Funds_Out / 100
        End Get

    End Property

#End Region


End Class
End Namespace
