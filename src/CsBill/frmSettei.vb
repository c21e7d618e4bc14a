' Shows and saves the connection, folder, printer and accounting-option settings held in two
' shared settings objects on CsBillCommonClass. When the form is first shown, a BackgroundWorker
' reads the list of data blocks from the database. Only after that completes does Init fill every
' combo box and call Disp to copy the current settings onto the screen. The confirm button runs
' PutData, which checks the inputs and writes the first settings file, then PutData2 writes the
' second; each shared object is updated only after its own write succeeds. The Progress flag
' blocks button handling while loading or saving, and the select button opens a folder browser or
' a staff picker depending on which text box is active.
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace CsBill
Public Class frmSettei
    Inherits frmBase

    '背景処理
    Private Enum ENUM_BACKGROUND
        ''' <summary>
        ''' Each member's Alias text is read back through CsBillFuncClass.GetAlias in
        ''' BW_RunWorkerCompleted to name the task in error messages.
        ''' </summary>
        <ElreNix.Alias("")>
        None
        <ElreNix.Alias("基本情報取得")>
        GetBaseData
    End Enum

    '背景処理用モード
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    'スレッドロック用オブジェクト
    Private bSync As New Object
    'データブロックID一覧
    Private dataAry As List(Of T_DATAFIL)

    '****************************************
    '背景処理用モード
    '****************************************
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            ' The worker thread reads the mode in DoWork while the UI thread sets it, so both
            ' sides take the same bSync lock.
            SyncLock (bSync)
                Return bmode
            End SyncLock
        End Get
        Set(ByVal value As ENUM_BACKGROUND)

            SyncLock (bSync)
                ' The worker starts only on a real change to a mode other than None, so assigning
                ' GetBaseData twice in a row starts it once; BW_RunWorkerCompleted sets None
                ' afterwards, which lets the next GetBaseData assignment start it again.
                Dim changed As Boolean = (bmode <> value)
                bmode = value

                If (changed AndAlso bmode <> ENUM_BACKGROUND.None) Then
                    BW.RunWorkerAsync()
                End If
            End SyncLock
        End Set
    End Property

    '****************************************
    '入力担当者
    '****************************************
    Private WriteOnly Property DataSyain() As Short
        Set(ByVal value As Short)

            Dim rowSyain As DataRow = Nothing

            ' Code 0 means no staff member, so the lookup is skipped and the three fields are
            ' cleared; the same happens when GetSyain finds no row for a non-zero code.
            If (value <> 0) Then
                rowSyain = CsBillFuncClass.GetSyain(value, True)
            End If

            If (rowSyain Is Nothing) Then
                LTextBox10.Text = ""
                LabelD1.Text = ""
                LabelD2.Text = ""
                Exit Property
            End If
            ' The code text is rebuilt from the row rather than from value, and the name is
            ' right-trimmed; these three controls are what PutData later saves as OpereCode,
            ' OpereName and OpereJAN.
            LTextBox10.Text = CInt(rowSyain("OPコード")).ToString("#")
            LabelD1.Text = RTrim(rowSyain("OP名").ToString)
            LabelD2.Text = rowSyain("JAN").ToString

        End Set
    End Property

    '****************************************
    '初期処理
    '****************************************
    Private Sub Init(load As Boolean)

        ' Runs twice per showing. The first call comes from Form_Shown with Progress false: it
        ' only shows the wait message, starts the background load and returns. The second comes
        ' from BW_RunWorkerCompleted with Progress still true, and falls through to clear Progress
        ' and build the lists. Init(True) from Form_Load skips both branches and does nothing.
        If (load = False) Then
            If (Progress = False) Then
                '処理中でないなら
                LabelMsg.Text = "ただいまデータアクセス中です"
                Progress = True

                '背景処理にてデータ取得
                BackgroundMode = ENUM_BACKGROUND.GetBaseData
                Exit Sub
            End If

            '処理中ならば
            Progress = False


            'データブロックID一覧取得
            Dim datablockList As New List(Of ElreNix.LComboData)

            ' When DataGet failed, dataAry is empty and the combo is bound to an empty list. Items
            ' keep dataAry's order, which PutData relies on when it maps SelectedIndex back into
            ' dataAry.
            If (dataAry IsNot Nothing) Then
                For Each rw As T_DATAFIL In dataAry
                    datablockList.Add(New ElreNix.LComboData(rw.Name, rw.ID))
                Next
            End If
            ' Every combo here is bound to LComboData items with Disp shown and Data returned as
            ' SelectedValue, which is what Disp assigns and PutData reads.
            With LComboBox1
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = datablockList
            End With

            '印刷プリンター一覧取得
            Dim prnList As New List(Of ElreNix.LComboData)
            ' Printer names serve as both caption and value, so a saved name selects the matching
            ' entry directly.
            For Each s As String In Drawing.Printing.PrinterSettings.InstalledPrinters
                prnList.Add(New ElreNix.LComboData(s, s))
            Next
            ' The leading entry has an empty value, which Disp selects when no printer name is
            ' stored and PutData saves back as an empty name.
            prnList.Insert(0, New ElreNix.LComboData("なし", ""))

            With LComboBox9
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                ' Each printer combo gets its own copy via ToList. Binding both to one list
                ' instance would share one currency position under the form's BindingContext, so
                ' choosing a printer in one box would move the other.
                .DataSource = prnList.ToList
            End With
            With LComboBox10
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = prnList.ToList
            End With

            Dim pprnList As New List(Of ElreNix.LComboData)
            Dim typ As Type = GetType(CsBillCommonClass.DenpyoPrintPatternN)
            ' One entry per enum member, in the order Enum.GetValues returns them (sorted by
            ' value), with the member's alias as display text; the enum value itself becomes the
            ' SelectedValue.
            For Each i As CsBillCommonClass.DenpyoPrintPatternN In [Enum].GetValues(typ)
                pprnList.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
            Next

            With LComboBox2
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = pprnList
            End With

            Dim pprnList2 As New List(Of ElreNix.LComboData)
            typ = GetType(CsBillCommonClass.DenpyoPrintPatternS)
            For Each i As CsBillCommonClass.DenpyoPrintPatternS In [Enum].GetValues(typ)
                pprnList2.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
            Next

            With LComboBox3
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = pprnList2
            End With

            Dim kubunHhList As New List(Of ElreNix.LComboData)
            typ = GetType(CsBillCommonClass.EnumHasuu)
            For Each i As CsBillCommonClass.EnumHasuu In [Enum].GetValues(typ)
                kubunHhList.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
            Next
            With LComboBox4


                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = kubunHhList
            End With


            Dim kubunDkList As New List(Of ElreNix.LComboData)
            typ = GetType(CsBillCommonClass.EnumKazeiDankai)
            For Each i As CsBillCommonClass.EnumKazeiDankai In [Enum].GetValues(typ)
                kubunDkList.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
            Next
            With LComboBox5
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = kubunDkList
            End With

            Dim torikList1 As New List(Of ElreNix.LComboData)
            Dim torikList2 As New List(Of ElreNix.LComboData)
            typ = GetType(CsBillCommonClass.EnumGenkin)
            ' Two separate lists are built from the same enum so the sales and purchase combos
            ' select independently, as with the printer lists.
            For Each i As CsBillCommonClass.EnumGenkin In [Enum].GetValues(typ)
                torikList1.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
                torikList2.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
            Next
            With LComboBox6
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = torikList1
            End With
            With LComboBox7
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = torikList2
            End With

            Dim kubunZeiList As New List(Of ElreNix.LComboData)
            typ = GetType(CsBillCommonClass.EnumSyohiZei)
            For Each i As CsBillCommonClass.EnumSyohiZei In [Enum].GetValues(typ)
                kubunZeiList.Add(New ElreNix.LComboData(CsBillFuncClass.GetAlias(typ, i), i))
            Next
            With LComboBox8
                .ValueMember = "Data"
                .DisplayMember = "Disp"
                .DataSource = kubunZeiList
            End With

            ' Disp must follow the bindings above, since setting SelectedValue on a combo with no
            ' data source has no item to match.
            Disp()

            ' The error is shown after the screen is filled, so the user still sees the current
            ' settings; PutData then skips the data block check when the list is empty.
            If (dataAry Is Nothing OrElse dataAry.Count <= 0) Then
                ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Err,
                                               "データブロックIDの取得に失敗しました。",
                                                "管理ファイル台帳取得失敗")
            End If

            first = False

            LTextBox1.Focus()
        End If

    End Sub

    '****************************************
    '設定情報を画面に表示する
    '****************************************
    Private Sub Disp()
        ' Copies the two in-memory setting objects onto the controls without reading any file;
        ' layout is suspended so the many text and selection changes are laid out once.
        Me.SuspendLayout()

        'XMLクラスの参照をわかりやすいローカル変数に入れ替える
        With CsBillCommonClass.MyXMLData

            '資金DB接続情報
            LTextBox1.Text = .DBConnectionS

            '圃場DB接続情報
            LTextBox2.Text = .DBConnectionH

            'ログファイルフォルダ
            LTextBox3.Text = .LogFolder

            'データブロックID
            If (.DataBlockNo > 0) Then
                ' A stored number of 0 or less leaves the combo on whatever item binding selected,
                ' normally the first data block.
                LComboBox1.SelectedValue = .DataBlockNo
            End If

            '入金申込書のプリンタ名
            If (Not String.IsNullOrEmpty(.PrinterName_Nyukin)) Then
                ' A printer name that is not installed matches no entry; a null or empty name
                ' selects the leading blank entry added in Init.
                LComboBox9.SelectedValue = .PrinterName_Nyukin
            Else
                LComboBox9.SelectedValue = ""
            End If

            '入金申込書の左マージン（ミリ）
            LTextBox4.Text = .PrinterLeftMargin_Nyukin.ToString("0.0")

            '入金申込書の上マージン（ミリ）
            LTextBox5.Text = .PrinterTopMargin_Nyukin.ToString("0.0")

            '入金申込書の用紙種別
            LComboBox2.SelectedValue = .PrintPattern_Nyukin

            '払戻請求書のプリンタ名
            If (Not String.IsNullOrEmpty(.PrinterName_Syukin)) Then
                LComboBox10.SelectedValue = .PrinterName_Syukin
            Else
                LComboBox10.SelectedValue = ""
            End If

            '払戻請求書の左マージン（ミリ）
            LTextBox6.Text = .PrinterLeftMargin_Syukin.ToString("0.0")

            '払戻請求書の上マージン（ミリ）
            LTextBox7.Text = .PrinterTopMargin_Syukin.ToString("0.0")

            '払戻請求書の用紙種別
            LComboBox3.SelectedValue = .PrintPattern_Syukin

            'PMSフォルダ
            LTextBox8.Text = .PMSFolder

            '端数処理
            LComboBox4.SelectedValue = .KubunHasuu

            '課税段階
            LComboBox5.SelectedValue = .KubunDankai

            '販売取引
            LComboBox6.SelectedValue = .KubunHanbaiTorihiki

            '仕入取引
            LComboBox7.SelectedValue = .KubunSiireTorihiki

            '締日
            LTextBox9.Text = .KubunSimebi.ToString("#")

            '消費税区分
            LComboBox8.SelectedValue = .KubunZei

            '入力担当者
            LTextBox10.Text = .OpereCode.ToString("#")
            ' Name and JAN labels are restored from the stored values rather than looked up again
            ' through DataSyain; a stored code of 0 has already been shown as an empty box by the
            ' "#" format above.
            LabelD1.Text = .OpereName
            LabelD2.Text = .OpereJAN

            '取引銀行
            LTextBox11.Text = .MyBank1
            LTextBox12.Text = .MyBank2

        End With

        ' The second settings object supplies the two registration numbers and whether each is
        ' printed; each check box is ticked only when its flag equals Print.
        With CsBillCommonClass.MyXMLData2
            LTextBox13.Text = .NoHoujin
            LCheckBox1.Checked = (.NoHoujinPrintFlag = CsBillXMLClass2.EnumPrintFlag.Print)
            LTextBox14.Text = .NoTouroku
            LCheckBox2.Checked = (.NoTourokuPrintFlag = CsBillXMLClass2.EnumPrintFlag.Print)
        End With

        Me.ResumeLayout()
    End Sub

    '****************************************
    '選択ボタンによる画面遷移
    '****************************************
    Private Sub SelectWindow()
        ' The action depends on the active input's number, taken from the digits after LTextBox in
        ' its name; for example, LTextBox8 gives 8.
        Dim ctrl As Control = Me.ActiveInput

        Select Case CInt(ElreNix.DalbedexFuncClass.StrToL(Replace(ctrl.Name, "LTextBox", "")))
            Case 3, 8
                ' Boxes 3 and 8 both take a folder. The dialog is modal, so its result is applied
                ' right here and focus then returns to the box.
                Using dlg = New FolderBrowserDialog
                    If CInt(ElreNix.DalbedexFuncClass.StrToL(Replace(ctrl.Name, "LTextBox", ""))) = 8 Then
                        dlg.Description = "PMSシステムが格納されているフォルダを指定して下さい。"
                    Else
                        dlg.Description = "ログファイルを出力するフォルダを指定して下さい。"
                    End If

                    ' A non-blank current value opens the browser at that folder; cancelling
                    ' leaves the box unchanged.
                    If (Trim(ctrl.Text) <> "") Then
                        'すでに格納されているデータがあればそれをセット
                        dlg.SelectedPath = Trim(ctrl.Text)
                    End If

                    If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                        ctrl.Text = dlg.SelectedPath
                    End If
                End Using
                ctrl.Focus()
            Case 10
                '入力担当者
                Dim wkSyain = CShort(ElreNix.DalbedexFuncClass.StrToL(ctrl.Text))

                ' The staff picker is shown modeless, so its choice is applied later in
                ' SelectWindowClosed through the FormClosed handler wired here.
                Dim dlg As New dlgSyain With {.ActiveCode = wkSyain}
                AddHandler dlg.FormClosed, AddressOf ClosedForm
                dlg.Show(Me)

            ' Any other number just keeps focus on the active input.
            Case Else
                ctrl.Focus()
        End Select
    End Sub

    '****************************************
    '選択ボタンで開いたウィンドウが閉じた時の処理
    '****************************************
    Private Sub SelectWindowClosed(ByVal dlg As Form)
        ' ActiveInput is read again at close time, so the result goes to whichever input is active
        ' when the picker closes, normally box 10, which opened it.
        Dim ctrl As Control = Me.ActiveInput

        ' Unhooking keeps this form from holding a handler on the closed dialog instance.
        RemoveHandler dlg.FormClosed, AddressOf ClosedForm

        Dim res = dlg.DialogResult
        Dim strCode As Integer = 0
        Dim intCode As Integer = 0

        ' Only an OK result from a dlgSelBase-derived dialog carries a selected row. For box 10,
        ' the row's OPコード value goes through DataSyain, which fills the code, name and JAN fields
        ' together.
        If (res = Windows.Forms.DialogResult.OK AndAlso TypeOf dlg Is dlgSelBase) Then
            Dim selRow As DataRow = CType(dlg, dlgSelBase).SelectData

            If (selRow IsNot Nothing) Then
                intCode = CInt(ElreNix.DalbedexFuncClass.StrToL(Replace(ctrl.Name, "LTextBox", "")))
                Select Case intCode
                    Case 10
                        strCode = CInt(selRow("OPコード"))
                        DataSyain = CType(strCode, Short)
                End Select
            End If
        End If
        ' OK moves on to the next tab-stop control, wrapping at the end; any other result puts the
        ' caret back in the same box. Activate brings this form forward again after the modeless
        ' dialog.
        If (res = Windows.Forms.DialogResult.OK) Then
            Me.SelectNextControl(ctrl, True, True, True, True)
        Else
            ctrl.Select()
        End If
        Me.Activate()

    End Sub

    '****************************************
    '画面の内容をデータ化する
    '****************************************
    Private Function PutData() As ElreNix.DalbedexFuncClass.RetCode

        ' Returns Err after showing every missing-value message, Exception when the first file
        ' write fails, or otherwise the result of PutData2.
        Dim retc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim messageAry As New List(Of String)
        Dim dialogMessage As String = ""
        Dim firstCtrl As Control = Nothing

        '画面の値を格納用変数に入れる

        '資金DB接続情報
        Dim connS As String = Trim(LTextBox1.Text)

        '圃場DB接続情報
        Dim connH As String = Trim(LTextBox2.Text)

        'ログファイルフォルダ
        Dim logFolder As String = Trim(LTextBox3.Text)

        'データブロックID
        Dim dataBlockID As String = ""
        ' The combo's index maps straight into dataAry because Init built the items in dataAry's
        ' order; an index outside the list leaves the ID string empty and the number 0.
        Dim dataBlockNo As Integer = 0
        If LComboBox1.SelectedValue IsNot Nothing Then
            Dim idx As Integer = LComboBox1.SelectedIndex
            If (idx >= 0 AndAlso idx < dataAry.Count) Then
                dataBlockID = dataAry(idx).BlockID
                dataBlockNo = dataAry(idx).ID
            End If
        End If

        '入金申込書のプリンタ名
        Dim prn_Nyukin As String = ""
        If (LComboBox9.SelectedValue IsNot Nothing) Then
            prn_Nyukin = LComboBox9.SelectedValue.ToString
        End If

        '入金申込書の左マージン（ミリ）
        Dim margin_L_Nyukin As Single = ElreNix.DalbedexFuncClass.StrToDc(LTextBox4.Text)

        '入金申込書の上マージン（ミリ）
        Dim margin_T_Nyukin As Single = ElreNix.DalbedexFuncClass.StrToDc(LTextBox5.Text)

        '入金申込書の用紙種別
        Dim ptn_Nyukin As CsBillCommonClass.DenpyoPrintPatternN = CsBillCommonClass.DenpyoPrintPatternN.One
        ' Each enum choice starts at a default member and is replaced only when its combo has a
        ' selection; assigning the Object SelectedValue to an enum variable relies on VB's
        ' implicit conversion.
        If (LComboBox2.SelectedValue IsNot Nothing) Then
            ptn_Nyukin = LComboBox2.SelectedValue
        End If

        '払戻請求書のプリンタ名
        Dim prn_Syukin As String = ""
        If (LComboBox10.SelectedValue IsNot Nothing) Then
            prn_Syukin = LComboBox10.SelectedValue.ToString
        End If

        '払戻請求書の左マージン（ミリ）
        Dim margin_L_Syukin As Single = ElreNix.DalbedexFuncClass.StrToDc(LTextBox6.Text)

        '払戻請求書の上マージン（ミリ）
        Dim margin_T_Syukin As Single = ElreNix.DalbedexFuncClass.StrToDc(LTextBox7.Text)

        '払戻請求書の用紙種別
        Dim ptn_Syukin As CsBillCommonClass.DenpyoPrintPatternS = CsBillCommonClass.DenpyoPrintPatternS.One
        If (LComboBox3.SelectedValue IsNot Nothing) Then
            ptn_Syukin = LComboBox3.SelectedValue
        End If

        'PMSフォルダ
        Dim pmsFolder As String = Trim(LTextBox8.Text)

        '入力単位端数区分
        Dim hasuuKubun As CsBillCommonClass.EnumHasuu = CsBillCommonClass.EnumHasuu.Kirisute
        If (LComboBox4.SelectedValue IsNot Nothing) Then
            hasuuKubun = LComboBox4.SelectedValue
        End If

        '課税段階区分
        Dim dankaiKubun As CsBillCommonClass.EnumKazeiDankai = CsBillCommonClass.EnumKazeiDankai.Denpyo
        If (LComboBox5.SelectedValue IsNot Nothing) Then
            dankaiKubun = LComboBox5.SelectedValue
        End If

        '販売取引区分
        Dim hanbaiTorihikiKubun As CsBillCommonClass.EnumGenkin = CsBillCommonClass.EnumGenkin.Genkin
        If (LComboBox6.SelectedValue IsNot Nothing) Then
            hanbaiTorihikiKubun = LComboBox6.SelectedValue
        End If

        '仕入取引区分
        Dim siireTorihikiKubun As CsBillCommonClass.EnumGenkin = CsBillCommonClass.EnumGenkin.Genkin
        If (LComboBox7.SelectedValue IsNot Nothing) Then
            siireTorihikiKubun = LComboBox7.SelectedValue
        End If

        '消費税区分
        Dim syohiZeiKubun As CsBillCommonClass.EnumSyohiZei = CsBillCommonClass.EnumSyohiZei.UtiZei
        If (LComboBox8.SelectedValue IsNot Nothing) Then
            syohiZeiKubun = LComboBox8.SelectedValue
        End If

        '締日区分
        Dim simebi As Integer = ElreNix.DalbedexFuncClass.StrToL(LTextBox9.Text)

        '入力担当者
        Dim opere_Code As Integer = ElreNix.DalbedexFuncClass.StrToL(LTextBox10.Text)
        Dim opere_Name As String = ""
        Dim opere_JAN As String = ""
        ' Name and JAN are taken from the labels only for a non-zero code, so clearing the code
        ' also saves a blank name and JAN.
        If (opere_Code <> 0) Then
            opere_Name = LabelD1.Text
            opere_JAN = LabelD2.Text
        End If

        '取引銀行
        Dim myBank1 As String = RTrim(LTextBox11.Text)
        Dim myBank2 As String = RTrim(LTextBox12.Text)

        'エラーチェック
        If (String.IsNullOrEmpty(connS)) Then
            ' Checks run in screen order and every failure is collected; firstCtrl keeps the
            ' earliest failing control, so focus lands on the topmost problem.
            retc = ElreNix.DalbedexFuncClass.RetCode.Err
            messageAry.Add("資金DB接続情報が指定されていません。")
            If firstCtrl Is Nothing Then
                firstCtrl = LTextBox1
            End If
        End If

        If (String.IsNullOrEmpty(connH)) Then
            retc = ElreNix.DalbedexFuncClass.RetCode.Err
            messageAry.Add("圃場DB接続情報が指定されていません。")
            If firstCtrl Is Nothing Then
                firstCtrl = LTextBox2
            End If
        End If

        ' A missing data block is an error only when the list actually loaded; with an empty list,
        ' the settings can still be saved with no block.
        If (String.IsNullOrEmpty(dataBlockID) AndAlso dataAry IsNot Nothing AndAlso dataAry.Count > 0) Then
            retc = ElreNix.DalbedexFuncClass.RetCode.Err
            messageAry.Add("データブロックIDが指定されていません。")
            If firstCtrl Is Nothing Then
                firstCtrl = LComboBox1
            End If
        End If

        If (String.IsNullOrEmpty(pmsFolder)) Then
            retc = ElreNix.DalbedexFuncClass.RetCode.Err
            messageAry.Add("PMSフォルダが指定されていません。")
            If firstCtrl Is Nothing Then
                firstCtrl = LTextBox8
            End If
        End If

        ' Validation failure returns before Progress is set, so nothing needs resetting on this
        ' path.
        If (messageAry.Count > 0) Then
            ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning,
                                           Join(messageAry.ToArray, vbCrLf),
                                           "設定値エラー")
            firstCtrl.Focus()
            Return retc
        End If

        ' Progress stays set from here to the end, so button clicks are ignored while saving.
        LabelMsg.Text = "ただいまデータアクセス中です"
        Progress = True

        '設定ファイルの内容を更新する
        Dim exeFolder As String = ElreNix.DalbedexFuncClass.GetExeFolder
        ' A fresh object is first loaded with every current member, so settings not shown on this
        ' form are written back unchanged.
        Dim xmlData As New CsBillXMLClass(exeFolder)
        With xmlData

            .MemberCopy(CsBillCommonClass.MyXMLData)

            '資金DB接続情報
            .DBConnectionS = connS

            '圃場DB接続情報
            .DBConnectionH = connH

            'ログファイルフォルダ
            .LogFolder = logFolder

            'データブロックID
            .DataBlockID = dataBlockID
            .DataBlockNo = dataBlockNo

            '入金申込書のプリンタ
            .PrinterName_Nyukin = prn_Nyukin

            '入金申込書の左マージン（ミリ）
            .PrinterLeftMargin_Nyukin = margin_L_Nyukin

            '入金申込書の上マージン（ミリ）
            .PrinterTopMargin_Nyukin = margin_T_Nyukin

            '入金申込書の用紙種別
            .PrintPattern_Nyukin = ptn_Nyukin

            '払戻請求書のプリンタ
            .PrinterName_Syukin = prn_Syukin

            '払戻請求書の左マージン（ミリ）
            .PrinterLeftMargin_Syukin = margin_L_Syukin

            '払戻請求書の上マージン（ミリ）
            .PrinterTopMargin_Syukin = margin_T_Syukin

            '払戻請求書の用紙種別
            .PrintPattern_Syukin = ptn_Syukin

            'PMSフォルダ
            .PMSFolder = pmsFolder

            '端数処理
            .KubunHasuu = hasuuKubun

            '課税段階
            .KubunDankai = dankaiKubun

            '販売取引
            .KubunHanbaiTorihiki = hanbaiTorihikiKubun

            '仕入取引
            .KubunSiireTorihiki = siireTorihikiKubun

            '締日
            .KubunSimebi = CShort(simebi)

            '消費税区分
            .KubunZei = syohiZeiKubun

            '入力担当者
            .OpereCode = CShort(opere_Code)
            .OpereName = opere_Name
            .OpereJAN = opere_JAN

            '取引銀行
            .MyBank1 = myBank1
            .MyBank2 = myBank2

            ' This comparison must run before the write and MemberCopy below; afterwards the
            ' shared object already holds the new connection, and the two would always match.
            Dim chgKakutei As Boolean = (CsBillCommonClass.MyXMLData.DBConnectionS <> .DBConnectionS)

            'ファイルに保持する
            Try
                ' The shared settings are updated only after Write succeeds, so a failed save
                ' leaves the in-memory values as they were.
                .Write()
                CsBillCommonClass.MyXMLData.MemberCopy(xmlData)

                ' The log path is rebuilt from the new folder; for example, a folder C:\Logs gives
                ' C:\Logs\B. No folder leaves the log name empty.
                ElreNix.DalbedexFuncClass.MyLogName = ""
                If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.LogFolder) = False) Then
                    ElreNix.DalbedexFuncClass.MyLogName = IO.Path.Combine(CsBillCommonClass.MyXMLData.LogFolder, "B")
                End If

                dialogMessage = String.Format("ConfigSave Success")
            Catch ex As Exception
                retc = ElreNix.DalbedexFuncClass.RetCode.Exception
                messageAry.Add(String.Format("設定の保存に失敗しました。{0}<{1}>{0}[{2}]",
                                              vbCrLf,
                                              ex.GetType.Name,
                                              ex.Message))
                dialogMessage = String.Format("ConfigSave Error:<{0}>{1}{2}{3}{2}",
                                               ex.GetType.Name,
                                               ex.Message,
                                               vbCrLf,
                                               ex.StackTrace)
            End Try

            ' Success and failure are both logged, with the settings file's full name appended.
            If (Not String.IsNullOrEmpty(dialogMessage)) Then
                dialogMessage &= String.Format(": File=[{0}]",
                                        .ConfigFullName)
                ElreNix.DalbedexFuncClass.LogPut("設定", dialogMessage)
            End If

            ' On a write failure, retc holds Exception and is cast to MesKubun to pick the dialog
            ' type; the second file is attempted only when the first was saved.
            If (messageAry.Count > 0) Then
                ElreNix.DalbedexFuncClass.MesDisp(
                                               CType(retc, ElreNix.DalbedexFuncClass.MesKubun),
                               Join(messageAry.ToArray, vbCrLf),
                               "設定保存失敗")
            Else
                retc = PutData2()

                If (retc = ElreNix.DalbedexFuncClass.RetCode.Success) Then
                    Dim mesg As String = "設定を保存しました。" & vbCrLf & vbCrLf & _
                        "※この変更は、資金管理システム(CsBill)とバーコードサーバプログラム(CsCenter)両方に影響します。" & vbCrLf & vbCrLf & _
                        "開いている画面を全て閉じて、メニューから処理をやり直して下さい。"

                    ' The extra notice appears when the box 1 connection text differs from the
                    ' previous one, since the data block list on screen was read through the
                    ' previous connection.
                    If (chgKakutei = True) Then
                        mesg &= vbCrLf & vbCrLf & "資金DB接続情報が変わったので、データブロックIDを設定し直して下さい。"
                    End If

                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Info,
                                                   mesg,
                               "設定保存完了")

                End If
            End If
        End With

        ' Progress is cleared on every path past validation; any result other than Success puts
        ' focus back on the first box.
        Progress = False
        If (retc <> ElreNix.DalbedexFuncClass.RetCode.Success) Then
            LTextBox1.Focus()
        End If
        Return retc
    End Function

    ''' <summary>
    ''' Saves the registration numbers and their print flags to the second settings file the same
    ''' way PutData saves the first. It copies all current members, overwrites the edited ones,
    ''' writes the file, then copies back into the shared object only on success. An unchecked box
    ''' saves NoPrint.
    ''' </summary>
    Private Function PutData2() As ElreNix.DalbedexFuncClass.RetCode
        Dim noHoujin As String = RTrim(LTextBox13.Text)
        Dim noTouroku As String = RTrim(LTextBox14.Text)

        Dim houjinFlg As CsBillXMLClass2.EnumPrintFlag = CsBillXMLClass2.EnumPrintFlag.NoPrint
        Dim tourokuFlg As CsBillXMLClass2.EnumPrintFlag = CsBillXMLClass2.EnumPrintFlag.NoPrint

        If (LCheckBox1.Checked = True) Then
            houjinFlg = CsBillXMLClass2.EnumPrintFlag.Print
        End If
        If (LCheckBox2.Checked = True) Then
            tourokuFlg = CsBillXMLClass2.EnumPrintFlag.Print
        End If

        Dim exeFolder As String = ElreNix.DalbedexFuncClass.GetExeFolder
        Dim xmlData2 As New CsBillXMLClass2(exeFolder)
        With xmlData2

            .MemberCopy(CsBillCommonClass.MyXMLData2)

            .NoHoujin = noHoujin
            .NoHoujinPrintFlag = houjinFlg
            .NoTouroku = noTouroku
            .NoTourokuPrintFlag = tourokuFlg

            Dim retc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
            Dim dialogMessage As String = ""
            Dim errorMessage As String = ""

            'ファイルに保持する
            Try
                ' On failure, the shared object is left untouched and the error goes both to the
                ' log and to a dialog.
                .Write()
                CsBillCommonClass.MyXMLData2.MemberCopy(xmlData2)

                dialogMessage = String.Format("ConfigSave2 Success")
            Catch ex As Exception
                retc = ElreNix.DalbedexFuncClass.RetCode.Exception
                errorMessage = String.Format("固有設定の保存に失敗しました。{0}<{1}>{0}[{2}]",
                                              vbCrLf,
                                              ex.GetType.Name,
                                              ex.Message)
                dialogMessage = String.Format("ConfigSave2 Error:<{0}>{1}{2}{3}{2}",
                                               ex.GetType.Name,
                                               ex.Message,
                                               vbCrLf,
                                               ex.StackTrace)
            End Try

            If (Not String.IsNullOrEmpty(dialogMessage)) Then
                dialogMessage &= String.Format(": File=[{0}]",
                                        .ConfigFullName)
                ElreNix.DalbedexFuncClass.LogPut("設定", dialogMessage)
            End If

            If (Not String.IsNullOrEmpty(errorMessage)) Then
                ElreNix.DalbedexFuncClass.MesDisp(
                                               CType(retc, ElreNix.DalbedexFuncClass.MesKubun),
                                                   errorMessage,
                                                   "固有設定保存失敗")
            End If

            Return retc
        End With
    End Function

    '****************************************
    '画面別ボタン設定
    '****************************************
    Protected Overrides Sub ButtonSet()
        ' Button8 is enabled only when it currently shows the select caption and the active
        ' input's Tag is S; with any other caption, its state is left alone.
        If (Button8.Text = "選択") Then
            If (Me.ActiveInput Is Nothing) Then
                Button8.Enabled = False
            ElseIf (Me.ActiveInput.Tag = "S") Then
                Button8.Enabled = True
            Else
                Button8.Enabled = False
            End If
        End If

    End Sub

    '****************************************
    'ボタンクリック処理
    '****************************************
    Protected Overrides Sub ButtonClicked(btn As Button)

        ' Clicks are ignored while loading or saving.
        If (Progress = True) Then
            Exit Sub
        End If

        'クリックされたボタンに設定されているコマンドを取得する
        Dim ButtonCommand As String = ""

        If btn IsNot Nothing Then
            ' Focusing the button first makes the text box being left run its Validating handler;
            ' line breaks in the caption are removed before matching.
            btn.Focus()
            ButtonCommand = Replace(btn.Text, vbCrLf, "")
        End If

        ' A missing button gives an empty command and closes the form like the exit button.
        Select Case ButtonCommand
            Case "", "終了"
                Me.Close()
                Exit Sub
            Case "確定"
                ' After Validate, the button is still active only if no text box pulled focus back
                ' with an error, so saving or selecting goes ahead only with accepted inputs. The
                ' form closes when PutData's code compares as 0 or below.
                Me.Validate()
                If (Me.ActiveControl.Equals(btn) = True) Then
                    If (PutData() <= 0) Then
                        Me.Close()
                    End If
                End If

            Case "選択"
                Me.Validate()
                If (Me.ActiveControl.Equals(btn) = True) Then
                    SelectWindow()
                End If
                Exit Sub

        End Select

    End Sub

    '****************************************
    'データ情報取得
    '****************************************
    Private Function DataGet() As ElreNix.DalbedexFuncClass.RetCode
        ' Runs on the worker thread from DoWork and touches only dataAry and the shared settings,
        ' never a control. Returns Success with rows, NoData with none, Err when no connection is
        ' set, or whatever DBError returns for a thrown exception.
        Dim retc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success

        Dim tableName As String = "T_DATAFIL"
        Dim errMsg As String = ""
        Dim dtlMsg As String = ""

        ' The list is reused and cleared, so a reload starts empty.
        If (dataAry Is Nothing) Then
            dataAry = New List(Of T_DATAFIL)
        Else
            dataAry.Clear()
        End If

        If String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS) Then
            retc = ElreNix.DalbedexFuncClass.RetCode.Err
            errMsg = String.Format("設定なし:資金DB接続情報")
        Else

            Try
                Using conn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    conn.Open()

                    Try
                        Using comm As New SqlCommand()
                            With comm
                                .Connection = conn
                                .CommandType = CommandType.Text

                                ' The two DalbedexFuncClass SQL prefixes run first in the same
                                ' batch. Rows are kept only if ID is above 0 and file is not NULL
                                ' or empty, and they are ordered by ID.
                                .CommandText = String.Format("{0}; {1}; " &
                                                            "select [data], [file], [ID] " &
                                                            "from [dbo].[uf_圃場DB_管理ファイル台帳取得]() " &
                                                            "where ([ID] > 0)  " &
                                                            " and ([file] is not NULL) " &
                                                            " and ([file] <> '') " &
                                                            "order by [ID];",
                                                            ElreNix.DalbedexFuncClass.SQLSetString,
                                                            ElreNix.DalbedexFuncClass.SQLSetXactAbort
                                                        )
                            End With

                            ' Each row becomes one T_DATAFIL, with data as its Name, file as its
                            ' BlockID and ID as its ID. A NULL data column becomes an empty name;
                            ' file needs no NULL check because the query excludes NULL.
                            Dim dr As SqlDataReader = comm.ExecuteReader()

                            Dim WkData As String = ""
                            Dim WkFile As String = ""
                            Dim WkID As Integer = 0
                            Try
                                If dr.HasRows Then
                                    While dr.Read
                                        '[data]
                                        If (Not dr.IsDBNull(0)) Then
                                            WkData = RTrim(dr.GetString(0))
                                        Else
                                            WkData = ""
                                        End If
                                        '[file]
                                        WkFile = RTrim(dr.GetString(1))
                                        '[ID]
                                        WkID = dr.GetInt32(2)

                                        dataAry.Add(New T_DATAFIL(WkID, WkData, WkFile))

                                    End While
                                End If
                            Finally
                                ' The reader is closed in Finally, so the connection can still be
                                ' closed when a read throws.
                                dr.Close()
                            End Try

                        End Using

                        ' The count text only feeds the log message; NoData is kept apart from
                        ' errors so the empty list is handled by Init.
                        If (dataAry.Count <= 0) Then
                            retc = ElreNix.DalbedexFuncClass.RetCode.NoData
                            errMsg = "データなし"
                        Else
                            errMsg = String.Format("データあり:[{0}]件", dataAry.Count)
                        End If

                    Finally
                        conn.Close()
                    End Try
                End Using
            Catch msex As SqlException
                retc = ElreNix.DalbedexFuncClass.DBError(msex, tableName, errMsg, dtlMsg)
            Catch ex As Exception
                retc = ElreNix.DalbedexFuncClass.DBError(ex, tableName, errMsg, dtlMsg)
            End Try
        End If

        ' Any outcome other than Success or NoData empties the list, so partly read rows are never
        ' offered.
        If (retc <> ElreNix.DalbedexFuncClass.RetCode.Success AndAlso
            retc <> ElreNix.DalbedexFuncClass.RetCode.NoData) Then
            dataAry.Clear()
        End If

        ' Success and failure both go through MesLogPut with the outcome code.
        MesLogPut(retc, errMsg, "", "管理ファイル台帳取得")
        Return retc
    End Function

    '****************************************
    '選択ボタン等でフォームクローズ処理用
    'フォーム上にデータを持っているのであればここに設定する
    '****************************************
    Private Sub ClosedForm(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' The sender is the picker opened in SelectWindow.
        Dim frm As Form = CType(sender, Form)
        If (frm IsNot Nothing) Then
            SelectWindowClosed(frm)
        End If
    End Sub

    '****************************************
    '各フォームのロードで呼ばれる処理
    '****************************************
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Init(True) does no work; loading is started from Form_Shown instead.
        Init(True)
    End Sub

    '****************************************
    '各フォームのアクティブ化時に呼ばれる処理
    '****************************************
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Starting here, after the form is visible, lets the wait message show while the database
        ' is read.
        Init(False)
    End Sub

    '****************************************
    'テキストボックスのバリデート処理
    '****************************************
    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles LTextBox1.Validating,
        LTextBox2.Validating,
        LTextBox3.Validating,
        LTextBox4.Validating,
        LTextBox5.Validating,
        LTextBox6.Validating,
        LTextBox7.Validating,
        LTextBox8.Validating,
        LTextBox9.Validating,
        LTextBox10.Validating,
        LTextBox11.Validating,
        LTextBox12.Validating,
        LTextBox13.Validating,
        LTextBox14.Validating
        ' Each box's number comes from its name, as in SelectWindow. A non-empty ErrorMessage from
        ' the box itself is shown, focus is put back, and no normalising is done.
        Dim ctrl As ElreNix.LTextBox = DirectCast(sender, ElreNix.LTextBox)
        Dim ctrlNo As Integer = CInt(ElreNix.DalbedexFuncClass.StrToL(Replace(ctrl.Name, "LTextBox", "")))

        If (ctrl.ErrorMessage <> "") Then
            ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning,
                      ctrl.ErrorMessage,
                      "入力エラー")
            ctrl.Focus()
            Exit Sub
        End If

        Select Case ctrlNo
            Case 1, 2, 3, 8    'データベース接続情報、ログフォルダ、PMSフォルダ
                Dim str As String = Trim(ctrl.Text)
                ctrl.Text = str
            ' Margins are parsed and shown again with one decimal; for example, 3 becomes 3.0.
            Case 4, 5, 6, 7
                Dim num As Single = ElreNix.DalbedexFuncClass.StrToDc(Trim(ctrl.Text))
                ctrl.Text = num.ToString("0.0")
            ' Both are parsed to Short and formatted with "#", so 0 shows as an empty box. Box 10
            ' also reloads the staff name and JAN through DataSyain, clearing them when the code
            ' is 0 or unknown.
            Case 9, 10   '締日、担当者コード
                Dim num As Short = ElreNix.DalbedexFuncClass.StrToL(ctrl.Text)
                ctrl.Text = num.ToString("#")
                '担当者コード
                If Replace(ctrl.Name, "LTextBox", "") = "10" Then
                    DataSyain = num
                End If
            ' Text is cut to the box's MaxLength through MojiCut.
            Case 11, 12, 13, 14 '取引銀行１、取引銀行２、法人番号、インボイス番号
                Dim str As String = ElreNix.DalbedexFuncClass.MojiCut(ctrl.Text, ctrl.MaxLength, False)
                ctrl.Text = str
        End Select

    End Sub

    '****************************************
    '非画面項目制御処理
    '****************************************
    '非同期処理
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW.DoWork
        ' Runs on the worker thread; the mode is read through the locked property. An exception
        ' thrown by DataGet reaches BW_RunWorkerCompleted as e.Error.
        Select Case (Me.BackgroundMode)
            Case ENUM_BACKGROUND.GetBaseData    '基本情報取得
                e.Result = DataGet()
            Case Else

        End Select
    End Sub

    '非同期処理完了
    Private Sub BW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' Raised on the UI thread, so Init can touch controls here. The alias of the current mode
        ' names the task in messages.
        Dim msg As String = CsBillFuncClass.GetAlias(GetType(ENUM_BACKGROUND), Me.BackgroundMode)

        If (e.Error IsNot Nothing) Then
            Dim dispMsg As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]",
                                                   msg,
                                                   vbCrLf,
                                                   e.Error.GetType.ToString,
                                                   e.Error.Message)
            Dim putMsg = String.Format("Background-Error({0}):<{1}>{2}{3}{4}",
                                       msg,
                                       e.Error.GetType.ToString,
                                       e.Error.Message,
                                       vbCrLf,
                                       e.Error.StackTrace)

            ' The log gets the exception's type, message and stack trace, and the screen a shorter
            ' form; Init is not re-entered in this case.
            MesLogPut(-1, putMsg, dispMsg, msg)
        Else
            Select Case (Me.BackgroundMode)
                Case ENUM_BACKGROUND.GetBaseData    '基本情報取得
                    Init(False)
                Case Else

            End Select
        End If
        ' Resetting to None lets the next assignment of GetBaseData start the worker again.
        Me.BackgroundMode = ENUM_BACKGROUND.None
    End Sub

    '****************************************
    '設定選択データ格納クラス
    '****************************************
    Public Class T_DATAFIL
        ''' <summary>
        ''' ID is the combo value and the number PutData stores as DataBlockNo; Name is the
        ''' displayed text; BlockID is saved as DataBlockID.
        ''' </summary>
        Public ID As Integer
        Public Name As String
        Public BlockID As String

        Public Sub New(pID As Integer, pName As String, pBlockID As String)
            Me.ID = pID
            Me.Name = pName
            Me.BlockID = pBlockID
        End Sub
    End Class

End Class
End Namespace
