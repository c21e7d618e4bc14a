Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSelBase
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelMsg = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.LabelCnt = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelMsg
        '
        Me.LabelMsg.BackColor = System.Drawing.Color.Gold
        Me.LabelMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelMsg.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMsg.Location = New System.Drawing.Point(100, 276)
        Me.LabelMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelMsg.Name = "LabelMsg"
        Me.LabelMsg.Size = New System.Drawing.Size(480, 48)
        Me.LabelMsg.TabIndex = 4
        Me.LabelMsg.Text = "ただいまデータアクセス中です"
        Me.LabelMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMsg.Visible = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonCancel.ForeColor = System.Drawing.Color.Black
        Me.ButtonCancel.Location = New System.Drawing.Point(588, 580)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(92, 40)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.TabStop = False
        Me.ButtonCancel.Text = "[F12]終了"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ButtonOK.ForeColor = System.Drawing.Color.Black
        Me.ButtonOK.Location = New System.Drawing.Point(4, 580)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(92, 40)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "[F1]選択"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'LabelCnt
        '
        Me.LabelCnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCnt.AutoEllipsis = True
        Me.LabelCnt.Location = New System.Drawing.Point(566, 4)
        Me.LabelCnt.Name = "LabelCnt"
        Me.LabelCnt.Size = New System.Drawing.Size(112, 22)
        Me.LabelCnt.TabIndex = 3
        Me.LabelCnt.Text = "全 999 件"
        Me.LabelCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dlgSelBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(4, 4)
        Me.AutoScrollMinSize = New System.Drawing.Size(680, 614)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(684, 622)
        Me.Controls.Add(Me.LabelCnt)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelMsg)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.Name = "dlgSelBase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "選択"
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents LabelMsg As System.Windows.Forms.Label
    Protected WithEvents ButtonCancel As System.Windows.Forms.Button
    Protected WithEvents ButtonOK As System.Windows.Forms.Button
    Protected Friend WithEvents LabelCnt As System.Windows.Forms.Label
End Class
End Namespace
