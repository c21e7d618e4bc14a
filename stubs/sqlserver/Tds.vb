' Stand-in for Microsoft SQL Server: the TDS 7.4 wire format (packets, tokens, values) that
' System.Data.SqlClient speaks.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Public Module TdsConst
    Public Const PktSqlBatch As Byte = 1, PktRpc As Byte = 3, PktReply As Byte = 4, PktAttention As Byte = 6
    Public Const PktTransaction As Byte = 14, PktLogin7 As Byte = 16, PktPrelogin As Byte = 18
    Public Const StatusEom As Byte = 1, StatusReset As Byte = 8, StatusResetSkipTran As Byte = 16
    Public Const TypIntN As Byte = &H26, TypBitN As Byte = &H68, TypDecimalN As Byte = &H6A, TypNumericN As Byte = &H6C
    Public Const TypFltN As Byte = &H6D, TypMoneyN As Byte = &H6E, TypDateTimeN As Byte = &H6F, TypDateN As Byte = &H28
    Public Const TypTimeN As Byte = &H29, TypDateTime2N As Byte = &H2A, TypDateTimeOffsetN As Byte = &H2B
    Public Const TypNVarChar As Byte = &HE7, TypNChar As Byte = &HEF, TypBigVarChar As Byte = &HA7, TypBigChar As Byte = &HAF
    Public Const TypBigVarBinary As Byte = &HA5, TypBigBinary As Byte = &HAD, TypGuid As Byte = &H24
    ''' <summary>Japanese_CI_AS: varchar values travel in code page 932.</summary>
    Public ReadOnly Collation As Byte() = {&H11, &H4, &HD0, &H0, &H0}
    Public ReadOnly Cp932 As Encoding = GetCp932()

    Private Function GetCp932() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(932)
    End Function
End Module

''' <summary>Reads whole messages (one or more packets) from the client.</summary>
Public Class PacketReader
    Private ReadOnly s As Stream
    Public Sub New(stream As Stream)
        s = stream
    End Sub

    ''' <summary>The next message: its type, the status of its first packet and its payload.</summary>
    Public Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim first As Boolean = True
        Do
            Dim hdr = ReadExact(8)
            If hdr Is Nothing Then Return Nothing
            Dim len As Integer = (CInt(hdr(2)) << 8) Or hdr(3)
            If first Then type = hdr(0) : status = hdr(1) : first = False
            Dim body = ReadExact(len - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (hdr(1) And StatusEom) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim r = s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function
End Class

''' <summary>Builds a reply message and sends it in packets of the negotiated size.</summary>
Public Class TdsWriter
    Public ReadOnly Buf As New MemoryStream()
    Public PacketSize As Integer = 4096

    Public Sub U8(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub
    Public Sub I32(v As Integer)
        Buf.Write(BitConverter.GetBytes(v), 0, 4)
    End Sub
    Public Sub I64(v As Long)
        Buf.Write(BitConverter.GetBytes(v), 0, 8)
    End Sub
    Public Sub Bytes(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarChar(s As String)
        U8(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A token whose body carries a 2-byte length in front.</summary>
    Public Sub LengthToken(token As Byte, body As Action(Of TdsWriter))
        Dim inner As New TdsWriter()
        body(inner)
        U8(token) : U16(CInt(inner.Buf.Length)) : Bytes(inner.Buf.ToArray())
    End Sub

    Public Sub EnvChange(kind As Byte, newValue As Byte(), oldValue As Byte(), Optional asText As Boolean = False)
        LengthToken(&HE3, Sub(w)
                              w.U8(kind)
                              w.U8(If(asText, newValue.Length \ 2, newValue.Length)) : w.Bytes(newValue)
                              w.U8(If(asText, oldValue.Length \ 2, oldValue.Length)) : w.Bytes(oldValue)
                          End Sub)
    End Sub

    Public Sub Done(token As Byte, status As Integer, Optional rows As Long = 0)
        ' The current-command field is always 0 here, where SQL Server puts the kind of statement
        ' that finished.
        U8(token) : U16(status) : U16(0) : I64(rows)
    End Sub

    Public Sub ErrorToken(number As Integer, cls As Integer, message As String)
        LengthToken(&HAA, Sub(w)
                              w.I32(number) : w.U8(1) : w.U8(cls)
                              ' The state is always 1, the server name CSBILL and the line number
                              ' 1, where SQL Server reports the real state, server and line.
                              w.UsVarChar(message) : w.BVarChar("CSBILL") : w.BVarChar("") : w.I32(1)
                          End Sub)
    End Sub

    Public Sub Send(s As Stream, Optional type As Byte = PktReply)
        Dim data = Buf.ToArray()
        Dim max = PacketSize - 8
        Dim pos = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = pos + n >= data.Length
            ' The SPID bytes of every packet header are 0, where SQL Server puts the session's id.
            ' The packet id wraps from 255 to 0.
            Dim hdr As Byte() = {type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, id, 0}
            s.Write(hdr, 0, 8)
            s.Write(data, pos, n)
            pos += n : id = CByte((id + 1) And &HFF)
        Loop While pos < data.Length
        s.Flush()
        Buf.SetLength(0)
    End Sub
End Class

''' <summary>Reads the fields of a request payload.</summary>
Public Class TdsReader
    Public ReadOnly B As Byte()
    Public Pos As Integer
    Public Sub New(b As Byte(), Optional pos As Integer = 0)
        Me.B = b : Me.Pos = pos
    End Sub
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= B.Length
        End Get
    End Property
    Public Function U8() As Integer
        Pos += 1 : Return B(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return B(Pos - 2) Or (CInt(B(Pos - 1)) << 8)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(B, Pos - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(B, Pos, r, 0, n) : Pos += n
        Return r
    End Function
    Public Function Ucs2(chars As Integer) As String
        Dim s = Encoding.Unicode.GetString(B, Pos, chars * 2)
        Pos += chars * 2
        Return s
    End Function
    Public Function BVarChar() As String
        Return Ucs2(U8())
    End Function
    Public Sub SkipAllHeaders()
        Dim total = BitConverter.ToInt32(B, Pos)
        Pos += total
    End Sub
End Class
