' Maps one row of the TempJackpots table, keyed by Jackpot_ID, to an object that keeps its jackpot
' amount, hit increment and update time in fields. It links to its level through an
' EGMJackpotLevel parent, and saves go through the shared TempJackpotSv instance, either whole or
' one column at a time by the lProp names. ReadTime records when the object was constructed.
Imports SQLLib
Imports DAL.OBJ

Namespace OBJ
	Public Class TempJackpot
		Inherits SqlObject

#Region "Static"
		Public Class lProp
			Inherits PropListBase
			Public Jackpot As String = "Jackpot"
			Public HitIncrement As String = "HitIncrement"
			Public UpdateTime As String = "UpdateTime"

			''' <summary>
			''' Names the parent reference as a saveable property, next to the plain value columns.
			''' </summary>
			Public EGMJackpotLevel_Parent As String = "EGMJackpotLevel_Parent"
			Public ReadTime As String = "ReadTime"
		End Class

		Private Shared _Prop As lProp
		Public Shared ReadOnly Property Prop As lProp
			Get
				If _Prop Is Nothing Then
					_Prop = New lProp
				End If
				Return _Prop
			End Get
		End Property

#End Region

#Region "Properties"


		''' <summary>
		''' Initialised from Now when the object is built, so it records creation time until it is
		''' assigned.
		''' </summary>
		Public Property ReadTime As Date = Now

		Protected _Jackpot As Long
		Public Overridable Property Jackpot As Long
			Get
				Return _Jackpot
			End Get
			Set(ByVal value As Long)
				_Jackpot = value
			End Set
		End Property

		Protected _HitIncrement As Long
		Public Overridable Property HitIncrement As Long
			Get
				Return _HitIncrement
			End Get
			Set(ByVal value As Long)
				_HitIncrement = value
			End Set
		End Property

		''' <summary>
		''' Starts at 1 January 1900 until assigned, the same default LastMeterVal uses.
		''' </summary>
		Protected _UpdateTime As Date = New DateTime(1900, 1, 1)
		Public Overridable Property UpdateTime As Date
			Get
				Return _UpdateTime
			End Get
			Set(ByVal value As Date)
				_UpdateTime = value
			End Set
		End Property

		'Many-to-One
		'http://nhibernate.info/doc/tutorial/entities/
		'http://nhibernate.info/doc/nh/en/index.html#collections-bidirectional
		Protected _EGMJackpotLevel_Parent As EGMJackpotLevel
		Public Overridable Property EGMJackpotLevel_Parent As EGMJackpotLevel
			Get
				Return _EGMJackpotLevel_Parent
			End Get
			Set(ByVal value As EGMJackpotLevel)
				_EGMJackpotLevel_Parent = value
			End Set
		End Property

		Public Overrides ReadOnly Property GetTableName As String
			Get
				Return "TempJackpots"
			End Get
		End Property

		Public Overrides ReadOnly Property PrimaryKeyName As String
			Get
				Return "Jackpot_ID"
			End Get
		End Property

		Public Shared ReadOnly Property Srv As DAL.Serv.TempJackpotSv
			Get
				Return DAL.Serv.TempJackpotSv.Inst
			End Get
		End Property

		Public Sub SaveMe()
			Srv.SaveObject(Me)
		End Sub

		Public Sub SaveProperty(sprop As String)
			Srv.SaveObjectOneProperty(Me, sprop)
		End Sub

		Public ReadOnly Property Site_ID As Integer
			Get
				' Returns 0 when no parent level is attached, so callers get no error for an
				' unlinked jackpot.
				If EGMJackpotLevel_Parent Is Nothing Then Return 0
				Return EGMJackpotLevel_Parent.Site_Id
			End Get
		End Property

		''' <summary>
		''' Converts the Long Jackpot to Decimal, rounds it to two places and returns the result as
		''' a Double.
		''' </summary>
		Public ReadOnly Property JackpotDec As Double
			Get
				Dim dJ As Decimal = Jackpot
				Return Math.Round(dJ, 2)
			End Get
		End Property

#End Region

	End Class

End Namespace
