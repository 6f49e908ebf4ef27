Imports DAL.OBJ

Namespace ReportObjects
''' <summary>
''' Meter-based variant of WGDMS: it reads cash in, funds in and funds out straight from named meter
''' columns, with values held in cents, and the Dec properties divide by 100 for display.
''' </summary>
Public Class WGDAmdMS
    Inherits LorbeZo.ReportObjects.MemberSessions.WGDMS
    Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut
    Dim aprop As AACurrentMeterData.lProp = AACurrentMeterData.Prop
    Public Overrides Function ToString() As String
        Return MyBase.ToString()
    End Function

    Public Overrides Property Cash_In() As Long Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Cash_In
        Get
            ' Cash in is non-electronic debit less ticketed funds in, which falls back to
            ' Tickets_In when TicketedFundsIn reads zero. For example, 5000 debit, 0 ticketed and
            ' 1500 tickets in gives 3500, which is 35.00 in Cash_InDec.
            Dim c = GetValue(0, "Debit_Non_Electronic")
            Dim ei As Object = GetValue(0, "TicketedFundsIn")
            If ei = 0 Then ei = GetValue(0, "Tickets_In")
            Return c - ei
        End Get
        Set(ByVal Value As Long)
            SetValue(Value, "Cash_In")
        End Set
    End Property

    Public Overrides ReadOnly Property ElectronicFundsInDec() As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.ElectronicFundsInDec
        Get
            Return GetValue(0, "Debit_Electronic") / 100
        End Get
    End Property

    Public Overrides ReadOnly Property TicketedFundsInDec() As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.TicketedFundsInDec
        Get
            ' Same fallback as Cash_In, so both properties always subtract or report the same
            ' ticket figure.
            Dim ei As Object = GetValue(0, "TicketedFundsIn")
            If ei = 0 Then ei = GetValue(0, "Tickets_In")
            Return ei / 100
        End Get
    End Property


    Public Overrides ReadOnly Property FundWithdrawnDec() As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.FundWithdrawnDec
        Get
            ' Withdrawn funds exclude tickets out from the summed Funds_Out before scaling cents
            ' to units.
            Return (Funds_Out - TicketsOut) / 100
        End Get
    End Property

    Public Overrides Property Games_Played() As Long Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Games_Played
        Get
            Dim ei As Object = GetValue(0, "GamesPlayed")
            'The labeling for this has changed.
            Return ei
        End Get
        Set(ByVal Value As Long)
            SetValue(Value, "Games_Played")
        End Set
    End Property

    Public Overrides ReadOnly Property Cash_InDec() As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Cash_InDec
        Get
            Return Cash_In / 100
        End Get
    End Property

    Public Overrides Property Funds_Out() As Long Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Funds_Out
        Get
            ' Column names come from the property names of the shared AACurrentMeterData property
            ' set. Electronic credit, cash credit and handpay-plus-voucher are added, so 200 + 300
            ' + 500 gives 1000.
            Dim w As Object = GetValue(0, aprop.Credit_Electronic.ToString)
            Dim c As Object = GetValue(0, aprop.Credit_Cash.ToString)

            Dim t As Object = GetValue(0, aprop.HandpayAndVoucher.ToString)
            Return w + c + t
        End Get
        Set(ByVal Value As Long)
            SetValue(Value, "Funds_Out")
        End Set
    End Property

    Public Overrides ReadOnly Property Funds_OutDec() As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Funds_OutDec
        Get
            Return Funds_Out / 100
        End Get
    End Property
    Public Overrides ReadOnly Property MachineID() As String
        Get
            Return MyBase.MachineID
        End Get
    End Property

    Public Overrides ReadOnly Property ActualPrimaryKey() As Long
        Get
            ' Key of the underlying meter row, not the session.
            Return GetValue(0, "MeterData_ID")
        End Get
    End Property
End Class
End Namespace
