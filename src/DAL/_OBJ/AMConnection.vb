' Holds one stored connection record, which the SqlObject base maps to the AMConnections table by
' the key AMConnection_ID. It keeps socket client and server settings, rules for what output may
' be sent, and file import settings. Senders call the CanSend overloads, which check Enabled, the
' AlertTypes list, and then PassFilter or PassPlayerFilter. Fileserver and file-input properties
' pass through to AMCONSettings_Child or AMCFileMapInfo_Parent. While that object is Nothing,
' reads return defaults and writes are dropped, so CreateSettingsChildIfNeeded or
' CreateNewFMappingifBlank must run first. SaveMe writes the file map and splitter parents before
' the connection itself.
Imports NMPApp
Imports NMPApp.CommsMessages
Imports SQLLib
Imports TComSettings.Sock
Imports MivaLio
Imports CR
Imports NMPApp.Output
Imports DAL.Serv
Imports SQLLib.Attributes
Imports PSApp

Namespace OBJ
Public Class AMConnection
    Inherits SqlObject
    Implements IClientRegularConnectSettings, IServerSettings, INameObject

#Region "Other Properties"
    ''' <summary>
    ''' Created on the first read of Prop, then reused by every AMConnection instance.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    ''' <summary>
    ''' Each field holds its own name as text, so callers can name a stored property without a
    ''' string literal, for example AddToAtypes passing Prop.AlertTypes to SaveObjectOneProperty.
    ''' </summary>
    Public Class lProp : Inherits PropListBase
        Public RegularWaitSecs As String = "RegularWaitSecs"
        Public RemotePort As String = "RemotePort"
        Public LocalPort As String = "LocalPort"
        Public RetryConnectwaitSecs As String = "RetryConnectwaitSecs"
        Public IPAddress As String = "IPAddress"
        Public TimeoutMS As String = "TimeoutMS"
        Public AMName As String = "AMName"
        Public ReceiveBuffLen As String = "ReceiveBuffLen"

        Public LastPMWatchData_ID As String = "LastPMWatchData_ID"
        Public LastAlertData_ID As String = "LastAlertData_ID"
        Public ConType As String = "ConType"
        Public SocketType As String = "SocketType"
        Public ListeningPort As String = "ListeningPort"
        Public Splitter_Parent As String = "Splitter_Parent"
        Public DateFormat As String = "DateFormat"
        Public Resource As String = "Resource"
        Public HostName As String = "HostName"
        Public UserId As String = "UserId"
        Public Password As String = "Password"
        Public RemoteIPs As String = "RemoteIPs"
        Public Filter As String = "Filter"
        Public MessageType As String = "MessageType"
        Public PlayerTraxFilter As String = "PlayerTraxFilter"
        Public UseBearerToken As String = "UseBearerToken"
        Public UseVariableSubResource As String = "UseVariableSubResource"
        Public UseNotifyMeConfirmation As String = "UseNotifyMeConfirmation"
        Public Enabled As String = "Enabled"
        Public PassthroughIP As String = "PassthroughIP"
        Public MinJackpot As String = "MinJackpot"
        Public DisablePlayerAlerts As String = "DisablePlayerAlerts"
        Public DisableAMLAlerts As String = "DisableAMLAlerts"
        Public AlertTypes As String = "AlertTypes"

        Public ReservedText1 As String = "ReservedText1"
        Public AuthorisationName As String = "AuthorisationName"
        Public HttpPrefix As String = "HttpPrefix"

        Public AMCFileMapInfo_Parent As String = "AMCFileMapInfo_Parent"

    End Class
#End Region

