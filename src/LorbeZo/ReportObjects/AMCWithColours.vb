' A meter-data row that carries the ticket colour groups
' Ticketcoloursamc hands out (written from Ticketcoloursamc and ValraNia's AMCPresentation).
Namespace ReportObjects
''' <summary>
''' A current meter-data row with the ticket-in (_tcin) and ticket-out (_tcout) colour groups that
''' Ticketcoloursamc.AddBackColourstoTickets sets.
''' </summary>
Public Class AMCWithColours
    Inherits DAL.OBJ.AACurrentMeterData

    Friend _tcin As Ticketcoloursamc
    Friend _tcout As Ticketcoloursamc

    ''' <summary>The group palette and the unmatched grey, the same as WGD's.</summary>
    Public Shared ReadOnly Property Colours As System.Drawing.Color()
        Get
            Return WGD.Colours
        End Get
    End Property
    Public Shared ReadOnly Property Unmatchedcolour As System.Drawing.Color
        Get
            Return WGD.Unmatchedcolour
        End Get
    End Property

    ''' <summary>The group colour of a cell: the ticket-in group first, then the ticket-out group.</summary>
    Public Function GetBackgroundColour(columnname As String) As System.Drawing.Color
        If _tcin IsNot Nothing Then Return _tcin.GetBackgroundColour(columnname, Me)
        If _tcout IsNot Nothing Then Return _tcout.GetBackgroundColour(columnname, Me)
        Return System.Drawing.Color.Empty
    End Function
End Class
End Namespace
