Namespace Serv
''' <summary>
''' Queries MemSessionDataDir rows through the BaseService join helpers; callers reach it only
''' through Inst, because the constructor is private.
''' </summary>
Public Class MemSessionDataDirSv
    Inherits BaseService(Of OBJ.MemSessionDataDir)
    Private Shared _inst As MemSessionDataDirSv
    ''' <summary>
    ''' Column-name holder that Getsessions uses to name the session and update-time columns.
    ''' </summary>
    Private prop As OBJ.MemSessionDataDir.lProp = OBJ.MemSessionDataDir.Prop

    Public Shared ReadOnly Property Inst As MemSessionDataDirSv
        Get
            If _inst Is Nothing Then
                _inst = New MemSessionDataDirSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub

    Public Function SampleFunction() As List(Of OBJ.MemSessionDataDir)
        ' The join has no filter, so every row of the table is loaded.
        Dim jn = GetNewJoin()

        Return GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' Despite its name, enddate is an inclusive lower bound on UpdateTime. Only sessions listed in
    ''' sesspklst are considered.
    ''' </summary>
    Public Function Getsessions(sesspklst As List(Of Long), enddate As Date) As List(Of OBJ.MemSessionDataDir)
        Dim jn = GetNewJoin()
        jn.WhereIn(prop.MemberSession_ID, sesspklst)
        ' For example, enddate 08:00 keeps a row updated at exactly 08:00 and drops one updated at
        ' 07:59.
        jn.WhereGreaterorEqual(prop.UpdateTime, enddate)
        Return GetListFromQuery(jn.GetMe)
    End Function
End Class
End Namespace
