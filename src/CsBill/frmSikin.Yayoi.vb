' Handles three form operations: checking a settlement deletion, exporting selected list entries
' as a journal-entry CSV file, and toggling a record's confirmation flag in the database.
' CheckInput_Sikiri refuses the deletion when a later settlement exists, then asks the user to
' confirm. PutYayoi walks the indices in aryNo over aryItiran and uses SetKazeiKubun and
' SetCSVString to turn each entry into one quoted 26-column row in actFileName. UpdateFlag reads
' the current BS row, finds the matching aryItiran entry, flips the flag in one SQL transaction
' and then copies the new value into that entry. PutYayoi and UpdateFlag report their outcome
' through a returned CsBillException instead of throwing.
Imports ElreNix.DalbedexFuncClass
Imports CsBill.CsBillFuncClass
Imports CsBill.CsBillCommonClass

Imports System.Data.SqlClient
Imports System.IO

Namespace CsBill
Partial Public Class frmSikin
    Inherits CsBill.frmBase

    ''' <summary>
    ''' Runs the checks before a settlement action. Only delete mode can succeed; every other mode
    ''' returns Abort. Success needs both that no later settlement blocks the deletion and that the
    ''' user answers Yes.
    ''' </summary>
    Private Function CheckInput_Sikiri(smode As SPSyori) As RetCode
        Dim ret As RetCode = RetCode.Success

        ' Collects every validation message so they can be shown together in one dialog.
        Dim aryEM As New List(Of String)

        GetAlias(GetType(SPSyori), smode)

        Select Case smode
            Case SPSyori.Sakujyo
                '削除処理
                With ActiveData
                    Dim noukaCode As Integer = .Nouka.Code
                    Dim edate As Date = Nothing
                    Dim tDR As DataRow = Nothing
                    ' Fetches a settlement row for this nouka, whose 終了日 is compared below. When
                    ' no row comes back, edate stays Nothing, which for a Date is its minimum
                    ' value, so the comparison cannot fail and the check moves on to the prompt.
                    tDR = GetSikiri(noukaCode, Nothing, False, True)
                    If tDR IsNot Nothing Then
                        edate = tDR.Item("終了日")
                    End If
                    ' A stored end date later than the active record's end date means newer
                    ' settlement data follows it, so the deletion is refused. Equal dates pass.
                    If edate > .Sikiri.Syuryobi Then
                        ret = RetCode.Err
                        aryEM.Add("対象データ以降の仕切データが存在するため、削除出来ません。")
                    End If
                    ' Messages are joined one per line. Showing them skips the confirmation dialog
                    ' and leaves ret as Err.
                    If aryEM.Count > 0 Then
                        MesDisp(MesKubun.Warning, Join(aryEM.ToArray, vbCrLf), "実行エラー")
                        Exit Select
                    End If
                    Dim tmes As String = "削除してよろしいですか？"
                    Dim res As DialogResult = MesDisp(MesKubun.QuesYes,
                                                 tmes, "実行確認")
                    ' Any answer other than Yes becomes Abort, so the caller can tell a user
                    ' cancellation apart from a validation error.
                    If res <> Windows.Forms.DialogResult.Yes Then
                        ret = RetCode.Abort
                    End If
                End With
            Case Else
                ret = RetCode.Abort
        End Select

        ' Any result other than Success, whether an error or a cancel, moves focus back to
        ' FocusInput so the user can keep editing.
        If ret <> RetCode.Success Then
            FocusInput.Focus()
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Builds one CSV line for each selected entry whose kind and detail object allow it, and
    ''' writes the lines to actFileName. Entries that produce no columns are skipped silently. The
    ''' outcome, with a log text and a user message, comes back as a CsBillException.
    ''' </summary>
    Private Function PutYayoi() As CsBillException
        Dim ret As RetCode = RetCode.Success

        Dim fncName As String = ""
        Dim msg As String = ""
        Dim ex As Exception = Nothing

        Dim line0 As String = ""
        Dim ary As New List(Of String)
        Dim i As Integer
        Dim tAD As ItiranClass
        Dim kakSTR As String
        Dim cnt As Integer = 0

        Try
            ' Append is False, so an existing file is overwritten. Text is encoded with
            ' ENCODE_SJIS. Any failure while opening or writing lands in the outer Catch.
            Using stw = New StreamWriter(actFileName, False, ENCODE_SJIS)
                Try
                    ' aryNo holds indices into aryItiran. Only those entries are exported, in the
                    ' order aryNo gives.
                    For Each i In aryNo
                        tAD = aryItiran(i)
                        ' ary is reused for every entry, so it is cleared first. An entry that
                        ' adds nothing leaves ary empty and writes no line.
                        ary.Clear()

                        ' Every kind builds the same 14 body columns: the date; six debit columns
                        ' (account, sub-account, department, tax class, amount, tax); six credit
                        ' columns in the same order; and the memo.
                        Select Case tAD.Kubun
                            ' Sale: receivables are debited, with the product name as sub-account
                            ' and no tax. The product's credit account takes the computed tax
                            ' class and the tax amount.
                            Case ENUM_SYORI.Uriage
                                If tAD.Uriage IsNot Nothing Then
                                    With tAD
                                        ary.Add(SetCSVString(.DispHiduke))  'T2000.伝票日付
                                        ary.Add(SetCSVString("売掛金"))     'T2000.借方科目名称
                                        ary.Add(SetCSVString(.Syohin.Name)) 'T2000.借方補助科目名称
                                        ary.Add(SetCSVString(""))   'T2000.借方部門名称
                                        ary.Add(SetCSVString("対象外"))             'T2000.借方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.借方金額
                                        ary.Add(SetCSVString("0"))     'T2000.借方消費税額
                                        ary.Add(SetCSVString(.Syohin.KamokuKasi))  'T2000.貸方科目名称
                                        ary.Add(SetCSVString(.Syohin.HojyoKasi))    'T2000.貸方補助科目名称
                                        ary.Add(SetCSVString(""))    'T2000.貸方部門名称
                                        kakSTR = SetKazeiKubun(.Kubun, .Syohin.ZeiKubun, .Uriage.Zeiritu)
                                        ary.Add(SetCSVString(kakSTR))  'T2000.貸方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.貸方金額
                                        ary.Add(SetCSVString(SQLNumToStr(.DispSyohizei, "0", ""))) 'T2000.貸方消費税額
                                        ary.Add(SetCSVString(.Tekiyo))  'T2000.摘要
                                    End With
                                End If
                            ' Purchase mirrors the sale: the product's debit accounts carry the
                            ' tax class and tax, and payables are credited with the product name
                            ' as sub-account. Its data also comes from the Uriage object, so a
                            ' purchase without one is skipped.
                            Case ENUM_SYORI.Siire
                                If tAD.Uriage IsNot Nothing Then
                                    With tAD
                                        ary.Add(SetCSVString(.DispHiduke))  'T2000.伝票日付
                                        ary.Add(SetCSVString(.Syohin.KamokuKari))     'T2000.借方科目名称
                                        ary.Add(SetCSVString(.Syohin.HojyoKari)) 'T2000.借方補助科目名称
                                        ary.Add(SetCSVString(""))   'T2000.借方部門名称
                                        kakSTR = SetKazeiKubun(.Kubun, .Syohin.ZeiKubun, .Uriage.Zeiritu)
                                        ary.Add(SetCSVString(kakSTR))  'T2000.借方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.借方金額
                                        ary.Add(SetCSVString(SQLNumToStr(.DispSyohizei, "0", ""))) 'T2000.借方消費税額
                                        ary.Add(SetCSVString("買掛金"))     'T2000.貸方科目名称
                                        ary.Add(SetCSVString(.Syohin.Name))  'T2000.貸方補助科目名称
                                        ary.Add(SetCSVString(""))    'T2000.貸方部門名称
                                        ary.Add(SetCSVString("対象外"))             'T2000.貸方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.貸方金額
                                        ary.Add(SetCSVString("0"))     'T2000.貸方消費税額
                                        ary.Add(SetCSVString(.Tekiyo))  'T2000.摘要
                                    End With
                                End If
                            ' Receipt: the account named by KozaName is debited and receivables
                            ' are credited. Neither side carries tax.
                            Case ENUM_SYORI.Nyukin
                                If tAD.Nyukin IsNot Nothing Then
                                    With tAD
                                        ary.Add(SetCSVString(.DispHiduke))  'T2000.伝票日付
                                        ary.Add(SetCSVString(.Nyukin.KozaName))     'T2000.借方科目名称
                                        ary.Add(SetCSVString(""))   'T2000.借方補助科目名称
                                        ary.Add(SetCSVString(""))             'T2000.借方部門名称
                                        ary.Add(SetCSVString("対象外"))             'T2000.借方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.借方金額
                                        ary.Add(SetCSVString("0"))     'T2000.借方消費税額
                                        ary.Add(SetCSVString("売掛金"))     'T2000.貸方科目名称
                                        ary.Add(SetCSVString(""))    'T2000.貸方補助科目名称
                                        ary.Add(SetCSVString(""))    'T2000.貸方部門名称
                                        ary.Add(SetCSVString("対象外"))             'T2000.貸方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.貸方金額
                                        ary.Add(SetCSVString("0"))     'T2000.貸方消費税額
                                        ary.Add(SetCSVString(.Tekiyo))  'T2000.摘要
                                    End With
                                End If
                            ' Payment: the reverse of a receipt. Payables are debited and the
                            ' account named by KozaName is credited.
                            Case ENUM_SYORI.Syukin
                                If tAD.Nyukin IsNot Nothing Then
                                    With tAD
                                        ary.Add(SetCSVString(.DispHiduke))  'T2000.伝票日付
                                        ary.Add(SetCSVString("買掛金"))     'T2000.借方科目名称
                                        ary.Add(SetCSVString(""))   'T2000.借方補助科目名称
                                        ary.Add(SetCSVString(""))             'T2000.借方部門名称
                                        ary.Add(SetCSVString("対象外"))             'T2000.借方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.借方金額
                                        ary.Add(SetCSVString("0"))     'T2000.借方消費税額
                                        ary.Add(SetCSVString(.Nyukin.KozaName))     'T2000.貸方科目名称
                                        ary.Add(SetCSVString(""))    'T2000.貸方補助科目名称
                                        ary.Add(SetCSVString(""))    'T2000.貸方部門名称
                                        ary.Add(SetCSVString("対象外"))             'T2000.貸方税区分
                                        ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.貸方金額
                                        ary.Add(SetCSVString("0"))     'T2000.貸方消費税額
                                        ary.Add(SetCSVString(.Tekiyo))  'T2000.摘要
                                    End With
                                End If
                            ' IsAzukari sets the direction of an account entry. True books it like
                            ' a receipt (account debited, receivables credited). False books it
                            ' like a payment (payables debited, account credited).
                            Case ENUM_SYORI.Kouza
                                If tAD.Koza IsNot Nothing Then
                                    With tAD
                                        ary.Add(SetCSVString(.DispHiduke))  'T2000.伝票日付
                                        If .Koza.IsAzukari Then
                                            ary.Add(SetCSVString(.Koza.KozaName))     'T2000.借方科目名称
                                            ary.Add(SetCSVString(""))   'T2000.借方補助科目名称
                                            ary.Add(SetCSVString(""))             'T2000.借方部門名称
                                            ary.Add(SetCSVString("対象外"))             'T2000.借方税区分
                                            ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.借方金額
                                            ary.Add(SetCSVString("0"))     'T2000.借方消費税額
                                            ary.Add(SetCSVString("売掛金"))     'T2000.貸方科目名称
                                            ary.Add(SetCSVString(""))    'T2000.貸方補助科目名称
                                            ary.Add(SetCSVString(""))    'T2000.貸方部門名称
                                            ary.Add(SetCSVString("対象外"))             'T2000.貸方税区分
                                            ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.貸方金額
                                            ary.Add(SetCSVString("0"))     'T2000.貸方消費税額
                                        Else
                                            ary.Add(SetCSVString("買掛金"))     'T2000.借方科目名称
                                            ary.Add(SetCSVString(""))   'T2000.借方補助科目名称
                                            ary.Add(SetCSVString(""))             'T2000.借方部門名称
                                            ary.Add(SetCSVString("対象外"))             'T2000.借方税区分
                                            ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.借方金額
                                            ary.Add(SetCSVString("0"))     'T2000.借方消費税額
                                            ary.Add(SetCSVString(.Koza.KozaName))     'T2000.貸方科目名称
                                            ary.Add(SetCSVString(""))    'T2000.貸方補助科目名称
                                            ary.Add(SetCSVString(""))    'T2000.貸方部門名称
                                            ary.Add(SetCSVString("対象外"))             'T2000.貸方税区分
                                            ary.Add(SetCSVString(.DispKingaku.ToString()))     'T2000.貸方金額
                                            ary.Add(SetCSVString("0"))     'T2000.貸方消費税額
                                        End If
                                        ary.Add(SetCSVString(.Tekiyo))  'T2000.摘要
                                    End With
                                End If
                            ' Any other kind, such as settlements, adds no columns and so produces
                            ' no line.
                            Case Else

                        End Select

                        ' Wraps the 14 body columns with 3 leading and 9 trailing columns, 26 in
                        ' total. Every value is quoted, including the constants "2000" and "0".
                        ' The last column carries DispNouka.
                        If ary.Count > 0 Then
                            ary.Insert(0, SetCSVString("2000"))            'T2000.識別フラグ
                            ary.Insert(1, SetCSVString(""))            'T2000.処理区分
                            ary.Insert(2, SetCSVString(""))            'T2000.伝票No
                            ary.Add(SetCSVString(""))             'T2000.証憑No
                            ary.Add(SetCSVString(""))             'T2000.伝票摘要コード
                            ary.Add(SetCSVString("0"))             'T2000.ユーザー仕訳コード
                            ary.Add(SetCSVString(""))             'T2000.借方通貨名称
                            ary.Add(SetCSVString(""))             'T2000.借方為替相場
                            ary.Add(SetCSVString(""))             'T2000.貸方通貨名称
                            ary.Add(SetCSVString(""))             'T2000.貸方為替相場
                            ary.Add(SetCSVString("NO"))             'T2000.行no
                            ary.Add(SetCSVString(tAD.DispNouka))             'T2000.付箋
                            line0 = String.Join(",", ary.ToArray)
                            stw.WriteLine(line0)
                            ' cnt counts only the lines actually written, so it can be smaller
                            ' than aryNo.Count when entries were skipped. The success log reports
                            ' both numbers.
                            cnt += 1
                        End If
                    Next
                    stw.Flush()
                Finally
                    stw.Close()
                End Try
            End Using

        Catch ex1 As Exception
            ' Any exception while opening or writing marks the result as Exception. It also builds
            ' a log text and a user message that name the file, the exception type and the
            ' message.
            ret = RetCode.Exception
            fncName = String.Format("PutYayoi-Error  : <{0}>{1}{2}{3}{2}: File=[{4}]",
                                    ex1.GetType.ToString, ex1.Message, vbCrLf, ex1.StackTrace, actFileName)
            msg = String.Format("ファイルアクセスに失敗しました。{0}({1})<{2}>{0}[{3}]",
                                vbCrLf, actFileName, ex1.GetType.ToString, ex1.Message)
        End Try
        ' These texts are built only when nothing was caught, so they never replace the error
        ' texts.
        If ret = RetCode.Success Then
            fncName = String.Format("PutYayoi-Success: [{0}]データ/[{1}]データ中: File=[{2}]",
                                    cnt, aryNo.Count, actFileName)
            msg = String.Format("CSVファイルを作成しました。{0}[{1}]", vbCrLf, actFileName)
        End If

        Return New CsBillException(ret, msg, fncName, ex)
    End Function
    ''' <summary>
    ''' Quotes one CSV field. Non-empty text goes through CSVString and is then wrapped in double
    ''' quotes. Null or empty input gives just two quote characters, so an empty field still appears
    ''' quoted.
    ''' </summary>
    Private Function SetCSVString(moto As String) As String
        Dim ret As String = ""

        If Not String.IsNullOrEmpty(moto) Then
            ret = """" & CSVString(moto) & """"
        Else
            ret = """"""
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Builds the tax-class text for one entry from its processing kind, tax kind and rate.
    ''' </summary>
    Private Function SetKazeiKubun(syori As ENUM_SYORI, kub As EnumSyohiZei, ritu As Decimal) As String
        Dim ret As String = ""
        Dim rituStr As String = ""

        ' Whole rates print without decimals and others print with one: 10 gives "10", 8 gives
        ' "8", 6.24 gives "6.2".
        If (ritu = Math.Floor(ritu)) Then
            rituStr = ritu.ToString("0")
        Else
            rituStr = ritu.ToString("0.0")
        End If

        ' Only sales and purchases get a taxable class. Each reduced-rate variant shares the text
        ' of its standard counterpart and differs only in the rate printed. For example, a sale
        ' with UtiZei_Keigen at rate 8 gives "課税売上8%内", and a purchase with SotoZei at rate 10
        ' gives "課税仕入10%外". Every other combination yields "対象外".
        Select Case syori
            Case ENUM_SYORI.Uriage
                Select Case kub
                    Case EnumSyohiZei.UtiZei, EnumSyohiZei.UtiZei_Keigen
                        ret = String.Format("課税売上{0}%内", rituStr)
                    Case EnumSyohiZei.SotoZei, EnumSyohiZei.SotoZei_Keigen
                        ret = String.Format("課税売上{0}%外", rituStr)
                    Case Else
                        ret = "対象外"
                End Select
            Case ENUM_SYORI.Siire
                Select Case kub
                    Case EnumSyohiZei.UtiZei, EnumSyohiZei.UtiZei_Keigen
                        ret = String.Format("課税仕入{0}%内", rituStr)
                    Case EnumSyohiZei.SotoZei, EnumSyohiZei.SotoZei_Keigen
                        ret = String.Format("課税仕入{0}%外", rituStr)
                    Case Else
                        ret = "対象外"
                End Select
            Case Else
                ret = "対象外"
        End Select

        Return ret
    End Function
    ''' <summary>
    ''' Toggles the confirmation flag of the row selected in BS. It validates the row and its list
    ''' entry, updates the database in one transaction, and then updates the in-memory entry. Every
    ''' failure is reported through the returned CsBillException, and the database is not touched
    ''' when validation fails.
    ''' </summary>
    Private Function UpdateFlag() As CsBillException
        Dim ret As RetCode = RetCode.Success

        Dim fncName As String = ""
        Dim msg As String = ""
        Dim ex As Exception = Nothing

        Dim RecNo As Integer
        Dim key As ENUM_SYORI = EnumNothing
        Dim no As Integer = 0
        Dim mno As Short = 0

        Dim keep As Boolean
        Dim nflg As Short

        ' With no current row nothing is selected, so the method stops with Err before any
        ' database access.
        If BS.Current Is Nothing Then
            ret = RetCode.Err
            msg = String.Format("確認フラグ更新対象データはありません。")
            fncName = String.Format("UpdateFlag Error:アクティブ指定なし")
        Else
            Dim tDR As DataRow = DirectCast(BS.Current, DataRowView).Row
            If tDR Is Nothing Then
                ret = RetCode.Err
                msg = String.Format("確認フラグ更新対象データはありません。")
                fncName = String.Format("UpdateFlag Error:アクティブデータなし")
            Else
                ' 区分コード selects the record kind, 格納No is the index of the matching entry in
                ' aryItiran, and 確認 is the flag as the row currently holds it.
                key = tDR("区分コード")
                RecNo = tDR("格納No")

                keep = tDR("確認")

                ' Guards the index before aryItiran is read. The same bounds are checked again
                ' before the in-memory update at the end.
                If RecNo < 0 OrElse RecNo >= aryItiran.Count Then
                    ret = RetCode.Err
                    msg = String.Format("確認フラグ更新対象データはありません。")
                    fncName = String.Format("UpdateFlag Error:アクティブデータ未格納")
                Else
                    With aryItiran(RecNo)
                        ' Each kind takes its record number from its own detail object. Account
                        ' entries also need the detail number, because their rows are keyed by
                        ' both values. A missing detail object is treated as an error.
                        Select Case key
                            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                                If .Uriage Is Nothing Then
                                    ret = RetCode.Err
                                Else
                                    no = .Uriage.No
                                End If
                            Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                                If .Nyukin Is Nothing Then
                                    ret = RetCode.Err
                                Else
                                    no = .Nyukin.No
                                End If
                            Case ENUM_SYORI.Sikiri
                                If .Sikiri Is Nothing Then
                                    ret = RetCode.Err
                                Else
                                    no = .Sikiri.No
                                End If
                            Case ENUM_SYORI.Kouza
                                If .Koza Is Nothing Then
                                    ret = RetCode.Err
                                Else
                                    no = .Koza.No
                                    mno = .Koza.MeisaiNo
                                End If
                        End Select
                    End With
                    If ret <> RetCode.Success Then
                        msg = String.Format("確認フラグ更新対象データはありません。")
                        fncName = String.Format("UpdateFlag Error:伝票データなし")
                    ElseIf keep Then '確認済状態→未確認
                        nflg = 0
                    Else '確認未済→確認済
                        nflg = 1
                    End If
                End If
            End If
        End If

        If ret = RetCode.Success Then
            ' The table name is the simple name and the alias joined by an underscore. Account
            ' entries target the detail table by appending 明細.
            Dim alias1 As String = GetAlias(typeS, key)
            Dim sName As String = GetSimple(typeS, key)

            Dim tableName As String = $"{sName}_{alias1}"
            If key = ENUM_SYORI.Kouza Then
                tableName &= "明細"
            End If

            Try
                Using cn As New SqlConnection(MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        ' All updates share one transaction. Commit is reached only after every
                        ' statement succeeds. Disposing an uncommitted SqlTransaction rolls it
                        ' back, so a failure in the follow-up updates also undoes the first
                        ' update.
                        Using cmt As SqlTransaction = cn.BeginTransaction($"{sName}_UPDATE")

                            Using cmm As New SqlCommand()
                                With cmm
                                    .Connection = cn
                                    .Transaction = cmt
                                    .CommandType = CommandType.Text
                                    ' The 明細Ｎｏ condition is added only for account entries,
                                    ' matching the @mno parameter, which is also added only then.
                                    .CommandText = $"{SQLSetString}; {SQLSetXactAbort}; " &
                                                   $"update [{tableName}] " &
                                                   $"set [確認フラグ]=@flg " &
                                                   $"   ,[更新日時]  =SYSDATETIME() " &
                                                   $"where ([Ｎｏ]=@no)" &
                                                   IIf(key = ENUM_SYORI.Kouza, " and ([明細Ｎｏ]=@mno)", "") & ";"

                                    .Parameters.Add("@flg", SqlDbType.SmallInt).Value = nflg
                                    .Parameters.Add("@no", SqlDbType.Int).Value = no
                                    If key = ENUM_SYORI.Kouza Then
                                        .Parameters.Add("@mno", SqlDbType.SmallInt).Value = mno
                                    End If

                                    .ExecuteNonQuery()
                                End With

                                ' For a settlement, the linked billing and payment rows, found
                                ' through T09_仕切's 請求Ｎｏ and 支払Ｎｏ, get the same flag. The command
                                ' keeps its @flg and @no parameters, so only CommandText changes
                                ' between statements.
                                If key = ENUM_SYORI.Sikiri Then
                                    '請求,支払もupdate
                                    cmm.CommandText = $"{SQLSetString}; {SQLSetXactAbort}; " &
                                                   $"update [T07_請求] " &
                                                   $"set [確認フラグ]=@flg " &
                                                   $"   ,[更新日時]  =SYSDATETIME() " &
                                                   $"from [T07_請求] as S inner join [T09_仕切] as T " &
                                                   $"on T.[請求Ｎｏ]=S.[Ｎｏ] " &
                                                   $"where (T.[Ｎｏ]=@no);"
                                    With cmm
                                        .ExecuteNonQuery()

                                        .CommandText = $"{SQLSetString}; {SQLSetXactAbort}; " &
                                                       $"update [T12_支払] " &
                                                       $"set [確認フラグ]=@flg " &
                                                       $"   ,[更新日時]  =SYSDATETIME() " &
                                                       $"from [T12_支払] as S inner join [T09_仕切] as T " &
                                                       $"on T.[支払Ｎｏ]=S.[Ｎｏ] " &
                                                       $"where (T.[Ｎｏ]=@no);"

                                        .ExecuteNonQuery()
                                    End With
                                End If
                            End Using
                            cmt.Commit()
                        End Using
                        ' Set only after Commit, so on failure fncName comes from DBError instead.
                        fncName = $"UpdateFlag Success({sName})"

                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch ex1 As SqlException
                ' DBError receives the exception, the table's simple name and the message holders,
                ' and its result becomes ret. The exception is kept for the returned object.
                ret = DBError(ex1, sName, fncName, msg)
                fncName &= vbCrLf
                ex = ex1
            Catch ex1 As Exception
                ret = DBError(ex1, sName, fncName, msg)
                fncName &= vbCrLf
                ex = ex1
            End Try
        End If

        '更新データをメモリに反映
        If ret = RetCode.Success AndAlso RecNo >= 0 AndAlso RecNo < aryItiran.Count Then
            ' Runs only after a successful commit, keeping the list entry in step with the
            ' database without a reload.
            aryItiran(RecNo).Kakunin = nflg
        End If

        ' Appends the keys and the new flag to any log text. Format "#" prints zero as an empty
        ' string, so an unset record number shows as No=[]. MeisaiNo is filled only for account
        ' entries.
        If Not String.IsNullOrEmpty(fncName) Then
            fncName = $"{fncName}: No=[{no.ToString("#")}], MeisaiNo=[{IIf(key = ENUM_SYORI.Kouza, mno.ToString("#"), "")}], Flag=[{nflg}]"
        End If

        Return New CsBillException(ret, msg, fncName, ex)
    End Function
End Class
End Namespace
