Imports System.ComponentModel.DataAnnotations.Schema
Imports DAL.OBJ
Imports NMPApp
Imports SQLLib.SqlObject

Namespace Serv
Public Class EGMJackpotLevelSv
    Inherits BaseService(Of EGMJackpotLevel)

    ''' <summary>
    ''' Single shared instance handed out by Inst; it stays Nothing until Inst is first read.
    ''' </summary>
    Private Shared _inst As EGMJackpotLevelSv
    ''' <summary>
    ''' Column descriptors for EGMJackpotLevel. The constructor sets them once, and every query
    ''' method uses them to build its conditions.
    ''' </summary>
    Private prop As EGMJackpotLevel.lProp

    ''' <summary>
    ''' Finds the level owned by the given controller EGM with the given name. The caller must test
    ''' the result for Nothing when no row matches.
    ''' </summary>
    Public Function MI_GetFromEgmandlevelName(
                            egmcontroller As EGM,
                            levelName As String) As EGMJackpotLevel

        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egmcontroller)
        sql.Where(EGMJackpotLevel.Prop.LevelName, levelName)
        Return GetOne(sql.GetMe)

    End Function
    ''' <summary>
    ''' Creates the instance on first read. The private constructor leaves this property as the only
    ''' way to get a service object.
    ''' </summary>
    Public Shared ReadOnly Property Inst As EGMJackpotLevelSv
        Get
            If _inst Is Nothing Then _inst = New EGMJackpotLevelSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = EGMJackpotLevel.Prop
    End Sub


    ''' <summary>
    ''' Returns rows typed as t, reaching through EGM, machine group and site with outer joins. The
    ''' machine-type filter sits on the machine-group join, and results are ordered by site primary
    ''' key.
    ''' </summary>
    Public Function GetJackpotsOuterControllerlevels(Of t As {EGMJackpotLevel, New})() As List(Of t)
        Dim sql = GetNewJoin(Of t)()
        Dim cjoin = sql.OuterJoin(prop.EGM_Parent).OuterJoin(EGM.Prop.MachineGroup_Parent)
        cjoin.Where(MachineGroup.Prop.MachineType, MachineTypes.LinkController)
        ' The site join hangs off the machine-group join so that ordering by Site.Prop.PrimaryKey
        ' can reach the site columns.
        cjoin.OuterJoin(MachineGroup.Prop.Site_Parent).OrderAscending(Site.Prop.PrimaryKey)

        Return GetListFromQuery(sql.GetMe)

    End Function

    ''' <summary>
    ''' No filter is applied, so any level whose parent EGM row exists may come back.
    ''' </summary>
    Public Function GetOnewithParent() As EGMJackpotLevel

        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent)
        Return GetOne(sql.GetMe)

    End Function

    ''' <summary>
    ''' Removes every level row whose parent is egm in a single delete query.
    ''' </summary>
    Public Sub DeletFromEGM(egm As EGM)
        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)


        PerformActionQuery(sql.GetMe, JoinInfo.queryTypes.Delete)


    End Sub

    ''' <summary>
    ''' Inner joins drop levels whose EGM or machine-group row is missing, so only levels of
    ''' link-controller machines remain.
    ''' </summary>
    Public Function GetJackpotsControllerlevels() As List(Of EGMJackpotLevel)
        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent).InnerJoin(EGM.Prop.MachineGroup_Parent).
            Where(MachineGroup.Prop.MachineType, MachineTypes.LinkController)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' biscontroller selects one of two sets. False gives levels of non-controller machines whose
    ''' EGM has no game type. True gives levels of controller machines whose EGM has a link name.
    ''' Both are ordered by EGM primary key.
    ''' </summary>
    Public Function ZGetUnlinked(biscontroller As Boolean) As List(Of EGMJackpotLevel)

        Dim sql = GetNewJoin()
        Dim jion As JoinInfo
        jion = sql.InnerJoin(prop.EGM_Parent)
        If Not biscontroller Then
            ' The null tests are raw SQL fragments made by joining the column name with text,
            ' because the typed Where compares against a value.
            jion.Where(EGM.Prop.GameType & " is null")
        Else
            jion.Where(EGM.Prop.LinkName & " is not null")
        End If
        jion.OrderAscending(EGM.Prop.PrimaryKey)

        jion.InnerJoin(EGM.Prop.MachineGroup_Parent)

        If Not biscontroller Then
            jion.WhereNotEqual(MachineGroup.Prop.MachineType, MachineTypes.LinkController)
        Else
            jion.Where(MachineGroup.Prop.MachineType, MachineTypes.LinkController)
        End If

        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Keeps levels whose MaxJackpot is not -1, with EGM, machine group and site joined, ordered by
    ''' egmElectronicId.
    ''' </summary>
    Public Function ZGetParentsWithMax() As List(Of EGMJackpotLevel)

        Dim sql = GetNewJoin()
        sql.WhereNotEqual(prop.MaxJackpot, -1)
        Dim par = sql.InnerJoin(prop.EGM_Parent)
        par.OrderAscending(EGM.Prop.egmElectronicId)
        par.InnerJoin(EGM.Prop.MachineGroup_Parent).InnerJoin(MachineGroup.Prop.Site_Parent)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' The site test is on the machine group's Site_Parent, so the inner joins exclude EGMs that
    ''' have no machine group.
    ''' </summary>
    Public Function ZGetBylevelGameTypeSite(
                        site As Site,
                        gametype As String,
                        level As Integer) As List(Of EGMJackpotLevel)

        Dim sql = GetNewJoin()
        sql.Where(prop.JackpotLevel, level)
        Dim egmJoin = sql.InnerJoin(prop.EGM_Parent)
        egmJoin.Where(EGM.Prop.GameType, gametype)
        egmJoin.InnerJoin(EGM.Prop.MachineGroup_Parent).
            Where(MachineGroup.Prop.Site_Parent, site)

        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Same joins and filter as GetJackpotsOuterControllerlevels, but untyped and ordered by
    ''' egmElectronicId.
    ''' </summary>
    Public Function GetControlllersMachineGroupSite() As List(Of EGMJackpotLevel)

        Dim sql = GetNewJoin()
        Dim jion = sql.OuterJoin(prop.EGM_Parent)
        jion.OrderAscending(EGM.Prop.egmElectronicId)
        Dim egmjoin = jion.OuterJoin(EGM.Prop.MachineGroup_Parent)
        egmjoin.Where(MachineGroup.Prop.MachineType, MachineTypes.LinkController)
        egmjoin.OuterJoin(MachineGroup.Prop.Site_Parent)

        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Loads every level with EGM, machine group and site through outer joins, with no filter or
    ''' order.
    ''' </summary>
    Public Function GetAllEGMMachineGroupSite() As List(Of EGMJackpotLevel)

        Dim sql = GetNewJoin()
        sql.OuterJoin(prop.EGM_Parent).
            OuterJoin(EGM.Prop.MachineGroup_Parent).
            OuterJoin(MachineGroup.Prop.Site_Parent)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Matches the EGM by primary key through a join, whereas Getlevel compares the parent
    ''' reference directly.
    ''' </summary>
    Public Function Getatlevel(
                    egmid As Integer,
                    level As Integer) As EGMJackpotLevel

        Dim sql = GetNewJoin()
        sql.InnerJoin(prop.EGM_Parent).Where(EGM.Prop.PrimaryKey, egmid)
        sql.Where(prop.JackpotLevel, level)
        Return GetOne(sql.GetMe)

    End Function
    Public Function Getlevel(egm As EGM,
                    level As Integer) As EGMJackpotLevel

        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)
        sql.Where(prop.JackpotLevel, level)
        Return GetOne(sql.GetMe)

    End Function

    ''' <summary>
    ''' Every other level of the same EGM, excluding the given level number.
    ''' </summary>
    Public Function ZGetOtherlevels(
                        egm As EGM,
                        level As Integer) As List(Of EGMJackpotLevel)

        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)
        sql.WhereNotEqual(prop.JackpotLevel, level)
        Return GetListFromQuery(sql.GetMe)

    End Function
    ''' <summary>
    ''' Extends BaseService's get-all query. The inner join leaves out levels without an EGM row,
    ''' and results are ordered by MachineID.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(sqldata As JoinInfo)

        sqldata.InnerJoin(prop.EGM_Parent).OrderAscending(EGM.Prop.MachineID)

    End Sub


    Public Function ZFromegm(egm As EGM) As List(Of EGMJackpotLevel)
        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)
        Return GetListFromQuery(sql.GetMe)

    End Function


    ''' <summary>
    ''' Loads the whole list only to test whether it has at least one row.
    ''' </summary>
    Public Function ZHasOneFromEGM(egm As EGM) As Boolean
        Dim sql = GetNewJoin()
        sql.Where(prop.EGM_Parent, egm)
        Return GetListFromQuery(sql.GetMe).Count > 0

    End Function


End Class
End Namespace
