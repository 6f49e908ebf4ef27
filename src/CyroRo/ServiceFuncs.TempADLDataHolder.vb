' Matches a gaming machine's meter readings against readings from other sessions, and builds test
' meter-reading messages. TempADLDataHolder loads meter rows from the database for a time window
' taken from a set of sessions. It indexes those rows per site by the last three digits of their
' handpay/voucher and non-electronic debit amounts. Its two search methods query the database by a
' three-digit amount suffix, keep the candidates that match the current reading exactly, by last
' four digits or by suffix, and let the current reading pick the closest.
' AlertBuilder.TestValuesBuilder writes one-field-per-line meter-reading text, either from the
' holder's last ADL snapshot or from meter updater objects. BuildDummystring chooses between the
' two from configuration flags, and both holder-based builders need Holder set first.
Imports CR.ThreadClasses
Imports CR.Logging
Imports pscore
Imports NMPDAL
Imports SQLLib.Serv
Imports System.Data.SqlClient
Imports SULogic
Imports UpgraderApp
Imports CR
Imports DAL.Serv
Imports DAL.OBJ
Imports pslogic
Imports CyroRo.ServiceFuncs.CSVTranslater
Imports System.Collections.Generic
Imports DAL
Imports CR.Tools
Imports CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder
Imports DAL.OBJ.MetersDirectionFlag
Imports SMSender
Imports CR.Logging.Log.OBJ


Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent

    Partial Public Class PMMachineInfoHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class TempADLDataHolder

            ''' <summary>
            ''' Per-site index keyed by Site_ID; each AmcHolderHpay buckets that site's loaded rows
            ''' by the last three digits of HandpayAndVoucher.
            ''' </summary>
            Private _dictHandpayVoucher As New Dictionary(Of Integer, AmcHolderHpay)
            ''' <summary>
            ''' Per-site index keyed by Site_ID; each AmcholderdebNonElect buckets that site's rows
            ''' by the last three digits of Debit_Non_Electronic.
            ''' </summary>
            Private _dictDebitNonElect As New Dictionary(Of Integer, AmcholderdebNonElect)

            ''' <summary>
            ''' Finds the time range covered by the given sessions, narrows it by five minutes at
            ''' each end and loads every meter row in that window into both per-site indexes. The
            ''' date 1900-01-01 marks a bound as not set; if either bound still holds it after the
            ''' loop, nothing is loaded and both indexes stay empty.
            ''' </summary>
            Public Sub New(dictals As Dictionary(Of Long, EGMHolder.ADLHolder.AllsessionHolder))
                Dim minval As Date = New Date(1900, 1, 1)
                Dim maxval As Date = New Date(1900, 1, 1)
                ' The checks below rely on this loop having moved the bounds away from the
                ' 1900-01-01 marker; an empty dictionary leaves both unchanged.
                For Each avalue In dictals.Values
                    avalue.AmcDdict.Compare(minval, maxval)
                Next
                ' Example: a range of 10:00 to 12:00 becomes 10:05 to 11:55, so readings at the
                ' very edges of the sessions are left out. maxval is only shifted when minval was
                ' set.
                If minval <> New Date(1900, 1, 1) Then
                    minval = minval.AddMinutes(5)
                    If maxval <> New Date(1900, 1, 1) Then
                        maxval = maxval.AddMinutes(-5)
                    End If
                End If
                If minval <> New Date(1900, 1, 1) AndAlso maxval <> New Date(1900, 1, 1) Then
                    Dim amcdictadl = DAL.OBJ.AACurrentMeterData.DB.ZGetByDates(Of TempADLDataHolder.AMCthis)(maxval, minval)
                    ' Each row goes into both indexes of its site; a site holder is created the
                    ' first time its Site_ID appears, so later rows of that site share it.
                    For Each kvalue In amcdictadl.Values
                        If Not _dictHandpayVoucher.ContainsKey(kvalue.Site_ID) Then
                            _dictHandpayVoucher.Add(kvalue.Site_ID, New AmcHolderHpay(kvalue.Site_ID))
                        End If
                        _dictHandpayVoucher(kvalue.Site_ID).Add(kvalue)

                        If Not _dictDebitNonElect.ContainsKey(kvalue.Site_ID) Then
                            _dictDebitNonElect.Add(kvalue.Site_ID, New AmcholderdebNonElect(kvalue.Site_ID))
                        End If
                        _dictDebitNonElect(kvalue.Site_ID).Add(kvalue)

                    Next
                End If
            End Sub
            ''' <summary>
            ''' Returns the last three decimal digits as an integer, so leading zeros are lost:
            ''' 12345 gives 345, 12005 gives 5, 12000 gives 0, and a value of three characters or
            ''' fewer is returned whole (50 gives 50). A minus sign survives only in short text: -50
            ''' gives -50, -12345 gives 345.
            ''' </summary>
            Public Function GetLasigits(amountmax As Long) As Integer
                Dim alast As String = amountmax.ToString
                If alast.Length > 3 Then
                    alast = alast.Substring(alast.Length - 3)
                End If
                Dim i0 As Integer
                If IsNumeric(alast) Then
                    i0 = Integer.Parse(alast)

                Else
                    i0 = 0
                End If
                Return i0
            End Function
            ''' <summary>
            ''' String form of GetLasigits that keeps leading zeros: 12005 gives "005", 50 gives
            ''' "50". The search methods pass this form to the database lookups.
            ''' </summary>
            Public Function GetLasigitsasstring(amountmax As Long) As String
                Dim alast As String = amountmax.ToString
                If alast.Length > 3 Then
                    alast = alast.Substring(alast.Length - 3)
                End If

                Return alast
            End Function
            ''' <summary>
            ''' Looks for rows whose funds-out amounts (handpay/voucher or electronic credit) match
            ''' the current reading's non-electronic debit. The database is queried with the debit's
            ''' last three digits, FoutComparer filters the hits, and Findclosest on the current
            ''' reading picks among the survivors. Returns Nothing when the debit is not positive,
            ''' the query finds nothing, or no hit passes the filter.
            ''' </summary>
            Public Function ZSearchAllFundsOutLessthan(ByVal amdCurrent As EGMHolder.ADLHolder.AMC, CurrentSessionId As Long) As AMCthis
                Dim adebitamount As Long = amdCurrent.Debit_Non_Electronic
                Dim foundamc As AMCthis = Nothing

                If adebitamount > 0 Then
                    Dim astringtosearch = GetLasigitsasstring(adebitamount)

                    Dim dictallmatched As Dictionary(Of Object, AMCthis) = DAL.OBJ.AACurrentMeterData.DB.GetAmcFundsoutByAmount(Of AMCthis)(amdCurrent, astringtosearch)

                    If dictallmatched.Count > 0 Then
                        Dim listcloseones As New List(Of AMCthis)
                        Dim aFoutComparer As New FoutComparer(amdCurrent)
                        ' Example: a debit of 12,345 searches with "345"; a hit with
                        ' HandpayAndVoucher 2,345 passes FoutComparer on the shared last four
                        ' digits, while one of 45 fails every test unless its electronic credit
                        ' matches.
                        For Each candidate In dictallmatched.Values.ToList
                            If aFoutComparer.Compare(candidate) = True Then
                                listcloseones.Add(candidate)
                            End If
                        Next
                        If listcloseones.Count > 0 Then
                            foundamc = amdCurrent.Findclosest(listcloseones)
                            ' Logged on each successful match, with the count of raw hits before
                            ' filtering.
                            SI.LogAlways(amdCurrent.ToString & " found matched funds out amount " & foundamc.ToString & " count was " & dictallmatched.Count)
                        End If
                    End If
                End If
                Return foundamc
            End Function
            ''' <summary>
            ''' Mirror of ZSearchAllFundsOutLessthan: starts from the current reading's
            ''' HandpayAndVoucher and queries funds-in rows by its last three digits. It keeps the
            ''' candidates whose Debit_Non_Electronic passes FinComparer, then chooses the closest.
            ''' Returns Nothing when the amount is not positive or no candidate survives.
            ''' </summary>
            Public Function ZSearchDebitNonelectronic(ByVal amdCurrent As EGMHolder.ADLHolder.AMC, CurrentSessionId As Long) As AMCthis
                Dim ahandpay As Long = amdCurrent.HandpayAndVoucher
                Dim foundfinalamc As AMCthis = Nothing
                If ahandpay > 0 Then
                    Dim astringtosearch As String = GetLasigitsasstring(ahandpay)

                    Dim dictallmatched As Dictionary(Of Object, AMCthis) = DAL.OBJ.AACurrentMeterData.DB.GetAmcFundsinByAmount(Of AMCthis)(amdCurrent, astringtosearch)

                    If dictallmatched.Count > 0 Then
                        Dim listcloseones As New List(Of AMCthis)
                        Dim aFinComparer As New FinComparer(amdCurrent)
                        For Each candidate In dictallmatched.Values
                            If aFinComparer.Compare(candidate) = True Then
                                listcloseones.Add(candidate)
                            End If
                        Next
                        If listcloseones.Count > 0 Then
                            foundfinalamc = amdCurrent.Findclosest(listcloseones)
                            SI.LogAlways(amdCurrent.ToString & " found matched funds in amount" & foundfinalamc.ToString & " count was " & dictallmatched.Count)
                        End If
                    End If
                End If
                Return foundfinalamc
            End Function

            ''' <summary>
            ''' Decides whether a candidate's HandpayAndVoucher or Credit_Electronic corresponds to
            ''' the non-electronic debit captured at construction. Tests run in order and the first
            ''' success returns True: exact equality; equal last four digits when both have at least
            ''' four characters; then the candidate amount forming the tail of a longer debit, when
            ''' it has three or more characters.
            ''' </summary>
            Public Class FoutComparer
                Dim dne As Long
                ''' <summary>
                ''' Character count of the debit text; a minus sign counts as a character.
                ''' </summary>
                Dim dnelen As Integer
                Public Sub New(ByVal amc As EGMHolder.ADLHolder.AMC)
                    dne = amc.Debit_Non_Electronic
                    dnelen = dne.ToString.Length
                End Sub
                Public Function Compare(amc As EGMHolder.ADLHolder.AMC) As Boolean
                    Dim hv As Long = amc.HandpayAndVoucher
                    If dne = hv Then
                        Return True
                    End If
                    Dim cela As Long = amc.Credit_Electronic
                    If dne = cela Then
                        Return True
                    End If

                    Dim lenhv = hv.ToString.Length
                    Dim lenCela = cela.ToString.Length
                    ' Example: debit 123,450 and handpay 3,450 match here on "3450"; a debit of
                    ' 999 skips this block because it has fewer than four digits.
                    If dnelen >= 4 Then
                        Dim last4 As String = dne.ToString.Substring(dnelen - 4)
                        If lenhv >= 4 Then
                            Dim checkthis = hv.ToString.Substring(lenhv - 4)
                            If checkthis = last4 Then
                                Return True
                            End If
                        End If
                        If lenCela >= 4 Then
                            Dim checkthis = cela.ToString.Substring(lenCela - 4)
                            If checkthis = last4 Then
                                Return True
                            End If
                        End If
                    End If
                    ' Suffix test: debit 12,345 with handpay 345 compares "345" with "345" and
                    ' matches; a handpay of 45 has only two digits and is not tried.
                    If dnelen > lenhv AndAlso lenhv > 2 Then
                        Dim temp = dne.ToString.Substring(dnelen - lenhv)
                        If hv.ToString = temp Then
                            Return True
                        End If
                    End If
                    If dnelen > lenCela AndAlso lenCela > 2 Then
                        Dim temp = dne.ToString.Substring(dnelen - lenCela)
                        If cela.ToString = temp Then
                            Return True
                        End If
                    End If
                    Return False
                End Function
            End Class

            ''' <summary>
            ''' Reverse of FoutComparer: the current reading's HandpayAndVoucher and
            ''' Credit_Electronic are captured, and each candidate's Debit_Non_Electronic is tested
            ''' against them. The ordered rules are the same: exact equality, shared last four
            ''' digits, then a captured amount of three or more characters forming the tail of the
            ''' longer debit.
            ''' </summary>
            Public Class FinComparer
                Dim hpv As Long
                Dim hpvlen As Long
                Dim celen As Integer
                Dim ce As Long
                Public Sub New(amc As EGMHolder.ADLHolder.AMC)
                    hpv = amc.HandpayAndVoucher
                    hpvlen = hpv.ToString.Length

                    ce = amc.Credit_Electronic
                    celen = ce.ToString.Length
                End Sub
                Public Function Compare(amc As EGMHolder.ADLHolder.AMC) As Boolean
                    Dim dne As Long = amc.Debit_Non_Electronic
                    Dim dnelen As Integer = dne.ToString.Length
                    If dne = hpv Then
                        Return True
                    End If
                    If dne = ce Then
                        Return True
                    End If


                    If dnelen >= 4 Then
                        Dim last4 As String = dne.ToString.Substring(dnelen - 4)
                        If hpvlen >= 4 Then
                            Dim checkthis = hpv.ToString.Substring(hpvlen - 4)
                            If checkthis = last4 Then
                                Return True
                            End If
                        End If
                        If celen >= 4 Then
                            Dim checkthis = ce.ToString.Substring(celen - 4)
                            If checkthis = last4 Then
                                Return True
                            End If
                        End If
                    End If
                    ' Example: captured handpay 250 and candidate debit 1,250 give dnelen 4 and
                    ' hpvlen 3, so the debit's last three characters "250" are compared and match.
                    If dnelen > hpvlen AndAlso hpvlen > 2 Then
                        Dim temp = dne.ToString.Substring(dnelen - hpvlen)
                        If hpv.ToString = temp Then
                            Return True
                        End If
                    End If
                    If dnelen > celen AndAlso celen > 2 Then
                        Dim temp = dne.ToString.Substring(dnelen - celen)
                        If ce.ToString = temp Then
                            Return True
                        End If
                    End If
                    Return False

                End Function

            End Class

            ''' <summary>
            ''' Per-site bucket of rows keyed by the integer last three digits of HandpayAndVoucher.
            ''' Rows whose key is 0 (zero itself, or amounts ending in 000 such as 5,000) are not
            ''' stored, so lookups never return them.
            ''' </summary>
            Private Class AmcHolderHpay
                Protected _dictd As Dictionary(Of Integer, List(Of AMCthis)) = New Dictionary(Of Integer, List(Of AMCthis))
                Protected _siteId As Integer
                Public Sub New(siteid As Integer)
                    _siteId = siteid
                End Sub
                Friend Overridable Sub Add(amc As AMCthis)

                    Dim iamcval As Integer = amc.GetHandpayLasigits
                    If iamcval <> 0 Then
                        If Not _dictd.ContainsKey(iamcval) Then
                            _dictd.Add(iamcval, New List(Of AMCthis))
                        End If
                        _dictd(iamcval).Add(amc)
                    End If
                End Sub

                ''' <summary>
                ''' Returns the first row in insertion order within the ival bucket that is from
                ''' another session, updated within [dateMin, datemax] and unmatched
                ''' (MatchedMeterData_ID = 0). Exact amounts are preferred; only if none qualifies
                ''' does the second pass run. Returns Nothing for an unknown key or no qualifying
                ''' row.
                ''' </summary>
                Public Function GetHPayByAmount(ival As Integer, amount As Long, sessionid As Long, dateMin As Date, datemax As Date) As EGMHolder.ADLHolder.AMC

                    If _dictd.ContainsKey(ival) Then
                        For Each ilista In _dictd(ival)
                            If ilista.HandpayAndVoucher = amount Then
                                If ilista.Passtest(sessionid, dateMin, datemax) Then
                                    If ilista.MatchedMeterData_ID = 0 Then
                                        Return ilista
                                    End If
                                End If
                            End If
                        Next
                        ' Fallback pass: any qualifying row whose HandpayAndVoucher is below the
                        ' requested amount, e.g. 250 or 1,250 for a request of 2,250 in bucket
                        ' 250.
                        For Each ilista In _dictd(ival)
                            If ilista.Session_ID <> sessionid Then
                                If ilista.HandpayAndVoucher < amount Then
                                    If ilista.Passtest(sessionid, dateMin, datemax) Then
                                        If ilista.MatchedMeterData_ID = 0 Then
                                            Return ilista
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                    Return Nothing
                End Function
            End Class
            ''' <summary>
            ''' Same bucketing keyed on Debit_Non_Electronic instead; the overridden Add fills the
            ''' base class's dictionary.
            ''' </summary>
            Private Class AmcholderdebNonElect
                Inherits AmcHolderHpay

                Public Sub New(siteid As Integer)
                    MyBase.New(siteid)
                End Sub

                Friend Overrides Sub Add(amc As AMCthis)
                    Dim iamcval As Integer = amc.GetdebitNonelectLastdicgits
                    If iamcval <> 0 Then
                        If Not _dictd.ContainsKey(iamcval) Then
                            _dictd.Add(iamcval, New List(Of AMCthis))
                        End If
                        _dictd(iamcval).Add(amc)
                    End If
                End Sub

                ''' <summary>
                ''' Returns the first qualifying row with exactly the requested debit, otherwise the
                ''' first with a larger debit. Qualifying means another session, UpdateTime in range
                ''' and MatchedFundsOut_ID = 0. Unlike GetHPayByAmount, the fallback accepts larger
                ''' amounts, not smaller ones.
                ''' </summary>
                Public Function GetDneByAmount(ival As Integer, amount As Long, sessionid As Long, dateMin As Date, datemax As Date) As EGMHolder.ADLHolder.AMC

                    If _dictd.ContainsKey(ival) Then
                        For Each ilista In _dictd(ival)
                            If ilista.Debit_Non_Electronic = amount Then
                                If ilista.Passtest(sessionid, dateMin, datemax) Then
                                    If ilista.MatchedFundsOut_ID = 0 Then
                                        Return ilista
                                    End If
                                End If
                            End If
                        Next
                        For Each ilista In _dictd(ival)

                            If ilista.Debit_Non_Electronic > amount Then
                                If ilista.Passtest(sessionid, dateMin, datemax) Then
                                    If ilista.MatchedFundsOut_ID = 0 Then
                                        Return ilista
                                    End If
                                End If
                            End If
                        Next

                    End If
                    Return Nothing
                End Function
            End Class

            ''' <summary>
            ''' Meter row type loaded by the holder; it adds the window test and the three-digit
            ''' keys used for bucketing.
            ''' </summary>
            Public Class AMCthis
                Inherits EGMHolder.ADLHolder.AMC
                Public Sub New()
                    MyBase.New()
                End Sub
                ''' <summary>
                ''' True only for rows from a different session whose UpdateTime lies in the
                ''' inclusive range datemin to datemax.
                ''' </summary>
                Public Function Passtest(sessionid As Long, datemin As Date, datemax As Date) As Boolean
                    If Session_ID <> sessionid Then
                        If UpdateTime >= datemin Then
                            If UpdateTime <= datemax Then
                                Return True
                            End If
                        End If
                    End If
                    Return False
                End Function
                ''' <summary>
                ''' Same three-digit rule as GetLasigits, applied to HandpayAndVoucher; this is the
                ''' bucket key in AmcHolderHpay.
                ''' </summary>
                Public Function GetHandpayLasigits() As Integer
                    Dim astring As String = HandpayAndVoucher.ToString
                    If astring.Length > 3 Then
                        astring = astring.Substring(astring.Length - 3)
                    End If
                    Dim i0 As Integer
                    If IsNumeric(astring) Then
                        i0 = Integer.Parse(astring)
                    Else
                        i0 = 0
                    End If
                    Return i0
                End Function
                ''' <summary>
                ''' Same three-digit rule applied to Debit_Non_Electronic; this is the bucket key in
                ''' AmcholderdebNonElect.
                ''' </summary>
                Public Function GetdebitNonelectLastdicgits() As Integer
                    Dim astring As String = Debit_Non_Electronic.ToString
                    If astring.Length > 3 Then
                        astring = astring.Substring(astring.Length - 3)
                    End If
                    Dim i0 As Integer

                    If IsNumeric(astring) Then
                        i0 = Integer.Parse(astring)
                    Else
                        i0 = 0
                    End If

                    Return i0
                End Function
                ''' <summary>
                ''' Short text used in the search log lines, joining the handpay/voucher amount, the
                ''' non-electronic debit and the update time.
                ''' </summary>
                Public Overrides Function ToString() As String
                    Dim ahpandvouc As String = " HandpayAndVoucher" & HandpayAndVoucher
                    Dim debnon As String = " Debit_Non_Electronic " & Debit_Non_Electronic
                    Dim amotime As String = " Update time " & UpdateTimeString
                    Return ahpandvouc & debnon & amotime
                End Function

            End Class

        End Class

        Partial Public Class AlertBuilder
            Private _TestValuesBuider As TestValuesBuilder
            ''' <summary>
            ''' Creates the test builder with this AlertBuilder as parent and no holder; Holder must
            ''' be assigned before readings can be built.
            ''' </summary>
            Public Sub New()
                MyBase.New()
                _TestValuesBuider = New TestValuesBuilder(Me)
            End Sub
            Partial Public Class TestValuesBuilder
                Private _parent As AlertBuilder
                Private _holder As EGMHolder
                Private _site As Site

                ''' <summary>
                ''' Builds a meter-reading message from the holder's last ADL snapshot. Each
                ''' cumulative meter is the snapshot value plus the matching WatchGroupData
                ''' increment, e.g. snapshot turnover 1,000 plus wgd turnover 50 gives 1,050. Cash
                ''' and electronic credits are copied from the snapshot unchanged, and Cashable is
                ''' the wgd value alone. Returns an empty string when no holder is set.
                ''' </summary>
                Private Function lBuildDummystringAdldata(wgd As WatchGroupData) As String
                    If Me.Holder Is Nothing Then
                        Return ""
                    End If
                    Dim adl As EGMHolder.ADLHolder.LastMeterdataLogic = Holder.ADL.LastAdlNew

                    Dim aEgm As EGM
                    Dim pmi As PMMachineInfo = Holder.PMMachineInfo

                    ' The watch group's own EGM is used when present; otherwise the machine info's
                    ' parent EGM.
                    If wgd.IEgm_Parent Is Nothing Then
                        aEgm = pmi.EGM_Parent
                    Else
                        aEgm = CType(wgd.IEgm_Parent, EGM)
                    End If


                    Dim PMI_Props As PMMachineInfo.lProp = DAL.OBJ.PMMachineInfo.Prop

                    Dim Akl As String
                    Dim ares As String
                    ares = "{" & vbCr
                    ares &= NV("Name", "MeterReading", True)
                    ' The message ID follows on from the last one recorded for the machine; the
                    ' group ID is fixed.
                    ares &= NVL("Message_ID", pmi.LastMessageID + 1, True)
                    ares &= NVL("MessageGroup_ID", 7747, True)
                    ares &= NVD("ReadTime", wgd.UpdateTime, True)
                    ares &= NV("from.venueId", _site.VenueId, True)
                    ares &= NV("from.egmElectronicId", aEgm.egmElectronicId, True)
                    ares &= NVD("from.updatedTime", wgd.UpdateTime, True)

                    Akl = "protocol.FundsIn.Debit.NonElectronic"

                    ares &= NVL(Akl, adl.Debit_Non_Electronic + wgd.Cash_In, True)

                    Akl = "protocol.FundsIn.Debit.Electronic"

                    ares &= NVL(Akl, adl.Debit_Electronic + wgd.ElectronicFundsIn, True)
                    Akl = "protocol.FundsOut.Credit.Cash"
                    ares &= NVL(Akl, adl.Credit_Cash, True)

                    Akl = "protocol.FundsOut.Credit.HandpayAndVoucher"
                    ares &= NVL(Akl, adl.HandpayAndVoucher + wgd.FundsOut, True)
                    Akl = "protocol.FundsOut.Credit.Electronic"
                    ares &= NVL(Akl, adl.Credit_Electronic, True)

                    Akl = "protocol.GamePlay.Debit.GameAndSAPWon"
                    ares &= NVL(Akl, adl.GameAndSAPWon + wgd.GameAndSAPWon, True)

                    Akl = "protocol.GamePlay.Credit.Turnover"
                    ares &= NVL(Akl, adl.Turnover + wgd.Turnover, True)

                    Akl = "protocol.GamePlay.NonMonetary.GamesPlayedCount"
                    ares &= NVL(Akl, adl.GamesPlayed + wgd.GamesPlayed, True)

                    Akl = "protocol.Credit.Credit.Cashable"
                    ' The last field is written without a trailing comma so the closing brace ends
                    ' a complete object.
                    ares &= NVL(Akl, wgd.Cashable, False)

                    ares &= "}" & vbCr
                    Return ares

                End Function

                ''' <summary>
                ''' Holder is optional here and may be supplied later through the Holder property.
                ''' </summary>
                Public Sub New(parent As AlertBuilder, Optional holder As EGMHolder = Nothing)
                    MyBase.New()
                    _parent = parent
                    _holder = holder
                End Sub
                Public Sub Init(site As Site)
                End Sub

                ''' <summary>
                ''' Builds a zeroed meter reading for the site's unknown-EGM identifier: fixed
                ''' message ID, read time one minute ago, updated time four months ago and every
                ''' meter 0. It reads _site but not Holder.
                ''' </summary>
                Public Function BuildUnknownEGM() As String
                    Dim aEgm_Id As String = EGMSv.Inst.GetUnknownEGMId(_site)
                    Dim ares As String
                    ares = "{" & vbCr
                    ares &= NV("Name", "MeterReading", True)
                    ' The quoted ID is converted to Long for NVL, so it is written as a bare
                    ' number.
                    ares &= NVL("Message_ID", "55456", True)
                    ares &= NVL("MessageGroup_ID", 7747, True)
                    ares &= NVD("ReadTime", Now.AddMinutes(-1), True)
                    ares &= NV("from.venueId", _site.VenueId, True)
                    ares &= NV("from.egmElectronicId", aEgm_Id, True)
                    ares &= NVD("from.updatedTime", Now.AddMonths(-4), True)

                    ares &= NVL("protocol.FundsIn.Debit.NonElectronic", 0, True)
                    ares &= NVL("protocol.FundsIn.Debit.Electronic", 0, True)
                    ares &= NVL("protocol.FundsOut.Credit.Cash", 0, True)
                    ares &= NVL("protocol.FundsOut.Credit.HandpayAndVoucher", 0, True)
                    ares &= NVL("protocol.FundsOut.Credit.Electronic", 0, True)

                    ares &= NVL("protocol.GamePlay.Debit.GameAndSAPWon", 0, True)
                    ares &= NVL("protocol.GamePlay.Credit.Turnover", 0, True)
                    ares &= NVL("protocol.GamePlay.NonMonetary.GamesPlayedCount", 0, True)

                    ares &= NVL("protocol.Credit.Credit.Cashable", 0, False)

                    ares &= "}" & vbCr
                    Return ares
                End Function

                ''' <summary>
                ''' Both holder-based builders return an empty string while this is Nothing.
                ''' </summary>
                Public Property Holder As EGMHolder
                    Set(value As EGMHolder)
                        _holder = value
                    End Set
                    Get
                        Return _holder
                    End Get
                End Property

                ''' <summary>
                ''' Builds the same message as lBuildDummystringAdldata, but takes current meter
                ''' values from updater objects supplied by the holder's meters data holder.
                ''' Holder.MetersDH must convert to EGMHolder.GetAdFDH, or CType throws
                ''' InvalidCastException.
                ''' </summary>
                Public Function lBuildDummystring(wgd As WatchGroupData) As String
                    If Me.Holder Is Nothing Then
                        Return ""
                    End If
                    Dim aEgm As EGM
                    Dim pmi As PMMachineInfo = Holder.PMMachineInfo

                    If wgd.IEgm_Parent Is Nothing Then
                        aEgm = pmi.EGM_Parent
                    Else
                        aEgm = CType(wgd.IEgm_Parent, EGM)
                    End If


                    Dim cFactory As CSVTranslater.MachineData.IUpgdaterGetter = CType(Holder.MetersDH, EGMHolder.GetAdFDH).GetUpdateHolder()
                    Dim cupdater As EGMHolder.ObjBase
                    Dim PMI_Props As PMMachineInfo.lProp = DAL.OBJ.PMMachineInfo.Prop
                    Dim Akl As String
                    Dim ares As String
                    ares = "{" & vbCr
                    ares &= NV("Name", "MeterReading", True)
                    ares &= NVL("Message_ID", pmi.LastMessageID + 1, True)
                    ares &= NVL("MessageGroup_ID", 7747, True)
                    ares &= NVD("ReadTime", wgd.UpdateTime, True)
                    ares &= NV("from.venueId", _site.VenueId, True)
                    ares &= NV("from.egmElectronicId", aEgm.egmElectronicId, True)
                    ares &= NVD("from.updatedTime", wgd.UpdateTime, True)

                    Akl = "protocol.FundsIn.Debit.NonElectronic"
                    ' If no updater exists for this first meter, the whole reading is abandoned
                    ' and an empty string is returned.
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.FundsIn)
                    If cupdater Is Nothing Then Return ""

                    ' Funds in here adds both cash and ticketed funds in, whereas the ADL path
                    ' adds only Cash_In.
                    ares &= NVL(Akl, cupdater.GetcurrentPlus(wgd.Cash_In + wgd.TicketedFundsIn), True)

                    Akl = "protocol.FundsIn.Debit.Electronic"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.ElectronicFundsIn)

                    ares &= NVL(Akl, cupdater.GetcurrentPlus(wgd.ElectronicFundsIn), True)

                    Akl = "protocol.FundsOut.Credit.Cash"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.FundsOut)

                    ' Cash and electronic funds out get no increment; GetcurrentPlus(0) writes the
                    ' current value.
                    ares &= NVL(Akl, cupdater.GetcurrentPlus(0), True)

                    Akl = "protocol.FundsOut.Credit.HandpayAndVoucher"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.FundsOut)

                    ares &= NVL(Akl, cupdater.GetcurrentPlus(wgd.FundsOut), True)
                    Akl = "protocol.FundsOut.Credit.Electronic"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.FundsOut)

                    ares &= NVL(Akl, cupdater.GetcurrentPlus(0), True)

                    Akl = "protocol.GamePlay.Debit.GameAndSAPWon"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.GameAndSAPWon)

                    ares &= NVL(Akl, cupdater.GetcurrentPlus(wgd.GameAndSAPWon), True)

                    Akl = "protocol.GamePlay.Credit.Turnover"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.Turnover)

                    ares &= NVL(Akl, cupdater.GetcurrentPlus(wgd.Turnover), True)


                    Akl = "protocol.GamePlay.NonMonetary.GamesPlayedCount"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.GamesPlayed)

                    ares &= NVL(Akl, cupdater.GetcurrentPlus(wgd.GamesPlayed), True)

                    Akl = "protocol.Credit.Credit.Cashable"
                    cupdater = cFactory.GetUpdateobject(Akl, PMI_Props.Cashable)

                    ares &= NVL(Akl, wgd.Cashable, False)

                    ares &= "}" & vbCr
                    Return ares
                End Function
                ''' <summary>
                ''' Chooses the source. With USEJSONDATA set, the ADL-snapshot builder runs only
                ''' when SI._reg.BuidNewMeterDataTables is on; otherwise Nothing is returned, not an
                ''' empty string. With USEJSONDATA off, the updater-based builder runs.
                ''' </summary>
                Public Function BuildDummystring(wgd As WatchGroupData) As String
                    If USEJSONDATA Then
                        If SI._reg.BuidNewMeterDataTables Then
                            Return lBuildDummystringAdldata(wgd)
                        End If
                        Return Nothing
                    End If
                    Return lBuildDummystring(wgd)

                End Function
                ''' <summary>
                ''' Writes one "name":"value" line and adds a comma when more fields follow; each
                ''' line ends with a carriage return only.
                ''' </summary>
                Private Function NV(name As String, value As String, bwithcom As Boolean) As String
                    Dim ares As String = ""
                    ares &= JS(name) & ":" & JS(value)
                    If bwithcom Then ares &= ","
                    ares &= vbCr
                    Return ares
                End Function
                ''' <summary>
                ''' Numeric variant: the value is written unquoted, e.g.
                ''' "protocol.GamePlay.Credit.Turnover":1050 followed by a comma.
                ''' </summary>
                Private Function NVL(name As String, value As Long, bwithcom As Boolean) As String
                    Dim ares As String = ""
                    ares &= JS(name) & ":" & value
                    If bwithcom Then ares &= ","
                    ares &= vbCr
                    Return ares
                End Function
            End Class
            ''' <summary>
            ''' Wraps the text in double quotes with no escaping of its contents.
            ''' </summary>
            Private Shared Function JS(str As String) As String
                Return """" & str & """"
            End Function
            Private Function NV(name As String, value As String, bwithcom As Boolean) As String
                Dim ares As String = ""
                ares &= JS(name) & ":" & JS(value)
                If bwithcom Then ares &= ","
                ares &= vbCr
                Return ares
            End Function
            Private Function NVL(name As String, value As Long, bwithcom As Boolean) As String
                Dim ares As String = ""
                ares &= JS(name) & ":" & value
                If bwithcom Then ares &= ","
                ares &= vbCr
                Return ares
            End Function
            ''' <summary>
            ''' Date variant: formats the value with DateFMT.GetExtraLongDate and quotes it.
            ''' </summary>
            Private Function NVD(name As String, value As Date, bwithcom As Boolean) As String
                Dim ares As String = ""
                ares &= JS(name) & ":" & JS(DateFMT.GetExtraLongDate(value))
                If bwithcom Then ares &= ","
                ares &= vbCr
                Return ares
            End Function
            ''' <summary>
            ''' Exposes the builder created in the constructor.
            ''' </summary>
            Public ReadOnly Property TestBuilder As TestValuesBuilder
                Get
                    Return _TestValuesBuider
                End Get
            End Property
        End Class
    End Class

End Class
