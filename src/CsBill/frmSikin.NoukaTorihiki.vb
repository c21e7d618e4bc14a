' Handles the farm-customer transaction screen in three views: sales or purchase lines, receipts
' or payments, and bank-account entries. All three read and write the shared inpItiran record.
' Display routines show or hide panels and set captions from SyoriMode, or from the account
' entry's IsAzukari flag, then copy inpItiran fields into controls. Validating handlers parse
' control text back into inpItiran and, for sales lines, recalculate through UriageClass before
' redisplaying. The CheckInput routines run before an operation and compare both the stored record
' (ActiveData) and the edited record with the customer's closing end date. A missing customer is a
' hard error; other findings are warnings the user may override.
Option Strict On

Imports ElreNix
Imports ElreNix.DalbedexFuncClass

Imports CsBill.CsBillCommonClass
Imports CsBill.CsBillFuncClass

Imports CsBill.CsBillKozaClass

Namespace CsBill

    Partial Public Class frmSikin
        Inherits frmBase

#Region "農家取引データ"
        '==========================================================================================
        '   農家取引データ
        '==========================================================================================
#Region "売上"

        '--------------------------------------------------------------------------------
        '   入力チェック
        '--------------------------------------------------------------------------------
        Private Function CheckInput_Uriage(ByVal smode As SPSyori) As RetCode
            ' rtn becomes Err only when the customer check fails. Every other finding is added to
            ' MessageList while rtn stays Success. That difference later decides between a plain
            ' error box and a Yes/No override question.
            Dim rtn As RetCode = RetCode.Success
            Dim MessageList As New List(Of String)

            '操作状況確認
            Dim ActiveControl As Windows.Forms.Control = Nothing
            ' The display alias of the requested operation, used as the verb in the override
            ' question near the end.
            Dim SyoriMei As String = GetAlias(GetType(SPSyori), smode)

            If smode <> SPSyori.Sakujyo Then
                '農家入力チェック
                If (inpItiran.Nouka.Code <= 0) Then
                    rtn = RetCode.Err
                    MessageList.Add("農家顧客を指定して下さい。")
                    ' Remembers the first control to refocus when the check fails. LTextBox2 is
                    ' the customer-code box handled by Case 2 of TextBox_Validating_Uriage.
                    If ActiveControl Is Nothing Then ActiveControl = LTextBox2
                End If
            Else
                ' Deletion skips the customer check and calls DispActive(Me, Nothing) instead.
                DispActive(Me, Nothing)
            End If

            If rtn = RetCode.Success Then
                ' Purchase mode (Siire) checks against the payment closing (Siharai); every other
                ' mode checks against the billing closing (Seikyu). IIf evaluates both branches,
                ' which is harmless here because both are enum constants.
                Dim syubetu As ENUM_SEIKYUKUBUN = CType(IIf((SyoriMode = ENUM_SYORI.Siire), ENUM_SEIKYUKUBUN.Siharai, ENUM_SEIKYUKUBUN.Seikyu), ENUM_SEIKYUKUBUN)
                Dim SyubetuAlias As String = GetAlias(typeSeikyu, syubetu)

                Dim NoukaCode As Integer = 0
                ' A Date set to Nothing is Date.MinValue. If no closing row is found it stays at
                ' that value, so the later ShimeDate >= Hiduke test is false for any real date and
                ' no warning is raised.
                Dim ShimeDate As Date = Nothing

                ' The stored record before editing is checked in every mode except SinkiTouroku; the
                ' edited values are checked further down in every mode except deletion.
                If smode <> SPSyori.SinkiTouroku Then
                    Dim Actve As ItiranClass = ActiveData
                    ' Hiduke.Equals(Nothing) is True only for Date.MinValue, so a stored record
                    ' without a date skips the closing check entirely.
                    If (Actve.Uriage.Hiduke.Equals(Nothing) = False) Then
                        NoukaCode = Actve.Nouka.Code
                        ShimeDate = Nothing
                        Dim row As DataRow = Nothing
                        If syubetu = ENUM_SEIKYUKUBUN.Seikyu Then
                            ' The row's 終了日 column is taken as the closing end date. When no row
                            ' comes back, ShimeDate keeps MinValue.
                            row = GetSeikyu(NoukaCode, Nothing, False, True)
                        Else
                            row = GetSiharai(NoukaCode, Nothing, False, True)
                        End If
                        If row IsNot Nothing Then
                            ShimeDate = CDate(row("終了日"))
                        End If
                        ' The test is inclusive. A closing period ending on day 20 flags a record
                        ' dated day 20 but not one dated day 21. This only adds a warning, so the
                        ' user can still go ahead after confirming.
                        If ShimeDate >= Actve.Uriage.Hiduke Then
                            MessageList.Add("元データは" & SyubetuAlias & "済みです。")
                        End If
                    End If
                End If

                If smode <> SPSyori.Sakujyo Then
                    If inpItiran.Uriage.Hiduke.Equals(Nothing) = False Then
                        ' NoukaCode is 0 when the original record had no date or the mode is
                        ' SinkiTouroku, and the customer code was already required to be positive, so a
                        ' fresh closing lookup always happens then. With the same customer, the
                        ' closing date found above is reused without a second query.
                        If inpItiran.Nouka.Code <> NoukaCode Then
                            NoukaCode = inpItiran.Nouka.Code
                            ShimeDate = Nothing
                            Dim row As DataRow = Nothing
                            If syubetu = ENUM_SEIKYUKUBUN.Seikyu Then
                                row = GetSeikyu(NoukaCode, Nothing, False, True)
                            Else
                                row = GetSiharai(NoukaCode, Nothing, False, True)
                            End If
                            If row IsNot Nothing Then
                                ShimeDate = CDate(row("終了日"))
                            End If
                        End If
                        ' Same inclusive comparison, applied to the edited date rather than the
                        ' stored one.
                        If ShimeDate >= inpItiran.Uriage.Hiduke Then
                            MessageList.Add("登録データは" & SyubetuAlias & "済み期間内です。")
                        End If
                    End If
                End If
            End If

            ' Runs only when the customer check passed and the mode works on an existing record,
            ' because it looks up the stored record's number.
            If rtn = RetCode.Success Then
                If smode <> SPSyori.SinkiTouroku Then
                    '売上データ側
                    '出金データチェック
                    Dim actv As ItiranClass = ActiveData
                    ' Purchase mode looks for a payment-out account detail (Syukin), other modes
                    ' for a payment-in detail (Nyukin). The value goes through Short and back to
                    ' the enum only to satisfy the IIf Object result under Option Strict.
                    Dim kozaNyusyukin As Short = CType(IIf((SyoriMode = ENUM_SYORI.Siire), EnumNyuSyukin.Syukin, EnumNyuSyukin.Nyukin), Short)
                    Dim No As Integer = actv.Uriage.No
                    ' A non-Nothing result from GetKozaMeisai for the stored record's number adds
                    ' the "already paid/received" warning. The wording follows the same Siire
                    ' test.
                    If GetKozaMeisai(CType(kozaNyusyukin, EnumNyuSyukin), No, True) IsNot Nothing Then
                        Dim NyuSyukin As String = CStr(IIf((SyoriMode = ENUM_SYORI.Siire), "出金", "入金"))
                        MessageList.Add("元データは" & NyuSyukin & "済みです。")
                    End If
                End If
            End If

            ' Three outcomes: a hard error shows a warning box and keeps rtn Err; warnings alone
            ' ask whether to run SyoriMei anyway; no messages at all lead straight on.
            If MessageList.Count > 0 Then
                If rtn <> RetCode.Success Then
                    '通常のエラー。入力エラー　確定OK
                    MesDisp(MesKubun.Warning, String.Join(vbCrLf, MessageList.ToArray), "入力エラー")
                Else
                    '強行エラー
                    Dim mes As String = String.Format("{0}{1}{2}を実行しますか？", String.Join(vbCrLf, MessageList.ToArray), vbCrLf, SyoriMei)
                    ' Any answer other than Yes turns the result into Abort.
                    Dim dlg As DialogResult = MesDisp(MesKubun.QuesNo, mes, "強行確認")
                    If dlg <> Windows.Forms.DialogResult.Yes Then rtn = RetCode.Abort
                End If
            Else
                ' A deletion with warnings has already been confirmed through the override
                ' question above. Only a deletion without warnings gets this separate
                ' confirmation, so the user never sees two dialogs.
                If smode = SPSyori.Sakujyo Then
                    Dim res As DialogResult = MesDisp(MesKubun.QuesYes, "削除してよろしいですか？", "実行確認")
                    If res <> Windows.Forms.DialogResult.Yes Then rtn = RetCode.Abort
                End If
            End If

            ' On Err or Abort, focus returns to the remembered control, or to FocusInput when the
            ' failure did not name a control.
            If rtn <> RetCode.Success Then
                If ActiveControl IsNot Nothing Then
                    ActiveControl.Focus()
                Else
                    FocusInput.Focus()
                End If

            ElseIf smode = SPSyori.SinkiTouroku Then
                '確認クリア
                With inpItiran
                    ' After a successful new-registration check, the record number, voucher number
                    ' and confirmation state are reset. Values inpItiran carried from a previously
                    ' selected record therefore do not pass into the new one.
                    .Uriage.No = 0
                    .Kakunin = EnumKakunin.Mi
                    .Uriage.Denpyo = 0
                End With
            End If

            Return rtn
        End Function

        ''' <summary>
        ''' While first or Progress is set, this handler and the other handlers below do nothing.
        ''' </summary>
        Private Sub DateTimePicker_Validating_Uriage(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LDateTimePicker3.Validating
            If first Then Exit Sub
            If Progress = True Then Exit Sub

            Dim Dtp As LDateTimePicker = DirectCast(sender, LDateTimePicker)
            ' The control number is recovered from the name by removing the type prefix. For
            ' example, "LDateTimePicker3" becomes "3" and then 3. The same pattern appears in
            ' every handler here, so renaming a control breaks its Select Case branch.
            Dim Index As Integer = CInt(StrToL(Replace(Dtp.Name, "LDateTimePicker", "")))
            Select Case Index
                Case 3  '取引日付
                    Dim Hiduke As Date
                    ' An empty picker becomes Date.MinValue, which CheckInput_Uriage treats as "no
                    ' date".
                    If Dtp.Value Is Nothing Then
                        Hiduke = Nothing
                    Else
                        Hiduke = CDate(Dtp.Value)
                    End If

                    ' The date goes through UriageClass.SetDate rather than a direct assignment,
                    ' and the date display is refreshed afterwards.
                    Call UriageClass.SetDate(inpItiran, Hiduke)
                    Call DispDate_Uriage()
            End Select

        End Sub

        ''' <summary>
        ''' Selecting a different tax category in LComboBox5 calls SetInput at once. The same
        ''' combo's Validating event (Case 5 below) then stores the category.
        ''' </summary>
        Private Sub ComboBox_SelectedValueChanged_Uriage(ByVal sender As Object, ByVal e As System.EventArgs) Handles LComboBox5.SelectedValueChanged
            If first Then Exit Sub
            If Progress = True Then Exit Sub

            Dim Tbox As LComboBox = DirectCast(sender, LComboBox)
            Dim Index As Integer = CInt(StrToL(Replace(Tbox.Name, "LComboBox", "")))
            Select Case Index
                Case 5
                    Call SetInput()
            End Select

        End Sub
        Private Sub ComboBox_Validating_Uriage(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LComboBox1.Validating, LComboBox2.Validating, LComboBox5.Validating
            If first Then Exit Sub
            If Progress = True Then Exit Sub

            Dim Cb As LComboBox = DirectCast(sender, LComboBox)
            Dim Index As Integer = CInt(StrToL(Replace(Cb.Name, "LComboBox", "")))
            Select Case Index
                Case 1  '現金区分
                    inpItiran.Uriage.Genkin = CType(Cb.SelectedValue, EnumGenkin)
                Case 5  '課税区分
                    Dim ZeiKubun As Short = CType(Cb.SelectedValue, Short)
                    ' An unchanged category exits before SetZeiKubun, so no recalculation or
                    ' redisplay happens.
                    If ZeiKubun = CType(inpItiran.Syohin.ZeiKubun, Short) Then Exit Sub
                    Call UriageClass.SetZeiKubun(inpItiran, CType(ZeiKubun, EnumSyohiZei))
                    Call DispTanka_Uriage()
                Case 2
                    ' When the account code changes, its JAN is looked up in datKoza. A code not
                    ' found there leaves KozaJAN as an empty string rather than keeping the old
                    ' account's JAN.
                    Dim KozaCode As Integer = CInt(Cb.SelectedValue)
                    If KozaCode <> inpItiran.Uriage.KozaCode Then
                        Dim kozaData As CsBillKozaClass
                        inpItiran.Uriage.KozaCode = KozaCode
                        kozaData = CsBillKozaClass.FindData(datKoza, KozaCode)
                        If kozaData Is Nothing Then
                            inpItiran.Uriage.KozaJAN = ""
                        Else
                            inpItiran.Uriage.KozaJAN = kozaData.JAN
                        End If
                    End If
            End Select

        End Sub


        ''' <summary>
        ''' Shared handler for the sales text boxes; the control number picks the field.
        ''' </summary>
        Private Sub TextBox_Validating_Uriage(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox2.Validating, LTextBox3.Validating, LTextBox8.Validating, LTextBox7.Validating, LTextBox6.Validating, LTextBox4.Validating, LTextBox9.Validating, LTextBox5.Validating, LTextBox18.Validating, LTextBox20.Validating, LTextBox19.Validating
            If first Then Exit Sub

            Dim Tbox As LTextBox = DirectCast(sender, LTextBox)
            ' The control's ErrorMessage is checked before the Progress test. The warning box is
            ' shown only when Progress is False, but focus is sent back to the box either way and
            ' nothing is written to inpItiran.
            If Tbox.ErrorMessage <> "" Then
                If Progress = False Then MesDisp(MesKubun.Warning, Tbox.ErrorMessage, "入力エラー")
                Tbox.Focus()
                Exit Sub
            End If
            If Progress = True Then Exit Sub

            Dim Index As Integer = CInt(StrToL(Replace(Tbox.Name, "LTextBox", "")))
            Select Case Index
                Case 2  '農家顧客コード
                    ' The text is normalised with the "#" format. For example, "0012" becomes 12
                    ' and displays as "12", while 0 displays as an empty box.
                    Dim No As Integer = CInt(StrToL(CType(Tbox, TextBox).Text))
                    CType(Tbox, TextBox).Text = No.ToString("#")
                    If No = inpItiran.Nouka.Code Then Exit Sub
                    ' A changed customer code is handed to DataNouka at this control's index (2).
                    ' An unchanged code exits without doing anything.
                    DataNouka(Index) = No

                Case 3  '商品区分
                    ' The category is redisplayed as a plain number. A change writes 0 through
                    ' DataSyohin at index 4, the same index the product-code box (Case 4) uses.
                    Dim Code As Short = CShort(StrToL(CType(Tbox, TextBox).Text))
                    CType(Tbox, TextBox).Text = Code.ToString
                    If Code = CType(inpItiran.Syohin.Kubun, Short) Then Exit Sub
                    inpItiran.Syohin.Kubun = CType(Code, EnumSyohin)
                    DataSyohin(4) = 0

                Case 4  '商品コード
                    Dim No As Integer = CInt(StrToL(CType(Tbox, TextBox).Text))
                    CType(Tbox, TextBox).Text = No.ToString("#")
                    If No = inpItiran.Syohin.Code Then Exit Sub
                    DataSyohin(Index) = No

                Case 5  '商品名
                    ' Text is cut by MojiCut to the box's MaxLength, and the cut value is written
                    ' both back to the box and to the record.
                    Dim Name As String = MojiCut(CType(Tbox, TextBox).Text, Tbox.MaxLength, False)
                    CType(Tbox, TextBox).Text = Name
                    inpItiran.Syohin.Name = Name

                Case 6  '数量
                    ' The quantity is reformatted with thousands separators, so 1234 shows as
                    ' "1,234" and 0 as "0". A change recalculates the amount through SetKingaku.
                    Dim Suryo As Integer = CInt(StrToL(CType(Tbox, TextBox).Text))
                    CType(Tbox, TextBox).Text = Suryo.ToString("#,##0")

                    If Suryo = inpItiran.Uriage.Suryo Then Exit Sub
                    inpItiran.Uriage.Suryo = Suryo

                    Call UriageClass.SetKingaku(inpItiran)
                    Call DispTanka_Uriage()

                    Exit Sub

                Case 7  '単価本体
                    ' A read-only price box is skipped, so a value that is only displayed is never
                    ' parsed back into the record.
                    If CType(Tbox, TextBox).ReadOnly = True Then Exit Sub
                    Dim tanka As Decimal = StrToDc(CType(Tbox, TextBox).Text)
                    ' Truncates to four decimals. For example, 12.34567 × 10000 = 123456.7,
                    ' rounded down to 123456, giving 12.3456.
                    tanka = NumericFix(tanka * 10000D, LNumericFix.RoundDown) / 10000D
                    CType(Tbox, TextBox).Text = tanka.ToString("#,##0.0000")

                    If tanka = inpItiran.Uriage.Tanka Then Exit Sub
                    inpItiran.Uriage.Tanka = tanka

                    ' Three fields can drive the price calculation: Case 7 stores Tanka and calls
                    ' SetTanka_Utizei, Case 19 stores Hontai and calls SetTanka_Sotozei, and Case
                    ' 20 stores Syohizei and calls SetTanka_Zeigaku. Each one then refreshes
                    ' through DispTanka_Uriage.
                    Call UriageClass.SetTanka_Utizei(inpItiran)
                    Call DispTanka_Uriage()

                    Exit Sub

                Case 8  '消費税率
                    Dim Zeiritu As Decimal = StrToDc(CType(Tbox, TextBox).Text)
                    ' Truncates to one decimal, so 8.75 becomes 87.5, then 87, then 8.7. The rate
                    ' is passed to SetZei instead of being assigned directly.
                    Zeiritu = NumericFix(Zeiritu * 10D, LNumericFix.RoundDown) / 10D
                    CType(Tbox, TextBox).Text = Zeiritu.ToString("0.0")
                    If Zeiritu = inpItiran.Uriage.Zeiritu Then Exit Sub
                    Call UriageClass.SetZei(inpItiran, Zeiritu)
                    Call DispTanka_Uriage()

                    Exit Sub

                Case 19     '税別単価
                    If CType(Tbox, TextBox).ReadOnly = True Then Exit Sub
                    Dim tanka As Decimal = StrToDc(CType(Tbox, TextBox).Text)
                    ' Same four-decimal truncation as Case 7, applied to Hontai.
                    tanka = NumericFix(tanka * 10000D, LNumericFix.RoundDown) / 10000D
                    CType(Tbox, TextBox).Text = tanka.ToString("#,##0.0000")
                    If tanka = inpItiran.Uriage.Hontai Then Exit Sub
                    inpItiran.Uriage.Hontai = tanka
                    Call UriageClass.SetTanka_Sotozei(inpItiran)
                    Call DispTanka_Uriage()

                    Exit Sub

                Case 20     '消費税額
                    If CType(Tbox, TextBox).ReadOnly = True Then Exit Sub
                    Dim zeigaku As Decimal = StrToDc(CType(Tbox, TextBox).Text)
                    ' Same four-decimal truncation, applied to the tax amount.
                    zeigaku = NumericFix(zeigaku * 10000D, LNumericFix.RoundDown) / 10000D
                    CType(Tbox, TextBox).Text = zeigaku.ToString("#,##0.0000")
                    If zeigaku = inpItiran.Uriage.Syohizei Then Exit Sub
                    inpItiran.Uriage.Syohizei = zeigaku
                    Call UriageClass.SetTanka_Zeigaku(inpItiran)
                    Call DispTanka_Uriage()

                    Exit Sub

                Case 18 '単位
                    ' The unit text is trimmed to MaxLength and stored on the product part of the
                    ' record.
                    Dim Tani As String = MojiCut(CType(Tbox, TextBox).Text, Tbox.MaxLength, False)
                    CType(Tbox, TextBox).Text = Tani
                    inpItiran.Syohin.Tani = Tani

                Case 9  '摘要
                    ' Tekiyo lives on inpItiran itself, not on the sales part, so the receipt and
                    ' account views display the same value.
                    Dim Tekiyo As String = MojiCut(CType(Tbox, TextBox).Text, Tbox.MaxLength, False)
                    CType(Tbox, TextBox).Text = Tekiyo
                    inpItiran.Tekiyo = Tekiyo
            End Select

        End Sub

#End Region


#Region "入金"

        '--------------------------------------------------------------------------------
        '   入出金データ
        '--------------------------------------------------------------------------------
#Region "表示"
        '出力画面

        Private Sub DispSyori_Nyukin()
            ' Payment-out mode (Syukin) shows purchase captions and the cmbSyukin list. Every
            ' other mode shows sales captions and the cmbNyukin list. Both paths hide the other
            ' three panels.
            Select Case SyoriMode
                Case ENUM_SYORI.Syukin
                    PanelUriage.Visible = False
                    PanelSeikyu.Visible = False
                    PanelKoza.Visible = False
                    Label33.Text = "仕入取引"
                    Label34.Text = "仕入課税"
                    Label35.Text = "出金日付"
                    Label37.Text = "出金区分"

                    With LComboBox4
                        ' ValueMember and DisplayMember are set before DataSource, so the list
                        ' binds with the right members from the start.
                        .ValueMember = "Data"
                        .DisplayMember = "Disp"
                        .DataSource = Me.cmbSyukin
                    End With
                    PanelNyukin.Visible = True

                Case Else
                    PanelUriage.Visible = False
                    PanelSeikyu.Visible = False
                    PanelKoza.Visible = False
                    Label33.Text = "販売取引"
                    Label34.Text = "販売課税"
                    Label35.Text = "入金日付"
                    Label37.Text = "入金区分"

                    With LComboBox4
                        .ValueMember = "Data"
                        .DisplayMember = "Disp"
                        .DataSource = Me.cmbNyukin
                    End With
                    PanelNyukin.Visible = True
            End Select

            ' The four button captions are the same in both modes.
            Button8.Text = "選択"
            Button9.Text = "削除"
            Button10.Text = "追加"
            Button11.Text = "修正"
        End Sub

        Private Sub SetInput_Nyukin()
            Exit Sub
        End Sub

        Private Sub DispData_Nyukin()

            ' DispNouka_Nyukin runs before the Nothing check below because it has its own guard.
            Call DispNouka_Nyukin()

            If Me.inpItiran Is Nothing Then Exit Sub

            Dim Dime As NyukinClass

            If inpItiran.Nyukin IsNot Nothing Then
                Dime = inpItiran.Nyukin

                ' Date.MinValue means "no date" and clears the picker.
                If Dime.Hiduke.Equals(Nothing) = True Then
                    LDateTimePicker4.Value = Nothing
                Else
                    LDateTimePicker4.Value = Dime.Hiduke
                End If

                ' SelectedValue is set only when a list is bound; otherwise these lines are
                ' skipped.
                If LComboBox3.DataSource IsNot Nothing Then LComboBox3.SelectedValue = Dime.KozaCode
                If LComboBox4.DataSource IsNot Nothing Then LComboBox4.SelectedValue = Dime.Kubun

                ' The amount is shown as a whole number with thousands separators, matching how
                ' Case 11 of the receipt handler parses it.
                LTextBox11.Text = Dime.Kingaku.ToString("#,##0")

                Dime = Nothing
            End If

            With inpItiran
                LTextBox12.Text = .Tekiyo
            End With

        End Sub
        ''' <summary>
        ''' Fills the customer code and descriptive labels. Exits when no record or no customer is
        ''' loaded.
        ''' </summary>
        Private Sub DispNouka_Nyukin()
            If Me.inpItiran Is Nothing Then Exit Sub
            If Me.inpItiran.Nouka Is Nothing Then Exit Sub

            Dim noukaC As NoukaClass = Me.inpItiran.Nouka
            ' A code of 0 shows as an empty box because of the "#" format.
            LTextBox10.Text = noukaC.Code.ToString("#")
            LabelD16.Text = noukaC.Name
            LabelD17.Text = noukaC.Bunrui
            LabelD18.Text = noukaC.Name_Simebi
            LabelD19.Text = noukaC.Name_KazeiDankai
            LabelD20.Text = noukaC.Name_Hasuu
            ' Payment-out mode shows the customer's purchase trading and tax settings; other modes
            ' show the sales ones.
            If SyoriMode = ENUM_SYORI.Syukin Then
                LabelD21.Text = noukaC.Name_SiireTorihiki
                LabelD22.Text = noukaC.Name_SiireKazei
            Else
                LabelD21.Text = noukaC.Name_HanbaiTorihiki
                LabelD22.Text = noukaC.Name_HanbaiKazei
            End If

            noukaC = Nothing
        End Sub
#End Region

        ''' <summary>
        ''' Same rules as CheckInput_Uriage but without the bank-account payment check. SinkiTouroku
        ''' clears only the record number and confirmation state here.
        ''' </summary>
        Private Function CheckInput_Nyukin(ByVal smode As SPSyori) As RetCode
            Dim rtn As RetCode = RetCode.Success
            Dim MessageList As New List(Of String)

            '操作状況確認
            Dim ActiveControl As Windows.Forms.Control = Nothing
            Dim SyoriMei As String = GetAlias(GetType(SPSyori), smode)

            If smode <> SPSyori.Sakujyo Then
                '農家入力チェック
                If (inpItiran.Nouka.Code <= 0) Then
                    rtn = RetCode.Err
                    MessageList.Add("農家顧客を指定して下さい。")
                    If ActiveControl Is Nothing Then ActiveControl = LTextBox10
                End If
            Else
                DispActive(Me, Nothing)
            End If

            If rtn = RetCode.Success Then
                ' Payment-out mode checks against the payment closing, and other modes against the
                ' billing closing. This mirrors the Siire rule in the sales check.
                Dim syubetu As ENUM_SEIKYUKUBUN = CType(IIf((SyoriMode = ENUM_SYORI.Syukin), ENUM_SEIKYUKUBUN.Siharai, ENUM_SEIKYUKUBUN.Seikyu), ENUM_SEIKYUKUBUN)
                Dim SyubetuAlias As String = GetAlias(typeSeikyu, syubetu)

                Dim NoukaCode As Integer = 0
                Dim ShimeDate As Date = Nothing

                If smode <> SPSyori.SinkiTouroku Then
                    Dim Actve As ItiranClass = ActiveData
                    ' A stored receipt without a date (Date.MinValue) skips the closing check.
                    If (Actve.Nyukin.Hiduke.Equals(Nothing) = False) Then
                        NoukaCode = Actve.Nouka.Code
                        ShimeDate = Nothing
                        Dim row As DataRow = Nothing
                        If syubetu = ENUM_SEIKYUKUBUN.Seikyu Then
                            row = GetSeikyu(NoukaCode, Nothing, False, True)
                        Else
                            row = GetSiharai(NoukaCode, Nothing, False, True)
                        End If
                        If row IsNot Nothing Then
                            ShimeDate = CDate(row("終了日"))
                        End If
                        ' Inclusive comparison: a receipt dated on the closing end day itself is
                        ' flagged.
                        If ShimeDate >= Actve.Nyukin.Hiduke Then
                            MessageList.Add("元データは" & SyubetuAlias & "済みです。")
                        End If
                    End If
                End If

                If smode <> SPSyori.Sakujyo Then
                    If inpItiran.Nyukin.Hiduke.Equals(Nothing) = False Then
                        ' With the same customer as the stored record, the closing date found
                        ' above is reused without another lookup.
                        If inpItiran.Nouka.Code <> NoukaCode Then
                            NoukaCode = inpItiran.Nouka.Code
                            ShimeDate = Nothing
                            Dim row As DataRow = Nothing
                            If syubetu = ENUM_SEIKYUKUBUN.Seikyu Then
                                row = GetSeikyu(NoukaCode, Nothing, False, True)
                            Else
                                row = GetSiharai(NoukaCode, Nothing, False, True)
                            End If
                            If row IsNot Nothing Then
                                ShimeDate = CDate(row("終了日"))
                            End If
                        End If
                        ' The edited date is compared with the closing date of the customer now
                        ' entered.
                        If ShimeDate >= inpItiran.Nyukin.Hiduke Then
                            MessageList.Add("登録データは" & SyubetuAlias & "済み期間内です。")
                        End If
                    End If
                End If
            End If

            If MessageList.Count > 0 Then
                If rtn <> RetCode.Success Then
                    '通常のエラー。入力エラー　確定OK
                    MesDisp(MesKubun.Warning, String.Join(vbCrLf, MessageList.ToArray), "入力エラー")
                Else
                    '強行エラー
                    Dim mes As String = String.Format("{0}{1}{2}を実行しますか？", String.Join(vbCrLf, MessageList.ToArray), vbCrLf, SyoriMei)
                    Dim dlg As DialogResult = MesDisp(MesKubun.QuesNo, mes, "強行確認")
                    If dlg <> Windows.Forms.DialogResult.Yes Then rtn = RetCode.Abort
                End If
            Else
                If smode = SPSyori.Sakujyo Then
                    Dim res As DialogResult = MesDisp(MesKubun.QuesYes, "削除してよろしいですか？", "実行確認")
                    If res <> Windows.Forms.DialogResult.Yes Then rtn = RetCode.Abort
                End If
            End If

            ' Focus handling matches the sales check: the remembered control if one was set,
            ' otherwise FocusInput.
            If rtn <> RetCode.Success Then
                If ActiveControl IsNot Nothing Then
                    ActiveControl.Focus()
                Else
                    FocusInput.Focus()
                End If

            ElseIf smode = SPSyori.SinkiTouroku Then
                '確認クリア
                With inpItiran
                    .Nyukin.No = 0
                    .Kakunin = EnumKakunin.Mi
                End With
            End If

            Return rtn
        End Function

        ''' <summary>
        ''' Unlike the sales date, the receipt date is assigned directly, with no recalculation or
        ''' redisplay.
        ''' </summary>
        Private Sub DateTimePicker_Validating_Nyukin(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LDateTimePicker4.Validating
            If first Then Exit Sub
            If Progress = True Then Exit Sub

            Dim Dtp As LDateTimePicker = DirectCast(sender, LDateTimePicker)
            Dim Index As Integer = CInt(StrToL(Replace(Dtp.Name, "LDateTimePicker", "")))
            Select Case Index
                Case 4
                    Dim Hiduke As Date
                    If Dtp.Value Is Nothing Then
                        Hiduke = Nothing
                    Else
                        Hiduke = CDate(Dtp.Value)
                    End If
                    ' An empty picker stores Date.MinValue, which CheckInput_Nyukin treats as "no
                    ' date".
                    inpItiran.Nyukin.Hiduke = Hiduke
            End Select

        End Sub
        Private Sub ComboBox_Validating_Nyukin(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LComboBox4.Validating, LComboBox3.Validating
            If first Then Exit Sub
            If Progress = True Then Exit Sub

            Dim Cb As LComboBox = DirectCast(sender, LComboBox)
            Dim Index As Integer = CInt(StrToL(Replace(Cb.Name, "LComboBox", "")))
            Select Case Index
                Case 3
                    ' The account code and receipt category are stored directly, without the
                    ' change test or account lookup the sales handler uses.
                    inpItiran.Nyukin.KozaCode = CInt(Cb.SelectedValue)
                Case 4
                    inpItiran.Nyukin.Kubun = CType(Cb.SelectedValue, Short)
            End Select

        End Sub

        ''' <summary>
        ''' Shared handler for the receipt text boxes. It follows the same
        ''' ErrorMessage-then-Progress order as the sales handler.
        ''' </summary>
        Private Sub TextBox_Validating_Nyukin(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox10.Validating, LTextBox12.Validating, LTextBox11.Validating
            If first Then Exit Sub

            Dim Tbox As LTextBox = DirectCast(sender, LTextBox)
            If Tbox.ErrorMessage <> "" Then
                If Progress = False Then MesDisp(MesKubun.Warning, Tbox.ErrorMessage, "入力エラー")
                Tbox.Focus()
                Exit Sub
            End If
            If Progress = True Then Exit Sub

            Dim Index As Integer = CInt(StrToL(Replace(Tbox.Name, "LTextBox", "")))
            Select Case Index
                Case 10  '農家顧客コード
                    Dim No As Integer = CInt(StrToL(CType(Tbox, TextBox).Text))
                    CType(Tbox, TextBox).Text = No.ToString("#")
                    If No = inpItiran.Nouka.Code Then Exit Sub
                    ' A changed customer code is handed to DataNouka at index 10, this box's own
                    ' number.
                    DataNouka(Index) = No

                Case 11
                    ' The amount is parsed as a whole number and written every time, even when
                    ' unchanged; no recalculation follows.
                    Dim Kingaku As Integer = CInt(StrToL(CType(Tbox, TextBox).Text))
                    CType(Tbox, TextBox).Text = Kingaku.ToString("#,##0")
                    inpItiran.Nyukin.Kingaku = Kingaku

                Case 12
                    ' The remark is trimmed to MaxLength and stored in the shared Tekiyo field.
                    Dim Tekiyo As String = MojiCut(CType(Tbox, TextBox).Text, Tbox.MaxLength, False)
                    CType(Tbox, TextBox).Text = Tekiyo
                    inpItiran.Tekiyo = Tekiyo
            End Select

        End Sub

#End Region

#Region "口座"

        '--------------------------------------------------------------------------------
        '   口座データ
        '--------------------------------------------------------------------------------
#Region "表示"
        '出力画面

        Private Sub DispSyori_Koza()
            ' Captions depend on the account entry. Sales captions are used when the entry is
            ' Azukari-side, or when no record or no account entry is loaded; purchase captions are
            ' used otherwise.
            PanelUriage.Visible = False
            PanelNyukin.Visible = False
            PanelSeikyu.Visible = False
            If inpItiran IsNot Nothing Then
                If inpItiran.Koza IsNot Nothing Then
                    If inpItiran.Koza.IsAzukari = True Then
                        Label60.Text = "販売取引"
                        Label61.Text = "販売課税"
                    Else
                        Label60.Text = "仕入取引"
                        Label61.Text = "仕入課税"
                    End If
                Else
                    Label60.Text = "販売取引"
                    Label61.Text = "販売課税"
                End If
            Else
                Label60.Text = "販売取引"
                Label61.Text = "販売課税"
            End If
            PanelKoza.Visible = True

            Button8.Text = "選択"
            Button9.Text = "削除"
            ' Button10 gets an empty caption in this view, while the other views show "追加".
            Button10.Text = ""
            Button11.Text = "修正"
        End Sub

        Private Sub SetInput_Koza()

        End Sub

        ''' <summary>
        ''' Customer and product parts are shown first; each has its own guards. The account fields
        ''' below are shown only when an account entry is present.
        ''' </summary>
        Private Sub DispData_Koza()
            Call DispNouka_Koza()
            Call DispSyohin_Koza()

            If Me.inpItiran Is Nothing Then Exit Sub

            Dim Koza As KozaClass
            If Me.inpItiran.Koza IsNot Nothing Then
                Koza = Me.inpItiran.Koza

                ' Quantity and the two money columns use thousands separators. The remaining
                ' values are copied as text unchanged.
                LTextBox17.Text = Koza.Suryo.ToString("#,##0")
                LabelD46.Text = Koza.Bango
                LabelD47.Text = Koza.MeisaiKubun
                LabelD48.Text = Koza.DispToriatukaibi
                LabelD49.Text = Koza.Kisanbi
                LabelD50.Text = Koza.Siharai.ToString("#,##0")
                LabelD51.Text = Koza.Azukari.ToString("#,##0")
                LabelD52.Text = Koza.TorihikiKubun
                LabelD54.Text = Koza.KozaName

                Koza = Nothing
            End If

            With Me.inpItiran
                ' The shared Tekiyo field is shown here as a label, so the remark cannot be edited
                ' in this view.
                LabelD53.Text = .Tekiyo

            End With
        End Sub
        Private Sub DispNouka_Koza()
            If Me.inpItiran Is Nothing Then Exit Sub
            If Me.inpItiran.Nouka Is Nothing Then Exit Sub

            Dim noukaC As NoukaClass = Me.inpItiran.Nouka

            LTextBox13.Text = noukaC.Code.ToString("#")
            LabelD39.Text = noukaC.Name
            LabelD40.Text = noukaC.Bunrui
            LabelD41.Text = noukaC.Name_Simebi
            LabelD42.Text = noukaC.Name_KazeiDankai
            LabelD43.Text = noukaC.Name_Hasuu
            ' Purchase settings are shown only when an account entry exists and is not
            ' Azukari-side, which keeps the same fallback to sales as DispSyori_Koza.
            If inpItiran.Koza IsNot Nothing AndAlso inpItiran.Koza.IsAzukari = False Then
                LabelD44.Text = noukaC.Name_SiireTorihiki
                LabelD45.Text = noukaC.Name_SiireKazei
            Else
                LabelD44.Text = noukaC.Name_HanbaiTorihiki
                LabelD45.Text = noukaC.Name_HanbaiKazei
            End If
            noukaC = Nothing

        End Sub
        Private Sub DispSyohin_Koza()
            If Me.inpItiran Is Nothing Then Exit Sub
            If Me.inpItiran.Syohin Is Nothing Then Exit Sub

            With Me.inpItiran.Syohin
                ' The product category is shown as its numeric value, the same form Case 3 of the
                ' sales handler accepts.
                LTextBox14.Text = CType(.Kubun, Short).ToString
                ' A product code of 0 displays as an empty box because of the "#" format.
                LTextBox15.Text = .Code.ToString("#")
                LTextBox16.Text = .Name
            End With
        End Sub

#End Region

#End Region
#End Region

    End Class

End Namespace
