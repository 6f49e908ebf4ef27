Imports SQLLib

Namespace OBJ
''' <summary>
''' Maps the notify characters of an input connection's messages (InputField) to a notify type;
''' stored in table "Notifications" under key "Notification_ID".
''' </summary>
Public Class Notification
    Inherits SqlObject

    ''' <summary>
    ''' Built on first read and then shared by every caller.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each string must equal the name of the matching property below.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public InputField As String = "InputField"
        Public NotifyType As String = "NotifyType"
        Public AMConnection_Parent As String = "AMConnection_Parent"
    End Class

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "Notifications"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "Notification_ID"
        End Get
    End Property

    Public Property InputField As String = ""
    ''' <summary>
    ''' Until assigned, holds the enum's zero value.
    ''' </summary>
    Public Property NotifyType As NMPApp.NotifyTypes
    Public Property AMConnection_Parent As AMConnection

    ''' <summary>
    ''' With InputField "AB" the result is "AB " followed by the enum member's name, or by its
    ''' number when the value matches no named member.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return InputField & " " & NotifyType.ToString
    End Function
End Class
End Namespace
