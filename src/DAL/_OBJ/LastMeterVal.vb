' Holds one row of the LastMeterVals table: the latest meter counters for a machine identified by
' EGM_ID, plus a cash balance and two timestamps. GetValue, SetValue, SetValueSave and SetValues
' route protocol meter names such as "protocol.FundsIn.Debit.Electronic" onto the same nine
' counter properties. The lProp strings name those properties for one-column or listed saves
' through the shared LastMeterValSv instance. A row and its LinkedMeterVal form a pair with
' opposite WasResetVal flags. CurrentMeterVal or ResetMeterVal creates and saves that partner the
' first time it is asked for.
Imports SQLLib
Imports System.ComponentModel.DataAnnotations

Namespace OBJ

	Public Class LastMeterVal
		Inherits SqlObject
		Implements IPMValues


#Region "Static"

		''' <summary>
		''' Column-name strings handed to SaveProperty and SaveMeWithProps so that only the named
		''' columns are written; SetValueSave and SetValues pick their entries by protocol meter
		''' name.
		''' </summary>
		Public Class lProp
			Inherits PropListBase

			Public GamesPlayedCount As String = "GamesPlayedCount"
			Public NonElectronic As String = "NonElectronic"
			Public Electronic As String = "Electronic"
			Public HandpayAndVoucher As String = "HandpayAndVoucher"
			Public Credit_Cash As String = "Credit_Cash"
			Public Credit_Electronic As String = "Credit_Electronic"
			Public Turnover As String = "Turnover"
			Public GameAndSAPWon As String = "GameAndSAPWon"
			Public Cashable As String = "Cashable"
			Public EGM_ID As String = "EGM_ID"
			Public UpdateTime As String = "UpdateTime"
			Public WasResetVal As String = "WasResetVal"
			Public LastTimeReceived As String = "LastTimeReceived"
			Public CashBalance As String = "CashBalance"
		End Class

		Private Shared _Prop As lProp
		''' <summary>
		''' Built on first access and then shared by every instance, so the meter-routing methods
		''' reuse one lProp object.
		''' </summary>
		Public Shared ReadOnly Property Prop As lProp
			Get
				If _Prop Is Nothing Then
					_Prop = New lProp
				End If
				Return _Prop
			End Get
		End Property

#End Region

#Region "Internal Properties"

		Private _CashBalance As Long
		''' <summary>
		''' Both dates start at 1 January 1900 rather than the Date default, so an object that was
		''' never filled still holds a concrete, comparable time.
		''' </summary>
		Private _LastTimeReceived As Date = New DateTime(1900, 1, 1)
		Private _WasResetVal As Boolean
		Private _UpdateTime As Date = New DateTime(1900, 1, 1)
		''' <summary>
		''' Every counter starts at -1 rather than 0 until it is assigned; the totals below add
		''' these values as they are, so a fresh object reports funds-in -2 and funds-out -3.
		''' </summary>
		Protected _GamesPlayedCount As Long = -1
		Protected _NonElectronic As Long = -1
		Protected _Electronic As Long = -1
		Protected _HandpayAndVoucher As Long = -1
		Protected _Credit_Cash As Long = -1
		Protected _Credit_Electronic As Long = -1
		Protected _Turnover As Long = -1
		Protected _GameAndSAPWon As Long = -1
		Protected _Cashable As Long = -1
		Protected _EGM_ID As Integer
#End Region


#Region "Public Functions"

		Public Property CashBalance As Long
			Get
				Return _CashBalance
			End Get
			Set(ByVal value As Long)
				_CashBalance = value
			End Set
		End Property

		Public Property LastTimeReceived As Date
			Get
				Return _LastTimeReceived
			End Get
			Set(ByVal value As Date)
				_LastTimeReceived = value
			End Set
		End Property

		Public Property WasResetVal As Boolean
			Get
				Return _WasResetVal
			End Get
			Set(ByVal value As Boolean)
				_WasResetVal = value
			End Set
		End Property

		Public Property UpdateTime As Date
			Get
				Return _UpdateTime
			End Get
			Set(ByVal value As Date)
				_UpdateTime = value
			End Set
		End Property

		Public Overridable Property GamesPlayed As Long Implements IPMValues.GamesPlayed
			Get
				Return _GamesPlayedCount
			End Get
			Set(ByVal value As Long)
				_GamesPlayedCount = value
			End Set
		End Property

		Public Overridable Property NonElectronic As Long
			Get
				Return _NonElectronic
			End Get
			Set(ByVal value As Long)
				_NonElectronic = value
			End Set
		End Property

		Public Overridable Property Electronic As Long
			Get
				Return _Electronic
			End Get
			Set(ByVal value As Long)
				_Electronic = value
			End Set
		End Property

		Public Overridable Property HandpayAndVoucher As Long
			Get
				Return _HandpayAndVoucher
			End Get
			Set(ByVal value As Long)
				_HandpayAndVoucher = value
			End Set
		End Property

		Public Overridable Property Credit_Cash As Long
			Get
				Return _Credit_Cash
			End Get
			Set(ByVal value As Long)
				_Credit_Cash = value
			End Set
		End Property

		Public Overridable Property Credit_Electronic As Long
			Get
				Return _Credit_Electronic
			End Get
			Set(ByVal value As Long)
				_Credit_Electronic = value
			End Set
		End Property

		Public Overridable Property Turnover As Long Implements IPMValues.Turnover
			Get
				Return _Turnover
			End Get
			Set(ByVal value As Long)
				_Turnover = value
			End Set
		End Property

		Public Overridable Property GameAndSAPWon As Long Implements IPMValues.GameAndSAPWon
			Get
				Return _GameAndSAPWon
			End Get
			Set(ByVal value As Long)
				_GameAndSAPWon = value
			End Set
		End Property

		Public Overridable Property Cashable As Long Implements IPMValues.Cashable
			Get
				Return _Cashable
			End Get
			Set(ByVal value As Long)
				_Cashable = value
			End Set
		End Property

		Public Overridable Property EGM_ID As Integer
			Get
				Return _EGM_ID
			End Get
			Set(ByVal value As Integer)
				_EGM_ID = value
			End Set
		End Property

		''' <summary>
		''' Returns an empty string when no EGM_Parent is attached; otherwise it returns the
		''' parent's egmElectronicId.
		''' </summary>
		Public ReadOnly Property GMID As String
			Get
				If EGM_Parent Is Nothing Then Return "" Else Return EGM_Parent.egmElectronicId
			End Get
		End Property

#End Region

#Region "RelatedParent"

		'Many-to-One
		'http://nhibernate.info/doc/tutorial/entities/
		'http://nhibernate.info/doc/nh/en/index.html#collections-bidirectional

		Public EGM_Parent As EGM
		''' <summary>
		''' Partner row created lazily by CurrentMeterVal or ResetMeterVal; once set it is reused,
		''' so later changes to this object's counters are not copied into it.
		''' </summary>
		Public LinkedMeterVal As LastMeterVal

#End Region

#Region "Property Tools"

		Public Overrides ReadOnly Property GetTableName As String
			Get
				Return "LastMeterVals"
			End Get
		End Property

		Public Overrides ReadOnly Property PrimaryKeyName As String
			Get
				Return "LastMeterVal_ID"
			End Get
		End Property

#End Region

#Region "Exposed Serv"

		''' <summary>
		''' Every save helper below goes through this one shared service instance.
		''' </summary>
		Public Shared ReadOnly Property Serv As DAL.Serv.LastMeterValSv
			Get
				Return DAL.Serv.LastMeterValSv.Inst
			End Get
		End Property

		Public Sub SaveMe()
			Serv.SaveObject(Me)
		End Sub

		''' <summary>
		''' Writes only the column named by sprop, normally one of the Prop strings.
		''' </summary>
		Public Sub SaveProperty(sprop As String)
			Serv.SaveObjectOneProperty(Me, sprop)
		End Sub

		''' <summary>
		''' Writes the listed columns; SetValues can build such a list one meter at a time.
		''' </summary>
		Public Sub SaveMeWithProps(lst As IEnumerable(Of String))
			Serv.SaveObjectWithPropertyList(Me, lst)
		End Sub

