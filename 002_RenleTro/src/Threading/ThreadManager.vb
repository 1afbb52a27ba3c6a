Imports System.Threading

Namespace Threading

    Public Module ThreadingConstants
        ''' <summary>
        ''' Capacity of the event and log queues that worker threads drain.
        ''' </summary>
        Public Const Max_LOG_POOL_SIZE As Integer = 1000
    End Module

    ''' <summary>
    ''' Base of a worker that runs ThreadMain on its own thread. The manager itself is a WaitHandle
    ''' that is signalled once exit is requested, so ThreadMain can wait on it beside its queues.
    ''' </summary>
    Public MustInherit Class ThreadManager
        Inherits WaitHandle

        Private ReadOnly mExitEvent As New ManualResetEvent(False)
        Private mThread As Thread

        Protected Sub New()
            SafeWaitHandle = mExitEvent.SafeWaitHandle
        End Sub

        Public MustOverride ReadOnly Property Name As String

        Protected MustOverride Sub ThreadMain()

        ''' <summary>
        ''' Starts ThreadMain on a new background thread unless it is already running; a manager
        ''' that was shut down can be started again.
        ''' </summary>
        Public Sub Start()
            If mThread IsNot Nothing AndAlso mThread.IsAlive Then Return
            mExitEvent.Reset()
            mThread = New Thread(AddressOf ThreadMain) With {.Name = Name, .IsBackground = True}
            mThread.Start()
        End Sub

        ''' <summary>
        ''' Requests exit and waits up to TimeoutMS for ThreadMain to return. True when the thread
        ''' has ended (or never ran).
        ''' </summary>
        Public Function Shutdown(ByVal TimeoutMS As Integer) As Boolean
            mExitEvent.Set()
            Return mThread Is Nothing OrElse mThread.Join(TimeoutMS)
        End Function
    End Class
End Namespace
