' DateTimePicker whose Value is an Object that may be Nothing or DBNull. The null state lives in
' _isNULL and is shown by giving the base a custom format that prints only the NullValue text,
' while the base still holds a real date, today. The base Format is fixed at Custom; this class's
' Format and CustomFormat go through SetFormat, which picks a current-culture pattern and pushes
' it into the base CustomFormat via FormatAsString. Assigning a date, typing a digit or picking a
' calendar cell leaves the null state; Delete or Backspace returns to it. BackColor is kept
' separately and applied by ReDraw after each paint message.
Imports System.ComponentModel

Namespace ElreNix
'-------------------------------------------------------------------------------------------------------
'   DateTimePicker
'       BackColor:  変更されても反映はされず，ドロップダウンされるコントロールの色も
'                   制御できない．（起動時はNonActiveBackColorを参照して色が設定されます）
'                   変更時にコントロールの表示が一度消えるまで更新されない
'       Format:     Longは年月日＋曜日指定、Shortは年月日指定、Timeは時分、
'                   Customは指定されたCustomFormatプロパティを参照して設定.
'                   初期値：Short
'       FormatAsString:    Format指定に応じて実際に使用されるフォーマットパターン.
'                   自動的に設定され，外部からは変更不可
'       CustomFormat:  Format指定がCustomの場合にフォーマットパターンを指定.
'       NullValue:  ValueがNULL（DBNull.value）の場合に表示される．Customフォーマットなので限りが
'                   あることに注意．
'                   初期値：" "
'       Value:      設定・取得には値を扱う.Object型
'                   NULL（DBNull.value）を設定した場合にValueプロパティにはNothingが格納され，
'                   Nothingもしくは、NullValueに設定した文字列が表示される．
'                   DateTime型以外の値を設定した場合の動作は保証されない．
'                   初期値：現在の日付
'
'-------------------------------------------------------------------------------------------------------

