' Represents one alert record for a machine session, stored in the "AlertDatas" table, with money
' totals kept as Long counts of hundredths and shown again as Double amounts divided by 100 for
' the session-totals and fund-holder interfaces. Many interface members are only aliases over a
' few stored totals (TotalFundsIn, TotalFundsOut, TicketedFundsIn, TicketedFundsOut,
' TotalGamesPlayed), so writing one alias changes several others. Description, name, notification
' and threshold members choose their result from Severity and AlertType, and draw on the optional
' AMLMiscAlert_Parent, AMLSetting_Parent or EGM_Parent when they are set. The nested lProp and
' ExtraProp classes, reached through shared Prop and EProp instances, hold member names as strings
' that the report column list uses. The Reports region builds CSV header and row strings whose
' column order has to match.
Imports NMPApp
Imports CR = CodeRepository
Imports NMPApp.NotifyMe
Namespace OBJ
Public Class AlertData
    Inherits SQLLib.SqlObject
    Implements IAMLSessionTotals
    Implements IFundHolder, IAlertWithDescription
    Implements IAlertSourceType
    ''' <summary>
    ''' Raw totals here are Long counts of hundredths. Each matching *Dec property divides by 100
    ''' when read and multiplies by 100 when written, so an amount of 12.34 is stored as 1234.
    ''' </summary>
    Public Property LastTicketedFundsOut As Long Implements IAMLSessionTotals.LastTicketedFundsOut
    ''' <summary>
    ''' Not part of either interface directly. It is reached through
    ''' TotalCashTransferedBeteweenSessionsDec, which does the hundredths conversion.
    ''' </summary>
    Public Property CashTransferedBeteweenSessions As Long
    Public Property TicketedFundsOut As Long Implements IAMLSessionTotals.TicketedFundsOut
    Public Property TicketedFundsIn As Long
    Public Property ElectronicFundsIn As Long
    Public Property TotalGamesandSAPWon As Long Implements IAMLSessionTotals.TotalGamesandSAPWon
    Public Property TotalGamesPlayed As Long Implements IAMLSessionTotals.TotalGamesPlayed
    Public Property TotalTurnover As Long Implements IAMLSessionTotals.TotalTurnover

    ''' <summary>
    ''' Derived rather than stored: the getter returns TotalFundsIn plus TicketedFundsIn minus
    ''' ElectronicFundsIn, and the setter solves that equation for TotalFundsIn. Example:
    ''' TotalFundsIn 5000, TicketedFundsIn 2000 and ElectronicFundsIn 1000 read as 6000, and setting
    ''' 6000 with those same two values writes back 5000. The setter uses the current ticketed and
    ''' electronic values, so set those first or the stored TotalFundsIn will be off by the change.
    ''' </summary>
    Public Property Debit_Non_Electronic As Long Implements IAMLSessionTotals.Debit_Non_Electronic
        Get
            Return TotalFundsIn + TicketedFundsIn - ElectronicFundsIn
        End Get
        Set(ByVal value As Long)
            TotalFundsIn = value - TicketedFundsIn + ElectronicFundsIn
        End Set
    End Property
    ''' <summary>
    ''' Alias for TotalFundsOut. Writing it also changes FundOutDec, FundsOutNotToEGMDec and
    ''' FundsWithDrawnDec.
    ''' </summary>
    Public Property HandpayAndVoucher As Long Implements IAMLSessionTotals.HandpayAndVoucher
        Get
            Return TotalFundsOut
        End Get
        Set(ByVal value As Long)
            TotalFundsOut = value
        End Set
    End Property
    ''' <summary>
    ''' Always reads 0 and the setter discards the value. Credit_CashDec therefore also always reads
    ''' 0, whatever was assigned.
    ''' </summary>
    Public Property Credit_Cash As Long Implements IAMLSessionTotals.Credit_Cash
        Get
            Return 0
        End Get
        Set(ByVal value As Long)

        End Set
    End Property
    ''' <summary>
    ''' Same behaviour as Credit_Cash: always 0, and assignments are ignored.
    ''' </summary>
    Public Property Credit_Electronic As Long Implements IAMLSessionTotals.Credit_Electronic
        Get
            Return 0
        End Get
        Set(ByVal value As Long)

        End Set
    End Property

    ''' <summary>
    ''' Alias for TicketedFundsIn. Setting it also shifts Debit_Non_Electronic, which adds
    ''' TicketedFundsIn.
    ''' </summary>
    Public Property TotalTicketsIn As Long Implements IAMLSessionTotals.TotalTicketsIn
        Get
            Return TicketedFundsIn
        End Get
        Set(ByVal value As Long)
            TicketedFundsIn = value
        End Set
    End Property

    ''' <summary>
    ''' The Double-to-Long assignment in the setter rounds to the nearest whole hundredth, with
    ''' exact halves going to the even neighbour. For example, 0.125 becomes 12.5 and is stored as
    ''' 12.
    ''' </summary>
    Public Property TotalCashTransferedBeteweenSessionsDec As Double Implements IAMLSessionTotals.TotalCashTransferedBeteweenSessionsDec
        Set(ByVal value As Double)
            CashTransferedBeteweenSessions = value * 100
        End Set
        Get
            Return CashTransferedBeteweenSessions / 100
        End Get
    End Property

    ''' <summary>
    ''' Turnover is in hundredths, so multiplying games by 100 gives an average bet in whole units.
    ''' For example, turnover 15000 over 30 games gives 15000 / 3000 = 5.0. With zero games it
    ''' returns 0 instead of dividing by zero.
    ''' </summary>
    Public ReadOnly Property AverageBet As Double Implements IAMLSessionTotals.AverageBet
        Get
            Dim gp = TotalGamesPlayed * 100

            If gp <> 0 Then
                Return TotalTurnover / (gp)
            Else
                Return 0
            End If

        End Get
    End Property

    ''' <summary>
    ''' Writes TicketedFundsIn, so it also moves TotalTicketsIn and Debit_Non_Electronic.
    ''' </summary>
    Public Property TicketedfundsInDec As Double Implements IAMLSessionTotals.TicketedfundsInDec
        Set(ByVal value As Double)
            TicketedFundsIn = value * 100
        End Set
        Get
            Return TicketedFundsIn / 100
        End Get
    End Property

    ''' <summary>
    ''' TicketedFundsOut is subtracted in FundsOutNotToEGMDec and FundsWithDrawnDec, so changing it
    ''' here changes those reads.
    ''' </summary>
    Public Property TicketedfundsOutDec As Double Implements IAMLSessionTotals.TicketedfundsOutDec
        Set(ByVal value As Double)
            TicketedFundsOut = value * 100
        End Set
        Get
            Return TicketedFundsOut / 100
        End Get
    End Property

    Public Property TurnoverDec As Double Implements IAMLSessionTotals.TurnoverDec
        Set(ByVal value As Double)
            TotalTurnover = value * 100
        End Set
        Get
            Return TotalTurnover / 100
        End Get
    End Property

    Public Property GameAndSAPWonDec As Double Implements IAMLSessionTotals.GameAndSAPWonDec
        Set(ByVal value As Double)
            TotalGamesandSAPWon = value * 100
        End Set
        Get
            Return TotalGamesandSAPWon / 100
        End Get
    End Property

    ''' <summary>
    ''' Goes through TotalLongCashIn, which is TotalFundsIn. A write here therefore also changes
    ''' Cash_In, FundsInAtAlert and Debit_Non_Electronic.
    ''' </summary>
    Public Property CashInDec As Double Implements IAMLSessionTotals.CashInDec
        Get
            Return TotalLongCashIn / 100
        End Get
        Set(ByVal value As Double)
            TotalLongCashIn = value * 100
        End Set
    End Property

    ''' <summary>
    ''' Reads total funds out minus ticketed funds out. The setter adds TicketedFundsOut back before
    ''' storing into TotalFundsOut. Example: with TicketedFundsOut 1000, setting 25.50 stores 3550,
    ''' and the getter then returns (3550 - 1000) / 100 = 25.5. TicketedFundsOut must already hold
    ''' its final value for the round trip to hold.
    ''' </summary>
    Public Property FundsOutNotToEGMDec As Double Implements IAMLSessionTotals.FundsOutNotToEGMDec
        Get
            Return (TotalFundsOut - TicketedFundsOut) / 100
        End Get
        Set(ByVal value As Double)
            HandpayAndVoucher = CLng(value * 100) + TicketedFundsOut
        End Set
    End Property


    ''' <summary>
    ''' Alias for TotalLongCashIn and so for TotalFundsIn.
    ''' </summary>
    Public Property Cash_In As Long Implements IAMLSessionTotals.Cash_In
        Get
            Return TotalLongCashIn
        End Get
        Set(ByVal value As Long)
            TotalLongCashIn = value
        End Set
    End Property
    ''' <summary>
    ''' Alias for TotalGamesPlayed, so it feeds AverageBet and AveragBetAtAlert.
    ''' </summary>
    Public Property GamesPlayed As Long Implements IAMLSessionTotals.GamesPlayed
        Get
            Return TotalGamesPlayed
        End Get
        Set(ByVal value As Long)
            TotalGamesPlayed = value
        End Set
    End Property
    Public Property Debit_ElectronicDec As Double Implements IAMLSessionTotals.Debit_ElectronicDec
        Set(ByVal value As Double)
            ElectronicFundsIn = value * 100
        End Set
        Get
            Return ElectronicFundsIn / 100
        End Get
    End Property

    ''' <summary>
    ''' The setter goes through the Debit_Non_Electronic setter, so what it actually stores is a
    ''' recomputed TotalFundsIn. The same ordering rule for ticketed and electronic funds applies.
    ''' </summary>
    Public Property Debit_Non_ElectronicDec As Double Implements IAMLSessionTotals.Debit_Non_ElectronicDec
        Set(ByVal value As Double)
            Debit_Non_Electronic = value * 100
        End Set
        Get
            Return Debit_Non_Electronic / 100
        End Get
    End Property

    Public Property HandpayAndVoucherDec As Double Implements IAMLSessionTotals.HandpayAndVoucherDec
        Set(ByVal value As Double)
            HandpayAndVoucher = value * 100
        End Set
        Get
            Return HandpayAndVoucher / 100
        End Get
    End Property

    ''' <summary>
    ''' Because Credit_Cash discards writes, this setter has no stored effect and the getter returns
    ''' 0.
    ''' </summary>
    Public Property Credit_CashDec As Double Implements IAMLSessionTotals.Credit_CashDec
        Set(ByVal value As Double)
            Credit_Cash = value * 100
        End Set
        Get
            Return Credit_Cash / 100
        End Get
    End Property
    Public Property Credit_ElectronicDec As Double Implements IAMLSessionTotals.Credit_ElectronicDec
        Set(ByVal value As Double)
            Credit_Electronic = value * 100
        End Set
        Get
            Return Credit_Electronic / 100
        End Get
    End Property

    Public Property LastTicketedfundsoutDec As Double Implements IAMLSessionTotals.LastTicketedfundsoutDec
        Set(ByVal value As Double)
            LastTicketedFundsOut = value * 100
        End Set
        Get
            Return LastTicketedFundsOut / 100
        End Get
    End Property

    ''' <summary>
    ''' Holds one string per member, each equal to the member's own name. Callers can then refer to
    ''' members by name through Prop instead of repeating literal text.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public Severity As String = "Severity"
        Public AlertType As String = "AlertType"
        Public updatedTime As String = "updatedTime"
        Public ReadTime As String = "ReadTime"
        Public TotalFundsIn As String = "TotalFundsIn"
        Public TotalTurnover As String = "TotalTurnover"
        Public TotalRating As String = "TotalRating"
        Public LastMsgID As String = "LastMsgID"
        Public ResetMsgID As String = "ResetMsgID"
        Public FundsInFactor As String = "FundsInFactor"
        Public TurnoverFundsInFactor As String = "TurnoverFundsInFactor"
        Public AverageBetFactor As String = "AverageBetFactor"
        Public CashOutFactor As String = "CashOutFactor"
        Public EGM_Parent As String = "EGM_Parent"
        Public ResetNo As String = "ResetNo"
        Public TotalFundsOut As String = "TotalFundsOut"
        Public TotalWinsMeter As String = "TotalWinsMeter"
        Public TotalGamesPlayed As String = "TotalGamesPlayed"
        Public TotalGamesandSAPWon As String = "TotalGamesandSAPWon"
        Public GamesPlayedFactor As String = "GamesPlayedFactor"
        Public FundsInOutProximityFactor As String = "FundsInOutProximityFactor"
        Public TicketedFundsIn As String = "TicketedFundsIn"
        Public ElectronicFundsIn As String = "ElectronicFundsIn"
        Public MemberData_ID As String = "MemberData_ID"
        Public Session_ID As String = "Session_ID"
        Public IsMultiSession As String = "IsMultiSession"
        Public LongSession_ID As String = "LongSession_ID"
        Public SessionPKS As String = "SessionPKS"
        Public TicketedFundsOut As String = "TicketedFundsOut"
        Public LastWgd_ID As String = "LastWgd_ID"
        Public LastMeterData_ID As String = "LastMeterData_ID"
        Public LastTicketedFundsOut As String = "LastTicketedFundsOut"
        Public CashTransferedBeteweenSessions As String = "CashTransferedBeteweenSessions"
        Public AMLMiscAlert_ID As String = "AMLMiscAlert_ID"
        Public Cashable As String = "Cashable"
    End Class


    Shared _Prop As lProp
    ''' <summary>
    ''' Creates the lProp instance on first access and returns the same shared instance afterwards.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp()
            Return _Prop
        End Get
    End Property
    Public Property Cashable As Long
    Public Property AMLMiscAlert_ID As Integer
    Public Property LastWgd_ID As Long
    Public Property LastMeterData_ID As Long
    ''' <summary>
    ''' A comma-separated list of session keys, parsed by SessionPkList. It starts empty rather than
    ''' Nothing.
    ''' </summary>
    Public Property SessionPKS As String = ""
    Public Overridable Property LongSession_ID As Long
    Public Property IsMultiSession As Boolean
    Public Property Session_ID As Long
    ''' <summary>
    ''' Starts at -1 rather than 0 on a new instance.
    ''' </summary>
    Public Property MemberData_ID As Long = -1
    Public Property Notes As String = ""
    Public Property FundsInOutProximityFactor As Double
    Public Property GamesPlayedFactor As Double
    Public Property TotalFundsOut As Long
    Public Property TotalWinsMeter As Long
    Public Property ResetNo As Long
    Public Property EGM_Parent As EGM
    Public Property FundsInFactor As Double
    Public Property TurnoverFundsInFactor As Double
    Public Property AverageBetFactor As Double
    Public Property CashOutFactor As Double
    Public Property ResetMsgID As Long
    Public Property LastMsgID As Long
    Public Property TotalRating As Double
    Public Property TotalFundsIn As Long
    ''' <summary>
    ''' A new instance starts as a Green severity with an Approaching_Threshold type until these are
    ''' assigned.
    ''' </summary>
    Protected _Severity As AlertdataSeverity = AlertdataSeverity.Green
    Protected _AlertType As AlertdataType = AlertdataType.Approaching_Threshold
    Protected _updatedTime As DateTime
    Protected _ReadTime As DateTime
    ''' <summary>
    ''' Optional. When it is Nothing, AlertDescription, AlertName and Threshold fall back to their
    ''' own text, and Notification_ID stays 0 for the misc-alert severities.
    ''' </summary>
    Public AMLMiscAlert_Parent As AMLMiscAlert

    ''' <summary>
    ''' Overridable, but IsGreen, IsOrange, IsRed, ColourName and AlertName read _Severity directly.
    ''' An override of this property therefore does not reach them, while AlertDescription,
    ''' Threshold, Notification_ID and SeverityString do go through it.
    ''' </summary>
    Public Overridable Property Severity As AlertdataSeverity
        Get
            Return _Severity
        End Get
        Set(ByVal value As AlertdataSeverity)
            _Severity = value
        End Set
    End Property
    Public Overridable Property AlertType As AlertdataType
        Get
            Return _AlertType
        End Get
        Set(ByVal value As AlertdataType)
            _AlertType = value
        End Set
    End Property
    Public Overridable Property updatedTime As DateTime
        Get
            Return _updatedTime
        End Get
        Set(ByVal value As DateTime)
            _updatedTime = value
        End Set
    End Property
    Public Overridable Property ReadTime As DateTime
        Get
            Return _ReadTime
        End Get
        Set(ByVal value As DateTime)
            _ReadTime = value
        End Set
    End Property

    ''' <summary>
    ''' Same calculation as the FundsOutNotToEGMDec getter, with no setter.
    ''' </summary>
    Public ReadOnly Property FundsWithDrawnDec As Double
        Get
            Return (TotalFundsOut - TicketedFundsOut) / 100
        End Get
    End Property
    Public ReadOnly Property TicketFundsOutDec As Double
        Get
            Return TicketedFundsOut / 100
        End Get
    End Property


    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AlertDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AlertData_ID"
        End Get
    End Property
    ''' <summary>
    ''' For the AmlTotalSession severity it uses the misc alert's Name, or the AlertType name with
    ''' underscores turned into spaces. Every other severity gives its own name plus the rating, for
    ''' example "Red Rating 3.5".
    ''' </summary>
    Public ReadOnly Property AlertDescription As String Implements IAlertWithDescription.AlertDescription
        Get
            Dim val As String = ""
            If Severity = AlertdataSeverity.AmlTotalSession Then
                If AMLMiscAlert_Parent IsNot Nothing Then
                    val = AMLMiscAlert_Parent.Name
                Else
                    val = AlertType.ToString.Replace("_", " ")
                End If
            Else
                val = Severity.ToString.Replace("_", " ")
                val &= " Rating " & TotalRating
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' For the two misc-alert severities it takes the parent's NotificationID, or 0 if there is no
    ''' parent. Otherwise an Approaching_Threshold type looks up the number for the current
    ''' Severity, and any other type looks up the number for the Approaching_Threshold severity.
    ''' </summary>
    ReadOnly Property Notification_ID As Integer Implements IAlertWithDescription.Notification_ID, IAlertSourceType.NotificationID
        Get
            Dim val As Integer
            If Severity = AlertdataSeverity.AmlTotalSession Or Severity = AlertdataSeverity.AMLMiscAlert Then
                If AMLMiscAlert_Parent IsNot Nothing Then
                    val = AMLMiscAlert_Parent.NotificationID
                End If
            Else
                If AlertType = AlertdataType.Approaching_Threshold Then
                    val = NotifyMeNotifications.GetNotifyNumber(Severity)
                Else
                    val = NotifyMeNotifications.GetNotifyNumber(AlertdataSeverity.Approaching_Threshold)
                End If
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Passes this alert, its EGM, the member info and the fixed "nsw-" string to
    ''' AlertStringBuilder, which produces the text.
    ''' </summary>
    Function GetNotifymeText(meminfo As NMPApp.IMemberInfo) As String
        Return NMPApp.NotifyMe.AlertStringBuilder.GetAlertstring(EGM_Parent, meminfo, Me, "nsw-")
    End Function

    ''' <summary>
    ''' Reads EGM_Parent.MachineId without a Nothing check, so EGM_Parent must be set before this
    ''' property is read.
    ''' </summary>
    Public ReadOnly Property shortDescription As String
        Get

            Dim str = "Machine :" & EGM_Parent.MachineId & ","
            str &= " Severity :" & Severity.ToString.Replace("_", " ") & ","
            str &= "Read Time: " & CR.DateFMT.GetLongDate(ReadTime)
            str &= "Session Id: " & Session_ID
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Builds a one-line summary of severity, the raw hundredths fund totals and the update time,
    ''' for logging or display.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim str = ""
        str &= " Severity :" & Severity.ToString.Replace("_", " ") & ","
        str &= " TotalFundsIn :" & TotalFundsIn.ToString.Replace("_", " ") & ","
        str &= " ElectronicFundsIn :" & ElectronicFundsIn.ToString.Replace("_", " ") & ","
        str &= " TotalFundsout :" & TotalFundsOut.ToString.Replace("_", " ") & ","
        str &= " TicketedFundsIn :" & TicketedFundsIn.ToString.Replace("_", " ")
        str &= "updatedTime: " & CR.DateFMT.GetLongDate(updatedTime)
        Return str
    End Function
    ''' <summary>
    ''' Returns the users who should be emailed, in input order; a user listed twice in the input is
    ''' returned twice. A user must accept this AlertType and pass the site filter for the EGM's
    ''' Site_ID, which is Nothing when there is no EGM. Approaching_Threshold alerts also need
    ''' Severity at or above the user's MinAlertSeverity, while other types skip the severity check.
    ''' </summary>
    Public Function GetEmailusers(lstAnUser As List(Of AnUser), logger As CR.Logging.LoggingClass) As List(Of AnUser)
        Dim val As New List(Of AnUser)
        For Each user In lstAnUser
            If user.ContainAlertType(Me.AlertType) Then
                ' Called for each user whose alert type matches, so GetSite runs on the EGM before
                ' its Site_ID is read for the filter.
                GetSite()
                If user.PassSiteFilter(EGM_Parent?.Site_ID) Then
                    If Me.AlertType = AlertdataType.Approaching_Threshold Then
                        ' Compares the enum values numerically, so the declared order of
                        ' AlertdataSeverity members decides which severities count as higher.
                        If Me.Severity >= user.MinAlertSeverity Then
                            val.Add(user)
                            logger.LogInDebug("Adding user to email " & user.UserID)
                        End If
                    Else
                        logger.LogInDebug("Adding user to email " & user.UserID)
                        val.Add(user)
                    End If
                End If
            End If

        Next
        Return val
    End Function
    ''' <summary>
    ''' Does nothing when EGM_Parent is Nothing.
    ''' </summary>
    Sub GetSite()
        If EGM_Parent IsNot Nothing Then EGM_Parent.GetSite()
    End Sub

    ''' <summary>
    ''' Parses SessionPKS on every read. An explicitly cleared SessionPKS (Nothing) yields an empty
    ''' list, and changes to the returned list are not written back to SessionPKS.
    ''' </summary>
    Public ReadOnly Property SessionPkList As List(Of Long)
        Get
            Dim val As List(Of Long)
            If SessionPKS IsNot Nothing Then
                val = CR.CSV.Converter.Getlonglist(SessionPKS)
            Else
                val = New List(Of Long)
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Uses the raw enum name, keeping underscores, unlike the display properties that replace
    ''' them.
    ''' </summary>
    ReadOnly Property SourceName As String Implements IAlertSourceType.SourceName
        Get
            Return AlertType.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when there is no EGM, matching the other EGM pass-through properties
    ''' in this class.
    ''' </summary>
    Public ReadOnly Property Tag_Location As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.Tag_Location
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property Tag_Number As Integer
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.Tag_Number
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Approaching_Threshold severity gives just the type name. The misc-alert severities give the
    ''' parent's Name, or the type name when there is no parent. Others give type then severity, for
    ''' example "Approaching Threshold Red" for an Approaching_Threshold type at Red.
    ''' </summary>
    Public ReadOnly Property AlertName As String
        Get
            If _Severity = AlertdataSeverity.Approaching_Threshold Then
                Return AlertType.ToString.Replace("_", " ")
            ElseIf _Severity = AlertdataSeverity.AmlTotalSession Or _Severity = AlertdataSeverity.AMLMiscAlert Then
                If AMLMiscAlert_Parent IsNot Nothing Then
                    Return AMLMiscAlert_Parent.Name
                Else
                    Return AlertType.ToString.Replace("_", " ")
                End If
            Else
                Return AlertType.ToString.Replace("_", " ") & " " & _Severity.ToString.Replace("_", " ")
            End If
        End Get
    End Property


    ''' <summary>
    ''' Alias for TotalFundsIn, used by Cash_In and CashInDec.
    ''' </summary>
    Public Property TotalLongCashIn As Long
        Get
            Return TotalFundsIn
        End Get
        Set(ByVal value As Long)

            TotalFundsIn = value
        End Set
    End Property
    Public Overridable ReadOnly Property SeverityString As String
        Get
            Return Severity.ToString.Replace("_", " ")
        End Get
    End Property

#Region "Reports"
    ''' <summary>
    ''' The header matching GetCSVCommon. The trailing comma lets the ILGA and standard variants
    ''' append their own columns.
    ''' </summary>
    Public Shared Function CSVCommonColumns() As String
        Dim str = ""
        str &= "VenueId,"
        str &= "GMID,"
        str &= "MachineId,"
        str &= "Update Time,"
        ' The two extra commas add two blank header columns after Funds In. GetCSVCommon writes
        ' ",,," at the same spot so later columns stay aligned.
        str &= "Funds In at Alert,,,"
        str &= "Funds Out at Alert,"
        str &= "GamesandSAPWon at Alert,"
        str &= "Turnover at Alert,"
        str &= "WinsMeter at Alert,"
        str &= "Games Played At Alert,"
        str &= "Session No at Alert,"
        Return str

    End Function

    ''' <summary>
    ''' Each value must stay in the same position as its header in CSVCommonColumns. Amounts are
    ''' written through the Dec properties, so they appear divided by 100, while games played and
    ''' ResetNo are raw counts.
    ''' </summary>
    Public Function GetCSVCommon(reg As SiteConfigSetting) As String
        Dim str = ""
        str &= VenueId & ","
        str &= egmElectronicId & ","
        str &= MachineId & ","
        str &= Format(updatedTime, CR.DateFMT.LongDate) & ","
        str &= FundsInAtAlert & ",,,"
        str &= FundOutDec & ","
        str &= GamesandSAPWonAtAlert & ","
        str &= TurnoverDec & ","
        str &= WinsMeteratAlert & ","
        str &= TotalGamesPlayed & ","
        str &= ResetNo & ","
        Return str
    End Function

    ''' <summary>
    ''' Appends two columns to the common header, and GetCSVIlga fills them.
    ''' </summary>
    Public Shared Function IlgaCSVColumns() As String
        Return CSVCommonColumns() & "Wins and Turnover Percentage Of FundsIn," & "Funds Out Percentage Of FundsIn"
    End Function

    ''' <summary>
    ''' The two appended values come from the settings returned by ILGASetting.DB.GetSettings, not
    ''' from this alert's own fields.
    ''' </summary>
    Public Function GetCSVIlga(reg As SiteConfigSetting) As String
        Dim val = GetCSVCommon(reg)
        Dim setting = ILGASetting.DB.GetSettings
        val &= setting.WinPlayPercentageOfFundsIn & ","
        val &= setting.FundsOutPercentageOfFundsIn
        Return val
    End Function

    ''' <summary>
    ''' "Funds Out Factor" here is filled from CashOutFactor in GetCSV. Keep the order of these
    ''' headers in step with that method.
    ''' </summary>
    Public Shared Function CSVColumns() As String
        Return CSVCommonColumns() & _
            "Funds In Factor," & _
            "Funds Out Factor," & _
            "Average Bet Factor," & _
            "Turnover Fund In Factor," & _
            "Games Played Factor," & _
            "Total AML Rating"
    End Function

    Public Function GetCSV(reg As SiteConfigSetting) As String
        Dim str = GetCSVCommon(reg)
        str &= FundsInFactor & ","
        str &= CashOutFactor & ","
        str &= AverageBetFactor & ","
        str &= TurnoverFundsInFactor & ","
        str &= GamesPlayedFactor & ","
        str &= TotalRating
        Return str
    End Function

    ''' <summary>
    ''' Builds the report column list from EProp member names, with widths of 81 or 125. Amounts use
    ''' the Dec or AtAlert properties, so they show in whole units with two decimals, and ratings
    ''' and average bet show three.
    ''' </summary>
    Public Shared Function AlertReportColumns() As List(Of MivaLio.Columns.ColInfo)
        Dim ep = EProp
        Dim val As New List(Of MivaLio.Columns.ColInfo)
        ' The site column is added only when more than one site exists, so column positions shift
        ' by one between single-site and multi-site setups.
        If DAL.Serv.Sitesv.Inst.HasMultipleSites Then
            val.Add(New MivaLio.Columns.ColInfo(81, ep.SiteName))
        End If
        val.Add(New MivaLio.Columns.ColInfo(81, ep.egmElectronicId, "GMID"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.VenueId, "Venue Id"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.MachineTypeString, "MachineType"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.MachineId))
        ' The update time column is wider and uses an explicit day-first date and time format with
        ' a caption set separately.
        Dim col = New MivaLio.Columns.ColInfo(125, ep.updatedTime, MivaLio.Columns.FormatType.DateTime, "dd/MM/yyyy HH:mm:ss", "")
        col.Caption = "Update Time"
        val.Add(col)
        val.Add(New MivaLio.Columns.ColInfo(81, ep.Severity, "Alert Type/Severity"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.IsMultiSession, "Is Multi Session"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.TotalRating, MivaLio.Columns.FormatType.Number, "{0:0.000}", ""))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.FundsInAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Cash In"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.ElectronicFundsInAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Electronic Funds In"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.TicketedFundsInAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Ticketed Funds In"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.GamesandSAPWonAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "GamesandSAPWon"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.FundsOutAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Funds Out"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.TurnoverAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Turnover"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.WinsMeteratAlert, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Wins Meter"))
        col = New MivaLio.Columns.ColInfo(125, ep.AveragBetAtAlert, MivaLio.Columns.FormatType.Number, "{0:0.000}", "Average Bet")
        val.Add(col)
        val.Add(New MivaLio.Columns.ColInfo(81, ep.CashableDec, MivaLio.Columns.FormatType.Number, "{0:0.00}", "Cashable"))
        val.Add(New MivaLio.Columns.ColInfo(81, ep.TotalGamesPlayed, "Games Played"))
        Return val
    End Function


