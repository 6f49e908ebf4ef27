' Represents a user account stored under the table name AnUsers: identity and contact details, an
' access level, a password kept only as encrypted bytes, and alert preferences. UserID serves as
' both the display name and the e-mail user id, and the PlaySafe alert flag is exposed through
' IPSAUser. The Pass functions decide whether something reaches this user. An empty filter string
' admits everything; otherwise the key must appear in the list parsed from the string.
' PassSiteSeverityFilter adds a minimum-severity check on top of the site check.
Namespace OBJ
Public Class AnUser

    Inherits sqllib.sqlobject
    Implements CR.INameObject
    Implements CR.Emails.EmailCreator.IEmailUserwithID


    Implements NMPApp.PlaySafe.IPSAUser


    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' An empty string means all sites are allowed (see PassSiteFilter); the attribute ties the
    ''' list to the Site type.
    ''' </summary>
    <SQLLib.Attributes.CheckComboProperty(GetType(Site))> Public Property SitePKs As String = ""
    Public Property PlayerTraxFilter As String = ""

    Public Property ReceiveConnectionDataAlerts As NMPApp.ConnectionAlertType = NMPApp.ConnectionAlertType.None
    Public Property ReceivePlayerTraxAlerts As Boolean Implements NMPApp.PlaySafe.IPSAUser.ReceivePlayerTraxAlerts

    ''' <summary>
    ''' Starts as the converter's result for the AlertdataType enum and is tested later by
    ''' ContainAlertType through ContainsEval.
    ''' </summary>
    Public Property AlertTypes As String = CR.CSV.Converter.GetPropertyFromAllenum(Of NMPApp.AlertdataType)

    ''' <summary>
    ''' Minor is the default floor. PassSiteSeverityFilter compares it with &lt;=, so the enum's
    ''' numeric order decides which alerts pass.
    ''' </summary>
    Public Property MinAlertSeverity As NMPApp.AlertdataSeverity = NMPApp.AlertdataSeverity.Minor

    ''' <summary>
    ''' Only the encrypted form is kept. It starts as an empty array, which DecryptedPassword reads
    ''' back as an empty string.
    ''' </summary>
    Public Property Password As Byte() = New Byte() {}
    <ComponentModel.DataAnnotations.Required(AllowEmptyStrings:=False, ErrorMessage:="Please enter a password")>
    Public Property DecryptedPassword As String
        Get
            Dim qc As MivaLio.Encryption.QCrypt = New MivaLio.Encryption.QCrypt()
            ' Checks the hidden backing field of the Password auto-property before its length, so
            ' a Nothing or empty array gives an empty string without calling Decrypt.
            If Me._Password IsNot Nothing AndAlso Me.Password.Length > 0 Then
                Return qc.Decrypt(Me.Password)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            ' Blank input leaves the stored password unchanged. In Visual Basic, Nothing also
            ' compares equal to "", so assigning Nothing is ignored as well.
            If Value = "" Then Return


            Dim qc As MivaLio.Encryption.QCrypt = New MivaLio.Encryption.QCrypt()
            Me.Password = qc.Encrypt(Value)
        End Set
    End Property

    Protected _UserID As String
    ''' <summary>
    ''' Implements two interface members at once, so the user's display name and e-mail user id are
    ''' always the same value.
    ''' </summary>
    Public Overridable Property UserID() As String Implements CR.INameObject.Name, CR.Emails.EmailCreator.IEmailUserwithID.UserId
        Get
            Return _UserID
        End Get
        Set(ByVal value As String)
            _UserID = value
        End Set
    End Property
    Protected _FirstName As String
    Public Overridable Property FirstName() As String
        Get
            Return _FirstName
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property
    Protected _LastName As String
    Public Overridable Property LastName() As String
        Get
            Return _LastName
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property


    Protected _EmailAddress As String
    Public Overridable Property EmailAddress() As String Implements CR.Emails.EmailCreator.IEmailUserwithID.EmailAddress

        Get
            Return _EmailAddress
        End Get
        Set(ByVal value As String)
            _EmailAddress = value
        End Set
    End Property
    Protected _AccessLevel As NMPApp.UserAcess
    Public Overridable Property AccessLevel() As NMPApp.UserAcess
        Get
            Return _AccessLevel
        End Get
        Set(ByVal value As NMPApp.UserAcess)
            _AccessLevel = value
        End Set
    End Property


    ''' <summary>
    ''' This property, AccessLevel and ViewerLimitedAccessLevel all share _AccessLevel. Values pass
    ''' between the three enums by their underlying number, so setting any one of them changes all
    ''' three.
    ''' </summary>
    Public Property AdminLimitedAccessLevel As NMPApp.AdminLimitedUserAccess
        Set(value As NMPApp.AdminLimitedUserAccess)
            _AccessLevel = value
        End Set
        Get
            Return _AccessLevel
        End Get
    End Property


    Public Property ViewerLimitedAccessLevel As NMPApp.ViewerLimitedUserAccess
        Set(value As NMPApp.ViewerLimitedUserAccess)
            _AccessLevel = value
        End Set
        Get
            Return _AccessLevel
        End Get
    End Property


    Protected _MobileNumber As String
    Public Overridable Property MobileNumber() As String
        Get
            Return _MobileNumber
        End Get
        Set(ByVal value As String)
            _MobileNumber = value
        End Set
    End Property
    Protected _ShouldRecieveSMS As Boolean
    Public Overridable Property ShouldRecieveSMS() As Boolean
        Get
            Return _ShouldRecieveSMS
        End Get
        Set(ByVal value As Boolean)
            _ShouldRecieveSMS = value
        End Set
    End Property
    Protected _ShouldRecieveEmail As Boolean
    Public Overridable Property ShouldRecieveEmail() As Boolean Implements CR.Emails.EmailCreator.IEmailUserwithID.ShouldRecieveEmail
        Get
            Return _ShouldRecieveEmail
        End Get
        Set(ByVal value As Boolean)
            _ShouldRecieveEmail = value
        End Set
    End Property

    Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AnUsers"
        End Get
    End Property


    Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AnUser_ID"
        End Get
    End Property


#Region "IName"

    ''' <summary>
    ''' Returns "UserID", naming the property that implements INameObject.Name.
    ''' </summary>
    Public ReadOnly Property NameProperty() As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.UserID
        End Get
    End Property

    Public ReadOnly Property Caption() As String Implements CR.INameObject.Caption
        Get
            Return "User"
        End Get
    End Property


    Public Class lProp
        Inherits SQLLib.PropListBase

        Public UserID As String = "UserID"
        Public FirstName As String = "FirstName"
        Public LastName As String = "LastName"
        Public EmailAddress As String = "EmailAddress"
        Public AccessLevel As String = "AccessLevel"
        Public MobileNumber As String = "MobileNumber"
        Public ShouldRecieveSMS As String = "ShouldRecieveSMS"
        Public ShouldRecieveEmail As String = "ShouldRecieveEmail"
        Public Password As String = "Password"

        Public MinAlertSeverity As String = "MinAlertSeverity"
        Public AlertTypes As String = "AlertTypes"
        Public ReceivePlayerTraxAlerts As String = "ReceivePlayerTraxAlerts"
        Public ReceiveConnectionDataAlerts As String = "ReceiveConnectionDataAlerts"
        Public PlayerTraxFilter As String = "PlayerTraxFilter"
        Public SitePKs As String = "SitePKs"

    End Class

