' Wraps an alert record for reports, giving its funds out, turnover and cashable credit in units,
' a shared set of property-name strings for sorting and grouping, and a display colour chosen from
' the alert's severity. ExProp builds one sprop on first use and hands the same instance to every
' later caller. GetColor gives fixed colours for a few severities and otherwise falls back to the
' parent misc alert's stored colour, or black when there is no parent.
Imports System.Drawing

Namespace ReportObjects
Public Class ADLogic
    Inherits DAL.OBJ.AlertData

    Private Shared _sprop As sprop

    ''' <summary>
    ''' Property names accessible for sorting and grouping
    ''' </summary>
    Public Shared ReadOnly Property ExProp As sprop
        Get
            ' Created once on first access; later calls return the same shared object.
            If _sprop Is Nothing Then
                _sprop = New sprop
            End If
            Return _sprop
        End Get
    End Property

    ''' <summary>The alert's funds out and turnover in units (the names the report columns bind to).</summary>
    Public ReadOnly Property FundsOutAtAlert As Double
        Get
            Return FundOutDec
        End Get
    End Property
    Public ReadOnly Property TurnoverAtAlert As Double
        Get
            Return TurnoverDec
        End Get
    End Property
    ''' <summary>Cashable credit (cents) of the meter reading that raised the alert; the service sets it (ADLHolder).</summary>
    Public Property Cashable As Long
    Public ReadOnly Property CashableDec As Double
        Get
            ' Cashable is in cents and VB's "/" yields a Double, so 1250 becomes 12.5.
            Return Cashable / 100
        End Get
    End Property
    ''' <summary>
    ''' Each field holds a property name as text so sorting and grouping code can name a column
    ''' without hard-coding strings; for example, FundsOutAtAlert and TurnoverAtAlert match the
    ''' properties above.
    ''' </summary>
    Public Class sprop
        Inherits lProp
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
    Public Overrides ReadOnly Property GetTypeLookup() As Type
        Get
            ' The report's type lookup resolves to the base alert data type, not this derived
            ' class.
            Return GetType(DAL.OBJ.AlertData)
        End Get
    End Property
    Public Function GetColor() As Color
        Select Case Me.Severity
            Case NMPApp.AlertdataSeverity.Normal
                Return Color.ForestGreen
            Case NMPApp.AlertdataSeverity.Critical
                Return Color.FromArgb(231, 0, 0)
            Case NMPApp.AlertdataSeverity.high
                Return Color.FromArgb(245, 128, 0)
            ' These severities have no fixed colour: the parent misc alert's ColourValue is passed
            ' to Color.FromArgb(Integer), which reads it as a packed ARGB value.
            Case NMPApp.AlertdataSeverity.SoftAlarm,
            NMPApp.AlertdataSeverity.HardAlarm,
            NMPApp.AlertdataSeverity.DefaultSeverty,           'Shouldnt happen
            NMPApp.AlertdataSeverity.LocationDiagnosticsCleared,
            NMPApp.AlertdataSeverity.NoAlert
                If Not Me.AMLMiscAlert_Parent Is Nothing Then
                    Return Color.FromArgb(AMLMiscAlert_Parent.ColourValue)
                Else
                    Return Color.Black
                End If
            ' Medium is black even when a parent misc alert exists.
            Case NMPApp.AlertdataSeverity.Medium
                Return Color.Black
            ' Any severity not listed above is treated like the fallback group: parent colour or
            ' black.
            Case Else
                If Not Me.AMLMiscAlert_Parent Is Nothing Then
                    Return Color.FromArgb(AMLMiscAlert_Parent.ColourValue)
                Else
                    Return Color.Black
                End If
        End Select
    End Function

End Class
End Namespace
