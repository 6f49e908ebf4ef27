' Wraps one MachineIdImporter2, exposes it as MI and starts its refresh through Init. Any logger
' assigned here is passed on to that importer, so both log to the same target.
Imports CR.Logging
Public Class Importer
    Inherits LoggingClass

    Private _MachineIdImporter As New ServiceFuncs.MachineIdImporter2

    Public Sub Init()
        _MachineIdImporter.InitRefresh()

    End Sub

    Public ReadOnly Property MI As ServiceFuncs.MachineIdImporter2
        Get
            Return _MachineIdImporter
        End Get
    End Property


    Public Overrides Property Logger As ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As ALogBase)
            MyBase.Logger = value
            _MachineIdImporter.Logger = value
        End Set
    End Property

    Sub Clear()


    End Sub

End Class