#End Region

#Region "Setters Getters"

		''' <summary>
		''' Maps a protocol meter name to its counter by exact, case-sensitive match, for example
		''' "protocol.GamePlay.Credit.Turnover" returns Turnover; propName is assigned but not used
		''' in the result.
		''' </summary>
		Public Function GetValue(name As String) As Long
			Dim propName As String
			Dim propNames = Prop
			Select Case name
				Case "protocol.GamePlay.NonMonetary.GamesPlayedCount"
					propName = propNames.GamesPlayedCount
					Return GamesPlayed
				Case "protocol.FundsIn.Debit.NonElectronic"
					propName = propNames.NonElectronic
					Return NonElectronic
				Case "protocol.FundsIn.Debit.Electronic"
					propName = propNames.Electronic
					Return Electronic
				Case "protocol.FundsOut.Credit.HandpayAndVoucher"
					propName = propNames.HandpayAndVoucher
					Return HandpayAndVoucher
				Case "protocol.FundsOut.Credit.Cash"
					propName = propNames.Credit_Cash
					Return Credit_Cash
				Case "protocol.FundsOut.Credit.Electronic"
					propName = propNames.Credit_Electronic
					Return Credit_Electronic
				Case "protocol.GamePlay.Credit.Turnover"
					propName = propNames.Turnover
					Return Turnover
				Case "protocol.GamePlay.Debit.GameAndSAPWon"
					propName = propNames.GameAndSAPWon
					' Reads the backing field rather than the overridable property, so an override
					' of GameAndSAPWon in a derived class is not consulted here.
					Return _GameAndSAPWon
				Case "protocol.Credit.Credit.Cashable"
					propName = propNames.Cashable
					Return Cashable
				Case Else
					' Any name outside the nine known meters yields 0, which cannot be told apart
					' from a counter whose value really is 0.
					Return 0
			End Select
		End Function

		''' <summary>
		''' Assigns current to the counter matched by name, in memory only; an unknown name changes
		''' nothing and nothing is saved.
		''' </summary>
		Public Sub SetValue(name As String, current As Long)
			Dim propName As String
			Dim propNames = Prop
			Select Case name
				Case "protocol.GamePlay.NonMonetary.GamesPlayedCount"
					propName = propNames.GamesPlayedCount
					GamesPlayed = current
				Case "protocol.FundsIn.Debit.NonElectronic"
					propName = propNames.NonElectronic
					NonElectronic = current
				Case "protocol.FundsIn.Debit.Electronic"
					propName = propNames.Electronic
					Electronic = current
				Case "protocol.FundsOut.Credit.HandpayAndVoucher"
					propName = propNames.HandpayAndVoucher
					HandpayAndVoucher = current
				Case "protocol.FundsOut.Credit.Cash"
					propName = propNames.Credit_Cash
					Credit_Cash = current
				Case "protocol.FundsOut.Credit.Electronic"
					propName = propNames.Credit_Electronic
					Credit_Electronic = current
				Case "protocol.GamePlay.Credit.Turnover"
					propName = propNames.Turnover
					Turnover = current
				Case "protocol.GamePlay.Debit.GameAndSAPWon"
					propName = propNames.GameAndSAPWon
					' Writes the field directly, bypassing any override of the GameAndSAPWon
					' setter; SetValueSave and SetValues do the same.
					_GameAndSAPWon = current
				Case "protocol.Credit.Credit.Cashable"
					propName = propNames.Cashable
					Cashable = current

			End Select
			propNames = Nothing
		End Sub

		''' <summary>
		''' Same routing as SetValue, followed by a single-column save of the matched property.
		''' </summary>
		Public Sub SetValueSave(name As String, current As Long)
			Dim propName As String = ""
			Dim propNames = Prop
			Select Case name
				Case "protocol.GamePlay.NonMonetary.GamesPlayedCount"
					propName = propNames.GamesPlayedCount
					GamesPlayed = current
				Case "protocol.FundsIn.Debit.NonElectronic"
					propName = propNames.NonElectronic
					NonElectronic = current
				Case "protocol.FundsIn.Debit.Electronic"
					propName = propNames.Electronic
					Electronic = current
				Case "protocol.FundsOut.Credit.HandpayAndVoucher"
					propName = propNames.HandpayAndVoucher
					HandpayAndVoucher = current
				Case "protocol.FundsOut.Credit.Cash"
					propName = propNames.Credit_Cash
					Credit_Cash = current
				Case "protocol.FundsOut.Credit.Electronic"
					propName = propNames.Credit_Electronic
					Credit_Electronic = current
				Case "protocol.GamePlay.Credit.Turnover"
					propName = propNames.Turnover
					Turnover = current
				Case "protocol.GamePlay.Debit.GameAndSAPWon"
					propName = propNames.GameAndSAPWon
					_GameAndSAPWon = current
				Case "protocol.Credit.Credit.Cashable"
					propName = propNames.Cashable
					Cashable = current
			End Select
			' Runs even when no case matched, in which case propName is still the empty string it
			' was initialised with.
			SaveProperty(propName)
			propNames = Nothing
		End Sub


		''' <summary>
		''' Sets the matched counter and appends its column name to lst, so several meters can be
		''' collected and then written together with SaveMeWithProps. For example,
		''' "protocol.FundsOut.Credit.Cash" with 300 sets Credit_Cash to 300 and adds "Credit_Cash".
		''' </summary>
		Public Sub SetValues(name As String, current As Long, lst As List(Of String))
			Dim propName As String = ""
			Dim propNames = Prop
			Select Case name
				Case "protocol.GamePlay.NonMonetary.GamesPlayedCount"
					propName = propNames.GamesPlayedCount
					GamesPlayed = current
				Case "protocol.FundsIn.Debit.NonElectronic"
					propName = propNames.NonElectronic
					NonElectronic = current
				Case "protocol.FundsIn.Debit.Electronic"
					propName = propNames.Electronic
					Electronic = current
				Case "protocol.FundsOut.Credit.HandpayAndVoucher"
					propName = propNames.HandpayAndVoucher
					HandpayAndVoucher = current
				Case "protocol.FundsOut.Credit.Cash"
					propName = propNames.Credit_Cash
					Credit_Cash = current
				Case "protocol.FundsOut.Credit.Electronic"
					propName = propNames.Credit_Electronic
					Credit_Electronic = current
				Case "protocol.GamePlay.Credit.Turnover"
					propName = propNames.Turnover
					Turnover = current
				Case "protocol.GamePlay.Debit.GameAndSAPWon"
					propName = propNames.GameAndSAPWon
					_GameAndSAPWon = current
				Case "protocol.Credit.Credit.Cashable"
					propName = propNames.Cashable
					Cashable = current
			End Select
			' Only a recognised name adds an entry, so an unknown meter leaves lst unchanged; lst
			' must not be Nothing when a name matches.
			If Not propName = "" Then
				lst.Add(propName)
			End If
			propNames = Nothing
		End Sub

#End Region ' setters getters

		''' <summary>
		''' For a row flagged WasResetVal this returns its partner with the flag cleared, building
		''' and saving that partner on first use; an unflagged row returns itself.
		''' </summary>
		Public ReadOnly Property CurrentMeterVal As LastMeterVal
			Get
				If WasResetVal Then
					If LinkedMeterVal Is Nothing Then
						LinkedMeterVal = New LastMeterVal

						With LinkedMeterVal
							.GamesPlayed = Me.GamesPlayed
							.NonElectronic = Me.NonElectronic
							.Electronic = Me.Electronic
							.HandpayAndVoucher = Me.HandpayAndVoucher
							.Credit_Cash = Me.Credit_Cash
							.Credit_Electronic = Me.Credit_Electronic
							.Turnover = Me.Turnover
							.GameAndSAPWon = Me.GameAndSAPWon
							.Cashable = Me.Cashable
							' Inside With only dot-prefixed names bind to LinkedMeterVal, so the
							' bare EGM_ID on the right is this object's value.
							.EGM_ID = EGM_ID
							.UpdateTime = Me.UpdateTime
							' The copy carries the opposite flag, so reading CurrentMeterVal on
							' the copy returns the copy itself.
							.WasResetVal = Not Me.WasResetVal
							' Only the nine counters, EGM_ID, UpdateTime and the flag are copied;
							' CashBalance, LastTimeReceived and EGM_Parent keep their defaults
							' before this save.
							.SaveMe()
						End With
					End If
					Return LinkedMeterVal
				End If
				Return Me
			End Get
		End Property

		''' <summary>
		''' Mirror of CurrentMeterVal: a flagged row returns itself, while an unflagged row returns
		''' a partner with WasResetVal set to True, created and saved on first use. Both properties
		''' share LinkedMeterVal, so whichever runs first decides the partner that both will return.
		''' </summary>
		Public ReadOnly Property ResetMeterVal As LastMeterVal
			Get
				If WasResetVal Then
					Return Me
				End If

				If LinkedMeterVal Is Nothing Then
					LinkedMeterVal = New LastMeterVal

					With LinkedMeterVal
						.GamesPlayed = Me.GamesPlayed
						.NonElectronic = Me.NonElectronic
						.Electronic = Me.Electronic
						.HandpayAndVoucher = Me.HandpayAndVoucher
						.Credit_Cash = Me.Credit_Cash
						.Credit_Electronic = Me.Credit_Electronic
						.Turnover = Me.Turnover
						.GameAndSAPWon = Me.GameAndSAPWon
						.Cashable = Me.Cashable
						.EGM_ID = EGM_ID
						.UpdateTime = Me.UpdateTime
						.WasResetVal = Not Me.WasResetVal
						.SaveMe()
					End With
				End If
				Return LinkedMeterVal

			End Get
		End Property

		''' <summary>
		''' Copies the counters, EGM_ID and UpdateTime into target without saving it; CashBalance
		''' comes from the argument rather than from this object, and WasResetVal and
		''' LastTimeReceived on target are left as they were.
		''' </summary>
		Public Sub CopyValuesTo(target As LastMeterVal, cashbalance As Long)
			target.GamesPlayed = GamesPlayed
			target.NonElectronic = NonElectronic
			target.Electronic = Electronic
			target.HandpayAndVoucher = HandpayAndVoucher
			target.Credit_Cash = Credit_Cash
			target.Credit_Electronic = Credit_Electronic
			target.Turnover = Turnover
			target.GameAndSAPWon = GameAndSAPWon
			target.Cashable = Cashable
			target.EGM_ID = EGM_ID
			target.UpdateTime = UpdateTime
			target.CashBalance = cashbalance
		End Sub

		''' <summary>
		''' Funds in as electronic plus non-electronic, for example 500 + 300 = 800; IsDifferent
		''' compares this total.
		''' </summary>
		Public ReadOnly Property TotalFundsInbalance As Long
			Get
				Return Electronic + NonElectronic
			End Get
		End Property

		''' <summary>
		''' Funds out as cash plus electronic credit plus handpay and voucher, for example 100 + 50
		''' + 25 = 175.
		''' </summary>
		Public ReadOnly Property TotalFundsOutBal As Long Implements IPMValues.TotalFundsOutBal
			Get
				Return Credit_Cash + Credit_Electronic + HandpayAndVoucher
			End Get
		End Property

		''' <summary>
		''' Returns True when either the funds-in or the funds-out total differs. For example, in 800 vs
		''' 900 with out 175 vs 175 returns True. lmv must not be Nothing.
		''' </summary>
		Public Function IsDifferent(lmv As LastMeterVal) As Boolean
			If TotalFundsInbalance <> lmv.TotalFundsInbalance OrElse TotalFundsOutBal <> lmv.TotalFundsOutBal Then Return True Else Return False
		End Function


	End Class

End Namespace
