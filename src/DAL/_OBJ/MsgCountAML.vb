' Keeps one row type in MsgCountAMLs whose only use here is its primary key. CreateNewInc saves a
' fresh, empty object through the shared MsgCountAMLSv instance and returns the key that the
' object holds afterwards.
Imports SQLLib

Namespace OBJ
	Public Class MsgCountAML
		Inherits SqlObject

#Region "Static"

		Public Class lProp
			Inherits PropListBase


		End Class

		Private Shared _Prop As lProp
		''' <summary>
		''' Created on first access and shared; this lProp declares no extra names.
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

		Public Overrides ReadOnly Property GetTableName As String
			Get
				Return "MsgCountAMLs"
			End Get
		End Property

		Public Overrides ReadOnly Property PrimaryKeyName As String
			Get
				Return "MsgCountAML_ID"
			End Get
		End Property

		Public Shared ReadOnly Property Serv As DAL.Serv.MsgCountAMLSv
			Get
				Return DAL.Serv.MsgCountAMLSv.Inst
			End Get
		End Property

		Public Sub SaveMe()
			Serv.SaveObject(Me)
		End Sub

		Public Sub SaveProperty(sprop As String)
			Serv.SaveObjectOneProperty(Me, sprop)
		End Sub

#End Region

		Public Shared Function CreateNewInc() As Long
			Dim oObj As New MsgCountAML
			Serv.SaveObject(oObj)
			' CLng turns whatever PrimaryKey holds after the save into the Long handed back to the
			' caller.
			Return CLng(oObj.PrimaryKey)
		End Function
	End Class

End Namespace
