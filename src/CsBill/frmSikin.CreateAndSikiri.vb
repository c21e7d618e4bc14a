' Builds Uriage and Siire slips in bulk from checked account (Koza) rows, validates a single
' account entry against closed billing periods, and fills and prints the Sikiri panel.
' CreateDenpyo must run first: it collects copies of qualifying rows into aryCheck and resets
' actCheckNo to 0. CreateDataCheck re-checks every collected entry against the closing end date.
' CreateData turns aryCheck(actCheckNo) into one slip and passes it to CreateData_Insert, which
' writes it and links the source row in a single transaction. BackgroundMode selects the slip kind
' in these steps, and Print_Sikiri sets BackgroundMode to PrintSikiri after filling aryNo and
' actPrinter.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Partial Public Class frmSikin
    Inherits CsBill.frmBase

#Region "宣言"

#End Region

#Region "画面入力"

#Region "通常入力（売上、仕入）"

    ''' <summary>
    ''' Walks the checked rows of BS and validates each one. Every row that passes is added to
    ''' aryCheck. The first failing row sets Abort, stops the loop and shows one warning. If no row
    ''' fails and none was collected, the result is NoData.
    ''' </summary>
    Private Function CreateDenpyo(ByVal kub As frmSikin.ENUM_SYORI) As RetCode

        CreateDenpyo = RetCode.Success
        Dim errMessage As String = ""

        ' A kub other than Uriage or Siire returns Abort before aryCheck is touched. errMessage is
        ' still empty at that point, so no dialog appears.
        Select Case kub
            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
            Case Else
                CreateDenpyo = RetCode.Abort
                Exit Function
        End Select

        ' denNam is used only in the warning dialog title.
        Dim denNam As String = IIf(kub = ENUM_SYORI.Siire, "仕入", "売上")

        ' aryCheck is emptied and actCheckNo reset so that CreateData starts at the first entry of
        ' this run. Without this, entries left from an earlier run would be processed again.
        If Me.aryCheck Is Nothing Then
            Me.aryCheck = New List(Of ItiranClass)
        Else
            Me.aryCheck.Clear()
        End If
        Me.actCheckNo = 0

        ' Rows are read through BS, so aryCheck keeps the order in which BS presents them, not the
        ' order of aryItiran.
        For i As Integer = 0 To Me.BS.Count - 1
            Dim dr As DataRow = CType(Me.BS.Item(i), DataRowView).Row

            If dr IsNot Nothing Then
                Dim checked As Boolean = CBool(dr("対象"))

                If checked Then
                    Dim kubun As Short
                    Dim iItem As Integer
                    Dim d As ItiranClass

                    ' 区分コード must equal 5, and 格納No must be a valid index into aryItiran. For
                    ' example, with three items in aryItiran, a 格納No of 3 or -1 aborts.
                    kubun = CShort(dr("区分コード"))
                    iItem = CInt(dr("格納No"))
                    If kubun <> 5 Then
                        CreateDenpyo = RetCode.Abort
                        errMessage = "口座データ以外が含まれているため、実行出来ません。"
                        Exit For
                    ElseIf iItem < 0 OrElse iItem >= Me.aryItiran.Count Then
                        CreateDenpyo = RetCode.Abort
                        errMessage = "操作不可データが含まれているため、実行出来ません。"
                        Exit For
                    Else
                        d = Me.aryItiran(iItem)

                        ' A missing Koza, a Nouka code of 0 or a Syohin code of 0 each abort with
                        ' its own message.
                        If d.Koza Is Nothing Then
                            CreateDenpyo = RetCode.Abort
                            errMessage = "操作不能データが含まれているため、実行出来ません。"
                            Exit For
                        ElseIf d.Nouka.Code = 0 Then
                            CreateDenpyo = RetCode.Abort
                            errMessage = "農家顧客が未指定のデータが含まれているため、実行出来ません。"
                            Exit For
                        ElseIf d.Syohin.Code = 0 Then
                            CreateDenpyo = RetCode.Abort
                            errMessage = "商品が未指定のデータが含まれているため、実行出来ません。"
                            Exit For
                        End If

                        ' An Uriage run accepts only entries whose Koza.IsAzukari is true, and a
                        ' Siire run only those whose Koza.IsSiharai is true. For example, a Siire
                        ' run that meets an IsAzukari-only entry aborts.
                        Select Case kub
                            Case ENUM_SYORI.Uriage
                                If d.Koza.IsAzukari Then
                                Else
                                    CreateDenpyo = RetCode.Abort
                                    errMessage = "口座預りデータ以外が含まれているため、実行出来ません。"
                                    Exit For
                                End If
                            Case Else
                                If d.Koza.IsSiharai Then
                                Else
                                    CreateDenpyo = RetCode.Abort
                                    errMessage = "口座支払データ以外が含まれているため、実行出来ません。"
                                    Exit For
                                End If
                        End Select

                        ' The MemberCopy result is what is stored, and CreateData later reads it
                        ' by actCheckNo. On abort, aryCheck may still hold entries from earlier
                        ' rows, so callers must rely on the return code, not the list length.
                        Me.aryCheck.Add(d.MemberCopy)
                        d = Nothing
                    End If
                End If
            End If
        Next

        ' The NoData result is set only when no earlier error was found, so a validation message
        ' is never replaced by the no-data message.
        If CreateDenpyo = RetCode.Success AndAlso Me.aryCheck.Count <= 0 Then
            CreateDenpyo = RetCode.NoData
            errMessage = "対象の口座明細データがありません。"
        End If

        If Not String.IsNullOrEmpty(errMessage) Then
            Call MesDisp(MesKubun.Warning, errMessage, denNam + "一括作成不可")
        End If
    End Function

#Region "入力チェック（入力モード：口座データ）"

    ''' <summary>
    ''' Accepts only Touroku mode; any other mode returns Abort with no message. It compares both
    ''' the original data (ActiveData) and the entered data (inpItiran) against the end date of the
    ''' last closed period for the farmer. Any hits are shown as one Yes/No question, and answering
    ''' No gives Abort. On any non-Success result, focus returns to FocusInput.
    ''' </summary>
    Private Function CheckInput_Koza(ByVal smode As SPSyori) As RetCode

        CheckInput_Koza = RetCode.Success

        Dim errMessage As New List(Of String)
        Dim errControl As Control = Nothing

        ' modeName is the display alias of smode and ends the confirmation question.
        Dim modeName As String = CsBillFuncClass.GetAlias(GetType(SPSyori), smode)

        If smode <> SPSyori.Touroku Then
            '登録処理以外なら中止
            CheckInput_Koza = RetCode.Abort
        Else
            '-----------------------------------------------------------------------
            '（２）強行チェック

            If CheckInput_Koza = RetCode.Success Then
                ' The check kind follows inpItiran.Koza.IsAzukari: true means Seikyu, otherwise
                ' Siharai. The same kind is then applied to ActiveData as well.
                Dim seikyukubun As ENUM_SEIKYUKUBUN = CType(IIf(Me.inpItiran.Koza.IsAzukari, ENUM_SEIKYUKUBUN.Seikyu, ENUM_SEIKYUKUBUN.Siharai), ENUM_SEIKYUKUBUN)
                Dim seikyuName As String = CsBillFuncClass.GetAlias(Me.typeSeikyu, seikyukubun)
                Dim noukaCode As Integer = 0
                Dim mustSeikyuEnd As Date = Date.MinValue

                ' The check is skipped when the Nouka code is 0 or Toriatukaibi is unset. When the
                ' lookup returns no row, mustSeikyuEnd stays at MinValue, which cannot reach a set
                ' Toriatukaibi, so no message is added. An end date equal to Toriatukaibi does
                ' count as closed because the comparison is >=.
                With Me.ActiveData()
                    If .Nouka.Code <> 0 _
                            AndAlso Not .Koza.Toriatukaibi.Equals(Date.MinValue) Then
                        noukaCode = .Nouka.Code
                        mustSeikyuEnd = Date.MinValue

                        Dim dr As DataRow = Nothing
                        Select Case seikyukubun
                            Case ENUM_SEIKYUKUBUN.Seikyu
                                dr = CsBillFuncClass.GetSeikyu(noukaCode, Date.MinValue, False, True)
                            Case Else
                                dr = CsBillFuncClass.GetSiharai(noukaCode, Date.MinValue, False, True)
                        End Select
                        If dr IsNot Nothing Then
                            mustSeikyuEnd = CDate(dr("終了日"))
                        End If
                        If mustSeikyuEnd >= .Koza.Toriatukaibi Then
                            errMessage.Add("元データは" + seikyuName + "済みです。")
                        End If
                    End If
                End With

                ' If inpItiran has the same farmer code that ActiveData just looked up, the end
                ' date already found is reused and the lookup is skipped. If ActiveData was
                ' skipped, noukaCode is 0, so any nonzero code triggers a fresh lookup.
                With Me.inpItiran
                    If .Nouka.Code <> 0 _
                            AndAlso Not .Koza.Toriatukaibi.Equals(Date.MinValue) Then
                        If .Nouka.Code <> noukaCode Then
                            noukaCode = .Nouka.Code
                            mustSeikyuEnd = Date.MinValue

                            Dim dr As DataRow = Nothing
                            Select Case seikyukubun
                                Case ENUM_SEIKYUKUBUN.Seikyu
                                    dr = CsBillFuncClass.GetSeikyu(noukaCode, Date.MinValue, False, True)
                                Case Else
                                    dr = CsBillFuncClass.GetSiharai(noukaCode, Date.MinValue, False, True)
                            End Select
                            If dr IsNot Nothing Then
                                mustSeikyuEnd = CDate(dr("終了日"))
                            End If
                        End If
                        If mustSeikyuEnd >= .Koza.Toriatukaibi Then
                            errMessage.Add("登録データは" + seikyuName + "済み期間内です。")
                        End If
                    End If
                End With

                ' With the result still Success, the collected messages are joined with line
                ' breaks and followed by the modeName question. Only a Yes answer keeps Success.
                If errMessage.Count > 0 Then
                    If CheckInput_Koza <> RetCode.Success Then
                        '強行モード
                        Call MesDisp(MesKubun.Warning, String.Join(vbCrLf, errMessage.ToArray), "入力エラー")
                    Else
                        '確認モード
                        Dim msg As String = String.Format("{0}{1}{2}を実行しますか？", _
                                                          String.Join(vbCrLf, errMessage.ToArray), _
                                                          vbCrLf, _
                                                          modeName)
                        If MesDisp(MesKubun.QuesNo, msg, "強行確認") = Windows.Forms.DialogResult.Yes Then
                        Else
                            CheckInput_Koza = RetCode.Abort
                        End If
                    End If
                End If
            End If
        End If

        ' errControl is never assigned in this method, so focus always goes to FocusInput.
        If CheckInput_Koza <> RetCode.Success Then
            If errControl IsNot Nothing Then
                errControl.Focus()
            Else
                Me.FocusInput.Focus()
            End If
        End If

    End Function

#End Region

#End Region

#Region "実行（口座関連）"

    ''' <summary>
    ''' Handles Validating for LTextBox13 to 17 and does nothing while first is set. If the box
    ''' reports an ErrorMessage, a warning is shown (unless Progress is set) and focus stays on the
    ''' box. Otherwise the number in the control's name picks which inpItiran field the normalised
    ''' text updates. While Progress is set, no field is updated.
    ''' </summary>
    Private Sub TextBox_Validating_Koza(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox13.Validating, LTextBox14.Validating, LTextBox15.Validating, LTextBox16.Validating, LTextBox17.Validating

        If Me.first Then
        Else
            Dim ctl As ElreNix.LTextBox = CType(sender, ElreNix.LTextBox)

            If ctl.ErrorMessage <> "" Then

                If Me.Progress Then
                Else
                    MesDisp(MesKubun.Warning, ctl.ErrorMessage, "入力エラー")
                End If

                ctl.Focus()
            Else
                ' The id comes from the control name; for example, "LTextBox15" becomes "15" and
                ' then 15.
                Dim ctlid As Integer = CInt(StrToL(Replace(ctl.Name, "LTextBox", "")))
                Dim intVal As Integer

                If Me.Progress Then
                Else
                    Select Case ctlid
                        Case 13
                            ' With format "#", a code of 0 is written back as an empty box.
                            ' DataNouka is assigned only when the code actually changes, so
                            ' re-validating an unchanged box does not set it again.
                            intVal = CInt(StrToL(CType(ctl, TextBox).Text))
                            CType(ctl, TextBox).Text = intVal.ToString("#")

                            If intVal = Me.inpItiran.Nouka.Code Then
                            Else
                                'データセット
                                Me.DataNouka(ctlid) = intVal
                            End If
                        Case 14
                            ' After Kubun changes, DataSyohin is given index 15 (the product-code
                            ' box) with value 0, not ctlid. This clears the product code selected
                            ' under the previous Kubun.
                            Dim shortVal As Short = CShort(StrToL(CType(ctl, TextBox).Text))
                            CType(ctl, TextBox).Text = shortVal.ToString()

                            If shortVal = Me.inpItiran.Syohin.Kubun Then
                            Else
                                Me.inpItiran.Syohin.Kubun = CType(shortVal, CsBillFuncClass.EnumSyohin)
                                'データセット
                                Me.DataSyohin(15) = 0
                            End If
                        Case 15
                            intVal = CInt(StrToL(CType(ctl, TextBox).Text))
                            CType(ctl, TextBox).Text = intVal.ToString("#")

                            ' As with the Nouka code, DataSyohin is assigned only when the entered
                            ' code differs from the current Syohin.Code.
                            If intVal = Me.inpItiran.Syohin.Code Then
                            Else
                                'データセット
                                Me.DataSyohin(ctlid) = intVal
                            End If

                        Case 16
                            ' The text is passed through MojiCut with the box's MaxLength, and the
                            ' result is written to both the box and Syohin.Name.
                            Dim strNam As String = MojiCut(CType(ctl, TextBox).Text, ctl.MaxLength, False)
                            CType(ctl, TextBox).Text = strNam
                            Me.inpItiran.Syohin.Name = strNam
                        Case 17
                            ' The quantity is shown with grouping; for example, 1234 becomes
                            ' "1,234". It is stored in Koza.Suryo as an Integer.
                            intVal = CInt(StrToL(CType(ctl, TextBox).Text))
                            CType(ctl, TextBox).Text = intVal.ToString("#,##0")
                            Me.inpItiran.Koza.Suryo = intVal
                    End Select
                End If
            End If
        End If
    End Sub

#End Region

#End Region

#Region "一括作成実行"

#Region "売上、仕入伝票（入力チェック済みレコード：aryCheck）"

    ''' <summary>
    ''' Checks every aryCheck entry against the closing end date of its farmer. The first entry
    ''' dated on or before that end date aborts the whole batch. The slip kind is Siire only when
    ''' BackgroundMode is CreateSiireCheck.
    ''' </summary>
    Private Function CreateDataCheck() As CsBillException
        Dim res As RetCode = RetCode.Success
        Dim msg As String = ""
        Dim sysMsg As String = ""
        Dim ex As Exception = Nothing

        Dim sm As ENUM_SYORI = CType(IIf(Me.BackgroundMode = ENUM_BACKGROUND.CreateSiireCheck, ENUM_SYORI.Siire, ENUM_SYORI.Uriage), ENUM_SYORI)

        '請求、支払済みデータチェック
        For Each d As ItiranClass In Me.aryCheck
            Dim noukaCode As Integer = d.Nouka.Code
            Dim orgSys As Date = Date.MinValue
            Dim dr As DataRow = Nothing

            Select Case sm
                Case ENUM_SYORI.Uriage
                    ' The lookups here pass False as the last argument, whereas CheckInput_Koza
                    ' passes True.
                    dr = CsBillFuncClass.GetSeikyu(noukaCode, Date.MinValue, False, False)
                Case Else
                    dr = CsBillFuncClass.GetSiharai(noukaCode, Date.MinValue, False, False)
            End Select

            If dr IsNot Nothing Then
                orgSys = CDate(dr("終了日"))
            End If

            ' If no closing row exists, orgSys stays at MinValue and the entry passes, unless its
            ' own Toriatukaibi is also MinValue. In that case MinValue >= MinValue holds and the
            ' batch aborts.
            If orgSys >= d.Koza.Toriatukaibi Then
                res = RetCode.Abort
                msg = String.Format("{0}済み対象期間のデータが含まれている為、実行出来ません。", _
                                    CStr(IIf(sm = ENUM_SYORI.Uriage, "請求", "支払")))
                Exit For
            End If
        Next

        ' A CsBillException is returned on success as well, and the caller reads its code.
        Return New CsBillException(res, msg, sysMsg, ex)
    End Function

    ''' <summary>
    ''' Builds one slip from the aryCheck entry at actCheckNo, copying the farmer, the product and
    ''' the account fields. It saves the slip through CreateData_Insert. The slip kind is Siire only
    ''' when BackgroundMode is CreateSiire.
    ''' </summary>
    Private Function CreateData() As CsBillException
        CreateData = Nothing
        Dim res As RetCode = RetCode.Success
        Dim msg As String = ""
        Dim sysMsg As String = ""
        Dim ex As Exception = Nothing
        Dim excep As CsBillException = Nothing

        Dim sm As ENUM_SYORI = CType(IIf(Me.BackgroundMode = ENUM_BACKGROUND.CreateSiire, ENUM_SYORI.Siire, ENUM_SYORI.Uriage), ENUM_SYORI)

        Dim iKoza As ItiranClass = Me.aryCheck(Me.actCheckNo)
        Dim iDenpyo As New ItiranClass(sm)

        With iDenpyo
            '農家顧客データ
            .Nouka = iKoza.Nouka.MemberCopy

            '商品データ
            .Syohin = iKoza.Syohin.MemberCopy

            With .Uriage
                '取引日付
                .Hiduke = iKoza.Koza.Toriatukaibi

                '口座コード
                .KozaCode = iKoza.Koza.KozaCode

                '口座ＪＡＮ
                .KozaJAN = iKoza.Koza.KozaJAN

                '現金区分
                .Genkin = CsBillCommonClass.EnumGenkin.Kake

                '数量
                .Suryo = iKoza.Koza.Suryo
            End With

            ' For Uriage, a nonzero ZeiKubun is replaced by the configured KubunZei, and 0 is left
            ' as is. Siire keeps the product's own ZeiKubun.
            If sm = ENUM_SYORI.Uriage AndAlso .Syohin.ZeiKubun <> 0 Then
                '消費税区分
                .Syohin.ZeiKubun = CsBillCommonClass.MyXMLData.KubunZei
            End If

            '消費税率
            .Uriage.Zeiritu = CsBillZeiClass.FindZeiritu(datZei, .Uriage.Hiduke, .Syohin.ZeiKubun)
            ' SetTanka receives the whole slip after Zeiritu and ZeiKubun are set. Kingaku is
            ' assigned after it, so the stored amount comes from the account entry regardless of
            ' any value SetTanka leaves there.
            UriageClass.SetTanka(iDenpyo)

            '金額
            With .Uriage
                ' Uriage takes Koza.Azukari and Siire takes Koza.Siharai. This matches the
                ' IsAzukari and IsSiharai rule applied in CreateDenpyo.
                If sm = ENUM_SYORI.Uriage Then
                    .Kingaku = iKoza.Koza.Azukari
                Else
                    .Kingaku = iKoza.Koza.Siharai
                End If
            End With
        End With

        ' PutStock runs only after the insert transaction has committed with Success, outside that
        ' transaction.
        excep = Me.CreateData_Insert(sm, iDenpyo, iKoza)

        If excep.ResCode = RetCode.Success Then
            Call PutStock(sm, SPSyori.SinkiTouroku, iDenpyo)
        End If

        If excep IsNot Nothing Then
            Return excep
        Else
            Return New CsBillException(res, msg, sysMsg, ex)
        End If
    End Function

    ''' <summary>
    ''' Inserts the slip through a stored procedure and, in the same transaction, writes the new
    ''' slip number into the source T04 account detail row. The commit happens only when both steps
    ''' succeed; otherwise both are rolled back. SQL and other exceptions are converted by DBError
    ''' into the returned code and messages.
    ''' </summary>
    Private Function CreateData_Insert(ByVal sm As ENUM_SYORI, ByVal pDenpyo As ItiranClass, ByVal pKoza As ItiranClass) As CsBillException
        Dim res As RetCode = RetCode.Success
        Dim msg As String = ""
        Dim sysMsg As String = ""
        Dim ex As Exception = Nothing

        Dim smode As SPSyori = SPSyori.SinkiTouroku

        Dim modeName As String = CsBillFuncClass.GetAlias(GetType(SPSyori), smode)
        Dim denNam As String = CsBillFuncClass.GetAlias(Me.typeS, sm)
        Dim tblNam As String = CsBillFuncClass.GetSimple(Me.typeS, sm)

        ' The procedure name is taken from BackgroundMode, not from sm. CreateData derives sm from
        ' the same CreateSiire test, so the two agree.
        Dim Proc As String = IIf(Me.BackgroundMode = ENUM_BACKGROUND.CreateSiire, "sp_T10_仕入登録", "sp_T01_売上登録")

        '(2) データベース更新処理
        Try

            Using Cn As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)

                Cn.Open()

                Try

                    '更新処理
                    Using Tr As SqlClient.SqlTransaction = Cn.BeginTransaction(tblNam + "_Insert")
                        Using Cm As New SqlClient.SqlCommand
                            With Cm
                                .Connection = Cn
                                .Transaction = Tr
                                .CommandType = CommandType.StoredProcedure
                                .CommandText = Proc

                                '処理フラグ
                                .Parameters.Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(smode)

                                '入力担当者コード
                                .Parameters.Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = CsBillCommonClass.MyXMLData.OpereCode

                                'Ｎｏ
                                .Parameters.Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, System.Data.ParameterDirection.InputOutput, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing)).Value = DBNull.Value

                                '取引日付
                                .Parameters.Add("@p_日付", SqlDbType.Date).Value = IIf(pDenpyo.Uriage.Hiduke.Equals(DateTime.MinValue), DBNull.Value, pDenpyo.Uriage.Hiduke)

                                '取引先ＪＡＮ
                                .Parameters.Add("@p_取引先ＪＡＮ", SqlDbType.NVarChar, 20).Value = pDenpyo.Nouka.JAN
                                '口座ＪＡＮ
                                .Parameters.Add("@p_口座ＪＡＮ", SqlDbType.NVarChar, 20).Value = pDenpyo.Uriage.KozaJAN
                                '社員ＪＡＮ
                                .Parameters.Add("@p_社員ＪＡＮ", SqlDbType.NVarChar, 20).Value = CsBillCommonClass.MyXMLData.OpereJAN
                                '商品ＪＡＮ
                                .Parameters.Add("@p_商品ＪＡＮ", SqlDbType.NVarChar, 20).Value = pDenpyo.Syohin.JAN

                                '農家顧客コード
                                .Parameters.Add("@p_農家顧客コード", SqlDbType.Int).Value = pDenpyo.Nouka.Code
                                '現金区分
                                .Parameters.Add("@p_現金区分", SqlDbType.SmallInt).Value = CShort(pDenpyo.Uriage.Genkin)
                                '口座コード
                                .Parameters.Add("@p_口座コード", SqlDbType.Int).Value = pDenpyo.Uriage.KozaCode
                                '消費税率
                                .Parameters.Add("@p_消費税率", SqlDbType.Decimal).Value = pDenpyo.Uriage.Zeiritu
                                '区分コード
                                .Parameters.Add("@p_区分コード", SqlDbType.SmallInt).Value = CShort(pDenpyo.Syohin.Kubun)
                                .Parameters.Add("@p_商品コード", SqlDbType.Int).Value = pDenpyo.Syohin.Code
                                .Parameters.Add("@p_商品名", SqlDbType.NVarChar, 30).Value = pDenpyo.Syohin.Name
                                .Parameters.Add("@p_商品区分名", SqlDbType.NVarChar, 30).Value = pDenpyo.Syohin.KubunName
                                .Parameters.Add("@p_単位", SqlDbType.NVarChar, 10).Value = pDenpyo.Syohin.Tani
                                '口座内容
                                .Parameters.Add("@p_単価", SqlDbType.Decimal).Value = pDenpyo.Uriage.Tanka
                                .Parameters.Add("@p_数量", SqlDbType.Int).Value = pDenpyo.Uriage.Suryo
                                .Parameters.Add("@p_金額", SqlDbType.Int).Value = pDenpyo.Uriage.Kingaku
                                .Parameters.Add("@p_消費税区分", SqlDbType.SmallInt).Value = CShort(pDenpyo.Syohin.ZeiKubun)
                                .Parameters.Add("@p_本体単価", SqlDbType.Decimal).Value = pDenpyo.Uriage.Hontai
                                .Parameters.Add("@p_消費税額", SqlDbType.Decimal).Value = pDenpyo.Uriage.Syohizei
                                .Parameters.Add("@p_摘要", SqlDbType.NVarChar, 30).Value = pDenpyo.Tekiyo
                                .Parameters.Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CShort(pDenpyo.Kakunin)
                                ' @p_伝票番号 is always sent as DBNull. The new number comes back
                                ' through the InputOutput @p_Ｎｏ parameter, which is also sent as
                                ' DBNull.
                                .Parameters.Add("@p_伝票番号", SqlDbType.Int).Value = DBNull.Value

                                ' The procedure's return value is read by DBError after execution
                                ' to decide the result code.
                                .Parameters.Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))

                                .ExecuteNonQuery()

                                '戻り値確認
                                res = CType(DBError(CInt(.Parameters("@p_RetValue").Value), tblNam, sysMsg, msg), RetCode)
                                If res = RetCode.Success Then
                                    ' Only on Success is the output @p_Ｎｏ copied into Uriage.No.
                                    ' That number becomes the 伝票Ｎｏ written to T04 below and
                                    ' appears in the log lines.
                                    pDenpyo.Uriage.No = CInt(.Parameters("@p_Ｎｏ").Value)
                                    sysMsg = String.Format("DataPut-Success({0})", tblNam)
                                End If
                            End With
                        End Using

                        ' The procedure step is logged right away, and sysMsg is cleared so the
                        ' formatting after the Try block sees only text from later steps or
                        ' exceptions.
                        If Not String.IsNullOrEmpty(sysMsg) Then
                            sysMsg = String.Format("<{0}登録>{1}: No=[{2}]: {3}処理", denNam, sysMsg, pDenpyo.Uriage.No, modeName)
                            LogPut(denNam + "一括作成", sysMsg)
                            sysMsg = ""
                        End If

                        If res = RetCode.Success Then
                            ' tblNam is switched to "T04" so that a later exception is reported
                            ' with the account-detail keys (No and MeisaiNo).
                            tblNam = "T04"

                            '伝票明細更新
                            If pKoza.Koza.DenNo = 0 Then
                                Using Cm2 As New SqlClient.SqlCommand
                                    With Cm2
                                        .Connection = Cn
                                        .Transaction = Tr
                                        .CommandType = CommandType.Text

                                        ' SQLSetString and SQLSetXactAbort are placed before the
                                        ' update as separate statements in the same batch.
                                        .CommandText = String.Format( _
                                            "{0}; {1}; update [T04_口座明細] set [更新日時]=GetDate(), [伝票Ｎｏ]=@denno where [Ｎｏ]=@no and [明細Ｎｏ]=@mno;", _
                                            SQLSetString, _
                                            SQLSetXactAbort)

                                        With .Parameters
                                            .Add("@denno", SqlDbType.Int).Value = pDenpyo.Uriage.No

                                            .Add("@no", SqlDbType.Int).Value = pKoza.Koza.No
                                            .Add("@mno", SqlDbType.SmallInt).Value = pKoza.Koza.MeisaiNo
                                        End With

                                        .ExecuteNonQuery()
                                    End With
                                End Using
                                sysMsg = String.Format("DataPut-Success({0})", tblNam)
                            Else
                                ' An entry already linked is logged and res becomes Abort, so
                                ' the new slip is rolled back.
                                sysMsg = String.Format("DataPut-Error({0}): 伝票Ｎｏ設定済み({1})", tblNam, pKoza.Koza.DenNo)
                                res = RetCode.Abort
                                msg = "伝票Ｎｏ設定済みの口座明細データが含まれているため、実行出来ません。"
                            End If
                            If Not String.IsNullOrEmpty(sysMsg) Then
                                sysMsg = String.Format("<口座明細更新>{0}: No=[{1}], MeisaiNo=[{2}]: DenNo=[{3}]", sysMsg, pKoza.Koza.No, pKoza.Koza.MeisaiNo, pDenpyo.Uriage.No)
                                LogPut(denNam + "一括作成", sysMsg)
                                sysMsg = ""
                            End If
                        End If

                        ' The commit also needs the T04 link to succeed, so a failed link undoes
                        ' the stored procedure insert too.
                        If res = RetCode.Success Then
                            Tr.Commit()
                        Else
                            Tr.Rollback()
                        End If
                    End Using

                Finally
                    ' Finally closes the connection even when the transaction block throws. The
                    ' exception then reaches the Catch clauses below.
                    Cn.Close()
                End Try

            End Using

        Catch se As SqlException
            ' DBError maps the exception to a RetCode using tblNam, which tells whether the slip
            ' insert or the T04 update was running. A line break is appended for the final
            ' message.
            res = CType(DBError(se, tblNam, sysMsg, msg), RetCode)
            sysMsg += vbCrLf
            ex = se

        Catch sysEx As Exception
            res = CType(DBError(sysEx, tblNam, sysMsg, msg), RetCode)
            sysMsg += vbCrLf
            ex = sysEx

        End Try

        ' tblNam tells which step failed, so the message is formatted with the T04 keys or with
        ' the slip number and modeName.
        If Not String.IsNullOrEmpty(sysMsg) Then
            If tblNam = "T04" Then
                sysMsg = String.Format("<口座明細更新>{0}: No=[{1}], MeisaiNo=[{2}]: DenNo=[{3}]", sysMsg, pKoza.Koza.No, pKoza.Koza.MeisaiNo, pDenpyo.Uriage.No)
            Else
                sysMsg = String.Format("<{0}登録>{1}: No=[{2}]: {3}処理", denNam, sysMsg, pDenpyo.Uriage.No, modeName)
            End If
        End If

        Return New CsBillException(res, msg, sysMsg, ex)
    End Function

#End Region

#End Region

#Region "画面表示"

#Region "仕切一覧"

    ''' <summary>
    ''' Shows only PanelSeikyu and blanks the button captions except Button9, which becomes "削除".
    ''' </summary>
    Private Sub DispSyori_Sikiri()
        Me.PanelUriage.Visible = False
        Me.PanelNyukin.Visible = False
        Me.PanelKoza.Visible = False
        Me.PanelSeikyu.Visible = True

        Me.Button8.Text = ""
        Me.Button9.Text = "削除"
        Me.Button10.Text = ""
        Me.Button11.Text = ""
    End Sub

