Imports CR.ThreadClasses

Namespace SyncQue

    ''' <summary>
    ''' A first-in first-out queue that several threads may add to and take from.
    ''' </summary>
    Public Class SyncQueue(Of t)
        Private ReadOnly _que As New Queue(Of t)

        Public Sub AddToque(item As t)
            SyncLock _que
                _que.Enqueue(item)
            End SyncLock
        End Sub

        Public ReadOnly Property Count As Long
            Get
                SyncLock _que
                    Return _que.Count
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Takes the oldest item out; Nothing when the queue is empty.
        ''' </summary>
        Public ReadOnly Property RemoveFirst As t
            Get
                SyncLock _que
                    If _que.Count = 0 Then Return Nothing
                    Return _que.Dequeue()
                End SyncLock
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds items until each says it is ready for action, then runs ListAction on it (on the
    ''' queue's own thread, checking once a second).
    ''' </summary>
    Public Class SafeActionableQueue(Of t As Sync.IReadyForAction)
        Inherits Safe2022Thread

        Private ReadOnly _lst As New List(Of t)

        Public Property ListAction As Action(Of t)

        Public Sub AddToList(item As t)
            SyncLock _lst
                _lst.Add(item)
            End SyncLock
        End Sub

        Protected Overrides ReadOnly Property Name As String
            Get
                Return "SafeActionableQueue"
            End Get
        End Property

        Protected Overrides Sub ThreadFunctions()
            Dim ready As List(Of t)
            SyncLock _lst
                ready = _lst.Where(Function(i) i.IsReadyForAction).ToList()
                _lst.RemoveAll(Function(i) ready.Contains(i))
            End SyncLock
            For Each i In ready
                ListAction?.Invoke(i)
            Next
        End Sub

        ''' <summary>
        ''' Stops the thread and waits for it to finish.
        ''' </summary>
        Public Sub StopandWait()
            UseSyncronousClose = True
            Close()
        End Sub
    End Class

End Namespace

Namespace Sync
    Public Interface IReadyForAction
        ReadOnly Property IsReadyForAction As Boolean
    End Interface
End Namespace
