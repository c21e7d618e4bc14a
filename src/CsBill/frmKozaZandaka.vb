' Shows dated account-balance records in a grid, lets the user add, modify or delete one through
' an input area, and runs every database call on a background worker. Entering the grid or the
' balance panel before data has been fetched sets BackgroundMode to GetItiran. That clears the
' data and starts BW, and DoWork dispatches on the mode to GetItiran or UpdateData.
' RunWorkerCompleted fills the grid through SetGrid, puts the cursor back on a remembered key and
' copies the active row into the input area. The input controls write into inpItiran in their
' Validating handlers, and the buttons validate and check that record before setting the mode. A
' successful save stores the saved record's key and starts a reload, so the cursor lands on the
' changed row.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ElreNix
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
''' <summary>
''' Working state is kept in three places: aryItiran holds the fetched records in fetch order;
''' inpItiran is the editable record that the input controls fill; activeKey carries a saved
''' record's key across a reload. Each grid row stores its record's index into aryItiran in the 格納No
''' column, and ActiveData depends on that link. bmode is read and written only under a lock on
''' bSync, through BackgroundMode.
''' </summary>
Public Class frmKozaZandaka
    Inherits frmBase

    ''' <summary>バックグラウンド処理種類</summary>
    Private Enum ENUM_BACKGROUND
        ''' <summary>
        ''' Each Alias text is passed with the enum type to CsBillFuncClass.GetAlias in the
        ''' completion handler, and the result titles the error and log messages for that operation.
        ''' None carries an empty text.
        ''' </summary>
        <[Alias]("")>
        None
        <[Alias]("一覧データ取得")>
        GetItiran
        <[Alias]("追加")>
        InsertData
        <[Alias]("修正")>
        UpdateData
        <[Alias]("削除")>
        DeleteData
    End Enum
    ''' <summary>バックグラウンド処理種類</summary>
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    ''' <summary>排他用オブジェクト</summary>
    Private bSync As New Object

    ''' <summary>口座データ</summary>
    Private datKoza As List(Of CsBillKozaClass)
    ''' <summary>データ一覧</summary>
    Private aryItiran As List(Of ItiranClass)
    '''<summary>入力エリア入力情報</summary>
    Private inpItiran As ItiranClass

    ''' <summary>アクティブだったキー</summary>
    Private activeKey As Long = 0

    ''' <summary>口座</summary>
    Private pKoza As Integer = 0

    ''' <summary>データグリッドに表示する列数</summary>
    Private Shared ReadOnly DispColumnCount As Integer = 4

    ''' <summary>口座「すべて」を表す値</summary>
    Private Shared ReadOnly EnumAll As Integer = 0

    ''' <summary>口座ごとの時系列残高と概要</summary>
    Public Class ItiranClass
        ''' <summary>口座コード</summary>
        Public KozaCode As Integer
        ''' <summary>日付</summary>
        Public Hiduke As Date
        ''' <summary>残高</summary>
        Public Zandaka As Integer
        ''' <summary>摘要</summary>
        Public Tekiyo As String
        ''' <summary>口座正式名称</summary>
        Public KozaName As String

        ''' <summary>コンストラクタ</summary>
        Public Sub New()
            ' A new record starts empty: code 0, date Date.MinValue meaning "no date", zero
            ' balance and empty strings.
            Init()
        End Sub

        ''' <summary>表示用日付</summary>
        Public ReadOnly Property DispHiduke() As Object
            Get
                ' An unset date (Date.MinValue) comes back as DBNull, so grid cells and the SQL
                ' Date parameters in UpdateData receive a null rather than year 1. Any other date
                ' is returned boxed.
                If Hiduke.Equals(Date.MinValue) Then
                    Return System.DBNull.Value
                Else
                    If Hiduke.Equals(Date.MinValue.Date) Then
                        Return System.DBNull.Value
                    Else
                        Return Hiduke
                    End If
                End If
            End Get
        End Property

        ''' <summary>口座コードと日付からなるキーを返す</summary>
        Public ReadOnly Property Key() As Long
            Get
                Dim keyVal As Long
                ' Packs the code and the date into one Long as code×100000000 plus yyyymmdd, so
                ' keys sort by code and then by date. For example, code 7 gives 700000000 plus the
                ' eight date digits. An unset date adds nothing. The multiplier is a Long literal,
                ' so the product is computed as Long and cannot overflow Integer.
                keyVal = KozaCode * 100000000L
                If Not Hiduke.Equals(Date.MinValue) Then
                    keyVal += Hiduke.Year * 10000L
                    keyVal += Hiduke.Month * 100L
                    keyVal += Hiduke.Day
                End If
                Return keyVal
            End Get
        End Property

        ''' <summary>
        ''' クラスを初期化する
        ''' </summary>
        Public Sub Init()
            KozaCode = 0
            Hiduke = Date.MinValue
            Zandaka = 0
            Tekiyo = ""
            KozaName = ""
        End Sub

        ''' <summary>
        ''' コピーを返す
        ''' </summary>
        ''' <remarks></remarks>
        Public Function MemberCopy() As ItiranClass
            ' Builds a separate instance with the same field values, so editing the copy held in
            ' inpItiran leaves the entry in aryItiran, and therefore the grid source, unchanged.
            Dim temp As ItiranClass
            temp = New ItiranClass
            With temp
                .KozaCode = Me.KozaCode
                .Hiduke = Me.Hiduke
                .Zandaka = Me.Zandaka
                .Tekiyo = Me.Tekiyo
                .KozaName = Me.KozaName
            End With
            Return temp
        End Function
    End Class

    ''' <summary>口座データ</summary>
    ''' <value><see cref="System.Collections.Generic.List(Of CsBillKozaClass)"/>CsBillKozaClassオブジェクトの一覧</value>
    ''' <remarks></remarks>
    Public Property KozaData As List(Of CsBillKozaClass)
        Get
            ' Creates the list on first read, so callers never receive Nothing.
            If datKoza Is Nothing Then
                datKoza = New List(Of CsBillKozaClass)
            End If
            Return datKoza
        End Get
        Set(ByVal value As List(Of CsBillKozaClass))
            ' Copies the given items into the form's own list instead of keeping the caller's
            ' list. Nothing empties it. Items added to the caller's list afterwards do not appear
            ' here.
            If datKoza Is Nothing Then
                datKoza = New List(Of CsBillKozaClass)
            Else
                datKoza.Clear()
            End If
            If value IsNot Nothing Then
                datKoza.AddRange(value)
            End If
        End Set
    End Property

    ''' <summary>画面に入ってきた際の口座設定</summary>
    ''' <value><see cref="System.Integer"/>口座内部コード</value>
    ''' <remarks></remarks>
    Public Property ParamKoza() As Integer
        Get
            Return pKoza
        End Get
        Set(ByVal value As Integer)
            Dim sts As Boolean
            ' Records whether the code actually changes before pKoza is overwritten.
            sts = (pKoza <> value)
            pKoza = value
            ' The filter combo is updated only when the form can take focus. Fetched data is
            ' cleared only for a real change after the first display, so the next entry into the
            ' grid or panel refetches with the new filter.
            If Me.CanFocus Then
                LComboBox1.SelectedValue = pKoza
                If sts AndAlso Not first Then
                    InitData(ClearState.Data)
                End If
            End If
        End Set
    End Property

    ''' <summary>バックグラウンド処理種類</summary>
    ''' <value><see cref="ENUM_BACKGROUND"/>バックグラウンド処理種類</value>
    ''' <remarks>処理とプログレスバーの制御を行う</remarks>
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            ' The lock keeps this read consistent with the setter, which also starts the worker.
            SyncLock bSync
                Return bmode
            End SyncLock
        End Get
        Set(ByVal value As ENUM_BACKGROUND)
            ' Setting any mode other than None shows the busy message, turns Progress on and
            ' starts BW under the lock. Setting None only turns Progress off. Callers check
            ' Progress first, so a new run is started only when nothing is in progress. The
            ' completion handler is the exception: it chains a reload from within itself.
            SyncLock bSync
                bmode = value
                '処理中ならば
                If bmode <> ENUM_BACKGROUND.None Then
                    LabelMsg.Text = "ただいまデータアクセス中です"
                    Progress = True
                    If bmode = ENUM_BACKGROUND.GetItiran Then
                        ' For a fetch, the data is cleared first, so GetItiran appends to an empty
                        ' aryItiran and getFlag is False until the worker sets it.
                        InitData(ClearState.Data)
                    End If
                    'バックグラウンド処理へ
                    BW.RunWorkerAsync()
                Else
                    Progress = False
                End If
            End SyncLock
        End Set
    End Property

    ''' <summary>選択されている口座残高データ</summary>
    ''' <value><see cref="ItiranClass"/>アクティブセル口座残高データ</value>
    ''' <remarks></remarks>
    Private ReadOnly Property ActiveData() As ItiranClass
        Get
            ' Maps the current BS position to its row and reads 格納No, the index of that row's
            ' record in aryItiran. This keeps the lookup correct even when the row order differs
            ' from the list order. It returns the list entry itself, not a copy. When the position
            ' or the stored index is out of range, it returns a fresh empty ItiranClass, so the
            ' result is never Nothing.
            Dim res As ItiranClass

            Dim drV As DataRowView
            Dim dr As DataRow
            Dim pos As Integer

            res = New ItiranClass
            pos = BS.Position
            drV = Nothing
            dr = Nothing
            If pos >= 0 AndAlso pos < BS.Count Then
                drV = BS(pos)
                dr = drV.Row
            End If
            If dr IsNot Nothing Then
                Dim memoryPos As Integer
                memoryPos = CInt(dr.Item("格納No"))
                If memoryPos >= 0 AndAlso memoryPos < aryItiran.Count Then
                    res = aryItiran(memoryPos)
                End If
            End If
            Return res
        End Get
    End Property

