' Singleton query service for tgg records, chiefly finding the latest ticket-out record for a
' barcode at a venue.
Imports NMPApp
Imports SQLLib


Namespace Serv
	Public Class TggSv
        Inherits BaseService(Of DAL.OBJ.tgg)
		Private Shared _inst As TggSv
		Public Shared ReadOnly Property Inst() As TggSv
			Get
				If _inst Is Nothing Then
					_inst = New TggSv
				End If
				Return _inst
			End Get
		End Property

        Private prop As DAL.OBJ.tgg.lProp = OBJ.tgg.Prop

		Private Sub New()

		End Sub

        Public Function SampleFunction() As List(Of OBJ.TempGlobalGaming)
            Dim joins As SqlObject.JoinInfo = GetNewJoin()

            Return Me.GetListFromQuery(joins.GetMe)
        End Function

        Public Function GetTicketoutFromBarcode(Of t As {New, OBJ.tgg})(ByVal barcode As String, ByVal venueid As String) As t
            Dim j = Me.GetNewJoin
            ' Descending primary key puts the newest matching row first, so list(0) is the most
            ' recent ticket-out for that barcode, command and venue; Nothing is returned when none
            ' match.
            j.OrderDescending(prop.PrimaryKey)
            j.Where(prop.TicketOutBarcode, barcode)
            j.Where(prop.Cmd, NMPApp.Tickets.Commands.TickOut)
            j.Where(prop.VenueId, venueid)
            Dim list = Me.GetListFromQuery(Of t)(j.GetMe)
            If list.Count > 0 Then
                Return list(0)
            End If
            Return Nothing
        End Function
	End Class

End Namespace
