' Keeps the mail server settings in the registry-backed base class and serves them through
' IEmailserverSettings. Each getter hands the base reader a value and a value name, and each
' setter writes under that same name, all below the key that RegPath returns. The password alone
' goes through the encrypted reader and writer.
Imports CR.Emails.EmailCreator

Public Class EmailSettings
    Inherits MivaLio.Reg.RegAccessLocalMachine
    Implements IEmailserverSettings

    Public Sub New()
        MyBase.New()


    End Sub

    Property AddressFrom As String _
        Implements IEmailserverSettings.AddressFrom
        Get
            Return ReadString("notifyme@mailrelay.example",
                              "AddressFrom")
        End Get
        Set(value As String)
            Write(value,
                "AddressFrom")
        End Set
    End Property


    Property Hostname As String _
        Implements IEmailserverSettings.Hostname
        Get
            Return ReadString("mail.mailhost.example", "Hostname")
        End Get
        Set(value As String)
            Write(value, "Hostname")
        End Set
    End Property

    Property UserName As String _
        Implements IEmailserverSettings.UserName
        Get
            Return ReadString("smtp_relay@mailuser.example", "UserName"
                              )
        End Get
        Set(value As String)
            Write(value, "UserName")
        End Set
    End Property

    ''' <summary>
    ''' Interface callers see this as DecryptedPassword: they get the value ReadEncrypted returns,
    ''' and they hand over plain text for WriteEncrypted to store.
    ''' </summary>
    Property Password As String _
        Implements IEmailserverSettings.DecryptedPassword
        Get
            Return ReadEncrypted("", "Password")
        End Get
        Set(value As String)
            WriteEncrypted(value, "Password")
        End Set
    End Property

    Property Port As Integer _
        Implements IEmailserverSettings.Port
        Get
            ' The 25 passed to ReadInt is the standard SMTP port.
            Return ReadInt(25,
                           "Port")
        End Get
        Set(value As Integer)
            Write(value, "Port")
        End Set
    End Property

    Property IsGmail As Boolean _
        Implements IEmailserverSettings.IsGmail
        Get
            Return ReadBool(False,
                            "IsGmail")
        End Get
        Set(value As Boolean)
            Write(value, "IsGmail")
        End Set
    End Property

    ''' <summary>
    ''' The base class reads and writes every value above under this key path.
    ''' </summary>
    Protected Overrides ReadOnly Property RegPath As String
        Get
            Return "SOFTWARE\\ValraNia\\Email"
        End Get
    End Property
End Class
