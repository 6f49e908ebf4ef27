' Gathers a list of sessions from one machine, plus that machine's EGM list and a
' MultiSessionStat, and presents them through ISessionWithStartEnd and IWatchGroupListData.
' Identity and time values are read live from the stored sessions. The first session gives the
' start and the last session gives the finish and the IDs, so the order of the list passed in
' matters. The money and game totals are not computed here; they are plain properties the caller
' must fill. A caller can therefore treat the whole group like a single session.
Imports CR.Logging
Imports CR.DateFMT
Imports NMPApp
Imports NMPApp.PlaySafe
Imports NMPDAL.OBJ
''' <summary> used to contain top level data data for all meters on one machine
''' the first set of data will be the summed average over the found meters
''' the second alist is a list of all meters, this  is not implemented yet
''' </summary>
Public Class AllSessionTotalResults
	Implements ISessionWithStartEnd, IWatchGroupListData

	''' <summary>
	''' Keeps the constructor's list order. Every First/Last lookup below depends on that order, and
	''' nothing re-sorts the list.
	''' </summary>
	Dim _lst As New List(Of ISessionWithStartEnd) 'made it generic

	''' <summary>
	''' Holds the same list reference the caller passed in, and GetEgmList hands back that same
	''' reference. Changes made through either side are seen by both.
	''' </summary>
	Dim _lstegm As List(Of IEGM)

	''' <summary>
	''' The For Each casts each element of the untyped list to ISessionWithStartEnd. An element that
	''' does not implement it throws InvalidCastException here, and a Nothing list throws on
	''' enumeration.
	''' </summary>
	Public Sub New(ByVal lst As IList, lstegm As List(Of IEGM),
				   als As NMPApp.MultiSessionStat)
		For Each ss As ISessionWithStartEnd In lst
			_lst.Add(ss)
		Next
		_lstegm = lstegm
		Me.Als = als
	End Sub

	Public Property Als As MultiSessionStat

	'Next Summeries data

	Public ReadOnly Property NetCashOut As Long Implements NMPApp.PlaySafe.IWatchGroupListData.NetCashOut
		Get
			Return 0
		End Get
	End Property
	Public Property LastWatchGroupData_ID As Long Implements IWatchGroupListData.LastWatchGroupData_ID, NMPApp.ISessionWithStartEnd.LastWatchGroupData_ID
	''' <summary>
	''' These money and game counters are never derived from _lst. They stay 0 unless the caller
	''' sets them after construction.
	''' </summary>
	Public Property TotalFundsIn As Long Implements ISessionWithStartEnd.TotalFundsIn
	Public Overridable Property Cash_In As Long Implements ISessionWithStartEnd.Cash_In
	Public Overridable Property ElectronicFundsIn As Long Implements ISessionWithStartEnd.ElectronicFundsIn
	Public Overridable Property TicketedFundsIn As Long Implements ISessionWithStartEnd.TicketedFundsIn

	Public Overridable Property FundsOut As Long Implements ISessionWithStartEnd.FundsOut
	Public Overridable Property Turnover As Long Implements ISessionWithStartEnd.Turnover
	Public Overridable Property GameAndSAPWon As Long Implements ISessionWithStartEnd.GameAndSAPWon
	Public Overridable Property WinsMeter As Long Implements ISessionWithStartEnd.WinsMeter
	Public Overridable Property GamesPlayed As Long Implements ISessionWithStartEnd.GamesPlayed
	Public Property CardTimeStart As Date Implements ISessionWithStartEnd.CardTimeStart
	Public Property CardTimeFinish As Date Implements ISessionWithStartEnd.CardTimeFinish

	Public Property PSAlertData_ID As Long Implements NMPApp.ISessionWithStartEnd.PSAlertData_ID

	''' <summary>
	''' This list starts empty and is separate from _lst. Adding sessions to it does not change the
	''' time, ID or EGM values computed from _lst.
	''' </summary>
	Public Property FinalSessList As New List(Of ISessionWithStartEnd) Implements NMPApp.ISessionWithStartEnd.FinalSessList


	Public ReadOnly Property FirstUpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.FirstUpdateTime
		Get
			' With no sessions this returns a fixed literal date. LastUpdateTime and UpdateTime
			' return DateNotSet instead, so callers must not compare the empty values of these two
			' properties as equal.
			If _lst.Count > 0 Then
				Return _lst(0).CardTimeStart
			Else
				Return #1/1/1900#
			End If
		End Get
	End Property

	''' <summary>
	''' Builds a comma-separated list in list order, and the counter i only suppresses the leading
	''' comma. For example, sessions 5, 7 and 9 give "5,7,9", and an empty list gives "".
	''' </summary>
	Public ReadOnly Property SessionIDs As String Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIDs
		Get
			Dim i As Int32
			Dim ss As String = ""
			For Each sess In _lst
				If i = 0 Then
					ss &= sess.Session_ID
				Else
					ss = ss & "," & sess.Session_ID
				End If
				i += 1
			Next
			Return ss
		End Get
	End Property

	Public ReadOnly Property LastUpdateTime As Date Implements NMPApp.PlaySafe.IWatchGroupListData.LastUpdateTime
		Get
			If _lst.Count > 0 Then
				Return _lst.Last.CardTimeFinish
			Else
				Return DateNotSet
			End If
		End Get
	End Property

	''' <summary>
	''' Adds each session's own duration, so gaps between sessions are not counted. For example,
	''' sessions 10:00–10:30 and 11:00–11:15 give 45 minutes, not 75.
	''' </summary>
	Public ReadOnly Property TimeAtMachine As TimeSpan Implements NMPApp.PlaySafe.IWatchGroupListData.TimeAtMachine
		Get
			Dim ts As New TimeSpan(0)
			If _lst.Count > 0 Then
				For Each sws As ISessionWithStartEnd In _lst
					ts += sws.CardTimeFinish - sws.CardTimeStart
				Next
			End If

			Return ts
		End Get
	End Property

	''' <summary>
	''' Gives the same value as LastUpdateTime: the last session's finish, or DateNotSet when there
	''' are no sessions.
	''' </summary>
	Public Property UpdateTime As DateTime Implements NMPApp.IWGDExtra.UpdateTime
		Get
			If _lst.Count > 0 Then
				Return _lst.Last().CardTimeFinish
			Else
				Return DateNotSet
			End If
		End Get
		Set(value As DateTime)
			'nothing
		End Set
	End Property

	Public Property Message_ID As Long Implements NMPApp.IWGDExtra.Message_ID

	Public Property ResetNo As Long Implements ISessionWithStartEnd.ResetNo, NMPApp.IWGDExtra.ResetNo
		Get
			If _lst.Count > 0 Then
				Return _lst.Last().ResetNo
			Else
				' Nothing converts to 0 for a Long, so an empty group reports ResetNo 0.
				' Session_ID and MemberSession_ID below do the same.
				Return Nothing
			End If
		End Get
		Set(value As Long)
			'nothing
		End Set
	End Property

	Public Property Cashable As Long Implements NMPApp.IWGDExtra.Cashable

	Public Property Session_ID As Long Implements ISessionWithStartEnd.Session_ID, NMPApp.IWGDExtra.Session_ID
		Get
			If _lst.Count > 0 Then
				Return _lst.Last.Session_ID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Long)
			'nothing
		End Set
	End Property

	Public Property MemberSession_ID As Long Implements ISessionWithStartEnd.MemberSession_ID
		Get
			If _lst.Count > 0 Then
				Return _lst.Last.MemberSession_ID
			Else
				Return Nothing
			End If
		End Get
		Set(value As Long)
			'nothing
		End Set
	End Property

	Public ReadOnly Property PreviousSessionTicketsIn As Long Implements NMPApp.PlaySafe.IWatchGroupListData.PreviousSessionTicketsIn
		Get
			Throw New NotImplementedException
		End Get
	End Property

	Public Property LastMeterData_ID As Long Implements IWatchGroupListData.LastMeterData_ID
		Get
			Return 0
		End Get
		Set(value As Long)

		End Set
	End Property

	Public Property LastWGDUpdateTime As Date Implements NMPApp.ISessionWithStartEnd.LastWGDUpdateTime
		Get
			If _lst.Count > 0 Then
				Return _lst.Last().LastWGDUpdateTime
			Else
				' With no sessions this is the default Date value, not DateNotSet.
				Return Nothing
			End If
		End Get
		Set(value As Date)
			'nothing
		End Set
	End Property

	Public Property TimedOutLowCashable As Boolean Implements ISessionWithStartEnd.TimedOutLowCashable
	Public ReadOnly Property LongSession_ID As Long
		Get
			Dim ret As Long
			Return ret
		End Get
	End Property

	''' <summary>
	''' Reports the stored TicketedFundsIn under a second name.
	''' </summary>
	Public ReadOnly Property TotalTicketsIn As Long
		Get
			Return TicketedFundsIn
		End Get
	End Property

	''' <summary>
	''' Joins each label and value with no separator between pairs, for example "TotalFundsIn
	''' :100Cash_In :50…". FundsOut and GamesPlayed are left out.
	''' </summary>
	Public Overrides Function ToString() As String
		Dim ret As String = ""
		ret += "TotalFundsIn :" & TotalFundsIn
		ret += "Cash_In :" & Cash_In
		ret += "ElectronicFundsIn :" & ElectronicFundsIn
		ret += "TicketedFundsIn :" & TicketedFundsIn
		ret += "Turnover :" & Turnover
		ret += "GameAndSAPWon :" & GameAndSAPWon
		ret += "WinsMeter :" & WinsMeter
		ret += "CardTimeStart :" & CardTimeStart
		Return ret
	End Function

	''' <summary>
	''' Returns the same IDs as SessionIDs, in the same order, but as numbers in a new list.
	''' </summary>
	Public Function SessionIdlist() As List(Of Long) Implements NMPApp.PlaySafe.IWatchGroupListData.SessionIdlist
		Dim ret As New List(Of Long)
		For Each ssw As ISessionWithStartEnd In _lst
			ret.Add(ssw.Session_ID)
		Next
		Return ret
	End Function

	Public Function GetEgmList() As List(Of IEGM) Implements NMPApp.PlaySafe.IWatchGroupListData.GetEgmList
		Return _lstegm
	End Function
End Class
