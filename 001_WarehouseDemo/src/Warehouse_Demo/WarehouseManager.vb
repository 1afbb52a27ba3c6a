Imports RenleTro
Imports RenleTro.Threading
Imports RenleTro.Utility

Namespace Warehouse_Demo
Public Class WarehouseManager
    Inherits ThreadManager

    Protected Const MIN_WAKEUP_INTERVAL_MS As Integer = 10000
    Protected Const MAX_WAKEUP_INTERVAL_MS As Integer = 60000
    Protected Const DEFAULT_WAKEUP_INTERVAL_MS As Integer = 60000

    Protected mWakeupInterval As Integer = DEFAULT_WAKEUP_INTERVAL_MS

    Public Enum CtrlState As Integer
        Idle = 0
        Initializing = 1
        Running = 2
        Stopped = 3
        Faulted = 4
    End Enum

    Public Enum CtrlEventId As Integer
        UpdateTag = 0
        CheckForExpiredTags = 1
    End Enum

    Public Class CtrlEvent
        Public EventId As CtrlEventId
        Public Data As Object

        Public Sub New(ByVal EventId As CtrlEventId)
            Me.New(EventId, Nothing)
        End Sub
        Public Sub New(ByVal EventId As CtrlEventId, ByVal Data As Object)
            Me.EventId = EventId
            Me.Data = Data
        End Sub

        Public Overrides Function ToString() As String
            Dim Retval As String = EventId.ToString()

            If (Data IsNot Nothing) Then
                Retval &= ": " & Data.ToString()
            End If

            Return Retval
        End Function
    End Class

    Public Delegate Sub TagMovedDelegate(ByVal RFTag As TagAssociation, ByVal PreviousArea As Tuple(Of Integer, Integer), ByVal CurrentArea As Tuple(Of Integer, Integer))

    Protected mCurrentState As CtrlState = CtrlState.Idle
    Protected mEventQueue As New BlockingQueue(Of CtrlEvent)(Max_LOG_POOL_SIZE)

    Public Event TagMoved As TagMovedDelegate

    Public WarehouseAreaList As SortedList(Of String, Tuple(Of Integer, Integer))

    Private AreaMatrix As SortedList(Of Integer, Boolean())

    ' The tags behind WarehouseAreaList, by TagUID, so that RemoveExpiredTags can report them.
    Private KnownTags As SortedList(Of String, TagAssociation)

    ' Held by UpdateTag (UI thread) and RemoveExpiredTags (manager thread) while they use the tables.
    Private ReadOnly TableLock As New Object()

    Public Sub New()
        ' Initialize the tag area matrix.
        ResetAreaTables()
    End Sub

    ''' <summary>
    ''' Unknown tags return (-1, -1), not Nothing.
    ''' </summary>
    Public Function RetrieveCurrentLocation(ByVal RFTag As TagAssociation) As Tuple(Of Integer, Integer)
        If (WarehouseAreaList.ContainsKey(RFTag.TagUID)) Then
            Return WarehouseAreaList(RFTag.TagUID)
        Else
            Return Tuple.Create(-1, -1)
        End If
    End Function

    ''' <summary>
    ''' Rows are 1-based (1 to 20) and stored at index Row - 1. Returns the lowest free row, or -1
    ''' when all 20 are taken.
    ''' </summary>
    Private Function FindNextRow(ByVal Antenna As Integer) As Integer
        Dim Row As Integer

        For Row = 1 To 20
            If (AreaMatrix(Antenna)(Row - 1) = False) Then
                Return Row
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Row -1, which FindNextRow gives for a full antenna, holds no slot and changes nothing.
    ''' </summary>
    Private Sub SetAreaItem(ByVal Antenna As Integer, ByVal Row As Integer, ByVal Value As Boolean)
        If Row > 0 Then AreaMatrix(Antenna)(Row - 1) = Value
    End Sub

    Public Sub Clear()
        ResetAreaTables()
    End Sub

    ''' <summary>
    ''' Claims a slot before checking whether the tag is known, then hands it back if the antenna is
    ''' unchanged, so a tag re-read by the same antenna keeps its original row. A tag moving to
    ''' another antenna frees its old slot. Antenna must be a key in AreaMatrix (0 to 7). A new tag
    ''' on an antenna whose 20 rows are taken is placed at row -1.
    ''' </summary>
    Public Sub UpdateTag(ByVal RFTag As TagAssociation, ByVal Antenna As Integer)
        SyncLock TableLock
            Dim OldLocation As Tuple(Of Integer, Integer) = Tuple.Create(-1, -1)
            Dim NewLocation As Tuple(Of Integer, Integer) = Tuple.Create(-1, -1)
            Dim Row As Integer = FindNextRow(Antenna)

            NewLocation = Tuple.Create(Antenna, Row)
            SetAreaItem(Antenna, Row, True)

            ' Check to see if this tag is already known.
            If (WarehouseAreaList.ContainsKey(RFTag.TagUID)) Then
                OldLocation = WarehouseAreaList(RFTag.TagUID)

                ' Check to see if the tag is still seen by the same antenna.
                If (OldLocation.Item1 = Antenna) Then
                    NewLocation = OldLocation
                    SetAreaItem(Antenna, Row, False)
                Else
                    SetAreaItem(OldLocation.Item1, OldLocation.Item2, False)
                End If

                ' Update our stored location.
                WarehouseAreaList(RFTag.TagUID) = NewLocation
            Else
                WarehouseAreaList.Add(RFTag.TagUID, NewLocation)
            End If
            RFTag.LastSeen = DateTime.Now
            KnownTags(RFTag.TagUID) = RFTag

            ' For a tag seen for the first time, PreviousArea is (-1, -1).
            RaiseEvent TagMoved(RFTag, OldLocation, NewLocation)
        End SyncLock
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Warehouse Demo"
        End Get
    End Property

    Protected Overrides Sub ThreadMain()
        Dim [Handles] As System.Threading.WaitHandle() = {Me, mEventQueue}
        Dim Exiting As Boolean = False
        Dim WaitResult As Integer = 0

        ' Initialize our state machine.
        ResetAreaTables()

        ' Enter a procesing loop until exit is requested.
        Do
            Try
                ' A zero timeout polls the exit signal without blocking, so exit is checked on
                ' every pass.
                If Me.WaitOne(0, False) Then
                    ' Exit signaled.
                    Exiting = True
                Else
                    ' Empty the queue before waiting.
                    Do Until mEventQueue.IsEmpty
                        DispatchEvent(mEventQueue.Dequeue())
                    Loop

                    ' Wait for an event to dispatch.
                    WaitResult = System.Threading.WaitHandle.WaitAny([Handles], mWakeupInterval, False)

                    Select Case WaitResult
                        Case System.Threading.WaitHandle.WaitTimeout
                            mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.CheckForExpiredTags))
                        Case 0

                        Case 1

                    End Select
                End If
            Catch ex As Exception
                ' The loop keeps running after a fault; only the exit signal ends it.
                SetState(CtrlState.Faulted)
                Logger.LogMessage(Logger.LogLevel.Error, "Exception: {0}", ex)
            End Try
        Loop Until Exiting = True

        SetState(CtrlState.Stopped)
    End Sub

    Private Sub DispatchEvent(ByVal e As CtrlEvent)
        Select Case e.EventId
            Case CtrlEventId.UpdateTag

            Case CtrlEventId.CheckForExpiredTags
                RemoveExpiredTags()
        End Select
    End Sub

    Protected Sub SetState(ByVal NewState As CtrlState)
        mCurrentState = NewState
    End Sub

    ''' <summary>
    ''' Takes each tag not seen for a wakeup interval out of the tables and reports it moved to
    ''' (-1, -1); read again, it is placed as a tag seen for the first time.
    ''' </summary>
    Private Sub RemoveExpiredTags()
        SyncLock TableLock
            For Each RFTag As TagAssociation In KnownTags.Values.ToList()
                If ((DateTime.Now - RFTag.LastSeen).TotalMilliseconds > mWakeupInterval) Then
                    Dim OldLocation As Tuple(Of Integer, Integer) = WarehouseAreaList(RFTag.TagUID)

                    SetAreaItem(OldLocation.Item1, OldLocation.Item2, False)
                    WarehouseAreaList.Remove(RFTag.TagUID)
                    KnownTags.Remove(RFTag.TagUID)
                    RaiseEvent TagMoved(RFTag, OldLocation, Tuple.Create(-1, -1))
                End If
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' Replaces both tables rather than clearing them, so callers holding the old WarehouseAreaList
    ''' keep a stale copy. Gives 8 antennas (0 to 7) with 20 free slots each.
    ''' </summary>
    Private Sub ResetAreaTables()
        ' Purge the known location table.
        WarehouseAreaList = New SortedList(Of String, Tuple(Of Integer, Integer))()
        KnownTags = New SortedList(Of String, TagAssociation)()

        ' Initialize the tag area matrix.
        AreaMatrix = New SortedList(Of Integer, Boolean())()

        ' Create an entry for each antenna.
        For Antenna As Integer = 0 To 7
            AreaMatrix.Add(Antenna, New Boolean() {False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False})
        Next
    End Sub
End Class
End Namespace
