' Calculates settlements for a batch of customers from a form whose date, closing-day and customer
' inputs choose who is included. Work runs on a background worker in steps chained by the
' completion handler: GetBaseData loads tax data on Shown, CheckData fills clsSikiri after the run
' button, and CreateData then handles clsSikiri(0) once per run, the handler removing it and
' restarting until the list is empty or a hard error stops the batch. For each customer, billing
' and payment sides are gathered into clsHeader and clsMeisai, netted into the settlement header
' and written in one transaction, and the outcome becomes a grid row.
Imports ElreNix
Imports ElreNix.DalbedexFuncClass
Imports ElreNix.DalbedexFuncClass.LNumericFix
Imports System.Data.SqlClient

Imports CsBill.CsBillFuncClass
Imports CsBill.CsBillCommonClass

Namespace CsBill
''' <summary>
''' Overrides ButtonSet and ButtonClicked from frmBase. Every action in this form starts from those
''' two overrides, from the Load and Shown events, or from the Validating handlers of the input
''' controls.
''' </summary>
Public Class frmSikiri
    Inherits CsBill.frmBase

    ''' <summary>
    ''' Only the designer setup runs here. Grid trimming waits for Load, and resetting inputs and
    ''' fetching data wait for Shown.
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Current background step; None means idle. The DoWork handler reads it on the worker thread
    ''' and the completion handler reads it on the UI thread, so it is read and written only through
    ''' BackgroundMode under bSync.
    ''' </summary>
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    ''' <summary>
    ''' Private lock object for bmode, so no code outside this form can take the same lock.
    ''' </summary>
    Private bSync As New Object()

#Region "使用列挙体/クラス"

    ''' <summary>
    ''' Side of a settlement. Seikyu and Siharai get the default values 0 and 1, so CreateData's
    ''' integer loop counter and these members index clsHeader and clsMeisai the same way. The text
    ''' GetAlias returns for a member also goes into messages, log titles and one column name.
    ''' </summary>
    Public Enum ENUM_SYORI
        <[Alias]("請求")> Seikyu
        <[Alias]("支払")> Siharai
    End Enum
    '' 処理区分
    Private Shared ReadOnly typeS As Type = GetType(ENUM_SYORI)

    ''' <summary>
    ''' Background steps in the order they run. GetBaseData runs once after Shown; CheckData and
    ''' CreateData follow a run click. The completion handler uses the alias of the finished step as
    ''' the title of its messages and log lines.
    ''' </summary>
    Private Enum ENUM_BACKGROUND
        <[Alias]("")> None
        <[Alias]("基本情報取得")> GetBaseData
        <[Alias]("計算実行チェック")> CheckData
        <[Alias]("計算実行")> CreateData
    End Enum
#End Region

    ''' <summary>
    '''   消費税データ
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared datZei As List(Of CsBillZeiClass)

#Region "画面パラメータ"
    ''' <summary>
    '''   画面項目：日付
    ''' </summary>
    ''' <remarks>フォームロード時に初期化</remarks>
    Private pDay As Date
    ''' <summary>
    '''   画面項目：締日
    ''' </summary>
    ''' <remarks>フォームロード時に初期化</remarks>
    Private pSime As Integer
    ''' <summary>
    '''   画面項目：農家顧客
    ''' </summary>
    ''' <remarks>フォームロード時に初期化</remarks>
    Private pNouka As Integer
#Region "パラメータに対するユーザー処理"
    ''' <summary>
    '''   画面項目：日付
    ''' </summary>
    ''' <value></value>
    ''' <remarks>値設定時にデータをクリア</remarks>
    Private Property ParamDay() As Date
        Get
            Return pDay
        End Get
        Set(ByVal value As Date)
            ' The comparison is made against the stored value, not the picker, so setting the same
            ' date again keeps the grid rows.
            Dim changed As Boolean = Not pDay.Equals(value)
            pDay = value
            ' Date.MinValue is the no-date marker. The picker is emptied, and CheckInput refuses
            ' to start a run until a real date is entered.
            If pDay.Equals(Date.MinValue) Then
                LDateTimePicker1.Value = Nothing
            Else
                LDateTimePicker1.Value = pDay
            End If
            ' A real change after loading empties the result grid, so rows from an earlier run are
            ' not shown next to inputs they were not computed from.
            If changed AndAlso Not first Then
                InitData(ClearState.Data)
            End If
        End Set
    End Property
    ''' <summary>
    '''   画面項目：締日
    ''' </summary>
    ''' <value></value>
    ''' <remarks>値設定時にデータをクリア</remarks>
    Private Property ParamSime() As Integer
        Get
            Return pSime
        End Get
        Set(ByVal value As Integer)
            ' A closing day of 0 means no filter: CheckData adds the 締め日１ condition only for a
            ' nonzero value.
            Dim changed As Boolean = pSime <> value
            pSime = value
            ' The custom format "#" prints nothing for 0, so the unfiltered state shows as an
            ' empty box, while 25 shows as 25.
            LTextBox1.Text = pSime.ToString("#")
            If changed AndAlso Not first Then
                InitData(ClearState.Data)
            End If
        End Set
    End Property
    ''' <summary>
    '''   画面項目：農家顧客
    ''' </summary>
    ''' <value></value>
    ''' <remarks>値設定時にデータをクリア</remarks>
    Private Property ParamNouka() As Integer
        Get
            Return pNouka
        End Get
        Set(ByVal value As Integer)
            ' changed is measured against the code as typed, before the lookup below may replace
            ' pNouka with the row's NID.
            Dim changed As Boolean = pNouka <> value
            pNouka = value
            ' The labels start from their current text, so when the value is unchanged they are
            ' rewritten with what they already show.
            Dim txt1 As String = LabelD1.Text
            Dim txt2 As String = LabelD2.Text
            If changed Then
                If pNouka <> 0 Then
                    ' When GetNouka returns a row, pNouka takes that row's NID, and the text box
                    ' below is rewritten with the code as stored.
                    Dim dr As DataRow = GetNouka(value, True)
                    If dr IsNot Nothing Then
                        pNouka = CInt(dr("NID"))
                        txt1 = RTrim(dr("農家名").ToString)
                        txt2 = ""
                        ' Closing-day label: a null value or a value of 0 or below leaves it
                        ' blank, 1 to 29 show the day (20 gives "20日"), and 30 or more show "月末",
                        ' so 30 and 31 read the same.
                        If Not dr("締め日１").Equals(DBNull.Value) Then
                            Dim d As Integer = CInt(dr("締め日１"))
                            If 0 < d Then
                                If d < 30 Then
                                    txt2 = d.ToString + "日"
                                Else
                                    txt2 = "月末"
                                End If
                            End If
                        End If
                    Else
                        ' An unknown code falls back to 0 and blanks both labels; the "#" format
                        ' then leaves the text box empty.
                        pNouka = 0
                        txt1 = ""
                        txt2 = ""
                    End If
                Else
                    txt1 = ""
                    txt2 = ""
                End If
            End If
            LTextBox2.Text = pNouka.ToString("#")
            LabelD1.Text = txt1
            LabelD2.Text = txt2
            ' The flag comes from the typed value, so typing an unknown code over 0 still clears
            ' the grid even though pNouka ends up back at 0.
            If changed AndAlso Not first Then
                InitData(ClearState.Data)
            End If
        End Set
    End Property
#End Region
#End Region

#Region "初期処理"
    ''' <summary>
    '''   初期処理
    ''' </summary>
    ''' <param name="load">True=>フォームLoad時</param>
    ''' <remarks></remarks>
    Private Sub Init(ByVal load As Boolean)
        ' Start-up is split in two. Load only trims the grid columns, and Shown resets the inputs
        ' and starts the first background step, so the form is already visible while tax data
        ' loads.
        If load Then
            'フォームLoad時の初期処理
            Do While LDGV.ColumnCount > DispColumnCount
                ' Columns beyond DispColumnCount (3) are removed from the end one at a time: with
                ' 5 columns, indexes 4 and then 3 go, leaving indexes 0 to 2.
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            Loop
            Return
        End If
        ' The inputs get their defaults before GetBaseData starts, so the date shows SysDate() and
        ' both filters read 0 before any user input.
        InitData(ClearState.All)
        ' Setting the mode starts the worker. Progress stays set until the completion handler sets
        ' the mode back to None.
        BackgroundMode = ENUM_BACKGROUND.GetBaseData
    End Sub
    ''' <summary>
    '''   変動データ初期化処理
    ''' </summary>
    ''' <param name="kub">初期化区分</param>
    ''' <remarks></remarks>
    Private Sub InitData(ByVal kub As ClearState)
        ' ClearState.Param also resets the parameters, and the Data step below then runs as well.
        ' During the first load the setters skip their own clearing because first is still set.
        If kub <= ClearState.Param Then
            ' Defaults: the system date as end date, no closing-day filter and no customer filter.
            ParamDay = SysDate()
            ParamSime = 0
            ParamNouka = 0
        End If
        If kub <= ClearState.Data Then
            'データグリッドビュークリア
            LDGV.GridSuspend()
            ' AcceptChanges after Clear leaves table 0 with no pending changes. The completion
            ' handler restores the same state after it adds result rows.
            Dim dtResult As DataTable = DS.Tables.Item(0)
            dtResult.Rows.Clear()
            dtResult.AcceptChanges()
            LDGV.GridResume(False)
        End If
    End Sub
    ''' <summary>
    '''   実行結果を表示
    ''' </summary>
    ''' <param name="cex">CsBill例外クラス</param>
    ''' <remarks></remarks>
    Private Sub SetGrid(ByVal cex As CsBillException)
        ' Adds one result row for the customer at the head of clsSikiri. The completion handler
        ' removes that entry only after this call, and with a missing or empty list nothing is
        ' added.
        LDGV.GridSuspend()
        If clsSikiri IsNot Nothing AndAlso 0 < clsSikiri.Count Then
            Dim strRet As String = ""
            ' Maps the outcome to the error column. Success gets fixed text, while NoData, Abort
            ' and Err show the calculation's own message, such as the already-calculated notice
            ' from CreateData_CheckSikiri or "取引なし" from CreateData_PutSikiri. Timeouts and SQL
            ' failures get fixed texts, and any other code gets a generic one.
            Select Case cex.ResCode
                Case RetCode.Success
                    strRet = "成功"

                Case RetCode.NoData
                    strRet = cex.Message

                Case RetCode.Abort, RetCode.Err
                    strRet = cex.Message

                Case RetCode.TimeOut
                    strRet = "DBアクセスタイムアウト"

                Case RetCode.SQLException
                    strRet = "DBアクセスエラー"

                Case RetCode.SQLExecuteError
                    strRet = "DB処理失敗"

                Case Else
                    strRet = "処理エラー"
            End Select
            Dim hsc As HeaderClass = clsSikiri(0)
            Dim dr As DataRow = DS.Tables(0).NewRow
            dr("農家顧客コード") = hsc.NoukaCode
            dr("農家顧客") = hsc.NoukaName
            ' DayStart is still Date.MinValue when CreateData_CheckSikiri found no earlier
            ' settlement. DispDayEnd turns an unset end date into DBNull.
            dr("開始日") = hsc.DayStart.Date
            dr("終了日") = hsc.DispDayEnd
            dr("エラー情報") = strRet
            ' Number and amount are filled only on success. The numeric code in 結果 is what the
            ' 仕切明細 button checks before it opens the details.
            If cex.ResCode = RetCode.Success Then
                dr("仕切Ｎｏ") = hsc.No
                dr("仕切金額") = hsc.Konkai
            End If
            dr("結果") = CInt(cex.ResCode)
            DS.Tables(0).Rows.Add(dr)

            hsc = Nothing
        End If
        LDGV.GridResume(False)
    End Sub
