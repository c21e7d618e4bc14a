' Runs a batch purchase registration for land rent: it lists the farmer rent rows that the ledger
' function returns for the current data block, lets the user tick rows, then registers one
' purchase per ticked row for a single chosen product and date and posts a matching stock movement
' for each. All database work runs on the BW worker, and BackgroundMode selects the job. Setting
' that property starts the worker, and RunWorkerCompleted either chains the next job or resets the
' mode to None. Shown starts the tax-rate load, entering the grid starts the fetch, the 一括登録
' button starts registration, and a successful registration starts PutStock. Grid rows link back
' to clsTidai through the 1-based 格納No column, and aryNo holds the ticked 格納No values in grid
' order.
Imports ElreNix
Imports ElreNix.DalbedexFuncClass
Imports CsBill.CsBillCommonClass
Imports CsBill.CsBillFuncClass
Imports CsBill.CsBillZeiClass
Imports CsBill.CsBillStockIOData
Imports System.Data.SqlClient

Namespace CsBill
''' <summary>
''' State passes one way through the worker jobs. GetBase fills datZei, CheckData fills clsTidai and
''' Zeiritu, CreateData writes SiireNo into the ticked entries, and PutStock writes DenNo. Each step
''' reads what the step before it left behind, so the jobs must run in that order.
''' </summary>
Public Class frmTidai
    Inherits CsBill.frmBase

#Region "列挙体定義"
    ''' <summary>バックグラウンド処理区分(バックグラウンド)</summary>
    Private Enum ENUM_BACKGROUND
        ''' <summary>なし</summary>
        <[Alias]("")> None
        ''' <summary>基本情報取得</summary>
        <[Alias]("基本情報取得")> GetBaseData
        ''' <summary>データチェック処理</summary>
        <[Alias]("一括取得")> CheckData
        ''' <summary>登録処理</summary>
        <[Alias]("一括登録")> CreateData
        ''' <summary>StockIO登録</summary>
        <[Alias]("StockIO登録")> InsertStockIO
    End Enum
#End Region

#Region "構造体定義"
    ''' <summary>選択された商品データの構造体</summary>
    Public Class SyohinClass
        ''' <summary>商品区分</summary>
        Public Kubun As EnumSyohin
        ''' <summary>商品コード</summary>
        Public Code As Integer
        ''' <summary>商品名</summary>
        Public Name As String
        ''' <summary>商品JAN</summary>
        Public JAN As String
        ''' <summary>商品区分名</summary>
        Public KubunName As String
        ''' <summary>単位</summary>
        Public Tani As String
        ''' <summary>商品消費税区分</summary>
        Public ZeiKubun As CsBillCommonClass.EnumSyohiZei
        ''' <summary>単価(出庫単価)</summary>
        Public TankaSyuko As Decimal
        ''' <summary>単価(入庫単価)</summary>
        Public TankaZaiko As Decimal
        ''' <summary>場所コード</summary>
        Public Basyo As Integer
        ''' <summary>種別コード</summary>
        Public Syubetu As Integer

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' Init gives every field its default, including ZeiKubun from the configured tax
            ' class, so a new instance holds empty strings rather than Nothing.
            MyBase.New()
            Call Init()
        End Sub
        ''' <summary>
        ''' Display name of the tax class, resolved through GetAlias_SyohiZei.
        ''' </summary>
        Public ReadOnly Property Name_ZeiKubun() As String
            Get
                Return GetAlias_SyohiZei(ZeiKubun)
            End Get
        End Property
        ''' <summary>
        ''' Price that PutStock puts on the stock row; it returns the stock-in price TankaZaiko, not
        ''' TankaSyuko.
        ''' </summary>
        Public ReadOnly Property Tanka() As Decimal
            Get
                Return TankaZaiko
            End Get
        End Property
        ''' <summary>
        ''' Resets every field. Kubun goes back to Hiryo, which is why SetMember saves the category
        ''' before this call and restores it afterwards.
        ''' </summary>
        Public Sub Init()
            Kubun = EnumSyohin.Hiryo
            Code = 0
            Name = ""
            JAN = ""
            KubunName = ""
            Tani = ""
            ZeiKubun = CsBillCommonClass.MyXMLData.KubunZei
            TankaSyuko = 0
            TankaZaiko = 0
            Basyo = 0
            Syubetu = 0
        End Sub
        ''' <summary>
        ''' ハードコピー複製関数
        ''' </summary>
        ''' <returns>複製された構造体</returns>
        Public Function MemberCopy() As SyohinClass
            ' Field-by-field copy. All fields are value types or strings, so the copy shares
            ' nothing mutable with the original.
            Dim obj As New SyohinClass
            With obj
                .Kubun = Me.Kubun
                .Code = Me.Code
                .Name = Me.Name
                .JAN = Me.JAN
                .KubunName = Me.KubunName
                .Tani = Me.Tani
                .ZeiKubun = Me.ZeiKubun
                .TankaSyuko = Me.TankaSyuko
                .TankaZaiko = Me.TankaZaiko
                .Basyo = Me.Basyo
                .Syubetu = Me.Syubetu
            End With
            Return obj
        End Function
        ''' <summary>
        ''' 構造体メンバーセット関数
        ''' </summary>
        ''' <param name="drw">抽出データロウ</param>
        Public Sub SetMember(ByVal drw As DataRow)
            ' Loads a product row returned by GetSyohin, or resets to defaults when drw is
            ' Nothing. In both branches the current Kubun survives Init, because the caller sets
            ' the category before the code. Nullable columns keep their Init defaults on DBNull.
            ' 商品コード, 商品名, 商品区分名 and 種別コード are read without a null check, so the row has to carry
            ' values for them.
            Dim kub As EnumSyohin
            If drw IsNot Nothing Then
                '区分は項目の有無に関わらず取得
                kub = Me.Kubun '区分Alias値
                Call Init()
                Me.Kubun = kub '区分
                Me.Code = CType(drw.Item("商品コード"), Integer) '商品コード
                Me.Name = RTrim(drw.Item("商品名").ToString) '商品名
                If Not drw.Item("商品ＪＡＮ").Equals(DBNull.Value) Then Me.JAN = drw.Item("商品ＪＡＮ").ToString '商品ＪＡＮ
                Me.KubunName = RTrim(drw.Item("商品区分名").ToString) '商品区分名
                If Not drw.Item("単位").Equals(DBNull.Value) Then Me.Tani = RTrim(drw.Item("単位").ToString) '単位
                ' The tax column is read as Integer and cast to the enum; a null keeps the
                ' configured default that Init set.
                If Not drw.Item("消費税区分").Equals(DBNull.Value) Then Me.ZeiKubun = CType(CType(drw.Item("消費税区分"), Integer), CsBillCommonClass.EnumSyohiZei) '商品消費税区分
                '以下基本項目以外
                If Not drw.Item("出庫単価").Equals(DBNull.Value) Then Me.TankaSyuko = CType(drw.Item("出庫単価"), Decimal) '単価(出庫単価)
                If Not drw.Item("入庫単価").Equals(DBNull.Value) Then Me.TankaZaiko = CType(drw.Item("入庫単価"), Decimal) '単価(入庫単価)
                If Not drw.Item("場所コード").Equals(DBNull.Value) Then Me.Basyo = CType(drw.Item("場所コード"), Integer) '場所コード
                Me.Syubetu = drw.Item("種別コード") '種別コード
            Else
                kub = Me.Kubun '区分Alias値
                Call Init()
                Me.Kubun = kub '区分
            End If
        End Sub
    End Class
    ''' <summary>地代用顧客構造体</summary>
    Public Class TidaiClass
        ''' <summary>顧客コード</summary>
        Public NoukaCode As Integer
        ''' <summary>顧客名</summary>
        Public NoukaName As String
        ''' <summary>顧客取引先ＪＡＮ</summary>
        Public NoukaJAN As String
        ''' <summary>仕入時現金区分データ(名称)取得用現金区分</summary>
        Public SiireTorihiki As CsBillCommonClass.EnumGenkin
        ''' <summary>支払端数処理区分(0:四捨五入 1:切捨て 2:切上げ)</summary>
        Public Hasuu As CsBillCommonClass.EnumHasuu
        ''' <summary>圃場連番</summary>
        Public HojyoRenban As Integer
        ''' <summary>耕地番号(Null=0)</summary>
        Public KotiBango As Integer
        ''' <summary>圃場コード</summary>
        Public HojyoCode As String
        ''' <summary>地名(登記上)</summary>
        Public Timei As String
        ''' <summary>単価</summary>
        Public Tika As String
        ''' <summary>面積</summary>
        Public Menseki As String
        ''' <summary>耕作料金</summary>
        Public KosakuRyokin As Decimal
        ''' <summary>開始日</summary>
        Public DayStart As Date
        ''' <summary>終了日</summary>
        Public DayEnd As Date
        ''' <summary>計算地代金額</summary>
        Public TikaGaku As Integer
        ''' <summary>仕入番号</summary>
        Public SiireNo As Integer
        ''' <summary>伝票番号</summary>
        Public DenNo As Integer

        ''' <summary>支払計算済みフラグ</summary>
        Public KeisanZumi As Boolean

        ''' <summary>コンストラクタ</summary>
        Public Sub New()
            ' Starts from the Init defaults. DayStart and DayEnd are Date.MinValue, which the Disp
            ' properties turn into DBNull.
            Call Init()
        End Sub
        ''' <summary>
        ''' Grid value for the start date. Date.MinValue means the ledger had no start date, and it
        ''' becomes DBNull so the cell stays blank.
        ''' </summary>
        Public ReadOnly Property DispDayStart() As Object
            Get
                Dim obj As Object
                If Me.DayStart.Equals(Date.MinValue) Then
                    obj = DBNull.Value
                Else
                    obj = Me.DayStart
                End If
                Return obj
            End Get
        End Property
        ''' <summary>
        ''' Same rule for the end date: Date.MinValue becomes DBNull for the grid cell.
        ''' </summary>
        Public ReadOnly Property DispDayEnd() As Object
            Get
                Dim obj As Object
                If Me.DayEnd.Equals(Date.MinValue) Then
                    obj = DBNull.Value
                Else
                    obj = Me.DayEnd
                End If
                Return obj
            End Get
        End Property
        ''' <summary>
        ''' 摘要項目取得関数(Read-Only)
        ''' </summary>
        ''' <returns>摘要文字列</returns>
        Public ReadOnly Property Tekiyo() As String
            Get
                ' Builds the remark used in three places: the grid's 備考 column, the purchase's
                ' @p_摘要 and the stock row's 摘要. Empty Menseki gives an area of 0. KosakuRyokin
                ' prints without decimals when it is whole and with four decimals when it is not.
                ' Example: Menseki 1200 with 3500 gives 面積1,200㎡,単価\3,500, and a price of 12.5
                ' gives 単価\12.5000.
                Dim men As Integer = 0
                If Not String.IsNullOrEmpty(Me.Menseki) Then men = CType(StrToL(Me.Menseki), Integer)
                Dim ryou As String = ""
                If Me.KosakuRyokin = System.Math.Floor(Me.KosakuRyokin) Then
                    ryou = Me.KosakuRyokin.ToString("#,##0")
                Else
                    ryou = Me.KosakuRyokin.ToString("#,##0.0000")
                End If
                Return String.Format("面積{0:#,##0}㎡,単価\{1}", men, ryou)
            End Get
        End Property
        ''' <summary>
        ''' メンバー初期化関数
        ''' </summary>
        Public Sub Init()
            ' Defaults for every field. SiireTorihiki and Hasuu take the configured defaults, so
            ' entries whose ledger columns are null keep those values.
            NoukaCode = 0
            NoukaName = ""
            NoukaJAN = ""
            SiireTorihiki = CsBillCommonClass.MyXMLData.KubunSiireTorihiki
            Hasuu = CsBillCommonClass.MyXMLData.KubunHasuu
            HojyoRenban = 0
            KotiBango = 0
            HojyoCode = ""
            Timei = ""
            Tika = ""
            Menseki = ""
            KosakuRyokin = 0
            DayStart = Date.MinValue
            DayEnd = Date.MinValue
            TikaGaku = 0
            SiireNo = 0
            DenNo = 0
            KeisanZumi = False
        End Sub
        ''' <summary>
        ''' コピー関数
        ''' </summary>
        ''' <returns>複製オブジェクト</returns>
        Public Function MemberCopy() As TidaiClass
            ' Field-by-field copy of all eighteen fields, including the SiireNo and DenNo written
            ' during registration and the KeisanZumi flag.
            Dim obj As New TidaiClass
            With obj
                .NoukaCode = Me.NoukaCode
                .NoukaName = Me.NoukaName
                .NoukaJAN = Me.NoukaJAN
                .SiireTorihiki = Me.SiireTorihiki
                .Hasuu = Me.Hasuu
                .HojyoRenban = Me.HojyoRenban
                .KotiBango = Me.KotiBango
                .HojyoCode = Me.HojyoCode
                .Timei = Me.Timei
                .Tika = Me.Tika
                .Menseki = Me.Menseki
                .KosakuRyokin = Me.KosakuRyokin
                .DayStart = Me.DayStart
                .DayEnd = Me.DayEnd
                .TikaGaku = Me.TikaGaku
                .SiireNo = Me.SiireNo
                .DenNo = Me.DenNo
                .KeisanZumi = Me.KeisanZumi
            End With
            Return obj
        End Function
    End Class
