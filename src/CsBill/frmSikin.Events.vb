' Event handlers for a form with a caption-driven button dispatcher, a list grid with row ticking
' and programmatic sorting, filter controls that copy their values into the form's parameters, and
' a background worker job switch. Most buttons call Me.Validate() first and act only if the button
' still holds focus afterwards. A field validator that pulls focus back therefore cancels the
' click. Long jobs are requested by setting BackgroundMode, which BackgroundWorker_DoWork later
' switches on. Most handlers return early while first or Progress is set, so setup and running
' jobs are not disturbed by control events.
Imports ElreNix.DalbedexFuncClass
Imports System.ComponentModel

Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

#Region "フィールド"
    ' 税区分

    ' 処理対象
    ' 選択行
    ' 印刷

#End Region

#Region "ボタン"
    ''' <summary>ボタンクリック</summary>
    ''' <param name="btn"></param>
    Protected Overrides Sub ButtonClicked(ByVal btn As Button)

        ' Clicks are ignored entirely while a job is in progress, so no second job or form can be
        ' started on top of it.
        If Progress Then
            Return
        End If

        ' 選択されたボタンの名称で処理切替
        Dim btnName As String = ""

        ' A Nothing button leaves btnName empty, which falls into the same case as 終了 and closes
        ' the form.
        If btn IsNot Nothing Then
            btn.Focus()
            ' Captions may be split over two lines, so line breaks are removed before matching; a
            ' caption of 売上, line break, 一括作成 matches "売上一括作成".
            btnName = Replace(btn.Text, vbCrLf, "")
        End If

        Select Case btnName
            Case "", "終了"
                Me.Close()
            Case "切替１"
                Me.Validate()
                ' If validating the previously focused control moved focus back to it
                ' (TextBox_Validating does this on an input error), the button is no longer active
                ' and the click is dropped.
                If Me.ActiveControl.Equals(btn) Then
                    ' The four 切替 buttons form a cycle: 切替１ sets Two, 切替２ sets Three, 切替３ sets
                    ' Four and 切替４ wraps back to One.
                    KirikaeMode = ENUM_KIRIKAE.Two
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "切替２"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    KirikaeMode = ENUM_KIRIKAE.Three
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "切替３"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    KirikaeMode = ENUM_KIRIKAE.Four
                    ActiveInput.Focus()
                Else
                    Return
                End If
            Case "切替４"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    KirikaeMode = ENUM_KIRIKAE.One
                    ActiveInput.Focus()
                Else
                    Return
                End If

            ' The four 新規 cases skip validation: they switch SyoriMode, clear the input area, and
            ' focus the first field. 売上 and 仕入 start at LTextBox2, while 入金 and 出金 start at
            ' LTextBox10.
            Case "売上新規"
                ' 読み込み対象処理変更
                SyoriMode = ENUM_SYORI.Uriage
                ' 入力クリア
                InitData(ClearState.Input)
                LTextBox2.Focus()
            Case "入金新規"
                ' 読み込み対象処理変更
                SyoriMode = ENUM_SYORI.Nyukin
                ' 入力クリア
                InitData(ClearState.Input)
                LTextBox10.Focus()
            Case "仕入新規"
                ' 読み込み対象処理変更
                SyoriMode = ENUM_SYORI.Siire
                ' 入力クリア
                InitData(ClearState.Input)
                LTextBox2.Focus()
            Case "出金新規"
                ' 読み込み対象処理変更
                SyoriMode = ENUM_SYORI.Syukin
                ' 入力クリア
                InitData(ClearState.Input)
                LTextBox10.Focus()
            Case "売上一括作成"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    ' Only a return of 0 from the pre-check queues the background check; any other
                    ' value leaves BackgroundMode unchanged, so nothing is run.
                    If CreateDenpyo(ENUM_SYORI.Uriage) = 0 Then
                        BackgroundMode = ENUM_BACKGROUND.CreateUriageCheck
                    End If
                    ActiveInput.Focus()
                Else
                    Return
                End If
            Case "仕入一括作成"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    If CreateDenpyo(ENUM_SYORI.Siire) = 0 Then
                        BackgroundMode = ENUM_BACKGROUND.CreateSiireCheck
                    End If
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "弥生CSV出力"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    ' The same rule applies here: PutYayoi_Check must return 0 before the PutYayoi
                    ' job is selected.
                    If PutYayoi_Check() = 0 Then
                        BackgroundMode = ENUM_BACKGROUND.PutYayoi
                    End If
                    ActiveInput.Focus()
                Else
                    Return
                End If
            Case "農家マスタ", "機材マスタ", "肥料マスタ", "農薬マスタ",
                 "資材マスタ", "商品マスタ"
                ' 編集系フォームのときは入力不整合があればフォームを開く前にチェックする
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    ' The button caption itself is passed to RunPMS, so the six master captions
                    ' must match what RunPMS expects.
                    RunPMS(btnName)
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "仕切明細"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    ' The detail form receives the current header row and the tax data held by
                    ' this form before it is opened through OnOpenForm.
                    Dim frm As New frmSikiriMeisai
                    frm.DispHeader = ActiveData
                    frm.ZeiData = datZei
                    OnOpenForm(frm)
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "入金伝票印刷"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    Print_Nyukin()
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "出金伝票印刷"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    Print_Syukin()
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "仕切書印刷"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    Print_Sikiri()
                    ActiveInput.Focus()
                Else
                    Return
                End If

            Case "全選択", "全選択解除"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    ' 全行チェック
                    If BS.Count > 0 Then
                        ' flg is True only for 全選択; 全選択解除 writes False into every row.
                        Dim flg As Boolean = IIf(btnName = "全選択", True, False)
                        ' The scroll row and current position are saved before every row's 対象 is
                        ' rewritten and restored afterwards, so the user's view and selection stay
                        ' where they were.
                        Dim CurrentIndex As Integer = LDGV.FirstDisplayedScrollingRowIndex
                        Dim CurrentRow As Integer = BS.Position

                        LDGV.GridSuspend()

                        For Each itm As DataRow In DS.Tables(0).Rows
                            itm("対象") = flg
                        Next

                        LDGV.GridResume(False)

                        LDGV.FirstDisplayedScrollingRowIndex = CurrentIndex
                        BS.Position = CurrentRow
                    End If
                    ActiveInput.Focus()
                Else
                    Return
                End If

                ' 行選択
            Case "選択"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    SelectWindow()
                Else
                    Return
                End If

                ' 削除
            Case "削除"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    ' CheckDelete must return 0 before the DeleteDataCheck job is queued.
                    If CheckDelete() = 0 Then
                        BackgroundMode = ENUM_BACKGROUND.DeleteDataCheck
                    End If
                    ActiveInput.Focus()
                Else
                    Return
                End If

                ' 追加,修正
            Case "追加"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    DataAdd()
                Else
                    Return
                End If
            Case "修正"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    DataUpdate()
                Else
                    Return
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Matches the FormClosed signature and passes the closed form on to SelectWindowClosed.
    ''' </summary>
    Private Sub ClosedForm(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        Dim frm As Form = DirectCast(sender, Form)

        If frm IsNot Nothing Then
            SelectWindowClosed(frm)
        End If
    End Sub
#End Region

#Region "描画"
    ''' <summary>
    ''' Load runs before Shown, so Init(True) always precedes Init(False) below.
    ''' </summary>
    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(True)
    End Sub
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' フォーム描画後イベント(TabControlのタブ移動後にコントロールが表示されるので、
        ' データバインドはここで実施)
        Init(False)

    End Sub
