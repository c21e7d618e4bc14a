' Extends TextBox with background colours that follow focus, ReadOnly and Enabled, an optional
' title label recoloured on enter and leave, focus movement by Enter and the arrow keys, and input
' checking on validation. InputDataType selects the check, and changing it resets InputMin,
' InputMax and InputReg, so setting it after them to a different type discards them. OnValidating
' never cancels focus. It writes a message to ErrorMessage, empty when the input passes, and may
' rewrite Text to an expanded or truncated form before the base raises Validating.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions

Namespace ElreNix
Public Class LTextBox
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' Window message sent when the native window is enabled or disabled; WndProc does not forward
    ''' it.
    ''' </summary>
    Protected Const WM_ENABLE As Integer = &HA

    ''' <summary>
    ''' Shared by every instance: read-only boxes use these fixed colours instead of the
    ''' per-instance active and inactive ones.
    ''' </summary>
    Private Shared ReadOnlyActiveBackColor As Color = Color.LightSteelBlue
    Private Shared ReadOnlyNonActiveBackColor As Color = SystemColors.Control

    ''' <summary>
    ''' Default for DisabledBackColor and the value ShouldSerializeDisabledBackColor compares
    ''' against.
    ''' </summary>
    Private Shared DisableBackColor As Color = SystemColors.Control

    Private _ActiveBackColor As Color
    Private _NonActiveBackColor As Color
    Private _DisabledBackColor As Color
    ''' <summary>
    ''' Stored as Integer, and the property converts it to and from
    ''' DalbedexFuncClass.LTextInputType. A value of 0 matches no case in OnValidating, so text is
    ''' not checked.
    ''' </summary>
    Private _InputDataType As Integer
    Private _InputRange As Boolean
    Private _InputMin As Decimal
    ''' <summary>
    ''' Defaults to Short.MaxValue, 32767. The range check includes both ends and applies only when
    ''' _InputRange is True.
    ''' </summary>
    Private _InputMax As Decimal
    Private _InputReg As String
    ''' <summary>
    ''' Result of the last OnValidating; empty means the input passed or was not checked.
    ''' </summary>
    Private _ErrorMessage As String

    Private _TitleLabel As Label
    Private _LabelActiveBackColor As Color
    Private _LabelNonActiveBackColor As Color

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Both focus colours start as the default BackColor, so focus shows no change until
        ' ActiveBackColor or NonActiveBackColor is set.
        _ActiveBackColor = BackColor
        _NonActiveBackColor = BackColor
        _DisabledBackColor = DisableBackColor

        _InputDataType = 0
        _InputRange = False
        _InputMin = 0
        _InputMax = Short.MaxValue
        _InputReg = ""
        _ErrorMessage = ""

        _TitleLabel = Nothing
        _LabelActiveBackColor = Color.Empty
        _LabelNonActiveBackColor = Color.Empty
    End Sub

    <Category("カスタムプロパティ"), Description("アクティブ時の背景色")> _
    Public Property ActiveBackColor() As Color
        Get
            Return _ActiveBackColor
        End Get
        Set(ByVal value As Color)
            _ActiveBackColor = value
        End Set
    End Property

    Public Function ShouldSerializeActiveBackColor() As Boolean
        Return Not _ActiveBackColor.Equals(BackColor)
    End Function

    <Category("カスタムプロパティ"), Description("ノンアクティブ時の背景色")> _
    Public Property NonActiveBackColor() As Color
        Get
            Return _NonActiveBackColor
        End Get
        Set(ByVal value As Color)
            ' Color.Empty is replaced by the current BackColor, so the stored inactive colour is
            ' never empty.
            If value.Equals(Color.Empty) Then
                _NonActiveBackColor = BackColor
            Else
                _NonActiveBackColor = value
            End If
        End Set
    End Property

    Public Function ShouldSerializeNonActiveBackColor() As Boolean
        Return Not _NonActiveBackColor.Equals(BackColor)
    End Function

    <Category("カスタムプロパティ"), Description("Enabled=False時の背景色")> _
    Public Property DisabledBackColor() As Color
        Get
            Return _DisabledBackColor
        End Get
        Set(ByVal value As Color)
            _DisabledBackColor = value
        End Set
    End Property

    Public Function ShouldSerializeDisabledBackColor() As Boolean
        Return Not _DisabledBackColor.Equals(DisableBackColor)
    End Function

    <Category("カスタムプロパティ"), Description("入力可能データ種別"), DefaultValue(0)> _
    Public Property InputDataType() As DalbedexFuncClass.LTextInputType
        Get
            Return _InputDataType
        End Get
        Set(ByVal value As DalbedexFuncClass.LTextInputType)
            ' Only 0 and the listed types are accepted; any other value throws.
            Select Case value
                Case 0, DalbedexFuncClass.LTextInputType.Another, DalbedexFuncClass.LTextInputType.NumAlfa, DalbedexFuncClass.LTextInputType.Hankaku, DalbedexFuncClass.LTextInputType.Zenkaku, DalbedexFuncClass.LTextInputType.Number, DalbedexFuncClass.LTextInputType.Hiduke, DalbedexFuncClass.LTextInputType.Jikoku
                    Dim iPrev As Integer = _InputDataType  '値変更チェック用
                    _InputDataType = value
                    ' Bounds and pattern reset only when the type actually changes. Switching from
                    ' Number to Another gives InputMin 0, InputMax 32767 and an empty InputReg,
                    ' while setting Number again keeps the bounds.
                    If _InputDataType <> iPrev Then
                        _InputMin = 0
                        _InputMax = Short.MaxValue
                        _InputReg = ""
                    End If
                    ' InputRange is cleared for every non-Number type, even when the type is
                    ' unchanged.
                    If value <> DalbedexFuncClass.LTextInputType.Number Then
                        _InputRange = False
                    End If
                Case Else
                    Throw New Exception("設定値に誤りがあります。")
            End Select
        End Set
    End Property

    <Category("カスタムプロパティ"), Description("入力範囲設定フラグ（InputDataTypeが数値の場合のみ）"), DefaultValue(False)> _
    Public Property InputRange() As Boolean
        Get
            Return _InputRange
        End Get
        Set(ByVal value As Boolean)
            ' At design time the flag is stored only for Number; at run time every value is
            ' stored, whatever the type.
            If Not DesignMode OrElse _InputDataType = DalbedexFuncClass.LTextInputType.Number Then
                _InputRange = value
            End If
        End Set
    End Property

    <Category("カスタムプロパティ"), Description("InputDataTypeが数値の場合の入力最小値")> _
    Public Property InputMin() As Decimal
        Get
            Return _InputMin
        End Get
        Set(ByVal value As Decimal)
            ' At design time a non-Number type stores the default 0 instead of the given value.
            If Not DesignMode OrElse _InputDataType = DalbedexFuncClass.LTextInputType.Number Then
                _InputMin = value
            Else
                _InputMin = 0
            End If
        End Set
    End Property
    Public Function ShouldSerializeInputMin() As Boolean
        Return Not _InputMin.Equals(0)
    End Function

    <Category("カスタムプロパティ"), Description("InputDataTypeが数値の場合の入力最大値")> _
    Public Property InputMax() As Decimal
        Get
            Return _InputMax
        End Get
        Set(ByVal value As Decimal)
            ' At design time a non-Number type stores the default 32767 instead of the given
            ' value.
            If Not DesignMode OrElse _InputDataType = DalbedexFuncClass.LTextInputType.Number Then
                _InputMax = value
            Else
                _InputMax = Short.MaxValue
            End If
        End Set
    End Property
    Public Function ShouldSerializeInputMax() As Boolean
        Return Not _InputMax.Equals(Short.MaxValue)
    End Function

    <Category("カスタムプロパティ"), Description("入力範囲チェック用正規表現（InputDataTypeがその他の場合のみ）"), DefaultValue("")> _
    Public Property InputReg() As String
        Get
            Return _InputReg
        End Get
        Set(ByVal value As String)
            ' At design time the pattern is kept only for the Another type; at run time any value
            ' is stored.
            If Not DesignMode OrElse _InputDataType = DalbedexFuncClass.LTextInputType.Another Then
                _InputReg = value
            End If
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property [ErrorMessage]() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    <Category("カスタムプロパティ"), Description("対応するタイトル用Labelコントロール")> _
    Public Property TitleLabel() As Label
        Get
            Return _TitleLabel
        End Get
        Set(ByVal value As Label)
            _TitleLabel = value
        End Set
    End Property

    Public Function ShouldSerializeTitleLabel() As Boolean
        Return _TitleLabel IsNot Nothing
    End Function

    <Category("カスタムプロパティ"), Description("タイトルLabelアクティブ時の背景色")> _
    Public Property LabelActiveBackColor() As Color
        Get
            Return _LabelActiveBackColor
        End Get
        Set(ByVal value As Color)
            _LabelActiveBackColor = value
        End Set
    End Property

    <Category("カスタムプロパティ"), Description("タイトルLabelノンアクティブ時の背景色")> _
    Public Property LabelNonActiveBackColor() As Color
        Get
            Return _LabelNonActiveBackColor
        End Get
        Set(ByVal value As Color)
            _LabelNonActiveBackColor = value
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_ENABLE is swallowed, so the base TextBox window procedure never processes it; every
        ' other message passes through.
        If m.Msg = WM_ENABLE Then
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The colour is set before the base raises EnabledChanged, so handlers already see it. On
        ' enabling, the inactive colour is used whatever ReadOnly or focus is.
        If Enabled Then
            BackColor = _NonActiveBackColor
        Else
            BackColor = _DisabledBackColor
        End If
        MyBase.OnEnabledChanged(e)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        MyBase.OnReadOnlyChanged(e)

        ' While disabled, the colour is left to OnEnabledChanged. Otherwise one of four colours is
        ' picked from ReadOnly and Focused.
        If Enabled Then
            If Me.ReadOnly Then
                If Focused Then
                    BackColor = ReadOnlyActiveBackColor
                Else
                    BackColor = ReadOnlyNonActiveBackColor
                End If
            Else
                If Focused Then
                    BackColor = _ActiveBackColor
                Else
                    BackColor = _NonActiveBackColor
                End If
            End If
            ' Setting BackColor raises BackColorChanged only when the colour really changes, so
            ' this call makes sure the event is raised at least once after every ReadOnly change.
            OnBackColorChanged(New EventArgs)
        End If

    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' Colours are applied before the base raises Enter, so Enter handlers see them.
        If Me.ReadOnly Then
            BackColor = ReadOnlyActiveBackColor
        Else
            BackColor = _ActiveBackColor
        End If

        If TitleLabel IsNot Nothing Then
            If Not LabelActiveBackColor.Equals(Color.Empty) Then
                TitleLabel.BackColor = LabelActiveBackColor
            End If
        End If

        ' An editable single-line box selects all its text so typing replaces it. Read-only or
        ' multiline boxes put the caret at the start and scroll to it.
        If Multiline = False Then
            If Not Me.ReadOnly Then
                SelectAll()
            Else
                SelectionLength = 0
                SelectionStart = 0
                ScrollToCaret()
            End If
        Else
            SelectionLength = 0
            SelectionStart = 0
            ScrollToCaret()
        End If

        ' Number, NumAlfa, Hiduke and Jikoku turn the IME off, and Zenkaku switches it to
        ' Hiragana. Other types keep the current ImeMode, including a value left by an earlier
        ' enter.
        Select Case InputDataType
            Case DalbedexFuncClass.LTextInputType.Number, DalbedexFuncClass.LTextInputType.NumAlfa, DalbedexFuncClass.LTextInputType.Hiduke, DalbedexFuncClass.LTextInputType.Jikoku
                ImeMode = Windows.Forms.ImeMode.Disable
            Case DalbedexFuncClass.LTextInputType.Zenkaku
                ImeMode = Windows.Forms.ImeMode.Hiragana
        End Select

        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' A disabled box keeps the disabled colour; otherwise read-only boxes use the shared
        ' inactive colour.
        If Me.Enabled Then
            If Me.ReadOnly Then
                BackColor = ReadOnlyNonActiveBackColor
            Else
                BackColor = _NonActiveBackColor
            End If
        Else
            BackColor = _DisabledBackColor
        End If

        If TitleLabel IsNot Nothing Then
            If Not LabelNonActiveBackColor.Equals(Color.Empty) Then
                TitleLabel.BackColor = LabelNonActiveBackColor
            End If
        End If

        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The base runs first, so KeyDown handlers see every key, but setting e.Handled there does
        ' not stop the focus moves below.
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Enter Then
            ' With AcceptsReturn False, Enter moves to the next control in tab order, entering
            ' nested containers and wrapping at the end, and Shift+Enter moves to the previous
            ' one. SuppressKeyPress keeps the Enter character out of the text.
            If AcceptsReturn = False Then
                e.Handled = True
                e.SuppressKeyPress = True
                If e.Shift = False Then
                    TopLevelControl.SelectNextControl(Me, True, True, True, True)
                Else
                    TopLevelControl.SelectNextControl(Me, False, True, True, True)
                End If
            End If
        ElseIf e.KeyCode = Keys.Up Then
            ' Up and Down move focus back and forward only in single-line boxes; multiline boxes
            ' leave them for moving the caret.
            If Not Me.Multiline Then
                e.Handled = True
                e.SuppressKeyPress = True
                TopLevelControl.SelectNextControl(Me, False, True, True, True)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If Not Me.Multiline Then
                e.Handled = True
                e.SuppressKeyPress = True
                TopLevelControl.SelectNextControl(Me, True, True, True, True)
            End If
        End If

    End Sub

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim checkval As String
        ' Cleared first so a message from an earlier check never survives. Read-only boxes and
        ' empty text are not checked.
        _ErrorMessage = ""
        checkval = Text
        If Not Me.ReadOnly AndAlso checkval <> "" Then
            ' A type of 0 matches no case, so any text passes.
            Select Case _InputDataType
                Case DalbedexFuncClass.LTextInputType.Number
                    ' IsNumeric and Decimal.TryParse are both applied. The second message marks
                    ' text that IsNumeric accepts but Decimal.TryParse rejects.
                    If Not IsNumeric(checkval) Then
                        _ErrorMessage = "入力値が正しくありません。<数値以外>"
                    Else
                        Dim non As Decimal        '現在値
                        non = 0
                        If Not Decimal.TryParse(checkval, non) Then
                            _ErrorMessage = "入力値が正しくありません。<Decimalエラー>"
                        Else
                            If _InputRange Then
                                ' The range includes both ends: with the defaults 0 and 32767, -1
                                ' fails and 32767 passes.
                                If non < _InputMin OrElse non > _InputMax Then
                                    _ErrorMessage = "入力値が正しくありません。<範囲外>"
                                End If
                            End If
                        End If
                    End If
                Case DalbedexFuncClass.LTextInputType.NumAlfa
                    ' Only ASCII letters and digits are allowed. Text longer than MaxLength, which
                    ' can come from code since typing stops at MaxLength, is cut; MaxLength 5
                    ' turns ABC1234 into ABC12.
                    If Not Regex.IsMatch(checkval, "^[A-Za-z0-9]*$") Then
                        _ErrorMessage = "入力値が正しくありません。"
                    ElseIf checkval.Length > MaxLength Then
                        Text = checkval.Substring(0, MaxLength)
                    End If
                Case DalbedexFuncClass.LTextInputType.Hankaku
                    ' Each character must lie in the printable ASCII range from space to tilde or
                    ' in the half-width katakana range. The Zenkaku check inverts the same class,
                    ' so there each character must lie outside both ranges.
                    If Not Regex.IsMatch(checkval, "^[ -~｡-ﾟ]*$") Then
                        _ErrorMessage = "入力値が正しくありません。"
                    ElseIf checkval.Length > MaxLength Then
                        Text = checkval.Substring(0, MaxLength)
                    End If
                Case DalbedexFuncClass.LTextInputType.Zenkaku
                    If Not Regex.IsMatch(checkval, "^[^ -~｡-ﾟ]*$") Then
                        _ErrorMessage = "入力値が正しくありません。"
                    ElseIf checkval.Length > MaxLength Then
                        Text = checkval.Substring(0, MaxLength)
                    End If
                Case DalbedexFuncClass.LTextInputType.Hiduke
                    ' MaxLength 5 reads the entry as month and day under the fixed year 2000. Four
                    ' digits MMDD become 2000MMDD, two digits DD get the current month between,
                    ' and one slash splits month and day, each passed through StrToL and formatted
                    ' 00.
                    If MaxLength = 5 Then
                        Dim fld() As String = Split(checkval, "/")
                        Select Case fld.Length
                            Case 1
                                If checkval.Length = 4 Then
                                    ' 2000 is a leap year, so a day 29 in month 02 is not ruled
                                    ' out by the year.
                                    checkval = String.Format("{0:0000}{1}", 2000, checkval)
                                ElseIf checkval.Length = 2 Then
                                    checkval = String.Format("{0:0000}{1:MM}{2}", 2000, Now(), checkval)
                                Else
                                    _ErrorMessage = "入力値が正しくありません。"
                                End If
                            Case 2
                                checkval = String.Format("{0:0000}{1:00}{2:00}", 2000, DalbedexFuncClass.StrToL(fld(0)), DalbedexFuncClass.StrToL(fld(1)))
                            Case Else
                                _ErrorMessage = "入力値が正しくありません。"
                        End Select

                        ' The calendar check runs only when the shape was accepted above, so each
                        ' input yields at most one message.
                        If _ErrorMessage = "" Then
                            If Not DalbedexFuncClass.DateCheck(checkval, "yyyy/MM/dd") Then
                                _ErrorMessage = "入力値が正しくありません。"
                            Else
                                Text = checkval.Substring(5)
                            End If
                        End If
                    ElseIf MaxLength = 7 Then
                        ' MaxLength 7 reads the entry as year and month. Six digits YYYYMM are
                        ' kept, two digits MM get the current year in front, and a slash-separated
                        ' year and month are formatted to YYYYMM; if MonthCheck accepts the
                        ' result, it replaces Text.
                        Dim fld() As String = Split(checkval, "/")
                        Select Case fld.Length
                            Case 1
                                If checkval.Length = 6 Then
                                    'OK
                                ElseIf checkval.Length = 2 Then
                                    checkval = String.Format("{0:yyyy}{1}", Now(), checkval)
                                Else
                                    _ErrorMessage = "入力値が正しくありません。"
                                End If
                            Case 2
                                checkval = String.Format("{0:0000}{1:00}", DalbedexFuncClass.StrToL(fld(0)), DalbedexFuncClass.StrToL(fld(1)))
                            Case Else
                                _ErrorMessage = "入力値が正しくありません。"
                        End Select

                        If _ErrorMessage = "" Then
                            If Not DalbedexFuncClass.MonthCheck(checkval, "yyyy/MM") Then
                                _ErrorMessage = "入力値が正しくありません。"
                            Else
                                Text = checkval
                            End If
                        End If
                    Else
                        ' Any other MaxLength means a full date. Four digits MMDD and two digits
                        ' DD are completed from the current year, or year and month. Eight digits
                        ' or three slash-separated parts are kept as typed, and month/day gets the
                        ' current year; if DateCheck accepts the result, it replaces Text.
                        Dim fld() As String = Split(checkval, "/")
                        Select Case fld.Length
                            Case 1
                                If checkval.Length = 4 Then
                                    checkval = String.Format("{0:yyyy}{1}", Now(), checkval)
                                ElseIf checkval.Length = 2 Then
                                    checkval = String.Format("{0:yyyy}{0:MM}{1}", Now(), checkval)
                                ElseIf checkval.Length = 8 Then
                                    'OK
                                Else
                                    _ErrorMessage = "入力値が正しくありません。"
                                End If
                            Case 2
                                checkval = String.Format("{0:yyyy}{1:00}{2:00}", Now(), DalbedexFuncClass.StrToL(fld(0)), DalbedexFuncClass.StrToL(fld(1)))
                            Case 3
                                'OK
                            Case Else
                                _ErrorMessage = "入力値が正しくありません。"
                        End Select

                        If _ErrorMessage = "" Then
                            If Not DalbedexFuncClass.DateCheck(checkval, "yyyy/MM/dd") Then
                                _ErrorMessage = "入力値が正しくありません。"
                            Else
                                Text = checkval
                            End If
                        End If
                    End If
                Case DalbedexFuncClass.LTextInputType.Jikoku
                    ' The time format is chosen from MaxLength alone: 5 expects hours and minutes,
                    ' and any other length expects hours, minutes and seconds.
                    If MaxLength = 5 Then
                        If Not DalbedexFuncClass.TimeCheck(checkval, "HH:mm") Then
                            _ErrorMessage = "入力値が正しくありません。"
                        Else
                            Text = checkval
                        End If
                    Else
                        If Not DalbedexFuncClass.TimeCheck(checkval, "HH:mm:ss") Then
                            _ErrorMessage = "入力値が正しくありません。"
                        Else
                            Text = checkval
                        End If
                    End If
                Case DalbedexFuncClass.LTextInputType.Another
                    ' A blank pattern turns the check off. Regex.IsMatch succeeds on a match
                    ' anywhere in the text, so the pattern needs ^ and $ to constrain the whole
                    ' entry.
                    If Trim(_InputReg) <> "" Then
                        If Not Regex.IsMatch(checkval, _InputReg) Then _
                            _ErrorMessage = "入力値が正しくありません。"
                    End If

                    '以下は上記の別処理
                    If _ErrorMessage = "" AndAlso checkval.Length > MaxLength Then
                        ' Truncation to MaxLength happens only when the pattern check passed.
                        Text = checkval.Substring(0, MaxLength)
                    End If
            End Select
        End If
        ' The base raises Validating after the checks, so handlers see the new ErrorMessage and
        ' any rewritten Text; e.Cancel is never set here.
        MyBase.OnValidating(e)
    End Sub

End Class
End Namespace
