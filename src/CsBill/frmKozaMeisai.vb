' Shows the account statement lines for one account header in a grid and lets the user toggle each
' line's confirmation flag or edit its farmer, product kind, product code, product name and
' quantity, saving changes to the T04_口座明細 table. Every database task runs on the BackgroundWorker
' BW: assigning BackgroundMode starts it, DoWork dispatches on the mode to GetItiran, UpdateFlag
' or UpdateData, and RunWorkerCompleted applies the returned CsBillException to the screen before
' resetting the mode to None. DispHeader must be set before the form is shown, because the Shown
' handler starts the first load keyed by its No. Loaded lines live in aryItiran, and each grid row
' carries its list index in 格納No. The current line is copied into inpItiran, which the input boxes
' edit and UpdateData sends. After a successful edit the list is reloaded and activeKey makes the
' edited line current again.
Imports System.Data.SqlClient

Namespace CsBill
''' <summary>口座CSV明細</summary>
Public Class frmKozaMeisai

#Region "宣言（バックグラウンド関連）"
    ''' <summary>バックグラウンドモード定義（選択用）</summary>
    Private Enum ENUM_BACKGROUND
        ''' <summary>
        ''' Each Alias text is what the mode is looked up by when RunWorkerCompleted passes this
        ''' enum type to GetAlias, so it names the process in success and error messages; None has
        ''' an empty alias.
        ''' </summary>
        <ElreNix.Alias("")> None
        <ElreNix.Alias("一覧データ取得")> GetItiran
        <ElreNix.Alias("確認フラグ更新")> UpdateFlag
        <ElreNix.Alias("修正")> UpdateData
    End Enum
    ''' <summary>バックグラウンドモード</summary>
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    ''' <summary>バックグラウンドモード排他用オブジェクト</summary>
    Private bSync As Object = New Object
    ''' <summary>バックグラウンドモードプロパティ</summary>
    ''' <value>書き込む値</value>
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            ' Locked because DoWork reads the mode on the worker thread while the UI thread
            ' assigns it.
            SyncLock Me.bSync
                Return bmode
            End SyncLock
        End Get
        Set(ByVal value As ENUM_BACKGROUND)
            ' Every non-None assignment, even of the mode already set, shows the busy message,
            ' sets Progress and starts BW; assigning None only clears Progress. Holding the lock
            ' keeps the mode fixed while the worker starts and reads it.
            SyncLock Me.bSync
                If (bmode <> value) Then
                    bmode = value
                End If
                If (bmode <> ENUM_BACKGROUND.None) Then
                    LabelMsg.Text = "ただいまデータアクセス中です"
                    Me.Progress = True
                    If (bmode = ENUM_BACKGROUND.GetItiran) Then
                        ' The list and grid are emptied on the UI thread before the worker starts,
                        ' because GetItiran only appends rows to aryItiran and never clears it.
                        Me.InitData(ElreNix.DalbedexFuncClass.ClearState.Data)
                    End If
                    Me.BW.RunWorkerAsync()
                Else
                    Me.Progress = False
                End If
            End SyncLock
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Header of the account being shown; DispKoza displays it, and its No keys the list query, the
    ''' flag update and the line update.
    ''' </summary>
    Private data As frmKoza.ItiranClass
    Public Property DispHeader() As frmKoza.ItiranClass
        Get
            Return data
        End Get
        Set(ByVal value As frmKoza.ItiranClass)
            ' Stores the result of MemberCopy rather than the object the caller assigned.
            data = value.MemberCopy()
        End Set
    End Property
    ''' <summary>
    ''' Lines loaded by GetItiran in 明細Ｎｏ order; the 格納No column of each grid row is the index into
    ''' this list, used by ActiveData and UpdateFlag.
    ''' </summary>
    Private aryItiran As List(Of frmKoza.MeisaiClass)
    ''' <summary>
    ''' Working copy of the current line: the input boxes edit it, CheckInput compares it with the
    ''' stored line, and UpdateData sends its values to the stored procedure.
    ''' </summary>
    Private inpItiran As frmKoza.MeisaiClass
    ''' <summary>再取得後にカレント行とする明細Ｎｏ</summary>
    Private activeKey As Short = 0
    ''' <summary>一覧に表示する列数</summary>
    Private Shared ReadOnly DispColumnCount As Integer = 11

    ''' <summary>農家顧客データ設定プロパティ</summary>
    ''' <value>書き込む値</value>
    Private WriteOnly Property DataNouka() As Integer
        Set(ByVal value As Integer)
            ' Setting a farmer code looks the farmer up and redraws only the farmer fields; a code
            ' of 0 skips the lookup, so SetNouka receives Nothing.
            Dim data As DataRow = Nothing
            If (value <> 0) Then
                data = CsBillFuncClass.GetNouka(value, True)
            End If
            inpItiran.SetNouka(data)
            DispNouka()
        End Set
    End Property
    Private WriteOnly Property DataSyohin() As Integer
        Set(ByVal value As Integer)
            Dim data As DataRow = Nothing
            If (value <> 0) Then
                ' The product kind is taken from LTextBox2 as typed, so a code is looked up only
                ' under a kind defined in EnumSyohin; an undefined kind or a code of 0 passes
                ' Nothing to SetSyohin.
                Dim kubun As Short = ElreNix.DalbedexFuncClass.StrToL(Me.LTextBox2.Text)
                If [Enum].IsDefined(GetType(CsBillFuncClass.EnumSyohin), kubun) Then
                    data = CsBillFuncClass.GetSyohin(kubun, value, True)
                End If
            End If
            inpItiran.SetSyohin(data)
            DispSyohin()
        End Set
    End Property
    ''' <summary>作業中の口座詳細取得プロパティ</summary>
    ''' <value>読み出しのみ</value>
    ''' <returns>フィールド選択されたレコードの口座取引</returns>
    Private ReadOnly Property ActiveData() As frmKoza.MeisaiClass
        Get
            ' Returns the aryItiran entry behind the BindingSource's current row, found through
            ' that row's 格納No so the mapping holds whatever order the grid shows. With no current
            ' row, or a 格納No outside the list, it returns a new empty MeisaiClass instead.
            Dim data As New frmKoza.MeisaiClass

            Dim idx As Integer = BS.Position
            Dim dr As DataRow = Nothing
            If (idx >= 0) AndAlso (idx < BS.Count) Then
                dr = DirectCast(BS(idx), DataRowView).Row
            End If

            If Not dr Is Nothing Then
                Dim fnc As Integer = dr.Item("格納No")
                If (fnc >= 0) AndAlso (fnc < aryItiran.Count) Then
                    data = aryItiran(fnc)
                End If
            End If

            Return data
        End Get
    End Property
    ''' <summary>画面表示初期化処理（起動時）</summary>
    ''' <param name="isLoad">True:Load時の呼び出し False:Shown時の呼び出し</param>
    Private Sub Init(ByVal isLoad As Boolean)
        ' On Load only the grid's trailing columns beyond DispColumnCount (11) are removed, e.g. a
        ' grid holding 14 columns loses its last three. On Shown everything is cleared and the
        ' first list load starts in the background.
        If (isLoad) Then
            '起動時の処理
            While (LDGV.ColumnCount > DispColumnCount)
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While

        Else
            '画面表示後の処理
            Call Me.InitData(ElreNix.DalbedexFuncClass.ClearState.All)

            '一覧取得
            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
        End If
    End Sub
    ''' <summary>データクリア処理</summary>
    ''' <param name="kub">クリア区分</param>
    Private Sub InitData(ByVal kub As ElreNix.DalbedexFuncClass.ClearState)
        ' Clear kinds are compared by value: a kind at or below Param also redraws the header, and
        ' one at or below Data also empties the list, the grid table and the working line. Init
        ' passes All on Shown, and the BackgroundMode setter passes Data before each reload.
        If (kub <= ElreNix.DalbedexFuncClass.ClearState.Param) Then
            Call DispKoza()
        End If
        If (kub <= ElreNix.DalbedexFuncClass.ClearState.Data) Then
            ' The list is created on the first clear and reused afterwards.
            If (aryItiran Is Nothing) Then
                aryItiran = New List(Of frmKoza.MeisaiClass)
            Else
                aryItiran.Clear()
            End If

            ' Grid painting is suspended while the table is emptied; AcceptChanges afterwards
            ' leaves no pending row deletions in the DataSet.
            Me.LDGV.GridSuspend()
            '既存行削除
            With DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            Me.LDGV.GridResume(False)
            ' getFlag stays False until GetItiran ends, where it becomes True whether or not the
            ' query succeeded.
            getFlag = False
        End If

        If (kub <= ElreNix.DalbedexFuncClass.ClearState.Data) Then
            ' The working line is reset and the detail area redrawn, so no values from the
            ' previous list remain on screen during the reload.
            If (inpItiran Is Nothing) Then
                inpItiran = New frmKoza.MeisaiClass

            Else
                inpItiran.Init()
            End If
            '明細エリアの表示初期化
            Call DispData()
        End If
    End Sub

    ''' <summary>ヘッダデータ表示処理</summary>
    Private Sub DispKoza()
        ' Fills the header labels from DispHeader: the date through SQLDateToStr as yyyy/MM/dd,
        ' the year with the "#" format so 0 shows blank, and withdrawal and deposit with digit
        ' grouping, e.g. 1234567 as 1,234,567.
        With Me.data
            Me.LabelD1.Text = ElreNix.DalbedexFuncClass.SQLDateToStr(.DispHiduke, "yyyy/MM/dd")
            Me.LabelD2.Text = .KozaName
            Me.LabelD3.Text = .Nen.ToString("#")
            Me.LabelD4.Text = .Tekiyo
            Me.LabelD5.Text = .Syukin.ToString("#,##0")
            Me.LabelD6.Text = .Nyukin.ToString("#,##0")

        End With
    End Sub
    ''' <summary>明細データ表示処理</summary>
    Private Sub DispData()
        ' Read-only fields of the working line go to labels, and quantity, farmer and product go
        ' to the editable boxes; the farmer and product parts have their own methods so DataNouka
        ' and DataSyohin can redraw just those after a lookup.
        If Not Me.inpItiran Is Nothing Then
            With Me.inpItiran
                Me.LTextBox5.Text = .Suryo.ToString("#,##0") '数量
                Me.LabelD7.Text = .Bango '番号
                Me.LabelD8.Text = .MeisaiKubun '明区
                Me.LabelD9.Text = ElreNix.DalbedexFuncClass.SQLDateToStr(.DispToriatukaiBi, "yyyy/MM/dd") '取扱日
                Me.LabelD10.Text = .Kisanbi '起算日
                Me.LabelD11.Text = ElreNix.DalbedexFuncClass.SQLNumToStr(.DispSiharai, "#,##0", "") 'お支払
                Me.LabelD12.Text = ElreNix.DalbedexFuncClass.SQLNumToStr(.DispAzukari, "#,##0", "") 'お預り
                Me.LabelD13.Text = .Torihiki '取引区分
                Me.LabelD14.Text = .Tekiyo '摘要
            End With
        End If
        Call Me.DispNouka()
        Call Me.DispSyohin()
    End Sub
    ''' <summary>農家顧客データ表示処理</summary>
    Private Sub DispNouka()
        If Not Me.inpItiran Is Nothing Then
            With Me.inpItiran
                ' The "#" format shows a code of 0 as an empty box rather than "0", and StrToL in
                ' the Validating handler reads an empty box back as 0.
                Me.LTextBox1.Text = .NoukaCode.ToString("#")
                Me.LabelD15.Text = .NoukaName
                Me.LabelD16.Text = .NoukaBunrui
            End With
        End If
    End Sub
    ''' <summary>商品データ表示処理</summary>
    Private Sub DispSyohin()
        If Not Me.inpItiran Is Nothing Then
            With Me.inpItiran
                ' The kind is shown as its numeric Short value, which DataSyohin, SelectWindow and
                ' the Validating handler parse back from this box.
                Me.LTextBox2.Text = CType(.Kubun, Short).ToString()
                Me.LTextBox3.Text = .SyohinCode.ToString("#")
                Me.LTextBox4.Text = .SyohinName
            End With
        End If
    End Sub

    ''' <summary>口座明細データセット処理</summary>
    Private Sub SetGrid()
        ' Copies each aryItiran entry into a new row of DS table 0, storing its list index in 格納No
        ' (0, 1, 2 and so on) and its 明細Ｎｏ for the later BS.Find. The table must be empty
        ' beforehand, which InitData ensures before each load.
        Me.LDGV.GridSuspend()

        '明細データ
        If Not Me.aryItiran Is Nothing AndAlso (Me.aryItiran.Count > 0) Then
            Dim i As Integer = 0
            For Each raw As frmKoza.MeisaiClass In Me.aryItiran
                Dim dr As DataRow = Me.DS.Tables(0).NewRow()
                dr.Item("番号") = raw.Bango
                dr.Item("明細区分") = raw.MeisaiKubun
                dr.Item("取扱日") = raw.DispToriatukaiBi
                dr.Item("起算日") = raw.Kisanbi
                dr.Item("支払金額") = raw.DispSiharai
                dr.Item("預り金額") = raw.DispAzukari
                dr.Item("残高金額") = raw.Zandaka
                dr.Item("取引区分") = raw.Torihiki
                dr.Item("摘要") = raw.Tekiyo
                dr.Item("確認") = raw.DispKakunin
                dr.Item("農家顧客") = raw.NoukaName
                dr.Item("商品名") = raw.SyohinName
                dr.Item("格納No") = i
                dr.Item("明細Ｎｏ") = raw.MeisaiNo

                Me.DS.Tables(0).Rows.Add(dr)

                i += 1
            Next
            ' AcceptChanges marks the rebuilt rows unchanged, so the table carries no pending
            ' inserts.
            Me.DS.Tables(0).AcceptChanges()

        End If

        Call Me.LDGV.GridResume(False)
        ' The detail panel is usable only when the grid has at least one row; the footer buttons
        ' are then re-evaluated for the same reason.
        If (Me.BS.Count > 0) Then
            Me.PanelMeisai.Enabled = True
        Else
            Me.PanelMeisai.Enabled = False
        End If

        Call Me.ButtonSet()
    End Sub
    ''' <summary>アクティブデータ（詳細データ）の設定処理</summary>
    ''' <param name="sender">イベント呼び出し元引数</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>BindingSourceのCurrentChangedイベント</remarks>
    Private Sub DispActive(ByVal sender As Object, ByVal e As EventArgs)
        ' inpItiran is replaced with the MemberCopy of the current stored line and shown;
        ' ActiveData keeps returning the stored line itself, which CheckInput reads as the
        ' original values.
        Me.inpItiran = Me.ActiveData().MemberCopy() '読み込み値を画面表示用領域に設定
        Call Me.DispData()
    End Sub

    ''' <summary>明細区分に応じ選択画面を起動する処理</summary>
    Private Sub SelectWindow()
        ' The number after LTextBox in the active box's name picks the dialog: 1 opens the farmer
        ' picker seeded with the typed code, 3 opens the product picker for the kind typed in
        ' LTextBox2. Dialogs open modeless, so the choice is applied later when ClosedForm runs.
        Dim [ctl] As Control = Me.ActiveInput()
        Select Case ElreNix.DalbedexFuncClass.StrToL(Replace([ctl].Name, "LTextBox", ""))
            Case 1
                Dim bango As Integer = ElreNix.DalbedexFuncClass.StrToL(ctl.Text)
                Dim dlg As New dlgNouka With {.ActiveCode = bango}
                AddHandler dlg.FormClosed, AddressOf ClosedForm
                dlg.Show(Me)
            Case 3
                Dim bango As Integer = ElreNix.DalbedexFuncClass.StrToL(ctl.Text)
                Dim Kbn As CsBillFuncClass.EnumSyohin = CShort(ElreNix.DalbedexFuncClass.StrToL(Me.LTextBox2.Text))
                ' A kind not defined in EnumSyohin opens no dialog and returns focus to the code
                ' box.
                If [Enum].IsDefined(GetType(CsBillFuncClass.EnumSyohin), Kbn) Then
                    Dim dlg As New dlgSyohin With {.DispKubun = Kbn, .ActiveCode = bango}
                    AddHandler dlg.FormClosed, AddressOf ClosedForm
                    dlg.Show(Me)
                Else
                    [ctl].Focus()
                End If
            Case Else
                [ctl].Focus()
        End Select
    End Sub
    ''' <summary>指定された商品選択画面を終了する処理</summary>
    ''' <param name="dlg">終了するフォーム</param>
    Private Sub SelectWindowClosed(ByVal dlg As Form)
        ' Runs when a picker closes; the handler added in SelectWindow is detached first. On OK
        ' the chosen row's NID or 商品コード is routed, by the active box's number, through DataNouka
        ' or DataSyohin, which look it up and redraw. This relies on the active input still being
        ' the box that opened the dialog.
        Dim [ctl] As Control = Me.ActiveInput()
        RemoveHandler dlg.FormClosed, AddressOf ClosedForm
        Dim res As DialogResult = dlg.DialogResult
        Dim decKbn As Integer = 0
        Dim decBango As Integer = 0
        If (res = System.Windows.Forms.DialogResult.OK) Then
            If TypeOf dlg Is dlgSelBase Then
                Dim dr As DataRow = DirectCast(dlg, dlgSelBase).SelectData
                If Not dr Is Nothing Then
                    decKbn = ElreNix.DalbedexFuncClass.StrToL(Replace([ctl].Name, "LTextBox", ""))
                    Select Case decKbn
                        Case 1
                            decBango = dr.Item("NID")
                            Me.DataNouka = decBango
                        Case 3
                            decBango = dr.Item("商品コード")
                            Me.DataSyohin = decBango
                    End Select
                End If
            End If
        End If
        ' After OK focus moves on to the next control; after any other result the same box is
        ' selected again.
        If (res = System.Windows.Forms.DialogResult.OK) Then
            Call Me.SelectNextControl([ctl], True, True, True, True)
        Else
            [ctl].Select()
        End If
        ' Brings this form back to the front once the modeless dialog has closed.
        Me.Activate()
    End Sub
    ''' <summary>修正対象の入力チェック処理</summary>
    ''' <returns>入力チェック結果（RetCode.Success:チェックOK）</returns>
    Private Function CheckInput() As ElreNix.DalbedexFuncClass.RetCode
        ' Collects warnings about closed billing or payment periods and, if there are any, asks
        ' whether to go on; the result is Success to proceed or Abort when the user declines.
        Dim rc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim aryMsg As New List(Of String)
        Dim objAct As Control = Nothing

        '呼び出し元のボタンの種類から処理名を判断
        Dim strProcessName As String = CsBillFuncClass.GetAlias(GetType(ElreNix.DalbedexFuncClass.SPSyori), ElreNix.DalbedexFuncClass.SPSyori.Touroku)

        If (rc = ElreNix.DalbedexFuncClass.RetCode.Success) Then
            'チェック項目追加--->
            Dim bIsAzukari As Boolean = IIf(Me.inpItiran.IsAzukari, True, False)
            Dim strSeikyuSiharai As String = IIf(bIsAzukari, "請求", "支払")

            '画面表示データ情報取得
            Dim iNoukaCodeOld As Integer = 0
            Dim dateShimebiOld As Date = Date.MinValue
            ' First the stored line: when it has a farmer and a handling date, the farmer's
            ' closing row is fetched with Date.MinValue as the date argument, and a 終了日 on or
            ' after the handling date means the original entry is already closed. With no closing
            ' row the date stays Date.MinValue, so no warning is added.
            With Me.ActiveData
                If (.NoukaCode <> 0) AndAlso (Not .ToriatukaiBi.Equals(Date.MinValue)) Then
                    '足跡データの請求or支払締月に該当するか確認
                    iNoukaCodeOld = .NoukaCode
                    dateShimebiOld = Date.MinValue
                    Dim dataOld As DataRow = Nothing
                    If (bIsAzukari) Then
                        dataOld = CsBillFuncClass.GetSeikyu(iNoukaCodeOld, Date.MinValue, False, True)
                    Else
                        dataOld = CsBillFuncClass.GetSiharai(iNoukaCodeOld, Date.MinValue, False, True)
                    End If
                    If dataOld IsNot Nothing Then
                        dateShimebiOld = dataOld.Item("終了日")
                    End If
                    If (dateShimebiOld >= .ToriatukaiBi) Then
                        aryMsg.Add("元データは" & strSeikyuSiharai & "済みです。")
                    End If
                End If
            End With

            ' Then the edited line: the closing is fetched again only when its farmer code differs
            ' from the one checked above, otherwise that closing date is reused. If the stored
            ' line had no farmer or date, iNoukaCodeOld is still 0, so any nonzero new code
            ' triggers the lookup.
            With Me.inpItiran
                If (.NoukaCode <> 0) AndAlso (Not .ToriatukaiBi.Equals(Date.MinValue)) Then
                    '同じ農家Codeでなければ締め日を再取得
                    If (.NoukaCode <> iNoukaCodeOld) Then
                        iNoukaCodeOld = .NoukaCode
                        dateShimebiOld = Date.MinValue
                        Dim dataOld As DataRow = Nothing
                        If (bIsAzukari) Then
                            dataOld = CsBillFuncClass.GetSeikyu(iNoukaCodeOld, Date.MinValue, False, True)
                        Else
                            dataOld = CsBillFuncClass.GetSiharai(iNoukaCodeOld, Date.MinValue, False, True)
                        End If
                        If dataOld IsNot Nothing Then
                            dateShimebiOld = dataOld.Item("終了日")
                        End If
                    End If
                    If (dateShimebiOld >= .ToriatukaiBi) Then
                        aryMsg.Add("登録データは" & strSeikyuSiharai & "済み期間内です。")
                    End If
                End If
            End With
            'ここまで----<
        End If

        ' Warnings are joined into one Yes/No confirmation ending with the process name; any
        ' answer other than Yes turns rc into Abort. With no warnings rc stays Success and no
        ' prompt appears.
        If (aryMsg.Count > 0) Then
            If (rc <> ElreNix.DalbedexFuncClass.RetCode.Success) Then
                '正常区分でなければエラーメッセージを表示
                Call ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, String.Join(vbCrLf, aryMsg.ToArray), "入力エラー")
            Else
                '処理確認メッセージ表示
                Dim mesQues As String = String.Format("{0}{1}{2}を実行しますか？", String.Join(vbCrLf, aryMsg.ToArray), vbCrLf, strProcessName)
                Dim res As DialogResult = ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.QuesNo, mesQues, "強行確認")
                If (res <> System.Windows.Forms.DialogResult.Yes) Then
                    rc = ElreNix.DalbedexFuncClass.RetCode.Abort
                End If
            End If
        End If

        ' When the check ends without Success, focus goes to objAct if one was set, otherwise to
        ' FocusInput.
        If (rc <> ElreNix.DalbedexFuncClass.RetCode.Success) Then
            If (objAct IsNot Nothing) Then
                objAct.Focus()
            Else
                Me.FocusInput.Focus()
            End If
        End If

        Return rc
    End Function
    ''' <summary>フッタバー押下可能表示設定</summary>
    Protected Overrides Sub ButtonSet()
        ' Button8 with caption 選択 is enabled only while the active input's Tag is "S"; Button11
        ' with caption 修正 only while the grid has rows. Buttons with other captions are left
        ' unchanged.
        Select Case Button8.Text
            Case "選択"
                If (Not Me.ActiveInput Is Nothing) Then
                    If (Me.ActiveInput.Tag = "S") Then
                        Me.Button8.Enabled = True
                    Else
                        Me.Button8.Enabled = False
                    End If
                Else
                    Me.Button8.Enabled = False
                End If
        End Select
        Select Case Button11.Text
            Case "修正"
                '一覧から一件でもデータがあれば
                If (Me.BS.Count > 0) Then
                    Button11.Enabled = True
                Else
                    Button11.Enabled = False
                End If
        End Select
    End Sub
    ''' <summary>フッターボタンクリック共通処理</summary>
    ''' <param name="btn">クリックされたボタン（null可）</param>
    Protected Overrides Sub ButtonClicked(ByVal btn As Button)
        ' All footer actions are ignored while Progress is set by a running background task. The
        ' button's caption, with line breaks removed, selects the action, and a Nothing button
        ' counts as 終了 and closes the form.
        If Not Me.Progress Then
            Dim btnName As String = ""
            If (btn IsNot Nothing) Then
                btn.Focus()
                btnName = Replace(btn.Text, vbCrLf, "")
            End If

            Select Case btnName
                Case "", "終了" '「終了します」ボタン押下
                    Me.Close()

                Case "修正" '「修正します」ボタン押下
                    ' Validate runs the Validating handlers first; a failing handler puts focus
                    ' back on its box, so the action goes ahead only when focus is still on the
                    ' clicked button.
                    Call Me.Validate()
                    If (Me.ActiveControl.Equals(btn)) Then
                        If (Me.CheckInput() = ElreNix.DalbedexFuncClass.RetCode.Success) Then
                            'バックグラウンドで修正処理起動
                            Me.BackgroundMode = ENUM_BACKGROUND.UpdateData
                            Me.FocusInput.Focus()
                        End If
                    End If

                Case "選択" '「選択します」ボタン押下
                    Call Me.Validate()
                    If (Me.ActiveControl.Equals(btn)) Then
                        Call Me.SelectWindow()
                    End If
            End Select
            Return
        End If
    End Sub
    ''' <summary>選択画面が正常終了した場合の処理</summary>
    ''' <param name="sender">イベント呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>選択画面（dlgBase）閉じるフォームイベント</remarks>
    Private Sub ClosedForm(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Handler attached to each picker's FormClosed; the sender is the closing dialog.
        Dim dlg As Form = sender
        If Not dlg Is Nothing Then
            Call Me.SelectWindowClosed(dlg)
        End If
    End Sub
    ''' <summary>フォームロード処理</summary>
    ''' <param name="sender">イベント呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>mainFormのロードイベント</remarks>
    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load handler: only trims the grid's columns.
        Me.Init(True)
    End Sub
    ''' <summary>フォーム表示後処理（起動時）</summary>
    ''' <param name="sender">イベント呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>mainFormのShownイベント</remarks>
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown handler: clears everything and starts the first list load.
        Me.Init(False)
    End Sub
    ''' <summary>明細エリアのボタン押下イベント発生処理</summary>
    ''' <param name="sender">イベント呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks> Button0のクリックイベント </remarks>
    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click
        ' Forwards Button0 clicks to ButtonClicked, which acts on the button's caption.
        Dim btn As Button = sender
        ButtonClicked(btn)
    End Sub

    ''' <summary>
    ''' Entering the grid redisplays the current line; BeginInvoke defers DispActive until the focus
    ''' change has finished, and nothing happens while a task runs or the grid is empty.
    ''' </summary>
    Private Sub DataGridView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDGV.Enter
        If Not Me.Progress Then
            If Me.BS.Count > 0 Then
                Me.BeginInvoke(New EventHandler(AddressOf DispActive), Me, Nothing)
            End If
        End If
    End Sub

    Private Sub DataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LDGV.CellClick
        Dim col As Integer = e.ColumnIndex
        Dim row As Integer = e.RowIndex
        ' Only clicks on a data row in a checkbox column, while no task runs, start the flag
        ' update. UpdateFlag acts on the BindingSource's current row, and RunWorkerCompleted flips
        ' the grid cell only after the database update succeeds.
        If (row >= 0) AndAlso (row < Me.BS.Count) AndAlso (Not Me.Progress) Then
            If (TypeOf Me.LDGV.Columns(col) Is DataGridViewCheckBoxColumn) Then
                Dim dr As DataRow = DirectCast(Me.BS(row), DataRowView).Row
                If (dr IsNot Nothing) Then
                    Me.BackgroundMode = ENUM_BACKGROUND.UpdateFlag
                End If
            End If
        End If
    End Sub

    Private Sub BindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BS.CurrentChanged
        ' Ignored until the first list load completes and while a task runs; otherwise the new
        ' current row is shown once this event has finished, through BeginInvoke.
        If Not Me.first Then
            If Not Me.Progress Then
                Me.BeginInvoke(New EventHandler(AddressOf DispActive), Me, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ignored before the first load. A box reporting an ErrorMessage shows a warning (unless a
    ''' task runs) and takes focus back, which ButtonClicked detects. Otherwise the number after
    ''' LTextBox decides how the normalized text is stored in inpItiran.
    ''' </summary>
    Private Sub TextBox_Validating_Koza(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox1.Validating, LTextBox2.Validating, LTextBox3.Validating, LTextBox4.Validating, LTextBox5.Validating

        If Not Me.first Then
            Dim [txt] As ElreNix.LTextBox = sender

            If (txt.ErrorMessage <> "") Then
                If Not Me.Progress Then
                    Call ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, txt.ErrorMessage, "入力エラー")
                End If
                txt.Focus()
            Else
                If Not Me.Progress Then
                    Dim [num] As Integer = ElreNix.DalbedexFuncClass.StrToL(Replace([txt].Name, "LTextBox", ""))
                    Select Case [num]
                        Case 1 '農家顧客
                            Dim data As Integer = ElreNix.DalbedexFuncClass.StrToL([txt].Text)
                            ' The text is normalized to the parsed number, so a code of 0 shows
                            ' blank; an unchanged code exits without a new lookup.
                            [txt].Text = data.ToString("#")
                            If (data <> Me.inpItiran.NoukaCode) Then
                                Me.DataNouka = data
                            Else
                                Exit Sub
                            End If
                        Case 2 '区分
                            Dim data As Short = ElreNix.DalbedexFuncClass.StrToL([txt].Text)
                            [txt].Text = data.ToString
                            If (data <> Me.inpItiran.Kubun) Then
                                ' Changing the kind invalidates the product code: DataSyohin is
                                ' set to 0, which passes Nothing to SetSyohin and redraws the
                                ' product fields.
                                Me.inpItiran.Kubun = data
                                Me.DataSyohin = 0
                            Else
                                Exit Sub
                            End If
                        Case 3 '商品Code
                            Dim data As Integer = ElreNix.DalbedexFuncClass.StrToL([txt].Text)
                            [txt].Text = data.ToString("#")
                            If (data <> Me.inpItiran.SyohinCode) Then
                                Me.DataSyohin = data
                            Else
                                Exit Sub
                            End If
                        Case 4 '商品名
                            ' The product name goes through MojiCut with the box's MaxLength
                            ' before being stored; UpdateData sends it as NVarChar(30).
                            Dim data As String = ElreNix.DalbedexFuncClass.MojiCut([txt].Text, [txt].MaxLength, False)
                            [txt].Text = data
                            Me.inpItiran.SyohinName = data
                        Case 5 '数量
                            ' Quantity is stored as parsed and shown with grouping, e.g. typing
                            ' 1234 shows 1,234; UpdateData sends it as SmallInt.
                            Dim data As Integer = ElreNix.DalbedexFuncClass.StrToL([txt].Text)
                            [txt].Text = data.ToString("#,##0")
                            Me.inpItiran.Suryo = data
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>バックグラウンド処理</summary>
    ''' <param name="sender">イベント呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>モードに応じた取得・更新処理の呼び分け</remarks>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork

        'モードに応じてバックグラウンド処理を呼び分け
        Select Case Me.BackgroundMode
            ' Runs on the worker thread; the function chosen by the mode returns a
            ' CsBillException, which reaches RunWorkerCompleted as e.Result. None returns with no
            ' result.
            Case ENUM_BACKGROUND.None
                Exit Sub
            Case ENUM_BACKGROUND.GetItiran
                e.Result = Me.GetItiran()
            Case ENUM_BACKGROUND.UpdateFlag
                e.Result = Me.UpdateFlag()
            Case ENUM_BACKGROUND.UpdateData
                e.Result = Me.UpdateData()
        End Select
    End Sub
    ''' <summary>データ更新後画面反映時処理</summary>
    ''' <param name="sender">イベント呼び出し元</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>Gridの画面表示関連処理（画面とデータのコントロール、表示の切換制御など。）</remarks>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' Runs back on the UI thread. The mode's alias names the process in messages. An exception
        ' that escaped the worker is logged with code -1; otherwise each mode applies its
        ' CsBillException to the screen and logs it through MesLogPut.
        Dim strProcessName As String = CsBillFuncClass.GetAlias(GetType(frmKozaMeisai.ENUM_BACKGROUND), Me.BackgroundMode)
        If (e.Error IsNot Nothing) Then
            'エラーの場合
            Dim [data] As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", strProcessName, e.Error.GetType.ToString, e.Error.Message, vbCrLf, e.Error.StackTrace)
            Dim [mes] As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", strProcessName, vbCrLf, e.Error.GetType.ToString, e.Error.Message)
            Call Me.MesLogPut(-1, [data], [mes], strProcessName)
        Else
            'エラーでない場合の画面表示
            Select Case Me.BackgroundMode
                Case ENUM_BACKGROUND.GetItiran
                    '一覧取得時の処理
                    '取得データをグリッドにセット
                    Call Me.SetGrid()
                    'アクティブデータを先頭行に移動
                    If Me.BS.Count > 0 Then
                        'キーに応じてカレント行を移動
                        Dim newidx As Integer = 0
                        ' activeKey, set after a successful edit, reselects the edited line by
                        ' 明細Ｎｏ; if no row has it, or the key is 0, the first row becomes current.
                        ' E.g. activeKey 7 found at grid index 6 sets Position to 6.
                        If Not activeKey = 0 Then
                            newidx = Me.BS.Find("明細Ｎｏ", activeKey)
                            If (newidx < 0) Then
                                newidx = 0
                            End If
                        End If
                        Me.BS.Position = newidx
                    End If
                    'カレント行表示
                    activeKey = 0
                    ' DispActive is called directly because CurrentChanged is ignored here: first
                    ' is still True on the initial load and Progress stays set until the mode is
                    ' reset below.
                    Call Me.DispActive(Me, Nothing)
                    '初期処理を完了
                    first = False
                    Me.LDGV.Focus()
                    ' The result also reports NoData when the header has no lines.
                    If (e.Result IsNot Nothing) Then
                        Dim res As CsBillException = e.Result
                        Call Me.MesLogPut(res.ResCode, res.LogString, res.Message, strProcessName)
                    End If

                Case ENUM_BACKGROUND.UpdateFlag
                    '確認フラグ更新時の処理
                    If (e.Result IsNot Nothing) Then
                        Dim res As CsBillException = e.Result
                        ' On success the 確認 cell of the current row is flipped to match the value
                        ' UpdateFlag wrote; on failure the cell is left as it was.
                        If (res.ResCode = ElreNix.DalbedexFuncClass.RetCode.Success) AndAlso (Me.BS.Current IsNot Nothing) Then
                            Dim dr As DataRow = DirectCast(Me.BS.Current, DataRowView).Row
                            If (dr IsNot Nothing) Then
                                Dim flg As Boolean = dr.Item("確認")
                                If flg Then
                                    dr.Item("確認") = False
                                Else
                                    dr.Item("確認") = True
                                End If
                            End If
                        End If
                        Call Me.MesLogPut(res.ResCode, res.LogString, res.Message, strProcessName)
                    End If

                Case ENUM_BACKGROUND.UpdateData
                    If (e.Result IsNot Nothing) Then
                        Dim res As CsBillException = e.Result
                        Call Me.MesLogPut(res.ResCode, res.LogString, res.Message, strProcessName)
                        ' After a successful save the edited line's 明細Ｎｏ is kept in activeKey and
                        ' a reload is started; Exit Sub skips the reset to None below, which would
                        ' otherwise clear Progress while the reload runs.
                        If (res.ResCode = ElreNix.DalbedexFuncClass.RetCode.Success) Then
                            activeKey = Me.inpItiran.MeisaiNo
                            'バックグラウンドで取得処理起動
                            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
                            Exit Sub
                        End If
                    End If
            End Select
        End If

        ' Every other path ends the task here, which clears Progress.
        Me.BackgroundMode = ENUM_BACKGROUND.None
    End Sub

    ''' <summary>
    ''' Loads all lines of header DispHeader.No into aryItiran, joined with farmer names, and
    ''' returns a CsBillException holding the result code, message and log text. An empty result
    ''' gives NoData; SQL and other exceptions are turned into a code and message by DBError.
    ''' </summary>
    Private Function GetItiran() As CsBillException
        Dim rc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim logstring As String = ""
        Dim mes As String = ""
        Dim resultException As Exception = Nothing
        Const TableNM As String = "T04"

        Try
            Dim intIndex As Integer
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                '接続を開く
                cn.Open()
                Try
                    '更新内容検索のためのＳＱＬコマンドを定義 
                    Using cmd As New SqlClient.SqlCommand
                        cmd.Connection = cn
                        cmd.CommandType = CommandType.Text
                        ' The SQLSetString prefix runs before the select in the same batch. The
                        ' left outer join keeps lines with no matching farmer, whose name columns
                        ' then come back NULL.
                        cmd.CommandText = String.Format("{0}" _
                                                    & "; select " _
                                                    & " T.[明細Ｎｏ]" _
                                                    & ", T.[番号]" _
                                                    & ", T.[明細区分]" _
                                                    & ", T.[取扱日付]" _
                                                    & ", T.[起算日]" _
                                                    & ", T.[お支払金額]" _
                                                    & ", T.[お預り金額]" _
                                                    & ", T.[取引区分]" _
                                                    & ", T.[摘要]" _
                                                    & ", T.[農家顧客コード]" _
                                                    & ", T.[取扱日]" _
                                                    & ", T.[支払金額]" _
                                                    & ", T.[預り金額]" _
                                                    & ", T.[確認フラグ]" _
                                                    & ", T.[区分コード]" _
                                                    & ", T.[商品コード]" _
                                                    & ", T.[商品数量]" _
                                                    & ", T.[商品名]" _
                                                    & ", T.[入出金区分]" _
                                                    & ", T.[伝票Ｎｏ]" _
                                                    & ", T.[残高金額]" _
                                                    & ", NM.[農家名]" _
                                                    & ", NM.[CName]" _
                                                    & " from [T04_口座明細] as T" _
                                                    & " left outer join [uf_圃場DB_取引先](@bid) as NM" _
                                                    & " on NM.[NID]=T.[農家顧客コード]" _
                                                    & " where T.[Ｎｏ]=@no" _
                                                    & " order by T.[明細Ｎｏ]" _
                                                    & ";" _
                                                    , ElreNix.DalbedexFuncClass.SQLSetString _
                                                    )
                        With cmd.Parameters
                            ' Data block ID and header number are passed as parameters rather than
                            ' placed in the SQL text.
                            .Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                            .Add("@no", SqlDbType.Int).Value = Me.DispHeader.No
                        End With

                        '該当データをリスト化
                        Using dbRdr As SqlDataReader = cmd.ExecuteReader

                            Try
                                If (dbRdr.HasRows()) Then
                                    While dbRdr.Read()
                                        Dim xData As New frmKoza.MeisaiClass()
                                        ' Columns are read by position, so the 23 select columns
                                        ' must stay in this order; the typed getters also need
                                        ' matching SQL types (GetInt16 for smallint, GetInt32 for
                                        ' int) and non-NULL values in every column except the last
                                        ' two.
                                        intIndex = 0 'データの格納順を指定

                                        With xData
                                            .MeisaiNo = dbRdr.GetInt16(intIndex)
                                            intIndex += 1
                                            .Bango = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .MeisaiKubun = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Toriatukai = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Kisanbi = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Siharai = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Azukari = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Torihiki = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Tekiyo = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .NoukaCode = dbRdr.GetInt32(intIndex)
                                            intIndex += 1
                                            .ToriatukaiBi = dbRdr.GetDateTime(intIndex)
                                            intIndex += 1
                                            .SiharaiGaku = dbRdr.GetInt32(intIndex)
                                            intIndex += 1
                                            .AzukariGaku = dbRdr.GetInt32(intIndex)
                                            intIndex += 1
                                            .Kakunin = CType(dbRdr.GetInt16(intIndex), CsBillFuncClass.EnumKakunin)
                                            intIndex += 1
                                            .Kubun = CType(dbRdr.GetInt16(intIndex), CsBillFuncClass.EnumSyohin)
                                            intIndex += 1
                                            .SyohinCode = dbRdr.GetInt32(intIndex)
                                            intIndex += 1
                                            .Suryo = dbRdr.GetInt16(intIndex)
                                            intIndex += 1
                                            .SyohinName = dbRdr.GetString(intIndex)
                                            intIndex += 1
                                            .Nyusyukin = CType(dbRdr.GetInt16(intIndex), CsBillFuncClass.EnumNyuSyukin)
                                            intIndex += 1
                                            .DenpyoNo = dbRdr.GetInt32(intIndex)
                                            intIndex += 1
                                            .Zandaka = dbRdr.GetInt32(intIndex)
                                            intIndex += 1
                                            ' Only the joined farmer columns are checked for NULL;
                                            ' their values are right-trimmed, and NULLs leave the
                                            ' class defaults.
                                            If Not dbRdr.IsDBNull(intIndex) Then
                                                .NoukaName = RTrim(dbRdr.GetString(intIndex))
                                            End If
                                            intIndex += 1
                                            If Not dbRdr.IsDBNull(intIndex) Then
                                                .NoukaBunrui = RTrim(dbRdr.GetString(intIndex))
                                            End If
                                            intIndex += 1
                                        End With

                                        'コレクションに追加
                                        aryItiran.Add(xData)
                                    End While
                                End If
                            Finally
                                dbRdr.Close()
                            End Try
                        End Using
                    End Using


                    ' An empty result is NoData rather than an exception, logged with the table
                    ' name T04; otherwise the log records the row count.
                    If (aryItiran.Count <= 0) Then
                        rc = ElreNix.DalbedexFuncClass.RetCode.NoData
                        logstring = String.Format("GetItiran Error({0}):データなし", TableNM)
                    Else
                        logstring = String.Format("GetItiran Success({0}):データあり:[{1}]件", TableNM, aryItiran.Count)
                    End If

                Finally
                    '接続を閉じる
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            rc = ElreNix.DalbedexFuncClass.DBError(ex, TableNM, logstring, mes)
            resultException = ex
        Catch ex As Exception
            rc = ElreNix.DalbedexFuncClass.DBError(ex, TableNM, logstring, mes)
            resultException = ex
        End Try
        ' getFlag becomes True on every return, success or failure.
        getFlag = True
        Return New CsBillException(rc, mes, logstring, resultException)
    End Function

    ''' <summary>
    ''' Toggles the confirmation flag of the grid's current line in the database: a checked line is
    ''' written as EnumKakunin.Mi and an unchecked one as Zumi. The current row, its 格納No and the
    ''' list range are checked first, and any gap yields Err with a message and no database access.
    ''' </summary>
    Private Function UpdateFlag() As CsBillException
        'データベース登録処理
        Dim rc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim logstring As String = ""
        Dim mes As String = ""
        Dim resultException As Exception = Nothing

        Dim pIdx As Integer = 0
        Dim pNo As Integer = 0
        Dim pMeisaiNo As Short = 0
        Dim pFlg As Short = 0

        If (Me.BS.Current Is Nothing) Then
            rc = ElreNix.DalbedexFuncClass.RetCode.Err
            mes = String.Format("確認フラグ更新対象データはありません。")
            logstring = String.Format("UpdateFlag Error:アクティブ指定なし")
        Else
            Dim dr As DataRow = DirectCast(Me.BS.Current, DataRowView).Row
            If (dr Is Nothing) Then
                rc = ElreNix.DalbedexFuncClass.RetCode.Err
                mes = String.Format("確認フラグ更新対象データはありません。")
                logstring = String.Format("UpdateFlag Error:アクティブデータなし")
            Else
                ' 格納No maps the grid row back to aryItiran, which supplies 明細Ｎｏ; the row's 確認
                ' value decides the new flag.
                pIdx = dr.Item("格納No")
                Dim pKakunin As Boolean = dr.Item("確認")
                If (pIdx < 0) OrElse (pIdx >= aryItiran.Count) Then
                    rc = ElreNix.DalbedexFuncClass.RetCode.Err
                    mes = String.Format("確認フラグ更新対象データはありません。")
                    logstring = String.Format("UpdateFlag Error:アクティブデータ未格納")
                Else
                    pNo = Me.DispHeader.No
                    pMeisaiNo = aryItiran(pIdx).MeisaiNo
                    If pKakunin Then
                        pFlg = CsBillFuncClass.EnumKakunin.Mi
                    Else
                        pFlg = CsBillFuncClass.EnumKakunin.Zumi
                    End If
                End If
            End If
        End If

        If (rc = ElreNix.DalbedexFuncClass.RetCode.Success) Then
            Const TableNM As String = "T04"
            Try
                Using cn As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        ' The update runs in a named transaction with the SQLSetXactAbort setting
                        ' prepended, and also stamps 更新日時 with the server's SYSDATETIME.
                        Using tr As SqlTransaction = cn.BeginTransaction("T04_UpdateFlag")
                            Using cmd As New SqlClient.SqlCommand
                                cmd.Connection = cn
                                cmd.Transaction = tr
                                cmd.CommandType = CommandType.Text
                                cmd.CommandText = String.Format("{0}" _
                                    & "; {1}" _
                                    & "; update [T04_口座明細]" _
                                    & " set" _
                                    & " [確認フラグ]=@flg" _
                                    & "    ,[更新日時]  =SYSDATETIME()" _
                                    & " where ([Ｎｏ]    =@no)" _
                                    & "   and ([明細Ｎｏ]=@mno)" _
                                    & ";" _
                                    , ElreNix.DalbedexFuncClass.SQLSetString _
                                    , ElreNix.DalbedexFuncClass.SQLSetXactAbort _
                                    )
                                With cmd.Parameters
                                    .Add("@flg", SqlDbType.SmallInt).Value = pFlg
                                    .Add("@no", SqlDbType.Int).Value = pNo
                                    .Add("@mno", SqlDbType.SmallInt).Value = pMeisaiNo
                                End With
                                ' Commit follows ExecuteNonQuery directly; if it throws, Commit is
                                ' skipped and disposing the transaction ends it uncommitted.
                                cmd.ExecuteNonQuery()
                            End Using
                            tr.Commit()
                        End Using
                        logstring = String.Format("UpdateFlag Success({0})", TableNM)
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch ex As SqlException
                rc = ElreNix.DalbedexFuncClass.DBError(ex, TableNM, logstring, mes)
                logstring &= vbCrLf
                resultException = ex
            Catch ex As Exception
                rc = ElreNix.DalbedexFuncClass.DBError(ex, TableNM, logstring, mes)
                logstring &= vbCrLf
                resultException = ex
            End Try
        End If
        ' On success the list entry takes the new flag too, so ActiveData and later toggles see
        ' the stored value.
        If (rc = ElreNix.DalbedexFuncClass.RetCode.Success) AndAlso (pIdx >= 0) AndAlso (pIdx < aryItiran.Count) Then
            aryItiran(pIdx).Kakunin = pFlg
        End If

        ' Keys are appended to any log text; "#" shows 0 as blank, so an Err raised before the
        ' keys were read logs empty No and MeisaiNo and Flag 0.
        If Not logstring = "" Then
            logstring = String.Format("{0}: No=[{1}], MeisaiNo=[{2}], Flag=[{3}]" _
                , logstring _
                , pNo.ToString("#") _
                , pMeisaiNo.ToString("#") _
                , pFlg _
                )
        End If
        Return New CsBillException(rc, mes, logstring, resultException)
    End Function

    ''' <summary>
    ''' Saves the working line through the stored procedure sp_T04_口座明細更新, keyed by DispHeader.No
    ''' and inpItiran.MeisaiNo, and returns a CsBillException. The procedure's return value is
    ''' mapped to a result code by DBError, and the transaction commits only when that is Success;
    ''' otherwise it is rolled back.
    ''' </summary>
    Private Function UpdateData() As CsBillException
        'データベース更新処理
        Dim rc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim logstring As String = ""
        Dim mes As String = ""
        Dim resultException As Exception = Nothing

        'パラメータ取得
        '呼び出し元のボタンの種類から処理名を判断
        Dim iChusi As ElreNix.DalbedexFuncClass.SPSyori = ElreNix.DalbedexFuncClass.SPSyori.Touroku
        Dim strProcessName As String = CsBillFuncClass.GetAlias(GetType(ElreNix.DalbedexFuncClass.SPSyori), iChusi)
        Dim TableNM As String = "T04"
        Dim No As Integer = Me.DispHeader.No
        ' Both keys are captured before the call so the log names them even when the save fails.
        Dim MeisaiNo As Short = Me.inpItiran.MeisaiNo

        Try
            Using cn As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using tr As SqlTransaction = cn.BeginTransaction("T04_Update")
                        Using cmd As New SqlClient.SqlCommand
                            cmd.Connection = cn
                            cmd.Transaction = tr
                            cmd.CommandType = CommandType.StoredProcedure
                            cmd.CommandText = "sp_T04_口座明細更新"
                            With cmd.Parameters
                                ' The operator code from the configuration data is sent along with
                                ' the edited farmer, flag, kind, product code, quantity and name.
                                .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = CsBillCommonClass.MyXMLData.OpereCode
                                .Add("@p_Ｎｏ", SqlDbType.Int).Value = No
                                .Add("@p_明細Ｎｏ", SqlDbType.SmallInt).Value = MeisaiNo
                                .Add("@p_農家顧客コード", SqlDbType.Int).Value = Me.inpItiran.NoukaCode
                                .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CType(Me.inpItiran.Kakunin, Short)
                                .Add("@p_区分コード", SqlDbType.SmallInt).Value = CType(Me.inpItiran.Kubun, Short)
                                .Add("@p_商品コード", SqlDbType.Int).Value = Me.inpItiran.SyohinCode
                                .Add("@p_商品数量", SqlDbType.SmallInt).Value = Me.inpItiran.Suryo
                                .Add("@p_商品名", SqlDbType.NVarChar, 30).Value = Me.inpItiran.SyohinName
                                ' Return-value parameter that receives the procedure's RETURN code
                                ' after ExecuteNonQuery.
                                .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, CByte(0), CByte(0), "", DataRowVersion.Current, Nothing))
                            End With

                            cmd.ExecuteNonQuery()
                            ' DBError turns the numeric return code into a result code and fills
                            ' logstring and mes; a Success result then replaces the log text.
                            rc = CType(ElreNix.DalbedexFuncClass.DBError(CInt(cmd.Parameters("@p_RetValue").Value), TableNM, logstring, mes), ElreNix.DalbedexFuncClass.RetCode)
                            If (rc = ElreNix.DalbedexFuncClass.RetCode.Success) Then
                                logstring = String.Format("DataPut-Success({0})", TableNM)
                            End If
                        End Using
                        If rc = ElreNix.DalbedexFuncClass.RetCode.Success Then
                            'トランザクション完了
                            tr.Commit()
                        Else
                            tr.Rollback()
                        End If
                    End Using
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            rc = ElreNix.DalbedexFuncClass.DBError(ex, TableNM, logstring, mes)
            logstring &= vbCrLf
            resultException = ex
        Catch ex As Exception
            rc = ElreNix.DalbedexFuncClass.DBError(ex, TableNM, logstring, mes)
            logstring &= vbCrLf
            resultException = ex
        End Try
        ' Log text gets the keys and the process name taken from the SPSyori alias, whatever the
        ' outcome.
        If Not logstring = "" Then
            logstring = String.Format("{0}: No=[{1}], MeisaiNo=[{2}]: {3}処理" _
                , logstring _
                , No _
                , MeisaiNo _
                , strProcessName _
                )
        End If

        Return New CsBillException(rc, mes, logstring, resultException)
    End Function
End Class
End Namespace
