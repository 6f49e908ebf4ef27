Imports DAL.OBJ
Imports DAL.Serv
Imports SQLLib.SqlObject

Namespace Serv
Public Class JCLinkMachineSv
    Inherits BaseService(Of JCLinkMachine)

    ''' <summary>
    ''' Single shared instance handed out by Inst.
    ''' </summary>
    Private Shared _inst As JCLinkMachineSv
    Private prop As JCLinkMachine.lProp

    ''' <summary>
    ''' Sets LinkFound to False on every row, since there is no where clause. Any row not set back
    ''' to True before MI_deleteAllNotfound runs will be deleted by it.
    ''' </summary>
    Public Sub MI_SetAllNotfound()

        Dim sql = GetNewJoin()
        sql.AddUpdate(prop.LinkFound, False)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Update)

    End Sub
    ''' <summary>
    ''' Deletes every row with LinkFound False. Calling it straight after MI_SetAllNotfound would
    ''' remove all rows.
    ''' </summary>
    Public Sub MI_deleteAllNotfound()

        Dim sql = GetNewJoin()
        sql.Where(prop.LinkFound, False)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Delete)

    End Sub

    ''' <summary>
    ''' The join to the level row lets the link be matched by level name and controller EGM, rather
    ''' than by a level object.
    ''' </summary>
    Public Function MI_GetFromEgmandController(egm As EGM,
                            egmcontroller As EGM,
                            levelName As String) As JCLinkMachine

        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)
        Dim jion = sql.InnerJoin(prop.EGMJackpotLevel_Parent)
        jion.Where(EGMJackpotLevel.Prop.LevelName, levelName)
        jion.Where(EGMJackpotLevel.Prop.EGM_Parent, egmcontroller)
        Return GetOne(sql.GetMe)

    End Function

    ''' <summary>
    ''' Same lookup as MI_GetFromEgmandController, but it takes the controller's level object
    ''' directly.
    ''' </summary>
    Public Function Mi_GetFromControlleEJLandChildEGM(
                    controllerejl As EGMJackpotLevel,
                        egmChild As EGM) As JCLinkMachine

        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egmChild)
        sql.Where(prop.EGMJackpotLevel_Parent, controllerejl)

        Return GetOne(sql.GetMe)

    End Function

    ''' <summary>
    ''' Creates the instance on first read; the private constructor leaves this as the only way in.
    ''' </summary>
    Public Shared ReadOnly Property Inst As JCLinkMachineSv
        Get
            If _inst Is Nothing Then _inst = New JCLinkMachineSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = JCLinkMachine.Prop
    End Sub

    ''' <summary>
    ''' Points one link at a different controller level. The where clause on the link's primary key
    ''' limits the update to that row.
    ''' </summary>
    Public Sub UpdateJoinParents(
                        jlm As JCLinkMachine,
                        newejlparent As EGMJackpotLevel)
        Dim sql = GetNewJoin()
        sql.AddUpdate(prop.EGMJackpotLevel_Parent, newejlparent)
        sql.Where(prop.PrimaryKey, jlm.PrimaryKey)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Update)
    End Sub

    ''' <summary>
    ''' Joins the parent EGM only to order by egmElectronicId. The level is matched by its parent
    ''' field, with no join to the level table.
    ''' </summary>
    Public Function GetFromEJLNojoin(ejl As EGMJackpotLevel) As List(Of JCLinkMachine)
        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent).OrderAscending(EGM.Prop.egmElectronicId)

        sql.Where(prop.EGMJackpotLevel_Parent, ejl)
        Return GetListFromQuery(sql.GetMe)


    End Function
    ''' <summary>
    ''' Same update as MI_SetAllNotfound.
    ''' </summary>
    Public Sub SetallNotFound()
        Dim sql = GetNewJoin()
        sql.AddUpdate(prop.LinkFound, False)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Update)
    End Sub

    ''' <summary>
    ''' Same delete as MI_deleteAllNotfound.
    ''' </summary>
    Public Sub DeleteallNotFound()
        Dim sql = GetNewJoin()
        sql.Where(prop.LinkFound, False)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Delete)
    End Sub
    ''' <summary>
    ''' Removes every link whose child EGM is egm.
    ''' </summary>
    Public Sub DeletFromEGM(egm As EGM)

        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)
        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Delete)

    End Sub


    ''' <summary>
    ''' Returns all rows with no filter.
    ''' </summary>
    Public Function SampleFunction() As List(Of JCLinkMachine)

        Dim sql = GetNewJoin()

        Return GetListFromQuery(sql.GetMe)

    End Function


    Public Function GetFromEJL(ejl As EGMJackpotLevel) As List(Of JCLinkMachine)
        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent).OrderAscending(EGM.Prop.egmElectronicId)
        sql.InnerJoin(prop.EGMJackpotLevel_Parent).Where(prop.PrimaryKey, ejl.PrimaryKey)
        Return GetListFromQuery(sql.GetMe)
    End Function
    Public Function GetParents() As List(Of JCLinkMachine)
        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent)
        sql.InnerJoin(prop.EGMJackpotLevel_Parent)
        Return GetListFromQuery(sql.GetMe)
    End Function

    ''' <summary>
    ''' Each link comes back with its child EGM, its level, and the controller EGM that owns that
    ''' level.
    ''' </summary>
    Public Function GetParentsParents() As List(Of JCLinkMachine)
        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent)
        sql.InnerJoin(prop.EGMJackpotLevel_Parent).InnerJoin(EGMJackpotLevel.Prop.EGM_Parent)
        Return GetListFromQuery(sql.GetMe)
    End Function

    ''' <summary>
    ''' Links to the given level number on the controller whose primary key is controlleregmid.
    ''' </summary>
    Public Function ZGetParentsParents(controlleregmid As Integer,
                                       level As Integer) As List(Of JCLinkMachine)

        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent)
        Dim jion = sql.InnerJoin(prop.EGMJackpotLevel_Parent)
        jion.Where(EGMJackpotLevel.Prop.JackpotLevel, level)
        jion.InnerJoin(EGMJackpotLevel.Prop.EGM_Parent).Where(EGM.Prop.PrimaryKey, controlleregmid)
        Return GetListFromQuery(sql.GetMe)
    End Function

End Class
End Namespace
