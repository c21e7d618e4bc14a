' Loads and refreshes the list shown by the form, and drives a chain of background steps. The
' completion handler reads the finished step's result, logs it through MesLogPut, and then does
' one of two things. It can pick the next step by assigning a new BackgroundMode and returning
' early, or it can fall through and reset the mode to None. GetBase loads the tax and account
' tables and reports which load failed. GetItiran opens one connection and one command that every
' per-kind reader shares. It runs a reader for each enabled kind, and each reader appends rows to
' aryItiran. The readers build their WHERE clause from whichever parameters GetItiran put on the
' shared command.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ElreNix

Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

#Region "[バックグラウンド処理]"
    ''' <summary>
    ''' The handler reads BackgroundMode as the step that just finished. Every branch that assigns a
    ''' new mode returns right away, so it skips the reset to None at the end. The other branches
    ''' fall through to that reset and may then close the form.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' mode is the display alias of the finished step. It is passed to every MesLogPut call
        ' below as the context of the message.
        Dim mode As String = CsBillFuncClass.GetAlias(GetType(ENUM_BACKGROUND), BackgroundMode)
        ' Only a failed base-data load sets this flag. The close waits until after the mode has
        ' been reset to None.
        Dim closeFlag As Boolean = False

        ' An exception that escaped the worker produces two texts. The user message holds the
        ' exception type and message, and the log text also holds the stack trace. Both are
        ' reported with code -1.
        If e.Error IsNot Nothing Then
            Dim mes As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", mode, vbNewLine, e.Error.GetType().ToString(), e.Error.Message)
            Dim err As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", mode, e.Error.GetType().ToString(), e.Error.Message, vbNewLine, e.Error.StackTrace)
            MesLogPut(-1, err, mes, mode)
        Else
            Select Case BackgroundMode
                Case ENUM_BACKGROUND.GetBaseData
                    ' The combos are filled before the result is checked, so they are filled even
                    ' when the base-data load failed.
                    SetCombo()
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        ' Only ResCode 0 clears first and moves focus to the date picker. Any
                        ' other code marks the form for closing once the handler ends.
                        If res.ResCode = 0 Then
                            first = False
                            LDateTimePicker1.Focus()
                        Else
                            closeFlag = True
                        End If
                    End If

                Case ENUM_BACKGROUND.GetItiran
                    ' After the grid is rebound, the row whose キー equals activeKey is selected
                    ' again. For example, activeKey 0 selects the first row, and a key that is no
                    ' longer in the list makes Find return -1, which also falls back to row 0.
                    SetGrid()
                    Dim pos As Integer
                    If BS.Count > 0 Then
                        pos = 0
                        If activeKey <> 0 Then
                            pos = BS.Find("キー", activeKey)
                            If pos < 0 Then pos = 0
                        End If
                        BS.Position = pos
                    End If
                    ' activeKey is cleared on every reload, so a later refresh does not jump back
                    ' to an old row unless a step sets the key again.
                    activeKey = 0
                    ' The detail display is refreshed even when the list is empty and no position
                    ' was set.
                    DispActive(Me, Nothing)
                    LDGV.Focus()
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                    End If

                Case ENUM_BACKGROUND.UpdateFlag
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        Dim row As DataRow
                        ' The 確認 value of the current bound row is flipped locally only when the
                        ' background update succeeded. The list is not reloaded, so the grid
                        ' matches the database without a fresh fetch.
                        If res.ResCode = 0 AndAlso BS.Current IsNot Nothing Then
                            row = CType(BS.Current, DataRowView).Row
                            If row IsNot Nothing Then
                                If CBool(row("確認")) Then
                                    row("確認") = False
                                Else
                                    row("確認") = True
                                End If
                            End If
                        End If
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                    End If

                Case ENUM_BACKGROUND.DeleteDataCheck
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        ' The deletion is asked for only after the check step returns ResCode 0.
                        ' Answering Yes chains to DeleteData. Answering No, or a failed check,
                        ' falls through to the reset.
                        If res.ResCode = 0 AndAlso DalbedexFuncClass.MesDisp(DalbedexFuncClass.MesKubun.QuesNo, "指定データを一括削除しますか？", "一括削除確認") = DialogResult.Yes Then
                            BackgroundMode = ENUM_BACKGROUND.DeleteData
                            Return
                        End If
                    End If

                Case ENUM_BACKGROUND.InsertData,
                     ENUM_BACKGROUND.UpdateData,
                     ENUM_BACKGROUND.DeleteData
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        ' On success the handler stores the key to reselect after the reload. It
                        ' uses 0 for a delete because that row is gone, and the input's DispKey
                        ' otherwise. Then it chains to the stock in/out step that matches the
                        ' operation.
                        If res.ResCode = 0 Then
                            If BackgroundMode = ENUM_BACKGROUND.DeleteData Then
                                activeKey = 0
                            Else
                                activeKey = inpItiran.DispKey
                            End If
                            Select Case BackgroundMode
                                Case ENUM_BACKGROUND.InsertData
                                    BackgroundMode = ENUM_BACKGROUND.InsertStockIO
                                Case ENUM_BACKGROUND.UpdateData
                                    BackgroundMode = ENUM_BACKGROUND.UpdateStockIO
                                Case ENUM_BACKGROUND.DeleteData
                                    BackgroundMode = ENUM_BACKGROUND.DeleteStockIO
                            End Select
                            Return
                        End If
                    End If

                Case ENUM_BACKGROUND.DeleteStockIO,
                     ENUM_BACKGROUND.UpdateStockIO,
                     ENUM_BACKGROUND.InsertStockIO
                    ' The stock in/out steps are not inspected here. Each one always chains to a
                    ' list reload, which reselects the row stored in activeKey.
                    BackgroundMode = ENUM_BACKGROUND.GetItiran
                    Return

                Case ENUM_BACKGROUND.CreateUriageCheck,
                     ENUM_BACKGROUND.CreateSiireCheck
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        ' A passed check chains to the matching create step. A failed check only
                        ' logs and resets.
                        If res.ResCode = 0 Then
                            If BackgroundMode = ENUM_BACKGROUND.CreateUriageCheck Then
                                BackgroundMode = ENUM_BACKGROUND.CreateUriage
                            Else
                                BackgroundMode = ENUM_BACKGROUND.CreateSiire
                            End If
                            Return
                        End If
                    End If

                Case ENUM_BACKGROUND.CreateUriage,
                     ENUM_BACKGROUND.CreateSiire
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        If res.ResCode = 0 Then
                            ' actCheckNo walks through aryCheck, one created item per run.
                            ' Reassigning the same mode and returning leaves the chain running for
                            ' the next item. For example, with 3 items, successes move the counter
                            ' 1, 2, 3, and at 3 the chain stops, selects the first item's DispKey
                            ' and reloads the list. A failure at any item ends the chain without a
                            ' reload.
                            actCheckNo += 1
                            If actCheckNo < aryCheck.Count Then
                                BackgroundMode = BackgroundMode
                                Return
                            End If
                            activeKey = aryCheck(0).DispKey
                            BackgroundMode = ENUM_BACKGROUND.GetItiran
                            Return
                        End If
                    End If

                Case ENUM_BACKGROUND.PrintUriage,
                     ENUM_BACKGROUND.PrintSiire
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        ' aryNo works as a queue. The head number is removed after each attempt,
                        ' whether it succeeded or not. Printing repeats the same mode while the
                        ' last attempt succeeded and numbers remain, so a failure leaves the rest
                        ' of the numbers queued.
                        aryNo.RemoveAt(0)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        If res.ResCode = 0 AndAlso aryNo.Count > 0 Then
                            BackgroundMode = BackgroundMode
                            Return
                        End If
                    End If

                Case ENUM_BACKGROUND.PrintSikiri
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        ' The 仕切 print drains aryNo in the same way as the sales and purchase
                        ' prints.
                        aryNo.RemoveAt(0)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                        If res.ResCode = 0 AndAlso aryNo.Count > 0 Then
                            BackgroundMode = BackgroundMode
                            Return
                        End If
                    End If

                Case ENUM_BACKGROUND.PutYayoi
                    ' The export step only logs its result. No follow-up step is chained.
                    If e.Result IsNot Nothing Then
                        Dim res As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(res.ResCode, res.LogString, res.Message, mode)
                    End If
            End Select
        End If

        ' Reached by every path that did not return early, including a worker exception, so an
        ' unrecognised or failed step always ends the chain.
        BackgroundMode = ENUM_BACKGROUND.None
        If closeFlag Then
            InvokeClose()
        End If
    End Sub
