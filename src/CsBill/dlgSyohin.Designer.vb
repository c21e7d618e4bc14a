Imports System.ComponentModel
Imports ElreNix
Imports cs = CsBill.CsBillFuncClass
Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSyohin
    Inherits CsBill.dlgSelBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LTextBox1 = New ElreNix.LTextBox()
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS = New System.Data.DataSet()
        Me.商品 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.商品, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelMsg
        '
        Me.LabelMsg.TabIndex = 3
        '
        'LabelCnt
        '
        Me.LabelCnt.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 22)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "商品名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LTextBox1
        '
        Me.LTextBox1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LTextBox1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.LTextBox1.InputDataType = ElreNix.DalbedexFuncClass.LTextInputType.None
        Me.LTextBox1.LabelActiveBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LTextBox1.LabelNonActiveBackColor = System.Drawing.Color.MediumSeaGreen
        Me.LTextBox1.Location = New System.Drawing.Point(98, 4)
        Me.LTextBox1.MaxLength = 30
        Me.LTextBox1.Name = "LTextBox1"
        Me.LTextBox1.Size = New System.Drawing.Size(460, 22)
        Me.LTextBox1.TabIndex = 4
        Me.LTextBox1.Tag = ""
        Me.LTextBox1.Text = "あいうえおかきくけこさしすせそ"
        Me.LTextBox1.TitleLabel = Me.Label1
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
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3})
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
        Me.LDGV.Location = New System.Drawing.Point(4, 32)
        Me.LDGV.MultiSelect = False
        Me.LDGV.Name = "LDGV"
        Me.LDGV.RowHeadersVisible = False
        Me.LDGV.RowTemplate.Height = 21
        Me.LDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LDGV.Size = New System.Drawing.Size(676, 540)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 5
        '
        'BS
        '
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.商品})
        '
        '商品
        '
        Me.商品.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.商品.TableName = "商品"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "商品コード"
        Me.DataColumn1.DataType = GetType(Integer)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "商品名"
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "商品コード"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column2.HeaderText = "コード"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 90
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "商品名"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "商品名"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 400
        '
        'dlgSyohin
        '
        Me.ClientSize = New System.Drawing.Size(684, 622)
        Me.Controls.Add(Me.LTextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDGV)
        Me.Name = "dlgSyohin"
        Me.Text = "商品検索"
        Me.Controls.SetChildIndex(Me.LDGV, 0)
        Me.Controls.SetChildIndex(Me.LabelMsg, 0)
        Me.Controls.SetChildIndex(Me.ButtonOK, 0)
        Me.Controls.SetChildIndex(Me.ButtonCancel, 0)
        Me.Controls.SetChildIndex(Me.LabelCnt, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LTextBox1, 0)
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.商品, System.ComponentModel.ISupportInitialize).EndInit()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "商品"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents LTextBox1 As LTextBox
    Friend WithEvents LDGV As LReadonlyDataGridView
    Friend WithEvents DS As DataSet
    Friend WithEvents 商品 As DataTable
    Friend WithEvents BS As BindingSource
    Friend WithEvents DataColumn1 As DataColumn
    Friend WithEvents DataColumn2 As DataColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
End Class
End Namespace