#End Region

#Region "メンバー変数定義"
    ''' <summary>バックグラウンド処理区分</summary>
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    ''' <summary>バックグラウンド処理区分用同期オブジェクト</summary>
    Private bSync As New Object

    ''' <summary>消費税構造体</summary>
    Private Shared datZei As List(Of CsBillZeiClass)
    ''' <summary>地代フラグ配列</summary>
    Private aryNo As List(Of Integer)
    ''' <summary>一覧表示スクロールバー情報保持</summary>
    Private posTop As Integer
    ''' <summary>一覧表示カーソル情報保持</summary>
    Private posCurrent As Integer
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' The getter and the setter share bSync, so a read from DoWork or from a handler never sees a
    ''' half-set mode. Setting any value other than None starts the worker: it sets the status
    ''' label, turns Progress on, empties the grid for CheckData, then calls RunWorkerAsync. None
    ''' only turns Progress off. RunWorkerAsync cannot run while the worker is busy, so the mode is
    ''' changed only from idle states or from RunWorkerCompleted.
    ''' </summary>
    Private Property BackgroundMode As ENUM_BACKGROUND 'スレッド処理区分
        Get
            SyncLock bSync
                Return bmode
            End SyncLock
        End Get
        Set(ByVal value As ENUM_BACKGROUND)
            SyncLock bSync 'モードが同時設定にならないよう排他処理
                bmode = value
                Select Case bmode
                    Case ENUM_BACKGROUND.None
                        Me.Progress = False
                    Case Else
                        ' CreateData and InsertStockIO are the values at or above CreateData. Both
                        ' show a counter that starts at 1 of aryNo.Count, so CheckInsert must have
                        ' filled aryNo before either mode is set.
                        If bmode >= ENUM_BACKGROUND.CreateData Then
                            Me.LabelMsg.Text = String.Format("ただいま登録中です({0}/{1})", 1, Me.aryNo.Count)
                        Else
                            Me.LabelMsg.Text = "ただいまデータアクセス中です"
                        End If
                        Me.Progress = True
                        ' The grid is emptied before the fetch, so stale rows cannot be ticked
                        ' while CheckData rebuilds clsTidai.
                        If bmode = ENUM_BACKGROUND.CheckData Then Call Me.InitData(ClearState.Data)
                        Me.BW.RunWorkerAsync()
                End Select
            End SyncLock
        End Set
    End Property

    ''' <summary>データプロパティ(仕入日付)</summary>
    Private pDay As Date
    ''' <summary>
    ''' Purchase date. Date.MinValue means no date and blanks the picker. Any real change after
    ''' startup (first cleared) empties the grid, because CheckData judged the paid flags against
    ''' the old date.
    ''' </summary>
    Private Property ParamDay() As Date
        Get
            Return pDay
        End Get
        Set(ByVal value As Date)
            Dim chg As Boolean = Not Me.pDay.Equals(value)
            Me.pDay = value
            If Me.pDay.Equals(Date.MinValue) Then
                Me.LDateTimePicker1.Value = Nothing
            Else
                Me.LDateTimePicker1.Value = Me.pDay
            End If
            If chg AndAlso Not Me.first Then Call Me.InitData(ClearState.Data)
        End Set
    End Property
    ''' <summary>データプロパティ(商品自体)</summary>
    Private pSyohin As New SyohinClass
    ''' <summary>
    ''' Product category. Changing it after startup also resets the product code to 0, because the
    ''' product lookup uses category and code together, and it empties the grid.
    ''' </summary>
    Private Property ParamKubun() As Short
        Get
            Return pSyohin.Kubun
        End Get
        Set(ByVal value As Short)
            Dim chg As Boolean = (pSyohin.Kubun <> value)
            pSyohin.Kubun = value
            ' LTextBox1 shows the category as its Short number.
            Me.LTextBox1.Text = CType(pSyohin.Kubun, Short).ToString
            If chg AndAlso Not Me.first Then
                ParamSyohin = 0 '商品コード初期化
                Call Me.InitData(ClearState.Data)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Product code. On a change it looks the product up with GetSyohin under the current category,
    ''' or resets the product to defaults for code 0. It then refreshes the code box and the name
    ''' label; the # format shows 0 as an empty box. A change after startup empties the grid.
    ''' </summary>
    Private Property ParamSyohin() As Integer
        Get
            Return pSyohin.Code
        End Get
        Set(ByVal value As Integer)
            Dim chg As Boolean = (pSyohin.Code <> value)
            pSyohin.Code = value
            If chg Then
                Dim drw As DataRow = Nothing
                If pSyohin.Code <> 0 Then drw = GetSyohin(pSyohin.Kubun, pSyohin.Code, True)
                pSyohin.SetMember(drw) 'メンバセット
            End If
            Me.LTextBox2.Text = pSyohin.Code.ToString("#")
            Me.LabelD1.Text = pSyohin.Name
            If chg AndAlso Not Me.first Then Call Me.InitData(ClearState.Data)
        End Set
    End Property
#End Region

#Region "地代金額"
    ''' <summary>地代計算用消費税率</summary>
    Private Zeiritu As Decimal
    ''' <summary>地代金額</summary>
    Private clsTidai As List(Of TidaiClass)
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region "定数"
    ''' <summary>伝票情報固定項目列数</summary>
    Private Shared ReadOnly DispColumnCount As Integer = 11
