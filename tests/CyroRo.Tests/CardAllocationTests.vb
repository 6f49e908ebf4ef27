Imports CyroRo.ServiceFuncs.Overriders.Temp

Public Class CardAllocationTests
    Public Sub New()
        Db.UseStandIn()
    End Sub

    Private ReadOnly _egm As Integer = -New Random().Next(100000, 999999) ' a machine no other test has
    Private ReadOnly _t0 As Date = Now.Date.AddHours(10)

    Private Function Card(alloc As CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.CardAllocation, type As NMPApp.NotifyTypes, minutes As Double) As TMemberInfo
        Dim c As New TMemberInfo With {.EGM_ID = _egm, .NotifyType = type, .ReadTime = _t0.AddMinutes(minutes)}
        alloc.Addcard(c, New DAL.OBJ.EGM)
        Return c
    End Function

    Private Function Session(id As Long, lastPrev As Double, first As Double, last As Double, Optional firstNext As Double = -1) As TSessDirLogic
        Dim s As New TSessDirLogic With {.EGM_ID = _egm, .Session_ID = id, .FirstUpdate = _t0.AddMinutes(first), .LastUpdate = _t0.AddMinutes(last)}
        If lastPrev >= 0 Then s.LastPrevUpdate = _t0.AddMinutes(lastPrev)
        If firstNext >= 0 Then s.FirstNextUpdate = _t0.AddMinutes(firstNext)
        Return s
    End Function

    ''' <summary>
    ''' An unlock then a lock card a moment before a session starts lie between it and the one before; a card-out
    ''' after the session is not in it. The member's card-in in the session, older than the pair, still gets the
    ''' session when the machine's cards are allocated.
    ''' </summary>
    <Fact>
    Public Sub CardAfterABetweenSessionsPairIsAllocated()
        Dim alloc As New CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.CardAllocation(Nothing)
        Dim sess = Session(9700001, 20, 30, 50)
        alloc.UpdatSession(sess)
        Dim cardIn = Card(alloc, NMPApp.NotifyTypes.ECard, 25)
        Card(alloc, NMPApp.NotifyTypes.UnlockCard, 29.92)
        Card(alloc, NMPApp.NotifyTypes.LockCard, 29.93)
        Card(alloc, NMPApp.NotifyTypes.cardout, 55)
        alloc.Update()
        Assert.Equal(9700001L, cardIn.Session_ID)
    End Sub

    ''' <summary>
    ''' A card-in of an earlier session, then an unlock and a lock card between that session and the next, then a
    ''' card-in of the next: when the next session starts, the first card-in keeps its place and gets the earlier session.
    ''' </summary>
    <Fact>
    Public Sub CardBeforeABetweenSessionsPairAtTheHeadIsAllocated()
        Dim alloc As New CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.CardAllocation(Nothing)
        alloc.UpdatSession(Session(9700002, -1, 0, 20, 30))
        Dim first = Card(alloc, NMPApp.NotifyTypes.ECard, 10)
        Card(alloc, NMPApp.NotifyTypes.UnlockCard, 22)
        Card(alloc, NMPApp.NotifyTypes.LockCard, 23)
        Dim second = Card(alloc, NMPApp.NotifyTypes.ECard, 35)
        alloc.UpdatSession(Session(9700003, 20, 30, 50))
        Assert.Equal(9700003L, second.Session_ID)
        Assert.Equal(9700002L, first.Session_ID)
    End Sub
End Class
