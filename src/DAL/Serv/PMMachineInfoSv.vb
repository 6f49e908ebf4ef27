' Manages per-machine info rows linked to EGMs. This covers bulk resets of meters and counters,
' marking machines dormant, relinking member data, and deleting rows when an EGM is removed. The
' read methods differ in how they join to EGM, machine group and site. The inner-join variants
' drop machines missing any link, while GetEgmParentsforView uses outer joins and its own activity
' filter. Every update without a Where clause applies to the whole table.
Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject
Imports System.Data.SqlClient

Namespace Serv
Public Class PMMachineInfoSv
    Inherits BaseService(Of PMMachineInfo)
#Region "SINGLETON CODE"

    Private Sub New()
        prop = PMMachineInfo.Prop
    End Sub

    Private Shared _inst As PMMachineInfoSv
    Public Shared ReadOnly Property Inst() As PMMachineInfoSv
        Get
            If _inst Is Nothing Then _inst = New PMMachineInfoSv
            Return _inst
        End Get
    End Property
#End Region
    Private prop As PMMachineInfo.lProp


    ''' <summary>
    ''' Resets only the two counters on every row. ResetAllInfo clears all meters as well.
    ''' </summary>
    Public Sub InitallPMs()
        Dim jn As JoinInfo = GetNewJoin()
        jn.AddUpdate(prop.ResetCount, 0)
        jn.AddUpdate(prop.MeterMessageCount, 0)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)
    End Sub


    ''' <summary>
    ''' Updates only the rows whose primary keys appear in lst.
    ''' </summary>
    Public Sub SettoDormant(lst As List(Of Integer))
        Dim jn As JoinInfo = GetNewJoin
        jn.WhereIn(prop.PrimaryKey, lst)
        jn.AddUpdate(prop.Status, NMPApp.MachineStatus.Dormant)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)
    End Sub


    ''' <summary>
    ''' Both IDs are written as raw SET fragments built from the Long values, on every info row
    ''' whose EGM parent is egm.
    ''' </summary>
    Public Sub UpdateMemberdataIds(egm As EGM, memberdataid As Long, tempmedataid As Long)
        Dim jn As JoinInfo = GetNewJoin()
        jn.Where(prop.EGM_Parent, egm)
        jn.AddUpdate("MemberData_ID = " & memberdataid.ToString())
        jn.AddUpdate("TempMemData_ID = " & tempmedataid.ToString)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)
    End Sub

#Region "deleting, on del of egm"
    Public Sub DeletFromEGM(egm As EGM)
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_Parent, egm)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Delete)
    End Sub
#End Region 'deleting

#Region "send things to MachineInfoBase"

    Public Function ZGetoneWithParents(egm As EGM) As List(Of PMMachineInfo)
#Region "Probably Unused"
        Dim jn As JoinInfo = Me.GetNewJoin
        Dim egmjn As JoinInfo = jn.InnerJoin(prop.EGM_Parent)
        egmjn.Where(prop.PrimaryKey, egm.PrimaryKey)
        egmjn.InnerJoin(EGM.Prop.MachineGroup_Parent)
        egmjn.InnerJoin(EGM.Prop.Site_Parent)
        Return Me.GetListFromQuery(jn.GetMe)
#End Region
    End Function

    ''' <summary>
    ''' Points the EGM's info rows at the given temp member data through the typed parent column,
    ''' rather than through raw IDs as UpdateMemberdataIds does.
    ''' </summary>
    Public Sub UpdateMemberData(tmd As TempMemDataDirect, egm As EGM)
        Dim jn As JoinInfo = GetNewJoin
        jn.Where(prop.EGM_Parent, egm)
        jn.AddUpdate(prop.TempMemData_Parent, tmd)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)
    End Sub

#End Region

