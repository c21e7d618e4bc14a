Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKozaInfo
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LComboBox1 = New ElreNix.LComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LDateTimePicker1 = New ElreNix.LDateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LDateTimePicker2 = New ElreNix.LDateTimePicker()
        Me.DS = New System.Data.DataSet()
        Me.口座明細 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.DataColumn11 = New System.Data.DataColumn()
        Me.DataColumn12 = New System.Data.DataColumn()
        Me.DataColumn13 = New System.Data.DataColumn()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.明細区分DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.取扱日DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.起算日DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.支払金額DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.預り金額DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.残高金額DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.取引区分DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.摘要DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.農家顧客DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.格納NoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.口座明細, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "口座情報一覧"
        '
        'LabelDate
        '
        Me.LabelDate.TabIndex = 14
        '
        'LabelCommon
        '
        Me.LabelCommon.TabIndex = 12
        '
        'Button7
        '
        Me.Button7.Text = "口座残高"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 22)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "口座"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox1.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LComboBox1.Location = New System.Drawing.Point(72, 42)
        Me.LComboBox1.Name = "LComboBox1"
        Me.LComboBox1.Size = New System.Drawing.Size(248, 21)
        Me.LComboBox1.TabIndex = 16
        Me.LComboBox1.TitleLabel = Me.Label1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(322, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 22)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "日付"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker1
        '
        Me.LDateTimePicker1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker1.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LDateTimePicker1.Location = New System.Drawing.Point(390, 42)
        Me.LDateTimePicker1.Name = "LDateTimePicker1"
        Me.LDateTimePicker1.NonActiveBackColor = System.Drawing.SystemColors.Window
        Me.LDateTimePicker1.NullValue = " "
        Me.LDateTimePicker1.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker1.TabIndex = 17
        Me.LDateTimePicker1.TitleLabel = Me.Label2
        Me.LDateTimePicker1.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(510, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 22)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker2
        '
        Me.LDateTimePicker2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker2.LabelNonActiveBackColor = System.Drawing.Color.LavenderBlush
        Me.LDateTimePicker2.Location = New System.Drawing.Point(526, 42)
        Me.LDateTimePicker2.Name = "LDateTimePicker2"
        Me.LDateTimePicker2.NonActiveBackColor = System.Drawing.SystemColors.Window
        Me.LDateTimePicker2.NullValue = " "
        Me.LDateTimePicker2.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker2.TabIndex = 18
        Me.LDateTimePicker2.TitleLabel = Me.Label2
        Me.LDateTimePicker2.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.口座明細})
        '
        '口座明細
        '
        Me.口座明細.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13})
        Me.口座明細.TableName = "口座明細"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "番号"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "明細区分"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "取扱日"
        Me.DataColumn3.DataType = GetType(Date)
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "起算日"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "支払金額"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "預り金額"
        Me.DataColumn6.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "残高金額"
        Me.DataColumn7.DataType = GetType(Integer)
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "取引区分"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "摘要"
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "農家顧客"
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "商品名"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "格納No"
        Me.DataColumn13.DataType = GetType(Integer)
        '
        'BS
        '
        '
        'LDGV
        '
        Me.LDGV.AllowUserToResizeRows = False
        Me.LDGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LDGV.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LDGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column11, Me.Column12, Me.番号DataGridViewTextBoxColumn, Me.明細区分DataGridViewTextBoxColumn, Me.取扱日DataGridViewTextBoxColumn, Me.起算日DataGridViewTextBoxColumn, Me.支払金額DataGridViewTextBoxColumn, Me.預り金額DataGridViewTextBoxColumn, Me.残高金額DataGridViewTextBoxColumn, Me.取引区分DataGridViewTextBoxColumn, Me.摘要DataGridViewTextBoxColumn, Me.農家顧客DataGridViewTextBoxColumn, Me.商品名DataGridViewTextBoxColumn, Me.格納NoDataGridViewTextBoxColumn})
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
        Me.LDGV.Size = New System.Drawing.Size(1178, 532)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 19
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "番号"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "番号"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 45
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "明細区分"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "明区"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 45
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "取扱日"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column3.HeaderText = "取扱日付"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 90
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "起算日"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column4.HeaderText = "起算日"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "支払金額"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column5.HeaderText = "お支払金額"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 90
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "預り金額"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column6.HeaderText = "お預り金額"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 90
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "残高金額"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column7.HeaderText = "残高"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 90
        '
        'Column8
        '
        Me.Column8.DataPropertyName = "取引区分"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column8.HeaderText = "取引区分"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 95
        '
        'Column9
        '
        Me.Column9.DataPropertyName = "摘要"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column9.HeaderText = "摘要"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 160
        '
        'Column11
        '
        Me.Column11.DataPropertyName = "農家顧客"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column11.HeaderText = "農家顧客"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Width = 130
        '
        'Column12
        '
        Me.Column12.DataPropertyName = "商品名"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column12.HeaderText = "商品名"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 240
        '
        '番号DataGridViewTextBoxColumn
        '
        Me.番号DataGridViewTextBoxColumn.DataPropertyName = "番号"
        Me.番号DataGridViewTextBoxColumn.HeaderText = "番号"
        Me.番号DataGridViewTextBoxColumn.Name = "番号DataGridViewTextBoxColumn"
        Me.番号DataGridViewTextBoxColumn.ReadOnly = True
        '
        '明細区分DataGridViewTextBoxColumn
        '
        Me.明細区分DataGridViewTextBoxColumn.DataPropertyName = "明細区分"
        Me.明細区分DataGridViewTextBoxColumn.HeaderText = "明細区分"
        Me.明細区分DataGridViewTextBoxColumn.Name = "明細区分DataGridViewTextBoxColumn"
        Me.明細区分DataGridViewTextBoxColumn.ReadOnly = True
        '
        '取扱日DataGridViewTextBoxColumn
        '
        Me.取扱日DataGridViewTextBoxColumn.DataPropertyName = "取扱日"
        Me.取扱日DataGridViewTextBoxColumn.HeaderText = "取扱日"
        Me.取扱日DataGridViewTextBoxColumn.Name = "取扱日DataGridViewTextBoxColumn"
        Me.取扱日DataGridViewTextBoxColumn.ReadOnly = True
        '
        '起算日DataGridViewTextBoxColumn
        '
        Me.起算日DataGridViewTextBoxColumn.DataPropertyName = "起算日"
        Me.起算日DataGridViewTextBoxColumn.HeaderText = "起算日"
        Me.起算日DataGridViewTextBoxColumn.Name = "起算日DataGridViewTextBoxColumn"
        Me.起算日DataGridViewTextBoxColumn.ReadOnly = True
        '
        '支払金額DataGridViewTextBoxColumn
        '
        Me.支払金額DataGridViewTextBoxColumn.DataPropertyName = "支払金額"
        Me.支払金額DataGridViewTextBoxColumn.HeaderText = "支払金額"
        Me.支払金額DataGridViewTextBoxColumn.Name = "支払金額DataGridViewTextBoxColumn"
        Me.支払金額DataGridViewTextBoxColumn.ReadOnly = True
        '
        '預り金額DataGridViewTextBoxColumn
        '
        Me.預り金額DataGridViewTextBoxColumn.DataPropertyName = "預り金額"
        Me.預り金額DataGridViewTextBoxColumn.HeaderText = "預り金額"
        Me.預り金額DataGridViewTextBoxColumn.Name = "預り金額DataGridViewTextBoxColumn"
        Me.預り金額DataGridViewTextBoxColumn.ReadOnly = True
        '
        '残高金額DataGridViewTextBoxColumn
        '
        Me.残高金額DataGridViewTextBoxColumn.DataPropertyName = "残高金額"
        Me.残高金額DataGridViewTextBoxColumn.HeaderText = "残高金額"
        Me.残高金額DataGridViewTextBoxColumn.Name = "残高金額DataGridViewTextBoxColumn"
        Me.残高金額DataGridViewTextBoxColumn.ReadOnly = True
        '
        '取引区分DataGridViewTextBoxColumn
        '
        Me.取引区分DataGridViewTextBoxColumn.DataPropertyName = "取引区分"
        Me.取引区分DataGridViewTextBoxColumn.HeaderText = "取引区分"
        Me.取引区分DataGridViewTextBoxColumn.Name = "取引区分DataGridViewTextBoxColumn"
        Me.取引区分DataGridViewTextBoxColumn.ReadOnly = True
        '
        '摘要DataGridViewTextBoxColumn
        '
        Me.摘要DataGridViewTextBoxColumn.DataPropertyName = "摘要"
        Me.摘要DataGridViewTextBoxColumn.HeaderText = "摘要"
        Me.摘要DataGridViewTextBoxColumn.Name = "摘要DataGridViewTextBoxColumn"
        Me.摘要DataGridViewTextBoxColumn.ReadOnly = True
        '
        '農家顧客DataGridViewTextBoxColumn
        '
        Me.農家顧客DataGridViewTextBoxColumn.DataPropertyName = "農家顧客"
        Me.農家顧客DataGridViewTextBoxColumn.HeaderText = "農家顧客"
        Me.農家顧客DataGridViewTextBoxColumn.Name = "農家顧客DataGridViewTextBoxColumn"
        Me.農家顧客DataGridViewTextBoxColumn.ReadOnly = True
        '
        '商品名DataGridViewTextBoxColumn
        '
        Me.商品名DataGridViewTextBoxColumn.DataPropertyName = "商品名"
        Me.商品名DataGridViewTextBoxColumn.HeaderText = "商品名"
        Me.商品名DataGridViewTextBoxColumn.Name = "商品名DataGridViewTextBoxColumn"
        Me.商品名DataGridViewTextBoxColumn.ReadOnly = True
        '
        '格納NoDataGridViewTextBoxColumn
        '
        Me.格納NoDataGridViewTextBoxColumn.DataPropertyName = "格納No"
        Me.格納NoDataGridViewTextBoxColumn.HeaderText = "格納No"
        Me.格納NoDataGridViewTextBoxColumn.Name = "格納NoDataGridViewTextBoxColumn"
        Me.格納NoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'frmKozaInfo
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LDateTimePicker2)
        Me.Controls.Add(Me.LDateTimePicker1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDGV)
        Me.Name = "frmKozaInfo"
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
        Me.Controls.SetChildIndex(Me.LabelMsg, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LComboBox1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.LDateTimePicker1, 0)
        Me.Controls.SetChildIndex(Me.LDateTimePicker2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.口座明細, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "口座明細"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LComboBox1 As ElreNix.LComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker1 As ElreNix.LDateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker2 As ElreNix.LDateTimePicker
    Friend WithEvents DS As System.Data.DataSet
    Friend WithEvents 口座明細 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents LDGV As ElreNix.LReadonlyDataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 明細区分DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 取扱日DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 起算日DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 支払金額DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 預り金額DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 残高金額DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 取引区分DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 摘要DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 農家顧客DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 格納NoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
