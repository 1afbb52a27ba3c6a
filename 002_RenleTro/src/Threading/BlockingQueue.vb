Imports System.Threading

Namespace Threading

    ''' <summary>
    ''' A bounded FIFO queue that is a WaitHandle, signalled while it holds items. Enqueue blocks
    ''' while the queue is full; Dequeue blocks while it is empty.
    ''' </summary>
    Public Class BlockingQueue(Of T)
        Inherits WaitHandle

        Private ReadOnly mItems As New Queue(Of T)()
        Private ReadOnly mNotEmpty As New ManualResetEvent(False)
        Private ReadOnly mCapacity As Integer

        Public Sub New(ByVal Capacity As Integer)
            mCapacity = Capacity
            ' Sharing the event's handle lets WaitHandle.WaitAny over this queue wake when items
            ' arrive, since Enqueue sets the event.
            SafeWaitHandle = mNotEmpty.SafeWaitHandle
        End Sub

        Public ReadOnly Property IsEmpty As Boolean
            Get
                SyncLock mItems
                    Return mItems.Count = 0
                End SyncLock
            End Get
        End Property

        Public Sub Enqueue(ByVal Item As T)
            SyncLock mItems
                ' A loop, not an If: PulseAll wakes every waiter, and another producer may take
                ' the free slot first.
                While mItems.Count >= mCapacity
                    Monitor.Wait(mItems)
                End While
                mItems.Enqueue(Item)
                mNotEmpty.Set()
                ' Producers and consumers wait on the same monitor, so PulseAll is needed; a
                ' single Pulse could wake a producer while a consumer waits.
                Monitor.PulseAll(mItems)
            End SyncLock
        End Sub

        Public Function Dequeue() As T
            SyncLock mItems
                While mItems.Count = 0
                    Monitor.Wait(mItems)
                End While
                Dim Item As T = mItems.Dequeue()
                ' The event is reset only once the queue empties.
                If mItems.Count = 0 Then mNotEmpty.Reset()
                Monitor.PulseAll(mItems)
                Return Item
            End SyncLock
        End Function
    End Class
End Namespace