#Region "入力開始：OK"

    Private Sub SetInput_Sikiri()
    End Sub

#End Region

    ''' <summary>
    ''' Fills the Nouka labels first, then Konkai. The Seikyu and Siharai blocks are each filled
    ''' only when present; when a block is Nothing, its labels keep their previous text.
    ''' </summary>
    Private Sub DispData_Sikiri()
        Call Me.DispNouka_Sikiri()

        If Me.inpItiran IsNot Nothing AndAlso Me.inpItiran.Sikiri IsNot Nothing Then
            With Me.inpItiran.Sikiri
                Me.LabelD65.Text = .Konkai.ToString("#,##0")
            End With

            If Me.inpItiran.Sikiri.Seikyu IsNot Nothing Then
                With Me.inpItiran.Sikiri.Seikyu
                    Me.LabelD31.Text = SQLDateToStr(.DispKaisibi, "yyyy/MM/dd")
                    Me.LabelD32.Text = SQLDateToStr(.DispSyuryobi, "yyyy/MM/dd")
                    Me.LabelD33.Text = .Zenkai.ToString("#,##0")
                    Me.LabelD34.Text = .Nyukin.ToString("#,##0")
                    Me.LabelD35.Text = .Kurikosi.ToString("#,##0")
                    Me.LabelD36.Text = .Uriage.ToString("#,##0")
                    Me.LabelD37.Text = .Syohizei.ToString("#,##0")
                    Me.LabelD38.Text = .Konkai.ToString("#,##0")
                End With
            End If

            If Me.inpItiran.Sikiri.Siharai IsNot Nothing Then
                With Me.inpItiran.Sikiri.Siharai
                    Me.LabelD57.Text = SQLDateToStr(.DispKaisibi, "yyyy/MM/dd")
                    Me.LabelD58.Text = SQLDateToStr(.DispSyuryobi, "yyyy/MM/dd")
                    Me.LabelD59.Text = .Zenkai.ToString("#,##0")
                    Me.LabelD60.Text = .Nyukin.ToString("#,##0")
                    Me.LabelD61.Text = .Kurikosi.ToString("#,##0")
                    Me.LabelD62.Text = .Uriage.ToString("#,##0")
                    Me.LabelD63.Text = .Syohizei.ToString("#,##0")
                    Me.LabelD64.Text = .Konkai.ToString("#,##0")
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when inpItiran or its Nouka is Nothing, so the labels keep their earlier
    ''' values.
    ''' </summary>
    Private Sub DispNouka_Sikiri()
        If Me.inpItiran IsNot Nothing AndAlso Me.inpItiran.Nouka IsNot Nothing Then
            With Me.inpItiran.Nouka
                Me.LabelD23.Text = .Code.ToString("#")
                Me.LabelD24.Text = .Name
                Me.LabelD25.Text = .Bunrui
                Me.LabelD26.Text = .Name_Simebi
                Me.LabelD27.Text = .Name_KazeiDankai
                Me.LabelD28.Text = .Name_Hasuu

                Me.LabelD29.Text = .Name_HanbaiTorihiki
                Me.LabelD30.Text = .Name_HanbaiKazei

                Me.LabelD55.Text = .Name_SiireTorihiki
                Me.LabelD56.Text = .Name_SiireKazei
            End With
        End If
    End Sub

