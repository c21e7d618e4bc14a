Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTidai
    Inherits CsBill.frmBase

    'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LDateTimePicker1 = New ElreNix.LDateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelD1 = New System.Windows.Forms.Label()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS = New System.Data.DataSet()
        Me.Itiran = New System.Data.DataTable()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.DataColumn10 = New System.Data.DataColumn()
        Me.DataColumn11 = New System.Data.DataColumn()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataColumn12 = New System.Data.DataColumn()
        Me.DataColumn13 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LTextBox2 = New ElreNix.LTextBox()
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.対象 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.格納No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.伝票番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.圃場連番 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.耕地番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.地名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.開始日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.終了日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.農家顧客名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.金額DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.備考DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.伝票番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.格納NoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.農家顧客コードDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.地名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.耕地番号DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.開始日DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.終了日DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.圃場連番DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.支払計算済みDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.対象DataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Itiran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "地代一括仕入"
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
        'Button7
        '
        Me.Button7.Text = "全選択" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "解除"
        '
        'Button6
        '
        Me.Button6.Text = "全選択"
        '
        'Button1
        '
        Me.Button1.Text = "一括登録"
        '
        'BW
        '
        Me.BW.WorkerReportsProgress = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 22)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "仕入日付"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker1
        '
        Me.LDateTimePicker1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker1.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LDateTimePicker1.Location = New System.Drawing.Point(98, 42)
        Me.LDateTimePicker1.Name = "LDateTimePicker1"
        Me.LDateTimePicker1.NonActiveBackColor = System.Drawing.SystemColors.Window
        Me.LDateTimePicker1.NullValue = " "
        Me.LDateTimePicker1.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker1.TabIndex = 16
        Me.LDateTimePicker1.TitleLabel = Me.Label1
        Me.LDateTimePicker1.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(4, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 22)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "商品CD"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD1
        '
        Me.LabelD1.AutoEllipsis = True
        Me.LabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD1.Location = New System.Drawing.Point(198, 72)
        Me.LabelD1.Name = "LabelD1"
        Me.LabelD1.Size = New System.Drawing.Size(260, 22)
        Me.LabelD1.TabIndex = 23
        Me.LabelD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BS
        '
        Me.BS.Filter = ""
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.Itiran})
        '
        'Itiran
        '
        Me.Itiran.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn5, Me.DataColumn7, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn1, Me.DataColumn4, Me.DataColumn8, Me.DataColumn12, Me.DataColumn13, Me.DataColumn2, Me.DataColumn6})
        Me.Itiran.TableName = "Itiran"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "農家顧客名"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "金額"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "備考"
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
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "地名"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "耕地番号"
        Me.DataColumn4.DataType = GetType(Integer)
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "開始日"
        Me.DataColumn8.DataType = GetType(Date)
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "終了日"
        Me.DataColumn12.DataType = GetType(Date)
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "圃場連番"
        Me.DataColumn13.DataType = GetType(Integer)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "支払計算済み"
        Me.DataColumn2.DataType = GetType(Boolean)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "対象"
        Me.DataColumn6.DataType = GetType(Boolean)
        Me.DataColumn6.DefaultValue = False
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox1.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox1.InputMax = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LTextBox1.InputRange = True
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LTextBox1.Location = New System.Drawing.Point(98, 72)
        Me.LTextBox1.MaxLength = 1
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(18, 22)
        Me.LTextBox1.TabIndex = 17
        Me.LTextBox1.Tag = ""
        Me.LTextBox1.Text = "9"
        Me.LTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox1.TitleLabel = Me.Label2
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(116, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(10, 22)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "-"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox2
        '
        Me.LTextBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox2.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox2.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox2.InputRange = True
        Me.LTextBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox2.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LTextBox2.Location = New System.Drawing.Point(126, 72)
        Me.LTextBox2.MaxLength = 8
        Me.LTextBox2.Name = "LTextBox2"
        Me.LTextBox2.Size = New System.Drawing.Size(72, 22)
        Me.LTextBox2.TabIndex = 18
        Me.LTextBox2.Tag = "S"
        Me.LTextBox2.Text = "12345678"
        Me.LTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox2.TitleLabel = Me.Label2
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
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.対象, Me.格納No, Me.Column3, Me.Column5, Me.Column7, Me.伝票番号, Me.圃場連番, Me.耕地番号, Me.地名, Me.開始日, Me.終了日, Me.農家顧客名DataGridViewTextBoxColumn, Me.金額DataGridViewTextBoxColumn, Me.備考DataGridViewTextBoxColumn, Me.伝票番号DataGridViewTextBoxColumn, Me.格納NoDataGridViewTextBoxColumn, Me.農家顧客コードDataGridViewTextBoxColumn, Me.地名DataGridViewTextBoxColumn, Me.耕地番号DataGridViewTextBoxColumn, Me.開始日DataGridViewTextBoxColumn, Me.終了日DataGridViewTextBoxColumn, Me.圃場連番DataGridViewTextBoxColumn, Me.支払計算済みDataGridViewCheckBoxColumn, Me.対象DataGridViewCheckBoxColumn})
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
        Me.LDGV.Location = New System.Drawing.Point(4, 130)
        Me.LDGV.MultiSelect = False
        Me.LDGV.Name = "LDGV"
        Me.LDGV.RowHeadersVisible = False
        Me.LDGV.RowTemplate.Height = 21
        Me.LDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LDGV.Size = New System.Drawing.Size(1178, 482)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 19
        '
        '対象
        '
        Me.対象.DataPropertyName = "対象"
        Me.対象.HeaderText = "対象"
        Me.対象.Name = "対象"
        Me.対象.ReadOnly = True
        Me.対象.Width = 50
        '
        '格納No
        '
        Me.格納No.DataPropertyName = "格納No"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.格納No.DefaultCellStyle = DataGridViewCellStyle3
        Me.格納No.HeaderText = "No"
        Me.格納No.Name = "格納No"
        Me.格納No.ReadOnly = True
        Me.格納No.Width = 35
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "農家顧客名"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "農家顧客名"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 180
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "金額"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column5.HeaderText = "金額"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "備考"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column7.HeaderText = "備考"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 220
        '
        '伝票番号
        '
        Me.伝票番号.DataPropertyName = "伝票番号"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.伝票番号.DefaultCellStyle = DataGridViewCellStyle7
        Me.伝票番号.HeaderText = "伝票番号"
        Me.伝票番号.Name = "伝票番号"
        Me.伝票番号.ReadOnly = True
        Me.伝票番号.Width = 80
        '
        '圃場連番
        '
        Me.圃場連番.DataPropertyName = "圃場連番"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#"
        Me.圃場連番.DefaultCellStyle = DataGridViewCellStyle8
        Me.圃場連番.HeaderText = "圃場連番"
        Me.圃場連番.Name = "圃場連番"
        Me.圃場連番.ReadOnly = True
        Me.圃場連番.Width = 75
        '
        '耕地番号
        '
        Me.耕地番号.DataPropertyName = "耕地番号"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#"
        Me.耕地番号.DefaultCellStyle = DataGridViewCellStyle9
        Me.耕地番号.HeaderText = "耕地番号"
        Me.耕地番号.Name = "耕地番号"
        Me.耕地番号.ReadOnly = True
        Me.耕地番号.Width = 75
        '
        '地名
        '
        Me.地名.DataPropertyName = "地名"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.地名.DefaultCellStyle = DataGridViewCellStyle10
        Me.地名.HeaderText = "農地名"
        Me.地名.Name = "地名"
        Me.地名.ReadOnly = True
        Me.地名.Width = 150
        '
        '開始日
        '
        Me.開始日.DataPropertyName = "開始日"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.開始日.DefaultCellStyle = DataGridViewCellStyle11
        Me.開始日.HeaderText = "開始日"
        Me.開始日.Name = "開始日"
        Me.開始日.ReadOnly = True
        Me.開始日.Width = 95
        '
        '終了日
        '
        Me.終了日.DataPropertyName = "終了日"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.終了日.DefaultCellStyle = DataGridViewCellStyle12
        Me.終了日.HeaderText = "終了日"
        Me.終了日.Name = "終了日"
        Me.終了日.ReadOnly = True
        Me.終了日.Width = 95
        '
        '農家顧客名DataGridViewTextBoxColumn
        '
        Me.農家顧客名DataGridViewTextBoxColumn.DataPropertyName = "農家顧客名"
        Me.農家顧客名DataGridViewTextBoxColumn.HeaderText = "農家顧客名"
        Me.農家顧客名DataGridViewTextBoxColumn.Name = "農家顧客名DataGridViewTextBoxColumn"
        Me.農家顧客名DataGridViewTextBoxColumn.ReadOnly = True
        '
        '金額DataGridViewTextBoxColumn
        '
        Me.金額DataGridViewTextBoxColumn.DataPropertyName = "金額"
        Me.金額DataGridViewTextBoxColumn.HeaderText = "金額"
        Me.金額DataGridViewTextBoxColumn.Name = "金額DataGridViewTextBoxColumn"
        Me.金額DataGridViewTextBoxColumn.ReadOnly = True
        '
        '備考DataGridViewTextBoxColumn
        '
        Me.備考DataGridViewTextBoxColumn.DataPropertyName = "備考"
        Me.備考DataGridViewTextBoxColumn.HeaderText = "備考"
        Me.備考DataGridViewTextBoxColumn.Name = "備考DataGridViewTextBoxColumn"
        Me.備考DataGridViewTextBoxColumn.ReadOnly = True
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
        '地名DataGridViewTextBoxColumn
        '
        Me.地名DataGridViewTextBoxColumn.DataPropertyName = "地名"
        Me.地名DataGridViewTextBoxColumn.HeaderText = "地名"
        Me.地名DataGridViewTextBoxColumn.Name = "地名DataGridViewTextBoxColumn"
        Me.地名DataGridViewTextBoxColumn.ReadOnly = True
        '
        '耕地番号DataGridViewTextBoxColumn
        '
        Me.耕地番号DataGridViewTextBoxColumn.DataPropertyName = "耕地番号"
        Me.耕地番号DataGridViewTextBoxColumn.HeaderText = "耕地番号"
        Me.耕地番号DataGridViewTextBoxColumn.Name = "耕地番号DataGridViewTextBoxColumn"
        Me.耕地番号DataGridViewTextBoxColumn.ReadOnly = True
        '
        '開始日DataGridViewTextBoxColumn
        '
        Me.開始日DataGridViewTextBoxColumn.DataPropertyName = "開始日"
        Me.開始日DataGridViewTextBoxColumn.HeaderText = "開始日"
        Me.開始日DataGridViewTextBoxColumn.Name = "開始日DataGridViewTextBoxColumn"
        Me.開始日DataGridViewTextBoxColumn.ReadOnly = True
        '
        '終了日DataGridViewTextBoxColumn
        '
        Me.終了日DataGridViewTextBoxColumn.DataPropertyName = "終了日"
        Me.終了日DataGridViewTextBoxColumn.HeaderText = "終了日"
        Me.終了日DataGridViewTextBoxColumn.Name = "終了日DataGridViewTextBoxColumn"
        Me.終了日DataGridViewTextBoxColumn.ReadOnly = True
        '
        '圃場連番DataGridViewTextBoxColumn
        '
        Me.圃場連番DataGridViewTextBoxColumn.DataPropertyName = "圃場連番"
        Me.圃場連番DataGridViewTextBoxColumn.HeaderText = "圃場連番"
        Me.圃場連番DataGridViewTextBoxColumn.Name = "圃場連番DataGridViewTextBoxColumn"
        Me.圃場連番DataGridViewTextBoxColumn.ReadOnly = True
        '
        '支払計算済みDataGridViewCheckBoxColumn
        '
        Me.支払計算済みDataGridViewCheckBoxColumn.DataPropertyName = "支払計算済み"
        Me.支払計算済みDataGridViewCheckBoxColumn.HeaderText = "支払計算済み"
        Me.支払計算済みDataGridViewCheckBoxColumn.Name = "支払計算済みDataGridViewCheckBoxColumn"
        Me.支払計算済みDataGridViewCheckBoxColumn.ReadOnly = True
        '
        '対象DataGridViewCheckBoxColumn
        '
        Me.対象DataGridViewCheckBoxColumn.DataPropertyName = "対象"
        Me.対象DataGridViewCheckBoxColumn.HeaderText = "対象"
        Me.対象DataGridViewCheckBoxColumn.Name = "対象DataGridViewCheckBoxColumn"
        Me.対象DataGridViewCheckBoxColumn.ReadOnly = True
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(582, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(600, 22)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "※赤字のデータは、支払計算済み期間に含まれるため、登録出来ません。"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmTidai
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LTextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LTextBox1)
        Me.Controls.Add(Me.LabelD1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LDateTimePicker1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDGV)
        Me.Name = "frmTidai"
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
        Me.Controls.SetChildIndex(Me.LDateTimePicker1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.LabelD1, 0)
        Me.Controls.SetChildIndex(Me.LTextBox1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LTextBox2, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Itiran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "Itiran"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker1 As ElreNix.LDateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelD1 As System.Windows.Forms.Label
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents LTextBox1 As ElreNix.LTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LTextBox2 As ElreNix.LTextBox
    Friend WithEvents DS As System.Data.DataSet
    Friend WithEvents Itiran As System.Data.DataTable
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents LDGV As ElreNix.LReadonlyDataGridView
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents 対象 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents 格納No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 伝票番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 圃場連番 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 耕地番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 地名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 開始日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 終了日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 農家顧客名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 金額DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 備考DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 伝票番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 格納NoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 農家顧客コードDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 地名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 耕地番号DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 開始日DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 終了日DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 圃場連番DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 支払計算済みDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents 対象DataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
End Namespace
