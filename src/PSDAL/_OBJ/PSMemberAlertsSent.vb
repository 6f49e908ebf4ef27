Imports SQLLib
Namespace OBJ
''' <summary>
''' A player alert already sent for a temp member, so it is not sent again; stored in table
''' "PSMemberAlertsSents" under key "PSMemberAlertsSent_ID".
''' </summary>
Public Class PSMemberAlertsSent
    Inherits SqlObject

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            ' Built on first read and then kept, so every caller shares the same column-name list.
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Public Class lProp
        Inherits PropListBase
        ''' <summary>
        ''' Each field holds its own name as text, so the string names the column of the property of
        ''' the same name below.
        ''' </summary>
        Public TempMember_ID As String = "TempMember_ID"
        Public MemberId As String = "MemberId"
        Public Severity As String = "Severity"
        Public PSAlert_Parent As String = "PSAlert_Parent"
    End Class

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "PSMemberAlertsSents"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "PSMemberAlertsSent_ID"
        End Get
    End Property

    Public Property TempMember_ID As Long
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Public Property MemberId As String = ""
    Public Property Severity As Double
    Public Property PSAlert_Parent As PSAlert

    Public Sub SaveMe()
        ' Saving goes through the shared PSMemberAlertsSentSv instance, not through the object
        ' itself.
        PSDAL.Serv.PSMemberAlertsSentSv.Inst.SaveObject(Me)
    End Sub
End Class
End Namespace
