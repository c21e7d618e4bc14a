' Dialog that collects the settings for a CSV import: date, account, year, description and file
' path. The caller fills KozaData, and the Shown event then calls Init(False), which binds the
' accounts to the combo box and resets the other fields. The 選択 button opens a file picker, and
' the OK path runs CheckInput. CheckInput checks every required field, shows one combined warning,
' and focuses the first bad control; if all pass, it copies the control values into the Input*
' properties. Each Input* setter also writes its value back to its control, and FormClosing logs
' the committed values when the result is OK.
Imports ElreNix
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Public Class frmKoza_Input
    Inherits CsBill.dlgBase

    '変数定義ヘッダ
#Region "変数定義"

    ''' <summary>
    ''' These fields hold only values committed through the Input* setters, so they can differ from
    ''' what the controls show until CheckInput succeeds.
    ''' </summary>
    Private execDay As Date                  '実行日付
    Private execKoza As Integer              '口座
    Private execNen As Short                 ' 年
    Private execTekiyo As String             '摘要
    Private execFile As String               'CSVファイル名

    '口座情報クラス用配列
    Private aryKoza As New List(Of CsBillKozaClass)

#End Region


    '口座情報
    Public Property KozaData() As List(Of CsBillKozaClass)
        Get
            Return aryKoza
        End Get
        Set(ByVal value As List(Of CsBillKozaClass))
            ' Assigning appends to the existing list instead of replacing it, and SetCombo reads
            ' the list when Init(False) runs, so assign once before the form is shown.
            aryKoza.AddRange(value)
        End Set
    End Property

    '実行日付
    Public Property InputDay() As Date
        Get
            Return execDay
        End Get
        Set(ByVal value As Date)
            execDay = value
            '画面上のコントロールを更新
            LDateTimePicker1.Value = execDay
        End Set
    End Property

    '口座
    Public Property InputKoza() As Integer
        Get
            Return execKoza
        End Get
        Set(ByVal value As Integer)
            ' Setting SelectedValue looks up the bound item whose Data matches the account id, so
            ' SetCombo must already have bound the list.
            execKoza = value
            '画面上のコントロールを更新
            LComboBox1.SelectedValue = execKoza
        End Set
    End Property

    '年
    Public Property InputNen() As Short
        Get
            Return execNen
        End Get
        Set(ByVal value As Short)
            ' The "#" format turns zero into empty text, so a year of 0 shows a blank box, which
            ' CheckInput then rejects.
            execNen = value
            '画面上のコントロールを更新
            LTextBox1.Text = execNen.ToString("#")
        End Set
    End Property

    '摘要
    Public Property InputTekiyo() As String
        Get
            Return execTekiyo
        End Get
        Set(ByVal value As String)
            execTekiyo = value
            '画面上のコントロールを更新
            LTextBox2.Text = execTekiyo
        End Set
    End Property

    'CSVファイル名
    Public Property InputFile() As String
        Get
            Return execFile
        End Get
        Set(ByVal value As String)
            execFile = value
            '画面上のコントロールを更新
            LTextBox3.Text = execFile
        End Set
    End Property

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="load">フォームロード時はTrue</param>
    ''' <remarks></remarks>
    Private Sub Init(ByVal load As Boolean)
        ' Setup runs only from the Shown handler; it also clears first, which lets
        ' TextBox_Validating start doing its work.
        If Not load Then
            '入力コンボリスト設定
            SetCombo()
            'データ初期値設定
            InitData(ClearState.All)
            '初期処理済
            first = False
            LDateTimePicker1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    ''' <param name="kub">クリア区分</param>
    ''' <remarks></remarks>
    Private Sub InitData(ByVal kub As ClearState)
        ' The reset runs for ClearState.All and for any ClearState value ordered before it.
        If kub <= ClearState.All Then
            '本日日付
            InputDay = SysDate()
            ' The default year comes from the same system date as the default date.
            InputNen = SysDate.Year
            InputTekiyo = ""
            InputFile = ""
        End If
    End Sub

    ''' <summary>
    ''' 口座リスト設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCombo()
        ' A fresh list is built on each call, pairing each account name for display with its
        ' AccountID as the value.
        Dim comboBox1DataList As List(Of LComboData) = New List(Of LComboData)()

        '口座情報が指定されていない場合は空リストを表示
        If Not (KozaData Is Nothing) Then
            For Each koza As CsBillKozaClass In KozaData
                comboBox1DataList.Add(New LComboData(koza.AccountName, koza.AccountID))
            Next
        End If

        With LComboBox1
            ' Binding Data as the value member makes SelectedValue return the AccountID, which
            ' CheckInput copies into InputKoza.
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            .DataSource = comboBox1DataList
        End With
    End Sub

    '#################################################################
    'システム名　：CSV読込ダイアログ
    'モジュール名：ファイル選択処理
    '*GAIYO*
    ' 機能
    '   選択ボタン押下時の処理（ファイル選択処理）
    '#################################################################
    Private Sub SelectFile()
        'ダイアログを生成する
        Using inputFileDialog As New OpenFileDialog
            '上部に表示される説明テキストを指定する
            inputFileDialog.Title = "読み込むCSVファイルを指定して下さい。"
            '[ファイルの種類]に表示される選択肢を指定する
            inputFileDialog.Filter = _
                "csvファイル(*.csv)|*.csv|全てのファイル(*.*)|*.*"
            '[ファイルの種類]ではじめに選択されるものを指定する
            inputFileDialog.FilterIndex = 1
            'ダイアログを表示する
            If inputFileDialog.ShowDialog(Me) = DialogResult.OK Then
                ' Only the text box changes here; InputFile is set only when CheckInput succeeds.
                ' Cancelling leaves the previous text as it was.
                LTextBox3.Text = inputFileDialog.FileName
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <remarks>必要に応じてオーバーライド</remarks>
    ''' <returns>チェック結果</returns>
    Protected Overrides Function CheckInput() As RetCode
        ' Every check runs even after an earlier failure, so all messages are collected. focusItem
        ' keeps the first failing control in the order date, account, year, file.
        Dim ret As RetCode = RetCode.Success
        'メッセージ
        Dim message As New List(Of String)
        'フォーカス項目
        Dim focusItem As Control = Nothing

        'チェック処理
        'CSV読込日付
        If LDateTimePicker1.Value Is Nothing Then
            'ブランクチェック
            ret = RetCode.Err
            'エラーメッセージ
            message.Add("CSV読込日付を指定して下さい。")
            '１項目目のエラーの場合、フォーカスセット
            If focusItem Is Nothing Then
                focusItem = LDateTimePicker1
            End If
        End If

        '口座
        If LComboBox1.SelectedValue Is Nothing Then
            'ブランクチェック
            ret = RetCode.Err
            'エラーメッセージ
            message.Add("口座を指定して下さい。")
            '１項目目のエラーの場合、フォーカスセット
            If focusItem Is Nothing Then
                focusItem = LComboBox1
            End If
        End If

        ' 年
        If StrToL(LTextBox1.Text) <= 0 Then
            'ブランクチェック
            ret = RetCode.Err
            'エラーメッセージ
            message.Add("年を指定して下さい。")
            '１項目目のエラーの場合、フォーカスセット
            If focusItem Is Nothing Then
                ' Reached when the year text converts to zero or less, for example the empty text
                ' that the "#" format gives for zero.
                focusItem = LTextBox1
            End If
        End If

        'CSVファイル
        If String.IsNullOrEmpty(Trim(LTextBox3.Text)) Then
            'ブランクチェック
            ret = RetCode.Err
            'エラーメッセージ
            message.Add("CSVファイルを指定して下さい。")
            '１項目目のエラーの場合、フォーカスセット
            If focusItem Is Nothing Then
                focusItem = LTextBox3
            End If
        End If

        'エラーがあればメッセージを表示
        If message.Count > 0 Then
            'エラーメッセージを全て表示する
            MesDisp(MesKubun.Warning, String.Join(vbCrLf, message.ToArray()), "入力エラー")
        End If

        ' The description has no check, so an empty 摘要 is accepted.
        If ret <> RetCode.Success Then
            '入力エラーの場合はコントロールにフォーカス
            If focusItem IsNot Nothing Then
                focusItem.Focus()
            Else
                ActiveInput.Focus()
            End If
        Else
            '入力画面 -> 変数
            InputDay = LDateTimePicker1.Value
            ' SelectedValue is an Object, and it is converted to Integer when assigned.
            InputKoza = LComboBox1.SelectedValue
            InputNen = StrToL(LTextBox1.Text)
            InputTekiyo = LTextBox2.Text
            ' The path is trimmed again, so the stored value has no surrounding spaces even if the
            ' box's Validating step never ran.
            InputFile = Trim(LTextBox3.Text)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' ボタンクリック
    ''' </summary>
    ''' <param name="btn">ボタンオブジェクト</param>
    ''' <remarks></remarks>
    Protected Overrides Sub ButtonClicked(ByVal btn As Button)
        ' Clicks are ignored while Progress is set.
        If Not Progress Then
            Dim btnStr As String = ""
            If btn IsNot Nothing Then
                ' Moving focus to the button makes the text box being left raise its Validating
                ' event first.
                btn.Focus() 'フォーカス取得で入力チェック発生
                ' Line breaks are removed from the caption, so a caption split over two lines
                ' still matches "選択".
                btnStr = Replace(btn.Text, vbCrLf, "")
            End If
            Select Case btnStr
                Case "選択"
                    Me.Validate() 'フォーカス取得で入力チェック発生
                    ' -> 取得後クリックイベントが発生する
                    If Me.ActiveControl.Equals(btn) Then
                        SelectFile()
                    End If
                    ' Focus returns to the file box, so leaving it later runs its trim in
                    ' TextBox_Validating.
                    LTextBox3.Focus()
                Case Else
                    ' Any other caption, such as an OK or cancel button, goes to the base class.
                    MyBase.ButtonClicked(btn)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Init ignores True, so on load nothing is set up yet; binding and defaults wait for
        ' Shown.
        Init(True)
    End Sub

    ''' <summary>
    ''' フォームシェイプイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Init(False)
    End Sub

    Private Sub frm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Logging happens only on OK, and it logs the values CheckInput committed, not the raw
        ' control text.
        If Me.result = Windows.Forms.DialogResult.OK Then
            '正常終了ログ出力
            Dim msg As String
            ' The date is written as yyyy/MM/dd, for example 2024/04/01.
            msg = String.Format("日付=[{0:yyyy/MM/dd}],口座=[{1}],年=[{2}],摘要=[{3}],ﾌｧｲﾙ名=[{4}]", _
                                InputDay, _
                                InputKoza, _
                                InputNen, _
                                InputTekiyo, _
                                InputFile)

            MesLogPut(0, msg, "", "実行終了")
        End If
    End Sub

    ''' <summary>
    ''' ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LButton_Click(sender As Object, e As System.EventArgs) Handles LButton1.Click
        ' Only LButton1 is wired here, so sender is always that button.
        Dim btn As Button = sender
        ButtonClicked(btn)
    End Sub

    ''' <summary>
    ''' TextBoxのバリデートイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles LTextBox1.Validating, _
                                                                                                         LTextBox2.Validating, _
                                                                                                         LTextBox3.Validating
        ' Nothing runs until Init(False) has cleared first.
        If Not first Then 'イニシャル時は処理をしない
            'イベントの発生したコントロールを取得
            Dim ctl As LTextBox = sender

            ' A non-empty ErrorMessage means the box's own check failed. The warning is shown only
            ' when Progress is not set, and focus is put back on the box either way.
            If ctl.ErrorMessage <> "" Then
                '入力チェックエラーの場合、エラーメッセージ表示
                If Not Progress Then
                    MesDisp(MesKubun.Warning, ctl.ErrorMessage, "入力エラー")
                End If
                'フォーカス設定
                ctl.Focus()
            Else
                If Not Progress Then
                    '入力エラーでない場合、項目ごとに整形
                    Dim itemNum As Integer
                    ' The field number comes from the control name, so "LTextBox2" gives 2;
                    ' renaming a box changes which case runs.
                    itemNum = StrToL(Replace(ctl.Name, "LTextBox", ""))

                    Select Case itemNum
                        Case 1 '年
                            'number
                            Dim kbnNum As Integer = StrToL(ctl.Text)
                            ' For example "0012" becomes 12 and then "12", while "0" becomes empty
                            ' text.
                            ctl.Text = kbnNum.ToString("#")
                        Case 2 '摘要
                            '指定文字長でカット
                            Dim checkStr As String = MojiCut(ctl.Text, ctl.MaxLength, False)
                            'テキストボックスにセット
                            ctl.Text = checkStr
                        Case 3 'CVSファイル名
                            'Trim
                            Dim tmp As String = Trim(ctl.Text)
                            ' Trimming here means the path shown is the same path CheckInput
                            ' stores.
                            ctl.Text = tmp
                    End Select
                End If
            End If
        End If
    End Sub

End Class
End Namespace
