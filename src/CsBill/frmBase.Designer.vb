Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBase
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LabelSyori = New System.Windows.Forms.Label
        Me.LabelDate = New System.Windows.Forms.Label
        Me.TimeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LabelCommon = New System.Windows.Forms.Label
        Me.LabelMsg = New System.Windows.Forms.Label
        Me.Button12 = New ElreNix.LButton
        Me.Button11 = New ElreNix.LButton
        Me.Button10 = New ElreNix.LButton
        Me.Button9 = New ElreNix.LButton
        Me.Button8 = New ElreNix.LButton
        Me.Button7 = New ElreNix.LButton
        Me.Button4 = New ElreNix.LButton
        Me.Button5 = New ElreNix.LButton
        Me.Button6 = New ElreNix.LButton
        Me.Button3 = New ElreNix.LButton
        Me.Button2 = New ElreNix.LButton
        Me.Button1 = New ElreNix.LButton
        Me.BW = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.AutoEllipsis = True
        Me.LabelSyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSyori.Location = New System.Drawing.Point(400, 4)
        Me.LabelSyori.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSyori.Name = "LabelSyori"
        Me.LabelSyori.Size = New System.Drawing.Size(388, 32)
        Me.LabelSyori.TabIndex = 13
        Me.LabelSyori.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDate
        '
        Me.LabelDate.AutoEllipsis = True
        Me.LabelDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDate.Location = New System.Drawing.Point(792, 4)
        Me.LabelDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(380, 32)
        Me.LabelDate.TabIndex = 12
        Me.LabelDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TimeTimer
        '
        '
        'LabelCommon
        '
        Me.LabelCommon.AutoEllipsis = True
        Me.LabelCommon.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelCommon.Location = New System.Drawing.Point(16, 4)
        Me.LabelCommon.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelCommon.Name = "LabelCommon"
        Me.LabelCommon.Size = New System.Drawing.Size(380, 32)
        Me.LabelCommon.TabIndex = 14
        Me.LabelCommon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelMsg
        '
        Me.LabelMsg.BackColor = System.Drawing.Color.Gold
        Me.LabelMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelMsg.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMsg.Location = New System.Drawing.Point(360, 296)
        Me.LabelMsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelMsg.Name = "LabelMsg"
        Me.LabelMsg.Size = New System.Drawing.Size(480, 48)
        Me.LabelMsg.TabIndex = 15
        Me.LabelMsg.Text = "ただいまデータアクセス中です"
        Me.LabelMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMsg.Visible = False
        '
        'Button12
        '
        Me.Button12.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button12.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button12.CausesValidation = False
        Me.Button12.ForeColor = System.Drawing.Color.Black
        Me.Button12.Location = New System.Drawing.Point(1092, 620)
        Me.Button12.Margin = New System.Windows.Forms.Padding(4)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(92, 40)
        Me.Button12.TabIndex = 11
        Me.Button12.TabStop = False
        Me.Button12.Text = "終了"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button11.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button11.CausesValidation = False
        Me.Button11.ForeColor = System.Drawing.Color.Black
        Me.Button11.Location = New System.Drawing.Point(996, 620)
        Me.Button11.Margin = New System.Windows.Forms.Padding(4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(92, 40)
        Me.Button11.TabIndex = 10
        Me.Button11.TabStop = False
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button10.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button10.CausesValidation = False
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Location = New System.Drawing.Point(900, 620)
        Me.Button10.Margin = New System.Windows.Forms.Padding(4)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(92, 40)
        Me.Button10.TabIndex = 9
        Me.Button10.TabStop = False
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button9.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button9.CausesValidation = False
        Me.Button9.ForeColor = System.Drawing.Color.Black
        Me.Button9.Location = New System.Drawing.Point(804, 620)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(92, 40)
        Me.Button9.TabIndex = 8
        Me.Button9.TabStop = False
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button8.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button8.CausesValidation = False
        Me.Button8.ForeColor = System.Drawing.Color.Black
        Me.Button8.Location = New System.Drawing.Point(692, 620)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(92, 40)
        Me.Button8.TabIndex = 7
        Me.Button8.TabStop = False
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button7.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button7.CausesValidation = False
        Me.Button7.ForeColor = System.Drawing.Color.Black
        Me.Button7.Location = New System.Drawing.Point(596, 620)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(92, 40)
        Me.Button7.TabIndex = 6
        Me.Button7.TabStop = False
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button4.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button4.CausesValidation = False
        Me.Button4.ForeColor = System.Drawing.Color.Black
        Me.Button4.Location = New System.Drawing.Point(292, 620)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(92, 40)
        Me.Button4.TabIndex = 3
        Me.Button4.TabStop = False
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button5.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button5.CausesValidation = False
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Location = New System.Drawing.Point(404, 620)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(92, 40)
        Me.Button5.TabIndex = 4
        Me.Button5.TabStop = False
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button6.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button6.CausesValidation = False
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.Location = New System.Drawing.Point(500, 620)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(92, 40)
        Me.Button6.TabIndex = 5
        Me.Button6.TabStop = False
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button3.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button3.CausesValidation = False
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Location = New System.Drawing.Point(196, 620)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(92, 40)
        Me.Button3.TabIndex = 2
        Me.Button3.TabStop = False
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button2.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button2.CausesValidation = False
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(100, 620)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(92, 40)
        Me.Button2.TabIndex = 1
        Me.Button2.TabStop = False
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button1.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button1.CausesValidation = False
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(4, 620)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 40)
        Me.Button1.TabIndex = 0
        Me.Button1.TabStop = False
        Me.Button1.UseVisualStyleBackColor = False
        '
        'BW
        '
        '
        'frmBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(4, 4)
        Me.AutoScrollMinSize = New System.Drawing.Size(1184, 656)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.LabelMsg)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelCommon)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.LabelSyori)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.Name = "frmBase"
        Me.Text = "PMS・資金管理システム"
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents LabelSyori As System.Windows.Forms.Label
    Protected Friend WithEvents LabelDate As System.Windows.Forms.Label
    Protected Friend WithEvents TimeTimer As System.Windows.Forms.Timer
    Protected Friend WithEvents LabelCommon As System.Windows.Forms.Label
    Protected Friend WithEvents Button12 As ElreNix.LButton
    Protected Friend WithEvents Button11 As ElreNix.LButton
    Protected Friend WithEvents Button10 As ElreNix.LButton
    Protected Friend WithEvents Button9 As ElreNix.LButton
    Protected Friend WithEvents Button8 As ElreNix.LButton
    Protected Friend WithEvents Button7 As ElreNix.LButton
    Protected Friend WithEvents Button4 As ElreNix.LButton
    Protected Friend WithEvents Button5 As ElreNix.LButton
    Protected Friend WithEvents Button6 As ElreNix.LButton
    Protected Friend WithEvents Button3 As ElreNix.LButton
    Protected Friend WithEvents Button2 As ElreNix.LButton
    Protected Friend WithEvents Button1 As ElreNix.LButton
    Protected Friend WithEvents LabelMsg As System.Windows.Forms.Label
    Protected Friend WithEvents BW As System.ComponentModel.BackgroundWorker
End Class
End Namespace
