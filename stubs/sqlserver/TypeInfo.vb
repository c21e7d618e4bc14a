' Stand-in for Microsoft SQL Server: TDS TYPE_INFO and values, both ways.
Imports System.Numerics
Imports System.Text
Imports NpgsqlTypes

Public Class TypeInfo
    Public Type As Byte
    Public Length As Integer
    Public Precision As Integer
    Public Scale As Integer

    Private Shared ReadOnly Fixed As New Dictionary(Of Byte, Integer) From {
        {&H30, 1}, {&H32, 1}, {&H34, 2}, {&H38, 4}, {&H7F, 8}, {&H3B, 4}, {&H3E, 8}, {&H3A, 4}, {&H3D, 8}, {&H3C, 8}, {&H7A, 4}}
    Private Shared ReadOnly Day0 As New Date(1, 1, 1)

    Public Shared Function Read(r As TdsReader) As TypeInfo
        Dim t As New TypeInfo With {.Type = CByte(r.U8())}
        Select Case t.Type
            Case TypIntN, TypBitN, TypFltN, TypMoneyN, TypDateTimeN, TypGuid
                t.Length = r.U8()
            Case TypDecimalN, TypNumericN
                t.Length = r.U8() : t.Precision = r.U8() : t.Scale = r.U8()
            Case TypDateN
            Case TypTimeN, TypDateTime2N, TypDateTimeOffsetN
                t.Scale = r.U8()
            Case TypNVarChar, TypNChar, TypBigVarChar, TypBigChar
                t.Length = r.U16() : r.Take(5)
            Case TypBigVarBinary, TypBigBinary
                t.Length = r.U16()
            Case Else
                If Not Fixed.TryGetValue(t.Type, t.Length) Then Throw New NotSupportedException($"TDS type 0x{t.Type:X2}")
        End Select
        Return t
    End Function

    Private ReadOnly Property IsFixed As Boolean
        Get
            Return Fixed.ContainsKey(Type)
        End Get
    End Property

    ''' <summary>The value that follows this TYPE_INFO; DBNull for NULL.</summary>
    Public Function ReadValue(r As TdsReader) As Object
        Dim len As Integer
        Select Case Type
            Case TypNVarChar, TypNChar, TypBigVarChar, TypBigChar, TypBigVarBinary, TypBigBinary
                Dim data As Byte()
                If Length = &HFFFF Then
                    data = ReadPlp(r)
                Else
                    len = r.U16()
                    data = If(len = &HFFFF, Nothing, r.Take(len))
                End If
                If data Is Nothing Then Return DBNull.Value
                Select Case Type
                    Case TypNVarChar, TypNChar : Return Encoding.Unicode.GetString(data)
                    ' Single-byte text is always decoded with Cp932, and the five collation bytes
                    ' that Read skips are never consulted, whereas SQL Server takes the code page
                    ' from the collation.
                    Case TypBigVarChar, TypBigChar : Return Cp932.GetString(data)
                    Case Else : Return data
                End Select
        End Select
        len = If(IsFixed, Length, r.U8())
        If len = 0 Then Return DBNull.Value
        Dim b = r.Take(len)
        Select Case Type
            Case TypIntN, &H30, &H34, &H38, &H7F
                Select Case len
                    Case 1 : Return CShort(b(0))
                    Case 2 : Return BitConverter.ToInt16(b, 0)
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case TypBitN, &H32 : Return b(0) <> 0
            Case TypFltN, &H3B, &H3E : Return If(len = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case TypDecimalN, TypNumericN
                Dim mag(15) As Byte
                Array.Copy(b, 1, mag, 0, len - 1)
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), b(0) = 0, CByte(Scale))
            Case TypMoneyN, &H3C, &H7A
                Dim v As Long = If(len = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4))
                Return v / 10000D
            Case TypDateTimeN, &H3A, &H3D
                If len = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) * 10 / 3.0)
            Case TypDateN : Return Day0.AddDays(Int24(b, 0))
            Case TypTimeN : Return TimeSpan.FromTicks(Ticks(b, 0, len, Scale))
            Case TypDateTime2N, TypDateTimeOffsetN
                ' The two offset bytes at the end are ignored, and TDS carries a datetimeoffset's
                ' date and time in UTC, so the value returned is that UTC time with its offset
                ' lost; SQL Server keeps the offset as part of the value.
                Dim tl = If(Type = TypDateTime2N, len - 3, len - 5)
                Return Day0.AddDays(Int24(b, tl)).AddTicks(Ticks(b, 0, tl, Scale))
            Case TypGuid : Return New Guid(b)
        End Select
        Throw New NotSupportedException($"TDS type 0x{Type:X2}")
    End Function

    Private Shared Function Int24(b As Byte(), p As Integer) As Integer
        Return b(p) Or (CInt(b(p + 1)) << 8) Or (CInt(b(p + 2)) << 16)
    End Function

    Private Shared Function Ticks(b As Byte(), p As Integer, n As Integer, scale As Integer) As Long
        Dim v As Long = 0
        For i = n - 1 To 0 Step -1
            v = (v << 8) Or b(p + i)
        Next
        For i = scale To 6
            v *= 10
        Next
        Return v
    End Function

    Private Shared Function ReadPlp(r As TdsReader) As Byte()
        Dim total = BitConverter.ToUInt64(r.B, r.Pos) : r.Pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New IO.MemoryStream()
        Do
            Dim n = r.I32()
            If n = 0 Then Exit Do
            ms.Write(r.Take(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>The PostgreSQL type a parameter of this TDS type is sent as.</summary>
    Public Function NpgsqlType() As NpgsqlDbType
        Select Case Type
            Case TypIntN, &H30, &H34, &H38, &H7F
                Return If(Length = 8, NpgsqlDbType.Bigint, If(Length = 4, NpgsqlDbType.Integer, NpgsqlDbType.Smallint))
            Case TypBitN, &H32 : Return NpgsqlDbType.Boolean
            Case TypFltN, &H3B, &H3E : Return NpgsqlDbType.Double
            Case TypDecimalN, TypNumericN, TypMoneyN, &H3C, &H7A : Return NpgsqlDbType.Numeric
            Case TypDateN : Return NpgsqlDbType.Date
            Case TypTimeN : Return NpgsqlDbType.Interval
            Case TypDateTimeN, &H3A, &H3D, TypDateTime2N, TypDateTimeOffsetN : Return NpgsqlDbType.Timestamp
            Case TypBigVarBinary, TypBigBinary : Return NpgsqlDbType.Bytea
            Case TypGuid : Return NpgsqlDbType.Uuid
            Case Else : Return NpgsqlDbType.Text
        End Select
    End Function

    ''' <summary>The TDS type a PostgreSQL result column is sent as.</summary>
    Public Shared Function FromPostgres(typeName As String, scale As Integer) As TypeInfo
        Select Case typeName
            Case "smallint" : Return New TypeInfo With {.Type = TypIntN, .Length = 2}
            Case "integer" : Return New TypeInfo With {.Type = TypIntN, .Length = 4}
            Case "bigint" : Return New TypeInfo With {.Type = TypIntN, .Length = 8}
            Case "boolean" : Return New TypeInfo With {.Type = TypBitN, .Length = 1}
            ' Every numeric column is announced with precision 38 and length 17, whatever the
            ' PostgreSQL column declares; SQL Server reports the declared precision.
            Case "numeric" : Return New TypeInfo With {.Type = TypDecimalN, .Length = 17, .Precision = 38, .Scale = scale}
            ' real goes out as an 8-byte float, while SQL Server sends a real column as a 4-byte
            ' one.
            Case "real", "double precision" : Return New TypeInfo With {.Type = TypFltN, .Length = 8}
            Case "date" : Return New TypeInfo With {.Type = TypDateN}
            Case "bytea" : Return New TypeInfo With {.Type = TypBigVarBinary, .Length = &HFFFF}
        End Select
        If typeName.StartsWith("timestamp") Then Return New TypeInfo With {.Type = TypDateTime2N, .Scale = 7}
        ' Any other type, uuid and time among them, is announced as nvarchar(max), so such columns
        ' reach the client as strings rather than as GUID or time values.
        Return New TypeInfo With {.Type = TypNVarChar, .Length = &HFFFF}
    End Function

    Public Sub Write(w As TdsWriter)
        w.U8(Type)
        Select Case Type
            Case TypIntN, TypBitN, TypFltN : w.U8(Length)
            Case TypDecimalN : w.U8(Length) : w.U8(Precision) : w.U8(Scale)
            Case TypDateTime2N : w.U8(Scale)
            Case TypNVarChar : w.U16(Length) : w.Bytes(Collation)
            Case TypBigVarBinary : w.U16(Length)
        End Select
    End Sub

    Public Sub WriteValue(w As TdsWriter, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case Type
            Case TypNVarChar, TypBigVarBinary
                If isNull Then w.I64(-1) : Return
                Dim data = If(Type = TypNVarChar, Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)), CType(v, Byte()))
                w.I64(data.Length)
                If data.Length > 0 Then w.I32(data.Length) : w.Bytes(data)
                w.I32(0)
                Return
        End Select
        If isNull Then w.U8(0) : Return
        Select Case Type
            Case TypIntN
                w.U8(Length)
                Select Case Length
                    Case 2 : w.U16(Convert.ToInt16(v))
                    Case 4 : w.I32(Convert.ToInt32(v))
                    Case Else : w.I64(Convert.ToInt64(v))
                End Select
            Case TypBitN : w.U8(1) : w.U8(If(Convert.ToBoolean(v), 1, 0))
            Case TypFltN : w.U8(8) : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
            Case TypDecimalN
                Dim d = Convert.ToDecimal(v)
                Dim mag = BigInteger.Abs(New BigInteger(Decimal.Round(d, Scale) * CDec(Math.Pow(10, Scale))))
                Dim bytes(15) As Byte
                Dim m = mag.ToByteArray(isUnsigned:=True, isBigEndian:=False)
                Array.Copy(m, bytes, m.Length)
                w.U8(17) : w.U8(If(d < 0, 0, 1)) : w.Bytes(bytes)
            Case TypDateN
                w.U8(3) : WriteDays(w, AsDate(v))
            Case TypDateTime2N
                Dim t = AsDate(v)
                w.U8(8)
                Dim ticks = t.TimeOfDay.Ticks
                For i = 0 To 4
                    w.U8(CInt((ticks >> (8 * i)) And &HFF))
                Next
                WriteDays(w, t)
        End Select
    End Sub

    Private Shared Function AsDate(v As Object) As Date
        If TypeOf v Is DateOnly Then Return CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
        Return CType(v, Date)
    End Function

    Private Shared Sub WriteDays(w As TdsWriter, d As Date)
        Dim days = CInt((d.Date - Day0).TotalDays)
        w.U8(days) : w.U8(days >> 8) : w.U8(days >> 16)
    End Sub
End Class
