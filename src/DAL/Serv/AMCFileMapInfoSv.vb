' Lazily created single instance of a query service for AMCFileMapInfo records; SampleFunction
' runs an unfiltered join and returns every row as a list through the inherited BaseService
' methods.
Imports NMPApp
Imports SQLLib


Namespace Serv
	Public Class AMCFileMapInfoSv
		Inherits BaseService(Of DAL.OBJ.AMCFileMapInfo)
		Private Shared _inst As AMCFileMapInfoSv
		Public Shared ReadOnly Property Inst() As AMCFileMapInfoSv
			Get
				If _inst Is Nothing Then
					_inst = New AMCFileMapInfoSv
				End If
				Return _inst
			End Get
		End Property

		Private prop As DAL.OBJ.AMCFileMapInfo.lProp = OBJ.AMCFileMapInfo.Prop

		Private Sub New()

		End Sub

		Public Function SampleFunction() As List(Of OBJ.AMCFileMapInfo)
			Dim joins As SqlObject.JoinInfo = GetNewJoin()

			Return Me.GetListFromQuery(joins.GetMe)
		End Function

	End Class
End Namespace