#End Region

#Region "ボタン"
    ''' <summary>
    ''' All three buttons share one handler that routes into ButtonClicked, where the caption
    ''' decides the action.
    ''' </summary>
    Private Sub LButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles LButton1.Click, LButton2.Click, LButton3.Click
        Dim btn As Button = DirectCast(sender, Button)

        ButtonClicked(btn)
    End Sub
#End Region

#Region "データグリッド"
    Private Sub DataGridView_Enter(sender As Object, e As System.EventArgs) Handles LDGV.Enter
        If Progress Then
            Return
        End If
        ' The first time the grid is entered, the list has not been fetched yet, so the GetItiran
        ' job is requested. After that, entering the grid only redraws the active row.
        If Not getFlag Then
            BackgroundMode = ENUM_BACKGROUND.GetItiran
        Else
            ' クリック操作以外のアクティブセル移動ではGridView.Clickが発生しないため
            ' カバー操作を行う
            If BS.Count > 0 Then
                ' データバインディングソース変更によるフォーカス移動が発生するケース(更新後の再表示等)があるため
                ' 再表示する(コントロールフォーカス移動が終わる前に行うと想定内跳ね返りが動くので非同期で開始する)
                Me.BeginInvoke(New EventHandler(AddressOf DispActive), Me, Nothing)
            End If
        End If
    End Sub
    Private Sub DataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles LDGV.CellClick
        Dim col As Integer = e.ColumnIndex
        Dim row As Integer = e.RowIndex
        ' The bounds check skips header clicks (row -1) and any row past the bound count before
        ' the row is looked up.
        If CBool(0 <= row AndAlso row < BS.Count) Then
            If TypeOf (LDGV.Columns(col)) Is DataGridViewCheckBoxColumn Then
                Dim targetRow As DataRow = DirectCast(DirectCast(BS.Item(row), DataRowView).Row, DataRow)
                If targetRow Is Nothing Then Exit Sub
                ' Column 0 only flips 対象 in memory. Every other checkbox column goes through the
                ' UpdateFlag background mode instead, unless a job is still running.
                If col = 0 Then
                    Dim itm As Boolean = CBool(targetRow.Item("対象"))
                    targetRow.Item("対象") = Not itm
                ElseIf Not Progress Then
                    BackgroundMode = ENUM_BACKGROUND.UpdateFlag
                End If
            End If
        End If
    End Sub
    Private Sub DataGridView_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles LDGV.ColumnHeaderMouseClick
        Dim dgv = DirectCast(sender, DataGridView)
        Dim col = dgv.Columns(e.ColumnIndex)

        ' Columns in Automatic mode are sorted by the grid itself; only the other columns are
        ' sorted here through the binding source.
        If Not col.SortMode = DataGridViewColumnSortMode.Automatic Then
            SortRows(dgv, col, True)

        End If
    End Sub
    Private Sub SortRows(grd As DataGridView, sortColumn As DataGridViewColumn, orderToggle As Boolean)
        If Not sortColumn Is Nothing Then
            ' A sort counts as initial when nothing is sorted yet or a different column was
            ' clicked, and an initial sort always starts ascending.
            Dim initialSort As Boolean = False
            ' 最初のソート
            If grd.SortedColumn Is Nothing Then
                initialSort = True
            Else
                ' 選択列が変わった
                If Not grd.SortedColumn.Equals(sortColumn) Then
                    initialSort = True
                End If
            End If
            ' プログラムでソートしている列ヘッダのソート方向表示記号を消す
            ' プログラムでソートしているとき
            If sortColumn.SortMode = DataGridViewColumnSortMode.Programmatic _
                AndAlso Not grd.SortedColumn Is Nothing _
                AndAlso Not grd.SortedColumn.Equals(sortColumn) Then
                ' Only the previously sorted column's glyph is cleared, and only when the new
                ' column is sorted programmatically, so two headers never show arrows at once.
                grd.SortedColumn.HeaderCell.SortGlyphDirection = SortOrder.None
            End If
            Dim sortListDirection As ListSortDirection
            If initialSort Then
                sortListDirection = ListSortDirection.Ascending
            Else
                ' With orderToggle the direction flips: a grid reporting Descending goes to
                ' Ascending, anything else to Descending. Without it the current direction is
                ' kept, giving a plain re-sort.
                If orderToggle Then
                    ' ヘッダクリックのようなオーダートグル動作
                    sortListDirection = IIf(grd.SortOrder = SortOrder.Descending, ListSortDirection.Ascending, ListSortDirection.Descending)
                Else
                    sortListDirection = IIf(grd.SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending)
                End If
            End If
            Dim orderString As String = IIf(sortListDirection = ListSortDirection.Ascending, "ASC", "DESC")
            Dim sortGlyph As SortOrder = IIf(sortListDirection = ListSortDirection.Ascending, SortOrder.Ascending, SortOrder.Descending)
            Dim colName As String = sortColumn.DataPropertyName
            Dim sortString As String
            ' Tie-breakers keep equal keys in a stable order. Sorting a column bound to 金額
            ' descending gives "金額 DESC, 日付 ASC, キー ASC", while the 日付 column uses 農家顧客コード and
            ' then キー instead.
            If colName = "日付" Then
                sortString = String.Format("{0} {1}, 農家顧客コード ASC, キー ASC", colName, orderString)
            Else
                sortString = String.Format("{0} {1}, 日付 ASC, キー ASC", colName, orderString)
            End If
            ' The sort string is applied to the grid's BindingSource, so the underlying view is
            ' reordered rather than the grid rows directly.
            CType(grd.DataSource, BindingSource).Sort = sortString
            If sortColumn.SortMode = DataGridViewColumnSortMode.Programmatic Then
                sortColumn.HeaderCell.SortGlyphDirection = sortGlyph
            End If
        End If
    End Sub
