Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettei
    Inherits CsBill.frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LTextBox2 = New ElreNix.LTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LTextBox3 = New ElreNix.LTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LComboBox1 = New ElreNix.LComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LTextBox4 = New ElreNix.LTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LTextBox5 = New ElreNix.LTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LComboBox2 = New ElreNix.LComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LTextBox6 = New ElreNix.LTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LTextBox7 = New ElreNix.LTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LComboBox3 = New ElreNix.LComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LTextBox8 = New ElreNix.LTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LComboBox4 = New ElreNix.LComboBox()
        Me.LComboBox5 = New ElreNix.LComboBox()
        Me.LComboBox6 = New ElreNix.LComboBox()
        Me.LComboBox7 = New ElreNix.LComboBox()
        Me.LTextBox9 = New ElreNix.LTextBox()
        Me.LComboBox8 = New ElreNix.LComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.LTextBox10 = New ElreNix.LTextBox()
        Me.LabelD1 = New System.Windows.Forms.Label()
        Me.LabelD2 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LTextBox11 = New ElreNix.LTextBox()
        Me.LTextBox12 = New ElreNix.LTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LComboBox9 = New ElreNix.LComboBox()
        Me.LComboBox10 = New ElreNix.LComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LTextBox13 = New ElreNix.LTextBox()
        Me.LTextBox14 = New ElreNix.LTextBox()
        Me.LCheckBox1 = New ElreNix.LCheckBox()
        Me.LCheckBox2 = New ElreNix.LCheckBox()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "設定"
        '
        'LabelDate
        '
        Me.LabelDate.TabIndex = 14
        '
        'LabelCommon
        '
        Me.LabelCommon.TabIndex = 12
        '
        'Button8
        '
        Me.Button8.Text = "選択"
        '
        'Button1
        '
        Me.Button1.Text = "確定"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 22)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "資金DB接続情報"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox1.Location = New System.Drawing.Point(154, 42)
        Me.LTextBox1.MaxLength = 200
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(1028, 22)
        Me.LTextBox1.TabIndex = 16
        Me.LTextBox1.Tag = ""
        Me.LTextBox1.TitleLabel = Me.Label1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 22)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "圃場DB接続情報"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox2
        '
        Me.LTextBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LTextBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LTextBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox2.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox2.Location = New System.Drawing.Point(154, 64)
        Me.LTextBox2.MaxLength = 200
        Me.LTextBox2.Name = "LTextBox2"
        Me.LTextBox2.Size = New System.Drawing.Size(1028, 22)
        Me.LTextBox2.TabIndex = 17
        Me.LTextBox2.Tag = ""
        Me.LTextBox2.TitleLabel = Me.Label2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 22)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "ログ出力フォルダ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox3
        '
        Me.LTextBox3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LTextBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LTextBox3.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox3.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox3.Location = New System.Drawing.Point(154, 102)
        Me.LTextBox3.MaxLength = 200
        Me.LTextBox3.Name = "LTextBox3"
        Me.LTextBox3.Size = New System.Drawing.Size(1028, 22)
        Me.LTextBox3.TabIndex = 18
        Me.LTextBox3.Tag = "S"
        Me.LTextBox3.TitleLabel = Me.Label3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 22)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "データブロックID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox1.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox1.Location = New System.Drawing.Point(152, 142)
        Me.LComboBox1.Name = "LComboBox1"
        Me.LComboBox1.Size = New System.Drawing.Size(300, 21)
        Me.LComboBox1.TabIndex = 19
        Me.LComboBox1.TitleLabel = Me.Label4
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(4, 182)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 22)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "入金申込書"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(454, 182)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 22)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "左余白(ﾐﾘ)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox4
        '
        Me.LTextBox4.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox4.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox4.InputMax = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.LTextBox4.InputRange = True
        Me.LTextBox4.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox4.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox4.Location = New System.Drawing.Point(534, 182)
        Me.LTextBox4.MaxLength = 4
        Me.LTextBox4.Name = "LTextBox4"
        Me.LTextBox4.Size = New System.Drawing.Size(80, 22)
        Me.LTextBox4.TabIndex = 21
        Me.LTextBox4.Tag = ""
        Me.LTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox4.TitleLabel = Me.Label6
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(614, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 22)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "上余白(ﾐﾘ)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox5
        '
        Me.LTextBox5.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox5.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox5.InputMax = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.LTextBox5.InputRange = True
        Me.LTextBox5.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox5.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox5.Location = New System.Drawing.Point(692, 182)
        Me.LTextBox5.MaxLength = 4
        Me.LTextBox5.Name = "LTextBox5"
        Me.LTextBox5.Size = New System.Drawing.Size(80, 22)
        Me.LTextBox5.TabIndex = 22
        Me.LTextBox5.Tag = ""
        Me.LTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox5.TitleLabel = Me.Label7
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(772, 182)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 22)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "用紙種別"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LComboBox2
        '
        Me.LComboBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox2.DataSource = Nothing
        Me.LComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox2.FormattingEnabled = True
        Me.LComboBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox2.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox2.Location = New System.Drawing.Point(852, 182)
        Me.LComboBox2.Name = "LComboBox2"
        Me.LComboBox2.Size = New System.Drawing.Size(160, 21)
        Me.LComboBox2.TabIndex = 23
        Me.LComboBox2.TitleLabel = Me.Label8
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 204)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 22)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "払戻請求書"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(454, 204)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 22)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "左余白(ﾐﾘ)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox6
        '
        Me.LTextBox6.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox6.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox6.InputMax = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.LTextBox6.InputRange = True
        Me.LTextBox6.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox6.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox6.Location = New System.Drawing.Point(534, 204)
        Me.LTextBox6.MaxLength = 4
        Me.LTextBox6.Name = "LTextBox6"
        Me.LTextBox6.Size = New System.Drawing.Size(80, 22)
        Me.LTextBox6.TabIndex = 25
        Me.LTextBox6.Tag = ""
        Me.LTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox6.TitleLabel = Me.Label10
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(614, 204)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 22)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "上余白(ﾐﾘ)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox7
        '
        Me.LTextBox7.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox7.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox7.InputMax = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.LTextBox7.InputRange = True
        Me.LTextBox7.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox7.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox7.Location = New System.Drawing.Point(692, 204)
        Me.LTextBox7.MaxLength = 4
        Me.LTextBox7.Name = "LTextBox7"
        Me.LTextBox7.Size = New System.Drawing.Size(80, 22)
        Me.LTextBox7.TabIndex = 26
        Me.LTextBox7.Tag = ""
        Me.LTextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox7.TitleLabel = Me.Label11
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(772, 204)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 22)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "用紙種別"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LComboBox3
        '
        Me.LComboBox3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox3.DataSource = Nothing
        Me.LComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox3.FormattingEnabled = True
        Me.LComboBox3.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox3.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox3.Location = New System.Drawing.Point(852, 204)
        Me.LComboBox3.Name = "LComboBox3"
        Me.LComboBox3.Size = New System.Drawing.Size(160, 21)
        Me.LComboBox3.TabIndex = 27
        Me.LComboBox3.TitleLabel = Me.Label12
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(4, 244)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(150, 22)
        Me.Label13.TabIndex = 54
        Me.Label13.Text = "PMSフォルダ"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox8
        '
        Me.LTextBox8.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LTextBox8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LTextBox8.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox8.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox8.Location = New System.Drawing.Point(154, 244)
        Me.LTextBox8.MaxLength = 200
        Me.LTextBox8.Name = "LTextBox8"
        Me.LTextBox8.Size = New System.Drawing.Size(1028, 22)
        Me.LTextBox8.TabIndex = 28
        Me.LTextBox8.Tag = "S"
        Me.LTextBox8.TitleLabel = Me.Label13
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(4, 284)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(150, 132)
        Me.Label14.TabIndex = 55
        Me.Label14.Text = "圃場DBのマスタ項目が" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "未設定の場合に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "使用する値"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(154, 284)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 22)
        Me.Label15.TabIndex = 56
        Me.Label15.Text = "端数処理"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(154, 306)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 22)
        Me.Label16.TabIndex = 57
        Me.Label16.Text = "課税段階"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(154, 328)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 22)
        Me.Label17.TabIndex = 58
        Me.Label17.Text = "販売取引"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(154, 350)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 22)
        Me.Label18.TabIndex = 59
        Me.Label18.Text = "仕入取引"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(154, 372)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 22)
        Me.Label19.TabIndex = 60
        Me.Label19.Text = "締日"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(154, 394)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 22)
        Me.Label20.TabIndex = 61
        Me.Label20.Text = "消費税区分"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LComboBox4
        '
        Me.LComboBox4.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox4.DataSource = Nothing
        Me.LComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox4.FormattingEnabled = True
        Me.LComboBox4.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox4.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox4.Location = New System.Drawing.Point(234, 284)
        Me.LComboBox4.Name = "LComboBox4"
        Me.LComboBox4.Size = New System.Drawing.Size(100, 21)
        Me.LComboBox4.TabIndex = 29
        Me.LComboBox4.TitleLabel = Me.Label15
        '
        'LComboBox5
        '
        Me.LComboBox5.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox5.DataSource = Nothing
        Me.LComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox5.FormattingEnabled = True
        Me.LComboBox5.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox5.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox5.Location = New System.Drawing.Point(234, 306)
        Me.LComboBox5.Name = "LComboBox5"
        Me.LComboBox5.Size = New System.Drawing.Size(100, 21)
        Me.LComboBox5.TabIndex = 30
        Me.LComboBox5.TitleLabel = Me.Label16
        '
        'LComboBox6
        '
        Me.LComboBox6.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox6.DataSource = Nothing
        Me.LComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox6.FormattingEnabled = True
        Me.LComboBox6.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox6.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox6.Location = New System.Drawing.Point(234, 328)
        Me.LComboBox6.Name = "LComboBox6"
        Me.LComboBox6.Size = New System.Drawing.Size(100, 21)
        Me.LComboBox6.TabIndex = 31
        Me.LComboBox6.TitleLabel = Me.Label17
        '
        'LComboBox7
        '
        Me.LComboBox7.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox7.DataSource = Nothing
        Me.LComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox7.FormattingEnabled = True
        Me.LComboBox7.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox7.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox7.Location = New System.Drawing.Point(234, 350)
        Me.LComboBox7.Name = "LComboBox7"
        Me.LComboBox7.Size = New System.Drawing.Size(100, 21)
        Me.LComboBox7.TabIndex = 32
        Me.LComboBox7.TitleLabel = Me.Label18
        '
        'LTextBox9
        '
        Me.LTextBox9.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox9.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox9.InputMax = New Decimal(New Integer() {30, 0, 0, 0})
        Me.LTextBox9.InputRange = True
        Me.LTextBox9.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox9.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox9.Location = New System.Drawing.Point(234, 372)
        Me.LTextBox9.MaxLength = 2
        Me.LTextBox9.Name = "LTextBox9"
        Me.LTextBox9.Size = New System.Drawing.Size(80, 22)
        Me.LTextBox9.TabIndex = 33
        Me.LTextBox9.Tag = ""
        Me.LTextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox9.TitleLabel = Me.Label19
        '
        'LComboBox8
        '
        Me.LComboBox8.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox8.DataSource = Nothing
        Me.LComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox8.FormattingEnabled = True
        Me.LComboBox8.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox8.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox8.Location = New System.Drawing.Point(234, 394)
        Me.LComboBox8.Name = "LComboBox8"
        Me.LComboBox8.Size = New System.Drawing.Size(100, 21)
        Me.LComboBox8.TabIndex = 34
        Me.LComboBox8.TitleLabel = Me.Label20
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(4, 434)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(150, 22)
        Me.Label21.TabIndex = 63
        Me.Label21.Text = "入力担当者"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox10
        '
        Me.LTextBox10.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox10.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox10.InputMax = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.LTextBox10.InputRange = True
        Me.LTextBox10.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox10.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox10.Location = New System.Drawing.Point(154, 434)
        Me.LTextBox10.MaxLength = 4
        Me.LTextBox10.Name = "LTextBox10"
        Me.LTextBox10.Size = New System.Drawing.Size(80, 22)
        Me.LTextBox10.TabIndex = 35
        Me.LTextBox10.Tag = "S"
        Me.LTextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox10.TitleLabel = Me.Label21
        '
        'LabelD1
        '
        Me.LabelD1.AutoEllipsis = True
        Me.LabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD1.Location = New System.Drawing.Point(234, 434)
        Me.LabelD1.Name = "LabelD1"
        Me.LabelD1.Size = New System.Drawing.Size(400, 22)
        Me.LabelD1.TabIndex = 64
        Me.LabelD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD2
        '
        Me.LabelD2.AutoEllipsis = True
        Me.LabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD2.Location = New System.Drawing.Point(634, 434)
        Me.LabelD2.Name = "LabelD2"
        Me.LabelD2.Size = New System.Drawing.Size(200, 22)
        Me.LabelD2.TabIndex = 65
        Me.LabelD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(4, 474)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(150, 22)
        Me.Label22.TabIndex = 66
        Me.Label22.Text = "取引銀行１"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(4, 496)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(150, 22)
        Me.Label23.TabIndex = 67
        Me.Label23.Text = "取引銀行２"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox11
        '
        Me.LTextBox11.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox11.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox11.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox11.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox11.Location = New System.Drawing.Point(154, 474)
        Me.LTextBox11.MaxLength = 40
        Me.LTextBox11.Name = "LTextBox11"
        Me.LTextBox11.Size = New System.Drawing.Size(328, 22)
        Me.LTextBox11.TabIndex = 36
        Me.LTextBox11.Tag = ""
        Me.LTextBox11.TitleLabel = Me.Label22
        '
        'LTextBox12
        '
        Me.LTextBox12.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox12.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox12.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox12.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox12.Location = New System.Drawing.Point(154, 496)
        Me.LTextBox12.MaxLength = 40
        Me.LTextBox12.Name = "LTextBox12"
        Me.LTextBox12.Size = New System.Drawing.Size(328, 22)
        Me.LTextBox12.TabIndex = 37
        Me.LTextBox12.Tag = ""
        Me.LTextBox12.TitleLabel = Me.Label23
        '
        'Label24
        '
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(344, 394)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(500, 22)
        Me.Label24.TabIndex = 62
        Me.Label24.Text = "この消費税区分は、売上時の消費税区分としても利用します。"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LComboBox9
        '
        Me.LComboBox9.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox9.DataSource = Nothing
        Me.LComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox9.FormattingEnabled = True
        Me.LComboBox9.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox9.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox9.Location = New System.Drawing.Point(154, 182)
        Me.LComboBox9.Name = "LComboBox9"
        Me.LComboBox9.Size = New System.Drawing.Size(300, 21)
        Me.LComboBox9.TabIndex = 20
        Me.LComboBox9.TitleLabel = Me.Label5
        '
        'LComboBox10
        '
        Me.LComboBox10.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LComboBox10.DataSource = Nothing
        Me.LComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LComboBox10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LComboBox10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LComboBox10.FormattingEnabled = True
        Me.LComboBox10.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LComboBox10.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LComboBox10.Location = New System.Drawing.Point(154, 204)
        Me.LComboBox10.Name = "LComboBox10"
        Me.LComboBox10.Size = New System.Drawing.Size(300, 21)
        Me.LComboBox10.TabIndex = 24
        Me.LComboBox10.TitleLabel = Me.Label9
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(4, 536)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(150, 22)
        Me.Label25.TabIndex = 68
        Me.Label25.Text = "法人番号"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(4, 558)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(150, 22)
        Me.Label26.TabIndex = 69
        Me.Label26.Text = "インボイス登録番号"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox13
        '
        Me.LTextBox13.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox13.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.LTextBox13.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox13.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox13.Location = New System.Drawing.Point(154, 536)
        Me.LTextBox13.MaxLength = 20
        Me.LTextBox13.Name = "LTextBox13"
        Me.LTextBox13.Size = New System.Drawing.Size(172, 22)
        Me.LTextBox13.TabIndex = 38
        Me.LTextBox13.Tag = ""
        Me.LTextBox13.TitleLabel = Me.Label25
        '
        'LTextBox14
        '
        Me.LTextBox14.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox14.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.LTextBox14.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox14.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox14.Location = New System.Drawing.Point(154, 558)
        Me.LTextBox14.MaxLength = 20
        Me.LTextBox14.Name = "LTextBox14"
        Me.LTextBox14.Size = New System.Drawing.Size(172, 22)
        Me.LTextBox14.TabIndex = 40
        Me.LTextBox14.Tag = ""
        Me.LTextBox14.TitleLabel = Me.Label26
        '
        'LCheckBox1
        '
        Me.LCheckBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LCheckBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LCheckBox1.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LCheckBox1.Location = New System.Drawing.Point(332, 536)
        Me.LCheckBox1.Name = "LCheckBox1"
        Me.LCheckBox1.Size = New System.Drawing.Size(150, 22)
        Me.LCheckBox1.TabIndex = 39
        Me.LCheckBox1.Text = "請求書に印字する"
        Me.LCheckBox1.TitleLabel = Me.Label25
        Me.LCheckBox1.UseVisualStyleBackColor = True
        '
        'LCheckBox2
        '
        Me.LCheckBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LCheckBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LCheckBox2.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LCheckBox2.Location = New System.Drawing.Point(332, 558)
        Me.LCheckBox2.Name = "LCheckBox2"
        Me.LCheckBox2.Size = New System.Drawing.Size(150, 22)
        Me.LCheckBox2.TabIndex = 41
        Me.LCheckBox2.Text = "請求書に印字する"
        Me.LCheckBox2.TitleLabel = Me.Label26
        Me.LCheckBox2.UseVisualStyleBackColor = True
        '
        'frmSettei
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.LCheckBox2)
        Me.Controls.Add(Me.LCheckBox1)
        Me.Controls.Add(Me.LTextBox14)
        Me.Controls.Add(Me.LTextBox13)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.LabelD2)
        Me.Controls.Add(Me.LabelD1)
        Me.Controls.Add(Me.LComboBox8)
        Me.Controls.Add(Me.LComboBox7)
        Me.Controls.Add(Me.LComboBox6)
        Me.Controls.Add(Me.LComboBox5)
        Me.Controls.Add(Me.LComboBox10)
        Me.Controls.Add(Me.LComboBox9)
        Me.Controls.Add(Me.LComboBox4)
        Me.Controls.Add(Me.LComboBox3)
        Me.Controls.Add(Me.LComboBox2)
        Me.Controls.Add(Me.LComboBox1)
        Me.Controls.Add(Me.LTextBox7)
        Me.Controls.Add(Me.LTextBox5)
        Me.Controls.Add(Me.LTextBox6)
        Me.Controls.Add(Me.LTextBox10)
        Me.Controls.Add(Me.LTextBox9)
        Me.Controls.Add(Me.LTextBox4)
        Me.Controls.Add(Me.LTextBox12)
        Me.Controls.Add(Me.LTextBox11)
        Me.Controls.Add(Me.LTextBox8)
        Me.Controls.Add(Me.LTextBox3)
        Me.Controls.Add(Me.LTextBox2)
        Me.Controls.Add(Me.LTextBox1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label14)
        Me.Name = "frmSettei"
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.LabelSyori, 0)
        Me.Controls.SetChildIndex(Me.LabelDate, 0)
        Me.Controls.SetChildIndex(Me.LabelCommon, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.Controls.SetChildIndex(Me.Button3, 0)
        Me.Controls.SetChildIndex(Me.Button6, 0)
        Me.Controls.SetChildIndex(Me.Button5, 0)
        Me.Controls.SetChildIndex(Me.Button4, 0)
        Me.Controls.SetChildIndex(Me.Button7, 0)
        Me.Controls.SetChildIndex(Me.Button8, 0)
        Me.Controls.SetChildIndex(Me.Button9, 0)
        Me.Controls.SetChildIndex(Me.Button10, 0)
        Me.Controls.SetChildIndex(Me.Button11, 0)
        Me.Controls.SetChildIndex(Me.Button12, 0)
        Me.Controls.SetChildIndex(Me.LabelMsg, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.Label22, 0)
        Me.Controls.SetChildIndex(Me.Label23, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.Label24, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.LTextBox1, 0)
        Me.Controls.SetChildIndex(Me.LTextBox2, 0)
        Me.Controls.SetChildIndex(Me.LTextBox3, 0)
        Me.Controls.SetChildIndex(Me.LTextBox8, 0)
        Me.Controls.SetChildIndex(Me.LTextBox11, 0)
        Me.Controls.SetChildIndex(Me.LTextBox12, 0)
        Me.Controls.SetChildIndex(Me.LTextBox4, 0)
        Me.Controls.SetChildIndex(Me.LTextBox9, 0)
        Me.Controls.SetChildIndex(Me.LTextBox10, 0)
        Me.Controls.SetChildIndex(Me.LTextBox6, 0)
        Me.Controls.SetChildIndex(Me.LTextBox5, 0)
        Me.Controls.SetChildIndex(Me.LTextBox7, 0)
        Me.Controls.SetChildIndex(Me.LComboBox1, 0)
        Me.Controls.SetChildIndex(Me.LComboBox2, 0)
        Me.Controls.SetChildIndex(Me.LComboBox3, 0)
        Me.Controls.SetChildIndex(Me.LComboBox4, 0)
        Me.Controls.SetChildIndex(Me.LComboBox9, 0)
        Me.Controls.SetChildIndex(Me.LComboBox10, 0)
        Me.Controls.SetChildIndex(Me.LComboBox5, 0)
        Me.Controls.SetChildIndex(Me.LComboBox6, 0)
        Me.Controls.SetChildIndex(Me.LComboBox7, 0)
        Me.Controls.SetChildIndex(Me.LComboBox8, 0)
        Me.Controls.SetChildIndex(Me.LabelD1, 0)
        Me.Controls.SetChildIndex(Me.LabelD2, 0)
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Controls.SetChildIndex(Me.Label26, 0)
        Me.Controls.SetChildIndex(Me.LTextBox13, 0)
        Me.Controls.SetChildIndex(Me.LTextBox14, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox1, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox2, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LTextBox1 As ElreNix.LTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LTextBox2 As ElreNix.LTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LTextBox3 As ElreNix.LTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LComboBox1 As ElreNix.LComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LTextBox4 As ElreNix.LTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LTextBox5 As ElreNix.LTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LComboBox2 As ElreNix.LComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LTextBox6 As ElreNix.LTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LTextBox7 As ElreNix.LTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LComboBox3 As ElreNix.LComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LTextBox8 As ElreNix.LTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LComboBox4 As ElreNix.LComboBox
    Friend WithEvents LComboBox5 As ElreNix.LComboBox
    Friend WithEvents LComboBox6 As ElreNix.LComboBox
    Friend WithEvents LComboBox7 As ElreNix.LComboBox
    Friend WithEvents LTextBox9 As ElreNix.LTextBox
    Friend WithEvents LComboBox8 As ElreNix.LComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LTextBox10 As ElreNix.LTextBox
    Friend WithEvents LabelD1 As System.Windows.Forms.Label
    Friend WithEvents LabelD2 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LTextBox11 As ElreNix.LTextBox
    Friend WithEvents LTextBox12 As ElreNix.LTextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LComboBox9 As ElreNix.LComboBox
    Friend WithEvents LComboBox10 As ElreNix.LComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LTextBox13 As ElreNix.LTextBox
    Friend WithEvents LTextBox14 As ElreNix.LTextBox
    Friend WithEvents LCheckBox1 As ElreNix.LCheckBox
    Friend WithEvents LCheckBox2 As ElreNix.LCheckBox
End Class
End Namespace
