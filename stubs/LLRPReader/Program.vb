' Stand-in for an LLRP RFID reader (a device): usage `mono LLRPReader.exe <tagsfile> [port]`; serves one client at a time on 127.0.0.1.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Private ReadOnly OutLock As New Object()
    Public ReadOnly Clock As Stopwatch = Stopwatch.StartNew()

    ' One stdout line per thing the reader is told, flushed at once (tests read a pipe).
    Sub Say(ByVal line As String)
        SyncLock OutLock
            Console.Out.WriteLine(line)
            Console.Out.Flush()
        End SyncLock
    End Sub

    Function Main(ByVal args() As String) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: mono LLRPReader.exe <tagsfile> [port]")
            Return 2
        End If
        Dim port As Integer = If(args.Length > 1, Integer.Parse(args(1)), 5084)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Say("listening on 127.0.0.1:" & port)
        Do
            Dim c As TcpClient = listener.AcceptTcpClient()
            Try
                Call New Session(c, args(0)).Run()
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Function
End Module

Class RoSpec
    Public Id As Long
    Public Antennas As New List(Of Integer)   ' empty = all
    Public Mode As Integer
    Public Duration As Long
    Public Enabled As Boolean
    Public Started As Boolean
    Public StartedAt As Long
    Public NextReport As Long
End Class

