' Writes one list row (an ItiranClass) back to the database and keeps its stock slip in step.
' UpdateData chooses a stored procedure from the processing kind and mode and binds the row's
' fields as parameters. It runs the procedure in a transaction that commits only when the return
' code maps to success, then copies the number the procedure hands back into the row. PutStock
' works only for sales and purchases: it decides whether to create, update or delete a stock entry
' through the shared CsBillStockIO instance. It then writes the resulting slip number onto the
' sales or purchase record in a second transaction, finding that record by the Uriage.No that
' UpdateData fills in on success.
Imports System.Data.SqlClient
Imports CsBill.CsBillCommonClass
Imports CsBill.CsBillFuncClass
Imports ElreNix.DalbedexFuncClass
Namespace CsBill
Partial Public Class frmSikin
    Inherits CsBill.frmBase

    ''' <summary>
    ''' Nothing is thrown to the caller: the result is a CsBillException holding the return code,
    ''' the user message, the log text and any caught exception. sAlias names the mode and
    ''' sTbl/sName name the kind; all three are used only for the transaction name and for messages.
    ''' </summary>
    Private Function UpdateData(ByVal sm As ENUM_SYORI, ByVal spmode As ElreNix.DalbedexFuncClass.SPSyori, ByVal putItiran As ItiranClass) As CsBillException
        Dim Ret As ElreNix.DalbedexFuncClass.RetCode = RetCode.Success
        Dim szErr As String = ""
        Dim Message As String = ""
        Dim Expt As System.Exception = Nothing
        Dim sAlias As String = GetAlias(GetType(SPSyori), spmode)
        Dim sTbl As String = GetAlias(typeS, sm)
        Dim sName As String = GetSimple(typeS, sm)
        Dim spname As String = ""
        Dim idNo As Integer
        Dim idMeisaiNo As Short
        ' Only some kind/mode pairs get a procedure: Sikiri only in delete mode and Kouza only in
        ' Touroku mode. Any other pair leaves spname empty and is refused below without opening a
        ' connection; for example, Sikiri with Touroku returns Err with a message.
        Select Case sm
            Case ENUM_SYORI.Uriage
                spname = "sp_T01_売上登録"
            Case ENUM_SYORI.Nyukin
                spname = "sp_T02_入金登録"
            Case ENUM_SYORI.Siire
                spname = "sp_T10_仕入登録"
            Case ENUM_SYORI.Syukin
                spname = "sp_T11_出金登録"
            Case ENUM_SYORI.Sikiri
                If spmode = SPSyori.Sakujyo Then
                    spname = "sp_T09_仕切登録"
                End If
            Case ENUM_SYORI.Kouza
                If spmode = SPSyori.Touroku Then
                    spname = "sp_T04_口座明細更新"
                End If
        End Select
        ' Both numbers are taken before the call so the closing log line reports the values sent,
        ' even when the call fails.
        idNo = putItiran.DispNo
        idMeisaiNo = putItiran.DispMeisaiNo
        If String.IsNullOrEmpty(spname) Then
            Ret = RetCode.Err
            Message = String.Format("データの{0}は出来ません。", sAlias)
            szErr = String.Format("UpdateData Error:{0}処理不可", sAlias)
        Else
            Try
                Using sqlcn As New SqlConnection(MyXMLData.DBConnectionS)
                    sqlcn.Open()
                    Try
                        ' The transaction wraps the single procedure call so its work can be
                        ' undone when the return code is not success.
                        Using trn As SqlTransaction = sqlcn.BeginTransaction(sName & "_Insert")
                            Using sqlcmd As New SqlCommand
                                With sqlcmd
                                    .Connection = sqlcn
                                    .Transaction = trn
                                    .CommandType = CommandType.StoredProcedure
                                    .CommandText = spname
                                    ' Each kind has its own parameter list, and the names must
                                    ' match the target procedure's signature exactly.
                                    Select Case sm
                                        Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                                            ' The mode itself is passed as the processing flag, so
                                            ' one procedure handles insert, update and delete.
                                            .Parameters.Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(spmode)
                                            .Parameters.Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                            ' InputOutput sends the current number and receives
                                            ' the number the procedure settles on, which is read
                                            ' back after execution.
                                            .Parameters.Add(New SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = idNo
                                            ' Date.MinValue stands for "no date" and is sent as
                                            ' NULL; IIf evaluates both branches, which is harmless
                                            ' here because both are plain values.
                                            .Parameters.Add("@p_日付", SqlDbType.Date).Value = IIf(putItiran.Uriage.Hiduke.Equals(Date.MinValue), DBNull.Value, putItiran.Uriage.Hiduke)
                                            .Parameters.Add("@p_取引先ＪＡＮ", SqlDbType.NVarChar, 20).Value = putItiran.Nouka.JAN
                                            .Parameters.Add("@p_口座ＪＡＮ", SqlDbType.NVarChar, 20).Value = putItiran.Uriage.KozaJAN
                                            .Parameters.Add("@p_社員ＪＡＮ", SqlDbType.NVarChar, 20).Value = MyXMLData.OpereJAN
                                            .Parameters.Add("@p_商品ＪＡＮ", SqlDbType.NVarChar, 20).Value = putItiran.Syohin.JAN
                                            .Parameters.Add("@p_農家顧客コード", SqlDbType.Int).Value = putItiran.Nouka.Code
                                            .Parameters.Add("@p_現金区分", SqlDbType.SmallInt).Value = CShort(putItiran.Uriage.Genkin)
                                            .Parameters.Add("@p_口座コード", SqlDbType.Int).Value = putItiran.Uriage.KozaCode
                                            .Parameters.Add("@p_消費税率", SqlDbType.Decimal).Value = putItiran.Uriage.Zeiritu
                                            .Parameters.Add("@p_区分コード", SqlDbType.SmallInt).Value = CShort(putItiran.Syohin.Kubun)
                                            .Parameters.Add("@p_商品コード", SqlDbType.Int).Value = putItiran.Syohin.Code
                                            .Parameters.Add("@p_商品名", SqlDbType.NVarChar, 30).Value = putItiran.Syohin.Name
                                            .Parameters.Add("@p_商品区分名", SqlDbType.NVarChar, 30).Value = putItiran.Syohin.KubunName
                                            .Parameters.Add("@p_単位", SqlDbType.NVarChar, 10).Value = putItiran.Syohin.Tani
                                            .Parameters.Add("@p_単価", SqlDbType.Decimal).Value = putItiran.Uriage.Tanka
                                            .Parameters.Add("@p_数量", SqlDbType.Int).Value = putItiran.Uriage.Suryo
                                            .Parameters.Add("@p_金額", SqlDbType.Int).Value = putItiran.Uriage.Kingaku
                                            .Parameters.Add("@p_消費税区分", SqlDbType.SmallInt).Value = CShort(putItiran.Syohin.ZeiKubun)
                                            .Parameters.Add("@p_本体単価", SqlDbType.Decimal).Value = putItiran.Uriage.Hontai
                                            .Parameters.Add("@p_消費税額", SqlDbType.Decimal).Value = putItiran.Uriage.Syohizei
                                            .Parameters.Add("@p_摘要", SqlDbType.NVarChar, 30).Value = putItiran.Tekiyo
                                            .Parameters.Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CShort(putItiran.Kakunin)
                                            ' Always NULL here; the slip number is written to the
                                            ' record separately by PutStock with a direct update.
                                            .Parameters.Add("@p_伝票番号", SqlDbType.Int).Value = DBNull.Value
                                        Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                                            .Parameters.Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(spmode)
                                            .Parameters.Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                            ' Same InputOutput handling as for sales, so a new
                                            ' deposit or withdrawal gets its number back.
                                            .Parameters.Add(New SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = idNo
                                            .Parameters.Add("@p_農家顧客コード", SqlDbType.Int).Value = putItiran.Nouka.Code
                                            .Parameters.Add("@p_口座コード", SqlDbType.Int).Value = putItiran.Nyukin.KozaCode
                                            .Parameters.Add("@p_日付", SqlDbType.Date).Value = IIf(putItiran.Nyukin.Hiduke.Equals(Date.MinValue), DBNull.Value, putItiran.Nyukin.Hiduke)
                                            ' Deposits and withdrawals share the Nyukin fields;
                                            ' only the parameter name for the category differs
                                            ' between the two procedures.
                                            If sm = ENUM_SYORI.Nyukin Then
                                                .Parameters.Add("@p_入金区分", SqlDbType.SmallInt).Value = putItiran.Nyukin.Kubun
                                            Else
                                                .Parameters.Add("@p_出金区分", SqlDbType.SmallInt).Value = putItiran.Nyukin.Kubun
                                            End If
                                            .Parameters.Add("@p_金額", SqlDbType.Int).Value = putItiran.Nyukin.Kingaku
                                            .Parameters.Add("@p_摘要", SqlDbType.NVarChar, 30).Value = putItiran.Tekiyo
                                            .Parameters.Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CShort(putItiran.Kakunin)
                                        ' Sikiri reaches this branch only in delete mode, so apart
                                        ' from the flag, the operator and the number, every
                                        ' parameter is NULL.
                                        Case ENUM_SYORI.Sikiri
                                            .Parameters.Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(spmode)
                                            .Parameters.Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                            .Parameters.Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add(New SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = idNo
                                            .Parameters.Add("@p_開始日", SqlDbType.Date).Value = DBNull.Value
                                            .Parameters.Add("@p_終了日", SqlDbType.Date).Value = DBNull.Value
                                            .Parameters.Add("@p_前回仕切", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_入出金額", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_繰越金額", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_今回取引", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_消費税額", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_今回仕切", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_計算実行日時", SqlDbType.DateTime2).Value = DBNull.Value
                                            .Parameters.Add("@p_販売取引", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_仕入取引", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_課税段階", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_端数処理", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_締め日１", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_締め日２", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_締め日３", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Parameters.Add("@p_請求Ｎｏ", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_支払Ｎｏ", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_課税金額", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_軽減課税金額", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_非課税金額", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_消費税額課税", SqlDbType.Int).Value = DBNull.Value
                                            .Parameters.Add("@p_消費税額軽減課税", SqlDbType.Int).Value = DBNull.Value
                                        ' Kouza sends no processing flag and passes the number as
                                        ' plain input, so no number is read back for it after
                                        ' execution.
                                        Case ENUM_SYORI.Kouza
                                            .Parameters.Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                            .Parameters.Add("@p_Ｎｏ", SqlDbType.Int).Value = idNo
                                            .Parameters.Add("@p_明細Ｎｏ", SqlDbType.SmallInt).Value = idMeisaiNo
                                            .Parameters.Add("@p_農家顧客コード", SqlDbType.Int).Value = putItiran.Nouka.Code
                                            .Parameters.Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CShort(putItiran.Kakunin)
                                            .Parameters.Add("@p_区分コード", SqlDbType.SmallInt).Value = CShort(putItiran.Syohin.Kubun)
                                            .Parameters.Add("@p_商品コード", SqlDbType.Int).Value = putItiran.Syohin.Code
                                            .Parameters.Add("@p_商品数量", SqlDbType.SmallInt).Value = putItiran.Koza.Suryo
                                            .Parameters.Add("@p_商品名", SqlDbType.NVarChar, 30).Value = putItiran.Syohin.Name
                                    End Select
                                    ' Captures the procedure's RETURN status, which DBError turns
                                    ' into a RetCode together with log text and a user message.
                                    .Parameters.Add(New SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                                    .ExecuteNonQuery()
                                    Ret = DBError(CInt(.Parameters("@p_RetValue").Value), sName, szErr, Message)
                                    If Ret = RetCode.Success Then
                                        If sm <> ENUM_SYORI.Kouza Then
                                            ' For a new row this is the number the procedure
                                            ' created; storing it lets PutStock locate the same
                                            ' record.
                                            idNo = CInt(.Parameters("@p_Ｎｏ").Value)
                                            Select Case sm
                                                Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                                                    putItiran.Uriage.No = idNo
                                                Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                                                    putItiran.Nyukin.No = idNo
                                            End Select
                                        End If
                                        szErr = String.Format("DataPut-Success({0})", sName)
                                    ElseIf Ret = RetCode.NoData AndAlso spmode = SPSyori.Sakujyo Then
                                        ' Deleting a row that no longer exists counts as success,
                                        ' so the transaction commits and no message is shown.
                                        Ret = RetCode.Success
                                        Message = ""
                                    End If
                                End With
                            End Using
                            ' Commit only on success; otherwise the rollback undoes whatever the
                            ' procedure did before returning its error code.
                            If Ret = RetCode.Success Then
                                trn.Commit()
                            Else
                                trn.Rollback()
                            End If
                        End Using
                    Finally
                        sqlcn.Close()
                    End Try
                End Using
            Catch sx As SqlException
                ' SqlException is caught before the general case; both paths keep the exception
                ' for the caller and end the log text with a line break before the context is
                ' appended.
                Ret = DBError(sx, sName, szErr, Message)
                szErr &= vbCrLf
                Expt = sx
            Catch ex As System.Exception
                Ret = DBError(ex, sName, szErr, Message)
                szErr &= vbCrLf
                Expt = ex
            End Try
        End If
        ' Adds context to any log text, giving output such as "...: Data=[x], No=[12],
        ' MeisaiNo=[0]: x処理", with the mode alias at the end.
        If Not String.IsNullOrEmpty(szErr) Then
            szErr = String.Format("{0}: Data=[{1}], No=[{2}], MeisaiNo=[{3}]: {4}処理", szErr, sTbl, idNo, idMeisaiNo, sAlias)
        End If
        Return New CsBillException(Ret, Message, szErr, Expt)
    End Function
    ''' <summary>
    ''' Returns nothing: failures are only written to the log, and the visible outcome is the change
    ''' to putItiran.Uriage.Denpyo.
    ''' </summary>
    Private Sub PutStock(ByVal sm As ENUM_SYORI, ByVal smode As SPSyori, ByVal putItiran As ItiranClass)
        Dim Ret As ElreNix.DalbedexFuncClass.RetCode = RetCode.Success
        Dim szErr As String = ""
        Dim Message As String = ""
        If sm = ENUM_SYORI.Uriage OrElse sm = ENUM_SYORI.Siire Then
            ' -1 means "no stock action"; a mode left at this value is skipped by the >= 0 test
            ' below.
            Dim bStockSyori As SPSyori = CType(-1, SPSyori)
            ' For a new entry with a product, create. For an update with a product, update when a
            ' slip exists, otherwise create. For an update with no product but an existing slip,
            ' delete. For a delete, act only when a slip exists. For example, Touroku with
            ' Syohin.Code 0 and Denpyo 35 deletes slip 35.
            Select Case smode
                Case SPSyori.SinkiTouroku
                    If putItiran.Syohin.Code <> 0 Then
                        bStockSyori = SPSyori.SinkiTouroku
                    End If
                Case SPSyori.Touroku
                    If putItiran.Syohin.Code <> 0 Then
                        If putItiran.Uriage.Denpyo <> 0 Then
                            bStockSyori = SPSyori.Touroku
                        Else
                            bStockSyori = SPSyori.SinkiTouroku
                        End If
                    ElseIf putItiran.Uriage.Denpyo <> 0 Then
                        bStockSyori = SPSyori.Sakujyo
                    End If
                Case SPSyori.Sakujyo
                    If putItiran.Uriage.Denpyo <> 0 Then
                        bStockSyori = SPSyori.Sakujyo
                    End If
            End Select
            If bStockSyori >= 0 Then
                Dim sName As String = GetSimple(typeS, sm)
                ' The table name used in the direct update below is built from the kind's simple
                ' name and alias joined by an underscore.
                Dim sTbl As String = sName & "_" & GetAlias(typeS, sm)
                Dim Kubun As CsBillStockIOData.EnumStockIOKubun = IIf(sm = ENUM_SYORI.Siire, CsBillStockIOData.EnumStockIOKubun.Siire, CsBillStockIOData.EnumStockIOKubun.Uriage)
                Dim dNo As Integer = putItiran.Uriage.Denpyo
                Try
                    Using sdata As New CsBillStockIOData
                        ' A single shared instance serves every call; this method only fills the
                        ' data object it is given.
                        Dim stk As CsBillStockIO = CsBillStockIO.Instance
                        sdata.Kubun = Kubun
                        sdata.DenNo = dNo
                        sdata.No = putItiran.Uriage.No
                        ' A delete sends no row, only Kubun, DenNo and No.
                        If bStockSyori <> SPSyori.Sakujyo Then
                            ' Cleared first so the table holds exactly one row for this list
                            ' entry.
                            sdata.ZaikoTable.Rows.Clear()
                            Dim row As DataRow = sdata.ZaikoTable.NewRow
                            With row
                                .Item("場所コード") = putItiran.Syohin.Basyo.ToString
                                .Item("区分コード") = CType(putItiran.Syohin.Kubun, Short).ToString
                                .Item("種別コード") = putItiran.Syohin.Syubetu.ToString
                                .Item("資材区分") = putItiran.Syohin.KubunName
                                .Item("資材コード") = putItiran.Syohin.Code.ToString
                                .Item("資材名") = putItiran.Syohin.Name
                                .Item("単位") = putItiran.Syohin.Tani
                                .Item("単価") = putItiran.Uriage.Tanka.ToString
                                ' The "#" format turns an operator code of 0 into an empty string.
                                .Item("社員コード") = MyXMLData.OpereCode.ToString("#")
                                .Item("摘要") = putItiran.Tekiyo
                                ' The processing code here, like the two partner columns below,
                                ' depends only on whether the kind is purchase or sales.
                                .Item("処理区分") = IIf(sdata.Kubun = CsBillStockIOData.EnumStockIOKubun.Siire, "51", "52")
                                .Item("処理日") = IIf(putItiran.Uriage.Hiduke.Equals(Date.MinValue), DBNull.Value, putItiran.Uriage.Hiduke)
                                .Item("数量") = CDbl(putItiran.Uriage.Suryo)
                                .Item("行摘要") = ""
                                ' The customer code goes into the partner column for purchases and
                                ' into the delivery column for sales; the other column is left
                                ' empty.
                                .Item("取引先コード") = IIf(sdata.Kubun = CsBillStockIOData.EnumStockIOKubun.Siire, putItiran.Nouka.Code.ToString, "")
                                .Item("JAN") = putItiran.Syohin.JAN
                                .Item("納品先コード") = IIf(sdata.Kubun = CsBillStockIOData.EnumStockIOKubun.Uriage, putItiran.Nouka.Code.ToString, "")
                                sdata.ZaikoTable.Rows.Add(row)
                                sdata.ZaikoTable.AcceptChanges()
                            End With
                        End If
                        ' On success for a create or update, sdata.DenNo holds the slip number
                        ' that was assigned or kept.
                        Ret = stk.Update(bStockSyori, sdata)
                        If Ret = RetCode.Success Then
                            If bStockSyori <> SPSyori.Sakujyo Then
                                dNo = sdata.DenNo
                                ' A non-positive number means no slip row resulted, so the call is
                                ' treated as failed even though Update reported success.
                                If dNo <= 0 Then
                                    '行が追加されていない
                                    Ret = RetCode.Err
                                    szErr = String.Format("StockIO Error: 伝票番号なし")
                                Else
                                    putItiran.Uriage.Denpyo = dNo
                                End If
                            Else
                                ' After a delete, the row no longer refers to a slip.
                                putItiran.Uriage.Denpyo = 0
                            End If
                        Else
                            ' The message is built before Ret is overwritten, so the log keeps the
                            ' original code returned by the stock update.
                            szErr = String.Format("StockIO Error: 追加失敗({0})", Ret)
                            Ret = RetCode.Err
                        End If
                    End Using
                    ' Runs after sdata is disposed. A delete skips this step, so the record's slip
                    ' number column is left unchanged there.
                    If Ret = RetCode.Success Then
                        If bStockSyori <> SPSyori.Sakujyo Then
                            '仕入／売上伝票に伝票番号を書き込む
                            Using sqlcn As New SqlConnection(MyXMLData.DBConnectionS)
                                sqlcn.Open()
                                Try
                                    Using trn As SqlTransaction = sqlcn.BeginTransaction("UPDATE_" & sName)
                                        Using sqlcmd As New SqlCommand
                                            With sqlcmd
                                                .Connection = sqlcn
                                                .Transaction = trn
                                                .CommandType = CommandType.Text
                                                ' The table name is bracketed because it is composed
                                                ' from names, and both values go in as parameters.
                                                ' The statement runs after the two SQL setting
                                                ' strings in the same batch.
                                                .CommandText = String.Format("{0}; {1}; update [{2}] set [伝票番号]=@denno where [Ｎｏ]=@no;", SQLSetString, SQLSetXactAbort, sTbl)
                                                With .Parameters
                                                    .Add("@denno", SqlDbType.Int).Value = dNo
                                                    .Add("@no", SqlDbType.Int).Value = putItiran.Uriage.No
                                                End With
                                                .ExecuteNonQuery()
                                            End With
                                        End Using
                                        ' If ExecuteNonQuery throws, this commit is skipped and
                                        ' disposing the uncommitted transaction rolls it back.
                                        trn.Commit()
                                    End Using
                                    szErr = String.Format("DataUpdate Success")
                                Finally
                                    sqlcn.Close()
                                End Try
                            End Using
                        End If
                    End If
                Catch sx As SqlException
                    ' Exceptions stop here; Message is filled but not passed on, so the error
                    ' reaches only the log below.
                    Ret = DBError(sx, sName, szErr, Message)
                    szErr &= vbCrLf
                Catch ex As System.Exception
                    Ret = DBError(ex, sName, szErr, Message)
                    szErr &= vbCrLf
                End Try
                If Not String.IsNullOrEmpty(szErr) Then
                    ' Adds the kind, record number, slip number and the name of the chosen stock
                    ' action, then writes everything to the log under "PutStock".
                    szErr &= String.Format(": (区分[{0}]: No[{1}]: 伝票番号[{2}])StockIO{3}処理", Kubun, putItiran.Uriage.No, dNo, GetAlias(GetType(SPSyori), bStockSyori))
                    ElreNix.DalbedexFuncClass.LogPut("PutStock", szErr)
                End If
            End If
        End If
    End Sub

End Class
End Namespace
