Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
    Inherits CsBill.frmBase

    'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "メニュー"
        '
        'Button1
        '
        Me.Button1.Text = "資金一覧"
        '
        'Button2
        '
        Me.Button2.Text = "仕切計算"
        '
        'Button3
        '
        Me.Button3.Text = "CSV読込" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "口座一覧"
        '
        'Button4
        '
        Me.Button4.Text = "口座情報" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "一覧"
        '
        'Button5
        '
        Me.Button5.Text = "地代一括" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "仕入"
        '
        'Button6
        '
        Me.Button6.Text = "設定"
        '
        'frmMenu
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Name = "frmMenu"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
