Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKozaZandaka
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LComboBox1 = New ElreNix.LComboBox()
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.日付DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.口座DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.残高DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.摘要DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.格納NoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.口座コードDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.キーDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS = New System.Data.DataSet()
        Me.口座残高 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.LabelKub = New System.Windows.Forms.Label()
        Me.PanelZandaka = New System.Windows.Forms.Panel()
        Me.Button0 = New ElreNix.LButton()
        Me.LTextBox2 = New ElreNix.LTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LComboBox2 = New ElreNix.LComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LDateTimePicker1 = New ElreNix.LDateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.口座残高, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelZandaka.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "ＣＳＶ口座残高"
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 22)
        Me.Label1.TabIndex = 19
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
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.日付DataGridViewTextBoxColumn, Me.口座DataGridViewTextBoxColumn, Me.残高DataGridViewTextBoxColumn, Me.摘要DataGridViewTextBoxColumn, Me.格納NoDataGridViewTextBoxColumn, Me.口座コードDataGridViewTextBoxColumn, Me.キーDataGridViewTextBoxColumn})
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
        Me.LDGV.Size = New System.Drawing.Size(1178, 444)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 17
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
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "口座"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "口座"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 200
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "残高"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column3.HeaderText = "残高"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "摘要"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column4.HeaderText = "摘要"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 300
        '
        '日付DataGridViewTextBoxColumn
        '
        Me.日付DataGridViewTextBoxColumn.DataPropertyName = "日付"
        Me.日付DataGridViewTextBoxColumn.HeaderText = "日付"
        Me.日付DataGridViewTextBoxColumn.Name = "日付DataGridViewTextBoxColumn"
        Me.日付DataGridViewTextBoxColumn.ReadOnly = True
        '
        '口座DataGridViewTextBoxColumn
        '
        Me.口座DataGridViewTextBoxColumn.DataPropertyName = "口座"
        Me.口座DataGridViewTextBoxColumn.HeaderText = "口座"
        Me.口座DataGridViewTextBoxColumn.Name = "口座DataGridViewTextBoxColumn"
        Me.口座DataGridViewTextBoxColumn.ReadOnly = True
        '
        '残高DataGridViewTextBoxColumn
        '
        Me.残高DataGridViewTextBoxColumn.DataPropertyName = "残高"
        Me.残高DataGridViewTextBoxColumn.HeaderText = "残高"
        Me.残高DataGridViewTextBoxColumn.Name = "残高DataGridViewTextBoxColumn"
        Me.残高DataGridViewTextBoxColumn.ReadOnly = True
        '
        '摘要DataGridViewTextBoxColumn
        '
        Me.摘要DataGridViewTextBoxColumn.DataPropertyName = "摘要"
        Me.摘要DataGridViewTextBoxColumn.HeaderText = "摘要"
        Me.摘要DataGridViewTextBoxColumn.Name = "摘要DataGridViewTextBoxColumn"
        Me.摘要DataGridViewTextBoxColumn.ReadOnly = True
        '
        '格納NoDataGridViewTextBoxColumn
        '
        Me.格納NoDataGridViewTextBoxColumn.DataPropertyName = "格納No"
        Me.格納NoDataGridViewTextBoxColumn.HeaderText = "格納No"
        Me.格納NoDataGridViewTextBoxColumn.Name = "格納NoDataGridViewTextBoxColumn"
        Me.格納NoDataGridViewTextBoxColumn.ReadOnly = True
        '
        '口座コードDataGridViewTextBoxColumn
        '
        Me.口座コードDataGridViewTextBoxColumn.DataPropertyName = "口座コード"
        Me.口座コードDataGridViewTextBoxColumn.HeaderText = "口座コード"
        Me.口座コードDataGridViewTextBoxColumn.Name = "口座コードDataGridViewTextBoxColumn"
        Me.口座コードDataGridViewTextBoxColumn.ReadOnly = True
        '
        'キーDataGridViewTextBoxColumn
        '
        Me.キーDataGridViewTextBoxColumn.DataPropertyName = "キー"
        Me.キーDataGridViewTextBoxColumn.HeaderText = "キー"
        Me.キーDataGridViewTextBoxColumn.Name = "キーDataGridViewTextBoxColumn"
        Me.キーDataGridViewTextBoxColumn.ReadOnly = True
        '
        'BS
        '
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.口座残高})
        '
        '口座残高
        '
        Me.口座残高.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7})
        Me.口座残高.TableName = "口座残高"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "日付"
        Me.DataColumn1.DataType = GetType(Date)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "口座"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "残高"
        Me.DataColumn3.DataType = GetType(Integer)
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "摘要"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "格納No"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "口座コード"
        Me.DataColumn6.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "キー"
        Me.DataColumn7.DataType = GetType(Long)
        '
        'LabelKub
        '
        Me.LabelKub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelKub.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKub.Location = New System.Drawing.Point(4, 534)
        Me.LabelKub.Name = "LabelKub"
        Me.LabelKub.Size = New System.Drawing.Size(100, 22)
        Me.LabelKub.TabIndex = 20
        Me.LabelKub.Text = "口座残高"
        Me.LabelKub.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelZandaka
        '
        Me.PanelZandaka.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelZandaka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelZandaka.Controls.Add(Me.Button0)
        Me.PanelZandaka.Controls.Add(Me.LTextBox2)
        Me.PanelZandaka.Controls.Add(Me.LTextBox1)
        Me.PanelZandaka.Controls.Add(Me.Label5)
        Me.PanelZandaka.Controls.Add(Me.Label4)
        Me.PanelZandaka.Controls.Add(Me.LComboBox2)
        Me.PanelZandaka.Controls.Add(Me.LDateTimePicker1)
        Me.PanelZandaka.Controls.Add(Me.Label3)
        Me.PanelZandaka.Controls.Add(Me.Label2)
        Me.PanelZandaka.Location = New System.Drawing.Point(4, 558)
        Me.PanelZandaka.Name = "PanelZandaka"
        Me.PanelZandaka.Size = New System.Drawing.Size(1178, 54)
        Me.PanelZandaka.TabIndex = 18
        '
        'Button0
        '
        Me.Button0.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button0.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button0.ForeColor = System.Drawing.Color.Black
        Me.Button0.Location = New System.Drawing.Point(1080, 4)
        Me.Button0.Margin = New System.Windows.Forms.Padding(4)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(92, 44)
        Me.Button0.TabIndex = 4
        Me.Button0.Text = "追加"
        Me.Button0.UseVisualStyleBackColor = False
        '
        'LTextBox2
        '
        Me.LTextBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox2.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox2.Location = New System.Drawing.Point(468, 26)
        Me.LTextBox2.MaxLength = 30
        Me.LTextBox2.Name = "LTextBox2"
        Me.LTextBox2.Size = New System.Drawing.Size(256, 22)
        Me.LTextBox2.TabIndex = 3
        Me.LTextBox2.Tag = ""
        Me.LTextBox2.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox2.TitleLabel = Me.Label5
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(468, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(256, 22)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "摘要"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox1.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox1.InputMax = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.LTextBox1.InputMin = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.LTextBox1.InputRange = True
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox1.Location = New System.Drawing.Point(372, 26)
        Me.LTextBox1.MaxLength = 11
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(96, 22)
        Me.LTextBox1.TabIndex = 2
        Me.LTextBox1.Tag = ""
        Me.LTextBox1.Text = "123,456,789"
        Me.LTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox1.TitleLabel = Me.Label4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(372, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 22)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "残高"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.LComboBox2.Location = New System.Drawing.Point(124, 26)
        Me.LComboBox2.Name = "LComboBox2"
        Me.LComboBox2.Size = New System.Drawing.Size(248, 21)
        Me.LComboBox2.TabIndex = 1
        Me.LComboBox2.TitleLabel = Me.Label3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(124, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(248, 22)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "口座"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LDateTimePicker1
        '
        Me.LDateTimePicker1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LDateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.LDateTimePicker1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LDateTimePicker1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LDateTimePicker1.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LDateTimePicker1.Location = New System.Drawing.Point(4, 26)
        Me.LDateTimePicker1.Name = "LDateTimePicker1"
        Me.LDateTimePicker1.NullValue = " "
        Me.LDateTimePicker1.Size = New System.Drawing.Size(120, 22)
        Me.LDateTimePicker1.TabIndex = 0
        Me.LDateTimePicker1.TitleLabel = Me.Label2
        Me.LDateTimePicker1.Value = New Date(2014, 10, 10, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "日付"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmKozaZandaka
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.PanelZandaka)
        Me.Controls.Add(Me.LabelKub)
        Me.Controls.Add(Me.LComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDGV)
        Me.Name = "frmKozaZandaka"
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
        Me.Controls.SetChildIndex(Me.LabelKub, 0)
        Me.Controls.SetChildIndex(Me.PanelZandaka, 0)
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.口座残高, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelZandaka.ResumeLayout(False)
        Me.PanelZandaka.PerformLayout()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "口座残高"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LComboBox1 As ElreNix.LComboBox
    Friend WithEvents LDGV As ElreNix.LReadonlyDataGridView
    Friend WithEvents LabelKub As System.Windows.Forms.Label
    Friend WithEvents PanelZandaka As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LDateTimePicker1 As ElreNix.LDateTimePicker
    Friend WithEvents LComboBox2 As ElreNix.LComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LTextBox1 As ElreNix.LTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LTextBox2 As ElreNix.LTextBox
    Protected Friend WithEvents Button0 As ElreNix.LButton
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents DS As System.Data.DataSet
    Friend WithEvents 口座残高 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 日付DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 口座DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 残高DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 摘要DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 格納NoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 口座コードDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents キーDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
