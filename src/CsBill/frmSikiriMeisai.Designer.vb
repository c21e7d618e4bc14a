Namespace CsBill
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSikiriMeisai
    Inherits CsBill.frmBase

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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelD1 = New System.Windows.Forms.Label()
        Me.LabelD2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelD3 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelD4 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelD5 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelD6 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelD7 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelD8 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelD9 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelD10 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LabelD11 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelD12 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LabelD13 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LabelD14 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LabelD15 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LabelD16 = New System.Windows.Forms.Label()
        Me.LDGV = New ElreNix.LReadonlyDataGridView()
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.DS = New System.Data.DataSet()
        Me.仕切明細 = New System.Data.DataTable()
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
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LabelD17 = New System.Windows.Forms.Label()
        Me.LabelD18 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LabelD19 = New System.Windows.Forms.Label()
        Me.LabelD20 = New System.Windows.Forms.Label()
        Me.LabelD21 = New System.Windows.Forms.Label()
        Me.LabelD22 = New System.Windows.Forms.Label()
        Me.LabelD23 = New System.Windows.Forms.Label()
        Me.LabelD24 = New System.Windows.Forms.Label()
        Me.LabelD25 = New System.Windows.Forms.Label()
        Me.LabelD26 = New System.Windows.Forms.Label()
        Me.LabelD27 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.LabelD28 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.LabelD29 = New System.Windows.Forms.Label()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.表示単価 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.軽減印 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.仕切明細, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelSyori
        '
        Me.LabelSyori.Text = "仕切明細"
        '
        'LabelDate
        '
        Me.LabelDate.TabIndex = 14
        '
        'LabelCommon
        '
        Me.LabelCommon.TabIndex = 12
        '
        'Button4
        '
        Me.Button4.Text = "仕切書" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "印刷"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(392, 22)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "農家顧客"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD1
        '
        Me.LabelD1.AutoEllipsis = True
        Me.LabelD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD1.Location = New System.Drawing.Point(4, 64)
        Me.LabelD1.Name = "LabelD1"
        Me.LabelD1.Size = New System.Drawing.Size(76, 22)
        Me.LabelD1.TabIndex = 18
        Me.LabelD1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD2
        '
        Me.LabelD2.AutoEllipsis = True
        Me.LabelD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD2.Location = New System.Drawing.Point(80, 64)
        Me.LabelD2.Name = "LabelD2"
        Me.LabelD2.Size = New System.Drawing.Size(316, 22)
        Me.LabelD2.TabIndex = 19
        Me.LabelD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(404, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 22)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "分類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD3
        '
        Me.LabelD3.AutoEllipsis = True
        Me.LabelD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD3.Location = New System.Drawing.Point(404, 64)
        Me.LabelD3.Name = "LabelD3"
        Me.LabelD3.Size = New System.Drawing.Size(116, 22)
        Me.LabelD3.TabIndex = 21
        Me.LabelD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(520, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 22)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "締日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD4
        '
        Me.LabelD4.AutoEllipsis = True
        Me.LabelD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD4.Location = New System.Drawing.Point(520, 64)
        Me.LabelD4.Name = "LabelD4"
        Me.LabelD4.Size = New System.Drawing.Size(100, 22)
        Me.LabelD4.TabIndex = 23
        Me.LabelD4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(620, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 22)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "課税段階"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD5
        '
        Me.LabelD5.AutoEllipsis = True
        Me.LabelD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD5.Location = New System.Drawing.Point(620, 64)
        Me.LabelD5.Name = "LabelD5"
        Me.LabelD5.Size = New System.Drawing.Size(96, 22)
        Me.LabelD5.TabIndex = 25
        Me.LabelD5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(716, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 22)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "端数処理"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD6
        '
        Me.LabelD6.AutoEllipsis = True
        Me.LabelD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD6.Location = New System.Drawing.Point(716, 64)
        Me.LabelD6.Name = "LabelD6"
        Me.LabelD6.Size = New System.Drawing.Size(80, 22)
        Me.LabelD6.TabIndex = 27
        Me.LabelD6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(796, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 22)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "販売取引"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD7
        '
        Me.LabelD7.AutoEllipsis = True
        Me.LabelD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD7.Location = New System.Drawing.Point(796, 64)
        Me.LabelD7.Name = "LabelD7"
        Me.LabelD7.Size = New System.Drawing.Size(70, 22)
        Me.LabelD7.TabIndex = 29
        Me.LabelD7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(866, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 22)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "販売課税"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD8
        '
        Me.LabelD8.AutoEllipsis = True
        Me.LabelD8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD8.Location = New System.Drawing.Point(866, 64)
        Me.LabelD8.Name = "LabelD8"
        Me.LabelD8.Size = New System.Drawing.Size(70, 22)
        Me.LabelD8.TabIndex = 31
        Me.LabelD8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(202, 22)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "請求日付"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD9
        '
        Me.LabelD9.AutoEllipsis = True
        Me.LabelD9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD9.Location = New System.Drawing.Point(4, 114)
        Me.LabelD9.Name = "LabelD9"
        Me.LabelD9.Size = New System.Drawing.Size(92, 22)
        Me.LabelD9.TabIndex = 37
        Me.LabelD9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(98, 114)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 22)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "～"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD10
        '
        Me.LabelD10.AutoEllipsis = True
        Me.LabelD10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD10.Location = New System.Drawing.Point(114, 114)
        Me.LabelD10.Name = "LabelD10"
        Me.LabelD10.Size = New System.Drawing.Size(92, 22)
        Me.LabelD10.TabIndex = 39
        Me.LabelD10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(206, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 22)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "前回請求"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD11
        '
        Me.LabelD11.AutoEllipsis = True
        Me.LabelD11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD11.Location = New System.Drawing.Point(206, 114)
        Me.LabelD11.Name = "LabelD11"
        Me.LabelD11.Size = New System.Drawing.Size(100, 22)
        Me.LabelD11.TabIndex = 41
        Me.LabelD11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(306, 92)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 22)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "入金金額"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD12
        '
        Me.LabelD12.AutoEllipsis = True
        Me.LabelD12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD12.Location = New System.Drawing.Point(306, 114)
        Me.LabelD12.Name = "LabelD12"
        Me.LabelD12.Size = New System.Drawing.Size(100, 22)
        Me.LabelD12.TabIndex = 43
        Me.LabelD12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(406, 92)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 22)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "繰越金額"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD13
        '
        Me.LabelD13.AutoEllipsis = True
        Me.LabelD13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD13.Location = New System.Drawing.Point(406, 114)
        Me.LabelD13.Name = "LabelD13"
        Me.LabelD13.Size = New System.Drawing.Size(100, 22)
        Me.LabelD13.TabIndex = 45
        Me.LabelD13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(506, 92)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 22)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "今回売上"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD14
        '
        Me.LabelD14.AutoEllipsis = True
        Me.LabelD14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD14.Location = New System.Drawing.Point(506, 114)
        Me.LabelD14.Name = "LabelD14"
        Me.LabelD14.Size = New System.Drawing.Size(100, 22)
        Me.LabelD14.TabIndex = 47
        Me.LabelD14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(606, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 22)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "消費税(10%)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD15
        '
        Me.LabelD15.AutoEllipsis = True
        Me.LabelD15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD15.Location = New System.Drawing.Point(606, 114)
        Me.LabelD15.Name = "LabelD15"
        Me.LabelD15.Size = New System.Drawing.Size(100, 22)
        Me.LabelD15.TabIndex = 49
        Me.LabelD15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(806, 92)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 22)
        Me.Label15.TabIndex = 52
        Me.Label15.Text = "今回請求"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD16
        '
        Me.LabelD16.AutoEllipsis = True
        Me.LabelD16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD16.Location = New System.Drawing.Point(806, 114)
        Me.LabelD16.Name = "LabelD16"
        Me.LabelD16.Size = New System.Drawing.Size(100, 22)
        Me.LabelD16.TabIndex = 53
        Me.LabelD16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.LDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.表示単価, Me.Column6, Me.軽減印, Me.Column7})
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
        Me.LDGV.Location = New System.Drawing.Point(4, 206)
        Me.LDGV.MultiSelect = False
        Me.LDGV.Name = "LDGV"
        Me.LDGV.RowHeadersVisible = False
        Me.LDGV.RowTemplate.Height = 21
        Me.LDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LDGV.Size = New System.Drawing.Size(1178, 406)
        Me.LDGV.StandardTab = True
        Me.LDGV.TabIndex = 16
        '
        'BS
        '
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        Me.DS.Tables.AddRange(New System.Data.DataTable() {Me.仕切明細})
        '
        '仕切明細
        '
        Me.仕切明細.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11})
        Me.仕切明細.TableName = "仕切明細"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "行番号"
        Me.DataColumn1.DataType = GetType(Integer)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "日付"
        Me.DataColumn2.DataType = GetType(Date)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "商品名"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "数量"
        Me.DataColumn4.DataType = GetType(Integer)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "単価"
        Me.DataColumn5.DataType = GetType(Decimal)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "金額"
        Me.DataColumn6.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "摘要"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "表示単価"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "No"
        Me.DataColumn9.DataType = GetType(Integer)
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "消費税区分"
        Me.DataColumn10.DataType = GetType(Short)
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "軽減印"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(936, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 22)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "仕入取引"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(1006, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 22)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "仕入課税"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD17
        '
        Me.LabelD17.AutoEllipsis = True
        Me.LabelD17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD17.Location = New System.Drawing.Point(936, 64)
        Me.LabelD17.Name = "LabelD17"
        Me.LabelD17.Size = New System.Drawing.Size(70, 22)
        Me.LabelD17.TabIndex = 33
        Me.LabelD17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD18
        '
        Me.LabelD18.AutoEllipsis = True
        Me.LabelD18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD18.Location = New System.Drawing.Point(1006, 64)
        Me.LabelD18.Name = "LabelD18"
        Me.LabelD18.Size = New System.Drawing.Size(70, 22)
        Me.LabelD18.TabIndex = 35
        Me.LabelD18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(4, 142)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(202, 22)
        Me.Label18.TabIndex = 54
        Me.Label18.Text = "支払日付"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(206, 142)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 22)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "前回支払"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(306, 142)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 22)
        Me.Label20.TabIndex = 60
        Me.Label20.Text = "出金金額"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(406, 142)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 22)
        Me.Label21.TabIndex = 62
        Me.Label21.Text = "繰越金額"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(506, 142)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 22)
        Me.Label22.TabIndex = 64
        Me.Label22.Text = "今回仕入"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(606, 142)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 22)
        Me.Label23.TabIndex = 66
        Me.Label23.Text = "消費税(10%)"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(806, 142)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 22)
        Me.Label24.TabIndex = 70
        Me.Label24.Text = "今回支払"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(916, 142)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 22)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "今回仕切"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(98, 164)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 22)
        Me.Label26.TabIndex = 56
        Me.Label26.Text = "～"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD19
        '
        Me.LabelD19.AutoEllipsis = True
        Me.LabelD19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD19.Location = New System.Drawing.Point(4, 164)
        Me.LabelD19.Name = "LabelD19"
        Me.LabelD19.Size = New System.Drawing.Size(92, 22)
        Me.LabelD19.TabIndex = 55
        Me.LabelD19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD20
        '
        Me.LabelD20.AutoEllipsis = True
        Me.LabelD20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD20.Location = New System.Drawing.Point(114, 164)
        Me.LabelD20.Name = "LabelD20"
        Me.LabelD20.Size = New System.Drawing.Size(92, 22)
        Me.LabelD20.TabIndex = 57
        Me.LabelD20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD21
        '
        Me.LabelD21.AutoEllipsis = True
        Me.LabelD21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD21.Location = New System.Drawing.Point(206, 164)
        Me.LabelD21.Name = "LabelD21"
        Me.LabelD21.Size = New System.Drawing.Size(100, 22)
        Me.LabelD21.TabIndex = 59
        Me.LabelD21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD22
        '
        Me.LabelD22.AutoEllipsis = True
        Me.LabelD22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD22.Location = New System.Drawing.Point(306, 164)
        Me.LabelD22.Name = "LabelD22"
        Me.LabelD22.Size = New System.Drawing.Size(100, 22)
        Me.LabelD22.TabIndex = 61
        Me.LabelD22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD23
        '
        Me.LabelD23.AutoEllipsis = True
        Me.LabelD23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD23.Location = New System.Drawing.Point(406, 164)
        Me.LabelD23.Name = "LabelD23"
        Me.LabelD23.Size = New System.Drawing.Size(100, 22)
        Me.LabelD23.TabIndex = 63
        Me.LabelD23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD24
        '
        Me.LabelD24.AutoEllipsis = True
        Me.LabelD24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD24.Location = New System.Drawing.Point(506, 164)
        Me.LabelD24.Name = "LabelD24"
        Me.LabelD24.Size = New System.Drawing.Size(100, 22)
        Me.LabelD24.TabIndex = 65
        Me.LabelD24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD25
        '
        Me.LabelD25.AutoEllipsis = True
        Me.LabelD25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD25.Location = New System.Drawing.Point(606, 164)
        Me.LabelD25.Name = "LabelD25"
        Me.LabelD25.Size = New System.Drawing.Size(100, 22)
        Me.LabelD25.TabIndex = 67
        Me.LabelD25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD26
        '
        Me.LabelD26.AutoEllipsis = True
        Me.LabelD26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD26.Location = New System.Drawing.Point(806, 164)
        Me.LabelD26.Name = "LabelD26"
        Me.LabelD26.Size = New System.Drawing.Size(100, 22)
        Me.LabelD26.TabIndex = 71
        Me.LabelD26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelD27
        '
        Me.LabelD27.AutoEllipsis = True
        Me.LabelD27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD27.Location = New System.Drawing.Point(916, 164)
        Me.LabelD27.Name = "LabelD27"
        Me.LabelD27.Size = New System.Drawing.Size(100, 22)
        Me.LabelD27.TabIndex = 73
        Me.LabelD27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(706, 92)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 22)
        Me.Label27.TabIndex = 50
        Me.Label27.Text = "消費税(8%)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD28
        '
        Me.LabelD28.AutoEllipsis = True
        Me.LabelD28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD28.Location = New System.Drawing.Point(706, 114)
        Me.LabelD28.Name = "LabelD28"
        Me.LabelD28.Size = New System.Drawing.Size(100, 22)
        Me.LabelD28.TabIndex = 51
        Me.LabelD28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.Location = New System.Drawing.Point(706, 142)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 22)
        Me.Label28.TabIndex = 68
        Me.Label28.Text = "消費税(8%)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelD29
        '
        Me.LabelD29.AutoEllipsis = True
        Me.LabelD29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelD29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelD29.Location = New System.Drawing.Point(706, 164)
        Me.LabelD29.Name = "LabelD29"
        Me.LabelD29.Size = New System.Drawing.Size(100, 22)
        Me.LabelD29.TabIndex = 69
        Me.LabelD29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "No"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "番号"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "日付"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "日付"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "商品名"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column3.HeaderText = "商品名"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 400
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "数量"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N0"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column4.HeaderText = "数量"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "単価"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N4"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column5.HeaderText = "単価"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Column5.Visible = False
        '
        '表示単価
        '
        Me.表示単価.DataPropertyName = "表示単価"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.表示単価.DefaultCellStyle = DataGridViewCellStyle8
        Me.表示単価.HeaderText = "単価"
        Me.表示単価.Name = "表示単価"
        Me.表示単価.ReadOnly = True
        Me.表示単価.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "金額"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column6.HeaderText = "金額"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        '軽減印
        '
        Me.軽減印.DataPropertyName = "軽減印"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.軽減印.DefaultCellStyle = DataGridViewCellStyle10
        Me.軽減印.HeaderText = "軽減"
        Me.軽減印.Name = "軽減印"
        Me.軽減印.ReadOnly = True
        Me.軽減印.Width = 50
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "摘要"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column7.HeaderText = "摘要"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 200
        '
        'frmSikiriMeisai
        '
        Me.ClientSize = New System.Drawing.Size(1188, 662)
        Me.Controls.Add(Me.LabelD29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.LabelD28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.LabelD27)
        Me.Controls.Add(Me.LabelD26)
        Me.Controls.Add(Me.LabelD16)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.LabelD25)
        Me.Controls.Add(Me.LabelD15)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.LabelD24)
        Me.Controls.Add(Me.LabelD14)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.LabelD23)
        Me.Controls.Add(Me.LabelD13)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.LabelD22)
        Me.Controls.Add(Me.LabelD12)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.LabelD21)
        Me.Controls.Add(Me.LabelD11)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LabelD20)
        Me.Controls.Add(Me.LabelD10)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LabelD19)
        Me.Controls.Add(Me.LabelD9)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LabelD18)
        Me.Controls.Add(Me.LabelD8)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LabelD17)
        Me.Controls.Add(Me.LabelD7)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelD6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LabelD5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabelD4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelD3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabelD2)
        Me.Controls.Add(Me.LabelD1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LDGV)
        Me.Name = "frmSikiriMeisai"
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
        Me.Controls.SetChildIndex(Me.LabelD1, 0)
        Me.Controls.SetChildIndex(Me.LabelD2, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.LabelD3, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.LabelD4, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.LabelD5, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.LabelD6, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.Label16, 0)
        Me.Controls.SetChildIndex(Me.LabelD7, 0)
        Me.Controls.SetChildIndex(Me.LabelD17, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label17, 0)
        Me.Controls.SetChildIndex(Me.LabelD8, 0)
        Me.Controls.SetChildIndex(Me.LabelD18, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label18, 0)
        Me.Controls.SetChildIndex(Me.LabelD9, 0)
        Me.Controls.SetChildIndex(Me.LabelD19, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.Label26, 0)
        Me.Controls.SetChildIndex(Me.LabelD10, 0)
        Me.Controls.SetChildIndex(Me.LabelD20, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label19, 0)
        Me.Controls.SetChildIndex(Me.LabelD11, 0)
        Me.Controls.SetChildIndex(Me.LabelD21, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label20, 0)
        Me.Controls.SetChildIndex(Me.LabelD12, 0)
        Me.Controls.SetChildIndex(Me.LabelD22, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.Label21, 0)
        Me.Controls.SetChildIndex(Me.LabelD13, 0)
        Me.Controls.SetChildIndex(Me.LabelD23, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.Label22, 0)
        Me.Controls.SetChildIndex(Me.LabelD14, 0)
        Me.Controls.SetChildIndex(Me.LabelD24, 0)
        Me.Controls.SetChildIndex(Me.Label14, 0)
        Me.Controls.SetChildIndex(Me.Label23, 0)
        Me.Controls.SetChildIndex(Me.LabelD15, 0)
        Me.Controls.SetChildIndex(Me.LabelD25, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.Label24, 0)
        Me.Controls.SetChildIndex(Me.Label25, 0)
        Me.Controls.SetChildIndex(Me.LabelD16, 0)
        Me.Controls.SetChildIndex(Me.LabelD26, 0)
        Me.Controls.SetChildIndex(Me.LabelD27, 0)
        Me.Controls.SetChildIndex(Me.Label27, 0)
        Me.Controls.SetChildIndex(Me.LabelD28, 0)
        Me.Controls.SetChildIndex(Me.Label28, 0)
        Me.Controls.SetChildIndex(Me.LabelD29, 0)
        CType(Me.LDGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.仕切明細, System.ComponentModel.ISupportInitialize).EndInit()
        ' Bound once the tables exist: Mono's BindingSource forgets a DataMember set before DataSource.
        Me.BS.DataSource = Me.DS
        Me.BS.DataMember = "仕切明細"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelD1 As System.Windows.Forms.Label
    Friend WithEvents LabelD2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelD3 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelD4 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelD5 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelD6 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LabelD7 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelD8 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LabelD9 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LabelD10 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LabelD11 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelD12 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LabelD13 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LabelD14 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LabelD15 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LabelD16 As System.Windows.Forms.Label
    Friend WithEvents LDGV As ElreNix.LReadonlyDataGridView
    Friend WithEvents DS As System.Data.DataSet
    Friend WithEvents 仕切明細 As System.Data.DataTable
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LabelD17 As System.Windows.Forms.Label
    Friend WithEvents LabelD18 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LabelD19 As System.Windows.Forms.Label
    Friend WithEvents LabelD20 As System.Windows.Forms.Label
    Friend WithEvents LabelD21 As System.Windows.Forms.Label
    Friend WithEvents LabelD22 As System.Windows.Forms.Label
    Friend WithEvents LabelD23 As System.Windows.Forms.Label
    Friend WithEvents LabelD24 As System.Windows.Forms.Label
    Friend WithEvents LabelD25 As System.Windows.Forms.Label
    Friend WithEvents LabelD26 As System.Windows.Forms.Label
    Friend WithEvents LabelD27 As System.Windows.Forms.Label
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents LabelD28 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents LabelD29 As System.Windows.Forms.Label
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 表示単価 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 軽減印 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
