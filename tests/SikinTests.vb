''' <summary>資金一覧 (frmSikin): registering, modifying, confirming, deleting and exporting entries.</summary>
Public Class SikinTests

    ''' <summary>Empties the funds tables the screen lists, then opens it with its list loaded.</summary>
    Friend Shared Function Open() As frmSikin
        ' The order matters: the tables are emptied and the settings loaded before the form is
        ' constructed, and the list is reloaded only after Ready, so each test starts from the
        ' emptied tables.
        DatabaseTests.EmptyFunds()
        StandIn.UseSettings()
        Dim f As New frmSikin
        f.Show()
        Keys_.Ready(f)
        Reload(f)
        Return f
    End Function

    ''' <summary>
    ''' Waits for Progress to be false before setting BackgroundMode to the private enum value
    ''' GetItiran. It then waits until Progress clears and getFlag is true, and "list" names that
    ''' failure.
    ''' </summary>
    Friend Shared Sub Reload(f As frmSikin)
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress"))))
        Priv.Set(f, "BackgroundMode", Priv.Enum_(GetType(frmSikin), "ENUM_BACKGROUND", "GetItiran"))
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")) AndAlso CBool(Priv.Get(f, "getFlag"))), "list")
    End Sub

    ''' <summary>The listed row whose 備考 is memo, made the current row.</summary>
    Friend Shared Function SelectRow(f As frmSikin, memo As String) As DataRowView
        ' Searches by index over the listed rows. First throws if no listed row has this 備考, so
        ' the memo must be visible under the current kind boxes, and memos must not repeat within
        ' the list.
        Dim k = Enumerable.Range(0, f.BS.Count).First(Function(i) CStr(CType(f.BS(i), DataRowView)("備考")) = memo)
        f.BS.Position = k
        Ui.Pump(100)
        Return CType(f.BS(k), DataRowView)
    End Function

    Friend Shared Sub Tick(f As frmSikin, memo As String)
        Dim row = SelectRow(f, memo)
        ' Calls the grid's private click handler for column 0 of the current row, as a click on
        ' the first cell would. The tests use this to mark rows before Button9 deletes them.
        Priv.Call(f, "DataGridView_CellClick", f.LDGV, New DataGridViewCellEventArgs(0, f.BS.Position))
    End Sub

    ''' <summary>
    ''' Looks a row up by 摘要 through a parameter. SingleOrDefault returns Nothing when no row
    ''' matches and throws when two rows do, so each memo a test registers must be unique within its
    ''' table.
    ''' </summary>
    Friend Shared Function Row(table As String, memo As String) As DataRow
        Dim dt As New DataTable()
        Using da As New SqlClient.SqlDataAdapter($"select * from [{table}] where [摘要]=@m;", StandIn.Funds)
            da.SelectCommand.Parameters.AddWithValue("@m", memo)
            da.Fill(dt)
        End Using
        Return dt.Rows.Cast(Of DataRow).SingleOrDefault()
    End Function

    ''' <summary>
    ''' Presses the given new-entry button (Button2 for sales and Button4 for purchases in these
    ''' tests) and types each field in turn. An empty farmer leaves LTextBox2 untouched, which the
    ''' refusal case relies on. Nothing is stored until the caller presses Button10.
    ''' </summary>
    Friend Shared Sub NewSale(f As frmSikin, newButton As Button, farmer As String, kind As String, product As String, qty As String, memo As String)
        Keys_.Press(f, newButton)
        If farmer <> "" Then Keys_.Type(f.LTextBox2, farmer)
        Keys_.Type(f.LTextBox3, kind)
        Keys_.Type(f.LTextBox4, product)
        Keys_.Type(f.LTextBox6, qty)
        Keys_.Type(f.LTextBox9, memo)
    End Sub

    ''' <summary>
    ''' Uses the same pattern for the receipt and payment panel. The account and kind are chosen by
    ''' SelectedValue, while the amount is typed as text, so "12,000" with a comma is accepted.
    ''' </summary>
    Friend Shared Sub NewReceipt(f As frmSikin, newButton As Button, farmer As String, account As Integer, kind As Short, amount As String, memo As String)
        Keys_.Press(f, newButton)
        Keys_.Type(f.LTextBox10, farmer)
        Keys_.Pick(f.LComboBox3, account)
        Keys_.Pick(f.LComboBox4, kind)
        Keys_.Type(f.LTextBox11, amount)
        Keys_.Type(f.LTextBox12, memo)
    End Sub

    ''' <summary>A sale of 5,000 and a purchase of 600, a receipt of 9,000 and a payment of 100, with these memos.</summary>
    Friend Shared Sub EnterOneOfEach(f As frmSikin, sale As String, purchase As String, receipt As String, payment As String)
        ' Each entry is registered with Button10 before the next new-entry button is pressed, so
        ' all four rows exist on return. The sort and export tests depend on exactly these
        ' amounts: 5,000, 600, 9,000 and 100.
        NewSale(f, f.Button2, "101", "0", "1", "2", sale)
        Keys_.Press(f, f.Button10)
        NewSale(f, f.Button4, "102", "0", "2", "1", purchase)
        Keys_.Press(f, f.Button10)
        NewReceipt(f, f.Button3, "101", 1, 1S, "9000", receipt)
        Keys_.Press(f, f.Button10)
        NewReceipt(f, f.Button5, "102", 2, 1S, "100", payment)
        Keys_.Press(f, f.Button10)
    End Sub

    <Fact>
    Public Sub RegisterSalesWorksOutPriceTaxAndAmountByTheirTaxClass()
        Ui.Run(Sub()
                   Using f = Open()
                       ' 内税: 化成肥料 at 2,500 (rate 10): body 2500/1.1 rounded up at 4 places, tax the rest, amount 3 × 2,500
                       NewSale(f, f.Button2, "101", "0", "1", "3", "内税売上")
                       Keys_.Press(f, f.Button10)
                       Dim r = Row("T01_売上", "内税売上")
                       ' The Decimal literals compare exactly, so the four-place rounding must
                       ' match to the last digit.
                       Assert.Equal({2500D, 2272.7273D, 227.2727D}, {CDec(r("単価")), CDec(r("本体単価")), CDec(r("消費税額"))})
                       Assert.Equal({7500, 1S, 101}, {CInt(r("金額")), CShort(r("消費税区分")), CInt(r("農家顧客コード"))})

                       ' 外税: 殺虫剤A at 3,200, body 2909.0910; tax 10 % of the body rounded down, price body + tax, amount rounded down
                       NewSale(f, f.Button2, "102", "1", "1", "2", "外税売上")
                       ' The tax class is picked after the fields are typed. With 外税 the body
                       ' 2909.0910 gets tax 290.9091 (10 %, cut at four places), so the price is
                       ' 3200.0001; 2 × 3200.0001 = 6400.0002 rounds down to 6400, and 消費税区分
                       ' becomes 2 rather than the 1 of the 内税 row.
                       Keys_.Pick(f.LComboBox5, CShort(CsBillCommonClass.EnumSyohiZei.SotoZei))
                       Keys_.Press(f, f.Button10)
                       r = Row("T01_売上", "外税売上")
                       Assert.Equal({3200.0001D, 2909.091D, 290.9091D}, {CDec(r("単価")), CDec(r("本体単価")), CDec(r("消費税額"))})
                       Assert.Equal({6400, 2S}, {CInt(r("金額")), CShort(r("消費税区分"))})

                       Dim listed = SelectRow(f, "外税売上")
                       ' The list shows the slip number formatted by DenNoToStr from the stored
                       ' Ｎｏ, not the raw integer.
                       Assert.Equal(ElreNix.DalbedexFuncClass.DenNoToStr(CInt(r("Ｎｏ"))), CStr(listed("伝票番号")))

                       ' no farmer: refused
                       NewSale(f, f.Button2, "", "0", "1", "1", "農家なし")
                       ' The messages are cleared first so that the assertion sees only this
                       ' click's output. Button10 is clicked directly rather than through
                       ' Keys_.Press. The refusal must leave at least one message and no stored
                       ' row.
                       Ui.Messages.Clear()
                       f.Button10.PerformClick()
                       Ui.Pump(300)
                       Assert.NotEmpty(Ui.Messages)
                       Assert.Null(Row("T01_売上", "農家なし"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RegisterAPurchaseInTheSamePanelRelabelled()
        Ui.Run(Sub()
                   Using f = Open()
                       ' 米 at 3,500 (内税8%) from 佐藤 (四捨五入): body 3500/1.08 rounded half up
                       NewSale(f, f.Button4, "102", "3", "1", "1", "仕入テスト")
                       Assert.Equal({"仕入", "仕入日付"}, {f.LabelKub.Text, f.Label5.Text})
                       Keys_.Press(f, f.Button10)
                       Dim r = Row("T10_仕入", "仕入テスト")
                       Assert.Equal({3500D, 3240.7407D, 259.2593D, 8D}, {CDec(r("単価")), CDec(r("本体単価")), CDec(r("消費税額")), CDec(r("消費税率"))})
                       Assert.Equal({3500, 3S}, {CInt(r("金額")), CShort(r("消費税区分"))})
                       Assert.Null(Row("T01_売上", "仕入テスト"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RegisterAReceiptAndAPayment()
        Ui.Run(Sub()
                   Using f = Open()
                       ' The typed amount carries a thousands separator and must be stored as
                       ' 12000.
                       NewReceipt(f, f.Button3, "101", 1, 2S, "12,000", "振込入金")
                       Keys_.Press(f, f.Button10)
                       NewReceipt(f, f.Button5, "102", 2, 7S, "3000", "カード払い")
                       Keys_.Press(f, f.Button10)
                       Dim r = Row("T02_入金", "振込入金")
                       Assert.Equal({101, 1, 2, 12000}, {CInt(r("農家顧客コード")), CInt(r("口座コード")), CInt(r("入金区分")), CInt(r("金額"))})
                       Dim p = Row("T11_出金", "カード払い")
                       Assert.Equal({102, 2, 7, 3000}, {CInt(p("農家顧客コード")), CInt(p("口座コード")), CInt(p("出金区分")), CInt(p("金額"))})
                       ' No date is typed, so 日付 is expected to be today.
                       Assert.Equal(New Date?(Today), CType(p("日付"), Date?))
                       ' SelectRow throws if the payment is not in the list, so this line checks
                       ' that the payment is listed.
                       SelectRow(f, "カード払い")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ModifyTheSelectedRowAndAskWhenItsPeriodIsBilled()
        Ui.Run(Sub()
                   Using f = Open()
                       NewSale(f, f.Button2, "101", "0", "1", "3", "修正売上")
                       Keys_.Press(f, f.Button10)
                       NewReceipt(f, f.Button3, "101", 1, 2S, "1000", "修正入金")
                       Keys_.Press(f, f.Button10)
                       ' Ｎｏ is kept so that the check after modifying proves the row was updated
                       ' in place and not registered again.
                       Dim no = CInt(Row("T01_売上", "修正売上")("Ｎｏ"))

                       SelectRow(f, "修正売上")
                       Keys_.Type(f.LTextBox6, "5")
                       Keys_.Press(f, f.Button11)
                       ' Quantity 5 × unit price 2,500 = 12,500.
                       Assert.Equal({no, 12500}, {CInt(Row("T01_売上", "修正売上")("Ｎｏ")), CInt(Row("T01_売上", "修正売上")("金額"))})

                       SelectRow(f, "修正入金")
                       ' The comma-formatted amount is stored as 2000.
                       Keys_.Type(f.LTextBox11, "2,000")
                       Keys_.Press(f, f.Button11)
                       Assert.Equal(2000, CInt(Row("T02_入金", "修正入金")("金額")))

                       ' billed up to today: the screen asks first, and No leaves the row as it was
                       StandIn.Exec("insert into [T07_請求] ([Ｎｏ],[農家顧客コード],[開始日],[終了日]) values (1,101,@p0,@p1);", Today.AddMonths(-1), Today)
                       SelectRow(f, "修正売上")
                       Keys_.Type(f.LTextBox6, "7")
                       ' Quantity 7 would give 17,500. Declining the prompt must keep 12,500.
                       Ui.Answer = DialogResult.No
                       Keys_.Press(f, f.Button11)
                       Assert.Contains(Ui.Messages, Function(m) m.Contains("元データは請求済みです。"))
                       Assert.Equal(12500, CInt(Row("T01_売上", "修正売上")("金額")))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ConfirmingARowStoresItsFlag()
        Ui.Run(Sub()
                   Using f = Open()
                       NewSale(f, f.Button2, "101", "0", "1", "1", "確認売上")
                       Keys_.Press(f, f.Button10)
                       SelectRow(f, "確認売上")
                       ' A click on Column8's cell is the confirm action. The check polls the
                       ' table until 確認フラグ reads 1 and Progress is false, so it does not race the
                       ' form's work.
                       Priv.Call(f, "DataGridView_CellClick", f.LDGV, New DataGridViewCellEventArgs(f.Column8.Index, f.BS.Position))
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")) AndAlso CShort(Row("T01_売上", "確認売上")("確認フラグ")) = 1S))
                       ' Reloading rereads the list, so a true 確認 shows that the flag came back
                       ' from the table, not only from the clicked row.
                       Reload(f)
                       Assert.True(CBool(SelectRow(f, "確認売上")("確認")))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub BulkDeleteRemovesTickedRowsAndRefusesSettledOrBankedOnes()
        Ui.Run(Sub()
                   Using f = Open()
                       NewSale(f, f.Button2, "101", "0", "1", "1", "削除売上")
                       Keys_.Press(f, f.Button10)
                       NewReceipt(f, f.Button3, "101", 1, 1S, "500", "削除入金")
                       Keys_.Press(f, f.Button10)
                       NewSale(f, f.Button2, "102", "0", "2", "1", "入金済売上")
                       Keys_.Press(f, f.Button10)
                       NewSale(f, f.Button4, "102", "2", "1", "1", "出金済仕入")
                       Keys_.Press(f, f.Button10)
                       NewSale(f, f.Button2, "103", "0", "1", "1", "請求済売上")
                       Keys_.Press(f, f.Button10)
                       ' a deposit line paid for the second sale, a withdrawal line for the purchase
                       StandIn.Exec("insert into [T03_口座] ([Ｎｏ],[口座コード],[日付]) values (1,1,@p0);", Today)
                       StandIn.Exec("insert into [T04_口座明細] ([Ｎｏ],[明細Ｎｏ],[取扱日],[入出金区分],[伝票Ｎｏ]) values (1,1,@p0,1,@p1);", Today, CInt(Row("T01_売上", "入金済売上")("Ｎｏ")))
                       StandIn.Exec("insert into [T04_口座明細] ([Ｎｏ],[明細Ｎｏ],[取扱日],[入出金区分],[伝票Ｎｏ]) values (1,2,@p0,2,@p1);", Today, CInt(Row("T10_仕入", "出金済仕入")("Ｎｏ")))
                       StandIn.Exec("insert into [T07_請求] ([Ｎｏ],[農家顧客コード],[開始日],[終了日]) values (1,103,@p0,@p1);", Today.AddMonths(-1), Today)
                       ' The list is reloaded so that it includes the rows inserted directly into
                       ' the tables.
                       Reload(f)

                       ' page 3: F6 ticks every row, F7 clears them
                       Keys_.Press(f, f.Button1)
                       Keys_.Press(f, f.Button1)
                       Keys_.Press(f, f.Button6)
                       Assert.All(f.DS.Tables(0).Rows.Cast(Of DataRow), Sub(r) Assert.True(CBool(r("対象"))))
                       Keys_.Press(f, f.Button7)
                       Assert.All(f.DS.Tables(0).Rows.Cast(Of DataRow), Sub(r) Assert.False(CBool(r("対象"))))

                       ' Each case is written as "memo|expected reason". After each attempt
                       ' Button7 clears every tick, so the next case marks only its own row; the
                       ' refused row must still be listed afterwards.
                       For Each refused In {"入金済売上|入金済みデータが含まれている為", "出金済仕入|出金済みデータが含まれている為", "請求済売上|請求済みデータが含まれている為"}
                           Dim memo = refused.Split("|"c)
                           Ui.Messages.Clear()
                           Tick(f, memo(0))
                           Keys_.Press(f, f.Button9)
                           Assert.Contains(Ui.Messages, Function(m) m.Contains(memo(1)))
                           Assert.Contains(f.DS.Tables(0).Rows.Cast(Of DataRow), Function(r) CStr(r("備考")) = memo(0))
                           Keys_.Press(f, f.Button7)
                       Next

                       ' Two rows are ticked together and deleted in one press. Only the three
                       ' refused rows remain among rows with a non-empty 備考; rows with an empty 備考
                       ' are left out of the comparison.
                       Tick(f, "削除売上")
                       Tick(f, "削除入金")
                       Keys_.Press(f, f.Button9)
                       Assert.Null(Row("T01_売上", "削除売上"))
                       Assert.Null(Row("T02_入金", "削除入金"))
                       Assert.Equal({"入金済売上", "出金済仕入", "請求済売上"}.OrderBy(Function(x) x), f.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("備考"))).Where(Function(m) m <> "").OrderBy(Function(x) x))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub KindBoxesFilterTheListAndAHeaderClickSortsIt()
        Ui.Run(Sub()
                   Using f = Open()
                       EnterOneOfEach(f, "売上2袋", "仕入1袋", "入金9000", "出金100")
                       ' This is evaluated on each call, so it reads the table as it stands after
                       ' each reload.
                       Dim memos = Function() f.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("備考"))).OrderBy(Function(x) x).ToArray()
                       Assert.Equal(4, memos().Length)
                       ' With these two boxes unchecked only the purchase and the receipt stay
                       ' listed. The boxes are checked again and the list reloaded before sorting,
                       ' so all four rows take part.
                       f.LCheckBox1.Checked = False
                       f.LCheckBox5.Checked = False
                       Reload(f)
                       Assert.Equal({"仕入1袋", "入金9000"}.OrderBy(Function(x) x), memos())
                       f.LCheckBox1.Checked = True
                       f.LCheckBox5.Checked = True
                       Reload(f)

                       ' Row index -1 on Column5 is a header click. The rows then run in ascending
                       ' 金額 order: 100, 600, 5,000, 9,000.
                       Priv.Call(f, "DataGridView_ColumnHeaderMouseClick", f.LDGV, New DataGridViewCellMouseEventArgs(f.Column5.Index, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                       Assert.Equal({100, 600, 5000, 9000}, Enumerable.Range(0, f.BS.Count).Select(Function(i) CInt(CType(f.BS(i), DataRowView)("金額"))))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub YayoiExportWritesOneJournalLinePerTickedEntryInShiftJis()
        Ui.Run(Sub()
                   Using f = Open()
                       EnterOneOfEach(f, "弥生売上", "弥生仕入", "弥生入金", "弥生出金")
                       For Each m In {"弥生売上", "弥生仕入", "弥生入金", "弥生出金"}
                           Tick(f, m)
                       Next
                       Dim file = IO.Path.Combine(Settings.NewFolder(), "yayoi.csv")
                       ' The private actFileName field is set directly so that the export goes to
                       ' the new temporary folder. The failure text below reports that field and
                       ' the collected messages.
                       Priv.SetField(f, "actFileName", file)
                       ' Three presses of Button1 reach the page on which Button5 exports, as the
                       ' test uses it.
                       For k = 1 To 3
                           Keys_.Press(f, f.Button1)
                       Next
                       Keys_.Press(f, f.Button5)
                       Assert.True(IO.File.Exists(file), String.Join(" | ", Ui.Messages) & " [" & CStr(Priv.Get(f, "actFileName")) & "]")
                       ' Code page 932 is Shift JIS, the encoding the test name requires; one line
                       ' is expected per ticked entry.
                       Dim lines = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding(932))
                       Assert.Equal(4, lines.Length)
                       Dim day = Today.ToString("yyyy/MM/dd")
                       ' The tax is worked out from the tax-inclusive amount. For the sale, 5000 ×
                       ' 10 / 110 = 454.5, which is written as 454. For the purchase from 102, 600
                       ' × 10 / 110 = 54.5, which is written as 55.
                       Assert.Contains(lines, Function(l) l.Contains($"""{day}"",""売掛金"",""化成肥料 14-14-14"","""",""対象外"",""5000"",""0"",""売上高"",""肥料"","""",""課税売上10%内"",""5000"",""454"",""弥生売上"""))
                       Assert.Contains(lines, Function(l) l.Contains($"""{day}"",""仕入高"",""肥料"","""",""課税仕入10%内"",""600"",""55"",""買掛金"",""苦土石灰"",""""") AndAlso l.Contains("弥生仕入"))
                       Assert.Contains(lines, Function(l) l.Contains($"""{day}"",""北海道銀行 本店 普通"","""","""",""対象外"",""9000"",""0"",""売掛金""") AndAlso l.Contains("弥生入金"))
                       Assert.Contains(lines, Function(l) l.Contains($"""{day}"",""買掛金"","""","""",""対象外"",""100"",""0"",""JAバンク 本所 当座""") AndAlso l.Contains("弥生出金"))
                   End Using
               End Sub)
    End Sub

End Class
