' Reads MemSessionDataDir rows through a shared service instance. Getsessions limits rows to a set
' of member sessions updated at or after a given time.
Imports SQLLib.SqlObject
Imports DAL.OBJ

Namespace Serv
Public Class MemSessionDataDirSv
    Inherits BaseService(Of MemSessionDataDir)
    Private Shared _inst As MemSessionDataDirSv
#Region "Table Specific"
    Shared ReadOnly Property Inst As MemSessionDataDirSv
        Get
            If _inst Is Nothing Then _inst = New MemSessionDataDirSv
            Return _inst
        End Get
    End Property
    Dim prop As MemSessionDataDir.lProp
    Private Sub New()
        prop = MemSessionDataDir.Prop
    End Sub

    Public Function SampleFunction() As List(Of MemSessionDataDir)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' Both filters apply together: the session id must be in sesspklst, and UpdateTime must be at
    ''' or after enddate, even though the parameter is named enddate.
    ''' </summary>
    Public Function Getsessions(sesspklst As List(Of Long), enddate As DateTime) As List(Of MemSessionDataDir)
        Dim ji = GetNewJoin()
        ji.WhereIn(prop.MemberSession_ID, sesspklst)
        ji.WhereGreaterorEqual(prop.UpdateTime, enddate)
        Return GetListFromQuery(ji.GetMe)
    End Function
#End Region
End Class

End Namespace
