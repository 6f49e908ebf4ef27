' A watch-group report row built from raw meter columns. Through IOverridesCashAndFundsOut it
' supplies cash in, electronic and ticketed funds in, funds out, funds withdrawn and games played.
' Amounts are read in cents, and each Dec property divides by 100 to give units. The link
' properties and the primary key are mapped onto meter-data column names, with setters storing
' under the base names.
Namespace ReportObjects
Public Class WGDAmdN
    Inherits WGD
    Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut
    ''' <summary>
    ''' Property-name set of the current meter data type; its members' ToString gives the column
    ''' names that Funds_Out reads.
    ''' </summary>
    Dim aprop As DAL.OBJ.AACurrentMeterData.lProp = DAL.OBJ.AACurrentMeterData.Prop
    Public Overrides ReadOnly Property GetTypeLookup() As Type
        Get
            Return GetType(DAL.OBJ.WatchGroupDataDirect)
        End Get
    End Property
    Public Overrides ReadOnly Property GroupHeaderString As String
        Get
            Dim baseHeader = MyBase.GroupHeaderString
            Return "MachineId " & MachineID & " MachineType " & MachineType & " Session Time: " & SessionTimeString & " GMID: " & GMID
        End Get
    End Property


    Public Overrides Property Cash_In As Long Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Cash_In
        Set(value As Long)
            MyBase.SetValue(value, "Cash_In")
        End Set
        Get
            ' Cash in is non-electronic debit minus tickets in, using TicketedFundsIn and falling
            ' back to Tickets_In when that is zero; e.g. 1000 debit, 0 ticketed and 300 Tickets_In
            ' give 700 cents.
            Dim dne = GetValue(0, "Debit_Non_Electronic")
            Dim tic As Object = GetValue(0, "TicketedFundsIn")
            If tic = 0 Then
                tic = GetValue(0, "Tickets_In")
            End If
            Return CType(dne - tic, Long)
        End Get
    End Property

    Public Overrides ReadOnly Property ElectronicFundsInDec As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.ElectronicFundsInDec
        Get
            ' Electronic debit in cents, shown in units.
            Return GetValue(0, "Debit_Electronic") / 100
        End Get

    End Property
    Public Overrides ReadOnly Property TicketedFundsInDec As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.TicketedFundsInDec
        Get
            Dim tic As Object = GetValue(0, "TicketedFundsIn")
            ' Same zero fallback as Cash_In, so the two stay consistent.
            If tic = 0 Then
                tic = GetValue(0, "Tickets_In")
            End If
            Return tic / 100
        End Get
    End Property

    Public Overrides ReadOnly Property FundWithdrawnDec As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.FundWithdrawnDec
        Get
            ' Withdrawn funds are the funds out not paid as tickets; e.g. 900 out and 400 tickets
            ' out give 5.0.
            Return (Funds_Out - TicketsOut) / 100
        End Get
    End Property

    Public Overrides Property Games_Played As Long Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Games_Played
        Set(value As Long)
            MyBase.SetValue(value, "Games_Played")
        End Set
        Get
            ' Reads the GamesPlayed column, while the setter writes Games_Played.
            Return GetValue(0, "GamesPlayed")
        End Get
    End Property
    Public Overrides ReadOnly Property Cash_InDec As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Cash_InDec
        Get
            Return Cash_In / 100
        End Get
    End Property
    Public Overrides Property Funds_Out As Long Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Funds_Out
        Set(value As Long)
            MyBase.SetValue(value, "Funds_Out")
        End Set
        Get
            ' Funds out is the sum of electronic credit, cash credit and handpay-and-voucher
            ' columns, in cents.
            Dim ce = GetValue(0, aprop.Credit_Electronic.ToString)
            Dim cc = GetValue(0, aprop.Credit_Cash.ToString)
            Dim cx = GetValue(0, aprop.HandpayAndVoucher.ToString)
            Return ce + cc + cx
        End Get
    End Property
    Public Overrides ReadOnly Property Funds_OutDec As Double Implements LorbeZo.WgdAllGetter.IOverridesCashAndFundsOut.Funds_OutDec
        Get
            Return Funds_Out / 100
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Debug text of the real key and both link ids.
        Return ActualPrimaryKey & "  prev " & Me.PreviousWGD_ID & "  matched " & MatchedFundInWGD_ID
    End Function
    Public Overrides Property PreviousWGD_ID As Long
        Get
            ' Same mapping as the other meter-data row: read from MatchedFundsOut_ID and written
            ' as PreviousWGD_ID.
            Dim v = GetValue(0, "MatchedFundsOut_ID")
            If v > 0 Then
            End If
            Return v
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "PreviousWGD_ID")
        End Set
    End Property

    Public Overrides Property MatchedFundInWGD_ID As Long
        Get
            Return GetValue(0, "MatchedMeterData_ID")
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "MatchedFundInWGD_ID")
        End Set
    End Property
    Public Overrides ReadOnly Property ActualPrimaryKey As Long
        Get
            Return MyBase.GetValue(0, "MeterData_ID")
        End Get
    End Property

End Class


End Namespace
