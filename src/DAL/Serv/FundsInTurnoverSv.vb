' Data access for FundsInTurnover rows. Each method builds a query with GetNewJoin, adds filters,
' joins and ordering, then passes the built query (GetMe) to GetOne, GetListFromQuery or
' PerformActionQuery from BaseService. Most reads inner-join the machine group and site parents,
' so rows lacking either are left out. Callers reach the one instance through Inst, since the
' constructor is private. Some methods write as well: the ZGetTop overloads taking a machine group
' or machine type delete surplus rows, and UpdateMachineGroups, ZFixSites and DeleteOld issue
' set-based update or delete statements.
Namespace Serv
Public Class FundsInTurnoverSv
    Inherits BaseService(Of OBJ.FundsInTurnover)
    Private Shared _inst As FundsInTurnoverSv
    ''' <summary>
    ''' Shared property descriptors used as the column references in every query below.
    ''' </summary>
    Private prop As OBJ.FundsInTurnover.lProp = OBJ.FundsInTurnover.Prop

    Public Shared ReadOnly Property Inst As FundsInTurnoverSv
        Get
            ' Created on first access; later calls return the same instance.
            If _inst Is Nothing Then
                _inst = New FundsInTurnoverSv
            End If
            Return _inst
        End Get
    End Property
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Top(1) with descending primary-key order picks the newest row for the group, returned as the
    ''' caller's subtype t with both parents loaded.
    ''' </summary>
    Public Function GetlatestFromMachineGroup(Of t As {New, OBJ.FundsInTurnover})(mg As OBJ.MachineGroup) As t
        Dim jn = GetNewJoin(Of t)()
        jn.Top(1)
        jn.OrderDescending(prop.PrimaryKey)
        jn.Where(prop.MachineGroup_Parent, mg)
        jn.InnerJoin(prop.MachineGroup_Parent)
        jn.InnerJoin(prop.Site_Parent)
        Return GetOne(jn.GetMe)
    End Function

    ''' <summary>
    ''' One update statement repoints every row of mg to newMachinegroup.
    ''' </summary>
    Public Sub UpdateMachineGroups(mg As OBJ.MachineGroup, newMachinegroup As OBJ.MachineGroup)
        With GetNewJoin()
            .Where(prop.MachineGroup_Parent, mg)
            .AddUpdate(prop.MachineGroup_Parent, newMachinegroup)
            PerformActionQuery(.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub

    Public Function SampleFunction() As List(Of OBJ.FundsInTurnover)
        Dim jn = GetNewJoin()
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Sub ZFixSites(Site_Id As Integer)
        With GetNewJoin()
            ' The update text is built by concatenation with its own where clause, so only rows
            ' with a null site get the id; for example, Site_Id 5 gives "Site_Id = 5 where Site_ID
            ' Is NULL".
            .AddUpdate("Site_Id = " & Site_Id & " where Site_ID Is NULL")
            PerformActionQuery(.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Update)
        End With
    End Sub
    Public Function ZGetTopEXJackpotLink(Optional nDaycount As Integer = -1) As List(Of OBJ.FundsInTurnover)
        ' dt0 is only used when nDaycount is zero or more; for example, 7 means rows dated from
        ' seven days before now onward.
        Dim dt0 = Now.AddDays(-nDaycount)
        Dim jn = GetNewJoin()
        ' Rows whose MachineType is JackpotLink are excluded.
        jn.InnerJoin(prop.MachineGroup_Parent). _
            WhereNotEqual(prop.MachineType, NMPApp.MachineTypes.JackpotLink)
        jn.InnerJoin(prop.Site_Parent)
        jn.OrderAscending(prop.PrimaryKey)
        If nDaycount > -1 Then
            jn.WhereGreaterorEqual(prop.FundsInDate, dt0)
        End If
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetTop(dt As Date, nDaycount As Integer) As List(Of OBJ.FundsInTurnover)
        Dim jn = GetNewJoin()
        jn.InnerJoin(prop.MachineGroup_Parent)
        jn.InnerJoin(prop.Site_Parent)
        jn.OrderAscending(prop.PrimaryKey)
        ' The lower bound is midnight of dt, but the upper bound keeps dt's time; for example, dt
        ' at 10:30 with nDaycount 2 spans 00:00 that day to 10:30 two days later, both ends
        ' inclusive.
        jn.WhereGreaterorEqual(prop.FundsInDate, dt.Date)
        jn.WhereLessorEqual(prop.FundsInDate, dt.AddDays(nDaycount))
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Function GetcurrentFundsInturnover(dtnow As Date) As List(Of OBJ.FundsInTurnover)
        Dim jn = GetNewJoin()

        Return GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' Trims the group's history to its newest nMaxcount rows, deleting the rest from the database.
    ''' Descending order puts the newest first, so index nMaxcount and above are older rows. With 5
    ''' rows and nMaxcount 3, indexes 4 and 3 are deleted. An nMaxcount of 0 or less deletes every
    ''' row.
    ''' </summary>
    Public Function ZGetTop(mg As OBJ.MachineGroup, nMaxcount As Integer) As List(Of OBJ.FundsInTurnover)
        Dim result As List(Of OBJ.FundsInTurnover), n As Integer
        With GetNewJoin()
            .OrderDescending(prop.PrimaryKey)
            .Where(prop.MachineGroup_Parent, mg)
            result = GetListFromQuery(.GetMe)
        End With
        ' The loop runs backwards so that RemoveAt never shifts an index not yet visited.
        For n = result.Count - 1 To 0 Step -1
            If n > nMaxcount - 1 Then
                Delete(result(n))
                result.RemoveAt(n)
            End If
        Next
        ' The survivors are re-sorted by the type's default comparison before return.
        result.Sort()
        Return result
    End Function

    ''' <summary>
    ''' Same trimming as the machine-group overload, applied to all rows of one machine type.
    ''' </summary>
    Public Function ZGetTop(mtype As NMPApp.MachineTypes, nMaxcount As Integer) As List(Of OBJ.FundsInTurnover)
        Dim result As List(Of OBJ.FundsInTurnover), n As Integer
        With GetNewJoin()
            .OrderDescending(prop.PrimaryKey)
            .Where(prop.MachineType, mtype)
            result = GetListFromQuery(.GetMe)
        End With
        For n = result.Count - 1 To 0 Step -1
            If n > nMaxcount - 1 Then
                Delete(result(n))
                result.RemoveAt(n)
            End If
        Next
        result.Sort()
        Return result
    End Function

    Public Function ZGetOuterParents() As List(Of OBJ.FundsInTurnover)
        Dim jn = GetNewJoin()
        ' Outer joins keep rows that lack a machine group or site.
        jn.OuterJoin(prop.MachineGroup_Parent)
        jn.OuterJoin(prop.Site_Parent)

        Dim result = GetListFromQuery(jn.GetMe)
        Return result
    End Function

    Public Function ZGetGreaterEqualtoTime(dtfirst As Date) As List(Of OBJ.FundsInTurnover)
        Dim jn = GetNewJoin()
        jn.InnerJoin(prop.MachineGroup_Parent)
        jn.InnerJoin(prop.Site_Parent)
        jn.WhereGreaterorEqual(prop.FundsInDate, dtfirst)
        Return GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' Generic form of the overload above, typed as T and ordered newest first.
    ''' </summary>
    Public Function ZGetGreaterEqualtoTime(Of T As {New, OBJ.FundsInTurnover})(dtfirst As Date) As List(Of T)
        Dim jn = GetNewJoin(Of T)()
        jn.InnerJoin(prop.MachineGroup_Parent)
        jn.InnerJoin(prop.Site_Parent)
        jn.WhereGreaterorEqual(prop.FundsInDate, dtfirst)
        jn.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Function ZGetfromPKlist(Of T As {New, OBJ.FundsInTurnover})(pklst As List(Of Long)) As List(Of T)
        Dim jn = GetNewJoin(Of T)()
        jn.InnerJoin(prop.MachineGroup_Parent)
        jn.InnerJoin(prop.Site_Parent)
        ' Returns only the rows whose keys are in pklst, newest first.
        jn.WhereIn(prop.PrimaryKey, pklst)
        jn.OrderDescending(prop.PrimaryKey)
        Return GetListFromQuery(jn.GetMe)
    End Function

    Public Sub DeleteOld(dt As Date)
        With GetNewJoin()
            ' The comparison is strict, so rows dated exactly dt are kept.
            .WhereLess(prop.FundsInDate, dt)
            PerformActionQuery(.GetMe, SQLLib.SqlObject.JoinInfo.queryTypes.Delete)
        End With
    End Sub

End Class
End Namespace
