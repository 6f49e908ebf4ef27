' Provides queries and bulk actions over FundsInTurnover rows through a single shared service
' instance. Each method gets a join object from GetNewJoin and adds joins, filters and ordering
' using the column descriptors held in prop. It then passes ji.GetMe to the base class's GetOne,
' GetListFromQuery or PerformActionQuery. The ZGetTop overloads that take a count also delete
' surplus rows while they read, and DeleteOld and UpdateMachineGroups change rows in bulk.
Imports SQLLib.SqlObject
Imports NMPApp
Imports CR.Connections
Imports DAL.OBJ

Namespace Serv
Public Class FundsInTurnoverSv
    Inherits BaseService(Of FundsInTurnover)
    Private Shared _inst As FundsInTurnoverSv
#Region "Table Specific"
    ''' <summary>
    ''' Created on first read. The constructor is private, so this property is the only way to get
    ''' an instance.
    ''' </summary>
    Shared ReadOnly Property Inst As FundsInTurnoverSv
        Get
            If _inst Is Nothing Then _inst = New FundsInTurnoverSv
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Column descriptors used to name fields in every query below; set once in the constructor.
    ''' </summary>
    Dim prop As FundsInTurnover.lProp
    Private Sub New()
        prop = FundsInTurnover.Prop
    End Sub

    ''' <summary>
    ''' Top(1) with a descending primary key gives the row with the highest key for the group, with
    ''' its group and site parents joined in.
    ''' </summary>
    Public Function GetlatestFromMachineGroup(Of t As {New, FundsInTurnover})(mg As MachineGroup) As t
        Dim joininfo = GetNewJoin(Of t)()
        joininfo.Top(1).OrderDescending(prop.PrimaryKey)
        joininfo.Where(Prop.MachineGroup_Parent, mg)
        joininfo.InnerJoin(prop.MachineGroup_Parent)
        joininfo.InnerJoin(prop.Site_Parent)
        Return GetOne(joininfo.GetMe)
    End Function

    Public Sub UpdateMachineGroups(mg As MachineGroup, newMachinegroup As MachineGroup)
        Dim ji = GetNewJoin()
        ji.Where(Prop.MachineGroup_Parent, mg)
        ji.AddUpdate(Prop.MachineGroup_Parent, newMachinegroup)
        PerformActionQuery(ji.GetMe, JoinInfo.queryTypes.Update)
    End Sub

    Public Function SampleFunction() As List(Of FundsInTurnover)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' The update text carries its own where clause, so only rows whose Site_ID is NULL get the
    ''' given id; rows that already have a site are left alone.
    ''' </summary>
    Public Sub ZFixSites(Site_Id As Integer)
        Dim ji = GetNewJoin()
        ji.AddUpdate("Site_Id = " & Site_Id & " where Site_ID Is NULL")
        PerformActionQuery(ji.GetMe, JoinInfo.queryTypes.Update)

    End Sub

    ''' <summary>
    ''' The default of -1 skips the date filter. For example, nDaycount 7 keeps rows dated at or
    ''' after now minus 7 days. JPlink machine types are always excluded.
    ''' </summary>
    Public Function ZGetTopEXJackpotLink(Optional nDaycount As Integer = -1) As List(Of FundsInTurnover)
        Dim nowdt = Now
        Dim dt = nowdt.AddDays(-nDaycount)
        Dim ji = GetNewJoin()
        ji.InnerJoin(prop.MachineGroup_Parent).WhereNotEqual(prop.MachineType, MachineTypes.JPlink)
        ji.InnerJoin(prop.Site_Parent)
        ji.OrderAscending(prop.PrimaryKey)
        If nDaycount > -1 Then ji.WhereGreaterorEqual(prop.FundsInDate, dt)
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' The lower bound is midnight of dt, but the upper bound keeps dt's time of day. For example,
    ''' dt at 10:30 with nDaycount 2 covers midnight that day up to 10:30 two days later.
    ''' </summary>
    Public Function ZGetTop(dt As DateTime, nDaycount As Integer) As List(Of FundsInTurnover)
        Dim ji = GetNewJoin()
        ji.InnerJoin(prop.MachineGroup_Parent)
        ji.InnerJoin(prop.Site_Parent)
        ji.OrderAscending(prop.PrimaryKey)
        ji.WhereGreaterorEqual(prop.FundsInDate, dt.Date)
        ji.WhereLessorEqual(prop.FundsInDate, dt.AddDays(nDaycount))
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' dtnow is not read; every row is returned without joins.
    ''' </summary>
    Public Function GetcurrentFundsInturnover(dtnow As DateTime) As List(Of FundsInTurnover)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        Return GetListFromQuery(ji.GetMe)

    End Function

    ''' <summary>
    ''' Rows come newest first, and every row at index nMaxcount or beyond is deleted from the
    ''' database. For example, 10 rows with nMaxcount 3 deletes indexes 9 down to 3 and keeps the 3
    ''' newest. A count of 0 or less deletes all of them.
    ''' </summary>
    Public Function ZGetTop(mg As DAL.OBJ.MachineGroup, nMaxcount As Integer) As List(Of DAL.OBJ.FundsInTurnover)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.OrderDescending(prop.PrimaryKey)
        ji.Where(prop.MachineGroup_Parent, mg)
        Dim lst = GetListFromQuery(ji.GetMe)
        ' Walking backwards keeps the remaining indexes valid after each RemoveAt.
        For i = lst.Count - 1 To 0 Step -1
            If i > nMaxcount - 1 Then
                Delete(lst(i))
                lst.RemoveAt(i)
            End If
        Next
        ' Reorders the survivors using FundsInTurnover's own comparison, not the query order.
        lst.Sort()
        Return lst
    End Function

    ''' <summary>
    ''' Same trimming as the group overload, but it selects by machine type.
    ''' </summary>
    Public Function ZGetTop(mtype As NMPApp.MachineTypes, nMaxcount As Integer) As List(Of DAL.OBJ.FundsInTurnover)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.OrderDescending(prop.PrimaryKey)
        ji.Where(prop.MachineType, mtype)
        Dim lst = GetListFromQuery(ji.GetMe)
        For i = lst.Count - 1 To 0 Step -1
            If i > nMaxcount - 1 Then
                Delete(lst(i))
                lst.RemoveAt(i)
            End If
        Next
        lst.Sort()
        Return lst
    End Function

    ''' <summary>
    ''' Outer joins keep rows whose group or site is missing; the inner-joined queries drop them.
    ''' </summary>
    Public Function ZGetOuterParents() As List(Of FundsInTurnover)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.OuterJoin(prop.MachineGroup_Parent)
        ji.OuterJoin(prop.Site_Parent)
        Return GetListFromQuery(ji.GetMe)
    End Function

    Public Function ZGetGreaterEqualtoTime(dtfirst As DateTime) As List(Of FundsInTurnover)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.InnerJoin(prop.MachineGroup_Parent)
        ji.InnerJoin(prop.Site_Parent)
        ji.WhereGreaterorEqual(prop.FundsInDate, dtfirst)
        Return GetListFromQuery(ji.GetMe)
    End Function

    Public Function ZGetGreaterEqualtoTime(Of t As {FundsInTurnover, New})(dtfirst As DateTime) As List(Of t)
        Dim ji As JoinInfo(Of t)
        ji = GetNewJoin(Of t)()
        ji.InnerJoin(prop.MachineGroup_Parent)
        ji.InnerJoin(prop.Site_Parent)
        ji.WhereGreaterorEqual(prop.FundsInDate, dtfirst)
        ji.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(ji.GetMe)
    End Function
    ''' <summary>
    ''' The inner joins mean a key in pklst whose row lacks a group or site is not returned.
    ''' </summary>
    Public Function ZGetfromPKlist(Of t As {FundsInTurnover, New})(pklst As List(Of Long)) As List(Of t)
        Dim ji As JoinInfo(Of t)
        ji = GetNewJoin(Of t)()
        ji.InnerJoin(prop.MachineGroup_Parent)
        ji.InnerJoin(prop.Site_Parent)
        ji.WhereIn(prop.PrimaryKey, pklst)
        ji.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(ji.GetMe)
    End Function

    ''' <summary>
    ''' The comparison is strict, so rows dated exactly dt are kept.
    ''' </summary>
    Public Sub DeleteOld(dt As DateTime)
        Dim ji As JoinInfo
        ji = GetNewJoin()
        ji.WhereLess(prop.FundsInDate, dt)
        PerformActionQuery(ji.GetMe, JoinInfo.queryTypes.Delete)

    End Sub


#End Region
End Class

End Namespace
