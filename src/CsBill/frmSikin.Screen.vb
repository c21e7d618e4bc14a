' Screen-side logic of the form: it fills combo boxes from enums and account data, sets captions
' and enabled states on the switchable button bank, and sends display, input-area setup and data
' display to per-mode routines chosen by SyoriMode. SetGrid copies aryItiran into DS.Tables(0) and
' stores each item's list index in 格納No. CheckDelete and PutYayoi_Check use that index to map
' checked grid rows back to list items, so the list and the grid must stay in step. Lookup dialogs
' are opened modelessly with ClosedForm attached to FormClosed, and SelectWindowClosed writes the
' chosen code into the data slot of the text box that opened them. Master maintenance runs as a
' separate Config.exe process.
Imports CsBill.CsBillCommonClass
Imports CsBill.CsBillFuncClass
Imports ElreNix.DalbedexFuncClass

Imports System.Enum

Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

    'データ型

    '***削除処理用***

#Region "Initialize"
    '----------------------------
    '   Initializeルーチン
    '----------------------------
    Private Sub SetCombo()
        '区分
        '処理形態
        Dim stype As Type = GetType(EnumGenkin)
        ' Each enum value becomes one entry, with GetAlias giving the display text and the Short
        ' value as the bound data.
        Dim cmbS As New List(Of ElreNix.LComboData)
        For Each s As Short In [Enum].GetValues(stype)
            cmbS.Add(New ElreNix.LComboData(GetAlias(stype, s), s))
        Next

        ' ValueMember and DisplayMember are set before DataSource, so the list is bound once with
        ' the right member names.
        With LComboBox1
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            .DataSource = cmbS
        End With

        '** 口座コンボボックス **
        Dim Cmb2 As New List(Of ElreNix.LComboData)
        ' Three separate lists are built from the same accounts so that each combo has its own
        ' list. Combos bound to one shared list would move their selection together, and Cmb6 also
        ' gets an extra entry the others must not have.
        Dim Cmb3 As New List(Of ElreNix.LComboData)
        Dim Cmb6 As New List(Of ElreNix.LComboData)
        ' When datKoza is Nothing the two account combos stay empty, and LComboBox6 holds only the
        ' すべて entry.
        If datKoza IsNot Nothing Then
            For Each r As CsBillKozaClass In datKoza
                Cmb2.Add(New ElreNix.LComboData(r.AccountName, r.AccountID))
                Cmb3.Add(New ElreNix.LComboData(r.AccountName, r.AccountID))
                Cmb6.Add(New ElreNix.LComboData(r.AccountName, r.AccountID))
            Next
        End If

        '** 口座振込元コンボボックス **
        With LComboBox2
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            .DataSource = Cmb2
        End With

        '** 口座振込先コンボボックス **
        With LComboBox3
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            .DataSource = Cmb3
        End With

        '** 表示区分コンボボックス **
        With LComboBox6
            '全てを追加
            Cmb6.Insert(0, New ElreNix.LComboData("すべて", EnumAll))
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            ' The すべて entry inserted at index 0 carries EnumAll as its data, ahead of every
            ' account.
            .DataSource = Cmb6
        End With

        '入金区分
        stype = GetType(EnumNyukin)
        ' cmbNyukin and cmbSyukin are stored in fields rather than bound here, and they are
        ' rebuilt on every call.
        cmbNyukin = New List(Of ElreNix.LComboData)
        For Each s As Short In [Enum].GetValues(stype)
            cmbNyukin.Add(New ElreNix.LComboData(GetAlias(stype, s), s))
        Next

        '出金区分
        stype = GetType(EnumSyukin)
        cmbSyukin = New List(Of ElreNix.LComboData)
        For Each s As Short In [Enum].GetValues(stype)
            cmbSyukin.Add(New ElreNix.LComboData(GetAlias(stype, s), s))
        Next

        '消費税コンボボックス

        stype = GetType(EnumSyohiZei)
        Dim cmbS4 As New List(Of ElreNix.LComboData)
        For Each s As Short In [Enum].GetValues(stype)
            cmbS4.Add(New ElreNix.LComboData(GetAlias(stype, s), s))
        Next

        With LComboBox5
            .ValueMember = "Data"
            .DisplayMember = "Disp"
            .DataSource = cmbS4
        End With
    End Sub

#End Region

