' Provides a base selection dialog that shows rows in a read-only grid and returns the row the
' user picks. A subclass calls InitializeDialog with its grid and binding source; after that, the
' record count drives whether the OK button is enabled. OK clicks, F1, Enter and double-clicks in
' the grid all lead to ButtonClicked, which stores the current row and sets the result. Escape,
' F12 and Cancel lead to the same method and close with Cancel. The stored result becomes the
' form's DialogResult only when the form closes.
Option Strict On
Option Explicit On 
Imports ElreNix
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Public Class dlgSelBase
    'Progress     'メッセージ表示
    '  MesLogPut   'メッセージログ出力
    'ButtonSet  'ボタンの状態設定
    'ButtonClicked  'ボタンイベント処理
    'InitializeDialog 初期処理（運用中に実行されてる）OnLoad時に実行しない

    '定数、変数
    Protected Enum TableNo            'データテーブル
        Data
    End Enum

    '委譲
    Protected Delegate Sub MesLogPutDelegate(ByVal retNo As Integer, ByVal strLog As String, ByVal strMes As String, ByVal strTitle As String)

    ''' <summary>
    ''' Starts as Cancel, so closing the dialog by any path that never sets OK returns Cancel.
    ''' </summary>
    Protected result As DialogResult = DialogResult.Cancel

    Protected actControl As Control = Nothing
    'データ一覧 グリッド
    Protected sanBindingSource As BindingSource
    'データ一覧 グリッド
    Protected sanDataGrid As LReadonlyDataGridView

    ''' <summary>
    ''' While the Progress flag is set, button clicks, grid command keys and grid double-clicks are
    ''' all ignored.
    ''' </summary>
    Protected first As Boolean = True '起動後
    Protected prgFlag As Boolean = False
    Protected getFlag As Boolean = False
    Protected selData As DataRow = Nothing
    Public Property SelectData() As DataRow
        Get
            Return selData
        End Get
        Set(ByVal value As DataRow)
            selData = value
        End Set
    End Property

    '選択中のコントロール
    Protected Property ActiveInput() As Control
        Get
            Return actControl
        End Get
        Set(ByVal value As Control)
            actControl = value
            ButtonSet()
        End Set
    End Property
    'メッセージ表示
    Protected Property Progress() As Boolean
        Get
            Return prgFlag
        End Get
        Set(ByVal value As Boolean)
            ' Refresh repaints the label at once, so it shows even while a long operation blocks
            ' the message loop.
            prgFlag = value
            LabelMsg.Visible = prgFlag
            LabelMsg.Refresh()
        End Set
    End Property
    Protected ReadOnly Property DataCount() As Integer
        Get
            Dim cnt As Integer = 0
            ' Before InitializeDialog has run, the count is 0, which keeps the OK button disabled.
            If sanBindingSource Is Nothing = False Then
                cnt = sanBindingSource.Count
            End If
            Return cnt
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If Me.DesignMode = False AndAlso Me.Owner Is Nothing = False Then
            ' Centres the dialog on its owner using integer division. For example, an owner at
            ' X=100 with width 800 and a dialog 400 wide gives X = 100 + 200 = 300.
            Me.Location = New Point( _
              Me.Owner.Location.X + (Me.Owner.Width - Me.Width) \ 2, _
              Me.Owner.Location.Y + (Me.Owner.Height - Me.Height) \ 2)
        End If
        MyBase.OnLoad(e)
    End Sub
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        If Me.DesignMode = False Then
            MesLogPut(RetCode.Success, "Start..", "", "開始")
            ' Hooking runs only once, at first show, so controls added later get no Enter handler.
            ButtonCancel.Focus()
            SetEnterEvent(Me)
        End If
        MyBase.OnShown(e)
    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If e.Cancel = False Then
            MyBase.OnFormClosing(e)
            If Me.DesignMode = False Then
            End If
        End If
    End Sub
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        If Me.DesignMode = False Then
            MesLogPut(RetCode.Success, "End..", "", "終了")
        End If
        ' Copies the chosen result into DialogResult so the caller of ShowDialog receives OK or
        ' Cancel.
        Me.DialogResult = result
        MyBase.OnFormClosed(e)
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.DesignMode = False Then
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Passing Nothing makes ButtonClicked see an empty text, which takes the
                    ' cancel branch.
                    ButtonClicked(Nothing)
                    Exit Sub
                Case Keys.F1
                    If ButtonOK.Enabled = True Then
                        ButtonClicked(ButtonOK)
                        Exit Sub
                    End If
                Case Keys.F12
                    If ButtonCancel.Enabled = True Then
                        ButtonClicked(ButtonCancel)
                        Exit Sub
                    End If
            End Select
        End If
        MyBase.OnKeyDown(e)
    End Sub
    ''' <summary>
    ''' Must be called before the grid's Enter, function-key and double-click handling takes effect.
    ''' </summary>
    Protected Sub InitializeDialog(ByVal grd As LReadonlyDataGridView, ByVal bds As BindingSource)
        sanBindingSource = bds
        sanDataGrid = grd
        AddHandler sanDataGrid.CmdKeyEvent, AddressOf DataGridView_CmdKeyEvent
        AddHandler sanDataGrid.CellDoubleClick, AddressOf DataGridView_CellDoubleClick
    End Sub
    '件数表示
    Protected Sub DispCount()
        ' The #,##0 format groups thousands and never leaves the number blank. For example, 1234
        ' displays as "全 1,234 件" and 0 displays as "全 0 件".
        LabelCnt.Text = String.Format("全 {0:#,##0} 件", DataCount)
        ButtonSet()
    End Sub
    'ボタンの状態設定
    Protected Overridable Sub ButtonSet()
        If DataCount > 0 Then
            ButtonOK.Enabled = True
        Else
            ButtonOK.Enabled = False
        End If
    End Sub
    Protected Overridable Sub ButtonClicked(ByVal btn As Button)
        If Progress = True Then Exit Sub
        Dim val As String = ""
        If Not btn Is Nothing Then
            val = btn.Text
            btn.Focus()
        End If
        ' Branches are chosen by the button's caption, so renaming a caption changes which action
        ' it triggers.
        Select Case val
            Case "[F1]選択"
                If sanBindingSource Is Nothing = False AndAlso sanBindingSource.Current Is Nothing = False Then
                    ' Takes the grid's current row through its DataRowView. The dialog closes
                    ' whether or not a row was found, and the result becomes OK only when one was.
                    selData = CType(sanBindingSource.Current(), DataRowView).Row
                    If selData Is Nothing = False Then
                        result = DialogResult.OK
                    End If
                End If
                Me.Close()
            Case "[F12]終了", ""
                result = DialogResult.Cancel
                Me.Close()
            Case Else
        End Select
    End Sub
    'メッセージをログ出力とともに表示
    Protected Sub MesLogPut(ByVal retNo As Integer, ByVal strLog As String, ByVal strMes As String, ByVal strTitle As String)
        If Me.InvokeRequired = True Then
            ' BeginInvoke queues the call on the UI thread and returns at once, so a background
            ' caller does not wait for the log or message.
            Me.BeginInvoke(New MesLogPutDelegate(AddressOf MesLogPut), New Object() {retNo, strLog, strMes, strTitle})
            Exit Sub
        End If
        ' Log text is prefixed with the title. For example, title "開始" and log "Start.." produce
        ' "<開始>Start..".
        If strLog <> "" Then LogPut(Me.Text, String.Format("<{0}>{1}", strTitle, strLog))
        If strMes <> "" Then
            MesDisp(GetMesKubun(CType(retNo, RetCode)), strMes, strTitle)
            Me.Refresh()
        End If
    End Sub
    Protected Sub SetEnterEvent(ByVal con As Control)
        ' Skips the form itself but still recurses into its children.
        If con.TopLevelControl.Equals(con) = False Then
            If con.CanSelect = True AndAlso con.TabStop = True Then
                AddHandler con.Enter, AddressOf EnterEvent
            End If
            If TypeOf (con) Is DataGridView Then
                '選択順フォント変更
                Dim dgv As DataGridView = CType(con, DataGridView)
                Dim dftFont As Font = dgv.ColumnHeadersDefaultCellStyle.Font
                ' Keeps the header font's family and style and changes only its size to 9.75
                ' points.
                Dim newFont As Font = New Font(dftFont.FontFamily, 9.75F, dftFont.Style)
                dgv.ColumnHeadersDefaultCellStyle.Font = newFont
            End If
        End If
        If con.HasChildren = True Then
            For Each c As Control In con.Controls
                '再帰処理
                SetEnterEvent(c)
            Next
        End If
    End Sub
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click, ButtonCancel.Click
        Dim btn As Button = CType(sender, Button)
        ButtonClicked(btn)
    End Sub
    Private Sub DataGridView_CmdKeyEvent(ByVal keyData As Keys, ByRef Cancel As Boolean)
        If Progress = True Then Exit Sub
        ' Masking with KeyCode drops modifier bits, so Shift+F1 is still handled as F1.
        Select Case keyData And Keys.KeyCode
            Case Keys.Enter
                ' When OK is disabled, Cancel stays False and the grid handles Enter itself.
                If ButtonOK.Enabled = True Then
                    Cancel = True
                    ButtonClicked(ButtonOK)
                End If
            Case Keys.F1 To Keys.F12
                Cancel = True
                OnKeyDown(New KeyEventArgs(keyData))
            Case Keys.Escape
                Cancel = True
                OnKeyDown(New KeyEventArgs(keyData))
        End Select
    End Sub
    Private Sub DataGridView_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Header cells have negative indices and are ignored, as are double-clicks while busy or
        ' when there is nothing to select.
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 OrElse Progress = True OrElse ButtonOK.Enabled = False Then Exit Sub
        ButtonClicked(ButtonOK)
    End Sub
    Private Sub EnterEvent(ByVal sender As Object, ByVal e As EventArgs)
        ActiveInput = CType(sender, Control)
    End Sub
End Class
End Namespace
