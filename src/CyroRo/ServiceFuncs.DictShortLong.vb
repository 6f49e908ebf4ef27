' Collects meter records (AMC) for one machine into two sets keyed by PrimaryKey, a long set
' spanning linked sessions and a short set, and turns them into totals. Records arrive through the
' Add methods or through the two Find methods, which load rows by long-session id and write
' long-session ids back onto the records and the session. Init must run before the Find methods
' because they use the stored session object. GetAlltotalsNew groups each set by Session_ID to
' build the totals objects. TotalsIamlsession stores amounts as whole hundredths and offers views
' divided by 100.
Imports ProtocolLibInterfaces
Imports DAL
Imports DAL.OBJ
Imports System.Data.SqlClient
Imports CyroRo.ServiceFuncs.Overriders
Imports MsgDecodeSettings
Imports MsgDecoding
Imports CR.Logging
Imports SQLLib
Imports System.ComponentModel
Imports CR.Core
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.ClipboardSource.SpreadsheetML
Imports UpgraderApp.UpgraderConsts
Imports System.Security.Cryptography
Imports DevExpress.Pdf.Native.BouncyCastle.Utilities
Imports System.Runtime.CompilerServices
Imports DevExpress.Office.PInvoke
Imports System.Security.Policy
Imports CR.ThreadClasses
Imports NMP.DAL.OBJ
Imports CR.Serialization
Imports NMP.DAL.OBJ.AACurrentMeterData


Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class EGMHolder

            Partial Public Class ADLHolder


                Partial Public Class AllsessionHolder

                    Partial Public Class AllSesTotals


                        ''' <summary>
                        ''' Totals over the long-set records up to and including the last one that
                        ''' has funds out, filled by GetAlltotalsNew.
                        ''' </summary>
                        Public AmTotals As New TotalsIamlsession
                        ''' <summary>
                        ''' Delegates to MultiOrSingle, so it throws a NullReferenceException if
                        ''' MultiOrSingle was never assigned.
                        ''' </summary>
                        Public Shadows Function ToString() As String
                            Return MultiOrSingle.ToString

                        End Function


                    End Class

                    Friend Class DictShortLong
                        ''' <summary>
                        ''' Records for the long session, keyed by PrimaryKey.
                        ''' LastFundsOutLongsessionIndex counts positions in this dictionary's
                        ''' enumeration.
                        ''' </summary>
                        Dim _dictLongSession As New Dictionary(Of Object, AMC)
                        Dim _egm_id As Integer
                        Dim _sess As ADLTempSessionLogic
                        Dim _dictshortSession As New Dictionary(Of Object, AMC)
                        ''' <summary>
                        ''' Starts at a sentinel value that means no date has been seen yet.
                        ''' AddToShortSession only raises it.
                        ''' </summary>
                        Dim _MaxDate As New Date(599266080000000000)
                        ''' <summary>
                        ''' Holds the same sentinel until the first short-set record arrives.
                        ''' Compare and AddToShortSession test for that exact value, so the three
                        ''' literals must stay equal.
                        ''' </summary>
                        Dim _MinDate As New Date(599266080000000000)

                        ''' <summary>
                        ''' Position in _dictLongSession of the last record added through
                        ''' AddToLongSession with HasFundsout set. A value of -1 means no such
                        ''' record, so GetAlltotalsNew leaves AmTotals empty.
                        ''' </summary>
                        Public LastFundsOutLongsessionIndex As Integer = -1
                        ''' <summary>
                        ''' Result of GettallIno: the last long-set record with cash in, plus the
                        ''' keys of every long-set record that has tickets out matched to a
                        ''' funds-out.
                        ''' </summary>
                        Public Class InfoFromall
                            Public LastCashIn As AMC
                            Public AllTicketOutPks As New List(Of Long)


                        End Class

                        ''' <summary>
                        ''' Builds MultiOrSingle from the long set and Single from the short set. In
                        ''' each case the records are regrouped by Session_ID through
                        ''' DictBySessionAfterBreaks. Only the short-set totals receive the egm; the
                        ''' long-set totals get Nothing. AmTotals is then filled from the leading
                        ''' slice of the long set.
                        ''' </summary>
                        Friend Function GetAlltotalsNew(egm As DAL.OBJ.EGM) As AllSesTotals


                            Dim retAll As New AllSesTotals
                            Dim dbs As New DictBySessionAfterBreaks


                            For Each amcItem In _dictLongSession.Values
                                dbs.Add(amcItem.Session_ID, amcItem)
                            Next

                            retAll.MultiOrSingle = New AdlNMSesTotalsNew(dbs.GetSessssionDicts(False), Nothing)
                            ' A fresh grouping object is needed so short-set records are not
                            ' merged with the long-set ones added above.
                            dbs = New DictBySessionAfterBreaks
                            For Each amcItem In _dictshortSession.Values
                                dbs.Add(amcItem.Session_ID, amcItem)
                            Next

                            retAll.Single = New AdlNMSesTotalsNew(dbs.GetSessssionDicts(True), egm)

                            Dim lst As New List(Of AMC)

                            ' Takes positions 0 through LastFundsOutLongsessionIndex in
                            ' enumeration order. For example, if AddToLongSession saw a funds-out
                            ' record when the dictionary held 3 entries, the index is 3 and the
                            ' loop copies 4 records. Records added later by the Find methods do
                            ' not move the index.
                            For ij = 0 To LastFundsOutLongsessionIndex
                                lst.Add(_dictLongSession.Values(ij))
                            Next

                            If lst.Count > 0 Then
                                retAll.AmTotals.AddFromlst(lst)
                            End If

                            Dim ideorall = retAll.MultiOrSingle.IsMultisession

                            Return retAll

                        End Function

                        ''' <summary>
                        ''' For each short-set record whose ResetNo equals the machine's current PMS
                        ''' ResetNo, computes a ticket/cash delta and applies it to the PMS. Records
                        ''' from other resets are skipped.
                        ''' </summary>
                        Public Sub UpdatepmsAdjustCash(egm As EGMLogic)

                            Dim lst As New List(Of Temp.TWGDLogic)
                            For Each amcItem In _dictshortSession.Values


                                If amcItem.ResetNo = egm.PMS.ResetNo Then
                                    ' The result object is chosen by the site parent and the
                                    ' record's Debit_Non_Electronic, and then yields the delta for
                                    ' this record.
                                    Dim ash = AMC.TicketCashResult.getresult(egm.Site_Parent, amcItem.Debit_Non_Electronic).GetPmDelta(amcItem)
                                    egm.PMS.AdjustTicketcash(ash)

                                End If
                            Next

                        End Sub

                        ReadOnly Property MinDate As Date
                            Get
                                Return _MinDate
                            End Get
                        End Property

                        ReadOnly Property MaxDate As Date
                            Get
                                Return _MaxDate
                            End Get
                        End Property

                        ''' <summary>
                        ''' Must be called before FindSessionINAdjustLongSessionsAddToDict or
                        ''' FindSessionOutAdjustLongSessionsAddToDict, since both call methods on
                        ''' _sess.
                        ''' </summary>
                        Friend Sub Init(session As ADLTempSessionLogic, egm_id As Integer)
                            _egm_id = egm_id
                            _sess = session
                        End Sub

                        ''' <summary>
                        ''' Ignores duplicate keys entirely, so a repeated record changes neither
                        ''' the set nor the date range.
                        ''' </summary>
                        Public Sub AddToShortSession(amc As AMC)
                            If Not _dictshortSession.ContainsKey(amc.PrimaryKey) Then
                                _dictshortSession.Add(amc.PrimaryKey, amc)

                                ' MaxDate starts at the sentinel and only moves up, so an
                                ' UpdateTime earlier than the sentinel never replaces it.
                                If _MaxDate < amc.UpdateTime Then
                                    _MaxDate = amc.UpdateTime
                                End If
                                ' On the first record the minimum is taken as-is. The early exit
                                ' skips the comparison below, which is not needed for a single
                                ' value.
                                If _MinDate = New Date(599266080000000000) Then
                                    _MinDate = amc.UpdateTime
                                    Exit Sub
                                End If

                                If _MinDate > amc.UpdateTime Then
                                    _MinDate = amc.UpdateTime
                                End If

                            End If
                        End Sub

                        ''' <summary>
                        ''' Widens the caller's range with this holder's range, so many holders can
                        ''' be folded into one MaxDate/MinDate pair. A caller minimum still at the
                        ''' sentinel counts as unset and is replaced outright. A local minimum at
                        ''' the sentinel leaves the caller's minimum untouched.
                        ''' </summary>
                        Friend Sub Compare(ByRef refMaxDate As Date, ByRef refMinDate As Date)
                            If _MaxDate > refMaxDate Then
                                refMaxDate = _MaxDate
                            End If

                            If _MinDate <> New Date(599266080000000000) Then
                                If refMinDate = New Date(599266080000000000) Then
                                    refMinDate = _MinDate

                                    Exit Sub
                                End If
                                If _MinDate < refMinDate Then
                                    refMinDate = _MinDate
                                End If

                            End If

                        End Sub


                        ''' <summary>
                        ''' Records the funds-out index before adding, so Count at that moment is
                        ''' the new record's position. With 0 entries, a funds-out record gets index
                        ''' 0. Duplicate keys change nothing, including the index.
                        ''' </summary>
                        Public Sub AddToLongSession(amc As AMC)
                            If Not _dictLongSession.ContainsKey(amc.PrimaryKey) Then
                                If amc.HasFundsout Then

                                    LastFundsOutLongsessionIndex = _dictLongSession.Count

                                End If
                                _dictLongSession.Add(amc.PrimaryKey, amc)
                            End If
                        End Sub


                        ''' <summary>
                        ''' Scans the long set once in enumeration order. LastCashIn ends up as the
                        ''' last record with positive Cash_In, or Nothing if there is none.
                        ''' </summary>
                        Public ReadOnly Property GettallIno As InfoFromall
                            Get
                                Dim retinfo As New InfoFromall

                                For Each amcItem In _dictLongSession.Values
                                    If amcItem.Cash_In > 0 Then
                                        retinfo.LastCashIn = amcItem
                                    End If
                                    ' The cash-in check runs before this skip, so records without
                                    ' matched tickets out still count toward LastCashIn.
                                    If amcItem.TicketsOut = 0 OrElse amcItem.MatchedFundsOut_ID = 0 Then Continue For

                                    retinfo.AllTicketOutPks.Add(amcItem.PrimaryKey)

                                Next

                                Return retinfo
                            End Get
                        End Property

                        ReadOnly Property Sess As ADLTempSessionLogic
                            Get
                                Return _sess
                            End Get
                        End Property

                        ''' <summary>
                        ''' Loads every stored row for the given long-session id, including current
                        ''' rows, and adds the ones not yet held. If any rows were found, each held
                        ''' record whose LongSession_ID differs is re-saved with that id, and the
                        ''' session is stamped with it too. Returns the Session_ID of the last
                        ''' loaded row, or -1 when nothing was loaded.
                        ''' </summary>
                        Public Function FindSessionINAdjustLongSessionsAddToDict(longsessionIdin As Long) As Long
                            Dim lng = DAL.OBJ.AACurrentMeterData.DB.GetDataByLongsession(Of AMC)(longsessionIdin, DAL.OBJ.AACurrentMeterData.DBF.IncludeCurrent.Include)


                            Dim lastamc As AMC = Nothing

                            For Each amcItem In lng.Values
                                ' The last row is tracked even when it is already in the set, so
                                ' the return value reflects the loaded data rather than only the
                                ' newly added rows.
                                lastamc = amcItem

                                If _dictLongSession.ContainsKey(amcItem.PrimaryKey) Then
                                    Continue For
                                End If
                                _dictLongSession.Add(amcItem.PrimaryKey, amcItem)
                            Next

                            ' The relabelling covers the whole long set, not only the rows just
                            ' loaded, so records added earlier are also moved onto this long
                            ' session.
                            If lng.Count > 0 Then
                                For Each amcItem In _dictLongSession.Values
                                    If amcItem.LongSession_ID = longsessionIdin Then

                                        Continue For
                                    End If
                                    amcItem.SaveLongsessionid(longsessionIdin)
                                    _sess.SaveLongsessionId(longsessionIdin)
                                Next

                            End If

                            If lastamc IsNot Nothing Then
                                Return lastamc.Session_ID
                            End If


                            Return -1

                        End Function

                        ''' <summary>
                        ''' Loads rows stored under sessionout as their long-session id. Each row
                        ''' not yet held is added and relabelled with the current session's
                        ''' Session_ID, and the session is saved with that id. Rows already held are
                        ''' left unchanged. Returns the last loaded row's Session_ID, or -1 if none.
                        ''' </summary>
                        Public Function FindSessionOutAdjustLongSessionsAddToDict(sessionout As Long) As Long
                            Dim lng = DAL.OBJ.AACurrentMeterData.DB.GetDataByLongsession(Of AMC)(sessionout, DAL.OBJ.AACurrentMeterData.DBF.IncludeCurrent.Include)

                            Dim lastamc As AMC = Nothing

                            For Each amcItem In lng.Values
                                lastamc = amcItem

                                If _dictLongSession.ContainsKey(amcItem.PrimaryKey) Then
                                    Continue For
                                End If
                                _dictLongSession.Add(amcItem.PrimaryKey, amcItem)

                                amcItem.SaveLongsessionid(_sess.Session_ID)
                                _sess.SaveLongsessionId(_sess.Session_ID)

                            Next

                            If lastamc IsNot Nothing Then
                                Return lastamc.Session_ID
                            End If


                            Return -1
                        End Function

                        ''' <summary>
                        ''' Exposes a live view of the short set, so it reflects later additions.
                        ''' </summary>
                        ReadOnly Property ShortSessionValues As Dictionary(Of Object, AMC).ValueCollection
                            Get
                                Return _dictshortSession.Values
                            End Get
                        End Property


                        ''' <summary>
                        ''' Saves every record, including ones already in the set, and then adds
                        ''' only keys not yet present. Unlike AddToShortSession, this leaves MinDate
                        ''' and MaxDate unchanged.
                        ''' </summary>
                        Public Sub AddToShortsessions(lst As List(Of AMC))
                            For Each amcItem In lst
                                amcItem.SaveMe()
                                If Not _dictshortSession.ContainsKey(amcItem.PrimaryKey) Then
                                    _dictshortSession.Add(amcItem.PrimaryKey, amcItem)
                                End If


                            Next
                        End Sub

                        ''' <summary>
                        ''' In the multisession case this returns the distinct Session_IDs of the
                        ''' long set. Otherwise it returns only the first short-set record's
                        ''' Session_ID, or an empty list. Either way the result is sorted ascending.
                        ''' </summary>
                        Private Function GetSessionList(multisession As Boolean) As List(Of Long)
                            Dim lst As New List(Of Long)

                            If multisession Then
                                For Each amcItem In _dictLongSession.Values
                                    If lst.Contains(amcItem.Session_ID) Then
                                        Continue For

                                    End If
                                    lst.Add(amcItem.Session_ID)
                                Next
                            Else
                                For Each amcItem In _dictshortSession.Values
                                    lst.Add(amcItem.Session_ID)
                                    Exit For
                                Next
                            End If


                            lst.Sort()
                            Return lst

                        End Function
                        Public Overrides Function ToString() As String
                            Return "long count " & _dictLongSession.Count & " short count " & _dictshortSession.Count
                        End Function

                    End Class

                    Partial Public Class TotalsIamlsession
                        Implements NMPApp.IAMLSessionTotals


                        Public Property ElectronicFundsIn As Long Implements NMPApp.IAMLSessionTotals.ElectronicFundsIn
                        Public Property Debit_Non_Electronic As Long Implements NMPApp.IAMLSessionTotals.Debit_Non_Electronic
                        Public Property HandpayAndVoucher As Long Implements NMPApp.IAMLSessionTotals.HandpayAndVoucher
                        Public Property Credit_Cash As Long Implements NMPApp.IAMLSessionTotals.Credit_Cash
                        Public Property Credit_Electronic As Long Implements NMPApp.IAMLSessionTotals.Credit_Electronic
                        Public Property TotalTurnover As Long Implements NMPApp.IAMLSessionTotals.TotalTurnover
                        Public Property TotalGamesandSAPWon As Long Implements NMPApp.IAMLSessionTotals.TotalGamesandSAPWon
                        Public Property TotalGamesPlayed As Long Implements NMPApp.IAMLSessionTotals.TotalGamesPlayed
                        Public Property TicketedFundsOut As Long Implements NMPApp.IAMLSessionTotals.TicketedFundsOut
                        Public Property TicketedFundsIn As Long Implements NMPApp.IAMLSessionTotals.TicketedFundsIn
                        Public Property CashTransferedBeteweenSessions As Long Implements NMPApp.IAMLSessionTotals.CashTransferedBeteweenSessions
                        Public Property LastTicketedFundsOut As Long Implements NMPApp.IAMLSessionTotals.LastTicketedFundsOut
                        Public Property TotalTicketsIn As Long Implements NMPApp.IAMLSessionTotals.TotalTicketsIn

                        ''' <summary>
                        ''' Session ids behind IsMultiSession.
                        ''' </summary>
                        Private _lstSession As New List(Of Long)
                        Private _lstamc As New List(Of AMC)
                        ''' <summary>
                        ''' Decimal view of CashTransferedBeteweenSessions. CLng rounds half to
                        ''' even, so 0.125 becomes 12.5 and is stored as 12.
                        ''' </summary>
                        Property TotalCashTransferedBeteweenSessionsDec As Double
                            Get
                                Return CashTransferedBeteweenSessions / 100
                            End Get
                            Set(value As Double)
                                CashTransferedBeteweenSessions = CLng(value * 100)
                            End Set
                        End Property

                        ''' <summary>
                        ''' Turnover in units divided by 100, per game played, with 0 when no games
                        ''' were played. For example, TotalTurnover 10000 over 50 games gives 100.0
                        ''' / 50 = 2.0.
                        ''' </summary>
                        Public ReadOnly Property AverageBet As Double
                            Get
                                If TotalGamesPlayed > 0 Then
                                    Return TurnoverDec / TotalGamesPlayed
                                End If
                                Return 0.0
                            End Get
                        End Property

                        Property TicketedfundsInDec As Double
                            Get
                                Return TicketedFundsIn / 100
                            End Get
                            Set(value As Double)
                                ' The Double result is converted implicitly to Long, which rounds
                                ' to the nearest whole hundredth. The other decimal setters below
                                ' behave the same way.
                                TicketedFundsIn = value * 100
                            End Set
                        End Property

                        Property TicketedfundsOutDec As Double
                            Get
                                Return TicketedFundsOut / 100
                            End Get
                            Set(value As Double)
                                TicketedFundsOut = value * 100
                            End Set
                        End Property

                        Property TurnoverDec As Double
                            Get
                                Return TotalTurnover / 100
                            End Get
                            Set(value As Double)
                                TotalTurnover = value * 100
                            End Set
                        End Property

                        Property GameAndSAPWonDec As Double
                            Get
                                Return TotalGamesandSAPWon / 100
                            End Get
                            Set(value As Double)
                                TotalGamesandSAPWon = value * 100
                            End Set
                        End Property

                        Property CashInDec As Double
                            Get
                                Return Cash_In / 100
                            End Get
                            Set(value As Double)
                                Cash_In = value * 100
                            End Set
                        End Property

                        ''' <summary>
                        ''' The getter subtracts ticketed funds out from TotalFundsOut. The setter
                        ''' adds them back and stores the result in HandpayAndVoucher. For example,
                        ''' a value of 10.0 with TicketedFundsOut 500 stores 1500.
                        ''' </summary>
                        Property FundsOutNotToEGMDec As Double
                            Get
                                Return (TotalFundsOut - TicketedFundsOut) / 100
                            End Get
                            Set(value As Double)
                                HandpayAndVoucher = value * 100 + TicketedFundsOut
                            End Set
                        End Property

                        ''' <summary>
                        ''' Derived rather than stored: it is Debit_Non_Electronic minus
                        ''' TicketedFundsIn. With Debit_Non_Electronic 5000 and TicketedFundsIn 2000
                        ''' it reads 3000. Setting 3000 writes back 5000, so TicketedFundsIn should
                        ''' be set first or the stored debit will be off.
                        ''' </summary>
                        Public Property Cash_In As Long
                            Get
                                Return Debit_Non_Electronic - TicketedFundsIn
                            End Get
                            Set(value As Long)
                                Debit_Non_Electronic = value + TicketedFundsIn
                            End Set
                        End Property

                        ''' <summary>
                        ''' Builds a brace-wrapped, multi-line log entry of the raw totals, which
                        ''' are not divided by 100, followed by a blank line. It reads the machine
                        ''' id and session ids from alls.MultiOrSingle, so that object and its EGM
                        ''' must be set.
                        ''' </summary>
                        Public Function gettotallog(creation As String, bilgacreated As Boolean, totalrating As Double, alls As AllSesTotals) As String
                            Dim retval As String = ""
                            retval += "{"
                            retval &= "reason :" & creation
                            retval &= " rating " & totalrating
                            If bilgacreated Then retval += " Ilga Created "
                            retval &= " Machine :" & alls.MultiOrSingle.EGM.MachineID
                            retval &= " Update Time :" & LastUpdateTime.AusShortTime & vbNewLine
                            retval &= " Cash_In : " & Me.Cash_In
                            retval &= " FundsOut : " & FundsOut
                            retval &= " TicketedFundsIn : " & Me.TicketedFundsIn & vbNewLine
                            retval &= " Debit_Non_Electronic : " & Me.Debit_Non_Electronic
                            retval &= " Debit_Electronic : " & ElectronicFundsIn
                            retval &= " HandpayAndVoucher : " & Me.HandpayAndVoucher & vbNewLine
                            retval &= " Credit_Cash : " & Credit_Cash
                            retval &= " Credit_Electronic : " & Credit_Electronic
                            retval &= " Turnover : " & Me.TotalTurnover & vbNewLine
                            retval &= " GameAndSAPWon : " & Me.TotalGamesandSAPWon
                            retval &= " Ticketsout : " & Me.TicketedFundsOut
                            retval &= " GamesPlayed : " & Me.TotalGamesPlayed
                            retval &= " SessionIDs : " & alls.MultiOrSingle.SessionIDs & vbNewLine
                            retval &= " LongSesionId: " & LongSession_ID
                            retval &= " CashTransferedBeteweenSessions " & Me.CashTransferedBeteweenSessions
                            retval &= " LastTicketedFundsOut " & Me.LastTicketedFundsOut
                            retval &= "}"
                            retval &= vbNewLine & vbNewLine

                            Return retval
                        End Function


                        ''' <summary>
                        ''' True only when _lstSession holds two or more ids. An empty or
                        ''' single-entry list counts as single-session.
                        ''' </summary>
                        ReadOnly Property IsMultiSession As Boolean
                            Get
                                Return _lstSession.Count > 1
                            End Get
                        End Property

                    End Class
                End Class
            End Class
        End Class

    End Class


End Class
