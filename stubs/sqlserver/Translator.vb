' Stand-in for Microsoft SQL Server: rewrites the T-SQL that the program sends into PostgreSQL.
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>One statement of a batch, rewritten for PostgreSQL.</summary>
Public Class PgStatement
    Public Sql As String
    ''' <summary>Names of the batch parameters behind $1, $2, … (lower case, without @).</summary>
    Public Params As New List(Of String)
    ''' <summary>Parameters that stand after LIKE: their [x] escapes become PostgreSQL's.</summary>
    Public LikeParams As New HashSet(Of String)
    ''' <summary>SET LOCK_TIMEOUT's value in milliseconds, when the statement is that SET.</summary>
    Public LockTimeout As Integer? = Nothing
End Class

Public Module Translator

    Private Enum Kind
        Space
        Str
        Ident
        Word
        Param
        Other
    End Enum

    Private Structure Token
        Public K As Kind
        Public Text As String
        Public Sub New(k As Kind, text As String)
            Me.K = k : Me.Text = text
        End Sub
        Public Function Is_(word As String) As Boolean
            Return (K = Kind.Word OrElse K = Kind.Ident) AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
        End Function
    End Structure

    ''' <summary>PostgreSQL folds unquoted names to lower case (ASCII letters only); quoted names here follow suit.</summary>
    Public Function Fold(name As String) As String
        Dim sb As New StringBuilder(name.Length)
        For Each c In name
            sb.Append(If(c >= "A"c AndAlso c <= "Z"c, ChrW(AscW(c) + 32), c))
        Next
        Return sb.ToString()
    End Function

    Private Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c
    End Function

    Private Function Tokenize(s As String) As List(Of Token)
        Dim list As New List(Of Token)
        Dim i = 0
        While i < s.Length
            Dim c = s(i)
            Dim j = i + 1
            If Char.IsWhiteSpace(c) Then
                While j < s.Length AndAlso Char.IsWhiteSpace(s(j)) : j += 1 : End While
                list.Add(New Token(Kind.Space, " "))
            ElseIf c = "'"c OrElse (c = "N"c AndAlso j < s.Length AndAlso s(j) = "'"c AndAlso (i = 0 OrElse Not IsWordChar(s(i - 1)))) Then
                If c = "N"c Then j += 1
                Do
                    While j < s.Length AndAlso s(j) <> "'"c : j += 1 : End While
                    j += 1
                Loop While j < s.Length AndAlso s(j) = "'"c AndAlso Inc(j)
                list.Add(New Token(Kind.Str, s.Substring(If(c = "N"c, i + 1, i), j - If(c = "N"c, i + 1, i))))
            ElseIf c = "["c Then
                Dim sb As New StringBuilder()
                While j < s.Length
                    If s(j) = "]"c Then
                        If j + 1 < s.Length AndAlso s(j + 1) = "]"c Then sb.Append("]"c) : j += 2 : Continue While
                        j += 1 : Exit While
                    End If
                    sb.Append(s(j)) : j += 1
                End While
                list.Add(New Token(Kind.Ident, sb.ToString()))
            ElseIf c = """"c Then
                While j < s.Length AndAlso s(j) <> """"c : j += 1 : End While
                j += 1
                list.Add(New Token(Kind.Ident, s.Substring(i + 1, j - i - 2)))
            ElseIf c = "@"c Then
                While j < s.Length AndAlso IsWordChar(s(j)) : j += 1 : End While
                list.Add(New Token(Kind.Param, s.Substring(i + 1, j - i - 1)))
            ElseIf IsWordChar(c) Then
                While j < s.Length AndAlso (IsWordChar(s(j)) OrElse (Char.IsDigit(c) AndAlso s(j) = "."c)) : j += 1 : End While
                list.Add(New Token(Kind.Word, s.Substring(i, j - i)))
            Else
                list.Add(New Token(Kind.Other, c.ToString()))
            End If
            i = j
        End While
        Return list
    End Function

    Private Function Inc(ByRef j As Integer) As Boolean
        j += 1
        Return True
    End Function

    ''' <summary>Splits a batch into statements and rewrites each; names maps folded names back to the spelling the batch used.</summary>
    Public Function Translate(batch As String, names As Dictionary(Of String, String)) As List(Of PgStatement)
        Dim result As New List(Of PgStatement)
        Dim tokens = Tokenize(batch)
        For Each t In tokens
            If (t.K = Kind.Ident OrElse t.K = Kind.Word) AndAlso Not names.ContainsKey(Fold(t.Text)) Then names(Fold(t.Text)) = t.Text
        Next
        Dim current As New List(Of Token)
        Dim depth = 0
        For Each t In tokens.Concat({New Token(Kind.Other, ";")})
            If t.K = Kind.Other AndAlso t.Text = "(" Then depth += 1
            If t.K = Kind.Other AndAlso t.Text = ")" Then depth -= 1
            ' Only a semicolon outside parentheses ends a statement, unlike SQL Server, which also
            ' runs statements that have no terminator; such statements stay joined here and go to
            ' PostgreSQL as one.
            If t.K = Kind.Other AndAlso t.Text = ";" AndAlso depth = 0 Then
                Dim st = Rewrite(current.ToList())
                If st IsNot Nothing Then result.Add(st)
                current.Clear()
            Else
                current.Add(t)
            End If
        Next
        Return result
    End Function

    Private Function Rewrite(toks As List(Of Token)) As PgStatement
        While toks.Count > 0 AndAlso toks(0).K = Kind.Space : toks.RemoveAt(0) : End While
        While toks.Count > 0 AndAlso toks(toks.Count - 1).K = Kind.Space : toks.RemoveAt(toks.Count - 1) : End While
        If toks.Count = 0 Then Return Nothing
        Dim st As New PgStatement()
        If toks(0).Is_("set") Then
            Dim words = toks.Where(Function(t) t.K <> Kind.Space).Select(Function(t) t.Text).ToList()
            If words.Count >= 3 AndAlso words(1).Equals("LOCK_TIMEOUT", StringComparison.OrdinalIgnoreCase) Then
                Dim ms = CInt(words.Skip(2).Aggregate(Function(a, b) a & b))
                st.LockTimeout = If(ms < 0, 0, ms)
                st.Sql = $"SET lock_timeout = {st.LockTimeout}"
                Return st
            End If
            Return Nothing ' XACT_ABORT and the other session options: PostgreSQL already behaves so.
        End If
        Dim sb As New StringBuilder()
        Dim limit As String = Nothing
        Dim i = 0
        While i < toks.Count
            Dim t = toks(i)
            Dim nx = Function(k As Integer) As Token
                         Dim p = i + 1
                         Dim n = 0
                         While p < toks.Count
                             If toks(p).K <> Kind.Space Then
                                 n += 1
                                 If n = k Then Return toks(p)
                             End If
                             p += 1
                         End While
                         Return New Token(Kind.Space, "")
                     End Function
            Dim skipTo = Function(k As Integer) As Integer
                             Dim p = i + 1
                             Dim n = 0
                             While p < toks.Count
                                 If toks(p).K <> Kind.Space Then n += 1
                                 If n = k Then Return p
                                 p += 1
                             End While
                             Return p
                         End Function
            If t.Is_("dbo") AndAlso nx(1).Text = "." Then
                i = skipTo(1) + 1 : Continue While
            ElseIf t.Is_("top") AndAlso t.K = Kind.Word Then
                If nx(1).Text = "(" Then
                    limit = nx(2).Text : i = skipTo(3) + 1
                Else
                    limit = nx(1).Text : i = skipTo(1) + 1
                End If
                Continue While
            ElseIf (t.Is_("getdate") OrElse t.Is_("sysdatetime")) AndAlso nx(1).Text = "(" AndAlso nx(2).Text = ")" Then
                ' PostgreSQL's LOCALTIMESTAMP holds the start time of the current transaction, so
                ' repeated calls in one transaction give the same value, unlike SQL Server's
                ' GETDATE and SYSDATETIME, which read the clock for each statement.
                sb.Append("LOCALTIMESTAMP") : i = skipTo(2) + 1 : Continue While
            ElseIf t.Is_("count") AndAlso nx(1).Text = "(" AndAlso nx(2).Text = "*" AndAlso nx(3).Text = ")" Then
                sb.Append("count(*)::int") : i = skipTo(3) + 1 : Continue While
            ElseIf t.Is_("like") AndAlso t.K = Kind.Word Then
                ' LIKE always becomes case-insensitive ILIKE, whereas SQL Server's LIKE follows
                ' the collation of the compared text.
                sb.Append("ILIKE")
                If nx(1).K = Kind.Param Then st.LikeParams.Add(Fold(nx(1).Text))
            ElseIf t.Is_("isnull") AndAlso t.K = Kind.Word AndAlso nx(1).Text = "(" Then
                sb.Append("coalesce")
            Else
                Select Case t.K
                    Case Kind.Ident : sb.Append(""""c).Append(Fold(t.Text).Replace("""", """""")).Append(""""c)
                    Case Kind.Param
                        Dim name = Fold(t.Text)
                        Dim idx = st.Params.IndexOf(name)
                        If idx < 0 Then st.Params.Add(name) : idx = st.Params.Count - 1
                        sb.Append("$"c).Append(idx + 1)
                    Case Else : sb.Append(t.Text)
                End Select
            End If
            i += 1
        End While
        ' A TOP anywhere in the statement, even inside a subquery, becomes one LIMIT at the end of
        ' the whole statement, unlike SQL Server, where TOP limits only the query it stands in.
        If limit IsNot Nothing Then sb.Append(" LIMIT ").Append(limit)
        st.Sql = UpdateFrom.Replace(sb.ToString(), "update $1 as $3 set $2 from $4 where ($5) and $6")
        Return st
    End Function

    ' UPDATE t SET … FROM t AS a INNER JOIN u AS b ON c WHERE w  →  UPDATE t AS a SET … FROM u AS b WHERE (c) AND w
    Private ReadOnly UpdateFrom As New Regex("^\s*update\s+(\S+)\s+set\s+(.*?)\s+from\s+\1\s+as\s+(\S+)\s+inner\s+join\s+(.+?)\s+on\s+(.+?)\s+where\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

    ''' <summary>A LIKE pattern with T-SQL's [%], [_] and [[] escapes, as PostgreSQL reads it.</summary>
    Public Function LikePattern(p As String) As String
        ' Only these three bracket escapes are converted; other T-SQL bracket sets such as [a-c]
        ' or [^x] reach PostgreSQL unchanged and match as literal text there, not as character
        ' classes.
        Return p.Replace("\", "\\").Replace("[%]", "\%").Replace("[_]", "\_").Replace("[[]", "[")
    End Function

    ''' <summary>Splits text at a separator that stands outside quotes and parentheses.</summary>
    Public Function SplitTopLevel(s As String, separator As Regex) As List(Of String)
        Dim parts As New List(Of String)
        Dim depth = 0, start = 0, i = 0
        Dim quote As Char = Nothing
        While i < s.Length
            Dim c = s(i)
            If quote <> Nothing Then
                If c = quote Then quote = Nothing
            ElseIf c = "'"c OrElse c = """"c Then
                quote = c
            ElseIf c = "("c Then
                depth += 1
            ElseIf c = ")"c Then
                depth -= 1
            ElseIf depth = 0 Then
                Dim m = separator.Match(s, i)
                If m.Success AndAlso (Not IsWordChar(c) OrElse i = 0 OrElse Not IsWordChar(s(i - 1))) Then
                    parts.Add(s.Substring(start, i - start))
                    i += m.Length : start = i
                    Continue While
                End If
            End If
            i += 1
        End While
        parts.Add(s.Substring(start))
        Return parts
    End Function
End Module
