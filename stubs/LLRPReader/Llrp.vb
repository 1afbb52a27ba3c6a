' Stand-in for an LLRP RFID reader (a device): LLRP 1.0.1 numbers and big-endian framing helpers.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Module Llrp
    ' message types
    Public Const GET_READER_CAPABILITIES As Integer = 1, SET_READER_CONFIG As Integer = 3, CLOSE_CONNECTION_RESPONSE As Integer = 4
    Public Const GET_READER_CAPABILITIES_RESPONSE As Integer = 11, SET_READER_CONFIG_RESPONSE As Integer = 13, CLOSE_CONNECTION As Integer = 14
    Public Const ADD_ROSPEC As Integer = 20, DELETE_ROSPEC As Integer = 21, START_ROSPEC As Integer = 22, STOP_ROSPEC As Integer = 23, ENABLE_ROSPEC As Integer = 24
    Public Const ADD_ROSPEC_RESPONSE As Integer = 30, DELETE_ROSPEC_RESPONSE As Integer = 31, START_ROSPEC_RESPONSE As Integer = 32
    Public Const STOP_ROSPEC_RESPONSE As Integer = 33, ENABLE_ROSPEC_RESPONSE As Integer = 34
    Public Const RO_ACCESS_REPORT As Integer = 61, KEEPALIVE As Integer = 62, READER_EVENT_NOTIFICATION As Integer = 63
    Public Const KEEPALIVE_ACK As Integer = 72, ERROR_MESSAGE As Integer = 100
    ' parameter types (TLV)
    Public Const P_UTC_TIMESTAMP As Integer = 128, P_REGULATORY_CAPABILITIES As Integer = 143, P_UHF_BAND_CAPABILITIES As Integer = 144
    Public Const P_POWER_TABLE_ENTRY As Integer = 145
    Public Const P_ROSPEC As Integer = 177, P_RO_BOUNDARY_SPEC As Integer = 178, P_ROSPEC_STOP_TRIGGER As Integer = 182
    Public Const P_AISPEC As Integer = 183, P_INVENTORY_PARAMETER_SPEC As Integer = 186
    Public Const P_ANTENNA_CONFIGURATION As Integer = 222, P_RF_TRANSMITTER As Integer = 224
    Public Const P_TAG_REPORT_DATA As Integer = 240, P_EPC_DATA As Integer = 241
    Public Const P_READER_EVENT_NOTIFICATION_DATA As Integer = 246, P_ROSPEC_EVENT As Integer = 249, P_CONNECTION_ATTEMPT_EVENT As Integer = 256
    Public Const P_LLRP_STATUS As Integer = 287, P_C1G2_INVENTORY_COMMAND As Integer = 330, P_C1G2_RF_CONTROL As Integer = 335
    ' TV parameter types
    Public Const TV_ANTENNA_ID As Integer = 1, TV_EPC_96 As Integer = 13
    ' status codes
    Public Const M_SUCCESS As Integer = 0, M_FIELD_ERROR As Integer = 101, M_MISSING_PARAMETER As Integer = 103, M_UNSUPPORTED_MESSAGE As Integer = 109

    Function U8(ByVal v As Integer) As Byte()
        Return New Byte() {CByte(v And &HFF)}
    End Function

    Function U16(ByVal v As Integer) As Byte()
        Return New Byte() {CByte((v >> 8) And &HFF), CByte(v And &HFF)}
    End Function

    Function U32(ByVal v As Long) As Byte()
        Return New Byte() {CByte((v >> 24) And &HFF), CByte((v >> 16) And &HFF), CByte((v >> 8) And &HFF), CByte(v And &HFF)}
    End Function

    Function U64(ByVal v As Long) As Byte()
        Return Cat({U32(v >> 32), U32(v And &HFFFFFFFFL)})
    End Function

    Function Cat(ByVal parts As Byte()()) As Byte()
        Dim r As New List(Of Byte)
        For Each p As Byte() In parts
            r.AddRange(p)
        Next
        Return r.ToArray()
    End Function

    Function Tlv(ByVal type As Integer, ByVal ParamArray parts As Byte()()) As Byte()
        Dim body() As Byte = Cat(parts)
        Return Cat({U16(type), U16(body.Length + 4), body})
    End Function

    Function Msg(ByVal type As Integer, ByVal id As Long, ByVal ParamArray parts As Byte()()) As Byte()
        Dim body() As Byte = Cat(parts)
        Return Cat({U16(&H400 Or type), U32(body.Length + 10), U32(id), body})   ' version 1
    End Function

    Function Status(ByVal code As Integer, ByVal text As String) As Byte()
        Dim t() As Byte = Encoding.UTF8.GetBytes(text)
        Return Tlv(P_LLRP_STATUS, U16(code), U16(t.Length), t)
    End Function

    Function UtcNow() As Byte()
        Return Tlv(P_UTC_TIMESTAMP, U64((DateTime.UtcNow - New DateTime(1970, 1, 1)).Ticks \ 10))
    End Function

    Function GetU16(ByVal b() As Byte, ByVal o As Integer) As Integer
        Return (CInt(b(o)) << 8) Or b(o + 1)
    End Function

    Function GetU32(ByVal b() As Byte, ByVal o As Integer) As Long
        Return (CLng(GetU16(b, o)) << 16) Or GetU16(b, o + 2)
    End Function

    ' TLV parameters in b(start..last-1) as {type, value start, end}; stops at a TV parameter.
    Function Params(ByVal b() As Byte, ByVal start As Integer, ByVal last As Integer) As List(Of Integer())
        Dim r As New List(Of Integer())
        Dim p As Integer = start
        ' Parsing ends at the first TV parameter (high bit set), so any TLV parameter after it is
        ' not returned, although LLRP lets TLV parameters follow TV ones.
        While p + 4 <= last AndAlso (b(p) And &H80) = 0
            Dim len As Integer = GetU16(b, p + 2)
            If len < 4 OrElse p + len > last Then Exit While
            r.Add(New Integer() {GetU16(b, p) And &H3FF, p + 4, p + len})
            p += len
        End While
        Return r
    End Function

    Function Find(ByVal b() As Byte, ByVal start As Integer, ByVal last As Integer, ByVal type As Integer) As Integer()
        For Each p As Integer() In Params(b, start, last)
            If p(0) = type Then Return p
        Next
        Return Nothing
    End Function

    Function ReadMessage(ByVal s As Stream, ByRef type As Integer, ByRef id As Long) As Byte()
        Dim h() As Byte = ReadExact(s, 10)
        type = GetU16(h, 0) And &H3FF
        Dim len As Long = GetU32(h, 2)
        id = GetU32(h, 6)
        ' Messages longer than 16 MiB are refused here, though the 32-bit length field of the LLRP
        ' header allows larger ones.
        If len < 10 OrElse len > 16777216 Then Throw New IOException("bad LLRP message length " & len)
        Return ReadExact(s, CInt(len) - 10)
    End Function

    Private Function ReadExact(ByVal s As Stream, ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim r As Integer = s.Read(b, got, n - got)
            If r <= 0 Then Throw New IOException("connection closed")
            got += r
        End While
        Return b
    End Function
End Module
