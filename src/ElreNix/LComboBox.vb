' Drop-down-list ComboBox whose items are LComboData objects, each holding display text, a bound
' value and an optional text colour. Items are bound through a copy of the list with Disp and Data
' as members, and OnDrawItem draws them. The SelectedIndex and SelectedValue setters store their
' target in SelIndex, assign the base index, and reset SelIndex to SELINIT afterwards. While
' SelIndex holds a target, OnSelectedIndexChanged uses it, with DummyFlag, to filter the base
' notifications. Focus changes swap the background between active and non-active colours and
' recolour an optional title label. Enter and Shift+Enter move focus.
Imports System.ComponentModel

Namespace ElreNix
'---------------------------------------------------------------------------------
'   ComboBox
'       ・コードから文字の選択を行っても自動的にSelectedIndexChangedイベントが
'           発生するように修正
'       ・アクティブ時の背景色を設定可能
'       ・対応するタイトルLabel（このコントロールの左親ラベルを想定）の背景色
'           をアクティブ/非アクティブ時に設定可能
'       ・アイテムクラスLComboDataを使用した複合型コンボボックス
'---------------------------------------------------------------------------------
Public Class LComboBox
    Inherits ComboBox

    '選択インデックスの初期値
    Private Const SELINIT As Integer = -99

    Public Sub New()
        InitializeComponent()

        ' DropDownList stops free typing, so the text always comes from an item.
        Me.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    'アクティブ時の背景色
    Private _ActiveBackColor As Color = BackColor
    'ノンアクティブ時の背景色
    Private _NonActiveBackColor As Color = BackColor
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            ' Only design-time assignments become the non-active colour. Run-time assignments from
            ' the focus handlers leave it untouched.
            If Me.DesignMode Then _NonActiveBackColor = Value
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
        ' The designer persists ActiveBackColor only when it differs from BackColor.
        Return Not _ActiveBackColor.Equals(BackColor)
    End Function

    'アイテムリスト
    Public Shadows Property DataSource() As List(Of LComboData)
        Get
            ' Returns the copy made by the setter, not the list the caller passed in.
            Return CType(MyBase.DataSource, List(Of LComboData))
        End Get
        Set(ByVal Value As List(Of LComboData))
            ' DisplayMember and ValueMember are set before binding so that the binding reads Disp
            ' and Data. Because the list is copied, later edits to the caller's list are not shown
            ' until DataSource is assigned again.
            If Value IsNot Nothing Then
                Me.DisplayMember = "Disp"
                Me.ValueMember = "Data"
                MyBase.DataSource = New List(Of LComboData)(Value)
            Else
                MyBase.DataSource = Nothing
            End If
        End Set
    End Property
    'SelectedIndex to SelectedValue
    Public Overrides Property SelectedIndex() As Integer
        Get
            Return MyBase.SelectedIndex
        End Get
        Set(ByVal idx As Integer)

            ' An index outside -1..Count-1 becomes -1, which clears the selection. With 5 items,
            ' assigning 7 clears it.
            If idx >= -1 AndAlso idx < Me.Items.Count Then
                Me.SelIndex = idx
            Else
                Me.SelIndex = -1
            End If
            MyBase.SelectedIndex = Me.SelIndex
            ' Resetting to SELINIT after the base assignment returns OnSelectedIndexChanged to the
            ' plain pass-through path, used for user-driven changes.
            Me.SelIndex = SELINIT
        End Set
    End Property
    ''' <summary>
    ''' Holds the target index only while a setter is running. SELINIT (-99) marks "no setter
    ''' active".
    ''' </summary>
    Private SelIndex As Integer = SELINIT
    Public Property SelectedValue() As Object
        Get
            If MyBase.SelectedValue Is Nothing Then
                Return Nothing
            Else
                Return MyBase.SelectedValue
            End If
        End Get
        Set(ByVal objVal As Object)
            ' The index stays -1 for a Nothing value, for no DataSource, or when no item matches,
            ' so the selection is cleared.
            Me.SelIndex = -1
            If Not objVal Is Nothing AndAlso Me.DataSource IsNot Nothing Then
                With Me.DataSource
                    Dim i As Integer
                    For i = 0 To .Count - 1
                        ' Object.Equals compares values, so a boxed Integer 3 matches 3, but it
                        ' does not match Long 3. When items share a value, the first match wins.
                        If Object.Equals(.Item(i).Data, objVal) Then
                            Me.SelIndex = i
                            Exit For
                        End If
                    Next
                End With
            End If
            MyBase.SelectedIndex = Me.SelIndex
            Me.SelIndex = SELINIT
        End Set
    End Property

    '関連付けるタイトル用LabelとLabelアクティブ時の背景色
    Private _TitleLabel As Label = Nothing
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
    '※以下時によってComboBoxのSelectedIndexChangedイベントが二重発生（同じ値の時発生させない設定にすると一度も発生しないこともある）するための置き換え
    'SelectedValueプロパティによるSelectedIndexの変更でも必ず一度はSelectedIndexChangedイベントが発生するようにする
    Private DummyFlag As Boolean = False
    ''' <summary>
    ''' With no setter active, every notification is passed on. During a setter, if the base index
    ''' already equals the target, the event is raised unless DummyFlag is set, in which case the
    ''' flag is only cleared. If the base index differs, DummyFlag is set and the target is assigned
    ''' again. A following notification with a matching index then clears the flag without raising.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
        If Me.SelIndex <> SELINIT Then
            If Me.SelIndex = MyBase.SelectedIndex Then
                If Me.DummyFlag Then
                    Me.DummyFlag = False
                Else
                    MyBase.OnSelectedIndexChanged(e)
                End If
            Else
                Me.DummyFlag = True
                MyBase.SelectedIndex = Me.SelIndex
            End If
        Else
            MyBase.OnSelectedIndexChanged(e)
        End If
    End Sub

    '===============================================================================
    'ComboBoxが使用不能になったときに発生
    'エディットボックスも同じ背景色にしなければならないが、
    'VisualStyle時に２つの背景色にはならない
    Private Shared DisableBackColor As Color = SystemColors.Control
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)

        ' Enabling restores the stored non-active colour and disabling applies
        ' SystemColors.Control. Both happen before the base call, so EnabledChanged handlers see
        ' the new colour.
        If Me.Enabled Then
            Me.BackColor = Me._NonActiveBackColor
        Else
            Me.BackColor = DisableBackColor
        End If

        MyBase.OnEnabledChanged(e)
    End Sub

    'コントロールに入力フォーカスが設定されたとき発生
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)

        ' Outside design mode the BackColor setter leaves _NonActiveBackColor alone, so OnLeave
        ' can restore it.
        Me.BackColor = Me._ActiveBackColor
        If TitleLabel IsNot Nothing AndAlso Not Me.LabelActiveBackColor.Equals(Color.Empty) Then TitleLabel.BackColor = Me.LabelActiveBackColor

    End Sub
    'コントロールのフォーカスが失われたとき発生
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        MyBase.OnLeave(e)

        Me.BackColor = Me._NonActiveBackColor
        If TitleLabel IsNot Nothing AndAlso Not Me.LabelNonActiveBackColor.Equals(Color.Empty) Then TitleLabel.BackColor = Me.LabelNonActiveBackColor
    End Sub
    'コントロールにフォーカスがある時にキーが押されたとき発生
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)

        ' Only Enter is taken over. Arrow keys keep their default behaviour of changing the
        ' selection.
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

        End If
    End Sub

    '=======================================================================================
    'アイテムを描画する
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(e)

        ' Nothing is drawn for index -1. Items are cast to LComboData, so the list is expected to
        ' hold only that type.
        If e.Index >= 0 Then
            Dim drawItem As LComboData = CType(Items.Item(e.Index), LComboData)
            e.DrawBackground()
            'テキストの色に反映
            Dim txtC As Color = e.ForeColor
            ' An Empty TextColor keeps the state's foreground, for example the highlight text
            ' colour when the item is selected.
            If Not drawItem.TextColor.IsEmpty Then
                '表示色設定があれば反映
                txtC = drawItem.TextColor
            End If
            Using sb As SolidBrush = New SolidBrush(txtC)
                ' The text is centred vertically: bounds 20 high and text 14 high give y =
                ' Bounds.Y + 3.
                e.Graphics.DrawString(drawItem.Disp, Font, sb, e.Bounds.X, e.Bounds.Y + (e.Bounds.Height - e.Graphics.MeasureString(drawItem.Disp, Font).Height) / 2)
            End Using
            e.DrawFocusRectangle()
        End If
    End Sub
End Class

'=======================================================================================
'LComboBox用アイテムクラス
Public Class LComboData
    ''' <summary>
    ''' The parameterless constructor leaves colDisp as a default Color, which equals Color.Empty,
    ''' so such items draw in the normal state colour.
    ''' </summary>
    Private strDisp As String = ""
    Private objData As Object = Nothing
    Private colDisp As New System.Drawing.Color
    Public Sub New()
    End Sub
    Public Sub New(ByVal strT As String, ByVal objC As Object)
        strDisp = strT
        objData = objC
        colDisp = Color.Empty
    End Sub
    Public Sub New(ByVal strT As String, ByVal objC As Object, ByVal colF As Color)
        strDisp = strT
        objData = objC
        colDisp = colF
    End Sub
    Public Property Disp() As String
        Get
            Return strDisp
        End Get
        Set(ByVal Value As String)
            strDisp = Value
        End Set
    End Property
    Public Property Data() As Object
        Get
            Return objData
        End Get
        Set(ByVal Value As Object)
            objData = Value
        End Set
    End Property
    Public Property TextColor() As Color
        Get
            Return colDisp
        End Get
        Set(ByVal Value As Color)
            colDisp = Value
        End Set
    End Property
    ''' <summary>
    ''' Returning Disp makes the item show its text wherever it is converted to a string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return strDisp
    End Function
End Class
End Namespace