#End Region

#Region "データバインディングソース"
    ''' <summary>
    ''' Position changes caused by setup or by a running job are ignored; only user-driven moves
    ''' trigger a redraw.
    ''' </summary>
    Private Sub BindingSource_CurrentChanged(sender As Object, e As System.EventArgs) Handles BS.CurrentChanged
        If first Then
            Exit Sub
        End If
        ' オブジェクトロード等での処理
        If Me.Progress Then
            Return
        End If
        ' クリック操作以外のアクティブセル移動ではGridView.Clickが発生しないため
        ' カバー操作を行う
        ' データバインディングソース変更によるフォーカス移動が発生するケース(更新後の再表示等)があるため
        ' 再表示する(コントロールフォーカス移動が終わる前に行うと想定内跳ね返りが動くので非同期)
        Me.BeginInvoke(New EventHandler(AddressOf DispActive), Me, Nothing)
    End Sub
#End Region

#Region "パネル"
    Private Sub Panel_Enter(sender As Object, e As System.EventArgs) Handles PanelUriage.Enter, _
             PanelNyukin.Enter, _
             PanelSeikyu.Enter, _
             PanelKoza.Enter
        ' Entering any of the four panels requests the list load, but only once, until getFlag is
        ' set.
        If first Then
            Exit Sub
        End If
        If Progress Then
            Return
        End If
        If Not getFlag Then
            BackgroundMode = ENUM_BACKGROUND.GetItiran
        End If
    End Sub
