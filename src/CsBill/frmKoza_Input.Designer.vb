Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKoza_Input
    Inherits CsBill.dlgBase

    'フォームが dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LTextBox2 = New ElreNix.LTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LComboBox1 = New ElreNix.LComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LDateTimePicker1 = New ElreNix.LDateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LTextBox3 = New ElreNix.LTextBox()
        Me.LButton1 = New ElreNix.LButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelMsg
        '
        Me.LabelMsg.TabIndex = 2
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(588, 286)
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(4, 286)
        '
        'LTextBox2
        '
        Me.LTextBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox2.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.None
        Me.LTextBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox2.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LTextBox2.Location = New System.Drawing.Point(98, 152)
        Me.LTextBox2.MaxLength = 30
        Me.LTextBox2.Name = "LTextBox2"
        Me.LTextBox2.Size = New System.Drawing.Size(248, 22)
        Me.LTextBox2.TabIndex = 6
        Me.LTextBox2.Tag = ""
        Me.LTextBox2.TitleLabel = Me.Label4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(4, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 22)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "摘要"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox1.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox1.InputMax = New Decimal(New Integer() {2999, 0, 0, 0})
        Me.LTextBox1.InputMin = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.LTextBox1.InputRange = True
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LTextBox1.Location = New System.Drawing.Point(98, 122)
        Me.LTextBox1.MaxLength = 4
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(46, 22)
        Me.LTextBox1.TabIndex = 5
        Me.LTextBox1.Tag = ""
        Me.LTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox1.TitleLabel = Me.Label3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(4, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 22)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "年"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LComboBox1
        '
        Me.LComboBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox1.DataSource = Nothing
        Me.LComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox1.FormattingEnabled = True
        Me.LComboBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox1.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LComboBox1.Location = New System.Drawing.Point(98, 92)
        Me.LComboBox1.Name = "LComboBox1"
        Me.LComboBox1.Size = New System.Drawing.Size(248, 21)
        Me.LComboBox1.TabIndex = 4
        Me.LComboBox1.TitleLabel = Me.Label2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(4, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 22)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "口座"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker1
        '
        Me.LDateTimePicker1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker1.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LDateTimePicker1.Location = New System.Drawing.Point(98, 62)
        Me.LDateTimePicker1.Name = "LDateTimePicker1"
        Me.LDateTimePicker1.NonActiveBackColor = System.Drawing.SystemColors.Window
        Me.LDateTimePicker1.NullValue = " "
        Me.LDateTimePicker1.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker1.TabIndex = 3
        Me.LDateTimePicker1.TitleLabel = Me.Label1
        Me.LDateTimePicker1.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 22)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "CSV読込日付"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(4, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 22)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "CSVファイル"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox3
        '
        Me.LTextBox3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LTextBox3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox3.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.None
        Me.LTextBox3.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox3.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LTextBox3.Location = New System.Drawing.Point(98, 182)
        Me.LTextBox3.MaxLength = 100
        Me.LTextBox3.Name = "LTextBox3"
        Me.LTextBox3.Size = New System.Drawing.Size(510, 22)
        Me.LTextBox3.TabIndex = 7
        Me.LTextBox3.Tag = ""
        Me.LTextBox3.TitleLabel = Me.Label5
        '
        'LButton1
        '
        Me.LButton1.ActiveBackColor = System.Drawing.Color.Empty
        Me.LButton1.ActiveForeColor = System.Drawing.Color.Empty
        Me.LButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LButton1.ForeColor = System.Drawing.Color.Black
        Me.LButton1.Location = New System.Drawing.Point(610, 174)
        Me.LButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.LButton1.Name = "LButton1"
        Me.LButton1.Size = New System.Drawing.Size(70, 40)
        Me.LButton1.TabIndex = 8
        Me.LButton1.TabStop = False
        Me.LButton1.Text = "選択"
        Me.LButton1.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(146, 122)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(520, 22)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "※CSVファイル内のデータは、年をまたがないようにして下さい。"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(520, 22)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "CSV読込実行条件を入力して下さい。"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmKoza_Input
        '
        Me.AutoScrollMinSize = New System.Drawing.Size(680, 314)
        Me.ClientSize = New System.Drawing.Size(684, 328)
        Me.Controls.Add(Me.LButton1)
        Me.Controls.Add(Me.LTextBox3)
        Me.Controls.Add(Me.LTextBox2)
        Me.Controls.Add(Me.LTextBox1)
        Me.Controls.Add(Me.LComboBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LDateTimePicker1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmKoza_Input"
        Me.Text = "CSV読込実行条件入力"
        Me.Controls.SetChildIndex(Me.LabelMsg, 0)
        Me.Controls.SetChildIndex(Me.ButtonOK, 0)
        Me.Controls.SetChildIndex(Me.ButtonCancel, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LDateTimePicker1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.LComboBox1, 0)
        Me.Controls.SetChildIndex(Me.LTextBox1, 0)
        Me.Controls.SetChildIndex(Me.LTextBox2, 0)
        Me.Controls.SetChildIndex(Me.LTextBox3, 0)
        Me.Controls.SetChildIndex(Me.LButton1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LTextBox2 As ElreNix.LTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LTextBox1 As ElreNix.LTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LComboBox1 As ElreNix.LComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker1 As ElreNix.LDateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LTextBox3 As ElreNix.LTextBox
    Protected Friend WithEvents LButton1 As ElreNix.LButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
End Namespace