Public Class LDateTimePicker
    Inherits DateTimePicker

    'アクティブ時の背景色
    Protected _ActiveBackColor As Color = MyBase.BackColor
    '非アクティブ時の背景色
    Protected _NonActiveBackColor As Color = MyBase.BackColor

    '関連付けるタイトル用LabelとLabelアクティブ時の背景色
    Protected _TitleLabel As Label = Nothing
    Protected _LabelActiveBackColor As Color = Color.Empty
    Protected _LabelNonActiveBackColor As Color = Color.Empty

    ''' <summary>
    ''' Backing value for the overridden BackColor. The base colour is not set from it; ReDraw reads
    ''' it through BackColor.
    ''' </summary>
    Protected _myBackColor As Color
    '値がNULL（DBNull.value）である場合にTrue
    Protected _isNULL As Boolean
    'NULLを表す場合の表示文字
    Protected _nullValue As String

    Protected _format As DateTimePickerFormat
    Protected _customFormat As String
    Protected _formatAsString As String


    Public Sub New()

        ' InitializeComponent() 呼び出しは、コンポーネント デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。


        '書式設定の初期化
        MyBase.Format = DateTimePickerFormat.Custom
        ' The base is switched to Custom first, so that the Format assignment below takes effect
        ' through the base CustomFormat. _isNULL is still False, so the date pattern is applied,
        ' not the null text.
        Me.NullValue = " "

        Format = DateTimePickerFormat.Short
        'フォーマットを適用するために初期値を設定
        MyBase.Value = DateAndTime.Today


    End Sub

    Public Property CustomFormat() As String
        Get
            Return _customFormat
        End Get
        Set(ByVal value As String)
            ' While null, the placeholder format is put back after SetFormat, so a new pattern
            ' shows only once a date is assigned.
            _customFormat = value
            Me.SetFormat()
            If Me._isNULL Then Call Me.SetToNullValue()
        End Set
    End Property
    Public Property Format() As DateTimePickerFormat
        Get
            Return _format
        End Get
        Set(ByVal Value As DateTimePickerFormat)
            _format = Value
            Me.SetFormat()
            If Me._isNULL Then Call Me.SetToNullValue()
            ' Raised by hand because the base Format stays Custom and never reports a change
            ' itself.
            Me.OnFormatChanged(EventArgs.Empty)
        End Set
    End Property
    Public Property Value() As Object
        Get
            ' Reports Nothing while null, even though the base always holds a date.
            If Me._isNULL Then
                Return Nothing
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal Value As Object)
            Dim dt As DateTime

            ' The null path resets the base to today, so a later digit or calendar pick starts
            ' from today's date.
            If Value Is Nothing OrElse Value Is DBNull.Value Then
                '値がNULLならフォーマットを変えてからValueへ設定
                Call Me.SetToNullValue()
                MyBase.Value = DateAndTime.Today
            Else
                dt = CType(Value, DateTime)
                '値が設定されたら表示形式を変えてからValueへ設定
                If Me._isNULL Then
                    Call Me.SetFormat()
                    Me._isNULL = False
                End If
                ' Assigning an equal date to the base raises no ValueChanged, so it is raised
                ' explicitly. Listeners are then told when a value is set, even if the date is
                ' unchanged.
                If MyBase.Value = dt Then
                    Call Me.OnValueChanged(EventArgs.Empty)
                Else
                    MyBase.Value = dt
                End If
            End If
        End Set
    End Property
    Public Overrides Property BackColor() As Color
        'VisualStyle利用時ＢｏｒｄｅｒＳｔｙｌｅプロパティは無視され２Ｄ表示となるが透過処理は行われない
        'BorderStyleプロパティを変更するくらいならソースコード変更で行う
        'VisualStyle利用では背景色透過表示もできない
        Get
            Return Me._myBackColor
        End Get
        Set(ByVal Value As Color)
            Me._myBackColor = Value
            ' Invalidate causes a repaint, and the paint message triggers ReDraw with the new
            ' colour.
            If Me.DesignMode Then _NonActiveBackColor = Value
            Me.Invalidate()
        End Set
    End Property
    Protected Property FormatAsString() As String
        Get
            Return Me._formatAsString
        End Get
        Set(ByVal Value As String)
            Me._formatAsString = Value
            ' Writing the pattern also sets the base CustomFormat. The setter is Protected, so
            ' only this class and subclasses change it.
            MyBase.CustomFormat = Value
        End Set
    End Property
    Public Property NullValue() As String
        Get
            Return Me._nullValue
        End Get
        Set(ByVal Value As String)
            ' Does not reformat. New text shows only at the next SetToNullValue, for example after
            ' a Format, CustomFormat or Value change.
            Me._nullValue = Value
        End Set
    End Property

#Region "カスタムプロパティ"

    <Category("カスタムプロパティ"), Description("アクティブ時の背景色")>
    Public Property ActiveBackColor() As Color
        Get
            Return _ActiveBackColor
        End Get
        Set(ByVal Value As Color)
            _ActiveBackColor = Value
        End Set
    End Property

    Public Function ShouldSerializeActiveBackColor() As Boolean
        ' Compared against this class's BackColor, the value of _myBackColor.
        Return Not _ActiveBackColor.Equals(BackColor)
    End Function

    <Category("カスタムプロパティ"), Description("ノンアクティブ時の背景色")>
    Public Property NonActiveBackColor() As Color
        Get
            Return _NonActiveBackColor
        End Get
        Set(ByVal Value As Color)
            ' Color.Empty is treated as "use the current BackColor".
            If Value.Equals(Color.Empty) Then
                _NonActiveBackColor = BackColor
            Else
                _NonActiveBackColor = Value
            End If
        End Set
    End Property

    Public Function ShouldSerializeNonActiveBackColor() As Boolean
        Return Not _NonActiveBackColor.Equals(BackColor)
    End Function

    <Category("カスタムプロパティ"), Description("対応するタイトル用Labelコントロール")>
    Public Property TitleLabel() As Label
        Get
            Return _TitleLabel
        End Get
        Set(ByVal Value As Label)
            _TitleLabel = Value
        End Set
    End Property

    Public Function ShouldSerializeTitleLabel() As Boolean
        Return _TitleLabel IsNot Nothing
    End Function

    <Category("カスタムプロパティ"), Description("タイトルLabelアクティブ時の背景色")>
    Public Property LabelActiveBackColor() As Color
        Get
            Return _LabelActiveBackColor
        End Get
        Set(ByVal Value As Color)
            _LabelActiveBackColor = Value
        End Set
    End Property
    <Category("カスタムプロパティ"), Description("タイトルLabelノンアクティブ時の背景色")>
    Public Property LabelNonActiveBackColor() As Color
        Get
            Return _LabelNonActiveBackColor
        End Get
        Set(ByVal Value As Color)
            _LabelNonActiveBackColor = Value
        End Set
    End Property

