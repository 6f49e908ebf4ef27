Imports SQLLib

Namespace OBJ
''' <summary>
''' Settings of an SMS gateway (Neogate) output connection, stored in table "NeogateSettings" under
''' key "NeogateSetting_ID" and tied to its connection by AMConnection_ID. The password is kept
''' encrypted; DecryptedPassword reads and writes it through the site encrypter.
''' </summary>
Public Class NeogateSetting
    Inherits SqlObject

    ''' <summary>
    ''' Built on the first read of Prop and then reused, so every caller shares one column-name
    ''' list.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each string must equal the name of the matching property below; DecryptedPassword has no
    ''' entry because it is only a view over Password.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public AMConnection_Parent As String = "AMConnection_Parent"
        Public ConnectionName As String = "ConnectionName"
        Public IPAddress As String = "IPAddress"
        Public RemotePort As String = "RemotePort"
        Public UserId As String = "UserId"
        Public Password As String = "Password"
        Public SMSPortNo As String = "SMSPortNo"
        Public SMSCentreNo As String = "SMSCentreNo"
        Public ReceiveBuffLen As String = "ReceiveBuffLen"
        Public TimeoutMS As String = "TimeoutMS"
        Public ReConnectSeconds As String = "ReConnectSeconds"
        Public RegularConnectSeconds As String = "RegularConnectSeconds"
        Public AlwaysLogRead As String = "AlwaysLogRead"
        Public Enabled As String = "Enabled"
    End Class

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "NeogateSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "NeogateSetting_ID"
        End Get
    End Property

    Public Property AMConnection_Parent As AMConnection
    Public Property ConnectionName As String = ""
    Public Property IPAddress As String = ""
    Public Property RemotePort As Integer
    Public Property UserId As String = ""
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so reading DecryptedPassword on a new setting
    ''' passes the encrypter an empty array, not a null reference.
    ''' </summary>
    Public Property Password As Byte() = New Byte() {}
    Public Property SMSPortNo As Integer
    Public Property SMSCentreNo As Long
    ''' <summary>
    ''' Defaults for a new setting; TimeoutMS 5000 is five seconds, and ReConnectSeconds and
    ''' RegularConnectSeconds are counted in seconds.
    ''' </summary>
    Public Property ReceiveBuffLen As Integer = 4096
    Public Property TimeoutMS As Integer = 5000
    Public Property ReConnectSeconds As Integer = 30
    Public Property RegularConnectSeconds As Integer = 60
    Public Property AlwaysLogRead As Boolean
    ''' <summary>
    ''' On by default, so a newly built setting counts as enabled until switched off.
    ''' </summary>
    Public Property Enabled As Boolean = True

    Public Property DecryptedPassword As String
        Get
            Return SiteConfigSetting.SiteEncrypter.DecryptBytestoString(Password)
        End Get
        Set(value As String)
            ' Assigning replaces the stored bytes; no property of this class keeps the plain text.
            Password = SiteConfigSetting.SiteEncrypter.EncryptAsBytes(value)
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' With ConnectionName "Main", IPAddress "gw" and RemotePort 7000 this gives "Main
        ' gw:7000"; the concatenation turns the port into text.
        Return ConnectionName & " " & IPAddress & ":" & RemotePort
    End Function
End Class
End Namespace