#End Region

#Region "画面項目関連"

    ''' <summary>
    ''' Opens a picker for the focused input. The number after "LTextBox" in the control name
    ''' selects it: LTextBox2 gives 2 and opens dlgNouka with the typed code preselected.
    ''' </summary>
    Private Sub SelectWindow()
        Dim ctls As Control = ActiveInput

        Select Case CInt(StrToL(Replace(ctls.Name, "LTextBox", "")))
            Case 2 '農家顧客
                Dim c As Integer = StrToL(ctls.Text)
                Dim dlg As New dlgNouka
                dlg.ActiveCode = c
                ' The dialog is modeless, so its result comes back through ClosedForm and
                ' SelectWindowClosed and not from Show.
                AddHandler dlg.FormClosed, AddressOf ClosedForm
                dlg.Show(Me)
            Case Else
                ' Inputs without a picker only get focus back.
                ctls.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs when a picker closes. It unhooks ClosedForm so each dialog is handled once, then copies
    ''' the chosen NID into ParamNouka when the result is OK and the dialog is a dlgSelBase with a
    ''' selected row.
    ''' </summary>
    Private Sub SelectWindowClosed(ByVal dlg As Form)
        Dim ctls As Control = ActiveInput
        RemoveHandler dlg.FormClosed, AddressOf ClosedForm

        Dim rt As DialogResult = dlg.DialogResult

        Dim num As Integer = 0
        Dim d As Integer = 0
        If rt = DialogResult.OK AndAlso TypeOf dlg Is dlgSelBase Then
            Dim r As DataRow = CType(dlg, dlgSelBase).SelectData
            If r IsNot Nothing Then
                num = StrToL(Replace(ctls.Name, "LTextBox", ""))
                Select Case num
                    Case 2 '農家顧客
                        d = CInt(r.Item("NID"))
                        ' Assigning through the property runs the same customer lookup, label
                        ' update and grid clearing as a typed change.
                        ParamNouka = d
                End Select
            End If
        End If
        ' OK moves focus to the next control in tab order, and any other result returns focus to
        ' the field that opened the picker. Activate brings this form forward again after the
        ' dialog.
        If rt = DialogResult.OK Then
            Me.SelectNextControl(ctls, True, True, True, True)
        Else
            ctls.Select()
        End If
        Activate()
    End Sub

    ''' <summary>
    ''' Validates before a run. Only the date is required, because an empty closing day or customer
    ''' just widens the CheckData query. Returns Err for missing input, Abort when the user declines
    ''' the confirmation, and Success otherwise.
    ''' </summary>
    Private Function CheckInput() As RetCode
        Dim rt As RetCode = RetCode.Success
        Dim ers As New List(Of String)
        Dim ctl As Control = Nothing

        If ParamDay.Equals(Date.MinValue) Then
            rt = RetCode.Err
            ers.Add("日付を指定して下さい。")
            ' ctl remembers the first field in error, so focus goes there instead of to
            ' FocusInput.
            If ctl Is Nothing Then ctl = LDateTimePicker1
        End If

        '入力チェック
        If 0 < ers.Count Then
            ' All input errors are shown in one warning, one per line.
            MesDisp(MesKubun.Warning, String.Join(vbCrLf, ers.ToArray), "入力エラー")
        Else
            ' The confirmation is asked only when the input is valid. Declining gives Abort, which
            ' ButtonClicked treats like any other non-success and does not start CheckData.
            If MesDisp(MesKubun.QuesYes, "仕切計算を実行しますか？", "実行確認") <> Windows.Forms.DialogResult.Yes Then
                rt = RetCode.Abort
            End If
        End If
        If rt <> RetCode.Success Then
            If ctl IsNot Nothing Then
                ctl.Focus()
            Else
                FocusInput.Focus()
            End If
        End If
        Return rt
    End Function

    ''' <summary>
    ''' Button7 follows whether BS.Count is positive. Button8 is managed only while its caption is
    ''' "選択", and it is enabled only when the active input's Tag is "S".
    ''' </summary>
    Protected Overrides Sub ButtonSet()
        If BS.Count > 0 Then
            '仕切明細参照
            Button7.Enabled = True
        Else
            Button7.Enabled = False
        End If
        If Button8.Text = "選択" Then
            '選択ボタン
            If ActiveInput Is Nothing Then
                Button8.Enabled = False
            Else
                If ActiveInput.Tag = "S" Then
                    Button8.Enabled = True
                Else
                    Button8.Enabled = False
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub ButtonClicked(ByVal btn As Button)
        ' Every button is ignored while Progress is set, so a second run cannot start and these
        ' buttons cannot close the form during a run.
        If Progress Then Exit Sub
        Dim tg As String = ""
        If btn IsNot Nothing Then
            btn.Focus()
            ' The action is chosen by caption with line breaks removed, so a two-line caption
            ' still matches. A Nothing button acts like 終了 and closes the form.
            tg = Replace(btn.Text, vbCrLf, "")
        End If
        Select Case tg
            Case "", "終了"
                Close()
            Case "仕切計算実行"
                ' Validate runs first, then the code checks that focus is still on the button. If
                ' a Validating handler moved focus, for example TextBox_Validating refocusing a
                ' field with an input error, the click is dropped.
                Me.Validate()
                If Me.ActiveControl.Equals(btn) AndAlso CheckInput() = RetCode.Success Then
                    ' CheckData is started through the mode setter, which also clears the grid.
                    ' Focus moves to FocusInput while the worker runs.
                    BackgroundMode = ENUM_BACKGROUND.CheckData
                    FocusInput.Focus()
                Else
                    Exit Sub
                End If
            Case "仕切明細"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    If BS.Current IsNot Nothing Then
                        Dim dr As DataRow = CType(BS.Current, DataRowView).Row
                        ' Only rows with result Success carry a number; rows with NoData, Abort or
                        ' Err have it null, and a number of 0 is refused as well.
                        If dr IsNot Nothing AndAlso CInt(dr("結果")) = RetCode.Success AndAlso Not dr("仕切Ｎｏ").Equals(DBNull.Value) Then
                            Dim num As Integer = CInt(dr("仕切Ｎｏ"))
                            If num <> 0 Then
                                Dim dlg As New frmSikiriMeisai
                                dlg.DispNo = num
                                ' The shared tax data loaded by GetBase goes to the detail form
                                ' together with the number.
                                dlg.ZeiData = datZei
                                OnOpenForm(dlg)
                            End If
                        End If
                    End If
                    Me.ActiveInput.Focus()
                Else
                    Exit Sub
                End If
            Case "選択"
                Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    SelectWindow()
                Else
                    Exit Sub
                End If
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Shared FormClosed handler for pickers. The cast of sender relies on the handler being
    ''' attached only to forms.
    ''' </summary>
    Private Sub ClosedForm(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim dlg As Form = CType(sender, Form)
        If dlg IsNot Nothing Then SelectWindowClosed(dlg)
    End Sub

    ''' <summary>
    '''   ロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(True)
    End Sub
    ''' <summary>
    '''   表示時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Init(False)
    End Sub

    Private Sub DateTimePicker_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LDateTimePicker1.Validating
        ' Skipped during load and while a run is in progress, so the parameters and grid stay as
        ' the running calculation saw them.
        If first OrElse Progress Then Exit Sub
        Dim ctl As LDateTimePicker = CType(sender, LDateTimePicker)
        ' The number after "LDateTimePicker" picks the field. An emptied picker maps to the
        ' Date.MinValue no-date marker.
        Dim num As Integer = StrToL(Replace(ctl.Name, "LDateTimePicker", ""))
        Select Case num
            Case 1 '日付
                If ctl.Value Is Nothing Then
                    ParamDay = Date.MinValue
                Else
                    ParamDay = CDate(ctl.Value)
                End If
        End Select
    End Sub

    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox1.Validating, LTextBox2.Validating
        ' Runs for both text boxes. When LTextBox.ErrorMessage is set, the warning is shown only
        ' if no run is in progress, focus is returned, and no parameter is updated from the bad
        ' text.
        If first Then Exit Sub
        Dim ctl As LTextBox = CType(sender, LTextBox)
        '入力チェック
        If ctl.ErrorMessage <> "" Then
            If Not Progress Then MesDisp(MesKubun.Warning, ctl.ErrorMessage, "入力エラー")
            ctl.Focus()
            Exit Sub
        End If
        If Progress Then Exit Sub
        ' LTextBox1 feeds the closing day and LTextBox2 the customer code. StrToL converts the
        ' text, and both values go through the setters, so a change clears the grid.
        Dim num As Integer = StrToL(Replace(ctl.Name, "LTextBox", ""))
        Select Case num
            Case 1 '締日
                Dim d As Integer = StrToL(ctl.Text)
                ParamSime = d
            Case 2 '農家顧客
                Dim d As Integer = StrToL(ctl.Text)
                ParamNouka = d
        End Select
    End Sub

#End Region

#Region "バックグラウンド処理"

    ''' <summary>
    '''   処理提供プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    '''   スレッド排他：あり
    ''' </remarks>
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            ' Read by DoWork on the worker thread and by the completion handler on the UI thread,
            ' so both reads take the same lock as the setter.
            SyncLock bSync
                Return bmode
            End SyncLock
        End Get
        Set(ByVal value As ENUM_BACKGROUND)
            ' A non-None mode does all start-up work under the lock: the status text, Progress,
            ' grid clearing for CheckData, and then RunWorkerAsync. None only clears Progress.
            SyncLock bSync
                bmode = value
                If bmode <> ENUM_BACKGROUND.None Then
                    If bmode = ENUM_BACKGROUND.CreateData Then
                        ' The status line shows the code of clsSikiri(0), so clsSikiri must hold
                        ' an entry before CreateData is set. CheckData succeeds only with at least
                        ' one row, and the completion handler checks Count before it restarts.
                        LabelMsg.Text = String.Format("ただいま計算中です（NID=[{0}]）", clsSikiri(0).NoukaCode)
                    Else
                        LabelMsg.Text = "ただいまデータアクセス中です"
                    End If
                    Progress = True
                    ' The grid is cleared once per batch, when CheckData starts. The following
                    ' CreateData runs keep adding rows to it.
                    If bmode = ENUM_BACKGROUND.CheckData Then InitData(ClearState.Data)
                    BW.RunWorkerAsync()
                Else
                    Progress = False
                End If
            End SyncLock
        End Set
    End Property
    ''' <summary>
    '''   処理：バックグラウンドワーカー処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">パラメータ</param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        ' Runs on the worker thread and picks the work from the mode. Each case returns a
        ' CsBillException whose code carries the outcome, so failures arrive in e.Result, and only
        ' exceptions thrown here arrive in e.Error.
        Select Case BackgroundMode
            Case ENUM_BACKGROUND.GetBaseData
                e.Result = GetBase()
            Case ENUM_BACKGROUND.CheckData
                e.Result = CheckData()
            Case ENUM_BACKGROUND.CreateData
                ' Each run calculates only the head customer. The completion handler removes it
                ' and starts the next run.
                e.Result = CreateData(clsSikiri(0))
        End Select
    End Sub
    ''' <summary>
    '''   非同期処理の完了
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">結果オブジェクト</param>
    ''' <remarks>非同期処理ハンドリング</remarks>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' msg is the alias of the step that just finished, used as the title of messages and log
        ' lines.
        Dim msg As String = GetAlias(GetType(ENUM_BACKGROUND), BackgroundMode)
        Dim er As Boolean = False
        ' An exception in any step is logged and shown, then the mode drops to None. The form
        ' stays open and no further step starts.
        If e.Error IsNot Nothing Then
            'エラーが発生した場合
            Dim dsp As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", msg, vbCrLf, e.Error.GetType.ToString, e.Error.Message)
            Dim lg As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", msg, e.Error.GetType.ToString, e.Error.Message, vbCrLf, e.Error.StackTrace)
            MesLogPut(-1, lg, dsp, msg)
        Else
            Select Case BackgroundMode
                Case ENUM_BACKGROUND.GetBaseData
                    '初期値取得処理
                    If e.Result Is Nothing Then
                    Else
                        'エラーが起きていない場合
                        Dim cex As CsBillException = CType(e.Result, CsBillException)
                        ' Success ends the load phase: first becomes False, so the setters and
                        ' Validating handlers start reacting. A failure sets er, which closes the
                        ' form after the mode is reset.
                        MesLogPut(cex.ResCode, cex.LogString, cex.Message, msg)
                        If cex.ResCode = RetCode.Success Then
                            first = False
                            LDateTimePicker1.Focus()
                        Else
                            er = True
                        End If
                    End If
                Case ENUM_BACKGROUND.CheckData
                    If e.Result Is Nothing Then
                    Else
                        Dim cex As CsBillException = CType(e.Result, CsBillException)
                        MesLogPut(cex.ResCode, cex.LogString, cex.Message, msg)
                        If cex.ResCode = RetCode.Success Then
                            ' A successful check chains straight into the first CreateData run.
                            ' Exit Sub skips the reset to None at the end, which would otherwise
                            ' clear Progress for the run just started.
                            BackgroundMode = ENUM_BACKGROUND.CreateData
                            Exit Sub
                        End If
                    End If
                Case ENUM_BACKGROUND.CreateData
                    If e.Result Is Nothing Then
                    Else
                        Dim cex As CsBillException = CType(e.Result, CsBillException)
                        ' The result row is added before RemoveAt below, because SetGrid reads
                        ' clsSikiri(0).
                        SetGrid(cex)
                        ' Success, NoData, Abort and Err are outcomes for one customer: they are
                        ' logged without a message box and the batch moves on. Any other code,
                        ' such as a timeout, SQL failure or exception, is logged with its message
                        ' and stops the batch, leaving the unprocessed customers in clsSikiri.
                        If cex.ResCode = RetCode.Success OrElse cex.ResCode = RetCode.NoData OrElse cex.ResCode = RetCode.Abort OrElse cex.ResCode = RetCode.Err Then
                            '成功
                            MesLogPut(cex.ResCode, cex.LogString, "", msg)
                            ' With three customers the count goes 3, 2, 1, 0 across the runs, and
                            ' only the third completion shows the finished message.
                            clsSikiri.RemoveAt(0)
                            If 0 < clsSikiri.Count Then
                                BackgroundMode = ENUM_BACKGROUND.CreateData
                                Exit Sub
                            Else
                                MesDisp(MesKubun.Info, "終了しました。", msg + "終了")
                            End If
                        Else
                            '失敗
                            MesLogPut(cex.ResCode, cex.LogString, cex.Message, msg)
                        End If
                    End If
                    ' Reached when the batch ends, whether it finished or stopped. The added rows
                    ' are accepted, the first row is selected, and the button states are
                    ' refreshed.
                    DS.Tables(0).AcceptChanges()
                    If 0 < BS.Count Then
                        BS.Position = 0
                    End If
                    LDGV.Focus()
                    ButtonSet()
            End Select
        End If
        ' Reached on every path not left by Exit Sub. InvokeClose comes only after this reset.
        BackgroundMode = ENUM_BACKGROUND.None
        If er Then InvokeClose()
    End Sub

    ''' <summary>
    '''   基本情報取得処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetBase() As CsBillException
        ' Loads the tax data into the shared datZei through GetAllShohiZei. A Nothing result
        ' becomes RetCode.Exception, which makes the completion handler close the form. No
        ' exception object is attached on either path.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing

        GetAllShohiZei(datZei)
        If datZei Is Nothing Then
            rt = RetCode.Exception
            msg = "基本情報取得に失敗しました。(消費税取得失敗)"
            logDat = "GetBase Error:消費税取得失敗"
        End If

        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function
    ''' <summary>
    '''   計算実行チェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CheckData() As CsBillException
        '仕切用ヘッダを用意する
        If clsSikiri Is Nothing Then
            ' The list is reused rather than replaced, so entries left behind by a stopped batch
            ' are dropped here.
            clsSikiri = New List(Of HeaderClass)
        Else
            clsSikiri.Clear()
        End If
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        Dim errTable As String = "M_NOUKA"

        'SQL文の組み立て
        Dim SQLX As New List(Of String)
        ' A filter is added only for a nonzero input, with a matching parameter added further
        ' down. With both set the suffix is " where (M.[NID]=@cd) and (M.[締め日１]=@sime)". With
        ' neither there is no WHERE, and every row the function returns is processed.
        If ParamNouka <> 0 Then
            SQLX.Add("(M.[NID]=@cd)")
        End If
        If ParamSime <> 0 Then
            SQLX.Add("(M.[締め日１]=@sime)")
        End If
        Dim sqlWhere As String = ""
        If SQLX.Count > 0 Then sqlWhere = " where " + String.Join(" and ", SQLX.ToArray)

        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    Using sqlCmd As New SqlCommand
                        With sqlCmd
                            .Connection = sqlCon
                            .CommandType = CommandType.Text
                            ' SQLSetString runs first as its own statement. The rows come from the
                            ' table-valued function called with @bid and are ordered by NID, which
                            ' becomes the batch order.
                            .CommandText = String.Format("{0}; select  " +
                                        "M.[NID], " +
                                        "M.[農家名], " +
                                        "M.[販売取引], " +
                                        "M.[仕入れ取引], " +
                                        "M.[課税段階], " +
                                        "M.[端数処理], " +
                                        "M.[締め日１], " +
                                        "M.[締め日２], " +
                                        "M.[締め日３] " +
                                        "from [uf_圃場DB_取引先](@bid) as M{1} " +
                                        "order by M.[NID];", SQLSetString, sqlWhere)
                            'パラメータ設定
                            .Parameters.Add("@bid", SqlDbType.Char, 40).Value = GetDataBlockID()
                            ' Each parameter is added only when its condition was added above, so
                            ' the command text and the parameter list stay in step.
                            If ParamNouka <> 0 Then .Parameters.Add("@cd", SqlDbType.Int).Value = ParamNouka
                            If ParamSime <> 0 Then .Parameters.Add("@sime", SqlDbType.Int).Value = ParamSime
                            'SQLステートメント実行
                            Using dr As SqlDataReader = .ExecuteReader()
                                Try
                                    If dr.HasRows Then
                                        While dr.Read
                                            Dim r As New HeaderClass
                                            Dim i As Integer = 0
                                            With r
                                                ' Columns are read by position in the select-list
                                                ' order above. The first two must be non-null; for
                                                ' the others a null keeps the Init default, so a
                                                ' null 端数処理 leaves Hasuu at MyXMLData.KubunHasuu.
                                                .NoukaCode = dr.GetInt32(i) : i += 1
                                                .NoukaName = RTrim(dr.GetString(i)) : i += 1
                                                If Not dr.IsDBNull(i) Then .HanbaiTorihiki = CType(dr.GetInt32(i), EnumGenkin)
                                                i += 1
                                                If Not dr.IsDBNull(i) Then .SiireTorihiki = CType(dr.GetInt32(i), EnumGenkin)
                                                i += 1
                                                If Not dr.IsDBNull(i) Then .KazeiDankai = CType(dr.GetInt32(i), EnumKazeiDankai)
                                                i += 1
                                                If Not dr.IsDBNull(i) Then .Hasuu = CType(dr.GetInt32(i), EnumHasuu)
                                                i += 1
                                                If Not dr.IsDBNull(i) Then .Sime1 = dr.GetInt32(i)
                                                i += 1
                                                If Not dr.IsDBNull(i) Then .Sime2 = dr.GetInt32(i)
                                                i += 1
                                                If Not dr.IsDBNull(i) Then .Sime3 = dr.GetInt32(i)
                                                i += 1
                                                ' Every header gets the entered date as its end
                                                ' date. Start dates are worked out later by
                                                ' CreateData_CheckSikiri.
                                                .DayEnd = ParamDay
                                            End With
                                            clsSikiri.Add(r)
                                        End While
                                    End If
                                Finally
                                    dr.Close()
                                End Try
                            End Using
                        End With
                    End Using
                    ' An empty result gives NoData, which the completion handler logs with its
                    ' message and does not chain to CreateData.
                    If clsSikiri.Count <= 0 Then
                        rt = RetCode.NoData
                        msg = "対象の農家顧客データはありませんでした。"
                        logDat = String.Format("GetNouka Error: データなし")
                    Else
                        logDat = String.Format("GetNouka Success: [{0}]件", clsSikiri.Count)
                    End If
                Finally
                    sqlCon.Close()
                End Try
            End Using
        Catch ex As SqlException
            ' SqlException and every other exception go through DBError with the table label
            ' M_NOUKA, and the exception is kept in the returned result.
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try
        ' The filter values are appended to the log line. "#" prints 0 as nothing, so an
        ' unfiltered run logs 農家顧客=[] and 締日=[].
        If Not String.IsNullOrEmpty(logDat) Then
            logDat = String.Format("{0}: BLCID=[{1}], 農家顧客=[{2}], 締日=[{3}]", logDat, _
                                   MyXMLData.DataBlockID, _
                                   ParamNouka.ToString("#"), _
                                   ParamSime.ToString("#"))
        End If

        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function
    ''' <summary>
    '''   計算実行処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CreateData(ByVal clsS As HeaderClass) As CsBillException
        ' Calculates one customer. First comes the overlap check and the settlement start, then,
        ' for billing (0) and payment (1), a reset of that side's header and list and the
        ' collection of its previous balance, cash, bank and sales or purchase rows. The write
        ' comes last. The first non-success result skips every later step and is returned
        ' unchanged.
        Dim ret As CsBillException
        Dim preLogDat As String = String.Format("開始: 農家顧客=[{0}], 終了日=[{1:yyyy/MM/dd}]", clsS.NoukaCode, clsS.DayEnd)
        LogPut("仕切計算", "<計算実行>" + preLogDat)
        '前回仕切価格の取得、日付計算
        ret = CreateData_CheckSikiri(clsS)
        If ret.ResCode = RetCode.Success Then
            '計算実行
            For i As Integer = 0 To 1
                '領域を確保する
                If clsHeader(i) Is Nothing Then
                    ' Headers and lists are reused across customers. Init resets No to 0, so a
                    ' side that CreateData_PutSikiri skips passes 0 as its number to the
                    ' settlement row.
                    clsHeader(i) = New HeaderClass
                Else
                    clsHeader(i).Init()
                End If
                '一旦クリア
                If clsMeisai(i) Is Nothing Then
                    clsMeisai(i) = New List(Of MeisaiClass)
                Else
                    clsMeisai(i).Clear()
                End If
                '請求情報の取得
                ret = CreateData_GetSeikyu(i, clsS)
                ' Each later step runs only while the previous one returned Success. The integer i
                ' is passed as ENUM_SYORI, 0 for billing and 1 for payment.
                If ret.ResCode = RetCode.Success Then
                    ret = CreateData_GetNyukin(i, clsS)
                End If
                If ret.ResCode = RetCode.Success Then
                    ret = CreateData_GetKoza(i, clsS)
                End If
                If ret.ResCode = RetCode.Success Then
                    ret = CreateData_GetUriage(i, clsS)
                End If
                If ret.ResCode <> RetCode.Success Then
                    Exit For
                End If
            Next
            ' The write runs only if both sides were collected without error.
            If ret.ResCode = RetCode.Success Then
                ret = CreateData_PutSikiri(clsS)
            End If
        End If
        Return ret
    End Function
    ''' <summary>
    '''   前回計算値、開始日、終了日の計算
    ''' </summary>
    ''' <param name="clsS">Headerヘッダ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateData_CheckSikiri(clsS As HeaderClass) As CsBillException
        ' Guards against overlap and finds where this settlement starts. The first query aborts
        ' the customer when a settlement ends on or after the end date. The second takes the
        ' latest earlier settlement: the day after its end becomes DayStart, and its 今回仕切 becomes
        ' Zenkai.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        Dim errTable As String = "T09"

        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    Using sqlCmd As New SqlCommand
                        With sqlCmd
                            .Connection = sqlCon
                            .CommandType = CommandType.Text
                            With .Parameters
                                .Add("@ncd", SqlDbType.Int).Value = clsS.NoukaCode
                                .Add("@sday", SqlDbType.[Date]).Value = clsS.DayEnd
                            End With
                            ' Any settlement ending on or after the chosen date aborts this
                            ' customer. That period would otherwise be calculated again on top of it.
                            .CommandText = String.Format("{0}; " +
                                        "select MAX([終了日]) from [T09_仕切] " +
                                        "where ([農家顧客コード]=@ncd) and ([終了日]>=@sday);", SQLSetString)
                            ' MAX over no rows returns a single DBNull, which counts as no
                            ' overlap; both checks are needed.
                            Dim ret As Object = .ExecuteScalar
                            If ret IsNot Nothing AndAlso ret IsNot DBNull.Value Then
                                '既に仕切計算済み
                                Dim e As Date = CDate(ret)
                                rt = RetCode.Abort
                                ' The latest end date found goes into the message, so the grid row
                                ' shows up to when the customer is already settled.
                                msg = String.Format("計算済み (～{0:yyyy/MM/dd})", e)
                                logDat = String.Format("CheckSikiri Error: 計算済み(～{0:yyyy/MM/dd})", e)
                            End If
                            If rt = RetCode.Success Then
                                '終了日、今回合計（MAX日）取得
                                .CommandText = String.Format("{0}; " +
                                            "select TOP(1) T.[終了日], T.[今回仕切] from [T09_仕切] as T " +
                                            "where (T.[農家顧客コード]=@ncd) and (T.[終了日]<@sday) " +
                                            "order by T.[終了日] DESC;", SQLSetString)
                                ' TOP(1) means the loop runs at most once. If that settlement
                                ' ended on day D, DayStart becomes D+1, and AddDays handles month
                                ' ends. With no earlier row, DayStart stays Date.MinValue and
                                ' Zenkai stays 0, as Init set them.
                                Using dr As SqlDataReader = .ExecuteReader()
                                    Try
                                        If dr.HasRows Then
                                            While dr.Read
                                                Dim dayEnd As Date = dr.GetDateTime(0)
                                                Dim konkai As Integer = dr.GetInt32(1)
                                                clsS.DayStart = dayEnd.AddDays(1)
                                                clsS.Zenkai = konkai
                                            End While
                                        End If
                                    Finally
                                        dr.Close()
                                    End Try
                                End Using
                                ' The success line is logged here and logDat cleared, so a
                                ' successful result carries no log text.
                                logDat = String.Format("CheckSikiri Success: 開始日=[{0:yyyy/MM/dd}], 終了日=[{1:yyyy/MM/dd}]", clsS.DayStart.Date, clsS.DayEnd)
                                LogPut("仕切計算", "<仕切計算取得>" + logDat)
                                logDat = ""
                            End If
                        End With
                    End Using
                Finally
                    sqlCon.Close()
                End Try
            End Using
        Catch ex As SqlException
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try
        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function

    ''' <summary>
    '''   請求購入情報の取得
    ''' </summary>
    ''' <param name="dkub">区分(0=請求,1=支払)</param>
    ''' <param name="clsS">Headerヘッダ</param>
    ''' <returns></returns>
    Private Function CreateData_GetSeikyu(ByVal dkub As ENUM_SYORI, clsS As HeaderClass) As CsBillException
        ' Finds one side's previous balance, separately from the settlement start. The table is
        ' T07_請求 for billing and T12_支払 for payment, and the amount column is 今回 followed by the
        ' GetAlias text for dkub.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        Dim msgTitle As String = GetAlias(typeS, dkub)
        Dim errTable As String = IIf(dkub = ENUM_SYORI.Siharai, "T12", "T07")
        Dim dispTable As String = IIf(dkub = ENUM_SYORI.Siharai, "T12_支払", "T07_請求")

        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    Using sqlCmd As New SqlCommand()
                        With sqlCmd
                            .Connection = sqlCon
                            .CommandType = CommandType.Text
                            '終了日、今回売上（MAX日）取得
                            .CommandText = String.Format("{0}; " +
                                "select TOP(1) T.[終了日], T.[今回{2}] from [{1}] as T " +
                                "where (T.[農家顧客コード]=@ncd) and (T.[終了日]<@sday) " +
                                "order by T.[終了日] DESC;", SQLSetString, dispTable, msgTitle)
                            With .Parameters
                                .Add("@ncd", SqlDbType.Int).Value = clsS.NoukaCode
                                .Add("@sday", SqlDbType.[Date]).Value = clsS.DayEnd
                            End With
                            Using dr As SqlDataReader = .ExecuteReader()
                                Try
                                    If dr.HasRows Then
                                        While dr.Read
                                            Dim dayEnd As Date = dr.GetDateTime(0)
                                            Dim konkai As Integer = dr.GetInt32(1)
                                            ' Only this side's header gets the start date and
                                            ' Zenkai. A side with no earlier row keeps DayStart at
                                            ' Date.MinValue, and the later range queries then take
                                            ' every row up to the end date, since SQL Server's
                                            ' date type begins at year 1.
                                            With clsHeader(dkub)
                                                .DayStart = dayEnd.AddDays(1)
                                                .Zenkai = konkai
                                            End With
                                        End While
                                    End If
                                Finally
                                    dr.Close()
                                End Try
                            End Using
                            logDat = String.Format("GetSeikyu   Success: 開始日=[{0:yyyy/MM/dd}], 終了日=[{1:yyyy/MM/dd}]", _
                                                   clsHeader(dkub).DayStart.Date, _
                                                   clsS.DayEnd)
                            LogPut("仕切計算", "<" + msgTitle + "計算取得>" + logDat)
                            logDat = ""
                        End With
                    End Using
                Finally
                    sqlCon.Close()
                End Try
            End Using
        Catch ex As SqlException
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try
        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function
    ''' <summary>
    '''   現金出入金(1=入金,2=出金)情報の取得
    ''' </summary>
    ''' <param name="dkub">区分(0=請求,1=支払)</param>
    ''' <param name="clsS">Headerヘッダ</param>
    ''' <returns></returns>
    Private Function CreateData_GetNyukin(ByVal dkub As ENUM_SYORI, clsS As HeaderClass) As CsBillException
        ' Collects one side's cash movements from its own DayStart to the end date, both days
        ' included. The names are composed from errTable and hdgTitle: billing reads T02_入金 with
        ' 入金区分, and payment reads T11_出金 with 出金区分.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        Dim msgTitle As String = GetAlias(typeS, dkub)
        Dim errTable As String = IIf(dkub = ENUM_SYORI.Siharai, "T11", "T02")
        Dim hdgTitle As String = IIf(dkub = ENUM_SYORI.Siharai, "出金", "入金")
        Dim cnt As Integer
        Dim seq As Integer = 0

        ' usType is the enum whose alias describes the movement kind. Each row's kind becomes part
        ' of the detail text as hdgTitle, a hyphen, then that alias.
        Dim usType As Type = IIf(dkub = ENUM_SYORI.Siharai, GetType(EnumSyukin), GetType(EnumNyukin))

        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    Using sqlCmd As New SqlCommand()
                        With sqlCmd
                            .Connection = sqlCon
                            .CommandType = CommandType.Text
                            .CommandText = String.Format("{0}; " +
                                        "select  [Ｎｏ], " +
                                        "[日付], " +
                                        "[{2}区分], " +
                                        "[金額], " +
                                        "[摘要] " +
                                        "from [{1}_{2}] " +
                                        "where ([農家顧客コード]=@ncd) " +
                                        "  and ([日付]>=@dayS and [日付]<=@dayE) " +
                                        "order by [日付], [Ｎｏ];", SQLSetString, errTable, hdgTitle)
                            With .Parameters
                                .Add("@ncd", SqlDbType.Int).Value = clsS.NoukaCode
                                .Add("@dayS", SqlDbType.[Date]).Value = clsHeader(dkub).DayStart.Date
                                .Add("@dayE", SqlDbType.[Date]).Value = clsS.DayEnd.Date
                            End With
                            Using dr As SqlDataReader = .ExecuteReader()
                                Try
                                    If dr.HasRows Then
                                        While dr.Read
                                            ' A title line is inserted before the first data row
                                            ' only, so a side without cash rows gets no empty
                                            ' section.
                                            If seq <= 0 Then
                                                'ヘッダ追加
                                                Dim item As New MeisaiClass
                                                With item
                                                    If dkub = ENUM_SYORI.Siharai Then
                                                        .Kubun = EnumSiharaiInji.Title
                                                    Else
                                                        .Kubun = EnumSeikyuInji.Title
                                                    End If
                                                    .SyohinName = String.Format("----- 以下、{0} -----", hdgTitle)
                                                End With
                                                clsMeisai(dkub).Add(item)
                                            End If
                                            Dim ittem As New MeisaiClass
                                            cnt = 0
                                            With ittem
                                                If dkub = ENUM_SYORI.Siharai Then
                                                    .Kubun = EnumSiharaiInji.Syukin
                                                Else
                                                    .Kubun = EnumSeikyuInji.Nyukin
                                                End If
                                                .DenNo = dr.GetInt32(cnt) : cnt += 1
                                                .DenpyoDay = dr.GetDateTime(cnt) : cnt += 1
                                                ' Columns are read by position with typed getters,
                                                ' so the kind must be a smallint and none of these
                                                ' columns may be null.
                                                Dim kbn As Short = dr.GetInt16(cnt) : cnt += 1
                                                .Kingaku = dr.GetInt32(cnt) : cnt += 1
                                                .Tekiyo = dr.GetString(cnt) : cnt += 1
                                                Dim kub As String = GetAlias(usType, kbn)
                                                .SyohinName = String.Format("{0}-{1}", hdgTitle, kub)
                                            End With
                                            clsMeisai(dkub).Add(ittem)
                                            seq += 1
                                            With clsHeader(dkub)
                                                ' The total is summed in Decimal and checked with
                                                ' IsOverFlowInt before Convert.ToInt32, which throws
                                                ' outside the Int32 range. Bank amounts from
                                                ' CreateData_GetKoza are added to the same Nyukin.
                                                Dim tot As Decimal = New Decimal(.Nyukin) + New Decimal(ittem.Kingaku)
                                                If Not IsOverFlowInt(tot) Then
                                                    .Nyukin = Convert.ToInt32(tot)
                                                Else
                                                    rt = RetCode.Err
                                                    msg = String.Format("{0}-{1}金額オーバー", msgTitle, hdgTitle)
                                                    logDat = String.Format("GetNyukin   Error: {0}-{1}金額オーバー({2})", msgTitle, hdgTitle, tot)
                                                    ' Exit Try leaves the reader's Try and so ends the
                                                    ' read loop. Its Finally still closes the reader,
                                                    ' and the Err result is returned without the success
                                                    ' log.
                                                    Exit Try
                                                End If
                                            End With
                                        End While
                                    End If
                                Finally
                                    dr.Close()
                                End Try
                            End Using
                        End With
                    End Using
                Finally
                    sqlCon.Close()
                End Try
            End Using
            ' The success line is logged only when rows were found, and logDat is cleared, so no
            ' log text is returned on success.
            If rt = RetCode.Success AndAlso 0 < seq Then
                logDat = String.Format("GetNyukin   Success: [{0}]件", seq)
                LogPut("仕切計算", "<" + msgTitle + "計算取得>" + logDat)
                logDat = ""
            End If
        Catch ex As SqlException
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try

        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function

    ''' <summary>
    '''   口座明細情報の取得
    ''' </summary>
    ''' <param name="dkub">区分(0=請求,1=支払)</param>
    ''' <param name="clsS">Headerヘッダクラス</param>
    ''' <returns></returns>
    Private Function CreateData_GetKoza(ByVal dkub As ENUM_SYORI, clsS As HeaderClass) As CsBillException
        ' Collects bank-statement lines from T04_口座明細 over the same range. The amount column is
        ' 預り金額 for billing and 支払金額 for payment, and the 入出金区分 value is chosen by side and placed
        ' into the SQL text as a number. The customer and dates go in as parameters.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        Dim msgTitle As String = GetAlias(typeS, dkub)
        Dim errTable As String = "T04"
        Dim hdgTitle As String = IIf(dkub = ENUM_SYORI.Siharai, "出金", "入金")
        Dim cnt As Integer
        Dim seq As Integer = 0

        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    Using sqlCmd As New SqlCommand()
                        With sqlCmd
                            .Connection = sqlCon
                            .CommandType = CommandType.Text
                            .CommandText = String.Format("{0}; " +
                                        "select  [Ｎｏ], " +
                                        "[取扱日], " +
                                        "[取引区分], " +
                                        "[{1}金額], " +
                                        "[摘要] " +
                                        "from [T04_口座明細] " +
                                        "where ([農家顧客コード]=@ncd) " +
                                        "  and ([取扱日]>=@dayS and [取扱日]<=@dayE) " +
                                        "  and ([入出金区分]={2}) " +
                                        "order by [取扱日], [Ｎｏ], [明細Ｎｏ];", SQLSetString, _
                                          IIf(dkub = ENUM_SYORI.Siharai, "支払", "預り"), _
                                          IIf(dkub = ENUM_SYORI.Siharai, CShort(EnumNyuSyukin.Syukin), CShort(EnumNyuSyukin.Nyukin)))
                            With .Parameters
                                .Add("@ncd", SqlDbType.Int).Value = clsS.NoukaCode
                                .Add("@dayS", SqlDbType.[Date]).Value = clsHeader(dkub).DayStart.Date
                                .Add("@dayE", SqlDbType.[Date]).Value = clsS.DayEnd.Date
                            End With
                            Using dr As SqlDataReader = .ExecuteReader()
                                Try
                                    If dr.HasRows Then
                                        While dr.Read
                                            If seq <= 0 Then
                                                'ヘッダ追加
                                                Dim item As New MeisaiClass
                                                With item
                                                    If dkub = ENUM_SYORI.Siharai Then
                                                        .Kubun = EnumSiharaiInji.Title
                                                    Else
                                                        .Kubun = EnumSeikyuInji.Title
                                                    End If
                                                    .SyohinName = String.Format("----- 以下、口座{0} -----", hdgTitle)
                                                End With
                                                clsMeisai(dkub).Add(item)
                                            End If
                                            Dim itm As New MeisaiClass
                                            cnt = 0
                                            With itm
                                                If dkub = ENUM_SYORI.Siharai Then
                                                    .Kubun = EnumSiharaiInji.Koza
                                                Else
                                                    .Kubun = EnumSeikyuInji.Koza
                                                End If
                                                .DenNo = dr.GetInt32(cnt) : cnt += 1
                                                .DenpyoDay = dr.GetDateTime(cnt) : cnt += 1
                                                Dim tdk As String = dr.GetString(cnt) : cnt += 1
                                                .Kingaku = dr.GetInt32(cnt) : cnt += 1
                                                .Tekiyo = dr.GetString(cnt) : cnt += 1
                                                ' The 取引区分 text is kept only inside the detail name,
                                                ' as "CSV-" followed by it.
                                                .SyohinName = String.Format("CSV-{0}", tdk)
                                            End With
                                            clsMeisai(dkub).Add(itm)
                                            seq += 1
                                            With clsHeader(dkub)
                                                ' Same Decimal range check as in
                                                ' CreateData_GetNyukin. Bank and cash amounts share
                                                ' one Nyukin total per side.
                                                Dim tot As Decimal = New Decimal(.Nyukin) + New Decimal(itm.Kingaku)
                                                If Not IsOverFlowInt(tot) Then
                                                    .Nyukin = Convert.ToInt32(tot)
                                                Else
                                                    rt = RetCode.Err
                                                    msg = String.Format("{0}-{1}金額オーバー", msgTitle, hdgTitle)
                                                    logDat = String.Format("GetKoza     Error: {0}-{1}金額オーバー({2})", msgTitle, hdgTitle, tot)
                                                    Exit Try
                                                End If
                                            End With
                                        End While
                                    End If
                                Finally
                                    dr.Close()
                                End Try
                            End Using
                        End With
                    End Using
                Finally
                    sqlCon.Close()
                End Try
            End Using
            If rt = RetCode.Success AndAlso 0 < seq Then
                logDat = String.Format("GetKoza     Success: [{0}]件", seq)
                LogPut("仕切計算", "<" + msgTitle + "計算取得>" + logDat)
                logDat = ""
            End If
        Catch ex As SqlException
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try
        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function

    ''' <summary>
    '''   売上明細情報の取得
    ''' </summary>
    ''' <param name="eSyori"></param>
    ''' <param name="clsS">Headerヘッダクラス</param>
    ''' <returns></returns>
    Private Function CreateData_GetUriage(ByVal eSyori As ENUM_SYORI, clsS As HeaderClass) As CsBillException
        ' Reads sales rows (T01_売上) for billing or purchase rows (T10_仕入) for payment over one
        ' side's range, and stores each as a detail line. Amounts and tax are split into standard,
        ' reduced and exempt buckets, which become the header's net and tax figures.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        Dim msgTitle As String = GetAlias(typeS, eSyori)
        Dim errTable As String = If(eSyori = ENUM_SYORI.Siharai, "T10", "T01")
        Dim hdgTitle As String = If(eSyori = ENUM_SYORI.Siharai, "仕入", "売上")
        ' Bucket totals: lTh and lJh hold standard amounts and their tax, lT0 and lJl reduced
        ' amounts and their tax, and lTl exempt amounts.
        Dim lTh As Decimal = 0
        Dim lTl As Decimal = 0
        Dim lT0 As Decimal = 0
        Dim lJh As Decimal = 0
        Dim lJl As Decimal = 0
        Dim cnt As Integer
        Dim seq As Integer = 0

        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    Using sqlCmd As New SqlCommand()
                        With sqlCmd
                            .Connection = sqlCon
                            .CommandType = CommandType.Text
                            .CommandText = String.Format("{0}; " +
                                        "select    [Ｎｏ], " +
                                        "[日付], " +
                                        "[商品コード], " +
                                        "[商品名], " +
                                        "[単位], " +
                                        "[単価], " +
                                        "[数量], " +
                                        "[金額], " +
                                        "[本体単価], " +
                                        "[消費税額], " +
                                        "[摘要], " +
                                        "[消費税区分] " +
                                        "from [{1}_{2}] " +
                                        "where ([農家顧客コード]=@ncd) " +
                                        "  and ([日付]>=@dayS and [日付]<=@dayE) " +
                                        "order by [日付], [Ｎｏ];", SQLSetString, errTable, hdgTitle)
                            With .Parameters
                                .Add("@ncd", SqlDbType.Int).Value = clsS.NoukaCode
                                .Add("@dayS", SqlDbType.[Date]).Value = clsHeader(eSyori).DayStart.Date
                                .Add("@dayE", SqlDbType.[Date]).Value = clsS.DayEnd.Date
                            End With
                            Using dr As SqlDataReader = .ExecuteReader()
                                Try
                                    If dr.HasRows Then
                                        While dr.Read()
                                            ' As in the other collectors, the title line comes
                                            ' before the first row only.
                                            If seq <= 0 Then
                                                'ヘッダ追加
                                                Dim item As New MeisaiClass
                                                With item
                                                    If eSyori = ENUM_SYORI.Siharai Then
                                                        .Kubun = EnumSiharaiInji.Title
                                                    Else
                                                        .Kubun = EnumSeikyuInji.Title
                                                    End If
                                                    .SyohinName = String.Format("----- 以下、{0} -----", hdgTitle)
                                                End With
                                                clsMeisai(eSyori).Add(item)
                                            End If
                                            Dim itm As New MeisaiClass
                                            Dim tp As Decimal
                                            cnt = 0
                                            With itm
                                                If eSyori = ENUM_SYORI.Siharai Then
                                                    .Kubun = EnumSiharaiInji.Siire
                                                Else
                                                    .Kubun = EnumSeikyuInji.Uriage
                                                End If
                                                .DenNo = dr.GetInt32(cnt) : cnt += 1
                                                .DenpyoDay = dr.GetDateTime(cnt) : cnt += 1
                                                .SyohinCode = dr.GetInt32(cnt) : cnt += 1
                                                .SyohinName = dr.GetString(cnt) : cnt += 1
                                                .Tani = dr.GetString(cnt) : cnt += 1
                                                .Tanka = dr.GetDecimal(cnt) : cnt += 1
                                                .Suryo = dr.GetInt32(cnt) : cnt += 1
                                                .Kingaku = dr.GetInt32(cnt) : cnt += 1
                                                Dim hl As Decimal = dr.GetDecimal(cnt) : cnt += 1
                                                tp = dr.GetDecimal(cnt) : cnt += 1
                                                .Tekiyo = dr.GetString(cnt) : cnt += 1
                                                ' 消費税区分 is read as a non-null smallint, so ZeiKubun
                                                ' always has a value for these lines when the Select
                                                ' below reads it.
                                                .ZeiKubun = dr.GetInt16(cnt) : cnt += 1
                                            End With
                                            clsMeisai(eSyori).Add(itm)
                                            seq += 1
                                            With clsHeader(eSyori)
                                                ' Line tax is the quantity times the row's 消費税額
                                                ' value, rounded by CheckKingaku: 3 units at 80 give
                                                ' 240 before rounding. A line whose tax class is
                                                ' none of the five listed adds to no bucket.
                                                Dim tav As Decimal = New Decimal(itm.Suryo) * tp  '消費税額は上位では計算しない in V1.0.3
                                                CheckKingaku(eSyori, tav, clsS.Hasuu)
                                                Select Case itm.ZeiKubun.Value
                                                    Case EnumSyohiZei.UtiZei, EnumSyohiZei.SotoZei
                                                        lTh += New Decimal(itm.Kingaku)
                                                        lJh += tav
                                                    Case EnumSyohiZei.HiKazei
                                                        lTl += New Decimal(itm.Kingaku)

                                                    Case EnumSyohiZei.UtiZei_Keigen, EnumSyohiZei.SotoZei_Keigen
                                                        lT0 += New Decimal(itm.Kingaku)
                                                        lJl += tav
                                                End Select

                                            End With
                                        End While
                                    End If
                                Finally
                                    dr.Close()
                                End Try
                            End Using
                        End With
                    End Using
                Finally
                    sqlCon.Close()
                End Try
            End Using
            'ここから課税軽減なしの内消費税計算 in V1.0.3
            If eSyori = ENUM_SYORI.Siharai AndAlso clsS.KazeiDankai = EnumKazeiDankai.Sime Then
                Dim lT1 As Decimal
                Dim lT2 As Decimal
                With clsHeader(eSyori)
                    lT1 = 0
                    If lTh <> 0 Then
                        Dim ritsu As Decimal = CsBillZeiClass.FindZeiritu(datZei, clsS.DayEnd, True)
                        lT1 = lTh / (100 + ritsu) * ritsu
                        CheckKingaku(eSyori, lT1, clsS.Hasuu)
                    End If
                    ' An empty bucket keeps its tax at 0 and never looks up a rate.
                    lJh = lT1

                    lT2 = 0
                    If lT0 <> 0 Then
                        Dim ritsu As Decimal = CsBillZeiClass.FindZeiritu(datZei, clsS.DayEnd, False)
                        lT2 = lT0 / (100 + ritsu) * ritsu
                        CheckKingaku(eSyori, lT2, clsS.Hasuu)
                    End If
                    lJl = lT2
                End With
            End If
            With clsHeader(eSyori)
                Dim tot As Decimal
                ' Net amounts exclude the tax: with lTh 11000 and lJh 1000, TorihikiKazei is
                ' 10000. Each figure is range-checked before conversion, and the first overflow
                ' jumps to EndLabel with Err and skips the rest.
                tot = lTh - lJh
                If Not IsOverFlowInt(tot) Then
                    .TorihikiKazei = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-{1}課税オーバー", msgTitle, hdgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If

                tot = lT0 - lJl
                If Not IsOverFlowInt(tot) Then
                    .TorihikiKeigen = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-{1}軽減課税オーバー", msgTitle, hdgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If

                tot = lTl
                If Not IsOverFlowInt(tot) Then
                    .TorihikiHiKazei = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-{1}非課税オーバー", msgTitle, hdgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If

                ' Torihiki is the sum of the three net buckets: 10000 standard, 5000 reduced and
                ' 2000 exempt give 17000.
                tot = New Decimal(.TorihikiKazei + .TorihikiKeigen + .TorihikiHiKazei)
                If Not IsOverFlowInt(tot) Then
                    .Torihiki = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-今回{1}オーバー", msgTitle, hdgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If

                tot = lJh
                If Not IsOverFlowInt(tot) Then
                    .SyohizeiKazei = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-消費税額課税オーバー", msgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If

                tot = lJl
                If Not IsOverFlowInt(tot) Then
                    .SyohizeiKeigen = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-消費税額軽減課税オーバー", msgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If
                ' Syohizei is standard tax plus reduced tax; exempt amounts carry no tax.
                tot = New Decimal(.SyohizeiKazei + .SyohizeiKeigen)
                If Not IsOverFlowInt(tot) Then
                    .Syohizei = Convert.ToInt32(tot)
                Else
                    rt = RetCode.Err
                    msg = String.Format("{0}-消費税額オーバー", msgTitle)
                    logDat = String.Format("GetUriage   Error: {0}({1})", msg, tot)
                    GoTo EndLabel
                End If
            End With
            If 0 < seq Then
                logDat = String.Format("GetUriage   Success: [{0}]件", seq)
                LogPut("仕切計算", "<" + msgTitle + "計算取得>" + logDat)
                logDat = ""
            End If
        Catch ex As SqlException
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try
' The overflow jumps land here as well, which bypasses the success log.
EndLabel:

        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function

    ''' <summary>
    '''   仕切計算：ファイルインサート
    ''' </summary>
    ''' <param name="clsS">Headerヘッダクラス</param>
    Private Function CreateData_PutSikiri(ByVal clsS As HeaderClass) As CsBillException
        ' Nets the two sides into the settlement header, then writes the billing, payment and
        ' settlement headers and their detail lines in one transaction. The transaction is
        ' committed only when every write reports Success.
        Dim rt As RetCode = RetCode.Success

        Dim logDat As String = ""
        Dim msg As String = ""
        Dim sqlex As Exception = Nothing
        '仕切
        Dim errTables() As String = {"T07", "T12", "T09"}
        Dim title As String() = {"請求", "支払", "仕切"}
        Dim errTable As String = errTables(2)
        Dim msgTitle As String = title(2)

        Dim sp As SPSyori = SPSyori.SinkiTouroku
        Dim spName As String = GetAlias(GetType(SPSyori), sp)

        Dim syoriCount As Integer = 0
        Dim No As Integer
        Dim meisaiNo As Integer
        Dim flg() As Boolean = {True, True, True}
        '☆金額ゼロ対策 in V1.0.3
        If clsMeisai(0).Count <= 0 AndAlso 0 = clsHeader(0).Zenkai Then flg(0) = False
        If clsMeisai(1).Count <= 0 AndAlso 0 = clsHeader(1).Zenkai Then flg(1) = False
        If Not flg(0) AndAlso Not flg(1) Then
            rt = RetCode.NoData
            msg = "取引なし"
            logDat = String.Format("登録不要: 取引なし")

            Return New CsBillException(rt, msg, logDat, sqlex)
        End If

        With clsHeader(0)
            ' Kurikosi = Zenkai - Nyukin and Konkai = Kurikosi + Torihiki + Syohizei. For example,
            ' Zenkai 50000, Nyukin 30000, Torihiki 10000 and Syohizei 1000 give Kurikosi 20000 and
            ' Konkai 31000.
            .Kurikosi = .Zenkai - .Nyukin
            .Konkai = .Kurikosi + .Torihiki + .Syohizei
        End With
        With clsHeader(1)
            .Kurikosi = .Zenkai - .Nyukin
            .Konkai = .Kurikosi + .Torihiki + .Syohizei
        End With

        ' The settlement figures are billing minus payment: billing Konkai 31000 and payment
        ' Konkai 12000 give 19000. clsS.Zenkai and clsS.DayStart still come from
        ' CreateData_CheckSikiri.
        clsS.Nyukin = clsHeader(0).Nyukin - clsHeader(1).Nyukin
        clsS.Kurikosi = clsHeader(0).Kurikosi - clsHeader(1).Kurikosi
        clsS.Torihiki = clsHeader(0).Torihiki - clsHeader(1).Torihiki
        clsS.Syohizei = clsHeader(0).Syohizei - clsHeader(1).Syohizei
        clsS.Konkai = clsHeader(0).Konkai - clsHeader(1).Konkai
        clsS.TorihikiKazei = clsHeader(0).TorihikiKazei - clsHeader(1).TorihikiKazei
        clsS.TorihikiKeigen = clsHeader(0).TorihikiKeigen - clsHeader(1).TorihikiKeigen
        clsS.TorihikiHiKazei = clsHeader(0).TorihikiHiKazei - clsHeader(1).TorihikiHiKazei
        clsS.SyohizeiKazei = clsHeader(0).SyohizeiKazei - clsHeader(1).SyohizeiKazei
        clsS.SyohizeiKeigen = clsHeader(0).SyohizeiKeigen - clsHeader(1).SyohizeiKeigen

        ' One timestamp is taken for all three inserts, so every row from one calculation shares
        ' the same 計算実行日時.
        Dim execDate As Date = Now()
        Try
            Using sqlCon As New SqlConnection(MyXMLData.DBConnectionS)
                sqlCon.Open()
                Try
                    ' All writes use this transaction. If an exception leaves it uncommitted,
                    ' disposing it at End Using rolls it back.
                    Using sqlTran As SqlTransaction = sqlCon.BeginTransaction("SikiriInsert")
                        ' The order is fixed: billing (T07), payment (T12), then settlement (T09).
                        ' The settlement comes last because it needs the numbers assigned to the
                        ' other two.
                        For syoriCount = 0 To 2
                            errTable = errTables(syoriCount)
                            msgTitle = title(syoriCount)

                            No = 0
                            If Not flg(syoriCount) Then
                                ' A skipped side is only logged. No stays 0, and clsHeader keeps
                                ' the 0 that Init set.
                                logDat = String.Format("DataPut-Error  ({0}): {1}なし", errTable, msgTitle)
                                LogPut("仕切計算", "<" + msgTitle + "計算登録>" + logDat)
                                logDat = ""
                            Else
                                Using sqlCmd As New SqlCommand
                                    With sqlCmd
                                        .Connection = sqlCon
                                        .Transaction = sqlTran
                                        .CommandType = CommandType.StoredProcedure
                                        ' The procedure name comes from table and title, for
                                        ' example sp_T07_請求登録, sp_T12_支払登録 or sp_T09_仕切登録.
                                        .CommandText = String.Format("sp_{0}_{1}登録", errTable, msgTitle)

                                        'ヘッダ用パラメータ設定
                                        .Parameters.Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(sp)
                                        .Parameters.Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                        .Parameters.Add("@p_農家顧客コード", SqlDbType.Int).Value = clsS.NoukaCode
                                        ' @p_Ｎｏ goes in as DBNull and is read back after the call
                                        ' as the number given to the new header.
                                        .Parameters.Add(New SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                        Select Case syoriCount
                                            Case 0 '請求
                                                .Parameters.Add("@p_開始日", SqlDbType.[Date]).Value = clsHeader(syoriCount).DayStart.Date
                                                .Parameters.Add("@p_前回請求", SqlDbType.Int).Value = clsHeader(syoriCount).Zenkai
                                                .Parameters.Add("@p_入金金額", SqlDbType.Int).Value = clsHeader(syoriCount).Nyukin
                                                .Parameters.Add("@p_繰越金額", SqlDbType.Int).Value = clsHeader(syoriCount).Kurikosi
                                                .Parameters.Add("@p_今回売上", SqlDbType.Int).Value = clsHeader(syoriCount).Torihiki
                                                .Parameters.Add("@p_消費税額", SqlDbType.Int).Value = clsHeader(syoriCount).Syohizei
                                                .Parameters.Add("@p_今回請求", SqlDbType.Int).Value = clsHeader(syoriCount).Konkai
                                                .Parameters.Add("@p_販売取引", SqlDbType.SmallInt).Value = CShort(clsS.HanbaiTorihiki)
                                            Case 1 '支払
                                                .Parameters.Add("@p_開始日", SqlDbType.[Date]).Value = clsHeader(syoriCount).DayStart.Date
                                                .Parameters.Add("@p_前回支払", SqlDbType.Int).Value = clsHeader(syoriCount).Zenkai
                                                .Parameters.Add("@p_出金金額", SqlDbType.Int).Value = clsHeader(syoriCount).Nyukin
                                                .Parameters.Add("@p_繰越金額", SqlDbType.Int).Value = clsHeader(syoriCount).Kurikosi
                                                .Parameters.Add("@p_今回仕入", SqlDbType.Int).Value = clsHeader(syoriCount).Torihiki
                                                .Parameters.Add("@p_消費税額", SqlDbType.Int).Value = clsHeader(syoriCount).Syohizei
                                                .Parameters.Add("@p_今回支払", SqlDbType.Int).Value = clsHeader(syoriCount).Konkai
                                                .Parameters.Add("@p_仕入取引", SqlDbType.SmallInt).Value = CShort(clsS.SiireTorihiki)
                                            Case Else '仕切
                                                .Parameters.Add("@p_開始日", SqlDbType.[Date]).Value = clsS.DayStart.Date
                                                .Parameters.Add("@p_前回仕切", SqlDbType.Int).Value = clsS.Zenkai
                                                .Parameters.Add("@p_入出金額", SqlDbType.Int).Value = clsS.Nyukin
                                                .Parameters.Add("@p_繰越金額", SqlDbType.Int).Value = clsS.Kurikosi
                                                .Parameters.Add("@p_今回取引", SqlDbType.Int).Value = clsS.Torihiki
                                                .Parameters.Add("@p_消費税額", SqlDbType.Int).Value = clsS.Syohizei
                                                .Parameters.Add("@p_今回仕切", SqlDbType.Int).Value = clsS.Konkai
                                                .Parameters.Add("@p_販売取引", SqlDbType.SmallInt).Value = CShort(clsS.HanbaiTorihiki)
                                                .Parameters.Add("@p_仕入取引", SqlDbType.SmallInt).Value = CShort(clsS.SiireTorihiki)
                                                ' Links the settlement to the two headers written
                                                ' earlier in this transaction; a skipped side
                                                ' contributes 0.
                                                .Parameters.Add("@p_請求Ｎｏ", SqlDbType.Int).Value = clsHeader(0).No
                                                .Parameters.Add("@p_支払Ｎｏ", SqlDbType.Int).Value = clsHeader(1).No
                                        End Select
                                        .Parameters.Add("@p_終了日", SqlDbType.[Date]).Value = clsS.DayEnd.Date
                                        .Parameters.Add("@p_計算実行日時", SqlDbType.DateTime2).Value = execDate
                                        .Parameters.Add("@p_課税段階", SqlDbType.SmallInt).Value = CShort(clsS.KazeiDankai)
                                        .Parameters.Add("@p_端数処理", SqlDbType.SmallInt).Value = CShort(clsS.Hasuu)
                                        .Parameters.Add("@p_締め日１", SqlDbType.SmallInt).Value = clsS.Sime1
                                        .Parameters.Add("@p_締め日２", SqlDbType.SmallInt).Value = clsS.Sime2
                                        .Parameters.Add("@p_締め日３", SqlDbType.SmallInt).Value = clsS.Sime3
                                        .Parameters.Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CShort(0)
                                        ' The tax breakdown comes from the side header for billing
                                        ' and payment, and from the netted clsS for the
                                        ' settlement.
                                        If syoriCount = 0 OrElse syoriCount = 1 Then
                                            .Parameters.Add("@p_課税金額", SqlDbType.Int).Value = clsHeader(syoriCount).TorihikiKazei
                                            .Parameters.Add("@p_軽減課税金額", SqlDbType.Int).Value = clsHeader(syoriCount).TorihikiKeigen
                                            .Parameters.Add("@p_非課税金額", SqlDbType.Int).Value = clsHeader(syoriCount).TorihikiHiKazei
                                            .Parameters.Add("@p_消費税額課税", SqlDbType.Int).Value = clsHeader(syoriCount).SyohizeiKazei
                                            .Parameters.Add("@p_消費税額軽減課税", SqlDbType.Int).Value = clsHeader(syoriCount).SyohizeiKeigen
                                        Else
                                            .Parameters.Add("@p_課税金額", SqlDbType.Int).Value = clsS.TorihikiKazei
                                            .Parameters.Add("@p_軽減課税金額", SqlDbType.Int).Value = clsS.TorihikiKeigen
                                            .Parameters.Add("@p_非課税金額", SqlDbType.Int).Value = clsS.TorihikiHiKazei
                                            .Parameters.Add("@p_消費税額課税", SqlDbType.Int).Value = clsS.SyohizeiKazei
                                            .Parameters.Add("@p_消費税額軽減課税", SqlDbType.Int).Value = clsS.SyohizeiKeigen
                                        End If
                                        'リターンセット
                                        .Parameters.Add(New SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                                        .ExecuteNonQuery()
                                        ' rt is derived from the procedure's return value through
                                        ' DBError, and the new number is read back only on
                                        ' Success.
                                        rt = DBError(CInt(.Parameters("@p_RetValue").Value), errTable, logDat, msg)
                                        If rt = RetCode.Success Then
                                            No = CInt(.Parameters("@p_Ｎｏ").Value)
                                            If syoriCount = 2 Then
                                                clsS.No = No
                                            Else
                                                clsHeader(syoriCount).No = No
                                            End If
                                            logDat = String.Format("DataPut-Success({0})", errTable)
                                        End If
                                    End With
                                    If Not String.IsNullOrEmpty(logDat) Then
                                        logDat = String.Format("{0}: No=[{1}]: {2}処理", logDat, No, spName)
                                        LogPut("仕切計算", "<" + msgTitle + "計算登録>" + logDat)
                                        logDat = ""
                                    End If
                                End Using
                                ' Only billing and payment have detail lines. They are written
                                ' right after their header, into T08 through sp_T08_請求明細登録 or into
                                ' T13 through sp_T13_支払明細登録.
                                If rt = RetCode.Success AndAlso syoriCount <= 1 Then
                                    'ヘッダがインサートできたら明細行作成
                                    errTable = IIf(syoriCount = 1, "T13", "T08")
                                    meisaiNo = 0
                                    Using sqlCmd As New SqlCommand()
                                        With sqlCmd
                                            .Connection = sqlCon
                                            .Transaction = sqlTran
                                            .CommandType = CommandType.StoredProcedure
                                            .CommandText = String.Format("sp_{0}_{1}明細登録", errTable, msgTitle)
                                            ' The parameters are created once with DBNull and
                                            ' overwritten for each line, so the same command
                                            ' object runs for every item.
                                            With .Parameters
                                                'ヘッダ用パラメータ設定
                                                .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(sp)
                                                .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                                .Add("@p_Ｎｏ", SqlDbType.Int).Value = No
                                                .Add("@p_行番号", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_印字区分", SqlDbType.SmallInt).Value = DBNull.Value
                                                .Add("@p_日付", SqlDbType.[Date]).Value = DBNull.Value
                                                .Add("@p_伝票Ｎｏ", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_商品コード", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_商品名", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                                .Add("@p_数量", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_単価", SqlDbType.Decimal).Value = DBNull.Value
                                                .Add("@p_金額", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                                .Add("@p_単位", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                                .Add("@p_消費税区分", SqlDbType.SmallInt).Value = DBNull.Value
                                                'リターンセット
                                                .Add(New SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                                            End With
                                            For Each item As MeisaiClass In clsMeisai(syoriCount)
                                                ' Line numbers run 1, 2, 3 in list order, title
                                                ' lines included, and each number is also stored
                                                ' back into the item's GyoNo.
                                                meisaiNo += 1
                                                item.GyoNo = meisaiNo
                                                With .Parameters
                                                    .Item("@p_行番号").Value = item.GyoNo
                                                    .Item("@p_印字区分").Value = item.Kubun
                                                    ' Title lines have no date, and DispDenpyoDay turns
                                                    ' Date.MinValue into DBNull. A line without a tax
                                                    ' class also sends DBNull.
                                                    .Item("@p_日付").Value = item.DispDenpyoDay
                                                    .Item("@p_伝票Ｎｏ").Value = item.DenNo
                                                    .Item("@p_商品コード").Value = item.SyohinCode
                                                    .Item("@p_商品名").Value = item.SyohinName
                                                    .Item("@p_数量").Value = item.Suryo
                                                    .Item("@p_単価").Value = item.Tanka
                                                    .Item("@p_金額").Value = item.Kingaku
                                                    .Item("@p_摘要").Value = item.Tekiyo
                                                    .Item("@p_単位").Value = item.Tani
                                                    .Item("@p_消費税区分").Value = If(item.ZeiKubun.HasValue, CObj(item.ZeiKubun.Value), DBNull.Value)
                                                End With
                                                sqlCmd.ExecuteNonQuery()
                                                rt = DBError(CInt(sqlCmd.Parameters("@p_RetValue").Value), errTable, logDat, msg)
                                                If rt = RetCode.Success Then
                                                    logDat = String.Format("DataPut-Success({0})", errTable)
                                                End If
                                                If Not String.IsNullOrEmpty(logDat) Then
                                                    logDat = String.Format("{0}: No=[{1}], MeisaiNo=[{2}]: {3}処理", logDat, No, meisaiNo, spName)
                                                    LogPut("仕切計算", "<" + msgTitle + "計算登録>" + logDat)
                                                    logDat = ""
                                                End If
                                                ' The first failing line stops the detail loop. The
                                                ' outer check then stops the side loop, and the
                                                ' transaction is rolled back below.
                                                If rt <> RetCode.Success Then
                                                    Exit For
                                                End If
                                            Next
                                        End With
                                    End Using
                                End If
                                If rt <> RetCode.Success Then
                                    Exit For
                                End If
                            End If
                        Next
                        ' Commit happens only when the last write of every side reported Success.
                        If rt = RetCode.Success Then
                            sqlTran.Commit()
                        Else
                            sqlTran.Rollback()
                        End If
                    End Using
                Finally
                    sqlCon.Close()
                End Try
            End Using
        Catch ex As SqlException
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        Catch ex As Exception
            rt = DBError(ex, errTable, logDat, msg)
            logDat += vbCrLf
            sqlex = ex
        End Try

        ' errTable still names the table of the last write attempted, so a failure on a detail
        ' table is logged with its line number too.
        If Not String.IsNullOrEmpty(logDat) Then
            If errTable = "T08" OrElse errTable = "T13" Then
                logDat = String.Format("{0}: No=[{1}], MeisaiNo=[{2}]: {3}処理", logDat, No, meisaiNo, spName)
            Else
                logDat = String.Format("{0}: No=[{1}]: {2}処理", logDat, No, spName)
            End If
        End If

        Return New CsBillException(rt, msg, logDat, sqlex)
    End Function
    '以下V1.0.3
    Private Sub CheckKingaku(ByVal dkub As ENUM_SYORI, ByRef num As Decimal, ByVal hasuu As CsBillCommonClass.EnumHasuu)
        ' Rounds num in place through NumericFix. Billing always uses RoundDown. Payment follows
        ' the customer's rounding setting: SisyaGonyu uses Round, Kiriage uses RoundUp, and any
        ' other value uses RoundDown.
        Dim rdk As LNumericFix
        Dim rnm As Decimal
        If dkub = ENUM_SYORI.Seikyu Then
            rdk = LNumericFix.RoundDown
        Else
            Select Case hasuu
                Case EnumHasuu.SisyaGonyu
                    rdk = LNumericFix.Round
                Case EnumHasuu.Kiriage
                    rdk = LNumericFix.RoundUp
                Case Else
                    rdk = LNumericFix.RoundDown
            End Select
        End If
        rnm = NumericFix(num, rdk)
        num = rnm
    End Sub
#End Region

    ''' <summary>
    ''' Customers still to calculate, filled by CheckData in NID order. Index 0 is the customer in
    ''' progress, and the completion handler removes it after each run.
    ''' </summary>
    Private clsSikiri As List(Of HeaderClass)
    ''' <summary>
    ''' Two slots indexed by ENUM_SYORI, 0 for billing and 1 for payment. CreateData resets and
    ''' refills them for every customer.
    ''' </summary>
    Private clsHeader(1) As HeaderClass
    ''' <summary>
    ''' Detail lines for each side, in the order written: cash title and lines, bank title and
    ''' lines, then sales or purchase title and lines.
    ''' </summary>
    Private clsMeisai(1) As List(Of MeisaiClass)

#Region "DataGridView関連"
    ''' <summary>
    '''   DataGridViewは都度つくる
    ''' </summary>
    ''' <remarks></remarks>

    Private Shared ReadOnly DispColumnCount As Integer = 3

    ''' <summary>
    '''   仕切ヘッダクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class HeaderClass
        ''' <summary>
        ''' Used in three roles: as a clsSikiri entry, which becomes the netted settlement of one
        ''' customer, and as the billing and payment headers in clsHeader. No stays 0 until
        ''' CreateData_PutSikiri stores the number returned by the insert.
        ''' </summary>
        Public No As Integer
        Public NoukaCode As Integer
        Public DayStart As Date
        Public DayEnd As Date
        ''' <summary>
        ''' Set in CreateData_PutSikiri as Kurikosi = Zenkai - Nyukin and Konkai = Kurikosi +
        ''' Torihiki + Syohizei. For a side header, Nyukin holds the cash and bank totals added
        ''' together.
        ''' </summary>
        Public Zenkai As Integer
        Public Nyukin As Integer
        Public Kurikosi As Integer
        Public Torihiki As Integer
        Public Syohizei As Integer
        Public Konkai As Integer
        Public HanbaiTorihiki As EnumGenkin
        Public SiireTorihiki As EnumGenkin
        Public KazeiDankai As CsBillCommonClass.EnumKazeiDankai
        Public Hasuu As CsBillCommonClass.EnumHasuu
        ''' <summary>
        ''' Filled from the 締め日１ to 締め日３ columns in CheckData and passed unchanged to every insert.
        ''' </summary>
        Public Sime1 As Short
        Public Sime2 As Short
        Public Sime3 As Short
        ''' <summary>
        ''' Filled by CreateData_GetUriage: net standard, reduced and exempt amounts, then tax on
        ''' the standard and reduced amounts. Torihiki and Syohizei are their sums.
        ''' </summary>
        Public TorihikiKazei As Integer
        Public TorihikiKeigen As Integer
        Public TorihikiHiKazei As Integer
        Public SyohizeiKazei As Integer
        Public SyohizeiKeigen As Integer
        Public NoukaName As String
        Public Zeikomi As Integer

        Public Sub New()
            Init()
        End Sub
        ''' <summary>
        ''' Date.MinValue marks an unset date. These properties return DBNull for it, so the value
        ''' can go straight into a DataRow or a parameter.
        ''' </summary>
        Public ReadOnly Property DispDayStart() As Object
            Get
                If DayStart.Equals(Date.MinValue) Then
                    Return DBNull.Value
                Else
                    Return DayStart
                End If
            End Get
        End Property
        Public ReadOnly Property DispDayEnd() As Object
            Get
                If DayEnd.Equals(Date.MinValue) Then
                    Return DBNull.Value
                Else
                    Return DayEnd
                End If
            End Get
        End Property

        ''' <summary>
        ''' Resets to an empty header. The defaults for KazeiDankai and Hasuu come from MyXMLData
        ''' and remain whenever the customer row has null in those columns.
        ''' </summary>
        Public Sub Init()
            No = 0
            NoukaCode = 0
            DayStart = Date.MinValue
            DayEnd = Date.MinValue
            Zenkai = 0
            Nyukin = 0
            Kurikosi = 0
            Torihiki = 0
            Syohizei = 0
            Konkai = 0
            HanbaiTorihiki = EnumGenkin.Genkin
            SiireTorihiki = EnumGenkin.Genkin
            KazeiDankai = MyXMLData.KubunDankai
            Hasuu = MyXMLData.KubunHasuu
            Sime1 = 0
            Sime2 = 0
            Sime3 = 0
            TorihikiKazei = 0
            TorihikiKeigen = 0
            TorihikiHiKazei = 0
            SyohizeiKazei = 0
            SyohizeiKeigen = 0
            NoukaName = ""
            Zeikomi = 0
        End Sub
        ''' <summary>
        ''' Copies every field except No, which is set to 0.
        ''' </summary>
        Public Function MemberCopy() As HeaderClass
            Dim ret As New HeaderClass
            ret.No = 0
            ret.NoukaCode = NoukaCode
            ret.DayStart = DayStart
            ret.DayEnd = DayEnd
            ret.Zenkai = Zenkai
            ret.Nyukin = Nyukin
            ret.Kurikosi = Kurikosi
            ret.Torihiki = Torihiki
            ret.Syohizei = Syohizei
            ret.Konkai = Konkai
            ret.HanbaiTorihiki = HanbaiTorihiki
            ret.SiireTorihiki = SiireTorihiki
            ret.KazeiDankai = KazeiDankai
            ret.Hasuu = Hasuu
            ret.Sime1 = Sime1
            ret.Sime2 = Sime2
            ret.Sime3 = Sime3
            ret.TorihikiKazei = TorihikiKazei
            ret.TorihikiKeigen = TorihikiKeigen
            ret.TorihikiHiKazei = TorihikiHiKazei
            ret.SyohizeiKazei = SyohizeiKazei
            ret.SyohizeiKeigen = SyohizeiKeigen
            ret.NoukaName = NoukaName
            ret.Zeikomi = Zeikomi

            Return ret
        End Function
    End Class

    Public Class MeisaiClass
        ''' <summary>
        ''' One line of a side's detail list. Kubun holds an EnumSeikyuInji or EnumSiharaiInji value
        ''' that marks the line as a title, cash, bank, or sales or purchase line.
        ''' </summary>
        Public GyoNo As Integer
        Public Kubun As Short
        Public DenpyoDay As Date
        Public DenNo As Integer
        Public SyohinCode As Integer
        Public SyohinName As String
        Public Suryo As Integer
        Public Tanka As Decimal
        Public Kingaku As Integer
        Public Tekiyo As String
        Public Tani As String
        ''' <summary>
        ''' Only sales and purchase lines set ZeiKubun. Title, cash and bank lines leave it Nothing,
        ''' which CreateData_PutSikiri sends as DBNull.
        ''' </summary>
        Public ZeiKubun As Short?

        Public Sub New()
            Init()
        End Sub

        ''' <summary>
        ''' Title lines never get a date, so this returns DBNull for them when they are written.
        ''' </summary>
        Public ReadOnly Property DispDenpyoDay() As Object
            Get
                If DenpyoDay.Equals(Date.MinValue) Then
                    Return DBNull.Value
                Else
                    Return DenpyoDay
                End If
            End Get
        End Property
        Public Sub Init()
            GyoNo = 0
            Kubun = 0
            DenpyoDay = Date.MinValue
            DenNo = 0
            SyohinCode = 0
            SyohinName = ""
            Suryo = 0
            Tanka = 0
            Kingaku = 0
            Tekiyo = ""
            Tani = ""
            ZeiKubun = Nothing
        End Sub
        ''' <summary>
        ''' Unlike HeaderClass.MemberCopy, this copies every field, including GyoNo.
        ''' </summary>
        Public Function MemberCopy() As MeisaiClass
            Return New MeisaiClass() With {.GyoNo = GyoNo, _
                                           .Kubun = Kubun, _
                                           .DenpyoDay = DenpyoDay, _
                                           .DenNo = DenNo, _
                                           .SyohinCode = SyohinCode, _
                                           .SyohinName = SyohinName, _
                                           .Suryo = Suryo, _
                                           .Tanka = Tanka, _
                                           .Kingaku = Kingaku, _
                                           .Tekiyo = Tekiyo, _
                                           .Tani = Tani, _
                                           .ZeiKubun = ZeiKubun}
        End Function
    End Class
#End Region
End Class
End Namespace