#End Region

    Function ContainAlertType(at As NMPApp.AlertdataType) As Boolean

        Return CR.CSV.Converter.ContainsEval(AlertTypes, at)

    End Function

    Function PassPlayerFilter(pk As Integer) As Boolean

        ' An empty filter admits every player. Otherwise the string is parsed again on each call;
        ' if it yields {3, 7}, pk 7 passes and pk 5 fails.
        If PlayerTraxFilter = "" Then Return True
        Dim l As List(Of Int32) = CR.CSV.Converter.Getlist(Of Int32)(PlayerTraxFilter)
        If l.Contains(pk) Then Return True
        Return False

    End Function

    Function PassSiteFilter(pk As Integer) As Boolean
        If SitePKs = "" Then Return True
        Dim l As List(Of Int32) = CR.CSV.Converter.Getlist(Of Int32)(SitePKs)
        If l.Contains(pk) Then Return True
        Return False

    End Function

    Function PassSiteSeverityFilter(ad As AlertData) As Boolean

        ' The site check comes first and applies to every alert. Only within an allowed site do
        ' Test alerts skip the severity floor.
        If PassSiteFilter(ad.Site_ID) Then
            If ad.AlertType = NMPApp.AlertdataType.Test Then Return True
            If MinAlertSeverity <= ad.Severity Then Return True
        End If
        Return False

    End Function


End Class
End Namespace