#End Region

    ''' <summary>
    ''' Adds names for computed members such as the AtAlert amounts and EGM pass-throughs, so report
    ''' columns can refer to members that lProp does not list.
    ''' </summary>
    Public Class ExtraProp
        Inherits lProp
        Public VenueId As String = "VenueId"
        Public SiteName As String = "SiteName"
        Public MachineId As String = "MachineId"
        Public GameName As String = "GameName"
        Public SerialNo As String = "SerialNo"
        Public MachineTypeString As String = "MachineTypeString"
        Public egmElectronicId As String = "egmElectronicId"
        Public FundsInAtAlert As String = "FundsInAtAlert"
        Public TicketedFundsInAtAlert As String = "TicketedFundsInAtAlert"
        Public ElectronicFundsInAtAlert As String = "ElectronicFundsInAtAlert"
        Public AllFundsInAtAlert As String = "AllFundsInAtAlert"
        Public FundsOutAtAlert As String = "FundsOutAtAlert"
        Public GamesandSAPWonAtAlert As String = "GamesandSAPWonAtAlert"
        Public TurnoverAtAlert As String = "TurnoverAtAlert"
        Public WinsMeteratAlert As String = "WinsMeteratAlert"
        Public TotalWinsDec As String = "TotalWinsDec"
        Public AlertTypestring As String = "AlertTypestring"
        Public AveragBetAtAlert As String = "AveragBetAtAlert"
        Public Description As String = "Description"
        Public ColourName As String = "ColourName"
        Public WinPlayPercentageOfFundsIn As String = "WinPlayPercentageOfFundsIn"
        Public FundsOutPercentageOfFundsIn As String = "FundsOutPercentageOfFundsIn"
        Public CashableDec As String = "CashableDec"
    End Class
    Shared _EProp As ExtraProp
    ''' <summary>
    ''' Created on first access and shared afterwards, like Prop.
    ''' </summary>
    Public Shared ReadOnly Property EProp As ExtraProp
        Get
            If _EProp Is Nothing Then _EProp = New ExtraProp()
            Return _EProp
        End Get
    End Property
    Private _AMLSetting_Parent As AMLSetting
    Public Property AMLSetting_Parent As AMLSetting
        Get
            Return _AMLSetting_Parent
        End Get
        Set(ByVal value As AMLSetting)
            _AMLSetting_Parent = value
        End Set
    End Property
    ''' <summary>
    ''' AmlTotalSession uses the misc alert's FundsThreshold, or the fixed text "5000" without a
    ''' parent. Other severities need AMLSetting_Parent for Red, Orange and Green rating thresholds;
    ''' Approaching_Threshold uses ILGASetting.Threshold with or without it. A severity not named in
    ''' the Select reaches End Get and returns Nothing, whereas without AMLSetting_Parent it returns
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property Threshold As String
        Get
            If Severity = AlertdataSeverity.AmlTotalSession Then
                If AMLMiscAlert_Parent IsNot Nothing Then
                    Return AMLMiscAlert_Parent.FundsThreshold.ToString
                Else
                    Return 5000.ToString
                End If
            Else
                If AMLSetting_Parent IsNot Nothing Then
                    Select Case Severity
                        Case AlertdataSeverity.Red : Return "Rating " & AMLSetting_Parent.RedThreshhold
                        Case AlertdataSeverity.Orange : Return "Rating " & AMLSetting_Parent.OrangeThreshold
                        Case AlertdataSeverity.Green : Return "Rating " & AMLSetting_Parent.GreenThreshold
                        Case AlertdataSeverity.Approaching_Threshold : Return ILGASetting.Threshold
                    End Select
                ElseIf Severity = AlertdataSeverity.Approaching_Threshold Then
                    Return ILGASetting.Threshold
                Else
                    Return ""
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Cashable is held in hundredths like the other totals.
    ''' </summary>
    Public ReadOnly Property CashableDec As Double
        Get
            Return Cashable / 100
        End Get
    End Property

    Public ReadOnly Property VenueId As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.VenueId
            End If
            Return ""
        End Get
    End Property
    Private _Siteid As Integer = 0
    ''' <summary>
    ''' The getter prefers the EGM's Site_ID after calling GetSite, and returns the locally set
    ''' value only when there is no EGM. A value assigned while an EGM is attached is therefore
    ''' hidden.
    ''' </summary>
    Public Property Site_ID As Integer
        Get
            GetSite()
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.Site_ID
            End If
            Return _Siteid
        End Get
        Set(value As Integer)
            _Siteid = value
        End Set
    End Property
    Public ReadOnly Property SiteName As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.SiteName
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property MachineId As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineId
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property GameName As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.GameName
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property SerialNo As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.SerialNo
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property MachineTypeString As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineTypeString
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property egmElectronicId As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property FundsInAtAlert As Double

        Get
            Return TotalFundsIn / 100
        End Get
    End Property
    ''' <summary>
    ''' Reads the auto-property backing field directly, which gives the same result as
    ''' TicketedFundsIn / 100.
    ''' </summary>
    Public ReadOnly Property TicketedFundsInAtAlert As Double

        Get
            Return _TicketedFundsIn / 100
        End Get
    End Property
    Public ReadOnly Property ElectronicFundsInAtAlert As Double

        Get
            Return _ElectronicFundsIn / 100
        End Get
    End Property

    ''' <summary>
    ''' Sums all three fund-in totals. For example, 5000 + 2000 + 1000 hundredths reads as 80.0.
    ''' This differs from Debit_Non_Electronic, which subtracts the electronic amount.
    ''' </summary>
    Public ReadOnly Property AllFundsInDec As Double

        Get
            Return (TotalFundsIn + TicketedFundsIn + ElectronicFundsIn) / 100
        End Get
    End Property


    Public ReadOnly Property FundOutDec As Double

        Get
            Return TotalFundsOut / 100
        End Get
    End Property

    Public ReadOnly Property GamesandSAPWonAtAlert As Double

        Get
            Return TotalGamesandSAPWon / 100
        End Get
    End Property
    ''' <summary>
    ''' Implements IFundHolder.TurnoverDec and returns the same figure as this class's own
    ''' TurnoverDec property.
    ''' </summary>
    ReadOnly Property TurnoverAtAlert As Double Implements IFundHolder.TurnoverDec

        Get
            Return TotalTurnover / 100
        End Get
    End Property
    Public ReadOnly Property WinsMeteratAlert As Double

        Get
            Return TotalWinsMeter / 100
        End Get
    End Property

    ''' <summary>
    ''' Reports games-and-SAP-won, not TotalWinsMeter, as the fund holder's total wins.
    ''' </summary>
    Public ReadOnly Property TotalWinsDec As Double Implements IFundHolder.TotalWinsDec
        Get
            Return GamesandSAPWonAtAlert
        End Get
    End Property

    ''' <summary>
    ''' These colour checks read the backing field, so they ignore any override of Severity.
    ''' </summary>
    Public ReadOnly Property IsGreen As Boolean

        Get
            Return _Severity = AlertdataSeverity.Green
        End Get
    End Property
    Public ReadOnly Property IsOrange As Boolean

        Get
            Return _Severity = AlertdataSeverity.Orange
        End Get
    End Property
    Public ReadOnly Property IsRed As Boolean

        Get
            Return _Severity = AlertdataSeverity.Red
        End Get

    End Property
    Public ReadOnly Property ColourName As String

        Get
            Return _Severity.ToString
        End Get
    End Property

    Public ReadOnly Property AlertTypestring As String

        Get
            Return _AlertType.ToString.Replace("_", " ")
        End Get
    End Property
    ''' <summary>
    ''' Same result as AverageBet, with the zero check done on the game count before multiplying.
    ''' </summary>
    Public ReadOnly Property AveragBetAtAlert As Double
        Get
            If TotalGamesPlayed = 0 Then
                Return 0
            Else
                Return TotalTurnover / (TotalGamesPlayed * 100)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Each part comes from an EGM pass-through property, so with no EGM the labels appear with
    ''' empty values.
    ''' </summary>
    Public ReadOnly Property Description As String
        Get
            Return "Machine Id " & MachineId &
                " GMID " & egmElectronicId &
                " Machine Type " & MachineTypeString
        End Get
    End Property
    Public ReadOnly Property CherryCheckVenueId As String

        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.CherryCheckVenueId
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Public field with no initial list; it stays Nothing until a caller assigns one.
    ''' </summary>
    Public OutputConnectPKs As List(Of Integer)

End Class
End Namespace