#Region "実行（仕切一覧）"

#Region "仕切書"

    ''' <summary>
    ''' Collects the DispNo of checked rows whose 区分コード is 4, whose 格納No is valid and whose item has
    ''' a Sikiri. Other rows are skipped without a message. Printing itself is not done here: the
    ''' method only records aryNo and actPrinter and then sets BackgroundMode.
    ''' </summary>
    Private Sub Print_Sikiri()
        Dim res As RetCode = RetCode.Success

        If aryNo Is Nothing Then
            aryNo = New List(Of Integer)
        Else
            aryNo.Clear()
        End If
        actPrinter = ""

        For i As Integer = 0 To Me.BS.Count - 1
            Dim dr As DataRow = CType(Me.BS.Item(i), DataRowView).Row

            If dr IsNot Nothing Then
                Dim checked As Boolean = CBool(dr("対象"))

                If checked Then
                    Dim kubun As Short
                    Dim iItem As Integer

                    kubun = CShort(dr("区分コード"))
                    iItem = CInt(dr("格納No"))
                    If kubun <> 4 Then
                        'データ操作不可
                    ElseIf iItem < 0 OrElse iItem >= Me.aryItiran.Count Then
                        'データ操作不可
                    Else
                        If aryItiran(iItem).Sikiri Is Nothing Then
                        Else
                            aryNo.Add(aryItiran(iItem).DispNo)
                        End If
                    End If
                End If
            End If
        Next

        ' When nothing qualifies, an information message is shown and BackgroundMode is left
        ' unchanged.
        If aryNo.Count <= 0 Then
            res = RetCode.NoData
            MesDisp(MesKubun.Info, "対象の仕切データはありません。", "仕切書印刷不可")
        Else
            Using dlg As New PrintDialog
                dlg.UseEXDialog = True
                dlg.AllowPrintToFile = False

                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    actPrinter = dlg.PrinterSettings.PrinterName
                End If
            End Using

            ' Cancelling the dialog leaves actPrinter empty, which yields Abort, so BackgroundMode
            ' is not set to PrintSikiri.
            If String.IsNullOrEmpty(actPrinter) Then
                res = RetCode.Abort
            End If
        End If

        If res = RetCode.Success Then
            Me.BackgroundMode = ENUM_BACKGROUND.PrintSikiri
        End If
    End Sub

#End Region

#End Region

#End Region

#End Region

End Class
End Namespace
