' Singleton query service for AMConHeader records that filters on a parent AMConnection and
' outer-joins the Site parent, building each query with the inherited BaseService join helpers.
Imports System.ComponentModel
Imports NMPApp
Imports SQLLib


Namespace Serv
	Public Class AMConHeaderSv
		Inherits BaseService(Of DAL.OBJ.AMConHeader)
		Private Shared _inst As AMConHeaderSv
		Public Shared ReadOnly Property Inst() As AMConHeaderSv
			Get
				If _inst Is Nothing Then
					_inst = New AMConHeaderSv
				End If
				Return _inst
			End Get
		End Property

		Private prop As DAL.OBJ.AMConHeader.lProp = OBJ.AMConHeader.Prop

		Private Sub New()

		End Sub

		Public Function SampleFunction() As List(Of OBJ.AMConHeader)
			Dim joins As SqlObject.JoinInfo = GetNewJoin()

			Return Me.GetListFromQuery(joins.GetMe)
		End Function

		''' <summary>
		''' Returns one header for con; the outer join loads its Site parent without excluding
		''' headers that lack one.
		''' </summary>
		Public Function Getonewithparent(con As OBJ.AMConnection) As OBJ.AMConHeader
			Dim j = Me.GetNewJoin
			j.Where(Prop.AMConnection_Parent, con)
			j.OuterJoin(Prop.Site_Parent)
			Return Me.GetOne(j.GetMe)
		End Function

		''' <summary>
		''' Type parameter t lets callers load a subclass of AMConHeader; every matching row is
		''' returned, with both parents outer-joined.
		''' </summary>
		Public Function Getwithparent(Of t As {New, OBJ.AMConHeader})(con As OBJ.AMConnection) As List(Of t)
			Dim j = Me.GetNewJoin(Of t)
			j.Where(Prop.AMConnection_Parent, con)
			j.OuterJoin(Prop.AMConnection_Parent)
			j.OuterJoin(Prop.Site_Parent)
			Return Me.GetListFromQuery(Of t)(j.GetMe)
		End Function

	End Class
End Namespace