#End Region

#Region "フォーム独自関数"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="load">画面起動フラグ</param>
    Private Sub Init(ByVal load As Boolean)
        ' With load True (called from Load) it trims the grid to the first DispColumnCount
        ' columns. With False (called from Shown) it resets all inputs and starts the tax-rate
        ' load, so the worker starts only once the form is visible.
        If load Then
            '画面制御情報取得
            '仕入No項目以降を削除(画面起動時)
            While LDGV.ColumnCount > DispColumnCount
                ' Columns are removed from the end, so earlier indexes stay stable; the loop stops
                ' when exactly 11 columns remain.
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While
        Else
            '初期表示
            Call Me.InitData(ClearState.All)
            'スレッド処理
            BackgroundMode = ENUM_BACKGROUND.GetBaseData
        End If
    End Sub
    ''' <summary>
    ''' 画面項目クリア(新規追加時データクリア)
    ''' </summary>
    ''' <param name="kub">クリア区分</param>
    Private Sub InitData(ByVal kub As ClearState)
        ' ClearState is compared by order. Values below Data also reset the date to SysDate and
        ' the category and code to 0. Data and every value below it empty the grid table.
        If kub < ClearState.Data Then
            ParamDay = SysDate() '仕入日付
            ParamKubun = 0 '商品区分
            ParamSyohin = 0 '商品コード(初期処理時のみ)
        End If
        If kub <= ClearState.Data Then
            ' Rows are cleared and accepted between GridSuspend and GridResume, so the grid
            ' repaints once. AcceptChanges leaves no pending deletions that a later RejectChanges
            ' could bring back.
            Me.LDGV.GridSuspend()
            Dim dt As DataTable = Me.DS.Tables(0)
            dt.Rows.Clear()
            dt.AcceptChanges()
            Me.LDGV.GridResume(False)
            '表示フラグクリア
            Me.getFlag = False
        End If
    End Sub
    ''' <summary>
    ''' DataTableへのデータセット
    ''' </summary>
    Private Sub SetGrid()
        ' Appends one table row per clsTidai entry, in list order, and writes 格納No as the 1-based
        ' list index. CheckInsert and SetGrid(no) use that column to map a grid row back to its
        ' entry. The AcceptChanges at the end makes these rows the baseline that a failed
        ' CreateData returns to through RejectChanges.
        If Me.clsTidai Is Nothing Then Return
        Me.LDGV.GridSuspend()
        For i As Integer = 0 To clsTidai.Count - 1
            Dim tdai As TidaiClass = clsTidai.Item(i)
            'データセット
            Dim drw As DataRow = Me.DS.Tables(0).NewRow
            drw.Item("農家顧客コード") = tdai.NoukaCode
            drw.Item("農家顧客名") = tdai.NoukaName
            drw.Item("金額") = tdai.TikaGaku
            drw.Item("備考") = tdai.Tekiyo
            drw.Item("圃場連番") = tdai.HojyoRenban
            drw.Item("耕地番号") = tdai.KotiBango
            drw.Item("地名") = tdai.Timei
            drw.Item("開始日") = tdai.DispDayStart
            drw.Item("終了日") = tdai.DispDayEnd
            ' Example: the third clsTidai entry gets 格納No 3, and it is found again as
            ' clsTidai.Item(3 - 1).
            drw.Item("格納No") = i + 1
            drw.Item("支払計算済み") = tdai.KeisanZumi
            Me.DS.Tables(0).Rows.Add(drw)
            tdai = Nothing
        Next
        Me.DS.Tables(0).AcceptChanges()
        Me.LDGV.GridResume(False)
    End Sub
    ''' <summary>
    ''' Called from ProgressChanged with the number of rows registered so far. It maps that count
    ''' through aryNo to a 格納No, finds the grid row with BS.Find, puts that entry's SiireNo into
    ''' 伝票番号 and unticks the row. Example: aryNo = {2, 5, 7} and no = 2 give 格納No 5, so the row with
    ''' 格納No 5 shows clsTidai(4).SiireNo. Out-of-range counts and rows that cannot be found are
    ''' ignored.
    ''' </summary>
    Private Sub SetGrid(ByVal no As Integer)
        If Me.clsTidai Is Nothing Then Return
        If no <= 0 OrElse no > Me.aryNo.Count Then Return
        Dim tlNo As Integer = aryNo(no - 1)
        If tlNo <= 0 OrElse tlNo > Me.clsTidai.Count Then Return
        'フィルタリング処理
        Dim rowindex As Integer = Me.BS.Find("格納No", tlNo)
        If rowindex < 0 Then Return
        Me.LDGV.GridSuspend()
        Dim drw As DataRow = DirectCast(Me.BS.Item(rowindex), DataRowView).Row
        If drw IsNot Nothing Then
            drw.Item("伝票番号") = DenNoToStr(Me.clsTidai.Item(tlNo - 1).SiireNo)
            '対象→OFF
            drw.Item("対象") = False
        End If
        Me.LDGV.GridResume(False)
    End Sub
    ''' <summary>
    ''' 起動パラメータによる呼出処理分け
    ''' </summary>
    Private Sub SelectWindow()
        ' Opens the product picker for the active input. The control number is taken from its name
        ' with LTextBox removed, so only LTextBox2 (product code) opens a dialog. The category
        ' typed in LTextBox1 must be a defined EnumSyohin value; otherwise focus returns to the
        ' input.
        Dim ctl As Control = Me.ActiveInput
        Dim intName As Integer = CType(StrToL(Replace(ctl.Name, "LTextBox", "")), Integer)
        Select Case intName
            Case 2 '商品CD
                Dim EnmKbn As CsBillFuncClass.EnumSyohin = CType(StrToL(Me.LTextBox1.Text), Short)
                Dim intCd As Integer = CType(StrToL(ctl.Text), Integer)
                If System.Enum.IsDefined(GetType(CsBillFuncClass.EnumSyohin), EnmKbn) Then
                    Dim dlgSyohin As New dlgSyohin With {.DispKubun = EnmKbn, .ActiveCode = intCd}
                    ' The dialog is shown modeless, so its result is handled later through
                    ' ClosedForm rather than here.
                    AddHandler dlgSyohin.FormClosed, New FormClosedEventHandler(AddressOf ClosedForm)
                    dlgSyohin.Show(Me)
                Else
                    ctl.Focus()
                End If
            Case Else
                ctl.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' 起動パラメータごとに処理を分ける
    ''' </summary>
    ''' <param name="dlg">Closedフォーム</param>
    Private Sub SelectWindowClosed(ByVal dlg As Form)
        ' Runs when the picker closes, and first removes the FormClosed handler that SelectWindow
        ' added. On OK from a dlgSelBase with a selected row, the 商品コード goes through ParamSyohin,
        ' which loads the product and empties the grid. OK moves focus to the next control; any
        ' other result puts focus back on the input. Activate then brings this form to the front.
        Dim ctl As Control = Me.ActiveInput
        RemoveHandler dlg.FormClosed, New FormClosedEventHandler(AddressOf ClosedForm)
        Dim ans As DialogResult = dlg.DialogResult
        Dim drw As DataRow
        Dim res As Integer = 0
        Dim intCd As Integer = 0
        ' Only dlgSelBase dialogs provide SelectData, so other dialog types never change the
        ' product.
        If ans = Windows.Forms.DialogResult.OK AndAlso TypeOf (dlg) Is dlgSelBase Then
            drw = DirectCast(dlg, dlgSelBase).SelectData
            If drw IsNot Nothing Then
                res = CType(StrToL(Replace(ctl.Name, "LTextBox", "")), Integer)
                Select Case res
                    Case 2 '商品CD
                        intCd = CType(drw.Item("商品コード"), Integer)
                        ParamSyohin = intCd
                    Case Else
                End Select
            End If
        End If
        If ans = Windows.Forms.DialogResult.OK Then
            Me.SelectNextControl(ctl, True, True, True, True)
        Else
            ctl.Select()
        End If
        Me.Activate()
    End Sub
#End Region

#Region "ボタンイベント"
    ''' <summary>
    ''' データ確認処理(存在する商品コードかを確認する。)
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub InvokeCheckData(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs on the UI thread through BeginInvoke from the grid's Enter event. It starts
        ' CheckData only when CheckInput finds both a date and a product, then moves focus off the
        ' grid while the fetch runs.
        If Me.CheckInput() = RetCode.Success Then
            Me.BackgroundMode = ENUM_BACKGROUND.CheckData
            Me.FocusInput.Focus()
        End If
    End Sub
#End Region

#Region "基底関数オーバーライド"
    ''' <summary>
    ''' 入力チェック関数
    ''' </summary>
    ''' <returns>チェック結果</returns>
    Private Function CheckInput() As RetCode
        ' Checks that a date and a product are set. Every missing item is listed in one warning,
        ' and focus goes to the first missing field: the date picker first, then the category box
        ' for a missing product.
        Dim ret As RetCode = RetCode.Success
        Dim resMsg As New List(Of String)
        Dim focusCtl As Control = Nothing
        If Me.ParamDay.Equals(Date.MinValue) Then
            ret = RetCode.Err
            resMsg.Add("仕入日付を指定して下さい。")
            If focusCtl Is Nothing Then focusCtl = Me.LDateTimePicker1
        End If
        If Me.ParamSyohin = 0 Then
            ret = RetCode.Err
            resMsg.Add("商品を指定して下さい。")
            If focusCtl Is Nothing Then focusCtl = Me.LTextBox1
        End If
        If resMsg.Count > 0 Then Call MesDisp(MesKubun.Warning, String.Join(vbCrLf, resMsg.ToArray), "入力エラー")
        If ret <> RetCode.Success Then
            If focusCtl IsNot Nothing Then focusCtl.Focus() Else Me.FocusInput.Focus()
        End If
        Return ret
    End Function
    ''' <summary>
    ''' 新規登録処理対象データチェック関数
    ''' </summary>
    ''' <returns>チェック結果</returns>
    Private Function CheckInsert() As RetCode
        ' Rebuilds aryNo from the ticked rows in binding-source order, storing each row's 格納No. A
        ' ticked entry already marked KeisanZumi stops the scan and rejects the whole run, and
        ' ButtonClicked then does not use the partly built aryNo. With nothing ticked it warns.
        ' Otherwise it asks for confirmation and returns Abort for any answer but Yes.
        Dim ret As RetCode = RetCode.Success
        Dim resMsg As New List(Of String)

        '一覧取得項目チェック
        If Me.aryNo Is Nothing Then
            Me.aryNo = New List(Of Integer)
        Else
            Me.aryNo.Clear()
        End If
        Dim drw As DataRow
        Dim i As Integer
        For r As Integer = 0 To Me.BS.Count - 1
            drw = DirectCast(Me.BS.Item(r), DataRowView).Row
            If drw IsNot Nothing Then
                If CType(drw.Item("対象"), Boolean) Then
                    i = CType(drw.Item("格納No"), Integer)
                    ' A 格納No outside 1..clsTidai.Count is skipped without a message.
                    If i > 0 AndAlso i <= Me.clsTidai.Count Then
                        If Me.clsTidai.Item(i - 1).KeisanZumi Then
                            ret = RetCode.Err
                            resMsg.Add("支払計算済みデータが含まれているため、実行出来ません。")
                            Exit For
                        Else
                            aryNo.Add(i)
                        End If
                    End If
                End If
            End If
        Next
        If ret = RetCode.Success AndAlso aryNo.Count <= 0 Then
            ret = RetCode.Err
            resMsg.Add("対象データを指定して下さい。")
        End If

        If resMsg.Count > 0 Then
            Call MesDisp(MesKubun.Warning, String.Join(vbCrLf, resMsg.ToArray), "入力エラー")
        Else
            If MesDisp(MesKubun.QuesYes, "一括登録を実行しますか？", "実行確認") <> Windows.Forms.DialogResult.Yes Then ret = RetCode.Abort
        End If
        If ret <> RetCode.Success Then
            '異常終了時フォーカスセット
            Me.FocusInput.Focus()
        End If

        Return ret
    End Function
    ''' <summary>
    ''' ボタン活性化関数
    ''' </summary>
    Protected Overrides Sub ButtonSet()

        ' The three list-dependent buttons are enabled only while the grid has rows.
        If Me.BS.Count > 0 Then
            Me.Button6.Enabled = True
            Me.Button7.Enabled = True
            Me.Button1.Enabled = True
        Else
            Me.Button6.Enabled = False
            Me.Button7.Enabled = False
            Me.Button1.Enabled = False
        End If

        ' While Button8 reads 選択, it is enabled only when an input is active and carries the Tag
        ' S.
        If Me.Button8.Text = "選択" Then
            'データ一覧から表示している場合は無効
            If Me.ActiveInput Is Nothing Then
                Me.Button8.Enabled = False
            Else
                If Me.ActiveInput.Tag = "S" Then
                    Me.Button8.Enabled = True
                Else
                    Me.Button8.Enabled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' ×ボタン以外のボタンクリック時の処理
    ''' </summary>
    ''' <param name="btn">クリックされたボタン</param>
    Protected Overrides Sub ButtonClicked(ByVal btn As System.Windows.Forms.Button)
        ' Clicks are ignored while a background job runs. The action is chosen by the button
        ' caption with line breaks removed, and a Nothing button is treated like 終了.
        If Me.Progress Then Return

        Dim term As String
        If btn IsNot Nothing Then
            btn.Focus()
            term = Replace(btn.Text, vbCrLf, "")
        Else
            term = ""
        End If
        Select Case term
            Case "", "終了"
                Me.Close()
            Case "一括登録"
                ' Validate runs the pending Validating handlers first. If one of them moved focus
                ' away from the button, for example after an input error, ActiveControl is no
                ' longer the button and the action is skipped.
                Call Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    If Me.CheckInsert = RetCode.Success Then
                        ' Scroll offset and cursor are saved here so RunWorkerCompleted can
                        ' restore them after the grid rows are edited or rolled back.
                        posTop = Me.LDGV.FirstDisplayedScrollingRowIndex
                        posCurrent = Me.BS.Position
                        Me.BackgroundMode = ENUM_BACKGROUND.CreateData
                        Me.FocusInput.Focus()
                    End If
                End If
            Case "全選択", "全選択解除"
                Call Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    If Me.BS.Count > 0 Then
                        ' Sets 対象 on every table row, including rows not on screen, then puts the
                        ' earlier scroll offset and current row back.
                        Dim bln As Boolean = CBool(IIf(term = "全選択", True, False))
                        Dim scroll As Integer = LDGV.FirstDisplayedScrollingRowIndex
                        Dim pos As Integer = BS.Position
                        Me.LDGV.GridSuspend()
                        For Each drw As DataRow In Me.DS.Tables(0).Rows
                            drw.Item("対象") = bln
                        Next
                        Me.LDGV.GridResume(False)
                        Me.LDGV.FirstDisplayedScrollingRowIndex = scroll
                        BS.Position = pos
                    End If
                    Me.ActiveInput.Focus()
                End If
            Case "選択"
                Call Me.Validate()
                If Me.ActiveControl.Equals(btn) Then
                    Call Me.SelectWindow()
                End If
            Case Else
        End Select
    End Sub
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' 選択ダイアログクローズイベント
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub ClosedForm(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Shared FormClosed handler for the picker dialogs; it forwards the dialog to
        ' SelectWindowClosed.
        Dim dlg As Form = CType(sender, Form)
        If dlg IsNot Nothing Then Call Me.SelectWindowClosed(dlg)
    End Sub
    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load only adjusts the grid columns; no data is read until Shown.
        Call Init(True)
    End Sub
    ''' <summary>
    ''' フォームシェイプイベント
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub frm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown resets the inputs and starts the tax-rate load once the form is on screen.
        Call Init(False)
    End Sub
#End Region

#Region "地代情報一覧"
    ''' <summary>
    ''' 一覧表の初期処理
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDGV.Enter
        ' Entering the grid starts the fetch only once. getFlag is set after a fetch and cleared
        ' whenever an input changes, and BeginInvoke defers the work until the Enter event has
        ' finished.
        If Me.Progress OrElse Me.getFlag Then Exit Sub
        Me.BeginInvoke(New EventHandler(AddressOf InvokeCheckData), New Object() {Me, Nothing})
    End Sub
    ''' <summary>
    ''' チェックボックスセルクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LDGV.CellClick
        ' A click on any checkbox column flips 対象 directly on the underlying DataRow. Header
        ' clicks (row -1) and rows past the list are ignored.
        Dim col As Integer = e.ColumnIndex
        Dim row As Integer = e.RowIndex
        If row < 0 OrElse row >= Me.BS.Count Then Exit Sub
        If TypeOf (Me.LDGV.Columns(col)) Is DataGridViewCheckBoxColumn Then
            Dim drw As DataRow = DirectCast(Me.BS.Item(row), DataRowView).Row
            If drw Is Nothing Then Exit Sub
            Dim onoff As Boolean = CBool(drw.Item("対象"))
            drw.Item("対象") = Not onoff
        End If
    End Sub
    ''' <summary>
    ''' 一覧作成時処理
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridView_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles LDGV.DataBindingComplete
        ' After each bind, rows whose entry is already paid (支払計算済み) get the ForeColorIreg text
        ' colour. Other rows are reset to Color.Empty, so the colour follows the current data
        ' after every rebind.
        For r As Integer = 0 To Me.BS.Count - 1
            If CBool(DirectCast(Me.BS.Item(r), DataRowView).Row.Item("支払計算済み")) Then
                Me.LDGV.Rows(r).DefaultCellStyle.ForeColor = ForeColorIreg
                Me.LDGV.Rows(r).DefaultCellStyle.SelectionForeColor = ForeColorIreg
            Else
                Me.LDGV.Rows(r).DefaultCellStyle.ForeColor = Color.Empty
                Me.LDGV.Rows(r).DefaultCellStyle.SelectionForeColor = Color.Empty
            End If
        Next
    End Sub
#End Region

#Region "フォーカス移動時入力チェック関数&セットイベント(Validating&Validated)"
    ''' <summary>
    ''' 日付入力チェック&セットイベント
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">キャンセルイベント</param>
    Private Sub DateTimePicker_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LDateTimePicker1.Validating
        ' Ignored during startup and background work. A cleared picker (Value Nothing) becomes
        ' Date.MinValue, which CheckInput reports as a missing date.
        If Me.first OrElse Me.Progress Then Exit Sub
        Dim dateTimePick As LDateTimePicker = CType(sender, LDateTimePicker)
        Dim intName As Integer = CType(StrToL(Replace(dateTimePick.Name, "LDateTimePicker", "")), Integer)
        Select Case intName
            Case 1 '仕入日付
                If dateTimePick.Value Is Nothing Then
                    Me.ParamDay = Date.MinValue
                Else
                    Me.ParamDay = CType(dateTimePick.Value, Date)
                End If
            Case Else
        End Select

    End Sub
    ''' <summary>
    ''' テキストボックス入力チェック&セットイベント
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">キャンセルイベント</param>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                                            Handles LTextBox1.Validating, LTextBox2.Validating
        ' When the box reports an ErrorMessage, the warning is shown and focus stays in the box.
        ' Otherwise the value goes into ParamKubun or ParamSyohin according to the number in the
        ' control name. During background work nothing is applied, so the parameters cannot change
        ' under a running job.
        If Me.first Then Exit Sub
        Dim txt As LTextBox = CType(sender, LTextBox)
        If txt.ErrorMessage <> "" Then
            If Not Me.Progress Then MesDisp(MesKubun.Warning, txt.ErrorMessage, "入力エラー")
            txt.Focus()
        Else
            If Not Me.Progress Then
                Dim intName As Integer = CType(StrToL(Replace(txt.Name, "LTextBox", "")), Integer)
                Select Case intName
                    Case 1 '商品区分
                        Dim intKubun As Short = CType(StrToL(txt.Text), Short)
                        Me.ParamKubun = intKubun
                    Case 2 '商品コード
                        Dim intCode As Integer = CType(StrToL(txt.Text), Integer)
                        Me.ParamSyohin = intCode
                    Case Else
                End Select
            End If
        End If
    End Sub
#End Region

#Region "バックグラウンドワーカー関数（イベントハンドラ)"
    ''' <summary>
    ''' バックグラウンド処理
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, _
            ByVal e As System.ComponentModel.DoWorkEventArgs) _
            Handles BW.DoWork
        ' Runs on the worker thread and dispatches on BackgroundMode. GetBase, CheckData and
        ' CreateData return a CsBillException as the result. PutStock returns nothing and writes
        ' its own log lines.
        Dim myBW As System.ComponentModel.BackgroundWorker = _
            CType(sender, System.ComponentModel.BackgroundWorker)
        Select Case Me.BackgroundMode
            Case ENUM_BACKGROUND.GetBaseData
                e.Result = Me.GetBase()
            Case ENUM_BACKGROUND.CheckData
                e.Result = Me.CheckData()
            Case ENUM_BACKGROUND.CreateData
                e.Result = Me.CreateData(myBW)
            Case ENUM_BACKGROUND.InsertStockIO
                Call PutStock(myBW)
            Case Else
        End Select
        Return
    End Sub
    ''' <summary>
    ''' バックグラウンド処理中(処理進捗表示)
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub BackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BW.ProgressChanged
        ' e.ProgressPercentage carries the number of rows done, not a percentage. In CreateData
        ' mode it updates that row in the grid through SetGrid. In both registration modes the
        ' label then shows the next row: after 1 of 3 it reads (2/3). When the count reaches
        ' aryNo.Count the label is left unchanged.
        Dim val As Integer = e.ProgressPercentage
        If Me.BackgroundMode = ENUM_BACKGROUND.CreateData Then Me.SetGrid(val)
        If val < Me.aryNo.Count Then
            Me.LabelMsg.Text = String.Format("ただいま登録中です({0}/{1})", val + 1, Me.aryNo.Count)
            Me.Progress = True
        End If
    End Sub
    ''' <summary>
    ''' バックグラウンド処理完了時
    ''' </summary>
    ''' <param name="sender">イベント発行オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' Runs on the UI thread after each job. A thrown exception is logged and shown; otherwise
        ' the mode decides the follow-up. The job name in both texts is the Alias of the current
        ' mode, for example 一括登録 for CreateData, and the log line also carries the stack trace.
        Dim thname As String = GetAlias(GetType(ENUM_BACKGROUND), Me.BackgroundMode)
        Dim wrn As Boolean = False
        If e.Error IsNot Nothing Then
            Dim msg As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", thname, vbCrLf, e.Error.GetType.ToString, e.Error.Message)
            Dim lst As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", thname, e.Error.GetType.ToString, e.Error.Message, vbCrLf, e.Error.StackTrace)
            '例外が発生していた時
            MesLogPut(-1, lst, msg, thname)
        Else
            Dim exc As CsBillException
            'バックグラウンド処理後処理
            Select Case Me.BackgroundMode
                Case ENUM_BACKGROUND.GetBaseData
                    ' A failed tax-rate load sets wrn, and the form closes after the mode is
                    ' reset. Success clears first, which lets the parameter setters empty the grid
                    ' on later changes.
                    If e.Result Is Nothing Then Exit Select
                    exc = CType(e.Result, CsBillException)
                    MesLogPut(exc.ResCode, exc.LogString, exc.Message, thname)
                    If exc.ResCode = RetCode.Success Then
                        first = False
                        Me.LDateTimePicker1.Focus()
                    Else
                        'コード設定エラー
                        wrn = True
                    End If
                Case ENUM_BACKGROUND.CheckData
                    If e.Result Is Nothing Then Exit Select
                    ' The grid is filled even when CheckData returned Abort for paid farmers.
                    ' Those rows appear coloured, and CheckInsert refuses the run if any of them
                    ' is ticked.
                    Call Me.SetGrid()
                    Me.getFlag = True
                    If BS.Count > 0 Then
                        Me.BS.Position = 0
                        Me.LDGV.Focus()
                    End If
                    Me.ButtonSet()
                    exc = CType(e.Result, CsBillException)
                    MesLogPut(exc.ResCode, exc.LogString, exc.Message, thname)
                Case ENUM_BACKGROUND.CreateData
                    If e.Result IsNot Nothing Then
                        exc = CType(e.Result, CsBillException)
                        MesLogPut(exc.ResCode, exc.LogString, exc.Message, thname)
                        If exc.ResCode = RetCode.Success Then
                            ' On success the grid edits made during progress (伝票番号 and unticked
                            ' rows) are kept as the new baseline.
                            Me.DS.Tables(0).AcceptChanges()
                            Me.LDGV.FirstDisplayedScrollingRowIndex = posTop
                            Me.BS.Position = posCurrent
                            ' Setting InsertStockIO starts PutStock at once. Exit Sub skips the
                            ' reset to None at the end, so the new mode stays in force.
                            Me.BackgroundMode = ENUM_BACKGROUND.InsertStockIO
                            Exit Sub
                        End If
                    End If
                    ' Reached on a failure or a missing result. RejectChanges returns the rows to
                    ' the state SetGrid accepted, which matches the rolled-back transaction.
                    Me.DS.Tables(0).RejectChanges()
                    Me.LDGV.FirstDisplayedScrollingRowIndex = posTop
                    Me.BS.Position = posCurrent
                    Me.LDGV.Focus()
                Case ENUM_BACKGROUND.InsertStockIO
                    ' PutStock passes no result to check here; its per-row outcomes are written to
                    ' the log through LogPut.
                    MesDisp(MesKubun.Info, "終了しました。", "一括登録終了")
                    Me.LDGV.Focus()
                Case Else
            End Select
        End If
        ' Every path except a successful CreateData ends here, which turns Progress off.
        Me.BackgroundMode = ENUM_BACKGROUND.None '処理区分初期化
        If wrn Then
            'コード設定エラー時は閉じる
            Call Me.InvokeClose()
        End If
    End Sub
