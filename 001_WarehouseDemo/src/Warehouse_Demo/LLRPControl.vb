Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace Warehouse_Demo
    ''' <summary>
    ''' LLRP 1.0.1 client for an RFID reader at Host:5084. After Connect every message from the
    ''' reader is handled by a background receive thread, which raises TagsRead and most
    ''' StatusChange events; no public method waits on that thread.
    ''' </summary>
    Public Class LLRPControl
        Implements IDisposable

        ''' <summary>
        ''' States sent through StatusChange. Connect raises Initializing, then Idle or Faulted.
        ''' Handle raises Inventory or ReadingTag on START_ROSPEC_RESPONSE, Idle on
        ''' STOP_ROSPEC_RESPONSE or at the end of a ROSpec, and Faulted on a non-zero LLRPStatus.
        ''' ReceiveLoop raises Faulted when the connection is lost, and Disconnect alone raises
        ''' Stopped.
        ''' </summary>
        Public Enum CtrlState
            Idle
            Initializing
            Inventory
            ReadingTag
            Faulted
            Stopped
        End Enum

        ''' <summary>
        ''' ParseTags builds one of these for each TagReportData parameter. EPCTag stays Nothing
        ''' when no EPC parameter was found, and Antenna stays 0 when no AntennaID was found.
        ''' </summary>
        Public Class TagActivity
            Public EPCTag As String       ' EPC in upper-case hex
            Public Antenna As Integer     ' LLRP AntennaID 1..n
            Public IsValid As Boolean     ' the report held both an EPC and an AntennaID
            Public Overrides Function ToString() As String
                Return EPCTag
            End Function
        End Class

        ''' <summary>
        ''' Reader events run these delegates on the receive thread, but Connect and Disconnect
        ''' raise StatusChange on the caller's thread. Exceptions thrown by handlers are caught and
        ''' logged.
        ''' </summary>
        Public Delegate Sub RFIDTagsReadDelegate(ByVal sender As LLRPControl, ByVal tags As List(Of TagActivity))
        Public Delegate Sub StatusChangeDelegate(ByVal sender As LLRPControl, ByVal newState As CtrlState)
        Public Event TagsRead As RFIDTagsReadDelegate
        Public Event StatusChange As StatusChangeDelegate

        ' LLRP 1.0.1 message types
        Private Const GET_READER_CAPABILITIES As Integer = 1, SET_READER_CONFIG As Integer = 3, CLOSE_CONNECTION_RESPONSE As Integer = 4
        ''' <summary>
        ''' Message types fill the low 10 bits of the header's first 16 bits. Msg adds the version
        ''' bits and ReadMessage masks them off.
        ''' </summary>
        Private Const GET_READER_CAPABILITIES_RESPONSE As Integer = 11, SET_READER_CONFIG_RESPONSE As Integer = 13, CLOSE_CONNECTION As Integer = 14
        Private Const ADD_ROSPEC As Integer = 20, DELETE_ROSPEC As Integer = 21, START_ROSPEC As Integer = 22, STOP_ROSPEC As Integer = 23, ENABLE_ROSPEC As Integer = 24
        Private Const START_ROSPEC_RESPONSE As Integer = 32, STOP_ROSPEC_RESPONSE As Integer = 33
        Private Const RO_ACCESS_REPORT As Integer = 61, KEEPALIVE As Integer = 62, READER_EVENT_NOTIFICATION As Integer = 63
        Private Const KEEPALIVE_ACK As Integer = 72, ERROR_MESSAGE As Integer = 100
        ' LLRP 1.0.1 parameter types (TLV)
        Private Const P_REGULATORY_CAPABILITIES As Integer = 143, P_UHF_BAND_CAPABILITIES As Integer = 144, P_POWER_TABLE_ENTRY As Integer = 145
        ''' <summary>
        ''' Params compares these parameter types against the low 10 bits of each TLV header.
        ''' </summary>
        Private Const P_ROSPEC As Integer = 177, P_RO_BOUNDARY_SPEC As Integer = 178, P_ROSPEC_START_TRIGGER As Integer = 179, P_ROSPEC_STOP_TRIGGER As Integer = 182
        Private Const P_AISPEC As Integer = 183, P_AISPEC_STOP_TRIGGER As Integer = 184, P_INVENTORY_PARAMETER_SPEC As Integer = 186
        Private Const P_ANTENNA_CONFIGURATION As Integer = 222, P_RF_TRANSMITTER As Integer = 224
        Private Const P_RO_REPORT_SPEC As Integer = 237, P_TAG_REPORT_CONTENT_SELECTOR As Integer = 238, P_TAG_REPORT_DATA As Integer = 240, P_EPC_DATA As Integer = 241
        Private Const P_READER_EVENT_NOTIFICATION_DATA As Integer = 246, P_ROSPEC_EVENT As Integer = 249, P_CONNECTION_ATTEMPT_EVENT As Integer = 256
        Private Const P_LLRP_STATUS As Integer = 287, P_C1G2_INVENTORY_COMMAND As Integer = 330, P_C1G2_RF_CONTROL As Integer = 335
        ' LLRP TV parameter types and their total lengths (type byte included), indexed by type
        Private Const TV_ANTENNA_ID As Integer = 1, TV_EPC_96 As Integer = 13
        ''' <summary>
        ''' Index is the TV type from the low 7 bits. Type 1 (AntennaID) takes 3 bytes: a type byte
        ''' and a 16-bit value. Type 13 (EPC-96) takes 13 bytes: a type byte and 12 EPC bytes. An
        ''' entry of 0, or a type of 21 or more, ends ParseTags' scan because the length is unknown.
        ''' </summary>
        Private Shared ReadOnly TvLength() As Integer = {0, 3, 9, 9, 9, 9, 2, 3, 3, 5, 3, 3, 3, 13, 3, 3, 5, 3, 5, 3, 3}

        ''' <summary>
        ''' Every ROSpec uses ID 1, so only one exists per connection. StartInventory deletes the
        ''' earlier one before adding the next.
        ''' </summary>
        Private Const LLRP_PORT As Integer = 5084, ROSPEC_ID As Integer = 1

        ''' <summary>
        ''' Power is kept in dBm and turned into a power-table index only when AntennaConfig encodes
        ''' it.
        ''' </summary>
        Private Class AntennaSetting
            Public Power As Double = Double.NaN   ' NaN = the reader's highest power
            Public Enabled As Boolean = True
        End Class

        Private ReadOnly _host As String
        Private ReadOnly _sendLock As New Object()
        ''' <summary>
        ''' _stateLock guards the handover of _client and _running among Connect, Disconnect and
        ''' ReceiveLoop. _sendLock guards _stream and makes writes from the UI thread and the
        ''' receive thread take turns.
        ''' </summary>
        Private ReadOnly _stateLock As New Object()
        Private _client As TcpClient
        Private _stream As NetworkStream
        ''' <summary>
        ''' Incremented with Interlocked because Msg runs on both the caller's thread and the
        ''' receive thread.
        ''' </summary>
        Private _msgId As Integer
        Private _running As Boolean
        ''' <summary>
        ''' Holds the DurationMS of the last StartInventory. Handle reads it to choose between
        ''' ReadingTag and Inventory.
        ''' </summary>
        Private _duration As Integer
        ''' <summary>
        ''' Set only after ADD_ROSPEC was sent. It tells StartInventory to send DELETE_ROSPEC first.
        ''' </summary>
        Private _rospecAdded As Boolean
        ''' <summary>
        ''' Rebuilt on each Connect. Values are signed hundredths of a dBm, so 3000 means 30.00 dBm.
        ''' </summary>
        Private ReadOnly _powerTable As New Dictionary(Of Integer, Integer)   ' index -> dBm*100
        ''' <summary>
        ''' Sorted, so ApplyConfiguration sends antenna configurations in ascending ID order.
        ''' </summary>
        Private ReadOnly _antennas As New SortedDictionary(Of Integer, AntennaSetting)

        ''' <summary>
        ''' Antennas 1 to 4 start enabled at the highest power. SetAntennaProperties can add further
        ''' IDs.
        ''' </summary>
        Public Sub New(ByVal Host As String)
            _host = Host
            For id As Integer = 1 To 4
                _antennas(id) = New AntennaSetting()
            Next
        End Sub

        ''' <summary>
        ''' True from the end of a successful Connect until Disconnect runs or ReceiveLoop detects a
        ''' lost connection.
        ''' </summary>
        Public ReadOnly Property IsConnected As Boolean
            Get
                Return _client IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsInventoryRunning As Boolean
            Get
                Return _running
            End Get
        End Property

        ''' <summary>
        ''' Runs the handshake on the caller's thread with blocking reads, then starts the receive
        ''' thread. When already connected it returns True without raising any state.
        ''' </summary>
        Public Function Connect(Optional ByVal TimeoutMS As Integer = 3000) As Boolean
            If IsConnected Then Return True
            RaiseState(CtrlState.Initializing)
            Dim c As New TcpClient()
            Try
                ' The async begin plus WaitOne gives the connect a timeout. An expired wait
                ' throws, and the Catch closes the client.
                Dim ar As IAsyncResult = c.BeginConnect(_host, LLRP_PORT, Nothing, Nothing)
                If Not ar.AsyncWaitHandle.WaitOne(TimeoutMS) Then Throw New TimeoutException("connect timed out")
                c.EndConnect(ar)
                ' Sends each small LLRP message at once instead of holding it back to coalesce.
                c.NoDelay = True
                Dim s As NetworkStream = c.GetStream()
                ' Bounds each handshake read. A reader that never answers causes an IOException,
                ' which ends in Faulted.
                s.ReadTimeout = TimeoutMS
                Dim t As Integer, body() As Byte
                ' The reader announces the connection with a ConnectionAttemptEvent.
                If c.Client.Poll(TimeoutMS * 1000, SelectMode.SelectRead) Then
                    ' Poll takes microseconds, hence the factor of 1000. If nothing arrives in
                    ' time, the handshake goes on without the notification, and a message of
                    ' another type read here is dropped.
                    body = ReadMessage(s, t)
                    If t = READER_EVENT_NOTIFICATION Then
                        For Each d As Integer() In Params(body, 0, body.Length)
                            If d(0) <> P_READER_EVENT_NOTIFICATION_DATA Then Continue For
                            For Each ev As Integer() In Params(body, d(1), d(2))
                                ' The ConnectionAttemptEvent starts with a 16-bit status, and 0
                                ' means accepted. Any other value throws, so the Catch closes the
                                ' client and returns False.
                                If ev(0) = P_CONNECTION_ATTEMPT_EVENT AndAlso GetU16(body, ev(1)) <> 0 Then
                                    Throw New IOException("reader refused the connection, status " & GetU16(body, ev(1)))
                                End If
                            Next
                        Next
                    End If
                End If
                ' The single body byte is RequestedData. 0 asks for all capabilities.
                Dim req() As Byte = Msg(GET_READER_CAPABILITIES, U8(0))
                s.Write(req, 0, req.Length)
                ' Skips messages of other types, such as keepalives, until the response arrives.
                ' Each read is still bounded by ReadTimeout.
                Do
                    body = ReadMessage(s, t)
                Loop Until t = GET_READER_CAPABILITIES_RESPONSE
                Dim err As String = StatusError(body)
                If err IsNot Nothing Then Throw New IOException("GET_READER_CAPABILITIES: " & err)
                _powerTable.Clear()
                For Each reg As Integer() In Params(body, 0, body.Length)
                    If reg(0) <> P_REGULATORY_CAPABILITIES Then Continue For
                    ' The offset +4 skips the 16-bit CountryCode and the 16-bit
                    ' CommunicationsStandard that come before the nested parameters.
                    For Each band As Integer() In Params(body, reg(1) + 4, reg(2))   ' after CountryCode, CommunicationsStandard
                        If band(0) <> P_UHF_BAND_CAPABILITIES Then Continue For
                        For Each e As Integer() In Params(body, band(1), band(2))
                            If e(0) = P_POWER_TABLE_ENTRY Then
                                ' A PowerTableEntry holds a 16-bit index and then a 16-bit signed
                                ' power. The raw value 65036 becomes -500, which is -5.00 dBm.
                                Dim v As Integer = GetU16(body, e(1) + 2)
                                _powerTable(GetU16(body, e(1))) = If(v >= 32768, v - 65536, v)
                            End If
                        Next
                    Next
                Next
                ' After the handshake, reads block with no limit. The receive thread ends only on
                ' an error or a closed socket.
                s.ReadTimeout = Timeout.Infinite
                ' These fields are set together under the lock, so ReceiveLoop's check _client Is
                ' c agrees with Disconnect's view.
                SyncLock _stateLock
                    _client = c
                    _stream = s
                    _running = False
                    _rospecAdded = False
                End SyncLock
                ' The lambda captures this connection's client and stream. A thread left over from
                ' an earlier connection then compares against its own client and cannot clear a
                ' newer one.
                Dim th As New Thread(Sub() ReceiveLoop(c, s))
                ' A background thread blocked in Read does not keep the process alive.
                th.IsBackground = True
                th.Name = "LLRP receive"
                th.Start()
            Catch ex As Exception
                c.Close()
                LogError("connect to {0} failed: {1}", _host, ex.Message)
                RaiseState(CtrlState.Faulted)
                Return False
            End Try
            ' Raised on the caller's thread, after the receive thread has started.
            RaiseState(CtrlState.Idle)
            Return True
        End Function

        ''' <summary>
        ''' Returns False when not connected, or when the receive thread cleared the connection
        ''' between the first check and the lock.
        ''' </summary>
        Public Function Disconnect(Optional ByVal TimeoutMS As Integer = 3000) As Boolean
            If _client Is Nothing Then Return False
            ' STOP_ROSPEC is sent before CLOSE_CONNECTION while the stream is still set.
            If _running Then StopInventory()
            Dim c As TcpClient
            SyncLock _stateLock
                c = _client
                ' With _client cleared, ReceiveLoop stops passing messages to Handle and skips its
                ' lost-connection report.
                _client = Nothing   ' the receive thread now ends silently
                _running = False
            End SyncLock
            If c Is Nothing Then Return False   ' lost meanwhile; the receive thread reported it
            ' Sent while _stream is still set, because Send fails once it is Nothing. The response
            ' is not awaited, and the drain below reads past it.
            Send(Msg(CLOSE_CONNECTION))
            SyncLock _sendLock
                ' From here on, Send returns False, including for keepalive acks from the receive
                ' thread.
                _stream = Nothing
            End SyncLock
            ' Let our bytes go out, then discard what the reader still sends until it closes
            ' (at most TimeoutMS), so closing does not reset the connection.
            Try
                Dim sock As Socket = c.Client
                ' Shutting down the send side sends a FIN after any queued bytes, so the reader
                ' sees the close.
                sock.Shutdown(SocketShutdown.Send)
                ' Bounds each Receive in the drain to 100 ms.
                sock.ReceiveTimeout = 100
                Dim buf(8191) As Byte
                Dim deadline As Integer = Environment.TickCount + TimeoutMS
                Do
                    ' Poll takes microseconds. The loop ends when the deadline passes, when
                    ' nothing is readable in time, or when the socket is readable with nothing
                    ' available, which means the reader has closed.
                    Dim left As Integer = deadline - Environment.TickCount
                    If left <= 0 OrElse Not sock.Poll(left * 1000, SelectMode.SelectRead) OrElse sock.Available = 0 Then Exit Do
                    sock.Receive(buf)
                Loop
            Catch ex As Exception
            End Try
            ' Closing and raising Stopped happen even when the drain threw.
            c.Close()
            RaiseState(CtrlState.Stopped)
            Return True
        End Function

        ''' <summary>
        ''' Replaces the whole setting. It takes effect only when ApplyConfiguration or
        ''' StartInventory next encodes it, and a new ID becomes one more antenna that both of them
        ''' send.
        ''' </summary>
        Public Sub SetAntennaProperties(ByVal AntennaID As Integer, ByVal Power_dBm As Double, Optional ByVal Enabled As Boolean = True)
            _antennas(AntennaID) = New AntennaSetting() With {.Power = Power_dBm, .Enabled = Enabled}
        End Sub

        ''' <summary>
        ''' Sends ResetToFactoryDefault 0 and one AntennaConfiguration per known antenna, each with
        ''' transmit power only, since mode -1 leaves out the C1G2 command. Returns whether the send
        ''' succeeded. An error in the reply is reported later by Handle.
        ''' </summary>
        Public Function ApplyConfiguration() As Boolean
            If Not IsConnected Then Return False
            Dim parts As New List(Of Byte()) From {U8(0)}   ' ResetToFactoryDefault = 0
            For Each id As Integer In _antennas.Keys
                parts.Add(AntennaConfig(id, -1))
            Next
            Return Send(Msg(SET_READER_CONFIG, parts.ToArray()))
        End Function

        ''' <summary>
        ''' Builds a ROSpec and writes DELETE (when needed), ADD, ENABLE and START in one Send call,
        ''' so they go out in order.
        ''' </summary>
        Public Function StartInventory(Optional ByVal AntennaMask As Byte = 0, Optional ByVal ReaderMode As Integer = 0, Optional ByVal DurationMS As Integer = 0) As Boolean
            If Not IsConnected Then Return False
            Dim ids As New List(Of Integer)
            For Each kv As KeyValuePair(Of Integer, AntennaSetting) In _antennas
                ' A mask of 0 picks the enabled antennas. Otherwise bit n-1 picks antenna n for
                ' IDs 1 to 8, whatever Enabled says: mask &H05 picks antennas 1 and 3 when they
                ' exist.
                If If(AntennaMask = 0, kv.Value.Enabled, kv.Key >= 1 AndAlso kv.Key <= 8 AndAlso ((AntennaMask >> (kv.Key - 1)) And 1) = 1) Then ids.Add(kv.Key)
            Next
            ' When no antenna is picked, nothing is sent and the result is False.
            If ids.Count = 0 Then Return False
            ' The AISpec body holds the antenna count, the IDs, and a stop trigger of type 0 with
            ' duration 0. The AISpec therefore ends only with its ROSpec.
            Dim ais As New List(Of Byte()) From {U16(ids.Count)}
            For Each id As Integer In ids
                ais.Add(U16(id))
            Next
            ais.Add(Tlv(P_AISPEC_STOP_TRIGGER, U8(0), U32(0)))
            ' Each antenna config here carries ReaderMode as the C1G2RFControl ModeIndex. The
            ' default of 0 is at least 0, so the command is always included.
            Dim ips As New List(Of Byte()) From {U16(1), U8(1)}   ' InventoryParameterSpecID 1, EPCGlobal Class1 Gen2
            For Each id As Integer In ids
                ips.Add(AntennaConfig(id, ReaderMode))
            Next
            ais.Add(Tlv(P_INVENTORY_PARAMETER_SPEC, ips.ToArray()))
            ' The ROSpec has priority 0 and state 0, and start trigger 0, so only START_ROSPEC
            ' starts it. DurationMS 5000 gives stop trigger 1 with 5000 ms. A value of 0 or less
            ' gives trigger 0 with 0. The report trigger is 1 with N = 1.
            Dim rospec() As Byte = Tlv(P_ROSPEC, U32(ROSPEC_ID), U8(0), U8(0),
                Tlv(P_RO_BOUNDARY_SPEC, Tlv(P_ROSPEC_START_TRIGGER, U8(0)),
                    Tlv(P_ROSPEC_STOP_TRIGGER, U8(If(DurationMS > 0, 1, 0)), U32(Math.Max(DurationMS, 0)))),
                Tlv(P_AISPEC, ais.ToArray()),
                Tlv(P_RO_REPORT_SPEC, U8(1), U16(1), Tlv(P_TAG_REPORT_CONTENT_SELECTOR, U16(&H1000))))   ' report every tag; EnableAntennaID
            Dim msgs As New List(Of Byte())
            ' The fixed ID means a ROSpec added earlier on this connection is removed before the
            ' new one takes its ID.
            If _rospecAdded Then msgs.Add(Msg(DELETE_ROSPEC, U32(ROSPEC_ID)))
            msgs.Add(Msg(ADD_ROSPEC, rospec))
            msgs.Add(Msg(ENABLE_ROSPEC, U32(ROSPEC_ID)))
            msgs.Add(Msg(START_ROSPEC, U32(ROSPEC_ID)))
            _duration = DurationMS
            ' Set before sending and reset if the send fails. The reader's replies are handled
            ' later by Handle.
            _running = True
            If Not Send(msgs.ToArray()) Then _running = False : Return False
            _rospecAdded = True
            Return True
        End Function

        Public Function StopInventory() As Boolean
            ' Returns False when no inventory is running or the send fails. Idle is raised later,
            ' when STOP_ROSPEC_RESPONSE arrives.
            If Not _running OrElse Not Send(Msg(STOP_ROSPEC, U32(ROSPEC_ID))) Then Return False
            _running = False
            Return True
        End Function

        Public Function DeleteROSpec() As Boolean
            ' Sent whether or not an inventory is running. When there is no stream, Send returns
            ' False and the flags stay as they are.
            If Not Send(Msg(DELETE_ROSPEC, U32(ROSPEC_ID))) Then Return False
            _rospecAdded = False
            _running = False
            Return True
        End Function

        ''' <summary>
        ''' Disconnect with its default timeout. It returns early when there is no connection.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Disconnect()
        End Sub

        ' ---- receive thread ----

        Private Sub ReceiveLoop(ByVal c As TcpClient, ByVal s As NetworkStream)
            ' Loops until ReadMessage throws on a closed socket, a read error or a bad length.
            ' Messages are handled only while this thread's client is still current.
            Try
                Do
                    Dim t As Integer
                    Dim body() As Byte = ReadMessage(s, t)
                    If _client Is c Then Handle(t, body)
                Loop
            Catch ex As Exception
            End Try
            ' lost is set only when this thread's connection was still current. After Disconnect
            ' it stays False and the thread exits quietly.
            Dim lost As Boolean
            SyncLock _stateLock
                If _client Is c Then
                    _client = Nothing
                    _running = False
                    lost = True
                End If
            End SyncLock
            If lost Then
                ' Clearing _stream under _sendLock makes a concurrent Send fail instead of writing
                ' to the closed stream.
                SyncLock _sendLock
                    _stream = Nothing
                End SyncLock
                c.Close()
                LogError("connection to {0} lost", _host)
                RaiseState(CtrlState.Faulted)
            End If
        End Sub

        Private Sub Handle(ByVal t As Integer, ByVal body() As Byte)
            ' Runs on the receive thread. An exception from a malformed body, such as an index out
            ' of range, is logged, and the loop goes on to the next message.
            Try
                Select Case t
                    Case RO_ACCESS_REPORT
                        Dim tags As List(Of TagActivity) = ParseTags(body)
                        ' A separate Try keeps a failing TagsRead handler apart from parse errors
                        ' in the log.
                        Try
                            RaiseEvent TagsRead(Me, tags)
                        Catch ex As Exception
                            LogError("TagsRead handler failed: {0}", ex.Message)
                        End Try
                    Case KEEPALIVE
                        ' Answered from the receive thread. The send lock keeps it from
                        ' interleaving with a command being written by another thread.
                        Send(Msg(KEEPALIVE_ACK))
                    Case READER_EVENT_NOTIFICATION
                        For Each d As Integer() In Params(body, 0, body.Length)
                            If d(0) <> P_READER_EVENT_NOTIFICATION_DATA Then Continue For
                            For Each ev As Integer() In Params(body, d(1), d(2))
                                If ev(0) = P_ROSPEC_EVENT AndAlso body(ev(1)) = 1 Then   ' EventType 1 = end of ROSpec
                                    ' Clearing _running makes a later StopInventory return False
                                    ' without sending.
                                    _running = False
                                    RaiseState(CtrlState.Idle)
                                End If
                            Next
                        Next
                    Case Else
                        ' Every other type is checked for a non-zero LLRPStatus, including the
                        ' config and ROSpec responses and ERROR_MESSAGE. Success raises a state
                        ' only for START and STOP responses.
                        Dim err As String = StatusError(body)
                        If err IsNot Nothing Then
                            LogError("LLRP message type {0} failed: {1}", t, err)
                            RaiseState(CtrlState.Faulted)
                        ElseIf t = START_ROSPEC_RESPONSE Then
                            ' StartInventory(DurationMS:=2000) leads to ReadingTag here. The
                            ' default of 0 leads to Inventory.
                            RaiseState(If(_duration > 0, CtrlState.ReadingTag, CtrlState.Inventory))
                        ElseIf t = STOP_ROSPEC_RESPONSE Then
                            RaiseState(CtrlState.Idle)
                        End If
                End Select
            Catch ex As Exception
                LogError("bad LLRP message type {0}: {1}", t, ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Scans the nested parameters of each top-level TagReportData. TV parameters have the high
        ''' bit set and a fixed length from TvLength, while TLV parameters carry their own length.
        ''' An unknown TV type ends the scan for that tag.
        ''' </summary>
        Private Shared Function ParseTags(ByVal b() As Byte) As List(Of TagActivity)
            Dim tags As New List(Of TagActivity)
            For Each trd As Integer() In Params(b, 0, b.Length)
                If trd(0) <> P_TAG_REPORT_DATA Then Continue For
                Dim tag As New TagActivity()
                Dim hasAntenna As Boolean = False
                Dim p As Integer = trd(1)
                While p < trd(2)
                    If (b(p) And &H80) <> 0 Then
                        Dim tv As Integer = b(p) And &H7F
                        ' Twelve EPC bytes follow the type byte, giving 24 hex characters.
                        If tv = TV_EPC_96 Then tag.EPCTag = ToHex(b, p + 1, 12)
                        If tv = TV_ANTENNA_ID Then tag.Antenna = GetU16(b, p + 1) : hasAntenna = True
                        If tv >= TvLength.Length OrElse TvLength(tv) = 0 Then Exit While
                        p += TvLength(tv)
                    Else
                        ' A TLV length counts its 4-byte header. A length below 4 would not move p
                        ' forward, so the scan stops.
                        Dim len As Integer = GetU16(b, p + 2)
                        If len < 4 Then Exit While
                        ' EPCData holds a 16-bit bit count, then the bits. The byte count rounds
                        ' up: 96 bits gives 12 bytes and 100 bits gives 13.
                        If (GetU16(b, p) And &H3FF) = P_EPC_DATA Then tag.EPCTag = ToHex(b, p + 6, (GetU16(b, p + 4) + 7) \ 8)
                        p += len
                    End If
                End While
                ' Tags missing an EPC or an antenna are still returned, with IsValid False.
                tag.IsValid = tag.EPCTag IsNot Nothing AndAlso hasAntenna
                tags.Add(tag)
            Next
            Return tags
        End Function

        ' ---- sending ----

        Private Function AntennaConfig(ByVal id As Integer, ByVal mode As Integer) As Byte()
            ' RFTransmitter holds HopTableID 1, ChannelIndex 1 and the power index. With an empty
            ' power table, PowerIndex gives 0.
            Dim parts As New List(Of Byte()) From {U16(id), Tlv(P_RF_TRANSMITTER, U16(1), U16(1), U16(PowerIndex(_antennas(id).Power)))}
            ' Mode -1 leaves out C1G2InventoryCommand. Otherwise the command has
            ' TagInventoryStateAware 0 and a C1G2RFControl with ModeIndex = mode and Tari 0.
            If mode >= 0 Then parts.Add(Tlv(P_C1G2_INVENTORY_COMMAND, U8(0), Tlv(P_C1G2_RF_CONTROL, U16(mode), U16(0))))
            Return Tlv(P_ANTENNA_CONFIGURATION, parts.ToArray())
        End Function

        ' Index of the power table entry nearest dBm (NaN = the highest entry).
        Private Function PowerIndex(ByVal dBm As Double) As Integer
            ' Ties keep the entry found first. An empty table returns index 0.
            Dim best As Integer = 0, bestDiff As Double = Double.MaxValue
            For Each kv As KeyValuePair(Of Integer, Integer) In _powerTable
                ' For NaN the score is the negated power, so the highest power scores lowest.
                ' Otherwise 25.3 dBm is 2530, which is 30 away from 2500 and 20 away from 2550, so
                ' 2550's index wins.
                Dim d As Double = If(Double.IsNaN(dBm), -kv.Value, Math.Abs(kv.Value - dBm * 100))
                If d < bestDiff Then bestDiff = d : best = kv.Key
            Next
            Return best
        End Function

        Private Function Send(ByVal ParamArray msgs As Byte()()) As Boolean
            SyncLock _sendLock
                ' _stream is Nothing before Connect, after Disconnect and after a lost connection.
                ' In that case Send returns False without logging.
                If _stream Is Nothing Then Return False
                Try
                    ' All messages are written under one lock hold, so another thread's message
                    ' cannot land between them. A failure partway leaves the earlier messages
                    ' already sent.
                    For Each m As Byte() In msgs
                        _stream.Write(m, 0, m.Length)
                    Next
                    Return True
                Catch ex As Exception
                    LogError("send to {0} failed: {1}", _host, ex.Message)
                    Return False
                End Try
            End SyncLock
        End Function

        Private Function Msg(ByVal type As Integer, ByVal ParamArray parts As Byte()()) As Byte()
            Dim body() As Byte = Cat(parts)
            ' Header: 16 bits with version 1 (&H400) ORed with the type, then a 32-bit length that
            ' counts the 10-byte header, then a 32-bit ID. KEEPALIVE_ACK gives 04 48 00 00 00 0A
            ' and then the ID.
            Return Cat({U16(&H400 Or type), U32(body.Length + 10), U32(Interlocked.Increment(_msgId)), body})   ' version 1
        End Function

        ''' <summary>
        ''' Handlers run on whichever thread calls this, so UI handlers have to marshal to their own
        ''' thread.
        ''' </summary>
        Private Sub RaiseState(ByVal state As CtrlState)
            Try
                RaiseEvent StatusChange(Me, state)
            Catch ex As Exception
                LogError("StatusChange handler failed: {0}", ex.Message)
            End Try
        End Sub

        Private Shared Sub LogError(ByVal format As String, ByVal ParamArray args() As Object)
            RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Error, "LLRPControl: " & format, args)
        End Sub

        ' ---- LLRP encoding helpers (big-endian) ----

        Private Shared Function U8(ByVal v As Integer) As Byte()
            ' Keeps only the low 8 bits, so 256 becomes 0.
            Return New Byte() {CByte(v And &HFF)}
        End Function

        Private Shared Function U16(ByVal v As Integer) As Byte()
            Return New Byte() {CByte((v >> 8) And &HFF), CByte(v And &HFF)}
        End Function

        ''' <summary>
        ''' Takes a Long so unsigned 32-bit values fit. The callers here pass Integers.
        ''' </summary>
        Private Shared Function U32(ByVal v As Long) As Byte()
            Return New Byte() {CByte((v >> 24) And &HFF), CByte((v >> 16) And &HFF), CByte((v >> 8) And &HFF), CByte(v And &HFF)}
        End Function

        Private Shared Function Cat(ByVal parts As Byte()()) As Byte()
            Dim r As New List(Of Byte)
            For Each p As Byte() In parts
                r.AddRange(p)
            Next
            Return r.ToArray()
        End Function

        ''' <summary>
        ''' Type, then a 16-bit length of the whole parameter including its 4-byte header. An empty
        ''' body gives length 4.
        ''' </summary>
        Private Shared Function Tlv(ByVal type As Integer, ByVal ParamArray parts As Byte()()) As Byte()
            Dim body() As Byte = Cat(parts)
            Return Cat({U16(type), U16(body.Length + 4), body})
        End Function

        Private Shared Function GetU16(ByVal b() As Byte, ByVal o As Integer) As Integer
            ' Big-endian unsigned value from 0 to 65535. It needs o + 1 to be inside b.
            Return (CInt(b(o)) << 8) Or b(o + 1)
        End Function

        ''' <summary>
        ''' Upper-case hex with no separators, 2n characters long.
        ''' </summary>
        Private Shared Function ToHex(ByVal b() As Byte, ByVal o As Integer, ByVal n As Integer) As String
            Return BitConverter.ToString(b, o, n).Replace("-", "")
        End Function

        ' TLV parameters in b(start..last-1) as {type, value start, end}; stops at a TV parameter.
        Private Shared Function Params(ByVal b() As Byte, ByVal start As Integer, ByVal last As Integer) As List(Of Integer())
            ' Walks one nesting level only. Callers pass a returned value start and end back in to
            ' descend. Truncated lengths and lengths below 4 end the walk.
            Dim r As New List(Of Integer())
            Dim p As Integer = start
            While p + 4 <= last AndAlso (b(p) And &H80) = 0
                Dim len As Integer = GetU16(b, p + 2)
                If len < 4 OrElse p + len > last Then Exit While
                r.Add(New Integer() {GetU16(b, p) And &H3FF, p + 4, p + len})
                p += len
            End While
            Return r
        End Function

        ' LLRPStatus text when its StatusCode is non-zero, else Nothing.
        Private Shared Function StatusError(ByVal b() As Byte) As String
            ' The first top-level LLRPStatus decides the result. Bodies without one give Nothing.
            For Each st As Integer() In Params(b, 0, b.Length)
                If st(0) <> P_LLRP_STATUS Then Continue For
                Dim code As Integer = GetU16(b, st(1))
                If code = 0 Then Return Nothing
                ' LLRPStatus holds a 16-bit code, a 16-bit text length and UTF-8 text. Code 100
                ' with text "x" gives "status 100 x".
                Return String.Format("status {0} {1}", code, Encoding.UTF8.GetString(b, st(1) + 4, GetU16(b, st(1) + 2)))
            Next
            Return Nothing
        End Function

        Private Shared Function ReadMessage(ByVal s As Stream, ByRef type As Integer) As Byte()
            Dim h() As Byte = ReadExact(s, 10)
            ' The type is the low 2 bits of byte 0 plus byte 1. The version bits are ignored.
            type = ((h(0) And 3) << 8) Or h(1)
            Dim len As Long = (CLng(h(2)) << 24) Or (CLng(h(3)) << 16) Or (CLng(h(4)) << 8) Or h(5)
            ' A length outside 10 to 16 MiB throws. In ReceiveLoop that ends the connection, and
            ' in Connect it fails the connect.
            If len < 10 OrElse len > 16777216 Then Throw New IOException("bad LLRP message length " & len)
            ' Returns only the body. A 10-byte message gives an empty array.
            Return ReadExact(s, CInt(len) - 10)
        End Function

        ''' <summary>
        ''' Stream.Read may return fewer bytes than asked for, so this loops. A return of 0 means
        ''' the peer closed.
        ''' </summary>
        Private Shared Function ReadExact(ByVal s As Stream, ByVal n As Integer) As Byte()
            Dim b(n - 1) As Byte
            Dim got As Integer = 0
            While got < n
                Dim r As Integer = s.Read(b, got, n - got)
                If r <= 0 Then Throw New IOException("connection closed")
                got += r
            End While
            Return b
        End Function
    End Class
End Namespace