#Region "Display"

    '**************************************************
    '   処理形態から画面を分岐　ディスパッチャ
    '**************************************************
    Private Sub DispSyori()
        ' Layout stays suspended across all caption and per-mode changes so the form lays out
        ' once, at ResumeLayout. For the same reason DispKirikae is called with False, since
        ' layout is already suspended.
        Me.SuspendLayout()

        '切替ボタン
        DispKirikae(False)

        '処理形態の設定
        LabelKub.Text = GetAlias(typeS, SyoriMode)

        '処理別内容表示
        Select Case SyoriMode
            ' Uriage and Siire share one routine, and Nyukin and Syukin share another. A SyoriMode
            ' outside these four cases gets no mode-specific display.
            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                DispSyori_Uriage()
            Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                DispSyori_Nyukin()
            Case ENUM_SYORI.Sikiri
                DispSyori_Sikiri()
            Case ENUM_SYORI.Kouza
                DispSyori_Koza()
        End Select

        '選択/解除 ボタン
        Button8.Enabled = Button8.Text <> ""
        Button9.Enabled = Button9.Text <> ""
        Button10.Enabled = Button10.Text <> ""
        Button11.Enabled = Button11.Text <> ""

        '入力項目設定
        SetInput()

        ' ButtonSet runs after layout resumes and can override the Enabled states just set, based
        ' on grid rows and the active input.
        Me.ResumeLayout()

        '選択ボタン設定
        ButtonSet()

    End Sub

    '****************************************
    '   切替ボタン表示
    '****************************************
    Private Sub DispKirikae(ByVal susFlag As Boolean)
        If susFlag Then Me.SuspendLayout()

        ' KirikaeMode picks one of four caption sets. Case Else covers One and any other value.
        Select Case KirikaeMode
            Case ENUM_KIRIKAE.Two
                Button1.Text = GetAlias(typeK, ENUM_KIRIKAE.Two)
                Button2.Text = "農家" & vbCrLf & "マスタ"
                Button3.Text = "機材" & vbCrLf & "マスタ"
                Button4.Text = "肥料" & vbCrLf & "マスタ"
                Button5.Text = "農薬" & vbCrLf & "マスタ"
                Button6.Text = "資材" & vbCrLf & "マスタ"
                Button7.Text = "商品" & vbCrLf & "マスタ"
            Case ENUM_KIRIKAE.Three
                Button1.Text = GetAlias(typeK, ENUM_KIRIKAE.Three)
                Button2.Text = "入金伝票" & vbCrLf & "印刷"
                Button3.Text = "出金伝票" & vbCrLf & "印刷"
                Button4.Text = "仕切書" & vbCrLf & "印刷"
                Button5.Text = ""
                Button6.Text = "全選択"
                Button7.Text = "全選択" & vbCrLf & "解除"
            Case ENUM_KIRIKAE.Four
                Button1.Text = GetAlias(typeK, ENUM_KIRIKAE.Four)
                Button2.Text = "売上一括作成"
                Button3.Text = "仕入一括作成"
                Button4.Text = ""
                Button5.Text = "弥生CSV" & vbCrLf & "出力"
                Button6.Text = ""
                Button7.Text = ""
            Case Else
                Button1.Text = GetAlias(typeK, ENUM_KIRIKAE.One)
                Button2.Text = "売上新規"
                Button3.Text = "入金新規"
                Button4.Text = "仕入新規"
                Button5.Text = "出金新規"
                Button6.Text = ""
                ' In the default set, Button7 gets a caption, and so becomes enabled below, only
                ' in Sikiri mode.
                If SyoriMode = ENUM_SYORI.Sikiri Then
                    Button7.Text = "仕切明細"
                Else
                    Button7.Text = ""
                End If
        End Select

        ' Enabled follows the captions: a blank caption disables the button. Button1 always gets a
        ' caption and is not touched here.
        Button2.Enabled = (Button2.Text <> "")
        Button3.Enabled = (Button3.Text <> "")
        Button4.Enabled = (Button4.Text <> "")
        Button5.Enabled = (Button5.Text <> "")
        Button6.Enabled = (Button6.Text <> "")
        Button7.Enabled = (Button7.Text <> "")

        If susFlag Then Me.ResumeLayout()

    End Sub

    '********************
    '   Inputエリア設定
    '********************
    Private Sub SetInput()

        '処理別内容表示
        Select Case SyoriMode
            ' Uses the same mode grouping as DispSyori, so each mode gets its matching SetInput_
            ' routine.
            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                SetInput_Uriage()
            Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                SetInput_Nyukin()
            Case ENUM_SYORI.Sikiri
                SetInput_Sikiri()
            Case ENUM_SYORI.Kouza
                SetInput_Koza()
        End Select

    End Sub

    '****************************************************************
    ' 各入力エリアに表示データを設定
    '****************************************************************
    Private Sub DispData()

        '処理別内容表示
        Select Case SyoriMode
            ' Uses the same mode grouping again, so the data shown matches the input layout set by
            ' SetInput.
            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                DispData_Uriage()
            Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                DispData_Nyukin()
            Case ENUM_SYORI.Sikiri
                DispData_Sikiri()
            Case ENUM_SYORI.Kouza
                DispData_Koza()
        End Select

    End Sub

    '*****************************************
    ' グリッドへテーブルをセット
    '*****************************************
    Private Sub SetGrid()
        ' Rows are appended to DS.Tables(0) without clearing it first, so any existing rows stay.
        ' Suspending the grid avoids a redraw per added row.
        LDGV.GridSuspend()

        ' A Nothing or empty list adds no rows, but the grid is still resumed and the buttons are
        ' still updated.
        If aryItiran IsNot Nothing AndAlso aryItiran.Count > 0 Then
            Dim i As Integer = 0
            For Each e As ItiranClass In aryItiran
                Dim r As DataRow = DS.Tables(0).NewRow
                With r
                    .Item("日付") = e.DispHiduke
                    .Item("農家顧客名") = e.DispNouka
                    .Item("区分") = e.DispKubun
                    .Item("金額") = e.DispKingaku
                    .Item("消費税額") = e.DispSyohizei
                    .Item("備考") = e.DispBiko
                    .Item("確認") = e.DispKakunin
                    ' 伝票番号 stays DBNull when DispDenpyo is 0 or less, so a 0 gives a blank cell.
                    If e.DispDenpyo > 0 Then
                        .Item("伝票番号") = DenNoToStr(e.DispDenpyo)
                    End If

                    ' 格納No is the item's position in aryItiran; for example, the third item gets
                    ' 2. Later checks index aryItiran with it, so the list must not be reordered
                    ' or shortened while the grid shows these rows.
                    .Item("格納No") = i
                    .Item("農家顧客コード") = e.Nouka.Code
                    .Item("区分コード") = e.Kubun
                    .Item("キー") = e.DispKey
                    .Item("商品名") = e.Syohin.Name
                End With
                DS.Tables(0).Rows.Add(r)

                i += 1
            Next
            ' AcceptChanges marks the new rows Unchanged, so the table does not report them as
            ' pending additions.
            DS.Tables(0).AcceptChanges()
        End If

        LDGV.GridResume(False)
        ' The button states depend on the row count, so they are refreshed after the grid is
        ' filled.
        ButtonSet()

    End Sub