Class Session
    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private ReadOnly _tagsFile As String
    Private ReadOnly _sendLock As New Object()
    Private ReadOnly _stateLock As New Object()
    Private ReadOnly _rospecs As New Dictionary(Of Long, RoSpec)
    Private _closed As Boolean
    Private _msgId As Integer

    Public Sub New(ByVal c As TcpClient, ByVal tagsFile As String)
        _client = c
        _stream = c.GetStream()
        _tagsFile = tagsFile
    End Sub

    Public Sub Run()
        Say("connected " & _client.Client.RemoteEndPoint.ToString())
        Dim ticker As New Thread(AddressOf Tick)
        ticker.IsBackground = True
        Try
            Send(Msg(READER_EVENT_NOTIFICATION, NextId(), Tlv(P_READER_EVENT_NOTIFICATION_DATA, UtcNow(), Tlv(P_CONNECTION_ATTEMPT_EVENT, U16(0)))))
            ticker.Start()
            Do
                Dim t As Integer, id As Long
                Dim body() As Byte = ReadMessage(_stream, t, id)
                If Not Handle(t, id, body) Then Exit Do
            Loop
        Catch ex As Exception
        End Try
        _closed = True
        _client.Close()
        Say("connection closed")
    End Sub

    Private Function NextId() As Integer
        Return Interlocked.Increment(_msgId)
    End Function

    Private Sub Send(ByVal m() As Byte)
        SyncLock _sendLock
            _stream.Write(m, 0, m.Length)
        End SyncLock
    End Sub

    Private Shared Function PowerText(ByVal index As Integer) As String
        Return ((1000 + 25 * (index - 1)) / 100.0).ToString("0.00", CultureInfo.InvariantCulture)
    End Function

    ' Returns False after CLOSE_CONNECTION.
    Private Function Handle(ByVal t As Integer, ByVal id As Long, ByVal b() As Byte) As Boolean
        Dim err As String = Nothing, code As Integer = M_FIELD_ERROR
        Select Case t
            ' The RequestedData field of the request is ignored and only regulatory capabilities
            ' come back, with a fixed country code and power table, whereas an LLRP reader answers
            ' by the requested field and also returns general device, LLRP and air protocol
            ' capabilities.
            Case GET_READER_CAPABILITIES
                Dim table As New List(Of Byte())
                For i As Integer = 1 To 91   ' 10.00 .. 32.50 dBm in 0.25 dB steps
                    table.Add(Tlv(P_POWER_TABLE_ENTRY, U16(i), U16(1000 + 25 * (i - 1))))
                Next
                Send(Msg(GET_READER_CAPABILITIES_RESPONSE, id, Status(M_SUCCESS, ""),
                         Tlv(P_REGULATORY_CAPABILITIES, U16(840), U16(1), Tlv(P_UHF_BAND_CAPABILITIES, table.ToArray()))))
                Return True
            Case SET_READER_CONFIG
                Dim lines As New List(Of String)
                ' Parsing starts at offset 1, past the ResetToFactoryDefault byte, which is never
                ' acted on; no setting is kept, and transmit power is only echoed to stdout rather
                ' than applied as a reader would.
                err = AntennaLines(b, 1, b.Length, lines)
                If err Is Nothing Then lines.ForEach(AddressOf Say)
                Send(Msg(SET_READER_CONFIG_RESPONSE, id, Status(If(err Is Nothing, M_SUCCESS, code), If(err, ""))))
                Return True
            Case ADD_ROSPEC
                Dim lines As New List(Of String)
                Dim r As RoSpec = ParseROSpec(b, lines, err, code)
                If err Is Nothing Then
                    SyncLock _stateLock
                        If _rospecs.ContainsKey(r.Id) Then
                            err = "ROSpec " & r.Id & " already exists"
                        Else
                            _rospecs(r.Id) = r
                            Say(String.Format("rospec {0} added antennas {1} mode {2} duration {3}", r.Id,
                                If(r.Antennas.Count = 0, "all", String.Join(",", r.Antennas)), r.Mode, r.Duration))
                            lines.ForEach(AddressOf Say)
                        End If
                    End SyncLock
                End If
                Send(Msg(ADD_ROSPEC_RESPONSE, id, Status(If(err Is Nothing, M_SUCCESS, code), If(err, ""))))
                Return True
            Case ENABLE_ROSPEC, START_ROSPEC, STOP_ROSPEC, DELETE_ROSPEC
                Dim rid As Long = GetU32(b, 0)
                SyncLock _stateLock
                    Dim r As RoSpec = Nothing
                    ' Only DELETE_ROSPEC takes ID 0 as every ROSpec here; ENABLE_ROSPEC with ID 0,
                    ' which LLRP defines as all ROSpecs, is answered with an error, and
                    ' DISABLE_ROSPEC is not handled at all and gets ERROR_MESSAGE.
                    If Not _rospecs.TryGetValue(rid, r) AndAlso Not (t = DELETE_ROSPEC AndAlso rid = 0) Then
                        err = "no ROSpec with ID " & rid
                    ElseIf t = ENABLE_ROSPEC Then
                        r.Enabled = True
                    ElseIf t = START_ROSPEC Then
                        If Not r.Enabled Then
                            err = "ROSpec " & rid & " is not enabled"
                        ElseIf Not r.Started Then
                            r.Started = True
                            r.StartedAt = Clock.ElapsedMilliseconds
                            r.NextReport = r.StartedAt + 300
                            Say("rospec " & rid & " started")
                        End If
                    ElseIf t = STOP_ROSPEC Then
                        r.Started = False
                        Say("rospec " & rid & " stopped")
                    Else
                        For Each k As Long In New List(Of Long)(_rospecs.Keys)
                            If rid = 0 OrElse k = rid Then _rospecs.Remove(k) : Say("rospec " & k & " deleted")
                        Next
                    End If
                End SyncLock
                Send(Msg(t + 10, id, Status(If(err Is Nothing, M_SUCCESS, code), If(err, ""))))   ' *_RESPONSE = request + 10
                Return True
            Case CLOSE_CONNECTION
                Send(Msg(CLOSE_CONNECTION_RESPONSE, id, Status(M_SUCCESS, "")))
                Return False
            Case KEEPALIVE_ACK
                Return True
            Case Else
                Send(Msg(ERROR_MESSAGE, id, Status(M_UNSUPPORTED_MESSAGE, "unsupported message type " & t)))
                Return True
        End Select
    End Function

    ' "antenna N power X dBm" for each AntennaConfiguration/RFTransmitter; returns an error text or Nothing.
    Private Shared Function AntennaLines(ByVal b() As Byte, ByVal start As Integer, ByVal last As Integer, ByVal lines As List(Of String)) As String
        For Each a As Integer() In Params(b, start, last)
            If a(0) <> P_ANTENNA_CONFIGURATION Then Continue For
            Dim tx As Integer() = Find(b, a(1) + 2, a(2), P_RF_TRANSMITTER)
            If tx Is Nothing Then Continue For
            Dim index As Integer = GetU16(b, tx(1) + 4)
            If index < 1 OrElse index > 91 Then Return "TransmitPower index " & index & " is not in the power table"
            lines.Add("antenna " & GetU16(b, a(1)) & " power " & PowerText(index) & " dBm")
        Next
        Return Nothing
    End Function

    Private Shared Function ParseROSpec(ByVal b() As Byte, ByVal lines As List(Of String), ByRef err As String, ByRef code As Integer) As RoSpec
        Dim ros As Integer() = Find(b, 0, b.Length, P_ROSPEC)
        Dim ais As Integer() = If(ros Is Nothing, Nothing, Find(b, ros(1) + 6, ros(2), P_AISPEC))
        If ais Is Nothing Then err = "ROSpec with an AISpec expected" : code = M_MISSING_PARAMETER : Return Nothing
        Dim r As New RoSpec() With {.Id = GetU32(b, ros(1))}
        Dim bound As Integer() = Find(b, ros(1) + 6, ros(2), P_RO_BOUNDARY_SPEC)
        Dim stopTrig As Integer() = If(bound Is Nothing, Nothing, Find(b, bound(1), bound(2), P_ROSPEC_STOP_TRIGGER))
        If stopTrig IsNot Nothing AndAlso b(stopTrig(1)) = 1 Then r.Duration = GetU32(b, stopTrig(1) + 1)
        Dim count As Integer = GetU16(b, ais(1))
        For i As Integer = 0 To count - 1
            r.Antennas.Add(GetU16(b, ais(1) + 2 + 2 * i))
        Next
        If r.Antennas.Contains(0) Then r.Antennas.Clear()   ' antenna 0 = all
        Dim ips As Integer() = Find(b, ais(1) + 2 + 2 * count, ais(2), P_INVENTORY_PARAMETER_SPEC)
        If ips IsNot Nothing Then
            err = AntennaLines(b, ips(1) + 3, ips(2), lines)
            For Each a As Integer() In Params(b, ips(1) + 3, ips(2))
                Dim inv As Integer() = If(a(0) = P_ANTENNA_CONFIGURATION, Find(b, a(1) + 2, a(2), P_C1G2_INVENTORY_COMMAND), Nothing)
                Dim rf As Integer() = If(inv Is Nothing, Nothing, Find(b, inv(1) + 1, inv(2), P_C1G2_RF_CONTROL))
                If rf IsNot Nothing Then r.Mode = GetU16(b, rf(1)) : Exit For
            Next
        End If
        Return r
    End Function

    ' Keepalives every 10 s; reports every 300 ms and duration ends for started ROSpecs.
    Private Sub Tick()
        ' Keepalives every 10 s and reports every 300 ms are fixed here, whereas an LLRP reader
        ' sends keepalives only as its KeepaliveSpec sets and reports as the ROReportSpec asks.
        Dim nextKeepalive As Long = Clock.ElapsedMilliseconds + 10000
        Try
            While Not _closed
                Thread.Sleep(50)
                Dim now As Long = Clock.ElapsedMilliseconds
                If now >= nextKeepalive Then
                    Send(Msg(KEEPALIVE, NextId()))
                    nextKeepalive += 10000
                End If
                SyncLock _stateLock
                    For Each r As RoSpec In _rospecs.Values
                        If Not r.Started Then Continue For
                        If r.Duration > 0 AndAlso now - r.StartedAt >= r.Duration Then
                            r.Started = False
                            Say("rospec " & r.Id & " ended")
                            Send(Msg(READER_EVENT_NOTIFICATION, NextId(), Tlv(P_READER_EVENT_NOTIFICATION_DATA, UtcNow(),
                                     Tlv(P_ROSPEC_EVENT, U8(1), U32(r.Id), U32(0)))))
                        ElseIf now >= r.NextReport Then
                            r.NextReport += 300
                            Dim report() As Byte = BuildReport(r)
                            If report IsNot Nothing Then Send(report)
                        End If
                    Next
                End SyncLock
            End While
        Catch ex As Exception
        End Try
    End Sub

    ' RO_ACCESS_REPORT for the listed tags on the ROSpec's antennas; Nothing when none qualifies.
    Private Function BuildReport(ByVal r As RoSpec) As Byte()
        Dim lines() As String
        Try
            If Not File.Exists(_tagsFile) Then Return Nothing
            lines = File.ReadAllLines(_tagsFile)
        Catch ex As IOException
            Return Nothing
        End Try
        Dim trds As New List(Of Byte())
        For Each line As String In lines
            Dim words() As String = line.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length < 2 OrElse words(0).StartsWith("#") Then Continue For
            Dim antenna As Integer
            Dim epc As String = String.Join("", words, 0, words.Length - 1)
            If Not Integer.TryParse(words(words.Length - 1), antenna) Then Continue For
            If r.Antennas.Count > 0 AndAlso Not r.Antennas.Contains(antenna) Then Continue For
            Dim nibbles As Integer = epc.Length
            If nibbles Mod 2 = 1 Then epc &= "0"
            Dim bytes(epc.Length \ 2 - 1) As Byte
            Try
                For i As Integer = 0 To bytes.Length - 1
                    bytes(i) = Convert.ToByte(epc.Substring(2 * i, 2), 16)
                Next
            Catch ex As FormatException
                Continue For
            End Try
            Dim epcParam() As Byte = If(nibbles = 24, Cat({U8(&H80 Or TV_EPC_96), bytes}), Tlv(P_EPC_DATA, U16(nibbles * 4), bytes))
            trds.Add(Tlv(P_TAG_REPORT_DATA, epcParam, U8(&H80 Or TV_ANTENNA_ID), U16(antenna)))
        Next
        If trds.Count = 0 Then Return Nothing
        Return Msg(RO_ACCESS_REPORT, NextId(), trds.ToArray())
    End Function
End Class
