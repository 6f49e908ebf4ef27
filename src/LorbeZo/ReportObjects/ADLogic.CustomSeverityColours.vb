' Alert row object for reports that turns its severity into a display colour and publishes its
' property names as strings. `GetColor` gives the Low, High and Medium levels fixed colours. The
' four custom levels take their colour from the parent record's stored colour value, and every
' other level gives black. `ExProp` hands out one shared `sprop` instance that is created on first
' read.
Namespace ReportObjects
Public Class ADLogic
    Inherits DAL.OBJ.AlertData

    ''' <summary>
    ''' This field is shared by all instances and stays Nothing until `ExProp` is first read.
    ''' </summary>
    Private Shared _sprop As sprop

    Public Sub New()

    End Sub

    Public Shared ReadOnly Property ExProp As sprop
        Get
            If _sprop Is Nothing Then
                _sprop = New sprop()
            End If
            Return _sprop
        End Get
    End Property

    ''' <summary>
    ''' Lookups report the base `AlertData` type rather than this subclass.
    ''' </summary>
    Public Overrides ReadOnly Property GetTypeLookup As System.Type
        Get
            Return GetType(DAL.OBJ.AlertData)
        End Get
    End Property

    Public Function GetColor() As System.Drawing.Color
        Select Case Severity
            Case NMPApp.AlertdataSeverity.Low
                Return System.Drawing.Color.ForestGreen
            Case NMPApp.AlertdataSeverity.High
                Return System.Drawing.Color.FromArgb(231, 0, 0)
            Case NMPApp.AlertdataSeverity.Medium
                Return System.Drawing.Color.FromArgb(245, 128, 0)
            Case NMPApp.AlertdataSeverity.Custom1, NMPApp.AlertdataSeverity.Custom2, NMPApp.AlertdataSeverity.Custom3, NMPApp.AlertdataSeverity.Custom4
                ' `FromArgb(Integer)` reads the value as packed 32-bit ARGB, so the alpha byte
                ' comes from the stored value as well. A missing parent gives black.
                If AMLMiscAlert_Parent IsNot Nothing Then
                    Return System.Drawing.Color.FromArgb(AMLMiscAlert_Parent.ColourValue)
                Else
                    Return System.Drawing.Color.Black
                End If
            ' Info and any unlisted severity both give black.
            Case NMPApp.AlertdataSeverity.Info
                Return System.Drawing.Color.Black
            Case Else
                Return System.Drawing.Color.Black
        End Select
    End Function

    ''' <summary>
    ''' Each field holds its own name as text, so callers can refer to a property through a field
    ''' instead of a string literal.
    ''' </summary>
    Public Class sprop
        Inherits DAL.OBJ.AlertData.lProp

        Public SiteName As String = "SiteName"
        Public egmElectronicId As String = "egmElectronicId"
        Public MachineId As String = "MachineId"
        Public MachineTypeString As String = "MachineTypeString"
        Public AlertName As String = "AlertName"
        Public AlertypeString As String = "AlertypeString"
        Public Funds_InDec As String = "Funds_InDec"
        Public TurnoverAtAlert As String = "TurnoverAtAlert"
        Public FundsOutAtAlert As String = "FundsOutAtAlert"
        Public GamesandSAPWonAtAlert As String = "GamesandSAPWonAtAlert"
        Public TimeAtMachineDesc As String = "TimeAtMachineDesc"
        Public VenueId As String = "VenueId"
        Public FundsInAtAlert As String = "FundsInAtAlert"
        Public ElectronicFundsInAtAlert As String = "ElectronicFundsInAtAlert"
        Public TicketedFundsInAtAlert As String = "TicketedFundsInAtAlert"
        Public AveragBetAtAlert As String = "AveragBetAtAlert"
        Public SeverityString As String = "SeverityString"
    End Class

End Class
End Namespace
