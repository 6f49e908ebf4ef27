' Singleton query service for ERIColumn rows of one EReport, returned as one record, a list or a
' dictionary keyed by FieldName; each query restricts to the report and, unless bonlyvisible is
' False, drops columns whose VisibleIndex is -1.
Imports NMPApp
Imports SQLLib


Namespace Serv
	Public Class ERIColumnSv
		Inherits BaseService(Of DAL.OBJ.ERIColumn)
		Private Shared _inst As ERIColumnSv
		Public Shared ReadOnly Property Inst() As ERIColumnSv
			Get
				If _inst Is Nothing Then
					_inst = New ERIColumnSv
				End If
				Return _inst
			End Get
		End Property

		Private prop As DAL.OBJ.ERIColumn.lProp = OBJ.ERIColumn.Prop

		Private Sub New()

		End Sub

		Public Function SampleFunction() As List(Of OBJ.ERIColumn)
			Dim joins As SqlObject.JoinInfo = GetNewJoin()

			Return Me.GetListFromQuery(joins.GetMe)
		End Function

		''' <summary>
		''' Returns one column of the report through GetOne; pass False to also consider columns
		''' with VisibleIndex -1.
		''' </summary>
		Public Function GetoneFromRI(Of t As {New, OBJ.ERIColumn})(ri As OBJ.EReport, Optional bonlyvisible As Boolean = True) As t
            Dim joins As SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)
			joins.Where(prop.EReport_Parent, ri)
			If bonlyvisible = True Then
				joins.WhereNotEqual(prop.VisibleIndex, -1)
			End If
            Return Me.GetOne(joins.GetMe)
		End Function

		Public Function GetFromRI(Of T As {New, OBJ.ERIColumn})(ri As OBJ.EReport, Optional bonlyvisible As Boolean = True) As List(Of T)
			Dim joins As SqlObject.JoinInfo(Of T) = GetNewJoin(Of T)
			joins.Where(prop.EReport_Parent, ri)
			If bonlyvisible = True Then
				joins.WhereNotEqual(prop.VisibleIndex, -1)
			End If
			Return Me.GetListFromQuery(Of T)(joins.GetMe)
		End Function

		Public Function GetdictFromRI(Of T As {New, OBJ.ERIColumn})(ri As OBJ.EReport, Optional bonlyvisible As Boolean = True) As Dictionary(Of String, T)
			Dim joins As SqlObject.JoinInfo(Of T) = GetNewJoin(Of T)
			joins.Where(prop.EReport_Parent, ri)
			' Inner join loads the EReport parent onto each column, so only columns with an
			' existing report row are returned.
			joins.InnerJoin(prop.EReport_Parent)
			If bonlyvisible = True Then
				joins.WhereNotEqual(prop.VisibleIndex, -1)
			End If
			Dim list = Me.GetListFromQuery(Of T)(joins.GetMe)
            Dim ret As New Dictionary(Of String, T)
			' On duplicate FieldName the first row in query order is kept and later ones are
			' skipped, so of two columns named "Amount" only the first reaches the dictionary.
			For Each rec In list
				If Not ret.ContainsKey(rec.FieldName) Then
					ret.Add(rec.FieldName, rec)
				End If
			Next
			Return ret
		End Function

	End Class
End Namespace
