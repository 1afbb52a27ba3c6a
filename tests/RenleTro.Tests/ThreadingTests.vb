Imports System.Threading
Imports System.Threading.Tasks
Imports RenleTro.Threading

Public Class ThreadingTests
    ''' <summary>Drains its queue the way the program's WarehouseManager does, until exit is signalled.</summary>
    Private Class Worker
        Inherits ThreadManager
        ''' <summary>
        ''' The queue holds at most 10 items; Done records each item together with the thread that
        ''' took it off the queue.
        ''' </summary>
        Public ReadOnly Queue As New BlockingQueue(Of Integer)(10)
        Public ReadOnly Done As New Concurrent.BlockingCollection(Of Tuple(Of Integer, Thread))()
        Public Overrides ReadOnly Property Name As String
            Get
                Return "TestWorker"
            End Get
        End Property
        Protected Overrides Sub ThreadMain()
            Do
                ' Me acts as a wait handle at index 0 and ends the loop; the queue wakes the
                ' worker while it holds items; a 5-second timeout just waits again.
                Dim which As Integer = WaitHandle.WaitAny({Me, Queue}, 5000)
                If which = 0 Then Exit Do
                ' Drains every queued item before waiting again.
                Do Until Queue.IsEmpty
                    Done.Add(Tuple.Create(Queue.Dequeue(), Thread.CurrentThread))
                Loop
            Loop
        End Sub
    End Class

    <Fact>
    Public Sub ThreadManager_RunsOnOwnThread_EndsOnShutdown_AndStartsAgain()
        Dim w As New Worker()
        ' Shutdown on a worker that was never started still reports success.
        Assert.True(w.Shutdown(100))   ' never started
        ' A second round shows that Start works again after Shutdown.
        For round As Integer = 1 To 2
            w.Start()
            w.Queue.Enqueue(round)
            Dim got As Tuple(Of Integer, Thread) = Nothing
            Assert.True(w.Done.TryTake(got, 5000))
            Assert.Equal(round, got.Item1)
            Assert.Equal("TestWorker", got.Item2.Name)
            Assert.NotSame(Thread.CurrentThread, got.Item2)
            Assert.True(w.Shutdown(5000))
            ' After Shutdown returns True, the worker's thread has ended.
            Assert.False(got.Item2.IsAlive)
        Next
    End Sub

    <Fact>
    Public Sub BlockingQueue_SignalledWhileNotEmpty_FifoAndBlocksWhenFull()
        Dim q As New BlockingQueue(Of String)(2)
        ' An empty queue is unsignalled; WaitOne(0) only polls and does not block.
        Assert.False(q.WaitOne(0))
        q.Enqueue("a")
        q.Enqueue("b")
        Assert.True(q.WaitOne(0))
        Dim third As Task = Task.Run(Sub() q.Enqueue("c"))
        ' At capacity 2, the third Enqueue blocks until a Dequeue frees a slot.
        Assert.False(third.Wait(200))  ' full: Enqueue waits
        Assert.Equal("a", q.Dequeue())
        Assert.True(third.Wait(5000))
        Assert.Equal("b", q.Dequeue())
        ' The queue stays signalled while "c" remains in it.
        Assert.True(q.WaitOne(0))
        Assert.False(q.IsEmpty)
        Assert.Equal("c", q.Dequeue())
        Assert.True(q.IsEmpty)
        Assert.False(q.WaitOne(0))
    End Sub
End Class