#End Region

#Region "[基本データ]"
    ''' <summary>
    ''' Fills the datZei and datKoza fields and treats Nothing in either one as a failure. Nothing
    ''' is thrown here. The outcome is returned as a CsBillException whose code is Success and whose
    ''' texts are empty when both loads worked. ex stays Nothing on every path.
    ''' </summary>
    Private Function GetBase() As CsBillException
        Dim etype As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success
        Dim err As String = ""
        Dim mes As String = ""
        Dim ex As Exception = Nothing

        ' 消費税情報
        CsBillFuncClass.GetAllShohiZei(datZei)
        ' 口座情報
        CsBillFuncClass.GetAllKoza(datKoza)

        ' The message names which table failed. When both are missing it gets a combined text, so
        ' only one entry is logged.
        If datZei Is Nothing OrElse datKoza Is Nothing Then
            etype = DalbedexFuncClass.RetCode.Exception
            If datZei Is Nothing AndAlso datKoza Is Nothing Then
                mes = "基本情報取得に失敗しました。(消費税・口座情報取得失敗)"
                err = "GetBase Error:消費税・口座情報取得失敗"
            ElseIf datZei Is Nothing Then
                mes = "基本情報取得に失敗しました。(消費税取得失敗)"
                err = "GetBase Error:消費税取得失敗"
            Else
                mes = "基本情報取得に失敗しました。(口座情報取得失敗)"
                err = "GetBase Error:口座情報取得失敗"
            End If
        End If
        Return New CsBillException(etype, mes, err, ex)
    End Function
#End Region

#Region "[データ取得]"
    Private Function GetItiran() As CsBillException
        Dim etype As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success
        Dim err As String = ""
        Dim mes As String = ""
        Dim ex As Exception = Nothing

        ' Holds the name of the kind being read when an error happens. It is passed to DBError so
        ' the log shows which step failed.
        Dim StepString As String = ""

        Try
            ' One connection and one command serve every kind. Parameters added in the With block
            ' below are therefore visible to each reader, and the readers test for them by name.
            Using scn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                scn.Open()
                Try
                    Using cmd As New SqlCommand
                        With cmd
                            .Connection = scn
                            .CommandType = CommandType.Text

                            ' @bid is the block ID passed to the joined table functions
                            ' uf_圃場DB_取引先 and uf_圃場DB_商品.
                            .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                            ' Date.MinValue as the start marks an open lower bound. The parameter
                            ' is then left off, and the readers add no lower date condition.
                            If Not Me(ENUM_HANI.Kaisi).Equals(Date.MinValue) Then
                                .Parameters.Add("@dayS", SqlDbType.Date).Value = Me(ENUM_HANI.Kaisi)
                            End If
                            ' Date.MaxValue as the end marks an open upper bound in the same way.
                            If Not Me(ENUM_HANI.Syuryo).Equals(Date.MaxValue) Then
                                .Parameters.Add("@dayE", SqlDbType.Date).Value = Me(ENUM_HANI.Syuryo)
                            End If
                            ' ParamNouka is tested as a Boolean here, so any nonzero code adds
                            ' @ncd and 0 means every farmer.
                            If Me.ParamNouka Then .Parameters.Add("@ncd", SqlDbType.Int).Value = Me.ParamNouka
                        End With

                        ' 処理順に入金・出金を追加する
                        For Each vl As ENUM_SYORI In System.Enum.GetValues(Me.typeS)
                            ' ParamKubun holds the per-kind selection, and unselected kinds are
                            ' skipped. The kinds that are read come in the order of the enum's
                            ' values.
                            If Not ParamKubun(vl) Then
                                Continue For
                            End If

                            ' Set before each reader runs, so an exception names the kind that was
                            ' being read.
                            StepString = CsBillFuncClass.GetSimple(typeS, vl)

                            ' Sales and purchases share one reader, and deposits and withdrawals
                            ' share another. The kind picks the source table and fills in the
                            ' ItiranClass detail.
                            Select Case vl
                                Case ENUM_SYORI.Uriage,
                                     ENUM_SYORI.Siire
                                    GetItiran_Uriage(cmd, vl)
                                Case ENUM_SYORI.Nyukin,
                                     ENUM_SYORI.Syukin
                                    GetItiran_Nyukin(cmd, vl)
                                Case ENUM_SYORI.Sikiri
                                    GetItiran_Sikiri(cmd, vl)
                                Case ENUM_SYORI.Kouza
                                    GetItiran_Koza(cmd)
                            End Select
                        Next
                    End Using
                    ' aryItiran is only appended to in this method. The count therefore covers
                    ' whatever the list held before this call plus the rows just read. Zero rows
                    ' give NoData, not an exception.
                    If Me.aryItiran.Count <= 0 Then
                        etype = DalbedexFuncClass.RetCode.NoData
                        err = String.Format("GetItiran Error:データなし")
                    Else
                        err = String.Format("GetItiran Success:データあり:[{0}]件", Me.aryItiran.Count)
                    End If
                Finally
                    scn.Close()
                End Try
            End Using
        Catch sql As SqlException
            ' Both catch blocks pass the step name, err and mes to DBError and keep its return
            ' code. They also keep the exception, so the returned result carries it.
            etype = DalbedexFuncClass.DBError(sql, StepString, err, mes)
            err += vbNewLine
            ex = sql
        Catch ex1 As Exception
            etype = DalbedexFuncClass.DBError(ex1, StepString, err, mes)
            err += vbNewLine
            ex = ex1
        End Try
        ' getFlag is set whether the read succeeded, found nothing or failed.
        getFlag = True
        If Not String.IsNullOrEmpty(err) Then
            ' The search conditions are appended to the log text. Open date bounds print as empty.
            ' The format "#" prints a farmer code of 0 as empty. Only the selected kinds appear,
            ' for example "[売上][入金]".
            err = String.Format("{0}: BLCID=[{1}], Day=[{2}～{3}], Nouka=[{4}], Data={5}{6}{7}{8}{9}{10}",
                                err,
                                CsBillCommonClass.MyXMLData.DataBlockID,
                                IIf(Me(ENUM_HANI.Kaisi).Equals(Date.MinValue), "", Me(ENUM_HANI.Kaisi).ToString("yyyy/MM/dd")),
                                IIf(Me(ENUM_HANI.Syuryo).Equals(Date.MaxValue), "", Me(ENUM_HANI.Syuryo).ToString("yyyy/MM/dd")),
                                Me.ParamNouka.ToString("#"),
                                IIf(ParamKubun(ENUM_SYORI.Uriage), "[売上]", ""),
                                IIf(ParamKubun(ENUM_SYORI.Nyukin), "[入金]", ""),
                                IIf(ParamKubun(ENUM_SYORI.Siire), "[仕入]", ""),
                                IIf(ParamKubun(ENUM_SYORI.Syukin), "[出金]", ""),
                                IIf(ParamKubun(ENUM_SYORI.Sikiri), "[仕切]", ""),
                                IIf(ParamKubun(ENUM_SYORI.Kouza), "[口座]", ""))
        End If
        ' The code, user message, log text and any caught exception are returned together as one
        ' result object.
        Return New CsBillException(etype, mes, err, ex)
    End Function

    ''' <summary>
    ''' Reads one sales-type or purchase-type table into aryItiran. The table name is built from the
    ''' kind's simple name and its alias, joined by an underscore.
    ''' </summary>
    Private Sub GetItiran_Uriage(scm As SqlCommand, kub As ENUM_SYORI)
        Dim alias1 As String = CsBillFuncClass.GetAlias(Me.typeS, kub)
        Dim table As String = CsBillFuncClass.GetSimple(Me.typeS, kub) & "_" & alias1
        Dim ken As Integer
        Dim wst As String = ""
        Dim cnd As New List(Of String)

        ' 検索データ取得
        If scm.Parameters.Contains("@dayS") Then cnd.Add("(T.[日付]>=@dayS)")
        ' Each condition appears only when GetItiran added the matching parameter, so the WHERE
        ' clause always matches the parameters on the shared command.
        If scm.Parameters.Contains("@dayE") Then cnd.Add("(T.[日付]<=@dayE)")
        If scm.Parameters.Contains("@ncd") Then cnd.Add("(T.[農家顧客コード]=@ncd)")
        ' The account filter is added per reader, and only for codes above EnumAll. It is removed
        ' after reading, so the next reader that uses the shared command adds @kcd fresh.
        If Me.ParamKoza > EnumAll Then   ' 口座コード
            scm.Parameters.Add("@kcd", SqlDbType.Int).Value = Me.ParamKoza
            cnd.Add("(T.[口座コード]=@kcd)")
        End If

        ' With no conditions the WHERE clause is omitted, and every row of the table is read.
        If cnd.Count > 0 Then
            wst = " where " & String.Join(" and ", cnd.ToArray)
        End If
        ' The statement in DalbedexFuncClass.SQLSetString runs before the select in the same batch.
        scm.CommandText = String.Format(
                "{0}; " &
                "select       " &
                                "T.[摘要], " &
                                "T.[確認フラグ], " &
                                "T.[農家顧客コード], " &
                                "T.[取引先ＪＡＮ], " &
                                "NM.[農家名], " &
                                "NM.[販売課税], " &
                                "NM.[仕入れ課税], " &
                                "NM.[販売取引], " &
                                "NM.[仕入れ取引], " &
                                "NM.[課税段階], " &
                                "NM.[端数処理], " &
                                "NM.[締め日１], " &
                                "NM.[CName], " &
                                "T.[区分コード], " &
                                "T.[商品コード], " &
                                "T.[商品名], " &
                                "T.[商品ＪＡＮ], " &
                                "T.[商品区分名], " &
                                "T.[単位], " &
                                "T.[消費税区分], " &
                                "SM.[出庫単価], " &
                                "SM.[入庫単価], " &
                                "SM.[場所コード], " &
                                "SM.[種別コード], " &
                                "SM.[出庫貸方科目], " &
                                "SM.[出庫貸方補助], " &
                                "SM.[入庫借方科目], " &
                                "SM.[入庫借方補助], " &
                                "T.[Ｎｏ], " &
                                "T.[日付], " &
                                "T.[口座コード], " &
                                "T.[口座ＪＡＮ], " &
                                "T.[現金区分], " &
                                "T.[消費税率], " &
                                "T.[単価], " &
                                "T.[数量], " &
                                "T.[金額], " &
                                "T.[本体単価], " &
                                "T.[消費税額], " &
                                "T.[伝票番号] " &
                "from [{2}] as T " &
                "left outer join [uf_圃場DB_取引先](@bid) as NM on NM.[NID]=T.[農家顧客コード] " &
                "left outer join [uf_圃場DB_商品](@bid) as SM on SM.[区分コード]=T.[区分コード] and SM.[商品コード]=T.[商品コード]{1} " &
                "order by T.[日付], T.[農家顧客コード], T.[Ｎｏ];",
                DalbedexFuncClass.SQLSetString,
                wst,
                table)
        ' Columns are read by position. ken restarts at 0 for each row and goes up after every
        ' column, whether the value was NULL or not. The select list and the reads below must stay
        ' in the same order, because inserting one column shifts every later index.
        Using dtr As SqlDataReader = scm.ExecuteReader
            With dtr
                Try
                    If .HasRows() Then
                        Do While .Read
                            Dim dt As New ItiranClass(kub)
                            ken = 0

                            dt.Kubun = kub
                            dt.Tekiyo = .GetString(ken) : ken += 1
                            ' 確認フラグ is read with GetInt16, so the column must come back as
                            ' smallint or the read throws.
                            dt.Kakunin = CType(.GetInt16(ken), CsBillFuncClass.EnumKakunin) : ken += 1
                            ' 農家情報
                            With dt.Nouka
                                .Code = dtr.GetInt32(ken) : ken += 1
                                .JAN = dtr.GetString(ken) : ken += 1
                                ' Columns from the left-joined farmer function can be NULL when no
                                ' farmer matches, so each is read only when present. The columns
                                ' from T above are read with no check.
                                If Not dtr.IsDBNull(ken) Then : .Name = RTrim(dtr.GetString(ken)) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .HanbaiKazei = CType(dtr.GetInt32(ken), CsBillFuncClass.EnumNoukaKazei) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .SiireKazei = CType(dtr.GetInt32(ken), CsBillFuncClass.EnumNoukaKazei) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .HanbaiTorihiki = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumGenkin) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .SiireTorihiki = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumGenkin) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .KazeiDankai = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumKazeiDankai) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Hasuu = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumHasuu) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Simebi1 = dtr.GetInt32(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Bunrui = RTrim(dtr.GetString(ken)) : End If : ken += 1
                            End With

                            ' 商品情報
                            With dt.Syohin
                                ' 区分コード and the other product columns up to 消費税区分 come from T and
                                ' are read without a NULL check. The SM columns after them can be
                                ' NULL when no product matches.
                                .Kubun = CType(dtr.GetInt16(ken), CsBillFuncClass.EnumSyohin) : ken += 1
                                .Code = dtr.GetInt32(ken) : ken += 1
                                .Name = dtr.GetString(ken) : ken += 1
                                .JAN = dtr.GetString(ken) : ken += 1
                                .KubunName = dtr.GetString(ken) : ken += 1
                                .Tani = dtr.GetString(ken) : ken += 1
                                .ZeiKubun = CType(dtr.GetInt16(ken), CsBillCommonClass.EnumSyohiZei) : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .TankaSyuko = dtr.GetDecimal(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .TankaZaiko = dtr.GetDecimal(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Basyo = dtr.GetInt32(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Syubetu = dtr.GetInt32(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .KamokuKasi = dtr.GetString(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .HojyoKasi = dtr.GetString(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .KamokuKari = dtr.GetString(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .HojyoKari = dtr.GetString(ken) : End If : ken += 1
                            End With

                            ' 売上[売上][仕入]データ
                            With dt.Uriage
                                ' The sales or purchase detail fields all come from T. Only 日付 is
                                ' checked for NULL, and 数量 and 金額 are read as Int32.
                                .No = dtr.GetInt32(ken) : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Hiduke = dtr.GetDateTime(ken) : End If : ken += 1
                                .KozaCode = dtr.GetInt32(ken) : ken += 1
                                .KozaJAN = dtr.GetString(ken) : ken += 1
                                .Genkin = CType(dtr.GetInt16(ken), CsBillCommonClass.EnumGenkin) : ken += 1
                                .Zeiritu = dtr.GetDecimal(ken) : ken += 1
                                .Tanka = dtr.GetDecimal(ken) : ken += 1
                                .Suryo = dtr.GetInt32(ken) : ken += 1
                                .Kingaku = dtr.GetInt32(ken) : ken += 1
                                .Hontai = dtr.GetDecimal(ken) : ken += 1
                                .Syohizei = dtr.GetDecimal(ken) : ken += 1
                                .Denpyo = dtr.GetInt32(ken) : ken += 1
                            End With
                            ' Rows are appended in the order the select sorts them: by date, then
                            ' farmer code, then Ｎｏ.
                            Me.aryItiran.Add(dt)
                        Loop
                    End If
                Finally
                    ' The reader is closed in Finally, so the connection is free for the next
                    ' kind's reader even when mapping a row throws.
                    .Close()
                End Try
            End With
        End Using
        ' @kcd is dropped so the next reader that uses the shared command does not inherit it.
        If scm.Parameters.Contains("@kcd") Then scm.Parameters.RemoveAt("@kcd")

    End Sub

    ''' <summary>
    ''' Reads one deposit-type or withdrawal-type table into aryItiran. It follows the same pattern
    ''' as the sales reader. The kind's alias also selects the T.[alias区分] column, and the account
    ''' name comes from uf_圃場DB_口座 joined on the account code.
    ''' </summary>
    Private Sub GetItiran_Nyukin(scm As SqlCommand, kub As ENUM_SYORI)
        Dim alias1 As String = CsBillFuncClass.GetAlias(Me.typeS, kub)
        Dim table As String = CsBillFuncClass.GetSimple(Me.typeS, kub) & "_" & alias1
        Dim wst As String = ""
        Dim cnd As New List(Of String)

        ' 検索データ取得
        If scm.Parameters.Contains("@dayS") Then cnd.Add("(T.[日付]>=@dayS)")
        If scm.Parameters.Contains("@dayE") Then cnd.Add("(T.[日付]<=@dayE)")
        ' These conditions again follow the parameters that GetItiran placed on the shared
        ' command.
        If scm.Parameters.Contains("@ncd") Then cnd.Add("(T.[農家顧客コード]=@ncd)")
        ' The account filter here works the same way as in the sales reader and is removed at the
        ' end.
        If Me.ParamKoza > EnumAll Then   ' 口座コード
            scm.Parameters.Add("@kcd", SqlDbType.Int).Value = Me.ParamKoza
            cnd.Add("(T.[口座コード]=@kcd)")
        End If

        If cnd.Count > 0 Then
            wst = " where " & String.Join(" and ", cnd.ToArray)
        End If
        scm.CommandText = String.Format(
                "{0}; " &
                "select       " &
                             "T.[摘要], " &
                             "T.[確認フラグ], " &
                             "T.[農家顧客コード], " &
                             "NM.[JAN], " &
                             "NM.[農家名], " &
                             "NM.[販売課税], " &
                             "NM.[仕入れ課税], " &
                             "NM.[販売取引], " &
                             "NM.[仕入れ取引], " &
                             "NM.[課税段階], " &
                             "NM.[端数処理], " &
                             "NM.[締め日１], " &
                             "NM.[CName], " &
                             "T.[Ｎｏ], " &
                             "T.[日付], " &
                             "T.[口座コード], " &
                             "T.[{3}区分], " &
                             "T.[金額], " &
                             "AM.[AccountName] " &
                "from [{2}] as T " &
                "left outer join [uf_圃場DB_取引先](@bid) as NM on NM.[NID]=T.[農家顧客コード] " &
                "left outer join [uf_圃場DB_口座]() as AM on AM.[AccountID]=T.[口座コード]{1} " &
                "order by T.[日付], T.[農家顧客コード], T.[Ｎｏ];",
                DalbedexFuncClass.SQLSetString,
                wst,
                table,
                alias1)
        ' ken is the running column index and restarts at 0 for each row.
        Dim ken As Integer
        Using dtr As SqlDataReader = scm.ExecuteReader
            With dtr
                Try
                    If .HasRows() Then
                        Do While .Read
                            Dim dt As New ItiranClass(kub)
                            ken = 0

                            dt.Kubun = kub
                            dt.Tekiyo = .GetString(ken) : ken += 1
                            dt.Kakunin = CType(.GetInt16(ken), CsBillFuncClass.EnumKakunin) : ken += 1
                            ' 農家情報
                            With dt.Nouka
                                .Code = dtr.GetInt32(ken) : ken += 1
                                ' Unlike the sales reader, JAN comes from the joined farmer
                                ' function, so it can be NULL and is checked.
                                If Not dtr.IsDBNull(ken) Then : .JAN = dtr.GetString(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Name = RTrim(dtr.GetString(ken)) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .HanbaiKazei = CType(dtr.GetInt32(ken), CsBillFuncClass.EnumNoukaKazei) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .SiireKazei = CType(dtr.GetInt32(ken), CsBillFuncClass.EnumNoukaKazei) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .HanbaiTorihiki = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumGenkin) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .SiireTorihiki = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumGenkin) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .KazeiDankai = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumKazeiDankai) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Hasuu = CType(dtr.GetInt32(ken), CsBillCommonClass.EnumHasuu) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Simebi1 = dtr.GetInt32(ken) : End If : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Bunrui = RTrim(dtr.GetString(ken)) : End If : ken += 1
                            End With

                            ' 入金[出金]データ
                            With dt.Nyukin
                                .No = dtr.GetInt32(ken) : ken += 1
                                If Not dtr.IsDBNull(ken) Then : .Hiduke = dtr.GetDateTime(ken) : End If : ken += 1
                                .KozaCode = dtr.GetInt32(ken) : ken += 1
                                ' The kind-specific 区分 column is read as Int16.
                                .Kubun = dtr.GetInt16(ken) : ken += 1
                                .Kingaku = dtr.GetInt32(ken) : ken += 1

                                ' AccountName is NULL when no account in uf_圃場DB_口座 matches the
                                ' code. KozaName is then left at its default.
                                If Not dtr.IsDBNull(ken) Then : .KozaName = dtr.GetString(ken) : End If : ken += 1
                            End With
                            Me.aryItiran.Add(dt)
                        Loop
                    End If
                Finally
                    ' Closing in Finally frees the shared connection for the next reader even
                    ' after a failed row.
                    .Close()
                End Try
            End With
        End Using
        ' @kcd is dropped so the next reader that uses the shared command starts without it.
        If scm.Parameters.Contains("@kcd") Then scm.Parameters.RemoveAt("@kcd")

    End Sub

#End Region

End Class
End Namespace