#Region "Properties"
    ''' <summary>
    ''' File mapping used by the file-input properties below; while it is Nothing those properties
    ''' return their defaults and ignore writes.
    ''' </summary>
    Public Property AMCFileMapInfo_Parent As AMCFileMapInfo

    Public Property HostName As String = ""
    Public Property HttpPrefix As String = "https://"

    Public Property AuthorisationName As String = ""
    ''' <summary>
    ''' Backing value of ServerTestUrl, which reads and writes this property directly.
    ''' </summary>
    Public Property ReservedText1 As String = "https :  //wirely-data.wirely.com.au/v1/api/tt-push/health"

    <CheckComboProperty(GetType(OutPutdataTypes))>
    Public Property AlertTypes As String = ""
    Public ReadOnly Property AlertTypesString As String
        Get
            ' An empty list splits into one empty piece, which IsNumeric rejects, so "" yields "".
            Dim lst() As String = _AlertTypes.Split(","c)
            Dim et As NMPApp.Output.OutPutdataTypes
            Dim s As String = ""
            For Each st As String In lst
                If IsNumeric(st) Then
                    ' A number with no matching enum member still converts, and ToString then
                    ' shows the number itself.
                    et = CType(CInt(st), NMPApp.Output.OutPutdataTypes)
                    If s = "" Then
                        ' Underscores in member names become spaces, so a member named A_B is
                        ' shown as "A B".
                        s = et.ToString.Replace("_", " ")
                    Else
                        s &= "," & et.ToString.Replace("_", " ")
                    End If
                End If
            Next

            Return s
        End Get
    End Property

    Public Property DisablePlayerAlerts As Boolean = False
    Public Property DisableAMLAlerts As Boolean = False

    ''' <summary>
    ''' Held in hundredths; MnimumJackPotDec divides by 100, so the default 5000 reads as 50.
    ''' </summary>
    Public Property MinJackpot As Long = 5000
    Public Property PassthroughIP As String = ""
    Public Property Enabled As Boolean = True
    Public Property UseNotifyMeConfirmation As Boolean = True
    Public Property UseVariableSubResource As Boolean = True
    <CheckComboProperty(GetType(IPlayerAlert))>
    Public Property PlayerTraxFilter As String = ""
    Public Property UseBearerToken As Boolean
    Public Property MessageType As JackpotMessageTypes = JackpotMessageTypes.Xml

    ''' <summary>
    ''' Comma-separated AlertdataReportSeverity values read by PassFilter; empty means every alert
    ''' passes.
    ''' </summary>
    <CheckComboProperty(GetType(AlertdataReportSeverity))>
    Public Property Filter As String = "" '( 1,2,3 )csv List 

    '*******computed and possibly changeable????

    Public Property RemoteIPs As String = ""
    Public Property UserId As String = ""
    Public Property Password As Byte()
    Public Property Resource As String = ""
    Public Property DateFormat As String = CR.DateFMT.LongDate

    Public Property Splitter_Parent As Splitter
    ''' <summary>
    ''' Port used when this record acts as a server.
    ''' </summary>
    Public Property ListeningPort As Integer = 6616 Implements IServerSettings.ListeningPort

    Public Property SocketType As SocketTypes = SocketTypes.Tcp
    ''' <summary>
    ''' ConType is also read and written through OutputType and InputType, so this one value holds
    ''' either kind of type, depending on which view a caller uses.
    ''' </summary>
    Public Property ConType As ConnectionTypes = ConnectionTypes.Server


#Region "Last ID saved as each 'ID is procssed"

    ''' <summary>
    ''' Last record IDs stored as each ID is processed, as the region heading states.
    ''' </summary>
    Public Property LastPMWatchData_ID As Long
    Public Property LastAlertData_ID As Long
