Imports CR.ThreadClasses
Imports CR.SyncQue

Public Class ThreadTests
    ''' <summary>
    ''' Counts each call of WorkerFunction and throws on the first one, so the test can see the
    ''' thread keep calling it after a failed run.
    ''' </summary>
    Private Class Counter
        Inherits SafeThread
        Public Count As Integer
        Protected Overrides ReadOnly Property Name As String
            Get
                Return "Counter"
            End Get
        End Property
        Protected Overrides Sub WorkerFunction()
            Interlocked.Increment(Count)
            If Count = 1 Then Throw New InvalidOperationException("first run fails")
        End Sub
    End Class

    <Fact>
    Public Sub SafeThreadRunsItsWorkUntilStopped()
        Dim c As New Counter
        c.Start()
        ' A ten-second cap makes a stuck thread fail the assert below instead of hanging the test
        ' run.
        Dim until = Now.AddSeconds(10)
        Do While c.Count < 3 AndAlso Now < until
            Thread.Sleep(10)
        Loop
        Assert.True(c.Count >= 3, "a failing run does not end the thread")
        c.StopMe()
        Assert.False(c.IsRunningorStarting)
        ' Count is read right after StopMe and again 100 ms later; an unchanged value shows no
        ' more runs happen once the thread is stopped.
        Dim n = c.Count
        Thread.Sleep(100)
        Assert.Equal(n, c.Count)
    End Sub

    ''' <summary>
    ''' The test sets Ready itself, so it can hold an item in the queue and release it later.
    ''' </summary>
    Private Class Item
        Implements CR.Sync.IReadyForAction
        Public Ready As Boolean
        Public ReadOnly Property IsReadyForAction As Boolean Implements CR.Sync.IReadyForAction.IsReadyForAction
            Get
                Return Ready
            End Get
        End Property
    End Class

    <Fact>
    Public Sub ActionableQueueActsOnItemsOnceTheyAreReady()
        Dim done As New List(Of Item)
        Dim q As New SafeActionableQueue(Of Item) With {.ListAction = Sub(i) done.Add(i)}
        Dim a As New Item With {.Ready = True}, b As New Item
        q.AddToList(a)
        q.AddToList(b)
        q.Start()
        ' While the queue runs for 1.5 s, only a, ready from the start, is expected to be acted
        ' on; b must stay queued until it turns ready.
        Thread.Sleep(1500)
        Assert.Equal({a}, done.ToArray())
        b.Ready = True
        Thread.Sleep(1500)
        ' StopandWait is expected to return once the loop has ended, so IsRunning is False and
        ' done no longer changes when it is read.
        q.StopandWait()
        Assert.False(q.IsRunning)
        Assert.Equal({a, b}, done.ToArray())
    End Sub
End Class
