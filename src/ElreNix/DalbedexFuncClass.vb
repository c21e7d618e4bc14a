' Shared helpers for a Windows Forms and SQL Server application. They cover number parsing and
' rounding, padding and cutting text by Shift-JIS byte width, a reversible character-map encoding,
' and checks that normalize dates, months and times in place. They also cover AES encryption,
' daily log files, message boxes, and turning database errors into RetCode values plus log and
' dialog text. Every member is Shared, and the only mutable state is MyLogName, MyEXEVersion and
' the log lock. A typical error path runs from a DBError overload, which fills strLog and strMes
' and returns a RetCode, through LogPut with strLog, then GetMesKubun, then MesDisp with strMes.
' MyLogName must be set before LogPut writes anything.
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Namespace ElreNix
    ''' <summary>
    ''' NotInheritable and made only of Shared members, so it is used without creating an instance.
    ''' </summary>
    Public NotInheritable Class DalbedexFuncClass

        '汎用関数集（レポジトリでソース管理）
        '文字列処理、データベース処理、日付処理

        '定数定義
        Public Shared ReadOnly ChgStringMap As String = "2gGmkqZIsh0d4aj1RUeMV8TEA6S/PKN5vpwLboyFirCn3Blzx#X9YutQOWHDfc7J"  '変換文字マップ(固定で使用"UxX"は欠番)
        ''' <summary>
        ''' AES256Enc turns plaintext into bytes with this encoding and AES256Dec turns bytes back
        ''' with it, so both sides must share it. Characters that Shift-JIS cannot represent do not
        ''' survive the round trip.
        ''' </summary>
        Public Shared ReadOnly EncAES As Encoding = Encoding.GetEncoding("shift_jis")  'ファイル書出し時の互換性を重視
        ''' <summary>
        ''' Makes SQL Server stop waiting for a lock after 3000 ms and raise error 1222, which
        ''' DBError(SqlException) maps to RetCode.TimeOut.
        ''' </summary>
        Public Shared ReadOnly SQLSetString As String = "SET LOCK_TIMEOUT 3000"
        ''' <summary>
        ''' With XACT_ABORT ON, SQL Server rolls back the whole open transaction when a statement
        ''' hits a run-time error, instead of only that statement.
        ''' </summary>
        Public Shared ReadOnly SQLSetXactAbort As String = "SET XACT_ABORT ON"
        Public Shared ReadOnly ForeColorIreg As Color = Color.Red    'レコードの色
        Public Shared ReadOnly ForeColorIreg2 As Color = Color.Blue    'レコードの色
        Public Shared ReadOnly COL_White As Color = Color.White
        Public Shared ReadOnly COL_Gray As Color = Color.FromArgb(217, 217, 217)
        Public Shared ReadOnly COL_DarkGray As Color = Color.FromArgb(128, 128, 128)
        ''' <summary>
        ''' Encoding LogPut uses to append lines to the daily log file.
        ''' </summary>
        Public Shared ReadOnly ENCODE_SJIS As Encoding = Encoding.GetEncoding("shift_jis") 'ログ書き込み用

        '内部処理に使用する列挙
        Public Enum MesKubun As Integer
            ''' <summary>
            ''' Info, Warning and Err produce an OK-only box, while the three Ques values ask
            ''' Yes/No; MesDisp picks the icon and default button from the value.
            ''' </summary>
            Info = 1
            Warning = 2
            Err = 3
            QuesYes = 4
            QuesNo = 5
            QuesWarning = 6
        End Enum

        ''' <summary>
        ''' Zero means success, positive values are warnings and negative values are errors;
        ''' GetMesKubun relies only on this sign.
        ''' </summary>
        Public Enum RetCode As Integer
            Success = 0
            NoData = 1
            Abort = 2
            Err = MesKubun.Err
            ReTry = 8
            TimeOut = 9
            Exception = -1
            SQLException = -2
            SQLExecuteError = -3
        End Enum

        '各種定数に使用する列挙
        Public Enum LNumericFix As Integer
            ''' <summary>
            ''' Choices for NumericFix; any value other than RoundDown or RoundUp rounds half away
            ''' from zero.
            ''' </summary>
            Round
            RoundDown
            RoundUp
        End Enum

        ''' <summary>
        ''' 入力形式の列挙（LTextBox,LTextDatePicker)
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum LTextInputType As Integer
            None = 0
            Number = 1
            NumAlfa = 2
            Hankaku = 3
            Zenkaku = 4
            Hiduke = 5
            Jikoku = 6
            Another = 9
        End Enum

        ''' <summary>
        ''' クリアの状態に使用する列挙（LTextBox)
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum ClearState As Integer
            All = 0
            Param
            Data
            Input
            Another
        End Enum

        ''' <summary>
        ''' Path prefix of the log file; LogPut appends the date and ".txt", and an empty value
        ''' turns logging off.
        ''' </summary>
        Public Shared MyLogName As String = ""    'ログファイル名
        Public Shared MyEXEVersion As String = ""

        ''' <summary>
        ''' Lock object that keeps concurrent LogPut calls in this process from writing to the log
        ''' file at the same time.
        ''' </summary>
        Private Shared ReadOnly syncLog As New Object()

        ''' <summary>
        ''' Parses through StrToDc, so null or non-numeric text yields 0, then truncates toward
        ''' zero: "-12.7" becomes -12. Values outside the Long range also return 0 instead of
        ''' throwing.
        ''' </summary>
        Public Shared Function StrToL(s As String) As Long
            Dim ret As Long = 0
            Dim wval As Decimal = StrToDc(s)
            wval = Math.Truncate(wval)
            If wval >= Long.MinValue AndAlso _
               wval <= Long.MaxValue Then
                ret = Long.Parse(wval.ToString(), Globalization.NumberStyles.Number)
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Decimal.TryParse uses the current culture with NumberStyles.Number, so thousands
        ''' separators and a sign are accepted. Null, empty or malformed text returns 0D.
        ''' </summary>
        Public Shared Function StrToDc(s As String) As Decimal
            Dim ret As Decimal = 0D
            If Decimal.TryParse(s, ret) = False Then
                ret = 0D
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Floor and Ceiling act on the sign, not on the magnitude: RoundDown turns -2.5 into -3
        ''' and RoundUp turns -2.5 into -2. The default case turns 2.5 into 3 and -2.5 into -3.
        ''' </summary>
        Public Shared Function NumericFix(param As Decimal, skub As LNumericFix) As Decimal
            Dim ret As Decimal = 0D
            Select Case skub
                Case LNumericFix.RoundDown
                    ret = Math.Floor(param)
                Case LNumericFix.RoundUp
                    ret = Math.Ceiling(param)
                Case Else
                    ret = Math.Round(param, 0, MidpointRounding.AwayFromZero)
            End Select
            Return ret
        End Function

        ''' <summary>
        ''' Doubles each double quote for a CSV field, so He said "hi" becomes He said ""hi"". It
        ''' does not add the surrounding quotes.
        ''' </summary>
        Public Shared Function CSVString(param As String) As String
            Return Replace(param, """", """""")
        End Function

        ''' <summary>
        ''' Width in bytes under Encoding.Default; on a Shift-JIS system code page a full-width
        ''' character counts 2 and ASCII counts 1. SpSet and SpSetA compare this value with the
        ''' target width.
        ''' </summary>
        Public Shared Function LenMbcs(s As String) As Integer
            Dim ret As Integer = System.Text.Encoding.[Default].GetByteCount(s)
            Return ret
        End Function

        ''' <summary>
        ''' Right-aligns s in a field of l bytes by padding spaces on the left: "ABC" with l=5 gives
        ''' "  ABC". Null or blank input returns l spaces. Text that is too wide becomes l asterisks
        ''' when cflag is False, or is cut by MojiCut without padding, which may leave l-1 bytes
        ''' when a double-byte character would straddle the limit.
        ''' </summary>
        Public Shared Function SpSet(s As String, l As Integer, Optional cflag As Boolean = True) As String
            If s Is Nothing Then Return Space(l)
            If Trim(s) = "" Then Return Space(l)

            Dim i As Integer = LenMbcs(s)
            If i > l Then
                If cflag = False Then Return StrDup(l, "*")
                Return MojiCut(s, l)
            End If
            ' Reached only when i <= l, so the space count is never negative.
            Return Space(l - i) + s
        End Function

        ''' <summary>
        ''' Left-aligned form of SpSet: "AB" with l=4 gives "AB  ". When the text is too wide,
        ''' MojiCut is called with addflag True, so a cut that stops one byte short is padded back
        ''' to l bytes.
        ''' </summary>
        Public Shared Function SpSetA(s As String, l As Integer, Optional cflag As Boolean = True) As String
            If s Is Nothing Then Return Space(l)
            If Trim(s) = "" Then Return Space(l)

            Dim i As Integer = LenMbcs(s)
            If i > l Then
                If cflag = False Then Return StrDup(l, "*")
                Return MojiCut(s, l, True)
            End If
            Return s + Space(l - i)
        End Function

        ''' <summary>
        ''' Cuts s to at most length Shift-JIS bytes without splitting a double-byte character,
        ''' optionally padding with spaces to exactly length. Bytes &amp;H81-&amp;H9F and
        ''' &amp;HE0-&amp;HFF are lead bytes and are always kept together with the trail byte that
        ''' follows them.
        ''' </summary>
        Public Shared Function MojiCut(s As String, length As Integer, Optional addflag As Boolean = False) As String
            Dim ret As String = ""
            Dim readlen As Integer = 0

            If s Is Nothing = False Then
                Dim enc As Encoding = Encoding.GetEncoding("shift-jis")
                Dim buf() As Byte = enc.GetBytes(s)
                ' The whole string fits, so it is returned unchanged and readlen records its byte
                ' count for the padding step below.
                If buf.Length <= length Then
                    ret = s
                    readlen = buf.Length
                Else
                    'OK:string.Substring,string.Remove,string.Insert
                    'NG:系漢字使用=>string.IndexOf,string.Trim,string.Replace,string.PadLeft(),string.PadRight()
                    Dim nb As New List(Of Byte)
                    Dim kanjiPhase As Boolean = False
                    For Each b As Byte In buf
                        If kanjiPhase Then
                            nb.Add(b)
                            readlen += 1
                            kanjiPhase = False
                        ElseIf (b >= &H81 AndAlso b <= &H9F) OrElse _
                               (b >= &HE0 AndAlso b <= &HFF) Then
                            ' A lead byte is taken only if two bytes are still free. Take "aあb"
                            ' (bytes 61 82 A0 62): length 2 stops after "a", while length 3 keeps
                            ' "aあ".
                            If readlen + 1 >= length Then Exit For
                            nb.Add(b)
                            readlen += 1
                            kanjiPhase = True
                        Else
                            nb.Add(b)
                            readlen += 1
                        End If
                        ' Checked after every byte; after a lead byte readlen is still below
                        ' length, so its trail byte is always read on the next pass.
                        If readlen >= length Then Exit For
                    Next
                    ret = enc.GetString(nb.ToArray())
                End If
            End If
            ' Also covers null s: readlen stays 0, so with addflag the result is length spaces,
            ' and without it the result is "".
            If addflag AndAlso readlen < length Then
                ret += Space(length - readlen)
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Encodes a string whose characters all appear in ChgStringMap. The output is a random
        ''' character, the map character at the input length, the map character at a random key
        ''' index, the XOR-scrambled characters, and a checksum character. It is always four
        ''' characters longer than the input. Any other input returns "".
        ''' </summary>
        Public Shared Function ChgEncString(inp As String) As String
            'OK:string.Substring,string.Remove,string.Insert
            'NG:系漢字使用=>string.IndexOf,string.Trim,string.Replace,string.PadLeft(),string.PadRight()
            Dim ret As String = ""
            If inp IsNot Nothing Then
                Dim len As Integer = inp.Length
                Dim maplen As Integer = ChgStringMap.Length
                ' The length is stored as one map character, so the input must be 1 to maplen-1
                ' characters long.
                If len > 0 And len < maplen Then
                    Dim r As New Random
                    '符号定義定数
                    Dim lenStart As Integer = r.Next(0, maplen)
                    Dim sunymStart As String = ChgStringMap.Substring(lenStart, 1)
                    Dim sunymLen As String = ChgStringMap.Substring(len, 1)
                    ' Random key index, written as the third output character so ChgDecString can
                    ' read it back. Because of it the same input encodes differently each time.
                    Dim hasyuWari As Integer = r.Next(0, maplen)
                    Dim hasyuStart As String = ChgStringMap.Substring(hasyuWari, 1)
                    Dim result As String = ""
                    Dim total As Integer = 0
                    Dim j As Integer
                    For j = 0 To len - 1
                        Dim c As Integer = ChgStringMap.IndexOf(inp.Substring(j, 1))
                        ' A character missing from the map ends the loop early, so j stays below
                        ' len and the result stays "".
                        If c < 0 Then Exit For
                        ' VB applies + before And, so this is (hasyuWari + j) And (maplen - 1), a
                        ' per-position mask that ChgDecString rebuilds in the same way.
                        Dim p As Integer = hasyuWari + j And maplen - 1
                        Dim r2 As Integer = c Xor p
                        Dim ss As String = ChgStringMap.Substring(r2, 1)
                        result += ss
                        ' The checksum sums the original map indices; ChgDecString sums its
                        ' decoded indices and compares the two.
                        total = total + c
                    Next
                    ' After a loop that runs to the end, j equals len; an early Exit For leaves it
                    ' smaller.
                    If j >= len Then
                        Dim tsave As Integer = total And maplen - 1
                        Dim tsaveStr As String = ChgStringMap.Substring(tsave, 1)
                        ret = sunymStart & sunymLen & hasyuStart & result & tsaveStr
                    End If
                End If
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Reverses ChgEncString. It reads the key index from the third character, XORs each middle
        ''' character back, and returns the text only if the recomputed checksum matches the last
        ''' character. Otherwise it returns "".
        ''' </summary>
        Public Shared Function ChgDecString(inp As String) As String
            'OK:string.Substring,string.Remove,string.Insert
            'NG:系漢字使用=>string.IndexOf,string.Trim,string.Replace,string.PadLeft(),string.PadRight()
            Dim ret As String = ""
            If inp IsNot Nothing Then
                Dim len As Integer = inp.Length
                Dim maplen As Integer = ChgStringMap.Length
                ' At least five characters (three header, one checksum, one payload) and at most
                ' maplen+3.
                If len > 4 And len < maplen + 4 Then
                    Dim r As New Random
                    '符号定義定数
                    Dim sunymStartStr As String = inp.Substring(0, 1)
                    Dim sunymStart As Integer = ChgStringMap.IndexOf(sunymStartStr)
                    Dim sunymLenStr As String = inp.Substring(1, 1)
                    Dim sunymLen As Integer = ChgStringMap.IndexOf(sunymLenStr)
                    Dim hasyuWariStr As String = inp.Substring(2, 1)
                    Dim hasyuWari As Integer = ChgStringMap.IndexOf(hasyuWariStr)
                    ' The payload between the three-character header and the final checksum
                    ' character.
                    Dim inbuf As String = inp.Substring(3, len - 4)
                    Dim ilen As Integer = inbuf.Length
                    Dim tsaveStr As String = inp.Substring(len - 1, 1)
                    Dim tsave As Integer = ChgStringMap.IndexOf(tsaveStr)
                    Dim result As String = ""
                    Dim total As Integer = 0
                    ' A third character that is not in the map gives -1 and the result stays "".
                    If hasyuWari >= 0 Then
                        Dim j As Integer
                        For j = 0 To ilen - 1
                            Dim w1 As Integer = ChgStringMap.IndexOf(inbuf.Substring(j, 1))
                            If w1 < 0 Then Exit For
                            Dim p As Integer = hasyuWari + j And maplen - 1
                            ' XOR with the same p undoes the encoder: an index of 3 at p=5 was
                            ' encoded as 6, and 6 Xor 5 gives 3 again.
                            Dim r2 As Integer = w1 Xor p
                            Dim ss As String = ChgStringMap.Substring(r2, 1)
                            result += ss
                            total = total + r2
                        Next
                        If j >= ilen Then
                            ' The masked total is never negative, so a checksum character missing
                            ' from the map (index -1) never matches.
                            If (total And maplen - 1) = tsave Then
                                ret = result
                            End If
                        End If
                    End If
                End If
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Today's local date with the time set to midnight.
        ''' </summary>
        Public Shared Function SysDate() As Date
            Return Now.Date
        End Function

        ''' <summary>
        ''' Validates and normalizes a date typed as a 4-digit year, a 1-2 digit month and a 1-2
        ''' digit day, each optionally followed by "/" or by 年, 月 or 日. Blank input counts as valid
        ''' and is left unchanged. On success strS is rewritten with form.
        ''' </summary>
        Public Shared Function DateCheck(ByRef strS As String, Optional form As String = "yyyy/MM/dd") As Boolean
            Dim ret As Boolean = True
            If Trim(strS) = "" Then Return ret

            Dim reg As New Regex("^(\d{4})[/年]?(\d{1,2})[/月]?(\d{1,2})[日]?$")
            Dim B() As String = Nothing
            If reg.IsMatch(strS) Then
                ' The pattern matches the whole string, so Split returns an empty string, then the
                ' three captured groups, then an empty string; B(1) to B(3) are therefore year,
                ' month and day.
                B = reg.Split(strS)
            Else
                ret = False
            End If
            Dim w_Year, w_Month, w_Day As Integer
            If ret Then
                w_Year = CInt(StrToL(B(1)))
                w_Month = CInt(StrToL(B(2)))
                w_Day = CInt(StrToL(B(3)))
                ' Year 0000 is rejected because DateTime needs 1-9999, and four digits already cap
                ' the year at 9999.
                If w_Year < 1 Then ret = False
                Select Case w_Month
                    Case 1, 3, 5, 7, 8, 10, 12
                        If w_Day < 1 OrElse w_Day > 31 Then
                            ret = False
                        End If
                    Case 4, 6, 9, 11
                        If w_Day < 1 OrElse w_Day > 30 Then
                            ret = False
                        End If
                    Case 2
                        Dim w_Last_2 As Integer
                        ' Gregorian leap rule: 1900 is divisible by 100 but not by 400, so it gets
                        ' 28 days, while 2000 gets 29.
                        If (w_Year Mod 4) <> 0 Then
                            w_Last_2 = 28
                        ElseIf (w_Year Mod 100) <> 0 Then
                            w_Last_2 = 29
                        ElseIf (w_Year Mod 400) <> 0 Then
                            w_Last_2 = 28
                        Else
                            w_Last_2 = 29
                        End If
                        If w_Day < 1 OrElse w_Day > w_Last_2 Then
                            ret = False
                        End If
                    Case Else
                        ret = False
                End Select
            End If
            If ret Then
                Dim d As New DateTime(w_Year, w_Month, w_Day)
                ' ByRef, so the caller's text changes to the padded form. Under a custom format,
                ' "/" becomes the current culture's date separator. Invalid input leaves strS
                ' untouched.
                strS = d.ToString(form)
            End If
            reg = Nothing
            Return ret
        End Function

        ''' <summary>
        ''' Month-level version of DateCheck: it accepts year plus month with optional "/", 年 or 月,
        ''' rejects months outside 1-12, and formats using day 1.
        ''' </summary>
        Public Shared Function MonthCheck(ByRef strS As String, Optional form As String = "yyyy/MM") As Boolean
            Dim ret As Boolean = True
            If Trim(strS) = "" Then Return ret

            Dim reg As New Regex("^(\d{4})[/年]?(\d{1,2})[月]?$")
            Dim w_Year, w_Month As Integer
            If reg.IsMatch(strS) Then
                Dim B() As String = reg.Split(strS)
                w_Year = CInt(StrToL(B(1)))
                w_Month = CInt(StrToL(B(2)))
            Else
                ret = False
            End If
            If ret Then
                If (w_Year < 1) OrElse (w_Month < 1) OrElse (w_Month > 12) Then
                    ret = False
                End If
            End If
            If ret Then
                Dim d As New DateTime(w_Year, w_Month, 1)
                strS = d.ToString(form)
            End If
            reg = Nothing
            Return ret
        End Function

        ''' <summary>
        ''' Accepts H:mm:ss or H:mm with optional colons and normalizes strS with form, for example
        ''' "12345" becoming "01:23" under the default "HH:mm". Blank input is valid and unchanged.
        ''' </summary>
        Public Shared Function TimeCheck(ByRef strS As String, Optional form As String = "HH:mm") As Boolean
            Dim ret As Boolean = True
            If Trim(strS) = "" Then Return ret

            Dim reg1 As New Regex("^(\d{1,2})[:]?(\d{2})[:]?(\d{2})$")
            Dim reg2 As New Regex("^(\d{1,2})[:]?(\d{2})$")
            Dim w_Hour, w_Minute, w_Second As Integer
            ' The three-part pattern is tried first, so "123456" reads as 12:34:56. "930" matches
            ' only the two-part pattern and becomes 09:30.
            If reg1.IsMatch(strS) Then
                Dim B() As String = reg1.Split(strS)
                w_Hour = CInt(StrToL(B(1)))
                w_Minute = CInt(StrToL(B(2)))
                w_Second = CInt(StrToL(B(3)))
            ElseIf reg2.IsMatch(strS) Then
                Dim B() As String = reg2.Split(strS)
                w_Hour = CInt(StrToL(B(1)))
                w_Minute = CInt(StrToL(B(2)))
                w_Second = 0
            Else
                ret = False
            End If
            If ret Then
                If w_Hour < 0 OrElse w_Hour > 23 Then ret = False
                If w_Minute < 0 OrElse w_Minute > 59 Then ret = False
                If w_Second < 0 OrElse w_Second > 59 Then ret = False
            End If
            If ret Then
                ' The fixed date only carries the time into DateTime for formatting; the default
                ' form drops seconds.
                Dim d As New DateTime(1900, 1, 1, w_Hour, w_Minute, w_Second)
                strS = d.ToString(form)
            End If
            reg1 = Nothing
            reg2 = Nothing
            Return ret
        End Function

        ''' <summary>
        ''' 標準Rijndael暗号クラスで文字列をAES256暗号化する
        ''' </summary>
        ''' <param name="key">暗号化キー文字列</param>
        ''' <param name="data">暗号化文字列</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function AES256Enc(key As String, data As String) As String
            Dim outdata As String = ""
            Dim obuf As New List(Of Byte)
            Dim ibuf() As Byte = EncAES.GetBytes(data)
            Dim kbuf() As Byte = Encoding.ASCII.GetBytes(key)
            Dim hkey() As Byte
            Using rd As New SHA256Managed()
                hkey = rd.ComputeHash(kbuf)
            End Using
            Using aes As New RijndaelManaged()
                aes.KeySize = 256
                aes.BlockSize = 128
                aes.Mode = CipherMode.CBC
                ' Zero padding adds no length marker, so the decrypt side removes every trailing
                ' zero byte or NUL character, including ones that belonged to the original data.
                aes.Padding = PaddingMode.Zeros
                aes.Key = hkey
                ' A new random IV on each call makes equal inputs encrypt differently; it is
                ' stored at the front of the output.
                aes.GenerateIV()
                obuf.AddRange(aes.IV)
                Using encrypt As ICryptoTransform = aes.CreateEncryptor(aes.Key, aes.IV)
                    obuf.AddRange(encrypt.TransformFinalBlock(ibuf, 0, ibuf.Length))
                End Using
            End Using
            If obuf.Count > 0 Then
                outdata = Convert.ToBase64String(obuf.ToArray())
            End If
            Return outdata
        End Function

        ''' <summary>
        ''' 標準Rijndael暗号クラスで文字列をAES256復号する
        ''' </summary>
        ''' <param name="key">復号キー文字列</param>
        ''' <param name="data">復号文字列</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function AES256Dec(key As String, data As String) As String
            Dim outdata As String = ""
            Dim ibuf(15) As Byte
            Dim eibuf() As Byte = Convert.FromBase64String(data)
            If eibuf.Length <= ibuf.Length Then Return outdata
            Array.Copy(eibuf, ibuf, ibuf.Length)
            Dim kbuf() As Byte = Encoding.ASCII.GetBytes(key)
            Dim hkey() As Byte
            Using rd As New SHA256Managed()
                hkey = rd.ComputeHash(kbuf)
            End Using
            Dim obuf() As Byte
            Using aes As New RijndaelManaged()
                aes.KeySize = 256
                aes.BlockSize = 128
                aes.Mode = CipherMode.CBC
                aes.Padding = PaddingMode.Zeros
                aes.Key = hkey
                aes.IV = ibuf
                Using decrypt As ICryptoTransform = aes.CreateDecryptor(aes.Key, aes.IV)
                    ' The bytes after the IV must form whole 16-byte blocks, which is what
                    ' AES256Enc produces.
                    obuf = decrypt.TransformFinalBlock(eibuf, 16, eibuf.Length - 16)
                End Using
            End Using
            If obuf.Length > 0 Then
                ' Decoding uses the same Shift-JIS encoding as AES256Enc; TrimEnd then removes the
                ' zero padding as NUL characters.
                outdata = EncAES.GetString(obuf).TrimEnd(ChrW(0))
            End If
            Return outdata
        End Function

        ''' <summary>
        ''' 標準Rijndael暗号クラスでバイナリをAES256復号する
        ''' </summary>
        ''' <param name="key">復号キー文字列</param>
        ''' <param name="mbyte">復号バイナリ</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function AES256Dec(key As String, mbyte() As Byte) As Byte()
            Dim outdata() As Byte = {}
            Dim ibuf(15) As Byte
            If mbyte.Length <= ibuf.Length Then Return outdata
            Array.Copy(mbyte, ibuf, ibuf.Length)
            Dim kbuf() As Byte = Encoding.ASCII.GetBytes(key)
            Dim hkey() As Byte
            Using rd As New SHA256Managed()
                hkey = rd.ComputeHash(kbuf)
            End Using
            Using aes As New RijndaelManaged()
                aes.KeySize = 256
                aes.BlockSize = 128
                aes.Mode = CipherMode.CBC
                aes.Padding = PaddingMode.Zeros
                aes.Key = hkey
                aes.IV = ibuf
                Using decrypt As ICryptoTransform = aes.CreateDecryptor(aes.Key, aes.IV)
                    outdata = decrypt.TransformFinalBlock(mbyte, ibuf.Length, mbyte.Length - ibuf.Length)
                End Using
            End Using
            '0詰めさせているので0のデータは削除する
            Dim i As Integer
            ' Finds the last non-zero byte: for 32 bytes whose last 5 are zero, i ends at 26 and
            ' the array is cut to 27. If every byte is zero, i ends at -1 and the array becomes
            ' empty.
            For i = outdata.Length - 1 To 0 Step -1
                If outdata(i) <> 0 Then
                    Exit For
                End If
            Next
            If (i + 1) < outdata.Length Then
                Array.Resize(outdata, i + 1)
            End If
            Return outdata
        End Function

        ''' <summary>ベクトルの生成</summary>
        Public Shared Function CreateVector(slen As Integer) As String
            Dim ret As String = ""
            Dim clen As Integer = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ".Length
            If slen <= 0 Then Return ret
            ' Indexes run from 1 to slen; element 0 is never filled.
            Dim nVectW((slen)) As Integer
            Dim i As Integer
            Randomize()
            For i = 1 To slen
                ' Rnd lies in [0,1), so Int(Rnd()*clen)+1 is always a valid 1-based position from
                ' 1 to clen.
                nVectW(i) = Asc(Mid$("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Int(Rnd() * clen) + 1, 1))
            Next i
            For i = 1 To slen
                ret = ret & Chr(nVectW(i))
            Next i
            Return ret
        End Function

        ''' <summary>ログファイルを書き込む</summary>
        Public Shared Sub LogPut(LogProg As String, LogStr As String)
            If MyLogName = "" Then Exit Sub
            ' One file per day: a prefix "app" produces "app" + yyyyMMdd + ".txt", appended to as
            ' the day goes on.
            Dim filnam As String = MyLogName & Format(Now, "yyyyMMdd") & ".txt"
            Dim dspdata As String = String.Format("{0:yyyy/MM/dd-HH:mm:ss}:[{1}] {2}", Now, LogProg, LogStr)
            SyncLock syncLog
                Try
                    ' Opened in append mode and closed after each line, so the file is not held
                    ' open between calls.
                    Using sw As New StreamWriter(filnam, True, ENCODE_SJIS)
                        Try
                            sw.WriteLine(dspdata)
                            sw.Flush()
                        Finally
                            sw.Close()
                        End Try
                    End Using
                Catch ex As Exception
                End Try
            End SyncLock
        End Sub

        ''' <summary>メッセージBOX</summary>
        Public Shared Function MesDisp(kubMes As MesKubun, strMes As String, strTitle As String) As DialogResult
            Dim Dresult As DialogResult = DialogResult.OK
            Select Case kubMes
                Case MesKubun.Info     'メッセージ（情報）
                    Dim result As DialogResult = MessageBox.Show(strMes, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case MesKubun.Warning    'メッセージ（警告）
                    Dim result As DialogResult = MessageBox.Show(strMes, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case MesKubun.Err    'メッセージ（エラー）
                    Dim result As DialogResult = MessageBox.Show(strMes, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case MesKubun.QuesYes    'メッセージ（問合せ）
                    Dresult = MessageBox.Show(strMes, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case MesKubun.QuesNo    'メッセージ（問合せ）
                    Dresult = MessageBox.Show(strMes, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case MesKubun.QuesWarning    'メッセージ（問合せ・警告）
                    Dresult = MessageBox.Show(strMes, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            End Select
            Return Dresult
        End Function

        ''' <summary>
        ''' ユーザーへの通知レベルを返します。
        ''' </summary>
        ''' <param name="ret"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetMesKubun(ret As RetCode) As MesKubun
            Dim cd As MesKubun = MesKubun.Info
            If ret > RetCode.Success Then
                cd = MesKubun.Warning
            ElseIf ret < 0 Then
                cd = MesKubun.Err
            End If
            Return cd
        End Function

        ''' <summary>
        ''' DB接続処理で発生した例外に対処します。
        ''' </summary>
        ''' <param name="aplEx"></param>
        ''' <param name="strDBno"></param>
        ''' <param name="strLog"></param>
        ''' <param name="strMes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DBError(aplEx As Exception, strDBno As String, ByRef strLog As String, ByRef strMes As String) As Integer
            Dim ret As Integer = 0
            If aplEx Is Nothing = False Then
                Dim errmsg As String = ""
                If String.IsNullOrEmpty(aplEx.Message) = False Then
                    ' CRLF becomes ";" so the message stays on one line inside the log entry and
                    ' the dialog.
                    errmsg = Replace(aplEx.Message, vbCrLf, ";")
                End If
                strLog = String.Format("DBAccess-Error({0}):<{1}>{2}{3}{4}",
                                        strDBno, aplEx.[GetType]().ToString(), errmsg, vbCrLf, aplEx.StackTrace)
                strMes = String.Format("データへのアクセスに失敗しました。{0}({1})<{2}>{0}[{3}]",
                                       vbCrLf, strDBno, aplEx.[GetType]().ToString(), errmsg)
                ret = RetCode.Exception
            End If
            Return ret
        End Function

        ''' <summary>
        ''' DBアクセスで得られたSqlExceptionの内容をログ格納、メッセージ表示するメッセージへ格納します。
        ''' </summary>
        ''' <param name="sqlEx"></param>
        ''' <param name="strDBno"></param>
        ''' <param name="strLog"></param>
        ''' <param name="strMes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DBError(sqlEx As SqlClient.SqlException, strDBno As String, ByRef strLog As String, ByRef strMes As String) As Integer
            Dim ret As Integer = 0
            If sqlEx Is Nothing = False Then
                Dim errmsg As String = ""
                If String.IsNullOrEmpty(sqlEx.Message) = False Then
                    errmsg = Replace(sqlEx.Message, vbCrLf, ";")
                End If
                strLog = String.Format("DBAccess-Error({0}):[{1}:{2}]{3}{4}{5}",
                                        strDBno, sqlEx.ErrorCode, sqlEx.Number, errmsg, vbCrLf, sqlEx.StackTrace)
                If sqlEx.Number = 1222 Then
                    strMes = String.Format("データへのアクセスに失敗しました。再試行して下さい。{0}[({1})データロック中]",
                                           vbCrLf, strDBno)
                    ret = RetCode.TimeOut
                Else
                    strMes = String.Format("データへのアクセスに失敗しました。{0}({1})<{2}>[{3}]",
                                           vbCrLf, strDBno, sqlEx.Number, errmsg)
                    ret = RetCode.SQLException
                End If
            End If
            Return ret
        End Function

        ''' <summary>
        ''' 値を返さないストアドプロシージャの実行コード（resCode)から発生した例外に対処します。
        ''' </summary>
        ''' <param name="resCode"></param>
        ''' <param name="strDBno"></param>
        ''' <param name="strLog"></param>
        ''' <param name="strMes"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DBError(resCode As Integer, strDBno As String, ByRef strLog As String, ByRef strMes As String) As Integer
            Dim ret As Integer = 0
            Select Case resCode
                Case SPRetCode.NoData
                    strLog = String.Format("DBAccess-Error({0}):該当データなし", strDBno)
                    strMes = String.Format("データへのアクセスに失敗しました。{1}[({0})該当するデータはありません。]", strDBno, vbCrLf)
                    ret = RetCode.NoData
                Case SPRetCode.KeyExists
                    strLog = String.Format("DBAccess-Error({0}):キー既存", strDBno)
                    strMes = String.Format("データへのアクセスに失敗しました。再試行して下さい。{1}[({0})既にキーが存在します。]", strDBno, vbCrLf)
                    ret = RetCode.ReTry
                Case SPRetCode.KeyOverlap
                    strLog = String.Format("DBAccess-Error({0}):キー重複", strDBno)
                    strMes = String.Format("データへのアクセスに失敗しました。再試行して下さい。{1}[({0})キーが重複しています。]", strDBno, vbCrLf)
                    ret = RetCode.ReTry
                Case SPRetCode.ExecuteErr
                    strLog = String.Format("DBAccess-Error({0}):処理不可", strDBno)
                    strMes = String.Format("データへのアクセスに失敗しました。再試行して下さい。{1}[({0})処理出来ません。]", strDBno, vbCrLf)
                    ret = RetCode.ReTry
                Case SPRetCode.ParamErr
                    strLog = String.Format("DBAccess-Error({0}):パラメータ不適当", strDBno)
                    strMes = String.Format("データへのアクセスに失敗しました。{1}[({0})パラメータが不適当です。]", strDBno, vbCrLf)
                    ret = RetCode.SQLExecuteError
                Case SPRetCode.KeyCreateErr
                    strLog = String.Format("DBAccess-Error({0}):キー発行不可", strDBno)
                    strMes = String.Format("データへのアクセスに失敗しました。{1}[({0})キーを発行出来ません。]", strDBno, vbCrLf)
                    ret = RetCode.SQLExecuteError
            End Select
            Return ret
        End Function

        ''' <summary>
        ''' SQL DB FieldオブジェクトのNumeric型を文字列に変換する
        ''' </summary>
        ''' <param name="num">Numeric型項目</param>
        ''' <param name="format">書式</param>
        ''' <param name="nullvalue">Nullの場合の取扱い</param>
        ''' <returns></returns>
        ''' <remarks>Nullの場合は第二引数が優先、第二引数が指定されていない場合は空文字</remarks>
        Public Shared Function SQLNumToStr(num As Object, format As String, Optional nullvalue As String = "") As String
            Dim ret As String = ""
            If Not num Is DBNull.Value Then
                ret = CDec(num).ToString(format)
            Else
                ret = nullvalue
            End If
            Return ret
        End Function

        ''' <summary>
        ''' SQL DB FieldオブジェクトのDate型を文字列に変換する
        ''' </summary>
        ''' <param name="day">Date型項目</param>
        ''' <param name="format">書式</param>
        ''' <returns></returns>
        ''' <remarks>Nullの場合は空文字</remarks>
        Public Shared Function SQLDateToStr(day As Object, format As String) As String
            Dim ret As String = ""
            If Not day Is DBNull.Value Then
                If TypeOf (day) Is TimeSpan Then
                    ret = CType(day, TimeSpan).ToString(format)
                Else
                    ret = CDate(day).ToString(format)
                End If
            End If
            Return ret
        End Function

        ''' <summary>
        ''' 数値を掛ける処理
        ''' </summary>
        ''' <param name="num1"></param>
        ''' <param name="num2"></param>
        ''' <returns></returns>
        ''' <remarks>掛けた値でオーバーフローする場合は０</remarks>
        Public Shared Function ProductInt(num1 As Integer, num2 As Integer) As Integer
            Dim outVal As Integer = 0
            If Integer.TryParse(CStr(num1 * CLng(num2)), outVal) = False Then
                outVal = 0
            End If
            Return outVal
        End Function

        ''' <summary>
        ''' コネクション文字列を組み立てます。
        ''' </summary>
        ''' <param name="insNM">インスタンス名</param>
        ''' <param name="dbNM">データベース名</param>
        ''' <param name="userNM">ユーザー名</param>
        ''' <param name="passNM">パスワード</param>
        ''' <returns></returns>
        ''' <remarks>ユーザー名とパスワード両方が未設定である場合、統合認証を行う</remarks>
        Public Shared Function ConnectionString(insNM As String, dbNM As String, userNM As String, passNM As String) As String
            Dim ret As String = ""
            If insNM <> "" AndAlso dbNM <> "" Then
                If userNM <> "" AndAlso passNM <> "" Then
                    ret = String.Format("Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password={3}",
                                        insNM, dbNM, userNM, passNM)
                Else
                    ret = String.Format("Data Source={0};Initial Catalog={1};Integrated Security=True",
                                        insNM, dbNM)
                End If
            End If
            Return ret
        End Function

        ''' <summary>
        ''' Likeへ渡す値に必要なエスケープ処理を行い、前後に%を付加する
        ''' </summary>
        ''' <param name="moji">%, _, [をエスケープ処理する文字列</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function SQLEscapeForLike(moji As String) As String
            Dim ret As String = Regex.Replace(moji, "[%_\[]", "[$0]")
            Return String.Format("%{0}%", ret)
        End Function

        ''' <summary>
        ''' 数値の伝票Noを表示用文字列に変換します。
        ''' </summary>
        ''' <param name="no">伝票No</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function DenNoToStr(no As Integer) As String
            Dim ret As String = ""
            If no > 0 Then
                ret = String.Format("{0:00}-{1}", no \ 10000000, no Mod 10000000)
            End If
            Return ret
        End Function

        ''' <summary>
        ''' 表示用文字列の伝票Noを数値に変換します。
        ''' </summary>
        ''' <param name="nostr">伝票No</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function StrToDenNo(nostr As String) As Integer
            Dim ret As Integer = 0
            If String.IsNullOrEmpty(nostr) = False Then
                Dim len As Integer = nostr.Length
                If len <= 10 Then
                    Dim pos As Integer = nostr.IndexOf("-")
                    If pos >= 0 Then
                        If pos > 0 AndAlso pos < (len - 1) Then
                            Dim d1 As Integer = CInt(StrToL(nostr.Substring(0, pos)))
                            Dim d2 As Integer = CInt(StrToL(nostr.Substring(pos + 1)))
                            ret = d1 * 10000000 + d2
                        End If
                    ElseIf len > 2 Then
                        Dim d1 As Integer = CInt(StrToL(nostr.Substring(0, 2)))
                        Dim d2 As Integer = CInt(StrToL(nostr.Substring(2)))
                        ret = d1 * 10000000 + d2
                    End If
                End If

            End If
            Return ret
        End Function

        ''' <summary>
        ''' 表示用郵便番号をデータベース格納用string配列に変換します。
        ''' </summary>
        ''' <param name="ystr">郵便番号文字列</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetYubinArray(ystr As String) As String()
            Dim sret() As String = {"", ""}
            If String.IsNullOrEmpty(ystr) = False Then
                Dim ss() As String = ystr.Split("-"c)
                If ss.Length > 0 Then sret(0) = ss(0)
                If ss.Length > 1 Then sret(1) = ss(1)
            End If
            Return sret
        End Function

        ''' <summary>
        ''' 郵便番号の２つのテキスト項目を、[xxxxxx-xxxx]形式の郵便番号にまとめます。
        ''' </summary>
        ''' <param name="ystr1">郵便番号前半</param>
        ''' <param name="ystr2">郵便番号後半</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetYubinString(ystr1 As String, ystr2 As String) As String
            Dim sret As String = ""
            If String.IsNullOrEmpty(ystr1) = False OrElse
               String.IsNullOrEmpty(ystr2) = False Then
                sret = String.Format("{0}-{1}", Trim(ystr1), Trim(ystr2))
            End If
            Return sret
        End Function

        ''' <summary>
        ''' 実行ファイルフォルダを取得します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetExeFolder() As String
            Dim exePath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
            Dim exeFolder As String = System.IO.Path.GetDirectoryName(exePath)
            Return exeFolder
        End Function

        ''' <summary>
        ''' 戻りパラメータ［戻りコード］を持たないストアドプロシージャの実行コード
        ''' </summary>
        Public Enum SPRetCode As Integer
            Success = 0
            NoData = 1
            KeyExists = 2
            KeyOverlap = 3
            ExecuteErr = 4
            ParamErr = -1
            KeyCreateErr = -2
        End Enum

        ''' <summary>
        ''' ストアドプロシージャの処理区分（追加、修正、削除）
        ''' </summary>
        Public Enum SPSyori As Integer
            <[Alias]("追加")>
            SinkiTouroku
            <[Alias]("修正")>
            Touroku
            <[Alias]("削除")>
            Sakujyo
        End Enum

    End Class
End Namespace
