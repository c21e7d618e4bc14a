' Shows one settlement (仕切) with its linked billing (請求) and payment (支払) headers and their detail
' lines, and prints its settlement sheet, with the slow work done on BW rather than in the UI
' event handlers. Loading the form trims the grid columns; showing it paints the header labels
' from DispHeader, then sets BackgroundMode to GetData, which clears the grid data and starts BW.
' GetData reads the header row when DispNo is nonzero and fills gData with both sets of detail
' lines; on completion the labels are repainted, SetGrid merges gData into DS.Tables(0), and the
' mode goes back to None. Printing takes the same path: Print_Sikiri stores the chosen printer in
' actPrinter, the mode becomes PrintSikiri, and the worker prints by settlement number.
' BackgroundMode, guarded by bSync, is the state that tells the worker and its completion handler
' which job is running.
Option Explicit On
Option Strict On

Imports [Lib] = ElreNix.DalbedexFuncClass
Imports System.Data.SqlClient

Namespace CsBill
Public Class frmSikiriMeisai
    Inherits frmBase

#Region "Enums"

    ''' <summary>
    ''' バックグラウンドモード種別
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum ENUM_BACKGROUND
        ''' <summary>
        ''' The Alias texts name each job in the completion handler's log messages, which fetch them
        ''' through CsBillFuncClass.GetAlias using the current mode.
        ''' </summary>
        <ElreNix.Alias("")>
        None = 0
        ''' <summary>
        ''' Selecting this mode runs GetData on the worker; the BackgroundMode setter also clears
        ''' the grid data before it starts BW.
        ''' </summary>
        <ElreNix.Alias("明細データ取得")>
        GetData
        ''' <summary>
        ''' Selecting this mode prints the settlement sheet on the printer held in actPrinter; the
        ''' rows already on screen stay in place.
        ''' </summary>
        <ElreNix.Alias("仕切書印刷")>
        PrintSikiri
    End Enum
#End Region