#End Region

#Region "読込・表示"
    '******************************************
    ' Activeな行が変わった時の処理
    ' 各種インスタンスを最新にする
    '******************************************
    Private Sub DispActive(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The input area works on a MemberCopy of the active row's data rather than on the list
        ' item itself. The mode is then switched to the row's Kubun so the matching input layout
        ' applies.
        inpItiran = ActiveData.MemberCopy()

        '区分該当の処理モードに切り替える
        SyoriMode = inpItiran.Kubun

    End Sub
#End Region

#Region "画面選択ボタン の処理"
    '***************************************
    '   選択ボタン
    '***************************************
    '   
    '   対象項目毎に該当するダイアログを表示し、選択された項目の商品Noをカレントのコントロールに転送
    '   最も内容のある処理
    '
    Private Sub SelectWindow()
        ' The box number is taken from the control name; for example, LTextBox13 gives 13. Boxes
        ' 1, 2, 10 and 13 hold farmer-customer codes, and boxes 4 and 15 hold product codes.
        Dim actCtl As Control = ActiveInput
        Dim num As Integer = StrToL(Replace(actCtl.Name, "LTextBox", ""))
        Select Case num
            Case 1, 2, 10, 13       '農家顧客コード
                ' The code already typed in the box is passed as ActiveCode to the dialog.
                Dim i As Integer = StrToL(actCtl.Text)
                Dim dlg As New dlgNouka() With {.ActiveCode = i}
                AddHandler dlg.FormClosed, AddressOf ClosedForm
                ' Show(Me) opens the dialog modelessly with the form as owner. The result is
                ' handled later from its FormClosed event.
                dlg.Show(Me)
            Case 4, 15      '商品コード
                Dim i As Integer = StrToL(actCtl.Text)

                ' The product kind comes from a companion box: LTextBox3 for LTextBox4 and
                ' LTextBox14 for LTextBox15.
                Dim s As EnumSyohin
                If actCtl.Name = "LTextBox4" Then
                    s = CShort(StrToL(LTextBox3.Text))
                Else
                    s = CShort(StrToL(LTextBox14.Text))
                End If
                ' When the companion value is not an EnumSyohin member, no dialog opens and focus
                ' goes back to the box.
                If IsDefined(GetType(EnumSyohin), s) Then
                    Dim dlg As New dlgSyohin() With {.DispKubun = CType(s, EnumSyohin), .ActiveCode = i}
                    AddHandler dlg.FormClosed, AddressOf ClosedForm
                    dlg.Show(Me)
                Else
                    actCtl.Focus()
                End If
            Case Else
                actCtl.Focus()
        End Select
    End Sub

    '******************************************
    ' ここから分岐処理
    '******************************************
    Private Sub SelectWindowClosed(ByVal dlg As Form)
        ' ActiveInput is read again at close time, so this relies on it still being the box that
        ' opened the dialog.
        Dim actCtl As Control = ActiveInput
        ' Detaches the handler added in SelectWindow, so the closed dialog no longer calls back
        ' into this form.
        RemoveHandler dlg.FormClosed, AddressOf ClosedForm
        Dim result As DialogResult = dlg.DialogResult
        Dim num As Integer = 0
        Dim data As Integer = 0
        ' A selection is read only from dialogs derived from dlgSelBase and closed with OK. A
        ' Nothing SelectData writes nothing, but focus still moves on as for OK.
        If result = DialogResult.OK AndAlso TypeOf dlg Is dlgSelBase Then
            Dim sel As DataRow = CType(dlg, dlgSelBase).SelectData
            If sel IsNot Nothing Then
                num = StrToL(Replace(actCtl.Name, "LTextBox", ""))
                Select Case num
                    Case 1, 2, 10, 13       '農家顧客コード
                        ' Farmer dialogs return the NID column and product dialogs return 商品コード.
                        ' Each value is stored under the box number, such as DataNouka(13).
                        data = sel.Item("NID")
                        DataNouka(num) = data
                    Case 4, 15      '商品コード
                        data = sel.Item("商品コード")
                        DataSyohin(num) = data
                End Select
            End If
        End If

        ' On OK, focus moves forward to the next tab stop, wrapping at the end. On any other
        ' result it stays on the same box.
        If result = DialogResult.OK Then
            SelectNextControl(actCtl, True, True, True, True)
        Else
            actCtl.Select()
        End If
        ' Activate brings the form back to the front after the modeless dialog closes.
        Me.Activate()
    End Sub
#End Region

#Region "マスタメンテナンス起動"
    ''' <summary>
    ''' Maps a master caption to a command-line flag. Any other name leaves kbn empty, and the
    ''' method then does nothing and logs nothing.
    ''' </summary>
    Private Sub RunPMS(ByVal pnm As String)
        Dim rc As RetCode = RetCode.Success
        Dim act As String = ""
        Dim msg As String = ""
        Dim kbn As String = ""

        Select Case pnm
            Case "農家マスタ" : kbn = "-Fa"
            Case "機材マスタ" : kbn = "-Mac"
            Case "肥料マスタ" : kbn = "-Fe"
            Case "農薬マスタ" : kbn = "-C"
            Case "資材マスタ" : kbn = "-Mat"
            Case "商品マスタ" : kbn = "-P"
        End Select

        If Not String.IsNullOrEmpty(kbn) Then
            ' The folder setting is trimmed. A blank setting fails before any file check, and
            ' otherwise Config.exe must exist in that folder.
            Dim f As String = Trim(MyXMLData.PMSFolder)
            If Not String.IsNullOrEmpty(f) Then
                f = System.IO.Path.Combine(f, "Config.exe")
            End If
            If String.IsNullOrEmpty(f) Then
                rc = RetCode.Err
                msg = "PMSシステムフォルダの設定がないため、起動出来ません。"
                act = String.Format("PMS Start Error:path設定なし")
            ElseIf Not System.IO.File.Exists(f) Then
                rc = RetCode.Err
                msg = "マスタメンテナンス起動プログラムが存在しないため、起動出来ません。"
                act = String.Format("PMS Start Error:起動ファイルなし({0})", f)
            Else
                Dim bNo As Integer = MyXMLData.DataBlockNo
                ' A data block number of 0 or less stops the launch with an error message.
                If bNo <= 0 Then
                    rc = RetCode.Err
                    msg = "データブロックIDの設定がないため、起動出来ません。"
                    act = String.Format("PMS Start Error:データブロックIDなし")
                Else
                    '** 起動パラメータ **
                    Dim p As String = String.Format("{0} {1}", kbn, bNo)
                    ' For example, 農家マスタ with block 3 starts Config.exe with the arguments "-Fa
                    ' 3".
                    Dim prc As New System.Diagnostics.Process()           'Processオブジェクトを作成する
                    prc.StartInfo.FileName = f                            '起動するファイルのパスを指定する
                    prc.StartInfo.Arguments = p                           'コマンドライン引数を指定する
                    prc.StartInfo.WorkingDirectory = Trim(MyXMLData.PMSFolder)   '作業フォルダの指定が無いと起動しない
                    'アプリケーションを起動する
                    Try
                        ' Start returning False is treated as an error with its own message.
                        ' Exceptions from Start are caught and logged with their type, message and
                        ' stack trace.
                        If prc.Start() Then
                            act = "PMS Start Success"
                        Else
                            'System.Diagnostics.Process.Start()は起動に失敗すると例外やエラーをスローせず
                            'Falseを返すため、起動できなかった場合の処理をここに記述する
                            rc = RetCode.Err
                            msg = "マスタメンテナンスを起動出来ませんでした。"
                            act = String.Format("PMS Start Error:起動エラー")
                        End If
                    Catch ex As System.Exception
                        'FileNotFoundException	見つからない場合
                        rc = RetCode.Exception
                        msg = "マスタメンテナンスの起動に失敗しました。"
                        act = String.Format("PMS Start Error:<{0}>{1}{2}{3}{2}", ex.GetType.ToString, ex.Message, vbCrLf, ex.StackTrace)
                    End Try
                    ' Disposing only releases this Process object; the started program keeps
                    ' running.
                    prc.Dispose()
                    If act <> "" Then
                        ' The log text gets the file path and parameters appended, for success as
                        ' well as failure.
                        act = String.Format("{0}: File=[{1}], Param=[{2}]", act, f, p)
                    End If
                End If
            End If

            ' Every outcome, including success, is logged once here. msg is empty on success, so
            ' MesLogPut receives no message text in that case.
            MesLogPut(rc, act, msg, pnm & "起動")

        End If
    End Sub
#End Region

#Region "データ操作ボタン（追加、変更、削除)"
    '**************************************************
    ' 削除ボタン
    ' 削除の可否及び削除対象データを配列に編集
    '**************************************************
    Private Function CheckDelete() As RetCode
        ' Fills aryCheck with copies of every checked row's list item, in the order 農家顧客コード, 日付,
        ' キー. It stops at the first row that cannot be deleted and returns Abort; rows collected
        ' before that point stay in aryCheck.
        Dim rc As RetCode = RetCode.Success
        Dim msg As String = ""

        '一括削除可否判定
        If aryCheck Is Nothing Then
            aryCheck = New List(Of ItiranClass)
        Else
            aryCheck.Clear()
        End If
        ' actCheckNo is reset together with aryCheck, so processing of the new list starts at 0.
        actCheckNo = 0

        ' A separate BindingSource filters and sorts the table here, so the grid's own sort and
        ' filter do not affect the order. Using disposes it afterwards.
        Using src As New BindingSource(DS, DS.Tables(0).TableName)
            Dim i As Integer
            src.Filter = "対象=True"
            src.Sort = "農家顧客コード, 日付, キー"
            For i = 0 To src.Count - 1
                Dim row As DataRow = CType(src.Item(i), DataRowView).Row
                If row IsNot Nothing Then
                    Dim sy As ENUM_SYORI = CType(CShort(row.Item("区分コード")), ENUM_SYORI)
                    Dim no As Integer = CInt(row.Item("格納No"))

                    ' For example, checked rows coded Nyukin and Kouza fail at the Kouza row,
                    ' whatever their order, because any account row blocks the whole batch.
                    If sy = ENUM_SYORI.Kouza Then
                        rc = RetCode.Abort
                        msg = "口座データが含まれているため、実行出来ません。"
                        Exit For
                    ElseIf no < 0 OrElse no >= aryItiran.Count Then
                        rc = RetCode.Abort
                        msg = "操作不可データが含まれているため、実行出来ません。"
                        Exit For
                    Else
                        Dim e As ItiranClass = aryItiran(no)
                        ' Code 0 and Siire rows need an Uriage object, Nyukin and Syukin rows need
                        ' a Nyukin object, and Sikiri rows need a Sikiri object.
                        If sy = CShort(0) OrElse sy = ENUM_SYORI.Siire Then
                            If e.Uriage Is Nothing Then
                                rc = RetCode.Abort
                                msg = "操作不能データが含まれているため、実行出来ません。"
                                Exit For
                            End If
                        End If
                        If sy = ENUM_SYORI.Nyukin OrElse sy = ENUM_SYORI.Syukin Then
                            If e.Nyukin Is Nothing Then
                                rc = RetCode.Abort
                                msg = "操作不能データが含まれているため、実行出来ません。"
                                Exit For
                            End If
                        End If
                        If sy = ENUM_SYORI.Sikiri Then
                            If e.Sikiri Is Nothing Then
                                rc = RetCode.Abort
                                msg = "操作不能データが含まれているため、実行出来ません。"
                                Exit For
                            End If
                        End If

                        ' A MemberCopy is stored, so later changes to aryCheck entries do not
                        ' touch aryItiran.
                        aryCheck.Add(e.MemberCopy)
                        e = Nothing
                    End If
                End If
            Next
        End Using

        ' No checked rows at all gives NoData instead of Success.
        If rc = RetCode.Success AndAlso aryCheck.Count <= 0 Then
            rc = RetCode.NoData
            msg = "対象のデータがありません。"
        End If

        ' A warning is shown only when a message was set; Success returns silently.
        If Not String.IsNullOrEmpty(msg) Then
            MesDisp(MesKubun.Warning, msg, "一括削除不可")
        End If

        Return rc
    End Function

    '******************************
    '   追加ボタン
    '******************************
    ' 処理別の追加処理
    '******************************
    Private Sub DataAdd()
        '処理別内容表示
        Select Case SyoriMode
            ' Adding is possible only in the sale/purchase and payment modes. After a successful
            ' check with SinkiTouroku, BackgroundMode is set to InsertData. Sikiri and Kouza modes
            ' do nothing.
            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                If CheckInput_Uriage(SPSyori.SinkiTouroku) = RetCode.Success Then
                    BackgroundMode = ENUM_BACKGROUND.InsertData
                    FocusInput.Focus()
                End If
            Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                If CheckInput_Nyukin(SPSyori.SinkiTouroku) = RetCode.Success Then
                    BackgroundMode = ENUM_BACKGROUND.InsertData
                    FocusInput.Focus()
                End If
        End Select

    End Sub

    '********************************
    '   変更ボタン
    '********************************
    ' 変更区分に従って更新
    '********************************
    Private Sub DataUpdate()

        '処理別内容表示
        Select Case SyoriMode
            ' Updating uses the Touroku check and also covers Kouza mode. The Sikiri case is
            ' empty, so updating does nothing there.
            Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                If CheckInput_Uriage(SPSyori.Touroku) = RetCode.Success Then
                    BackgroundMode = ENUM_BACKGROUND.UpdateData
                    FocusInput.Focus()
                End If
            Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                If CheckInput_Nyukin(SPSyori.Touroku) = RetCode.Success Then
                    BackgroundMode = ENUM_BACKGROUND.UpdateData
                    FocusInput.Focus()
                End If
            Case ENUM_SYORI.Kouza
                If CheckInput_Koza(SPSyori.Touroku) = RetCode.Success Then
                    BackgroundMode = ENUM_BACKGROUND.UpdateData
                    FocusInput.Focus()
                End If
            Case ENUM_SYORI.Sikiri
        End Select
    End Sub

#End Region

#Region "弥生Csv出力"
    ''' <summary>
    ''' Collects the 格納No of checked rows into aryNo, then asks for the CSV path.
    ''' </summary>
    Private Function PutYayoi_Check() As RetCode
        Dim rc As RetCode = RetCode.Success
        Dim msg As String = ""

        ' aryNo is reused and cleared on each call.
        If aryNo Is Nothing Then
            aryNo = New List(Of Integer)
        Else
            aryNo.Clear()
        End If

        Dim i As Integer
        ' Unlike CheckDelete, this walks the grid's BS, so only rows passing BS's current filter
        ' are considered, and aryNo follows BS's sort order.
        For i = 0 To BS.Count() - 1
            Dim row As DataRow = CType(BS.Item(i), DataRowView).Row
            If row IsNot Nothing AndAlso CBool(row.Item("対象")) = True Then
                Dim kbn As Short = CType(row.Item("区分コード"), Short)
                Dim num As Integer = CInt(row.Item("格納No"))
                ' Any checked account row, or any row whose index is outside aryItiran, refuses
                ' the whole export.
                If kbn = ENUM_SYORI.Kouza Then
                    rc = RetCode.Abort
                    msg = "伝票データ以外が含まれているため、実行出来ません。"
                    Exit For
                ElseIf num < 0 OrElse num >= aryItiran.Count Then
                    rc = RetCode.Abort
                    msg = "操作不可データが含まれているため、実行出来ません。"
                    Exit For
                Else
                    '** 一覧から該当レコードを取得 **
                    aryNo.Add(num)
                End If
            End If
        Next

        If rc = RetCode.Success AndAlso aryNo.Count <= 0 Then
            rc = RetCode.NoData
            msg = "対象の伝票データがありません。"
        End If

        '** ファイル選択 **
        If rc = RetCode.Success Then
            ' The dialog opens with the previous actFileName, and a confirmed path replaces it.
            ' Cancelling returns Abort without a warning, because msg is still empty.
            Using saveFileDialog1 As New SaveFileDialog()
                With saveFileDialog1
                    .Title = "出力するCSVファイルを指定して下さい。"
                    ' [ファイルの種類]ボックスに表示される選択肢を指定
                    .Filter = "csvファイル(*.csv)|*.csv|全てのファイル(*.*)|*.*"
                    ' [ファイルの種類]ボックスの初期表示インデックス指定
                    .FilterIndex = 1
                    .FileName = actFileName

                    ' ダイアログを表示する
                    If .ShowDialog(Me) = DialogResult.OK Then
                        actFileName = .FileName
                    Else
                        rc = RetCode.Abort
                    End If
                End With
            End Using
        End If

        ' A warning appears only for the Abort and NoData cases that set a message.
        If Not String.IsNullOrEmpty(msg) Then
            MesDisp(MesKubun.Warning, msg, "弥生CSV出力不可")
        End If

        Return rc
    End Function
#End Region

#Region "選択ボタン制御"
    ''' <summary>
    ''' Each rule runs only when the button carries the matching caption; other buttons keep the
    ''' state set by DispKirikae or DispSyori. 全選択, 全選択解除, 削除 and 修正 need at least one row visible
    ''' through BS.
    ''' </summary>
    Protected Overrides Sub ButtonSet()
        ' 切替２・３
        '   「全選択」、「全選択解除」はGRIDにデータが１件以上
        If Button6.Text = "全選択" Then
            If BS.Count > 0 Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
        End If
        If Button7.Text = "全選択" & vbCrLf & "解除" Then
            If BS.Count > 0 Then
                Button7.Enabled = True
            Else
                Button7.Enabled = False
            End If
        End If

        ' Single
        '   選択・・・選択ボタン対象の時有効
        '   削除・・・GRIDにデータがある場合有効
        If Button8.Text = "選択" Then
            ' 選択 is enabled only when an input is active and its Tag is "S".
            If ActiveInput Is Nothing Then
                Button8.Enabled = False
            ElseIf ActiveInput.Tag = "S" Then
                Button8.Enabled = True
            Else
                Button8.Enabled = False
            End If
        End If
        If Button9.Text = "削除" Then
            If BS.Count > 0 Then
                Button9.Enabled = True
            Else
                Button9.Enabled = False
            End If
        End If
        If Button11.Text = "修正" Then
            If BS.Count > 0 Then
                Button11.Enabled = True
            Else
                Button11.Enabled = False
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
