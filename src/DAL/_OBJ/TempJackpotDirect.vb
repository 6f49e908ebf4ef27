' Describes the same TempJackpots table and Jackpot_ID key as TempJackpot, but on SqlDirectObject.
' Its properties hold no fields: each getter and setter goes through the base GetValue,
' GetdateValue and SetValue keyed by the property's own name. The row refers to its machine by a
' plain EGM_ID instead of a parent object, and saves go through the shared TempJackpotDirectSv
' instance.
Imports SQLLib
Imports DAL.OBJ

Namespace OBJ
	Public Class TempJackpotDirect
		Inherits SqlDirectObject

#Region "Static"

		Public Class lProp
			Inherits PropListBase
			Public Jackpot As String = "Jackpot"
			Public HitIncrement As String = "HitIncrement"
			Public UpdateTime As String = "UpdateTime"
			Public EGM_ID As String = "EGM_ID"


		End Class

		Private Shared _Prop As lProp
		''' <summary>
		''' Created on first access and shared by all instances; its strings match the NameOf keys
		''' the properties pass to the base class.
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

#Region "Properties"

		Public Overridable Property Jackpot As Long
			Get
				' NameOf keeps the storage key equal to the property name, so renaming the
				' property also changes the key it reads and writes.
				Return GetValue(Nothing, NameOf(Jackpot))
			End Get
			Set(ByVal value As Long)
				MyBase.SetValue(value, NameOf(Jackpot))
			End Set
		End Property

		Public Overridable Property HitIncrement As Long
			Get
				Return GetValue(Nothing, NameOf(HitIncrement))
			End Get
			Set(ByVal value As Long)
				MyBase.SetValue(value, NameOf(HitIncrement))
			End Set
		End Property

		Public Overridable Property UpdateTime As Date
			Get
				' Passes 1 January 1900 as the first argument, matching the default TempJackpot
				' gives its UpdateTime field.
				Return MyBase.GetdateValue(New DateTime(1900, 1, 1), NameOf(UpdateTime))
			End Get
			Set(ByVal value As Date)
				MyBase.SetValue(value, NameOf(UpdateTime))
			End Set
		End Property

		'Many-to-One
		'http://nhibernate.info/doc/tutorial/entities/
		'http://nhibernate.info/doc/nh/en/index.html#collections-bidirectional

		Public Overridable Property EGM_ID As Integer
			Get
				' Integer EGM_ID in place of the parent link TempJackpot carries; it is read and
				' written through the same name-keyed base calls.
				Return GetValue(Nothing, NameOf(EGM_ID))
			End Get
			Set(ByVal value As Integer)
				MyBase.SetValue(value, NameOf(EGM_ID))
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

		Public Shared ReadOnly Property Srv As DAL.Serv.TempJackpotDirectSv
			Get
				Return DAL.Serv.TempJackpotDirectSv.Inst
			End Get
		End Property

		Public Sub SaveMe()
			' Saves through the shared TempJackpotDirectSv instance, whether writing the whole
			' object or the single column named by SaveProperty.
			Srv.SaveObject(Me)
		End Sub

		Public Sub SaveProperty(sprop As String)
			Srv.SaveObjectOneProperty(Me, sprop)
		End Sub

#End Region

	End Class

End Namespace
