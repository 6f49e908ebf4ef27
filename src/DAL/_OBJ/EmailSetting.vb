' Holds outgoing mail server settings stored in the EmailSettings table through the SqlObject
' base. The password is kept only as encrypted bytes in _Password. Callers that need the plain
' password use DecryptedPassword, which runs BaseEncrypter in both directions. The Password
' property, listed in lProp, exposes the encrypted bytes as they are stored.
Imports SQLLib
Imports SQLLib.Attributes
Imports DAL.Encryption
Imports System.ComponentModel.DataAnnotations
Imports CR.Emails.EmailCreator

Namespace OBJ

<System.Serializable()> Public Class EmailSetting
    Inherits SqlObject
    Implements IEmailserverSettings
#Region "Shared"
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
#End Region
    Protected _AddressFrom As String
    Protected _Hostname As String
    Protected _UserName As String
    Public Property DecryptedPassword As String Implements IEmailserverSettings.DecryptedPassword
        Get
            ' Decrypts on every read, so the plain text is never kept in a field.
            Return BaseEncrypter.DecryptasString(_Password)
        End Get
        Set(Value As String)
            ' Encrypts on assignment and replaces the stored bytes. Writing Password afterwards
            ' would overwrite this value.
            _Password = BaseEncrypter.EncryptAsBytes(Value)
        End Set
    End Property
    Protected _Password() As Byte = Nothing
    ''' <summary>
    ''' Raw encrypted bytes, as they are persisted. Assigning plain bytes here would make
    ''' DecryptedPassword try to decrypt data that was never encrypted.
    ''' </summary>
    Public Overridable Property Password() As Byte()
        Get
            Return Me._Password
        End Get
        Set(ByVal Value As Byte())
            _Password = Value
        End Set
    End Property
    Protected _Port As Integer
    Protected _IsGmail As Boolean

    ''' <summary>
    ''' Column names for the persisted properties. DecryptedPassword is absent because only its
    ''' encrypted form is stored.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public AddressFrom As String = "AddressFrom"
        Public Hostname As String = "Hostname"
        Public UserName As String = "UserName"
        Public Password As String = "Password"
        Public Port As String = "Port"
        Public IsGmail As String = "IsGmail"
    End Class


    ''' <summary>
    ''' The table this object maps to in the SqlObject base. PrimaryKeyName below gives its key
    ''' column.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "EmailSettings"
        End Get
    End Property


    Public Overridable Property Port As Integer Implements IEmailserverSettings.Port
        Get
            Return _Port
        End Get
        Set(value As Integer)
            _Port = value
        End Set
    End Property

    Public Overridable Property IsGmail As Boolean Implements IEmailserverSettings.IsGmail
        Get
            Return _IsGmail
        End Get
        Set(value As Boolean)
            _IsGmail = value
        End Set
    End Property

    Public Overridable Property AddressFrom As String Implements IEmailserverSettings.AddressFrom
        Get
            Return _AddressFrom
        End Get
        Set(value As String)
            _AddressFrom = value
        End Set
    End Property

    Public Overridable Property Hostname As String Implements IEmailserverSettings.Hostname
        Get
            Return _Hostname
        End Get
        Set(value As String)
            _Hostname = value
        End Set
    End Property

    Public Overridable Property UserName As String Implements IEmailserverSettings.UserName
        Get
            Return _UserName
        End Get
        Set(value As String)
            _UserName = value
        End Set
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "EmailSetting_ID"
        End Get
    End Property

End Class
End Namespace
