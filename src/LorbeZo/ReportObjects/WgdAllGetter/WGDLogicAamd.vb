' Recomputes a WGD row's money and game figures from named meter values read through GetValue,
' instead of the stored values WGDDirect uses. Derived figures such as AllFundsIn, Cash_InDec and
' Funds_OutDec pick up these overrides, while the setters write under their own names through
' SetValue.
Imports NMPApp.METER
Imports CR
Imports DAL
Imports DAL.OBJ
Imports NMPApp
Imports NMPApp.ByteArray
Imports NMPApp.MultiSESSIONS
Imports NMPApp.PlaySafe
Imports NMPApp.PLAYSAFE.WGD
Imports LorbeZo.ReportObjects.MemberSessions
Imports LorbeZo.Sessions


Namespace ReportObjects.WgdAllGetter
Public Class WGDLogicAamd
    Inherits WGDDirect
    Private aprop As AACurrentMeterData.lProp = AACurrentMeterData.Prop
    Overrides Function ToString() As String
        ' Shows the member session id and the update time, separated by a space.
        Return CStr(MemberSession_ID) & " " & CStr(UpdateTime)
    End Function
    Overrides Property Cash_In As Long
        Get
            ' Cash excludes tickets: non-electronic debit 5000 with tickets in 2000 gives 3000.
            Return GetValue(0, "Debit_Non_Electronic") - GetValue(0, "TicketedFundsIn")
        End Get

        Set(value As Long)
            SetValue(value, "Cash_In")
        End Set
    End Property

    Public Overrides ReadOnly Property ElectronicFundsInDec As Double
        Get
            Return GetValue(0, "Debit_Electronic") / 100
        End Get

    End Property

    Public Overrides ReadOnly Property TicketedFundsInDec As Double
        Get
            Return GetValue(0, "TicketedFundsIn") / 100
        End Get
    End Property


    Overrides ReadOnly Property FundWithdrawnDec As Double
        Get
            ' Withdrawals without tickets: Funds_Out 4000 with tickets out 1000 gives 30.
            Dim ticklesswithDrawn = Funds_Out - TicketsOut
            Return ticklesswithDrawn / 100
        End Get
    End Property

    Public Overrides Property Games_Played As Long
        Get
            Return GetValue(0, "GamesPlayed")
        End Get

        Set(value As Long)
            SetValue(value, "Games_Played")
        End Set
    End Property

    Public Overrides ReadOnly Property Cash_InDec As Double
        Get
            Return Cash_In / 100
        End Get
    End Property

    Public Overrides Property Funds_Out As Long
        Get
            ' Funds out is the sum of electronic credit, cash credit and handpay-and-voucher, each
            ' read under the name of the matching AACurrentMeterData.Prop member.
            Return GetValue(0, aprop.Credit_Electronic.ToString) + GetValue(0, aprop.Credit_Cash.ToString) + GetValue(0, aprop.HandpayAndVoucher.ToString)
        End Get
        Set(value As Long)
            SetValue(value, "Funds_Out")
        End Set
    End Property

    Public Overrides ReadOnly Property Funds_OutDec As Double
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