#Region "初期設定"
    ''' <summary>初期設定（フォームロード時）</summary>
    Private Sub Init(load As Boolean)
        ' On load, trailing grid columns are removed until DispColumnCount (4) remain.
        If load Then
            'ロード時
            Do While LDGV.ColumnCount > DispColumnCount
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            Loop
        Else
            'シーン開始時
            Dim lst1 As List(Of ElreNix.LComboData)
            Dim lst2 As List(Of ElreNix.LComboData)
            lst1 = New List(Of ElreNix.LComboData)
            lst2 = New List(Of ElreNix.LComboData)
            '口座（コンボリスト）
            If datKoza IsNot Nothing Then
                For Each csb As CsBillKozaClass In datKoza
                    lst1.Add(New LComboData(csb.AccountName, csb.AccountID))
                    lst2.Add(New LComboData(csb.AccountName, csb.AccountID))
                Next
            End If
            lst1.Insert(0, New LComboData("すべて", EnumAll))
            With LComboBox1
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = lst1
            End With
            With LComboBox2
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = lst2
            End With
            'データの初期化
            InitData(ClearState.All)
        End If
    End Sub
#End Region
#Region "画面初期化"
    ''' <summary>データを初期化する</summary>
    ''' <param name="kub">初期化区分</param>
    Private Sub InitData(ByVal kub As ClearState)
        ' The levels are cumulative. Each block runs when kub is at or below its ClearState level,
        ' so a lower value clears more areas.
        If kub <= ClearState.Param Then  '共通検索条件
            ' Reassigning ParamKoza its current value only pushes it to the filter combo. The
            ' value is unchanged, so no data clear follows.
            If pKoza <> 0 Then
                ParamKoza = pKoza
            Else
                ParamKoza = EnumAll
            End If

        End If
        ' Empties the record list and the grid table, and resets getFlag so the next entry into
        ' the grid or the panel triggers a fetch.
        If kub <= ClearState.Data Then  'データ領域
            '配列
            If aryItiran Is Nothing Then
                aryItiran = New List(Of ItiranClass)
            Else
                aryItiran.Clear()
            End If
            '一覧
            LDGV.GridSuspend()
            ' The grid is suspended while rows are cleared and resumed afterwards. AcceptChanges
            ' leaves the table with no pending changes.
            With DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            LDGV.GridResume(False)
            '取得フラグ（一覧取得完了）をオフ
            getFlag = False
        End If
        If kub <= ClearState.Input Then  '画面項目（スキャン区分１【共通】）
            ' Resets the same instance in place rather than replacing it.
            If inpItiran Is Nothing Then
                inpItiran = New ItiranClass
            Else
                inpItiran.Init()
            End If
            '表示
            DispData()
        End If
    End Sub

    ''' <summary>データを項目に表示する</summary>
    Private Sub DispData()
        ' Pushes inpItiran into the input controls. An unset date clears the picker. The account
        ' combo is set only once its list is bound, which happens in Init(False). The balance is
        ' shown with thousands separators, so 1234567 is displayed as 1,234,567.
        Dim dat As ItiranClass

        If inpItiran IsNot Nothing Then
            dat = inpItiran

            '日付
            If Not dat.DispHiduke.Equals(System.DBNull.Value) Then
                LDateTimePicker1.Value = dat.Hiduke
            Else
                LDateTimePicker1.Value = Nothing
            End If
            '口座
            If LComboBox2.DataSource IsNot Nothing Then
                LComboBox2.SelectedValue = dat.KozaCode
            End If
            LTextBox1.Text = dat.Zandaka.ToString("#,##0")
            '摘要
            LTextBox2.Text = dat.Tekiyo
            dat = Nothing
        End If
    End Sub

    ''' <summary>表示データをグリッドに設定する</summary>
    ''' <remarks>取得した表示データを、表示のためにDataGridViewのデータソースに設定し、表示を行う</remarks>
    Private Sub SetGrid()
        ' Appends one table row per record in list order. Each row stores the list index i in 格納No
        ' and the record's Key in キー, which the completion handler searches to reposition the
        ' cursor. The table is expected to be empty already, because the fetch cleared it. Buttons
        ' are refreshed afterwards so they match the new row count.
        Dim i As Integer
        Dim dr As DataRow

        LDGV.GridSuspend()

        If Me.aryItiran IsNot Nothing AndAlso Me.aryItiran.Count > 0 Then
            'グリッド(データテーブル)にデータセット
            i = 0
            For Each dat As ItiranClass In Me.aryItiran
                dr = DS.Tables(0).NewRow()
                dr!日付 = dat.DispHiduke
                dr!口座 = dat.KozaName
                dr!残高 = dat.Zandaka
                dr!摘要 = dat.Tekiyo
                'オリジナルの位置
                dr!格納No = i
                dr!口座コード = dat.KozaCode
                dr!キー = dat.Key
                DS.Tables(0).Rows.Add(dr)
                i += 1
            Next
            DS.Tables(0).AcceptChanges()

        End If

        LDGV.GridResume(False)

        ButtonSet()
    End Sub

    ''' <summary>アクティブ行の値を入力領域に表示する</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DispActive(ByVal sender As Object, ByVal e As EventArgs)

        'アクティブデータをコピー
        inpItiran = ActiveData.MemberCopy()

        ' The active record is copied before display, so later edits in the input area do not
        ' alter the fetched record.
        DispData()

    End Sub

    ''' <summary>入力チェック</summary>
    ''' <param name="smode"></param>
    ''' <returns>異常がない場合Success</returns>
    ''' <remarks>参照：<see cref="CheckInput"/></remarks>
    Private Function CheckInput(ByVal smode As SPSyori) As RetCode
        ' For add and modify, the input record must have an account code above 0; otherwise a
        ' warning is shown and Err is returned. For delete, no fields are checked. Instead the
        ' input area is reloaded from the active row, so the values sent and the key remembered
        ' afterwards are those of the selected row. Declining the confirmation returns Abort. Any
        ' non-Success result moves focus to the failing control, or to FocusInput.
        Dim ans As RetCode = RetCode.Success

        Dim sMsg As List(Of String)		'エラーメッセージ
        Dim errCtrl As Control = Nothing

        Dim dat As ItiranClass

        sMsg = New List(Of String)

        '削除の場合はチェックしない
        If smode <> SPSyori.Sakujyo Then
            dat = inpItiran

            '口座必須
            If dat.KozaCode <= 0 Then
                ans = RetCode.Err
                sMsg.Add("口座を指定して下さい。")
                ' Only the first failing control receives focus.
                If errCtrl Is Nothing Then errCtrl = LComboBox2
            End If

        Else
            ' Any unsaved edits in the input area are discarded here, in favour of the selected
            ' row.
            DispActive(Me, Nothing)
        End If

        If sMsg.Count > 0 Then
            'メッセージがある場合出力
            MesDisp(MesKubun.Warning, String.Join(vbCrLf, sMsg.ToArray), "入力エラー")
        ElseIf smode = SPSyori.Sakujyo Then
            '削除の場合最終確認
            If MesDisp(MesKubun.QuesYes, "削除してよろしいですか？", "実行確認") <> Windows.Forms.DialogResult.Yes Then
                ans = RetCode.Abort
            End If
        End If

        If ans <> RetCode.Success Then
            If errCtrl IsNot Nothing Then
                errCtrl.Focus()
            Else
                FocusInput.Focus()
            End If
        End If

        Return ans

    End Function

    ''' <summary>ボタンの設定</summary>
    ''' <remarks>データがない場合、削除・修正ボタンを無効にする</remarks>
    Protected Overrides Sub ButtonSet()
        ' A button is touched only while it shows that caption. It is enabled exactly when BS has
        ' at least one row.
        If Button9.Text = "削除" Then
            If BS.Count > 0 Then
                Button9.Enabled = True
            Else
                Button9.Enabled = False
            End If
        End If
        If Button11.Text = "修正" Then
            If BS.Count > 0 Then
                Button11.Enabled = True
            Else
                Button11.Enabled = False
            End If
        End If
    End Sub
#End Region
#Region "ボタンアクション"
    ''' <summary>ボタン押下後処理</summary>
    ''' <param name="btn">クリックされたボタン</param>
    ''' <remarks></remarks>
    Protected Overrides Sub ButtonClicked(ByVal btn As System.Windows.Forms.Button)
        '処理中でない場合
        If Not Me.Progress Then
            '表示文字列を種別に置き換える
            Dim smode As String = ""
            ' The caption with its line breaks removed selects the action. A Nothing button, which
            ' leaves the caption empty, closes the form, and so does "終了".
            If btn IsNot Nothing Then
                btn.Focus()
                smode = Replace(btn.Text, ControlChars.CrLf, "")
            End If
            Select Case smode
                Case "", "終了"
                    '画面終了
                    Me.Close()
                ' Validate first runs the Validating handlers, so inpItiran holds the latest typed
                ' values. The action continues only if focus is still on the button; a handler
                ' that moved focus back to a control, such as a text box with an error, stops it.
                Case "削除"
                    '検証
                    Me.Validate()
                    '検証に成功し、ボタンクリックに適したオブジェクトがフォーカスを持っている場合
                    If Me.ActiveControl.Equals(btn) Then
                        Select Case CheckInput(SPSyori.Sakujyo)
                            Case RetCode.Success
                                'バックグラウンド処理へ
                                Me.BackgroundMode = ENUM_BACKGROUND.DeleteData
                                ' Focus leaves the button while the worker runs.
                                FocusInput.Focus()
                        End Select
                    End If
                Case "追加"
                    '検証
                    Me.Validate()
                    '検証に成功し、ボタンクリックに適したオブジェクトがフォーカスを持っている場合
                    If Me.ActiveControl.Equals(btn) Then
                        Select Case CheckInput(SPSyori.SinkiTouroku)
                            Case RetCode.Success
                                'バックグラウンド処理へ
                                Me.BackgroundMode = ENUM_BACKGROUND.InsertData
                                FocusInput.Focus()
                        End Select
                    End If
                Case "修正"
                    '検証
                    Me.Validate()
                    '検証に成功し、ボタンクリックに適したオブジェクトがフォーカスを持っている場合
                    If Me.ActiveControl.Equals(btn) Then
                        Select Case CheckInput(SPSyori.Touroku)
                            Case RetCode.Success
                                'バックグラウンド処理へ
                                Me.BackgroundMode = ENUM_BACKGROUND.UpdateData
                                FocusInput.Focus()
                        End Select
                    End If
            End Select
        End If
    End Sub

