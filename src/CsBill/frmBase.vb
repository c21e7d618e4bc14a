' Base form for screens with twelve function buttons. F1–F12 press the matching button, and Escape
' or a button captioned "終了" or left blank closes the form. When the form is first shown it logs,
' disables unlabelled buttons, hooks Enter on every focusable descendant to track the current and
' previous input, and starts a timer that refreshes the clock and progress dots. Derived forms
' override ButtonClicked, ButtonSet and DispTime, and ButtonSet runs on every focus change. While
' the lock-guarded Progress flag is on, button handling and closing are both refused.
Option Explicit On
Imports System.Windows.Forms
Imports System.Drawing
Namespace CsBill
Public Class frmBase
    ''' <summary>
    ''' Has the same signature as MesLogPut so that method can re-post itself onto the UI thread.
    ''' </summary>
    Protected Delegate Sub MesLogPutDelegate(ByVal retNo As Integer, ByVal strLog As String, ByVal strMes As String, ByVal strTitle As String)
    '画面遷移イベント
    Public Event OpenForm(ByVal sender As Object, ByVal e As OpenFormEventArgs)
    '画面終了結果
    Protected result As DialogResult = DialogResult.OK
    'アクティブインプットわいん
    Protected actControl As Control = Nothing
    Protected ReadOnly Property FocusInput() As Control
        Get
            '戻り値宣言
            Dim ret As Control
            ' When a button holds focus, for example after a click, this returns the input focused
            ' before it, so button handlers work on the field the user was editing.
            If ActiveInput IsNot Nothing AndAlso TypeOf ActiveInput Is Button AndAlso Not PreviousInput Is Nothing Then
                ret = PreviousInput
            Else
                ret = ActiveInput
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The setter calls ButtonSet on every change, letting derived forms enable or disable buttons
    ''' for each focused control.
    ''' </summary>
    Protected Property ActiveInput() As Control
        Get
            Return actControl
        End Get
        Set(ByVal value As Control)
            actControl = value
            ButtonSet()
        End Set
    End Property
    '前回アクティブインプットわいん
    Protected preControl As Control = Nothing
    Protected Property PreviousInput() As Control
        Get
            Return preControl
        End Get
        Set(ByVal value As Control)
            preControl = value
        End Set
    End Property
    'フォーム遷移わいん
    Protected Sub OnOpenForm(ByVal frm As Form)
        'イベント引数作成
        Dim e = New OpenFormEventArgs(frm)
        'イベント実行
        RaiseEvent OpenForm(Me, e)
    End Sub
    '初回表示表示の時のわいん
    Protected first As Boolean = True
    '終了画面表示フラグわいん（取得）
    Protected getFlag As Boolean = False
    '終了画面表示フラグわいん
    Protected endFlag As Boolean = True
    '進捗画面表示フラグわいん
    Protected prgFlag As Boolean = False
    ''' <summary>
    ''' Lock object that the Progress getter and setter use for prgFlag, prgTitle and prgCount.
    ''' </summary>
    Protected prgSync As New Object
    Protected prgTitle As String = ""
    Protected prgCount As Integer = 0
    Protected Property Progress() As Boolean
        Get
            Dim ret As Boolean
            SyncLock prgSync
                ret = prgFlag
            End SyncLock
            Return ret
        End Get
        Set(ByVal value As Boolean)
            SyncLock prgSync
                prgFlag = value
                ' Turning progress on keeps the label's current text as the base title and
                ' restarts the dot count. The label is visible only while progress is on.
                If prgFlag Then
                    prgTitle = LabelMsg.Text
                    prgCount = 0
                End If
                LabelMsg.Visible() = prgFlag
                LabelMsg.Refresh()
            End SyncLock

        End Set
    End Property
    Protected WriteOnly Property SetTimer() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                ' The first tick comes after 100 ms, and Timer_Tick then switches the interval to
                ' 1000.
                TimeTimer.Interval = 100
                TimeTimer.Start()
            Else
                TimeTimer.Stop()
            End If
        End Set
    End Property
    '×ボタン押した時の処理を禁止するわいん
    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim flag As Boolean = False
        Select Case m.Msg
            Case 16
                'WM_CLOSE
                flag = True
            Case 274
                'WM_SYSCOMMAND
                If m.WParam.ToInt32() = 61536 Then
                    flag = True
                End If
        End Select
        ' For close messages, validation is switched off only during base handling, so a failing
        ' validator cannot stop the form from reaching OnFormClosing. Finally restores the old
        ' mode even if handling throws.
        If flag Then
            Dim bkv As System.Windows.Forms.AutoValidate = Me.AutoValidate
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Try
                MyBase.WndProc(m)
            Finally
                Me.AutoValidate = bkv
            End Try
            Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        If Not Me.DesignMode Then
            Me.MesLogPut(0, "Start..", "", "開始")
            Dim cont As Control
            ' Looks only at direct children, so buttons inside containers are not disabled here.
            For Each cont In Me.Controls
                If TypeOf (cont) Is Button Then
                    If cont.Text = "" Then
                        cont.Enabled = False
                    End If
                End If
            Next
            Me.Text = Me.Text & String.Format("  -<ver.{0}>-", ElreNix.DalbedexFuncClass.MyEXEVersion)

            Me.Button12.Focus()

            ' Hooks Enter on the whole control tree before the timer and common display start.
            Me.SetEnterEvent(Me)
            Me.SetTimer = True
            Me.DispCommon()
        End If
        Call MyBase.OnShown(e)
    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not Me.DesignMode Then
            ' The timer is paused while closing so ticks do not update labels under the
            ' confirmation dialog. The confirmation appears only after derived code sets both
            ' first and endFlag to False, since both default to True.
            Me.SetTimer() = False
            '終了時処理
            If Me.Progress Then
                '進捗中
                e.Cancel = True
            ElseIf Not first AndAlso Not endFlag AndAlso ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.QuesYes, "終了してよろしいですか？", "終了確認") <> Windows.Forms.DialogResult.Yes Then
                '終了確認で、はいが押されなかった時
                e.Cancel = True

                '検証失敗したフォーカスの戻す
                Me.Validate()
                ' After a refused close, Validate runs, and if a button was left focused, focus
                ' goes back to the tracked input.
                If TypeOf (Me.ActiveControl) Is Button AndAlso Me.ActiveInput IsNot Nothing Then
                    Me.ActiveInput.Focus()
                End If
            End If
        End If
        If e.Cancel Then
            ' A cancelled close restarts the timer and skips the base handler, so FormClosing
            ' subscribers never see it.
            Me.SetTimer = True
            Exit Sub
        Else
            MyBase.OnFormClosing(e)
        End If
    End Sub
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        If Not Me.DesignMode Then
            Me.MesLogPut(0, "End..", "", "終了")
        End If
        ' Copies the result field (OK unless changed) into DialogResult so the caller of
        ' ShowDialog receives it.
        DialogResult = result
        MyBase.OnFormClosed(e)
    End Sub
    'ファンクションキーでのボタン処理わいん
    Protected Overloads Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If Not Me.DesignMode Then
            Select Case e.KeyCode
                Case Keys.F1, Keys.F2, Keys.F3, Keys.F4, Keys.F5, Keys.F6, Keys.F7, Keys.F8, Keys.F9, Keys.F10, Keys.F11, Keys.F12
                    ' Every F-key is consumed even when its button is disabled, so it never
                    ' reaches the focused control or the base handler.
                    e.Handled = True
                    e.SuppressKeyPress = True
                    Select Case e.KeyCode
                        Case Keys.F1
                            If Button1.Enabled Then Me.ButtonClicked(Button1)
                        Case Keys.F2
                            If Button2.Enabled Then Me.ButtonClicked(Button2)
                        Case Keys.F3
                            If Button3.Enabled Then Me.ButtonClicked(Button3)
                        Case Keys.F4
                            If Button4.Enabled Then Me.ButtonClicked(Button4)
                        Case Keys.F5
                            If Button5.Enabled Then Me.ButtonClicked(Button5)
                        Case Keys.F6
                            If Button6.Enabled Then Me.ButtonClicked(Button6)
                        Case Keys.F7
                            If Button7.Enabled Then Me.ButtonClicked(Button7)
                        Case Keys.F8
                            If Button8.Enabled Then Me.ButtonClicked(Button8)
                        Case Keys.F9
                            If Button9.Enabled Then Me.ButtonClicked(Button9)
                        Case Keys.F10
                            If Button10.Enabled Then Me.ButtonClicked(Button10)
                        Case Keys.F11
                            If Button11.Enabled Then Me.ButtonClicked(Button11)
                        Case Keys.F12
                            If Button12.Enabled Then Me.ButtonClicked(Button12)
                    End Select
                    Exit Sub
                Case Keys.Escape
                    ' Nothing has no caption, so ButtonClicked treats it like "終了" and closes.
                    Me.ButtonClicked(Nothing)
                    Exit Sub
            End Select
        End If
        MyBase.OnKeyDown(e)
    End Sub
    ''' <summary>
    ''' Nothing happens while Progress is on. Captions lose their line breaks before matching, so a
    ''' two-line "終" + vbCrLf + "了" still closes. Overrides can call this base version to keep the
    ''' close handling.
    ''' </summary>
    Protected Overridable Sub ButtonClicked(ByVal btn As Button)
        If Not Me.Progress Then
            Dim str As String = ""
            If Not btn Is Nothing Then
                str = Replace(btn.Text, vbCrLf, "")
                ' Moves focus as a mouse click would, so an F-key press also validates the field
                ' being left and EnterEvent records the button.
                btn.Focus()
            End If
            Select Case str
                Case "終了", ""
                    Me.Close()
            End Select
        End If

    End Sub
    Protected Overridable Sub ButtonSet()
    End Sub
    Protected Sub DispCommon()
    End Sub
    Protected Overridable Sub DispTime()
        Dim d As Date = Now()
        ' The brackets hold the abbreviated day name for the current culture.
        Me.LabelDate.Text = String.Format("現在日時：{0:yyyy-MM-dd[ddd] HH:mm}", d)
    End Sub
    Protected Sub MesLogPut(ByVal retNo As Integer, ByVal strLog As String, ByVal strMes As String, ByVal strTitle As String)
        ' BeginInvoke posts without waiting, so a worker thread is not blocked while a message box
        ' is open.
        If Me.InvokeRequired Then
            '別スレッド
            Me.BeginInvoke(New MesLogPutDelegate(AddressOf MesLogPut), New Object() {retNo, strLog, strMes, strTitle})
        Else
            'UIスレッド
            If strLog <> "" Then
                ' The LabelSyori text is passed as the first argument, and the title is wrapped in
                ' angle brackets ahead of the log text.
                ElreNix.DalbedexFuncClass.LogPut(Me.LabelSyori.Text, String.Format("<{0}>{1}", strTitle, strLog))
            End If
            If strMes <> "" Then
                ' retNo is cast to RetCode to choose the message kind.
                ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.GetMesKubun(CType(retNo, ElreNix.DalbedexFuncClass.RetCode)), strMes, strTitle)
                Me.Refresh()
            End If
        End If
    End Sub
    Protected Sub InvokeClose()
        ' Posts Close to the UI message queue, so any thread may call it and closing runs after
        ' the current handler returns.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    '全部のコントロールにぶら下げ
    Protected Sub SetEnterEvent(ByVal con As Control)
        ' The form itself is skipped, while the recursion below still reaches all of its
        ' descendants.
        If Not con.TopLevelControl.Equals(con) Then
            If con.CanSelect AndAlso con.TabStop Then
                AddHandler con.Enter, AddressOf Me.EnterEvent

            End If
            If TypeOf con Is DataGridView Then
                Dim DataGridView1 As DataGridView = CType(con, DataGridView)
                Dim f1 As Font = DataGridView1.ColumnHeadersDefaultCellStyle.Font
                ' Forces the grid's header font to 9.75 points but keeps its family and style.
                Dim f2 As New Font(f1.FontFamily, 9.75F, f1.Style)
                DataGridView1.ColumnHeadersDefaultCellStyle.Font = f2
            End If
        End If
        If con.HasChildren Then
            For Each ctl As Control In con.Controls
                Me.SetEnterEvent(ctl)
            Next ctl
        End If
    End Sub
    Private Sub EnterEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The old input must be saved first, because setting ActiveInput runs ButtonSet, which may
        ' read both properties.
        PreviousInput = ActiveInput
        ActiveInput = CType(sender, Control)
    End Sub

    '子フォームのアクティブ化
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' When this form owns other forms, activation is handed to the first of them so it stays
        ' in front. Otherwise the timer is restarted if it was stopped.
        If Me.OwnedForms.Count > 0 Then
            Me.OwnedForms(0).Activate()
        ElseIf Not Me.TimeTimer.Enabled() Then
            Me.SetTimer = True
        End If
    End Sub
    Private Sub Form_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Dim sf() As Form = Me.OwnedForms
        ' The timer pauses only when this form owns at least one form at the time it is
        ' deactivated.
        If sf.Length > 0 Then
            Me.SetTimer = False
        End If
    End Sub
    Protected Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click, Button12.Click
        Dim btn As Button = CType(sender, Button)
        Me.ButtonClicked(btn)
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeTimer.Tick
        ' Stopping while the tick runs lets the interval change from 100 to 1000 and stops ticks
        ' from piling up.
        Me.TimeTimer.Stop()
        Me.TimeTimer.Interval = 1000
        Me.DispTime()
        If Me.LabelMsg.Visible() Then
            Me.prgCount += 1
            If Me.prgCount > 5 Then
                ' The count runs 1 to 5, then 6 wraps to 0, so the label shows the title with one
                ' to five dots and then none.
                Me.prgCount -= 6
            End If
            Me.LabelMsg.Text = Me.prgTitle & StrDup(Me.prgCount, "・")
            Me.LabelMsg.Refresh()
        End If
        Me.TimeTimer.Start()
    End Sub
End Class
End Namespace
