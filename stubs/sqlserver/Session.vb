' Stand-in for Microsoft SQL Server: one client connection, its requests run on PostgreSQL.
Imports System.Data
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

Public Class Session
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As Stream
    Private ReadOnly w As New TdsWriter()
    Private pg As NpgsqlConnection
    Private tx As NpgsqlTransaction
    Private txId As Long
    Private Shared txCounter As Long
    Private ReadOnly names As New Dictionary(Of String, String)

    Public Sub New(c As TcpClient)
        client = c
        stream = c.GetStream()
    End Sub

    Public Sub Run()
        Dim reader As New PacketReader(stream)
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg = reader.ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                ' A reset flag on any packet rolls back the open transaction unless the
                ' skip-transaction flag is also set. Past that, ResetSession only sets
                ' lock_timeout again. Unlike SQL Server's connection reset, other session state in
                ' PostgreSQL is left as it was.
                If (status And (StatusReset Or StatusResetSkipTran)) <> 0 Then ResetSession((status And StatusResetSkipTran) <> 0)
                Select Case type
                    Case PktPrelogin : Prelogin()
                    Case PktLogin7 : If Not Login(msg) Then Exit Do
                    Case PktSqlBatch : Batch(msg)
                    Case PktRpc : Rpc(msg)
                    Case PktTransaction : Transaction(msg)
                    ' An attention gets only a DONE with the attention bit. Each request here has
                    ' already run to completion before the next packet is read, so nothing is
                    ' cancelled.
                    Case PktAttention : w.Done(&HFD, &H20)
                End Select
                w.Send(stream)
            Loop
        Catch ex As IOException
        Finally
            tx?.Dispose()
            pg?.Dispose()
            client.Dispose()
        End Try
    End Sub

    Private Sub Prelogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        Dim data As New List(Of Byte()) From {New Byte() {16, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset = data.Count * 5 + 1
        For k = 0 To data.Count - 1
            w.U8(k) : w.U8(offset >> 8) : w.U8(offset) : w.U8(0) : w.U8(data(k).Length)
            offset += data(k).Length
        Next
        w.U8(&HFF)
        For Each d In data
            w.Bytes(d)
        Next
    End Sub

    Private Function Login(msg As Byte()) As Boolean
        Dim r As New TdsReader(msg)
        Dim packetSize = BitConverter.ToInt32(msg, 8)
        Dim field = Function(at As Integer) As String
                        Dim off = BitConverter.ToUInt16(msg, at)
                        Dim len = BitConverter.ToUInt16(msg, at + 2)
                        Return Encoding.Unicode.GetString(msg, off, len * 2)
                    End Function
        Dim user = field(40)
        Dim pwBytes = New Byte(BitConverter.ToUInt16(msg, 46) * 2 - 1) {}
        Array.Copy(msg, BitConverter.ToUInt16(msg, 44), pwBytes, 0, pwBytes.Length)
        For k = 0 To pwBytes.Length - 1
            Dim b = pwBytes(k) Xor &HA5
            pwBytes(k) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Dim password = Encoding.Unicode.GetString(pwBytes)
        Dim database = field(68)
        ' A failed login gets the error token, but Login returns True and Run keeps reading from
        ' the connection. SQL Server ends the connection after a failed login.
        If user <> Program.User OrElse password <> Program.Password Then
            w.ErrorToken(18456, 14, $"Login failed for user '{user}'.")
            w.Done(&HFD, 2)
            Return True
        End If
        If database = "" Then database = Program.DefaultCatalog
        Try
            pg = New NpgsqlConnection(Program.PgConnection)
            pg.Open()
            UseCatalog(database)
        Catch ex As Exception
            w.ErrorToken(4060, 11, $"Cannot open database ""{database}"" requested by the login. {ex.Message}")
            w.Done(&HFD, 2)
            Return True
        End Try
        w.PacketSize = If(packetSize >= 512 AndAlso packetSize <= 32767, packetSize, 4096)
        w.LengthToken(&HAD, Sub(t)
                                t.U8(1) : t.Bytes(New Byte() {&H74, 0, 0, 4})
                                t.BVarChar("Microsoft SQL Server") : t.Bytes(New Byte() {16, 0, 0, 0})
                            End Sub)
        w.EnvChange(1, Encoding.Unicode.GetBytes(database), Encoding.Unicode.GetBytes("master"), True)
        w.EnvChange(7, Collation, New Byte() {})
        w.EnvChange(4, Encoding.Unicode.GetBytes(w.PacketSize.ToString()), Encoding.Unicode.GetBytes("4096"), True)
        w.Done(&HFD, 0)
        Return True
    End Function

    ''' <summary>Each catalog is a schema of the one PostgreSQL database.</summary>
    Private Sub UseCatalog(name As String)
        Using cmd As New NpgsqlCommand($"SET search_path TO ""{Fold(name).Replace("""", "")}"", public", pg)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub ResetSession(keepTran As Boolean)
        If Not keepTran AndAlso tx IsNot Nothing Then
            tx.Rollback() : tx.Dispose() : tx = Nothing
        End If
        If pg IsNot Nothing Then
            Using cmd As New NpgsqlCommand("SET lock_timeout = 0", pg, tx)
                cmd.ExecuteNonQuery()
            End Using
        End If
        w.EnvChange(18, New Byte() {}, New Byte() {})
    End Sub

    Private Sub Batch(msg As Byte())
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim text = r.Ucs2((msg.Length - r.Pos) \ 2)
        Execute(text, New Dictionary(Of String, Param)(), &HFD)
        w.Done(&HFD, 0)
    End Sub

    Private Class Param
        Public Name As String
        Public Info As TypeInfo
        Public Value As Object
        Public Output As Boolean
        Public Ordinal As Integer
    End Class

    Private Sub Rpc(msg As Byte())
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim nameLen = r.U16()
        Dim proc As String = If(nameLen = &HFFFF, "#" & r.U16().ToString(), r.Ucs2(nameLen))
        r.U16() ' option flags
        Dim ps As New List(Of Param)
        While Not r.AtEnd AndAlso r.B(r.Pos) <> &HFF AndAlso r.B(r.Pos) <> &H80
            Dim p As New Param With {.Name = r.BVarChar(), .Ordinal = ps.Count}
            p.Output = (r.U8() And 1) <> 0
            p.Info = TypeInfo.Read(r)
            p.Value = p.Info.ReadValue(r)
            ps.Add(p)
        End While
        ' Only sp_executesql runs SQL, whether it comes by name or as procedure id 10. Any other
        ' numbered system procedure is not served as SQL Server serves it: it is passed to
        ' CallProcedure as a function named "#" plus the id.
        If proc = "#10" OrElse proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim byName As New Dictionary(Of String, Param)
            For Each p In ps.Skip(2)
                byName(Fold(p.Name.TrimStart("@"c))) = p
            Next
            Execute(CStr(ps(0).Value), byName, &HFF)
            w.Done(&HFF, 0)
            w.Done(&HFE, 0)
        Else
            CallProcedure(proc, ps)
        End If
    End Sub

    Private Sub CallProcedure(proc As String, ps As List(Of Param))
        ' A stored procedure runs as the PostgreSQL function of the same folded name, called with
        ' named arguments. Only the first row is read: its column named return becomes the return
        ' status, and its other columns fill output parameters of the same name. Further rows or
        ' result sets are never sent.
        Dim name = Fold(Regex.Replace(proc, "^(\[?dbo\]?\.)", "", RegexOptions.IgnoreCase).Trim("["c, "]"c))
        Dim sql As New StringBuilder($"select * from ""{name}""(")
        Using cmd As New NpgsqlCommand() With {.Connection = pg, .Transaction = tx}
            For Each p In ps
                If cmd.Parameters.Count > 0 Then sql.Append(", ")
                sql.Append(""""c).Append(Fold(p.Name.TrimStart("@"c))).Append(""" => $").Append(cmd.Parameters.Count + 1)
                cmd.Parameters.Add(New NpgsqlParameter() With {.NpgsqlDbType = p.Info.NpgsqlType(), .Value = p.Value})
            Next
            cmd.CommandText = sql.Append(")").ToString()
            Dim ret As Integer = 0
            Try
                Using rd = cmd.ExecuteReader()
                    If rd.Read() Then
                        For k = 0 To rd.FieldCount - 1
                            Dim col = rd.GetName(k)
                            If col = "return" Then
                                ret = If(rd.IsDBNull(k), 0, Convert.ToInt32(rd.GetValue(k)))
                            Else
                                Dim p = ps.FirstOrDefault(Function(x) x.Output AndAlso Fold(x.Name.TrimStart("@"c)) = col)
                                If p IsNot Nothing Then p.Value = rd.GetValue(k)
                            End If
                        Next
                    End If
                End Using
            Catch ex As PostgresException
                SendError(ex)
                w.Done(&HFE, 2)
                Return
            End Try
            w.U8(&H79) : w.I32(ret)
            For Each p In ps.Where(Function(x) x.Output)
                w.U8(&HAC) : w.U16(p.Ordinal) : w.BVarChar(p.Name) : w.U8(1) : w.I32(0) : w.U16(1)
                ' Output parameters go back as int when they were sent as int, and otherwise as
                ' text, not in their declared SQL Server type.
                Dim ti = If(p.Info.Type = TypIntN, New TypeInfo With {.Type = TypIntN, .Length = p.Info.Length}, TypeInfo.FromPostgres("text", 0))
                ti.Write(w) : ti.WriteValue(w, p.Value)
            Next
            w.Done(&HFE, 0)
        End Using
    End Sub

    Private Sub Transaction(msg As Byte())
        Dim r As New TdsReader(msg)
        r.SkipAllHeaders()
        Dim request = r.U16()
        Dim id = BitConverter.GetBytes(txId)
        ' Only begin, commit and rollback are served; any other request, such as a savepoint, gets
        ' a bare DONE. The isolation level sent with begin is ignored.
        Select Case request
            Case 5 ' begin
                tx = pg.BeginTransaction()
                txId = Threading.Interlocked.Increment(txCounter)
                w.EnvChange(8, BitConverter.GetBytes(txId), New Byte() {})
            Case 7, 8 ' commit, rollback
                Try
                    If tx IsNot Nothing Then
                        If request = 7 Then tx.Commit() Else tx.Rollback()
                    End If
                Catch ex As PostgresException
                    SendError(ex)
                Finally
                    tx?.Dispose() : tx = Nothing
                End Try
                w.EnvChange(CByte(If(request = 7, 9, 10)), New Byte() {}, id)
        End Select
        w.Done(&HFD, 0)
    End Sub

    ''' <summary>Runs a batch: each statement's rows go back as one result set, an error as SQL Server's error.</summary>
    Private Sub Execute(text As String, ps As Dictionary(Of String, Param), doneToken As Byte)
        For Each st In Translate(text, names)
            Try
                Using cmd = MakeCommand(st.Sql, st, ps)
                    If Regex.IsMatch(st.Sql, "\bunion\s+all\b", RegexOptions.IgnoreCase) Then cmd.CommandText = TypeUnionNulls(st, ps)
                    Using rd = cmd.ExecuteReader()
                        If rd.FieldCount > 0 Then
                            w.Done(doneToken, &H11, SendRows(rd))
                        Else
                            w.Done(doneToken, &H11, Math.Max(rd.RecordsAffected, 0))
                        End If
                    End Using
                End Using
            Catch ex As PostgresException
                SendError(ex)
                w.Done(doneToken, &H3)
                ' The first PostgreSQL error ends the whole batch here. SQL Server often goes on
                ' to the next statement after a statement-level error.
                Exit For
            End Try
        Next
    End Sub

    Private Function MakeCommand(sql As String, st As PgStatement, ps As Dictionary(Of String, Param)) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, pg, tx)
        For Each n In st.Params
            Dim p As Param = Nothing
            ' A missing parameter is raised as SQLSTATE 42703, so SendError reports it as number
            ' 207. SQL Server reports an undeclared variable as 137.
            If Not ps.TryGetValue(n, p) Then Throw New PostgresException($"Must declare the scalar variable ""@{n}"".", "ERROR", "ERROR", "42703")
            Dim v = p.Value
            If st.LikeParams.Contains(n) AndAlso TypeOf v Is String Then v = LikePattern(CStr(v))
            cmd.Parameters.Add(New NpgsqlParameter() With {.NpgsqlDbType = p.Info.NpgsqlType(), .Value = v})
        Next
        Return cmd
    End Function

    ''' <summary>Sends a result set; returns its row count.</summary>
    Private Function SendRows(rd As NpgsqlDataReader) As Long
        Dim n = rd.FieldCount
        ' All rows are read into memory before any metadata goes out. A numeric column's scale is
        ' taken from the largest scale among its values, not from a declared scale as in SQL
        ' Server.
        Dim rows As New List(Of Object())
        While rd.Read()
            Dim vals(n - 1) As Object
            For k = 0 To n - 1
                vals(k) = If(rd.IsDBNull(k), Nothing, rd.GetValue(k))
            Next
            rows.Add(vals)
        End While
        Dim schema = rd.GetColumnSchema()
        Dim types(n - 1) As TypeInfo
        w.U8(&H81) : w.U16(n)
        For k = 0 To n - 1
            Dim scale = If(schema(k).NumericScale, 0)
            Dim typeName = rd.GetDataTypeName(k)
            If typeName.StartsWith("numeric") Then
                For Each row In rows
                    If row(k) IsNot Nothing Then scale = Math.Max(scale, CInt((Decimal.GetBits(CDec(row(k)))(3) >> 16) And &HFF))
                Next
                typeName = "numeric"
            End If
            types(k) = TypeInfo.FromPostgres(typeName, scale)
            w.I32(0) : w.U16(1)
            types(k).Write(w)
            Dim colName = rd.GetName(k)
            If colName = "?column?" Then colName = ""
            Dim original As String = Nothing
            If names.TryGetValue(colName, original) Then colName = original
            w.BVarChar(colName)
        Next
        For Each row In rows
            w.U8(&HD1)
            For k = 0 To n - 1
                types(k).WriteValue(w, row(k))
            Next
        Next
        Return rows.Count
    End Function

    Private Sub SendError(ex As PostgresException)
        Dim number = 50000
        ' Only these four SQLSTATEs map to SQL Server numbers. Every other PostgreSQL error goes
        ' out as number 50000 with class 16 and PostgreSQL's own message text.
        Select Case ex.SqlState
            Case "55P03" : number = 1222 ' lock request time out period exceeded
            Case "23505" : number = 2627
            Case "42P01" : number = 208
            Case "42703" : number = 207
        End Select
        w.ErrorToken(number, 16, If(number = 1222, "Lock request time out period exceeded. ", "") & ex.MessageText)
    End Sub

    ''' <summary>
    ''' PostgreSQL types a UNION column from its first two branches, so NULLs in both fail against a
    ''' typed third. Each bare NULL gets the type that a later branch gives the same column.
    ''' </summary>
    Private Function TypeUnionNulls(st As PgStatement, ps As Dictionary(Of String, Param)) As String
        Dim branches = SplitTopLevel(st.Sql, New Regex("\Gunion\s+all\b", RegexOptions.IgnoreCase))
        Dim lists As New List(Of List(Of String))
        Dim heads As New List(Of String), tails As New List(Of String)
        For Each b In branches
            Dim m = Regex.Match(b, "^\s*select\s", RegexOptions.IgnoreCase)
            Dim fromParts = SplitTopLevel(b.Substring(m.Length), New Regex("\Gfrom\b", RegexOptions.IgnoreCase))
            heads.Add(b.Substring(0, m.Length))
            tails.Add(If(fromParts.Count > 1, " from" & String.Join("from", fromParts.Skip(1)), ""))
            lists.Add(SplitTopLevel(fromParts(0), New Regex("\G,")))
        Next
        Dim bare As New Regex("^\s*null(\s+as\s+.+)?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim typesOf As New Dictionary(Of Integer, List(Of String))
        For c = 0 To lists(0).Count - 1
            Dim col = c
            If Not lists.Any(Function(l) col < l.Count AndAlso bare.IsMatch(l(col))) Then Continue For
            For b = 0 To lists.Count - 1
                If col < lists(b).Count AndAlso Not bare.IsMatch(lists(b)(col)) Then
                    If Not typesOf.ContainsKey(b) Then
                        Dim probe = heads(b) & String.Join(",", lists(b)) & Regex.Replace(tails(b), "\sorder\s+by\s[^)]*$", "", RegexOptions.IgnoreCase)
                        Using cmd = MakeCommand($"select * from ({probe}) as q limit 0", st, ps), rd = cmd.ExecuteReader()
                            typesOf(b) = Enumerable.Range(0, rd.FieldCount).Select(Function(k) rd.GetDataTypeName(k)).ToList()
                        End Using
                    End If
                    Dim pgType = typesOf(b)(col)
                    For Each l In lists
                        If col < l.Count AndAlso bare.IsMatch(l(col)) Then l(col) = Regex.Replace(l(col), "^\s*null", $" CAST(NULL AS {pgType})", RegexOptions.IgnoreCase)
                    Next
                    Exit For
                End If
            Next
        Next
        Return String.Join(" union all ", Enumerable.Range(0, lists.Count).Select(Function(b) heads(b) & String.Join(",", lists(b)) & tails(b)))
    End Function
End Class