#End Region
#Region "イベント"
    ''' <summary>
    ''' Load only trims the grid columns. Combos and data are set up on Shown.
    ''' </summary>
    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '初期処理
        Me.Init(True)

    End Sub

    ''' <summary>
    ''' Combos and data are set up before first becomes False, so handlers guarded by first ignore
    ''' the control changes made during this setup.
    ''' </summary>
    Private Sub frm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '初期処理
        Me.Init(False)

        first = False

        LComboBox1.Focus()

    End Sub

#Region "ボタン"

    ''' <summary>
    ''' Casts the sender to Button and routes it through ButtonClicked, which chooses the action by
    ''' caption.
    ''' </summary>
    Private Sub LButton_Click(sender As Object, e As EventArgs) Handles Button0.Click
        Dim btn As Button
        btn = DirectCast(sender, Button)
        ButtonClicked(btn)
    End Sub

#End Region
#Region "表示一覧"

    ''' <summary>
    ''' When idle, entering the grid fetches data if it has not been fetched yet. Otherwise the
    ''' active row is shown through BeginInvoke, which runs DispActive after the current event has
    ''' finished.
    ''' </summary>
    Private Sub DataGridView_Enter(sender As Object, e As EventArgs) Handles LDGV.Enter
        If Not Me.Progress Then
            'グリッドフォーカス
            If Not Me.getFlag Then
                '未取得の場合は取得
                Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
            Else
                If Me.BS.Count > 0 Then
                    'アクティブレコードを表示
                    Me.BeginInvoke(New EventHandler(AddressOf DispActive), Me, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moving the cursor shows the new row in the input area. This is skipped while busy, so rows
    ''' being rebuilt do not overwrite the input.
    ''' </summary>
    Private Sub BindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles BS.CurrentChanged
        If Not first AndAlso Not Progress Then
            'アクティブレコードを表示
            Me.BeginInvoke(New EventHandler(AddressOf DispActive), Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Entering the balance panel also triggers the first fetch, as long as no run is in progress.
    ''' </summary>
    Private Sub Panel_Enter(sender As Object, e As EventArgs) Handles PanelZandaka.Enter
        If Not first AndAlso Not Progress AndAlso Not getFlag Then
            '未取得の場合は取得
            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
        End If
    End Sub

#End Region
#Region "コントロール Validatinで値チェック・保持"

    ''' <summary>
    ''' The number after the control-name prefix selects the field, and only picker 1 is handled. A
    ''' cleared picker is stored as Date.MinValue, which means "no date".
    ''' </summary>
    Private Sub DateTimePicker_Validating(sender As Object, e As CancelEventArgs) Handles LDateTimePicker1.Validating
        If Not first AndAlso Not Progress Then
            Dim ctrlNo As Integer
            Dim ctrl As LDateTimePicker
            ctrl = CType(sender, LDateTimePicker)

            ctrlNo = StrToL(Replace(ctrl.Name, "LDateTimePicker", ""))
            If ctrlNo = 1 Then
                If ctrl.Value Is Nothing Then
                    inpItiran.Hiduke = Date.MinValue
                Else
                    inpItiran.Hiduke = CType(ctrl.Value, Date)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The number after the control-name prefix picks the combo. Combo 1 is the list filter, and
    ''' assigning ParamKoza clears the fetched data when the value changes. Combo 2 sets the
    ''' record's account.
    ''' </summary>
    Private Sub ComboBox_Validating(sender As Object, e As CancelEventArgs) Handles LComboBox1.Validating, LComboBox2.Validating
        If Not first AndAlso Not Progress Then
            Dim ctrlNo As Integer
            Dim ctrl As LComboBox
            ctrl = CType(sender, LComboBox)

            ctrlNo = StrToL(Replace(ctrl.Name, "LComboBox", ""))
            Select Case ctrlNo
                Case 1
                    '口座
                    ParamKoza = ctrl.SelectedValue
                Case 2
                    Dim baseV As Integer
                    Dim bill As CsBillKozaClass

                    baseV = CInt(ctrl.SelectedValue)

                    ' Code and name are refreshed only when the code changes. The name is looked
                    ' up in datKoza and left empty when no match is found.
                    If baseV <> inpItiran.KozaCode Then
                        inpItiran.KozaCode = baseV

                        bill = CsBillKozaClass.FindData(datKoza, baseV)
                        If bill Is Nothing Then
                            inpItiran.KozaName = ""
                        Else
                            inpItiran.KozaName = bill.AccountName
                        End If

                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' A control reporting an error message keeps focus, which also makes ButtonClicked's focus
    ''' check fail. The warning is shown only when idle.
    ''' </summary>
    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles LTextBox1.Validating, LTextBox2.Validating
        If Not first Then
            Dim ctrlNo As Integer
            Dim ctrl As LTextBox
            ctrl = DirectCast(sender, LTextBox)

            If ctrl.ErrorMessage <> "" Then
                If Not Progress Then MesDisp(MesKubun.Warning, ctrl.ErrorMessage, "入力エラー")
                ctrl.Focus()
            Else
                If Not Progress Then
                    Dim work As String
                    Dim wi As Integer
                    ctrlNo = StrToL(Replace(ctrl.Name, "LTextBox", ""))
                    Select Case ctrlNo
                        Case 1
                            '残高金額（ケタ区切り）
                            wi = CInt(StrToL(ctrl.Text))
                            ctrl.Text = wi.ToString("#,##0")
                            inpItiran.Zandaka = wi

                        Case 2
                            '摘要
                            work = MojiCut(ctrl.Text, ctrl.MaxLength, False)
                            ctrl.Text = work
                            inpItiran.Tekiyo = work
                    End Select
                End If
            End If
        End If
    End Sub

#End Region
#End Region
#Region "バックグラウンド処理"
    ''' <summary> バックグラウンド処理。このメソッドはワーカースレッドで実行されます。</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>データの更新中はここが呼ばれています。投下するスレッドはワーカースレッドです。</remarks>
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW.DoWork
        ' Runs on the worker thread. It reads the mode through the locked property and puts the
        ' CsBillException returned by GetItiran or UpdateData into e.Result. Any other mode leaves
        ' Result as Nothing.
        Select Case BackgroundMode
            Case ENUM_BACKGROUND.GetItiran  '一覧取得
                e.Result = GetItiran()
            Case ENUM_BACKGROUND.InsertData   '追加
                e.Result = UpdateData(SPSyori.SinkiTouroku)
            Case ENUM_BACKGROUND.UpdateData   '修正
                e.Result = UpdateData(SPSyori.Touroku)
            Case ENUM_BACKGROUND.DeleteData   '削除
                e.Result = UpdateData(SPSyori.Sakujyo)
            Case Else

        End Select
    End Sub

    ''' <summary> バックグラウンド処理の完了を受け取ります。</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>データの更新が終わったら、ワーカースレッドからこのイベントが投下されます。このコードを走らせているのはConroleスレッドです。</remarks>
    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' modalName labels every message for this run. e.Error is set only for exceptions that
        ' escape DoWork; database failures inside GetItiran and UpdateData are caught there and
        ' come back in e.Result.
        Dim modalName As String = CsBillFuncClass.GetAlias(GetType(ENUM_BACKGROUND), Me.BackgroundMode)
        If e.Error IsNot Nothing Then
            Dim msg As String
            Dim msgLog As String
            msg = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", modalName, ControlChars.CrLf, e.Error.GetType.ToString(), e.[Error].Message)
            msgLog = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", modalName, e.Error.GetType.ToString(), e.[Error].Message, ControlChars.CrLf, e.Error.StackTrace)
            MesLogPut(-1, msgLog, msg, modalName)
        Else
            Select Case Me.BackgroundMode
                Case ENUM_BACKGROUND.GetItiran  '一覧取得
                    'DataGridViewに出力
                    SetGrid()
                    'カーソルをデータ行頭あたりに置く
                    If Me.BS.Count > 0 Then
                        ' After a save, the row whose キー equals the remembered key becomes
                        ' current. If the row is gone, for example after a delete, the cursor goes
                        ' to the first row. activeKey is then reset, so a plain fetch starts at
                        ' the top.
                        Dim retPos As Integer = 0
                        'アクティブだったキーがある場合（更新後）
                        If Me.activeKey <> 0 Then
                            retPos = BS.Find("キー", Me.activeKey)
                            If retPos < 0 Then retPos = 0
                        End If
                        BS.Position = retPos
                    End If
                    'クリア
                    Me.activeKey = 0

                    '表示データセット
                    DispActive(Me, Nothing)

                    'フォーカスをリストへ
                    LDGV.Focus()

                    ' The fetch result is reported after the grid is shown, including the NoData
                    ' case.
                    If e.Result IsNot Nothing Then
                        Dim baseResult As CsBillException
                        baseResult = (DirectCast(e.Result, CsBillException))
                        MesLogPut(baseResult.ResCode, baseResult.LogString, baseResult.Message, modalName)
                    End If
                Case ENUM_BACKGROUND.InsertData, ENUM_BACKGROUND.UpdateData, ENUM_BACKGROUND.DeleteData
                    If e.Result IsNot Nothing Then
                        Dim baseResult As CsBillException
                        baseResult = (DirectCast(e.Result, CsBillException))
                        MesLogPut(baseResult.ResCode, baseResult.LogString, baseResult.Message, modalName)
                        ' On success, the input record's key is remembered and a reload is
                        ' started. Exit Sub skips resetting the mode to None, so Progress stays on
                        ' until the reload completes. A failure falls through and ends the run.
                        If baseResult.ResCode = RetCode.Success Then
                            '成功の場合更新処理をさせる
                            'この行をアクティブに
                            Me.activeKey = inpItiran.Key
                            '再取得
                            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
                            Exit Sub
                        End If
                    End If
                Case Else

            End Select
        End If

        ' Every path except a chained reload ends here and clears the busy state.
        BackgroundMode = ENUM_BACKGROUND.None

    End Sub

#Region "データベース操作"
    ''' <summary>一覧データ取得</summary>
    ''' <returns>処理結果（結果コード・メッセージ・ログ）</returns>
    ''' <remarks>口座残高一覧を取得する</remarks>
    Private Function GetItiran() As CsBillException
        ' Builds a batch made of the SQLSetString text followed by the select. The account filter
        ' and its @kcd parameter are added only when ParamKoza is above EnumAll. Rows are ordered
        ' by code and then date, so aryItiran, and the grid built from it, follows that order.
        Dim ans As RetCode = RetCode.Success
        Dim LogWork As String = ""
        Dim MsgWork As String = ""
        Dim excLog As Exception = Nothing

        Dim tableId As String
        Dim i As Integer
        Dim koza As String

        tableId = "T05"
        koza = ""
        If ParamKoza > EnumAll Then
            koza = " where T.[口座コード]=@kcd"
        End If

        Try
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using cmd As New SqlCommand
                        With cmd
                            .Connection = cn
                            .CommandType = CommandType.Text

                            '一覧取得処理
                            '口座コード・日付でソート
                            cmd.CommandText = String.Format("{0}; select" & vbTab & "   T.[口座コード], T.[日付], T.[残高金額], T.[摘要], AM.[AccountName] from [T05_口座残高] as T left outer join [uf_圃場DB_口座]() as AM on AM.[AccountID]=T.[口座コード]{1} order by T.[口座コード], T.[日付];", SQLSetString, koza)
                            If Not String.IsNullOrEmpty(koza) Then
                                .Parameters.Add("@kcd", SqlDbType.Int).Value = ParamKoza
                            End If

                        End With

                        '処理
                        Using dr As SqlDataReader = cmd.ExecuteReader
                            Try
                                If dr.HasRows Then
                                    Do While dr.Read
                                        ' Columns are read by ordinal in select order: code, date,
                                        ' balance, summary, name. Only the name, which comes from
                                        ' the left join, is checked for null.
                                        Dim sinrui As New ItiranClass
                                        '初期化
                                        i = 0

                                        With sinrui
                                            .KozaCode = dr.GetInt32(i) : i += 1

                                            .Hiduke = dr.GetDateTime(i) : i += 1
                                            .Zandaka = dr.GetInt32(i) : i += 1
                                            .Tekiyo = dr.GetString(i) : i += 1

                                            If Not dr.IsDBNull(i) Then
                                                .KozaName = dr.GetString(i)
                                            End If
                                            i += 1
                                        End With

                                        'データを追加
                                        aryItiran.Add(sinrui)
                                    Loop
                                End If
                            Finally
                                '閉じる
                                dr.Close()
                            End Try
                        End Using
                    End Using

                    ' An empty result returns NoData rather than Success.
                    If aryItiran.Count <= 0 Then
                        ans = RetCode.NoData
                        LogWork = String.Format("GetItiran Error:データなし")
                    Else
                        LogWork = String.Format("GetItiran Success:データあり:[{0}]件", aryItiran.Count)
                    End If
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            ' Both catch branches take the result code from DBError and keep the exception for the
            ' returned CsBillException, so failures are returned rather than thrown.
            ans = CType(ElreNix.DalbedexFuncClass.DBError(ex, tableId, LogWork, MsgWork), RetCode)
            LogWork &= ControlChars.CrLf
            excLog = ex
        Catch ex As Exception
            ans = CType(ElreNix.DalbedexFuncClass.DBError(ex, tableId, LogWork, MsgWork), RetCode)
            LogWork &= ControlChars.CrLf
            excLog = ex
        End Try

        ' getFlag is set even after a failure, so entering the grid does not fetch again until the
        ' data is cleared.
        getFlag = True
        If Not String.IsNullOrEmpty(LogWork) Then
            LogWork = String.Format("{0}: Koza=[{1}]", LogWork, ParamKoza)
        End If

        Return New CsBillException(ans, MsgWork, LogWork, excLog)

    End Function

    ''' <summary>データ更新</summary>
    ''' <param name="smode">処理区分</param>
    ''' <returns>処理結果（結果コード・メッセージ・ログ）</returns>
    ''' <remarks></remarks>
    Private Function UpdateData(ByVal smode As SPSyori) As CsBillException
        ' The old key, which identifies the row being changed, is taken from the grid's active row
        ' for modify and delete. For insert it stays 0 with a null date. The new values come from
        ' inpItiran. Both pairs go to the stored procedure, so a modify can move a record:
        ' selecting code 3 and choosing code 5 sends old code 3 with its date and new code 5 with
        ' the input date.
        Dim ans As RetCode = RetCode.Success        '正常終了
        Dim LogWork As String = ""
        Dim MsgWork As String = ""
        Dim excLog As Exception = Nothing

        Dim ModeName As String      '処理名（ログ出力用）

        Dim tableId As String          'テーブルID（ログ出力用）

        Dim wkCode As Integer
        Dim wkDay As Object
        Dim ckKoza As Integer
        Dim ckDay As Object

        ModeName = CsBillFuncClass.GetAlias(GetType(SPSyori), smode)
        tableId = "T05"

        wkCode = 0
        wkDay = System.DBNull.Value

        '操作時
        If smode <> SPSyori.SinkiTouroku Then
            Dim memoryPos As ItiranClass
            ' ActiveData never returns Nothing. When no row is selected, its empty record gives
            ' old code 0 and a null date.
            memoryPos = ActiveData
            If memoryPos IsNot Nothing Then
                wkCode = memoryPos.KozaCode
                wkDay = memoryPos.DispHiduke
            End If
        End If
        ckKoza = inpItiran.KozaCode
        ' An unset input date becomes DBNull and is sent as a SQL null.
        ckDay = inpItiran.DispHiduke
        Try
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using tran As SqlTransaction = cn.BeginTransaction(tableId & "Update")
                        Using cmd As New SqlCommand
                            With cmd
                                .Connection = cn
                                .Transaction = tran

                                .CommandType = CommandType.StoredProcedure
                                .CommandText = "sp_" & tableId & "_口座残高登録"

                                With .Parameters
                                    '  更新モード
                                    .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CType(smode, Short)
                                    .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = CsBillCommonClass.MyXMLData.OpereCode

                                    '  旧口座コード
                                    .Add("@p_旧口座コード", SqlDbType.Int).Value = wkCode
                                    '  旧日付
                                    .Add("@p_旧日付", SqlDbType.Date).Value = wkDay

                                    '  口座
                                    .Add("@p_口座コード", SqlDbType.Int).Value = ckKoza
                                    '  日付
                                    .Add("@p_日付", SqlDbType.Date).Value = ckDay

                                    '  残高
                                    .Add("@p_残高金額", SqlDbType.Int).Value = inpItiran.Zandaka
                                    '摘要
                                    .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = inpItiran.Tekiyo

                                    ' Receives the procedure's return value, which DBError turns
                                    ' into the result code below.
                                    .Add(New SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))


                                End With

                                '指定されたクエリを実行し、影響を受けた行数を返します。
                                .ExecuteNonQuery()

                                ' Only Success commits the transaction, and every other code rolls
                                ' it back. Deleting a row that no longer exists (NoData) counts as
                                ' success and clears the message.
                                ans = CType(ElreNix.DalbedexFuncClass.DBError(CInt(.Parameters("@p_RetValue").Value), tableId, LogWork, MsgWork), RetCode)
                                If ans = RetCode.Success Then
                                    LogWork = String.Format("DataPut-Success({0})", tableId)
                                ElseIf ans = RetCode.NoData AndAlso smode = SPSyori.Sakujyo Then
                                    '存在しないデータの削除
                                    '正常扱いでOK
                                    ans = RetCode.Success
                                    MsgWork = ""
                                End If
                            End With
                        End Using

                        'エラー時ロールバック
                        If ans = RetCode.Success Then
                            'コミット
                            tran.Commit()
                        Else
                            'ロールバック
                            tran.Rollback()
                        End If
                    End Using
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            ans = CType(ElreNix.DalbedexFuncClass.DBError(ex, tableId, LogWork, MsgWork), RetCode)
            LogWork &= ControlChars.CrLf
            excLog = ex
        Catch ex As Exception
            ans = CType(ElreNix.DalbedexFuncClass.DBError(ex, tableId, LogWork, MsgWork), RetCode)
            LogWork &= ControlChars.CrLf
            excLog = ex
        End Try

        ' The log line records old and new code and date, plus the operation name, for any outcome
        ' that produced log text.
        If Not String.IsNullOrEmpty(LogWork) Then
            LogWork = String.Format("{0}:Koza=[{1}]→[{2}], Day=[{3}]→[{4}]: {5}処理",
                                    LogWork, wkCode, ckKoza, SQLDateToStr(wkDay, "yyyy/MM/dd"), SQLDateToStr(ckDay, "yyyy/MM/dd"), ModeName)
        End If

        ' The outcome is always returned as a CsBillException, which the completion handler
        ' reports and uses to decide on a reload.
        Return New CsBillException(ans, MsgWork, LogWork, excLog)
    End Function

#End Region
#End Region

End Class

End Namespace