#End Region

#Region "日付"
    Private Sub DateTimePicker_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) _
        Handles LDateTimePicker1.Validating, LDateTimePicker2.Validating
        If first Then
            Exit Sub
        End If
        If Progress Then
            Return
        End If
        Dim dtp As ElreNix.LDateTimePicker = DirectCast(sender, ElreNix.LDateTimePicker)
        ' The control number is taken from the name suffix, for example 2 for LDateTimePicker2,
        ' and it decides which bound is stored.
        Dim colid As Integer = StrToL(Replace(dtp.Name, "LDateTimePicker", ""))
        Select Case colid
            Case 1
                Dim hani As ENUM_HANI = ENUM_HANI.Kaisi
                ' An empty start date becomes Date.MinValue and an empty end date Date.MaxValue,
                ' so a blank picker leaves that side of the range open.
                If dtp.Value Is Nothing Then
                    Me(hani) = Date.MinValue
                Else
                    Me(hani) = CDate(dtp.Value)
                End If
            Case 2
                Dim hani As ENUM_HANI = ENUM_HANI.Syuryo
                If dtp.Value Is Nothing Then
                    Me(hani) = Date.MaxValue
                Else
                    Me(hani) = CDate(dtp.Value)
                End If
        End Select

    End Sub
#End Region

#Region "コンボボックス"
    Private Sub ComboBox_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles LComboBox6.Validating
        If first Then
            Exit Sub
        End If
        If Progress Then
            Return
        End If

        Dim cb As ElreNix.LComboBox = DirectCast(sender, ElreNix.LComboBox)
        ' Only LComboBox6 is wired to this handler; its selected value becomes ParamKoza, and CInt
        ' turns a Nothing value into 0.
        Dim colid As Integer = StrToL(Replace(cb.Name, "LComboBox", ""))

        Select Case colid
            ' 口座
            Case 6
                ParamKoza = CInt(cb.SelectedValue)
            Case Else
                Return
        End Select
    End Sub
#End Region

#Region "チェックボックス"

    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles _
         LCheckBox1.CheckedChanged, _
         LCheckBox2.CheckedChanged, _
         LCheckBox4.CheckedChanged, _
         LCheckBox5.CheckedChanged, _
         LCheckBox6.CheckedChanged, _
         LCheckBox7.CheckedChanged

        If first Then
            Exit Sub
        End If
        If Progress Then
            Return
        End If

        Dim cb As ElreNix.LCheckBox = DirectCast(sender, ElreNix.LCheckBox)
        Dim colid As Integer = StrToL(Replace(cb.Name, "LCheckBox", ""))

        ' Each checkbox number maps to one processing type in ParamKubun: 1 売上, 2 入金, 4 仕入, 5 出金,
        ' 6 仕切 and 7 口座.
        Select Case colid
            Case 1
                ParamKubun(ENUM_SYORI.Uriage) = cb.Checked
            Case 2
                ParamKubun(ENUM_SYORI.Nyukin) = cb.Checked
            Case 3
                ' ここでは同期しない
            Case 4
                ParamKubun(ENUM_SYORI.Siire) = cb.Checked
            Case 5
                ParamKubun(ENUM_SYORI.Syukin) = cb.Checked
            Case 6
                ParamKubun(ENUM_SYORI.Sikiri) = cb.Checked
            Case 7
                ParamKubun(ENUM_SYORI.Kouza) = cb.Checked
        End Select

    End Sub

