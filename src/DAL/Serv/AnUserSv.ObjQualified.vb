' Lists AnUser records through one shared instance. Each method filters and sorts with the cached
' column descriptors before calling GetListFromQuery. The contact lists leave out users whose
' email or mobile number equals the empty string. The access-level lists compare less-or-equal
' against an enum level, so every lower level is returned along with the named one.
Imports System.Data.SqlClient

Namespace Serv
Public Class AnUserSv
    Inherits BaseService(Of OBJ.AnUser)
    Private Shared _inst As AnUserSv

    Private prop As OBJ.AnUser.lProp

    Public Shared ReadOnly Property Inst() As AnUserSv
        Get
            If _inst Is Nothing Then _inst = New AnUserSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = OBJ.AnUser.Prop
    End Sub

    ''' <summary>
    ''' Returns users whose email is not '', ordered by UserID. These are the same rows
    ''' GetReportEmailUsers returns.
    ''' </summary>
    Public Function GetEmailUsers() As List(Of OBJ.AnUser)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.OrderAscending(prop.UserID)

        sqldata.WhereNotEqual(prop.EmailAddress, "")

        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function GetAdminorLessUsers() As List(Of OBJ.AnUser)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Keeps users with AccessLevel at or below Administrator.
        sqldata.WhereLessorEqual(prop.AccessLevel, NMPApp.AdminLimitedUserAccess.Administrator)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetViewerUsers() As List(Of OBJ.AnUser)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        ' Keeps users with AccessLevel at or below Viewer.
        sqldata.WhereLessorEqual(prop.AccessLevel, NMPApp.ViewerLimitedUserAccess.Viewer)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    Public Function GetReportEmailUsers() As List(Of OBJ.AnUser)

        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.WhereNotEqual(prop.EmailAddress, "")
        sqldata.OrderAscending(prop.UserID)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function


    ''' <summary>
    ''' Returns users whose mobile number is not '', ordered by UserID.
    ''' </summary>
    Public Function ZGetallSmsUsers() As List(Of OBJ.AnUser)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.WhereNotEqual(prop.MobileNumber, "")
        sqldata.OrderAscending(prop.UserID)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

End Class
End Namespace
