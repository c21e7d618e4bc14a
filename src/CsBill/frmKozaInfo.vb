' Shows, for one account chosen in a combo box and an optional date range, one list that merges
' balance records, deposits, withdrawals and account detail lines, each with a running balance.
' When the form is first shown, it loads the account list in the background. After that, the list
' query runs the first time the grid is entered following any change to the account or the dates.
' Changing a parameter through ParamKoza or ParamDay clears the list and resets getFlag, so the
' next time the grid is entered it queries again. All database work runs through BW under the mode
' held in BackgroundMode. RunWorkerCompleted reads that same mode to decide how to show the
' result, and only then resets it to None.
Imports System.Data.SqlClient

Namespace CsBill
Public Class frmKozaInfo
    Inherits CsBill.frmBase

    ''' <summary>
    ''' 処理区分
    ''' </summary>
    Private Enum ENUM_BACKGROUND
        ''' <summary>
        ''' Each mode carries an Alias text that RunWorkerCompleted looks up with GetAlias to name
        ''' the step in error and log messages. None has an empty alias because no work runs in that
        ''' mode.
        ''' </summary>
        <ElreNix.Alias("")> None = 0
        <ElreNix.Alias("基本情報取得")> GetBaseData
        <ElreNix.Alias("一覧データ取得")> GetItiran
    End Enum
    ''' <summary>
    ''' データ区分
    ''' </summary>
    Private Enum ENUM_DATAKubun
        ''' <summary>
        ''' The values 0 to 3 of these members must match the constants cast into the 区分 column of
        ''' each union branch in GetItiran, because the first column of each row is cast straight
        ''' back to this enum. The order also drives sorting: rows of one date come out as balance,
        ''' then deposit, then withdrawal, then detail.
        ''' </summary>
        <ElreNix.Alias("口座残高")> Zandaka
        <ElreNix.Alias("入金")> Nyukin
        <ElreNix.Alias("出金")> Syukin
        <ElreNix.Alias("口座明細")> Meisai
    End Enum
    ''' <summary>
    ''' 期間区分
    ''' </summary>
    Private Enum ENUM_HANI
        ''' <summary>
        ''' Kaisi (0) and Syuryo (1) are also the indexes into the two-element pDay array.
        ''' </summary>
        Kaisi
        Syuryo
    End Enum
    ''' <summary>
    ''' 一覧データクラス
    ''' </summary>
    Private Class ItiranClass
        ''' <summary>区分</summary>
        Public DataKubun As ENUM_DATAKubun
        ''' <summary>取引先コード</summary>
        Public No As Integer
        ''' <summary>明細No</summary>
        Public MeisaiNo As Short
        ''' <summary>番号</summary>
        Public Bango As String
        ''' <summary>明細区分</summary>
        Public MeisaiKubun As String
        ''' <summary>起算日</summary>
        Public Kisanbi As String
        ''' <summary>取引区分</summary>
        Public Torihiki As String
        ''' <summary>摘要</summary>
        Public Tekiyo As String
        ''' <summary>農家顧客コード</summary>
        Public NoukaCode As Integer
        ''' <summary>取扱日</summary>
        Public ToriatukaiBi As Date
        ''' <summary>支払額</summary>
        Public SiharaiGaku As Integer
        ''' <summary>お預り額</summary>
        Public AzukariGaku As Integer
        ''' <summary>区分</summary>
        Public Kubun As CsBillFuncClass.EnumSyohin
        ''' <summary>商品コード</summary>
        Public SyohinCode As Integer
        ''' <summary>商品名</summary>
        Public SyohinName As String
        ''' <summary>入出金区分</summary>
        Public Nyusyukin As CsBillFuncClass.EnumNyuSyukin
        ''' <summary>入金区分</summary>
        Public NyukinKubun As CsBillFuncClass.EnumNyukin
        ''' <summary>出金区分</summary>
        Public SyukinKubun As CsBillFuncClass.EnumSyukin
        ''' <summary>残高額</summary>
        Public Zandaka As Integer
        ''' <summary>農家顧客名</summary>
        Public NoukaName As String

        ''' <summary>
        ''' 入金区分・出金区分表示用
        ''' </summary>
        Private Shared typeN As Type = GetType(CsBillFuncClass.EnumNyukin)
        ''' <summary>
        ''' Cached Type objects passed to GetAlias, so DispTorihikiKubun can turn deposit and
        ''' withdrawal codes into their alias text.
        ''' </summary>
        Private Shared typeS As Type = GetType(CsBillFuncClass.EnumSyukin)

        ''' <summary>
        ''' Starts from the Init defaults, so any column that GetItiran finds DBNull keeps its
        ''' default value.
        ''' </summary>
        Public Sub New()
            Init()
        End Sub
        ''' <summary>取扱日DBNullパラメタ</summary>
        Public ReadOnly Property DispToriatukaiBi() As Object
            Get
                ' Date.MinValue is the no-date marker set by Init, and it is shown as an empty
                ' cell instead of the minimum date.
                If ToriatukaiBi.Equals(Date.MinValue) Then
                    Return DBNull.Value
                End If
                Return ToriatukaiBi
            End Get
        End Property
        ''' <summary>支払額DBNullパラメタ</summary>
        Public ReadOnly Property DispSiharai() As Object
            Get
                ' Withdrawal rows always show their payment, and detail rows show it only when
                ' they are not deposits. Balance and deposit rows get an empty cell.
                Select Case DataKubun
                    Case ENUM_DATAKubun.Syukin
                        Return SiharaiGaku
                    Case ENUM_DATAKubun.Meisai
                        ' A detail line with both amounts zero counts as a payment here, so it
                        ' shows 0 in the payment column and nothing in the deposit column.
                        If IsAzukari Then
                            Return DBNull.Value
                        Else
                            Return SiharaiGaku
                        End If
                End Select
                Return DBNull.Value
            End Get
        End Property
        ''' <summary>お預り額DBNullパラメタ</summary>
        Public ReadOnly Property DispAzukari() As Object
            Get
                ' Mirror image of DispSiharai: deposit rows always fill this column, and detail
                ' rows fill it only when IsAzukari holds.
                Select Case DataKubun
                    Case ENUM_DATAKubun.Nyukin
                        Return AzukariGaku
                    Case ENUM_DATAKubun.Meisai
                        If IsAzukari Then
                            Return AzukariGaku
                        Else
                            Return DBNull.Value
                        End If
                End Select
                Return DBNull.Value
            End Get
        End Property
        ''' <summary>取引区分DBNullパラメタ</summary>
        Public ReadOnly Property DispTorihikiKubun() As Object
            Get
                ' Deposit and withdrawal rows hold a code that is turned into its alias text.
                ' Detail rows already hold the text in Torihiki, and balance rows get an empty
                ' cell.
                Select Case DataKubun
                    Case ENUM_DATAKubun.Nyukin
                        Return CsBillFuncClass.GetAlias(typeN, NyukinKubun)
                    Case ENUM_DATAKubun.Syukin
                        Return CsBillFuncClass.GetAlias(typeS, SyukinKubun)
                    Case ENUM_DATAKubun.Meisai
                        Return Torihiki
                End Select
                Return DBNull.Value
            End Get
        End Property
        ''' <summary>
        ''' True=お預り
        ''' </summary>
        Public ReadOnly Property IsAzukari() As Boolean
            Get
                ' Only a nonzero deposit amount marks a row as a deposit. SiharaiGaku is not
                ' consulted, so a row with both amounts set still counts as a deposit.
                If AzukariGaku <> 0 Then
                    Return True
                End If
                Return False
            End Get
        End Property
        ''' <summary>
        ''' 未保存状態にする
        ''' </summary>
        Public Sub Init()
            ' These defaults are also the values left in place when a database column is DBNull:
            ' codes stay 0, Kubun stays Hiryo, and ToriatukaiBi stays Date.MinValue so it shows
            ' blank.
            DataKubun = CsBill.frmKozaInfo.ENUM_DATAKubun.Zandaka
            No = 0
            MeisaiNo = 0
            Bango = ""
            MeisaiKubun = ""
            Kisanbi = ""
            Torihiki = ""
            Tekiyo = ""
            NoukaCode = 0
            ToriatukaiBi = Date.MinValue
            SiharaiGaku = 0
            AzukariGaku = 0
            Kubun = CsBillFuncClass.EnumSyohin.Hiryo
            SyohinCode = 0
            SyohinName = ""
            Nyusyukin = CsBillFuncClass.EnumNyuSyukin.None
            NyukinKubun = 0
            SyukinKubun = 0
            Zandaka = 0
            NoukaName = ""
        End Sub

        Public Function MemberCopy() As ItiranClass
            ' Copies field by field into a new instance. Every field is an enum, a number, a date
            ' or an immutable string, so the copy shares no mutable state with its source.
            Dim ret As New ItiranClass
            With ret
                .DataKubun = DataKubun
                .No = No
                .MeisaiNo = MeisaiNo
                .Bango = Bango
                .MeisaiKubun = MeisaiKubun
                .Kisanbi = Kisanbi
                .Torihiki = Torihiki
                .Tekiyo = Tekiyo
                .NoukaCode = NoukaCode
                .ToriatukaiBi = ToriatukaiBi
                .SiharaiGaku = SiharaiGaku
                .AzukariGaku = AzukariGaku
                .Kubun = Kubun
                .SyohinCode = SyohinCode
                .SyohinName = SyohinName
                .Nyusyukin = Nyusyukin
                .NyukinKubun = NyukinKubun
                .SyukinKubun = SyukinKubun
                .Zandaka = Zandaka
                .NoukaName = NoukaName
            End With
            Return ret
        End Function
    End Class
    ''' <summary>一覧の列数(番号～摘要)</summary>
    Private Shared ReadOnly DispColumnCount As Integer = 11
    ''' <summary>口座データ</summary>
    Shared datKoza As List(Of CsBillKozaClass)
    ''' <summary>一覧格納クラス</summary>
    Dim aryItiran As List(Of ItiranClass)
    ''' <summary>
    ''' Backing field of ParamKoza. 0 means no account is chosen, and GetItiran refuses that case
    ''' with an Abort result.
    ''' </summary>
    Dim pKoza As Integer
    ''' <summary>
    ''' Backing array of ParamDay, indexed by ENUM_HANI. A start of Date.MinValue or an end of
    ''' Date.MaxValue means that side of the range is open.
    ''' </summary>
    Dim pDay(1) As Date
    ''' <summary>
    ''' Current background step, read and written only through BackgroundMode while holding bSync.
    ''' </summary>
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    Private bSync As New Object

    ''' <summary>口座コードプロパティ(数値)</summary>
    Private Property ParamKoza() As Integer
        Get
            Return pKoza
        End Get
        Set(ByVal value As Integer)
            ' The value is compared before it is stored, so the list is cleared only on a real
            ' change. While first is True, the combo is updated without any clearing; first is set
            ' False only after the base data load succeeds.
            Dim do_it As Boolean = (pKoza <> value)
            pKoza = value
            ' Keeps the combo in step when the value is set from code rather than typed in.
            LComboBox1.SelectedValue = pKoza
            If do_it AndAlso Not first Then InitData(ElreNix.DalbedexFuncClass.ClearState.Data)
        End Set
    End Property
    ''' <summary>期間開始・終了プロパティ(Date)</summary>
    Private Property ParamDay(ByVal kub As ENUM_HANI) As Date
        Get
            Return pDay(kub)
        End Get
        Set(ByVal value As Date)
            ' Same change detection as ParamKoza, so setting an unchanged date leaves the loaded
            ' list alone.
            Dim do_it As Boolean = (Not pDay(kub).Equals(value))
            pDay(kub) = value
            If kub = ENUM_HANI.Kaisi Then
                ' The open-range markers are shown as an empty picker (Nothing) instead of the
                ' extreme dates.
                If pDay(kub).Equals(Date.MinValue) Then
                    LDateTimePicker1.Value = Nothing
                Else
                    LDateTimePicker1.Value = pDay(kub)
                End If
            Else
                If pDay(kub).Equals(Date.MaxValue) Then
                    LDateTimePicker2.Value = Nothing
                Else
                    LDateTimePicker2.Value = pDay(kub)
                End If
            End If
            If do_it AndAlso Not first Then InitData(ElreNix.DalbedexFuncClass.ClearState.Data)
        End Set
    End Property
    ''' <summary>
    ''' 処理状態プロパティ
    ''' </summary>
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            ' The lock lets DoWork read the mode while the form's own handlers set it.
            SyncLock bSync
                Return bmode
            End SyncLock
        End Get
        Set(ByVal value As ENUM_BACKGROUND)
            SyncLock bSync
                bmode = value
                ' Any mode other than None starts a background run. The busy message and Progress
                ' are set first, so ButtonClicked and the validating handlers ignore input until
                ' the run completes.
                If bmode <> ENUM_BACKGROUND.None Then
                    LabelMsg.Text = "ただいまデータアクセス中です"
                    Progress = True
                    ' The list is cleared here, before the run starts, so GetItiran appends into
                    ' an empty aryItiran and the grid stays empty while loading.
                    If bmode = ENUM_BACKGROUND.GetItiran Then
                        InitData(ElreNix.DalbedexFuncClass.ClearState.Data)
                    End If
                    ' DoWork reads the mode back through this property, so bmode must be stored
                    ' before the run is started.
                    BW.RunWorkerAsync()
                Else
                    ' Setting None only clears Progress. RunWorkerCompleted does this after it has
                    ' used the mode to choose its handling.
                    Progress = False
                End If
            End SyncLock
        End Set
    End Property
    ''' <summary>
    ''' 初回起動時の初期処理
    ''' </summary>
    Private Sub Init(ByVal load As Boolean)
        ' Load calls this with True and Shown with False. So the grid trim happens before the form
        ' is displayed, and the data load starts only once it is visible.
        If load Then
            'Formデザイン用に追加した列を削除
            While LDGV.ColumnCount > DispColumnCount
                ' Removes columns from the end until exactly DispColumnCount (11) remain.
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While
            Return
        End If

        '初期化
        InitData(ElreNix.DalbedexFuncClass.ClearState.All)
        'データソース読み込み
        BackgroundMode = ENUM_BACKGROUND.GetBaseData
    End Sub
    ''' <summary>
    ''' データのクリア処理
    ''' </summary>
    ''' <param name="kub">クリア区分</param>
    Private Sub InitData(ByVal kub As ElreNix.DalbedexFuncClass.ClearState)
        ' Lower ClearState levels clear more. At Param or below the date range resets, and at
        ' Data or below the list and grid are emptied.
        If kub <= ElreNix.DalbedexFuncClass.ClearState.Param Then
            ' Resets the range to its open markers. Going through ParamDay also blanks both
            ' pickers.
            ParamDay(ENUM_HANI.Kaisi) = Date.MinValue
            ParamDay(ENUM_HANI.Syuryo) = Date.MaxValue
        End If
        If kub <= ElreNix.DalbedexFuncClass.ClearState.Data Then
            ' The list is created on the first clear and reused afterwards, so aryItiran exists
            ' before any list query runs.
            If aryItiran Is Nothing Then
                aryItiran = New List(Of ItiranClass)
            Else
                aryItiran.Clear()
            End If
            ' Grid updates are suspended while the first table of DS is emptied, and AcceptChanges
            ' leaves no pending deletions behind.
            LDGV.GridSuspend()
            With DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            LDGV.GridResume(False)
            '一覧取得必要判定解除
            getFlag = False
        End If
    End Sub
    ''' <summary>
    ''' 口座コードコンボボックスのデータセット
    ''' </summary>
    Private Sub SetCombo()
        ' Each account becomes one entry with AccountName as Disp and AccountID as Data. If
        ' datKoza is Nothing, the combo gets an empty list.
        Dim lst As New List(Of ElreNix.LComboData)
        If datKoza IsNot Nothing Then
            For Each rec In datKoza
                lst.Add(New ElreNix.LComboData(rec.AccountName, rec.AccountID))
            Next
        End If
        With LComboBox1
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            .DataSource = lst
        End With
    End Sub
    ''' <summary>
    ''' データの表示
    ''' </summary>
    Private Sub SetGrid()
        ' Rows are appended to the first table of DS in aryItiran order, which is the SQL sort
        ' order.
        LDGV.GridSuspend()
        If aryItiran IsNot Nothing AndAlso aryItiran.Count > 0 Then
            Dim cnt As Integer = 0
            For Each dw In aryItiran
                Dim dr As DataRow = DS.Tables(0).NewRow()
                dr("番号") = dw.Bango
                dr("明細区分") = dw.MeisaiKubun
                ' The Disp properties return DBNull where a row kind has no value, so those cells
                ' stay empty.
                dr("取扱日") = dw.DispToriatukaiBi
                dr("起算日") = dw.Kisanbi
                dr("支払金額") = dw.DispSiharai
                dr("預り金額") = dw.DispAzukari
                ' Zandaka holds the running balance computed in GetItiran, not only the stored
                ' value of balance rows.
                dr("残高金額") = dw.Zandaka
                dr("取引区分") = dw.DispTorihikiKubun
                dr("摘要") = dw.Tekiyo
                dr("農家顧客") = dw.NoukaName
                dr("商品名") = dw.SyohinName
                ' 格納No keeps the row's index in aryItiran, so a grid row can be mapped back to its
                ' ItiranClass. For example, the third list entry gets 2.
                dr("格納No") = cnt
                DS.Tables(0).Rows.Add(dr)
                cnt += 1
            Next
            ' Marks the newly added rows as unchanged.
            DS.Tables(0).AcceptChanges()
        End If
        LDGV.GridResume(False)
        ButtonSet()
    End Sub
    ''' <summary>
    ''' ボタン表示設定
    ''' </summary>
    Protected Overrides Sub ButtonSet()
    End Sub
    ''' <summary>
    ''' ボタンクリック後の処理
    ''' </summary>
    ''' <param name="btn">クリックされたボタン</param>
    Protected Overrides Sub ButtonClicked(ByVal btn As Button)
        ' Clicks are ignored while a background run is in progress.
        If Progress Then Return
        Dim func As String = ""
        If btn IsNot Nothing Then
            btn.Focus()
            ' Button captions may contain line breaks, which are removed before matching.
            func = Replace(btn.Text, vbCrLf, "")
        End If
        Select Case func
        ' A Nothing button gives an empty func and closes the form like the 終了 button. Captions
        ' not listed here do nothing.
        Case "", "終了"
            Me.Close()
            Return
        Case "口座残高"
        Case Else
            Return
        End Select
        ' Validate runs any pending Validating handlers, which may change ParamKoza or the dates.
        ' If focus did not stay on the button afterwards, the action is dropped.
        Me.Validate()
        If Not ActiveControl.Equals(btn) Then
            Return
        End If
        ' Opens the balance form for the current account and hands it the same shared account
        ' list.
        Dim frm As New frmKozaZandaka
        frm.KozaData = datKoza
        frm.ParamKoza = ParamKoza
        OnOpenForm(frm)
        ActiveInput.Focus()
    End Sub
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(True)
    End Sub
    ''' <summary>
    ''' フォーム表示完了時の処理
    ''' </summary>
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Init(False)
    End Sub
    ''' <summary>一覧でのデータ取得可判定</summary>
    Private Sub DataGridView_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles LDGV.Enter
        ' Entering the grid is what triggers the list query. It runs only when no background run
        ' is active and the list has not been loaded since the last clear.
        If Not Progress AndAlso Not getFlag Then
            BackgroundMode = ENUM_BACKGROUND.GetItiran
        End If
    End Sub
    ''' <summary>
    ''' 日付チェック・保持処理
    ''' </summary>
    Private Sub DateTimePicker_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LDateTimePicker1.Validating, LDateTimePicker2.Validating
        ' Ignored before the base data has loaded and while a background run is active.
        If first OrElse Progress Then Return
        Dim dtp As ElreNix.LDateTimePicker = DirectCast(sender, ElreNix.LDateTimePicker)
        ' The picker number is the suffix of the control name: LDateTimePicker1 gives 1 (the
        ' start) and LDateTimePicker2 gives 2 (the end).
        Dim num As Integer = CInt(ElreNix.DalbedexFuncClass.StrToL(Replace(dtp.Name, "LDateTimePicker", "")))
        Select Case num
            Case 1
                Dim kub As ENUM_HANI = ENUM_HANI.Kaisi
                ' An empty picker maps to the open-range markers: Date.MinValue for the start and
                ' Date.MaxValue for the end.
                If dtp.Value Is Nothing Then
                    ParamDay(kub) = Date.MinValue
                Else
                    ParamDay(kub) = CDate(dtp.Value)
                End If
            Case 2
                Dim kub As ENUM_HANI = ENUM_HANI.Syuryo
                If dtp.Value Is Nothing Then
                    ParamDay(kub) = Date.MaxValue
                Else
                    ParamDay(kub) = CDate(dtp.Value)
                End If
            Case Else
                Return
        End Select
    End Sub
    ''' <summary>
    ''' コンボボックスのデータチェック・保持処理
    ''' </summary>
    ''' <param name="sender">呼出元オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub ComboBox_Validating_Uriage(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LComboBox1.Validating
        If first OrElse Progress Then Return
        Dim cmb As ElreNix.LComboBox = DirectCast(sender, ElreNix.LComboBox)
        ' Uses the same name-suffix scheme as the date pickers, and only suffix 1 is handled.
        Select Case CInt(ElreNix.DalbedexFuncClass.StrToL(Replace(cmb.Name, "LComboBox", "")))
            Case 1
                ' Assigning ParamKoza clears the list whenever the account actually changes.
                ParamKoza = CType(cmb.SelectedValue, Integer)
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' 非同期処理:処理内容
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        ' Runs the step chosen by the current mode and passes its CsBillException to
        ' RunWorkerCompleted through e.Result.
        Select Case BackgroundMode
            Case ENUM_BACKGROUND.GetBaseData
                e.Result = GetBase()
            Case ENUM_BACKGROUND.GetItiran
                e.Result = GetItiran()
        End Select
    End Sub
    ''' <summary>
    ''' 非同期処理:処理終了
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' The mode is still set at this point, because it is reset to None only at the end of this
        ' handler.
        Dim strMode As String = CsBillFuncClass.GetAlias(GetType(ENUM_BACKGROUND), BackgroundMode)

        Dim ret As Boolean = False
        ' An exception thrown by GetBase or GetItiran arrives here. It is logged with its stack
        ' trace and shown to the user with its type and message.
        If e.Error IsNot Nothing Then
            'エラーログ出力
            Dim msgadd As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", strMode, vbCrLf, e.Error.GetType().ToString(), e.Error.Message)
            Dim logadd As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", strMode, e.Error.GetType().ToString(), e.Error.Message, vbCrLf, e.Error.StackTrace)
            MesLogPut(-1, logadd, msgadd, strMode)
        Else
            Select Case BackgroundMode
                Case ENUM_BACKGROUND.GetBaseData
                    '基本情報セット処理
                    SetCombo()
                    If e.Result IsNot Nothing Then
                        With DirectCast(e.Result, CsBillException)
                            MesLogPut(.ResCode, .LogString, .Message, strMode)
                            ' Success ends the first-time state, so the validating handlers start
                            ' acting. Any other result sets ret, and the form closes after the
                            ' mode has been reset.
                            If .ResCode = ElreNix.DalbedexFuncClass.RetCode.Success Then
                                first = False
                                LComboBox1.Focus()
                            Else
                                ret = True
                            End If
                        End With
                    End If
                Case ENUM_BACKGROUND.GetItiran
                    '一覧画面表示
                    SetGrid()
                    If Me.BS.Count > 0 Then
                        Dim sp As Integer = 0
                        ' Selects the first row of the result.
                        Me.BS.Position = sp
                    End If
                    LDGV.Focus()
                    If e.Result IsNot Nothing Then
                        With DirectCast(e.Result, CsBillException)
                            MesLogPut(.ResCode, .LogString, .Message, strMode)
                            ' Abort is what GetItiran returns when no account is chosen, so focus
                            ' goes back to the combo box.
                            If .ResCode = ElreNix.DalbedexFuncClass.RetCode.Abort Then
                                LComboBox1.Focus()
                            End If
                        End With
                    End If
            End Select
        End If
        ' Resetting the mode clears Progress, so input is accepted again.
        BackgroundMode = ENUM_BACKGROUND.None
        If ret Then InvokeClose()
    End Sub
    ''' <summary>
    ''' 基本情報取得処理
    ''' </summary>
    Private Function GetBase() As CsBillException
        Dim rescode As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim logstr As String = ""
        Dim dispstr As String = ""
        Dim excep As Exception = Nothing

        ' GetAllKoza is expected to fill the shared datKoza. If it is still Nothing afterwards,
        ' the result carries the Exception code, and RunWorkerCompleted then closes the form.
        CsBillFuncClass.GetAllKoza(datKoza)
        If datKoza Is Nothing Then
            rescode = ElreNix.DalbedexFuncClass.RetCode.Exception
            logstr = "GetBase-Error:口座情報取得失敗"
            dispstr = "基本情報取得に失敗しました。(口座情報取得失敗)"
        End If
        ' excep stays Nothing here. An exception thrown inside GetAllKoza reaches
        ' RunWorkerCompleted as e.Error instead.
        Return New CsBillException(rescode, dispstr, logstr, excep)
    End Function
    ''' <summary>
    ''' 一覧用データ取得処理 
    ''' </summary>
    Private Function GetItiran() As CsBillException
        Dim rescode As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim logstr As String = ""
        Dim msgstr As String = ""
        Dim excep As Exception = Nothing

        ' Tag written into every log text of this query.
        Const KEYID As String = "T05･T02･T11･T04"

        ' Without an account no query runs. The Abort result carries a message for the user and no
        ' log text.
        If ParamKoza = 0 Then
            rescode = ElreNix.DalbedexFuncClass.RetCode.Abort
            msgstr = "口座を指定して下さい。"
        End If

        If rescode <> ElreNix.DalbedexFuncClass.RetCode.Success Then Return New CsBillException(rescode, msgstr, logstr, excep)

        Dim where_z As New List(Of String)
        Dim where_n As New List(Of String)
        Dim where_s As New List(Of String)
        Dim where_t As New List(Of String)
        ' Each union branch gets the same condition under its own alias. Detail lines are filtered
        ' by account through the header table H, which is joined on Ｎｏ.
        If ParamKoza <> 0 Then
            where_z.Add(String.Format("(Z.[口座コード]=@code)"))
            where_n.Add(String.Format("(N.[口座コード]=@code)"))
            where_s.Add(String.Format("(S.[口座コード]=@code)"))
            where_t.Add(String.Format("(H.[口座コード]=@code)"))
        End If
        ' A start of Date.MinValue adds no condition, so that side of the range is open. Detail
        ' lines are filtered on 取扱日 instead of 日付.
        If Not ParamDay(ENUM_HANI.Kaisi).Equals(Date.MinValue) Then
            where_z.Add(String.Format("(Z.[日付]>=@dayS)"))
            where_n.Add(String.Format("(N.[日付]>=@dayS)"))
            where_s.Add(String.Format("(S.[日付]>=@dayS)"))
            where_t.Add(String.Format("(T.[取扱日]>=@dayS)"))
        End If
        If Not ParamDay(ENUM_HANI.Syuryo).Equals(Date.MaxValue) Then
            where_z.Add(String.Format("(Z.[日付]<=@dayE)"))
            where_n.Add(String.Format("(N.[日付]<=@dayE)"))
            where_s.Add(String.Format("(S.[日付]<=@dayE)"))
            where_t.Add(String.Format("(T.[取扱日]<=@dayE)"))
        End If
        Dim wstr_z As String = ""
        ' Conditions are joined with and. For example, an account plus a start date gives " where
        ' (Z.[口座コード]=@code) and (Z.[日付]>=@dayS)".
        If where_z.Count > 0 Then
            wstr_z = String.Format(" where {0}", String.Join(" and ", where_z.ToArray()))
        End If
        Dim wstr_n As String = ""
        If where_n.Count > 0 Then
            wstr_n = String.Format(" where {0}", String.Join(" and ", where_n.ToArray()))
        End If
        Dim wstr_s As String = ""
        If where_s.Count > 0 Then
            wstr_s = String.Format(" where {0}", String.Join(" and ", where_s.ToArray()))
        End If
        Dim wstr_t As String = ""
        If where_t.Count > 0 Then
            wstr_t = String.Format(" where {0}", String.Join(" and ", where_t.ToArray()))
        End If

        Try
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using cm As New SqlCommand
                        With cm
                            .Connection = cn
                            .CommandType = CommandType.Text
                            ' The SQLSetString text comes first as its own statement, followed by
                            ' four union all branches that each return the same 22 columns in the
                            ' same order. {1} to {4} become 0 to 3 to match ENUM_DATAKubun, and
                            ' {5} to {8} are the per-branch where clauses. Key1 and Key2 exist
                            ' only for sorting: within one date and kind, deposits and withdrawals
                            ' are ordered by their number and detail lines by 番号.
                            .CommandText = _
                                String.Format("{0}; " + _
                                " select  cast({1} as int) as 区分, NULL as Ｎｏ, NULL as 明細Ｎｏ, NULL as 番号, NULL as 明細区分, NULL as 起算日, NULL as 取引区分, Z.[摘要], NULL as 農家顧客コード, Z.[日付], NULL as 支払金額, NULL as 預り金額, NULL as 入金区分, NULL as 出金区分, NULL as 区分コード, NULL as 商品コード, NULL as 商品名, NULL as 入出金区分, Z.[残高金額], NULL as 農家名, NULL as Key1, NULL as Key2 from [T05_口座残高] as Z{5} union all " + _
                                " select  cast({2} as int) as 区分, N.[Ｎｏ], NULL as 明細Ｎｏ, NULL as 番号, NULL as 明細区分, NULL as 起算日, NULL as 取引区分, N.[摘要], N.[農家顧客コード], N.[日付], NULL as 支払金額, N.[金額] as 預り金額, N.[入金区分], NULL as 出金区分, NULL as 区分コード, NULL as 商品コード, NULL as 商品名, NULL as 入出金区分, NULL as 残高金額, NM.[農家名], N.[Ｎｏ] as Key1, NULL as Key2 from [T02_入金] as N left outer join [uf_圃場DB_取引先](@bid) as NM on NM.[NID]=N.[農家顧客コード]{6} union all " + _
                                " select  cast({3} as int) as 区分, S.[Ｎｏ], NULL as 明細Ｎｏ, NULL as 番号, NULL as 明細区分, NULL as 起算日, NULL as 取引区分, S.[摘要], S.[農家顧客コード], S.[日付], S.[金額] as 支払金額, NULL as 預り金額, NULL as 入金区分, S.[出金区分], NULL as 区分コード, NULL as 商品コード, NULL as 商品名, NULL as 入出金区分, NULL as 残高金額, NM.[農家名], S.[Ｎｏ] as Key1, NULL as Key2 from [T11_出金] as S left outer join [uf_圃場DB_取引先](@bid) as NM on NM.[NID]=S.[農家顧客コード]{7} union all " + _
                                " select  cast({4} as int) as 区分, T.[Ｎｏ], T.[明細Ｎｏ], T.[番号] as 番号, T.[明細区分], T.[起算日], T.[取引区分], T.[摘要], T.[農家顧客コード], T.[取扱日] as 日付, T.[支払金額], T.[預り金額], NULL as 入金区分, NULL as 出金区分, T.[区分コード], T.[商品コード], T.[商品名], T.[入出金区分], NULL as 残高金額, NM.[農家名], NULL as Key1, T.[番号] as Key2 from [T04_口座明細] as T inner join [T03_口座] as H on H.[Ｎｏ]=T.[Ｎｏ] left outer join [uf_圃場DB_取引先](@bid) as NM on NM.[NID]=T.[農家顧客コード]{8} order by [日付], [区分], Key1, Key2, [Ｎｏ], [明細Ｎｏ];", _
                                ElreNix.DalbedexFuncClass.SQLSetString, _
                                CInt(0), _
                                CInt(1), _
                                CInt(2), _
                                CInt(3), _
                                wstr_z, _
                                wstr_n, _
                                wstr_s, _
                                wstr_t _
                                )
                            ' @bid is passed to the table function that three of the branches use
                            ' to look up the customer name.
                            .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                            ' Each parameter is added under the same test that added its
                            ' condition, so the SQL never references a parameter that was not
                            ' supplied.
                            If ParamKoza <> 0 Then
                                .Parameters.Add("@code", SqlDbType.Int).Value = ParamKoza
                            End If
                            If Not ParamDay(ENUM_HANI.Kaisi).Equals(Date.MinValue) Then
                                .Parameters.Add("@dayS", SqlDbType.Date).Value = ParamDay(ENUM_HANI.Kaisi)
                            End If
                            If Not ParamDay(ENUM_HANI.Syuryo).Equals(Date.MaxValue) Then
                                .Parameters.Add("@dayE", SqlDbType.Date).Value = ParamDay(ENUM_HANI.Syuryo)
                            End If
                        End With

                        Dim cnt As Integer
                        Using dr As SqlDataReader = cm.ExecuteReader
                            With dr
                                Try
                                    If .HasRows Then
                                        While .Read = True
                                            Dim itm As New ItiranClass
                                            ' cnt walks columns 0 to 19 in select order. Key1 and
                                            ' Key2 (columns 20 and 21) are never read.
                                            cnt = 0
                                            With itm
                                                ' Column 0 is never NULL because every branch casts
                                                ' a constant into it.
                                                .DataKubun = CType(dr.GetInt32(cnt), ENUM_DATAKubun)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .No = dr.GetInt32(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .MeisaiNo = dr.GetInt16(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .Bango = dr.GetString(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .MeisaiKubun = dr.GetString(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .Kisanbi = dr.GetString(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .Torihiki = dr.GetString(cnt)
                                                cnt += 1
                                                ' 摘要 and the date column are read without a DBNull
                                                ' check, so every branch must deliver a value for
                                                ' them.
                                                .Tekiyo = dr.GetString(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .NoukaCode = dr.GetInt32(cnt)
                                                cnt += 1
                                                .ToriatukaiBi = dr.GetDateTime(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .SiharaiGaku = dr.GetInt32(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .AzukariGaku = dr.GetInt32(cnt)
                                                cnt += 1
                                                ' Small integer codes are read with GetInt16 and
                                                ' cast to their enums. A NULL leaves the Init
                                                ' default in place.
                                                If Not dr.IsDBNull(cnt) Then .NyukinKubun = CType(dr.GetInt16(cnt), CsBillFuncClass.EnumNyukin)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .SyukinKubun = CType(dr.GetInt16(cnt), CsBillFuncClass.EnumSyukin)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .Kubun = CType(dr.GetInt16(cnt), CsBillFuncClass.EnumSyohin)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .SyohinCode = dr.GetInt32(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .SyohinName = dr.GetString(cnt)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .Nyusyukin = CType(dr.GetInt16(cnt), CsBillFuncClass.EnumNyuSyukin)
                                                cnt += 1
                                                If Not dr.IsDBNull(cnt) Then .Zandaka = dr.GetInt32(cnt)
                                                cnt += 1
                                                ' Trailing spaces are trimmed from the customer
                                                ' name.
                                                If Not dr.IsDBNull(cnt) Then .NoukaName = RTrim(dr.GetString(cnt))
                                                cnt += 1
                                            End With
                                            ' Rows go into the list that BackgroundMode cleared
                                            ' before the run. SetGrid reads them later, in
                                            ' RunWorkerCompleted.
                                            aryItiran.Add(itm)
                                        End While
                                    End If
                                Finally
                                    .Close()
                                End Try
                            End With
                        End Using
                    End Using

                    '残高取得
                    If aryItiran.Count > 0 Then
                        ' The starting balance is 0 unless a start date is set. In that case it is
                        ' what uf_口座残高取得 returns for the day before the start.
                        Dim wkZan As Integer = 0
                        If ParamKoza <> 0 Then
                            If Not ParamDay(ENUM_HANI.Kaisi).Equals(Date.MinValue) Then
                                '前日の残高を取得
                                Dim zan As Object = Nothing
                                Using cm As New SqlCommand
                                    With cm
                                        .Connection = cn
                                        .CommandType = CommandType.Text
                                        .CommandText = _
                                            String.Format("{0}; select [dbo].[uf_口座残高取得](@koza, @day);", _
                                            ElreNix.DalbedexFuncClass.SQLSetString _
                                            )
                                        .Parameters.Add("@koza", SqlDbType.Int).Value = ParamKoza
                                        ' The day before the start is used because rows from the
                                        ' start date onward are added in the loop below.
                                        .Parameters.Add("@day", SqlDbType.Date).Value = ParamDay(ENUM_HANI.Kaisi).AddDays(-1)
                                        zan = .ExecuteScalar
                                    End With
                                End Using
                                ' A NULL or missing result leaves the starting balance at 0.
                                If zan IsNot Nothing AndAlso zan IsNot DBNull.Value Then
                                    wkZan = CInt(ElreNix.DalbedexFuncClass.StrToL(zan.ToString))
                                End If
                            End If
                        End If

                        ' Computes a running balance in list order. A balance row resets it to its
                        ' stored amount, deposits add, withdrawals subtract, and detail lines add
                        ' or subtract according to IsAzukari. Example: start 1000, a deposit of
                        ' 500 gives 1500, a withdrawal of 200 gives 1300, a detail line paying 300
                        ' gives 1000, and a balance row of 800 gives 800.
                        For Each itm In aryItiran
                            Select Case itm.DataKubun
                                Case ENUM_DATAKubun.Zandaka
                                    wkZan = itm.Zandaka
                                Case ENUM_DATAKubun.Nyukin
                                    wkZan += itm.AzukariGaku
                                Case ENUM_DATAKubun.Syukin
                                    wkZan -= itm.SiharaiGaku
                                Case ENUM_DATAKubun.Meisai
                                    If itm.IsAzukari Then
                                        wkZan += itm.AzukariGaku
                                    Else
                                        wkZan -= itm.SiharaiGaku
                                    End If
                            End Select
                            ' Every row, balance rows included, stores the balance after itself in
                            ' Zandaka, which SetGrid then shows.
                            itm.Zandaka = wkZan
                        Next
                    End If

                    ' An empty result is reported as NoData rather than as an exception.
                    If aryItiran.Count <= 0 Then
                        rescode = ElreNix.DalbedexFuncClass.RetCode.NoData
                        logstr = String.Format("GetItiran Error({0}):データなし", KEYID)
                    Else
                        logstr = String.Format("GetItiran Success({0}):データあり:[{1}]件", KEYID, aryItiran.Count)
                    End If
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            ' DBError turns the exception into the result code and fills the log and message
            ' texts. The exception is kept for the returned object.
            rescode = ElreNix.DalbedexFuncClass.DBError(ex, KEYID, logstr, msgstr)
            excep = ex
        Catch ex As Exception
            rescode = ElreNix.DalbedexFuncClass.DBError(ex, KEYID, logstr, msgstr)
            excep = ex
        End Try
        ' Set even after a failure or NoData, so entering the grid again does not retry until a
        ' parameter change clears the list.
        getFlag = True

        If Not String.IsNullOrEmpty(logstr) Then
            ' Appends the account and the date range to the log, with an open side printed as
            ' empty. For example, account 5 with only an end date gives 口座=[5], 日付=[～ followed by
            ' the end date as yyyy/MM/dd and a closing bracket.
            logstr = String.Format("{0}: 口座=[{1}], 日付=[{2}～{3}]", logstr, ParamKoza, IIf(ParamDay(ENUM_HANI.Kaisi).Equals(Date.MinValue), "", ParamDay(ENUM_HANI.Kaisi).ToString("yyyy/MM/dd")), IIf(ParamDay(ENUM_HANI.Syuryo).Equals(Date.MaxValue), "", ParamDay(ENUM_HANI.Syuryo).ToString("yyyy/MM/dd")))
        End If
        Return New CsBillException(rescode, msgstr, logstr, excep)
    End Function
End Class
End Namespace
