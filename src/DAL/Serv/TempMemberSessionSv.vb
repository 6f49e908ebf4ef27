' Queries and updates TempMemberSession rows by machine, member, temporary member, EGM, movement
' status and time window. Most lookups build a JoinInfo, add conditions, and often use Top(1) with
' a descending order to pick the newest row; the JoinInfo then goes to GetOne or GetListFromQuery.
' The two SetPrevioushasLater methods stamp HasLaterCardIn on rows still holding 1/1/1900.
' GetdtfromCommandHandleerr opens its own connection for each command. The constructor is public,
' so instances other than Inst can be created.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR
Imports NMPApp.Misc
Imports NMPApp.MemSess
Imports System.Data.SqlClient

Imports CR.Extensions


Namespace Serv

    Public Class TempMemberSessionSv
        Inherits BaseService(Of DAL.OBJ.TempMemberSession)
        Shared _inst As TempMemberSessionSv
        ''' <summary>
        ''' Column names used in every condition below.
        ''' </summary>
        Private prop As DAL.OBJ.TempMemberSession.lProp = DAL.OBJ.TempMemberSession.Prop
        Public Shared ReadOnly Property Inst() As TempMemberSessionSv
            Get
                If _inst Is Nothing Then
                    _inst = New TempMemberSessionSv
                End If
                Return _inst
            End Get
        End Property
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Sets a member session's ticketed funds in and cash in (the service recounts them from its meter rows).</summary>
        Public Sub UpdateTicketsIn(memberSessionId As Long, ticketsin As Long, cashin As Long)
            ' Both columns are set in a single UPDATE limited to the row whose primary key equals
            ' memberSessionId; no row is read first.
            Dim ji As JoinInfo = Me.GetNewJoin
            ji.Where(prop.PrimaryKey, memberSessionId)
            ji.AddUpdate(prop.TicketedFundsIn, ticketsin)
            ji.AddUpdate(prop.Cash_In, cashin)
            Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        End Sub

        ''' <summary>Sets a member session's tickets out.</summary>
        Public Sub UpdateTicketsout(memberSessionId As Long, ticketsout As Long)
            Dim ji As JoinInfo = Me.GetNewJoin
            ji.Where(prop.PrimaryKey, memberSessionId)
            ji.AddUpdate(prop.TicketsOut, ticketsout)
            Me.PerformActionQuery(ji.GetMe, SqlObject.JoinInfo.queryTypes.UPDATE)
        End Sub
        ''' <summary>
        ''' Newest row by primary key for this member on this machine, whatever its MovementStatus.
        ''' </summary>
        Public Overloads Function GetLastMovement(Of t As {DAL.OBJ.TempMemberSession, New})(ByVal memberid As String, machineid As String) As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            args.Where(prop.MachineId, machineid)
            args.Where(prop.MemberId, memberid)
            args.OrderDescending(prop.PrimaryKey)
            Return GetOne(args.GetMe)
        End Function
        Public Overloads Function GetLastMovement(Of t As {DAL.OBJ.TempMemberSession, New})(ByVal egmid As Integer, afterTime As DateTime) As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            args.Where(prop.EGM_ID, egmid)
            ' Built as raw SQL because it needs an OR: it matches rows whose LastWGDUpdateTime or
            ' CardTimeStart is strictly after afterTime. When it is joined with AND to the EGM_ID
            ' condition, the parentheses keep both branches under that condition, since SQL binds
            ' AND tighter than OR.
            Dim wstr As String = "(" & prop.LastWGDUpdateTime & " > " & afterTime.Sqlstring
            wstr &= " Or "
            wstr &= prop.CardTimeStart & " > " & afterTime.Sqlstring & ")"
            args.Where(wstr)
            args.OrderDescending(prop.CardTimeStart)
            Return GetOne(args.GetMe)
        End Function

        Public Function GetAllLatestCardIns() As DataTable
            ' Groups by EGM_ID and MovementStatus and keeps only the groups with MovementStatus 6.
            ' The result is one row per EGM_ID with its highest MemberSession_ID at that status;
            ' for example, IDs 3, 8 and 5 on one EGM yield a single row with 8.
            Dim m_strsql As String = "SELECT        MAX(MemberSession_ID) AS MemberSession_ID, EGM_ID, MovementStatus FROM TempMemberSessions GROUP BY EGM_ID, MovementStatus"
            m_strsql &= " HAVING        (MovementStatus = 6)"
            Return GetDataTableFromsql(m_strsql)
        End Function
        ''' <summary>
        ''' Newest row for the EGM by primary key, regardless of movement status.
        ''' </summary>
        Public Function GetLastCard(Of t As {DAL.OBJ.TempMemberSession, New})(ByVal egmid As Integer) As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            args.Where(prop.EGM_ID, egmid)
            args.OrderDescending(prop.PrimaryKey)
            Return GetOne(args.GetMe)
        End Function

        ''' <summary>
        ''' Matches sessions lying wholly inside the window. With Top(1) and no ordering, the
        ''' database decides which of several matches is returned. egm must not be Nothing.
        ''' </summary>
        Public Function ZGetFromDateStartend(egm As DAL.OBJ.EGM, fromdate As DateTime, enddate As DateTime) As DAL.OBJ.TempMemberSession

            Dim args As JoinInfo = GetNewJoin()
            args.Top(1)
            args.WhereGreaterorEqual(prop.CardTimeStart, fromdate)
            args.WhereLessorEqual(prop.CardTimeFinish, enddate)
            args.Where(prop.EGM_ID, egm.PrimaryKey)

            Return GetOne(args.GetMe)

        End Function

        ''' <summary>
        ''' Writes cardintime into HasLaterCardIn on every row for the machine that still holds
        ''' 1/1/1900. Rows stamped earlier keep their first value.
        ''' </summary>
        Sub SetPrevioushasLaterBymachineId(machineid As String, cardintime As DateTime)

            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.MachineId, machineid)
            args.AddUpdate(prop.HasLaterCardIn, cardintime)
            args.Where(prop.HasLaterCardIn, #1/1/1900#)
            PerformActionQuery(args.GetMe, JoinInfo.queryTypes.Update)
            args = Nothing

        End Sub

        Sub SetPrevioushasLaterByMemberid(memberid As String, cardintime As DateTime)

            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.MemberId, memberid)
            args.AddUpdate(prop.HasLaterCardIn, cardintime)
            args.Where(prop.HasLaterCardIn, #1/1/1900#)
            PerformActionQuery(args.GetMe, JoinInfo.queryTypes.Update)
            args = Nothing

        End Sub

        ''' <summary>
        ''' Always filters by memberid, even when it is empty, with no temporary-member fallback.
        ''' </summary>
        Public Overridable Function GetLastCardinMovement2(Of t As {DAL.OBJ.TempMemberSession, New})(ByVal memberid As String, machineid As String) As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            args.Where(prop.MemberId, memberid)
            args.Where(prop.MovementStatus, CardInOutStatus.CardIn)
            args.Where(prop.MachineId, machineid)
            args.OrderDescending(prop.CardTimeStart)
            Return GetOne(args.GetMe)
        End Function

        ''' <summary>
        ''' Because of the CardIn condition, a row with this key but any other status gives no
        ''' match.
        ''' </summary>
        Public Function GetCardinMovementBypk(Of t As {DAL.OBJ.TempMemberSession, New})(pk As Long) As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            args.Where(prop.PrimaryKey, pk)
            args.Where(prop.MovementStatus, CardInOutStatus.CardIn)
            Return GetOne(args.GetMe)
        End Function

        ''' <summary>
        ''' An empty memberid falls back to tempmememberid; with neither set, the latest card-in
        ''' on the machine by anyone is returned.
        ''' </summary>
        Public Function GetLastCardinMovement(Of t As {DAL.OBJ.TempMemberSession, New})(ByVal memberid As String, machineid As String, Optional tempmememberid As Long = -1) As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            ' memberid wins when both it and tempmememberid are supplied.
            If memberid <> "" Then
                args.Where(prop.MemberId, memberid)
            ElseIf tempmememberid <> -1 Then
                args.Where(prop.TempMember_ID, tempmememberid)
            End If
            args.Where(prop.MovementStatus, CardInOutStatus.CardIn)
            args.Where(prop.MachineId, machineid)
            args.OrderDescending(prop.CardTimeStart)
            Return GetOne(args.GetMe)

        End Function

        ''' <summary>
        ''' Fills a DataTable through a SqlDataAdapter on a newly opened connection. Nothing is
        ''' returned if the connection does not open or the fill throws. Using disposes the
        ''' connection on every path, including Return dt.
        ''' </summary>
        Protected Overrides Function GetdtfromCommandHandleerr(cmd As SqlCommand, sqldata As JoinInfo) As DataTable
            Using conn As New SqlConnection
                If GetConnectionOpen(conn, Nothing) Then
                    cmd.Connection = conn
                    Dim sdp As SqlDataAdapter = New SqlDataAdapter(cmd)
                    Dim dt As New DataTable
                    Try
                        ' The raw SQL text is built from cmd before the fill and passed to
                        ' EH.LogSpecial only when EH.ShoulLogSpecial is set.
                        Dim s = CommandExtensions.GetsqlRaw(cmd)
                        If EH.ShoulLogSpecial Then EH.LogSpecial(s)

                        sdp.Fill(dt)
                        EH.SqlExecutedOK()

                        Return dt
                    Catch ex As Exception
                        ' The exception is kept on the JoinInfo for the caller, then passed to
                        ' EH.HandleException with False.
                        If sqldata IsNot Nothing Then sqldata.Ex = ex
                        EH.HandleException("error data fill", ex, False)

                    End Try
                End If
            End Using

            Return Nothing
        End Function
        ''' <summary>
        ''' Every CardIn row, newest CardTimeStart first, with no Top limit.
        ''' </summary>
        Public Function GetAllCardIns(Of t As {DAL.OBJ.TempMemberSession, New})() As List(Of t)
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Where(prop.MovementStatus, CardInOutStatus.CardIn)
            args.OrderDescending(prop.CardTimeStart)
            Return GetListFromQuery(Of t)(args.GetMe)

        End Function

        ''' <summary>
        ''' Uses the same member or temporary-member fallback as GetLastCardinMovement, restricted
        ''' to CardOut rows whose CardOutTime is at or after afterTime. The newest is chosen by
        ''' CardTimeStart, not by CardOutTime.
        ''' </summary>
        Public Function GetLastOutMovement(Of t As {DAL.OBJ.TempMemberSession, New})(ByVal memberid As String, machineid As String, afterTime As DateTime, Optional tempmememberid As Long = -1) As t

            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            args.Top(1)
            If memberid <> "" Then
                args.Where(prop.MemberId, memberid)
            ElseIf tempmememberid <> -1 Then
                args.Where(prop.TempMember_ID, tempmememberid)
            End If
            args.Where(prop.MovementStatus, CardInOutStatus.CardOut)
            args.Where(prop.MachineId, machineid)
            args.WhereGreaterorEqual(prop.CardOutTime, afterTime)
            args.OrderDescending(prop.CardTimeStart)
            Return GetOne(args.GetMe)
        End Function

        ''' <summary>
        ''' Returns earlier sessions of the same temporary member: keys strictly below tms and
        ''' CardTimeStart strictly after fromdate, in ascending key order, so tms itself is
        ''' excluded.
        ''' </summary>
        Public Function ZGetBeforePKfromDate(tms As DAL.OBJ.TempMemberSession, fromdate As DateTime) As List(Of DAL.OBJ.TempMemberSession)

            Dim args As JoinInfo = GetNewJoin()
            args.WhereLess(prop.PrimaryKey, tms.PrimaryKey)
            args.Where(prop.TempMember_ID, tms.TempMember_ID)
            args.WhereGreater(prop.CardTimeStart, fromdate)
            args.OrderAscending(prop.PrimaryKey)

            Return GetListFromQuery(args.GetMe)

        End Function
        ''' <summary>
        ''' Same conditions as ZGetBeforePKfromDate, but ascending order with Top(1) returns the
        ''' lowest qualifying key. For a tms key of 50 and matching keys 10, 20 and 40, the result
        ''' is 10.
        ''' </summary>
        Public Function ZGetlastFromDateBeforePK(tms As DAL.OBJ.TempMemberSession, fromdate As DateTime) As DAL.OBJ.TempMemberSession

            Dim args As JoinInfo = GetNewJoin()
            args.Top(1)
            args.WhereLess(prop.PrimaryKey, tms.PrimaryKey)
            args.Where(prop.TempMember_ID, tms.TempMember_ID)
            args.WhereGreater(prop.CardTimeStart, fromdate)
            args.OrderAscending(prop.PrimaryKey)

            Return GetOne(args.GetMe)

        End Function
        Public Function ZGetFromTempMemidafterDate(TempMember_ID As Long, fromdate As DateTime) As List(Of DAL.OBJ.TempMemberSession)

            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.TempMember_ID, TempMember_ID)
            args.WhereGreater(prop.CardTimeStart, fromdate)
            args.OrderAscending(prop.PrimaryKey)

            Return GetListFromQuery(args.GetMe)

        End Function
        ''' <summary>
        ''' Like ZGetBeforePKfromDate, but the key test is less-or-equal, so tms itself is included
        ''' when its CardTimeStart is after fromdate.
        ''' </summary>
        Public Function ZGetUptoandIncludingPKfromDate(tms As DAL.OBJ.TempMemberSession, fromdate As DateTime) As List(Of DAL.OBJ.TempMemberSession)

            Dim args As JoinInfo = GetNewJoin()
            args.WhereLessorEqual(prop.PrimaryKey, tms.PrimaryKey)
            args.Where(prop.TempMember_ID, tms.TempMember_ID)
            args.WhereGreater(prop.CardTimeStart, fromdate)
            args.OrderAscending(prop.PrimaryKey)

            Return GetListFromQuery(args.GetMe)

        End Function


        ''' <summary>
        ''' Fetches the sessions whose keys appear in lst, sorted by key rather than in list order.
        ''' </summary>
        Public Function ZGetfromPKs(lst As List(Of Long)) As List(Of DAL.OBJ.TempMemberSession)

            Dim args As JoinInfo = GetNewJoin()
            args.WhereIn(prop.PrimaryKey, lst)
            args.OrderAscending(prop.PrimaryKey)

            Return GetListFromQuery(args.GetMe)

        End Function

        Public Function SampleFunction() As List(Of DAL.OBJ.TempMemberSession)
            Dim args As JoinInfo = GetNewJoin()
            Return GetListFromQuery(args.GetMe)
        End Function

        ''' <summary>
        ''' Both bounds are inclusive. Leaving endDate at its 1/1/1900 default adds no upper bound,
        ''' so an end of exactly 1/1/1900 cannot be requested.
        ''' </summary>
        Public Function ZGetAfterDate(TempMember_ID As Long, startdate As DateTime, Optional endDate As DateTime = #1/1/1900#) As List(Of DAL.OBJ.TempMemberSession)

            Dim args As JoinInfo = GetNewJoin()

            args.Where(prop.TempMember_ID, TempMember_ID)
            args.WhereGreaterorEqual(prop.CardTimeStart, startdate)
            If endDate <> #1/1/1900# Then
                args.WhereLessorEqual(prop.CardTimeStart, endDate)
            End If
            args.OrderAscending(prop.PrimaryKey)

            Return GetListFromQuery(args.GetMe)

        End Function

        ''' <summary>
        ''' Returns sessions of the temporary member from startdate up to and including tms,
        ''' comparing tms.MemberSession_ID against the primary key, as an untyped IList.
        ''' </summary>
        Public Function ZGetAfterUptoTms(tms As IMemberSession, startdate As Date) As IList
            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.TempMember_ID, tms.TempMember_ID)
            args.WhereGreaterorEqual(prop.CardTimeStart, startdate)
            args.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
            args.OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(args.GetMe)
        End Function

        ''' <summary>
        ''' Same query as ZGetAfterUptoTms, returned as a List(Of IMemberSession) through the
        ''' generic GetListFromQuery.
        ''' </summary>
        Public Function ZGetAfterUptoTms2(tms As IMemberSession, startdate As Date) As List(Of IMemberSession)
            Dim args As JoinInfo = GetNewJoin()
            args.Where(prop.TempMember_ID, tms.TempMember_ID)
            args.WhereGreaterorEqual(prop.CardTimeStart, startdate)
            args.WhereLessorEqual(prop.PrimaryKey, tms.MemberSession_ID)
            args.OrderAscending(prop.PrimaryKey)
            Return GetListFromQuery(Of IMemberSession)(args.GetMe)
        End Function


    End Class
End Namespace