#End Region

    'ウィンドウメッセージが処理された後に描画を行う
#Region "WndProc"
    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        ' &HF is the Windows WM_PAINT message. The tinted image is drawn after the base has
        ' finished painting, so the base painting does not overwrite it.
        If m.Msg = &HF Then ReDraw()

    End Sub
    '疑似透過処理
    Protected Sub ReDraw()
        'Bitmapオブジェクトを作成し、コントロール描画イメージを取得する
        Using bmp As New Bitmap(Me.Width, Me.Height)
            ' Takes a snapshot of the control's own rendering, remaps pixels in
            ' SystemColors.Window to BackColor, and draws the result back over the control.
            Me.DrawToBitmap(bmp, New Rectangle(0, 0, Me.Width, Me.Height))
            'Bitmapを透過色で描画する
            Using g As Graphics = Graphics.FromImage(bmp)
                'ImageAttributesのインスタンスを作成する
                Using imgAttr As New Imaging.ImageAttributes()
                'ColorMapを作成し、設定する !ウィンドウ背景色を空コントロールの背景色に置き換える
                Dim mp As New Imaging.ColorMap()
                mp.OldColor = SystemColors.Window
                mp.NewColor = Me.BackColor
                imgAttr.SetRemapTable(New Imaging.ColorMap() {mp})
                '作成したImageAttributesを使用して描画
                Dim rctBitmap As New Rectangle(0, 0, bmp.Width, bmp.Height)
                g.DrawImage(bmp, rctBitmap, _
                    0, 0, bmp.Width, bmp.Height, _
                    GraphicsUnit.Pixel, imgAttr)
                End Using
            End Using

            '[クライアント領域]−[ボーダー幅]分ずらす
            Dim b As Size
            'スタイルによってボーダーオフセットが取得される
            b = SystemInformation.Border3DSize
            '描画する
            Using g As Graphics = Me.CreateGraphics()
                ' The offset is 2 minus Border3DSize. With a 2x2 border size the image lands at
                ' (0,0).
                g.DrawImage(bmp, _
                    0 - b.Width + 2, 0 - b.Height + 2)
            End Using
        End Using
    End Sub
#End Region

    'コントロールがアクティブになるイベント処理
#Region "OnEnter"
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' The base handler runs first, and the active colour is applied after it.
        MyBase.OnEnter(e)
        '背景色をActiveカラーにする
        Me.BackColor = Me._ActiveBackColor

        'タイトルあればラベルの色を変える
        If TitleLabel IsNot Nothing AndAlso Not Me.LabelActiveBackColor.Equals(Color.Empty) Then TitleLabel.BackColor = Me.LabelActiveBackColor

    End Sub
#End Region

    'コントロールが非アクティブになるイベント処理
