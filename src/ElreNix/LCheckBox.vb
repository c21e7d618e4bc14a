' Paints its own check box when Appearance is Normal: a gradient-filled square, an orange frame
' while the pointer hovers, and a drawn tick when checked. The base of the fill changes with
' focus. hotflag is the hover state shared between the mouse handlers, which set and clear it, and
' OnPaint, which passes it to DrawCheckBox. With Exclusive on, checking one box clears every other
' Exclusive LCheckBox that is a direct child of the same parent. Gaining or losing focus recolours
' an optional title label, and Enter, Shift+Enter, Up and Down move focus through the top-level
' control's tab order.
Imports System.ComponentModel

Namespace ElreNix
'---------------------------------------------------------------------------------
'   CheckBox
'       ・チェックされると，他のCheckBoxコントロールのチェックを外す排他選択
'       ・アクティブ時の背景色を設定可能
'       ・対応するタイトルLabel（このコントロールの左親ラベルを想定）の背景色
'           をアクティブ/非アクティブ時に設定可能
'---------------------------------------------------------------------------------
Public Class LCheckBox
    Inherits CheckBox

    'マウスカーソルがコントロール上にあるかどうか
    Private hotflag As Boolean = False

    Public Sub New()
        InitializeComponent()

        ' DoubleBuffer together with AllPaintingInWmPaint paints off-screen in a single pass to
        ' avoid flicker. UserPaint makes OnPaint draw the control. ResizeRedraw repaints after a
        ' resize so that CheckBoxRectangle, which depends on Width and Height, is applied again.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub

    '排他選択を行うかどうか
    Private _Exclusive As Boolean = False
    ''' <summary>
    ''' Has an effect only between boxes that both have Exclusive set. A non-exclusive box is never
    ''' cleared by others, and it clears no others.
    ''' </summary>
    <Category("カスタムプロパティ"),
    Description("排他選択を行うかどうかを指定します。")>
    Public Property Exclusive() As Boolean
        Get
            Return _Exclusive
        End Get
        Set(ByVal Value As Boolean)
            _Exclusive = Value
        End Set
    End Property

    Public Function ShouldSerializeExclusive() As Boolean
        ' The designer writes the property only when it is True, because False is the field's
        ' starting value.
        Return Not _Exclusive.Equals(False)
    End Function


    'アクティブ時の背景色
    Private _ActiveBackColor As Color = BackColor
    'ノンアクティブ時の背景色
    Private _NonActiveBackColor As Color = BackColor
    ''' <summary>
    ''' At design time, setting the colour also records it as the non-active colour. At run time
    ''' only the base colour changes.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            If DesignMode Then _NonActiveBackColor = Value
        End Set
    End Property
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
        ' The designer persists ActiveBackColor only when it differs from the current BackColor.
        Return Not _ActiveBackColor.Equals(BackColor)
    End Function

    '関連付けるタイトル用LabelとLabelアクティブ時の背景色
    Private _TitleLabel As Label = Nothing
    ''' <summary>
    ''' Color.Empty means "leave the label alone": OnEnter and OnLeave skip the label whenever the
    ''' matching colour is Empty.
    ''' </summary>
    Private _LabelActiveBackColor As Color = Color.Empty
    Private _LabelNonActiveBackColor As Color = Color.Empty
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
        ' The designer saves the label reference only when one is assigned.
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

    '===============================================================================
    'ユーザコントロールが再描画される場合に発生.
    'コントロールは，よく新しく表示される場合か，サイズが変更される場合に再描画される.
    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' The base paints first, and the custom square is then drawn over its output.
        MyBase.OnPaint(pevent)

        '通常スタイルの場合自前でチェックボックスを描画する
        If Appearance = System.Windows.Forms.Appearance.Normal Then
            ' Button appearance keeps the base look. Only Normal appearance gets the custom
            ' square, drawn with the current hover flag and CheckState.
            Me.DrawCheckBox(pevent.Graphics, Me.CheckBoxRectangle, hotflag, Me.CheckState)
        End If
    End Sub
    'マウスポインタがコントロールに入ったとき発生
    Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseEnter(eventargs)

        ' Only stores the state. The hover frame appears at the next paint that reads hotflag.
        Me.hotflag = True
    End Sub
    'マウスポインタがコントロールから離れたとき発生
    Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
        MyBase.OnMouseLeave(eventargs)

        Me.hotflag = False
    End Sub
    'マウスボタンが離されたとき発生
    'マウスが押されただけではフラグは立たない
    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(mevent)

        ' After a click completes the pointer is over the control, so hover is set again. Pressing
        ' the button alone does not set it.
        Me.hotflag = True
    End Sub
    'コントロールに入力フォーカスが設定されたとき発生
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)

        ' The label is recoloured only when a label is assigned and LabelActiveBackColor is not
        ' Empty.
        If TitleLabel IsNot Nothing AndAlso Not Me.LabelActiveBackColor.Equals(Color.Empty) Then TitleLabel.BackColor = Me.LabelActiveBackColor

    End Sub
    'コントロールのフォーカスが失われたとき発生
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        MyBase.OnLeave(e)

        ' This mirrors OnEnter, with the non-active colour restored on focus loss under the same
        ' two conditions.
        If TitleLabel IsNot Nothing AndAlso Not Me.LabelNonActiveBackColor.Equals(Color.Empty) Then TitleLabel.BackColor = Me.LabelNonActiveBackColor

    End Sub
    'コントロールにフォーカスがある時にキーが押されたとき発生
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)

        ' Handled and SuppressKeyPress keep the Enter key from reaching the control as a
        ' character. SelectNextControl's arguments are forward, tab stops only, include nested
        ' controls, and wrap around at the end.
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
        ElseIf e.KeyCode = Keys.Up Then
            ' Up behaves like Shift+Enter and Down behaves like Enter, so arrow keys move focus
            ' instead of acting on the box.
            e.Handled = True
            e.SuppressKeyPress = True

            Me.TopLevelControl.SelectNextControl(Me, False, True, True, True)
        ElseIf e.KeyCode = Keys.Down Then
            e.Handled = True
            e.SuppressKeyPress = True

            Me.TopLevelControl.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

    '==============================================================================
    'チェックボックスの値が変わったときに発生
    Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)

        '排他選択者があればそのCheck値を外す
        If Me.Exclusive And Me.Checked AndAlso Me.Parent IsNot Nothing Then
            ' Runs before the base call, so siblings are already cleared when this box's
            ' CheckedChanged handlers run. Clearing a sibling re-enters its own OnCheckedChanged,
            ' but it is now unchecked, so the loop does not recurse further. Only the direct
            ' children of Parent are scanned.
            Dim ctrl As Control
            For Each ctrl In Me.Parent.Controls
                ' A sibling is cleared only if it is another LCheckBox that is itself Exclusive.
                ' Other control types are skipped.
                If Not ctrl.Equals(Me) AndAlso TypeOf ctrl Is LCheckBox AndAlso CType(ctrl, LCheckBox).Exclusive Then CType(ctrl, LCheckBox).Checked = False
            Next
        End If

        MyBase.OnCheckedChanged(e)
    End Sub

    '==============================================================================
    'フラットスタイルのチェックボックスを描画する

    'チェックボックスの外枠の色
    Private Shared BorderColor As Color = Color.FromArgb(33, 93, 198)
    'チェックマークの色
    Private Shared CheckColor As Color = Color.FromArgb(33, 161, 33)
    '選択時に描画される枠の白い部分の色
    Private Shared HoverLightColor As Color = Color.FromArgb(255, 240, 207)
    '選択時に描画される枠のオレンジの部分の色
    Private Shared HoverDarkColor As Color = Color.FromArgb(249, 179, 48)


    'チェックボックスを描画する
    Private Sub DrawCheckBox(ByVal g As Graphics, ByVal rect As Rectangle, ByVal hot As Boolean, ByVal check As CheckState)
        ' The fill starts at ActiveBackColor while focused and at ControlLightLight otherwise, and
        ' runs toward ControlDark along the forward diagonal. SetSigmaBellShape reshapes that
        ' blend with a bell-shaped falloff.
        Dim baseColor As Color
        If Me.Focused Then baseColor = Me._ActiveBackColor Else baseColor = SystemColors.ControlLightLight
        '通常時のチェックボックスを描画する
        '長方形をグラデーションで塗る
        Using lgBrush As New System.Drawing.Drawing2D.LinearGradientBrush( _
            rect, baseColor, _
            SystemColors.ControlDark, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)
            'グラデーションにガンマ補正を行う
            lgBrush.SetSigmaBellShape(0F, 0.5F)

            ' The border is drawn after the fill so it stays on top. DrawRectangle covers Width+1
            ' by Height+1 pixels, so a 12x12 rect gets a 13x13 outline.
            Using bdrPen As New System.Drawing.Pen(BorderColor, 1.0F)
                '四角を描く
                g.FillRectangle(lgBrush, rect)
                g.DrawRectangle(bdrPen, rect)
            End Using
        End Using

        ' The hover frame is two nested rectangles, 1 and 2 pixels inside the box: for a 12x12
        ' rect these are 10x10 at offset 1 and 8x8 at offset 2. The blend puts the colour 70% of
        ' the way to HoverDarkColor at the middle of the diagonal.
        If hot Then
            'マウスカーソルが上にある時は周囲に枠を描画する

            Using lgBrush As New System.Drawing.Drawing2D.LinearGradientBrush( _
                rect, HoverLightColor, HoverDarkColor, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
                'グラデーションの混合比率
                Dim Factors As Single() = { _
                    0.0F, 0.7F, 1.0F}
                'グラデーションの混合位置
                Dim Positions As Single() = { _
                    0.0F, 0.5F, 1.0F}
                Dim lgBlend As New Drawing2D.Blend()
                lgBlend.Factors = Factors
                lgBlend.Positions = Positions
                lgBrush.Blend = lgBlend

                Using hotPen As New System.Drawing.Pen(lgBrush, 1.0F)
                    '枠の外側の四角
                    Dim outer As New Rectangle(rect.X + 1, rect.Y + 1, rect.Width - 2, rect.Height - 2)
                    '枠の内側の四角
                    Dim inner As New Rectangle(rect.X + 2, rect.Y + 2, rect.Width - 4, rect.Height - 4)
                    g.DrawRectangles(hotPen, New Rectangle() {outer, inner})
                End Using
            End Using
        End If

        ' Only Checked draws a tick. Indeterminate and Unchecked show just the square.
        If check = CheckState.Checked Then
            'チェックされている時はチェックマークを描画する
            Using chkPen As New System.Drawing.Pen(CheckColor, 1.0F)
                ' These nine points make three zig-zag passes, each one pixel lower than the last:
                ' (3,5)-(5,7)-(9,3), back along (9,4)-(5,8)-(3,6), then (3,7)-(5,9)-(9,5).
                ' DrawLines joins them into a tick about 3 pixels thick. The offsets are fixed for
                ' the 12-pixel box.
                Dim pt As PointF() = New PointF() { _
                    New PointF(rect.X + 3, rect.Y + 5), _
                    New PointF(rect.X + 5, rect.Y + 7), _
                    New PointF(rect.X + 9, rect.Y + 3), _
                    New PointF(rect.X + 9, rect.Y + 4), _
                    New PointF(rect.X + 5, rect.Y + 8), _
                    New PointF(rect.X + 3, rect.Y + 6), _
                    New PointF(rect.X + 3, rect.Y + 7), _
                    New PointF(rect.X + 5, rect.Y + 9), _
                    New PointF(rect.X + 9, rect.Y + 5)}
                g.DrawLines(chkPen, pt)
            End Using
        End If
    End Sub
    '描画するチェックボックスの位置と大きさを計算する
    Private Function CheckBoxRectangle() As Rectangle
        ' The square is always 12 pixels. It defaults to (0,2), which is also what any unlisted
        ' alignment gets. The backslash operator truncates. For example, MiddleCenter on a 100x20
        ' control gives x=(100-12)\2-1=43 and y=(20-12)\2-1=3, and MiddleRight gives
        ' x=100-12-2=86.
        Dim x As Integer = 0
        Dim y As Integer = 2
        Dim size As Integer = 12
        Select Case Me.CheckAlign
            Case ContentAlignment.TopLeft
                'なにもしない
            Case ContentAlignment.TopCenter
                x = (Me.Width - size) \ 2 - 1
            Case ContentAlignment.TopRight
                x = Me.Width - size - 2
            Case ContentAlignment.MiddleLeft
                y = (Me.Height - size) \ 2 - 1
            Case ContentAlignment.MiddleCenter
                x = (Me.Width - size) \ 2 - 1
                y = (Me.Height - size) \ 2 - 1
            Case ContentAlignment.MiddleRight
                x = Me.Width - size - 2
                y = (Me.Height - size) \ 2 - 1
            Case ContentAlignment.BottomLeft
                y = Me.Height - size - 2
            Case ContentAlignment.BottomCenter
                x = (Me.Width - size) \ 2 - 1
                y = Me.Height - size - 2
            Case ContentAlignment.BottomRight
                x = Me.Width - size - 2
                y = Me.Height - size - 2
        End Select
        Return New Rectangle(x, y, size, size)
    End Function

End Class
End Namespace