#Region "Consts"

    ''' <summary>表示データ列数</summary>
    Private Shared ReadOnly DispColumnCount As Integer = 9

#End Region

#Region "Variables"

    'バックグラウンドモード
    Private bmode As ENUM_BACKGROUND = frmSikiriMeisai.ENUM_BACKGROUND.None

    'バックグラウンドモード同期オブジェクト
    Private bSync As Object = New Object

    ''' <summary>消費税データ</summary>
    Private datZei As List(Of CsBillZeiClass)

    ''' <summary>仕切No</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DispNo() As Integer
        Get
            Return sikiriNo
        End Get
        Set(ByVal value As Integer)
            sikiriNo = value
        End Set
    End Property
    ''' <summary>
    ''' Backing value for DispNo; 0 makes GetData skip the T09 header query and rely on a header
    ''' already supplied through DispHeader.
    ''' </summary>
    Private sikiriNo As Integer

    ''' <summary>画面表示データ(ヘッダ部)</summary>
    ''' <remarks></remarks>
    Private data As frmSikin.ItiranClass

    ''' <summary>
    ''' 仕切データ(ヘッダ部)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DispHeader() As frmSikin.ItiranClass
        Get
            Return data
        End Get
        Set(ByVal value As frmSikin.ItiranClass)
            ' Stores the result of value.MemberCopy rather than the caller's object itself, and
            ' GetData later replaces this field when it reads a header row.
            data = value.MemberCopy
        End Set
    End Property

    ''' <summary> 
    ''' 消費税情報
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ZeiData() As List(Of CsBillZeiClass)
        Get
            ' The getter creates an empty list on first use, so callers of ZeiData never receive
            ' Nothing from it.
            If (datZei Is Nothing) Then
                datZei = New List(Of CsBillZeiClass)()
            End If
            Return datZei
        End Get
        Set(ByVal value As List(Of CsBillZeiClass))
            ' The setter keeps the same list object and refills it, so code holding the list from
            ' an earlier get sees the new contents; a Nothing value leaves the list empty.
            If Not (datZei Is Nothing) Then
                datZei.Clear()
            Else
                datZei = New List(Of CsBillZeiClass)()
            End If
            If (value IsNot Nothing) Then
                datZei.AddRange(value)
            End If
        End Set
    End Property

    '画面表示データ
    Private gData As DataTable
    ''' <summary>
    ''' Printer name chosen in Print_Sikiri and read by DoWork for the print job; Nothing or empty
    ''' means the dialog was cancelled and no print starts.
    ''' </summary>
    Private actPrinter As String

#End Region

#Region "Properties"

    ''' <summary>
    ''' Setting a non-None mode shows a status message and Progress, clears the grid data for a
    ''' fetch, and starts BW; setting None only hides Progress. DoWork and RunWorkerCompleted both
    ''' read this property to choose their branch, so it must keep the started mode until the
    ''' completion handler has finished with it.
    ''' </summary>
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            SyncLock bSync
                Return bmode
            End SyncLock
        End Get
        Set(value As ENUM_BACKGROUND)
            ' The lock makes changing the mode and starting the worker one step; DoWork's read of
            ' BackgroundMode takes the same lock, so if it runs early it waits and then sees the
            ' value just set.
            SyncLock bSync
                Dim old As ENUM_BACKGROUND = bmode
                bmode = value
                If bmode <> ENUM_BACKGROUND.None Then
                    'メッセージ
                    If bmode = ENUM_BACKGROUND.PrintSikiri Then
                        LabelMsg.Text = String.Format("ただいま印刷中です")
                    Else
                        LabelMsg.Text = "ただいまデータアクセス中です"
                    End If
                    '経過表示
                    Progress = True
                    ' Only a data fetch clears the grid; a print job leaves the displayed rows and
                    ' gData untouched.
                    If bmode = ENUM_BACKGROUND.GetData Then
                        'データクリア
                        InitData([Lib].ClearState.Data)
                    End If
                    'BGWスタート
                    BW.RunWorkerAsync()
                Else
                    '経過非表示
                    Progress = False
                End If
            End SyncLock
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' 画面初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init(load As Boolean)
        ' load = True is the Load-time pass that only trims grid columns; load = False is the
        ' Shown-time pass that paints the header labels, clears data and starts the fetch.
        If load Then
            '初期動作
            '追加列の削除
            While (LDGV.ColumnCount > DispColumnCount)
                ' Columns are removed from the end so the first DispColumnCount keep their
                ' positions; for example a grid with 12 columns loses its last 3, leaving 9.
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While
        Else
            '画面表示更新
            DispSyori()
            'データクリア
            InitData([Lib].ClearState.All)
            'データ取得
            BackgroundMode = ENUM_BACKGROUND.GetData
        End If
    End Sub

    ''' <summary>
    ''' 画面データクリア
    ''' </summary>
    ''' <param name="kub"></param>
    ''' <remarks></remarks>
    Private Sub InitData(ByVal kub As [Lib].ClearState)
        ' ClearState values above 2 clear nothing. On the first call gData becomes an empty clone
        ' of DS.Tables(0)'s structure, which is what lets GetData fill it and SetGrid merge it
        ' back, including the 表示単価 column the queries do not return; later calls only empty its
        ' rows.
        If (kub <= 2) Then
            If (gData Is Nothing) Then
                gData = DS.Tables(0).Clone
            Else
                gData.Rows.Clear()
            End If
            'グリッドデータクリア
            LDGV.GridSuspend()
            ' The displayed table is emptied between GridSuspend and GridResume, and AcceptChanges
            ' commits the cleared state so no pending row changes remain.
            With DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            ' After the grid resumes, getFlag is set back to False; GetData sets it to True again
            ' when it finishes, whatever the outcome.
            LDGV.GridResume(False)
            '取得データクリア
            getFlag = False
        End If
    End Sub

    ''' <summary>
    ''' 表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispSyori()
        ' Layout is suspended while DispData rewrites the tax-rate and value labels, so the form
        ' lays out once when ResumeLayout runs.
        Me.SuspendLayout()

        'データ表示
        DispData()

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' 消費税率表記設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispSyohizeiRitu()
        ' The date for the tax rate defaults to today and becomes the settlement end date
        ' (Syuryobi) only when a header with a settlement exists and its DispSyuryobi is not
        ' DBNull.
        Dim sday As Date = Today
        If ((DispHeader IsNot Nothing) AndAlso (DispHeader.Sikiri IsNot Nothing)) AndAlso (Not DispHeader.Sikiri.DispSyuryobi.Equals(DBNull.Value)) Then
            sday = DispHeader.Sikiri.Syuryobi
        End If

        '消費税率取得
        Dim zeiritu = CsBillZeiClass.FindZeiritu(datZei, sday, True)        '標準
        ' FindZeiritu is asked for the rate in effect on sday twice from datZei: once with True
        ' for the standard rate and once with False for the reduced rate.
        Dim zeiritu8 = CsBillZeiClass.FindZeiritu(datZei, sday, False)     '軽減

        Dim ritu1 As String        '標準
        Dim ritu8 As String = "-"  '軽減
        ' Whole rates print without decimals and others with one decimal: a rate of 10 gives
        ' 消費税(10%), and 6.5 gives 消費税(6.5%).
        ritu1 = String.Format("消費税({0}%)", If(zeiritu = Math.Floor(zeiritu), zeiritu.ToString("0"), zeiritu.ToString("0.0")))
        ' When the standard and reduced rates are equal, the reduced labels keep "-"; DispData
        ' later tests Label27 and Label28 for that "-" to decide between one tax total and a split
        ' standard/reduced figure.
        If (zeiritu <> zeiritu8) Then
            ritu8 = String.Format("消費税({0}%)", If(zeiritu8 = Math.Floor(zeiritu8), zeiritu8.ToString("0"), zeiritu8.ToString("0.0")))
        End If
        'ラベル書き込み
        Label14.Text = ritu1
        ' Label14 and Label23 carry the standard text and Label27 and Label28 the reduced text,
        ' one pair for the billing block and one for the payment block.
        Label27.Text = ritu8
        Label23.Text = ritu1
        Label28.Text = ritu8
    End Sub

    ''' <summary>
    ''' 表示設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispData()
        '消費税設定
        DispSyohizeiRitu()

        ' DispSyohizeiRitu has to run first because the billing and payment branches below read
        ' Label27 and Label28 that it has just written. With no header at all, every value label
        ' is blanked instead.
        If (DispHeader IsNot Nothing) Then
            If (DispHeader.Nouka IsNot Nothing) Then
                '農家部
                With DispHeader.Nouka
                    ' The custom format "#" prints nothing for a code of 0, so an unset code shows
                    ' as blank, while 1234 prints as 1234.
                    LabelD1.Text = .Code.ToString("#")
                    LabelD2.Text = .Name
                    LabelD3.Text = .Bunrui
                    LabelD4.Text = .Name_Simebi
                    LabelD5.Text = .Name_KazeiDankai
                    LabelD6.Text = .Name_Hasuu
                    LabelD7.Text = .Name_HanbaiTorihiki
                    LabelD8.Text = .Name_HanbaiKazei
                    LabelD17.Text = .Name_SiireTorihiki
                    LabelD18.Text = .Name_SiireKazei
                End With
            End If
            If (DispHeader.Sikiri IsNot Nothing) Then
                '仕切部
                With DispHeader.Sikiri
                    ' "#,##0" adds thousands separators and keeps zero visible: 1234567 shows as
                    ' 1,234,567 and 0 shows as 0.
                    LabelD27.Text = .Konkai.ToString("#,##0")
                End With
                If (DispHeader.Sikiri.Seikyu IsNot Nothing) Then
                    '請求部
                    With DispHeader.Sikiri.Seikyu
                        ' The billing period dates go through [Lib].SQLDateToStr with their Disp
                        ' values; the amounts that follow use the same "#,##0" format.
                        LabelD9.Text = [Lib].SQLDateToStr(.DispKaisibi, "yyyy/MM/dd")
                        LabelD10.Text = [Lib].SQLDateToStr(.DispSyuryobi, "yyyy/MM/dd")
                        LabelD11.Text = .Zenkai.ToString("#,##0")
                        LabelD12.Text = .Nyukin.ToString("#,##0")
                        LabelD13.Text = .Kurikosi.ToString("#,##0")
                        LabelD14.Text = .Uriage.ToString("#,##0")
                        ' With no reduced rate the total tax (Syohizei) goes in LabelD15 and
                        ' LabelD28 is blanked; otherwise LabelD15 holds the standard-rate tax and
                        ' LabelD28 the reduced-rate tax.
                        If Label27.Text = "-" Then
                            '軽減課税なし
                            LabelD15.Text = .Syohizei.ToString("#,##0")
                            LabelD28.Text = ""
                        Else
                            LabelD15.Text = .SyohizeiKazei.ToString("#,##0")
                            LabelD28.Text = .SyohizeiKeigen.ToString("#,##0")
                        End If
                        LabelD16.Text = .Konkai.ToString("#,##0")
                    End With
                End If
                ' The payment block fills the same kinds of values as the billing block, into
                ' LabelD19 to LabelD29.
                If (DispHeader.Sikiri.Siharai IsNot Nothing) Then
                    '支払部
                    With DispHeader.Sikiri.Siharai
                        LabelD19.Text = [Lib].SQLDateToStr(.DispKaisibi, "yyyy/MM/dd")
                        LabelD20.Text = [Lib].SQLDateToStr(.DispSyuryobi, "yyyy/MM/dd")
                        LabelD21.Text = .Zenkai.ToString("#,##0")
                        LabelD22.Text = .Nyukin.ToString("#,##0")
                        LabelD23.Text = .Kurikosi.ToString("#,##0")
                        LabelD24.Text = .Uriage.ToString("#,##0")
                        ' Label28 was given the same text as Label27, so the payment block always
                        ' picks the same layout as the billing block.
                        If Label28.Text = "-" Then
                            '軽減なし
                            LabelD25.Text = .Syohizei.ToString("#,##0")
                            LabelD29.Text = ""
                        Else
                            LabelD25.Text = .SyohizeiKazei.ToString("#,##0")
                            LabelD29.Text = .SyohizeiKeigen.ToString("#,##0")
                        End If
                        LabelD26.Text = .Konkai.ToString("#,##0")
                    End With
                End If
            End If
        Else
            ' No header: every value label in the customer, billing and payment sections is
            ' cleared, including the reduced-tax ones.
            LabelD1.Text = ""
            LabelD2.Text = ""
            LabelD3.Text = ""
            LabelD4.Text = ""
            LabelD5.Text = ""
            LabelD6.Text = ""
            LabelD7.Text = ""
            LabelD8.Text = ""
            LabelD17.Text = ""
            LabelD18.Text = ""
            LabelD27.Text = ""
            LabelD9.Text = ""
            LabelD10.Text = ""
            LabelD11.Text = ""
            LabelD12.Text = ""
            LabelD13.Text = ""
            LabelD14.Text = ""
            LabelD15.Text = ""
            LabelD28.Text = ""
            LabelD16.Text = ""
            LabelD19.Text = ""
            LabelD20.Text = ""
            LabelD21.Text = ""
            LabelD22.Text = ""
            LabelD23.Text = ""
            LabelD24.Text = ""
            LabelD25.Text = ""
            LabelD29.Text = ""
            LabelD26.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' グリッドに表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGrid()
        'グリッドクリア
        LDGV.GridSuspend()
        'グリッドにデータセット
        If (gData IsNot Nothing) AndAlso (0 < gData.Rows.Count) Then
            ' Moves the rows GetData gathered in gData into DS.Tables(0), numbering them and
            ' building display prices on the way. gData is emptied afterwards, so a second call
            ' without a new fetch adds nothing; with no rows the displayed table is left as it is.
            Dim dt As DataTable = DS.Tables(0)
            Dim row As DataRow
            Dim at As Decimal
            Dim cnt As Integer = 0
            For Each row In gData.Rows()
                ' No is renumbered 1, 2, 3 and so on in gData order, replacing the 0 the queries
                ' return, so billing and payment lines share one running sequence.
                cnt += 1
                row("No") = cnt
                ' A NULL price, which the query returns whenever 印字区分 is not 4, leaves 表示単価 unset.
                If (row("単価") IsNot DBNull.Value) Then
                    at = CType(row("単価"), Decimal)
                    ' Whole prices show without decimals and others with four: 1200 becomes 1,200
                    ' and 1200.5 becomes 1,200.5000.
                    If (at = Math.Floor(at)) Then
                        row("表示単価") = at.ToString("#,##0")
                    Else
                        row("表示単価") = at.ToString("#,##0.0000")
                    End If
                End If
            Next
            '選択データコピー
            gData.AcceptChanges()
            ' gData's rows are committed before Merge so they come across as unchanged rows, and
            ' dt.AcceptChanges commits the merged table.
            dt.Merge(gData)
            dt.AcceptChanges()
            ' Clearing the rows keeps gData's structure for the next fetch, which fills this same
            ' table again.
            gData.Rows.Clear()
        End If
        LDGV.GridResume(False)
    End Sub

    Private Sub Print_Sikiri()
        ' The dialog picks the printer; cancelling stores Nothing in actPrinter, and only a
        ' non-empty printer name goes on to start the PrintSikiri job.
        Using pd As New PrintDialog With {.UseEXDialog = True, .AllowPrintToFile = False}
            If (pd.ShowDialog(Me) = DialogResult.OK) Then
                actPrinter = pd.PrinterSettings.PrinterName
            Else
                actPrinter = Nothing
            End If
        End Using

        ' The print itself runs on the worker in DoWork, which reads actPrinter set above.
        If Not (String.IsNullOrEmpty(actPrinter)) Then
            '仕切書印刷
            BackgroundMode = ENUM_BACKGROUND.PrintSikiri
        End If
    End Sub

    ''' <summary>
    ''' ボタンクリック処理
    ''' </summary>
    ''' <param name="btn"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub ButtonClicked(btn As System.Windows.Forms.Button)
        ' Clicks are ignored while Progress is shown, which keeps a second background job from
        ' being requested while one is running.
        If (Progress) Then
            Exit Sub
        End If

        'name取得
        Dim wn As String = ""
        ' The button text is matched with its line breaks removed, so a caption split over two
        ' lines still matches; a Nothing btn leaves the name empty and closes the form just like
        ' 終了.
        If (btn IsNot Nothing) Then
            btn.Focus()
            wn = Replace(btn.Text, vbCrLf, "")
        End If

        Select Case wn
            Case "", "終了"
                Me.Close()
            Case "仕切書印刷"
                ' Validate runs any pending input validation; printing goes ahead only when focus
                ' has really moved to the button, which does not happen if validation keeps focus
                ' on the input. After the dialog, focus returns to ActiveInput.
                Me.Validate()
                'ボタンへのフォーカス移動が確定した場合のみ実行
                If (Me.ActiveControl.Equals(btn)) Then
                    '仕切書印刷
                    Print_Sikiri()
                    '元に戻す
                    ActiveInput.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetData() As CsBillException
        ' Runs on the worker. It opens one connection for all queries, reads the T09 header only
        ' when DispNo is nonzero, then fills gData with the billing and then the payment detail
        ' lines. Exceptions from this work are caught, and the outcome goes back as a
        ' CsBillException whose ResCode is Success, NoData, Err or the code [Lib].DBError derives
        ' from the exception.
        Dim result As [Lib].RetCode = [Lib].RetCode.Success
        Dim errMsg As String = ""
        Dim sysMsg As String = ""
        Dim excep As Exception = Nothing

        '項目名
        Dim sysItem As String = ""
        ' sysItem and hbuf name the step in progress (T09 and 仕切, then T08 and 請求明細, then T13 and
        ' 支払明細); the detail queries build their table name from them, and the catch blocks pass
        ' sysItem to DBError to show which step failed.
        Dim hbuf As String = ""

        Try
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                ' The inner Try closes the connection even when a query throws, before the outer
                ' handlers turn the exception into a result.
                Try
                    '仕切データ取得
                    If (Me.DispNo <> 0) Then
                        sysItem = "T09"
                        hbuf = "仕切"
                        Using cmd As New SqlCommand With {.Connection = cn, .CommandType = CommandType.Text}
                            ' Values are read by position below, with no starting at 0 for the
                            ' column numbered 1, so adding or reordering a select column means
                            ' shifting every read after it. T is outer-joined to the customer
                            ' function, the billing row and the payment row, so those columns may
                            ' be NULL. [Lib].SQLSetString runs as a separate statement before the
                            ' select.
                            cmd.CommandText = String.Format("{0}; " +
                                                            "select " +
                                                                " T.[確認フラグ]," +           '1
                                                                " T.[農家顧客コード]," +       '2
                                                                " T.[販売取引]," +             '3
                                                                " T.[仕入取引]," +             '4
                                                                " T.[課税段階]," +             '5
                                                                " T.[端数処理]," +             '6
                                                                " T.[締め日１]," +             '7
                                                                " T.[締め日２]," +             '8
                                                                " T.[締め日３]," +             '9
                                                                " NM.[JAN]," +                 '10
                                                                " NM.[農家名]," +              '11
                                                                " NM.[販売課税]," +            '12
                                                                " NM.[仕入れ課税]," +          '13
                                                                " NM.[CName]," +              '14
                                                                " T.[Ｎｏ]," +                 '15
                                                                " T.[開始日]," +               '16
                                                                " T.[終了日]," +               '17
                                                                " T.[前回仕切]," +             '18
                                                                " T.[入出金額]," +             '19
                                                                " T.[繰越金額]," +             '20
                                                                " T.[今回取引]," +             '21
                                                                " T.[消費税額]," +             '22
                                                                " T.[今回仕切]," +            '23
                                                                " T.[課税金額]," +             '24
                                                                " T.[軽減課税金額]," +         '25
                                                                " T.[非課税金額]," +           '26
                                                                " T.[消費税額課税]," +          '27
                                                                " T.[消費税額軽減課税]," +    '28
                                                                " T.[請求Ｎｏ]," +          '29
                                                                " U.[開始日]," +               '30
                                                                " U.[終了日]," +               '31
                                                                " U.[前回請求]," +             '32
                                                                " U.[入金金額]," +             '33
                                                                " U.[繰越金額]," +             '34
                                                                " U.[今回売上]," +             '35
                                                                " U.[消費税額]," +             '36
                                                                " U.[今回請求]," +             '37
                                                                " U.[課税金額]," +             '38
                                                                " U.[軽減課税金額]," +         '39
                                                                " U.[非課税金額]," +           '40
                                                                " U.[消費税額課税]," +          '41
                                                                " U.[消費税額軽減課税]," +      '42
                                                                " T.[支払Ｎｏ]," +          '43
                                                                " S.[開始日]," +               '44
                                                                " S.[終了日]," +               '45
                                                                " S.[前回支払]," +             '46
                                                                " S.[出金金額]," +             '47
                                                                " S.[繰越金額]," +             '48
                                                                " S.[今回仕入]," +             '49
                                                                " S.[消費税額]," +             '50
                                                                " S.[今回支払]," +             '51
                                                                " S.[課税金額]," +             '52
                                                                " S.[軽減課税金額]," +         '53
                                                                " S.[非課税金額]," +           '54
                                                                " S.[消費税額課税]," +          '55
                                                                " S.[消費税額軽減課税]" +      '56
                                                            " from [T09_仕切] as T left outer join" +
                                                                " [uf_圃場DB_取引先](@bid) as NM on NM.[NID]=T.[農家顧客コード]" +
                                                                " left outer join [T07_請求] as U on U.[Ｎｏ]=T.[請求Ｎｏ]" +
                                                                " left outer join [T12_支払] as S on S.[Ｎｏ]=T.[支払Ｎｏ]" +
                                                            " where T.[Ｎｏ]=@no;",
                                                          [Lib].SQLSetString)
                            With cmd.Parameters
                                ' @bid is passed as a 40-character Char to uf_圃場DB_取引先, and @no
                                ' picks the settlement by its Ｎｏ.
                                .Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                                .Add("@no", SqlDbType.Int).Value = Me.DispNo
                            End With
                            Using dr As SqlDataReader = cmd.ExecuteReader
                                Try
                                    ' Only the first row is used. When the query finds no row,
                                    ' data keeps whatever the DispHeader setter stored, and the
                                    ' check after the query decides success from that.
                                    If (dr.HasRows) Then
                                        While (dr.Read)
                                            ' A new ItiranClass of kind Sikiri replaces any header
                                            ' supplied earlier, so the database row takes
                                            ' precedence over the caller's copy.
                                            Me.data = New frmSikin.ItiranClass(frmSikin.ENUM_SYORI.Sikiri)
                                            Dim no As Integer = 0
                                            '区分
                                            With Me.data
                                                .Kubun = frmSikin.ENUM_SYORI.Sikiri
                                                '確認
                                                .Kakunin = CType(dr.GetInt16(no), CsBillFuncClass.EnumKakunin)
                                                no += 1
                                                With .Nouka
                                                    '農家顧客コード
                                                    .Code = dr.GetInt32(no)
                                                    no += 1
                                                    '販売取引
                                                    .HanbaiTorihiki = CType(dr.GetInt16(no), CsBillCommonClass.EnumGenkin)
                                                    no += 1
                                                    '仕入取引
                                                    .SiireTorihiki = CType(dr.GetInt16(no), CsBillCommonClass.EnumGenkin)
                                                    no += 1
                                                    '課税段階
                                                    .KazeiDankai = CType(dr.GetInt16(no), CsBillCommonClass.EnumKazeiDankai)
                                                    no += 1
                                                    '端数処理
                                                    .Hasuu = CType(dr.GetInt16(no), CsBillCommonClass.EnumHasuu)
                                                    no += 1
                                                    '締め日１
                                                    .Simebi1 = dr.GetInt16(no)
                                                    no += 1
                                                    '締め日２
                                                    .Simebi2 = dr.GetInt16(no)
                                                    no += 1
                                                    '締め日３
                                                    .Simebi3 = dr.GetInt16(no)
                                                    no += 1
                                                    'ＪＡＮ
                                                    If Not (dr.IsDBNull(no)) Then
                                                        ' JAN is taken as it is, while the name and
                                                        ' classification are right-trimmed to strip trailing
                                                        ' spaces.
                                                        .JAN = dr.GetString(no)
                                                    End If
                                                    no += 1
                                                    '農家名称
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Name = RTrim(dr.GetString(no))
                                                    End If
                                                    no += 1
                                                    '販売課税
                                                    If Not (dr.IsDBNull(no)) Then
                                                        ' The two tax settings from NM are read as Int32,
                                                        ' unlike the Int16 settings from T.
                                                        .HanbaiKazei = CType(dr.GetInt32(no), CsBillFuncClass.EnumNoukaKazei)
                                                    End If
                                                    no += 1
                                                    '仕入れ課税
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .SiireKazei = CType(dr.GetInt32(no), CsBillFuncClass.EnumNoukaKazei)
                                                    End If
                                                    no += 1
                                                    '農家分類名称
                                                    If Not (dr.IsDBNull(no)) Then
                                                        ' Column 14, NM.[CName], fills Bunrui, which
                                                        ' DispData shows in LabelD3.
                                                        .Bunrui = RTrim(dr.GetString(no))
                                                    End If
                                                    no += 1
                                                End With
                                                With .Sikiri
                                                    '仕切Ｎｏ
                                                    .No = dr.GetInt32(no)
                                                    no += 1
                                                    '開始日
                                                    .Kaisibi = dr.GetDateTime(no)
                                                    no += 1
                                                    '終了日
                                                    .Syuryobi = dr.GetDateTime(no)
                                                    no += 1
                                                    '前回仕切
                                                    .Zenkai = dr.GetInt32(no)
                                                    no += 1
                                                    '入出金額
                                                    .Nyukin = dr.GetInt32(no)
                                                    no += 1
                                                    '繰越金額
                                                    .Kurikosi = dr.GetInt32(no)
                                                    no += 1
                                                    '今回取引
                                                    .Uriage = dr.GetInt32(no)
                                                    no += 1
                                                    '消費税額
                                                    .Syohizei = dr.GetInt32(no)
                                                    no += 1
                                                    '今回仕切
                                                    .Konkai = dr.GetInt32(no)
                                                    no += 1
                                                    '課税金額
                                                    .TorihikiKazei = dr.GetInt32(no)
                                                    no += 1
                                                    '軽減課税金額
                                                    .TorihikiKeigen = dr.GetInt32(no)
                                                    no += 1
                                                    '非課税金額
                                                    .TorihikiHiKazei = dr.GetInt32(no)
                                                    no += 1
                                                    '消費税額課税
                                                    .SyohizeiKazei = dr.GetInt32(no)
                                                    no += 1
                                                    '消費税額軽減課税
                                                    .SyohizeiKeigen = dr.GetInt32(no)
                                                    no += 1
                                                End With
                                                With .Sikiri.Seikyu
                                                    '請求Ｎｏ
                                                    .No = dr.GetInt32(no)
                                                    no += 1
                                                    '開始日
                                                    If Not (dr.IsDBNull(no)) Then
                                                        ' The remaining billing columns, 30 to 42, keep
                                                        ' their defaults when the join found no row.
                                                        .Kaisibi = dr.GetDateTime(no)
                                                    End If
                                                    no += 1
                                                    '終了日
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Syuryobi = dr.GetDateTime(no)
                                                    End If
                                                    no += 1
                                                    '前回請求
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Zenkai = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '入金金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Nyukin = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '繰越金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Kurikosi = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '今回売上
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Uriage = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '消費税額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Syohizei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '今回請求
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Konkai = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '課税金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .TorihikiKazei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '軽減課税金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .TorihikiKeigen = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '非課税金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .TorihikiHiKazei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '消費税額課税
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .SyohizeiKazei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '消費税額軽減課税
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .SyohizeiKeigen = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                End With
                                                With .Sikiri.Siharai
                                                    '支払Ｎｏ
                                                    .No = dr.GetInt32(no)
                                                    no += 1
                                                    '開始日
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Kaisibi = dr.GetDateTime(no)
                                                    End If
                                                    no += 1
                                                    '終了日
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Syuryobi = dr.GetDateTime(no)
                                                    End If
                                                    no += 1
                                                    '前回支払
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Zenkai = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '出金金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        ' 出金金額 goes into Nyukin and, below, 今回仕入 into
                                                        ' Uriage, so the payment part reuses the billing
                                                        ' part's property names and DispData shows them in
                                                        ' matching labels.
                                                        .Nyukin = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '繰越金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Kurikosi = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '今回仕入
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Uriage = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '消費税額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Syohizei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '今回支払
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .Konkai = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '課税金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .TorihikiKazei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '軽減課税金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .TorihikiKeigen = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '非課税金額
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .TorihikiHiKazei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '消費税額課税
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .SyohizeiKazei = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                    '消費税額軽減課税
                                                    If Not (dr.IsDBNull(no)) Then
                                                        .SyohizeiKeigen = dr.GetInt32(no)
                                                    End If
                                                    no += 1
                                                End With
                                            End With
                                            ' Leaving after the first pass means any further rows
                                            ' for the same Ｎｏ are ignored.
                                            Exit While
                                        End While
                                    End If
                                Finally
                                    dr.Close()
                                End Try
                            End Using
                        End Using
                    End If

                    ' A missing header is reported as Err without an exception: either DispNo was
                    ' 0 and no header was supplied, or the query found no row and none was
                    ' supplied. The detail queries then do not run.
                    If (Me.DispHeader Is Nothing) Then
                        '仕切データ取得不良
                        result = [Lib].RetCode.Err
                        errMsg = String.Format("仕切データが取得出来ませんでした。")
                        sysMsg = String.Format("GetData Error:仕切データなし")
                    Else
                        '請求明細
                        sysItem = "T08"
                        hbuf = "請求明細"
                        Using cmd As New SqlCommand
                            With cmd
                                .Connection = cn
                                .CommandType = CommandType.Text
                                ' The table is [{1}_{2}], here T08_請求明細. Quantity and unit price
                                ' are kept only when 印字区分 is 4, the amount is dropped when it is
                                ' 1, and 軽減印 is ○ when 消費税区分 is 3 or 4. A line with 印字区分 4 keeps
                                ' all three values, one with 1 keeps none, and any other keeps
                                ' only the amount. Lines come back in 行番号 order.
                                .CommandText = String.Format("{0}; " +
                                                                        "select " +
                                                                            " cast(0 as int) as No," +
                                                                            " T.[行番号]," + '0
                                                                            " T.[日付]," +   '1
                                                                            " T.[商品名]," + '2
                                                                            " (case when T.[印字区分]={3} then T.[数量] else NULL end) as 数量," +   '3
                                                                            " (case when T.[印字区分]={3} then T.[単価] else NULL end) as 単価," +   '4
                                                                            " (case when T.[印字区分]={4} then NULL else T.[金額] end) as 金額," +   '5
                                                                            " T.[摘要]," + '6
                                                                            " T.[消費税区分]," + '7
                                                                               " (case T.[消費税区分]" +
                                                                                " when {5} then '○'" +
                                                                                " when {6} then '○'" +
                                                                                " else ''" +
                                                                                " end) as 軽減印" +  '8
                                                                        " from [{1}_{2}] as T" +
                                                                        " where (T.[Ｎｏ]=@no)" +
                                                                        " order by T.[行番号];",
                                                                        [Lib].SQLSetString,
                                                                        sysItem,
                                                                        hbuf,
                                                                        CShort(4),
                                                                        CShort(1),
                                                                        CShort(3),
                                                                        CShort(4))
                                With .Parameters
                                    ' Billing lines are keyed by the billing number taken from the
                                    ' header.
                                    .Add("@no", SqlDbType.Int).Value = DispHeader.Sikiri.Seikyu.No
                                End With
                            End With
                            Using da As New SqlDataAdapter(cmd)
                                ' Fill adds rows to gData, which InitData left empty before this
                                ' fetch started.
                                da.Fill(gData)
                            End Using
                        End Using
                        '支払明細
                        sysItem = "T13"
                        ' The payment lines use the same query shape against T13_支払明細, filling the
                        ' same gData.
                        hbuf = "支払明細"
                        Using cmd As New SqlCommand
                            With cmd
                                .Connection = cn
                                .CommandType = CommandType.Text
                                .CommandText = String.Format("{0}; " +
                                                                        "select " +
                                                                            " cast(0 as int) as No," +
                                                                            " T.[行番号]," + '0
                                                                            " T.[日付]," +   '1
                                                                            " T.[商品名]," + '2
                                                                            " (case when T.[印字区分]={3} then T.[数量] else NULL end) as 数量," +   '3
                                                                            " (case when T.[印字区分]={3} then T.[単価] else NULL end) as 単価," +   '4
                                                                            " (case when T.[印字区分]={4} then NULL else T.[金額] end) as 金額," +   '5
                                                                            " T.[摘要]," + '6
                                                                            " T.[消費税区分]," + '7
                                                                               " (case T.[消費税区分]" +
                                                                                " when {5} then '○'" +
                                                                                " when {6} then '○'" +
                                                                                " else ''" +
                                                                                " end) as 軽減印" +  '8
                                                                        " from [{1}_{2}] as T" +
                                                                        " where (T.[Ｎｏ]=@no)" +
                                                                        " order by T.[行番号];",
                                                                        [Lib].SQLSetString,
                                                                        sysItem,
                                                                        hbuf,
                                                                        CShort(4),
                                                                        CShort(1),
                                                                        CShort(3),
                                                                        CShort(4))
                                With .Parameters
                                    ' Payment lines are keyed by the payment number taken from the
                                    ' header.
                                    .Add("@no", SqlDbType.Int).Value = DispHeader.Sikiri.Siharai.No
                                End With
                            End With
                            Using da As New SqlDataAdapter(cmd)
                                ' After this Fill gData holds the lines from both tables, which
                                ' SetGrid later numbers as one list.
                                da.Fill(gData)
                            End Using
                        End Using
                        ' No lines in either table is reported as NoData rather than Err; the
                        ' completion handler treats NoData like success.
                        If (gData.Rows.Count <= 0) Then
                            result = [Lib].RetCode.NoData
                            sysMsg = String.Format("GetData Error:データなし")
                        Else
                            ' For example, 12 lines give GetData Success:データあり:[12]件.
                            sysMsg = String.Format("GetData Success:データあり:[{0}]件", gData.Rows.Count)
                        End If
                    End If
                Finally
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlException
            '例外エラー
            result = CType([Lib].DBError(ex, sysItem, sysMsg, errMsg), [Lib].RetCode)
            ' DBError derives the result code using sysItem to identify the failing step; sysMsg
            ' then gets a line break ahead of the number suffix added below.
            sysMsg &= vbCrLf
            excep = ex
        Catch ex As Exception
            '例外エラー
            result = CType([Lib].DBError(ex, sysItem, sysMsg, errMsg), [Lib].RetCode)
            ' Non-SQL exceptions, such as a cast error from a reader getter, take the same path
            ' with the same step name.
            sysMsg &= vbCrLf
            excep = ex
        End Try

        '応答待ち取り消し
        getFlag = True

        ' getFlag is set to True on every outcome. The log text then gets the numbers involved:
        ' without a header only DispNo, otherwise the settlement, billing and payment numbers, for
        ' example No=[5], 請求No=[7], 支払No=[9].
        If Not (String.IsNullOrEmpty(sysMsg)) Then
            If (Me.DispHeader Is Nothing) Then
                sysMsg = String.Format("{0}: No=[{1}]",
                                       sysMsg,
                                       Me.DispNo)
            Else
                sysMsg = String.Format("{0}: No=[{1}], 請求No=[{2}], 支払No=[{3}]",
                                       sysMsg,
                                       Me.DispHeader.Sikiri.No,
                                       Me.DispHeader.Sikiri.Seikyu.No,
                                       Me.DispHeader.Sikiri.Siharai.No)
            End If
        End If
        ' Success also returns a CsBillException, with result Success and no exception; the
        ' completion handler decides by ResCode.
        Return New CsBillException(result, errMsg, sysMsg, excep)
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Form_Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_Load(sender As System.Object, e As System.EventArgs) _
            Handles MyBase.Load
        ' Load only trims grid columns; nothing is fetched until the form is shown.
        Me.Init(True)
    End Sub
    ''' <summary>
    ''' Form_Shown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frm_Shown(sender As System.Object, e As System.EventArgs) _
            Handles MyBase.Shown
        ' Shown paints the header and starts the fetch, so the form is already on screen while the
        ' worker runs.
        Me.Init(False)
    End Sub

    ''' <summary>BackgroundWorkerスタート</summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
              Handles BW.DoWork
        ' Runs on the worker and hands results back only through e.Result; labels and grid are
        ' updated later in RunWorkerCompleted.
        Select Case BackgroundMode
                'データ取得
            Case ENUM_BACKGROUND.GetData
                e.Result = GetData()
                '仕切書印刷
            Case ENUM_BACKGROUND.PrintSikiri
                '仕切No取得
                Dim sno As Integer = Me.DispHeader.Sikiri.No
                ' The print uses the settlement number from the header, the printer chosen in
                ' Print_Sikiri and the tax list datZei; the completion handler expects its result
                ' to be a CsBillException.
                e.Result = CsBillSikiriPrint.PrintSikiri(sno, actPrinter, datZei)
            ' None starts no work and leaves e.Result as Nothing.
            Case Else
        End Select
    End Sub

    ''' <summary>BackgroundWorker完了</summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As System.Object, _
                                                    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
              Handles BW.RunWorkerCompleted
        'モード名
        Dim opName As String = CsBillFuncClass.GetAlias(GetType(ENUM_BACKGROUND), BackgroundMode)
        ' Runs once DoWork ends. BackgroundMode still holds the finished job here, so opName and
        ' the branch below match it; the mode goes back to None only at the end, which hides
        ' Progress. uflag records a failed fetch so the form closes after that reset.
        Dim uflag As Boolean = False

        ' An exception that escaped DoWork is logged through MesLogPut with code -1, with a detail
        ' text carrying type, message and stack trace and a shorter failure text; nothing is
        ' displayed and the form stays open.
        If (e.Error IsNot Nothing) Then
            Dim detl As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", _
                                                opName, _
                                                e.Error.GetType.ToString, _
                                                e.Error.Message, vbCrLf, e.Error.StackTrace)
            Dim buf As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", opName, vbCrLf, e.Error.GetType.ToString, e.Error.Message)
            MesLogPut(-1, detl, buf, opName)
        Else
            'モード別
            Select Case BackgroundMode
                Case ENUM_BACKGROUND.GetData
                    '表示データセット
                    If (Me.DispNo <> 0) Then
                        ' The labels are repainted only when this form read the header itself;
                        ' with DispNo 0 they already show the header painted during Init.
                        DispData()
                    End If
                    ' SetGrid runs even after a failed fetch and shows whatever gData holds.
                    Me.SetGrid()
                    If (BS.Count > 0) Then
                        ' Selection moves to the first row when there is one.
                        BS.Position = 0
                    End If
                    LDGV.Focus()

                    If (e.Result Is Nothing) Then
                        Exit Select
                    End If
                    Dim exc As CsBillException = DirectCast(e.Result, CsBillException)
                    MesLogPut(exc.ResCode, exc.LogString, exc.Message, opName)
                    ' ResCode 0 or NoData counts as a usable result and clears first; any other
                    ' code sets uflag so the form closes after the mode reset.
                    If (exc.ResCode = 0) OrElse (exc.ResCode = [Lib].RetCode.NoData) Then
                        '初回フラグクリア
                        first = False
                    Else
                        uflag = True
                    End If
                    '仕切書印刷
                Case ENUM_BACKGROUND.PrintSikiri
                    ' Print results are only logged; a failed print leaves the form open for
                    ' another try.
                    If (e.Result Is Nothing) Then
                        Exit Select
                    End If
                    Dim exc As CsBillException = DirectCast(e.Result, CsBillException)
                    MesLogPut(exc.ResCode, exc.LogString, exc.Message, opName)
            End Select
        End If
        'モードクリア
        BackgroundMode = ENUM_BACKGROUND.None
        '閉じる
        If (uflag = True) Then
            ' Closing comes after the mode reset, so Progress is already hidden when the form
            ' closes.
            InvokeClose()
        End If
    End Sub
#End Region
End Class
End Namespace
