' Swaps the control's fore and back colours to configured active colours while it has focus, and
' restores the saved inactive colours when focus leaves. The inactive colours are captured once:
' from the first non-empty assignment through the ForeColor or BackColor setter, or else from the
' current colour on the first enter. An empty active colour turns the swap off for that channel.
' The ShouldSerialize methods let the designer skip writing active colours that match the current
' ones.
Namespace ElreNix
    Public Class LButton
        ''' <summary>
        ''' Empty means no active fore colour; OnEnter and OnLeave then leave ForeColor untouched.
        ''' </summary>
        Private _ActiveForeColor As System.Drawing.Color
        Private _ActiveBackColor As System.Drawing.Color
        ''' <summary>
        ''' The colour restored on leave; once it is non-empty, it is never replaced.
        ''' </summary>
        Private _NonActiveForeColor As System.Drawing.Color
        Private _NonActiveBackColor As System.Drawing.Color

        Public Overrides Property ForeColor() As System.Drawing.Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                MyBase.ForeColor = value
                ' Only the first non-empty colour ever assigned is kept as the colour restored on
                ' leave. Later assignments change the display but not that stored colour. If
                ' none was assigned, OnEnter stores the current colour before applying the
                ' active one.
                If Not Me._NonActiveForeColor.Equals(System.Drawing.Color.Empty) Then
                ElseIf Me._NonActiveForeColor.Equals(System.Drawing.Color.Empty) Then
                    Me._NonActiveForeColor = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Captures the background once, following the same rule as the ForeColor setter.
        ''' </summary>
        Public Overrides Property BackColor() As System.Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                MyBase.BackColor = value
                If Not Me._NonActiveBackColor.Equals(System.Drawing.Color.Empty) Then
                ElseIf Me._NonActiveBackColor.Equals(System.Drawing.Color.Empty) Then
                    Me._NonActiveBackColor = value
                End If
            End Set
        End Property

        Public Sub New()
            InitializeComponent()
        End Sub

        <System.ComponentModel.Category("カスタムプロパティ"), _
        System.ComponentModel.Description("アクティブ時の前景色")> _
        Public Property ActiveForeColor() As System.Drawing.Color
            Get
                Return Me._ActiveForeColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Me._ActiveForeColor = value
            End Set
        End Property
        ''' <summary>
        ''' ActiveForeColorの既定値判定メソッド
        ''' </summary>
        ''' <returns>既定値かどうかのBoolean値</returns>
        Public Function ShouldSerializeActiveForeColor() As Boolean
            ' Returns True only when the active colour differs from the current ForeColor, not
            ' from a fixed default.
            Return (Not Me._ActiveForeColor.Equals(Me.ForeColor))
        End Function

        <System.ComponentModel.Category("カスタムプロパティ"), _
        System.ComponentModel.Description("アクティブ時の背景色")> _
        Public Property ActiveBackColor() As System.Drawing.Color
            Get
                Return Me._ActiveBackColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                Me._ActiveBackColor = value
            End Set
        End Property
        ''' <summary>
        ''' ActiveBackColorの既定値判定メソッド
        ''' </summary>
        ''' <returns>既定値かどうかのBoolean値</returns>
        Public Function ShouldSerializeActiveBackColor() As Boolean
            ' Returns True only when the active colour differs from the current BackColor.
            Return (Not Me._ActiveBackColor.Equals(Me.BackColor))
        End Function

        ''' <summary>
        ''' OnEnterイベントハンドラ
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            MyBase.OnEnter(e)
            If Not Me._ActiveForeColor.Equals(System.Drawing.Color.Empty) Then
                ' The capture must come before the assignment below. That assignment goes through
                ' the setter, which would otherwise store the active colour as the inactive one.
                If Me._NonActiveForeColor.Equals(System.Drawing.Color.Empty) Then Me._NonActiveForeColor = MyBase.ForeColor
                Me.ForeColor = Me._ActiveForeColor
            End If
            If Not Me._ActiveBackColor.Equals(System.Drawing.Color.Empty) Then
                If Me._NonActiveBackColor.Equals(System.Drawing.Color.Empty) Then Me._NonActiveBackColor = MyBase.BackColor
                Me.BackColor = Me._ActiveBackColor
            End If
        End Sub

        ''' <summary>
        ''' OnLeaveイベントハンドラ
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            MyBase.OnLeave(e)
            If Not Me._ActiveForeColor.Equals(System.Drawing.Color.Empty) Then
                ' This assignment passes through the setter, but the stored colour is already
                ' non-empty, so it stays unchanged.
                Me.ForeColor = Me._NonActiveForeColor
            End If
            If Not Me._ActiveBackColor.Equals(System.Drawing.Color.Empty) Then
                Me.BackColor = Me._NonActiveBackColor
            End If
        End Sub
    End Class
End Namespace
