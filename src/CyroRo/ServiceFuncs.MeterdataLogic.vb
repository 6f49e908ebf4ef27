' Compares a machine's current meter counters with an earlier reading and decides whether the
' change is real, negative or too large to accept. MeterdataLogic is filled from JSON or reached
' through its ICsvMessage properties. FindDiffs or HasResultDiffs then classify the change against
' a LastMeterdataLogic, and the nested Differences type holds per-counter deltas and runs
' threshold checks on them. GetDecrementvalues builds a copy with an AMC's amounts taken off.
' tmslistHolder gathers unfinished member sessions in batches of twenty, registers them per
' session, groups them into AMC lists and updates each one, with debug logging limited to one
' two-minute window at a time.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports CommonMPExceptions
Imports CR.Logging
Imports CRLib
Imports CRMatch
Imports CR.ThreadClasses
Imports DAL.Global
Imports DAL.OBJ
Imports DAL.OBJ.ActivityLoggingobjects
Imports DAL.OBJ.DBV2.MachineV2
Imports DAL.OBJ.DBV2.Reports
Imports DAL.OBJ.Reports
Imports DAL.OBJ.Reports.DailySitePickup
Imports DAL.OBJ.Reports.Denomination
Imports DAL.OBJ.ServiceAlerting
Imports DAL.OBJ.ServiceAlerting.Serviceobjects
Imports DAL.Serv
Imports DAL.Serv.AMCForValidatingDirectSv
Imports Internal.SvLogicClasses.Config
Imports NMCommon.Config
Imports NMCommon.Messagedecodes
Imports NMPDAL.Serv
Imports NMPDAL.Serv.AlertForAllacsdirect
Imports NMPDAL.Serv.AlertForOnemachineDirectSv
Imports NMPDAL.Serv.AlertsV2DirectSv
Imports NMPDAL.Serv.DirectSql
Imports NMPDAL.Serv.DisconnectMachinedirectSv
Imports CyroRo.MyLoggingClass
Imports Newtonsoft.Json.JsonConvert
Imports SQLLib
Imports SQLLib.Serv.Init
Imports SULogic.FileClient
Imports UpgraderApp.Registration

