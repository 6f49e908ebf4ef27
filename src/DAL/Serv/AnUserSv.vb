' Reads user lists through one shared instance reached by Inst, filtering on contact fields or on
' access level and sorting some of them by user ID.
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp
Namespace Serv
Public Class AnUserSv : Inherits BaseService(Of AnUser)
    Private Shared _inst As AnUserSv
    Private prop As AnUser.lProp = AnUser.Prop
    Public Shared ReadOnly Property Inst() As AnUserSv
        Get
            If _inst Is Nothing Then _inst = New AnUserSv
            Return _inst
        End Get
    End Property
    Private Sub New()
    End Sub
    Public Function GetEmailUsers() As List(Of AnUser)
        Dim sqldata As JoinInfo = GetNewJoin()

        sqldata.OrderAscending(prop.UserID)
        ' Users whose email address is an empty string are excluded; this filter is the same one
        ' GetReportEmailUsers uses.
        sqldata.WhereNotEqual(prop.EmailAddress, "")
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function GetAdminorLessUsers() As List(Of AnUser)
        Dim sqldata As JoinInfo = GetNewJoin()
        ' Returns users whose access level is at or below the SuperAdmin value, so lower levels
        ' are included too.
        sqldata.WhereLessorEqual(prop.AccessLevel, AdminLimitedUserAccess.SuperAdmin)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function GetViewerUsers() As List(Of AnUser)
        Dim sqldata As JoinInfo = GetNewJoin()

        sqldata.WhereLessorEqual(prop.AccessLevel, ViewerLimitedUserAccess.Viewer)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Function GetReportEmailUsers() As List(Of AnUser)
        Dim sqldata As JoinInfo = GetNewJoin()
        sqldata.WhereNotEqual(prop.EmailAddress, "")
        sqldata.OrderAscending(prop.UserID)
        Return GetListFromQuery(sqldata.GetMe)

    End Function
    Public Function ZGetallSmsUsers() As List(Of AnUser)
        Dim sqldata As JoinInfo = GetNewJoin()
        ' Users whose mobile number is an empty string are left out.
        sqldata.WhereNotEqual(prop.MobileNumber, "")
        sqldata.OrderAscending(prop.UserID)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
End Class
End Namespace