#Region "ALL OF THEM - GRID"
    ''' <summary>
    ''' The inner joins drop any info row whose EGM, machine group or site link is absent.
    ''' </summary>
    Public Function GetEgmParents() As List(Of PMMachineInfo)
        Dim jn As JoinInfo = Me.GetNewJoin
        Dim egmjn As JoinInfo = jn.InnerJoin(prop.EGM_Parent)
        egmjn.InnerJoin(EGM.Prop.MachineGroup_Parent)
        egmjn.InnerJoin(EGM.Prop.Site_Parent)
        Return Me.GetListFromQuery(jn.GetMe)
    End Function
    ''' <summary>
    ''' Same joins as the non-generic overload, but the rows are materialised as t, a subclass of
    ''' PMMachineInfo.
    ''' </summary>
    Public Function GetEgmParents(Of t As {PMMachineInfo, New})() As List(Of t)
        Dim jn As JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        Dim egmjn As JoinInfo = jn.InnerJoin(prop.EGM_Parent)
        egmjn.InnerJoin(EGM.Prop.MachineGroup_Parent)
        egmjn.InnerJoin(EGM.Prop.Site_Parent)
        Return Me.GetListFromQuery(Of t)(jn.GetMe)
    End Function


#End Region

    ''' <summary>
    ''' Only machines whose EGM was updated within the last 24 hours are joined. Outer joins keep
    ''' rows even when temp member data, member, group or site is missing.
    ''' </summary>
    Public Function GetEgmParentsforView() As List(Of PMMachineInfo)
        Dim jn As JoinInfo = Me.GetNewJoin
        Dim tmejn As JoinInfo = jn.OuterJoin(prop.TempMemData_Parent)
        tmejn.OuterJoin(TempMemData.Prop.TempMember_Parent)
        Dim egmjn As JoinInfo = jn.OuterJoin(prop.EGM_Parent)
        egmjn.WhereGreater(EGM.Prop.updatedTime, Now.AddDays(-1))
        egmjn.OuterJoin(EGM.Prop.MachineGroup_Parent).OuterJoin(MachineGroup.Prop.Site_Parent)

        ' This keeps rows that show activity. A machine with all meters at zero and no temp member
        ' data is excluded, while one with FundsIn 500 is kept.
        jn.Where("( FundsIn <> 0 or FundsOut <> 0 or GamesPlayed <> 0 or Turnover <> 0 or WinMeter <> 0 or tab0.TempMemData_ID is not null or Cashable <> 0 )")
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

#Region "Reset"
    ''' <summary>
    ''' Applies to every row: all meters and gauges are set to zero, LastTurnovers is emptied, both
    ''' counters are cleared, and the status becomes Offline.
    ''' </summary>
    Public Sub ResetAllInfo()
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.AddUpdate(prop.GamesPlayed, 0)
        jn.AddUpdate(prop.ElectronicFundsIn, 0)
        jn.AddUpdate(prop.TicketedFundsIn, 0)
        jn.AddUpdate(prop.FundsOut, 0)
        jn.AddUpdate(prop.FundsIn, 0)
        jn.AddUpdate(prop.Turnover, 0)
        jn.AddUpdate(prop.WinMeter, 0)
        jn.AddUpdate(prop.CValueGauge, 0)
        jn.AddUpdate(prop.DValueGauge, 0)
        jn.AddUpdate(prop.GameAndSAPWon, 0)
        jn.AddUpdate(prop.LastTurnovers, "")
        jn.AddUpdate(prop.MeterMessageCount, 0)
        jn.AddUpdate(prop.ResetCount, 0)
        jn.AddUpdate(prop.Status, NMPApp.MachineStatus.Offline)
        Me.PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.Update)
    End Sub
#End Region

    ''' <summary>
    ''' A Nothing argument skips the save, and the function then returns False, the Boolean default.
    ''' </summary>
    Public Overrides Function SaveObject(obj As PMMachineInfo) As Boolean
        If Not obj Is Nothing Then Return MyBase.SaveObject(obj)
    End Function

    ''' <summary>
    ''' The inner joins mean a machine whose EGM has no machine group is not returned, even when its
    ''' info row exists. The result is typed as the base class.
    ''' </summary>
    Public Function GetMachine(Of t As {PMMachineInfo, New})(egm As EGM) As PMMachineInfo
        Dim jn As JoinInfo(Of t) = Me.GetNewJoin(Of t)()
        jn.Where(prop.EGM_Parent, egm)
        jn.InnerJoin(prop.EGM_Parent).InnerJoin(EGM.Prop.MachineGroup_Parent)
        Return GetOne(jn.GetMe)
    End Function
    ''' <summary>
    ''' This version has no joins, so only the EGM link has to match.
    ''' </summary>
    Public Function ZGetoneMachine(egm As EGM) As PMMachineInfo
        Dim jn As JoinInfo = Me.GetNewJoin
        jn.Where(prop.EGM_Parent, egm)
        Return GetOne(jn.GetMe)
    End Function

End Class
End Namespace