#End Region

#Region "バックグラウンド処理関数"
    ''' <summary>
    ''' 初期処理(消費税の取得)
    ''' </summary>
    ''' <returns>処理結果</returns>
    Private Function GetBase() As CsBillException
        ' Loads every tax-rate entry into the shared datZei. If it is still Nothing afterwards,
        ' the result is Exception, which makes RunWorkerCompleted close the form.
        Dim ret As RetCode = RetCode.Success
        Dim lst As String = ""
        Dim msg As String = ""
        Dim ecp As Exception = Nothing
        Call GetAllShohiZei(datZei)
        If datZei Is Nothing Then
            ret = RetCode.Exception
            msg = "基本情報取得に失敗しました。(消費税取得失敗)"
            lst = "GetBase Error:消費税取得失敗"
        End If
        Return New CsBillException(ret, msg, lst, ecp)
    End Function
    ''' <summary>
    ''' データ期間チェック
    ''' </summary>
    ''' <returns>チェック結果</returns>
    Private Function CheckData() As CsBillException
        'データ存在チェック
        Zeiritu = FindZeiritu(datZei, Me.ParamDay, True)

        ' Zeiritu has just been looked up in datZei for ParamDay, and CreateData later sends it as
        ' @p_消費税率. A date change empties the grid, so a new fetch and a new rate are needed before
        ' any row can be ticked again.
        Dim ret As RetCode = RetCode.Success
        Dim lst As String = ""
        Dim msg As String = ""
        Dim ecp As Exception = Nothing
        ' tblName tracks the current stage, T_TO_DY while reading the ledger and T12 while
        ' checking payments, so error handling and the log suffix name the right table.
        Dim tblName As String = "T_TO_DY"
        Dim lastNo As Integer
        Dim tidchk As Boolean
        Dim objdr As Object
        Dim chkCount As Integer = 0
        '仕入対象データの取得(地代データ条件取得)
        If Me.clsTidai Is Nothing Then
            Me.clsTidai = New List(Of TidaiClass)
        Else
            Me.clsTidai.Clear()
        End If
        Dim argsList As New List(Of String)
        '既存データ
        argsList.Add("(M.[NID] is not NULL)")
        '検索文字列設定
        Dim argsWhere As String = ""
        ' With its single condition the filter becomes where (M.[NID] is not NULL), which keeps
        ' only ledger rows that have a farmer code.
        If argsList.Count > 0 Then argsWhere = " where " & String.Join(" and ", argsList.ToArray)
        Try
            'DB接続
            Using cn As New SqlConnection(MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    'コマンド作成
                    Using cmd As New SqlCommand
                        cmd.Connection = cn
                        cmd.CommandType = CommandType.Text
                        ' SQLSetString runs as a separate statement before the select. Ordering by
                        ' NID first keeps each farmer's rows together, which the paid check below
                        ' relies on to run one count per farmer.
                        cmd.CommandText = String.Format("{0}; " & _
                            "select " & _
                                " M.[NID]" & _
                                ", M.[農家名]" & _
                                ", M.[JAN]" & _
                                ", M.[仕入れ取引]" & _
                                ", M.[端数処理]" & _
                                ", M.[ROW]" & _
                                ", M.[耕地番号]" & _
                                ", M.[圃場コード]" & _
                                ", M.[地名]" & _
                                ", M.[地籍面積]" & _
                                ", M.[金額]" & _
                                ", M.[10a単価]" & _
                                ", M.[開始日]" & _
                                ", M.[終了日]" & _
                            " from [uf_土地支払い台帳](@pid) as M{1}" & _
                            " order by M.[NID], M.[耕地番号], M.[ROW], M.[販売顧客] DESC;", _
                                SQLSetString, argsWhere)
                        '引数設定
                        cmd.Parameters.Add("@pid", SqlDbType.Int).Value = MyXMLData.DataBlockNo

                        'DB処理実行
                        Using sdr As SqlDataReader = cmd.ExecuteReader()
                            Try
                                If sdr.HasRows Then
                                    Dim idx As Integer
                                    Dim tdai As TidaiClass
                                    ' Columns are read by position, so idx must follow the select
                                    ' list exactly: 0 NID, 1 name, 2 JAN, 3 cash class, 4
                                    ' rounding, 5 ROW, 6 field number, 7 field code, 8 place name,
                                    ' 9 area, 10 amount, 11 the 10a price, 12 start, 13 end.
                                    ' Adding or reordering a selected column means changing this
                                    ' block.
                                    While sdr.Read()
                                        tdai = New TidaiClass
                                        idx = 0
                                        With tdai
                                            '農家コード
                                            .NoukaCode = sdr.GetInt32(idx)
                                            idx += 1
                                            '農家名
                                            .NoukaName = RTrim(sdr.GetString(idx))
                                            idx += 1
                                            '農家JAN
                                            If Not sdr.IsDBNull(idx) Then .NoukaJAN = sdr.GetString(idx)
                                            idx += 1
                                            '仕入時現金取引区分
                                            If Not sdr.IsDBNull(idx) Then .SiireTorihiki = CType(sdr.GetInt32(idx), Short)
                                            idx += 1
                                            '支払端数処理区分(0:四捨五入 1:切捨て 2:切上げ)
                                            If Not sdr.IsDBNull(idx) Then .Hasuu = CType(sdr.GetInt32(idx), Short)
                                            idx += 1
                                            '圃場連番
                                            .HojyoRenban = sdr.GetInt32(idx)
                                            idx += 1
                                            '耕地番号(Null=0)
                                            If Not sdr.IsDBNull(idx) Then .KotiBango = sdr.GetInt32(idx)
                                            idx += 1
                                            '圃場コード
                                            If Not sdr.IsDBNull(idx) Then .HojyoCode = RTrim(sdr.GetString(idx))
                                            idx += 1
                                            '地名(登記上)
                                            If Not sdr.IsDBNull(idx) Then .Timei = RTrim(sdr.GetString(idx))
                                            idx += 1
                                            '面積
                                            If Not sdr.IsDBNull(idx) Then .Menseki = RTrim(sdr.GetString(idx))
                                            idx += 1
                                            '金額
                                            If Not sdr.IsDBNull(idx) Then .Tika = RTrim(sdr.GetString(idx)) : .TikaGaku = CType(StrToL(.Tika), Integer)
                                            idx += 1
                                            '耕作料金
                                            If Not sdr.IsDBNull(idx) Then .KosakuRyokin = sdr.GetDecimal(idx)
                                            idx += 1
                                            '開始日
                                            If Not sdr.IsDBNull(idx) Then .DayStart = sdr.GetDateTime(idx)
                                            idx += 1
                                            '終了日
                                            If Not sdr.IsDBNull(idx) Then .DayEnd = sdr.GetDateTime(idx)
                                            idx += 1
                                        End With
                                        Me.clsTidai.Add(tdai)
                                    End While
                                End If
                            Finally
                                sdr.Close()
                            End Try
                        End Using
                    End Using
                    ' An empty ledger gives NoData. Otherwise the success is logged at once and
                    ' lst is cleared, so only a later error produces a final log line.
                    If Me.clsTidai.Count <= 0 Then
                        ret = RetCode.NoData
                        msg = "対象の地代データはありませんでした。"
                        lst = String.Format("GetTidai Error: データなし")
                    Else
                        lst = String.Format("GetTidai Success: [{0}]件: BLCNO=[{1}]", Me.clsTidai.Count, MyXMLData.DataBlockNo)
                        Call LogPut("地代一括仕入", "<一括取得>" & lst)
                        lst = ""
                        tblName = "T12"
                        Using cmd As New SqlCommand
                            cmd.Connection = cn
                            cmd.CommandType = CommandType.Text
                            ' One count command is reused for every farmer: @nid changes per
                            ' farmer and @day is the purchase date. Any 支払 row for that farmer
                            ' that ends on or after the date counts as already paid.
                            cmd.CommandText = String.Format("{0}; select COUNT(*) from [T12_支払] where [農家顧客コード]=@nid and [終了日]>=@day;", SQLSetString)
                            With cmd.Parameters
                                '引数設定
                                .Add("@nid", SqlDbType.Int).Value = DBNull.Value
                                .Add("@day", SqlDbType.Date).Value = Me.ParamDay '日付
                            End With
                            ' lastNo starts at -1 so the first farmer is queried. Because rows are
                            ' ordered by NID, later entries of the same farmer reuse tidchk.
                            ' Example: codes 10, 10, 12 run two queries; if farmer 10 has a count
                            ' of 2, both of its entries get KeisanZumi, while farmer 12 is judged
                            ' by its own count.
                            lastNo = -1
                            tidchk = False
                            For Each tid As TidaiClass In Me.clsTidai
                                If lastNo <> tid.NoukaCode Then
                                    lastNo = tid.NoukaCode
                                    tidchk = False
                                    cmd.Parameters("@nid").Value = lastNo
                                    objdr = cmd.ExecuteScalar
                                    ' A null, zero or negative count leaves the farmer unflagged.
                                    If objdr IsNot Nothing AndAlso Not objdr.Equals(DBNull.Value) AndAlso CType(StrToL(objdr.ToString), Integer) > 0 Then
                                        '各締め日付に含まれる場合
                                        tidchk = True '条件に合致
                                        ' A paid farmer sets Abort but does not stop the loop.
                                        ' Every entry still gets its flag, and chkCount counts all
                                        ' flagged entries for the log.
                                        ret = RetCode.Abort
                                        msg = "支払計算済みの農家顧客がありました。" & vbCrLf & _
                                            "支払計算済みのデータは、登録出来ません。"
                                        lst = String.Format("GetTidai Error: 支払計算済みあり")
                                    End If
                                End If
                                tid.KeisanZumi = tidchk
                                If tidchk Then chkCount += 1
                            Next
                        End Using
                    End If
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            ' DBError turns the exception into a result code and supplies the log and message
            ' text, using tblName for the stage that failed.
            ret = CType(DBError(ex, tblName, lst, msg), RetCode)
            lst += vbCrLf
            ecp = ex
        Catch ex As Exception
            ret = CType(DBError(ex, tblName, lst, msg), RetCode)
            lst += vbCrLf
            ecp = ex
        End Try
        ' The log line gets a suffix by case. Abort adds the flagged count over the total, for
        ' example [2]件/[5]件中. Any other outcome that left log text adds the last farmer queried
        ' when at the T12 stage, and the data block number otherwise.
        If Not String.IsNullOrEmpty(lst) Then
            If ret = RetCode.Abort Then
                lst = String.Format("{0}: [{1}]件/[{2}]件中", lst, chkCount, Me.clsTidai.Count)
            Else
                If tblName = "T12" Then
                    lst = String.Format("{0}: 農家顧客=[{1}]", lst, lastNo)
                Else
                    lst = String.Format("{0}: BLCNO=[{1}]", lst, MyXMLData.DataBlockNo)
                End If
            End If
        End If
        Return New CsBillException(ret, msg, lst, ecp)
    End Function
    ''' <summary>
    ''' 新規登録処理
    ''' </summary>
    ''' <param name="bgw">進捗状況表示を行うワーカー</param>
    ''' <returns>処理結果</returns>
    Private Function CreateData(ByVal bgw As System.ComponentModel.BackgroundWorker) As CsBillException
        ' Registers one purchase per aryNo entry through sp_T10_仕入登録 inside a single transaction,
        ' so either every ticked row is stored or none is.
        Dim ret As RetCode = RetCode.Success
        Dim lst As String = ""
        Dim msg As String = ""
        Dim ecp As Exception = Nothing

        '基本情報取得
        Dim tblName As String = "T10"
        Dim term As SPSyori = SPSyori.SinkiTouroku
        Dim stxt As String = GetAlias(GetType(SPSyori), term)
        Dim tidai As TidaiClass

        'セーブ情報表示
        Dim i As Integer = 0
        ' The start of the run is logged with the date and product before connecting.
        lst = String.Format("開始: 仕入日付=[{0:yyyy/MM/dd}], 商品=[{1}-{2}]", Me.ParamDay, Me.ParamKubun, Me.ParamSyohin)
        Call LogPut("地代一括仕入", "<一括登録>" & lst)
        lst = ""
        'セーブ処理実行
        Try
            'DB接続
            Using cn As New SqlConnection(MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using trn As SqlTransaction = cn.BeginTransaction("TidaiInsert")
                        'コマンド作成
                        Using cmd As New SqlCommand
                            cmd.Connection = cn
                            cmd.Transaction = trn
                            cmd.CommandType = CommandType.StoredProcedure
                            ' Parameters shared by all rows (operator, date, product, tax rate,
                            ' quantity 1, zero tax amount) are set once; only the farmer-specific
                            ' ones change inside the loop.
                            cmd.CommandText = "sp_T10_仕入登録"
                            'パラメータへの値格納
                            With cmd.Parameters
                                .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CType(term, Short)
                                .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = MyXMLData.OpereCode
                                ' @p_Ｎｏ is InputOutput: it is sent as DBNull and read back after
                                ' execution as the new purchase number.
                                .Add(New SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                .Add("@p_日付", SqlDbType.Date).Value = Me.ParamDay '日付
                                .Add("@p_取引先ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                .Add("@p_口座ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                .Add("@p_社員ＪＡＮ", SqlDbType.NVarChar, 20).Value = MyXMLData.OpereJAN
                                .Add("@p_商品ＪＡＮ", SqlDbType.NVarChar, 20).Value = Me.pSyohin.JAN
                                .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                .Add("@p_現金区分", SqlDbType.SmallInt).Value = DBNull.Value
                                .Add("@p_口座コード", SqlDbType.Int).Value = DBNull.Value
                                .Add("@p_消費税率", SqlDbType.Decimal).Value = Zeiritu
                                .Add("@p_区分コード", SqlDbType.SmallInt).Value = Me.ParamKubun
                                .Add("@p_商品コード", SqlDbType.Int).Value = Me.ParamSyohin
                                .Add("@p_商品名", SqlDbType.NVarChar, 30).Value = Me.pSyohin.Name
                                .Add("@p_商品区分名", SqlDbType.NVarChar, 30).Value = Me.pSyohin.KubunName
                                .Add("@p_単位", SqlDbType.NVarChar, 10).Value = Me.pSyohin.Tani
                                .Add("@p_単価", SqlDbType.Decimal).Value = DBNull.Value
                                .Add("@p_数量", SqlDbType.Int).Value = 1
                                .Add("@p_金額", SqlDbType.Int).Value = DBNull.Value
                                .Add("@p_消費税区分", SqlDbType.SmallInt).Value = CShort(0)
                                .Add("@p_本体単価", SqlDbType.Decimal).Value = DBNull.Value
                                .Add("@p_消費税額", SqlDbType.Decimal).Value = 0D
                                .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = CShort(0)
                                .Add("@p_伝票番号", SqlDbType.Int).Value = DBNull.Value
                                ' The procedure's return value is captured here, and DBError maps
                                ' it to a RetCode after each call.
                                .Add(New SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                            End With
                            ' Each pass takes the clsTidai entry named by aryNo (1-based) and
                            ' sends its JAN, farmer code, cash class, amount and Tekiyo remark.
                            ' The same TikaGaku goes into 単価, 金額 and 本体単価 because the quantity is
                            ' 1.
                            For i = 0 To Me.aryNo.Count - 1
                                tidai = Me.clsTidai.Item(Me.aryNo(i) - 1) '農家データ
                                With cmd
                                    '引数への値設定
                                    .Parameters("@p_Ｎｏ").Value = DBNull.Value
                                    .Parameters("@p_取引先ＪＡＮ").Value = tidai.NoukaJAN '取引先ＪＡＮ
                                    .Parameters("@p_農家顧客コード").Value = tidai.NoukaCode '取引先コード
                                    .Parameters("@p_現金区分").Value = CType(tidai.SiireTorihiki, Short)
                                    .Parameters("@p_単価").Value = tidai.TikaGaku
                                    .Parameters("@p_金額").Value = tidai.TikaGaku
                                    .Parameters("@p_本体単価").Value = tidai.TikaGaku
                                    .Parameters("@p_摘要").Value = tidai.Tekiyo
                                    .ExecuteNonQuery()
                                    ret = CType(DBError(CType(.Parameters("@p_RetValue").Value, Integer), tblName, lst, msg), RetCode)
                                    If ret = RetCode.Success Then
                                        'Ｎｏ設定
                                        tidai.SiireNo = CType(.Parameters("@p_Ｎｏ").Value, Integer)
                                        lst = String.Format("DataPut-Success({0})", tblName)
                                    End If
                                End With
                                If Not String.IsNullOrEmpty(lst) Then
                                    lst = String.Format("{0}: No=[{1}]: {2}処理", lst, tidai.SiireNo, stxt)
                                    Call LogPut("地代一括仕入", "<一括登録>" & lst)
                                    lst = ""
                                End If
                                If ret <> RetCode.Success Then
                                    Exit For
                                Else
                                    ' Progress is reported as the count done (i + 1) only after a
                                    ' success, and ProgressChanged maps that count back to
                                    ' aryNo(i).
                                    Call bgw.ReportProgress(i + 1)
                                End If
                            Next
                        End Using
                        ' Commit happens once, after the loop. A failure at any row rolls back the
                        ' rows already inserted, and the first non-success already ended the loop.
                        If ret = RetCode.Success Then
                            trn.Commit()
                        Else
                            trn.Rollback()
                        End If
                    End Using
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            ret = CType(DBError(ex, tblName, lst, msg), RetCode)
            lst += vbCrLf
            ecp = ex
        Catch ex As Exception
            ret = CType(DBError(ex, tblName, lst, msg), RetCode)
            lst += vbCrLf
            ecp = ex
        End Try
        Return New CsBillException(ret, msg, lst, ecp)
    End Function
    ''' <summary>
    ''' StockIO処理
    ''' </summary>
    ''' <param name="bgw">進捗状況表示を行うワーカー</param>
    Private Sub PutStock(ByVal bgw As System.ComponentModel.BackgroundWorker)
        ' For each ticked entry, posts one stock movement through CsBillStockIO and then writes
        ' the returned slip number into that entry's T10_仕入 row. Unlike CreateData, rows are
        ' independent: a row whose StockIO step fails is logged and the loop moves on, and each
        ' 伝票番号 update has its own transaction.
        Dim ret As RetCode = RetCode.Success
        Dim lst As String = ""
        Dim msg As String = ""

        'StockIO処理
        Dim term As SPSyori = SPSyori.SinkiTouroku
        Dim stxt As String = GetAlias(GetType(SPSyori), term)
        Dim stockKub As EnumStockIOKubun = EnumStockIOKubun.Siire
        Dim tblName As String = "T10"
        Dim tidai As TidaiClass = Nothing
        Dim idx As Integer = 0

        Try
            '仕入StockIO
            Using StockIO As New CsBillStockIOData
                ' The same StockIO data object is reused on every pass; DenNo and ZaikoTable are
                ' reset at the start of each pass so no row or slip number carries over.
                Dim SIO As CsBillStockIO = CsBillStockIO.Instance
                StockIO.Kubun = stockKub

                For idx = 0 To aryNo.Count - 1
                    tidai = clsTidai(aryNo(idx) - 1)

                    StockIO.DenNo = 0
                    StockIO.ZaikoTable.Rows.Clear()
                    ' Builds the single stock row from the chosen product (category, code, name,
                    ' unit, stock-in price through Tanka) and from the entry (farmer code,
                    ' Tekiyo), with quantity 1 and 処理区分 51.
                    Dim drwSiire As DataRow = StockIO.ZaikoTable.NewRow
                    '共通項目:場所コード
                    drwSiire("場所コード") = Me.pSyohin.Basyo.ToString
                    With drwSiire
                        '共通項目:区分コード
                        .Item("区分コード") = CType(Me.pSyohin.Kubun, Short).ToString
                        .Item("種別コード") = Me.pSyohin.Syubetu.ToString
                        .Item("資材区分") = Me.pSyohin.KubunName
                        .Item("資材コード") = Me.pSyohin.Code.ToString
                        .Item("資材名") = Me.pSyohin.Name
                        .Item("単位") = Me.pSyohin.Tani
                        '商品区分毎(入庫単価)
                        .Item("単価") = Me.pSyohin.Tanka.ToString
                        .Item("社員コード") = MyXMLData.OpereCode.ToString("#")
                        .Item("摘要") = tidai.Tekiyo
                        .Item("処理区分") = "51"
                        .Item("処理日") = Me.ParamDay
                        .Item("数量") = 1.0
                        .Item("行摘要") = ""
                        '商品区分毎(支払)(非表示:取引先CD、取引先JAN)
                        .Item("取引先コード") = tidai.NoukaCode.ToString
                        .Item("JAN") = Me.pSyohin.JAN
                        .Item("納品先コード") = ""
                    End With
                    StockIO.ZaikoTable.Rows.Add(drwSiire)
                    StockIO.ZaikoTable.AcceptChanges()
                    ' Success needs both a Success code and a positive DenNo. Either failure sets
                    ' Err and skips the T10_仕入 update for this entry.
                    ret = SIO.Update(term, StockIO)
                    If ret = RetCode.Success Then
                        tidai.DenNo = StockIO.DenNo
                        If tidai.DenNo <= 0 Then
                            ret = RetCode.Err
                            lst = String.Format("StockIO Error({0}):伝票番号なし", ret)
                        End If
                    Else
                        ret = RetCode.Err
                        lst = String.Format("StockIO Error({0}):追加失敗", ret)
                    End If
                    ' The update runs on a new connection after the StockIO call and is keyed by
                    ' the SiireNo that CreateData stored, so it depends on CreateData having
                    ' committed.
                    If ret = RetCode.Success Then
                        '各基本テーブルの処理
                        Using cn As New SqlConnection(MyXMLData.DBConnectionS)
                            cn.Open()
                            Try
                                Using trn As SqlTransaction = cn.BeginTransaction("UPDATE_" & tblName)
                                    Using cmd As New SqlCommand
                                        cmd.Connection = cn
                                        cmd.Transaction = trn
                                        cmd.CommandType = CommandType.Text
                                        cmd.CommandText = String.Format("{0}; {1}; update [T10_仕入] set [伝票番号]=@denno where [Ｎｏ]=@no;", _
                                                            SQLSetString, SQLSetXactAbort)
                                        With cmd.Parameters
                                            .Add("@denno", SqlDbType.Int).Value = tidai.DenNo
                                            .Add("@no", SqlDbType.Int).Value = tidai.SiireNo
                                        End With
                                        cmd.ExecuteNonQuery()
                                    End Using
                                    trn.Commit()
                                End Using
                                lst = String.Format("DataUpdate Success({0})", tblName)
                            Finally
                                cn.Close()
                            End Try
                        End Using
                    End If
                    If Not String.IsNullOrEmpty(lst) Then
                        ' Each processed entry is logged with its purchase number and slip number,
                        ' then lst is cleared for the next pass.
                        lst &= String.Format(":(区分[{0}]: No[{1}]: 伝票番号[{2}])StockIO{3}処理", stockKub, tidai.SiireNo, tidai.DenNo, stxt)
                        LogPut("地代一括仕入", "<PutStock>" & lst)
                        lst = ""
                    End If
                    ' Progress is reported for every entry, failed or not, so the label counter
                    ' keeps moving; in this mode ProgressChanged does not touch the grid.
                    Call bgw.ReportProgress(idx + 1)
                Next
            End Using
        Catch ex As SqlException
            ret = CType(DBError(ex, tblName, lst, msg), RetCode)
            lst += vbCrLf
        Catch ex As Exception
            ret = CType(DBError(ex, tblName, lst, msg), RetCode)
            lst += vbCrLf
        End Try
        ' Only an exception leaves lst set here. The suffix names the last entry taken from
        ' clsTidai, or only the category if the exception came before the first entry.
        If Not String.IsNullOrEmpty(lst) Then
            If tidai Is Nothing Then
                lst &= String.Format(":(区分[{0}])StockIO{1}処理", stockKub, stxt)
            Else
                lst &= String.Format(":(区分[{0}]: No[{1}]: 伝票番号[{2}])StockIO{3}処理", stockKub, tidai.SiireNo, tidai.DenNo, stxt)
            End If
            Call LogPut("地代一括仕入", "<PutStock>" & lst)
        End If
    End Sub
#End Region

End Class
End Namespace
