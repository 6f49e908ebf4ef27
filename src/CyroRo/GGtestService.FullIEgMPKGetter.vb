' Runs a test background service on SafeThread. On each worker cycle it calls the
' GGTicketinChecker's CheckForNewTicketsandJoins. The checker is given this service as its
' IEgMPKGetter, so its EGM lookups go through the functions below, which query EGMSv. The logger
' defaults to a TestLogger that writes debug output into the application directory. Setting
' Logger, like setting Dategetter, is passed through to the checker, which lets a test control the
' dates the checker sees.
Imports CR
Imports CR.ThreadClasses
Imports CyroRo.ServiceFuncs
Imports CyroRo.ServiceFuncs.CSVTranslater
Imports NMPApp
Imports DAL
Imports DAL.Serv
Imports CyroRo.Logging
Imports SQLLib

Public Class GGtestService
    Inherits SafeThread
    Implements IEgMPKGetter

#Region "pass through functions"
    Public Property Dategetter As IDateGetter
        Get
            ' The date source is stored on the checker itself, not here, so the checker uses
            ' whatever is assigned.
            Return _GGTicketinChecker._dategetter
        End Get
        Set(value As IDateGetter)
            _GGTicketinChecker._dategetter = value
        End Set
    End Property

#End Region

    Private _GGTicketinChecker As PMMachineInfoHandler.GGTicketinChecker
    Public Sub New()
        ' The checker must be created before Logger is assigned, because the Logger setter writes
        ' to _GGTicketinChecker. Reversing the order would dereference Nothing.
        _GGTicketinChecker = New PMMachineInfoHandler.GGTicketinChecker(Me)
        Logger = New TestLogger
    End Sub

    Public ReadOnly Property PKName As String Implements IEgMPKGetter.PKName
        Get

        End Get
    End Property

    Protected Overrides ReadOnly Property Name As String
        Get
            Return "GGtestService"
        End Get
    End Property

    Public Overrides Property Logger As CR.Logging.ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As CR.Logging.ALogBase)
            MyBase.Logger = value
            _GGTicketinChecker.Logger = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ThreadWaitMS As Integer
        Get
            ' The SafeThread base gets a wait of 15000 ms, which is 15 seconds.
            Return 15000
        End Get
    End Property

    Public Sub GetPkUpdate(msg As ICsvMessage) Implements IEgMPKGetter.GetPkUpdate

    End Sub

    Protected Overrides Sub WorkerFunction()
        ' Each worker pass delegates the whole check to the checker.
        _GGTicketinChecker.CheckForNewTicketsandJoins()
    End Sub


    Public Function FindEGMBy(venueid As String, gmid As String) As OBJ.EGM Implements IEgMPKGetter.FindEGMBy
        Return EGMSv.Inst.ZVenueIdGmId(Of OBJ.EGM)(venueid, gmid)
    End Function

    Public Function GetegmFromMachineIdAndVenueid(machineid As String, venueid As String) As OBJ.EGM Implements IEgMPKGetter.GetegmFromMachineIdAndVenueid
        Return EGMSv.Inst.GetegmFromMachineIdAndVenueid(Of OBJ.EGM)(machineid, venueid)
    End Function

    Public Function GetEGMFromMIdIP(machineid As String, ipaddress As String) As OBJ.EGM Implements IEgMPKGetter.GetEGMFromMIdIP
        Return EGMSv.Inst.GetEGMFromMIdIP(Of OBJ.EGM)(machineid, ipaddress)
    End Function

    Public Function GetEGMPKFromMachine(machineid As String) As Integer Implements IEgMPKGetter.GetEGMPKFromMachine
        Dim eg = EGMSv.Inst.GetEGMPKFromMachine(Of OBJ.EGM)(machineid)
        ' A missing machine maps to 0 rather than Nothing, so callers must treat 0 as no match.
        If eg IsNot Nothing Then
            Return eg.PrimaryKey
        Else
            Return 0
        End If
    End Function

    Public Function GetEGMFromMachine(machineid As String) As OBJ.EGM Implements IEgMPKGetter.GetEGMFromMachine
        Return EGMSv.Inst.GetEGMFromMachine(Of OBJ.EGM)(machineid)
    End Function

    Public Class TestLogger
        Inherits CR.Logging.FileLogger
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property Directorypath As String
            Get
                Return My.Application.Info.DirectoryPath
            End Get
        End Property

        Public Overrides ReadOnly Property GetfileNameNoex As String
            Get
                ' The file name is without extension. Together with Directorypath, this puts the
                ' test log next to the executable.
                Return "teicketest"
            End Get
        End Property

        Public Overrides ReadOnly Property ShouldLogDebug As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

End Class