#Region "OnLeave"
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        '''エンターキーによる入力フォーカスが機能していない
        Me.FindForm.ActiveControl = Me.FindForm.ActiveControl

        MyBase.OnLeave(e)
        '非アクティブカラーに戻す
        Me.BackColor = Me._NonActiveBackColor

        'タイトルあればラベルの色を変える
        If TitleLabel IsNot Nothing AndAlso Not Me.LabelNonActiveBackColor.Equals(Color.Empty) Then TitleLabel.BackColor = Me.LabelNonActiveBackColor

    End Sub
#End Region

    'Color変更処理
#Region "OnBackColorChanged"
    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)

        ' Only design-time changes record the non-active colour, so the run-time focus swaps do
        ' not overwrite it.
        MyBase.OnBackColorChanged(e)
        '起動時に表示されているコントロールがBackColorに設定されている色は非アクティブ色
        If Me.DesignMode Then Me._NonActiveBackColor = Me.BackColor

    End Sub
#End Region

    'カレンダーが選択後閉じるときの処理
#Region "OnCloseUp"
    Protected Overrides Sub OnCloseUp(ByVal eventargs As System.EventArgs)
        ' Leaving the null state reapplies the date pattern and raises ValueChanged through
        ' SetToDateTimeValue.
        If System.Windows.Forms.Control.MouseButtons = MouseButtons.None AndAlso Me._isNULL = True Then
            'ドロップダウンボタンがクリックされず，かつカレンダのセルがクリックされた場合
            Call Me.SetToDateTimeValue()
            Me._isNULL = False
        End If

        MyBase.OnCloseUp(eventargs)
    End Sub
#End Region

    'キー入力処理
#Region "OnKeyPress"
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Only digits typed while null are handled here. Assigning the base date clears the null
        ' state. The keystroke is swallowed and replayed with SendKeys after a Right arrow, so the
        ' digit lands in a date field. All other cases go to the base.
        If Me._isNULL AndAlso Char.IsDigit(e.KeyChar) Then
            '値がNULLの場合

            '値をValueに設定処理を移す
            Me.Value = MyBase.Value
            '入力すべき文字を無効化
            e.Handled = True
            'Value設定後Focusは全体選択となってしまうので右へ移動
            Call SendKeys.Send("{RIGHT}")
            '入力した文字を入力
            Call SendKeys.Send(e.KeyChar.ToString)

        Else
            MyBase.OnKeyPress(e)
        End If

    End Sub
#End Region

    'キー押下処理
#Region "OnKeyUp"

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Delete or Backspace makes the value null, after the key is released. The Value setter
        ' may already raise ValueChanged when it resets the base to today, so listeners can
        ' receive two notifications for one key.
        If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
            '空値削除処理
            Me.Value = Nothing
            Call Me.OnValueChanged(EventArgs.Empty)
        End If
        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        ' Enter is consumed here without reaching the base. Every other key goes to the base
        ' handler.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True

            If e.Shift = False Then
                '決定されたキーがEnter

                Me.TopLevelControl.SelectNextControl(Me, True, True, True, True)
            Else
                '決定されたキーがShift+Enter

                Me.TopLevelControl.SelectNextControl(Me, False, True, True, True)
            End If
        Else
            MyBase.OnKeyDown(e)
        End If

    End Sub
#End Region

    'フォーマットを設定する
#Region "SetFormat"
    ''' <summary>
    ''' Patterns are read from the current culture at call time, so a later culture change shows
    ''' only after Format or CustomFormat is assigned again.
    ''' </summary>
    Protected Sub SetFormat()
        '現在の地域の書式設定情報を表すオブジェクトを取得
        Dim dtfi As System.Globalization.DateTimeFormatInfo = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat

        'プロパティFormatの値によって、実際の書式
        Select Case Me._format
            Case DateTimePickerFormat.Long
                FormatAsString = dtfi.LongDatePattern
            Case DateTimePickerFormat.Short
                FormatAsString = dtfi.ShortDatePattern
            Case DateTimePickerFormat.Time
                FormatAsString = dtfi.ShortTimePattern
            Case DateTimePickerFormat.Custom
                FormatAsString = Me.CustomFormat
        End Select
    End Sub
#End Region

    'Valueが変化したときの処理
#Region "SetToDateTimeValue"
    Protected Sub SetToDateTimeValue()
        ' Leaving the null state needs the date pattern restored before ValueChanged is raised, so
        ' listeners see formatted text.
        If Me._isNULL Then
            Call Me.SetFormat()
            Me._isNULL = False
        End If

        Me.OnValueChanged(EventArgs.Empty)
    End Sub
#End Region

    'NULLであることを表す表現にする
#Region "SetToNullValue"
    Protected Sub SetToNullValue()
        '現在のValueがNULLである
        Me._isNULL = True
        ' A null or empty NullValue becomes a single space. Otherwise the text is quoted as a
        ' literal: NullValue "None" gives "' None' ", which displays as " None ".
        If String.IsNullOrEmpty(Me._nullValue) Then
            MyBase.CustomFormat = " "
        Else
            MyBase.CustomFormat = "' " & Me.NullValue & "' "
        End If
    End Sub
#End Region

End Class
End Namespace
