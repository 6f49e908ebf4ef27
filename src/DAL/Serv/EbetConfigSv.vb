' Singleton query service for EbetConfig rows, returned either alone or with their EbetEventCode
' parent through joins built by the inherited BaseService helpers.
Imports NMPApp
Imports SQLLib


Namespace Serv
	Public Class EbetConfigSv
		Inherits BaseService(Of DAL.OBJ.EbetConfig)
		Private Shared _inst As EbetConfigSv
		Public Shared ReadOnly Property Inst() As EbetConfigSv
			Get
				If _inst Is Nothing Then
					_inst = New EbetConfigSv
				End If
				Return _inst
			End Get
		End Property

		Private prop As DAL.OBJ.EbetConfig.lProp = OBJ.EbetConfig.Prop

		Private Sub New()

		End Sub

		Public Function SampleFunction() As List(Of OBJ.EbetConfig)
			Dim joins As SqlObject.JoinInfo = GetNewJoin()

			Return Me.GetListFromQuery(joins.GetMe)
		End Function

		Public Function Getparents() As List(Of OBJ.EbetConfig)
			Dim joins As SqlObject.JoinInfo = GetNewJoin()
			' Outer join keeps configs with no event code; GetparentsOf uses an inner join and
			' returns only configs that have one.
			joins.OuterJoin(prop.EbetEventCode_Parent)
			Return Me.GetListFromQuery(joins.GetMe)
		End Function

		Public Function GetparentsOf(Of t As {New, OBJ.EbetConfig})() As List(Of t)
			Dim joins As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
			joins.InnerJoin(prop.EbetEventCode_Parent)
			Return Me.GetListFromQuery(Of t)(joins.GetMe)
		End Function

	End Class
End Namespace
