' Extends the global gaming record with display values: machine IDs for the out and in EGMs, empty
' when absent, and amounts divided by 100 as Double.
Imports DAL.OBJ

Namespace MeterIxlero

  Public Class GGPresentation

    Inherits TempGlobalGaming

    Public Sub New()
      MyBase.New
    End Sub

#Region "Extended/vritual properties"

    Public ReadOnly Property MachineID_Out As String
      Get
        Return If(egmOut Is Nothing, "", egmOut.MachineID)
      End Get
    End Property

    Public ReadOnly Property MachineID_IN As String
      Get

        Return If(EGMIN Is Nothing, "", EGMIN.MachineID)
      End Get
    End Property

    Public ReadOnly Property TicketOutAmountDec As Double
      Get

        ' A missing amount counts as 0, e.g. Nothing gives 0 and 2550 gives 25.5.
        Return If(TicketOutAmount, 0) / 100

      End Get
    End Property

    Public ReadOnly Property CRTPaidAmountDec As Double
      Get
        Return If(CrtPaidAmount, 0) / 100
      End Get
    End Property

#End Region


  End Class

End Namespace
