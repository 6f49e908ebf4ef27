' Builds report data sources for member-session alerts. Alert rows are fetched, sorted and grouped
' into runs of consecutive rows that share a Session_ID. Each run gets one shared MSObject that
' wraps a session summary, either NewMss or MsOnesessTotals. Sessiondata.Buildfrom then turns each
' run into one report row, scaling money by 100 and working out session times. csvac writes the
' raw rows as a CSV attachment, with an empty line between sessions. Grouping only merges adjacent
' rows, so it relies on the sort placing each session's rows together.
Imports PSDAL.YS2DataContext
Imports DevExpress.XtraPrinting

Imports LorbeZo.ReportObjects
Imports LorbeZo.ReportObjects.MemberSessions

Imports System.Drawing
Imports System.Drawing.Printing

Imports PSApp

Namespace Reportmakers

#Region "Reportmakers"

    ''' <summary>
    ''' Both overrides hand back exactly what the constructor stored. The base builder's session
    ''' keys and date are therefore whatever the caller chose. The list is kept by reference, so
    ''' later changes the caller makes to it are seen here too.
    ''' </summary>
    Public Class MemSessNonAlertBuilder
        Inherits MemsessionBuilderBase

        Protected _lst As List(Of Long)
        Protected _dt As Date
        Public Sub New(ByVal lst As List(Of Long), dt As Date,
                       egmdict As NMPApp.PlaySafe.IEgmdict)
            MyBase.New(egmdict)
            _lst = lst
            _dt = dt
        End Sub

        Protected Overrides Function GetSesssionPKs() As List(Of Long)
            Return _lst
        End Function

        Protected Overrides Function getdate() As Date
            Return _dt
        End Function
    End Class

#End Region

#Region "ReportMaker"

    Public Class SessionReportMaker

        ''' <summary>
        ''' The function has no As clause, so it returns Object; the value is the sorted list
        ''' itself, after every row has been given an MSObject. Worked example: Session_IDs 5, 5, 7
        ''' give MSObject A on the first row, A shared by the second row, a new B on the third row,
        ''' and a count of 2. B is then flagged as the last of several sessions.
        ''' </summary>
        Public Shared Function GetPsalertdatasource(ByVal ad As IPSAData)

            ' Get the rows from the PSAlert table
            '
            Dim l = TempMainArchived.AllWatchGroupData.Inst.GetFromPSAlert(Of WGDMS)(ad)
            ' The sort uses WGDMS's own ordering. The loop below only joins rows that sit next to
            ' each other.
            l.Sort()

            Dim nms As NewMss = Nothing

            ' lsid starts at 0, so the first row opens a new group. If that first row had
            ' Session_ID 0, it would take the Add branch while nms is still Nothing. The first row
            ' must therefore carry a nonzero Session_ID.
            Dim lsid As Long


            Dim mso As MSObject = Nothing
            Dim cnt As Integer
            Dim itm As WGDMS

            For Each itm In l

                ' A change of Session_ID starts a new summary and a new MSObject. The later rows
                ' of the same run reuse that MSObject through mso.
                If itm.Session_ID <> lsid Then
                    nms = New NewMss(itm)
                    itm.MSObject = New MSObject(nms)
                    mso = itm.MSObject
                    cnt += 1
                Else
                    ' For NewMss, Add only moves the finish and last-update times forward to this
                    ' row.
                    nms.Add(itm)
                    itm.MSObject = mso
                End If

                lsid = itm.Session_ID

            Next

            ' Only the MSObject of the final group is flagged, and only when at least two groups
            ' were seen. With a single session the flag stays unset.
            If mso IsNot Nothing AndAlso cnt > 1 Then
                mso.IsLastOfMulti = True
            End If


            ' Net totals are set over the whole grouped list just before it is returned.
            Call WGD.SetNetTotals(l)

            Return l
        End Function

        ''' <summary>
        ''' Minimal session summary. MemberId is empty, so Sessiondata treats the session as
        ''' uncarded. TotaFundsIn and NetWinLoss are 0, HasCardOut is False, and FundsOut stays 0
        ''' unless something sets it.
        ''' </summary>
        Public Class NewMss
            Implements NMPApp.MemSess.IMemberSessionEx

            Private _wgd As WGDMS
            ''' <summary>
            ''' Start time and first update time both come from the run's first row. CardTimeFinish
            ''' keeps the Date default until Add is called, so a single-row run never sets it.
            ''' </summary>
            Public Sub New(ByVal wgd As WGDMS)
                Me.MemberId = ""
                _wgd = wgd
                Me.CardTimeStart = wgd.UpdateTime

                Me.FirstUpdateTime = wgd.UpdateTime
            End Sub

            ''' <summary>
            ''' Rows arrive in sorted order, so after the last Add these times come from the run's
            ''' final row.
            ''' </summary>
            Public Sub Add(ByVal wgd As WGDMS)
                Me.CardTimeFinish = wgd.UpdateTime
                Me.LastWGDUpdateTime = wgd.UpdateTime
            End Sub

            ''' <summary>
            ''' Two summaries are equal when the first rows they were built from have the same
            ''' Session_ID.
            ''' </summary>
            Public Overrides Function Equals(obj As Object) As Boolean
                Dim m = TryCast(obj, NewMss)

                Return m IsNot Nothing AndAlso _wgd.Session_ID = m._wgd.Session_ID
            End Function

            Public Overrides Function GetHashCode() As Integer
                Return (-213883600L * -1521134295L + EqualityComparer(Of WGDMS).Default.GetHashCode(_wgd)).GetHashCode()
            End Function

            Public Property CardTimeStart As Date Implements NMPApp.MemSess.IMemberSessionBase.CardTimeStart

            Public Property CardTimeFinish As Date Implements NMPApp.MemSess.IMemberSessionBase.CardTimeFinish

            Public Property MemberId As String Implements NMPApp.MemSess.IMemberSessionEx.MemberId

            Public Property CardOutTime As Date Implements NMPApp.MemSess.IMemberSessionEx.CardOutTime

            Public Property NetTotalFundsInd As Double Implements NMPApp.MemSess.IMemberSessionEx.NetTotalFundsInd

            Public ReadOnly Property NetWinLoss As Long Implements NMPApp.MemSess.IMemberSessionEx.NetWinLoss

            Public ReadOnly Property TotaFundsIn As Long Implements NMPApp.MemSess.IMemberSessionEx.TotaFundsIn
                Get
                    Return (0)
                End Get
            End Property

            Public Property FundsOut As Long Implements NMPApp.MemSess.IMemberSessionEx.FundsOut

            Public Property TempMember_ID As Long Implements NMPApp.MemSess.IMemberSessionBase.TempMember_ID

            Public Property EGM_ID As Integer Implements NMPApp.MemSess.IMemberSessionEx.EGM_ID

            Public Property MemberSession_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.MemberSession_ID

            Public ReadOnly Property HasCardOut As Boolean Implements NMPApp.MemSess.IMemberSessionEx.HasCardOut
                Get
                    Dim rv As Boolean
                    Return rv
                End Get
            End Property

            Public Property LastWatchGroupData_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.LastWatchGroupData_ID

            Public Property LastWGDUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.LastWGDUpdateTime

            Public Property MemberName As String Implements NMPApp.MemSess.IMemberSessionEx.MemberName

            Public Property TimedOutLowCashable As Boolean Implements NMPApp.MemSess.IMemberSessionEx.TimedOutLowCashable

            Public Property FirstUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.FirstUpdateTime

        End Class

        ''' <summary>
        ''' Uses the same grouping as GetPsalertdatasource, but each run is summarised by
        ''' MsOnesessTotals, which keeps every row. The run's MSObject is also given the EGM. The
        ''' result is returned as Object and is the sorted list.
        ''' </summary>
        Public Shared Function GetFundsoutdatasource(ByVal ad As IPSAData, egm As DAL.OBJ.EGM)

            ' Get the rows for the funds out alert
            '
            Dim l = TempMainArchived.AllWatchGroupData.Inst.GetFromfundsoutAlert(Of WGDMS)(ad)
            l.Sort()

            Dim nms As MsOnesessTotals = Nothing

            Dim lsid As Long

            Dim mso As MSObject = Nothing
            Dim cnt As Integer
            Dim itm As WGDMS

            For Each itm In l

                If itm.Session_ID <> lsid Then
                    ' Only the run's first row creates the summary and sets the EGM; later rows
                    ' share this same MSObject. The alert supplies the member details, not the
                    ' row.
                    nms = New MsOnesessTotals(itm, ad)
                    itm.MSObject = New MSObject(nms)
                    mso = itm.MSObject
                    itm.MSObject.setEgmObject(egm)
                    cnt += 1
                Else
                    nms.Add(itm)
                    itm.MSObject = mso
                End If

                lsid = itm.Session_ID

            Next

            If mso IsNot Nothing AndAlso cnt > 1 Then
                mso.IsLastOfMulti = True
            End If

            Call WGD.SetNetTotals(l)

            Return l
        End Function

        ''' <summary>
        ''' Keeps every row of one session, so funds in and funds out are summed again each time
        ''' they are read. Member id and name come from the alert, while EGM and times come from the
        ''' rows.
        ''' </summary>
        Public Class MsOnesessTotals

            Implements NMPApp.MemSess.IMemberSessionEx

            Private _lst As List(Of WGDMS)

            ' Get The the Data to make up an IMemberSessionEx object
            '
            Public Sub New(ByVal wgd As WGDMS, ByVal ad As IPSAData)
                MyBase.New()
                ' The list always holds at least the first row, so the summing properties never
                ' read an empty list.
                _lst = New List(Of WGDMS)
                _lst.Add(wgd)

                Me.CardTimeStart = wgd.UpdateTime
                Me.MemberId = ad.MemberId
                Me.MemberName = ad.MemberName
                Me.EGM_ID = wgd.EGM_ID
                Me.LastWatchGroupData_ID = wgd.WatchGroupData_ID
                Me.FirstUpdateTime = wgd.UpdateTime
            End Sub

            ''' <summary>
            ''' Besides the times, this also tracks the WatchGroupData_ID of the most recent row
            ''' added.
            ''' </summary>
            Public Sub Add(ByVal wgd As WGDMS)
                _lst.Add(wgd)
                Me.CardTimeFinish = wgd.UpdateTime
                Me.LastWGDUpdateTime = wgd.UpdateTime
                Me.LastWatchGroupData_ID = wgd.WatchGroupData_ID
            End Sub

            Public Property MemberName As String Implements NMPApp.MemSess.IMemberSessionEx.MemberName

            Public Property MemberId As String Implements NMPApp.MemSess.IMemberSessionEx.MemberId

            Public Property CardOutTime As Date Implements NMPApp.MemSess.IMemberSessionEx.CardOutTime

            Public Property NetTotalFundsInd As Double Implements NMPApp.MemSess.IMemberSessionEx.NetTotalFundsInd

            Public ReadOnly Property NetWinLoss As Long Implements NMPApp.MemSess.IMemberSessionEx.NetWinLoss
                Get
                    Return (0)
                End Get
            End Property

            ''' <summary>
            ''' The sum is recomputed on each read. For example, rows with AllFundsIn of 500 and 300
            ''' give 800. A session with one row returns that row's value.
            ''' </summary>
            Public ReadOnly Property TotaFundsIn As Long Implements NMPApp.MemSess.IMemberSessionEx.TotaFundsIn
                Get
                    Dim rv As Long
                    For Each itm In _lst
                        rv += itm.AllFundsIn
                    Next
                    Return (rv)
                End Get
            End Property

            ''' <summary>
            ''' Summed the same way from Funds_Out. The setter ignores its value, so assigning
            ''' FundsOut changes nothing.
            ''' </summary>
            Public Property FundsOut As Long Implements NMPApp.MemSess.IMemberSessionEx.FundsOut
                Get
                    Dim rv As Long
                    For Each itm In _lst
                        rv += itm.Funds_Out
                    Next
                    Return (rv)
                End Get
                Set(value As Long)

                End Set
            End Property

            Public Property LastWGDUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.LastWGDUpdateTime

            Public Property TimedOutLowCashable As Boolean Implements NMPApp.MemSess.IMemberSessionEx.TimedOutLowCashable

            Public Property CardTimeStart As Date Implements NMPApp.MemSess.IMemberSessionBase.CardTimeStart

            Public Property CardTimeFinish As Date Implements NMPApp.MemSess.IMemberSessionBase.CardTimeFinish

            Public Property EGM_ID As Integer Implements NMPApp.MemSess.IMemberSessionEx.EGM_ID

            Public Property MemberSession_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.MemberSession_ID

            Public ReadOnly Property HasCardOut As Boolean Implements NMPApp.MemSess.IMemberSessionEx.HasCardOut
                Get
                    Return (False)
                End Get
            End Property

            Public Property LastWatchGroupData_ID As Long Implements NMPApp.MemSess.IMemberSessionEx.LastWatchGroupData_ID

            Public Property TempMember_ID As Long Implements NMPApp.MemSess.IMemberSessionBase.TempMember_ID

            Public Property FirstUpdateTime As Date Implements NMPApp.MemSess.IMemberSessionEx.FirstUpdateTime

        End Class

        ''' <summary>
        ''' Collect various data that we would get from the Recently Archived watchgroupdata table (when built from
        ''' the archived data), and the MemberSessions table (when built from the MemberSessions table).
        ''' </summary>
        ''' <remarks></remarks>
        Public Class Sessiondata

            ''' <summary>
            ''' The MSObject is shared by all rows of the session. _wgd is the session's first row,
            ''' and _ad is the alert, which may be Nothing.
            ''' </summary>
            Private _mso As MSObject
            Public Property Machine As EGMDATA

            Private _wgd As WGDMS
            Private _ad As IPSAData

            ''' <summary>
            ''' Machine is created before _wgd is assigned. This works because EGMDATA reads _wgd
            ''' only when one of its properties is accessed.
            ''' </summary>
            Public Sub New(ByVal mso As MSObject, ByVal wgd As WGDMS, ByVal ad As IPSAData)
                _mso = mso
                Me.Machine = New EGMDATA(Me)
                _wgd = wgd
                _ad = ad
            End Sub

            ''' <summary>
            ''' Stored amounts are divided by 100 in floating point, so 12345 is shown as 123.45.
            ''' </summary>
            Public ReadOnly Property TotaFundsIn As Double
                Get
                    Return (_mso.Ms.TotaFundsIn / 100)
                End Get
            End Property

            Public ReadOnly Property TotalFundsOut As Double
                Get
                    Return (_mso.Ms.FundsOut / 100)
                End Get
            End Property

            ''' <summary>
            ''' #1/1/1900# marks a finish time that was never set. In that case the duration runs up
            ''' to the alert's UpdateTime. With no alert either, the time is "00:00:00".
            ''' </summary>
            Public ReadOnly Property TotalTimeatMachine As String
                Get

                    If _mso.CardTimeFinish <> #1/1/1900# Then
                        Return (_mso.TotalTimeatMachine)
                    ElseIf _ad IsNot Nothing Then
                        Return (_mso.GetTotalTimeatMachine(_ad.UpdateTime))
                    Else
                        Return ("00:00:00")
                    End If

                End Get
            End Property

            Public ReadOnly Property SessionStartTime As Date
                Get
                    Return (_mso.CardTimeStart)
                End Get
            End Property

            ''' <summary>
            ''' A carded session, which has a MemberId, reports a finish only once CardOutTime holds
            ''' a real value; otherwise it returns Nothing. An uncarded session always reports
            ''' CardTimeFinish.
            ''' </summary>
            Public ReadOnly Property SessionFinishTime As Date?
                Get
                    If _mso.MemberId <> "" Then
                        '
                        ' It is a carded Session
                        '
                        If _mso.CardOutTime <> #1/1/1900# Then
                            ' It is a closed carded Session
                            '
                            Return (_mso.CardTimeFinish)
                        Else
                            ' It is a carded session that hasn't completed
                            Return Nothing
                        End If

                    Else
                        '
                        ' It is an uncarded Session
                        '
                        Return (_mso.CardTimeFinish)
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Build a list of session data from the content of the input list
            ''' </summary>
            ''' <typeparam name="t"></typeparam>
            ''' <param name="Lst"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Shared Function Buildfrom(Of t As WGDMS)(ByVal Lst As List(Of t), ByVal ad As IPSAData) As List(Of Sessiondata)
                ' Adds one entry for each run of consecutive rows whose MSObjects are equal, built
                ' from the run's first row. Rows with no MSObject are skipped without resetting
                ' mso. Because only the previous MSObject is compared, the sequence A, A, B, A
                ' gives three entries: A, B and A.
                Dim rv As New List(Of Sessiondata)

                Dim mso As MSObject = Nothing

                For Each itm In Lst
                    If itm.MSObject IsNot Nothing Then
                        If mso IsNot Nothing Then
                            If itm.MSObject.Equals(mso) = False Then
                                rv.Add(New Sessiondata(itm.MSObject, itm, ad))
                                mso = itm.MSObject
                            End If
                        Else
                            rv.Add(New Sessiondata(itm.MSObject, itm, ad))
                            mso = itm.MSObject
                        End If
                    End If

                Next

                Return (rv)
            End Function

            ''' <summary>
            ''' Machine fields are read from the parent's first row on every access, so each call
            ''' reflects that row's current values.
            ''' </summary>
            Public Class EGMDATA

                Private _parent As Sessiondata

                Public ReadOnly Property GMID As String
                    Get
                        Return (_parent._wgd.GMID)
                    End Get
                End Property

                Public ReadOnly Property MachineId As String
                    Get
                        Return (_parent._wgd.MachineID)
                    End Get
                End Property

                Public ReadOnly Property Machinetype As String
                    Get
                        Return (_parent._wgd.MachineType)
                    End Get
                End Property

                Public Sub New(ByVal parent As Sessiondata)
                    _parent = parent
                End Sub

            End Class

        End Class

#Region "Csvattchment Generators"

        ''' <summary>
        ''' Builds a CSV attachment in which each WGDMS row is prefixed with the alert's own values.
        ''' </summary>
        Public Class csvac
            Inherits DevReports.CSVAttachments.CSVAttachCreator

            Private _ad As IPSAData

            Private _lst As List(Of WGDMS)

            Public Sub New(ByVal rmaker As DevReports.IReportmaker,
                                  ByVal ad As IPSAData,
                                  ByVal lst As List(Of WGDMS))

                MyBase.New(rmaker)

                _ad = ad
                _lst = lst

            End Sub

            ''' <summary>
            ''' Wraps a value in quotes when it contains a comma, a quote or a line break, and
            ''' doubles any inner quotes. For example, ab"c,d becomes "ab""c,d". Nothing becomes an
            ''' empty field.
            ''' </summary>
            Private Shared Function CsvField(ByVal s As String) As String
                If s Is Nothing Then Return ""
                If s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                    Return """" & s.Replace("""", """""") & """"
                End If
                Return s
            End Function

            Protected Overrides Function GetFilename() As String

                ' The file name is the alert name plus the alert time formatted for use in a file
                ' name.
                Return (_ad.AlertName & "_" & CR.DateFMT.GetFiledateTimeFull(_ad.UpdateTime) & ".csv")

            End Function

            ''' <summary>
            ''' The header's optional columns use the same tests as the rows below, so that the
            ''' column counts match. Each header field ends with a comma, so the line finishes with
            ''' a trailing comma before CRLF.
            ''' </summary>
            Public Overrides Function GetCSVString() As String
                Dim rv As String = ""

                ' The user id is optional, if it is absent, no CSV column is built for it
                '
                If _ad.MemberId <> "" Then
                    rv &= ("MemberId,")
                End If

                ' The user name is also optional
                '
                If _ad.MemberName <> "" Then
                    rv &= ("MemberName,")
                End If

                rv &= ("Alert Time,")

                rv &= ("Funds In At Alert,")
                rv &= ("Games Played At alert,")
                rv &= ("TimeAtMachine At Alert,")
                If _ad.HasLosssPercentage Then rv &= ("Loss_Percentage at Alert,")

                rv &= ("GMID,")
                rv &= ("MachineId,")
                rv &= ("Machine Type,")
                rv &= ("Update Time,")

                rv &= ("Cash In,")
                rv &= ("Electronic Funds In,")
                rv &= ("Ticketed Funds In,")
                rv &= ("Funds Out,")
                rv &= ("Turnover,")
                rv &= ("GameAndSAPWon,")
                rv &= ("Games Played,")
                rv &= ("Cashable,")
                rv &= ("Average Bet,")
                rv &= ("Net Total Funds In,")
                rv &= ("Net Win Loss,")
                rv &= vbCrLf

                ' lastsession starts at 0, so a nonzero first Session_ID puts an empty line
                ' straight after the header. Each later change of session adds another empty line.
                Dim lastsession As Long

                For Each wgd In _lst

                    If lastsession <> wgd.Session_ID Then
                        rv &= vbCrLf
                    End If

                    ' The following members of the PSAlert are entered at each row
                    '
                    With _ad
                        If .MemberId <> "" Then
                            rv &= CsvField(.MemberId) & ","
                        End If

                        If .MemberName <> "" Then
                            rv &= CsvField(.MemberName) & ","
                        End If

                        ' These alert values are repeated unchanged on every row of every session.
                        rv &= CR.DateFMT.GetLongDate(.UpdateTime) & ","
                        rv &= .FundInDesc & ","
                        rv &= .GamesPlayedDesc & ","
                        rv &= .TimeAtMachineDesc & ","
                        ' The loss percentage is rounded to 4 decimal places, and its column
                        ' appears only when the header included it.
                        If _ad.HasLosssPercentage Then rv &= Math.Round(.Loss_Percentage, 4) & ","
                    End With

                    ' These members for the PSAlette, are extracted from each row
                    '
                    With wgd
                        rv &= CsvField(.GMID) & ","
                        rv &= CsvField(.MachineID) & ","
                        rv &= CsvField(.MachineType) & ","
                        rv &= CR.DateFMT.GetLongDate(.UpdateTime) & ","
                        ' Money values are written with two decimals and the average bet with
                        ' three. Games_Played is written as it is.
                        rv &= Format(.Cash_InDec, "0.00") & ","
                        rv &= Format(.ElectronicFundsInDec, "0.00") & ","
                        rv &= Format(.TicketedFundsInDec, "0.00") & ","
                        rv &= Format(.Funds_OutDec, "0.00") & ","
                        rv &= Format(.TurnoverDec, "0.00") & ","
                        rv &= Format(.GameAndSAPWonDec, "0.00") & ","
                        rv &= .Games_Played & ","
                        rv &= Format(.CashableDec, "0.00") & ","
                        rv &= Format(.AverageBet, "0.000") & ","
                        rv &= Format(.NetTotalFundsInDec, "0.00") & ","
                        rv &= Format(.NetWinLossDec, "0.00") & ","

                        ' Records this row's session so the next row can tell whether a new
                        ' session begins.
                        lastsession = .Session_ID
                    End With

                    ' Every data row also ends with a trailing comma before CRLF, matching the
                    ' header.
                    rv &= vbCrLf

                Next

                Return (rv)
            End Function
        End Class
#End Region

    End Class

#End Region

End Namespace