#End Region
#Region "IClientRegularConnectSettingsProperties"
    ''' <summary>
    ''' The backing fields are Protected and the properties Overridable, so derived classes can
    ''' replace how these settings are read or stored.
    ''' </summary>
    Protected _RegularWaitSecs As Integer = 300
    Public Overridable Property RegularWaitSecs As Integer
        Get
            Return _RegularWaitSecs
        End Get
        Set(value As Integer)
            _RegularWaitSecs = value
        End Set
    End Property
    Protected _RemotePort As Integer = 2347
    Public Overridable Property RemotePort As Integer Implements _
        IClientRegularConnectSettings.RemotePort
        Get
            Return _RemotePort
        End Get
        Set(value As Integer)
            _RemotePort = value
        End Set
    End Property
    Protected _LocalPort As Integer
    Public Overridable Property LocalPort As Integer Implements _
        IClientRegularConnectSettings.LocalPort
        Get
            Return _LocalPort
        End Get
        Set(value As Integer)
            _LocalPort = value
        End Set
    End Property

    Protected _RetryConnectwaitSecs As Integer = 30
    Public Overridable Property RetryConnectwaitSecs As Integer Implements _
        IClientRegularConnectSettings.RetryConnectwaitSecs
        Get
            Return _RetryConnectwaitSecs
        End Get
        Set(value As Integer)
            _RetryConnectwaitSecs = value
        End Set
    End Property
    Protected _IPAddress As String = ""
    Public Overridable Property IPAddress As String Implements _
        IClientRegularConnectSettings.IPAddress
        Get
            Return _IPAddress
        End Get
        Set(value As String)
            _IPAddress = value
        End Set
    End Property
    Protected _TimeoutMS As Integer = 10000
    Public Overridable Property TimeoutMS As Integer Implements _
        IClientRegularConnectSettings.TimeoutMS, IServerSettings.TimeoutMS
        Get
            Return _TimeoutMS
        End Get
        Set(value As Integer)
            _TimeoutMS = value
        End Set
    End Property
    Protected _AMName As String = "Output Connection"
    ''' <summary>
    ''' Also serves as the IServerSettings and INameObject name. In this class it is the only setter
    ''' that calls OnValueChanged.
    ''' </summary>
    Public Overridable Property AMName As String Implements _
        IClientRegularConnectSettings.AMName, IServerSettings.Name, INameObject.Name
        Get
            Return _AMName
        End Get
        Set(value As String)
            _AMName = value
            OnValueChanged("AMName")
        End Set
    End Property
    Protected _ReceiveBuffLen As Integer = 2000
    Public Overridable Property ReceiveBuffLen As Integer Implements _
        IClientRegularConnectSettings.ReceiveBuffLen, IServerSettings.ReceiveBuffLen
        Get
            Return _ReceiveBuffLen
        End Get
        Set(value As Integer)
            _ReceiveBuffLen = value
        End Set
    End Property
