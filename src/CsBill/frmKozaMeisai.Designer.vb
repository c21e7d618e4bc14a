Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKozaMeisai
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
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelD1 = New System.Windows.Forms.Label()
        Me.LabelD2 = New System.Windows.Forms.Label()
        Me.LabelD3 = New System.Windows.Forms.Label()
        Me.LabelD4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelD5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelD6 = New System.Windows.Forms.Label()
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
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
        Me.DataColumn10 = New System.Data.DataColumn()
        Me.DataColumn11 = New System.Data.DataColumn()
        Me.DataColumn12 = New System.Data.DataColumn()
        Me.DataColumn13 = New System.Data.DataColumn()
        Me.DataColumn14 = New System.Data.DataColumn()
        Me.LabelKub = New System.Windows.Forms.Label()
        Me.PanelMeisai = New System.Windows.Forms.Panel()
        Me.Button0 = New ElreNix.LButton()
        Me.LTextBox5 = New ElreNix.LTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LTextBox4 = New ElreNix.LTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LTextBox3 = New ElreNix.LTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LTextBox2 = New ElreNix.LTextBox()
        Me.LabelD15 = New System.Windows.Forms.Label()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LabelD10 = New System.Windows.Forms.Label()
        Me.LabelD9 = New System.Windows.Forms.Label()
        Me.LabelD14 = New System.Windows.Forms.Label()
        Me.LabelD16 = New System.Windows.Forms.Label()
        Me.LabelD13 = New System.Windows.Forms.Label()
        Me.LabelD8 = New System.Windows.Forms.Label()
        Me.LabelD7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelD12 = New System.Windows.Forms.Label()
        Me.LabelD11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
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
        Me.確認DataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.農家顧客DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品名DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.格納NoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.明細ＮｏDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.口座明細, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMeisai.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "ＣＳＶ読込口座明細"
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
        'Button8
        '
        Me.Button8.Text = "選択"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 22)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "CSV読込日付"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(124, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 22)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "口座"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(372, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 22)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "年"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(418, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(400, 22)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "摘要"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD1
        '
        Me.LabelD1.AutoEllipsis = True
        Me.LabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD1.Location = New System.Drawing.Point(4, 64)
        Me.LabelD1.Name = "LabelD1"
        Me.LabelD1.Size = New System.Drawing.Size(120, 22)
        Me.LabelD1.TabIndex = 19
        Me.LabelD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD2
        '
        Me.LabelD2.AutoEllipsis = True
        Me.LabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD2.Location = New System.Drawing.Point(124, 64)
        Me.LabelD2.Name = "LabelD2"
        Me.LabelD2.Size = New System.Drawing.Size(248, 22)
        Me.LabelD2.TabIndex = 21
        Me.LabelD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD3
        '
        Me.LabelD3.AutoEllipsis = True
        Me.LabelD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD3.Location = New System.Drawing.Point(372, 64)
        Me.LabelD3.Name = "LabelD3"
        Me.LabelD3.Size = New System.Drawing.Size(46, 22)
        Me.LabelD3.TabIndex = 23
        Me.LabelD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD4
        '
        Me.LabelD4.AutoEllipsis = True
        Me.LabelD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD4.Location = New System.Drawing.Point(418, 64)
        Me.LabelD4.Name = "LabelD4"
        Me.LabelD4.Size = New System.Drawing.Size(400, 22)
        Me.LabelD4.TabIndex = 25
        Me.LabelD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.PaleGreen
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(980, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 22)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "お支払合計"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD5
        '
        Me.LabelD5.AutoEllipsis = True
        Me.LabelD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD5.Location = New System.Drawing.Point(980, 80)
        Me.LabelD5.Name = "LabelD5"
        Me.LabelD5.Size = New System.Drawing.Size(100, 22)
        Me.LabelD5.TabIndex = 27
        Me.LabelD5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.PaleGreen
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(1080, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 22)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "お預り合計"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD6
        '
        Me.LabelD6.AutoEllipsis = True
        Me.LabelD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD6.Location = New System.Drawing.Point(1080, 80)
        Me.LabelD6.Name = "LabelD6"
        Me.LabelD6.Size = New System.Drawing.Size(100, 22)
        Me.LabelD6.TabIndex = 29
        Me.LabelD6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LDGV
        '
        Me.LDGV.AllowUserToResizeRows = False
        Me.LDGV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LDGV.AutoGenerateColumns = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LDGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.番号DataGridViewTextBoxColumn, Me.明細区分DataGridViewTextBoxColumn, Me.取扱日DataGridViewTextBoxColumn, Me.起算日DataGridViewTextBoxColumn, Me.支払金額DataGridViewTextBoxColumn, Me.預り金額DataGridViewTextBoxColumn, Me.残高金額DataGridViewTextBoxColumn, Me.取引区分DataGridViewTextBoxColumn, Me.摘要DataGridViewTextBoxColumn, Me.確認DataGridViewCheckBoxColumn, Me.農家顧客DataGridViewTextBoxColumn, Me.商品名DataGridViewTextBoxColumn, Me.格納NoDataGridViewTextBoxColumn, Me.明細ＮｏDataGridViewTextBoxColumn})
        Me.LDGV.DataSource = Me.BS
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LDGV.DefaultCellStyle = DataGridViewCellStyle9
        Me.LDGV.LabelActiveBackColor = System.Drawing.Color.Empty
        Me.LDGV.LabelNonActiveBackColor = System.Drawing.Color.Empty
        Me.LDGV.Location = New System.Drawing.Point(4, 106)
        Me.LDGV.MultiSelect = False
        Me.LDGV.Name = "LDGV"
        Me.LDGV.RowHeadersVisible = False
        Me.LDGV.RowTemplate.Height = 21
        Me.LDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LDGV.Size = New System.Drawing.Size(1178, 368)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 16
        '
        'BS
        '
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.口座明細})
        '
        '口座明細
        '
        Me.口座明細.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14})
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
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "確認"
        Me.DataColumn10.DataType = GetType(Boolean)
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
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "明細Ｎｏ"
        Me.DataColumn14.DataType = GetType(Short)
        '
        'LabelKub
        '
        Me.LabelKub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelKub.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKub.Location = New System.Drawing.Point(4, 484)
        Me.LabelKub.Name = "LabelKub"
        Me.LabelKub.Size = New System.Drawing.Size(100, 22)
        Me.LabelKub.TabIndex = 30
        Me.LabelKub.Text = "口座CSV明細"
        Me.LabelKub.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelMeisai
        '
        Me.PanelMeisai.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelMeisai.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMeisai.Controls.Add(Me.Button0)
        Me.PanelMeisai.Controls.Add(Me.LTextBox5)
        Me.PanelMeisai.Controls.Add(Me.Label20)
        Me.PanelMeisai.Controls.Add(Me.LTextBox4)
        Me.PanelMeisai.Controls.Add(Me.Label19)
        Me.PanelMeisai.Controls.Add(Me.LTextBox3)
        Me.PanelMeisai.Controls.Add(Me.Label18)
        Me.PanelMeisai.Controls.Add(Me.LTextBox2)
        Me.PanelMeisai.Controls.Add(Me.Label17)
        Me.PanelMeisai.Controls.Add(Me.LabelD15)
        Me.PanelMeisai.Controls.Add(Me.LTextBox1)
        Me.PanelMeisai.Controls.Add(Me.Label15)
        Me.PanelMeisai.Controls.Add(Me.LabelD10)
        Me.PanelMeisai.Controls.Add(Me.LabelD9)
        Me.PanelMeisai.Controls.Add(Me.LabelD14)
        Me.PanelMeisai.Controls.Add(Me.LabelD16)
        Me.PanelMeisai.Controls.Add(Me.LabelD13)
        Me.PanelMeisai.Controls.Add(Me.LabelD8)
        Me.PanelMeisai.Controls.Add(Me.LabelD7)
        Me.PanelMeisai.Controls.Add(Me.Label12)
        Me.PanelMeisai.Controls.Add(Me.Label11)
        Me.PanelMeisai.Controls.Add(Me.LabelD12)
        Me.PanelMeisai.Controls.Add(Me.LabelD11)
        Me.PanelMeisai.Controls.Add(Me.Label10)
        Me.PanelMeisai.Controls.Add(Me.Label16)
        Me.PanelMeisai.Controls.Add(Me.Label9)
        Me.PanelMeisai.Controls.Add(Me.Label14)
        Me.PanelMeisai.Controls.Add(Me.Label13)
        Me.PanelMeisai.Controls.Add(Me.Label8)
        Me.PanelMeisai.Controls.Add(Me.Label7)
        Me.PanelMeisai.Location = New System.Drawing.Point(4, 508)
        Me.PanelMeisai.Name = "PanelMeisai"
        Me.PanelMeisai.Size = New System.Drawing.Size(1178, 104)
        Me.PanelMeisai.TabIndex = 17
        '
        'Button0
        '
        Me.Button0.ActiveBackColor = System.Drawing.Color.Empty
        Me.Button0.ActiveForeColor = System.Drawing.Color.Empty
        Me.Button0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Button0.ForeColor = System.Drawing.Color.Black
        Me.Button0.Location = New System.Drawing.Point(1080, 54)
        Me.Button0.Margin = New System.Windows.Forms.Padding(4)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(92, 44)
        Me.Button0.TabIndex = 6
        Me.Button0.Text = "修正"
        Me.Button0.UseVisualStyleBackColor = False
        '
        'LTextBox5
        '
        Me.LTextBox5.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox5.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox5.InputMax = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.LTextBox5.InputMin = New Decimal(New Integer() {999999, 0, 0, Integer.MinValue})
        Me.LTextBox5.InputRange = True
        Me.LTextBox5.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox5.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox5.Location = New System.Drawing.Point(868, 76)
        Me.LTextBox5.MaxLength = 7
        Me.LTextBox5.Name = "LTextBox5"
        Me.LTextBox5.Size = New System.Drawing.Size(70, 22)
        Me.LTextBox5.TabIndex = 5
        Me.LTextBox5.Tag = ""
        Me.LTextBox5.Text = "123,456"
        Me.LTextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox5.TitleLabel = Me.Label20
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(868, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 22)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "数量"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox4
        '
        Me.LTextBox4.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox4.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox4.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox4.Location = New System.Drawing.Point(620, 76)
        Me.LTextBox4.MaxLength = 30
        Me.LTextBox4.Name = "LTextBox4"
        Me.LTextBox4.Size = New System.Drawing.Size(248, 22)
        Me.LTextBox4.TabIndex = 4
        Me.LTextBox4.Tag = ""
        Me.LTextBox4.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox4.TitleLabel = Me.Label19
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(620, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(248, 22)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "商品名"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox3
        '
        Me.LTextBox3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox3.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox3.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox3.InputRange = True
        Me.LTextBox3.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox3.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox3.Location = New System.Drawing.Point(548, 76)
        Me.LTextBox3.MaxLength = 8
        Me.LTextBox3.Name = "LTextBox3"
        Me.LTextBox3.Size = New System.Drawing.Size(72, 22)
        Me.LTextBox3.TabIndex = 3
        Me.LTextBox3.Tag = "S"
        Me.LTextBox3.Text = "12345678"
        Me.LTextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox3.TitleLabel = Me.Label17
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(520, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 22)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "商品CD"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(538, 76)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(10, 22)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "-"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox2
        '
        Me.LTextBox2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox2.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox2.InputMax = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LTextBox2.InputRange = True
        Me.LTextBox2.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox2.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox2.Location = New System.Drawing.Point(520, 76)
        Me.LTextBox2.MaxLength = 1
        Me.LTextBox2.Name = "LTextBox2"
        Me.LTextBox2.Size = New System.Drawing.Size(18, 22)
        Me.LTextBox2.TabIndex = 2
        Me.LTextBox2.Tag = ""
        Me.LTextBox2.Text = "9"
        Me.LTextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox2.TitleLabel = Me.Label17
        '
        'LabelD15
        '
        Me.LabelD15.AutoEllipsis = True
        Me.LabelD15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD15.Location = New System.Drawing.Point(80, 76)
        Me.LabelD15.Name = "LabelD15"
        Me.LabelD15.Size = New System.Drawing.Size(316, 22)
        Me.LabelD15.TabIndex = 24
        Me.LabelD15.Text = "１２３４５６７８９０１２３４５６７８９"
        Me.LabelD15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LTextBox1.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.Number
        Me.LTextBox1.InputMax = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.LTextBox1.InputRange = True
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.LTextBox1.Location = New System.Drawing.Point(4, 76)
        Me.LTextBox1.MaxLength = 8
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(76, 22)
        Me.LTextBox1.TabIndex = 1
        Me.LTextBox1.Tag = "S"
        Me.LTextBox1.Text = "99999999"
        Me.LTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LTextBox1.TitleLabel = Me.Label15
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(4, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(392, 22)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "農家顧客"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD10
        '
        Me.LabelD10.AutoEllipsis = True
        Me.LabelD10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD10.Location = New System.Drawing.Point(216, 26)
        Me.LabelD10.Name = "LabelD10"
        Me.LabelD10.Size = New System.Drawing.Size(92, 22)
        Me.LabelD10.TabIndex = 14
        Me.LabelD10.Text = "99月99日"
        Me.LabelD10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD9
        '
        Me.LabelD9.AutoEllipsis = True
        Me.LabelD9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD9.Location = New System.Drawing.Point(124, 26)
        Me.LabelD9.Name = "LabelD9"
        Me.LabelD9.Size = New System.Drawing.Size(92, 22)
        Me.LabelD9.TabIndex = 12
        Me.LabelD9.Text = "9999/99/99"
        Me.LabelD9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD14
        '
        Me.LabelD14.AutoEllipsis = True
        Me.LabelD14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD14.Location = New System.Drawing.Point(568, 26)
        Me.LabelD14.Name = "LabelD14"
        Me.LabelD14.Size = New System.Drawing.Size(256, 22)
        Me.LabelD14.TabIndex = 22
        Me.LabelD14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelD16
        '
        Me.LabelD16.AutoEllipsis = True
        Me.LabelD16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD16.Location = New System.Drawing.Point(396, 76)
        Me.LabelD16.Name = "LabelD16"
        Me.LabelD16.Size = New System.Drawing.Size(116, 22)
        Me.LabelD16.TabIndex = 26
        Me.LabelD16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD13
        '
        Me.LabelD13.AutoEllipsis = True
        Me.LabelD13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD13.Location = New System.Drawing.Point(488, 26)
        Me.LabelD13.Name = "LabelD13"
        Me.LabelD13.Size = New System.Drawing.Size(80, 22)
        Me.LabelD13.TabIndex = 20
        Me.LabelD13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD8
        '
        Me.LabelD8.AutoEllipsis = True
        Me.LabelD8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD8.Location = New System.Drawing.Point(44, 26)
        Me.LabelD8.Name = "LabelD8"
        Me.LabelD8.Size = New System.Drawing.Size(80, 22)
        Me.LabelD8.TabIndex = 10
        Me.LabelD8.Text = "取消"
        Me.LabelD8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD7
        '
        Me.LabelD7.AutoEllipsis = True
        Me.LabelD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD7.Location = New System.Drawing.Point(4, 26)
        Me.LabelD7.Name = "LabelD7"
        Me.LabelD7.Size = New System.Drawing.Size(40, 22)
        Me.LabelD7.TabIndex = 8
        Me.LabelD7.Text = "999"
        Me.LabelD7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(398, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 22)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "お預り金額"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(308, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 22)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "お支払金額"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD12
        '
        Me.LabelD12.AutoEllipsis = True
        Me.LabelD12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD12.Location = New System.Drawing.Point(398, 26)
        Me.LabelD12.Name = "LabelD12"
        Me.LabelD12.Size = New System.Drawing.Size(90, 22)
        Me.LabelD12.TabIndex = 18
        Me.LabelD12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD11
        '
        Me.LabelD11.AutoEllipsis = True
        Me.LabelD11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD11.Location = New System.Drawing.Point(308, 26)
        Me.LabelD11.Name = "LabelD11"
        Me.LabelD11.Size = New System.Drawing.Size(90, 22)
        Me.LabelD11.TabIndex = 16
        Me.LabelD11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(216, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 22)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "起算日"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(396, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 22)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "分類"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(124, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 22)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "取扱日付"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(568, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(256, 22)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "摘要"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(488, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 22)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "取引区分"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(44, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 22)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "明細区分"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 22)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "番号"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "番号"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "明細区分"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column2.HeaderText = "明区"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 50
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "取扱日"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column3.HeaderText = "取扱日付"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 90
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "起算日"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column4.HeaderText = "起算日"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "支払金額"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column5.HeaderText = "お支払金額"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 90
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "預り金額"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N0"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column6.HeaderText = "お預り金額"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 90
        '
        'Column8
        '
        Me.Column8.DataPropertyName = "取引区分"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column8.HeaderText = "取引区分"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 75
        '
        'Column9
        '
        Me.Column9.DataPropertyName = "摘要"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column9.HeaderText = "摘要"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 150
        '
        'Column10
        '
        Me.Column10.DataPropertyName = "確認"
        Me.Column10.HeaderText = "確認"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column10.Width = 50
        '
        'Column11
        '
        Me.Column11.DataPropertyName = "農家顧客"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column11.HeaderText = "農家顧客"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Width = 180
        '
        'Column12
        '
        Me.Column12.DataPropertyName = "商品名"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column12.HeaderText = "商品名"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 250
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
        '確認DataGridViewCheckBoxColumn
        '
        Me.確認DataGridViewCheckBoxColumn.DataPropertyName = "確認"
        Me.確認DataGridViewCheckBoxColumn.HeaderText = "確認"
        Me.確認DataGridViewCheckBoxColumn.Name = "確認DataGridViewCheckBoxColumn"
        Me.確認DataGridViewCheckBoxColumn.ReadOnly = True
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
        '明細ＮｏDataGridViewTextBoxColumn
        '
        Me.明細ＮｏDataGridViewTextBoxColumn.DataPropertyName = "明細Ｎｏ"
        Me.明細ＮｏDataGridViewTextBoxColumn.HeaderText = "明細Ｎｏ"
        Me.明細ＮｏDataGridViewTextBoxColumn.Name = "明細ＮｏDataGridViewTextBoxColumn"
        Me.明細ＮｏDataGridViewTextBoxColumn.ReadOnly = True
        '
        'frmKozaMeisai
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.PanelMeisai)
        Me.Controls.Add(Me.LabelKub)
        Me.Controls.Add(Me.LabelD4)
        Me.Controls.Add(Me.LabelD2)
        Me.Controls.Add(Me.LabelD6)
        Me.Controls.Add(Me.LabelD5)
        Me.Controls.Add(Me.LabelD3)
        Me.Controls.Add(Me.LabelD1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDGV)
        Me.Name = "frmKozaMeisai"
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
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.LabelD1, 0)
        Me.Controls.SetChildIndex(Me.LabelD3, 0)
        Me.Controls.SetChildIndex(Me.LabelD5, 0)
        Me.Controls.SetChildIndex(Me.LabelD6, 0)
        Me.Controls.SetChildIndex(Me.LabelD2, 0)
        Me.Controls.SetChildIndex(Me.LabelD4, 0)
        Me.Controls.SetChildIndex(Me.LabelKub, 0)
        Me.Controls.SetChildIndex(Me.PanelMeisai, 0)
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.口座明細, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMeisai.ResumeLayout(False)
        Me.PanelMeisai.PerformLayout()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "口座明細"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelD1 As System.Windows.Forms.Label
    Friend WithEvents LabelD2 As System.Windows.Forms.Label
    Friend WithEvents LabelD3 As System.Windows.Forms.Label
    Friend WithEvents LabelD4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelD5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LabelD6 As System.Windows.Forms.Label
    Friend WithEvents LDGV As ElreNix.LReadonlyDataGridView
    Friend WithEvents LabelKub As System.Windows.Forms.Label
    Friend WithEvents PanelMeisai As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelD8 As System.Windows.Forms.Label
    Friend WithEvents LabelD7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LabelD10 As System.Windows.Forms.Label
    Friend WithEvents LabelD9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LabelD14 As System.Windows.Forms.Label
    Friend WithEvents LabelD13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LabelD12 As System.Windows.Forms.Label
    Friend WithEvents LabelD11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LTextBox1 As ElreNix.LTextBox
    Friend WithEvents LabelD15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents LabelD16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LTextBox2 As ElreNix.LTextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LTextBox3 As ElreNix.LTextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LTextBox4 As ElreNix.LTextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LTextBox5 As ElreNix.LTextBox
    Protected Friend WithEvents Button0 As ElreNix.LButton
    Friend WithEvents DS As System.Data.DataSet
    Friend WithEvents 口座明細 As System.Data.DataTable
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewCheckBoxColumn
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
    Friend WithEvents 確認DataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents 農家顧客DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 商品名DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 格納NoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 明細ＮｏDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
