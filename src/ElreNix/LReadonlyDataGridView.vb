' Wraps a DataGridView as a display-only grid. The constructor locks the base editing flags, and
' the shadowed read-only properties keep code typed as this class from changing them. Focus
' changes swap the background colour, switch the column header font between bold and regular, and
' recolour an optional title label. Enter, F1 to F12 and Escape are first offered to CmdKeyEvent
' handlers, which can swallow them by setting Cancel; an Enter that is not swallowed becomes Tab.
' The grid methods act only when DataSource is a BindingSource, and each row header is painted
' with its one-based row number.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Drawing

Namespace ElreNix
Public Class LReadonlyDataGridView
    Inherits System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Raised before Enter, F1 to F12 or Escape is processed. A handler sets Cancel to True to
    ''' consume the key, so neither the base grid nor the Enter-to-Tab conversion sees it. keyData
    ''' carries any modifier flags.
    ''' </summary>
    Public Event CmdKeyEvent(ByVal keyData As Keys, ByRef Cancel As Boolean)

    ''' <summary>
    ''' Background while the grid has focus. It starts equal to the initial BackgroundColor, so
    ''' focus shows no visible change until it is set.
    ''' </summary>
    Protected _ActiveBackColor As Color
    ''' <summary>
    ''' Background restored on leave. It follows BackgroundColor only at design time or before the
    ''' control is created.
    ''' </summary>
    Protected _NonActiveBackColor As Color

    ''' <summary>
    ''' Optional label recoloured on enter and leave; Nothing turns that off.
    ''' </summary>
    Protected _TitleLabel As Label
    ''' <summary>
    ''' Color.Empty in either label colour means the label keeps its current colour for that
    ''' transition.
    ''' </summary>
    Protected _LabelActiveBackColor As Color
    Protected _LabelNonActiveBackColor As Color

    ' Column header font created by OnEnter or OnLeave; released when it is replaced.
    Private _HeaderFont As Font

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        _ActiveBackColor = BackgroundColor
        _NonActiveBackColor = BackgroundColor

        _TitleLabel = Nothing
        _LabelActiveBackColor = Color.Empty
        _LabelNonActiveBackColor = Color.Empty

        ' These are set through MyBase because this class shadows them with read-only versions.
        ' Together they stop users adding, deleting or editing rows, so cells change only through
        ' code.
        MyBase.AllowUserToAddRows = False
        MyBase.AllowUserToDeleteRows = False
        MyBase.ReadOnly = True
        MyBase.EditMode = DataGridViewEditMode.EditProgrammatically
        MyBase.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        ' With StandardTab, Tab moves focus to the next control rather than the next cell, which
        ' is where an unconsumed Enter ends up once it is turned into Tab.
        StandardTab = True
        SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        MultiSelect = False

        AllowUserToResizeRows = False
        AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing

        DoubleBuffered = True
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

    ''' <summary>
    ''' The designer writes ActiveBackColor only when it differs from the current BackgroundColor,
    ''' which matches the constructor's default.
    ''' </summary>
    Public Function ShouldSerializeActiveBackColor() As Boolean
        Return Not _ActiveBackColor.Equals(BackgroundColor)
    End Function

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

    ''' <summary>
    ''' Hidden read-only shadows. Code typed as this class cannot assign these flags, but code that
    ''' casts to DataGridView still reaches the base setters.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignOnly(True)> _
    Public Shadows ReadOnly Property AllowUserToAddRows() As Boolean
        Get
            Return MyBase.AllowUserToAddRows
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignOnly(True)> _
    Public Shadows ReadOnly Property AllowUserToDeleteRows() As Boolean
        Get
            Return MyBase.AllowUserToDeleteRows
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignOnly(True)> _
    Public Shadows ReadOnly Property [ReadOnly]() As Boolean
        Get
            Return MyBase.ReadOnly
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignOnly(True)> _
    Public Shadows ReadOnly Property EditMode() As DataGridViewEditMode
        Get
            Return MyBase.EditMode
        End Get
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignOnly(True)> _
    Public Shadows ReadOnly Property ColumnHeadersHeightSizeMode() As DataGridViewColumnHeadersHeightSizeMode
        Get
            Return MyBase.ColumnHeadersHeightSizeMode
        End Get
    End Property

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)

        'デザインモード時は処理しない
        If Me.DesignMode Then
            Exit Sub
        End If

        BackgroundColor = _ActiveBackColor
        ' The current header font is used as the prototype, so the bold copy keeps its family and
        ' size. The new font is assigned before the old one is disposed, and the old one is
        ' disposed only if this control created it. A font from the designer or other code is
        ' therefore never disposed.
        Dim fnt As Font = ColumnHeadersDefaultCellStyle.Font
        Dim newfnt As Font = New Font(fnt, FontStyle.Bold)
        ColumnHeadersDefaultCellStyle.Font = newfnt
        If fnt IsNot Nothing AndAlso fnt Is _HeaderFont Then fnt.Dispose()
        _HeaderFont = newfnt

        ' The label changes only when one is set and the active label colour is not Color.Empty.
        If TitleLabel IsNot Nothing Then
            If Not LabelActiveBackColor.Equals(Color.Empty) Then
                TitleLabel.BackColor = LabelActiveBackColor
            End If
        End If
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)

        'デザインモード時は処理しない
        If Me.DesignMode Then
            Exit Sub
        End If

        ' Mirrors OnEnter: it restores the inactive background and a regular-weight copy of the
        ' header font, with the same create, assign, then dispose order.
        BackgroundColor = _NonActiveBackColor
        Dim fnt As Font = ColumnHeadersDefaultCellStyle.Font
        Dim newfnt As Font = New Font(fnt, FontStyle.Regular)
        ColumnHeadersDefaultCellStyle.Font = newfnt
        If fnt IsNot Nothing AndAlso fnt Is _HeaderFont Then fnt.Dispose()
        _HeaderFont = newfnt

        If TitleLabel IsNot Nothing Then
            If Not LabelNonActiveBackColor.Equals(Color.Empty) Then
                TitleLabel.BackColor = LabelNonActiveBackColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' In the designer, the background colour set by the developer becomes the colour shown when
    ''' the grid does not have focus. At run time this applies only before the control is created
    ''' (the form's setup code); afterwards OnEnter and OnLeave change BackgroundColor and would
    ''' otherwise overwrite the stored colour.
    ''' </summary>
    Protected Overrides Sub OnBackgroundColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackgroundColorChanged(e)

        If Me.DesignMode OrElse Not Me.Created Then
            _NonActiveBackColor = BackgroundColor
        End If
    End Sub

    <UIPermissionAttribute(Security.Permissions.SecurityAction.Demand, Window:=UIPermissionWindow.AllWindows)> _
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        '[ENTER]キーのケース
        Select Case (CInt(keyData) And &HFFFF)
            Case Keys.Enter
                Dim blCancel As Boolean = False
                RaiseEvent CmdKeyEvent(keyData, blCancel)
                If blCancel Then
                    Return True
                Else
                    ' An unconsumed Enter is replayed as Tab with the original modifiers; for
                    ' example, Shift+Enter becomes Shift+Tab and moves focus backwards.
                    Return MyBase.ProcessDialogKey(Keys.Tab Or (keyData And Keys.Modifiers))
                End If

            ' F1 to F12 form one contiguous range of Keys values. If no handler cancels them, they
            ' fall through to normal processing below.
            Case Keys.F1 To Keys.F12, Keys.Escape
                Dim blCancel As Boolean
                RaiseEvent CmdKeyEvent(keyData, blCancel)
                If blCancel Then
                    Return True
                End If
        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    <SecurityPermission(Security.Permissions.SecurityAction.Demand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Select Case e.KeyCode
            Case Keys.Enter
                Dim blCancel As Boolean
                RaiseEvent CmdKeyEvent(e.KeyData, blCancel)
                If blCancel Then
                    Return True
                Else
                    ' Enter goes to ProcessDialogKey as Tab plus the pressed modifiers, so the
                    ' grid's usual Enter behaviour of moving down a row does not run.
                    Return MyBase.ProcessDialogKey(Keys.Tab Or e.Modifiers)
                End If

            Case Keys.F1 To Keys.F12, Keys.Escape
                Dim blCancel As Boolean
                RaiseEvent CmdKeyEvent(e.KeyData, blCancel)
                If blCancel Then
                    Return True
                End If
        End Select

        Return MyBase.ProcessDataGridViewKey(e)
    End Function

    ''' <summary>
    ''' Call before bulk changes to a bound BindingSource and pair the call with GridResume.
    ''' List-change notifications and binding pause, so the grid is not refreshed item by item. With
    ''' any other DataSource, or none, it does nothing.
    ''' </summary>
    Public Sub GridSuspend()
        If DataSource IsNot Nothing AndAlso TypeOf (DataSource) Is BindingSource Then
            Dim bs As BindingSource = CType(DataSource, BindingSource)
            bs.RaiseListChangedEvents = False
            bs.SuspendBinding()
        End If
    End Sub

    Public Sub GridResume(Optional ByVal change As Boolean = False)
        If DataSource IsNot Nothing AndAlso TypeOf (DataSource) Is BindingSource Then
            Dim bs As BindingSource = CType(DataSource, BindingSource)
            bs.RaiseListChangedEvents = True
            bs.ResumeBinding()
            ' ResetBindings makes the grid reread the list. Pass change as True when the list's
            ' schema changed, not just its rows.
            bs.ResetBindings(change)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes values only, without suspending or resuming anything.
    ''' </summary>
    Public Sub GridReset()
        If DataSource IsNot Nothing AndAlso TypeOf (DataSource) Is BindingSource Then
            Dim bs As BindingSource = CType(DataSource, BindingSource)
            bs.ResetBindings(False)
        End If
    End Sub

    ''' <summary>
    ''' The grid is read-only with programmatic edit mode, so this runs only for edits begun in
    ''' code. Empty text is stored as DBNull, ParsingApplied stops the base from converting it, and
    ''' NullValue set to an empty string shows the cell as blank.
    ''' </summary>
    Protected Sub LDataGridView_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles MyBase.CellParsing
        If String.IsNullOrEmpty(e.Value.ToString()) Then
            e.InheritedCellStyle.NullValue = String.Empty
            e.Value = DBNull.Value
            e.ParsingApplied = True
        End If
    End Sub

    '行見出し行番号化
    Protected Sub DataGridView_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles MyBase.RowPostPaint
        If RowHeadersVisible Then
            'RowHeaderに行番号を表示する
            'TextRenderer を使用して描画する
            Dim rect As Rectangle = New Rectangle(e.RowBounds.Left, e.RowBounds.Top, RowHeadersWidth, e.RowBounds.Height)
            ' Shrinking by 2 on every side keeps the text off the header borders. For a header 41
            ' wide and a row 22 high, the text area is 37 by 18, set 2 pixels in from the row's
            ' top-left corner.
            rect.Inflate(-2, -2) 'セル境界の表示を継承させる
            ' RowIndex is zero-based, so the first row shows 1. The text uses the row's inherited
            ' font and fore colour, right-aligned and vertically centred.
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.InheritedRowStyle.Font, rect, e.InheritedRowStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
    End Sub
End Class
End Namespace