#End Region
#End Region
#Region "Ignore"
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "AMConnections"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AMConnection_ID"
        End Get
    End Property


    ''' <summary>
    ''' Casts between OutputTypes and the shared ConType; InputType does the same with
    ''' ConInputTypes.
    ''' </summary>
    Public Property OutputType As OutputTypes
        Get
            Return ConType
        End Get
        Set(value As OutputTypes)
            ConType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the key text "AMName", not the connection's name; Caption gives the fixed label.
    ''' </summary>
    Public ReadOnly Property NameProperty As String Implements INameObject.NameProperty
        Get
            Return Prop.AMName
        End Get
    End Property

    Public ReadOnly Property Caption As String Implements INameObject.Caption
        Get
            Return "Connection"
        End Get
    End Property

    ''' <summary>
    ''' Only encrypted bytes are kept in Password. Setting this property encrypts through the site
    ''' encrypter, and reading it decrypts the stored bytes back to text.
    ''' </summary>
    Public Property DecryptedPassword As String

        Get
            Return SiteConfigSetting.SiteEncrypter.DecryptBytestoString(Password)
        End Get

        Set(value As String)
            Dim ese As MivaLio.Encryption.SiteEncrypter = SiteConfigSetting.SiteEncrypter
            Me.Password = ese.EncryptAsBytes(value)
        End Set
    End Property


    ''' <summary>
    ''' DisableAMLAlerts blocks everything, and an empty Filter passes everything. Otherwise TripleI
    ''' alerts pass when their severity number is in the list, and any other alert type passes only
    ''' when the list holds AlertdataReportSeverity.all. For example, with Filter "2" a TripleI
    ''' alert of severity 2 passes, but a different alert type fails unless the all value is also
    ''' listed.
    ''' </summary>
    Public Function PassFilter(at As AlertdataType, sev As AlertdataSeverity) As Boolean

        If DisableAMLAlerts Then
            Return False
        End If
        If _Filter = "" Then
            Return True
        End If
        ' Filter and _Filter are the same value; the property only wraps the field.
        Dim lst As List(Of Integer) = CSV.Converter.Getlist(Filter)
        If at = AlertdataType.TripleI Then
            If lst.Contains(sev) Then
                Return True
            End If
        Else
            If lst.Contains(AlertdataReportSeverity.all) Then
                Return True
            End If
        End If

        Return False

    End Function
    Public Overrides Function ToString() As String
        Return AMName & " " & IPAddress & " " & RemotePort
    End Function

    ''' <summary>
    ''' DisablePlayerAlerts blocks every player alert, and an empty PlayerTraxFilter passes every
    ''' key. Otherwise the key must appear in the list; for example, a filter of "4,7" passes 7 and
    ''' rejects 5.
    ''' </summary>
    Public Function PassPlayerFilter(pk As Integer) As Boolean
        If DisablePlayerAlerts Then
            Return False
        End If

        If _PlayerTraxFilter = "" Then
            Return True
        End If
        Dim lst As List(Of Integer) = CSV.Converter.Getlist(_PlayerTraxFilter)
        If lst.Contains(pk) Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Converts between the stored hundredths and a decimal amount. Setting 12.34 gives
    ''' CLng(1234.0) = 1234, and CLng rounds to the nearest whole number, so small floating errors
    ''' do not lose a unit.
    ''' </summary>
    Public Property MnimumJackPotDec As Double
        Get
            Return MinJackpot / 100
        End Get
        Set(value As Double)
            MinJackpot = CLng(value * 100)
        End Set
    End Property

    ''' <summary>
    ''' The basic check: the connection is enabled and the output type appears in AlertTypes.
    ''' </summary>
    Public Function CanSend(atyp As OutPutdataTypes) As Boolean
        If Enabled AndAlso CSV.Converter.ContainsEval(Me.AlertTypes, atyp) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds the player filter. psad is only read once the first two checks pass, so on a disabled
    ''' connection a Nothing psad is never touched.
    ''' </summary>
    Public Function CanSend(atyp As OutPutdataTypes, psad As IPSAData) As Boolean
        If Enabled AndAlso CSV.Converter.ContainsEval(Me.AlertTypes, atyp) AndAlso PassPlayerFilter(psad.PSAlertPk) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds the severity filter for alert data, using the alert's type and severity.
    ''' </summary>
    Public Function CanSend(atyp As OutPutdataTypes, ad As AlertData) As Boolean
        If Enabled AndAlso CSV.Converter.ContainsEval(Me.AlertTypes, atyp) AndAlso PassFilter(ad.AlertType, ad.Severity) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Unlike CanSend, ignores Enabled, so it reports whether the type is configured even on a
    ''' disabled connection.
    ''' </summary>
    Public Function ContainsType(atyp As OutPutdataTypes) As Boolean
        Return CSV.Converter.ContainsEval(Me.AlertTypes, atyp)
    End Function
    ''' <summary>
    ''' Appends the enum's integer value, adding a comma only when the list already has entries.
    ''' </summary>
    Private Sub addAtype(val As OutPutdataTypes)
        Dim i As Integer = CInt(val)

        If _AlertTypes = "" Then
            _AlertTypes = i.ToString
        Else
            _AlertTypes &= "," & i.ToString
        End If
    End Sub
    ''' <summary>
    ''' Fills in default output types only when AlertTypes is empty, so types already chosen are
    ''' never overwritten. Only the AlertTypes property is saved. An OutputType not listed below
    ''' leaves the list empty, but it is still saved.
    ''' </summary>
    Public Sub AddToAtypes()


        If _AlertTypes = "" Then
            Select Case Me.OutputType

                Case OutputTypes.SkyCasino, OutputTypes.SkyCasinoV2
                    addAtype(OutPutdataTypes.MachineMeters)
                    addAtype(OutPutdataTypes.JackpotData)
                Case OutputTypes.SetXmlAll
                    addAtype(OutPutdataTypes.AlertData)
                Case OutputTypes.IntermaxCsv
                    addAtype(OutPutdataTypes.SentinelMachineMeters)
                Case OutputTypes.WiriNotifyme

                    addAtype(OutPutdataTypes.MachineMeters)
                    addAtype(OutPutdataTypes.JackpotData)
                Case OutputTypes.Wiribank

                    addAtype(OutPutdataTypes.MachineMeters)
                    addAtype(OutPutdataTypes.JackpotData)
            End Select
            AMConnectionSv.Inst.SaveObjectOneProperty(Me, Prop.AlertTypes)
        End If

    End Sub

    ''' <summary>
    ''' Alias of ReservedText1, so the test URL is stored in that property.
    ''' </summary>
    Public Property ServerTestUrl As String
        Get
            Return Me.ReservedText1
        End Get
        Set(value As String)
            ReservedText1 = value
        End Set
    End Property

#Region "Fileserver Settings"
    ''' <summary>
    ''' EGMJackpotLevels, JackpotThreshold, LinkTypes and MachineTypes all forward to
    ''' AMCONSettings_Child. Without it, the first two give "" and 0, and the type lists give "0".
    ''' </summary>
    <CheckComboProperty(GetType(EGMJackpotLevel))>
    Public Property EGMJackpotLevels As String

        Get
            If AMCONSettings_Child IsNot Nothing Then
                Return AMCONSettings_Child.SettingPKs
            End If

            Return ""
        End Get

        Set(value As String)
            If AMCONSettings_Child IsNot Nothing Then
                AMCONSettings_Child.SettingPKs = value
            End If
        End Set
    End Property
    Public Property JackpotThreshold As Double
        Get
            If AMCONSettings_Child IsNot Nothing Then
                Return AMCONSettings_Child.SettingThreshold
            End If

            Return 0

        End Get
        Set(value As Double)
            If AMCONSettings_Child IsNot Nothing Then
                AMCONSettings_Child.SettingThreshold = value
            End If

        End Set
    End Property

    <CheckComboProperty(GetType(NMPApp.LinkTypes))>
    Public Property LinkTypes As String
        Get
            If AMCONSettings_Child IsNot Nothing Then
                Return AMCONSettings_Child.LinkTypes
            End If
            Return CStr(0)
        End Get
        Set(value As String)
            If AMCONSettings_Child IsNot Nothing Then
                AMCONSettings_Child.LinkTypes = value
            End If
        End Set
    End Property
    <CheckComboProperty(GetType(NMPApp.MachineTypes))>
    Public Property MachineTypes As String
        Get
            If AMCONSettings_Child IsNot Nothing Then
                Return AMCONSettings_Child.MachineTypes
            End If
            Return CStr(0)
        End Get
        Set(value As String)
            If AMCONSettings_Child IsNot Nothing Then
                AMCONSettings_Child.MachineTypes = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates the settings child with its back-reference to this connection; an existing child is
    ''' kept unchanged.
    ''' </summary>
    Public Sub CreateSettingsChildIfNeeded()
        If AMCONSettings_Child Is Nothing Then
            AMCONSettings_Child = New AMConSetting With {.AMConnection_Parent = Me}
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Sends only when the machine's type is in MachineTypes and the jackpot level's link type is
    ''' in LinkTypes; the link check runs only after the machine check passes.
    ''' </summary>
    Public Function ShouldSendPrecision(egm As EGM, ejl As EGMJackpotLevel) As Boolean
        If CSV.Converter.Contains(Me.MachineTypes, egm.MachineType) Then
            If CSV.Converter.Contains(Me.LinkTypes, ejl.LinkType) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' The same check as ShouldSendPrecision, from the type values (jackpot outputs hold only those).
    ''' </summary>
    Public Function SendMachineTypeAndLinkType(mtype As NMPApp.MachineTypes, ltype As NMPApp.LinkTypes) As Boolean
        Return CSV.Converter.Contains(Me.MachineTypes, mtype) AndAlso CSV.Converter.Contains(Me.LinkTypes, ltype)
    End Function
