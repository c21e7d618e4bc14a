' These tests cover importing bank statement CSV files and the forms that work on the stored
' lines. Statement writes a Shift-JIS file with the bank's header into a new folder. SlipCode
' rebuilds the slip code a deposit form prints. Import presses the import key, fills the
' conditions dialog and waits for two rounds of background progress. After that the tests read the
' tables directly. They check totals and slip-code linking, skipping of lines already stored,
' deletion with a prompt in a billed period, assigning farmer and product in the detail form, and
' creating sales and purchases from lines in frmSikin. frmSikin refuses lines with no farmer,
' lines that already have a slip, and lines in a paid period.
Imports System.IO

''' <summary>Bank-statement CSV: importing (frmKoza), viewing and assigning lines (frmKozaMeisai, 資金一覧).</summary>
Public Class KozaTests

    ''' <summary>A statement as the bank writes it: Shift-JIS, a header line, then the lines.</summary>
    Friend Shared Function Statement(ParamArray lines As String()) As String
        ' Each call gets a new folder, so files from earlier calls are never overwritten.
        Dim file = Path.Combine(Settings.NewFolder(), "statement.csv")
        IO.File.WriteAllLines(file, {"番号,明細区分,取扱日付,起算日,お支払金額,お預り金額,取引区分,摘要"}.Concat(lines), Text.Encoding.GetEncoding(932))
        Return file
    End Function

    ''' <summary>The slip code that 入金申込書 prints for entry no and product code.</summary>
    Friend Shared Function SlipCode(no As Integer, product As Integer) As String
        ' For entry 5 and product 1: 5 \ 10000000 is 0, giving "00"; 5 Mod 10000000 is 5, giving
        ' "005"; the product gives "00000001"; the result is "00005-00000001".
        Return $"{no \ 10000000:00}{no Mod 10000000:000}-{product:00000000}"
    End Function

    Friend Shared Function OpenKoza() As frmKoza
        Dim f As New frmKoza
        f.Show()
        Keys_.Ready(f)
        Return f
    End Function

    ''' <summary>F1 CSV読込実行, the conditions dialog filled in, F1 実行.</summary>
    Friend Shared Function Import(f As frmKoza, file As String, memo As String) As frmKoza_Input
        ' Button1 opens the conditions dialog, which the helper then waits for as an open form.
        Keys_.Press(f, f.Button1)
        Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmKoza_Input)() IsNot Nothing))
        Dim d = Ui.Open(Of frmKoza_Input)()
        Ui.Pump(200)
        d.LDateTimePicker1.Value = Today
        d.LComboBox1.SelectedValue = 1
        d.LTextBox1.Text = Today.Year.ToString()
        d.LTextBox2.Text = memo
        d.LTextBox3.Text = file
        ' ButtonOK is not public, so it is fetched by reflection and clicked in code.
        CType(Priv.Get(d, "ButtonOK"), Button).PerformClick()
        ' The import can start a second background pass after the first one clears. The pump
        ' between the two waits lets that pass begin before the second check, and the collected
        ' messages become the failure text.
        Ui.Pump(300)
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")), 20000), String.Join(" | ", Ui.Messages))
        Ui.Pump(300)
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")), 20000), String.Join(" | ", Ui.Messages))
        ' The dialog is returned so a caller can check it stayed open after a refused import.
        Return d
    End Function

    Private Shared Function Imports_(f As frmKoza) As List(Of frmKoza.ItiranClass)
        Return CType(Priv.Get(f, "aryItiran"), List(Of frmKoza.ItiranClass))
    End Function

    <Fact>
    Public Sub ImportStoresTheLinesLinksASlipCodeAndSkipsStoredLines()
        Ui.Run(Sub()
                   Dim saleNo As Integer
                   Using s = SikinTests.Open()
                       ' A bank-transfer sale is saved first so that its Ｎｏ can go into the first
                       ' statement line as a slip code.
                       SikinTests.NewSale(s, s.Button2, "101", "0", "1", "2", "振込売上")
                       Keys_.Press(s, s.Button10)
                       saleNo = CInt(SikinTests.Row("T01_売上", "振込売上")("Ｎｏ"))
                   End Using
                   Dim day = $"{Today.Month}月{Today.Day}日"
                   ' Deposits are "5,000" (quoted because of the comma), 12000 and 800, for 17800.
                   ' Payments are 3000 and \1500, read as 1500, for 4500. That makes 5 lines.
                   Dim file = Statement($"1,振込,{day},{day},,""5,000"",振込,{SlipCode(saleNo, 1)}",
                                        $"2,振込,{day},{day},,12000,振込,ヤマダ タロウ",
                                        $"3,支払,{day},{day},3000,,引落,電気料金",
                                        $"4,支払,{day},{day},\1500,,引落,手数料",
                                        $"5,振込,{day},{day},,800,振込,利息")
                   Using f = OpenKoza()
                       Import(f, file, "12月分")
                       Dim header = Imports_(f).Single()
                       Assert.Equal({5, 17800, 4500}, {header.Meisai, header.Nyukin, header.Syukin})
                       ' The memo typed in the dialog is stored on the import header row.
                       Assert.Equal("12月分", CStr(f.DS.Tables(0).Rows(0)("摘要")))
                       Dim lines As New DataTable()
                       Using da As New SqlClient.SqlDataAdapter("select * from [T04_口座明細] order by [明細Ｎｏ];", StandIn.Funds)
                           da.Fill(lines)
                       End Using
                       Assert.Equal(5, lines.Rows.Count)
                       Dim linked = lines.Rows(0)
                       ' The line carrying the slip code takes farmer 101, kind 0, product 1,
                       ' quantity 2 and the slip number from that sale, with deposit kind 1 and
                       ' amount 5000.
                       Assert.Equal({101, 0, 1, 2, saleNo, 1, 5000}, {CInt(linked("農家顧客コード")), CInt(linked("区分コード")), CInt(linked("商品コード")), CInt(linked("商品数量")), CInt(linked("伝票Ｎｏ")), CInt(linked("入出金区分")), CInt(linked("預り金額"))})
                       ' The fourth line is a payment: kind 2, with the yen-prefixed amount stored
                       ' as 1500.
                       Assert.Equal({2, 1500}, {CInt(lines.Rows(3)("入出金区分")), CInt(lines.Rows(3)("支払金額"))})

                       ' Importing the same file again adds nothing, because all five lines are
                       ' already stored.
                       Import(f, file, "二度目")
                       Assert.Equal(5, CInt(StandIn.Scalar("select count(*) from [T04_口座明細];")))
                       ' every line already stored: no empty import is kept
                       Assert.Equal(1, CInt(StandIn.Scalar("select count(*) from [T03_口座];")))

                       Ui.Messages.Clear()
                       ' With an empty file path the import is refused with a message, and the
                       ' dialog stays open.
                       Dim d = Import(f, "", "ファイルなし")
                       Assert.Contains(Ui.Messages, Function(m) m.Contains("CSVファイルを指定して下さい。"))
                       Assert.False(d.IsDisposed)
                       d.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DeletingAnImportRemovesItsLinesAndAsksInASettledPeriod()
        Ui.Run(Sub()
                   DatabaseTests.EmptyFunds()
                   StandIn.UseSettings()
                   Dim day = $"{Today.Month}月{Today.Day}日"
                   Using f = OpenKoza()
                       Import(f, Statement($"1,振込,{day},{day},,1000,振込,一件目", $"2,支払,{day},{day},500,,引落,二件目"), "削除用")
                       Dim no = Imports_(f).Single().No
                       ' One line gets farmer 101, and a billing record for that farmer covering
                       ' the last month to today puts the import inside a billed period.
                       StandIn.Exec("update [T04_口座明細] set [農家顧客コード]=101 where [明細Ｎｏ]=1;")
                       StandIn.Exec("insert into [T07_請求] ([Ｎｏ],[農家顧客コード],[開始日],[終了日]) values (1,101,@p0,@p1);", Today.AddMonths(-1), Today)

                       ' Answering No to the billed-period question leaves both lines in place.
                       Ui.Answer = DialogResult.No
                       Keys_.Press(f, f.Button9)
                       Assert.Contains(Ui.Messages, Function(m) m.Contains("請求"))
                       Assert.Equal(2, CInt(StandIn.Scalar("select count(*) from [T04_口座明細] where [Ｎｏ]=@p0;", no)))

                       ' Answering Yes removes the lines, the import header and the entry in the
                       ' list.
                       Ui.Answer = DialogResult.Yes
                       Keys_.Press(f, f.Button9)
                       Assert.Equal(0, CInt(StandIn.Scalar("select count(*) from [T04_口座明細] where [Ｎｏ]=@p0;", no)))
                       Assert.Equal(0, CInt(StandIn.Scalar("select count(*) from [T03_口座];")))
                       Assert.Empty(Imports_(f))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MeisaiListsTheLinesAndStoresAssignedFarmerProductAndConfirmation()
        Ui.Run(Sub()
                   DatabaseTests.EmptyFunds()
                   StandIn.UseSettings()
                   Dim day = $"{Today.Month}月{Today.Day}日"
                   Using f = OpenKoza()
                       ' Without this handler, frmKozaMeisai would not be shown with f as owner
                       ' and the wait below could not find it.
                       AddHandler f.OpenForm, Sub(o, e) e.frm.Show(f)
                       Import(f, Statement($"1,振込,{day},{day},,1000,振込,一件目", $"2,振込,{day},{day},,2400,振込,二件目"), "明細用")
                       Keys_.Press(f, f.Button7)
                       Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmKozaMeisai)() IsNot Nothing))
                       Dim m = Ui.Open(Of frmKozaMeisai)()
                       ' The form is ready when first is cleared, no load is running and both
                       ' imported lines are bound.
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(m, "first")) AndAlso Not CBool(Priv.Get(m, "Progress")) AndAlso m.BS.Count = 2))
                       Assert.Equal({"一件目", "二件目"}, m.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("摘要"))))
                       Assert.Equal({1000, 2400}, m.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("預り金額"))))

                       m.BS.Position = 1
                       Ui.Pump(200)
                       ' the farmer through F8 → 農家顧客検索
                       m.LTextBox1.Focus()
                       ' F8 opens the farmer search for the field held in ActiveInput, so that
                       ' field is set in code as well as given focus.
                       Priv.Set(m, "ActiveInput", m.LTextBox1)
                       Keys_.Press(m, m.Button8)
                       Assert.True(Ui.WaitFor(Function() Ui.Open(Of dlgNouka)() IsNot Nothing))
                       Dim d = Ui.Open(Of dlgNouka)()
                       ' The search runs with a name filter, and OK accepts the selected hit; the
                       ' test expects code 102 to come back into LTextBox1.
                       Priv.Set(d, "ParamName", "佐藤")
                       Priv.Call(d, "DataGet")
                       CType(Priv.Get(d, "ButtonOK"), Button).PerformClick()
                       Assert.True(Ui.WaitFor(Function() m.LTextBox1.Text = "102"), m.LTextBox1.Text)
                       Keys_.Type(m.LTextBox2, "0")
                       Keys_.Type(m.LTextBox3, "2")
                       Keys_.Type(m.LTextBox4, "苦土石灰 3袋")
                       Keys_.Type(m.LTextBox5, "3")
                       Keys_.Press(m, m.Button11)
                       Dim line = StandIn.ScalarOn(StandIn.Funds, "select [商品名] from [T04_口座明細] where [明細Ｎｏ]=2 and [農家顧客コード]=102 and [区分コード]=0 and [商品コード]=2 and [商品数量]=3;")
                       Assert.Equal("苦土石灰 3袋", CStr(line))

                       m.BS.Position = 1
                       Ui.Pump(200)
                       ' Clicking the check-box column on row 1 toggles the line's confirmation,
                       ' which must be stored as 1.
                       Priv.Call(m, "DataGridView_CellClick", m.LDGV, New DataGridViewCellEventArgs(m.LDGV.Columns.OfType(Of DataGridViewCheckBoxColumn)().First().Index, 1))
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(m, "Progress")) AndAlso CInt(StandIn.Scalar("select [確認フラグ] from [T04_口座明細] where [明細Ｎｏ]=2;")) = 1))
                       m.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SikinTurnsAssignedBankLinesIntoSalesAndPurchases()
        Ui.Run(Sub()
                   DatabaseTests.EmptyFunds()
                   StandIn.UseSettings()
                   Dim day = $"{Today.Month}月{Today.Day}日"
                   Using f = OpenKoza()
                       Import(f, Statement($"1,振込,{day},{day},,1000,振込,農家なし", $"2,振込,{day},{day},,5000,振込,売上にする", $"3,支払,{day},{day},600,,引落,仕入にする"), "一括作成用")
                   End Using
                   Using f As New frmSikin
                       f.Show()
                       Keys_.Ready(f)
                       SikinTests.Reload(f)
                       ' All three imported lines are listed with 区分コード 5.
                       Assert.Equal(3, f.DS.Tables(0).Rows.Cast(Of DataRow).Count(Function(r) CInt(r("区分コード")) = 5))

                       ' a line's farmer and product in its panel, F11
                       For Each assign In {"売上にする|101|0|1|2", "仕入にする|102|0|2|1"}
                           Dim a = assign.Split("|"c)
                           SikinTests.SelectRow(f, a(0))
                           Keys_.Type(f.LTextBox13, a(1))
                           Keys_.Type(f.LTextBox14, a(2))
                           Keys_.Type(f.LTextBox15, a(3))
                           Keys_.Type(f.LTextBox17, a(4))
                           Keys_.Press(f, f.Button11)
                       Next
                       Assert.Equal(102, CInt(StandIn.Scalar("select [農家顧客コード] from [T04_口座明細] where [摘要]=N'仕入にする';")))

                       ' F1 is pressed three times before the batch keys are used; the checks
                       ' below show that Button2 then creates sales and Button3 purchases from the
                       ' ticked lines.
                       For k = 1 To 3
                           Keys_.Press(f, f.Button1)
                       Next
                       Ui.Messages.Clear()
                       ' A batch with one line that has no farmer is refused as a whole.
                       SikinTests.Tick(f, "農家なし")
                       SikinTests.Tick(f, "売上にする")
                       Keys_.Press(f, f.Button2)
                       Assert.Contains("農家顧客が未指定のデータが含まれているため、実行出来ません。", Ui.Messages)
                       ' Tick toggles, so ticking again removes the no-farmer line and leaves only
                       ' the assigned sale.
                       SikinTests.Tick(f, "農家なし")
                       Keys_.Press(f, f.Button2)
                       Dim sale = CInt(StandIn.Scalar("select [Ｎｏ] from [T01_売上] where [農家顧客コード]=101 and [商品コード]=1 and [数量]=2;"))
                       Assert.Equal(sale, CInt(StandIn.Scalar("select [伝票Ｎｏ] from [T04_口座明細] where [摘要]=N'売上にする';")))
                       ' a line that already has its slip makes no second sale
                       SikinTests.Tick(f, "売上にする")
                       Keys_.Press(f, f.Button2)
                       Assert.Contains("伝票Ｎｏ設定済みの口座明細データが含まれているため、実行出来ません。", Ui.Messages)
                       Assert.Equal(1, CInt(StandIn.Scalar("select count(*) from [T01_売上];")))
                       ' The sale line is unticked so the purchase run below sees only the
                       ' purchase line.
                       SikinTests.Tick(f, "売上にする")

                       ' paid up to today for 佐藤: the purchase is refused
                       StandIn.Exec("insert into [T12_支払] ([Ｎｏ],[農家顧客コード],[開始日],[終了日]) values (1,102,@p0,@p1);", Today.AddMonths(-1), Today)
                       Ui.Messages.Clear()
                       SikinTests.Tick(f, "仕入にする")
                       Keys_.Press(f, f.Button3)
                       Assert.Contains(Ui.Messages, Function(m) m.Contains("済み対象期間のデータが含まれている為"))
                       ' After the payment record is removed, pressing Button3 again with the same
                       ' tick creates the purchase and links it to the line.
                       StandIn.Exec("delete from [T12_支払];")
                       Keys_.Press(f, f.Button3)
                       Dim purchase = CInt(StandIn.Scalar("select [Ｎｏ] from [T10_仕入] where [農家顧客コード]=102 and [商品コード]=2;"))
                       Assert.Equal(purchase, CInt(StandIn.Scalar("select [伝票Ｎｏ] from [T04_口座明細] where [摘要]=N'仕入にする';")))
                   End Using
               End Sub)
    End Sub

End Class
