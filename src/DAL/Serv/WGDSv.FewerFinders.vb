' Reads and changes WatchGroupDataDirect rows through one shared WGDSv instance built on
' BaseService. Each query method takes a fresh join from GetNewJoin and adds filters built from
' the prop column descriptors. Most then order by primary key and pass join.GetMe to
' GetListFromQuery. DeletFromEGM passes its join to PerformActionQuery instead, and UpdatTest
' writes rows back through SaveObject. Generic overloads constrained to WatchGroupDataDirect with
' New let callers get lists typed as a derived row class. Non-generic versions return base rows.
Imports System.ComponentModel.DataAnnotations.Schema
Imports DAL.OBJ
Imports CR = CodeRepository
Imports NMPApp.PlaySafe
Imports NMPApp.Promotions.OBJ
Imports SQLLib


Namespace Serv



    Public Class WGDSv
        Inherits BaseService(Of WatchGroupDataDirect)
        ''' <summary>
        ''' Holds the single instance; Inst creates it on first read and returns the same object
        ''' afterwards.
        ''' </summary>
        Private Shared _inst As WGDSv
        ''' <summary>
        ''' Column descriptors used by every filter and ordering below; the constructor sets them
        ''' once from WatchGroupDataDirect.Prop.
        ''' </summary>
        Private prop As WatchGroupDataDirect.lProp
        Shared ReadOnly Property Inst() As WGDSv
            Get
                If IsNothing(_inst) Then
                    _inst = New WGDSv()
                End If
                Return _inst
            End Get
        End Property

        ''' <summary>
        ''' Private, so code outside the class gets an instance only through Inst.
        ''' </summary>
        Private Sub New()
            Me.prop = WatchGroupDataDirect.Prop
        End Sub

        ''' <summary>
        ''' Returns every row of one member session in ascending primary-key order.
        ''' </summary>
        Function GetByMemberSessionId(Of t As {WatchGroupDataDirect, New})(ByVal memberssionid As Long) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.MemberSession_ID, memberssionid)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function


        ''' <summary>
        ''' Same as GetByMemberSessionId, but filters on LongSession_ID.
        ''' </summary>
        Function GetByLongSessionId(Of t As {WatchGroupDataDirect, New})(ByVal longsessionid As Long) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.LongSession_ID, longsessionid)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Deletes every row whose EGM_ID matches the given machine; egm must not be Nothing, since
        ''' its EGM_ID is read before the query runs.
        ''' </summary>
        Sub DeletFromEGM(ByVal egm As IEGM)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.EGM_ID, egm.EGM_ID)
            PerformActionQuery(join.GetMe, SqlObject.JoinInfo.queryTypes.Delete)
            join = Nothing
        End Sub

        ''' <summary>
        ''' Keeps only keys above lastpk, sorts them descending and takes one, so it returns the
        ''' newest row after lastpk or Nothing. For example, with keys 5, 6 and 7, lastpk 5 gives
        ''' row 7 and lastpk 7 gives Nothing.
        ''' </summary>
        Function GetLast(ByVal lastpk As Long) As WatchGroupDataDirect
            Dim res As WatchGroupDataDirect
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Top(1)
            join.OrderDescending(prop.PrimaryKey)
            join.WhereGreater(prop.PrimaryKey, lastpk)
            Dim ilist As IList = GetListFromQuery(join.GetMe)
            If ilist.Count > 0 Then
                res = CType(ilist(0), WatchGroupDataDirect)
            Else
                res = Nothing
            End If

            Return res
        End Function

        ''' <summary>
        ''' Returns the machine's rows in key order, skipping rows whose UpdateTime equals
        ''' CR.DateFMT.DATENOTSET.
        ''' </summary>
        Public Function ZGetByEGMnostartend(Of t As {WatchGroupDataDirect, New})(egmpk As Integer) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.EGM_ID, egmpk)
            join.OrderAscending(prop.PrimaryKey)
            join.WhereNotEqual(prop.UpdateTime, CR.DateFMT.DATENOTSET)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        Public Function ZGetByEGMNullSession(Of t As {WatchGroupDataDirect, New})(egmpk As Integer) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.EGM_ID, egmpk)
            join.OrderAscending(prop.PrimaryKey)
            ' This condition is raw SQL text naming the Session_ID column directly, because null
            ' cannot be matched by an equality filter.
            join.Where("Session_ID is null ")
            join.WhereNotEqual(prop.UpdateTime, CR.DateFMT.DATENOTSET)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Both ResetNo bounds are inclusive, so 3 and 5 return resets 3, 4 and 5 for the machine.
        ''' A start above the end matches nothing.
        ''' </summary>
        Public Function WatchdataBetweenResets(Of t As {WatchGroupDataDirect, New})(startreset As Long, endresetno As Long, egmpk As Integer) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.WhereGreaterorEqual(prop.ResetNo, startreset)
            join.WhereLessorEqual(prop.ResetNo, endresetno)
            join.Where(prop.EGM_ID, egmpk)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Both time bounds are inclusive; the default egmpk of -1 skips the machine filter and
        ''' searches all machines.
        ''' </summary>
        Public Function WatchdataBetween(Of t As {WatchGroupDataDirect, New})(startdate As DateTime, enddate As DateTime, Optional egmpk As Integer = -1) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.WhereGreaterorEqual(prop.UpdateTime, startdate)
            join.WhereLessorEqual(prop.UpdateTime, enddate)
            If egmpk <> -1 Then
                join.Where(prop.EGM_ID, egmpk)
            End If

            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Returns the machine's rows recorded at exactly one reset number, in key order.
        ''' </summary>
        Public Function WatchDataAtReset(Of t As {WatchGroupDataDirect, New})(resetno As Long, egmpk As Integer) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.ResetNo, resetno)
            join.Where(prop.EGM_ID, egmpk)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function


        ''' <summary>
        ''' Runs the same query as both ZGetBySession overloads under a separate name.
        ''' </summary>
        Function ZGetBySessionOf(Of t As {WatchGroupDataDirect, New})(session_id As Long) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.Session_ID, session_id)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function
        ''' <summary>
        ''' Non-generic form that returns base WatchGroupDataDirect rows for the session.
        ''' </summary>
        Function ZGetBySession(session_id As Long) As List(Of WatchGroupDataDirect)
            Dim res As List(Of WatchGroupDataDirect)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Where(prop.Session_ID, session_id)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Generic overload with the same body as ZGetBySessionOf, chosen when the caller supplies
        ''' a type argument.
        ''' </summary>
        Function ZGetBySession(Of t As {WatchGroupDataDirect, New})(session_id As Long) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.Where(prop.Session_ID, session_id)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Ordered descending with a limit of one, this returns the highest-keyed row among earlier
        ''' sessions on the machine, or Nothing.
        ''' </summary>
        Function ZGetLastBeforeSession(session_id As Long, egmpk As Integer) As WatchGroupDataDirect
            Dim res As WatchGroupDataDirect
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Top(1)
            join.WhereLess(prop.Session_ID, session_id)
            join.Where(prop.EGM_ID, egmpk)
            join.OrderDescending(prop.PrimaryKey)
            Dim ilist As IList = GetListFromQuery(join.GetMe)
            If ilist.Count > 0 Then
                res = CType(ilist(0), WatchGroupDataDirect)
            Else
                join = Nothing
                res = Nothing
            End If
            Return res
        End Function


        ''' <summary>
        ''' Ordered ascending with a limit of one, this returns the lowest-keyed row among later
        ''' sessions on the machine, or Nothing.
        ''' </summary>
        Function ZGetNextAfterSession(session_id As Long, egmpk As Integer) As WatchGroupDataDirect
            Dim res As WatchGroupDataDirect
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Top(1)
            join.WhereGreater(prop.Session_ID, session_id)
            join.Where(prop.EGM_ID, egmpk)
            join.OrderAscending(prop.PrimaryKey)
            Dim ilist As IList = GetListFromQuery(join.GetMe)
            If ilist.Count > 0 Then
                res = CType(ilist(0), WatchGroupDataDirect)
            Else
                join = Nothing
                res = Nothing
            End If
            Return res
        End Function


        ''' <summary>
        ''' Searches backwards from dt: a dt of 10:30 with 15 minutes covers 10:15 to 10:30
        ''' inclusive. It needs an exact Funds_Out match and leaves out rows of currentsessionid.
        ''' </summary>
        Function ZSearchWatchAmountFundsOut(Of t As {WatchGroupDataDirect, New})(dt As Date, amount As Double, timeinminutes As Integer, currentsessionid As Long) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            join.WhereLessorEqual(prop.UpdateTime, dt)
            join.Where(prop.Funds_Out, amount)
            join.WhereNotEqual(prop.Session_ID, currentsessionid)
            join.OrderAscending(prop.PrimaryKey)

            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Searches forwards from dt, so 10:30 with 15 minutes covers 10:30 to 10:45. A row matches
        ''' when any of its three fund-in columns falls within amtPlusminus of amount.
        ''' </summary>
        Function ZSearchWatchAmountFundsin(Of t As {WatchGroupDataDirect, New})(dt As Date, amount As Double, timeinminutes As Integer, amtPlusminus As Single, currentsessionid As Long) As List(Of t)
            Dim res As List(Of t)
            ' With amount 100 and amtPlusminus 5, plus is 105 and minus is 95; both go into the
            ' SQL text as numbers.
            Dim plus As Double = amount + amtPlusminus
            Dim minus As Double = amount - amtPlusminus
            ' The outer parentheses keep the three OR'd ranges one group when they sit beside the
            ' time and session conditions.
            Dim wherestr As String = "( (Cash_In >= " & minus & " AND Cash_In <= " & plus & ")"
            wherestr &= " OR  (ElectronicFundsIn >= " & minus & " AND ElectronicFundsIn <= " & plus & ")"
            wherestr &= "  OR  (TicketedFundsIn >= " & minus & " AND TicketedFundsIn <= " & plus & ") )"
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.WhereLessorEqual(prop.UpdateTime, dt.AddMinutes(timeinminutes))
            join.WhereGreaterorEqual(prop.UpdateTime, dt)
            join.Where(wherestr)
            join.WhereNotEqual(prop.Session_ID, currentsessionid)
            join.OrderAscending(prop.PrimaryKey)

            res = GetListFromQuery(join.GetMe)
            Return res
        End Function
        ''' <summary>
        ''' Tolerant overload of the backward Funds_Out search. With amount 50 and amtPlusminus 2,
        ''' Funds_Out from 48 to 52 inclusive matches.
        ''' </summary>
        Function ZSearchWatchAmountFundsOut(Of t As {WatchGroupDataDirect, New})(dt As Date, amount As Double, timeinminutes As Integer, amtPlusminus As Single, sessionid As Long) As List(Of t)
            Dim res As List(Of t)
            Dim join As SQLLib.SqlObject.JoinInfo(Of t) = GetNewJoin(Of t)()
            join.WhereGreaterorEqual(prop.UpdateTime, dt.AddMinutes(-timeinminutes))
            join.WhereLessorEqual(prop.UpdateTime, dt)
            join.WhereGreaterorEqual(prop.Funds_Out, amount - amtPlusminus)
            join.WhereLessorEqual(prop.Funds_Out, amount + amtPlusminus)
            join.WhereNotEqual(prop.Session_ID, sessionid)
            join.OrderAscending(prop.PrimaryKey)

            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        ''' <summary>
        ''' Returns the count lowest-keyed rows across all machines, in ascending key order.
        ''' </summary>
        Function ZGetEarliest(count As Integer) As List(Of WatchGroupDataDirect)
            Dim res As List(Of WatchGroupDataDirect)
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            join.Top(count)
            join.OrderAscending(prop.PrimaryKey)
            res = GetListFromQuery(join.GetMe)
            Return res
        End Function

        Sub UpdatTest()
            Dim join As SQLLib.SqlObject.JoinInfo = GetNewJoin()
            Dim wgd As New WatchGroupDataDirect()
            ' Selects rows with no session, in key order, so the numbering below follows key
            ' order.
            join.Where(prop.Session_ID + " is null ")
            join.OrderAscending(prop.PrimaryKey)
            ' Numbering starts at 14 and rises by one per saved row, so three rows get sessions
            ' 14, 15 and 16.
            Dim ses As Integer = 14
            ' The loop variable replaces the object created for wgd above; each row is saved as
            ' soon as its Session_ID is set.
            For Each wgd In GetListFromQuery(join.GetMe)
                wgd.Session_ID = ses
                SaveObject(wgd)
                ses = ses + 1
            Next
            join = Nothing
        End Sub

    End Class

End Namespace
