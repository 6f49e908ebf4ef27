' Turns a flat list of PMWatchDataDirect rows, each carrying one watch group's increment at an
' update time, into one report row per update time. BuildList sorts the rows, starts a new
' WatchReportData whenever the time changes, and lets SetPropvalue add each row's increment to the
' matching counter. While building, it keeps a running games total and links every row to the
' first row of its reset-number group, which holds the session length used by SessionTimeString
' and GroupandSortString. Counters are kept as Long and exposed scaled down by 100, with Funds_Out
' and Turnover read back as negative values, and GetCsv writes them in the column order from
' Getcolumns.
Imports System.Drawing

Namespace ReportObjects

    Public Class WatchReportData
        Implements IComparable(Of WatchReportData)

#Region "Properties List"

        ''' <summary>
        ''' Property names as strings, for referring to members by name; prop creates one shared
        ''' instance on first use.
        ''' </summary>
        Public Class lprop
            Public Funds_In As String = "Funds_In"
            Public Funds_Out As String = "Funds_Out"
            Public PosTurnover As String = "PosTurnover"
            Public PosFunds_Out As String = "PosFunds_Out"
            Public GameAndSAPWon As String = "GameAndSAPWon"
            Public WinsMeter As String = "WinsMeter"
            Public UpdateTime As String = "UpdateTime"
            Public TicketedFundsIn As String = "TicketedFundsIn"
            Public ElectronicFundsIn As String = "ElectronicFundsIn"
            Public ResetNo As String = "ResetNo"
            Public AverageBet As String = "AverageBet"
            Public Games_Played As String = "Games_Played"
            Public MachineID As String = "MachineID"
            Public GMID As String = "GMID"
            Public GroupandSortString As String = "GroupandSortString"
            Public SiteName As String = "SiteName"
            Public AllFundsInDec As String = "AllFundsInDec"

        End Class

        Private Shared _prop As lprop

        Public Shared ReadOnly Property prop As lprop
            Get
                If _prop Is Nothing Then
                    _prop = New lprop
                End If
                Return _prop
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Row this item was created from; site, machine, time and reset number are read from it,
        ''' so members that use it need an instance built from a row, not the parameterless
        ''' constructor.
        ''' </summary>
        Private _pwd As DAL.OBJ.PMWatchDataDirect

        Public ReadOnly Property Site As DAL.OBJ.Site
            Get
                Return _pwd.Site
            End Get
        End Property

        Public Property Session_ID As Long

        ''' <summary>
        ''' Raw totals summed from row increments; the scaled properties divide them by 100.
        ''' </summary>
        Private _Funds_In As Long,
           _Funds_Out As Long,
          _Turnover As Long,
          _GameAndSAPWon As Long,
          _WinsMeter As Long,
          _ElectronicFundsIn As Long
        Private _MemberData_List As List(Of DAL.OBJ.MemberDataDirect) = New List(Of DAL.OBJ.MemberDataDirect)

        Public ReadOnly Property Site_ID As Integer
            Get
                ' Prefers the EGM's site id and falls back to the one on the row.
                If egm_Parent IsNot Nothing Then
                    Return egm_Parent.Site_ID
                Else
                    Return _pwd.Site_ID
                End If
            End Get
        End Property
        Public ReadOnly Property MachineID As String
            Get
                Return _pwd.MachineId
            End Get

        End Property
        Public ReadOnly Property GMID As String
            Get
                Return _pwd.egmElectronicId
            End Get

        End Property

        Public WriteOnly Property MemberData_List As List(Of DAL.OBJ.MemberDataDirect)
            Set(value As List(Of DAL.OBJ.MemberDataDirect))
                _MemberData_List = value
            End Set
        End Property

        Public ReadOnly Property GameAndSAPWonColour As Color
            Get
                Return Color.Blue
            End Get
        End Property

        Public ReadOnly Property AllFundsInDec As Decimal
            Get
                ' Adds the three in-counters before scaling, e.g. 1000 + 200 + 300 gives 15.00.
                Return (_Funds_In + _TicketedFundsIn + _ElectronicFundsIn) / 100
            End Get
        End Property

        Public Property Games_Played As Long

        Public ReadOnly Property Funds_OutNeg As Double
            Get
                Return -_Funds_Out / 100
            End Get
        End Property
        Public ReadOnly Property TurnoverNeg As Double
            Get
                Return -_Turnover / 100
            End Get
        End Property

        Public ReadOnly Property CashableDec As Double
            Get
                ' Returns zero; no counter feeds it.
                Return 0
            End Get
        End Property

        Public ReadOnly Property WinsMeterDec As Double
            Get
                Return _WinsMeter / 100
            End Get
        End Property

        Public ReadOnly Property GameAndSAPWonDec As Double
            Get
                Return _GameAndSAPWon / 100
            End Get
        End Property

        Public ReadOnly Property ElectronicFundsInDec As Double
            Get
                Return _ElectronicFundsIn / 100

            End Get
        End Property

        Public ReadOnly Property TicketedFundsInDec As Double
            Get
                Return _TicketedFundsIn / 100

            End Get
        End Property


        Public ReadOnly Property TurnoverDec As Double
            Get
                Return _Turnover / 100

            End Get
        End Property

        Public ReadOnly Property Funds_OutDec As Double
            Get
                Return _Funds_Out / 100

            End Get
        End Property

        Public ReadOnly Property Cash_InDec As Double

            Get
                Return _Funds_In / 100
            End Get
        End Property

        Public Property Funds_In As Double
            Get
                Return _Funds_In / 100
            End Get
            Set(value As Double)
                ' The setter stores its value unscaled and converted to Long, while the getter
                ' divides by 100, so setting 500 reads back as 5.
                _Funds_In = value
            End Set
        End Property

        Public Property Funds_Out As Double
            Get
                ' Read as a negative amount, e.g. 2000 stored gives -20; PosFunds_Out reads the
                ' same field unsigned, so setting either overwrites both.
                Return -_Funds_Out / 100
            End Get
            Set(value As Double)
                _Funds_Out = value
            End Set
        End Property

        Public Property Turnover As Double

            Get
                ' Negated like Funds_Out; PosTurnover shares _Turnover and reads it positive, so
                ' setting either overwrites both.
                Return -_Turnover / 100

            End Get
            Set(value As Double)
                _Turnover = value

            End Set
        End Property

        Public Property PosTurnover As Double

            Get
                Return _Turnover / 100
            End Get
            Set(value As Double)
                _Turnover = value
            End Set
        End Property

        Public Property PosFunds_Out As Double
            Get
                Return _Funds_Out / 100
            End Get
            Set(value As Double)
                _Funds_Out = value
            End Set
        End Property

        Public Property GameAndSAPWon As Double

            Get
                Return _GameAndSAPWon / 100

            End Get
            Set(value As Double)
                _GameAndSAPWon = value
            End Set
        End Property

        Public Property WinsMeter As Double

            Get
                Return _WinsMeter / 100

            End Get
            Set(value As Double)
                _WinsMeter = value
            End Set
        End Property

        ''' <summary>
        ''' Running games-played total up to this row, set by BuildList or recomputed by
        ''' RebuildCumulative.
        ''' </summary>
        Public Property GamesPlayedInc As Long

        Public Sub New()

        End Sub

        ''' <summary>
        ''' First item of this item's reset-number group; only that item's session time is read.
        ''' </summary>
        Private _firstingroup As WatchReportData

        Public Sub New(wd As DAL.OBJ.PMWatchDataDirect)
            _pwd = wd
            SetPropvalue(wd)
        End Sub

        Public ReadOnly Property SiteName As String
            Get
                Return _pwd.SiteName

            End Get
        End Property


        Public ReadOnly Property EGMpk As Integer
            Get
                Return _pwd.EGM_ID
            End Get
        End Property

        Public ReadOnly Property egm_Parent As DAL.OBJ.EGM
            Get
                Return _pwd.EGM_Parent
            End Get
        End Property


        Public ReadOnly Property UpdateTime As Date

            Get
                Return _pwd.updatedTime
            End Get
        End Property

        Public ReadOnly Property MessageGroup_ID As Long
            Get
                Return _pwd.MessageGroup_ID
            End Get
        End Property

        Public Property ResetNo As Long

        Friend Sub Addwd(wd As DAL.OBJ.PMWatchDataDirect)
            ' Merges another row with the same update time; only its increment is used.
            SetPropvalue(wd)
        End Sub

        Public ReadOnly Property TicketedFundsIn As Double

            Get
                Return _TicketedFundsIn / 100
            End Get
        End Property

        Public ReadOnly Property ElectronicFundsIn As Double

            Get
                Return _ElectronicFundsIn / 100

            End Get
        End Property

        Private Sub SetPropvalue(pmw As DAL.OBJ.PMWatchDataDirect)
            ' The reset number comes from the row the item was built with, not from pmw, so merged
            ' rows never change it.
            ResetNo = _pwd.ResetNo

            ' Each row feeds one counter chosen by its watch group, and groups not listed here are
            ' ignored. Several rows of one group at the same time are summed.
            Select Case pmw.WatchGroup

                Case NMPApp.WatchGoups.Games_Played
                    _Games_Played += pmw.Increment
                Case NMPApp.WatchGoups.GameAndSAPWon
                    _GameAndSAPWon += pmw.Increment
                Case NMPApp.WatchGoups.Cash_In
                    _Funds_In += pmw.Increment
                Case NMPApp.WatchGoups.Funds_Out
                    _Funds_Out += pmw.Increment
                Case NMPApp.WatchGoups.Turnover
                    _Turnover += pmw.Increment
                Case NMPApp.WatchGoups.WinsMeter
                    _WinsMeter += pmw.Increment
                Case NMPApp.WatchGoups.TicketedFundsIn
                    _TicketedFundsIn += pmw.Increment
                Case NMPApp.WatchGoups.ElectronicFundsIn
                    _ElectronicFundsIn += pmw.Increment
            End Select

        End Sub


        Private _TicketedFundsIn As Long
        Private _Sessiontime As TimeSpan
        Public ReadOnly Property SessionTimeString As String
            Get
                If _firstingroup IsNot Nothing Then
                    ' Adding the span to midnight lets a time format print it, e.g. 01:05:30;
                    ' spans of a day or more wrap, so 25 hours shows 01:00:00.
                    Return Format(Now.Date + _firstingroup._Sessiontime, "HH:mm:ss")
                End If
                Return ""
            End Get
        End Property

        Public ReadOnly Property GroupandSortString As String
            Get
                If _firstingroup IsNot Nothing Then
                    ' The first item's time, then GMID and reset number, so every item of a group
                    ' shares one key and groups sort by their start time.
                    Return Format(_firstingroup.UpdateTime, CR.DateFMT.FiledateTime) & GMID & ResetNo
                End If
                Return ""
            End Get
        End Property

        Public ReadOnly Property GroupHeaderString As String

            Get
                Return "GMID: " & GMID & " SessionNo: " & ResetNo & " Total Time: " & SessionTimeString

            End Get
        End Property

        Public Shared Function BuildList(lstpm As List(Of DAL.OBJ.PMWatchDataDirect), Optional ByVal sordesc As Boolean = False) As List(Of WatchReportData)
            Dim currDate As Date

            Dim ret As New List(Of WatchReportData)
            Dim prd As WatchReportData = Nothing

            ' Descending uses ReverseSorter for newest first; otherwise the rows' own default
            ' ordering applies.
            If sordesc Then
                lstpm.Sort(New ReverseSorter)
            Else
                lstpm.Sort()
            End If

            ' Holds the previous row's reset number. It starts at 0, so leading rows with reset
            ' number 0 open no group and get no session time or group key.
            Dim ResetNo As Long
            Dim _gameplay As Long
            Dim First As WatchReportData = Nothing
            For Each pmw As DAL.OBJ.PMWatchDataDirect In lstpm
                ' A new update time starts and returns a new item; rows sharing the previous time
                ' are merged into the current item. currDate starts at the default Date.
                If pmw.updatedTime <> currDate Then
                    prd = New WatchReportData(pmw)
                    ret.Add(prd)
                Else
                    If prd IsNot Nothing Then
                        prd.Addwd(pmw)
                    Else
                        prd = New WatchReportData(pmw)
                    End If
                End If

                ' Running total across all rows, not per item, so an item keeps the total as of
                ' its last merged row.
                If pmw.WatchGroup = NMPApp.WatchGoups.Games_Played Then
                    _gameplay += pmw.Increment
                End If
                prd.GamesPlayedInc = _gameplay
                ' A change of reset number makes the current item the group's first and sets its
                ' session time to zero.
                If ResetNo <> pmw.ResetNo Then
                    First = prd
                    First._Sessiontime = Nothing
                Else
                    If First IsNot Nothing Then
                        ' Session time is measured from the session's first row to the current
                        ' record, e.g. 10:00:00 to 10:20:30 gives 00:20:30. In descending order
                        ' the span is taken as a positive duration.
                        First._Sessiontime = (pmw.updatedTime - First._pwd.updatedTime).Duration()
                    End If
                End If
                ' Every item points at its group's first item, including that first item itself.
                prd._firstingroup = First


                ResetNo = pmw.ResetNo
                currDate = pmw.updatedTime
            Next
            Return ret
        End Function

        Public Shared Sub RebuildCumulative(lst As List(Of WatchReportData))
            Dim cumul As Long
            ' Recomputes the running games total in list order, e.g. Games_Played 3, 0, 2 gives 3,
            ' 3, 5.
            For Each itm In lst
                cumul += itm.Games_Played
                itm.GamesPlayedInc = cumul
            Next

        End Sub

        Public Shared Function Getcolumns() As String
            ' The three leading empty columns line up with the three leading commas in GetCsv.
            Return ",,," +
                     "Update Time," _
                     + "Cash In," _
                     + "Ticketed Funds In," _
                     + "Electronic Funds In," _
                     + "Funds Out," _
                    + "GameAndSAPWon," _
                    + "Turnover," _
                    + "WinsMeter," _
                    + "Games Played," _
                    + "Session No"

        End Function

        Public Function GetCsv() As String

            ' Funds_Out and Turnover go through their getters, so they are written as negative
            ' amounts; Games_Played is a raw count.
            Return ",,," _
                   & Format(UpdateTime, CR.DateFMT.LongDate) & "," _
                     & Funds_In & "," _
                     & TicketedFundsIn & "," _
                     & ElectronicFundsIn & "," _
                     & Funds_Out & "," _
                     & GameAndSAPWon & "," _
                     & Turnover & "," _
                     & WinsMeter & "," _
                     & Games_Played & "," _
                    & ResetNo

        End Function

        Public ReadOnly Property AverageBet As Double
            Get
                ' Zero games gives 0; otherwise the positive turnover is used, e.g. 1000 stored
                ' over 4 games gives 2.5.
                If Games_Played = 0 Then
                    Return 0

                End If
                Return PosTurnover / Games_Played
            End Get
        End Property

        Public Overrides Function toString() As String
            Return Format(UpdateTime, CR.DateFMT.LongDate)
        End Function

        Public Function CompareTo(other As WatchReportData) As Integer Implements IComparable(Of WatchReportData).CompareTo
            ' Orders items by update time alone.
            Return Comparer.Default.Compare(UpdateTime, other.UpdateTime)

        End Function


        Private Class ReverseSorter
            Implements IComparer(Of DAL.OBJ.PMWatchDataDirect)

            Public Function Compare(x As DAL.OBJ.PMWatchDataDirect, y As DAL.OBJ.PMWatchDataDirect) As Integer Implements IComparer(Of DAL.OBJ.PMWatchDataDirect).Compare
                ' Newest first; equal times compare as 0.
                If x.updatedTime > y.updatedTime Then Return -1
                If x.updatedTime = y.updatedTime Then Return 0
                Return 1
            End Function
        End Class
    End Class

End Namespace
