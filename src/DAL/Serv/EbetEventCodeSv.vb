' Singleton query service for EbetEventCode rows whose one query returns all codes sorted by
' EventCode and then by SubType.
Imports NMPApp
Imports SQLLib


Namespace Serv
	Public Class EbetEventCodeSv
		Inherits BaseService(Of DAL.OBJ.EbetEventCode)
		Private Shared _inst As EbetEventCodeSv
		Public Shared ReadOnly Property Inst() As EbetEventCodeSv
			Get
				If _inst Is Nothing Then
					_inst = New EbetEventCodeSv
				End If
				Return _inst
			End Get
		End Property

		Private prop As DAL.OBJ.EbetEventCode.lProp = OBJ.EbetEventCode.Prop

		Private Sub New()

		End Sub
		Public Function GetOrdered() As List(Of OBJ.EbetEventCode)
			Dim joins As SqlObject.JoinInfo = GetNewJoin()
			' Call order sets sort priority: SubType only breaks ties within the same EventCode.
			joins.OrderAscending(prop.EventCode)
			joins.OrderAscending(prop.SubType)
			Return Me.GetListFromQuery(joins.GetMe)
		End Function

	End Class
End Namespace