#End Region
#Region "File Input Settings"
    ''' <summary>
    ''' Public field, Nothing until CreateSettingsChildIfNeeded or other code assigns it; every
    ''' fileserver property checks it before use.
    ''' </summary>
    Public AMCONSettings_Child As AMConSetting
    Public Property InputType As ConInputTypes
        Get
            Return ConType
        End Get
        Set(value As ConInputTypes)
            ConType = value
        End Set
    End Property

    ''' <summary>
    ''' Only CsvFile inputs get a new mapping here. Other input types, or a mapping that already
    ''' exists, leave AMCFileMapInfo_Parent as it is.
    ''' </summary>
    Public Sub CreateNewFMappingifBlank()
        If InputType = ConInputTypes.CsvFile Then
            If AMCFileMapInfo_Parent Is Nothing Then
                AMCFileMapInfo_Parent = New DAL.OBJ.AMCFileMapInfo
            End If
        End If
    End Sub

    ''' <summary>
    ''' Defaults without a mapping: StartLine 1, DefaultNotifyType Persist, ImportDirectory "",
    ''' ArchiveDeletionDays 0, ImportFilePattern "*.csv".
    ''' </summary>
    Public Property StartLine As Integer
        Get
            If AMCFileMapInfo_Parent IsNot Nothing Then Return AMCFileMapInfo_Parent.StartLine
            Return 1
        End Get
        Set(ByVal value As Integer)
            If AMCFileMapInfo_Parent IsNot Nothing Then AMCFileMapInfo_Parent.StartLine = value
        End Set
    End Property


    Public Property DefaultNotifyType As NotifyTypes
        Get
            If AMCFileMapInfo_Parent IsNot Nothing Then Return AMCFileMapInfo_Parent.DefaultNotifyType
            Return NotifyTypes.Persist
        End Get
        Set(ByVal value As NotifyTypes)
            If AMCFileMapInfo_Parent IsNot Nothing Then AMCFileMapInfo_Parent.DefaultNotifyType = value
        End Set
    End Property


    Public Overridable Property ImportDirectory As String
        Get
            If AMCFileMapInfo_Parent IsNot Nothing Then Return AMCFileMapInfo_Parent.ImportDirectory
            Return ""
        End Get
        Set(ByVal value As String)
            If AMCFileMapInfo_Parent IsNot Nothing Then AMCFileMapInfo_Parent.ImportDirectory = value
        End Set
    End Property
    Public Overridable Property ArchiveDeletionDays As Integer
        Get
            If AMCFileMapInfo_Parent IsNot Nothing Then Return AMCFileMapInfo_Parent.ArchiveDeletionDays
            Return 0
        End Get
        Set(ByVal value As Integer)
            If AMCFileMapInfo_Parent IsNot Nothing Then AMCFileMapInfo_Parent.ArchiveDeletionDays = value
        End Set
    End Property
    ''' <summary>The site of the file mapping; Nothing for files that hold several sites.</summary>
    Public Property FileImportSiteParent As Site
        Get
            If AMCFileMapInfo_Parent IsNot Nothing Then Return AMCFileMapInfo_Parent.Site_Parent
            Return Nothing
        End Get
        Set(ByVal value As Site)
            If AMCFileMapInfo_Parent IsNot Nothing Then AMCFileMapInfo_Parent.Site_Parent = value
        End Set
    End Property
    Public Property ImportFilePattern As String
        Get
            If AMCFileMapInfo_Parent IsNot Nothing Then Return AMCFileMapInfo_Parent.ImportFilePattern
            Return "*.csv"
        End Get
        Set(ByVal value As String)
            If AMCFileMapInfo_Parent IsNot Nothing Then AMCFileMapInfo_Parent.ImportFilePattern = value
        End Set
    End Property


    ''' <summary>
    ''' Saves the file map and the splitter first when each is present, then the connection, so the
    ''' connection is written last.
    ''' </summary>
    Public Sub SaveMe()
        If AMCFileMapInfo_Parent IsNot Nothing Then
            AMCFileMapInfoSv.Inst.SaveObject(AMCFileMapInfo_Parent)
        End If

        If Splitter_Parent IsNot Nothing Then
            SplitterSv.Inst.SaveObject(Splitter_Parent)
        End If

        AMConnectionSv.Inst.SaveObject(Me)

    End Sub

#End Region
End Class
End Namespace
