''' <summary>
''' Runs a background test service built on SafeThread, where each worker pass asks a
''' GGTicketinChecker to look for new tickets and joins. The checker is constructed with this
''' service, which implements IEgMPKGetter by passing EGM lookups straight through to EGMSv. The
''' Logger and Dategetter properties forward to the checker, so it shares this service's logger and
''' date source. The constructor installs a TestLogger that writes debug-level output to a file in
''' the application's directory.
''' </summary>
Public Class GGtestService
    Inherits CR.ThreadClasses.SafeThread
    Implements ServiceFuncs.CSVTranslater.IEgMPKGetter


    Private _GGTicketinChecker As New ServiceFuncs.PMMachineInfoHandler.GGTicketinChecker(Me)
    ''' <summary>
    ''' The date getter is stored only on the checker's field; this service keeps no copy of it.
    ''' </summary>
    Public Property Dategetter As CR.IDateGetter
        Get
            Return _GGTicketinChecker._dategetter
        End Get
        Set(value As CR.IDateGetter)
            _GGTicketinChecker._dategetter = value
        End Set
    End Property
    Public Sub New()
        ' The field initializer has already created the checker by this point, and assignment goes
        ' through the overridden Logger setter, so the checker receives the TestLogger too.
        Logger = New TestLogger
    End Sub
    Public ReadOnly Property PKName As String Implements ServiceFuncs.CSVTranslater.IEgMPKGetter.PKName
        Get

        End Get
    End Property
    Protected Overrides ReadOnly Property Name As String
        Get
            Return "GGtestService"
        End Get
    End Property

    Protected Overrides ReadOnly Property ThreadWaitMS As Integer
        Get
            ' 15000 ms is 15 seconds.
            Return 15000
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

    Class TestLogger
        Inherits CR.Logging.FileLogger

        Public Overrides ReadOnly Property Directorypath As String
            Get
                Return My.Application.Info.DirectoryPath
            End Get
        End Property

        Public Overrides ReadOnly Property GetfileNameNoex As String
            Get
                Return "teicketest"
            End Get
        End Property

        Public Overrides ReadOnly Property ShouldLogDebug As Boolean
            Get
                Return True
            End Get
        End Property
    End Class
    Public Sub GetPkUpdate(msg As NMPApp.ICsvMessage) Implements ServiceFuncs.CSVTranslater.IEgMPKGetter.GetPkUpdate

    End Sub
    Protected Overrides Sub WorkerFunction()
        _GGTicketinChecker.CheckForNewTicketsandJoins()
    End Sub
    ''' <summary>
    ''' These lookups ask EGMSv for DAL.OBJ.EGM rows and return whatever it finds.
    ''' </summary>
    Public Function FindEGMBy(venueid As String, gmid As String) As DAL.OBJ.EGM Implements ServiceFuncs.CSVTranslater.IEgMPKGetter.FindEGMBy
        Return DAL.Serv.EGMSv.Inst.ZVenueIdGmId(Of DAL.OBJ.EGM)(venueid, gmid)
    End Function
    Public Function GetegmFromMachineIdAndVenueid(machineid As String, venueid As String) As DAL.OBJ.EGM
        Return DAL.Serv.EGMSv.Inst.GetegmFromMachineIdAndVenueid(Of DAL.OBJ.EGM)(machineid, venueid)
    End Function

    Public Function GetEGMFromMIdIP(machineid As String, ipaddress As String) As DAL.OBJ.EGM
        Return DAL.Serv.EGMSv.Inst.GetEGMFromMIdIP(Of DAL.OBJ.EGM)(machineid, ipaddress)
    End Function

    Public Function GetEGMPKFromMachine(machineid As String) As Integer Implements ServiceFuncs.CSVTranslater.IEgMPKGetter.GetEGMPKFromMachine
        Dim o As DAL.OBJ.EGM = DAL.Serv.EGMSv.Inst.GetEGMPKFromMachine(Of DAL.OBJ.EGM)(machineid)
        If o IsNot Nothing Then
            ' The primary key is returned only when a machine matched.
            Return o.PrimaryKey
        End If
        ' Returning Nothing from an Integer function yields 0, so a result of 0 means no EGM was
        ' found for machineid.
        Return Nothing
    End Function
    Public Function GetEGMFromMachine(machineid As String) As DAL.OBJ.EGM
        Return DAL.Serv.EGMSv.Inst.GetEGMFromMachine(Of DAL.OBJ.EGM)(machineid)
    End Function
End Class
