Namespace CsBill
Partial Class frmSikin
    Inherits CsBill.frmBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LDateTimePicker1 = New ElreNix.LDateTimePicker()
        Me.LabelKub = New System.Windows.Forms.Label()
        Me.LDateTimePicker2 = New ElreNix.LDateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.LabelD1 = New System.Windows.Forms.Label()
        Me.LCheckBox1 = New ElreNix.LCheckBox()
        Me.LCheckBox2 = New ElreNix.LCheckBox()
        Me.LCheckBox4 = New ElreNix.LCheckBox()
        Me.LCheckBox5 = New ElreNix.LCheckBox()
        Me.LCheckBox6 = New ElreNix.LCheckBox()
        Me.LCheckBox7 = New ElreNix.LCheckBox()
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.Column9 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.伝票番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.対象DataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.日付DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.農家顧客名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.区分DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.金額DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.消費税額DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.備考DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.確認DataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.伝票番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.格納NoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.農家顧客コードDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.区分コードDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.キーDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS = New System.Data.DataSet()
        Me.Itiran = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.DataColumn10 = New System.Data.DataColumn()
        Me.DataColumn11 = New System.Data.DataColumn()
        Me.DataColumn12 = New System.Data.DataColumn()
        Me.DataColumn13 = New System.Data.DataColumn()
        Me.DataColumn14 = New System.Data.DataColumn()
        Me.PanelUriage = New System.Windows.Forms.Panel()
        Me.LComboBox5 = New ElreNix.LComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LTextBox20 = New ElreNix.LTextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.LTextBox19 = New ElreNix.LTextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.LButton1 = New ElreNix.LButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LabelD8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LabelD7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelD6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelD5 = New System.Windows.Forms.Label()
        Me.LabelD4 = New System.Windows.Forms.Label()
        Me.LabelD12 = New System.Windows.Forms.Label()
        Me.LabelD11 = New System.Windows.Forms.Label()
        Me.LabelD15 = New System.Windows.Forms.Label()
        Me.LabelD14 = New System.Windows.Forms.Label()
        Me.LabelD13 = New System.Windows.Forms.Label()
        Me.LabelD3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LComboBox2 = New ElreNix.LComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LComboBox1 = New ElreNix.LComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LDateTimePicker3 = New ElreNix.LDateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelD2 = New System.Windows.Forms.Label()
        Me.LTextBox3 = New ElreNix.LTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LTextBox8 = New ElreNix.LTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LTextBox7 = New ElreNix.LTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LTextBox6 = New ElreNix.LTextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LTextBox4 = New ElreNix.LTextBox()
        Me.LTextBox18 = New ElreNix.LTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LTextBox9 = New ElreNix.LTextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.LTextBox5 = New ElreNix.LTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LTextBox2 = New ElreNix.LTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelNyukin = New System.Windows.Forms.Panel()
        Me.LButton2 = New ElreNix.LButton()
        Me.LTextBox12 = New ElreNix.LTextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.LTextBox11 = New ElreNix.LTextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.LComboBox4 = New ElreNix.LComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.LComboBox3 = New ElreNix.LComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.LDateTimePicker4 = New ElreNix.LDateTimePicker()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.LabelD22 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.LabelD21 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.LabelD20 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.LabelD19 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.LabelD18 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.LabelD17 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LabelD16 = New System.Windows.Forms.Label()
        Me.LTextBox10 = New ElreNix.LTextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.PanelSeikyu = New System.Windows.Forms.Panel()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.LabelD65 = New System.Windows.Forms.Label()
        Me.LabelD64 = New System.Windows.Forms.Label()
        Me.LabelD38 = New System.Windows.Forms.Label()
        Me.LabelD63 = New System.Windows.Forms.Label()
        Me.LabelD37 = New System.Windows.Forms.Label()
        Me.LabelD62 = New System.Windows.Forms.Label()
        Me.LabelD36 = New System.Windows.Forms.Label()
        Me.LabelD61 = New System.Windows.Forms.Label()
        Me.LabelD35 = New System.Windows.Forms.Label()
        Me.LabelD60 = New System.Windows.Forms.Label()
        Me.LabelD34 = New System.Windows.Forms.Label()
        Me.LabelD59 = New System.Windows.Forms.Label()
        Me.LabelD33 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.LabelD58 = New System.Windows.Forms.Label()
        Me.LabelD32 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.LabelD57 = New System.Windows.Forms.Label()
        Me.LabelD31 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.LabelD56 = New System.Windows.Forms.Label()
        Me.LabelD30 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.LabelD55 = New System.Windows.Forms.Label()
        Me.LabelD29 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.LabelD28 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.LabelD27 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.LabelD26 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.LabelD25 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.LabelD24 = New System.Windows.Forms.Label()
        Me.LabelD23 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.PanelKoza = New System.Windows.Forms.Panel()
        Me.LButton3 = New ElreNix.LButton()
        Me.LabelD54 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.LabelD53 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.LabelD52 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.LabelD51 = New System.Windows.Forms.Label()
        Me.LabelD50 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.LabelD49 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.LabelD48 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.LabelD47 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.LabelD46 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.LTextBox17 = New ElreNix.LTextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.LTextBox16 = New ElreNix.LTextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.LTextBox15 = New ElreNix.LTextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.LTextBox14 = New ElreNix.LTextBox()
        Me.LabelD45 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.LabelD44 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.LabelD43 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.LabelD42 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.LabelD41 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.LabelD40 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.LabelD39 = New System.Windows.Forms.Label()
        Me.LTextBox13 = New ElreNix.LTextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.LComboBox6 = New ElreNix.LComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Itiran, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUriage.SuspendLayout()
        Me.PanelNyukin.SuspendLayout()
        Me.PanelSeikyu.SuspendLayout()
        Me.PanelKoza.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "資金一覧"
        '
        'LabelDate
        '
        Me.LabelDate.TabIndex = 14
        '
        'LabelCommon
        '
        Me.LabelCommon.TabIndex = 12
        '
        'Button11
        '
        Me.Button11.Text = "修正"
        '
        'Button10
        '
        Me.Button10.Text = "追加"
        '
        'Button9
        '
        Me.Button9.Text = "削除"
        '
        'Button8
        '
        Me.Button8.Text = "選択"
        '
        'Button1
        '
        Me.Button1.Text = "切替"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 22)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "日付"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker1
        '
        Me.LDateTimePicker1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker1.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LDateTimePicker1.Location = New System.Drawing.Point(42, 42)
        Me.LDateTimePicker1.Name = "LDateTimePicker1"
        Me.LDateTimePicker1.NonActiveBackColor = System.Drawing.SystemColors.Window
        Me.LDateTimePicker1.NullValue = " "
        Me.LDateTimePicker1.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker1.TabIndex = 16
        Me.LDateTimePicker1.TitleLabel = Me.Label1
        Me.LDateTimePicker1.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'LabelKub
        '
        Me.LabelKub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelKub.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKub.Location = New System.Drawing.Point(4, 434)
        Me.LabelKub.Name = "LabelKub"
        Me.LabelKub.Size = New System.Drawing.Size(40, 22)
        Me.LabelKub.TabIndex = 36
        Me.LabelKub.Text = "売上"
        Me.LabelKub.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker2
        '
        Me.LDateTimePicker2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker2.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LDateTimePicker2.Location = New System.Drawing.Point(174, 42)
        Me.LDateTimePicker2.Name = "LDateTimePicker2"
        Me.LDateTimePicker2.NonActiveBackColor = System.Drawing.SystemColors.Window
        Me.LDateTimePicker2.NullValue = " "
        Me.LDateTimePicker2.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker2.TabIndex = 17
        Me.LDateTimePicker2.TitleLabel = Me.Label1
        Me.LDateTimePicker2.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(296, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 22)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "農家顧客"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox1.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox1.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox1.InputRange = True
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LTextBox1.Location = New System.Drawing.Point(362, 42)
        Me.LTextBox1.MaxLength = 8
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(72, 22)
        Me.LTextBox1.TabIndex = 18
        Me.LTextBox1.Tag = "S"
        Me.LTextBox1.Text = "99999999"
        Me.LTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox1.TitleLabel = Me.Label3
        '
        'LabelD1
        '
        Me.LabelD1.AutoEllipsis = True
        Me.LabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD1.Location = New System.Drawing.Point(434, 42)
        Me.LabelD1.Name = "LabelD1"
        Me.LabelD1.Size = New System.Drawing.Size(172, 22)
        Me.LabelD1.TabIndex = 34
        Me.LabelD1.Text = "１２３４５６７８９０１２３４５６７８９"
        Me.LabelD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LCheckBox1
        '
        Me.LCheckBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox1.Checked = True
        Me.LCheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LCheckBox1.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox1.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox1.Location = New System.Drawing.Point(846, 42)
        Me.LCheckBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.LCheckBox1.Name = "LCheckBox1"
        Me.LCheckBox1.Size = New System.Drawing.Size(58, 22)
        Me.LCheckBox1.TabIndex = 20
        Me.LCheckBox1.Text = "売上"
        Me.LCheckBox1.UseVisualStyleBackColor = True
        '
        'LCheckBox2
        '
        Me.LCheckBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox2.Checked = True
        Me.LCheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LCheckBox2.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox2.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox2.Location = New System.Drawing.Point(902, 42)
        Me.LCheckBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.LCheckBox2.Name = "LCheckBox2"
        Me.LCheckBox2.Size = New System.Drawing.Size(58, 22)
        Me.LCheckBox2.TabIndex = 21
        Me.LCheckBox2.Text = "入金"
        Me.LCheckBox2.UseVisualStyleBackColor = True
        '
        'LCheckBox4
        '
        Me.LCheckBox4.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox4.Checked = True
        Me.LCheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LCheckBox4.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox4.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox4.Location = New System.Drawing.Point(958, 42)
        Me.LCheckBox4.Margin = New System.Windows.Forms.Padding(0)
        Me.LCheckBox4.Name = "LCheckBox4"
        Me.LCheckBox4.Size = New System.Drawing.Size(58, 22)
        Me.LCheckBox4.TabIndex = 22
        Me.LCheckBox4.Text = "仕入"
        Me.LCheckBox4.UseVisualStyleBackColor = True
        '
        'LCheckBox5
        '
        Me.LCheckBox5.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox5.Checked = True
        Me.LCheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LCheckBox5.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox5.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox5.Location = New System.Drawing.Point(1014, 42)
        Me.LCheckBox5.Margin = New System.Windows.Forms.Padding(0)
        Me.LCheckBox5.Name = "LCheckBox5"
        Me.LCheckBox5.Size = New System.Drawing.Size(58, 22)
        Me.LCheckBox5.TabIndex = 23
        Me.LCheckBox5.Text = "出金"
        Me.LCheckBox5.UseVisualStyleBackColor = True
        '
        'LCheckBox6
        '
        Me.LCheckBox6.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox6.Checked = True
        Me.LCheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LCheckBox6.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox6.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox6.Location = New System.Drawing.Point(1070, 42)
        Me.LCheckBox6.Margin = New System.Windows.Forms.Padding(0)
        Me.LCheckBox6.Name = "LCheckBox6"
        Me.LCheckBox6.Size = New System.Drawing.Size(58, 22)
        Me.LCheckBox6.TabIndex = 24
        Me.LCheckBox6.Text = "仕切"
        Me.LCheckBox6.UseVisualStyleBackColor = True
        '
        'LCheckBox7
        '
        Me.LCheckBox7.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LCheckBox7.Checked = True
        Me.LCheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LCheckBox7.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox7.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LCheckBox7.Location = New System.Drawing.Point(1126, 42)
        Me.LCheckBox7.Margin = New System.Windows.Forms.Padding(0)
        Me.LCheckBox7.Name = "LCheckBox7"
        Me.LCheckBox7.Size = New System.Drawing.Size(58, 22)
        Me.LCheckBox7.TabIndex = 25
        Me.LCheckBox7.Text = "口座"
        Me.LCheckBox7.UseVisualStyleBackColor = True
        '
        'LDGV
        '
        Me.LDGV.AllowUserToResizeRows = False
        Me.LDGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LDGV.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LDGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column9, Me.Column1, Me.Column3, Me.商品名, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.伝票番号, Me.対象DataGridViewCheckBoxColumn, Me.日付DataGridViewTextBoxColumn, Me.農家顧客名DataGridViewTextBoxColumn, Me.区分DataGridViewTextBoxColumn, Me.金額DataGridViewTextBoxColumn, Me.消費税額DataGridViewTextBoxColumn, Me.備考DataGridViewTextBoxColumn, Me.確認DataGridViewCheckBoxColumn, Me.伝票番号DataGridViewTextBoxColumn, Me.格納NoDataGridViewTextBoxColumn, Me.農家顧客コードDataGridViewTextBoxColumn, Me.区分コードDataGridViewTextBoxColumn, Me.キーDataGridViewTextBoxColumn, Me.商品名DataGridViewTextBoxColumn})
        Me.LDGV.DataSource = Me.BS
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LDGV.DefaultCellStyle = DataGridViewCellStyle2
        Me.LDGV.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LDGV.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LDGV.Location = New System.Drawing.Point(4, 80)
        Me.LDGV.MultiSelect = False
        Me.LDGV.Name = "LDGV"
        Me.LDGV.RowHeadersVisible = False
        Me.LDGV.RowTemplate.Height = 21
        Me.LDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LDGV.Size = New System.Drawing.Size(1178, 344)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 26
        '
        'Column9
        '
        Me.Column9.DataPropertyName = "対象"
        Me.Column9.HeaderText = "対象"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column9.Width = 50
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "日付"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "日付"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "農家顧客名"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "農家顧客名"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column3.Width = 200
        '
        '商品名
        '
        Me.商品名.DataPropertyName = "商品名"
        Me.商品名.HeaderText = "商品名"
        Me.商品名.Name = "商品名"
        Me.商品名.ReadOnly = True
        Me.商品名.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.商品名.Width = 220
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "区分"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column4.HeaderText = "区分"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "金額"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N0"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column5.HeaderText = "金額"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "消費税額"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column6.HeaderText = "(消費税額)"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "備考"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column7.HeaderText = "備考"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column7.Width = 205
        '
        'Column8
        '
        Me.Column8.DataPropertyName = "確認"
        Me.Column8.HeaderText = "確認"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column8.Width = 50
        '
        '伝票番号
        '
        Me.伝票番号.DataPropertyName = "伝票番号"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.伝票番号.DefaultCellStyle = DataGridViewCellStyle9
        Me.伝票番号.HeaderText = "伝票番号"
        Me.伝票番号.Name = "伝票番号"
        Me.伝票番号.ReadOnly = True
        Me.伝票番号.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.伝票番号.Width = 80
        '
        '対象DataGridViewCheckBoxColumn
        '
        Me.対象DataGridViewCheckBoxColumn.DataPropertyName = "対象"
        Me.対象DataGridViewCheckBoxColumn.HeaderText = "対象"
        Me.対象DataGridViewCheckBoxColumn.Name = "対象DataGridViewCheckBoxColumn"
        Me.対象DataGridViewCheckBoxColumn.ReadOnly = True
        '
        '日付DataGridViewTextBoxColumn
        '
        Me.日付DataGridViewTextBoxColumn.DataPropertyName = "日付"
        Me.日付DataGridViewTextBoxColumn.HeaderText = "日付"
        Me.日付DataGridViewTextBoxColumn.Name = "日付DataGridViewTextBoxColumn"
        Me.日付DataGridViewTextBoxColumn.ReadOnly = True
        '
        '農家顧客名DataGridViewTextBoxColumn
        '
        Me.農家顧客名DataGridViewTextBoxColumn.DataPropertyName = "農家顧客名"
        Me.農家顧客名DataGridViewTextBoxColumn.HeaderText = "農家顧客名"
        Me.農家顧客名DataGridViewTextBoxColumn.Name = "農家顧客名DataGridViewTextBoxColumn"
        Me.農家顧客名DataGridViewTextBoxColumn.ReadOnly = True
        '
        '区分DataGridViewTextBoxColumn
        '
        Me.区分DataGridViewTextBoxColumn.DataPropertyName = "区分"
        Me.区分DataGridViewTextBoxColumn.HeaderText = "区分"
        Me.区分DataGridViewTextBoxColumn.Name = "区分DataGridViewTextBoxColumn"
        Me.区分DataGridViewTextBoxColumn.ReadOnly = True
        '
        '金額DataGridViewTextBoxColumn
        '
        Me.金額DataGridViewTextBoxColumn.DataPropertyName = "金額"
        Me.金額DataGridViewTextBoxColumn.HeaderText = "金額"
        Me.金額DataGridViewTextBoxColumn.Name = "金額DataGridViewTextBoxColumn"
        Me.金額DataGridViewTextBoxColumn.ReadOnly = True
        '
        '消費税額DataGridViewTextBoxColumn
        '
        Me.消費税額DataGridViewTextBoxColumn.DataPropertyName = "消費税額"
        Me.消費税額DataGridViewTextBoxColumn.HeaderText = "消費税額"
        Me.消費税額DataGridViewTextBoxColumn.Name = "消費税額DataGridViewTextBoxColumn"
        Me.消費税額DataGridViewTextBoxColumn.ReadOnly = True
        '
        '備考DataGridViewTextBoxColumn
        '
        Me.備考DataGridViewTextBoxColumn.DataPropertyName = "備考"
        Me.備考DataGridViewTextBoxColumn.HeaderText = "備考"
        Me.備考DataGridViewTextBoxColumn.Name = "備考DataGridViewTextBoxColumn"
        Me.備考DataGridViewTextBoxColumn.ReadOnly = True
        '
        '確認DataGridViewCheckBoxColumn
        '
        Me.確認DataGridViewCheckBoxColumn.DataPropertyName = "確認"
        Me.確認DataGridViewCheckBoxColumn.HeaderText = "確認"
        Me.確認DataGridViewCheckBoxColumn.Name = "確認DataGridViewCheckBoxColumn"
        Me.確認DataGridViewCheckBoxColumn.ReadOnly = True
        '
        '伝票番号DataGridViewTextBoxColumn
        '
        Me.伝票番号DataGridViewTextBoxColumn.DataPropertyName = "伝票番号"
        Me.伝票番号DataGridViewTextBoxColumn.HeaderText = "伝票番号"
        Me.伝票番号DataGridViewTextBoxColumn.Name = "伝票番号DataGridViewTextBoxColumn"
        Me.伝票番号DataGridViewTextBoxColumn.ReadOnly = True
        '
        '格納NoDataGridViewTextBoxColumn
        '
        Me.格納NoDataGridViewTextBoxColumn.DataPropertyName = "格納No"
        Me.格納NoDataGridViewTextBoxColumn.HeaderText = "格納No"
        Me.格納NoDataGridViewTextBoxColumn.Name = "格納NoDataGridViewTextBoxColumn"
        Me.格納NoDataGridViewTextBoxColumn.ReadOnly = True
        '
        '農家顧客コードDataGridViewTextBoxColumn
        '
        Me.農家顧客コードDataGridViewTextBoxColumn.DataPropertyName = "農家顧客コード"
        Me.農家顧客コードDataGridViewTextBoxColumn.HeaderText = "農家顧客コード"
        Me.農家顧客コードDataGridViewTextBoxColumn.Name = "農家顧客コードDataGridViewTextBoxColumn"
        Me.農家顧客コードDataGridViewTextBoxColumn.ReadOnly = True
        '
        '区分コードDataGridViewTextBoxColumn
        '
        Me.区分コードDataGridViewTextBoxColumn.DataPropertyName = "区分コード"
        Me.区分コードDataGridViewTextBoxColumn.HeaderText = "区分コード"
        Me.区分コードDataGridViewTextBoxColumn.Name = "区分コードDataGridViewTextBoxColumn"
        Me.区分コードDataGridViewTextBoxColumn.ReadOnly = True
        '
        'キーDataGridViewTextBoxColumn
        '
        Me.キーDataGridViewTextBoxColumn.DataPropertyName = "キー"
        Me.キーDataGridViewTextBoxColumn.HeaderText = "キー"
        Me.キーDataGridViewTextBoxColumn.Name = "キーDataGridViewTextBoxColumn"
        Me.キーDataGridViewTextBoxColumn.ReadOnly = True
        '
        '商品名DataGridViewTextBoxColumn
        '
        Me.商品名DataGridViewTextBoxColumn.DataPropertyName = "商品名"
        Me.商品名DataGridViewTextBoxColumn.HeaderText = "商品名"
        Me.商品名DataGridViewTextBoxColumn.Name = "商品名DataGridViewTextBoxColumn"
        Me.商品名DataGridViewTextBoxColumn.ReadOnly = True
        '
        'BS
        '
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.Itiran})
        '
        'Itiran
        '
        Me.Itiran.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14})
        Me.Itiran.TableName = "Itiran"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "対象"
        Me.DataColumn1.DataType = GetType(Boolean)
        Me.DataColumn1.DefaultValue = False
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "日付"
        Me.DataColumn2.DataType = GetType(Date)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "農家顧客名"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "区分"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "金額"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "消費税額"
        Me.DataColumn6.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "備考"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "確認"
        Me.DataColumn8.DataType = GetType(Boolean)
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "伝票番号"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "格納No"
        Me.DataColumn10.DataType = GetType(Integer)
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "農家顧客コード"
        Me.DataColumn11.DataType = GetType(Integer)
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "区分コード"
        Me.DataColumn12.DataType = GetType(Integer)
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "キー"
        Me.DataColumn13.DataType = GetType(Long)
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "商品名"
        '
        'PanelUriage
        '
        Me.PanelUriage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelUriage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelUriage.Controls.Add(Me.LComboBox5)
        Me.PanelUriage.Controls.Add(Me.LTextBox20)
        Me.PanelUriage.Controls.Add(Me.LTextBox19)
        Me.PanelUriage.Controls.Add(Me.Label76)
        Me.PanelUriage.Controls.Add(Me.Label75)
        Me.PanelUriage.Controls.Add(Me.LButton1)
        Me.PanelUriage.Controls.Add(Me.Label14)
        Me.PanelUriage.Controls.Add(Me.LabelD8)
        Me.PanelUriage.Controls.Add(Me.Label12)
        Me.PanelUriage.Controls.Add(Me.LabelD7)
        Me.PanelUriage.Controls.Add(Me.Label11)
        Me.PanelUriage.Controls.Add(Me.LabelD6)
        Me.PanelUriage.Controls.Add(Me.Label10)
        Me.PanelUriage.Controls.Add(Me.Label9)
        Me.PanelUriage.Controls.Add(Me.Label8)
        Me.PanelUriage.Controls.Add(Me.LabelD5)
        Me.PanelUriage.Controls.Add(Me.LabelD4)
        Me.PanelUriage.Controls.Add(Me.LabelD12)
        Me.PanelUriage.Controls.Add(Me.LabelD11)
        Me.PanelUriage.Controls.Add(Me.LabelD15)
        Me.PanelUriage.Controls.Add(Me.LabelD14)
        Me.PanelUriage.Controls.Add(Me.LabelD13)
        Me.PanelUriage.Controls.Add(Me.LabelD3)
        Me.PanelUriage.Controls.Add(Me.Label7)
        Me.PanelUriage.Controls.Add(Me.LComboBox2)
        Me.PanelUriage.Controls.Add(Me.LComboBox1)
        Me.PanelUriage.Controls.Add(Me.LDateTimePicker3)
        Me.PanelUriage.Controls.Add(Me.LabelD2)
        Me.PanelUriage.Controls.Add(Me.LTextBox3)
        Me.PanelUriage.Controls.Add(Me.LTextBox8)
        Me.PanelUriage.Controls.Add(Me.LTextBox7)
        Me.PanelUriage.Controls.Add(Me.LTextBox6)
        Me.PanelUriage.Controls.Add(Me.LTextBox4)
        Me.PanelUriage.Controls.Add(Me.LTextBox18)
        Me.PanelUriage.Controls.Add(Me.LTextBox9)
        Me.PanelUriage.Controls.Add(Me.LTextBox5)
        Me.PanelUriage.Controls.Add(Me.LTextBox2)
        Me.PanelUriage.Controls.Add(Me.Label6)
        Me.PanelUriage.Controls.Add(Me.Label5)
        Me.PanelUriage.Controls.Add(Me.Label18)
        Me.PanelUriage.Controls.Add(Me.Label22)
        Me.PanelUriage.Controls.Add(Me.Label21)
        Me.PanelUriage.Controls.Add(Me.Label20)
        Me.PanelUriage.Controls.Add(Me.Label19)
        Me.PanelUriage.Controls.Add(Me.Label27)
        Me.PanelUriage.Controls.Add(Me.Label26)
        Me.PanelUriage.Controls.Add(Me.Label25)
        Me.PanelUriage.Controls.Add(Me.Label24)
        Me.PanelUriage.Controls.Add(Me.Label17)
        Me.PanelUriage.Controls.Add(Me.Label16)
        Me.PanelUriage.Controls.Add(Me.Label13)
        Me.PanelUriage.Controls.Add(Me.Label23)
        Me.PanelUriage.Controls.Add(Me.Label15)
        Me.PanelUriage.Controls.Add(Me.Label4)
        Me.PanelUriage.Location = New System.Drawing.Point(4, 458)
        Me.PanelUriage.Name = "PanelUriage"
        Me.PanelUriage.Size = New System.Drawing.Size(1178, 154)
        Me.PanelUriage.TabIndex = 27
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
        Me.LComboBox5.Location = New System.Drawing.Point(976, 76)
        Me.LComboBox5.Name = "LComboBox5"
        Me.LComboBox5.Size = New System.Drawing.Size(80, 21)
        Me.LComboBox5.TabIndex = 12
        Me.LComboBox5.TitleLabel = Me.Label20
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(976, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 22)
        Me.Label20.TabIndex = 41
        Me.Label20.Text = "課税区分"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox20
        '
        Me.LTextBox20.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox20.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox20.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox20.InputMax = New Decimal(New Integer() {1316134911, 2328, 0, 262144})
        Me.LTextBox20.InputMin = New Decimal(New Integer() {1316134911, 2328, 0, -2147221504})
        Me.LTextBox20.InputRange = True
        Me.LTextBox20.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox20.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox20.Location = New System.Drawing.Point(754, 76)
        Me.LTextBox20.MaxLength = 16
        Me.LTextBox20.Name = "LTextBox20"
        Me.LTextBox20.Size = New System.Drawing.Size(136, 22)
        Me.LTextBox20.TabIndex = 10
        Me.LTextBox20.Tag = ""
        Me.LTextBox20.Text = "123,456,789.0000"
        Me.LTextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox20.TitleLabel = Me.Label76
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label76.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label76.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label76.Location = New System.Drawing.Point(754, 54)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(136, 22)
        Me.Label76.TabIndex = 39
        Me.Label76.Text = "消費税"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox19
        '
        Me.LTextBox19.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox19.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox19.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox19.InputMax = New Decimal(New Integer() {1316134911, 2328, 0, 262144})
        Me.LTextBox19.InputMin = New Decimal(New Integer() {1316134911, 2328, 0, -2147221504})
        Me.LTextBox19.InputRange = True
        Me.LTextBox19.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox19.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox19.Location = New System.Drawing.Point(618, 76)
        Me.LTextBox19.MaxLength = 16
        Me.LTextBox19.Name = "LTextBox19"
        Me.LTextBox19.Size = New System.Drawing.Size(136, 22)
        Me.LTextBox19.TabIndex = 9
        Me.LTextBox19.Tag = ""
        Me.LTextBox19.Text = "123,456,789.0000"
        Me.LTextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox19.TitleLabel = Me.Label75
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label75.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label75.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label75.Location = New System.Drawing.Point(618, 54)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(136, 22)
        Me.Label75.TabIndex = 38
        Me.Label75.Text = "本体単価"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LButton1
        '
        Me.LButton1.ActiveBackColor = System.Drawing.Color.Empty
        Me.LButton1.ActiveForeColor = System.Drawing.Color.Empty
        Me.LButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LButton1.ForeColor = System.Drawing.Color.Black
        Me.LButton1.Location = New System.Drawing.Point(1092, 104)
        Me.LButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.LButton1.Name = "LButton1"
        Me.LButton1.Size = New System.Drawing.Size(80, 44)
        Me.LButton1.TabIndex = 15
        Me.LButton1.Text = "追加"
        Me.LButton1.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(22, 76)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(10, 22)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "-"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD8
        '
        Me.LabelD8.AutoEllipsis = True
        Me.LabelD8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD8.Location = New System.Drawing.Point(1086, 26)
        Me.LabelD8.Name = "LabelD8"
        Me.LabelD8.Size = New System.Drawing.Size(70, 22)
        Me.LabelD8.TabIndex = 31
        Me.LabelD8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(1086, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 22)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "販売課税"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD7
        '
        Me.LabelD7.AutoEllipsis = True
        Me.LabelD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD7.Location = New System.Drawing.Point(1016, 26)
        Me.LabelD7.Name = "LabelD7"
        Me.LabelD7.Size = New System.Drawing.Size(70, 22)
        Me.LabelD7.TabIndex = 29
        Me.LabelD7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(1016, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 22)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "販売取引"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD6
        '
        Me.LabelD6.AutoEllipsis = True
        Me.LabelD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD6.Location = New System.Drawing.Point(936, 26)
        Me.LabelD6.Name = "LabelD6"
        Me.LabelD6.Size = New System.Drawing.Size(80, 22)
        Me.LabelD6.TabIndex = 27
        Me.LabelD6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(936, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 22)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "端数処理"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(840, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 22)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "課税段階"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(740, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 22)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "締日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD5
        '
        Me.LabelD5.AutoEllipsis = True
        Me.LabelD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD5.Location = New System.Drawing.Point(840, 26)
        Me.LabelD5.Name = "LabelD5"
        Me.LabelD5.Size = New System.Drawing.Size(96, 22)
        Me.LabelD5.TabIndex = 25
        Me.LabelD5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD4
        '
        Me.LabelD4.AutoEllipsis = True
        Me.LabelD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD4.Location = New System.Drawing.Point(740, 26)
        Me.LabelD4.Name = "LabelD4"
        Me.LabelD4.Size = New System.Drawing.Size(100, 22)
        Me.LabelD4.TabIndex = 23
        Me.LabelD4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD12
        '
        Me.LabelD12.AutoEllipsis = True
        Me.LabelD12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD12.Location = New System.Drawing.Point(200, 126)
        Me.LabelD12.Name = "LabelD12"
        Me.LabelD12.Size = New System.Drawing.Size(138, 22)
        Me.LabelD12.TabIndex = 47
        Me.LabelD12.Text = "123,456,999.9999"
        Me.LabelD12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD11
        '
        Me.LabelD11.AutoEllipsis = True
        Me.LabelD11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD11.Location = New System.Drawing.Point(1056, 76)
        Me.LabelD11.Name = "LabelD11"
        Me.LabelD11.Size = New System.Drawing.Size(98, 22)
        Me.LabelD11.TabIndex = 44
        Me.LabelD11.Text = "123,456,789"
        Me.LabelD11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD15
        '
        Me.LabelD15.AutoEllipsis = True
        Me.LabelD15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD15.Location = New System.Drawing.Point(650, 126)
        Me.LabelD15.Name = "LabelD15"
        Me.LabelD15.Size = New System.Drawing.Size(192, 22)
        Me.LabelD15.TabIndex = 53
        Me.LabelD15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD14
        '
        Me.LabelD14.AutoEllipsis = True
        Me.LabelD14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD14.Location = New System.Drawing.Point(458, 126)
        Me.LabelD14.Name = "LabelD14"
        Me.LabelD14.Size = New System.Drawing.Size(192, 22)
        Me.LabelD14.TabIndex = 51
        Me.LabelD14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD13
        '
        Me.LabelD13.AutoEllipsis = True
        Me.LabelD13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD13.Location = New System.Drawing.Point(338, 126)
        Me.LabelD13.Name = "LabelD13"
        Me.LabelD13.Size = New System.Drawing.Size(120, 22)
        Me.LabelD13.TabIndex = 49
        Me.LabelD13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD3
        '
        Me.LabelD3.AutoEllipsis = True
        Me.LabelD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD3.Location = New System.Drawing.Point(624, 26)
        Me.LabelD3.Name = "LabelD3"
        Me.LabelD3.Size = New System.Drawing.Size(116, 22)
        Me.LabelD3.TabIndex = 21
        Me.LabelD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(624, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 22)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "分類"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox2.Location = New System.Drawing.Point(4, 126)
        Me.LComboBox2.Name = "LComboBox2"
        Me.LComboBox2.Size = New System.Drawing.Size(196, 21)
        Me.LComboBox2.TabIndex = 13
        Me.LComboBox2.TitleLabel = Me.Label23
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(4, 104)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(196, 22)
        Me.Label23.TabIndex = 45
        Me.Label23.Text = "口座"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox1.Location = New System.Drawing.Point(516, 26)
        Me.LComboBox1.Name = "LComboBox1"
        Me.LComboBox1.Size = New System.Drawing.Size(108, 21)
        Me.LComboBox1.TabIndex = 2
        Me.LComboBox1.TitleLabel = Me.Label6
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(516, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 22)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "現金区分"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker3
        '
        Me.LDateTimePicker3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker3.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker3.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LDateTimePicker3.Location = New System.Drawing.Point(396, 26)
        Me.LDateTimePicker3.Name = "LDateTimePicker3"
        Me.LDateTimePicker3.NullValue = " "
        Me.LDateTimePicker3.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker3.TabIndex = 1
        Me.LDateTimePicker3.TitleLabel = Me.Label5
        Me.LDateTimePicker3.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(396, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 22)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "売上日付"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD2
        '
        Me.LabelD2.AutoEllipsis = True
        Me.LabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD2.Location = New System.Drawing.Point(80, 26)
        Me.LabelD2.Name = "LabelD2"
        Me.LabelD2.Size = New System.Drawing.Size(316, 22)
        Me.LabelD2.TabIndex = 17
        Me.LabelD2.Text = "１２３４５６７８９０１２３４５６７８９"
        Me.LabelD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTextBox3
        '
        Me.LTextBox3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox3.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox3.InputMax = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LTextBox3.InputRange = True
        Me.LTextBox3.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox3.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox3.Location = New System.Drawing.Point(4, 76)
        Me.LTextBox3.MaxLength = 1
        Me.LTextBox3.Name = "LTextBox3"
        Me.LTextBox3.Size = New System.Drawing.Size(18, 22)
        Me.LTextBox3.TabIndex = 3
        Me.LTextBox3.Tag = ""
        Me.LTextBox3.Text = "9"
        Me.LTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox3.TitleLabel = Me.Label13
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(4, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 22)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "商品CD"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox8
        '
        Me.LTextBox8.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox8.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox8.InputMax = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.LTextBox8.InputRange = True
        Me.LTextBox8.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox8.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox8.Location = New System.Drawing.Point(558, 76)
        Me.LTextBox8.MaxLength = 4
        Me.LTextBox8.Name = "LTextBox8"
        Me.LTextBox8.Size = New System.Drawing.Size(60, 22)
        Me.LTextBox8.TabIndex = 8
        Me.LTextBox8.Tag = ""
        Me.LTextBox8.Text = "99.9"
        Me.LTextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox8.TitleLabel = Me.Label18
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(558, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 22)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "税率(%)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox7
        '
        Me.LTextBox7.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox7.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox7.InputMax = New Decimal(New Integer() {1316134911, 2328, 0, 262144})
        Me.LTextBox7.InputMin = New Decimal(New Integer() {1316134911, 2328, 0, -2147221504})
        Me.LTextBox7.InputRange = True
        Me.LTextBox7.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox7.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox7.Location = New System.Drawing.Point(422, 76)
        Me.LTextBox7.MaxLength = 16
        Me.LTextBox7.Name = "LTextBox7"
        Me.LTextBox7.Size = New System.Drawing.Size(136, 22)
        Me.LTextBox7.TabIndex = 7
        Me.LTextBox7.Tag = ""
        Me.LTextBox7.Text = "123,456,789.0000"
        Me.LTextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox7.TitleLabel = Me.Label17
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(422, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(136, 22)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "販売単価"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox6
        '
        Me.LTextBox6.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox6.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox6.InputMax = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.LTextBox6.InputMin = New Decimal(New Integer() {999999, 0, 0, -2147483648})
        Me.LTextBox6.InputRange = True
        Me.LTextBox6.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox6.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox6.Location = New System.Drawing.Point(352, 76)
        Me.LTextBox6.MaxLength = 7
        Me.LTextBox6.Name = "LTextBox6"
        Me.LTextBox6.Size = New System.Drawing.Size(70, 22)
        Me.LTextBox6.TabIndex = 6
        Me.LTextBox6.Tag = ""
        Me.LTextBox6.Text = "123,456"
        Me.LTextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox6.TitleLabel = Me.Label16
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(352, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 22)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "数量"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox4
        '
        Me.LTextBox4.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox4.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox4.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox4.InputRange = True
        Me.LTextBox4.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox4.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox4.Location = New System.Drawing.Point(32, 76)
        Me.LTextBox4.MaxLength = 8
        Me.LTextBox4.Name = "LTextBox4"
        Me.LTextBox4.Size = New System.Drawing.Size(72, 22)
        Me.LTextBox4.TabIndex = 4
        Me.LTextBox4.Tag = "S"
        Me.LTextBox4.Text = "12345678"
        Me.LTextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox4.TitleLabel = Me.Label13
        '
        'LTextBox18
        '
        Me.LTextBox18.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LTextBox18.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox18.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox18.Location = New System.Drawing.Point(890, 76)
        Me.LTextBox18.MaxLength = 10
        Me.LTextBox18.Name = "LTextBox18"
        Me.LTextBox18.Size = New System.Drawing.Size(86, 22)
        Me.LTextBox18.TabIndex = 11
        Me.LTextBox18.Tag = ""
        Me.LTextBox18.Text = "1234567890"
        Me.LTextBox18.TitleLabel = Me.Label19
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(890, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 22)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "単位"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox9
        '
        Me.LTextBox9.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox9.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox9.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox9.Location = New System.Drawing.Point(842, 126)
        Me.LTextBox9.MaxLength = 30
        Me.LTextBox9.Name = "LTextBox9"
        Me.LTextBox9.Size = New System.Drawing.Size(246, 22)
        Me.LTextBox9.TabIndex = 14
        Me.LTextBox9.Tag = ""
        Me.LTextBox9.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox9.TitleLabel = Me.Label22
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(842, 104)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(246, 22)
        Me.Label22.TabIndex = 54
        Me.Label22.Text = "摘要"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox5
        '
        Me.LTextBox5.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox5.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox5.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox5.Location = New System.Drawing.Point(104, 76)
        Me.LTextBox5.MaxLength = 30
        Me.LTextBox5.Name = "LTextBox5"
        Me.LTextBox5.Size = New System.Drawing.Size(248, 22)
        Me.LTextBox5.TabIndex = 5
        Me.LTextBox5.Tag = ""
        Me.LTextBox5.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox5.TitleLabel = Me.Label15
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(104, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(248, 22)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "商品名"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox2
        '
        Me.LTextBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox2.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox2.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox2.InputRange = True
        Me.LTextBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox2.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox2.Location = New System.Drawing.Point(4, 26)
        Me.LTextBox2.MaxLength = 8
        Me.LTextBox2.Name = "LTextBox2"
        Me.LTextBox2.Size = New System.Drawing.Size(76, 22)
        Me.LTextBox2.TabIndex = 0
        Me.LTextBox2.Tag = "S"
        Me.LTextBox2.Text = "99999999"
        Me.LTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox2.TitleLabel = Me.Label4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(392, 22)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "農家顧客"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(1056, 54)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(98, 22)
        Me.Label21.TabIndex = 43
        Me.Label21.Text = "金額"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(650, 104)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(192, 22)
        Me.Label27.TabIndex = 52
        Me.Label27.Text = "出庫貸方補助"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(458, 104)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(192, 22)
        Me.Label26.TabIndex = 50
        Me.Label26.Text = "出庫貸方科目"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(338, 104)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(120, 22)
        Me.Label25.TabIndex = 48
        Me.Label25.Text = "JAN"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(200, 104)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(138, 22)
        Me.Label24.TabIndex = 46
        Me.Label24.Text = "仕入単価"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(162, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 22)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelNyukin
        '
        Me.PanelNyukin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNyukin.Controls.Add(Me.LButton2)
        Me.PanelNyukin.Controls.Add(Me.LTextBox12)
        Me.PanelNyukin.Controls.Add(Me.Label39)
        Me.PanelNyukin.Controls.Add(Me.LTextBox11)
        Me.PanelNyukin.Controls.Add(Me.Label38)
        Me.PanelNyukin.Controls.Add(Me.LComboBox4)
        Me.PanelNyukin.Controls.Add(Me.Label37)
        Me.PanelNyukin.Controls.Add(Me.LComboBox3)
        Me.PanelNyukin.Controls.Add(Me.Label36)
        Me.PanelNyukin.Controls.Add(Me.LDateTimePicker4)
        Me.PanelNyukin.Controls.Add(Me.Label35)
        Me.PanelNyukin.Controls.Add(Me.LabelD22)
        Me.PanelNyukin.Controls.Add(Me.Label34)
        Me.PanelNyukin.Controls.Add(Me.LabelD21)
        Me.PanelNyukin.Controls.Add(Me.Label33)
        Me.PanelNyukin.Controls.Add(Me.LabelD20)
        Me.PanelNyukin.Controls.Add(Me.Label32)
        Me.PanelNyukin.Controls.Add(Me.LabelD19)
        Me.PanelNyukin.Controls.Add(Me.Label31)
        Me.PanelNyukin.Controls.Add(Me.LabelD18)
        Me.PanelNyukin.Controls.Add(Me.Label30)
        Me.PanelNyukin.Controls.Add(Me.LabelD17)
        Me.PanelNyukin.Controls.Add(Me.Label29)
        Me.PanelNyukin.Controls.Add(Me.LabelD16)
        Me.PanelNyukin.Controls.Add(Me.LTextBox10)
        Me.PanelNyukin.Controls.Add(Me.Label28)
        Me.PanelNyukin.Location = New System.Drawing.Point(4, 102)
        Me.PanelNyukin.Name = "PanelNyukin"
        Me.PanelNyukin.Size = New System.Drawing.Size(1178, 154)
        Me.PanelNyukin.TabIndex = 28
        '
        'LButton2
        '
        Me.LButton2.ActiveBackColor = System.Drawing.Color.Empty
        Me.LButton2.ActiveForeColor = System.Drawing.Color.Empty
        Me.LButton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LButton2.ForeColor = System.Drawing.Color.Black
        Me.LButton2.Location = New System.Drawing.Point(1092, 104)
        Me.LButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.LButton2.Name = "LButton2"
        Me.LButton2.Size = New System.Drawing.Size(80, 44)
        Me.LButton2.TabIndex = 6
        Me.LButton2.Text = "追加"
        Me.LButton2.UseVisualStyleBackColor = False
        '
        'LTextBox12
        '
        Me.LTextBox12.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox12.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox12.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox12.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox12.Location = New System.Drawing.Point(524, 76)
        Me.LTextBox12.MaxLength = 30
        Me.LTextBox12.Name = "LTextBox12"
        Me.LTextBox12.Size = New System.Drawing.Size(256, 22)
        Me.LTextBox12.TabIndex = 5
        Me.LTextBox12.Tag = ""
        Me.LTextBox12.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox12.TitleLabel = Me.Label39
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label39.Location = New System.Drawing.Point(524, 54)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(256, 22)
        Me.Label39.TabIndex = 25
        Me.Label39.Text = "摘要"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox11
        '
        Me.LTextBox11.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox11.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox11.InputMax = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.LTextBox11.InputMin = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.LTextBox11.InputRange = True
        Me.LTextBox11.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox11.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox11.Location = New System.Drawing.Point(428, 76)
        Me.LTextBox11.MaxLength = 11
        Me.LTextBox11.Name = "LTextBox11"
        Me.LTextBox11.Size = New System.Drawing.Size(96, 22)
        Me.LTextBox11.TabIndex = 4
        Me.LTextBox11.Tag = ""
        Me.LTextBox11.Text = "123,456,789"
        Me.LTextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox11.TitleLabel = Me.Label38
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label38.Location = New System.Drawing.Point(428, 54)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(96, 22)
        Me.Label38.TabIndex = 24
        Me.Label38.Text = "金額"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox4.Location = New System.Drawing.Point(320, 76)
        Me.LComboBox4.Name = "LComboBox4"
        Me.LComboBox4.Size = New System.Drawing.Size(108, 21)
        Me.LComboBox4.TabIndex = 3
        Me.LComboBox4.TitleLabel = Me.Label37
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label37.Location = New System.Drawing.Point(320, 54)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(108, 22)
        Me.Label37.TabIndex = 23
        Me.Label37.Text = "入金区分"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox3.Location = New System.Drawing.Point(124, 76)
        Me.LComboBox3.Name = "LComboBox3"
        Me.LComboBox3.Size = New System.Drawing.Size(196, 21)
        Me.LComboBox3.TabIndex = 2
        Me.LComboBox3.TitleLabel = Me.Label36
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label36.Location = New System.Drawing.Point(124, 54)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(196, 22)
        Me.Label36.TabIndex = 22
        Me.Label36.Text = "口座"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker4
        '
        Me.LDateTimePicker4.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker4.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker4.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LDateTimePicker4.Location = New System.Drawing.Point(4, 76)
        Me.LDateTimePicker4.Name = "LDateTimePicker4"
        Me.LDateTimePicker4.NullValue = " "
        Me.LDateTimePicker4.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker4.TabIndex = 1
        Me.LDateTimePicker4.TitleLabel = Me.Label35
        Me.LDateTimePicker4.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.Location = New System.Drawing.Point(4, 54)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(120, 22)
        Me.Label35.TabIndex = 21
        Me.Label35.Text = "入金日付"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD22
        '
        Me.LabelD22.AutoEllipsis = True
        Me.LabelD22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD22.Location = New System.Drawing.Point(1086, 26)
        Me.LabelD22.Name = "LabelD22"
        Me.LabelD22.Size = New System.Drawing.Size(70, 22)
        Me.LabelD22.TabIndex = 20
        Me.LabelD22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.Location = New System.Drawing.Point(1086, 4)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(70, 22)
        Me.Label34.TabIndex = 19
        Me.Label34.Text = "販売課税"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD21
        '
        Me.LabelD21.AutoEllipsis = True
        Me.LabelD21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD21.Location = New System.Drawing.Point(1016, 26)
        Me.LabelD21.Name = "LabelD21"
        Me.LabelD21.Size = New System.Drawing.Size(70, 22)
        Me.LabelD21.TabIndex = 18
        Me.LabelD21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.Location = New System.Drawing.Point(1016, 4)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(70, 22)
        Me.Label33.TabIndex = 17
        Me.Label33.Text = "販売取引"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD20
        '
        Me.LabelD20.AutoEllipsis = True
        Me.LabelD20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD20.Location = New System.Drawing.Point(936, 26)
        Me.LabelD20.Name = "LabelD20"
        Me.LabelD20.Size = New System.Drawing.Size(80, 22)
        Me.LabelD20.TabIndex = 16
        Me.LabelD20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.Location = New System.Drawing.Point(936, 4)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 22)
        Me.Label32.TabIndex = 15
        Me.Label32.Text = "端数処理"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD19
        '
        Me.LabelD19.AutoEllipsis = True
        Me.LabelD19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD19.Location = New System.Drawing.Point(840, 26)
        Me.LabelD19.Name = "LabelD19"
        Me.LabelD19.Size = New System.Drawing.Size(96, 22)
        Me.LabelD19.TabIndex = 14
        Me.LabelD19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.Location = New System.Drawing.Point(840, 4)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(96, 22)
        Me.Label31.TabIndex = 13
        Me.Label31.Text = "課税段階"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD18
        '
        Me.LabelD18.AutoEllipsis = True
        Me.LabelD18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD18.Location = New System.Drawing.Point(740, 26)
        Me.LabelD18.Name = "LabelD18"
        Me.LabelD18.Size = New System.Drawing.Size(100, 22)
        Me.LabelD18.TabIndex = 12
        Me.LabelD18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(740, 4)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(100, 22)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "締日"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD17
        '
        Me.LabelD17.AutoEllipsis = True
        Me.LabelD17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD17.Location = New System.Drawing.Point(624, 26)
        Me.LabelD17.Name = "LabelD17"
        Me.LabelD17.Size = New System.Drawing.Size(116, 22)
        Me.LabelD17.TabIndex = 10
        Me.LabelD17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(624, 4)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(116, 22)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "分類"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD16
        '
        Me.LabelD16.AutoEllipsis = True
        Me.LabelD16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD16.Location = New System.Drawing.Point(80, 26)
        Me.LabelD16.Name = "LabelD16"
        Me.LabelD16.Size = New System.Drawing.Size(316, 22)
        Me.LabelD16.TabIndex = 8
        Me.LabelD16.Text = "１２３４５６７８９０１２３４５６７８９"
        Me.LabelD16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTextBox10
        '
        Me.LTextBox10.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox10.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox10.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox10.InputRange = True
        Me.LTextBox10.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox10.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox10.Location = New System.Drawing.Point(4, 26)
        Me.LTextBox10.MaxLength = 8
        Me.LTextBox10.Name = "LTextBox10"
        Me.LTextBox10.Size = New System.Drawing.Size(76, 22)
        Me.LTextBox10.TabIndex = 0
        Me.LTextBox10.Tag = "S"
        Me.LTextBox10.Text = "99999999"
        Me.LTextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox10.TitleLabel = Me.Label28
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.Location = New System.Drawing.Point(4, 4)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(392, 22)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "農家顧客"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelSeikyu
        '
        Me.PanelSeikyu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSeikyu.Controls.Add(Me.Label77)
        Me.PanelSeikyu.Controls.Add(Me.LabelD65)
        Me.PanelSeikyu.Controls.Add(Me.LabelD64)
        Me.PanelSeikyu.Controls.Add(Me.LabelD38)
        Me.PanelSeikyu.Controls.Add(Me.LabelD63)
        Me.PanelSeikyu.Controls.Add(Me.LabelD37)
        Me.PanelSeikyu.Controls.Add(Me.LabelD62)
        Me.PanelSeikyu.Controls.Add(Me.LabelD36)
        Me.PanelSeikyu.Controls.Add(Me.LabelD61)
        Me.PanelSeikyu.Controls.Add(Me.LabelD35)
        Me.PanelSeikyu.Controls.Add(Me.LabelD60)
        Me.PanelSeikyu.Controls.Add(Me.LabelD34)
        Me.PanelSeikyu.Controls.Add(Me.LabelD59)
        Me.PanelSeikyu.Controls.Add(Me.LabelD33)
        Me.PanelSeikyu.Controls.Add(Me.Label86)
        Me.PanelSeikyu.Controls.Add(Me.Label85)
        Me.PanelSeikyu.Controls.Add(Me.Label54)
        Me.PanelSeikyu.Controls.Add(Me.Label84)
        Me.PanelSeikyu.Controls.Add(Me.Label53)
        Me.PanelSeikyu.Controls.Add(Me.Label83)
        Me.PanelSeikyu.Controls.Add(Me.Label52)
        Me.PanelSeikyu.Controls.Add(Me.Label82)
        Me.PanelSeikyu.Controls.Add(Me.Label51)
        Me.PanelSeikyu.Controls.Add(Me.Label81)
        Me.PanelSeikyu.Controls.Add(Me.Label50)
        Me.PanelSeikyu.Controls.Add(Me.Label80)
        Me.PanelSeikyu.Controls.Add(Me.Label49)
        Me.PanelSeikyu.Controls.Add(Me.LabelD58)
        Me.PanelSeikyu.Controls.Add(Me.LabelD32)
        Me.PanelSeikyu.Controls.Add(Me.Label87)
        Me.PanelSeikyu.Controls.Add(Me.Label48)
        Me.PanelSeikyu.Controls.Add(Me.LabelD57)
        Me.PanelSeikyu.Controls.Add(Me.LabelD31)
        Me.PanelSeikyu.Controls.Add(Me.Label79)
        Me.PanelSeikyu.Controls.Add(Me.Label47)
        Me.PanelSeikyu.Controls.Add(Me.LabelD56)
        Me.PanelSeikyu.Controls.Add(Me.LabelD30)
        Me.PanelSeikyu.Controls.Add(Me.Label78)
        Me.PanelSeikyu.Controls.Add(Me.Label46)
        Me.PanelSeikyu.Controls.Add(Me.LabelD55)
        Me.PanelSeikyu.Controls.Add(Me.LabelD29)
        Me.PanelSeikyu.Controls.Add(Me.Label45)
        Me.PanelSeikyu.Controls.Add(Me.LabelD28)
        Me.PanelSeikyu.Controls.Add(Me.Label44)
        Me.PanelSeikyu.Controls.Add(Me.LabelD27)
        Me.PanelSeikyu.Controls.Add(Me.Label43)
        Me.PanelSeikyu.Controls.Add(Me.LabelD26)
        Me.PanelSeikyu.Controls.Add(Me.Label42)
        Me.PanelSeikyu.Controls.Add(Me.LabelD25)
        Me.PanelSeikyu.Controls.Add(Me.Label41)
        Me.PanelSeikyu.Controls.Add(Me.LabelD24)
        Me.PanelSeikyu.Controls.Add(Me.LabelD23)
        Me.PanelSeikyu.Controls.Add(Me.Label40)
        Me.PanelSeikyu.Location = New System.Drawing.Point(4, 188)
        Me.PanelSeikyu.Name = "PanelSeikyu"
        Me.PanelSeikyu.Size = New System.Drawing.Size(1178, 154)
        Me.PanelSeikyu.TabIndex = 29
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label77.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label77.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label77.Location = New System.Drawing.Point(1016, 4)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(70, 22)
        Me.Label77.TabIndex = 31
        Me.Label77.Text = "仕入取引"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD65
        '
        Me.LabelD65.AutoEllipsis = True
        Me.LabelD65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD65.Location = New System.Drawing.Point(816, 126)
        Me.LabelD65.Name = "LabelD65"
        Me.LabelD65.Size = New System.Drawing.Size(100, 22)
        Me.LabelD65.TabIndex = 30
        Me.LabelD65.Text = "123,456,789"
        Me.LabelD65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD64
        '
        Me.LabelD64.AutoEllipsis = True
        Me.LabelD64.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD64.Location = New System.Drawing.Point(706, 126)
        Me.LabelD64.Name = "LabelD64"
        Me.LabelD64.Size = New System.Drawing.Size(100, 22)
        Me.LabelD64.TabIndex = 30
        Me.LabelD64.Text = "123,456,789"
        Me.LabelD64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD38
        '
        Me.LabelD38.AutoEllipsis = True
        Me.LabelD38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD38.Location = New System.Drawing.Point(706, 76)
        Me.LabelD38.Name = "LabelD38"
        Me.LabelD38.Size = New System.Drawing.Size(100, 22)
        Me.LabelD38.TabIndex = 30
        Me.LabelD38.Text = "123,456,789"
        Me.LabelD38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD63
        '
        Me.LabelD63.AutoEllipsis = True
        Me.LabelD63.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD63.Location = New System.Drawing.Point(606, 126)
        Me.LabelD63.Name = "LabelD63"
        Me.LabelD63.Size = New System.Drawing.Size(100, 22)
        Me.LabelD63.TabIndex = 28
        Me.LabelD63.Text = "123,456,789"
        Me.LabelD63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD37
        '
        Me.LabelD37.AutoEllipsis = True
        Me.LabelD37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD37.Location = New System.Drawing.Point(606, 76)
        Me.LabelD37.Name = "LabelD37"
        Me.LabelD37.Size = New System.Drawing.Size(100, 22)
        Me.LabelD37.TabIndex = 28
        Me.LabelD37.Text = "123,456,789"
        Me.LabelD37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD62
        '
        Me.LabelD62.AutoEllipsis = True
        Me.LabelD62.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD62.Location = New System.Drawing.Point(506, 126)
        Me.LabelD62.Name = "LabelD62"
        Me.LabelD62.Size = New System.Drawing.Size(100, 22)
        Me.LabelD62.TabIndex = 26
        Me.LabelD62.Text = "123,456,789"
        Me.LabelD62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD36
        '
        Me.LabelD36.AutoEllipsis = True
        Me.LabelD36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD36.Location = New System.Drawing.Point(506, 76)
        Me.LabelD36.Name = "LabelD36"
        Me.LabelD36.Size = New System.Drawing.Size(100, 22)
        Me.LabelD36.TabIndex = 26
        Me.LabelD36.Text = "123,456,789"
        Me.LabelD36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD61
        '
        Me.LabelD61.AutoEllipsis = True
        Me.LabelD61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD61.Location = New System.Drawing.Point(406, 126)
        Me.LabelD61.Name = "LabelD61"
        Me.LabelD61.Size = New System.Drawing.Size(100, 22)
        Me.LabelD61.TabIndex = 24
        Me.LabelD61.Text = "123,456,789"
        Me.LabelD61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD35
        '
        Me.LabelD35.AutoEllipsis = True
        Me.LabelD35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD35.Location = New System.Drawing.Point(406, 76)
        Me.LabelD35.Name = "LabelD35"
        Me.LabelD35.Size = New System.Drawing.Size(100, 22)
        Me.LabelD35.TabIndex = 24
        Me.LabelD35.Text = "123,456,789"
        Me.LabelD35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD60
        '
        Me.LabelD60.AutoEllipsis = True
        Me.LabelD60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD60.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD60.Location = New System.Drawing.Point(306, 126)
        Me.LabelD60.Name = "LabelD60"
        Me.LabelD60.Size = New System.Drawing.Size(100, 22)
        Me.LabelD60.TabIndex = 22
        Me.LabelD60.Text = "123,456,789"
        Me.LabelD60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD34
        '
        Me.LabelD34.AutoEllipsis = True
        Me.LabelD34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD34.Location = New System.Drawing.Point(306, 76)
        Me.LabelD34.Name = "LabelD34"
        Me.LabelD34.Size = New System.Drawing.Size(100, 22)
        Me.LabelD34.TabIndex = 22
        Me.LabelD34.Text = "123,456,789"
        Me.LabelD34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD59
        '
        Me.LabelD59.AutoEllipsis = True
        Me.LabelD59.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD59.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD59.Location = New System.Drawing.Point(206, 126)
        Me.LabelD59.Name = "LabelD59"
        Me.LabelD59.Size = New System.Drawing.Size(100, 22)
        Me.LabelD59.TabIndex = 20
        Me.LabelD59.Text = "123,456,789"
        Me.LabelD59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD33
        '
        Me.LabelD33.AutoEllipsis = True
        Me.LabelD33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD33.Location = New System.Drawing.Point(206, 76)
        Me.LabelD33.Name = "LabelD33"
        Me.LabelD33.Size = New System.Drawing.Size(100, 22)
        Me.LabelD33.TabIndex = 20
        Me.LabelD33.Text = "123,456,789"
        Me.LabelD33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label86.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label86.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label86.Location = New System.Drawing.Point(816, 104)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(100, 22)
        Me.Label86.TabIndex = 29
        Me.Label86.Text = "今回仕切"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label85.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label85.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label85.Location = New System.Drawing.Point(706, 104)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(100, 22)
        Me.Label85.TabIndex = 29
        Me.Label85.Text = "今回支払"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label54.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label54.Location = New System.Drawing.Point(706, 54)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(100, 22)
        Me.Label54.TabIndex = 29
        Me.Label54.Text = "今回請求"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label84.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label84.Location = New System.Drawing.Point(606, 104)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(100, 22)
        Me.Label84.TabIndex = 27
        Me.Label84.Text = "消費税額"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label53.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label53.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label53.Location = New System.Drawing.Point(606, 54)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(100, 22)
        Me.Label53.TabIndex = 27
        Me.Label53.Text = "消費税額"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label83.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label83.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label83.Location = New System.Drawing.Point(506, 104)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(100, 22)
        Me.Label83.TabIndex = 25
        Me.Label83.Text = "今回仕入"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label52.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label52.Location = New System.Drawing.Point(506, 54)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(100, 22)
        Me.Label52.TabIndex = 25
        Me.Label52.Text = "今回売上"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label82.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label82.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label82.Location = New System.Drawing.Point(406, 104)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(100, 22)
        Me.Label82.TabIndex = 23
        Me.Label82.Text = "繰越金額"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label51.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label51.Location = New System.Drawing.Point(406, 54)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(100, 22)
        Me.Label51.TabIndex = 23
        Me.Label51.Text = "繰越金額"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label81.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label81.Location = New System.Drawing.Point(306, 104)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(100, 22)
        Me.Label81.TabIndex = 21
        Me.Label81.Text = "出金金額"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label50.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label50.Location = New System.Drawing.Point(306, 54)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(100, 22)
        Me.Label50.TabIndex = 21
        Me.Label50.Text = "入金金額"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label80.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label80.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label80.Location = New System.Drawing.Point(206, 104)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(100, 22)
        Me.Label80.TabIndex = 19
        Me.Label80.Text = "前回支払"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label49.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label49.Location = New System.Drawing.Point(206, 54)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(100, 22)
        Me.Label49.TabIndex = 19
        Me.Label49.Text = "前回請求"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD58
        '
        Me.LabelD58.AutoEllipsis = True
        Me.LabelD58.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD58.Location = New System.Drawing.Point(114, 126)
        Me.LabelD58.Name = "LabelD58"
        Me.LabelD58.Size = New System.Drawing.Size(92, 22)
        Me.LabelD58.TabIndex = 18
        Me.LabelD58.Text = "9999/99/99"
        Me.LabelD58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD32
        '
        Me.LabelD32.AutoEllipsis = True
        Me.LabelD32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD32.Location = New System.Drawing.Point(114, 76)
        Me.LabelD32.Name = "LabelD32"
        Me.LabelD32.Size = New System.Drawing.Size(92, 22)
        Me.LabelD32.TabIndex = 18
        Me.LabelD32.Text = "9999/99/99"
        Me.LabelD32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label87.Location = New System.Drawing.Point(98, 126)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(16, 22)
        Me.Label87.TabIndex = 17
        Me.Label87.Text = "～"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label48.Location = New System.Drawing.Point(98, 76)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(16, 22)
        Me.Label48.TabIndex = 17
        Me.Label48.Text = "～"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD57
        '
        Me.LabelD57.AutoEllipsis = True
        Me.LabelD57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD57.Location = New System.Drawing.Point(4, 126)
        Me.LabelD57.Name = "LabelD57"
        Me.LabelD57.Size = New System.Drawing.Size(92, 22)
        Me.LabelD57.TabIndex = 16
        Me.LabelD57.Text = "9999/99/99"
        Me.LabelD57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD31
        '
        Me.LabelD31.AutoEllipsis = True
        Me.LabelD31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD31.Location = New System.Drawing.Point(4, 76)
        Me.LabelD31.Name = "LabelD31"
        Me.LabelD31.Size = New System.Drawing.Size(92, 22)
        Me.LabelD31.TabIndex = 16
        Me.LabelD31.Text = "9999/99/99"
        Me.LabelD31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label79.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label79.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label79.Location = New System.Drawing.Point(4, 104)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(202, 22)
        Me.Label79.TabIndex = 15
        Me.Label79.Text = "支払日付"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label47.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label47.Location = New System.Drawing.Point(4, 54)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(202, 22)
        Me.Label47.TabIndex = 15
        Me.Label47.Text = "請求日付"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD56
        '
        Me.LabelD56.AutoEllipsis = True
        Me.LabelD56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD56.Location = New System.Drawing.Point(1086, 26)
        Me.LabelD56.Name = "LabelD56"
        Me.LabelD56.Size = New System.Drawing.Size(70, 22)
        Me.LabelD56.TabIndex = 14
        Me.LabelD56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD30
        '
        Me.LabelD30.AutoEllipsis = True
        Me.LabelD30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD30.Location = New System.Drawing.Point(946, 26)
        Me.LabelD30.Name = "LabelD30"
        Me.LabelD30.Size = New System.Drawing.Size(70, 22)
        Me.LabelD30.TabIndex = 14
        Me.LabelD30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label78.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label78.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label78.Location = New System.Drawing.Point(1086, 4)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(70, 22)
        Me.Label78.TabIndex = 13
        Me.Label78.Text = "仕入課税"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label46.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label46.Location = New System.Drawing.Point(946, 4)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(70, 22)
        Me.Label46.TabIndex = 13
        Me.Label46.Text = "販売課税"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD55
        '
        Me.LabelD55.AutoEllipsis = True
        Me.LabelD55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD55.Location = New System.Drawing.Point(1016, 26)
        Me.LabelD55.Name = "LabelD55"
        Me.LabelD55.Size = New System.Drawing.Size(70, 22)
        Me.LabelD55.TabIndex = 12
        Me.LabelD55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD29
        '
        Me.LabelD29.AutoEllipsis = True
        Me.LabelD29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD29.Location = New System.Drawing.Point(876, 26)
        Me.LabelD29.Name = "LabelD29"
        Me.LabelD29.Size = New System.Drawing.Size(70, 22)
        Me.LabelD29.TabIndex = 12
        Me.LabelD29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label45.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label45.Location = New System.Drawing.Point(876, 4)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(70, 22)
        Me.Label45.TabIndex = 11
        Me.Label45.Text = "販売取引"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD28
        '
        Me.LabelD28.AutoEllipsis = True
        Me.LabelD28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD28.Location = New System.Drawing.Point(796, 26)
        Me.LabelD28.Name = "LabelD28"
        Me.LabelD28.Size = New System.Drawing.Size(80, 22)
        Me.LabelD28.TabIndex = 10
        Me.LabelD28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label44.Location = New System.Drawing.Point(796, 4)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 22)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "端数処理"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD27
        '
        Me.LabelD27.AutoEllipsis = True
        Me.LabelD27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD27.Location = New System.Drawing.Point(700, 26)
        Me.LabelD27.Name = "LabelD27"
        Me.LabelD27.Size = New System.Drawing.Size(96, 22)
        Me.LabelD27.TabIndex = 8
        Me.LabelD27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label43.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label43.Location = New System.Drawing.Point(700, 4)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(96, 22)
        Me.Label43.TabIndex = 7
        Me.Label43.Text = "課税段階"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD26
        '
        Me.LabelD26.AutoEllipsis = True
        Me.LabelD26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD26.Location = New System.Drawing.Point(600, 26)
        Me.LabelD26.Name = "LabelD26"
        Me.LabelD26.Size = New System.Drawing.Size(100, 22)
        Me.LabelD26.TabIndex = 6
        Me.LabelD26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label42.Location = New System.Drawing.Point(600, 4)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(100, 22)
        Me.Label42.TabIndex = 5
        Me.Label42.Text = "締日"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD25
        '
        Me.LabelD25.AutoEllipsis = True
        Me.LabelD25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD25.Location = New System.Drawing.Point(484, 26)
        Me.LabelD25.Name = "LabelD25"
        Me.LabelD25.Size = New System.Drawing.Size(116, 22)
        Me.LabelD25.TabIndex = 4
        Me.LabelD25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label41.Location = New System.Drawing.Point(484, 4)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(116, 22)
        Me.Label41.TabIndex = 3
        Me.Label41.Text = "分類"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD24
        '
        Me.LabelD24.AutoEllipsis = True
        Me.LabelD24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD24.Location = New System.Drawing.Point(80, 26)
        Me.LabelD24.Name = "LabelD24"
        Me.LabelD24.Size = New System.Drawing.Size(316, 22)
        Me.LabelD24.TabIndex = 2
        Me.LabelD24.Text = "１２３４５６７８９０１２３４５６７８９"
        Me.LabelD24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD23
        '
        Me.LabelD23.AutoEllipsis = True
        Me.LabelD23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD23.Location = New System.Drawing.Point(4, 26)
        Me.LabelD23.Name = "LabelD23"
        Me.LabelD23.Size = New System.Drawing.Size(76, 22)
        Me.LabelD23.TabIndex = 1
        Me.LabelD23.Text = "99999999"
        Me.LabelD23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.Location = New System.Drawing.Point(4, 4)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(392, 22)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "農家顧客"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelKoza
        '
        Me.PanelKoza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelKoza.Controls.Add(Me.LButton3)
        Me.PanelKoza.Controls.Add(Me.LabelD54)
        Me.PanelKoza.Controls.Add(Me.Label74)
        Me.PanelKoza.Controls.Add(Me.LabelD53)
        Me.PanelKoza.Controls.Add(Me.Label73)
        Me.PanelKoza.Controls.Add(Me.LabelD52)
        Me.PanelKoza.Controls.Add(Me.Label72)
        Me.PanelKoza.Controls.Add(Me.Label71)
        Me.PanelKoza.Controls.Add(Me.LabelD51)
        Me.PanelKoza.Controls.Add(Me.LabelD50)
        Me.PanelKoza.Controls.Add(Me.Label70)
        Me.PanelKoza.Controls.Add(Me.LabelD49)
        Me.PanelKoza.Controls.Add(Me.Label69)
        Me.PanelKoza.Controls.Add(Me.LabelD48)
        Me.PanelKoza.Controls.Add(Me.Label68)
        Me.PanelKoza.Controls.Add(Me.LabelD47)
        Me.PanelKoza.Controls.Add(Me.Label67)
        Me.PanelKoza.Controls.Add(Me.LabelD46)
        Me.PanelKoza.Controls.Add(Me.Label66)
        Me.PanelKoza.Controls.Add(Me.LTextBox17)
        Me.PanelKoza.Controls.Add(Me.Label65)
        Me.PanelKoza.Controls.Add(Me.LTextBox16)
        Me.PanelKoza.Controls.Add(Me.Label64)
        Me.PanelKoza.Controls.Add(Me.LTextBox15)
        Me.PanelKoza.Controls.Add(Me.Label63)
        Me.PanelKoza.Controls.Add(Me.LTextBox14)
        Me.PanelKoza.Controls.Add(Me.Label62)
        Me.PanelKoza.Controls.Add(Me.LabelD45)
        Me.PanelKoza.Controls.Add(Me.Label61)
        Me.PanelKoza.Controls.Add(Me.LabelD44)
        Me.PanelKoza.Controls.Add(Me.Label60)
        Me.PanelKoza.Controls.Add(Me.LabelD43)
        Me.PanelKoza.Controls.Add(Me.Label59)
        Me.PanelKoza.Controls.Add(Me.LabelD42)
        Me.PanelKoza.Controls.Add(Me.Label58)
        Me.PanelKoza.Controls.Add(Me.LabelD41)
        Me.PanelKoza.Controls.Add(Me.Label57)
        Me.PanelKoza.Controls.Add(Me.LabelD40)
        Me.PanelKoza.Controls.Add(Me.Label56)
        Me.PanelKoza.Controls.Add(Me.LabelD39)
        Me.PanelKoza.Controls.Add(Me.LTextBox13)
        Me.PanelKoza.Controls.Add(Me.Label55)
        Me.PanelKoza.Location = New System.Drawing.Point(4, 278)
        Me.PanelKoza.Name = "PanelKoza"
        Me.PanelKoza.Size = New System.Drawing.Size(1178, 154)
        Me.PanelKoza.TabIndex = 30
        '
        'LButton3
        '
        Me.LButton3.ActiveBackColor = System.Drawing.Color.Empty
        Me.LButton3.ActiveForeColor = System.Drawing.Color.Empty
        Me.LButton3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.LButton3.ForeColor = System.Drawing.Color.Black
        Me.LButton3.Location = New System.Drawing.Point(1092, 104)
        Me.LButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.LButton3.Name = "LButton3"
        Me.LButton3.Size = New System.Drawing.Size(80, 44)
        Me.LButton3.TabIndex = 5
        Me.LButton3.Text = "修正"
        Me.LButton3.UseVisualStyleBackColor = False
        '
        'LabelD54
        '
        Me.LabelD54.AutoEllipsis = True
        Me.LabelD54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD54.Location = New System.Drawing.Point(824, 126)
        Me.LabelD54.Name = "LabelD54"
        Me.LabelD54.Size = New System.Drawing.Size(248, 22)
        Me.LabelD54.TabIndex = 42
        Me.LabelD54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label74.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label74.Location = New System.Drawing.Point(824, 104)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(248, 22)
        Me.Label74.TabIndex = 41
        Me.Label74.Text = "口座"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD53
        '
        Me.LabelD53.AutoEllipsis = True
        Me.LabelD53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD53.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD53.Location = New System.Drawing.Point(568, 126)
        Me.LabelD53.Name = "LabelD53"
        Me.LabelD53.Size = New System.Drawing.Size(256, 22)
        Me.LabelD53.TabIndex = 40
        Me.LabelD53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label73.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label73.Location = New System.Drawing.Point(568, 104)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(256, 22)
        Me.Label73.TabIndex = 39
        Me.Label73.Text = "摘要"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD52
        '
        Me.LabelD52.AutoEllipsis = True
        Me.LabelD52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD52.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD52.Location = New System.Drawing.Point(488, 126)
        Me.LabelD52.Name = "LabelD52"
        Me.LabelD52.Size = New System.Drawing.Size(80, 22)
        Me.LabelD52.TabIndex = 38
        Me.LabelD52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label72.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label72.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label72.Location = New System.Drawing.Point(488, 104)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(80, 22)
        Me.Label72.TabIndex = 37
        Me.Label72.Text = "取引区分"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label71.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label71.Location = New System.Drawing.Point(398, 104)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(90, 22)
        Me.Label71.TabIndex = 35
        Me.Label71.Text = "お預り金額"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD51
        '
        Me.LabelD51.AutoEllipsis = True
        Me.LabelD51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD51.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD51.Location = New System.Drawing.Point(398, 126)
        Me.LabelD51.Name = "LabelD51"
        Me.LabelD51.Size = New System.Drawing.Size(90, 22)
        Me.LabelD51.TabIndex = 36
        Me.LabelD51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD50
        '
        Me.LabelD50.AutoEllipsis = True
        Me.LabelD50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD50.Location = New System.Drawing.Point(308, 126)
        Me.LabelD50.Name = "LabelD50"
        Me.LabelD50.Size = New System.Drawing.Size(90, 22)
        Me.LabelD50.TabIndex = 34
        Me.LabelD50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label70.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label70.Location = New System.Drawing.Point(308, 104)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(90, 22)
        Me.Label70.TabIndex = 33
        Me.Label70.Text = "お支払金額"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD49
        '
        Me.LabelD49.AutoEllipsis = True
        Me.LabelD49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD49.Location = New System.Drawing.Point(216, 126)
        Me.LabelD49.Name = "LabelD49"
        Me.LabelD49.Size = New System.Drawing.Size(92, 22)
        Me.LabelD49.TabIndex = 32
        Me.LabelD49.Text = "99月99日"
        Me.LabelD49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label69.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label69.Location = New System.Drawing.Point(216, 104)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(92, 22)
        Me.Label69.TabIndex = 31
        Me.Label69.Text = "起算日"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD48
        '
        Me.LabelD48.AutoEllipsis = True
        Me.LabelD48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD48.Location = New System.Drawing.Point(124, 126)
        Me.LabelD48.Name = "LabelD48"
        Me.LabelD48.Size = New System.Drawing.Size(92, 22)
        Me.LabelD48.TabIndex = 30
        Me.LabelD48.Text = "9999/99/99"
        Me.LabelD48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label68.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label68.Location = New System.Drawing.Point(124, 104)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(92, 22)
        Me.Label68.TabIndex = 29
        Me.Label68.Text = "取扱日付"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD47
        '
        Me.LabelD47.AutoEllipsis = True
        Me.LabelD47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD47.Location = New System.Drawing.Point(44, 126)
        Me.LabelD47.Name = "LabelD47"
        Me.LabelD47.Size = New System.Drawing.Size(80, 22)
        Me.LabelD47.TabIndex = 28
        Me.LabelD47.Text = "取消"
        Me.LabelD47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label67.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label67.Location = New System.Drawing.Point(44, 104)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(80, 22)
        Me.Label67.TabIndex = 27
        Me.Label67.Text = "明細区分"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD46
        '
        Me.LabelD46.AutoEllipsis = True
        Me.LabelD46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD46.Location = New System.Drawing.Point(4, 126)
        Me.LabelD46.Name = "LabelD46"
        Me.LabelD46.Size = New System.Drawing.Size(40, 22)
        Me.LabelD46.TabIndex = 26
        Me.LabelD46.Text = "999"
        Me.LabelD46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label66.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label66.Location = New System.Drawing.Point(4, 104)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(40, 22)
        Me.Label66.TabIndex = 25
        Me.Label66.Text = "番号"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox17
        '
        Me.LTextBox17.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox17.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox17.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox17.InputMax = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.LTextBox17.InputMin = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.LTextBox17.InputRange = True
        Me.LTextBox17.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox17.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox17.Location = New System.Drawing.Point(352, 76)
        Me.LTextBox17.MaxLength = 5
        Me.LTextBox17.Name = "LTextBox17"
        Me.LTextBox17.Size = New System.Drawing.Size(70, 22)
        Me.LTextBox17.TabIndex = 4
        Me.LTextBox17.Tag = ""
        Me.LTextBox17.Text = "1,234"
        Me.LTextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox17.TitleLabel = Me.Label65
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label65.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label65.Location = New System.Drawing.Point(352, 54)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(70, 22)
        Me.Label65.TabIndex = 24
        Me.Label65.Text = "数量"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox16
        '
        Me.LTextBox16.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox16.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox16.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox16.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox16.Location = New System.Drawing.Point(104, 76)
        Me.LTextBox16.MaxLength = 30
        Me.LTextBox16.Name = "LTextBox16"
        Me.LTextBox16.Size = New System.Drawing.Size(248, 22)
        Me.LTextBox16.TabIndex = 3
        Me.LTextBox16.Tag = ""
        Me.LTextBox16.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox16.TitleLabel = Me.Label64
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label64.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label64.Location = New System.Drawing.Point(104, 54)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(248, 22)
        Me.Label64.TabIndex = 23
        Me.Label64.Text = "商品名"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox15
        '
        Me.LTextBox15.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox15.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox15.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox15.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox15.InputRange = True
        Me.LTextBox15.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox15.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox15.Location = New System.Drawing.Point(32, 76)
        Me.LTextBox15.MaxLength = 8
        Me.LTextBox15.Name = "LTextBox15"
        Me.LTextBox15.Size = New System.Drawing.Size(72, 22)
        Me.LTextBox15.TabIndex = 2
        Me.LTextBox15.Tag = "S"
        Me.LTextBox15.Text = "12345678"
        Me.LTextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox15.TitleLabel = Me.Label62
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label62.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label62.Location = New System.Drawing.Point(4, 54)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(100, 22)
        Me.Label62.TabIndex = 21
        Me.Label62.Text = "商品CD"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label63.Location = New System.Drawing.Point(22, 76)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(10, 22)
        Me.Label63.TabIndex = 22
        Me.Label63.Text = "-"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox14
        '
        Me.LTextBox14.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox14.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox14.InputMax = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LTextBox14.InputRange = True
        Me.LTextBox14.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox14.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox14.Location = New System.Drawing.Point(4, 76)
        Me.LTextBox14.MaxLength = 1
        Me.LTextBox14.Name = "LTextBox14"
        Me.LTextBox14.Size = New System.Drawing.Size(18, 22)
        Me.LTextBox14.TabIndex = 1
        Me.LTextBox14.Tag = ""
        Me.LTextBox14.Text = "9"
        Me.LTextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox14.TitleLabel = Me.Label62
        '
        'LabelD45
        '
        Me.LabelD45.AutoEllipsis = True
        Me.LabelD45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD45.Location = New System.Drawing.Point(1086, 26)
        Me.LabelD45.Name = "LabelD45"
        Me.LabelD45.Size = New System.Drawing.Size(70, 22)
        Me.LabelD45.TabIndex = 20
        Me.LabelD45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label61.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label61.Location = New System.Drawing.Point(1086, 4)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(70, 22)
        Me.Label61.TabIndex = 19
        Me.Label61.Text = "販売課税"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD44
        '
        Me.LabelD44.AutoEllipsis = True
        Me.LabelD44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD44.Location = New System.Drawing.Point(1016, 26)
        Me.LabelD44.Name = "LabelD44"
        Me.LabelD44.Size = New System.Drawing.Size(70, 22)
        Me.LabelD44.TabIndex = 18
        Me.LabelD44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label60.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label60.Location = New System.Drawing.Point(1016, 4)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(70, 22)
        Me.Label60.TabIndex = 17
        Me.Label60.Text = "販売取引"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD43
        '
        Me.LabelD43.AutoEllipsis = True
        Me.LabelD43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD43.Location = New System.Drawing.Point(936, 26)
        Me.LabelD43.Name = "LabelD43"
        Me.LabelD43.Size = New System.Drawing.Size(80, 22)
        Me.LabelD43.TabIndex = 16
        Me.LabelD43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label59.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label59.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label59.Location = New System.Drawing.Point(936, 4)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(80, 22)
        Me.Label59.TabIndex = 15
        Me.Label59.Text = "端数処理"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD42
        '
        Me.LabelD42.AutoEllipsis = True
        Me.LabelD42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD42.Location = New System.Drawing.Point(840, 26)
        Me.LabelD42.Name = "LabelD42"
        Me.LabelD42.Size = New System.Drawing.Size(96, 22)
        Me.LabelD42.TabIndex = 14
        Me.LabelD42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label58.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label58.Location = New System.Drawing.Point(840, 4)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(96, 22)
        Me.Label58.TabIndex = 13
        Me.Label58.Text = "課税段階"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD41
        '
        Me.LabelD41.AutoEllipsis = True
        Me.LabelD41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD41.Location = New System.Drawing.Point(740, 26)
        Me.LabelD41.Name = "LabelD41"
        Me.LabelD41.Size = New System.Drawing.Size(100, 22)
        Me.LabelD41.TabIndex = 12
        Me.LabelD41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label57.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label57.Location = New System.Drawing.Point(740, 4)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(100, 22)
        Me.Label57.TabIndex = 11
        Me.Label57.Text = "締日"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD40
        '
        Me.LabelD40.AutoEllipsis = True
        Me.LabelD40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD40.Location = New System.Drawing.Point(624, 26)
        Me.LabelD40.Name = "LabelD40"
        Me.LabelD40.Size = New System.Drawing.Size(116, 22)
        Me.LabelD40.TabIndex = 10
        Me.LabelD40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label56.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label56.Location = New System.Drawing.Point(624, 4)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(116, 22)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "分類"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD39
        '
        Me.LabelD39.AutoEllipsis = True
        Me.LabelD39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD39.Location = New System.Drawing.Point(80, 26)
        Me.LabelD39.Name = "LabelD39"
        Me.LabelD39.Size = New System.Drawing.Size(316, 22)
        Me.LabelD39.TabIndex = 8
        Me.LabelD39.Text = "１２３４５６７８９０１２３４５６７８９"
        Me.LabelD39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTextBox13
        '
        Me.LTextBox13.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox13.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox13.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox13.InputRange = True
        Me.LTextBox13.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox13.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox13.Location = New System.Drawing.Point(4, 26)
        Me.LTextBox13.MaxLength = 8
        Me.LTextBox13.Name = "LTextBox13"
        Me.LTextBox13.Size = New System.Drawing.Size(76, 22)
        Me.LTextBox13.TabIndex = 0
        Me.LTextBox13.Tag = "S"
        Me.LTextBox13.Text = "99999999"
        Me.LTextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox13.TitleLabel = Me.Label55
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label55.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label55.Location = New System.Drawing.Point(4, 4)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(392, 22)
        Me.Label55.TabIndex = 7
        Me.Label55.Text = "農家顧客"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox6.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LComboBox6.Location = New System.Drawing.Point(646, 43)
        Me.LComboBox6.Name = "LComboBox6"
        Me.LComboBox6.Size = New System.Drawing.Size(196, 21)
        Me.LComboBox6.TabIndex = 19
        Me.LComboBox6.TitleLabel = Me.Label88
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label88.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label88.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label88.Location = New System.Drawing.Point(608, 42)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(38, 22)
        Me.Label88.TabIndex = 35
        Me.Label88.Text = "口座"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSikin
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.PanelUriage)
        Me.Controls.Add(Me.PanelKoza)
        Me.Controls.Add(Me.PanelSeikyu)
        Me.Controls.Add(Me.PanelNyukin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LDGV)
        Me.Controls.Add(Me.LCheckBox7)
        Me.Controls.Add(Me.LCheckBox6)
        Me.Controls.Add(Me.LComboBox6)
        Me.Controls.Add(Me.LCheckBox5)
        Me.Controls.Add(Me.LCheckBox4)
        Me.Controls.Add(Me.LCheckBox2)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDateTimePicker1)
        Me.Controls.Add(Me.LabelKub)
        Me.Controls.Add(Me.LDateTimePicker2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LTextBox1)
        Me.Controls.Add(Me.LabelD1)
        Me.Controls.Add(Me.LCheckBox1)
        Me.Name = "frmSikin"
        Me.Controls.SetChildIndex(Me.LCheckBox1, 0)
        Me.Controls.SetChildIndex(Me.LabelD1, 0)
        Me.Controls.SetChildIndex(Me.LTextBox1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LDateTimePicker2, 0)
        Me.Controls.SetChildIndex(Me.LabelKub, 0)
        Me.Controls.SetChildIndex(Me.LDateTimePicker1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label88, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox2, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox4, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox5, 0)
        Me.Controls.SetChildIndex(Me.LComboBox6, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox6, 0)
        Me.Controls.SetChildIndex(Me.LCheckBox7, 0)
        Me.Controls.SetChildIndex(Me.LDGV, 0)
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
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.PanelNyukin, 0)
        Me.Controls.SetChildIndex(Me.PanelSeikyu, 0)
        Me.Controls.SetChildIndex(Me.PanelKoza, 0)
        Me.Controls.SetChildIndex(Me.PanelUriage, 0)
        Me.Controls.SetChildIndex(Me.LabelMsg, 0)
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Itiran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUriage.ResumeLayout(False)
        Me.PanelUriage.PerformLayout()
        Me.PanelNyukin.ResumeLayout(False)
        Me.PanelNyukin.PerformLayout()
        Me.PanelSeikyu.ResumeLayout(False)
        Me.PanelKoza.ResumeLayout(False)
        Me.PanelKoza.PerformLayout()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "Itiran"
        Me.BS.Sort = "日付,農家顧客コード,区分コード"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