Partial Public Class ServiceFuncs
    Inherits SafeThread
    Implements IWinServFunctions
    Implements IGrandParent
    Implements IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits LoggingClass

        Partial Public Class EGMHolder
            Partial Public Class ADLHolder

                Partial Public Class MeterdataLogic
                    Inherits MeterDataBase
                    Implements NMPApp.ICsvMessagewithsiteid
                    ''' <summary>
                    ''' Only written when GetDecrementvalues copies it onto the new instance, so
                    ''' decrement results keep the same value as their source.
                    ''' </summary>
                    Private ci As ServerSocket.BuffWithTimeout.CompletionData

                    ''' <summary>
                    ''' Records the direction of change between two readings through its Set
                    ''' methods. hasNegativeValues and bhasposchange are only ever set to True,
                    ''' never cleared, so each instance should be used for one comparison only.
                    ''' </summary>
                    Public Class ResultDiffs
                        Public hasNegativeValues As Boolean
                        Public bhasposchange As Boolean
                        Private _OnlydiffwasgamesPlayedzero As Boolean
                        Public ReadOnly Property OnlydiffwasgamesPlayedzero As Boolean
                            Get
                                Return _OnlydiffwasgamesPlayedzero
                            End Get
                        End Property
                        Private oldgp As Long
                        Private newgp As Long
                        ''' <summary>
                        ''' True when games played jumped by more than 10000 between the two
                        ''' readings, e.g. 500 to 10600 gives 10100, which is unacceptable.
                        ''' </summary>
                        Public ReadOnly Property UnnacceptableGamesPlayed As Boolean
                            Get
                                Return (newgp - oldgp) > 10000
                            End Get
                        End Property

                        Public ReadOnly Property NewGpWasZero As Boolean
                            Get
                                Return newgp = 0
                            End Get
                        End Property
                        ''' <summary>
                        ''' Games played gets special handling. A drop to exactly zero is not
                        ''' counted as negative, so a counter reset does not raise
                        ''' hasNegativeValues. Example: 100 to 0 sets neither flag, and NewGpWasZero
                        ''' is then True. 100 to 90 sets hasNegativeValues, and 100 to 110 sets
                        ''' bhasposchange.
                        ''' </summary>
                        Friend Sub SetGp(oldgp As Long, newgp As Long)
                            Me.oldgp = oldgp
                            Me.newgp = newgp
                            If newgp < oldgp AndAlso newgp <> 0 Then
                                hasNegativeValues = True
                            End If
                            If newgp > oldgp Then
                                bhasposchange = True
                            End If
                        End Sub

                        ''' <summary>
                        ''' Any change in the cashable value, up or down, counts as a positive
                        ''' change and never as a negative one.
                        ''' </summary>
                        Friend Sub SetCashable(oldval As Long, newval As Long)
                            If newval <> oldval Then
                                bhasposchange = True
                            End If
                        End Sub

                        ''' <summary>
                        ''' For the ordinary counters, a decrease marks negative and an increase
                        ''' marks positive. Equal values leave both flags untouched.
                        ''' </summary>
                        Friend Sub Setotherval(oldval As Long, newval As Long)
                            If newval < oldval Then
                                hasNegativeValues = True
                            Else
                                If newval > oldval Then
                                    bhasposchange = True
                                End If
                            End If
                        End Sub

                        Public ReadOnly Property NewgamesPlayedWaszero As Boolean
                            Get
                                Return newgp = 0
                            End Get
                        End Property
                    End Class

                    ''' <summary>
                    ''' With no previous reading, every field is treated as new, so only
                    ''' bhasposchange is set. Otherwise each counter is compared with the matching
                    ''' field of the previous reading, using the rules of its Set method.
                    ''' </summary>
                    Public Function FindDiffs(lastmeter As LastMeterdataLogic) As ResultDiffs
                        Dim r As New ResultDiffs
                        If lastmeter Is Nothing Then
                            r.bhasposchange = True
                        Else
                            With lastmeter
                                r.SetGp(.GamesPlayed, GamesPlayed)
                                r.Setotherval(.Credit_Cash, Credit_Cash)
                                r.Setotherval(.Credit_Electronic, Credit_Electronic)
                                r.Setotherval(.Debit_Non_Electronic, Debit_Non_Electronic)
                                r.Setotherval(.Debit_Electronic, Debit_Electronic)
                                r.Setotherval(.HandpayAndVoucher, HandpayAndVoucher)
                                r.Setotherval(.Turnover, Turnover)
                                r.Setotherval(.GameAndSAPWon, GameAndSAPWon)
                                r.SetCashable(.Cashable, Cashable)

                            End With

                        End If
                        Return r
                    End Function

                    ''' <summary>
                    ''' Returns True when any counter rose or cashable changed, and False by default
                    ''' when none did. Unlike FindDiffs, any drop in games played, including a drop
                    ''' to zero, sets hasnegativevalues. That argument is only ever set to True
                    ''' here, so the caller must pass it in as False.
                    ''' </summary>
                    Public Function HasResultDiffs(lastmeter As LastMeterdataLogic, ByRef hasnegativevalues As Boolean) As Boolean
                        Dim l As Long
                        If lastmeter Is Nothing Then
                            HasResultDiffs = True
                        Else
                            With lastmeter
                                ' Each counter is handled the same way. A positive delta makes the
                                ' result True, and a negative one flags negative values without
                                ' changing the result. Example: GamesPlayed 100 to 95 flags
                                ' negative, and Turnover 1000 to 1200 makes the result True.
                                l = GamesPlayed - .GamesPlayed
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = Credit_Cash - .Credit_Cash
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = Credit_Electronic - .Credit_Electronic
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = Debit_Non_Electronic - .Debit_Non_Electronic
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = Debit_Electronic - .Debit_Electronic
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = HandpayAndVoucher - .HandpayAndVoucher
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = Turnover - .Turnover
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                l = GameAndSAPWon - .GameAndSAPWon
                                If l > 0 Then
                                    HasResultDiffs = True
                                ElseIf l < 0 Then
                                    hasnegativevalues = True
                                End If
                                ' Cashable has no negative case, so any nonzero delta in either
                                ' direction counts as a difference.
                                l = Cashable - .Cashable
                                If l <> 0 Then
                                    HasResultDiffs = True
                                End If
                            End With

                        End If

                    End Function

                    ''' <summary>
                    ''' Builds a new reading whose counters are this reading's values minus the
                    ''' AMC's values. Identity fields and ReadTimeDate stay at their defaults on the
                    ''' result, and UpdateTime is taken from the AMC.
                    ''' </summary>
                    Public Function GetDecrementvalues(ajustedDownamc As AMC) As MeterdataLogic
                        Dim r As New MeterdataLogic

                        r.Credit_Cash = Credit_Cash - ajustedDownamc.Credit_Cash
                        r.HandpayAndVoucher = HandpayAndVoucher - ajustedDownamc.HandpayAndVoucher

                        r.Credit_Electronic = Credit_Electronic - ajustedDownamc.Credit_Electronic
                        r.GamesPlayed = GamesPlayed - ajustedDownamc.GamesPlayed
                        r.Debit_Non_Electronic = Debit_Non_Electronic - ajustedDownamc.Debit_Non_Electronic
                        ' Debit_Electronic is reduced by the AMC's ElectronicFundsIn, and Cashable
                        ' by the AMC's Netdiff, rather than by fields of the same name.
                        r.Debit_Electronic = Debit_Electronic - ajustedDownamc.ElectronicFundsIn
                        r.Turnover = Turnover - ajustedDownamc.Turnover
                        r.GameAndSAPWon = GameAndSAPWon - ajustedDownamc.GameAndSAPWon
                        r.Cashable = Cashable - ajustedDownamc.Netdiff
                        r.UpdateTime = ajustedDownamc.UpdateTime
                        r.ci = ci
                        Return r
                    End Function

                    ''' <summary>
                    ''' Parses with Newtonsoft's DeserializeObject. Any exception is logged when a
                    ''' logger is given and then swallowed, so callers must expect Nothing on
                    ''' malformed input.
                    ''' </summary>
                    Public Shared Function Deserialise(jsonstring As String, logger As LoggingClass) As MeterdataLogic
                        Try
                            Return DeserializeObject(Of MeterdataLogic)(jsonstring)

                        Catch ex As Exception
                            If logger IsNot Nothing Then
                                logger.LogException("Deserialise MeterdataLogic", ex)
                            End If
                        End Try
                        Return Nothing

                    End Function

                    ''' <summary>
                    ''' Builds a compact text of all counters with short labels, each preceded by a
                    ''' space. It is used by ToString for logging.
                    ''' </summary>
                    Public ReadOnly Property Valuesdata As String
                        Get
                            Dim ret As String = ""
                            ret &= " cash " & CStr(Cashable)
                            ret &= " cc " & CStr(Credit_Cash)
                            ret &= " hpv " & CStr(HandpayAndVoucher)
                            ret &= " tu " & CStr(Turnover)
                            ret &= " gp " & CStr(GamesPlayed)
                            ret &= " dne " & CStr(Debit_Non_Electronic)
                            ret &= " de " & CStr(Debit_Electronic)
                            ret &= " ce " & CStr(Credit_Electronic)
                            ret &= " gsw " & CStr(GameAndSAPWon)

                            Return ret
                        End Get
                    End Property

                    Public Overrides Function ToString() As String
                        Return Valuesdata
                    End Function
                    ''' <summary>
                    ''' The following properties pass straight through to the base members so that
                    ''' this type satisfies the ICsvMessage interfaces. MsgTypeName is mapped onto
                    ''' Name, and UpdateTime implements updatedTime.
                    ''' </summary>
                    Public Property EgmPk As Integer Implements NMPApp.ICsvMessagewithsiteid.EgmPk
                    Public Property Site_ID As Integer Implements NMPApp.ICsvMessagewithsiteid.Site_ID
                    Public Overrides Property egmElectronicId As String Implements NMPApp.ICsvMessage.egmElectronicId
                        Get
                            Return MyBase.egmElectronicId
                        End Get
                        Set(value As String)
                            MyBase.egmElectronicId = value
                        End Set
                    End Property
                    Public Overrides Property interfaceId As String Implements NMPApp.ICsvMessage.interfaceId
                        Get
                            Return MyBase.interfaceId
                        End Get
                        Set(value As String)
                            MyBase.interfaceId = value
                        End Set
                    End Property
                    Public Overrides Property VenueId As String Implements NMPApp.ICsvMessage.VenueId
                        Get
                            Return MyBase.VenueId
                        End Get
                        Set(value As String)
                            MyBase.VenueId = value
                        End Set
                    End Property
                    Public Overrides Property UpdateTime As Date Implements NMPApp.ICsvMessage.updatedTime
                        Get
                            Return MyBase.UpdateTime
                        End Get
                        Set(value As Date)
                            MyBase.UpdateTime = value
                        End Set
                    End Property
                    Public Property MsgTypeName As String Implements NMPApp.ICsvMessage.MsgTypeName
                        Get
                            Return Name
                        End Get
                        Set(value As String)
                            Name = value
                        End Set
                    End Property
                    Public Overrides Property Message_ID As Long Implements NMPApp.ICsvMessage.Message_ID
                        Get
                            Return MyBase.Message_ID
                        End Get
                        Set(value As Long)
                            MyBase.Message_ID = value
                        End Set
                    End Property
                    Public Overrides Property ReadTimeDate As Date Implements NMPApp.ICsvMessage.ReadTimeDate
                        Get
                            Return MyBase.ReadTimeDate
                        End Get
                        Set(value As Date)
                            MyBase.ReadTimeDate = value
                        End Set
                    End Property

                    ''' <summary>
                    ''' Holds the per-counter deltas between this reading (the parent) and an
                    ''' earlier one, plus the elapsed time between them. The validation properties
                    ''' below read only these public fields, so any code that changes the fields
                    ''' affects later checks.
                    ''' </summary>
                    Public Class Differences
                        Private _parent As MeterdataLogic
                        Private _StoredLastmetedData As LastMeterdataLogic
                        Public GamesPlayed As Long
                        Public Credit_Cash As Long
                        Public Credit_Electronic As Long
                        Public Debit_Non_Electronic As Long
                        Public Debit_Electronic As Long
                        Public HandpayAndVoucher As Long
                        Public Turnover As Long
                        Public GameAndSAPWon As Long
                        Public Cashable As Long
                        Public Timediff As TimeSpan = TimeSpan.Zero
                        ''' <summary>
                        ''' Set only by the LastMeterdataLogic constructor. The MeterdataLogic
                        ''' constructor leaves it Nothing, so WasDataInterrupted is then False.
                        ''' </summary>
                        Private _rd As Rundates
                        Private Property LastGp As Long

                        ''' <summary>
                        ''' Accepts a games-played delta that is zero or positive. A negative delta
                        ''' is also accepted when no counter rose and at least one value changed, as
                        ''' AllDiffsareNegative decides.
                        ''' </summary>
                        Public ReadOnly Property IsGPOK As Boolean
                            Get
                                If GamesPlayed >= 0 Then
                                    Return True
                                ElseIf AllDiffsareNegative Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End Get
                        End Property

                        ''' <summary>
                        ''' Used when comparing against another MeterdataLogic. Timediff here runs
                        ''' from that reading's UpdateTime to the current clock, not between the two
                        ''' readings.
                        ''' </summary>
                        Public Sub New(parent As MeterdataLogic, adl As MeterdataLogic)
                            _parent = parent
                            GamesPlayed = parent.GamesPlayed - adl.GamesPlayed
                            Debit_Electronic = parent.Debit_Electronic - adl.Debit_Electronic
                            Debit_Non_Electronic = parent.Debit_Non_Electronic - adl.Debit_Non_Electronic
                            Credit_Electronic = parent.Credit_Electronic - adl.Credit_Electronic
                            HandpayAndVoucher = parent.HandpayAndVoucher - adl.HandpayAndVoucher
                            Credit_Cash = parent.Credit_Cash - adl.Credit_Cash
                            GameAndSAPWon = parent.GameAndSAPWon - adl.GameAndSAPWon
                            Timediff = Now - adl.UpdateTime
                            Cashable = parent.Cashable - adl.Cashable
                            Turnover = parent.Turnover - adl.Turnover
                            _rd = Nothing
                            LastGp = adl.GamesPlayed
                        End Sub

                        ''' <summary>
                        ''' Used when comparing against the stored last meter. Timediff is the
                        ''' parent's ReadTimeDate minus the stored ReadTime, and the run dates are
                        ''' taken so interruption checks can apply.
                        ''' </summary>
                        Public Sub New(parent As MeterdataLogic, lastmeter As LastMeterdataLogic)
                            _parent = parent
                            GamesPlayed = parent.GamesPlayed - lastmeter.GamesPlayed
                            Debit_Electronic = parent.Debit_Electronic - lastmeter.Debit_Electronic
                            Debit_Non_Electronic = parent.Debit_Non_Electronic - lastmeter.Debit_Non_Electronic
                            Credit_Electronic = parent.Credit_Electronic - lastmeter.Credit_Electronic
                            HandpayAndVoucher = parent.HandpayAndVoucher - lastmeter.HandpayAndVoucher
                            Credit_Cash = parent.Credit_Cash - lastmeter.Credit_Cash
                            GameAndSAPWon = parent.GameAndSAPWon - lastmeter.GameAndSAPWon
                            Timediff = parent.ReadTimeDate - lastmeter.ReadTime
                            Cashable = parent.Cashable - lastmeter.Cashable
                            Turnover = parent.Turnover - lastmeter.Turnover
                            _rd = lastmeter.GetLastRunDates()
                            LastGp = lastmeter.GamesPlayed
                        End Sub

                        Public ReadOnly Property HasAnyDifferences As Boolean
                            Get
                                Return GamesPlayed <> 0 Or Credit_Cash <> 0 Or Credit_Electronic <> 0 Or Debit_Non_Electronic <> 0 Or Debit_Electronic <> 0 Or HandpayAndVoucher <> 0 Or Turnover <> 0 Or GameAndSAPWon <> 0 Or Cashable <> 0
                            End Get
                        End Property

                        ''' <summary>
                        ''' Cashable is left out, so a cashable decrease alone does not make this
                        ''' False.
                        ''' </summary>
                        Public ReadOnly Property AllDiffsAreNonnegative As Boolean
                            Get
                                Return GamesPlayed >= 0 And Credit_Cash >= 0 And Credit_Electronic >= 0 And Debit_Non_Electronic >= 0 And Debit_Electronic >= 0 And HandpayAndVoucher >= 0 And Turnover >= 0 And GameAndSAPWon >= 0
                            End Get
                        End Property

                        ''' <summary>
                        ''' True when no counter went up and at least one value, Cashable included,
                        ''' changed. Cashable is not tested for being positive, so a change in
                        ''' cashable alone, e.g. +5 with all other deltas 0, also gives True.
                        ''' </summary>
                        Public ReadOnly Property AllDiffsareNegative As Boolean
                            Get
                                Dim ret As Boolean = True
                                If GamesPlayed > 0 Then
                                    ret = False
                                End If
                                If Credit_Cash > 0 Then
                                    ret = False
                                End If
                                If Credit_Electronic > 0 Then
                                    ret = False
                                End If
                                If Debit_Electronic > 0 Then
                                    ret = False
                                End If
                                If Debit_Non_Electronic > 0 Then
                                    ret = False
                                End If
                                If HandpayAndVoucher > 0 Then
                                    ret = False
                                End If
                                If Turnover > 0 Then
                                    ret = False
                                End If
                                If GameAndSAPWon > 0 Then
                                    ret = False
                                End If
                                If Not HasAnyDifferences Then
                                    ret = False
                                End If
                                Return ret
                            End Get
                        End Property

                        ''' <summary>
                        ''' Caches the result of CheckIfDifferencesAreOk on first read. Changes made
                        ''' to the public delta fields afterwards are not seen by DiffsAreOk.
                        ''' </summary>
                        Private _DiffsAreOk As Boolean? = Nothing
                        Public ReadOnly Property DiffsAreOk As Boolean
                            Get
                                If Not _DiffsAreOk.HasValue Then
                                    _DiffsAreOk = CheckIfDifferencesAreOk()
                                End If
                                Return _DiffsAreOk.Value
                            End Get
                        End Property

                        ''' <summary>
                        ''' Cashable is excluded, so a change only in cashable is not a positive
                        ''' change here.
                        ''' </summary>
                        Public ReadOnly Property HasPositiveChange As Boolean
                            Get
                                Return GamesPlayed > 0 Or Credit_Cash > 0 Or Credit_Electronic > 0 Or Debit_Non_Electronic > 0 Or Debit_Electronic > 0 Or HandpayAndVoucher > 0 Or Turnover > 0 Or GameAndSAPWon > 0
                            End Get
                        End Property

                        Public Function WasDataInterrupted() As Boolean
                            If _rd IsNot Nothing AndAlso _rd.WasInterrupted Then
                                Return True
                            Else
                                Return False
                            End If
                        End Function

                        ''' <summary>
                        ''' Checks only upper bounds. Games played is tested against gpMax and the
                        ''' seven money counters against othermax, while Cashable is never tested.
                        ''' </summary>
                        Private Function ValuesareTooLarge(gpMax As Long, othermax As Long) As Boolean
                            If GamesPlayed > gpMax Then
                                Return True
                            ElseIf Credit_Cash > othermax Then
                                Return True
                            ElseIf Credit_Electronic > othermax Then
                                Return True
                            ElseIf Debit_Electronic > othermax Then
                                Return True
                            ElseIf Debit_Non_Electronic > othermax Then
                                Return True
                            ElseIf HandpayAndVoucher > othermax Then
                                Return True
                            ElseIf Turnover > othermax Then
                                Return True
                            ElseIf GameAndSAPWon > othermax Then
                                Return True
                            Else
                                Return False
                            End If
                        End Function

                        ''' <summary>
                        ''' Checks run in order and the first failure rejects. A parent with zero
                        ''' games played is rejected outright. After an interruption, limits are
                        ''' tight (100 games, 100000 for other counters). Any negative delta is
                        ''' rejected, and finally the loose limits apply (10000 games, 10000000
                        ''' others). Example: games +50 with turnover +200000 fails if the data was
                        ''' interrupted but passes otherwise.
                        ''' </summary>
                        Public Function CheckIfDifferencesAreOk() As Boolean
                            If _parent.GamesPlayed = 0 Then
                                Return False
                            ElseIf WasDataInterrupted() AndAlso ValuesareTooLarge(100, 100000) Then
                                Return False
                            ElseIf GamesPlayed < 0 Or GamesPlayed > 10000 Then
                                Return False
                            ElseIf Credit_Cash < 0 Then
                                Return False
                            ElseIf Credit_Electronic < 0 Then
                                Return False
                            ElseIf Debit_Non_Electronic < 0 Then
                                Return False
                            ElseIf Debit_Electronic < 0 Then
                                Return False
                            ElseIf HandpayAndVoucher < 0 Then
                                Return False
                            ElseIf Turnover < 0 Then
                                Return False
                            ElseIf GameAndSAPWon < 0 Then
                                Return False
                            Else
                                Return Not ValuesareTooLarge(10000, 10000000)
                            End If
                        End Function

                        ''' <summary>
                        ''' Produces a log line with the parent's update and read times, the elapsed
                        ''' seconds to two decimals, the last and new games played, any run dates,
                        ''' and then every delta.
                        ''' </summary>
                        Public Overrides Function ToString() As String
                            Dim ret As String = String.Empty
                            If _parent IsNot Nothing Then
                                ret &= _parent.UpdateTime.ToString("HH:mm:ss") & " "
                                ret &= " RT " & _parent.ReadTimeDate.ToString("HH:mm:ss") & " "
                                ret &= "TD " & Timediff.TotalSeconds.ToString("F2") & " "
                                ret &= "LGP " & CStr(LastGp) & " "
                                ret &= "NewGP " & CStr(_parent.GamesPlayed) & " "
                            End If
                            If _rd IsNot Nothing Then
                                ret &= _rd.ToString() & " "
                            End If
                            ret &= "GP " & CStr(GamesPlayed) & " CC " & CStr(Credit_Cash) & " CE " & CStr(Credit_Electronic) & " DNE " & CStr(Debit_Non_Electronic) & " DE " & CStr(Debit_Electronic) & " HPV " & CStr(HandpayAndVoucher) & " TU " & CStr(Turnover) & " GSW " & CStr(GameAndSAPWon) & " CASH " & CStr(Cashable)
                            Return ret
                        End Function

                        Public ReadOnly Property Valuesdata As String
                            Get
                                Dim ret As String = ""
                                ret &= " cash " & CStr(Cashable)
                                ret &= " cc " & CStr(Credit_Cash)
                                ret &= " hpv " & CStr(HandpayAndVoucher)
                                ret &= " tu " & CStr(Turnover)
                                ret &= " gp " & CStr(GamesPlayed)
                                ret &= " dne " & CStr(Debit_Non_Electronic)
                                ret &= " de " & CStr(Debit_Electronic)
                                ret &= " ce " & CStr(Credit_Electronic)
                                ret &= " gsw " & CStr(GameAndSAPWon)
                                ret &= " netdiff " & CStr(Netdiff)

                                Return ret
                            End Get
                        End Property

                        ''' <summary>
                        ''' Combines the deltas into one net figure: wins and debits are added,
                        ''' turnover and credits are taken away. Example: GameAndSAPWon 500,
                        ''' Turnover 1000, Credit_Cash 200 and the rest 0 gives 500 - 1000 - 200 =
                        ''' -700.
                        ''' </summary>
                        Public ReadOnly Property Netdiff As Long
                            Get
                                Return GameAndSAPWon + Debit_Electronic + Debit_Non_Electronic - Turnover - Credit_Electronic - Credit_Cash - HandpayAndVoucher
                            End Get
                        End Property
                    End Class
                End Class

                Partial Public Class tmslistHolder

                    Private _parent As ADLHolder

                    ''' <summary>
                    ''' Loads member sessions not yet finished that were updated in the 20 minutes
                    ''' before the last update time, limited to the ID range the partial list getter
                    ''' covers. It then splits them into batches of twenty, indexes them by session,
                    ''' groups them into AMC lists and updates each list whose machine has a holder.
                    ''' </summary>
                    Public Shared Sub BuildMembersessions(egmdict As EgmDictionary)
                        Dim minmaxes As EgmDictionary.PartialEgmListGetter.Minmax = egmdict.PartialListGetter.MaxMinvalues
                        Dim ti As Date = ServiceFuncs.SI.LastUpdatetime
                        log(" BuildMembersessions2 LastUpdatetime " & ti.AusLongDate)
                        ' Caps the reference time at the current clock so that a future timestamp
                        ' does not shift the 20-minute window forward.
                        If ti > Now Then
                            ti = Now
                            log(" BuildMembersessions2 use now  " & ti.AusLongDate)
                        End If
                        Dim tlst As List(Of TMSCompare) = TempMemSessDirectSv.Inst.GetAllLatestNotfinished(Of TMSCompare)(ti.AddMinutes(-20), minmaxes.MinId, minmaxes.MaxID)
                        egmdict.PartialListGetter.AddDatafound(tlst, "BuildMembersessions")
                        Dim tmsl As ListBuider
                        Dim tlist As New List(Of ListBuider)
                        Dim acclist As New List(Of TMSCompare)
                        Dim dictbymemsess As New Dictionary(Of Integer, tmslistHolder)
                        Dim i As Integer

                        log("GetAllLatestNotfinished count " & tlst.Count)
                        Dim iset As New List(Of Integer)

                        For Each tvl As TMSCompare In tlst

                            ' A new batch starts every twentieth item. The previous batch is
                            ' stored first if it has entries, so the first pass at i = 0 only
                            ' creates the empty list. Example: 45 sessions give batches of 20, 20
                            ' and 5.
                            If i Mod 20 = 0 Then
                                If acclist.Count > 0 Then
                                    tmsl = New ListBuider(0, acclist, egmdict)
                                    tlist.Add(tmsl)
                                End If

                                acclist = New List(Of TMSCompare)
                            End If
                            acclist.Add(tvl)

                            i += 1
                        Next
                        ' Stores the last partial or full batch, which the loop itself never
                        ' flushes. This builder gets the total count as its first argument, while
                        ' the earlier ones get 0.
                        If acclist.Count > 0 Then
                            tmsl = New ListBuider(i, acclist, egmdict)
                            tlist.Add(tmsl)
                        End If

                        log("ListBuider count " & tlist.Count)
                        Dim amclistdict As New Dictionary(Of Integer, TMSCompare.TMSList.AMCList)

                        ' All batches register in dictbymemsess before any is added to
                        ' amclistdict, because the second pass receives that dictionary and needs
                        ' every session already in it.
                        For Each tmsl In tlist
                            tmsl.AddTotmsHolder(dictbymemsess)
                        Next
                        For Each tmsl In tlist
                            tmsl.AddTodict(amclistdict, ti, dictbymemsess)
                        Next
                        Dim nd As Boolean
                        ' Only lists whose machine is in the dictionary are updated. The loop
                        ' stops at the first update that sets nd, which leaves the remaining lists
                        ' unprocessed in this run.
                        For Each amc As TMSCompare.TMSList.AMCList In amclistdict.Values

                            Dim egmh As EGMHolder = egmdict.GetHolder(amc.EGM_ID)
                            If egmh IsNot Nothing Then
                                amc.UpdateTMsFromList3(nd)
                                If nd Then
                                    Exit For
                                End If
                            End If


                        Next
                        ' Restarts the logging window once more than two minutes have passed since
                        ' it last started. log keeps writing until this runs, and then stays
                        ' silent for the next two minutes.
                        If _lasttLog.AddMinutes(2) < SI.GetDate Then
                            _lasttLog = SI.GetDate
                        End If

                    End Sub

                    Public ReadOnly Property Lst As List(Of TMSCompare)
                        Get
                            Return _lst
                        End Get
                    End Property
                    ''' <summary>
                    ''' Walks the session list in order and passes each entry the one after it, or
                    ''' Nothing for the last, so the time stage can take the next session into
                    ''' account. Entries more than ninety seconds before the AMC are skipped. The
                    ''' walk stops once an entry takes the AMC or bshouldreload is set.
                    ''' </summary>
                    Public Sub UpdateFromAMC(amc As AMC, site As Site, ByRef bshouldreload As Boolean)
                        Dim nextmem As TMSCompare = Nothing
                        Dim curmem As TMSCompare
                        For i As Integer = 0 To _lst.Count - 1
                            If i < _lst.Count - 1 Then
                                nextmem = _lst(i + 1)
                            Else
                                nextmem = Nothing
                            End If
                            curmem = _lst(i)
                            Dim ts As TMSCompare.TimeStage = curmem.GetTimeStage(amc, site, nextmem)
                            If ts <> TMSCompare.TimeStage.MoreThanNinetySecsBefore Then

                                If curmem.AddOneAMC3(ts, amc, site, bshouldreload) OrElse bshouldreload Then
                                    Exit For
                                End If
                            End If


                        Next
                    End Sub

                    ''' <summary>
                    ''' Writes the message only before the first logging window starts (the 1900
                    ''' sentinel) or after two minutes since the last start. _lasttLog is only moved
                    ''' forward by BuildMembersessions.
                    ''' </summary>
                    Public Shared Sub log(msg As String)
                        If _lasttLog = #1/1/1900# Then
                            SI.LogInDebug2(msg)

                        ElseIf _lasttLog.AddMinutes(2) < SI.GetDate Then
                            SI.LogInDebug2(msg)

                        End If
                    End Sub
                    Private Shared _lasttLog As Date = #1/1/1900#
                    ''' <summary>
                    ''' Reaches the site two levels up the parent chain, through this holder's
                    ''' parent and that parent's parent.
                    ''' </summary>
                    Private ReadOnly Property Site As Site
                        Get
                            Return _parent._parent.Site_parent
                        End Get
                    End Property
                End Class
            End Class
        End Class


    End Class


End Class
