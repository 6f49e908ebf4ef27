' Holds one AML or ILGA alert record: its session money totals are kept as whole hundredths in
' Long properties, and Double "Dec" and "AtAlert" views divide by 100 or multiply back on write.
' Machine-facing values such as venue, site, machine and tag are read through EGM_Parent, and each
' falls back to an empty string, zero or the alert's own value when no machine is attached.
' Severity and AlertType choose the alert's description, name, notification number and threshold
' text, and the optional AMLMiscAlert_Parent takes over for Misc alerts. The same totals also feed
' CSV rows, report column lists and e-mail recipient filtering. The nested lProp and ExtraProp
' classes supply property names as strings for those column lists.
Imports SQLLib
Imports NMPApp


Namespace OBJ

    Public Class AlertData
        Inherits SqlObject
        Implements IFundHolder, NotifyMe.IAlertWithDescription, IAlertSourceType, IAMLSessionTotals

        ''' <summary>
        ''' Created on first read of Prop and then shared by every AlertData instance.
        ''' </summary>
        Private Shared _Prop As lProp
        ''' <summary>
        ''' When set and Severity is Misc, this alert's description, name, notification number and
        ''' threshold text come from it instead of from AlertType.
        ''' </summary>
        Public AMLMiscAlert_Parent As AMLMiscAlert
        Public OutputConnectPKs As List(Of Integer)
        ''' <summary>
        ''' Created on first read of EProp. It is a separate instance from _Prop even though
        ''' ExtraProp inherits lProp.
        ''' </summary>
        Private Shared _EProp As ExtraProp
        Private _AMLSetting_Parent As AMLSetting

        ''' <summary>
        ''' Another name for TotalGamesPlayed; both read and write the same stored count.
        ''' </summary>
        Public Property GamesPlayed As Long
            Get
                Return TotalGamesPlayed
            End Get
            Set(value As Long)
                TotalGamesPlayed = value
            End Set
        End Property

        ''' <summary>
        ''' Another name for TicketedFundsIn, in hundredths.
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
        ''' Reads as the sum of cash and ticketed funds in. The setter stores only the cash part by
        ''' subtracting the current TicketedFundsIn, so TicketedFundsIn must be set first. For
        ''' example, with TicketedFundsIn = 200, writing 1000 stores TotalFundsIn = 800 and reads
        ''' back 1000. If TicketedFundsIn later becomes 300, this reads 1100.
        ''' </summary>
        Public Property Debit_Non_Electronic As Long Implements IAMLSessionTotals.Debit_Non_Electronic
            Get
                Return TotalFundsIn + TicketedFundsIn
            End Get
            Set(value As Long)
                TotalFundsIn = value - TicketedFundsIn
            End Set
        End Property

        ''' <summary>
        ''' Another name for TotalFundsOut.
        ''' </summary>
        Public Property HandpayAndVoucher As Long Implements IAMLSessionTotals.HandpayAndVoucher
            Get
                Return TotalFundsOut
            End Get
            Set(value As Long)
                TotalFundsOut = value
            End Set
        End Property

        ''' <summary>
        ''' Always reads 0, and assigned values are discarded. The same holds for Credit_Electronic
        ''' below.
        ''' </summary>
        Public Property Credit_Cash As Long Implements IAMLSessionTotals.Credit_Cash
            Get
                Return 0L
            End Get
            Set(value As Long)
            End Set
        End Property

        Public Property Credit_Electronic As Long Implements IAMLSessionTotals.Credit_Electronic
            Get
                Return 0L
            End Get
            Set(value As Long)
            End Set
        End Property

        ''' <summary>
        ''' Gives the turnover per game in whole units, because turnover is in hundredths. For
        ''' example, TotalTurnover = 5000 over 20 games gives 5000 / 2000 = 2.5. With zero games it
        ''' returns 0 instead of dividing by zero. AveragBetAtAlert further down computes the same
        ''' value.
        ''' </summary>
        Public ReadOnly Property AverageBet As Double
            Get
                Dim result As Double
                Dim gamesCents As Long = TotalGamesPlayed * 100L
                If gamesCents <> 0L Then
                    result = TotalTurnover / gamesCents
                Else
                    result = 0
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Each Dec property below converts between a Double amount and the stored hundredths. CLng
        ''' rounds to the nearest whole number, with halves going to the even value, so 3.75 stores
        ''' 375. Reading divides by 100, so 375 reads back as 3.75.
        ''' </summary>
        Public Property Debit_ElectronicDec As Double
            Set(value As Double)
                ElectronicFundsIn = CLng(value * 100)
            End Set
            Get
                Return ElectronicFundsIn / 100
            End Get
        End Property

        ''' <summary>
        ''' Passes through Debit_Non_Electronic, so it has the same order rule: TicketedFundsIn must
        ''' be set before this is written.
        ''' </summary>
        Public Property Debit_Non_ElectronicDec As Double
            Set(value As Double)
                Debit_Non_Electronic = CLng(value * 100)
            End Set
            Get
                Return Debit_Non_Electronic / 100
            End Get
        End Property

        Public Property HandpayAndVoucherDec As Double
            Set(value As Double)
                HandpayAndVoucher = CLng(value * 100)
            End Set
            Get
                Return HandpayAndVoucher / 100
            End Get
        End Property

        ''' <summary>
        ''' Writes go to Credit_Cash, which discards them, so this always reads 0.
        ''' </summary>
        Public Property Credit_CashDec As Double
            Set(value As Double)
                Credit_Cash = CLng(value * 100)
            End Set
            Get
                Return Credit_Cash / 100
            End Get
        End Property

        Public Property Credit_ElectronicDec As Double
            Set(value As Double)
                Credit_Electronic = CLng(value * 100)
            End Set
            Get
                Return Credit_Electronic / 100
            End Get
        End Property

        Public Property TurnoverDec As Double
            Set(value As Double)
                TotalTurnover = CLng(value * 100)
            End Set
            Get
                Return TotalTurnover / 100
            End Get
        End Property

        Public Property GameAndSAPWonDec As Double
            Set(value As Double)
                TotalGamesandSAPWon = CLng(value * 100)
            End Set
            Get
                Return TotalGamesandSAPWon / 100
            End Get
        End Property

        Public Property TicketedfundsOutDec As Double
            Set(value As Double)
                TicketedFundsOut = CLng(value * 100)
            End Set
            Get
                Return TicketedFundsOut / 100
            End Get
        End Property

        Public Property TicketedfundsInDec As Double
            Set(value As Double)
                TicketedFundsIn = CLng(value * 100)
            End Set
            Get
                Return TicketedFundsIn / 100
            End Get
        End Property

        Public Property TotalCashTransferedBeteweenSessionsDec As Double
            Set(value As Double)
                CashTransferedBeteweenSessions = CLng(value * 100)
            End Set
            Get
                Return CashTransferedBeteweenSessions / 100
            End Get
        End Property

        Public Property LastTicketedfundsoutDec As Double
            Set(value As Double)
                LastTicketedFundsOut = CLng(value * 100)
            End Set
            Get
                Return LastTicketedFundsOut / 100
            End Get
        End Property

        ''' <summary>
        ''' Property-name list shared by all instances, created on first use.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp()
                End If
                Return _Prop
            End Get
        End Property

        Public Property AMLMiscAlert_ID As Integer
        Public Property LastWgd_ID As Long
        Public Property LastMeterData_ID As Long
        Public Property LastTicketedFundsOut As Long Implements IAMLSessionTotals.LastTicketedFundsOut
        Public Property CashTransferedBeteweenSessions As Long Implements IAMLSessionTotals.CashTransferedBeteweenSessions
        Public Property TicketedFundsOut As Long Implements IAMLSessionTotals.TicketedFundsOut
        Public Property TicketedFundsIn As Long Implements IAMLSessionTotals.TicketedFundsIn
        Public Property ElectronicFundsIn As Long Implements IAMLSessionTotals.ElectronicFundsIn
        Public Property TotalGamesandSAPWon As Long Implements IAMLSessionTotals.TotalGamesandSAPWon
        Public Property TotalGamesPlayed As Long Implements IAMLSessionTotals.TotalGamesPlayed
        Public Property TotalTurnover As Long Implements IAMLSessionTotals.TotalTurnover
        ''' <summary>
        ''' Comma-separated session keys, starting empty. SessionPkList converts it into a list.
        ''' </summary>
        Public Property SessionPKS As String = ""
        Public Property LongSession_ID As Long
        Public Property IsMultiSession As Boolean
        Public Property Session_ID As Long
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
        ''' New alerts start as Green severity with the AML alert type until these are set.
        ''' </summary>
        Protected _Severity As AlertdataSeverity = AlertdataSeverity.Green
        Protected _AlertType As AlertdataType = AlertdataType.AML
        Protected _updatedTime As DateTime
        Protected _ReadTime As DateTime

        ''' <summary>
        ''' Overridable, but AlertName, IsGreen, IsOrange, IsRed and ColourName read _Severity
        ''' directly. Those members therefore ignore any override of this property, while
        ''' AlertDescription, Notification_ID and Threshold go through it.
        ''' </summary>
        Public Overridable Property Severity As AlertdataSeverity
            Get
                Return _Severity
            End Get
            Set(value As AlertdataSeverity)
                _Severity = value
            End Set
        End Property

        Public Overridable Property AlertType As AlertdataType
            Get
                Return _AlertType
            End Get
            Set(value As AlertdataType)
                _AlertType = value
            End Set
        End Property

        Public Overridable Property updatedTime As DateTime
            Get
                Return _updatedTime
            End Get
            Set(value As DateTime)
                _updatedTime = value
            End Set
        End Property

        Public Overridable Property ReadTime As DateTime
            Get
                Return _ReadTime
            End Get
            Set(value As DateTime)
                _ReadTime = value
            End Set
        End Property

        ''' <summary>
        ''' Cash withdrawn in whole units: total funds out minus the ticketed part. For example,
        ''' 5000 out with 1200 ticketed gives 38.0.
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

        ''' <summary>
        ''' Database table that the SqlObject base maps this class to, keyed by PrimaryKeyName.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "AlertDatas"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "AlertData_ID"
            End Get
        End Property

        ''' <summary>
        ''' A Misc alert shows the misc alert's name, or the alert type with underscores turned into
        ''' spaces when there is no misc alert. Any other severity shows the severity text followed
        ''' by " Rating " and TotalRating, for example "Red Rating 3.5".
        ''' </summary>
        Public ReadOnly Property AlertDescription As String Implements NotifyMe.IAlertWithDescription.AlertDescription
            Get
                Dim result As String = ""
                If Severity = AlertdataSeverity.Misc Then
                    If AMLMiscAlert_Parent IsNot Nothing Then
                        result = AMLMiscAlert_Parent.Name
                    Else
                        result = AlertType.ToString().Replace("_", " ")
                    End If
                Else
                    result = Severity.ToString().Replace("_", " ")
                    result = result & " Rating " & TotalRating
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Resolved in order. A Misc alert with a misc alert attached uses that alert's
        ''' NotificationID. An AML alert maps its own severity. Every other case maps the ILGA
        ''' severity, whatever its actual severity is.
        ''' </summary>
        Public ReadOnly Property Notification_ID As Integer Implements NotifyMe.IAlertWithDescription.Notification_ID, IAlertSourceType.NotificationID
            Get
                Dim result As Integer
                If Severity = AlertdataSeverity.Misc AndAlso AMLMiscAlert_Parent IsNot Nothing Then
                    result = AMLMiscAlert_Parent.NotificationID
                ElseIf AlertType = AlertdataType.AML Then
                    result = NotifyMe.NotifyMeNotifications.GetNotifyNumber(Severity)
                Else
                    result = NotifyMe.NotifyMeNotifications.GetNotifyNumber(AlertdataSeverity.ILGA)
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Builds the notification text from the machine, the member info and this alert, using the
        ''' fixed "nsw-" argument.
        ''' </summary>
        Public Function GetNotifymeText(meminfo As IMemberInfo) As String
            Return NotifyMe.AlertStringBuilder.GetAlertstring(EGM_Parent, meminfo, Me, "nsw-")
        End Function

        ''' <summary>
        ''' Reads EGM_Parent.MachineId without a null check, so EGM_Parent must be set before this
        ''' is read.
        ''' </summary>
        Public ReadOnly Property shortDescription As String
            Get
                Return "Machine :" & EGM_Parent.MachineId & "," & " Severity :" & Severity.ToString().Replace("_", " ") & "," & "Read Time: " & CR.DateFMT.GetLongDate(ReadTime) & "Session Id: " & Session_ID
            End Get
        End Property

        ''' <summary>
        ''' Debug summary of severity, the funds-in and funds-out totals in raw hundredths, and the
        ''' update time.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "" & " Severity :" & Severity.ToString().Replace("_", " ") & "," &
                " TotalFundsIn :" & TotalFundsIn.ToString().Replace("_", " ") & "," &
                " ElectronicFundsIn :" & ElectronicFundsIn.ToString().Replace("_", " ") & "," &
                " TotalFundsout :" & TotalFundsOut.ToString().Replace("_", " ") & "," &
                " TicketedFundsIn :" & TicketedFundsIn.ToString().Replace("_", " ") &
                "updatedTime: " & CR.DateFMT.GetLongDate(updatedTime)
        End Function

        ''' <summary>
        ''' Keeps each user whose alert types include this AlertType and whose site filter passes.
        ''' For AML alerts the user is kept only if Severity is at or above the user's minimum,
        ''' which relies on the enum's numeric order. Non-AML alerts skip the severity check. The
        ''' result keeps the order of the input list.
        ''' </summary>
        Public Function GetEmailusers(lstAnUser As List(Of AnUser), logger As CR.Logging.LoggingClass) As List(Of AnUser)
            Dim result As New List(Of AnUser)
            For Each user As AnUser In lstAnUser
                If user.ContainAlertType(AlertType) Then
                    ' Loads the machine's site before Site_ID is read for the filter.
                    GetSite()
                    ' Site_ID comes from the machine, or from the alert's own value when
                    ' there is no machine.
                    If user.PassSiteFilter(Site_ID) Then
                        If AlertType = AlertdataType.AML Then
                            If Severity >= user.MinAlertSeverity Then
                                result.Add(user)
                                logger.LogInDebug("Adding user to email " & user.UserID)
                            End If
                        Else
                            logger.LogInDebug("Adding user to email " & user.UserID)
                            result.Add(user)
                        End If
                    End If
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' Does nothing when no machine is attached.
        ''' </summary>
        Public Sub GetSite()
            If EGM_Parent IsNot Nothing Then
                EGM_Parent.GetSite()
            End If
        End Sub

        ''' <summary>
        ''' A null SessionPKS gives an empty list. Otherwise the string is handed to the CSV
        ''' converter, and a new list is built on every read.
        ''' </summary>
        Public ReadOnly Property SessionPkList As List(Of Long)
            Get
                Dim result As List(Of Long)
                If SessionPKS IsNot Nothing Then
                    result = CR.CSV.Converter.Getlonglist(SessionPKS)
                Else
                    result = New List(Of Long)
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property SourceName As String Implements IAlertSourceType.SourceName
            Get
                Return AlertType.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Tag_Location and Tag_Number fall back to "" and 0 when no machine is attached.
        ''' </summary>
        Public ReadOnly Property Tag_Location As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.Tag_Location
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property Tag_Number As Integer
            Get
                Dim result As Integer
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.Tag_Number
                Else
                    result = 0
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Chosen by _Severity. ILGA uses the alert type alone. Misc uses the misc alert's name,
        ''' falling back to the type. Any other severity joins the type and severity, for example
        ''' "AML Red", with underscores shown as spaces.
        ''' </summary>
        Public ReadOnly Property AlertName As String Implements IAlertSourceType.AlertName
            Get
                Dim result As String
                If _Severity = AlertdataSeverity.ILGA Then
                    result = AlertType.ToString().Replace("_", " ")
                ElseIf _Severity = AlertdataSeverity.Misc Then
                    If AMLMiscAlert_Parent IsNot Nothing Then
                        result = AMLMiscAlert_Parent.Name
                    Else
                        result = AlertType.ToString().Replace("_", " ")
                    End If
                Else
                    result = AlertType.ToString().Replace("_", " ") & " " & _Severity.ToString().Replace("_", " ")
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Write-only way to set TotalFundsIn, the cash part of funds in.
        ''' </summary>
        Public WriteOnly Property TotalLongCashIn As Long
            Set(value As Long)
                TotalFundsIn = value
            End Set
        End Property

        Public Overridable ReadOnly Property SeverityString As String
            Get
                Return Severity.ToString().Replace("_", " ")
            End Get
        End Property

        ''' <summary>
        ''' Header row for the fields every CSV export shares. The two empty columns after "Funds In
        ''' at Alert" and the trailing comma must stay in step with GetCSVCommon, because
        ''' IlgaCSVColumns and CSVColumns append their own headers straight after.
        ''' </summary>
        Public Shared Function CSVCommonColumns() As String
            Return "" & "VenueId," & "GMID," & "MachineId," & "Update Time," & "Funds In at Alert,,," & "Funds Out at Alert," & "GamesandSAPWon at Alert," & "Turnover at Alert," & "WinsMeter at Alert," & "Games Played At Alert," & "Session No at Alert,"
        End Function

        ''' <summary>
        ''' Writes 13 fields in the same order as CSVCommonColumns, with the blanks after funds in
        ''' written as ",,". The "Session No at Alert" column is filled from ResetNo, and the money
        ''' columns are in whole units.
        ''' </summary>
        Public Function GetCSVCommon(reg As SiteConfigSetting) As String
            Return "" & VenueId & "," & egmElectronicId & "," & MachineId & "," & Format(updatedTime, CR.DateFMT.LongDate) & "," & FundsInAtAlert & ",,," & FundOutDec & "," & GamesandSAPWonAtAlert & "," & TurnoverDec & "," & WinsMeteratAlert & "," & TotalGamesPlayed & "," & ResetNo & ","
        End Function

        ''' <summary>
        ''' ILGA header: the common columns followed by the two percentage columns that GetCSVIlga
        ''' fills.
        ''' </summary>
        Public Shared Function IlgaCSVColumns() As String
            Return CSVCommonColumns() & "Wins and Turnover Percentage Of FundsIn," & "Funds Out Percentage Of FundsIn"
        End Function

        ''' <summary>
        ''' Both percentages are worked out by the ILGA settings from this alert's totals each time
        ''' they are read.
        ''' </summary>
        Public Function GetCSVIlga(reg As SiteConfigSetting) As String
            Return GetCSVCommon(reg) & WinPlayPercentageOfFundsIn & "," & FundsOutPercentageOfFundsIn
        End Function

        ''' <summary>
        ''' AML header. Its six columns line up with GetCSV, where "Funds Out Factor" is filled from
        ''' CashOutFactor and the last column is TotalRating.
        ''' </summary>
        Public Shared Function CSVColumns() As String
            Return CSVCommonColumns() & "Funds In Factor," & "Funds Out Factor," & "Average Bet Factor," & "Turnover Fund In Factor," & "Games Played Factor," & "Total AML Rating"
        End Function

        Public Function GetCSV(reg As SiteConfigSetting) As String
            Return GetCSVCommon(reg) & FundsInFactor & "," & CashOutFactor & "," & AverageBetFactor & "," & TurnoverFundsInFactor & "," & GamesPlayedFactor & "," & TotalRating
        End Function

        ''' <summary>
        ''' Builds the report column list from ExtraProp names. The SiteName column is added first,
        ''' and only when more than one site exists. Ratings and average bet are formatted to three
        ''' decimals, and money columns to two.
        ''' </summary>
        Public Shared Function AlertReportColumns() As List(Of MivaLio.Columns.ColInfo)
            Dim p As ExtraProp = EProp
            Dim cols As New List(Of MivaLio.Columns.ColInfo)
            If DAL.Serv.Sitesv.Inst.HasMultipleSites Then
                cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.SiteName))
            End If
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.egmElectronicId, "GMID"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.VenueId, "Venue Id"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.MachineTypeString, "MachineType"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.MachineId))
            ' The update-time column is built separately so its caption can be set after
            ' construction.
            Dim col As New MivaLio.Columns.ColInfo(CStr(125), p.updatedTime, MivaLio.Columns.FormatType.DateTime, "dd/MM/yyyy HH:mm:ss", "")
            col.Caption = "Update Time"
            cols.Add(col)
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.Severity, "Alert Type/Severity"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.IsMultiSession, "Is Multi Session"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.TotalRating, MivaLio.Columns.FormatType.Numeric, "{0:0.000}", ""))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.FundsInAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "Cash In"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.ElectronicFundsInAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "Electronic Funds In"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.TicketedFundsInAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "Ticketed Funds In"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.GamesandSAPWonAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "GamesandSAPWon"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.FundsOutAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "Funds Out"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.TurnoverAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "Turnover"))
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.WinsMeteratAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.00}", "Wins Meter"))
            col = New MivaLio.Columns.ColInfo(CStr(125), p.AveragBetAtAlert, MivaLio.Columns.FormatType.Numeric, "{0:0.000}", "Average Bet")
            cols.Add(col)
            cols.Add(New MivaLio.Columns.ColInfo(CStr(81), p.TotalGamesPlayed, "Games Played"))
            Return cols
        End Function

        ''' <summary>
        ''' Name list holding both the stored and the computed members, created on first use.
        ''' </summary>
        Public Shared ReadOnly Property EProp As ExtraProp
            Get
                If _EProp Is Nothing Then
                    _EProp = New ExtraProp()
                End If
                Return _EProp
            End Get
        End Property

        Public Property AMLSetting_Parent As AMLSetting
            Get
                Return _AMLSetting_Parent
            End Get
            Set(value As AMLSetting)
                _AMLSetting_Parent = value
            End Set
        End Property

        ''' <summary>
        ''' A Misc alert shows the misc alert's funds threshold, or the fixed "5000" when none is
        ''' attached. Otherwise, with AML settings present, the Red, Orange and Green severities
        ''' show their rating threshold and ILGA shows the registry's ILGA threshold. Any other
        ''' severity leaves the result Nothing. Without settings, ILGA still uses the registry value
        ''' and every other severity gives "".
        ''' </summary>
        Public ReadOnly Property Threshold As String
            Get
                Dim result As String = Nothing
                If Severity = AlertdataSeverity.Misc Then
                    If AMLMiscAlert_Parent IsNot Nothing Then
                        result = AMLMiscAlert_Parent.FundsThreshold.ToString()
                    Else
                        result = (5000).ToString()
                    End If
                Else
                    If AMLSetting_Parent IsNot Nothing Then
                        Select Case Severity
                            Case AlertdataSeverity.Red
                                result = "Rating " & AMLSetting_Parent.RedThreshhold
                            Case AlertdataSeverity.Orange
                                result = "Rating " & AMLSetting_Parent.OrangeThreshold
                            Case AlertdataSeverity.Green
                                result = "Rating " & AMLSetting_Parent.GreenThreshold
                            Case AlertdataSeverity.ILGA
                                result = AmRegistry.ILGASettings.Threshold
                        End Select
                    ElseIf Severity = AlertdataSeverity.ILGA Then
                        result = AmRegistry.ILGASettings.Threshold
                    Else
                        result = ""
                    End If
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property VenueId As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.VenueId
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Private _Siteid As Integer = 0

        ''' <summary>
        ''' Reading first loads the machine's site, then returns the machine's Site_ID. The stored
        ''' _Siteid is used only when no machine is attached, so a value set here has no effect
        ''' while EGM_Parent is set.
        ''' </summary>
        Public Property Site_ID As Integer Implements IAlertSourceType.Site_ID
            Get
                GetSite()
                Dim result As Integer
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.Site_ID
                Else
                    result = _Siteid
                End If
                Return result
            End Get
            Set(value As Integer)
                _Siteid = value
            End Set
        End Property

        Public ReadOnly Property SiteName As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.SiteName
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property MachineId As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.MachineId
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property GameName As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.GameName
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property SerialNo As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.SerialNo
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property MachineTypeString As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.MachineTypeString
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property egmElectronicId As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.egmElectronicId
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Cash funds in only, in whole units. Ticketed and electronic funds in have their own
        ''' AtAlert properties.
        ''' </summary>
        Public ReadOnly Property FundsInAtAlert As Double
            Get
                Return TotalFundsIn / 100
            End Get
        End Property

        ''' <summary>
        ''' Reads the auto-property's backing field, so it gives the same value as TicketedFundsIn /
        ''' 100. ElectronicFundsInAtAlert below works the same way.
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
        ''' Cash, ticketed and electronic funds in, added in hundredths before dividing. For
        ''' example, 1000 + 200 + 300 gives 15.0.
        ''' </summary>
        Public ReadOnly Property AllFundsInDec As Double Implements IFundHolder.AllFundsInDec
            Get
                Return (TotalFundsIn + TicketedFundsIn + ElectronicFundsIn) / 100
            End Get
        End Property

        Public ReadOnly Property FundOutDec As Double Implements IFundHolder.FundOutDec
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
        ''' Private, so it is reachable only through IFundHolder. It returns the same value as
        ''' TurnoverDec.
        ''' </summary>
        Private ReadOnly Property IFundHolder_TurnoverDec As Double Implements IFundHolder.TurnoverDec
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
        ''' For IFundHolder, wins means games plus SAP won, not TotalWinsMeter.
        ''' </summary>
        Public ReadOnly Property TotalWinsDec As Double Implements IFundHolder.TotalWinsDec
            Get
                Return GamesandSAPWonAtAlert
            End Get
        End Property

        ''' <summary>
        ''' Recomputed on every read by the ILGA settings' results, with this alert as the fund
        ''' holder. FundsOutPercentageOfFundsIn below works the same way.
        ''' </summary>
        Public ReadOnly Property WinPlayPercentageOfFundsIn As Double
            Get
                Return AmRegistry.ILGASettings.results.GetWinPlayPercent(Me)
            End Get
        End Property

        Public ReadOnly Property FundsOutPercentageOfFundsIn As Double
            Get
                Return AmRegistry.ILGASettings.results.GetFundsOutPercent(Me)
            End Get
        End Property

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

        ''' <summary>
        ''' Unlike the other severity texts, underscores are left as they are.
        ''' </summary>
        Public ReadOnly Property ColourName As String
            Get
                Return _Severity.ToString()
            End Get
        End Property

        Public ReadOnly Property AlertTypestring As String
            Get
                Return _AlertType.ToString().Replace("_", " ")
            End Get
        End Property

        ''' <summary>
        ''' Same result as AverageBet, including 0 when no games were played.
        ''' </summary>
        Public ReadOnly Property AveragBetAtAlert As Double
            Get
                Dim result As Double
                If TotalGamesPlayed = 0L Then
                    result = 0
                Else
                    result = TotalTurnover / (TotalGamesPlayed * 100L)
                End If
                Return result
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return "Machine Id " & MachineId & " GMID " & egmElectronicId & " Machine Type " & MachineTypeString
            End Get
        End Property

        Public ReadOnly Property CherryCheckVenueId As String
            Get
                Dim result As String
                If EGM_Parent IsNot Nothing Then
                    result = EGM_Parent.CherryCheckVenueId
                Else
                    result = ""
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides any base member named lProp. Each field holds the name of the like-named
        ''' AlertData member as a string, so column lists and queries can name members without
        ''' typing literals. When adding a member, keep the string equal to the field's name.
        ''' </summary>
        Public Shadows Class lProp
            Inherits PropListBase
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

            'Amendments for Longsession 
            Public IsMultiSession As String = "IsMultiSession"
            Public LongSession_ID As String = "LongSession_ID"
            Public SessionPKS As String = "SessionPKS"
            Public TicketedFundsOut As String = "TicketedFundsOut"

            ' aml overall total
            Public LastWgd_ID As String = "LastWgd_ID"
            Public LastMeterData_ID As String = "LastMeterData_ID"
            Public LastTicketedFundsOut As String = "LastTicketedFundsOut"

            Public CashTransferedBeteweenSessions As String = "CashTransferedBeteweenSessions"
            Public AMLMiscAlert_ID As String = "AMLMiscAlert_ID"
        End Class

        ''' <summary>
        ''' Adds the names of computed and machine-derived members to the stored ones inherited from
        ''' lProp. AlertReportColumns reads its column names from here.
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

        End Class


    End Class


End Namespace
