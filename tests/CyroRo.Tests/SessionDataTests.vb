Imports System.Data.SqlClient

Public Class SessionDataTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    ' Two stored sessions of machine -1, the second following the first (its PrevSession_ID), each with watch-group
    ' records; returns the second's Session_ID.
    Private Shared Function StoreTwoSessions() As Long
        Dim prev = 9800000L + New Random().Next(1, 99999) * 2
        Dim cur = prev + 1
        Dim t0 = Now.AddHours(-2)
        Db.Scalar("INSERT INTO TempSess (Session_ID, PrevSession_ID, EGM_ID, FirstUpdate, LastUpdate) VALUES (@p, 0, -1, @t0, @t1), (@c, @p, -1, @t2, @t3)",
                  New SqlParameter("@p", prev), New SqlParameter("@c", cur), New SqlParameter("@t0", t0), New SqlParameter("@t1", t0.AddMinutes(10)),
                  New SqlParameter("@t2", t0.AddMinutes(11)), New SqlParameter("@t3", t0.AddMinutes(20)))
        Db.Scalar("INSERT INTO TempWGDatas (EGM_ID, Session_ID, UpdateTime, Turnover) VALUES (-1, @p, @t0, 100), (-1, @p, @t1, 200), (-1, @c, @t2, 300)",
                  New SqlParameter("@p", prev), New SqlParameter("@c", cur), New SqlParameter("@t0", t0), New SqlParameter("@t1", t0.AddMinutes(10)),
                  New SqlParameter("@t2", t0.AddMinutes(11)))
        Return cur
    End Function

    ' Runs check on a stored session's data as a machine's current session data (built with its earlier sessions), with
    ' the service started around it.
    Private Shared Sub WithSessionData(sessionId As Long, check As Action(Of NMPApp.PlaySafe.IWatchGroupListData))
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            check(New CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.SessionHandler.TempAllsessionData(Nothing, DAL.Serv.TempSesDirectSv.Inst.ZGetOneBySession(sessionId)))
        Finally
            ws.StopMe()
        End Try
    End Sub

    ''' <summary>
    ''' A stored session that follows an earlier one (its PrevSession_ID), each with watch-group records: the session's
    ''' data built from the database with its earlier sessions holds the earlier session's records too.
    ''' </summary>
    <Fact>
    Public Sub EarlierSessionBuiltFromTheDatabaseHoldsItsRecords()
        Dim cur = StoreTwoSessions()
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Dim sd = CyroRo.ServiceFuncs.Overriders.Temp.TSessDirLogic.TempSData2.BuildFromDatabase(cur, -1)
            sd.BuildPrevious()
            Assert.True(sd.HasPrevioussession)
            Assert.Equal(3, sd.FirstAd.AddWGDToList().Count)
        Finally
            ws.StopMe()
        End Try
    End Sub

    ''' <summary>
    ''' The same two sessions as a machine's current session data linked to the earlier one: its totals of the current
    ''' session only are those of the current session, not of the earliest.
    ''' </summary>
    <Fact>
    Public Sub CurrentOnlyTotalsTakeTheCurrentSession()
        Dim cur = StoreTwoSessions()
        Dim port As Integer
        Dim ws = SiteCollectorTests.StartService(port)
        Try
            Dim sd As New CyroRo.ServiceFuncs.Overriders.Temp.TSessDirLogic.TempAllsData2(DAL.Serv.TempSesDirectSv.Inst.ZGetOneBySession(cur), Nothing)
            sd.BuildPrevious()
            Assert.True(sd.HasMoreThanOneSession)
            Assert.Same(sd, sd.GetallAllSessionTotalResults(NMPApp.MultiSessionStat.CurrentOnly).FinalSessList.Single())
        Finally
            ws.StopMe()
        End Try
    End Sub

    ''' <summary>
    ''' A stored session with no watch-group records yet: its session data, read as watch-group list data, gives 0 for
    ''' the session, reset number and cashable of its latest record.
    ''' </summary>
    <Fact>
    Public Sub SessionWithoutRecordsReadsZero()
        Dim id = 9600000L + New Random().Next(1, 99999)
        Db.Scalar("INSERT INTO TempSess (Session_ID, PrevSession_ID, EGM_ID, FirstUpdate, LastUpdate) VALUES (@i, 0, -1, @t, @t)",
                  New SqlParameter("@i", id), New SqlParameter("@t", Now))
        WithSessionData(id, Sub(wgl)
                                Assert.Equal(0L, wgl.Session_ID)
                                Assert.Equal(0L, wgl.ResetNo)
                                Assert.Equal(0L, wgl.Cashable)
                            End Sub)
    End Sub

    ''' <summary>
    ''' The same two sessions, with the earlier session's row gone (its records stay): the current session's data, built
    ''' from the database with its earlier sessions, has no member data, and reading that does not throw.
    ''' </summary>
    <Fact>
    Public Sub NoMemberDataWhenTheEarlierSessionRowIsMissing()
        Dim cur = StoreTwoSessions()
        Db.Scalar("DELETE FROM TempSess WHERE Session_ID = @p", New SqlParameter("@p", cur - 1))
        WithSessionData(cur, Sub(wgl)
                                 Dim sd = CType(wgl, CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.SessionHandler.TempAllsessionData)
                                 Assert.True(sd.IsMultiSession)
                                 Assert.False(sd.HasMemberData)
                             End Sub)
    End Sub

    ''' <summary>
    ''' The same two sessions, then 5000 paid out by ticket in the earlier one and that ticket put in in the current one
    ''' (the current session's first record has no ticket in, the earlier one's records no funds out): the tickets in
    ''' carried over from the earlier session are the 5000.
    ''' </summary>
    <Fact>
    Public Sub TicketCarriedOverFromTheEarlierSessionIsFoundPastRecordsWithoutTickets()
        Dim cur = StoreTwoSessions()
        Db.Scalar("INSERT INTO TempWGDatas (EGM_ID, Session_ID, UpdateTime, Funds_Out, TicketedFundsIn) VALUES (-1, @p, @t, 5000, 0), (-1, @c, @t, 0, 5000)",
                  New SqlParameter("@p", cur - 1), New SqlParameter("@c", cur), New SqlParameter("@t", Now))
        WithSessionData(cur, Sub(wgl) Assert.Equal(5000L, wgl.PreviousSessionTicketsIn))
    End Sub

    ''' <summary>
    ''' The same two sessions, the earlier of them following a third, still earlier session with a record: the current
    ''' session's data lists the three session IDs earliest first and starts at the earliest session's first record.
    ''' </summary>
    <Fact>
    Public Sub ThreeLinkedSessionsStartAtTheEarliest()
        Dim cur = StoreTwoSessions()
        Dim first = 9700000L + New Random().Next(1, 99999)
        Db.Scalar("INSERT INTO TempSess (Session_ID, PrevSession_ID, EGM_ID, FirstUpdate, LastUpdate) VALUES (@e, 0, -1, @t, @t)",
                  New SqlParameter("@e", first), New SqlParameter("@t", Now.AddHours(-3)))
        Db.Scalar("INSERT INTO TempWGDatas (EGM_ID, Session_ID, UpdateTime, Turnover) VALUES (-1, @e, @t, 50)", New SqlParameter("@e", first), New SqlParameter("@t", Now.AddHours(-3)))
        Db.Scalar("UPDATE TempSess SET PrevSession_ID = @e WHERE Session_ID = @p", New SqlParameter("@e", first), New SqlParameter("@p", cur - 1))
        WithSessionData(cur, Sub(wgl)
                                 Assert.Equal(first & "," & (cur - 1) & "," & cur, wgl.SessionIDs)
                                 Assert.Equal(DAL.Serv.TempWgdDataDirectSv.Inst.ZGetBySession(first).Single().UpdateTime, wgl.FirstUpdateTime)
                             End Sub)
    End Sub
End Class
