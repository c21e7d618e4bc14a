' Holds the form's per-instance state: cached enum types, current processing and switch modes, a
' background mode with its lock object, and screen filter parameters.
Namespace CsBill
Partial Public Class frmSikin
    Inherits CsBill.frmBase

    Private ReadOnly typeS As Type = GetType(ENUM_SYORI)
    Private ReadOnly typeK As Type = GetType(ENUM_KIRIKAE)
    Private ReadOnly typeSeikyu As Type = GetType(ENUM_SEIKYUKUBUN)

    Private smode As ENUM_SYORI = ENUM_SYORI.Uriage
    Private kmode As ENUM_KIRIKAE = ENUM_KIRIKAE.One

    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    Private bSync As Object = New Object

    Private activeKey As Long = 0

#Region "Screen param"

    Private Shared ReadOnly DispColumnCount As Integer = 10

    Private Shared ReadOnly EnumAll As Integer = 0        'リスト、コンボボックスの"すべて"用

    ''' <summary>
    ''' VB array bounds are upper indices, so this holds two dates (0 and 1) and pKubun holds six
    ''' flags (0 to 5).
    ''' </summary>
    Private pDay(1) As Date
    Private pCode As Integer = -1
    Private pKoza As Integer = 0
    Private pKubun(5) As Boolean

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases designer components only on an explicit Dispose call, skipping them when none
        ' were created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。

End Class
End Namespace