#End Region

#Region "テキストボックス"

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles _
         LTextBox1.Validating
        If first Then
            Exit Sub
        End If
        Dim txt As ElreNix.LTextBox = DirectCast(sender, ElreNix.LTextBox)
        Dim colid As Integer = StrToL(Replace(txt.Name, "LTextBox", ""))

        ' エラーがある場合、処理を中断する
        If txt.ErrorMessage <> "" Then
            If Not Progress Then
                MesDisp(MesKubun.Warning, txt.ErrorMessage, "入力エラー")
            End If
            txt.Focus()
            Return
        End If

        ' エラーがない場合、値を設定する
        If Progress Then
            Return
        End If

        ' The farmer code is stored only when the field has no error and no job is running.
        Select Case colid
            ' 農家
            Case 1
                Dim itm As Integer = StrToL(txt.Text)
                Me.ParamNouka = itm
        End Select

    End Sub
#End Region

#Region "バックグラウンドデータ処理"
    ''' <summary>
    ''' Runs on the worker thread and performs whichever job BackgroundMode names. e.Result carries
    ''' each job's return value out of the worker.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW.DoWork

        Select Case BackgroundMode

            Case ENUM_BACKGROUND.GetBaseData
                e.Result = GetBase()
            Case ENUM_BACKGROUND.GetItiran
                e.Result = GetItiran()
            Case ENUM_BACKGROUND.UpdateFlag
                e.Result = UpdateFlag()
            Case ENUM_BACKGROUND.InsertData
                ' Insert and update share UpdateData with the current SyoriMode and input list;
                ' only the SPSyori value differs, SinkiTouroku for insert and Touroku for update.
                e.Result = UpdateData(SyoriMode, SPSyori.SinkiTouroku, inpItiran)
            Case ENUM_BACKGROUND.UpdateData
                e.Result = UpdateData(SyoriMode, SPSyori.Touroku, inpItiran)
            Case ENUM_BACKGROUND.DeleteDataCheck
                e.Result = DeleteDataCheck()
            Case ENUM_BACKGROUND.DeleteData
                e.Result = DeleteData()
            Case ENUM_BACKGROUND.InsertStockIO
                PutStock(SyoriMode, SPSyori.SinkiTouroku, inpItiran)
            Case ENUM_BACKGROUND.UpdateStockIO
                PutStock(SyoriMode, SPSyori.Touroku, inpItiran)
            Case ENUM_BACKGROUND.DeleteStockIO
                DeleteStock()
            Case ENUM_BACKGROUND.CreateUriageCheck, ENUM_BACKGROUND.CreateSiireCheck
                e.Result = CreateDataCheck()
            Case ENUM_BACKGROUND.CreateUriage, ENUM_BACKGROUND.CreateSiire
                e.Result = CreateData()
            Case ENUM_BACKGROUND.PrintUriage
                ' Each print job prints one slip, using only the first number in aryNo together
                ' with the selected printer.
                Dim no As Integer = aryNo(0)
                e.Result = CsBillDenpyoPrint.PrintDenpyo2(CsBillCommonClass.DenpyoPrintKubun.Nyukin, no, actPrinter)
            Case ENUM_BACKGROUND.PrintSiire
                Dim no As Integer = aryNo(0)
                e.Result = CsBillDenpyoPrint.PrintDenpyo2(CsBillCommonClass.DenpyoPrintKubun.Syukin, no, actPrinter)
            Case ENUM_BACKGROUND.PrintSikiri
                Dim no As Integer = aryNo(0)
                e.Result = CsBillSikiriPrint.PrintSikiri(no, actPrinter, datZei)
            Case ENUM_BACKGROUND.PutYayoi
                e.Result = PutYayoi()
        End Select

    End Sub
#End Region

End Class
End Namespace
