' Derived dialogs inherit this form to get owner-centred placement, start and end logging through
' MesLogPut, and F1, F12 and Escape keys routed into ButtonClicked. When the dialog is first
' shown, SetEnterEvent walks the control tree and hooks EnterEvent, so ActiveInput follows focus
' and calls ButtonSet on every change. ButtonClicked picks its branch by the button's caption
' text. The OK branch closes only when validation lets focus reach the button and CheckInput
' succeeds. OnFormClosed copies the protected result into DialogResult, so derived code should set
' result rather than DialogResult. While Progress is true, every button action is ignored.
Option Explicit On 

Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Public Class OpenFormEventArgs
  Inherits EventArgs
  ''' <summary>
  ''' Filled only by the second constructor; the parameterless one leaves it Nothing.
  ''' </summary>
  Public frm As System.Windows.Forms.Form

  Public Sub New()

  End Sub
  Public Sub New(f As System.Windows.Forms.Form)
    frm = f
  End Sub
End Class

Public Class dlgBase
  Inherits System.Windows.Forms.Form
  '------------------------------------------------------------------------------------------------------
  '  使い方
  ' 　　派生クラス内では FORM の代わりに dlgBase を使う（ collection 配下は Me のまま）
  '
  '  メンバー変数：
  '    protected result      :ダイアログリザルト（何も指定がなければ Cancel が返る）	
  '    protected first       :初回ロード判定（OnShown 実装の場合、初回のみ TRUE）
  '    protected ActiveInput :アクティブコントロール
  '
  '  アクティブコントロールを保持するためには
  '    eventhandlerにより
  ' 　   port.enter += EnterEvent
  '    宣言しなければならない。具体的には DoEvent の場合
  ' 　   SetEnterEvent(Me)
  '    SetEnterEvent(この画面)で設定する。
  '
  '  ボタンを統合する
  '    FORMに入っている ButtonOK/ButtonCancel を protested にして使う
  '    event handler の設定は不要 ButtonSet を override し
  '    オーナーからのトリガーを捉える
  '------------------------------------------------------------------------------------------------------

  '------------------------------------------------------------------
  ' 変数・列挙・イベント・コンストラクタ
  '------------------------------------------------------------------
#Region "FormInfo"
  ''' <summary>
  ''' Copied into DialogResult in OnFormClosed, so any close that does not pass through the OK
  ''' branch returns Cancel.
  ''' </summary>
  Protected result As DialogResult = System.Windows.Forms.DialogResult.Cancel
  Protected actControl As Control = Nothing	' アクティブコントロール（途中退避用）
  Protected first As Boolean = True						' 初回ロード

  Protected prgFlag As Boolean = False				' プログレスバーアクティブフラグ
  Protected getFlag As Boolean = False				' disp getting データ取得（フォーカス）メッセージ表示済フラグ

#End Region

#Region "Delegate"
  Protected Delegate Sub MesLogPutDelegate(retNo As Integer, strLog As String, strMes As String, strTitle As String)

#End Region

  Public Sub New()
    ' この呼び出しはデザイナーで必要です。
    InitializeComponent()

    ' InitializeComponent() 呼び出しの後で初期化を追加します。

  End Sub

  '------------------------------------------------------------------
  ' Body
  '------------------------------------------------------------------
#Region "protected property"

  ' ------ アクティブコントロール ------
  Protected Property ActiveInput() As Control
    Get
      ' 本来コントロール側（CANVERT FORMに持つべき）
      Return actControl
    End Get
    Set(value As Control)
      ' ButtonSet runs after the field is stored, so an override already sees the new control.
      actControl = value
      ' ボタンのEnableセット
      ButtonSet()
    End Set
  End Property
#End Region

  ' ------ プログレス中 ------
  Protected Property Progress() As Boolean
    Get
      Return prgFlag
    End Get
    Set(value As Boolean)
      prgFlag = value
      ' The message label is visible exactly while Progress is true, and Refresh repaints it at
      ' once.
      Me.LabelMsg.Visible = prgFlag
      Me.LabelMsg.Refresh()
    End Set
  End Property


#Region "protected procedure"
  ' ------ 閉じる（xボタン）時は検証を行わない ------
  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
    Dim canceled As Boolean = False

    ' WM_CLOSE, or WM_SYSCOMMAND with SC_CLOSE (&HF060), means the user is closing through the
    ' window frame or the X button.
    Select Case m.Msg
      Case &H10		' WM_CLOSE
        canceled = True
      Case &H112	' WM_SYSCOMMAND
        If m.WParam.ToInt32() = &HF060 Then canceled = True
    End Select

    If canceled Then
      ' Validation is turned off only for this message, so an invalid field cannot block closing;
      ' Finally restores the saved setting even if the base call throws.
      Dim sv As System.Windows.Forms.AutoValidate = Me.AutoValidate
      Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
      Try
        MyBase.WndProc(m)
      Finally
        Me.AutoValidate = sv
      End Try
    Else
      MyBase.WndProc(m)
    End If

  End Sub
#End Region

  ' ------ 起動（中央配置） --------------------------------------------------
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    ' Integer division centres the dialog: an owner at X=100 with width 800 and a dialog of width
    ' 400 gives X = 100 + (800-400)\2 = 300.
    If Not Me.DesignMode AndAlso Me.Owner IsNot Nothing Then
      ' 親の中央に表示
      Me.Location = New System.Drawing.Point(Me.Owner.Location.X + (Me.Owner.Width - Me.Width) \ 2, _
                                      Me.Owner.Location.Y + (Me.Owner.Height - Me.Height) \ 2)
    End If

    MyBase.OnLoad(e)
  End Sub
  ' ------ 起動イベント（run先） ------
  Protected Overrides Sub OnShown(ByVal e As EventArgs)

    If Not Me.DesignMode Then
      MesLogPut(0, "Start..", "", "開始")

      ' 全てのEnterイベントを設定
      Me.ButtonCancel.Focus()
      ' Enter handlers are attached only after this focus move, so it does not set ActiveInput.
      SetEnterEvent(Me)

    End If
    MyBase.OnShown(e)

  End Sub

  ' ------ クロース前イベント(画面チェック) ------
  Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
    ' When closing is already cancelled, the base handler and its FormClosing subscribers are
    ' skipped.
    If Not e.Cancel Then
      MyBase.OnFormClosing(e)
      If Not Me.DesignMode Then
        ' 終了時処理（必要なし）
      End If
    End If
  End Sub

  ' ------ 閉じた ------
  Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
    If Not Me.DesignMode Then
      MesLogPut(0, "End..", "", "終了")
    End If
    Me.DialogResult = result
    MyBase.OnFormClosed(e)
  End Sub

#Region "keydown"
  ' ------ キーが押された -（トリガー判断）------
  ' IsInputKey は オーバーライド可能（初期設定は矢印のみ TRUE（それ以外は例でアサイン））
  ' KeyDown は Static = 常に捕まえる 記録静的ファンクション（発生時なにかする）
  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    If Not Me.DesignMode Then

      ' Escape always cancels, but F1 and F12 act only while their button is enabled; otherwise
      ' the key falls through to the base handler.
      Select Case e.KeyCode
        Case Keys.Escape
          ButtonClicked(Nothing)
          Exit Sub
        Case Keys.F1
          If ButtonOK.Enabled Then
            ButtonClicked(ButtonOK)
            Exit Sub
          End If
        Case Keys.F12
          If Me.ButtonCancel.Enabled Then
            ButtonClicked(Me.ButtonCancel)
            Exit Sub
          End If
      End Select
    End If
    MyBase.OnKeyDown(e)

  End Sub
#End Region

  ' ------ 入力チェック ------
  Protected Overridable Function CheckInput() As RetCode
    ' The default always succeeds; an override returns any other code to keep the dialog open.
    Return RetCode.Success
  End Function
  ' ------ ボタン処理 ------
  Protected Overridable Sub ButtonSet()

  End Sub

  'OK Cancel Or Escapeキーの時btnにはnothingがくる
  Protected Overridable Sub ButtonClicked(btn As Button)
    ' With no button the key stays "", so the Escape key reaches the cancel branch.
    Dim key As String = ""

    If Progress Then
      Exit Sub
    End If

    If Not btn Is Nothing Then
      key = btn.Text
      btn.Focus()
    End If

    Select Case key
      ' Branches match the caption text exactly, so renaming a button's caption silently disables
      ' it here.
      Case "[F1]実行"
        ' 検証真の時のみ終了
        Me.Validate()
        ' If the previous control's validation is cancelled, focus stays there, so this check
        ' closes only when validation let focus reach the button.
        If Me.ActiveControl.Equals(btn) Then
          If CheckInput() = RetCode.Success Then
            ' --- 戻りリザルトセット ---
            result = DialogResult.OK
            Me.Close()
          End If
        End If

      Case "[F12]終了", "", Nothing
        ' 検証無しに終了
        ' --- 戻りリザルトセット ---
        result = DialogResult.Cancel
        Me.Close()

      Case Else
        ' なにもしない
        Exit Sub
    End Select

  End Sub

#Region "process"

  ' ------ メッセージ・ログ ------
  Protected Sub MesLogPut(retNo As Integer, strLog As String, strMes As String, strTitle As String)

    ' BeginInvoke queues the same call onto the UI thread without waiting, so a worker thread
    ' continues at once.
    If Me.InvokeRequired Then
      ' INVOKE(delgate)
      BeginInvoke(New MesLogPutDelegate(AddressOf MesLogPut), New Object() {retNo, strLog, strMes, strTitle})
    Else
      ' INVOKE不要
      If strLog <> "" Then LogPut(Me.Text, String.Format("<{0}>{1}", strTitle, strLog))
      ' MesDisp gets its kind from the return number cast to RetCode; the form then repaints.
      If strMes <> "" Then MesDisp(GetMesKubun(CType(retNo, RetCode)), strMes, strTitle) : Me.Refresh()
    End If

  End Sub
#End Region

#Region "private procedure"

#Region "setenterevent"
  ' ------ ENTERイベント付加 ------
  Protected Sub SetEnterEvent(con As Control)
    Dim dat As System.Windows.Forms.DataGridView

    '自身のForm以外の場合に処理

    '子画面がある場合アクティブコントロールだと見てしまうので
    If Not con.TopLevelControl.Equals(con) Then
      'Can select = true and tabstop = true
      If con.CanSelect AndAlso con.TabStop Then
        ' Only controls that can take focus and are tab stops are tracked. The top-level form
        ' itself is skipped so that a child screen is not mistaken for the active input.
        AddHandler con.Enter, AddressOf EnterEvent
      End If

      If TypeOf con Is DataGridView Then
        dat = DirectCast(con, DataGridView)
        ' ヘッダーフォント設定
        Dim defaultFont = dat.ColumnHeadersDefaultCellStyle.Font
        ' The header font is set to 9.75 pt, keeping the original family and style.
        Dim newFont = New Font(defaultFont.FontFamily, 9.75F, defaultFont.Style)
        dat.ColumnHeadersDefaultCellStyle.Font = newFont
      End If
    End If

    ' 子ルーチン
    If con.HasChildren Then
      ' Recursion reaches nested containers; the form's own children are processed even though the
      ' form is skipped.
      For Each subCon As Control In con.Controls
        SetEnterEvent(subCon)
      Next
    End If

  End Sub
#End Region

#End Region




#Region "event"
  ' ------ クリックイベント ------
  Private Sub Button_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click, ButtonOK.Click
    ' DirectCast throws for a sender that is not a Button; only the two buttons are wired here.
    Dim btn As Button = DirectCast(sender, Button)
    ButtonClicked(btn)
  End Sub

  Private Sub EnterEvent(sender As Object, e As EventArgs)
    ' Assigning through the property, not the field, makes ButtonSet run on every focus change.
    ActiveInput = DirectCast(sender, Control)
  End Sub
#End Region


End Class
End Namespace
